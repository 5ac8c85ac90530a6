<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnwendungsfenster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnwendungsfenster))
        Me.grpApplicationStart = New System.Windows.Forms.GroupBox()
        Me.radLetztesProjektLaden = New System.Windows.Forms.RadioButton()
        Me.radNeuesProjektAnlegen = New System.Windows.Forms.RadioButton()
        Me.lblRecentFilesNumber = New System.Windows.Forms.Label()
        Me.numRecentFilesNumber = New System.Windows.Forms.NumericUpDown()
        Me.grpApplicationStart.SuspendLayout()
        CType(Me.numRecentFilesNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpApplicationStart
        '
        Me.grpApplicationStart.Controls.Add(Me.radLetztesProjektLaden)
        Me.grpApplicationStart.Controls.Add(Me.radNeuesProjektAnlegen)
        resources.ApplyResources(Me.grpApplicationStart, "grpApplicationStart")
        Me.grpApplicationStart.Name = "grpApplicationStart"
        Me.grpApplicationStart.TabStop = False
        '
        'radLetztesProjektLaden
        '
        resources.ApplyResources(Me.radLetztesProjektLaden, "radLetztesProjektLaden")
        Me.radLetztesProjektLaden.Name = "radLetztesProjektLaden"
        Me.radLetztesProjektLaden.UseVisualStyleBackColor = True
        '
        'radNeuesProjektAnlegen
        '
        resources.ApplyResources(Me.radNeuesProjektAnlegen, "radNeuesProjektAnlegen")
        Me.radNeuesProjektAnlegen.Checked = True
        Me.radNeuesProjektAnlegen.Name = "radNeuesProjektAnlegen"
        Me.radNeuesProjektAnlegen.TabStop = True
        Me.radNeuesProjektAnlegen.UseVisualStyleBackColor = True
        '
        'lblRecentFilesNumber
        '
        resources.ApplyResources(Me.lblRecentFilesNumber, "lblRecentFilesNumber")
        Me.lblRecentFilesNumber.Name = "lblRecentFilesNumber"
        '
        'numRecentFilesNumber
        '
        resources.ApplyResources(Me.numRecentFilesNumber, "numRecentFilesNumber")
        Me.numRecentFilesNumber.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numRecentFilesNumber.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numRecentFilesNumber.Name = "numRecentFilesNumber"
        Me.numRecentFilesNumber.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'frmAnwendungsfenster
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.numRecentFilesNumber)
        Me.Controls.Add(Me.lblRecentFilesNumber)
        Me.Controls.Add(Me.grpApplicationStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAnwendungsfenster"
        Me.grpApplicationStart.ResumeLayout(False)
        Me.grpApplicationStart.PerformLayout()
        CType(Me.numRecentFilesNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpApplicationStart As GroupBox
    Friend WithEvents radLetztesProjektLaden As RadioButton
    Friend WithEvents radNeuesProjektAnlegen As RadioButton
    Friend WithEvents lblRecentFilesNumber As Label
    Friend WithEvents numRecentFilesNumber As NumericUpDown
End Class
