<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgStossfaktorEmpfehlungen
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgStossfaktorEmpfehlungen))
        Me.lvEmpfehlungen = New System.Windows.Forms.ListView()
        Me.colFaktor = (CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader))
        Me.colBeschreibung = (CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnUebernehmen = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvEmpfehlungen
        '
        resources.ApplyResources(Me.lvEmpfehlungen, "lvEmpfehlungen")
        Me.lvEmpfehlungen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFaktor, Me.colBeschreibung})
        Me.lvEmpfehlungen.FullRowSelect = True
        Me.lvEmpfehlungen.GridLines = True
        Me.lvEmpfehlungen.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvEmpfehlungen.HideSelection = False
        Me.lvEmpfehlungen.MultiSelect = False
        Me.lvEmpfehlungen.Name = "lvEmpfehlungen"
        Me.lvEmpfehlungen.UseCompatibleStateImageBehavior = False
        Me.lvEmpfehlungen.View = System.Windows.Forms.View.Details
        '
        'colFaktor
        '
        resources.ApplyResources(Me.colFaktor, "colFaktor")
        '
        'colBeschreibung
        '
        resources.ApplyResources(Me.colBeschreibung, "colBeschreibung")
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnUebernehmen
        '
        resources.ApplyResources(Me.btnUebernehmen, "btnUebernehmen")
        Me.btnUebernehmen.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'dlgStossfaktorEmpfehlungen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnUebernehmen)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lvEmpfehlungen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStossfaktorEmpfehlungen"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvEmpfehlungen As ListView
    Friend WithEvents colFaktor As ColumnHeader
    Friend WithEvents colBeschreibung As ColumnHeader
    Friend WithEvents btnClose As Button
    Friend WithEvents btnUebernehmen As Button
    Friend WithEvents lblInfo As Label
End Class
