' A base control for transparent drawing. Subclasses draw in DoPaint onto an offscreen bitmap
' pre-filled with TransparenyColor; every pixel still in that colour is made transparent before
' the bitmap is copied to the screen. As a result, anything a subclass draws in exactly that
' colour disappears as well.
Imports System.Windows.Forms
Imports System.Drawing

Public Class TransparencyControl
    Inherits Control

    Private _TransparenyColor As Color = Color.Green
    Public Property TransparenyColor() As Color
        Get
            Return _TransparenyColor
        End Get
        Set(ByVal value As Color)
            _TransparenyColor = value
        End Set
    End Property

    Public Sub New()
        ' This style is required before BackColor can be set to Transparent.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.ContainerControl, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.FixedHeight, True)
        SetStyle(ControlStyles.FixedWidth, True)

        ' The control never takes focus.
        SetStyle(ControlStyles.Selectable, False)
        Me.BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' A new bitmap and graphics object are created for each paint and disposed at the end.
        Dim OffscreenBitmap As New Bitmap(Width, Height)
        Dim OffscreenGraphic As Graphics = Graphics.FromImage(OffscreenBitmap)
        OffscreenGraphic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        OffscreenGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        OffscreenGraphic.Clear(_TransparenyColor)

        DoPaint(OffscreenGraphic)

        OffscreenBitmap.MakeTransparent(_TransparenyColor)

        e.Graphics.DrawImage(OffscreenBitmap, 0, 0)

        OffscreenGraphic.Dispose()
        OffscreenBitmap.Dispose()

    End Sub

    ''' <summary>
    ''' Empty by default; subclasses draw here on the offscreen graphics and should avoid
    ''' TransparenyColor.
    ''' </summary>
    Protected Overridable Sub DoPaint(ByVal g As Graphics)

    End Sub
End Class
