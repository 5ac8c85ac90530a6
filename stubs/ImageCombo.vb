' Stand-in for System.Windows.Forms.ImageCombo and ImageComboItem, a third-party combo box control
' (not part of Windows Forms, no package serves it) that TPA3 uses in frmSplash and frmInput.
' An owner-drawn ComboBox that draws each item's image from its ImageList before the item's text;
' only the members TPA3 calls. Compiled into TPA3 (007_TPA3/src/TPA3.vbproj).
Namespace Global.System.Windows.Forms

    Public Class ImageCombo
        Inherits ComboBox

        Public Property ImageList As ImageList

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
            DropDownStyle = ComboBoxStyle.DropDownList
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                Dim x As Integer = e.Bounds.Left
                Dim item As ImageComboItem = TryCast(Items(e.Index), ImageComboItem)
                If ImageList IsNot Nothing Then
                    If item IsNot Nothing AndAlso item.ImageIndex >= 0 AndAlso item.ImageIndex < ImageList.Images.Count Then
                        ImageList.Draw(e.Graphics, x, e.Bounds.Top + (e.Bounds.Height - ImageList.ImageSize.Height) \ 2, item.ImageIndex)
                    End If
                    x += ImageList.ImageSize.Width + 2
                End If
                TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, _
                                      New Rectangle(x, e.Bounds.Top, e.Bounds.Right - x, e.Bounds.Height), e.ForeColor, _
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

    End Class

    ''' <summary>An item of ImageCombo: its text, the index of its image (-1: none) and a Tag.</summary>
    Public Class ImageComboItem

        Friend ReadOnly Text As String
        Friend ReadOnly ImageIndex As Integer
        Public Property Tag As Object

        Public Sub New(ByVal text As String, Optional ByVal imageIndex As Integer = -1, Optional ByVal tag As Object = Nothing)
            Me.Text = text
            Me.ImageIndex = imageIndex
            Me.Tag = tag
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function

    End Class

End Namespace
