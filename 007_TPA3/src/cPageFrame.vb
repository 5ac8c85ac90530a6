Imports System.Drawing.Printing
Imports SellaVia

Public Class cPageFrame

#Region "General Declarations"

  ''' <summary>
  ''' Drawn centred in the header's left cell; its printed size is worked out in ConvertToInches
  ''' from its pixel size and resolution.
  ''' </summary>
  Private _LogoBitmap As Bitmap = My.Resources.Dalnono_logo_285x220
  ''' <summary>
  ''' Shared by every instance and overwritten by each constructor, so the last frame built decides
  ''' the address text that all frames print.
  ''' </summary>
  Public Shared _TextDALNONO_LANLADEX As String = String.Empty
  ''' <summary>
  ''' This and the following widths and heights start in tenths of a millimetre; ConvertToInches
  ''' turns each into hundredths of an inch, e.g. 80 becomes 80 × 1000 / 254 / 10 ≈ 31.5.
  ''' </summary>
  Private _Offset_LeftRight As Single = 80 ' 0 im CD
  Private _Offset_TopBottom As Single = 30 ' 0 im CD
  Private _Logo_Width As Single = 550
  Private _Bauvorhaben_Width As Single = 750  ' Dimensions in 1/100 of an inch => 100 ~ 2,54 cm
  Private _Position_Width As Single = 500
  ''' <summary>
  ''' Takes the unconverted 500 at construction; both fields are then converted separately and end
  ''' up equal.
  ''' </summary>
  Private _Date_Width As Single = _Position_Width
  Private _Header_Height As Single = 200
  Private _Footer_Height As Single = 100
  Private _Visible As Boolean = True

  Private _Project_Heading As String = ""
  Private _ProjectNr_Heading As String = ""
  Private _Page_Heading As String = ""
  Private _Position_Heading As String = ""
  Private _Date_Heading As String = ""
  Private _Firma_Heading As String = ""
  Private _Ersteller_Heading As String = ""
  Private _ErstellerTel_Heading As String = ""

  Private _sizLogoBitmap As New SizeF(0, 0)
  Private _FileName As String = ""
  Private _Copyright As String = String.Empty

  Private myPen As Pen = New Pen(Color.Black, 0.8)
  Private myFont As Font = New Font("Arial", 8)

#End Region ' General Declarations

#Region "Properties"
  Public ReadOnly Property Header_Height As Single
    Get
      Return _Header_Height
    End Get
  End Property

  Public ReadOnly Property Footer_Height As Single
    Get
      Return _Footer_Height
    End Get
  End Property
#End Region ' Properties

#Region "Constructor/Destructor"
  ''' <summary>
  ''' SetAppStrings runs before the fallback check, so the sample address is used only when the
  ''' selected setting left the shared text empty.
  ''' </summary>
  Public Sub New()
    SetAppStrings()
    ConvertToInches()
    If _TextDALNONO_LANLADEX = "" Then
      _TextDALNONO_LANLADEX = "Example Company, Sample Street 1, 12345 Sampletown, Tel.: " _
      & " +49-(0) 1234/ 567 - 0, Fax: " _
      & " +49-(0) 1234/ 567 - 425 "
    End If
    _Copyright = "© Example Company, Sampletown, Germany"
  End Sub

  Private Sub SetAppStrings()
    _Project_Heading = My.Resources.cPageFrame_Project_Heading
    _ProjectNr_Heading = My.Resources.cPageFrame_ProjectNr_Heading
    _Page_Heading = My.Resources.cPageFrame_Page_Heading
    _Position_Heading = My.Resources.cPageFrame_Position_Heading
    _Date_Heading = My.Resources.cPageFrame_Date_Heading
    _Firma_Heading = My.Resources.cPageFrame_Firma_Heading
    _Ersteller_Heading = My.Resources.cPageFrame_Ersteller_Heading
    _ErstellerTel_Heading = My.Resources.cPageFrame_ErstellerTel_Heading

    ' Chooses the source of the address line, defaulting to "rbStandard"; a value that matches no
    ' Case leaves the shared text as it was, so an earlier value or the constructor's fallback
    ' applies.
    Dim sValue As String = CType(Setting.GetValue("Options", "AddressOnPrintout", "rbStandard"), String)

    Select Case sValue

      Case "rbStandard"
        '== Dalnono-Kopfzeile auf allen Seiten:
        Dim strDalnonoKopfzeile As String = ""
        Dim str As String = ""

        ' DalnonoAnschrift:
        str = My.Resources.frmContact_DalnonoAnschrift_Line1
        If str <> "" Then strDalnonoKopfzeile &= str & ", "
        str = My.Resources.frmContact_DalnonoAnschrift_Line2 ' "Ankerschienen und Befestigungstechnik"
        If str <> "" Then strDalnonoKopfzeile &= str & ", "
        str = My.Resources.frmContact_DalnonoAnschrift_Line3
        If str <> "" Then strDalnonoKopfzeile &= str & ", "
        str = My.Resources.frmContact_DalnonoAnschrift_Line4
        If str <> "" Then strDalnonoKopfzeile &= str & ", "
        str = My.Resources.frmContact_KompetenzCenter_Tel
        If str <> "" Then strDalnonoKopfzeile &= str & ", "
        str = My.Resources.frmContact_KompetenzCenter_Fax
        If str <> "" Then strDalnonoKopfzeile &= str
        _TextDALNONO_LANLADEX = strDalnonoKopfzeile

      Case "rbNewMarkets_Portugal"
        _TextDALNONO_LANLADEX = CType(Setting.GetValue("Options", "NewMarkets_Portugal", ""), String)

      Case "rbNewMarkets_Spain"
        _TextDALNONO_LANLADEX = CType(Setting.GetValue("Options", "NewMarkets_Spain", ""), String)

      Case "rbAlternative"
        _TextDALNONO_LANLADEX = CType(Setting.GetValue("Options", "Alternative", ""), String)

    End Select

  End Sub

#End Region ' Constructor/Destructor

#Region "Methods"

  ''' <summary>
  ''' Convert yields thousandths of an inch and the division by 10 gives hundredths, e.g. a header
  ''' of 200 tenths of a millimetre becomes ≈ 787.4 and then ≈ 78.7.
  ''' </summary>
  Private Sub ConvertToInches()

    Dim ff1 As PrinterUnit = PrinterUnit.TenthsOfAMillimeter
    Dim ff2 As PrinterUnit = PrinterUnit.ThousandthsOfAnInch

    _Offset_LeftRight = (PrinterUnitConvert.Convert(_Offset_LeftRight, ff1, ff2)) / 10

    _Offset_TopBottom = (PrinterUnitConvert.Convert(_Offset_TopBottom, ff1, ff2)) / 10

    _Logo_Width = (PrinterUnitConvert.Convert(_Logo_Width, ff1, ff2)) / 10
    _Bauvorhaben_Width = (PrinterUnitConvert.Convert(_Bauvorhaben_Width, ff1, ff2)) / 10
    _Position_Width = (PrinterUnitConvert.Convert(_Position_Width, ff1, ff2)) / 10
    _Date_Width = (PrinterUnitConvert.Convert(_Date_Width, ff1, ff2)) / 10

    _Header_Height = (PrinterUnitConvert.Convert(_Header_Height, ff1, ff2)) / 10

    _Footer_Height = (PrinterUnitConvert.Convert(_Footer_Height, ff1, ff2)) / 10

    ' Bemaßung des Logo-Bitmaps:
    _sizLogoBitmap.Width = _LogoBitmap.Width / _LogoBitmap.HorizontalResolution * 100 'z.B.: (210 bis 220 / 96) * 100
    _sizLogoBitmap.Height = _LogoBitmap.Height / _LogoBitmap.VerticalResolution * 100 'z.B.: (100 / 96) * 100
  End Sub

  ''' <summary>
  ''' Callers fill this object before a page is drawn; Draw and DrawPagesInfo only read it.
  ''' </summary>
  Public PageFrameEventArgs As New cPageFrameEventArgs

  ''' <summary>
  ''' Recomputed by Draw on every page and reused afterwards by DrawPagesInfo.
  ''' </summary>
  Public HardMarginBounds As New Drawing.Rectangle(0, 0, 1, 1)

  Public Sub Draw(ev As System.Drawing.Printing.PrintPageEventArgs)

    Dim f1 As cPageFrameEventArgs = PageFrameEventArgs

    If Not _Visible Then Return

    Dim gfx As System.Drawing.Graphics = ev.Graphics

    Dim myState As System.Drawing.Drawing2D.GraphicsState = gfx.Save

    Dim BauProject As cBasicProjectData2 = frmMain.DataBox.AllgemProjektDaten

    HardMarginBounds = New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
    ' Without OriginAtMargins the Graphics origin sits at the printer's hard margin, so the margin
    ' box is shifted back by it; Math.Max keeps the result from going negative.
    HardMarginBounds.X = Math.Max(0, ev.MarginBounds.X - ev.PageSettings.HardMarginX)
    HardMarginBounds.Y = Math.Max(0, ev.MarginBounds.Y - ev.PageSettings.HardMarginY)

    ' With OriginAtMargins the origin is already at the margin corner, so the frame starts at 0,0.
    If frmMain.PrintDocument1.OriginAtMargins Then
      HardMarginBounds.X = 0
      HardMarginBounds.Y = 0
    End If

    With HardMarginBounds
      ' Draw Logo:
      gfx.DrawImage(_LogoBitmap, .Left + (_Logo_Width - _sizLogoBitmap.Width) / 2, .Top + ((_Header_Height - _sizLogoBitmap.Height) / 2))

      ' Draw Rahmen
      gfx.DrawRectangle(myPen, HardMarginBounds)

      gfx.DrawString(_FileName, myFont, Brushes.Black, .Left, .Top + .Height)

      ' left side: horizontal line between logo and text
      _Bauvorhaben_Width = .Width - _Logo_Width - _Position_Width
      Dim p1 As PointF = New PointF(.Left, .Top + _Header_Height)
      Dim p2 As PointF = New PointF(p1.X + .Width, p1.Y)
      gfx.DrawLine(myPen, p1, p2)

      'vertikale Linie zwischen Logo und Bauvorhaben:
      p1.X = p1.X + _Logo_Width
      p1.Y = .Top
      p2.X = p1.X
      gfx.DrawLine(myPen, p1, p2)

      ' vertikale Linie zwischen Bauvorhaben und (Position, Datum):
      p1.X = p1.X + _Bauvorhaben_Width
      p2.X = p1.X
      gfx.DrawLine(myPen, p1, p2)

      'horizontale Linie:
      p1.Y = p1.Y + (_Header_Height / 2)
      p2.X = p2.X + _Position_Width
      p2.Y = p1.Y
      gfx.DrawLine(myPen, p1, p2)

      ' vertikale Linie zwischen Position und Datum:
      p1.X = p1.X + _Position_Width / 2
      p1.Y = .Top
      p2.X = p1.X
      gfx.DrawLine(myPen, p1, p2)

      'Linie zwischen DalnonoKopfzeile und Fußzeile
      p1.X = .Left
      p1.Y = .Top + .Height - _Footer_Height
      p2.X = p1.X + .Width
      p2.Y = p1.Y
      gfx.DrawLine(myPen, p1, p2)

      'Linie zwischen Benutzername und Datum
      p1.X = p1.X + (.Width - _Date_Width)
      p2.X = p1.X
      p2.Y = p1.Y + _Footer_Height
      gfx.DrawLine(myPen, p1, p2)

      ' Draw text blocks

      Dim rf As RectangleF
      Dim size As New SizeF
      ' The height of one text line in myFont, used as the line spacing in every cell.
      size = gfx.MeasureString("ABC", myFont)
      Dim cym As Byte = 10   ' 1mm Abstand bei allen vier Ecken
      ' Padding: 10 tenths of a millimetre become about 39 thousandths of an inch; divided by 10
      ' and stored in a Byte, that is roughly 4 hundredths of an inch.
      cym = PrinterUnitConvert.Convert(cym, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10

      rf.X = .Left + _Logo_Width + cym
      rf.Y = .Top + cym
      rf.Width = _Bauvorhaben_Width - (2 * cym)
      rf.Height = _Header_Height - (2 * cym)

      ' Each SetClip replaces the previous clip and keeps a cell's text from spilling into the
      ' neighbouring cells.
      gfx.SetClip(rf)

      gfx.DrawString(_Project_Heading, myFont, Brushes.Black, rf.X, rf.Y)
      gfx.DrawString(BauProject.Projekt_Projektname(0), myFont, Brushes.Black, rf.X, rf.Y + size.Height)
      gfx.DrawString(BauProject.Projekt_Projektname(1), myFont, Brushes.Black, rf.X, rf.Y + 2 * size.Height)
      gfx.DrawString(BauProject.Projekt_Ort, myFont, Brushes.Black, rf.X, rf.Y + 3 * size.Height)
      gfx.DrawString(BauProject.Projekt_Bauteil, myFont, Brushes.Black, rf.X, rf.Y + 4 * size.Height)

      ' Moves to the upper-left cell of the right column; Y stays at the top plus the padding.
      rf.X = rf.X + _Bauvorhaben_Width
      rf.Width = _Position_Width / 2 - (2 * cym)
      rf.Height = _Header_Height / 2 - (2 * cym)

      gfx.SetClip(rf)

      gfx.DrawString(_ProjectNr_Heading, myFont, Brushes.Black, rf.X, rf.Y)
      gfx.DrawString(BauProject.Projekt_Projektnummer, myFont, Brushes.Black, rf.X, rf.Y + size.Height)

      ' In the page cell only the heading is drawn here; DrawPagesInfo later adds the number in
      ' the same rectangle.
      rf.X = rf.X + _Position_Width / 2
      gfx.SetClip(rf)
      gfx.DrawString(_Page_Heading, myFont, Brushes.Black, rf.X, rf.Y)

      ' Returns to the left edge of the right column, in its lower half, and uses the column's
      ' full width for the position cell.
      rf.X = rf.X - _Position_Width / 2
      rf.Y = rf.Y + _Header_Height / 2
      rf.Width = _Position_Width - (2 * cym)

      gfx.SetClip(rf)
      gfx.DrawString(_Position_Heading, myFont, Brushes.Black, rf.X, rf.Y)
      gfx.DrawString(f1.PositionName, myFont, Brushes.Black, rf.X, rf.Y + size.Height)

      rf.X = .Left + cym
      rf.Y = .Top + .Height - _Footer_Height + cym
      rf.Width = .Width - _Date_Width - (2 * cym)
      rf.Height = _Footer_Height - (2 * cym)

      gfx.SetClip(rf)

      Dim tmpLine1 As String = ""
      Dim tmpLine2 As String = ""
      ' A line stays empty when the company or creator name is empty, so the row prints blank
      ' instead of a bare heading.
      If BauProject.Ersteller_Firma(0) <> "" Then tmpLine1 = _Firma_Heading & ": " _
        & BauProject.Ersteller_Firma(0) & ", " & BauProject.Ersteller_Firma(1)

      If BauProject.Ersteller_Bearbeiter <> "" Then tmpLine2 = _Ersteller_Heading & ": " & BauProject.Ersteller_Bearbeiter & ", " & _ErstellerTel_Heading & ": " & BauProject.Ersteller_TelNummer

      gfx.DrawString(tmpLine1, myFont, Brushes.Black, rf.X, rf.Y)
      gfx.DrawString(tmpLine2, myFont, Brushes.Black, rf.X, rf.Y + size.Height)

      rf.X = rf.X + (.Width - _Date_Width)
      rf.Width = _Date_Width - (2 * cym)
      gfx.SetClip(rf)
      gfx.DrawString(_Date_Heading, myFont, Brushes.Black, rf.X, rf.Y)
      gfx.DrawString(f1.ExactDateTime, myFont, Brushes.Black, rf.X, rf.Y + size.Height)

      rf.X = .Left
      ' Below the frame, half the padding down, one text line tall.
      rf.Y = .Top + .Height + cym / 2
      rf.Width = .Width
      rf.Height = size.Height
      gfx.SetClip(rf)
      gfx.DrawString(f1.FileName, myFont, Brushes.Black, rf.X, rf.Y)

      gfx.Restore(myState)

      ' ############# Nur Copyright Text drehen:
      myState = gfx.Save

      ' In landscape the text runs horizontally just above the frame's top-left corner; in
      ' portrait the origin moves left of the frame at the footer line, and a rotation of -90°
      ' makes the text run upward along the left edge.
      If ev.PageSettings.Landscape Then

        gfx.TranslateTransform(.Left, .Top - size.Height)

      Else
        gfx.TranslateTransform(.Left - size.Height, .Top + .Height - _Footer_Height)
        gfx.RotateTransform(270 - 360)

      End If

      gfx.DrawString(_TextDALNONO_LANLADEX & "     " & _Copyright, myFont, Brushes.Black, 0, 0)

      gfx.Restore(myState)

    End With

  End Sub

  ''' <summary>
  ''' Uses the same padding arithmetic on HardMarginBounds and _Bauvorhaben_Width from the last Draw
  ''' call, so the rectangle matches the page cell clipped there; the number goes on that cell's
  ''' second line.
  ''' </summary>
  Public Sub DrawPagesInfo(ev As System.Drawing.Printing.PrintPageEventArgs)

    Dim pfev As cPageFrameEventArgs = PageFrameEventArgs
    If Not _Visible Then Return

    Dim gfx As System.Drawing.Graphics = ev.Graphics

    With HardMarginBounds

      Dim rf As RectangleF
      Dim size As New SizeF
      size = gfx.MeasureString("ABC", myFont)
      Dim cym As Byte = 10   ' 1mm Abstand bei allen vier Ecken
      cym = PrinterUnitConvert.Convert(cym, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10

      rf.X = .Left + _Logo_Width + _Bauvorhaben_Width + _Position_Width / 2 + cym
      rf.Y = .Top + cym
      rf.Width = _Position_Width / 2 - (2 * cym)
      rf.Height = _Header_Height / 2 - (2 * cym)

      gfx.SetClip(rf)

      Dim str As String = String.Empty
      ' E.g. page 3 of 10 gives "3 / 10", a total of 0 gives "3", and a current page of 0 gives an
      ' empty string.
      If pfev.CurrentPage > 0 AndAlso pfev.TotalPages > 0 Then
        str = pfev.CurrentPage & " / " & pfev.TotalPages
      ElseIf pfev.CurrentPage > 0 Then
        str = pfev.CurrentPage
      End If

      gfx.DrawString(str, myFont, Brushes.Black, rf.X, rf.Y + size.Height)
      ' The clip is not left for the next page, which may be drawn on the same Graphics.
      gfx.ResetClip()
    End With

  End Sub

#End Region ' Methods


End Class

''' <summary>
''' Carries the per-page values that cPageFrame reads; zero page numbers count as unset in
''' DrawPagesInfo.
''' </summary>
Public Class cPageFrameEventArgs
  Inherits System.EventArgs

#Region "Declarations"
  Private _currentPage As Integer = 0
  Private _totalPages As Integer = 0
  Private _positionName As String = String.Empty
  Private _fileName As String = String.Empty
  Private _exactDateTime As String = String.Empty
#End Region

#Region "Properties"
  Public Property CurrentPage As Integer
    Get
      Return _currentPage
    End Get
    Set(value As Integer)
      _currentPage = value
    End Set
  End Property

  Public Property TotalPages As Integer
    Get
      Return _totalPages
    End Get
    Set(value As Integer)
      _totalPages = value
    End Set
  End Property

  Public Property PositionName As String
    Get
      Return _positionName
    End Get
    Set(value As String)
      _positionName = value
    End Set
  End Property

  Public Property FileName As String
    Get
      Return _fileName
    End Get
    Set(value As String)
      _fileName = value
    End Set
  End Property

  Public Property ExactDateTime As String
    Get
      Return _exactDateTime
    End Get
    Set(value As String)
      _exactDateTime = value
    End Set
  End Property

#End Region

End Class
