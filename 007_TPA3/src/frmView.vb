Public Class frmView

    ''' <summary>
    ''' Constructor only runs the designer setup: borderless, white, double-buffered.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
