<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAnkereinstellungen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgAnkereinstellungen))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblLastaufnahmemittel = New System.Windows.Forms.Label()
        Me.radKombiKopf = New System.Windows.Forms.RadioButton()
        Me.radAnkerschlaufe = New System.Windows.Forms.RadioButton()
        Me.radPerfektKopf = New System.Windows.Forms.RadioButton()
        Me.radAdapter = New System.Windows.Forms.RadioButton()
        Me.lblAnkername = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblLastaufnahmemittel
        '
        resources.ApplyResources(Me.lblLastaufnahmemittel, "lblLastaufnahmemittel")
        Me.lblLastaufnahmemittel.Name = "lblLastaufnahmemittel"
        '
        'radKombiKopf
        '
        resources.ApplyResources(Me.radKombiKopf, "radKombiKopf")
        Me.radKombiKopf.Name = "radKombiKopf"
        Me.radKombiKopf.UseVisualStyleBackColor = True
        '
        'radAnkerschlaufe
        '
        resources.ApplyResources(Me.radAnkerschlaufe, "radAnkerschlaufe")
        Me.radAnkerschlaufe.Checked = True
        Me.radAnkerschlaufe.Name = "radAnkerschlaufe"
        Me.radAnkerschlaufe.TabStop = True
        Me.radAnkerschlaufe.UseVisualStyleBackColor = True
        '
        'radPerfektKopf
        '
        resources.ApplyResources(Me.radPerfektKopf, "radPerfektKopf")
        Me.radPerfektKopf.Name = "radPerfektKopf"
        Me.radPerfektKopf.UseVisualStyleBackColor = True
        '
        'radAdapter
        '
        resources.ApplyResources(Me.radAdapter, "radAdapter")
        Me.radAdapter.Name = "radAdapter"
        Me.radAdapter.UseVisualStyleBackColor = True
        '
        'lblAnkername
        '
        resources.ApplyResources(Me.lblAnkername, "lblAnkername")
        Me.lblAnkername.Name = "lblAnkername"
        '
        'dlgAnkereinstellungen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.radAnkerschlaufe)
        Me.Controls.Add(Me.radAdapter)
        Me.Controls.Add(Me.radPerfektKopf)
        Me.Controls.Add(Me.radKombiKopf)
        Me.Controls.Add(Me.lblAnkername)
        Me.Controls.Add(Me.lblLastaufnahmemittel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAnkereinstellungen"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblLastaufnahmemittel As System.Windows.Forms.Label
    Friend WithEvents radKombiKopf As System.Windows.Forms.RadioButton
    Friend WithEvents radAnkerschlaufe As System.Windows.Forms.RadioButton
    Friend WithEvents radPerfektKopf As System.Windows.Forms.RadioButton
    Friend WithEvents radAdapter As System.Windows.Forms.RadioButton
    Friend WithEvents lblAnkername As System.Windows.Forms.Label
End Class
