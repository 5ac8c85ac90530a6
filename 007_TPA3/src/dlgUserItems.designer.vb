<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgUserItems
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvUserItems = New System.Windows.Forms.ListView()
        Me.colWert = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBeschreibung = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblUserItems = New System.Windows.Forms.Label()
        Me.lblWert = New System.Windows.Forms.Label()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.numWert = New System.Windows.Forms.NumericUpDown()
        Me.lblMassEinheit = New System.Windows.Forms.Label()
        CType(Me.numWert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvUserItems
        '
        Me.lvUserItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colWert, Me.colBeschreibung})
        Me.lvUserItems.FullRowSelect = True
        Me.lvUserItems.GridLines = True
        Me.lvUserItems.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvUserItems.HideSelection = False
        Me.lvUserItems.LabelWrap = False
        Me.lvUserItems.Location = New System.Drawing.Point(12, 25)
        Me.lvUserItems.Name = "lvUserItems"
        Me.lvUserItems.Size = New System.Drawing.Size(268, 97)
        Me.lvUserItems.TabIndex = 0
        Me.lvUserItems.UseCompatibleStateImageBehavior = False
        Me.lvUserItems.View = System.Windows.Forms.View.Details
        '
        'colWert
        '
        Me.colWert.Text = "Wert"
        Me.colWert.Width = 100
        '
        'colBeschreibung
        '
        Me.colBeschreibung.Text = "Infotext"
        Me.colBeschreibung.Width = 164
        '
        'lblUserItems
        '
        Me.lblUserItems.AutoSize = True
        Me.lblUserItems.Location = New System.Drawing.Point(9, 9)
        Me.lblUserItems.Name = "lblUserItems"
        Me.lblUserItems.Size = New System.Drawing.Size(90, 13)
        Me.lblUserItems.TabIndex = 0
        Me.lblUserItems.Text = "Benutzereinträge:"
        '
        'lblWert
        '
        Me.lblWert.Location = New System.Drawing.Point(9, 130)
        Me.lblWert.Name = "lblWert"
        Me.lblWert.Size = New System.Drawing.Size(97, 20)
        Me.lblWert.TabIndex = 1
        Me.lblWert.Text = "Wert:"
        Me.lblWert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.Location = New System.Drawing.Point(9, 156)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(97, 20)
        Me.lblBeschreibung.TabIndex = 1
        Me.lblBeschreibung.Text = "Infotext:"
        Me.lblBeschreibung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Location = New System.Drawing.Point(112, 156)
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(168, 20)
        Me.txtBeschreibung.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(205, 197)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Location = New System.Drawing.Point(12, 197)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(75, 23)
        Me.btnNew.TabIndex = 3
        Me.btnNew.Text = "Neu"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(93, 197)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Löschen"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'numWert
        '
        Me.numWert.Location = New System.Drawing.Point(112, 130)
        Me.numWert.Name = "numWert"
        Me.numWert.Size = New System.Drawing.Size(100, 20)
        Me.numWert.TabIndex = 1
        '
        'lblMassEinheit
        '
        Me.lblMassEinheit.Location = New System.Drawing.Point(219, 130)
        Me.lblMassEinheit.Name = "lblMassEinheit"
        Me.lblMassEinheit.Size = New System.Drawing.Size(61, 20)
        Me.lblMassEinheit.TabIndex = 1
        Me.lblMassEinheit.Text = "N/mm²"
        Me.lblMassEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dlgUserItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 230)
        Me.Controls.Add(Me.numWert)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtBeschreibung)
        Me.Controls.Add(Me.lblBeschreibung)
        Me.Controls.Add(Me.lblMassEinheit)
        Me.Controls.Add(Me.lblWert)
        Me.Controls.Add(Me.lblUserItems)
        Me.Controls.Add(Me.lvUserItems)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgListViewUserItems"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "dlgListViewUserItems"
        CType(Me.numWert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvUserItems As System.Windows.Forms.ListView
    Friend WithEvents colWert As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBeschreibung As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblUserItems As System.Windows.Forms.Label
    Friend WithEvents lblWert As System.Windows.Forms.Label
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents numWert As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMassEinheit As System.Windows.Forms.Label
End Class
