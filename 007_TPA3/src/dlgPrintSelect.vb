''' <summary>
''' A dialog that edits the print settings held in myPrinting: which group to print, which of six
''' topics are selected, and which views the graphics topic includes. On load, DoPage copies the
''' current settings into the check boxes and radio buttons. It then enables only the boxes that
''' belong to the chosen group, and clicking either radio button re-applies that enabling rule. OK
''' clears every topic's selection, writes the boxes back and closes the dialog. The code relies on
''' PrintTopics holding at least six entries in a fixed order, from index 0 for graphics to index 5
''' for the position parts list.
''' </summary>
Public Class dlgPrintSelect
    Public myPrinting As cPrinting = frmMain.myPrinting

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Clearing every selection first means an unchecked box turns its topic off, instead of
        ' leaving a choice from an earlier run in place.
        For Each x In myPrinting.PrintTopics
            x.Selected = False
        Next

        ' If neither radio button is checked, PrintGroup keeps its previous value.
        If radActivePosition.Checked Then
            myPrinting.PrintGroup = cPrinting.enPrintGroup.ActivePosition
        ElseIf radPartsLists.Checked Then
            myPrinting.PrintGroup = cPrinting.enPrintGroup.PartsLists
        End If

        ' The view list is rebuilt from scratch. For example, checking Top and Right gives
        ' ViewsToPrint = Top, Right in that order, and topic 0 is selected only when at least one
        ' view box is checked.
        myPrinting.PrintTopics(0).ViewsToPrint.Clear()
        If chkGraphics_TopView.Checked Or chkGraphics_FrontView.Checked Or chkGraphics_RightView.Checked Then
            myPrinting.PrintTopics(0).Selected = True
        End If


        If chkGraphics_TopView.Checked Then myPrinting.PrintTopics(0).ViewsToPrint.Add(cPreviewBase.enViewType.Top)
        If chkGraphics_FrontView.Checked Then myPrinting.PrintTopics(0).ViewsToPrint.Add(cPreviewBase.enViewType.Front)
        If chkGraphics_RightView.Checked Then myPrinting.PrintTopics(0).ViewsToPrint.Add(cPreviewBase.enViewType.Right)

        ' Check states are written whether or not a box is enabled, so a checked box of the other
        ' group still selects its topic.
        If chkCalculation.Checked Then myPrinting.PrintTopics(1).Selected = True
        If chkAnchorDetails.Checked Then myPrinting.PrintTopics(2).Selected = True
        If chkInputData.Checked Then myPrinting.PrintTopics(3).Selected = True
        If chkPartsList_Anchors.Checked Then myPrinting.PrintTopics(4).Selected = True
        If chkPartsList_Positions.Checked Then myPrinting.PrintTopics(5).Selected = True
        Me.Close()
    End Sub

    Public Sub DoPage()
        ' Resetting every box first ensures nothing from a previous showing of the dialog survives
        ' before the settings are mirrored.
        For Each x As Control In Me.Controls
            If TypeOf (x) Is CheckBox Then
                DirectCast(x, CheckBox).Checked = False
            End If
        Next

        ' The view boxes are restored only when topic 0 is selected; otherwise its ViewsToPrint is
        ' ignored.
        If myPrinting.PrintTopics(0).Selected Then
            For Each x In myPrinting.PrintTopics(0).ViewsToPrint
                If x = cPreviewBase.enViewType.Top Then chkGraphics_TopView.Checked = True
                If x = cPreviewBase.enViewType.Front Then chkGraphics_FrontView.Checked = True
                If x = cPreviewBase.enViewType.Right Then chkGraphics_RightView.Checked = True
            Next

        End If
        If myPrinting.PrintTopics(1).Selected Then chkCalculation.Checked = True
        If myPrinting.PrintTopics(2).Selected Then chkAnchorDetails.Checked = True
        If myPrinting.PrintTopics(3).Selected Then chkInputData.Checked = True
        If myPrinting.PrintTopics(4).Selected Then chkPartsList_Anchors.Checked = True
        If myPrinting.PrintTopics(5).Selected Then chkPartsList_Positions.Checked = True

        ' All boxes are disabled, then only the current group's are re-enabled; if PrintGroup
        ' matches neither value, every box stays disabled and no radio button is set.
        For Each x As Control In Me.Controls
            If TypeOf (x) Is CheckBox Then
                DirectCast(x, CheckBox).Enabled = False
            End If
        Next

        If myPrinting.PrintGroup = cPrinting.enPrintGroup.ActivePosition Then
            radActivePosition.Checked = True
            chkGraphics_TopView.Enabled = True
            chkGraphics_FrontView.Enabled = True
            chkGraphics_RightView.Enabled = True

            chkCalculation.Enabled = True
            chkAnchorDetails.Enabled = True
            chkInputData.Enabled = True

        ElseIf myPrinting.PrintGroup = cPrinting.enPrintGroup.PartsLists Then
            radPartsLists.Checked = True
            chkPartsList_Anchors.Enabled = True
            chkPartsList_Positions.Enabled = True

        End If


    End Sub

    Private Sub dlgPrintSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoPage()
    End Sub

    ''' <summary>
    ''' This is the same enabling rule as at the end of DoPage, applied when the user switches
    ''' group, and it leaves the check states untouched.
    ''' </summary>
    Private Sub radCurrPosition_Click(sender As Object, e As EventArgs) Handles radActivePosition.Click, radPartsLists.Click
        For Each x As Control In Me.Controls
            If TypeOf (x) Is CheckBox Then
                DirectCast(x, CheckBox).Enabled = False
            End If
        Next

        If radActivePosition.Checked Then
            chkGraphics_TopView.Enabled = True
            chkGraphics_FrontView.Enabled = True
            chkGraphics_RightView.Enabled = True
            chkCalculation.Enabled = True
            chkAnchorDetails.Enabled = True
            chkInputData.Enabled = True


        ElseIf radPartsLists.Checked Then
            chkPartsList_Anchors.Enabled = True
            chkPartsList_Positions.Enabled = True
        End If
    End Sub

End Class
