Public Class cPrintTopic

  ' Struktur entsprechend Widget-GUI)
  Public Enum enPrintTopicType
    InputData
    Calculation
    AnchorDetails
    Graphics
    Graphics_TopView
    Graphics_FrontView
    Graphics_RightView
    Graphics_AllViews
    PartsList_Anchors
    PartsList_Positions
    Annotations
  End Enum

  ''' <summary>
  ''' Expects the enum member name, for example from ToString(). The match is case-sensitive, and
  ''' any other string comes back unchanged.
  ''' </summary>
  Public Shared Function GetUebersetzung_enPrintTopicType(printTopicType As String) As String
    ' 20221110 Methode aus modMain übernommen.
    Select Case printTopicType

      Case "InputData"
        printTopicType = My.Resources.cPrinting_titleInputData '"Eingabedaten"

      Case "Calculation"
        printTopicType = My.Resources.cPrinting_titleCalculation '"Berechnung"

      Case "AnchorDetails"
        printTopicType = My.Resources.cPrinting_titleAnchorDetails '"Ankerdetails"

      Case "Graphics"
        printTopicType = My.Resources.cPrinting_titleGraphics '"Grafik"

      Case "Graphics_TopView"
        printTopicType = My.Resources.cPrinting_titleGraphics_TopView '"GrafikTopView"

      Case "Graphics_FrontView"
        printTopicType = My.Resources.cPrinting_titleGraphics_FrontView '"GrafikFrontView"

      Case "Graphics_RightView"
        printTopicType = My.Resources.cPrinting_titleGraphics_RightView '"GrafikRightView"

      Case "Graphics_AllViews"
        printTopicType = My.Resources.cPrinting_titleGraphics_AllViews '"Grafik"

      Case "PartsList_Anchors"
        printTopicType = My.Resources.cPrinting_titlePartsList_Anchors '"Stückliste"  'Anker

      Case "PartsList_Positions"
        printTopicType = My.Resources.cPrinting_titlePartsList_Positions '"Stückliste"   'Position

      Case "Annotations"
        printTopicType = My.Resources.cPrinting_titleAnnotations '"Anmerkungen"

      Case Else
        printTopicType = printTopicType

    End Select
    Return printTopicType
  End Function

  ''' <summary>
  ''' Die Bezeichnung des Buttons
  ''' </summary>
  Public ReadOnly Property TopicType As enPrintTopicType = enPrintTopicType.AnchorDetails

  ''' <summary>
  ''' Spezifiziert die Pos. auf die sich das Thema bezieht, für 
  ''' entsprechende Anpassung der GUI
  ''' Werte wie cPrinting.enPrintGroup.ActivePosition und enPrintGroup.PartslLists
  ''' </summary>
  Public ReadOnly Property PrintGroup As cPrinting.enPrintGroup = cPrinting.enPrintGroup.None

  ''' <summary>
  ''' Die ausgewählten Buttons - Welches Thema soll gedruckt werden?
  ''' </summary>
  Public Selected As Boolean = False

  ''' <summary>
  ''' Der Fortschritt des druckvorgangs für das entsprechne Thema
  ''' </summary>
  Public Done As Boolean = False

  ''' <summary>
  ''' Welche Views sollen gedruckt werden? werden beim PrintProgress zunächst als 
  ''' Unterprogress angezeigt, aber wegen Dopplung anscheinend nicht benötigt (s. Foto 'print what')
  ''' </summary>
  Public Property ViewsToPrint As New List(Of cPreviewBase.enViewType)

  Public Sub New(myTopicType As enPrintTopicType)
    _TopicType = myTopicType
    ' Graphics_AllViews starts deselected while every other topic starts selected.
    If myTopicType = enPrintTopicType.Graphics_AllViews Then
      ' wird im dazugehörigen Dialog 'aufgelöst'
      Selected = False
    Else
      Selected = True
    End If
    ' Input, calculation, anchor and all graphics topics belong to the active position. Both parts
    ' lists form their own group, and Annotations stays in None.
    If myTopicType = enPrintTopicType.InputData _
      Or myTopicType = enPrintTopicType.Calculation _
      Or myTopicType = enPrintTopicType.AnchorDetails _
      Or myTopicType = enPrintTopicType.Graphics _
      Or myTopicType = enPrintTopicType.Graphics_TopView _
      Or myTopicType = enPrintTopicType.Graphics_FrontView _
      Or myTopicType = enPrintTopicType.Graphics_RightView _
      Or myTopicType = enPrintTopicType.Graphics_AllViews Then
      _PrintGroup = cPrinting.enPrintGroup.ActivePosition
    ElseIf myTopicType = enPrintTopicType.PartsList_Anchors _
      Or myTopicType = enPrintTopicType.PartsList_Positions Then
      _PrintGroup = cPrinting.enPrintGroup.PartsLists
    ElseIf myTopicType = enPrintTopicType.Annotations Then
      _PrintGroup = cPrinting.enPrintGroup.None
    End If
    ' Every topic starts with all three views, whatever its type.
    _ViewsToPrint.Add(cPreviewBase.enViewType.Top)
    _ViewsToPrint.Add(cPreviewBase.enViewType.Front)
    _ViewsToPrint.Add(cPreviewBase.enViewType.Right)
  End Sub

End Class
