<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddressOnPrintout
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddressOnPrintout))
        Me.rbStandard = New System.Windows.Forms.RadioButton()
        Me.rbNewMarkets_Portugal = New System.Windows.Forms.RadioButton()
        Me.tbNewMarkets_Portugal = New System.Windows.Forms.TextBox()
        Me.rbNewMarkets_Spain = New System.Windows.Forms.RadioButton()
        Me.tbNewMarkets_Spain = New System.Windows.Forms.TextBox()
        Me.rbAlternative = New System.Windows.Forms.RadioButton()
        Me.tbAlternative = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'rbStandard
        '
        resources.ApplyResources(Me.rbStandard, "rbStandard")
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.TabStop = True
        Me.rbStandard.UseVisualStyleBackColor = True
        '
        'rbNewMarkets_Portugal
        '
        resources.ApplyResources(Me.rbNewMarkets_Portugal, "rbNewMarkets_Portugal")
        Me.rbNewMarkets_Portugal.Name = "rbNewMarkets_Portugal"
        Me.rbNewMarkets_Portugal.TabStop = True
        Me.rbNewMarkets_Portugal.UseVisualStyleBackColor = True
        '
        'tbNewMarkets_Portugal
        '
        resources.ApplyResources(Me.tbNewMarkets_Portugal, "tbNewMarkets_Portugal")
        Me.tbNewMarkets_Portugal.Name = "tbNewMarkets_Portugal"
        '
        'rbNewMarkets_Spain
        '
        resources.ApplyResources(Me.rbNewMarkets_Spain, "rbNewMarkets_Spain")
        Me.rbNewMarkets_Spain.Name = "rbNewMarkets_Spain"
        Me.rbNewMarkets_Spain.TabStop = True
        Me.rbNewMarkets_Spain.UseVisualStyleBackColor = True
        '
        'tbNewMarkets_Spain
        '
        resources.ApplyResources(Me.tbNewMarkets_Spain, "tbNewMarkets_Spain")
        Me.tbNewMarkets_Spain.Name = "tbNewMarkets_Spain"
        '
        'rbAlternative
        '
        resources.ApplyResources(Me.rbAlternative, "rbAlternative")
        Me.rbAlternative.Name = "rbAlternative"
        Me.rbAlternative.TabStop = True
        Me.rbAlternative.UseVisualStyleBackColor = True
        '
        'tbAlternative
        '
        resources.ApplyResources(Me.tbAlternative, "tbAlternative")
        Me.tbAlternative.Name = "tbAlternative"
        '
        'frmAddressOnPrintout
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbAlternative)
        Me.Controls.Add(Me.rbAlternative)
        Me.Controls.Add(Me.tbNewMarkets_Spain)
        Me.Controls.Add(Me.rbNewMarkets_Spain)
        Me.Controls.Add(Me.tbNewMarkets_Portugal)
        Me.Controls.Add(Me.rbNewMarkets_Portugal)
        Me.Controls.Add(Me.rbStandard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAddressOnPrintout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rbStandard As RadioButton
    Friend WithEvents rbNewMarkets_Portugal As RadioButton
    Friend WithEvents tbNewMarkets_Portugal As TextBox
    Friend WithEvents rbNewMarkets_Spain As RadioButton
    Friend WithEvents tbNewMarkets_Spain As TextBox
    Friend WithEvents rbAlternative As RadioButton
    Friend WithEvents tbAlternative As TextBox
End Class
