''' <summary>
''' A ToolBar whose buttons can be clicked from code, as the context menu of frmProjectExplorer does.
''' </summary>
Public Class MyToolBar
	Inherits System.Windows.Forms.ToolBar

	Public Sub PerformClick(ByVal button As System.Windows.Forms.ToolBarButton)
		OnButtonClick(New System.Windows.Forms.ToolBarButtonClickEventArgs(button))
	End Sub

End Class
