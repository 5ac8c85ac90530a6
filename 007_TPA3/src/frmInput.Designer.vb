<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInput))
        Me.panBackgroundBottom = New System.Windows.Forms.Panel()
        Me.btnAdoptPosition = New System.Windows.Forms.Button()
        Me.btnCalculatePosition = New System.Windows.Forms.Button()
        Me.panBackgroundTop = New System.Windows.Forms.Panel()
        Me.panBackgroundMiddle = New System.Windows.Forms.Panel()
        Me.ImgCboBerechnVorschrift = New System.Windows.Forms.ImageCombo()
        Me.lblCalcNorm = New System.Windows.Forms.Label()
        Me.tabMainInput = New System.Windows.Forms.TabControl()
        Me.tpAuswahlAllgemein = New System.Windows.Forms.TabPage()
        Me.tpGeometrie = New System.Windows.Forms.TabPage()
        Me.tpGewicht = New System.Windows.Forms.TabPage()
        Me.tpLastfall = New System.Windows.Forms.TabPage()
        Me.tpAnkerAnordnung = New System.Windows.Forms.TabPage()
        Me.tpAnkerSystem = New System.Windows.Forms.TabPage()
        Me.panAllgemPositionsDaten = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.numAnzahl = New System.Windows.Forms.NumericUpDown()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.lblPositionName = New System.Windows.Forms.Label()
        Me.txtPositionsName = New System.Windows.Forms.TextBox()
        Me.panBackgroundBottom.SuspendLayout()
        Me.panBackgroundMiddle.SuspendLayout()
        Me.tabMainInput.SuspendLayout()
        Me.panAllgemPositionsDaten.SuspendLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panBackgroundBottom
        '
        Me.panBackgroundBottom.Controls.Add(Me.btnAdoptPosition)
        Me.panBackgroundBottom.Controls.Add(Me.btnCalculatePosition)
        resources.ApplyResources(Me.panBackgroundBottom, "panBackgroundBottom")
        Me.panBackgroundBottom.Name = "panBackgroundBottom"
        '
        'btnAdoptPosition
        '
        resources.ApplyResources(Me.btnAdoptPosition, "btnAdoptPosition")
        Me.btnAdoptPosition.Name = "btnAdoptPosition"
        Me.btnAdoptPosition.UseVisualStyleBackColor = True
        '
        'btnCalculatePosition
        '
        resources.ApplyResources(Me.btnCalculatePosition, "btnCalculatePosition")
        Me.btnCalculatePosition.Name = "btnCalculatePosition"
        Me.btnCalculatePosition.UseVisualStyleBackColor = True
        '
        'panBackgroundTop
        '
        resources.ApplyResources(Me.panBackgroundTop, "panBackgroundTop")
        Me.panBackgroundTop.Name = "panBackgroundTop"
        '
        'panBackgroundMiddle
        '
        resources.ApplyResources(Me.panBackgroundMiddle, "panBackgroundMiddle")
        Me.panBackgroundMiddle.Controls.Add(Me.ImgCboBerechnVorschrift)
        Me.panBackgroundMiddle.Controls.Add(Me.lblCalcNorm)
        Me.panBackgroundMiddle.Controls.Add(Me.tabMainInput)
        Me.panBackgroundMiddle.Controls.Add(Me.panAllgemPositionsDaten)
        Me.panBackgroundMiddle.Name = "panBackgroundMiddle"
        '
        'ImgCboBerechnVorschrift
        '
        Me.ImgCboBerechnVorschrift.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ImgCboBerechnVorschrift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ImgCboBerechnVorschrift, "ImgCboBerechnVorschrift")
        Me.ImgCboBerechnVorschrift.FormattingEnabled = True
        Me.ImgCboBerechnVorschrift.Name = "ImgCboBerechnVorschrift"
        '
        'lblCalcNorm
        '
        Me.lblCalcNorm.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblCalcNorm, "lblCalcNorm")
        Me.lblCalcNorm.Name = "lblCalcNorm"
        '
        'tabMainInput
        '
        Me.tabMainInput.Controls.Add(Me.tpAuswahlAllgemein)
        Me.tabMainInput.Controls.Add(Me.tpGeometrie)
        Me.tabMainInput.Controls.Add(Me.tpGewicht)
        Me.tabMainInput.Controls.Add(Me.tpLastfall)
        Me.tabMainInput.Controls.Add(Me.tpAnkerAnordnung)
        Me.tabMainInput.Controls.Add(Me.tpAnkerSystem)
        resources.ApplyResources(Me.tabMainInput, "tabMainInput")
        Me.tabMainInput.Name = "tabMainInput"
        Me.tabMainInput.SelectedIndex = 0
        Me.tabMainInput.SizeMode = System.Windows.Forms.TabSizeMode.[Fixed]
        '
        'tpAuswahlAllgemein
        '
        Me.tpAuswahlAllgemein.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpAuswahlAllgemein, "tpAuswahlAllgemein")
        Me.tpAuswahlAllgemein.Name = "tpAuswahlAllgemein"
        Me.tpAuswahlAllgemein.UseVisualStyleBackColor = True
        '
        'tpGeometrie
        '
        Me.tpGeometrie.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpGeometrie, "tpGeometrie")
        Me.tpGeometrie.Name = "tpGeometrie"
        Me.tpGeometrie.UseVisualStyleBackColor = True
        '
        'tpGewicht
        '
        Me.tpGewicht.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpGewicht, "tpGewicht")
        Me.tpGewicht.Name = "tpGewicht"
        Me.tpGewicht.UseVisualStyleBackColor = True
        '
        'tpLastfall
        '
        Me.tpLastfall.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpLastfall, "tpLastfall")
        Me.tpLastfall.Name = "tpLastfall"
        Me.tpLastfall.UseVisualStyleBackColor = True
        '
        'tpAnkerAnordnung
        '
        Me.tpAnkerAnordnung.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpAnkerAnordnung, "tpAnkerAnordnung")
        Me.tpAnkerAnordnung.Name = "tpAnkerAnordnung"
        Me.tpAnkerAnordnung.UseVisualStyleBackColor = True
        '
        'tpAnkerSystem
        '
        Me.tpAnkerSystem.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tpAnkerSystem, "tpAnkerSystem")
        Me.tpAnkerSystem.Name = "tpAnkerSystem"
        Me.tpAnkerSystem.UseVisualStyleBackColor = True
        '
        'panAllgemPositionsDaten
        '
        resources.ApplyResources(Me.panAllgemPositionsDaten, "panAllgemPositionsDaten")
        Me.panAllgemPositionsDaten.BackColor = System.Drawing.SystemColors.Control
        Me.panAllgemPositionsDaten.Controls.Add(Me.Button1)
        Me.panAllgemPositionsDaten.Controls.Add(Me.numAnzahl)
        Me.panAllgemPositionsDaten.Controls.Add(Me.lblAnzahl)
        Me.panAllgemPositionsDaten.Controls.Add(Me.lblPositionName)
        Me.panAllgemPositionsDaten.Controls.Add(Me.txtPositionsName)
        Me.panAllgemPositionsDaten.Name = "panAllgemPositionsDaten"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'numAnzahl
        '
        resources.ApplyResources(Me.numAnzahl, "numAnzahl")
        Me.numAnzahl.Name = "numAnzahl"
        Me.numAnzahl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblAnzahl
        '
        resources.ApplyResources(Me.lblAnzahl, "lblAnzahl")
        Me.lblAnzahl.ForeColor = System.Drawing.Color.Black
        Me.lblAnzahl.Name = "lblAnzahl"
        '
        'lblPositionName
        '
        resources.ApplyResources(Me.lblPositionName, "lblPositionName")
        Me.lblPositionName.ForeColor = System.Drawing.Color.Black
        Me.lblPositionName.Name = "lblPositionName"
        '
        'txtPositionsName
        '
        Me.txtPositionsName.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtPositionsName, "txtPositionsName")
        Me.txtPositionsName.Name = "txtPositionsName"
        '
        'frmInput
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panBackgroundMiddle)
        Me.Controls.Add(Me.panBackgroundTop)
        Me.Controls.Add(Me.panBackgroundBottom)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmInput"
        Me.ShowInTaskbar = False
        Me.panBackgroundBottom.ResumeLayout(False)
        Me.panBackgroundMiddle.ResumeLayout(False)
        Me.panBackgroundMiddle.PerformLayout()
        Me.tabMainInput.ResumeLayout(False)
        Me.panAllgemPositionsDaten.ResumeLayout(False)
        Me.panAllgemPositionsDaten.PerformLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panBackgroundBottom As System.Windows.Forms.Panel
    Friend WithEvents panBackgroundTop As System.Windows.Forms.Panel
    Friend WithEvents panBackgroundMiddle As System.Windows.Forms.Panel
    Friend WithEvents btnAdoptPosition As System.Windows.Forms.Button
    Friend WithEvents btnCalculatePosition As System.Windows.Forms.Button
    Friend WithEvents panAllgemPositionsDaten As System.Windows.Forms.Panel
    Friend WithEvents numAnzahl As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents lblPositionName As System.Windows.Forms.Label
    Friend WithEvents txtPositionsName As System.Windows.Forms.TextBox
    Friend WithEvents tabMainInput As System.Windows.Forms.TabControl
    Friend WithEvents tpGeometrie As System.Windows.Forms.TabPage
    Friend WithEvents tpLastfall As System.Windows.Forms.TabPage
    Friend WithEvents tpAnkerSystem As System.Windows.Forms.TabPage
    Friend WithEvents tpAnkerAnordnung As System.Windows.Forms.TabPage
    Friend WithEvents tpAuswahlAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tpGewicht As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ImgCboBerechnVorschrift As System.Windows.Forms.ImageCombo
    Friend WithEvents lblCalcNorm As System.Windows.Forms.Label
End Class
