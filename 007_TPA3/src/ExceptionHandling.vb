Namespace Global.SellaVia.ExceptionHandling

    ''' <summary>
    ''' The exception that frmExceptionInfo shows.
    ''' </summary>
    Public Class ExceptionInfo

        ''' <summary>
        ''' Friend, so only this assembly's code, such as frmExceptionInfo, reads the exception.
        ''' </summary>
        Friend ReadOnly Thrown As Exception

        Public Sub New(ByVal ex As Exception)
            Thrown = ex
        End Sub

    End Class

    ''' <summary>
    ''' Modal dialog with the message and details (type, stack trace, inner exceptions) of an
    ''' exception. The Show... properties choose the optional parts; the restart box is never offered
    ''' by the caller, so it has none.
    ''' </summary>
    Public Class frmExceptionInfo
        Inherits Form

        ''' <summary>
        ''' Read only in OnLoad, so it must be set before the form is shown; later changes do not
        ''' alter the caption.
        ''' </summary>
        Public Property UnhandledException As Boolean
        Public Property ShowAppRestartCheckBox As Boolean
        ''' <summary>
        ''' Read only in OnLoad, so it must be set before the form is shown.
        ''' </summary>
        Public Property ShowReportErrorLabel As Boolean
        Public Property ShowDebugButton As Boolean

        Private ReadOnly lblMessage As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 48}
        Private ReadOnly lblReportError As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 24, _
            .Text = "Bitte melden Sie diesen Fehler mit den folgenden Angaben dem Support."}
        Private ReadOnly txtDetails As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, _
            .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Private ReadOnly panButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, _
            .FlowDirection = FlowDirection.RightToLeft}
        ''' <summary>
        ''' Setting DialogResult closes the form when it is shown modally.
        ''' </summary>
        Private ReadOnly btnClose As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Private ReadOnly btnDebug As New Button With {.Text = "Debug"}

        Public Sub New(ByVal info As ExceptionInfo)
            Size = New Size(640, 420)
            StartPosition = FormStartPosition.CenterScreen
            lblMessage.Text = info.Thrown.Message
            ' Exception.ToString gives the type, message, stack trace and inner exceptions.
            txtDetails.Text = info.Thrown.ToString()
            ' RightToLeft flow puts btnClose at the right edge with btnDebug to its left.
            panButtons.Controls.AddRange(New Control() {btnClose, btnDebug})
            ' WinForms docks from the last control in the collection to the first. panButtons
            ' takes the bottom and the labels take the top, lblMessage above lblReportError,
            ' before txtDetails fills the rest.
            Controls.AddRange(New Control() {txtDetails, lblReportError, lblMessage, panButtons})
            AcceptButton = btnClose
            ' Breaks into an attached debugger at this handler.
            AddHandler btnDebug.Click, Sub() Debugger.Break()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' The caption is set here rather than in the constructor so that it follows
            ' UnhandledException as set after construction.
            Text = Application.ProductName & If(UnhandledException, " - Unbehandelter Fehler", " - Fehler")
            lblReportError.Visible = ShowReportErrorLabel
            btnDebug.Visible = ShowDebugButton
            ' The base call comes after the settings, so Load handlers see the final visibility.
            MyBase.OnLoad(e)
        End Sub

    End Class

End Namespace
