''' <summary>
''' A clickable toggle that draws one of two images centered in its area and flips an expand flag on
''' each mouse release, raising ExpandChanged with the new state. When expanded it shows
''' CollapsImage, otherwise ExpandImage. Painting goes into an offscreen bitmap sized to the client
''' area, which is then copied to the screen with background erasing suppressed, and the image's
''' top-left pixel color is keyed out as transparent. While a mouse button is held, the image is
''' drawn one pixel up and left of its resting position.
''' </summary>
Public Class ExpandButton
    Inherits System.Windows.Forms.Control


#Region "Field"
    Private _CollapsImage As Image
    Private _ExpandImage As Image
    Private _Transparent As Boolean = True
    Private _bPushed As Boolean = False
    Private _bmpOffscreen As Bitmap
    Private _expand As Boolean = True
#End Region

#Region "Event"
    Public Event ExpandChanged(ByVal sender As Object, ByVal e As ExpandChangedEventArgs)
#End Region

#Region "Property"

    Public Property CollapsImage() As Image
        Get
            Return _CollapsImage
        End Get
        Set(ByVal Value As Image)
            _CollapsImage = Value
        End Set
    End Property
    Public Property ExpandImage() As Image
        Get
            Return _ExpandImage
        End Get
        Set(ByVal Value As Image)
            _ExpandImage = Value
        End Set
    End Property
    Public Property Expand() As Boolean
        Get
            Return _expand
        End Get
        Set(ByVal Value As Boolean)
            _expand = Value
            Invalidate()
            ' Raised even when the value did not change, so a caller that sets Expand always gets
            ' a notification.
            OnExpandChanged()
        End Set
    End Property
#End Region

#Region "Overrides EventMethod"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _bmpOffscreen Is Nothing OrElse _bmpOffscreen.Width <> Me.ClientSize.Width OrElse _bmpOffscreen.Height <> Me.ClientSize.Height Then
            ' Created at the current client size, and created again whenever the client size
            ' changes.
            If Not (_bmpOffscreen Is Nothing) Then _bmpOffscreen.Dispose()
            _bmpOffscreen = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        End If

        ' 화면에 직접 그리지 않고, 먼저 메모리상에 Bitmap을 만두어서 그림
        Dim g As Graphics = Graphics.FromImage(_bmpOffscreen)

        g.Clear(Me.BackColor)

        Dim img As Image
        If _expand = True Then
            img = _CollapsImage
        Else
            img = _ExpandImage
        End If


        Dim distance As Integer = 0
        If _bPushed = False Then
            distance = 1
        End If

        If Not (img Is Nothing) Then
            ' 중앙에 배치하기 위해서 좌표 구하기
            Dim imgX As Integer
            ' The division yields a Double that is rounded on assignment; for example, Width 20
            ' and image width 9 give 5.5, which rounds to 6, and adding 1 gives 7.
            imgX = ((Me.Width - img.Width) / 2) + distance
            Dim imgY As Integer
            imgY = ((Me.Height - img.Height) / 2) + distance

            Dim rect As New Rectangle(imgX, imgY, img.Width, img.Height)

            ' 투명이미지를 위한 ImageAttributes 객체
            Dim ia As New Imaging.ImageAttributes

            ' 화살표 그림의 바탕화면 색을 투명색상으로 만든다.
            ia.SetColorKey(Me.BackgroundImageColor(img), Me.BackgroundImageColor(img))

            ' 화살표 그림을 그린다.   
            g.DrawImage(img, rect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
            ia.Dispose()

        End If

        g.Dispose()
        e.Graphics.DrawImage(_bmpOffscreen, 0, 0)

        ' 이벤트 전달
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' Left empty so the screen is not erased before OnPaint copies the fully cleared bitmap over
    ''' it, which avoids flicker.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        _bPushed = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Any mouse-up toggles the state, wherever the pointer is when released.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        _bPushed = False
        _expand = Not _expand
        Invalidate()
        OnExpandChanged()
    End Sub

#End Region

#Region "Method"

    ''' <summary>
    ''' Copies the image into a new bitmap on each call only to read pixel (0,0), and OnPaint calls
    ''' it twice per draw.
    ''' </summary>
    Private Function BackgroundImageColor(ByVal image As Image) As Color
        Using bitmap As New Bitmap(image)

            Return bitmap.GetPixel(0, 0)
        End Using

    End Function

#End Region

    Protected Sub OnExpandChanged()
        RaiseEvent ExpandChanged(Me, New ExpandChangedEventArgs(_expand))
    End Sub
End Class
