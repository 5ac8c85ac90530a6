' Checkbox state values, compiled only when the CheckBoxState_User symbol is undefined.
#Region " CheckBox States "

#If Not CheckBoxState_User Then

Public Enum CheckBoxState
    None
    [Unchecked]
    Checked
    Indeterminate
End Enum

#End If

#End Region
