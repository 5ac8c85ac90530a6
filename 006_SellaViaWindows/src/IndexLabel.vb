''' <summary>
''' Lays out four child labels in a row so they read as one label: text, notation, an index set
''' lower like a subscript, then a unit of measure. When any of the four resizes, each following
''' label is placed just right of the ones before it. The index label is dropped by a quarter of
''' TextLabel's height, so a 40×20 TextLabel and a 10-wide NotationLabel put it at (50, 5). OnResize
''' then runs the control's own Resize handler, which sizes the control to the summed widths and to
''' the bottom of the index label.
''' </summary>
Public Class IndexLabel
    Private Sub TextLabel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLabel.Resize, NotationLabel.Resize, Index_Label.Resize, MeasureLabel.Resize
        NotationLabel.Location = New Point(TextLabel.Width, 0)
        Index_Label.Location = New Point(TextLabel.Width + NotationLabel.Width, TextLabel.Height \ 4)
        MeasureLabel.Location = New Point(TextLabel.Width + NotationLabel.Width + Index_Label.Width, 0)
        OnResize(EventArgs.Empty)
    End Sub
    Public Overrides Function ToString() As String
        Return TextLabel.Text + NotationLabel.Text + Index_Label.Text + MeasureLabel.Text
    End Function

    Private Sub IndexLabel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Size = New System.Drawing.Size(TextLabel.Width + NotationLabel.Width + Index_Label.Width + MeasureLabel.Width, Index_Label.Top + Index_Label.Height)
    End Sub

    <ComponentModel.Browsable(True), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return TextLabel.Text
        End Get
        Set(ByVal value As String)
            TextLabel.Text = value
        End Set
    End Property
    <ComponentModel.Localizable(True)> Public Property TextNotation() As String
        Get
            Return NotationLabel.Text
        End Get
        Set(ByVal value As String)
            NotationLabel.Text = value
        End Set
    End Property
    <ComponentModel.Localizable(True)> Public Property TextIndex() As String
        Get
            Return Index_Label.Text
        End Get
        Set(ByVal value As String)
            Index_Label.Text = value
        End Set
    End Property
    <ComponentModel.Localizable(True)> Public Property TextMeasure() As String
        Get
            Return MeasureLabel.Text
        End Get
        Set(ByVal value As String)
            MeasureLabel.Text = value
        End Set
    End Property
End Class
