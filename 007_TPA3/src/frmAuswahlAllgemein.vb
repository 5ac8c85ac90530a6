' Keeps three dependent combo boxes (anchor use, lifting element, element type) in step with the
' input data reached through frmMain.DataBox.LocalPosition.InputData. A selection handler writes
' enum values into that input data, then DoPage rebuilds the dependent lists from the data and
' reselects all three boxes while the SelectedIndexChanged handlers are detached, so its own
' changes do not re-enter the handlers. Each change raises ElementTypChanged and, only when the
' changed box has focus, recomputes anchor positions in auto mode and then the calculation. The
' constructor fills the item lists and attaches the handlers; the Load event runs the first
' DoPage. Separate builders turn image resources into keyed ImageLists.
Option Strict On
Option Explicit On
Option Infer Off

Public Class frmAuswahlAllgemein


#Region " Deklarationen "

   'Globale Listen werden mit Strings aus "Resources" befüllt 
   Private liVerwendungItems As New List(Of String)
   ''' <summary>
   ''' The order of these six entries matters: Case 0 to 5 in
   ''' cboHebendesElement_SelectedIndexChanged and the Transportanker index mapping in DoPage assume
   ''' it, and DoPage picks items 1 and 3 by position for Aufstellanker.
   ''' </summary>
   Private liHebendesElementItems As New List(Of String)

   ''' <summary>
   ''' One element-type list per lifting element; each list's order must match the index cases in
   ''' cboElementTyp_SelectedIndexChanged and the ElementTyp-to-index mapping in DoPage.
   ''' </summary>
   Private liElementItems_Platte As New List(Of String)
   Private liElementItems_Wand As New List(Of String)
   Private liElementItems_Balken As New List(Of String)
   Private liElementItems_Stuetze As New List(Of String)
   Private liElementItems_Rohr As New List(Of String)
   Private liElementItems_SchachtKasten As New List(Of String)

   'Um zu erkennen, ob Eingabewerte geändert werden (-> neu Berechnen!)
   Private iCurrIndex_cboVerwendung As Integer = -1
   Private iCurrIndex_cboHebendesElement As Integer = -1
   Private iCurrIndex_cboElementTyp As Integer = -1

   'LocalElementTyp: um festzustellen, ob sich der ElementTyp in der Oberfläche ändert -> ACHTUNG!!! Eigenschaftsänderung des Objektes => FALSCHE Berechnung Das Objekt muss nach Änderung der Eigenschaft sofort neu berechnet werden!!!
   Private LocalElementTyp As cInputData.enElementTyp = cInputData.enElementTyp.Platte_Standard

#End Region


#Region "Properties...."


#End Region


#Region " Constructor "

   ''' <summary>
   ''' InitializeComponent must run first because it creates the combo boxes used below.
   ''' cboHebendesElement and cboElementTyp stay empty here; DoPage fills them on Load.
   ''' </summary>
   Public Sub New()

      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      liVerwendungItems.Add(My.Resources.frmAuswahlAllgemein_cboVerwendung_Transportanker)
      liVerwendungItems.Add(My.Resources.frmAuswahlAllgemein_cboVerwendung_Aufstellanker)

      ' After Clear the box holds exactly two entries, so index 0 is transport anchor and 1 is
      ' erection anchor, as the handler and DoPage expect.
      cboVerwendung.Items.Clear()
      cboVerwendung.Items.AddRange(liVerwendungItems.ToArray)

      ' Filled from resources, so the displayed text follows the active resource culture, while
      ' the code works only with positions.
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_Platte)
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_Wand)
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_Balken)
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_Stuetze)
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_Rohr)
      liHebendesElementItems.Add(My.Resources.frmAuswahlAllgemein_cboHebendesElement_SchachtKasten)

      ' Platte gets three types, Wand two, Balken three, Stuetze and Rohr one, SchachtKasten two;
      ' these counts bound the valid cboElementTyp indices per element.
      liElementItems_Platte.Add(My.Resources.frmAuswahlAllgemein_cboElementPlatte_Standard)
      liElementItems_Platte.Add(My.Resources.frmAuswahlAllgemein_cboElementPlatte_Pi)
      liElementItems_Platte.Add(My.Resources.frmAuswahlAllgemein_cboElementPlatte_Kassettendecke)

      liElementItems_Wand.Add(My.Resources.frmAuswahlAllgemein_cboElementWand_Standard)
      liElementItems_Wand.Add(My.Resources.frmAuswahlAllgemein_cboElementWand_Sandwich)

      liElementItems_Balken.Add(My.Resources.frmAuswahlAllgemein_cboElementBalken_Rechteck)
      liElementItems_Balken.Add(My.Resources.frmAuswahlAllgemein_cboElementBalken_Doppel_T_Traeger)
      liElementItems_Balken.Add(My.Resources.frmAuswahlAllgemein_cboElementBalken_Binder)

      liElementItems_Stuetze.Add(My.Resources.frmAuswahlAllgemein_cboElementStuetze_Standard)

      liElementItems_Rohr.Add(My.Resources.frmAuswahlAllgemein_cboElementRohr_Standard)

      liElementItems_SchachtKasten.Add(My.Resources.frmAuswahlAllgemein_cboElementSchachtKasten_Rund)
      liElementItems_SchachtKasten.Add(My.Resources.frmAuswahlAllgemein_cboElementSchachtKasten_Rechteckig)

      'hier werden dynamisch erzeugte Eventhandler abonniert (zu Beginn)
      AddEventHandlers()

   End Sub

#End Region


#Region "Images..."

   ''' <summary>
   ''' Draws only the four corner brackets of the preview panel, each made of two 16-pixel lines.
   ''' borderSize 1 moves the right and bottom lines onto the last visible pixel: for a 100 x 80
   ''' panel the top-right bracket runs from (99,0) to (83,0) and from (99,0) to (99,16).
   ''' </summary>
   Private Sub panElementPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panElementPreview.Paint

      Dim myControl As Panel = CType(sender, Panel)
      Dim myGraphics As Graphics = e.Graphics
      Dim myPen As New Pen(SystemColors.GradientActiveCaption)
      Dim width As Integer = myControl.Width
      Dim height As Integer = myControl.Height
      Dim handleSize As Integer = 16
      Dim borderSize As Integer = 1

      myGraphics.DrawLine(myPen, 0, 0, handleSize, 0)
      myGraphics.DrawLine(myPen, 0, 0, 0, handleSize)

      myGraphics.DrawLine(myPen, width - borderSize, 0, width - borderSize - handleSize, 0)
      myGraphics.DrawLine(myPen, width - borderSize, 0, width - borderSize, handleSize)

      myGraphics.DrawLine(myPen, 0, height - borderSize, handleSize, height - borderSize)
      myGraphics.DrawLine(myPen, 0, height - borderSize, 0, height - borderSize - handleSize)

      myGraphics.DrawLine(myPen, width - borderSize, height - borderSize, width - borderSize - handleSize, height - borderSize)
      myGraphics.DrawLine(myPen, width - borderSize, height - borderSize, width - borderSize, height - borderSize - handleSize)

      ' The pen is created anew on every paint, so it is disposed here at the end of each call.
      myPen.Dispose()

   End Sub

   ''' <summary>shared: imgListElementTyp_dark_blue</summary>
   Public Shared imgListElementTyp_dark_blue As ImageList

   'erzeugt eine ImageList mit Bildern aus den Resources
   Public Function BuildImageListFromResources_imgListElementTyp_dark_blue() As ImageList

      ' Each call builds a new list of twelve element images, each under a string key, so callers
      ' can select an image by name instead of by position.
      Dim result As New ImageList

      With result.Images
         .Add("Wand_Standard", My.Resources.Wand_Standard)
         .Add("Balken_Binder", My.Resources.Balken_Binder)
         .Add("Balken_Doppel_T_Traeger", My.Resources.Balken_Doppel_T_Traeger)
         .Add("Balken_Rechteck", My.Resources.Balken_Rechteck)
         .Add("Platte_Kassettendecke", My.Resources.Platte_Kassettendecke)
         .Add("Platte_Pi", My.Resources.Platte_Pi)
         .Add("Platte_Standard", My.Resources.Platte_Standard)
         .Add("Rohr", My.Resources.Rohr)
         .Add("SchachtKasten_Rechteckig", My.Resources.SchachtKasten_Rechteckig)
         .Add("Stuetze", My.Resources.Stuetze)
         .Add("Wand_Sandwich", My.Resources.Wand_Sandwich)
         .Add("SchachtKasten_Rund", My.Resources.SchachtKasten_Rund)
      End With
      ' ImageSize sets the size the list stores and draws, so every image is shown at 36 x 36;
      ' 32-bit depth keeps the alpha channel.
      result.ImageSize = New Size(36, 36)
      result.ColorDepth = ColorDepth.Depth32Bit

      Return result

   End Function

   ''' <summary>shared: imgList_Poster</summary>
   Public Shared imgList_Poster As ImageList

   ''' <summary>
   ''' Same twelve element types as the small list, keyed with a _160 suffix and stored at 160 x 160
   ''' for the large preview.
   ''' </summary>
   Public Function BuildImageListFromResources_imgList_Poster() As ImageList

      Dim result As New ImageList

      With result.Images
         .Add("Balken_Binder_160", My.Resources.Balken_Binder_160)
         .Add("Balken_Doppel_T_Traeger_160", My.Resources.Balken_Doppel_T_Traeger_160)
         .Add("Balken_Rechteck_160", My.Resources.Balken_Rechteck_160)
         .Add("Platte_Kassettendecke_160", My.Resources.Platte_Kassettendecke_160)
         .Add("Platte_Pi_160", My.Resources.Platte_Pi_160)
         .Add("Platte_Standard_160", My.Resources.Platte_Standard_160)
         .Add("Rohr_160", My.Resources.Rohr_160)
         .Add("SchachtKasten_Rechteckig_160", My.Resources.SchachtKasten_Rechteckig_160)
         .Add("SchachtKasten_Rund_160", My.Resources.SchachtKasten_Rund_160)
         .Add("Stuetze_160", My.Resources.Stuetze_160)
         .Add("Wand_Sandwich_160", My.Resources.Wand_Sandwich_160)
         .Add("Wand_Standard_160", My.Resources.Wand_Standard_160)
      End With
      result.ImageSize = New Size(160, 160)
      result.ColorDepth = ColorDepth.Depth32Bit


      Return result

   End Function

   ''' <summary>shared: imgListVerwendung</summary>
   Public Shared imgListVerwendung As ImageList

   ''' <summary>
   ''' Holds only the two anchor-use images, keyed like the cboVerwendung entries.
   ''' </summary>
   Public Function BuildImageListFromResources_imgListVerwendung() As ImageList

      Dim result As New ImageList

      With result.Images
         .Add("Transportanker", My.Resources.Transportanker)
         .Add("Aufstellanker", My.Resources.Aufstellanker)
      End With
      result.ImageSize = New Size(36, 36)
      result.ColorDepth = ColorDepth.Depth32Bit

      Return result

   End Function

#End Region


#Region "Delegate..."
   ''' <summary>ElementTyp wurde geändert</summary>
   Public Event ElementTypChanged(ByVal elemTyp As cInputData.enElementTyp)


#End Region


#Region " Eventhandler Form....."

   ''' <summary>
   ''' The constructor leaves the dependent boxes empty; DoPage with cboVerwendung fills both lists
   ''' and selects all three boxes from the current input data.
   ''' </summary>
   Private Sub frmAuswahlAllgemein_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

      DoPage(cboVerwendung)

   End Sub

   'Siehe auch Abd. 4.1. 1.   E1 in "Lastanschlagmittel 0.2V.pdf
   Private Sub cboVerwendung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

      ' Changing the use resets lifting element and element type to defaults valid for that use,
      ' because the erection anchor list offers only Wand and Stuetze. An index of -1 matches no
      ' case and leaves the data as it was.
      With frmMain.DataBox.LocalPosition.InputData

         Select Case cboVerwendung.SelectedIndex

            Case 0   'Transportanker
               .AnkerVerwendung = cInputData.enAnkerVerwendung.Transportanker
               .HebendesElement = cInputData.enHebendesElement.Platte
               .ElementTyp = cInputData.enElementTyp.Platte_Standard

            Case 1   'Aufstellanker
               .AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker
               .HebendesElement = cInputData.enHebendesElement.Wand
               .ElementTyp = cInputData.enElementTyp.Wand_Standard

         End Select

         ' DoPage must come after the data is written, since it rebuilds the lists and reselects
         ' indices from the data, not from the combo box.
         DoPage(cboVerwendung)

         ' AutoAnkerMode is set before the event so listeners and the calculation below see the
         ' auto mode along with the new element type.
         .AutoAnkerMode = True
         RaiseEvent ElementTypChanged(.ElementTyp)

      End With

      ' Only a change made in the focused box triggers recomputation; anchor positions are
      ' calculated first and Calculate runs on them.
      If cboVerwendung.Focused Then
         frmMain.DataBox.Calculation.CalculateAnchorPositions_AutoMode()
         frmMain.DataBox.Calculation.Calculate()
      End If

   End Sub

   'Siehe auch Abd. 4.1. 1.   E1 in "Lastanschlagmittel 0.2V.pdf
   Private Sub cboHebendesElement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

      With frmMain.DataBox.LocalPosition.InputData

         ' The meaning of an index depends on the use, because DoPage lists all six elements for
         ' transport but only Wand and Stuetze for erection: index 1 is Wand for Transportanker
         ' and Stuetze for Aufstellanker.
         If .AnkerVerwendung = cInputData.enAnkerVerwendung.Transportanker Then
            Select Case cboHebendesElement.SelectedIndex

               Case 0   'Platte
                  .HebendesElement = cInputData.enHebendesElement.Platte
                  .ElementTyp = cInputData.enElementTyp.Platte_Standard

               Case 1   'Wand
                  .HebendesElement = cInputData.enHebendesElement.Wand
                  .ElementTyp = cInputData.enElementTyp.Wand_Standard

               Case 2   'Balken
                  .HebendesElement = cInputData.enHebendesElement.Balken
                  .ElementTyp = cInputData.enElementTyp.Balken_Rechteck

               Case 3   'Stuetze
                  .HebendesElement = cInputData.enHebendesElement.Stuetze
                  .ElementTyp = cInputData.enElementTyp.Stuetze

               Case 4   'Rohr
                  .HebendesElement = cInputData.enHebendesElement.Rohr
                  .ElementTyp = cInputData.enElementTyp.Rohr

               Case 5   'SchachtKasten
                  ' A shaft or box element starts with the round variant, index 0 of its type
                  ' list.
                  .HebendesElement = cInputData.enHebendesElement.Schacht_Kasten
                  .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund

            End Select
         ElseIf .AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
            Select Case cboHebendesElement.SelectedIndex

               Case 0   'Wand
                  .HebendesElement = cInputData.enHebendesElement.Wand
                  .ElementTyp = cInputData.enElementTyp.Wand_Standard

               Case 1   'Stuetze
                  .HebendesElement = cInputData.enHebendesElement.Stuetze
                  .ElementTyp = cInputData.enElementTyp.Stuetze

            End Select
         End If

         ' Passing cboHebendesElement makes DoPage refill only the element-type list and keep the
         ' lifting-element list.
         DoPage(cboHebendesElement)

         .AutoAnkerMode = True
         RaiseEvent ElementTypChanged(.ElementTyp)

      End With

      If cboHebendesElement.Focused Then
         frmMain.DataBox.Calculation.CalculateAnchorPositions_AutoMode()
         frmMain.DataBox.Calculation.Calculate()
      End If

   End Sub

   'Siehe auch Abd. 4.1. 1.   E1 in "Lastanschlagmittel 0.2V.pdf
   Private Sub cboElementTyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

      'Ein bisschen gefummelt, da sonst beim Setzen von ElementTyp direkt ein Event ausgelöst wird

      With frmMain.DataBox.LocalPosition.InputData

         ' The type is resolved into LocalElementTyp first, from the current lifting element plus
         ' the selected index, e.g. Balken with index 2 gives Balken_Binder. An index with no
         ' matching case (including -1) leaves LocalElementTyp at its previous value.
         Select Case .HebendesElement

            Case cInputData.enHebendesElement.Platte

               Select Case cboElementTyp.SelectedIndex

                  Case 0   'Platte_Standard
                     LocalElementTyp = cInputData.enElementTyp.Platte_Standard

                  Case 1   'Platte_Pi
                     LocalElementTyp = cInputData.enElementTyp.Platte_Pi

                  Case 2   'Platte_Kassettendecke
                     LocalElementTyp = cInputData.enElementTyp.Platte_Kassettendecke

               End Select

            Case cInputData.enHebendesElement.Wand

               Select Case cboElementTyp.SelectedIndex

                  Case 0   'Wand_Standard
                     LocalElementTyp = cInputData.enElementTyp.Wand_Standard

                  Case 1   'Wand_Sandwich
                     LocalElementTyp = cInputData.enElementTyp.Wand_Sandwich

               End Select

            Case cInputData.enHebendesElement.Balken

               Select Case cboElementTyp.SelectedIndex

                  Case 0   'Balken_Rechteck
                     LocalElementTyp = cInputData.enElementTyp.Balken_Rechteck

                  Case 1   'Balken_Doppel_T_Traeger
                     LocalElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger

                  Case 2   'Balken_Binder
                     LocalElementTyp = cInputData.enElementTyp.Balken_Binder

               End Select

            Case cInputData.enHebendesElement.Stuetze

               Select Case cboElementTyp.SelectedIndex

                  Case 0   'Stuetze
                     LocalElementTyp = cInputData.enElementTyp.Stuetze

                  Case Else
                     'Do nothing

               End Select

            Case cInputData.enHebendesElement.Rohr

               Select Case cboElementTyp.SelectedIndex

                  Case 0 'Rohr
                     LocalElementTyp = cInputData.enElementTyp.Rohr

                  Case Else
                     'Do nothing

               End Select

            Case cInputData.enHebendesElement.Schacht_Kasten

               Select Case cboElementTyp.SelectedIndex

                  Case 0   'SchachtKasten_Rund
                     LocalElementTyp = cInputData.enElementTyp.SchachtKasten_Rund

                  Case 1   'SchachtKasten_Rechteckig
                     LocalElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig

               End Select

         End Select

      End With

      With frmMain.DataBox.LocalPosition.InputData
         ' Writing only on a real change means reselecting the same type neither resets
         ' AutoAnkerMode nor raises ElementTypChanged, unlike the other two handlers, which always
         ' do both.
         If Not .ElementTyp = LocalElementTyp Then
            .ElementTyp = LocalElementTyp
            .AutoAnkerMode = True
            RaiseEvent ElementTypChanged(.ElementTyp)
         End If
      End With

      ' Recomputation still runs when the box is focused even if the type did not change.
      If cboElementTyp.Focused Then
         frmMain.DataBox.Calculation.CalculateAnchorPositions_AutoMode()
         frmMain.DataBox.Calculation.Calculate()
      End If

   End Sub

#End Region


#Region " dynamische Eventhandler..."
   ''' <summary>
   ''' The handlers are attached with AddHandler rather than Handles so DoPage can detach them. Each
   ''' call adds one more subscription, so every call must be paired with RemoveEventHandlers, or
   ''' the handlers would run twice per change.
   ''' </summary>
   Private Sub AddEventHandlers()

      AddHandler cboVerwendung.SelectedIndexChanged, AddressOf cboVerwendung_SelectedIndexChanged
      AddHandler cboHebendesElement.SelectedIndexChanged, AddressOf cboHebendesElement_SelectedIndexChanged
      AddHandler cboElementTyp.SelectedIndexChanged, AddressOf cboElementTyp_SelectedIndexChanged

   End Sub

   ''' <summary>
   ''' RemoveHandler on a handler that is not attached does nothing, so this is harmless when called
   ''' twice.
   ''' </summary>
   Private Sub RemoveEventHandlers()

      RemoveHandler cboVerwendung.SelectedIndexChanged, AddressOf cboVerwendung_SelectedIndexChanged
      RemoveHandler cboHebendesElement.SelectedIndexChanged, AddressOf cboHebendesElement_SelectedIndexChanged
      RemoveHandler cboElementTyp.SelectedIndexChanged, AddressOf cboElementTyp_SelectedIndexChanged

   End Sub
#End Region


#Region " Behandlung Page-Wechsel..."
   'Wird beim Wechsel beliebiger Parameter aufgerufen
   Public Sub DoPage(ByVal sender As Object)

      ' Detaching comes first because clearing Items and setting SelectedIndex below raise
      ' SelectedIndexChanged; with handlers attached they would overwrite the input data and call
      ' DoPage again recursively.
      RemoveEventHandlers()

      ' The sender must be a ComboBox; any other object makes DirectCast throw
      ' InvalidCastException.
      Dim ctrl As ComboBox = DirectCast(sender, ComboBox)

      Dim objInputData As cInputData = frmMain.DataBox.LocalPosition.InputData

      'Alle anderen Comboboxen auffüllen
      If ctrl Is cboVerwendung Then   'cboVerwendung
         ' BeginUpdate and EndUpdate suppress redrawing while the list is cleared and refilled.
         cboHebendesElement.BeginUpdate()
         cboHebendesElement.Items.Clear()
         Select Case objInputData.AnkerVerwendung
            Case cInputData.enAnkerVerwendung.Transportanker
               cboHebendesElement.Items.AddRange(liHebendesElementItems.ToArray)
            Case cInputData.enAnkerVerwendung.Aufstellanker
               ' Items 1 and 3 of the six-entry list give the two erection choices, so for
               ' Aufstellanker index 0 is Wand and 1 is Stuetze.
               cboHebendesElement.Items.Add(liHebendesElementItems.Item(1))
               cboHebendesElement.Items.Add(liHebendesElementItems.Item(3))
         End Select
         cboHebendesElement.EndUpdate()
      End If

      ' Which lists are refilled depends on the sender: cboVerwendung refills both,
      ' cboHebendesElement only the type list, and any other box neither, in which case the
      ' indices are only reselected.
      If ctrl Is cboVerwendung Or ctrl Is cboHebendesElement Then   'cboVerwendung oder cboHebendesElement
         cboElementTyp.BeginUpdate()
         cboElementTyp.Items.Clear()
         Select Case objInputData.HebendesElement
            Case cInputData.enHebendesElement.Platte
               cboElementTyp.Items.AddRange(liElementItems_Platte.ToArray)
            Case cInputData.enHebendesElement.Wand
               cboElementTyp.Items.AddRange(liElementItems_Wand.ToArray)
            Case cInputData.enHebendesElement.Balken
               cboElementTyp.Items.AddRange(liElementItems_Balken.ToArray)
            Case cInputData.enHebendesElement.Stuetze
               cboElementTyp.Items.AddRange(liElementItems_Stuetze.ToArray)
            Case cInputData.enHebendesElement.Rohr
               cboElementTyp.Items.AddRange(liElementItems_Rohr.ToArray)
            Case cInputData.enHebendesElement.Schacht_Kasten
               cboElementTyp.Items.AddRange(liElementItems_SchachtKasten.ToArray)
         End Select
         cboElementTyp.EndUpdate()
      End If

      'Index cboVerwendung entsprechend AnkerVerwendung ohne Events setzen
      Dim index As Integer = 0
      ' index keeps 0 if the use matches neither case.
      Select Case objInputData.AnkerVerwendung
         Case cInputData.enAnkerVerwendung.Transportanker
            index = 0
         Case cInputData.enAnkerVerwendung.Aufstellanker
            index = 1
      End Select
      cboVerwendung.SelectedIndex = index

      ' Maps the lifting element to its position in the list built above, using the same two
      ' layouts as the handler.
      If objInputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Transportanker Then
         Select Case objInputData.HebendesElement
            Case cInputData.enHebendesElement.Platte
               index = 0
            Case cInputData.enHebendesElement.Wand
               index = 1
            Case cInputData.enHebendesElement.Balken
               index = 2
            Case cInputData.enHebendesElement.Stuetze
               index = 3
            Case cInputData.enHebendesElement.Rohr
               index = 4
            Case cInputData.enHebendesElement.Schacht_Kasten
               index = 5
         End Select
         cboHebendesElement.SelectedIndex = index
      ElseIf objInputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
         Select Case objInputData.HebendesElement
            Case cInputData.enHebendesElement.Wand
               index = 0
            Case cInputData.enHebendesElement.Stuetze
               index = 1
         End Select
         cboHebendesElement.SelectedIndex = index
      End If

      'Index cboElementTyp entsprechend ElementTyp ohne Events setzen
      lblElementTyp.Enabled = True
      cboElementTyp.Enabled = True

      ' The index is a position within the current element's list, so types of different elements
      ' share values: Platte_Pi and Wand_Sandwich both map to 1, since only one element's list is
      ' loaded at a time.
      Select Case objInputData.ElementTyp
         Case cInputData.enElementTyp.Platte_Standard   '(0)
            index = 0
         Case cInputData.enElementTyp.Platte_Pi   '(1)
            index = 1
         Case cInputData.enElementTyp.Platte_Kassettendecke   '(2)
            index = 2

         Case cInputData.enElementTyp.Wand_Standard   '(0)
            index = 0
         Case cInputData.enElementTyp.Wand_Sandwich   '(1)
            index = 1

         Case cInputData.enElementTyp.Balken_Rechteck   '(0)
            index = 0
         Case cInputData.enElementTyp.Balken_Doppel_T_Traeger   '(1)
            index = 1
         Case cInputData.enElementTyp.Balken_Binder   '(2)
            index = 2

         Case cInputData.enElementTyp.Stuetze   '(0)
            index = 0

         Case cInputData.enElementTyp.Rohr '(0)
            index = 0

         Case cInputData.enElementTyp.SchachtKasten_Rund   '(0)
            index = 0
         Case cInputData.enElementTyp.SchachtKasten_Rechteckig   '(1)
            index = 1

      End Select

      If cboElementTyp.Enabled Then cboElementTyp.SelectedIndex = index

      ' Raised on every DoPage, including Load, so after a cboVerwendung or cboHebendesElement
      ' change listeners receive the event twice with the same value.
      RaiseEvent ElementTypChanged(objInputData.ElementTyp)

      ' Only drops the local reference; the shared input data object stays in place.
      objInputData = Nothing

      'hier werden dynamisch erzeugte Eventhandler wieder abonniert
      AddEventHandlers()

   End Sub

#End Region


End Class
