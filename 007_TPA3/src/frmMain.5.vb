' Adds the print, results-view, dimension-text and registration handlers to the main form. Toolbar
' buttons and matching context-menu items are kept in step by a naming rule: each menu item is
' named "ContextMenu_" plus its button's name. Printing runs in a fixed order: check that a
' printer exists, check the project data, optionally bring the stored position up to date with the
' edited one, let the user pick a print group, then set the orientation from that group before
' SetPrintPage fixes margins and paper. PrintDocument1 does no drawing of its own and hands each
' page to myPrinting.
Imports System.Drawing.Printing
Imports SellaVia.SoftReg
Imports SellaVia.SoftRegAuto


Partial Public Class frmMain
   Inherits Form


#Region "Member"

   ''' <summary>
   ''' WithEvents lets the Handles clauses below attach to these buttons; their Checked states act
   ''' as radio groups for the results view.
   ''' </summary>
   Friend WithEvents tsBtnBewehrungsTabelle As ToolStripButton
   Friend WithEvents tsBtnStueckliste_Artikel As ToolStripButton
   Friend WithEvents tsBtnStueckliste_Positionen As ToolStripButton
   Friend WithEvents tsBtnDatenliste_AktuellePosition As ToolStripButton
   Friend WithEvents tsBtnDatenliste_AllePositionen As ToolStripButton

   ''' <summary>
   ''' Each page this document requests is drawn by PrintDocument1_PrintPage through myPrinting.
   ''' </summary>
   Friend WithEvents PrintDocument1 As PrintDocument

   Friend WithEvents PrintDialog1 As PrintDialog
   ''' <summary>
   ''' Shared by page setup, preview and print, so the margins, paper and orientation set by
   ''' SetPrintPage carry over between them.
   ''' </summary>
   Friend WithEvents PageSetupDialog1 As PageSetupDialog

#End Region ' Member

#Region "Menue"

   Private Sub tsBtnShowDimLine_Click(sender As Object, e As EventArgs) Handles tsBtnDimLines.Click
      ' Flips the dimension-line visibility and then repaints the preview so the change shows at
      ' once.
      cDimensionLine.Visible = Not (cDimensionLine.Visible)

      '' Set context menu checked
      wPreview.Invalidate()
      For Each it As ToolStripItem In ContextMenuStrip_Preview.Items
         If it.Name = "ContextMenu_" + tsBtnDimLines.Name Then
            ' The menu check mirrors the button's Checked state rather than the Visible flag, and
            ' the loop stops at the first name match.
            CType(it, ToolStripMenuItem).Checked = tsBtnDimLines.Checked
            Exit For
         End If
      Next
   End Sub

   Private Sub tsBtnOpeningsSelectionMark_Click(sender As Object, e As EventArgs)
      ' Toggles the flag that shows or hides the openings selection marks, then repaints the
      ' preview.
      cOptions.OpeningsSelectionVisible = Not (cOptions.OpeningsSelectionVisible)
      wPreview.Invalidate()
   End Sub

   Private Sub tsBtnDimTextMode_Click(sender As Object, e As EventArgs) Handles tsBtnDimTextMode_Number.Click, tsBtnDimTextMode_Text.Click
      ' One handler serves both text-mode buttons; the sender's Name picks the branch, and the two
      ' buttons are checked as a pair so exactly one stays on.
      Dim tsBtn As ToolStripButton = CType(sender, ToolStripButton)

      'Textmodus ändern
      Select Case tsBtn.Name
         Case tsBtnDimTextMode_Number.Name
            cDimensionLine.DimTextMode = cDimensionLine.enDimTextMode.Number
            cGraphSymbol_PointLoad.DimTextMode = cGraphSymbol_PointLoad.enDimTextMode.Number
            cGraphSymbol_LinearLoad.DimTextMode = cGraphSymbol_LinearLoad.enDimTextMode.Number
            ' The enum conversion carries over the underlying value just set on the point-load
            ' symbol, so the heaviness-center and anchor modes only follow it while their enums
            ' share the same numbering.
            cGraphSymbol_HeavinessCenter.DimTextMode = CType(cGraphSymbol_PointLoad.DimTextMode, cGraphSymbol_HeavinessCenter.enDimTextMode)
            cGraphSymbol_Anchor.DimTextMode = CType(cGraphSymbol_PointLoad.DimTextMode, cGraphSymbol_Anchor.enDimTextMode)
            tsBtnDimTextMode_Number.Checked = True
            tsBtnDimTextMode_Text.Checked = False

         Case tsBtnDimTextMode_Text.Name
            cDimensionLine.DimTextMode = cDimensionLine.enDimTextMode.Text
            cGraphSymbol_PointLoad.DimTextMode = cGraphSymbol_PointLoad.enDimTextMode.Text
            cGraphSymbol_LinearLoad.DimTextMode = cGraphSymbol_LinearLoad.enDimTextMode.Text
            cGraphSymbol_HeavinessCenter.DimTextMode = CType(cGraphSymbol_PointLoad.DimTextMode, cGraphSymbol_HeavinessCenter.enDimTextMode)
            cGraphSymbol_Anchor.DimTextMode = CType(cGraphSymbol_PointLoad.DimTextMode, cGraphSymbol_Anchor.enDimTextMode)
            tsBtnDimTextMode_Text.Checked = True
            tsBtnDimTextMode_Number.Checked = False

         Case Else

      End Select

      ' The geometry comes from the local, edited position, so the repaint test below reflects the
      ' loads currently being edited.
      Dim gd As cGeometrie_PlatteStandard = DataBox.LocalPosition.InputData.GetCurrentGeometry

      ' Repaints only when something shows dimension text: visible dimension lines, or at least
      ' one point load or line load. With none of these, the mode change has nothing to redraw.
      If cDimensionLine.Visible Or gd.Punktlasten.Count > 0 Or gd.Linienlasten.Count > 0 Then
         wPreview.Invalidate()
      End If


      '' Set context menu checked
      For Each it As ToolStripItem In ContextMenuStrip_Preview.Items
         ' Both menu items are updated on every pass, so the pair always matches the two buttons,
         ' whichever was clicked.
         If it.Name = "ContextMenu_" + tsBtnDimTextMode_Number.Name Then
            CType(it, ToolStripMenuItem).Checked = tsBtnDimTextMode_Number.Checked
         End If
         If it.Name = "ContextMenu_" + tsBtnDimTextMode_Text.Name Then
            CType(it, ToolStripMenuItem).Checked = tsBtnDimTextMode_Text.Checked
         End If
      Next


   End Sub

   Private Sub tsBtnDetailsViewMode_Click(sender As Object, e As EventArgs)
      ' Which button group is reset depends on the results view mode that is already set, not on
      ' the button. A button from another group clears the current group, falls into Case Else and
      ' returns without setting a details mode.
      Dim tsBtn As ToolStripButton = CType(sender, ToolStripButton)

      ' Each branch first unchecks its whole group and then checks only the clicked button, so one
      ' button per group stays checked.
      Select Case cResultsDisplay.ResultsViewMode

         '=================================================================================================================
         Case cResultsDisplay.enResultsViewMode.currentPosition

            tsBtnCalculationDetails.Checked = False
            tsBtnAnchorDetails.Checked = False
            tsBtnAnkerDetailsTabelle.Checked = False
            tsBtnBewehrungsTabelle.Checked = False

            Select Case tsBtn.Name
               Case tsBtnCalculationDetails.Name
                  tsBtnCalculationDetails.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.berechnungen
               Case tsBtnAnchorDetails.Name
                  tsBtnAnchorDetails.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.ankerdetails
               Case tsBtnAnkerDetailsTabelle.Name
                  tsBtnAnkerDetailsTabelle.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen
               Case tsBtnBewehrungsTabelle.Name
                  tsBtnBewehrungsTabelle.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
               Case Else
                  Return
            End Select

            '=================================================================================================================
         Case cResultsDisplay.enResultsViewMode.dataList

            tsBtnDatenliste_AktuellePosition.Checked = False
            tsBtnDatenliste_AllePositionen.Checked = False

            Select Case tsBtn.Name
               Case tsBtnDatenliste_AktuellePosition.Name
                  tsBtnDatenliste_AktuellePosition.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.datenliste_aktuellePosition
               Case tsBtnDatenliste_AllePositionen.Name
                  tsBtnDatenliste_AllePositionen.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.datenliste_allePositionen
               Case Else
                  Return
            End Select

            '=================================================================================================================
         Case cResultsDisplay.enResultsViewMode.partsList

            tsBtnStueckliste_Artikel.Checked = False
            tsBtnStueckliste_Positionen.Checked = False

            Select Case tsBtn.Name
               Case tsBtnStueckliste_Artikel.Name
                  tsBtnStueckliste_Artikel.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.stueckliste_artikel
               Case tsBtnStueckliste_Positionen.Name
                  tsBtnStueckliste_Positionen.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.steuckliste_positionen
               Case Else
                  Return
            End Select
      End Select
      ' Results are rebuilt only when a current position exists; with none, only the button states
      ' and the details mode change.
      If Not (DataBox.CurrentPosition Is Nothing) Then
         UpdateResults()
      End If


   End Sub

   Private Sub tsBtnDetailsViewMode_Click_v2(sender As Object, e As EventArgs) Handles tsBtnCalculationDetails.Click, tsBtnAnchorDetails.Click,
                                                                                       tsBtnAnkerDetailsTabelle.Click, tsBtnBewehrungsTabelle.Click, tsBtnStueckliste_Artikel.Click,
                                                                                       tsBtnStueckliste_Positionen.Click, tsBtnDatenliste_AktuellePosition.Click,
                                                                                       tsBtnDatenliste_AllePositionen.Click

      ' Unlike the older handler, this one first takes the results view mode from the button's
      ' group. A click on any of the eight buttons can therefore switch between the
      ' current-position, parts-list and data-list views.
      Dim tsBtn As ToolStripButton = CType(sender, ToolStripButton)

      Select Case tsBtn.Name
         ' Example: a click on tsBtnStueckliste_Positionen sets partsList here, and the partsList
         ' branch below checks that button and chooses steuckliste_positionen.
         Case tsBtnCalculationDetails.Name,
              tsBtnAnchorDetails.Name,
              tsBtnAnkerDetailsTabelle.Name,
              tsBtnBewehrungsTabelle.Name
            cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.currentPosition
         Case tsBtnStueckliste_Artikel.Name, tsBtnStueckliste_Positionen.Name
            cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.partsList
         Case tsBtnDatenliste_AktuellePosition.Name, tsBtnDatenliste_AllePositionen.Name
            cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.dataList
      End Select

      ' All eight buttons are cleared across every group before the single clicked one is checked,
      ' so exactly one details button stays checked in the whole toolbar.
      tsBtnCalculationDetails.Checked = False
      tsBtnAnchorDetails.Checked = False
      tsBtnAnkerDetailsTabelle.Checked = False
      tsBtnBewehrungsTabelle.Checked = False
      tsBtnStueckliste_Artikel.Checked = False
      tsBtnStueckliste_Positionen.Checked = False
      tsBtnDatenliste_AktuellePosition.Checked = False
      tsBtnDatenliste_AllePositionen.Checked = False
      ' The inner Case Else returns early, which skips UpdateResults and the menu sync. Every
      ' button wired to this handler matches an inner case, so that path only runs if a new button
      ' is added without its own case.
      Select Case cResultsDisplay.ResultsViewMode
         Case cResultsDisplay.enResultsViewMode.currentPosition
            Select Case tsBtn.Name
               Case tsBtnCalculationDetails.Name
                  tsBtnCalculationDetails.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.berechnungen
               Case tsBtnAnchorDetails.Name
                  tsBtnAnchorDetails.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.ankerdetails
               Case tsBtnAnkerDetailsTabelle.Name
                  tsBtnAnkerDetailsTabelle.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen
               Case tsBtnBewehrungsTabelle.Name
                  tsBtnBewehrungsTabelle.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
               Case Else
                  Return
            End Select
         Case cResultsDisplay.enResultsViewMode.dataList
            Select Case tsBtn.Name
               Case tsBtnDatenliste_AktuellePosition.Name
                  tsBtnDatenliste_AktuellePosition.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.datenliste_aktuellePosition
               Case tsBtnDatenliste_AllePositionen.Name
                  tsBtnDatenliste_AllePositionen.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.datenliste_allePositionen
               Case Else
                  Return
            End Select
         Case cResultsDisplay.enResultsViewMode.partsList
            Select Case tsBtn.Name
               Case tsBtnStueckliste_Artikel.Name
                  tsBtnStueckliste_Artikel.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.stueckliste_artikel
               Case tsBtnStueckliste_Positionen.Name
                  tsBtnStueckliste_Positionen.Checked = True
                  cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.steuckliste_positionen
               Case Else
                  Return
            End Select
      End Select
      ' Refreshes the results pane only when there is a current position to show.
      If Not (DataBox.CurrentPosition Is Nothing) Then
         UpdateResults()
      End If

      ' Menü "Ansicht"
      For Each it As ToolStripItem In ContextMenuStrip_Results.Items
         ' The four layout items (split, full, full screen, flip) are skipped so their check marks
         ' are independent of the details selection.
         If it.Name = "ContextMenu_" + tsBtnResultsSplittedView.Name Then
            Continue For
         End If
         If it.Name = "ContextMenu_" + tsBtnResultsFullView.Name Then
            Continue For
         End If
         If it.Name = "ContextMenu_" + tsBtnResultsFullScreen.Name Then
            Continue For
         End If
         If it.Name = "ContextMenu_" + tsBtnResultsFlipView.Name Then
            Continue For
         End If
         ' Every remaining menu item is unchecked and only the item named after the clicked button
         ' is checked again, mirroring the toolbar.
         If TypeOf it Is ToolStripMenuItem Then
            CType(it, ToolStripMenuItem).Checked = False
         End If
         If it.Name = "ContextMenu_" + tsBtn.Name Then
            CType(it, ToolStripMenuItem).Checked = tsBtn.Checked
         End If
      Next

   End Sub


#End Region ' Menue

#Region "Databox Events"

   Private Sub DataBox_CurrentPositionChanged() Handles DataBox.CurrentPositionChanged
      ' Rebuilds the results whenever the data box reports that the current position changed,
      ' using the view and details modes chosen above.
      UpdateResults()
   End Sub

#End Region


   Private Sub SetPrintPage()
      ' Callers must set PageSettings.Landscape before calling, because the margins depend on it.
      With PageSetupDialog1
         'Ränder definieren Links, Rechts, Oben, Unten in 1/100 Zoll
         Dim rmr As Printing.Margins
         ' Margins are in hundredths of an inch. Landscape gives left 40, right 40, top 100,
         ' bottom 40, meaning a 1-inch top edge and 0.4 inch elsewhere. Portrait moves the 1-inch
         ' margin to the left edge.
         If .PageSettings.Landscape Then
            rmr = New Printing.Margins(40, 40, 100, 40)
         Else
            rmr = New Printing.Margins(100, 40, 40, 40)
         End If
         .PageSettings.Margins = rmr
         'Popup verhindern und block invalider Angaben
         .AllowMargins = False
         .AllowOrientation = False


         'einstellen des Papierformates auf A4
         If Not (.PrinterSettings.DefaultPageSettings.PaperSize.Kind = PaperKind.A4 OrElse .PrinterSettings.DefaultPageSettings.PaperSize.Kind = PaperKind.Letter) Then
            ' Im Standardpapierformat des Druckers nur mit A4 und Letter (Format in USA) beschicken konnten.
            Dim bVal As Boolean = False
            ' Takes the first A4 entry found; bVal records whether the Letter search below is
            ' still needed.
            For Each ps As PaperSize In .PrinterSettings.PaperSizes
               If ps.Kind = PaperKind.A4 Then
                  bVal = True
                  .PageSettings.PaperSize = ps
                  Exit For
               End If
            Next
            ' did we find the PaperKind.A4
            If Not bVal Then
               ' no standard papersize "A4" found, now search after "Letter" (USA)
               For Each ps As PaperSize In .PrinterSettings.PaperSizes
                  ' If the printer offers neither A4 nor Letter, PaperSize is left as it was.
                  If ps.Kind = PaperKind.Letter Then
                     bVal = True
                     .PageSettings.PaperSize = ps
                     Exit For
                  End If
               Next

            End If
         Else
            ' default paper size can be used
            .PageSettings.PaperSize = .PrinterSettings.DefaultPageSettings.PaperSize

         End If


      End With
   End Sub


#Region "Drucken"

   ''' <summary>
   ''' Prüft, ob ein Drucker installiert ist
   ''' </summary> 
   Private Function IsPrinterInstalled() As Boolean
      ' Counts the printers installed on the system. With none, the user is warned and every print
      ' path stops before any dialog opens.
      Dim nPrinters As Integer = PrinterSettings.InstalledPrinters.Count

      If nPrinters = 0 Then
         MessageBox.Show("No printer found.", "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
         Return False

      Else
         Return True
      End If
   End Function


   ''' <summary>
   ''' Druckmenü ausgewählt
   ''' </summary>
   Private Sub MenuPrinting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsMnuPageSetup.Click, tsMnuPrintPreview.Click, tsMnuPrint.Click
      ' Page setup, preview and print all need a printer, so the check comes before any dialog is
      ' created.
      If Not IsPrinterInstalled() Then Exit Sub

      ' Created before the branch choice so the single Dispose at the end covers every path,
      ' including page setup where it is never shown.
      Dim fPrintSelection As New dlgPrintSelect

      Select Case CType(sender, ToolStripMenuItem).Name

         'Seite einrichten
         Case tsMnuPageSetup.Name
            With PageSetupDialog1
               ' Page setup always starts from portrait, and the dialog keeps orientation locked,
               ' so portrait margins are applied here.
               .PageSettings.Landscape = False
               SetPrintPage()
               .ShowDialog()
            End With

            ' Druckvorschau
         Case tsMnuPrintPreview.Name
            ' Preview is blocked while the first company entry, the editor name or the first
            ' project-name entry is empty. Or, not OrElse, evaluates all three fields.
            If DataBox.AllgemProjektDaten.Ersteller_Firma(0) = "" Or
              DataBox.AllgemProjektDaten.Ersteller_Bearbeiter = "" Or
              DataBox.AllgemProjektDaten.Projekt_Projektname(0) = "" Then

               ' initialinzing variables

               Dim sMsg As String = String.Empty

               sMsg = My.Resources.Resources.frmMain_Message_Printing_ProjectDataEmpty_line1 + vbCrLf
               sMsg &= My.Resources.Resources.frmMain_Message_Printing_ProjectDataEmpty_line2 + vbCrLf


               MessageBox.Show(sMsg, "TPA3")
            Else

               'Benutzerabfrage bei Veränderter Eingabe... damit nicht Zwanghaft neu rechnen muss
               With DataBox
                  ' Both positions must exist. The edited local input is compared with the stored
                  ' current input, so preview does not force a recalculation when nothing changed.
                  If Not (.LocalPosition Is Nothing OrElse .CurrentPosition Is Nothing) Then
                     If Not (.CurrentPosition.InputData.DataEquals(.LocalPosition.InputData)) Then
                        If System.Windows.Forms.MessageBox.Show(My.Resources.Resources.cDataBox_InputDataChanged, _
                                                                "TPA 3", _
                                                                MessageBoxButtons.YesNo, _
                                                                MessageBoxIcon.Exclamation, _
                                                                MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes _
                           Then

                           ' On Yes, the local input and results are copied into the current
                           ' position and recalculated, so the preview shows the edited data. On
                           ' No, the stored position is printed as it is.
                           .LocalPosition.InputData.CloneTo(.CurrentPosition.InputData)
                           .LocalPosition.Results.CloneTo(.CurrentPosition.Results)
                           .Calculation.Calculate()
                        End If
                     End If
                  End If
               End With

               ' ' druckfunktion aufrufen
               If fPrintSelection.ShowDialog = Windows.Forms.DialogResult.OK Then
                  ' Orientation follows the chosen print group: portrait for the active position,
                  ' landscape for parts lists. Any other group keeps the orientation left by the
                  ' last print or setup.
                  If myPrinting.PrintGroup = cPrinting.enPrintGroup.ActivePosition Then
                     PageSetupDialog1.PageSettings.Landscape = False
                  ElseIf myPrinting.PrintGroup = cPrinting.enPrintGroup.PartsLists Then
                     PageSetupDialog1.PageSettings.Landscape = True
                  End If
                  ' Must run after the orientation is chosen, since the margins depend on it.
                  SetPrintPage()
                  ' The preview shares the same document, page setup and print dialog, so printing
                  ' from the preview uses these settings.
                  Dim fDruckVorschau As New SellaVia.HDPrintPreviewDialog.HDPrintPreviewDialog With {.Document = PrintDocument1, .PageSetupDialog = PageSetupDialog1, .PrintDialog = PrintDialog1}
                  DirectCast(fDruckVorschau, Form).ShowDialog()
                  ' Disposed right after the modal dialog closes because the window is created
                  ' anew on every preview.
                  DirectCast(fDruckVorschau, Form).Dispose()
               End If
            End If


            ' Drucken
         Case tsMnuPrint.Name
            ' Same project-data check as for preview: direct printing is refused while any of the
            ' three fields is empty.
            If DataBox.AllgemProjektDaten.Ersteller_Firma(0) = "" Or
              DataBox.AllgemProjektDaten.Ersteller_Bearbeiter = "" Or
              DataBox.AllgemProjektDaten.Projekt_Projektname(0) = "" Then

               Dim sMsg As String = String.Empty
               sMsg = My.Resources.Resources.frmMain_Message_Printing_ProjectDataEmpty_line1 + vbCrLf
               sMsg &= My.Resources.Resources.frmMain_Message_Printing_ProjectDataEmpty_line2 + vbCrLf
               MessageBox.Show(sMsg, "TPA3")
            Else


               'Benutzerabfrage bei Veränderter Eingabe
               With DataBox
                  If Not (.LocalPosition Is Nothing OrElse .CurrentPosition Is Nothing) Then
                     ' Same prompt as for preview. Accepting copies the edited position into the
                     ' current one and recalculates before printing.
                     If Not (.CurrentPosition.InputData.DataEquals(.LocalPosition.InputData)) Then
                        If System.Windows.Forms.MessageBox.Show(My.Resources.Resources.cDataBox_InputDataChanged, _
                                                                "TPA 3", _
                                                                MessageBoxButtons.YesNo, _
                                                                MessageBoxIcon.Exclamation, _
                                                                MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes _
                           Then
                           .LocalPosition.InputData.CloneTo(.CurrentPosition.InputData)
                           .LocalPosition.Results.CloneTo(.CurrentPosition.Results)
                           .Calculation.Calculate()
                        End If
                     End If
                  End If
               End With
               If fPrintSelection.ShowDialog = Windows.Forms.DialogResult.OK Then
                  ' druckausgabezweck selectorn
                  If myPrinting.PrintGroup = cPrinting.enPrintGroup.ActivePosition Then
                     PageSetupDialog1.PageSettings.Landscape = False
                  ElseIf myPrinting.PrintGroup = cPrinting.enPrintGroup.PartsLists Then
                     PageSetupDialog1.PageSettings.Landscape = True
                  End If
                  ' Applies margins and paper for the orientation chosen above before the print
                  ' dialog shows them.
                  SetPrintPage()
                  If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                     ' Prints through the document held by PrintDialog1, and only after the user
                     ' confirms the print dialog.
                     PrintDialog1.Document.Print()
                  End If
               End If
            End If
         Case Else

      End Select

      ' Released on every path, including page setup and the early-exit branches.
      fPrintSelection.Dispose()

      ' Repaints the preview after any print action, for example after a recalculation changed the
      ' current position.
      wPreview.Invalidate()

   End Sub


   ''' <summary>
   ''' Druckbutton ausgewählt
   ''' </summary>
   Private Sub ToolbarPrinting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnPrint.Click, tsBtnPrintPreview.Click
      ' The toolbar buttons reuse the menu logic by passing the matching menu item as sender,
      ' since MenuPrinting_Click dispatches on the sender's Name.
      Select Case CType(sender, ToolStripButton).Name
         Case tsBtnPrintPreview.Name
            MenuPrinting_Click(tsMnuPrintPreview, e)

         Case tsBtnPrint.Name
            MenuPrinting_Click(tsMnuPrint, e)

         Case Else

      End Select

   End Sub


#End Region ' Drucken

#Region "Print image"
   Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
      ' Every page request is delegated unchanged to myPrinting, which draws into e for the print
      ' group chosen in the selection dialog.
      myPrinting.Print(e)
   End Sub


   Private Sub PrintImageSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintImageSettingsToolStripMenuItem.Click
      Dim myDlg As New dlgPrintImageSettings

      ' Seeds the dialog's numeric fields with the current shared image resolution and scale
      ' factor.
      myDlg.numImageResolution.Value = cPrinting.ImageResolution
      myDlg.numScaleFactor.Value = cPrinting.ScaleFactor

      ' Nothing is read back here after the dialog closes; any change has to be applied inside the
      ' dialog itself.
      myDlg.ShowDialog()
      myDlg.Dispose()
   End Sub

#End Region

#Region "Run Registration"
   Private Sub RegistrierungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsMnuRegistrierung.Click
      ' The registration object is built from the product's registration code and general key and
      ' is handed to the registration form.
      Dim softReg As IHDSoftReg = SRFactory.SoftReg(cSoftReg_TPA3.RegCode, cSoftReg_TPA3.RegGeneralKey)
      ' Using disposes the modal registration form when it closes, whatever the result.
      Using dlgReg As New frmRegistration(softReg, False, False, True, False, "")
         DirectCast(dlgReg, Form).ShowDialog()
      End Using
   End Sub
#End Region

#Region "Sonstige Ereignisse"

   Private Sub panInput_Resize(sender As Object, e As EventArgs) Handles panInput.Resize
      ' Invalidating on resize makes the input panel repaint completely at its new size rather
      ' than only in newly exposed areas.
      panInput.Invalidate()
   End Sub


#End Region

End Class
