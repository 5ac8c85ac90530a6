<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents panSectionArea As Panel
    Friend WithEvents lstSections As ListBox
    Friend WithEvents lblSeparator1 As meldeFen.LabelWithLine

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSeparator1 = New meldeFen.LabelWithLine()
        Me.panSectionArea = New System.Windows.Forms.Panel()
        Me.lstSections = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'lblSeparator1
        '
        resources.ApplyResources(Me.lblSeparator1, "lblSeparator1")
        Me.lblSeparator1.Bevel = True
        Me.lblSeparator1.BevelColor = System.Drawing.Color.White
        Me.lblSeparator1.LineColor = System.Drawing.Color.DarkGray
        Me.lblSeparator1.Name = "lblSeparator1"
        '
        'panSectionArea
        '
        resources.ApplyResources(Me.panSectionArea, "panSectionArea")
        Me.panSectionArea.Name = "panSectionArea"
        '
        'lstSections
        '
        resources.ApplyResources(Me.lstSections, "lstSections")
        Me.lstSections.FormattingEnabled = True
        Me.lstSections.Items.AddRange(New Object() {resources.GetString("lstSections.Items"), resources.GetString("lstSections.Items1"), resources.GetString("lstSections.Items2"), resources.GetString("lstSections.Items3")})
        Me.lstSections.Name = "lstSections"
        '
        'frmOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lstSections)
        Me.Controls.Add(Me.panSectionArea)
        Me.Controls.Add(Me.lblSeparator1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub

End Class
