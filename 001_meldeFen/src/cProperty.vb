''' <summary>
''' Assigns a value through a ByRef parameter and raises ValueChanged, with the new value as sender,
''' only when the value differs from the current one. The typed overloads compare directly, and the
''' Object overload sends boxed integers through the Integer overload.
''' </summary>
Public Class cProperty

    Public Sub SetProperty(ByRef variable As Object, ByVal value As Object)
        ' A boxed Integer is copied into a local and value is converted with CInt, so the Integer
        ' overload does the comparison before the result is written back. Other types use a
        ' late-bound <> comparison.
        If TypeOf variable Is Integer Then
            Dim intVariable As Integer = CInt(variable)
            SetProperty(intVariable, CInt(value))
            variable = intVariable
        Else
            If variable <> value Then
                variable = value
                RaiseEvent ValueChanged(variable)
            End If
        End If
    End Sub

    Public Sub SetProperty(ByRef variable As Integer, ByVal value As Integer)
        If variable <> value Then
            variable = value
            RaiseEvent ValueChanged(variable)
        End If
    End Sub

    Public Sub SetProperty(ByRef variable As Single, ByVal value As Single)
        If variable <> value Then
            variable = value
            RaiseEvent ValueChanged(variable)
        End If
    End Sub

    Public Sub SetProperty(ByRef variable As String, ByVal value As String)
        If variable <> value Then
            variable = value
            RaiseEvent ValueChanged(variable)
        End If
    End Sub

    Public Sub SetProperty(ByRef variable As Boolean, ByVal value As Boolean)
        If variable <> value Then
            variable = value
            RaiseEvent ValueChanged(variable)
        End If
    End Sub

    Public Event ValueChanged(ByVal sender As Object)

End Class
