' Lays out a multi-page printout from a PrintPage handler. Each Print call draws the page frame
' and title block, then passes every pending selected topic to a routine that draws as much as
' fits below the shared cursor yMainPos. A routine short of room sets HasMorePages, zeroes
' yMainPos, leaves its topic's Done flag false and stores in LastPrintedItemIndex where to resume
' on the next call. When a page ends the job, Print clears the page counter, the timestamp and the
' Done flags. Graphic topics draw through cPreviewBase's shared static state, set per view and
' restored afterwards; list topics print rows that cResultsDisplay fills in.
Imports System.Drawing.Printing

Public Class cPrinting
    Public Shared ScaleFactor As Single = 1.0
    Public Shared ImageResolution As Single = 300

    ''' <summary>
    ''' Taken from frmMain when the object is built. Print reassigns it on every page, so later
    ''' changes to frmMain.DataBox are seen.
    ''' </summary>
    Private data As cDataBox = frmMain.DataBox

    ''' <summary>
    ''' Line heights throughout the class come from measuring a sample string in these fonts, so
    ''' changing a size moves every layout that depends on it.
    ''' </summary>
    Dim textFont As Font = New Font("Arial", 9)
    Dim mainTitleFont As Font = New Font("Arial", 14, FontStyle.Bold)
    Dim subTitleFont As Font = New Font("Arial", 14)
    Dim topicTitleFont As Font = New Font("Arial", 10, FontStyle.Bold)
    ''' <summary>
    ''' Draws the header and footer and supplies the hard margin bounds and the header and footer
    ''' heights. Its PageFrameEventArgs carry the page counter and timestamp from one Print call to
    ''' the next.
    ''' </summary>
    Dim pageFrame As cPageFrame = New cPageFrame

    ''' <summary>
    ''' Content area below the header and above the footer, rebuilt at the start of each page. Every
    ''' topic routine lays out within it and tests against its Bottom.
    ''' </summary>
    Dim clientMarginBounds As Rectangle = New Rectangle(0, 0, 1, 1)
    ''' <summary>
    ''' Gap, in page units, kept between the hard margins (and the header and footer) and the
    ''' content area, on all four sides.
    ''' </summary>
    Dim marginOffset As Integer = 20
    ''' <summary>
    ''' Blank text lines left below most finished list topics when the cursor is moved past them.
    ''' </summary>
    Dim extraLines As Integer = 2
    ''' <summary>
    ''' Vertical cursor shared by Print and all topic routines. A finished topic moves it below its
    ''' own output; a page break sets it to 0, and Print then puts it back at the top of the content
    ''' area on the next page.
    ''' </summary>
    Dim yMainPos As Single = 0
    ''' <summary>
    ''' Chooses which topics print. Topics whose own PrintGroup differs are skipped, except the
    ''' Annotations topic, which Print always passes on.
    ''' </summary>
    Private _PrintGroup As enPrintGroup = enPrintGroup.ActivePosition
    Public Property PrintGroup As enPrintGroup
        Get
            Return _PrintGroup
        End Get
        Set(ByVal value As enPrintGroup)
            _PrintGroup = value
        End Set
    End Property
    ''' <summary>
    ''' The order of this list is the order in which topics appear in the printout.
    ''' </summary>
    Public PrintTopics As New List(Of cPrintTopic)
    ''' <summary>
    ''' A value of -1 means the current topic starts from its beginning; any other value marks where
    ''' the last page stopped, so the next call resumes after it. It indexes the view list, the
    ''' ListView or the grid depending on the routine, and is reset to -1 whenever a topic finishes
    ''' or restarts.
    ''' </summary>
    Dim LastPrintedItemIndex As Integer = -1

    ''' <summary>
    ''' Topic being drawn, set by Print just before PrintTopic. Each routine sets its Done flag to
    ''' tell Print whether the topic is finished.
    ''' </summary>
    Dim currentTopic As cPrintTopic
    Dim penText As Pen = New Pen(Color.Black)
    ''' <summary>
    ''' Thin pen used for the heading rule and the anchor picture frame.
    ''' </summary>
    Dim penLine As Pen = New Pen(Color.Black, 0.2)

    ''' <summary>
    ''' Coordinate symbol drawn in each view before the element itself.
    ''' </summary>
    Dim coordSymbol As New cCoordSymbol
    ''' <summary>
    ''' One preview drawer per element type. The graphics routines call Draw on the one matching the
    ''' local position's element type, and each drawer paints onto the surface last placed in
    ''' cPreviewBase.
    ''' </summary>
    Private WithEvents prevPlatteStd As New cPreview_PlatteStd
    Private WithEvents prevPlattePi As New cPreview_PlattePi
    Private WithEvents prevPlatteKasettendecke As New cPreview_PlatteKasettendecke
    Private WithEvents prevWandStd As New cPreview_WandStd
    Private WithEvents prevWandSandwich As New cPreview_WandSandwich
    Private WithEvents prevBalkenRechteck As New cPreview_BalkenRechteck
    Private WithEvents prevBalkenDoppelTtraeger As New cPreview_BalkenDoppelTtraeger
    Private WithEvents prevBalkenBinder As New cPreview_BalkenBinder
    Private WithEvents prevStuetze As New cPreview_Stuetze
    Private WithEvents prevRohr As New cPreview_Rohr
    Private WithEvents prevSchachtRund As New cPreview_SchachtRund
    Private WithEvents prevSchachtRechteckig As New cPreview_SchachtRechteckig
    ''' <summary>
    ''' Copies of the shared cPreviewBase view type and view-name position, taken before a graphics
    ''' topic draws and written back when it finishes.
    ''' </summary>
    Private ViewModeBackup As cPreviewBase.enViewType = cPreviewBase.enViewType.Top
    Private ViewNamePositionBackup As Integer = 1

    ''' <summary>
    ''' Groups of topics a printout can be made of; Print compares this value with each topic's own
    ''' PrintGroup.
    ''' </summary>
    Public Enum enPrintGroup
        ActivePosition
        PartsLists
        None
    End Enum

    ''' <summary>
    ''' Registers the seven topics once, in print order. Whether each one prints is decided later by
    ''' its Selected flag and PrintGroup.
    ''' </summary>
    Public Sub New()
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.Graphics))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.Calculation))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.AnchorDetails))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.InputData))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.PartsList_Anchors))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.PartsList_Positions))
        PrintTopics.Add(New cPrintTopic(cPrintTopic.enPrintTopicType.Annotations))
    End Sub

    ''' <summary>
    ''' Handles one page. It refreshes the data, draws the frame, computes the content area and
    ''' draws the title block. It then runs pending topics until one asks for another page, draws
    ''' the page info, and either advances the page counter or resets all job state.
    ''' </summary>
    Public Sub Print(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        ' Line height of the main title font, measured on a sample string; the title block takes
        ' three of these.
        Dim labelSize As SizeF = g.MeasureString("ABC", mainTitleFont)

        data = frmMain.DataBox

        ' With nothing to print for the active position, the page is left blank and HasMorePages
        ' is not touched.
        If Me.PrintGroup = enPrintGroup.ActivePosition AndAlso data.CurrentPosition Is Nothing Then
            Return
        End If
        With pageFrame.PageFrameEventArgs
            If Not data.CurrentPosition Is Nothing Then
                .PositionName = data.CurrentPosition.InputData.Allgemein.Name
            Else
                .PositionName = ""
            End If
            .FileName = data.AllgemProjektDaten.ProjectFileName
            ' The timestamp is set on the first page of a job and kept until the job ends, when it
            ' is cleared below. Every page of one job therefore shows the same time.
            If .ExactDateTime = String.Empty Then
                .ExactDateTime = Date.Now.ToShortDateString & ", " & Date.Now.ToLongTimeString
            End If
        End With
        ' The frame is drawn before its bounds and heights are read for the content area.
        pageFrame.Draw(ev)

        With pageFrame
            ' Example: hard margins (50, 50, 700, 1000), header 60, footer 40 and offset 20 give a
            ' content area of (70, 130, 660, 860), whose Bottom is 990.
            clientMarginBounds = New Rectangle(.HardMarginBounds.X + marginOffset, _
                                               .HardMarginBounds.Y + .Header_Height + marginOffset, _
                                               .HardMarginBounds.Width - 2 * marginOffset, _
                                               .HardMarginBounds.Height - .Header_Height - .Footer_Height - 2 * marginOffset)
        End With
        yMainPos = clientMarginBounds.Y

        ' The main title joins the application version and the product name resource.
        Dim MainTitle As String = frmMain.Version & " - " & My.Resources.General_Application_ProductName
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.DrawString(MainTitle, mainTitleFont, Brushes.Black, clientMarginBounds.X, clientMarginBounds.Y)
        g.SmoothingMode = Drawing2D.SmoothingMode.Default

        Dim SubTitle As String = ""
        ' For the active position, the subtitle joins the last column of rows 5, 6 and 7 of the
        ' position's data list. The column count is read from row 3, so the list needs at least
        ' eight rows, and rows 5 to 7 need at least as many sub-items as row 3.
        If Me.PrintGroup = enPrintGroup.ActivePosition Then
            Dim ListView As New ListView
            cResultsDisplay.UpdateDataList_CurrPosition(ListView)
            Dim subItemsCount As Integer = ListView.Items(3).SubItems.Count
            SubTitle = ListView.Items(5).SubItems(subItemsCount - 1).Text & " | " & _
                       ListView.Items(6).SubItems(subItemsCount - 1).Text & " | " & _
                       ListView.Items(7).SubItems(subItemsCount - 1).Text
        ElseIf Me.PrintGroup = enPrintGroup.PartsLists Then
            SubTitle = My.Resources.cPrinting_SubTitle_PartsLists
        End If
        g.DrawString(SubTitle, subTitleFont, Brushes.Black, clientMarginBounds.X, clientMarginBounds.Y + labelSize.Height)
        ' The cursor skips three title-font lines: main title, subtitle and a gap. The topic
        ' routines size their fit tests around this block.
        yMainPos += 3 * labelSize.Height

        ' A counter of 0 marks the first page of a job.
        If pageFrame.PageFrameEventArgs.CurrentPage = 0 Then
            pageFrame.PageFrameEventArgs.CurrentPage = 1
        End If

        ' Graphic topics change the shared view type, so it is put back after the topics have run.
        Dim viewTypeBackup As cPreviewBase.enViewType = cPreviewBase.ViewType

        ' Topics already Done on an earlier page are skipped, so each page resumes at the first
        ' unfinished topic. The loop stops at the first topic that asks for another page, leaving
        ' later topics for the next call.
        For Each PT As cPrintTopic In Me.PrintTopics
            ' Or evaluates both sides. The Annotations topic enters regardless of its Selected
            ' flag and group, and PrintAnnotations itself decides whether to draw.
            If (PT.Selected AndAlso PT.PrintGroup = Me.PrintGroup) Or PT.TopicType = cPrintTopic.enPrintTopicType.Annotations Then
                If PT.Done = False Then
                    Me.currentTopic = PT
                    PrintTopic(ev)
                    If ev.HasMorePages = True Then
                        Exit For
                    End If
                End If
            End If
        Next

        cPreviewBase.ViewType = viewTypeBackup

        ' Page info is drawn after the content, once the topics have run.
        pageFrame.DrawPagesInfo(ev)

        ' CurrentPage is raised only when another page follows. On the last page the counter,
        ' timestamp, Done flags and cursor are reset, so a new job starts at page 1 with every
        ' topic pending.
        If ev.HasMorePages Then
            pageFrame.PageFrameEventArgs.CurrentPage += 1
        Else
            pageFrame.PageFrameEventArgs.CurrentPage = 0
            pageFrame.PageFrameEventArgs.ExactDateTime = String.Empty
            For Each Item As cPrintTopic In PrintTopics
                Item.Done = False
            Next
            yMainPos = 0
        End If
    End Sub

    ''' <summary>
    ''' Routes the current topic to its drawing routine; the graphics topic passes along the topic's
    ''' own list of views.
    ''' </summary>
    Private Sub PrintTopic(ByVal ev As PrintPageEventArgs)
        Select Case Me.currentTopic.TopicType
            Case cPrintTopic.enPrintTopicType.Graphics
                PrintGraphics_AllGraphics(ev, Me.currentTopic.ViewsToPrint)
            Case cPrintTopic.enPrintTopicType.Calculation
                PrintCalculation(ev)
            Case cPrintTopic.enPrintTopicType.AnchorDetails
                PrintAnchorDetails(ev)
            Case cPrintTopic.enPrintTopicType.InputData
                PrintInputData(ev)
            Case cPrintTopic.enPrintTopicType.PartsList_Anchors
                PrintPartsList_Anchors(ev)
            Case cPrintTopic.enPrintTopicType.PartsList_Positions
                PrintPartsList_Positions(ev)
            Case cPrintTopic.enPrintTopicType.Annotations
                PrintAnnotations(ev)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the top, front and right views of the local position's element. Each view sits in a
    ''' band of half the usable page height; the views are stacked and pages break between them.
    ''' </summary>
    Private Sub PrintGraphics_AllViews(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim labelSize As SizeF = g.MeasureString("ABC", mainTitleFont)
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)

        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim viewHeight As Single
        With pageFrame
            ' Usable height is the content area minus the title block, two topic-title lines and
            ' one text line. Example: 860 − 3·25 − 2·18 − 12 = 737, halved below to 368.5, so two
            ' views fit on a page.
            viewHeight = .HardMarginBounds.Height - .Header_Height - .Footer_Height - 2 * marginOffset - 3 * labelSize.Height - 2 * titleSize.Height - textSize.Height
        End With
        viewHeight /= 2.0F

        ' The topic starts only if two title heights plus one view fit below the cursor. Otherwise
        ' it moves whole to the next page and starts again at the first view.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + viewHeight)) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            ' Drawing starts one text line below the heading.
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        ' The preview drawers paint with this shared Graphics, so it must be set to the page's
        ' Graphics before any Draw.
        cPreviewBase.g = ev.Graphics
        ViewModeBackup = cPreviewBase.ViewType
        ViewNamePositionBackup = cPreviewBase.ViewNamePosition

        ' An initial surface covering the rest of the page is set before the loop; each view then
        ' replaces it with its own band.
        cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        Dim previewArea As New RectangleF(0, 0, 1, 1)
        previewArea.X = clientMarginBounds.X
        previewArea.Y = initPositionY
        previewArea.Width = clientMarginBounds.Width
        ' This first surface runs from below the heading to one text line above the content
        ' bottom.
        previewArea.Height = clientMarginBounds.Bottom - textSize.Height - initPositionY
        cPreviewBase.DrawingSurface = previewArea
        cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)

        Dim viewsToPrint As New List(Of cPreviewBase.enViewType)
        viewsToPrint.Add(cPreviewBase.enViewType.Top)
        viewsToPrint.Add(cPreviewBase.enViewType.Front)
        viewsToPrint.Add(cPreviewBase.enViewType.Right)

        Dim iCtr As Integer
        ' Resumes after the last view drawn on the previous page.
        If LastPrintedItemIndex = -1 Then
            iCtr = 0
        Else
            iCtr = LastPrintedItemIndex + 1
        End If
        For i As Integer = iCtr To viewsToPrint.Count - 1
            ' Each view is checked before drawing. Example with cursor 205, title 18, text 12 and
            ' view height 368.5: views start at 235 and 603.5. The third would start at 972 and
            ' end at 1340.5 > 990, so the page breaks with LastPrintedItemIndex 1. The next page
            ' prints the title again and starts with view 2.
            If positionY + viewHeight > clientMarginBounds.Bottom Then
                ev.HasMorePages = True
                yMainPos = 0
                Me.currentTopic.Done = False
                LastPrintedItemIndex = i - 1
                Exit Sub
            End If
            Dim viewToPrint As cPreviewBase.enViewType = viewsToPrint(i)
            cPreviewBase.ViewType = viewToPrint
            previewArea.X = clientMarginBounds.X
            previewArea.Y = positionY
            previewArea.Width = clientMarginBounds.Width
            previewArea.Height = viewHeight
            cPreviewBase.DrawingSurface = previewArea

            cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)
            ' Each view gets a coordinate symbol, then the element drawing for the local
            ' position's element type; without a local position only the symbol appears.
            coordSymbol.Draw()
            With frmMain.DataBox
                If Not .LocalPosition Is Nothing Then
                    Select Case .LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard
                            prevPlatteStd.Draw()
                        Case cInputData.enElementTyp.Platte_Pi
                            prevPlattePi.Draw()
                        Case cInputData.enElementTyp.Platte_Kassettendecke
                            prevPlatteKasettendecke.Draw()
                        Case cInputData.enElementTyp.Wand_Standard
                            prevWandStd.Draw()
                        Case cInputData.enElementTyp.Wand_Sandwich
                            prevWandSandwich.Draw()
                        Case cInputData.enElementTyp.Balken_Rechteck
                            prevBalkenRechteck.Draw()
                        Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                            prevBalkenDoppelTtraeger.Draw()
                        Case cInputData.enElementTyp.Balken_Binder
                            prevBalkenBinder.Draw()
                        Case cInputData.enElementTyp.Stuetze
                            prevStuetze.Draw()
                        Case cInputData.enElementTyp.Rohr
                            prevRohr.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rund
                            prevSchachtRund.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                            prevSchachtRechteckig.Draw()
                    End Select
                End If
            End With
            ' Views are stacked directly, with no gap between them.
            positionY += viewHeight
        Next
        ' When finished, the cursor goes one text line below the last view, the shared preview
        ' state is restored and the offset is reset to the origin.
        ev.HasMorePages = False
        yMainPos = positionY + textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1
        cPreviewBase.ViewType = ViewModeBackup
        cPreviewBase.ViewNamePosition = ViewNamePositionBackup
        cPreviewBase.PreviewAreaOffset = New PointF(0, 0)
    End Sub

    ''' <summary>
    ''' Same layout and paging as PrintGraphics_AllViews, but the views and their order come from
    ''' liViewsToPrint, and the clip is reset after each view.
    ''' </summary>
    Private Sub PrintGraphics_AllGraphics(ByVal ev As PrintPageEventArgs, ByVal liViewsToPrint As List(Of cPreviewBase.enViewType))
        Dim g As Graphics = ev.Graphics
        Dim labelSize As SizeF = g.MeasureString("ABC", mainTitleFont)
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)

        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim viewHeight As Single
        With pageFrame
            ' Two views per page, as in PrintGraphics_AllViews: the usable height less the title
            ' block, two title lines and one text line, halved.
            viewHeight = .HardMarginBounds.Height - .Header_Height - .Footer_Height - 2 * marginOffset - 3 * labelSize.Height - 2 * titleSize.Height - textSize.Height
        End With
        viewHeight /= 2.0F

        ' Without room for the title and one view, the whole topic moves to the next page and
        ' restarts at its first view.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + viewHeight)) Then
            ' The heading comes first; the views begin one text line below it.
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        ' Shared Graphics for the preview drawers.
        cPreviewBase.g = ev.Graphics
        ViewModeBackup = cPreviewBase.ViewType
        ViewNamePositionBackup = cPreviewBase.ViewNamePosition

        cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        Dim previewArea As New RectangleF(0, 0, 1, 1)
        previewArea.X = clientMarginBounds.X
        previewArea.Y = initPositionY
        previewArea.Width = clientMarginBounds.Width
        previewArea.Height = clientMarginBounds.Bottom - textSize.Height - initPositionY
        cPreviewBase.DrawingSurface = previewArea
        cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)

        Dim viewsToPrint As New List(Of cPreviewBase.enViewType)
        ' The views are copied into a new list, which the loop indexes. With an empty list only
        ' the title is drawn and the topic is marked done.
        For Each PT As cPreviewBase.enViewType In liViewsToPrint
            viewsToPrint.Add(PT)
        Next

        Dim iCtr As Integer
        ' A continuation page starts with the view after LastPrintedItemIndex.
        If LastPrintedItemIndex = -1 Then
            iCtr = 0
        Else
            iCtr = LastPrintedItemIndex + 1
        End If
        For i As Integer = iCtr To viewsToPrint.Count - 1
            ' A view that would cross the content bottom ends the page. LastPrintedItemIndex gets
            ' i − 1, so the next call starts at view i.
            If positionY + viewHeight > clientMarginBounds.Bottom Then
                ev.HasMorePages = True
                yMainPos = 0
                Me.currentTopic.Done = False
                LastPrintedItemIndex = i - 1
                Exit Sub
            End If
            Dim viewToPrint As cPreviewBase.enViewType = viewsToPrint(i)
            cPreviewBase.ViewType = viewToPrint
            previewArea.X = clientMarginBounds.X
            previewArea.Y = positionY
            previewArea.Width = clientMarginBounds.Width
            previewArea.Height = viewHeight
            cPreviewBase.DrawingSurface = previewArea

            cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)
            ' Coordinate symbol first, then the element drawing chosen by the local position's
            ' element type.
            coordSymbol.Draw()
            With frmMain.DataBox
                If Not .LocalPosition Is Nothing Then
                    Select Case .LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard
                            prevPlatteStd.Draw()
                        Case cInputData.enElementTyp.Platte_Pi
                            prevPlattePi.Draw()
                        Case cInputData.enElementTyp.Platte_Kassettendecke
                            prevPlatteKasettendecke.Draw()
                        Case cInputData.enElementTyp.Wand_Standard
                            prevWandStd.Draw()
                        Case cInputData.enElementTyp.Wand_Sandwich
                            prevWandSandwich.Draw()
                        Case cInputData.enElementTyp.Balken_Rechteck
                            prevBalkenRechteck.Draw()
                        Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                            prevBalkenDoppelTtraeger.Draw()
                        Case cInputData.enElementTyp.Balken_Binder
                            prevBalkenBinder.Draw()
                        Case cInputData.enElementTyp.Stuetze
                            prevStuetze.Draw()
                        Case cInputData.enElementTyp.Rohr
                            prevRohr.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rund
                            prevSchachtRund.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                            prevSchachtRechteckig.Draw()
                    End Select
                End If
            End With
            ' The clip a view leaves (its dimension labels cut out) is not kept for the next view
            ' or topic.
            g.ResetClip()
            positionY += viewHeight
        Next
        ' All views drawn: the cursor goes below the last one and the shared preview state is
        ' restored.
        ev.HasMorePages = False
        yMainPos = positionY + textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1
        cPreviewBase.ViewType = ViewModeBackup
        cPreviewBase.ViewNamePosition = ViewNamePositionBackup
        cPreviewBase.PreviewAreaOffset = New PointF(0, 0)
    End Sub

    ''' <summary>
    ''' Draws only the top view with the same paging scheme. Its band height subtracts four title
    ''' lines and two text lines before halving, so the band is smaller than in
    ''' PrintGraphics_AllViews.
    ''' </summary>
    Private Sub PrintGraphics_TopView_bcp(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim labelSize As SizeF = g.MeasureString("ABC", mainTitleFont)
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)

        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim viewHeight As Single
        With pageFrame
            ' Example with 860, 25, 18 and 12: 860 − 75 − 72 − 24 = 689, halved to 344.5.
            viewHeight = .HardMarginBounds.Height - .Header_Height - .Footer_Height - 2 * marginOffset - 3 * labelSize.Height - 4 * titleSize.Height - 2 * textSize.Height
        End With
        viewHeight /= 2.0F

        ' Fit test for the title plus one band, as in the other graphics routines.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + viewHeight)) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        cPreviewBase.g = ev.Graphics
        ViewModeBackup = cPreviewBase.ViewType
        ViewNamePositionBackup = cPreviewBase.ViewNamePosition

        cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        Dim previewArea As New RectangleF(0, 0, 1, 1)
        previewArea.X = clientMarginBounds.X
        previewArea.Y = initPositionY
        previewArea.Width = clientMarginBounds.Width
        previewArea.Height = clientMarginBounds.Bottom - textSize.Height - initPositionY
        cPreviewBase.DrawingSurface = previewArea
        cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)

        Dim viewsToPrint As New List(Of cPreviewBase.enViewType)
        viewsToPrint.Add(cPreviewBase.enViewType.Top)

        ' With one view in the list, a break can only happen at view 0 and leaves the index at −1,
        ' so drawing always starts at view 0.
        Dim iCtr As Integer
        If LastPrintedItemIndex = -1 Then
            iCtr = 0
        Else
            iCtr = LastPrintedItemIndex + 1
        End If
        For i As Integer = iCtr To viewsToPrint.Count - 1
            If positionY + viewHeight > clientMarginBounds.Bottom Then
                ev.HasMorePages = True
                yMainPos = 0
                Me.currentTopic.Done = False
                LastPrintedItemIndex = i - 1
                Exit Sub
            End If
            Dim viewToPrint As cPreviewBase.enViewType = viewsToPrint(i)
            cPreviewBase.ViewType = viewToPrint
            previewArea.X = clientMarginBounds.X
            previewArea.Y = positionY
            previewArea.Width = clientMarginBounds.Width
            previewArea.Height = viewHeight
            cPreviewBase.DrawingSurface = previewArea

            cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)
            coordSymbol.Draw()
            With frmMain.DataBox
                If Not .LocalPosition Is Nothing Then
                    Select Case .LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard
                            prevPlatteStd.Draw()
                        Case cInputData.enElementTyp.Platte_Pi
                            prevPlattePi.Draw()
                        Case cInputData.enElementTyp.Platte_Kassettendecke
                            prevPlatteKasettendecke.Draw()
                        Case cInputData.enElementTyp.Wand_Standard
                            prevWandStd.Draw()
                        Case cInputData.enElementTyp.Wand_Sandwich
                            prevWandSandwich.Draw()
                        Case cInputData.enElementTyp.Balken_Rechteck
                            prevBalkenRechteck.Draw()
                        Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                            prevBalkenDoppelTtraeger.Draw()
                        Case cInputData.enElementTyp.Balken_Binder
                            prevBalkenBinder.Draw()
                        Case cInputData.enElementTyp.Stuetze
                            prevStuetze.Draw()
                        Case cInputData.enElementTyp.Rohr
                            prevRohr.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rund
                            prevSchachtRund.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                            prevSchachtRechteckig.Draw()
                    End Select
                End If
            End With
            positionY += viewHeight
        Next
        ' The cursor goes one text line below the view and the shared preview state is restored.
        ev.HasMorePages = False
        yMainPos = positionY + textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1
        cPreviewBase.ViewType = ViewModeBackup
        cPreviewBase.ViewNamePosition = ViewNamePositionBackup
        cPreviewBase.PreviewAreaOffset = New PointF(0, 0)
    End Sub

    ''' <summary>
    ''' Draws the top view in a block measured in text lines rather than page fractions: 28 lines on
    ''' Letter paper, 33 otherwise. The topic never splits; it either fits whole or moves to the
    ''' next page.
    ''' </summary>
    Private Sub PrintGraphics_TopView(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim nrRectLines As Integer
        If ev.PageSettings.PaperSize.Kind = PaperKind.Letter Then
            nrRectLines = 28
        Else
            nrRectLines = 33
        End If

        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        ' Room needed: two title heights plus the block's lines.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (nrRectLines * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        ' The topic is marked done and the cursor moved past the block before drawing; the view
        ' height is then derived from the new cursor.
        ev.HasMorePages = False
        ' The cursor moves from where the title started, not from below it. Example: cursor 205,
        ' text 12, 33 lines: 205 + 34·12 = 613.
        yMainPos += (nrRectLines + 1) * textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1

        cPreviewBase.g = ev.Graphics
        ViewModeBackup = cPreviewBase.ViewType
        ViewNamePositionBackup = cPreviewBase.ViewNamePosition

        cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        Dim previewArea As New RectangleF(0, 0, 1, 1)
        previewArea.X = clientMarginBounds.X
        previewArea.Y = initPositionY
        previewArea.Width = clientMarginBounds.Width
        ' Example continued: the title ends at 223, so the view starts at 235 and is 613 − 12 −
        ' 235 = 366 high.
        previewArea.Height = yMainPos - textSize.Height - initPositionY
        Dim activeViewHeight As Single = yMainPos - textSize.Height - initPositionY
        cPreviewBase.DrawingSurface = previewArea

        cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)

        ' Coordinate symbol first, then the element for the local position's type.
        coordSymbol.Draw()
        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard
                        prevPlatteStd.Draw()
                    Case cInputData.enElementTyp.Platte_Pi
                        prevPlattePi.Draw()
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        prevPlatteKasettendecke.Draw()
                    Case cInputData.enElementTyp.Wand_Standard
                        prevWandStd.Draw()
                    Case cInputData.enElementTyp.Wand_Sandwich
                        prevWandSandwich.Draw()
                    Case cInputData.enElementTyp.Balken_Rechteck
                        prevBalkenRechteck.Draw()
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                        prevBalkenDoppelTtraeger.Draw()
                    Case cInputData.enElementTyp.Balken_Binder
                        prevBalkenBinder.Draw()
                    Case cInputData.enElementTyp.Stuetze
                        prevStuetze.Draw()
                    Case cInputData.enElementTyp.Rohr
                        prevRohr.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rund
                        prevSchachtRund.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                        prevSchachtRechteckig.Draw()
                End Select
            End If
        End With

        ' Shared preview state restored and offset reset to the origin.
        cPreviewBase.ViewType = ViewModeBackup
        cPreviewBase.ViewNamePosition = ViewNamePositionBackup
        cPreviewBase.PreviewAreaOffset = New PointF(0, 0)
    End Sub

    ''' <summary>
    ''' Like PrintGraphics_TopView, but for the view type passed in: one block of 28 (Letter) or 33
    ''' text lines, never split across pages.
    ''' </summary>
    Private Sub PrintGraphics(ByVal ev As PrintPageEventArgs, ByVal viewType As cPreviewBase.enViewType)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim nrRectLines As Integer
        If ev.PageSettings.PaperSize.Kind = PaperKind.Letter Then
            nrRectLines = 28
        Else
            nrRectLines = 33
        End If

        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        ' Fit test: two title heights plus the block's lines. Otherwise the topic moves whole to
        ' the next page.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (nrRectLines * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        ev.HasMorePages = False
        ' The cursor advances from where the title began by the block plus one line. The view
        ' fills the span from below the title to one line above the new cursor.
        yMainPos += (nrRectLines + 1) * textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1

        cPreviewBase.g = ev.Graphics
        ViewModeBackup = cPreviewBase.ViewType
        ViewNamePositionBackup = cPreviewBase.ViewNamePosition

        ' The requested view type replaces the shared one for this drawing only; it is restored
        ' below.
        cPreviewBase.ViewType = viewType
        Dim previewArea As New RectangleF(0, 0, 1, 1)
        previewArea.X = clientMarginBounds.X
        previewArea.Y = initPositionY
        previewArea.Width = clientMarginBounds.Width
        previewArea.Height = yMainPos - textSize.Height - initPositionY
        Dim activeViewHeight As Single = yMainPos - textSize.Height - initPositionY
        cPreviewBase.DrawingSurface = previewArea

        cPreviewBase.PreviewAreaOffset = New PointF(previewArea.X, previewArea.Y)

        coordSymbol.Draw()
        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard
                        prevPlatteStd.Draw()
                    Case cInputData.enElementTyp.Platte_Pi
                        prevPlattePi.Draw()
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        prevPlatteKasettendecke.Draw()
                    Case cInputData.enElementTyp.Wand_Standard
                        prevWandStd.Draw()
                    Case cInputData.enElementTyp.Wand_Sandwich
                        prevWandSandwich.Draw()
                    Case cInputData.enElementTyp.Balken_Rechteck
                        prevBalkenRechteck.Draw()
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                        prevBalkenDoppelTtraeger.Draw()
                    Case cInputData.enElementTyp.Balken_Binder
                        prevBalkenBinder.Draw()
                    Case cInputData.enElementTyp.Stuetze
                        prevStuetze.Draw()
                    Case cInputData.enElementTyp.Rohr
                        prevRohr.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rund
                        prevSchachtRund.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                        prevSchachtRechteckig.Draw()
                End Select
            End If
        End With

        cPreviewBase.ViewType = ViewModeBackup
        cPreviewBase.ViewNamePosition = ViewNamePositionBackup
        cPreviewBase.PreviewAreaOffset = New PointF(0, 0)
    End Sub

    ''' <summary>
    ''' Prints the calculation list from cResultsDisplay.UpdateCalculation in up to two columns on
    ''' one page; the topic is never split across pages.
    ''' </summary>
    Private Sub PrintCalculation(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim line As String = String.Empty
        Dim horizPosition As Single = 0.0F
        Dim colOffset As Single = 0.0F

        Dim lvCalc As New ListView
        Dim pic As New PictureBox
        ' A fresh ListView serves only as a row container filled by cResultsDisplay.
        cResultsDisplay.UpdateCalculation(lvCalc)

        ' A fixed 17-line block is reserved together with two title heights; if it does not fit,
        ' the topic moves to the next page.
        Dim nrLinesToPrint As Integer = 17
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (nrLinesToPrint * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        ' The first four rows of the list are not printed. With fewer than four rows, calcToPrint
        ' is negative and no row is drawn.
        Dim listHeaderHeight As Integer = 4
        Dim listFooterHeight As Integer = 0
        Dim calcToPrint As Integer = lvCalc.Items.Count - (listHeaderHeight + listFooterHeight)
        Dim startIndex As Integer = listHeaderHeight
        Dim endIndex As Integer = startIndex + calcToPrint - 1
        Dim iCtr As Integer = 0
        For index As Integer = startIndex To endIndex
            Dim calcItem As ListViewItem = lvCalc.Items(index)
            ' Printed rows 0 to 17 fill the left column. At the 19th row the cursor returns to the
            ' top, and everything after goes in the right half.
            If iCtr = nrLinesToPrint + 1 Then
                positionY = initPositionY
                colOffset += clientMarginBounds.Width / 2
                horizPosition = colOffset
            End If
            ' Sub-items 0 and 1 start at the column's left edge. x moves on by 30% of the content
            ' width only after sub-item 1, so sub-item 2 and any later ones start there.
            For i As Integer = 0 To calcItem.SubItems.Count - 1
                line = calcItem.SubItems(i).Text
                ' Each sub-item is drawn in the text font with the row's own style, such as bold;
                ' the Using block disposes the font.
                Using itemFont As New Font(textFont, calcItem.Font.Style)
                    ev.Graphics.DrawString(line, itemFont, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                End Using
                If i = 1 Then
                    horizPosition += (0.3 * clientMarginBounds.Width)
                End If
            Next
            positionY += textSize.Height
            horizPosition = colOffset
            iCtr += 1
        Next

        ev.HasMorePages = False
        ' The cursor moves a fixed 19 lines below the block start, whatever the row count.
        ' Example: 235 + (17 + 2)·12 = 463.
        yMainPos = initPositionY + (nrLinesToPrint + extraLines) * textSize.Height
        Me.currentTopic.Done = True
        LastPrintedItemIndex = -1
    End Sub

    ''' <summary>
    ''' Prints the anchor details list and its picture from cResultsDisplay.UpdateAnchorDetails. It
    ''' can break across pages, splitting before the last bold row, and draws the picture to the
    ''' right of the rows below that row.
    ''' </summary>
    Private Sub PrintAnchorDetails(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim line As String = String.Empty
        Dim horizPosition As Single = 0.0F
        Dim colOffset As Single = 0.0F

        Dim lvAncDet As New ListView
        Dim pic As New PictureBox
        ' The picture box only carries the image that cResultsDisplay puts there.
        cResultsDisplay.UpdateAnchorDetails(lvAncDet, pic)

        Dim textFormat As Font
        Dim firstLineIndex As Integer = 1
        Dim nrLinesToSkip As Integer = 3
        ' Rows 1 to Count − 4 are printed; row 0 and the last three rows are left out.
        Dim nrLinesToSkip_incSizeLine As Integer = firstLineIndex + nrLinesToSkip
        ' A list of four rows or fewer has nothing to print. A blank row and the resource message
        ' cResultsDisplay_KeinAnkerMoeglich are inserted at the top, so the message lands on row
        ' 1, the first printed row.
        If Not (lvAncDet.Items.Count > nrLinesToSkip_incSizeLine) Then
            lvAncDet.Items.Insert(0, "")
            lvAncDet.Items.Insert(1, My.Resources.cResultsDisplay_KeinAnkerMoeglich)
        End If

        Dim totalLines As Integer
        Dim startIndex As Integer
        Dim endIndex As Integer
        Dim textCount As Integer
        ' On the first page, textCount becomes the number of rows between row 1 and the last bold
        ' row among the printable rows. A split therefore keeps that bold row and everything after
        ' it together on the next page. Without any bold row, textCount is −1.
        If Me.LastPrintedItemIndex = -1 Then
            totalLines = lvAncDet.Items.Count - nrLinesToSkip_incSizeLine
            Dim startIndex_listFirstEntry As Integer = firstLineIndex - 1
            Dim startIndex_listLastEntry As Integer = lvAncDet.Items.Count - nrLinesToSkip - 1
            Dim index_titleLine As Integer
            For index As Integer = startIndex_listFirstEntry To startIndex_listLastEntry
                Dim lvItem As ListViewItem = lvAncDet.Items(index)
                textFormat = New Font(textFont, lvItem.Font.Style)
                If textFormat.Bold Then
                    index_titleLine = index
                End If
            Next
            textCount = index_titleLine - firstLineIndex
        Else
            ' On a continuation page, all remaining rows are needed at once.
            totalLines = lvAncDet.Items.Count - nrLinesToSkip_incSizeLine - (LastPrintedItemIndex + 1)
            textCount = totalLines
        End If


        ' The fit test needs two title heights plus textCount lines.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (textCount * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        ' Counts the whole lines left below the title. CInt rounds to the nearest integer, so a
        ' remainder above half a line counts as one. Example: (990 − 235) / 12 = 62.9 gives 63.
        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        ' Prints all rows when they fit, otherwise the rows before the last bold one. Example: 30
        ' rows with the last bold row at 20 give totalLines 26 and textCount 19. With 63 lines
        ' left, rows 1–26 print; with 20 left, rows 1–19 print and row 20 starts the next page.
        Dim linesToPrint As Integer
        If totalLines <= nrLinesLeft Then
            linesToPrint = totalLines
        Else
            linesToPrint = textCount
        End If

        ' The first page starts at row 1. A continuation starts two past the stored index, which
        ' counts printed rows from row 1: in the example the index is 18 and the next page starts
        ' at row 20.
        If Me.LastPrintedItemIndex = -1 Then
            startIndex = firstLineIndex
            endIndex = startIndex + linesToPrint - 1
        Else
            startIndex = LastPrintedItemIndex + 2
            endIndex = startIndex + linesToPrint - 1
        End If
        Dim headings_version_lines As Integer = 0
        ' Sub-items wider than 85% of the content width are shortened; the 30% threshold below
        ' decides how far x moves.
        Dim max_X_textExtend As Single = 0.85 * clientMarginBounds.Width
        Dim max_Y_textExtend As Single = 0.0F
        Dim txtWidth As Single = 0.0F

        Dim yPosTitleLine As Single = 0.0
        For index As Integer = startIndex To endIndex
            Dim lvItem As ListViewItem = lvAncDet.Items(index)
            textFormat = New Font(textFont, lvItem.Font.Style)

            For i As Integer = 0 To lvItem.SubItems.Count - 1
                line = lvItem.SubItems(i).Text
                txtWidth = g.MeasureString(line, textFormat).Width

                ' There are three width classes. Over 85%, the text is cut and marked, but only
                ' for sub-items 0 and 1; wider later sub-items are not drawn. Over 30%, it is
                ' drawn, and sub-items 0 and 1 push x by 105% of their width. Narrower text is
                ' drawn, and x moves 30% of the content width after sub-item 1.
                If txtWidth > max_X_textExtend Then    'Zeilenende
                    If i <= 1 Then
                        Dim C_kuerzung As String = "... :"
                        Dim txtWidth_C_kuerzung As Single = g.MeasureString(C_kuerzung, textFormat).Width
                        ' Characters are cut from the end until the text plus the marker fit
                        ' within 85% of the width.
                        Do Until g.MeasureString(line, textFormat).Width <= (max_X_textExtend - txtWidth_C_kuerzung)
                            line = line.Remove(line.Length - 1)
                        Loop

                        Dim txtAreaMaxWidth As New RectangleF(clientMarginBounds.X + horizPosition, positionY, g.MeasureString(line, textFormat).Width, textSize.Height)
                        ' The clip, cut to the measured text width, keeps the shortened text from
                        ' spilling under the marker drawn right after it.
                        g.SetClip(txtAreaMaxWidth)
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                        g.ResetClip()
                        ev.Graphics.DrawString(C_kuerzung, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition + txtAreaMaxWidth.Width, positionY)
                        horizPosition += max_X_textExtend
                    End If
                ElseIf txtWidth > 0.3 * clientMarginBounds.Width Then
                    If i <= 1 Then
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                        ' A wide leading sub-item pushes the next one just past its own end, plus
                        ' 5% of its width.
                        horizPosition += 1.05 * txtWidth
                    Else
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                    End If
                Else
                    ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                    If i = 1 Then
                        horizPosition += (0.3 * clientMarginBounds.Width)
                    End If
                End If

            Next

            ' The y of the last bold row on this page marks where the picture frame begins.
            If textFormat.Bold Then
                yPosTitleLine = positionY
            End If

            positionY += textSize.Height
            horizPosition = colOffset
            headings_version_lines += 1
        Next

        Dim pic_exists As Boolean = False
        ' The picture is drawn when the whole topic fits on the first page, or on any continuation
        ' page; it is never drawn on a first page that splits.
        If Me.LastPrintedItemIndex = -1 Then
            If totalLines <= nrLinesLeft Then
                pic_exists = True
            Else
                pic_exists = False
            End If
        Else
            pic_exists = True
        End If

        If pic_exists Then
            ' Draws a square frame, right-aligned in the content area, starting two lines below
            ' the last bold row and reaching the cursor, at most half the content width tall. The
            ' image is inset by half a text line. Example: bold row at 400, cursor 550, text 12,
            ' width 660 give side 126 at x 604, y 424, and image 114 at (610, 430).
            Dim rectDraw As New Rectangle(0, 0, 1, 1)
            rectDraw.Height = positionY - yPosTitleLine - 2 * textSize.Height
            If rectDraw.Height > clientMarginBounds.Width / 2 Then
                rectDraw.Height = clientMarginBounds.Width / 2
            End If
            rectDraw.Width = rectDraw.Height
            rectDraw.X = clientMarginBounds.X + (clientMarginBounds.Width - rectDraw.Width)
            rectDraw.Y = yPosTitleLine + 2 * textSize.Height
            Dim rectImage As New Rectangle(0, 0, 1, 1)
            rectImage.Height = rectDraw.Height - textSize.Height
            rectImage.Width = rectImage.Height
            rectImage.X = rectDraw.X + textSize.Height / 2
            rectImage.Y = rectDraw.Y + textSize.Height / 2

            ' Nothing is drawn when cResultsDisplay left the picture box without an image.
            If pic.Image Is Nothing = False Then
                g.DrawImage(pic.Image, rectImage)
                g.DrawRectangle(penLine, rectDraw)
            End If
        End If

        ' When done, the cursor goes below all rows plus two blank lines. Otherwise the page
        ' breaks and the index records how far the rows got.
        If totalLines <= nrLinesLeft Then
            ev.HasMorePages = False
            yMainPos = initPositionY + (totalLines + extraLines) * textSize.Height
            Me.currentTopic.Done = True
            LastPrintedItemIndex = -1
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            If LastPrintedItemIndex = -1 Then
                LastPrintedItemIndex = linesToPrint - 1
            Else
                LastPrintedItemIndex += (linesToPrint - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the position's input data list in one or two columns, breaking across pages with both
    ''' columns filled.
    ''' </summary>
    Private Sub PrintInputData(ByVal ev As PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim line As String = String.Empty
        Dim horizPosition As Single = 0.0F
        Dim colOffset As Single = 0.0F

        Dim lvInpDat As New ListView
        Dim pic As New PictureBox
        ' The same list that supplies the subtitle in Print, rebuilt into a fresh ListView.
        cResultsDisplay.UpdateDataList_CurrPosition(lvInpDat)

        ' The first three rows and the last row are left out; with LastPrintedItemIndex −1, the
        ' printable rows are 3 to Count − 2.
        Dim nrLinesToSkip As Integer = 3
        Dim SizeLineNr As Integer = 1
        Dim nrLinesToSkip_wSizeLine As Integer = nrLinesToSkip + SizeLineNr
        Dim linesCount As Integer
        Dim nrLinesMinimum_TwoCol As Integer = 8
        ' linesCount is the block's height in lines when the rows are split into two columns.
        ' Example: 50 rows give 46 printable rows and 23 lines.
        If Me.LastPrintedItemIndex = -1 Then
            linesCount = CInt(System.Math.Ceiling((lvInpDat.Items.Count - nrLinesToSkip_wSizeLine) / 2.0F))
        Else
            ' On a continuation, the remaining rows (excluding the last row) are halved; if that
            ' gives four lines or fewer, they are counted as one column.
            linesCount = CInt(System.Math.Ceiling((lvInpDat.Items.Count - (Me.LastPrintedItemIndex + 1) - SizeLineNr) / 2.0F))

            'Für die letzte Spalte sorgen
            If linesCount <= nrLinesMinimum_TwoCol / 2 Then
                linesCount = lvInpDat.Items.Count - (Me.LastPrintedItemIndex + 1) - SizeLineNr
            End If
        End If

        ' Room for two title heights and eight lines is required before starting; otherwise the
        ' topic restarts on the next page.
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (nrLinesMinimum_TwoCol * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        Dim linesToPrint As Integer
        ' Prints all remaining rows when the two-column block fits; otherwise both columns are
        ' filled with 2 × nrLinesLeft rows. Example: with 10 lines left, 20 rows (3 to 22) print.
        If linesCount <= nrLinesLeft Then
            If Me.LastPrintedItemIndex = -1 Then
                linesToPrint = lvInpDat.Items.Count - nrLinesToSkip_wSizeLine
            Else
                linesToPrint = lvInpDat.Items.Count - (Me.LastPrintedItemIndex + 1) - SizeLineNr
            End If
        Else
            linesToPrint = 2 * nrLinesLeft
        End If

        Dim startIndex As Integer
        Dim endIndex As Integer
        ' On the first page the first printable row is index 3; a continuation starts right after
        ' the stored index.
        If Me.LastPrintedItemIndex = -1 Then
            startIndex = nrLinesToSkip
            endIndex = startIndex + linesToPrint - 1
        Else
            startIndex = Me.LastPrintedItemIndex + 1
            endIndex = startIndex + linesToPrint - 1
        End If
        Dim counter As Integer = 0
        ' Each column is half the content width; text wider than 90% of that is shortened.
        Dim max_X_textExtend As Single = 0.9 * clientMarginBounds.Width / 2
        Dim max_Y_textExtend As Single = 0.0F
        Dim txtWidth As Single = 0.0F
        For index As Integer = startIndex To endIndex
            Dim lvItem As ListViewItem = lvInpDat.Items(index)
            Dim textFormat As Font = New Font(textFont, lvItem.Font.Style)

            ' Only more than eight rows are split into two columns; the right column starts at row
            ' ceil(linesToPrint / 2) of the page's range. Example: 46 rows put 23 left and 23
            ' right; 20 rows put 10 and 10.
            If (linesToPrint > nrLinesMinimum_TwoCol) Then
                If (counter = CInt(System.Math.Ceiling(linesToPrint / 2.0F))) Then
                    positionY = initPositionY
                    colOffset += clientMarginBounds.Width / 2
                    horizPosition = colOffset
                End If
            End If

            For i As Integer = 0 To lvItem.SubItems.Count - 1
                line = lvItem.SubItems(i).Text
                txtWidth = g.MeasureString(line, textFormat).Width

                ' Same width classes as the anchor details, with limits of 45% and 25% of the
                ' content width.
                If txtWidth > max_X_textExtend Then    'Zeilenende
                    If i <= 1 Then
                        ' A shortened sub-item keeps its last space-separated word after the "...
                        ' " marker, unless that word alone is too wide; only the text before the
                        ' marker is cut.
                        Dim lineSplit = line.Trim.Split(" ")
                        Dim C_kuerzung As String = "... " & lineSplit(lineSplit.GetLength(0) - 1)
                        If g.MeasureString(C_kuerzung, textFormat).Width >= max_X_textExtend Then C_kuerzung = "... "
                        Dim txtWidth_C_kuerzung As Single = g.MeasureString(C_kuerzung, textFormat).Width
                        Do Until g.MeasureString(line, textFormat).Width <= (max_X_textExtend - txtWidth_C_kuerzung)
                            line = line.Remove(line.Length - 1)
                        Loop

                        Dim txtAreaMaxWidth As New RectangleF(clientMarginBounds.X + horizPosition, positionY, g.MeasureString(line, textFormat).Width, textSize.Height)
                        g.SetClip(txtAreaMaxWidth)
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                        g.ResetClip()
                        ev.Graphics.DrawString(C_kuerzung, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition + txtAreaMaxWidth.Width, positionY)
                        horizPosition += max_X_textExtend
                    End If

                ElseIf txtWidth > 0.25 * clientMarginBounds.Width Then
                    If i <= 1 Then
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                        horizPosition += 1.05 * txtWidth
                    Else
                        ' A later sub-item wider than 25% is shifted left by its overflow, so it
                        ' ends where a 25%-wide item would have ended.
                        Dim extra As Single = txtWidth - 0.25 * clientMarginBounds.Width
                        ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition - extra, positionY)
                    End If
                Else
                    ev.Graphics.DrawString(line, textFormat, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                    If i = 1 Then
                        horizPosition += (0.25 * clientMarginBounds.Width)
                    End If
                End If
            Next

            positionY += textSize.Height
            horizPosition = colOffset
            counter += 1
        Next

        ' When done, the cursor goes below linesCount lines plus two blank lines. Otherwise the
        ' stored index becomes the absolute index of the last row printed. In the 20-row example
        ' that is 3 − 1 + 20 = 22, and the next page starts at row 23.
        If linesCount <= nrLinesLeft Then
            ev.HasMorePages = False
            yMainPos = initPositionY + (linesCount + extraLines) * textSize.Height
            Me.currentTopic.Done = True
            LastPrintedItemIndex = -1
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            If LastPrintedItemIndex = -1 Then
                LastPrintedItemIndex = nrLinesToSkip - 1 + linesToPrint
            Else
                LastPrintedItemIndex += linesToPrint
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both parts-list topics use PrintPartsList_v2 and differ only in the details view mode
    ''' passed.
    ''' </summary>
    Private Sub PrintPartsList_Anchors(ByVal ev As PrintPageEventArgs)
        PrintPartsList_v2(ev, cResultsDisplay.enDetailsViewMode.stueckliste_artikel)
    End Sub
    Private Sub PrintPartsList_Positions(ByVal ev As PrintPageEventArgs)
        PrintPartsList_v2(ev, cResultsDisplay.enDetailsViewMode.steuckliste_positionen)
    End Sub

    ''' <summary>
    ''' Prints a parts list from the results grid, scaling column widths from the grid's own widths
    ''' to the content width. The grid columns themselves are widened when header or cell text needs
    ''' more room.
    ''' </summary>
    Private Sub PrintPartsList(ByVal ev As PrintPageEventArgs, ByVal detailsViewMode As cResultsDisplay.enDetailsViewMode)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim line As String = String.Empty
        Dim horizPosition As Single = 0.0F
        Dim colOffset As Single = 0.0F

        Dim RES As cResults = data.LocalPosition.Results
        Dim resultsViewMode As cResultsDisplay.enResultsViewMode = cResultsDisplay.ResultsViewMode
        Dim detailsViewModeBckp As cResultsDisplay.enDetailsViewMode = cResultsDisplay.DetailsViewMode

        ' The shared result modes are switched to the parts list with the requested details mode,
        ' and the grid's data source is restored so the grid holds that list. The previous modes
        ' are put back after drawing.
        Dim pl_dgv As DataGridView = frmResults.dgvPrintResults
        cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.partsList
        cResultsDisplay.DetailsViewMode = detailsViewMode
        frmResults.RestoreDataSourceOfResultsTable(pl_dgv)

        Dim startIndex As Integer = 0
        Dim endIndex As Integer = 0
        Dim nonRows_Beginning As Integer = 0
        Dim nonRows_End As Integer = 0
        Dim nonRows As Integer = nonRows_Beginning + nonRows_End
        Dim groesseZeile_count As Integer
        Dim results_total_rows_andExtra As Object = pl_dgv.Rows.Count
        If Me.LastPrintedItemIndex = -1 Then
            ' Block height in lines: all rows plus two for the header and the gap under it.
            groesseZeile_count = results_total_rows_andExtra + 2
        Else
            groesseZeile_count = results_total_rows_andExtra + 2 - (Me.LastPrintedItemIndex + 1)
        End If

        Dim iMinimum_TwoCol As Integer = 8
        ' At least eight lines are always reserved.
        If groesseZeile_count < iMinimum_TwoCol Then groesseZeile_count = iMinimum_TwoCol

        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (iMinimum_TwoCol * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        Dim linesToPrint As Integer
        If groesseZeile_count <= nrLinesLeft Then
            If Me.LastPrintedItemIndex = -1 Then
                linesToPrint = results_total_rows_andExtra - nonRows
            Else
                linesToPrint = results_total_rows_andExtra - (Me.LastPrintedItemIndex + 1) - nonRows_End
            End If

        Else
            linesToPrint = 2 * nrLinesLeft
        End If

        If LastPrintedItemIndex = -1 Then
            startIndex = nonRows_Beginning
            endIndex = startIndex + linesToPrint - 1
        Else
            startIndex = LastPrintedItemIndex + 1
            endIndex = startIndex + linesToPrint - 1
        End If

        Dim extraCol As Integer = 0
        Dim drawLineX As Single = 0.0F
        Dim drawLineY As Single = 0.0F


        Dim fntUeberschriftZeile As New Font(textFont, FontStyle.Bold)
        Dim colWidth As Single
        Dim txtWidth As Single = 0.0F
        Dim gesWidth As Single = 0.0F
        For Each c As DataGridViewColumn In pl_dgv.Columns
            gesWidth += c.Width
        Next
        Dim colWidth_wSurplus As Single
        ' Each column's share of the content width is its grid width over the sum of all widths.
        ' Example: widths 100, 200 and 100 on 660 give 165, 330 and 165. A 200-wide header needs
        ' 240, so the first column grows by 240/165 to 145 and the sum to 445, shrinking the other
        ' shares.
        For Each col As DataGridViewColumn In pl_dgv.Columns
            colWidth_wSurplus = (col.Width / gesWidth) * clientMarginBounds.Width
            txtWidth = g.MeasureString(col.HeaderText, fntUeberschriftZeile).Width
            If txtWidth > colWidth_wSurplus Then
                Dim colWidth_old As Single = colWidth_wSurplus
                colWidth_wSurplus = 1.2 * txtWidth
                gesWidth -= col.Width
                col.Width *= (colWidth_wSurplus / colWidth_old)
                gesWidth += col.Width
            End If
        Next

        ' The same widening applies to every cell of this page's rows, measured in the bold header
        ' font.
        For ue As Integer = startIndex To endIndex
            For Each col As DataGridViewColumn In pl_dgv.Columns
                colWidth_wSurplus = (col.Width / gesWidth) * clientMarginBounds.Width
                txtWidth = g.MeasureString(pl_dgv(col.Name, ue).Value.ToString, fntUeberschriftZeile).Width
                If txtWidth > colWidth_wSurplus Then
                    Dim colWidth_old As Single = colWidth_wSurplus
                    colWidth_wSurplus = 1.2 * txtWidth
                    gesWidth -= col.Width
                    col.Width *= (colWidth_wSurplus / colWidth_old)
                    gesWidth += col.Width
                End If
            Next
        Next

        ' Headers come first, then one blank line, then one row per line.
        For Each col As DataGridViewColumn In pl_dgv.Columns
            g.DrawString(col.HeaderText, fntUeberschriftZeile, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
            horizPosition += col.Width / gesWidth * clientMarginBounds.Width
        Next

        horizPosition = 0
        positionY += 2 * textSize.Height

        ' Rows are drawn at each column's scaled share, in the regular text font.
        For ui As Integer = startIndex To endIndex
            For Each col As DataGridViewColumn In pl_dgv.Columns
                g.DrawString(pl_dgv(col.Name, ui).Value.ToString, textFont, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                horizPosition += col.Width / gesWidth * clientMarginBounds.Width
            Next

            horizPosition = 0.0F
            positionY += textSize.Height
            extraCol += 1
        Next

        cResultsDisplay.ResultsViewMode = resultsViewMode
        cResultsDisplay.DetailsViewMode = detailsViewModeBckp

        ' Done when the block fits; otherwise the page breaks and the stored index moves past the
        ' rows drawn.
        If groesseZeile_count <= nrLinesLeft Then
            ev.HasMorePages = False
            yMainPos = initPositionY + (groesseZeile_count + 1) * textSize.Height
            Me.currentTopic.Done = True
            LastPrintedItemIndex = -1
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            If LastPrintedItemIndex = -1 Then
                LastPrintedItemIndex = nonRows_Beginning + linesToPrint - 1
            Else
                LastPrintedItemIndex += linesToPrint
            End If
        End If

        RES = Nothing
    End Sub

    ''' <summary>
    ''' Prints a parts list from the results grid as one column of rows. Each column is as wide as
    ''' its widest header or cell over all rows plus 20 units, so widths are the same on every page
    ''' and are not limited to the content width.
    ''' </summary>
    Private Sub PrintPartsList_v2(ByVal ev As PrintPageEventArgs, ByVal detailsViewMode As cResultsDisplay.enDetailsViewMode)
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)
        Dim textSize As SizeF = g.MeasureString("ABC", textFont)
        Dim positionY As Single = yMainPos
        Dim initPositionY As Single = 0.0F
        Dim line As String = String.Empty
        Dim horizPosition As Single = 0.0F
        Dim colOffset As Single = 0.0F

        Dim RES As cResults = data.LocalPosition.Results
        Dim resultsViewMode As cResultsDisplay.enResultsViewMode = cResultsDisplay.ResultsViewMode
        Dim detailsViewModeBckp As cResultsDisplay.enDetailsViewMode = cResultsDisplay.DetailsViewMode

        ' Same set-up as PrintPartsList: the shared modes are switched and the grid reloaded. The
        ' old modes are put back both on the early page break and after drawing.
        Dim pl_dgv As DataGridView = frmResults.dgvPrintResults
        cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.partsList
        cResultsDisplay.DetailsViewMode = detailsViewMode
        frmResults.RestoreDataSourceOfResultsTable(pl_dgv)

        Dim startIndex As Integer = 0
        Dim endIndex As Integer = 0
        Dim nonRows_Beginning As Integer = 0
        Dim nonRows_End As Integer = 0
        Dim nonRows As Integer = nonRows_Beginning + nonRows_End
        Dim groesseZeile_count As Integer
        Dim results_total_rows_andExtra As Object = pl_dgv.Rows.Count
        ' Block height in lines: the remaining rows plus two for the header and the gap under it;
        ' at least eight are reserved below.
        If Me.LastPrintedItemIndex = -1 Then
            groesseZeile_count = results_total_rows_andExtra + 2
        Else
            groesseZeile_count = results_total_rows_andExtra + 2 - (Me.LastPrintedItemIndex + 1)
        End If

        Dim iMinimum As Integer = 8
        If groesseZeile_count < iMinimum Then groesseZeile_count = iMinimum

        'minimum: siehe PrintInputData-Routine
        If ((clientMarginBounds.Bottom - yMainPos) > (2 * titleSize.Height + (iMinimum * textSize.Height))) Then
            positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
            initPositionY = positionY + textSize.Height
            positionY = initPositionY
        Else
            cResultsDisplay.ResultsViewMode = resultsViewMode
            cResultsDisplay.DetailsViewMode = detailsViewModeBckp
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            LastPrintedItemIndex = -1
            Exit Sub
        End If

        ' Two lines are taken off for the header and the gap under it, so nrLinesLeft counts data
        ' rows only. Example: (990 − 235) / 12 = 62.9, rounded to 63, less 2 is 61.
        Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height) - 2
        If nrLinesLeft < 0 Then
            nrLinesLeft = 0
        End If

        Dim linesToPrint As Integer
        If groesseZeile_count <= nrLinesLeft Then
            If Me.LastPrintedItemIndex = -1 Then
                linesToPrint = results_total_rows_andExtra - nonRows
            Else
                linesToPrint = results_total_rows_andExtra - (Me.LastPrintedItemIndex + 1) - nonRows_End
            End If
        Else
            ' The list is a single column, so a full page takes nrLinesLeft rows, or fewer when
            ' fewer rows remain.
            linesToPrint = Math.Min(nrLinesLeft, CInt(results_total_rows_andExtra) - nonRows_End - If(Me.LastPrintedItemIndex = -1, nonRows_Beginning, Me.LastPrintedItemIndex + 1))
        End If

        ' The first page starts at row 0; a continuation starts after the last row already
        ' printed.
        If LastPrintedItemIndex = -1 Then
            startIndex = nonRows_Beginning
            endIndex = startIndex + linesToPrint - 1
        Else
            startIndex = LastPrintedItemIndex + 1
            endIndex = startIndex + linesToPrint - 1
        End If

        Dim extraCol As Integer = 0
        Dim drawLineX As Single = 0.0F
        Dim drawLineY As Single = 0.0F

        Dim fntColumnTitle As New Font(textFont, FontStyle.Bold)
        Dim colWidth As Single
        Dim txtWidth As Single
        ' Each entry of widths starts at zero and only grows.
        Dim widths() As Single = New Single(pl_dgv.Columns.Count - 1) {}
        Dim offset As Single = 20

        For i As Integer = 0 To pl_dgv.Columns.Count - 1
            'textwidth of header
            txtWidth = g.MeasureString(pl_dgv.Columns(i).HeaderText, fntColumnTitle).Width
            widths(i) = Math.Max(widths(i), txtWidth + offset)
        Next
        'autofit rows
        For iRow As Integer = 0 To pl_dgv.Rows.Count - 1
            For icol As Integer = 0 To pl_dgv.Columns.Count - 1
                txtWidth = g.MeasureString(pl_dgv(icol, iRow).Value.ToString, fntColumnTitle).Width
                widths(icol) = Math.Max(widths(icol), txtWidth + offset)
            Next
        Next
        'column-titles
        For i As Integer = 0 To pl_dgv.Columns.Count - 1
            'draw
            g.DrawString(pl_dgv.Columns(i).HeaderText, fntColumnTitle, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
            ' Columns sit side by side from the left edge at their measured widths.
            horizPosition += widths(i)
        Next
        horizPosition = 0
        positionY += 2 * textSize.Height
        'lines
        For iRow As Integer = startIndex To endIndex
            For icol As Integer = 0 To pl_dgv.Columns.Count - 1
                g.DrawString(pl_dgv(icol, iRow).Value.ToString, textFont, Brushes.Black, clientMarginBounds.Left + horizPosition, positionY)
                horizPosition += widths(icol)
            Next
            horizPosition = 0
            positionY += textSize.Height
            extraCol += 1
        Next

        ' The shared modes are restored after drawing.
        cResultsDisplay.ResultsViewMode = resultsViewMode
        cResultsDisplay.DetailsViewMode = detailsViewModeBckp

        ' The topic also ends once the last grid row has been drawn. Example: 100 rows with 61
        ' lines free print rows 0–60 and store 60. The next page needs 100 + 2 − 61 = 41 lines,
        ' fits, and prints rows 61–99.
        If groesseZeile_count <= nrLinesLeft OrElse endIndex >= pl_dgv.Rows.Count - nonRows_End - 1 Then
            ev.HasMorePages = False
            yMainPos = initPositionY + (groesseZeile_count + extraLines) * textSize.Height
            Me.currentTopic.Done = True
            LastPrintedItemIndex = -1
        Else
            ev.HasMorePages = True
            yMainPos = 0
            Me.currentTopic.Done = False
            If LastPrintedItemIndex = -1 Then
                LastPrintedItemIndex = nonRows_Beginning + linesToPrint - 1
            Else
                LastPrintedItemIndex += linesToPrint
            End If
        End If

        RES = Nothing
    End Sub

    ''' <summary>
    ''' Collects notes, descriptions and the disclaimer for the active position, wraps them to the
    ''' content width and prints them, breaking across pages by line. For any other group it returns
    ''' without drawing or touching the topic's state.
    ''' </summary>
    Private Sub PrintAnnotations(ByVal ev As PrintPageEventArgs)

        If Me.PrintGroup = enPrintGroup.ActivePosition Then
            Dim g As Graphics = ev.Graphics
            ' Input data comes from the local position, while the component description below
            ' comes from CurrentComponent.
            Dim INP As cInputData = data.LocalPosition.InputData
            Dim labelSize As SizeF = g.MeasureString("ABC", topicTitleFont)
            Dim textSize As SizeF = g.MeasureString("ABC", textFont)
            Dim positionY As Single = yMainPos
            Dim initPositionY As Single = 0.0F
            Dim line As String = String.Empty
            Dim annotationList As New List(Of String)

            ' Three element types get a fixed resource note as the first entry.
            Select Case INP.ElementTyp
                Case cInputData.enElementTyp.Platte_Standard,
                    cInputData.enElementTyp.Platte_Pi,
                    cInputData.enElementTyp.Platte_Kassettendecke
                    line = My.Resources.cPrinting_annotation_Platte_1
                    annotationList.Add(line)
            End Select
            Dim isAnchorHeightChecked As Boolean = False
            Select Case INP.Ankertyp
                Case cInputData.enAnkertyp.LANLADEX_DSM_Anker_6073_,
                     cInputData.enAnkertyp.LANLADEX_DKR_Anker_6003_,
                     cInputData.enAnkertyp.Obvotra_Spreizanker_TPA_FS,
                     cInputData.enAnkertyp.Obvotra_Flachfussanker_TPA_FF
                    isAnchorHeightChecked = True
                Case cInputData.enAnkertyp.LANLADEX_Kugelkopfanker_6000_
                    If cCalculation.IsAnchorHeightValidated_KKT6000 Then
                        isAnchorHeightChecked = True
                    End If
                Case Else
                    isAnchorHeightChecked = False
            End Select

            ' Notices from the calculation are taken only when their source equals the element
            ' type, each as its type text and message.
            For Each notice As cNotice In data.Calculation.AppNotices
                If notice.NoticeSource = INP.ElementTyp Then
                    line = notice.NoticeTypeText & ": " & notice.Message
                    annotationList.Add(line)
                End If
            Next

            Dim projectDescription As String = data.AllgemProjektDaten.Beschreibung
            ' Each description is preceded by a blank line unless it would be the first entry.
            If projectDescription <> "" Then
                If annotationList.Count > 0 Then
                    annotationList.Add("")
                End If
                annotationList.Add(My.Resources.cPrinting_ProjectDescription & ":")
                annotationList.Add(projectDescription)
            End If

            Dim elementDescription As String = data.CurrentComponent.Beschreibung
            If elementDescription <> "" Then
                If annotationList.Count > 0 Then
                    annotationList.Add("")
                End If
                annotationList.Add(My.Resources.cPrinting_ComponentDescription & " - " & data.CurrentComponent.Name & ":")
                annotationList.Add(elementDescription)
            End If

            ' The four disclaimer parts are joined with spaces, so the text always contains three
            ' spaces and the branch below is always taken. The list therefore always ends with
            ' blank, disclaimer, blank.
            Dim disclaimerText As String = ""
            disclaimerText &= My.Resources.PrintOut_Disclaimer_0 & " "
            disclaimerText &= My.Resources.PrintOut_Disclaimer_1 & " "
            disclaimerText &= My.Resources.PrintOut_Disclaimer_2 & " "
            disclaimerText &= My.Resources.PrintOut_Disclaimer_3
            If disclaimerText <> "" Then
                If annotationList.Count > 0 Then
                    annotationList.Add("")
                    annotationList.Add("")
                End If
                annotationList.Add("")
                annotationList.Add(disclaimerText)
                annotationList.Add("")
            End If

            Dim dsclmrSplitterLines As Integer = 0

            If annotationList.Count = 0 Then
                Exit Sub
            Else
                ' Every entry is wrapped to the content width in the text font, and the disclaimer
                ' to 98% of it in bold. Params is reused, so that width and font stay in force for
                ' the blank entry after the disclaimer. The disclaimer's wrapped line count is
                ' kept to find its lines afterwards.
                Dim splitter As New SellaVia.StringSplitter.cStringSplitter
                Dim Params As New SellaVia.StringSplitter.cStringSplitterParams(g, "abc", clientMarginBounds.Width, textFont, SellaVia.StringSplitter.cStringSplitterParams.enSplitMode.Auto)
                Dim txtLinesList As New List(Of String)
                Dim tmplist As List(Of String)
                For Each item As String In annotationList
                    Params.TextLine = item
                    If item.Equals(disclaimerText) Then
                        Params.MaxWidth = 0.98 * clientMarginBounds.Width
                        Params.TextFont = New Font(textFont, FontStyle.Bold)
                    End If
                    tmplist = splitter.SplitLine(Params)
                    If item.Equals(disclaimerText) Then
                        dsclmrSplitterLines = tmplist.Count
                    End If
                    For Each listItem As String In tmplist
                        txtLinesList.Add(listItem)
                    Next
                Next
                ' The wrapped lines replace the entries, so indices from here on count printed
                ' lines.
                annotationList.Clear()
                For Each listItem As String In txtLinesList
                    annotationList.Add(listItem)
                Next
            End If

            ' Annotations are printed only when at least one topic of the current group is
            ' selected.
            Dim activePrintTopicsCounter As Integer = 0
            'Anzahl der markierten Themengebiete herausfinden
            For Each item As cPrintTopic In PrintTopics
                If item.Selected AndAlso item.PrintGroup = Me.PrintGroup Then
                    activePrintTopicsCounter += 1
                End If
            Next

            If activePrintTopicsCounter = 0 Then
                Exit Sub
            End If
            Dim nrLinesMinimum As Integer = 2
            Dim nrLinesToPrint As Integer
            Dim startIndex_annotationCount As Integer
            Dim endIndex_annotationCount As Integer
            ' Lines still to print: all of them, or those after the stored index on a
            ' continuation.
            If LastPrintedItemIndex = -1 Then
                nrLinesToPrint = annotationList.Count
            Else
                nrLinesToPrint = annotationList.Count - (Me.LastPrintedItemIndex + 1)
            End If
            ' The fit test needs every remaining line, and at least two, when they would fit on a
            ' fresh page. The block therefore tends to move whole to a fresh page rather than split.
            Dim pageStartY As Single = clientMarginBounds.Y + 3 * g.MeasureString("ABC", mainTitleFont).Height
            If (clientMarginBounds.Bottom - pageStartY) > (2 * labelSize.Height + nrLinesToPrint * textSize.Height) Then
                nrLinesMinimum = Math.Max(nrLinesToPrint, nrLinesMinimum)
            End If

            ' The title and nrLinesMinimum lines must fit below the cursor; otherwise the topic
            ' restarts on the next page.
            If ((clientMarginBounds.Bottom - yMainPos) > (2 * labelSize.Height + nrLinesMinimum * textSize.Height)) Then
                positionY = PrintTopicTitle(ev, cPrintTopic.GetUebersetzung_enPrintTopicType(Me.currentTopic.TopicType.ToString))
                initPositionY = positionY + textSize.Height
                positionY = initPositionY
            Else
                ev.HasMorePages = True
                yMainPos = 0
                Me.currentTopic.Done = False
                LastPrintedItemIndex = -1
                Exit Sub
            End If

            ' Whole lines left below the title, rounded to the nearest integer.
            Dim nrLinesLeft As Integer = CInt((clientMarginBounds.Bottom - initPositionY) / textSize.Height)
            If nrLinesLeft < 0 Then
                nrLinesLeft = 0
            End If

            ' Only as many lines as fit go on this page.
            Dim nrLinesToPrintFinal As Integer
            If nrLinesToPrint <= nrLinesLeft Then
                nrLinesToPrintFinal = nrLinesToPrint
            Else
                nrLinesToPrintFinal = nrLinesLeft
            End If

            If LastPrintedItemIndex = -1 Then
                startIndex_annotationCount = 0
                endIndex_annotationCount = startIndex_annotationCount + nrLinesToPrintFinal - 1
            Else
                startIndex_annotationCount = LastPrintedItemIndex + 1
                endIndex_annotationCount = startIndex_annotationCount + nrLinesToPrintFinal - 1
            End If

            Dim iCtr As Integer = 0
            For iLine As Integer = startIndex_annotationCount To endIndex_annotationCount
                ' The last dsclmrSplitterLines + 2 lines of the list are the blank line before
                ' the disclaimer, its wrapped lines and the blank line after it. They are drawn
                ' bold and indented by 1% of the width.
                If iLine > (annotationList.Count - 1 - (dsclmrSplitterLines + 2)) Then
                    ' At the blank line before the disclaimer, a red frame is drawn from half a
                    ' line below its top over dsclmrSplitterLines + 1 lines, enclosing the
                    ' disclaimer. Example: 20 lines with a 3-line disclaimer make indices 15 to 19
                    ' bold; the frame starts at 15 and is 4 lines tall.
                    If iLine = (annotationList.Count - 1 - (dsclmrSplitterLines + 1)) Then
                        Using framePen As New Pen(Color.Red, 3)
                            g.DrawRectangle(framePen, clientMarginBounds.Left, CSng(positionY + 0.5 * textSize.Height), clientMarginBounds.Width, (dsclmrSplitterLines + 1) * textSize.Height)
                        End Using

                    End If
                    Using boldFont As New Font(textFont, FontStyle.Bold)
                        g.DrawString(annotationList(iLine), boldFont, Brushes.Black, clientMarginBounds.Left + 0.01 * clientMarginBounds.Width, positionY)
                    End Using
                    positionY += textSize.Height
                    iCtr += 1
                Else
                    g.DrawString(annotationList(iLine), textFont, Brushes.Black, clientMarginBounds.Left, positionY)
                    positionY += textSize.Height
                    iCtr += 1
                End If
            Next

            ' When done, the cursor goes below the lines plus one blank line. Otherwise the stored
            ' index advances by the lines printed, so the next page starts on the first unprinted
            ' line.
            If nrLinesToPrint <= nrLinesLeft Then
                ev.HasMorePages = False
                yMainPos = initPositionY + (nrLinesToPrint + 1) * textSize.Height
                Me.currentTopic.Done = True
                LastPrintedItemIndex = -1
            Else
                ev.HasMorePages = True
                yMainPos = 0
                Me.currentTopic.Done = False
                If LastPrintedItemIndex = -1 Then
                    LastPrintedItemIndex = nrLinesToPrintFinal - 1
                Else
                    LastPrintedItemIndex += nrLinesToPrintFinal
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a topic heading at the cursor and returns the y just below it. yMainPos itself is not
    ''' moved, so callers continue from the returned value.
    ''' </summary>
    Private Function PrintTopicTitle(ByVal ev As PrintPageEventArgs, ByVal title As String) As Single
        Dim g As Graphics = ev.Graphics
        Dim titleSize As SizeF = g.MeasureString("ABC", topicTitleFont)

        ' Base grey level for the background brushes used by cases 2 and 3.
        Const intX As Integer = 230
        Dim backColor1 As SolidBrush = New SolidBrush(Color.FromArgb(intX, intX, 220))
        Dim backColor2 As SolidBrush = New SolidBrush(Color.FromArgb(intX - 50, intX - 50, intX - 60))
        Dim positionY As Single = yMainPos

        ' The constant selector picks case 4; the other cases are alternative heading styles.
        Select Case 4

            Case 1
                g.DrawString(title, topicTitleFont, Brushes.Black, clientMarginBounds.X, positionY)
                positionY += 1.1 * titleSize.Height
                g.DrawLine(penLine, clientMarginBounds.X, positionY, clientMarginBounds.Right, positionY)

            Case 2
                ' Twenty tenths of a millimetre convert to 79 thousandths of an inch; divided by
                ' 10, that gives a left indent of about 7.9 hundredths of an inch.
                Dim marginLeft As Single = PrinterUnitConvert.Convert(20, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10
                Dim shadowHeight As Single = CInt(0.1 * topicTitleFont.Height)
                g.FillRectangle(backColor1, clientMarginBounds.X, positionY, clientMarginBounds.Width, CInt(1.2 * topicTitleFont.Height))
                g.FillRectangle(backColor2, clientMarginBounds.X, positionY + CInt(1.2 * topicTitleFont.Height), clientMarginBounds.Width, shadowHeight)
                g.DrawString(title, topicTitleFont, New SolidBrush(Color.FromArgb(90, 90, 90)),
                             clientMarginBounds.X + marginLeft, 0.1 * titleSize.Height + positionY)
                positionY += CInt(1.2 * topicTitleFont.Height) + shadowHeight

            Case 3
                Dim marginLeft As Single = PrinterUnitConvert.Convert(20, PrinterUnit.TenthsOfAMillimeter, PrinterUnit.ThousandthsOfAnInch) / 10
                Dim shadowSize As Single = CInt(0.1 * topicTitleFont.Height)
                g.FillRectangle(backColor1, clientMarginBounds.X, positionY, clientMarginBounds.Width - shadowSize, CInt(1.2 * topicTitleFont.Height))
                g.FillRectangle(backColor2, clientMarginBounds.X + shadowSize, positionY + CInt(1.2 * topicTitleFont.Height), clientMarginBounds.Width - shadowSize, shadowSize)
                g.FillRectangle(backColor2, clientMarginBounds.Right - shadowSize, positionY + shadowSize, shadowSize, CInt(1.2 * topicTitleFont.Height))
                g.DrawString(title, topicTitleFont, New SolidBrush(Color.FromArgb(90, 90, 90)),
                             clientMarginBounds.X + marginLeft, 0.1 * titleSize.Height + positionY)
                positionY += CInt(1.2 * topicTitleFont.Height) + shadowSize

            ' Style 4 draws the title in upper case, followed by a thin line from its end to the
            ' right edge at mid-height. The returned y is one title-font line below.
            Case 4
                g.DrawString(title.ToUpper, topicTitleFont, Brushes.Black, clientMarginBounds.X, positionY)
                Dim size As SizeF = g.MeasureString(title.ToUpper, topicTitleFont)
                g.DrawLine(penLine, clientMarginBounds.X + size.Width, positionY + size.Height / 2, clientMarginBounds.Right, positionY + size.Height / 2)
                positionY += titleSize.Height

        End Select

        Return positionY
    End Function

End Class
