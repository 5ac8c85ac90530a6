' Draws small preview symbols: a null-point marker, point-load and line-load markers with optional
' text labels, and the rope lines of a lifting arrangement. Each class keeps its settings in
' Shared fields, so every caller shares one SizeValue, pen and brush set per class, and no
' instance is needed to draw. In the marker classes, SizeValue picks one of five size steps, 0 to
' 4, that scale the marker, the axis cross and the label font together. Load labels and rope
' positions are read from MyDataBox.LocalPosition.InputData. The load index passed in selects a
' load, and the hanging type and element type stored there choose the rope layout.
Imports System.Drawing.Drawing2D


''' <summary>
''' Marks a point with a filled circle and a diagonal cross, both centred on the current origin.
''' Draw is Shared, so the constructor does nothing.
''' </summary>
Public Class cNullPointSymbol
	Inherits cPreviewBase

	Private Const BASETEXTHEIGHT As Integer = 8
	Private Const BASESIZE_RECTSYMBOL As Single = 4.0!
	Public Const BASESIZE_AXE As Single = 6.0!
	Private Const iStep As Integer = 2

	''' <summary>
	''' Shared by every caller, so changing the colour or width here affects all null-point symbols
	''' drawn afterwards.
	''' </summary>
	Public Shared penSymbol As New Pen(Color.Red)
	Public Shared brushSymbol As New SolidBrush(Color.Green)

	''' <summary>
	''' Size step 0 to 4 read by Draw; it starts at 2, which uses the base sizes unchanged.
	''' </summary>
	Public Shared SizeValue As Integer = iStep

	Public Sub New()
		'' nothing to do yet
	End Sub

	''' <summary>
	''' Picks circle diameter b and cross half-extent d from SizeValue, then fills the circle and
	''' draws both diagonals around the origin. For SizeValue 2, b = 4 gives the rectangle
	''' (-2,-2,4,4), and d = 6 gives diagonals from (-6,-6) to (6,6) and from (-6,6) to (6,-6). A
	''' SizeValue outside 0 to 4 matches no case, so b and d stay 0 and both shapes collapse to the
	''' origin.
	''' </summary>
	Public Shared Sub Draw()
		Dim b As Single = 0
		Dim d As Single = 0
		Dim iTextHeight As Integer = 0    ' in Punkte

		Select Case SizeValue
			Case 0      'Mini
				' At the Mini step the circle has zero size, so only the cross is visible.
				b = 0.0!
				d = BASESIZE_AXE / 3.0!
				iTextHeight = BASETEXTHEIGHT - 2
			Case 1      ' Small
				b = BASESIZE_RECTSYMBOL / 2.0!
				d = BASESIZE_AXE * 2 / 3.0!
				iTextHeight = BASETEXTHEIGHT - 1
			Case 2      ' Medium
				b = BASESIZE_RECTSYMBOL
				d = BASESIZE_AXE
				iTextHeight = BASETEXTHEIGHT
			Case 3      ' Large
				b = BASESIZE_RECTSYMBOL * 1.5!
				d = BASESIZE_AXE * 4 / 3.0!
				iTextHeight = BASETEXTHEIGHT + 1
			Case 4      ' Very large
				b = BASESIZE_RECTSYMBOL * 2.0!
				d = BASESIZE_AXE * 5.0! / 3.0!
				iTextHeight = BASETEXTHEIGHT + 2
		End Select

		Dim oRect As New Rectangle(CInt(-b / 2.0!), CInt(-b / 2.0!), CInt(b), CInt(b))
		g.FillEllipse(brushSymbol, oRect)

		g.DrawLine(penSymbol, -d, -d, d, d)
		g.DrawLine(penSymbol, -d, d, d, -d)
	End Sub


End Class
#Region "Graphsymbols PUNKTLOAD"
''' <summary>
''' Point-load marker: a filled square with a black outline and a horizontal and vertical axis
''' cross. It also draws an optional two-line label for the load at a given index.
''' </summary>
Public Class cGraphSymbol_PointLoad
	Inherits cPreviewBase

	Private Const BASETEXTHEIGHT As Integer = 8
	Private Const BASESIZE_RECTSYMBOL As Single = 6.0!
	Public Const BASESIZE_AXE As Single = 14.0!
	Private Const iStep As Integer = 2

	Public Shared penAxe As New Pen(Color.Green)
	Public Shared penSymbol As New Pen(Color.Green)
	Public Shared penBasic As New Pen(Color.Black)
	Public Shared brushSymbol As New SolidBrush(Color.Green)
	''' <summary>
	''' Backing field of DimTextMode; being Public, it can also be set directly with the same
	''' effect.
	''' </summary>
	Public Shared _DimTextMode As enDimTextMode = enDimTextMode.Number

	''' <summary>
	''' Starts at 3 (Large), one step above the base size, while the other marker classes start at
	''' 2.
	''' </summary>
	Public Shared SizeValue As Integer = iStep + 1

	''' <summary>
	''' Half-length of the axis cross from the most recent Draw or DrawInWallLayer call, exposed
	''' through AxeLenght; it is 0 before the first call.
	''' </summary>
	Private Shared _BaseSize_Axe As Single = 0.0!

	Public Enum enDimTextMode
		Number
		Text
	End Enum

	''' <summary>
	''' One-shot flags: Draw reads them and then sets them back to False and True. A caller must set
	''' them again before every Draw that needs a non-default label.
	''' </summary>
	Public Shared MirrorDescription As Boolean = False
	Public Shared ShowDescription As Boolean = True

	Public Sub New()
		'' nothing to do yet
	End Sub

	Public Shared Property DimTextMode As enDimTextMode
		Get
			Return _DimTextMode
		End Get
		Set(ByVal value As enDimTextMode)
			_DimTextMode = value
		End Set
	End Property

	''' <summary>
	''' Lets callers size related drawing to the cross just drawn; for SizeValue 3 it returns 14*8/7
	''' = 16.
	''' </summary>
	Public Shared ReadOnly Property AxeLenght As Single
		Get
			Return _BaseSize_Axe
		End Get
	End Property

	''' <summary>
	''' Draws the square and cross centred on the origin, then the label, only when index is not -1.
	''' The label's first line is the resource prefix, the 1-based number and the coordinates; the
	''' second is the load with kN. Save and Restore bracket the label transforms, so drawing after
	''' this call is not shifted or flipped.
	''' </summary>
	Public Shared Sub Draw(Optional ByVal index As Integer = -1)
		Dim a As Single = 0
		Dim iTextHeight As Integer = 0    ' in Punkte
		' Reset first, so a SizeValue outside 0 to 4 leaves an axis length of 0 rather than the
		' previous call's value.
		_BaseSize_Axe = 0.0!

		Select Case SizeValue
			Case 0      'Mini
				a = BASESIZE_RECTSYMBOL / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 5 / 7
				iTextHeight = BASETEXTHEIGHT - 2
			Case 1      ' Small
				a = BASESIZE_RECTSYMBOL * 2 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 6 / 7
				iTextHeight = BASETEXTHEIGHT - 1
			Case 2      ' Medium
				a = BASESIZE_RECTSYMBOL
				_BaseSize_Axe = BASESIZE_AXE
				iTextHeight = BASETEXTHEIGHT
			Case 3      ' Large
				' Large step: a = 6*4/3 = 8, an axis half-length of 16 and a 9 point font.
				a = BASESIZE_RECTSYMBOL * 4 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 8 / 7
				iTextHeight = BASETEXTHEIGHT + 1
			Case 4      ' Very large
				a = BASESIZE_RECTSYMBOL * 5.0! / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 9 / 7
				iTextHeight = BASETEXTHEIGHT + 2
		End Select

		' Centred square of side a; for a = 8 this is (-4,-4,8,8). It is filled first and outlined
		' afterwards, so the black outline stays on top.
		Dim a1 As New Rectangle(CInt(-a / 2.0!), CInt(-a / 2.0!), CInt(a), CInt(a))
		g.FillRectangle(brushSymbol, a1)
		g.DrawRectangle(penBasic, a1)

		g.DrawLine(penSymbol, -_BaseSize_Axe, 0.0!, _BaseSize_Axe, 0.0!)
		g.DrawLine(penSymbol, 0.0!, -_BaseSize_Axe, 0.0!, _BaseSize_Axe)

		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Text
		' => NEU
		If Not index = -1 Then
			Dim oGStateX As GraphicsState = g.Save()
			Dim format As New StringFormat()
			format.LineAlignment = StringAlignment.Center
			Dim oFont As Font
			' Bold Arial Narrow when installed, otherwise bold Arial; the integer height becomes
			' the font's em size, in points by default.
			If Not IsFontInstalled("Arial Narrow") Then
				oFont = New Font("Arial", iTextHeight, FontStyle.Bold)
			Else
				oFont = New Font("Arial Narrow", iTextHeight, FontStyle.Bold)
			End If

			Dim iDistLeft As Integer = 8

			' Die Einträge

			Dim sLastText As String = My.Resources.cPreview_LoadSymbol
			Dim sNextText As String = ""

			Const BUNIT As String = " kN"
			With MyDataBox.LocalPosition.InputData.GetCurrentGeometry()
				Dim strDimX As String = String.Empty
				Dim strDimY As String = String.Empty
				Dim strLoad As String = String.Empty

				If DimTextMode = enDimTextMode.Number Then
					' F0 rounds coordinates to whole numbers, so a dX of 1234.6 shows as 1235; F1
					' keeps one decimal for the load.
					strDimX = String.Format("{0:F0}", .Punktlasten(index).dX)
					strDimY = String.Format("{0:F0}", .Punktlasten(index).dY)
					strLoad = String.Format("{0:F1}", .Punktlasten(index).Belastung)
				ElseIf DimTextMode = enDimTextMode.Text Then
					strDimX = "X"
					strDimY = "Y"
					strLoad = ""
				End If

				If ShowDescription = True Then
					' With index 0 and coordinates 120 and 45, the first line is the resource text
					' followed by "1 (120;45) ".
					sLastText &= (index + 1).ToString() & " (" & strDimX & ";" & strDimY & ") "
					sNextText = strLoad & BUNIT
				Else
					' Without description only the number is shown, and the second line is empty.
					sLastText &= (index + 1).ToString()
					sNextText = ""
				End If
			End With

			' Text zeichnen
			If MirrorDescription = True Then
				' Measures the first line so the mirrored label can be shifted left by its width
				' plus 8, ending 8 units left of the origin. The 256 limits the layout width used
				' for measuring.
				Dim sizeLast As SizeF = g.MeasureString(sLastText, oFont, 256, format)
				g.TranslateTransform(- iDistLeft - sizeLast.Width, iDistLeft)
			Else
				g.TranslateTransform(iDistLeft, iDistLeft)
			End If

			' Reverses the y direction of the current transform for the text only. The second line
			' is drawn 8*2.25 = 18 units along that reversed axis from the first.
			g.ScaleTransform(1, -1)
			g.DrawString(sLastText, oFont, brushText, 0, 0, format)
			g.DrawString(sNextText, oFont, brushText, 0, iDistLeft * 2.25F, format)

			g.Restore(oGStateX)
			oFont.Dispose()
			format.Dispose()
		End If

		' Reset even when no label was drawn, so the flags never carry over to the next call.
		MirrorDescription = False
		ShowDescription = True
	End Sub
	''' <summary>
	''' Draws the same marker as Draw, but only for a Wand_Sandwich element; for any other element
	''' type it returns before drawing anything. Its label comes from the point loads of wall layer
	''' schichtNum, always includes coordinates and load, and is never mirrored. MirrorDescription
	''' and ShowDescription are left untouched.
	''' </summary>
	Public Shared Sub DrawInWallLayer(ByVal schichtNum As Integer, Optional ByVal index As Integer = -1)
		If Not MyDataBox.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then Exit Sub

		Dim a As Single = 0
		Dim iTextHeight As Integer = 0    ' in Punkte
		_BaseSize_Axe = 0.0!

		Select Case SizeValue
			Case 0      'Mini
				a = BASESIZE_RECTSYMBOL / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 5 / 7
				iTextHeight = BASETEXTHEIGHT - 2
			Case 1      ' Small
				a = BASESIZE_RECTSYMBOL * 2 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 6 / 7
				iTextHeight = BASETEXTHEIGHT - 1
			Case 2      ' Medium
				a = BASESIZE_RECTSYMBOL
				_BaseSize_Axe = BASESIZE_AXE
				iTextHeight = BASETEXTHEIGHT
			Case 3      ' Large
				a = BASESIZE_RECTSYMBOL * 4 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 8 / 7
				iTextHeight = BASETEXTHEIGHT + 1
			Case 4      ' Very large
				a = BASESIZE_RECTSYMBOL * 5.0! / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 9 / 7
				iTextHeight = BASETEXTHEIGHT + 2
		End Select

		Dim a1 As New Rectangle(CInt(-a / 2.0!), CInt(-a / 2.0!), CInt(a), CInt(a))
		g.FillRectangle(brushSymbol, a1)
		g.DrawRectangle(penBasic, a1)

		g.DrawLine(penSymbol, -_BaseSize_Axe, 0.0!, _BaseSize_Axe, 0.0!)
		g.DrawLine(penSymbol, 0.0!, -_BaseSize_Axe, 0.0!, _BaseSize_Axe)

		''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		' Text
		' => NEU
		If index = -1 Then Exit Sub      ' Plzn not active

		Dim oGStateX As GraphicsState = g.Save()
		Dim format As New StringFormat()
		format.LineAlignment = StringAlignment.Center
		Dim oFont As Font
		If Not IsFontInstalled("Arial Narrow") Then
			oFont = New Font("Arial", iTextHeight, FontStyle.Bold)
		Else
			oFont = New Font("Arial Narrow", iTextHeight, FontStyle.Bold)
		End If

		Dim iDistLeft As Integer = 8

		' Die Einträge

		Dim sLastText As String = My.Resources.cPreview_LoadSymbol
		Dim sNextText As String = ""

		Const BUNIT As String = " kN"
		' Reads the point loads of layer schichtNum rather than those of the current geometry, so
		' index counts within that layer.
		With MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten(schichtNum)
			Dim strDimX As String = String.Empty
			Dim strDimY As String = String.Empty
			Dim strLoad As String = String.Empty

			If DimTextMode = enDimTextMode.Number Then
				' Unlike Draw, coordinates keep one decimal here, and Text mode uses the
				' placeholders dX and dY.
				strDimX = String.Format("{0:F1}", .Punktlasten(index).dX)
				strDimY = String.Format("{0:F1}", .Punktlasten(index).dY)
				strLoad = String.Format("{0:F1}", .Punktlasten(index).Belastung)
			ElseIf DimTextMode = enDimTextMode.Text Then
				strDimX = "dX"
				strDimY = "dY"
				strLoad = ""
			End If

			sLastText &= (index + 1).ToString() & " (" & strDimX & ";" & strDimY & ") "
			sNextText = strLoad & BUNIT
		End With

		' Text zeichnen
		g.TranslateTransform(iDistLeft, iDistLeft)
		g.ScaleTransform(1, -1)
		g.DrawString(sLastText, oFont, brushText, 0, 0, format)
		g.DrawString(sNextText, oFont, brushText, 0, iDistLeft * 2.25F, format)

		g.Restore(oGStateX)
		oFont.Dispose()
		format.Dispose()
	End Sub
End Class
#End Region
#Region "Graphsymbols LINIENLOAD"
''' <summary>
''' Line-load marker: a yellow bar rotated along the load from start point to end point, axis
''' crosses at both ends, and labels for the load and each end. A thin line joins the two points. It
''' uses the same Shared settings as the point-load class but starts at size step 2.
''' </summary>
Public Class cGraphSymbol_LinearLoad
	Inherits cPreviewBase

	Private Const BASETEXTHEIGHT As Integer = 8
	Private Const BASESIZE_RECTSYMBOL As Single = 6.0!
	Public Const BASESIZE_AXE As Single = 14.0!
	Private Const iStep As Integer = 2

	Public Shared penAxe As New Pen(Color.Yellow)
	Public Shared penSymbol As New Pen(Color.Yellow)
	Public Shared penBasic As New Pen(Color.Black)
	Public Shared brushSymbol As New SolidBrush(Color.Yellow)
	Public Shared _DimTextMode As enDimTextMode = enDimTextMode.Number

	Public Shared SizeValue As Integer = iStep

	Private Shared _BaseSize_Axe As Single = 0.0!

	Public Enum enDimTextMode
		Number
		Text
	End Enum

	Public Shared MirrorDescription As Boolean = False
	Public Shared ShowDescription As Boolean = True

	Public Sub New()
		'' nothing to do yet
	End Sub

	Public Shared Property DimTextMode As enDimTextMode
		Get
			Return _DimTextMode
		End Get
		Set(ByVal value As enDimTextMode)
			_DimTextMode = value
		End Set
	End Property

	Public Shared ReadOnly Property AxeLenght As Single
		Get
			Return _BaseSize_Axe
		End Get
	End Property

	''' <summary>
	''' The load's start point is drawn at the origin, and the end point at (dx, dy), the difference
	''' end minus start multiplied by s. The load list comes from the geometry matching the element
	''' type (standard, Pi or Kassettendecke plate), and index selects the load in it.
	''' </summary>
	Public Shared Sub Draw(Optional ByVal index As Integer = -1)
		Dim a As Single = 0
		Dim iTextHeight As Integer = 0    ' in Punkte
		_BaseSize_Axe = 0.0!

		Select Case SizeValue
			Case 0      'Mini
				a = BASESIZE_RECTSYMBOL / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 5 / 7
				iTextHeight = BASETEXTHEIGHT - 2
			Case 1      ' Small
				a = BASESIZE_RECTSYMBOL * 2 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 6 / 7
				iTextHeight = BASETEXTHEIGHT - 1
			Case 2      ' Medium
				a = BASESIZE_RECTSYMBOL
				_BaseSize_Axe = BASESIZE_AXE
				iTextHeight = BASETEXTHEIGHT
			Case 3      ' Large
				a = BASESIZE_RECTSYMBOL * 4 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 8 / 7
				iTextHeight = BASETEXTHEIGHT + 1
			Case 4      ' Very large
				a = BASESIZE_RECTSYMBOL * 5.0! / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 9 / 7
				iTextHeight = BASETEXTHEIGHT + 2
		End Select


		'' Linienlast
		' Default=PLATTE_STANDARD
		With MyDataBox.LocalPosition.InputData
			Dim coll As cLinearLoadList = Nothing
			If .ElementTyp = cInputData.enElementTyp.Platte_Standard Then
				coll = .Geom_PlatteStd.Linienlasten
			ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Pi Then
				coll = .Geom_PlattePi.Linienlasten
			ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
				coll = .Geom_PlatteKasettendecke.Linienlasten
			End If

			' dx and dy are multiplied by s for drawing, while ntan and mtan keep the raw
			' differences for the angle. For example, start (0,0) and end (30,40) give a bar
			' length of 50 times s for positive s.
			Dim dx As Single = coll(index).EndPt_dX * s - coll(index).StartPt_dX * s
			Dim dy As Single = coll(index).EndPt_dY * s - coll(index).StartPt_dY * s
			Dim ntan As Single = coll(index).EndPt_dY - coll(index).StartPt_dY
			Dim mtan As Single = coll(index).EndPt_dX - coll(index).StartPt_dX

			' Bar angle in degrees from the x axis toward y. Vertical and horizontal loads are set
			' directly so Atan never divides by zero: rising 90, falling 270, rightward 0,
			' leftward 180.
			Dim fArcTan As Single = 0.0F
			If mtan = 0 Then	' division by zero
				If coll(index).EndPt_dY > coll(index).StartPt_dY Then
					fArcTan = 90.0F
				Else
					fArcTan = 270.0F
				End If
			Else
				If ntan = 0 Then	' Umgehung Arctan()=0
					If coll(index).EndPt_dX > coll(index).StartPt_dX Then
						fArcTan = 0.0F
					Else
						fArcTan = 180
					End If
				Else
					' Atan only returns -90 to 90 degrees, so leftward directions get 180
					' subtracted. End minus start = (-3,3) gives Atan(-1) = -45 and then -225, the
					' same direction as 135. Rightward results are used as they are.
					fArcTan = CSng(Math.Atan(ntan / mtan))
					' radian zu grad
					fArcTan = CSng(fArcTan * (180 / Math.PI))

					If ntan > 0 AndAlso mtan > 0 Then
					ElseIf ntan > 0 AndAlso mtan < 0 Then
						fArcTan -= 180
					ElseIf ntan < 0 AndAlso mtan < 0 Then
						fArcTan -= 180
					ElseIf ntan < 0 AndAlso mtan > 0 Then

					End If
				End If
			End If

			' Text
			Dim format As New StringFormat()
			format.LineAlignment = StringAlignment.Center
			Dim oFont As Font
			If Not IsFontInstalled("Arial Narrow") Then
				oFont = New Font("Arial", iTextHeight, FontStyle.Bold)
			Else
				oFont = New Font("Arial Narrow", iTextHeight, FontStyle.Bold)
			End If
			'Symbol
			Dim oGState As GraphicsState = g.Save()
			' Rotating makes the bar run along +x from the start point, so its rectangle and
			' labels can be laid out as if horizontal.
			g.RotateTransform(fArcTan)

			Dim lengthSymbol As Single = CSng(Math.Sqrt(Math.Pow(dx, 2) + Math.Pow(dy, 2)))
			' The bar runs a/2 past each end and is a thick, centred on the load line; with a = 6
			' and length 50 it is (-3,-3,56,6).
			Dim oRectSymbol As New Rectangle(CInt(-a / 2.0!), CInt(-a / 2.0!), CInt(lengthSymbol + a), CInt(a))
			g.FillRectangle(brushSymbol, oRectSymbol)
			g.DrawRectangle(penBasic, oRectSymbol)

			If Not index = -1 Then
				Dim oGStateText As GraphicsState = g.Save()
				Dim iDistLeft As Integer = BASETEXTHEIGHT
				Dim sTextLast As String = My.Resources.cPreview_LinearLoadSymbol
				Dim sTextNext As String = ""

				Const BUNIT As String = " kN"
				With MyDataBox.LocalPosition.InputData
					Dim strLoad As String = String.Empty

					If DimTextMode = enDimTextMode.Number Then
						strLoad = String.Format("{0:F1}", coll(index).Belastung)
					ElseIf DimTextMode = enDimTextMode.Text Then
						strLoad = ""
					End If

					' Both branches number the load; only the described form adds the load value
					' with kN as a second label.
					If ShowDescription = True Then
						sTextLast &= (index + 1).ToString()
						sTextNext = strLoad & BUNIT
					Else
						sTextLast &= (index + 1).ToString()
						sTextNext = ""
					End If
				End With

				Dim sizeTextLast As SizeF = g.MeasureString(sTextLast, oFont)
				Dim sizeTextNext As SizeF = g.MeasureString(sTextNext, oFont)
				' For bars from -90 to 90 degrees, both labels are centred over the bar midpoint:
				' the number at +1.4*8 = 11.2 and the load at -11.2 across the bar.
				If fArcTan >= -90 AndAlso fArcTan <= 90 Then
					g.TranslateTransform(lengthSymbol / 2.0!- sizeTextLast.Width / 2.0!, CSng(1.4*iDistLeft))
					g.ScaleTransform(1, -1)
					g.DrawString(sTextLast, oFont, brushText, 0, 0, format)
					g.Restore(oGStateText)
					oGStateText = g.Save()
					g.TranslateTransform(lengthSymbol / 2.0! - sizeTextNext.Width / 2.0!, CSng(-1.4*iDistLeft))
					g.ScaleTransform(1, -1)
					g.DrawString(sTextNext, oFont, brushText, 0, 0, format)
				Else
					' Other angles, such as -225 or 270, point leftward or downward. A rotation
					' near 180 already reverses both axes, so flipping only x gives the same net
					' text orientation as the (1,-1) flip above. The half width is added instead
					' of subtracted because x is flipped.
					g.TranslateTransform(lengthSymbol/2.0!+sizeTextLast.Width/2.0!, CSng(- 1.4*iDistLeft))
					g.ScaleTransform(- 1, 1)
					g.DrawString(sTextLast, oFont, brushText, 0, 0, format)
					g.Restore(oGStateText)
					oGStateText = g.Save()
					g.TranslateTransform(lengthSymbol/2.0!+sizeTextNext.Width/2.0!, CSng(1.4*iDistLeft))
					g.ScaleTransform(- 1, 1)
					g.DrawString(sTextNext, oFont, brushText, 0, 0, format)
				End If

				g.Restore(oGStateText)
			End If
			' Back to the unrotated frame, so the crosses and end-point labels below are
			' axis-aligned.
			g.Restore(oGState)

			'' Endpoint Symbol
			' Axe
			g.DrawLine(penSymbol, -_BaseSize_Axe, 0.0!, _BaseSize_Axe, 0.0!)
			g.DrawLine(penSymbol, 0.0!, -_BaseSize_Axe, 0.0!, _BaseSize_Axe)
			' Text
			If Not index = -1 Then
				' Start-point label P1 with the start coordinates, placed like the point-load
				' label: 8 units right of and off the origin, or mirrored to end 8 units to the
				' left.
				Dim oGStateText As GraphicsState = g.Save()
				Dim iDistLeft As Integer = BASETEXTHEIGHT

				' Die Einträge
				Dim sTextLast As String = ""

				With MyDataBox.LocalPosition.InputData
					Dim strDimX1 As String = String.Empty
					Dim strDimY1 As String = String.Empty

					If DimTextMode = enDimTextMode.Number Then
						strDimX1 = String.Format("{0:F0}", coll(index).StartPt_dX)
						strDimY1 = String.Format("{0:F0}", coll(index).StartPt_dY)
					ElseIf DimTextMode = enDimTextMode.Text Then
						strDimX1 = "X"
						strDimY1 = "Y"
					End If

					If ShowDescription = True Then
						sTextLast &= " P1 (" & strDimX1 & ";" & strDimY1 & ") "
					Else
						sTextLast &= " P1 "
					End If
				End With

				If MirrorDescription = True Then
					Dim SizeTextLast As SizeF = g.MeasureString(sTextLast, oFont, 256, format)
					g.TranslateTransform(-iDistLeft - SizeTextLast.Width, iDistLeft)
				Else
					g.TranslateTransform(iDistLeft, iDistLeft)
				End If
				g.ScaleTransform(1, - 1)
				g.DrawString(sTextLast, oFont, brushText, 0, 0, format)

				g.Restore(oGStateText)
			End If

			' End-point cross at (dx, dy); its P2 label uses the same offsets relative to that
			' point.
			g.DrawLine(penSymbol, dx-_BaseSize_Axe, dy, dx+_BaseSize_Axe, dy)
			g.DrawLine(penSymbol, dx, dy-_BaseSize_Axe, dx, dy+_BaseSize_Axe)
			If Not index = -1 Then
				Dim oGStateText As GraphicsState = g.Save()
				Dim iDistLeft As Integer = BASETEXTHEIGHT

				' Die Einträge
				Dim sTextLast As String = ""

				With MyDataBox.LocalPosition.InputData
					Dim strDimX2 As String = String.Empty
					Dim strDimY2 As String = String.Empty

					If DimTextMode = enDimTextMode.Number Then
						strDimX2 = String.Format("{0:F0}", coll(index).EndPt_dX)
						strDimY2 = String.Format("{0:F0}", coll(index).EndPt_dY)
					ElseIf DimTextMode = enDimTextMode.Text Then
						strDimX2 = "X"
						strDimY2 = "Y"
					End If

					If ShowDescription = True Then
						sTextLast &= " P2 (" & strDimX2 & ";" & strDimY2 & ") "
					Else
						sTextLast &= " P2 "
					End If
				End With

				If MirrorDescription = True Then
					Dim SizeTextLast As SizeF = g.MeasureString(sTextLast, oFont, 256, format)
					g.TranslateTransform(dx - iDistLeft - SizeTextLast.Width, dy + iDistLeft)
				Else
					g.TranslateTransform(dx + iDistLeft, dy + iDistLeft)
				End If
				g.ScaleTransform(1, - 1)
				g.DrawString(sTextLast, oFont, brushText, 0, 0, format)

				g.Restore(oGStateText)
			End If

			'Seil bis Startpunkt
			g.DrawLine(penSymbol, 0, 0, dx, dy)
			' Font and format are disposed only after the last label, since all label blocks share
			' them.
			oFont.Dispose()
			format.Dispose()
		End With

		' One-shot flags, reset as in the point-load class.
		cGraphSymbol_LinearLoad.MirrorDescription = False
		cGraphSymbol_LinearLoad.ShowDescription = True
	End Sub

	''' <summary>
	''' Draws only the axis cross at the origin, sized by SizeValue, and updates AxeLenght; no bar
	''' or labels are drawn.
	''' </summary>
	Public Shared Sub DrawMoving(Optional ByVal index As Integer = -1)
		Dim a As Single = 0
		Dim iTextHeight As Integer = 0    ' in Punkte
		_BaseSize_Axe = 0.0!

		Select Case SizeValue
			Case 0      'Mini
				a = BASESIZE_RECTSYMBOL / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 5 / 7
				iTextHeight = BASETEXTHEIGHT - 2
			Case 1      ' Small
				a = BASESIZE_RECTSYMBOL * 2 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 6 / 7
				iTextHeight = BASETEXTHEIGHT - 1
			Case 2      ' Medium
				a = BASESIZE_RECTSYMBOL
				_BaseSize_Axe = BASESIZE_AXE
				iTextHeight = BASETEXTHEIGHT
			Case 3      ' Large
				a = BASESIZE_RECTSYMBOL * 4 / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 8 / 7
				iTextHeight = BASETEXTHEIGHT + 1
			Case 4      ' Very large
				a = BASESIZE_RECTSYMBOL * 5.0! / 3.0!
				_BaseSize_Axe = BASESIZE_AXE * 9 / 7
				iTextHeight = BASETEXTHEIGHT + 2
		End Select


		'' Linienlast
		With MyDataBox.LocalPosition.InputData
			Dim coll As cLinearLoadList = Nothing
			If .ElementTyp = cInputData.enElementTyp.Platte_Standard Then
				coll = .Geom_PlatteStd.Linienlasten
			ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Pi Then
				coll = .Geom_PlattePi.Linienlasten
			ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
				coll = .Geom_PlatteKasettendecke.Linienlasten
			End If

			' FUEHRUNGLINIEN
			g.DrawLine(penSymbol, - _BaseSize_Axe, 0.0!, _BaseSize_Axe, 0.0!)
			g.DrawLine(penSymbol, 0.0!, - _BaseSize_Axe, 0.0!, _BaseSize_Axe)
		End With
	End Sub
End Class
#End Region
#Region "Graphsymbols for Seilen AUFHAENGEN"
''' <summary>
''' Rope lines of the lifting arrangement, drawn in gray with every anchor coordinate multiplied by
''' the scale passed in. Draw picks which rope layout applies.
''' </summary>
Public Class cGraphSymbol_Seilen
	Inherits cPreviewBase

	Protected Const SEIL_OFFSET As Integer = 0

	Public Shared penAxe As New Pen(Color.Blue)
	Public Shared penSymbol As New Pen(Color.Gray)
	Public Shared penBasic As New Pen(Color.Blue)
	Public Shared brushSymbol As New SolidBrush(Color.Blue)

	Protected Shared arrDashPattern() As Single = {1.0!, 2.0!, 1.0!, 2.0!}

	Public Sub New()
		'' nothing to do yet
	End Sub


	''' <summary>
	''' Draws only when there are exactly four anchors. When anchors 0 and 2 share a dY within 0.01,
	''' it draws nothing. Otherwise each anchor gets a straight rope to the midpoint between it and
	''' its partner: pairs 0-2 and 1-3 along y for direction X, and pairs 0-1 and 2-3 along x for
	''' direction Y.
	''' </summary>
	Protected Shared Sub DrawSeileZurTraverse(ByVal s As Single)
		' offset is 0, so the plus and minus offset terms below do not move any point.
		Const offset As Integer = 0
		With MyDataBox.LocalPosition.InputData
			Dim ptBase As New PointF(0, 0)
			Dim ptAnker As New PointF(0, 0)
			If .AnkerAnzahl = 4 Then
				If Math.Abs(.AnkerLage(0).dY - .AnkerLage(2).dY) < 0.01 Then
					'' 2-Traversen Aufhängung
					Exit Sub
				Else
					'' 4-Traversen Aufhängung
					' Gruppe
					If .TraverseRichtung = cInputData.enTraverseRichtung.X Then
						' Seil von Anker1_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(0).dX * s
						ptBase.Y = .AnkerLage(0).dY * s + offset
						ptAnker.X = ptBase.X
						' Midpoint in y between anchors 0 and 2. With dY values 1 and 5, this rope
						' runs from y = 1*s to 3*s, and the next one from 5*s to the same 3*s.
						ptAnker.Y = ((.AnkerLage(2).dY - .AnkerLage(0).dY) / 2.0! + .AnkerLage(0).dY) * s - offset
						g.DrawLine(penSymbol, ptBase, ptAnker)
						' Seil von Anker2_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(2).dX * s
						ptBase.Y = .AnkerLage(2).dY * s - offset
						ptAnker.X = ptBase.X
						ptAnker.Y = (.AnkerLage(2).dY - (.AnkerLage(2).dY - .AnkerLage(0).dY) / 2.0!) * s + offset
						g.DrawLine(penSymbol, ptBase, ptAnker)

						' Seil von Anker3_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(1).dX * s
						ptBase.Y = .AnkerLage(1).dY * s + offset
						ptAnker.X = ptBase.X
						ptAnker.Y = ((.AnkerLage(3).dY - .AnkerLage(1).dY) / 2.0! + .AnkerLage(1).dY) * s - offset
						g.DrawLine(penSymbol, ptBase, ptAnker)
						' Seil von Anker4_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(3).dX * s
						ptBase.Y = .AnkerLage(3).dY * s - offset
						ptAnker.X = ptBase.X
						ptAnker.Y = (.AnkerLage(3).dY - (.AnkerLage(3).dY - .AnkerLage(1).dY) / 2.0!) * s + offset
						g.DrawLine(penSymbol, ptBase, ptAnker)

					' The same construction turned by 90 degrees: the ropes are horizontal and
					' meet at the x midpoint of each pair.
					ElseIf .TraverseRichtung = cInputData.enTraverseRichtung.Y Then
						' Seil von Anker1_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(0).dX * s + offset
						ptBase.Y = .AnkerLage(0).dY * s
						ptAnker.X = ((.AnkerLage(1).dX - .AnkerLage(0).dX) / 2.0! + .AnkerLage(0).dX) * s - offset
						ptAnker.Y = ptBase.Y
						g.DrawLine(penSymbol, ptBase, ptAnker)
						' Seil von Anker2_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(1).dX * s - offset
						ptBase.Y = .AnkerLage(1).dY * s
						ptAnker.X = (.AnkerLage(1).dX -(.AnkerLage(1).dX -.AnkerLage(0).dX) /2.0!) *s + offset
						ptAnker.Y = ptBase.Y
						g.DrawLine(penSymbol, ptBase, ptAnker)

						' Seil von Anker3_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(2).dX * s + offset
						ptBase.Y = .AnkerLage(2).dY * s
						ptAnker.X = ((.AnkerLage(3).dX - .AnkerLage(2).dX) / 2.0! + .AnkerLage(2).dX) * s - offset
						ptAnker.Y = ptBase.Y
						g.DrawLine(penSymbol, ptBase, ptAnker)
						' Seil von Anker4_Lage zur Mitte der Traverse
						ptBase.X = .AnkerLage(3).dX * s - offset
						ptBase.Y = .AnkerLage(3).dY * s
						ptAnker.X = (.AnkerLage(3).dX - (.AnkerLage(3).dX - .AnkerLage(2).dX) / 2.0!) * s + offset
						ptAnker.Y = ptBase.Y
						g.DrawLine(penSymbol, ptBase, ptAnker)
					End If
				End If
			End If
		End With
	End Sub

	''' <summary>
	''' Draws a rope from every AnkerLage entry to the centre of gravity from the results, both
	''' multiplied by s. It skips the four-anchor case whose anchors 0 and 2 share a dY within 0.01.
	''' Any other anchor layout is drawn, looping over AnkerLage.Count rather than AnkerAnzahl.
	''' </summary>
	Protected Shared Sub DrawSeileZumSchwerpunkt(ByVal s As Single)
		Const offset As Integer = 0
		With MyDataBox.LocalPosition.InputData
			Dim ptBase As New PointF(0, 0)
			Dim ptAnker As New PointF(0, 0)
			ptAnker.X = MyDataBox.LocalPosition.Results.Schwerpunkt.X*s
			ptAnker.Y = MyDataBox.LocalPosition.Results.Schwerpunkt.Y*s
			If .AnkerAnzahl = 4 AndAlso Math.Abs(.AnkerLage(0).dY - .AnkerLage(2).dY) < 0.01 Then
				' 2-Traversen Aufhängung
				Exit Sub
			End If
			'' 4-Traversen Q-Platte Aufhängung 3- u. 4-Punkt-Aufhängung
			For Index As Integer = 0 to .AnkerLage.Count - 1
				' Seil vom Unterzug zur aktuellen Ankerlage
				ptBase.X = .AnkerLage(Index).dX*s
				ptBase.Y = .AnkerLage(Index).dY*s
				g.DrawLine(penSymbol, ptBase, ptAnker)
			Next
		End With
	End Sub

	'' DRAW WandQuerschnitt
	Protected Shared Sub DrawSeile_WandSandwich(ByVal s As Single)
		Const offset As Integer = 0
		' Draws one rope between anchors 0 and 1, so AnkerLage needs at least two entries; any
		' further anchors are ignored.
		With MyDataBox.LocalPosition.InputData
			Dim ptBase As New PointF(0, 0)
			Dim ptAnker As New PointF(0, 0)
			ptBase.X = .AnkerLage(0).dX * s
			ptBase.Y = .AnkerLage(0).dY * s
			ptAnker.X = .AnkerLage(1).dX*s
			ptAnker.Y = .AnkerLage(1).dY*s
			'' DRAW
			g.DrawLine(penSymbol, ptBase, ptAnker)
		End With
	End Sub

	''' <summary>
	''' Dispatches on GehaengeTyp. DoppelTraverse draws nothing. SeilKette draws ropes to the centre
	''' of gravity, or the single sandwich-wall rope when the element is Wand_Sandwich. Traverse
	''' draws ropes to the traverse midpoints, and any other type falls through without drawing.
	''' </summary>
	Public Shared Sub Draw(ByVal s As Single)
		'' DrawUnterzug
		With MyDataBox.LocalPosition.InputData
			If .GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then Exit Sub
			If .GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
				'' Aufhaengen Wand-Sandwich
				If Not .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
					DrawSeileZumSchwerpunkt(s)
				Else
					DrawSeile_WandSandwich(s)
				End If
				Exit Sub
			End If

			If .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
				DrawSeileZurTraverse(s)
				Exit Sub
			End If
		End With
	End Sub

End Class
#End Region
