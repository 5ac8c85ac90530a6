''' <summary>
''' Lays out four view windows in a 2x2 grid of panels and routes painting and mouse input to one of
''' twelve preview objects, chosen by the element type of frmMain.DataBox.LocalPosition. All
''' handlers pass work to those objects through shared state on cPreviewBase: g (the Graphics to
''' draw with), DrawingSurface (the sender) and ViewType. ViewType rests at Split. Each view-window
''' handler sets it from the sender, calls the preview and sets it back to Split, while the
''' form-level handlers act only when it holds a single view. Up to three option buttons are hidden
''' at the start of each paint and shown again for the Iso view of a cassette slab or binder beam,
''' where their selection sets the preview's detail view.
''' </summary>
Public Class frmPreview
    ' Dieses Fenster enthält 4 Preview-Panels (Oben, Rechts, Vorne, Dreidimensional)

    ' Die Formularfenster (frmView) der Panels werden von der Klasse cPreview_XXX verwaltet.
    ' Die Preview-Methoden Draw, MouseDown, MouseMove, MouseUp sind in dieser Klasse NUR zum
    ' Testen implementiert, da keine Panels zur Verfügung standen.

    ' Alle Grafikelemente werden nur temporär  zugewiesen, und werden nicht gespeichert!

    ' Änderungen:
    ' ============
    ' 28.12.2008 Umstellung auf Preview-Klassen cPreviewXXXX

    Private coordSymbol As New cCoordSymbol

    ' Schrift der Optionsbuttons, einmal angelegt und bei jedem Paint wiederverwendet
    Private optionFont As New Font("Tahoma", 7)

    ' Zuletzt für MouseMove angelegtes Graphics-Objekt
    Private mouseGraphics As Graphics

    ''' <summary>
    ''' Disposes the Graphics from the previous call before creating the next one, so frequent
    ''' MouseMove events keep at most one of them alive at a time; the new Graphics always comes
    ''' from frmPreview itself, whichever window raised the event.
    ''' </summary>
    Private Function NewMouseGraphics() As Graphics
        If mouseGraphics IsNot Nothing Then mouseGraphics.Dispose()
        mouseGraphics = Me.CreateGraphics
        Return mouseGraphics
    End Function

    ''' <summary>
    ''' One preview instance per element type lives as long as the form, so settings made on it
    ''' (such as the detail view chosen by the option buttons) survive repaints and element changes.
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

    ' Für jede Position existieren die 4 Views (Frontansicht, Seitenansicht, Oben, 3D).
    ' Das Vorschaufenster muss diese 4 Fenster verwalten.
    ' Die Größe, Sichtbarkeit und Position der Ansichtsfenster wird von diesem Fenster bestimmt.
    ' Die Ansichtsfenster werden mit der Methode DockWinInControl(form,control) flexibel in einem
    ' geeigneten Container untergebracht.
    Friend WithEvents wTOP As New frmView                 ' Ansichtsfenster TOP
    Friend WithEvents wRIGHT As New frmView               ' Ansichtsfenster RIGHT
    Friend WithEvents wFRONT As New frmView               ' Ansichtsfenster FRONT
    Friend WithEvents wISO As New frmView                 ' Ansichtsfenster ISO

    Private ViewModeBackup As cPreviewBase.enViewType = cPreviewBase.enViewType.Top

    ''' <summary>
    ''' InitializeComponent must run first so the panels and option buttons exist before any event
    ''' can reach this form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' The event is Shared, so this single subscription receives invalidation requests raised
        ' through cPreviewBase, whichever preview object triggers them.
        AddHandler cPreviewBase.InvalidateDrawingSurface, AddressOf cPreviewBase_InvalidateDrawingSurface
    End Sub

    ''' <summary>
    ''' Only a Form sender is repainted; frmView and frmPreview qualify, while any other sender is
    ''' silently ignored and nothing repaints.
    ''' </summary>
    Private Sub cPreviewBase_InvalidateDrawingSurface(ByVal sender As Object)
        ' wird von cPreviewBaseaufgerufen falls Panel invalidiert erden soll
        If TypeOf sender Is Form Then
            CType(sender, Form).Invalidate()
        End If
    End Sub


    ''' <summary>
    ''' Pairs each view window with the panel of the same name (TOP with panTOP and so on), so the
    ''' layout computed in frmPreview_Resize decides where each view appears.
    ''' </summary>
    Private Sub frmPreview_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With frmMain
            .DockWinInControl(wTOP, panTOP)
            .DockWinInControl(wRIGHT, panRIGHT)
            .DockWinInControl(wFRONT, panFRONT)
            .DockWinInControl(wISO, panISO)
        End With
    End Sub

    ''' <summary>
    ''' Splits the form into four equal quadrants with a 2-pixel gap. With Width 800 and Height 600,
    ''' sz is 396 x 296 and the panels land at (2,2), (404,2), (2,304) and (404,304). The halves are
    ''' Doubles converted to Integer with banker's rounding: Width 801 gives 396.5, which becomes
    ''' 396.
    ''' </summary>
    Private Sub frmPreview_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' A minimized form reports a zero client size; leaving the panels untouched then keeps
        ' them from being laid out for a window that is not shown.
        If Me.ClientSize.Width = 0 Or Me.ClientSize.Height = 0 Then Exit Sub

        ' Erases the old split lines before the panels move, because they were drawn for the
        ' previous size; the temporary Graphics is released right away.
        Dim g As Graphics = Me.CreateGraphics
        g.Clear(Me.BackColor)
        g.Dispose()

        Dim intGap As Integer = 2   ' Abstand zum Rand, in Pixel
        Dim sz As Size

        sz = New Size((Me.Width / 2) - 2 * intGap, (Me.Height / 2) - 2 * intGap)
        panTOP.Location = New Point(1 * intGap, 1 * intGap)
        panTOP.Size = New Size(sz.Width, sz.Height)

        panRIGHT.Location = New Point(4 * intGap + sz.Width, 1 * intGap)
        panRIGHT.Size = New Size(sz.Width, sz.Height)

        panFRONT.Location = New Point(1 * intGap, 4 * intGap + sz.Height)
        panFRONT.Size = New Size(sz.Width, sz.Height)

        panISO.Location = New Point(4 * intGap + sz.Width, 4 * intGap + sz.Height)
        panISO.Size = New Size(sz.Width, sz.Height)

        ' The following Paint draws the split lines for the new size and, in Split mode,
        ' invalidates all four view windows.
        Call Me.Invalidate()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked, but
    ''' each call reads all checked states, so the last call leaves the setting that matches the
    ''' checked button. For a cassette slab, button 1 gives Front and button 2 gives Right. For a
    ''' binder, buttons 1 to 3 give h1, H and h2. Any other element type changes no setting but
    ''' still causes a repaint.
    ''' </summary>
    Sub radOptionalView_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radOptionalView1.CheckedChanged, radOptionalView2.CheckedChanged, radOptionalView3.CheckedChanged
        Select Case frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Kassettendecke
                If radOptionalView1.Checked Then
                    prevPlatteKasettendecke.DetailViewType = cPreviewBase.enViewType.Front
                ElseIf radOptionalView2.Checked Then
                    prevPlatteKasettendecke.DetailViewType = cPreviewBase.enViewType.Right
                End If

            Case cInputData.enElementTyp.Balken_Binder
                If radOptionalView1.Checked Then
                    prevBalkenBinder.DetailViewMode = cPreview_BalkenBinder.enDetailViewMode.h1
                ElseIf radOptionalView2.Checked Then
                    prevBalkenBinder.DetailViewMode = cPreview_BalkenBinder.enDetailViewMode.H
                ElseIf radOptionalView3.Checked Then
                    prevBalkenBinder.DetailViewMode = cPreview_BalkenBinder.enDetailViewMode.h2
                End If

        End Select
        ' In Split mode, frmPreview_Paint then invalidates the view windows, so the changed detail
        ' view reaches the Iso window.
        Call Me.Invalidate() ' ganzes Formular invalidieren
    End Sub

#Region " frmView MouseEvents "
    ''' <summary>
    ''' Assigns g and DrawingSurface before the Split check, so the shared Graphics is replaced even
    ''' when the event is ignored.
    ''' </summary>
    Private Sub frmPreview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        cPreviewBase.g = NewMouseGraphics()
        cPreviewBase.DrawingSurface = sender

        ' In Split mode the form itself shows only split lines, so no element gets the event. The
        ' form acts as the drawing surface only while ViewType holds a single view.
        If cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then Exit Sub

        ' Aktuelles Element bestimmen, und in richtigem Preview Panel Move Ereigniss auslösen
        With frmMain.DataBox
            ' Without a local position there is nothing to notify. Element types missing from the
            ' list fall through without a call.
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseMove(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseMove(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseMove(sender, e)
                End Select

            End If
        End With
    End Sub

    ''' <summary>
    ''' Unlike MouseMove, the Graphics comes straight from CreateGraphics and is not kept in
    ''' mouseGraphics.
    ''' </summary>
    Private Sub frmPreview_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        cPreviewBase.g = Me.CreateGraphics
        cPreviewBase.DrawingSurface = sender

        If cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then Exit Sub

        ' Aktuelles Element bestimmen, und in richtigem Preview Panel MouseUp Ereigniss auslösen
        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseUp(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseUp(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseUp(sender, e)
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same dispatch as MouseUp, with a fresh Graphics from this form and the same early exit in
    ''' Split mode.
    ''' </summary>
    Private Sub frmPreview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        cPreviewBase.g = Me.CreateGraphics
        cPreviewBase.DrawingSurface = sender

        If cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then Exit Sub

        ' Aktuelles Element bestimmen, und in richtigem Preview Panel MouseDown Ereigniss auslösen
        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseDown(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseDown(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseDown(sender, e)
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shared handler for all four view windows, told apart by reference. ViewType is set before
    ''' the preview call so the call runs with the view of the window under the mouse. Over wRIGHT,
    ''' for example, ViewType becomes Right, then the current element's MouseMove runs, then
    ''' ViewType returns to Split.
    ''' </summary>
    Private Sub frmView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles wTOP.MouseMove, wRIGHT.MouseMove, wFRONT.MouseMove, wISO.MouseMove
        If sender Is wTOP Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        ElseIf sender Is wRIGHT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Right
        ElseIf sender Is wFRONT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Front
        ElseIf sender Is wISO Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Iso
        End If

        ' Drawing goes through a Graphics of frmPreview while DrawingSurface is the view window
        ' that raised the event.
        cPreviewBase.g = NewMouseGraphics()
        cPreviewBase.DrawingSurface = sender

        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseMove(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseMove(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseMove(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseMove(sender, e)
                End Select
            End If
        End With
        ' Must run after the call: frmView_Paint exits unless ViewType is Split, so leaving a
        ' single view set would stop all four windows from painting.
        cPreviewBase.ViewType = cPreviewBase.enViewType.Split
    End Sub

    ''' <summary>
    ''' Same pattern as frmView_MouseMove, with a Graphics from CreateGraphics that is not kept in
    ''' mouseGraphics.
    ''' </summary>
    Private Sub frmView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles wTOP.MouseUp, wRIGHT.MouseUp, wFRONT.MouseUp, wISO.MouseUp
        If sender Is wTOP Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        ElseIf sender Is wRIGHT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Right
        ElseIf sender Is wFRONT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Front
        ElseIf sender Is wISO Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Iso
        End If

        cPreviewBase.g = Me.CreateGraphics
        cPreviewBase.DrawingSurface = sender

        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseUp(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseUp(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseUp(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseUp(sender, e)
                End Select
            End If
        End With

        ' Restores the resting state that the paint and form-level handlers expect.
        cPreviewBase.ViewType = cPreviewBase.enViewType.Split
    End Sub

    ''' <summary>
    ''' Same pattern as frmView_MouseUp for button presses.
    ''' </summary>
    Private Sub frmView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles wTOP.MouseDown, wRIGHT.MouseDown, wFRONT.MouseDown, wISO.MouseDown
        If sender Is wTOP Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        ElseIf sender Is wRIGHT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Right
        ElseIf sender Is wFRONT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Front
        ElseIf sender Is wISO Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Iso
        End If

        cPreviewBase.g = Me.CreateGraphics
        cPreviewBase.DrawingSurface = sender

        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Platte_Kassettendecke : prevPlatteKasettendecke.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Balken_Binder : prevBalkenBinder.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.MouseDown(sender, e)
                    Case cInputData.enElementTyp.Rohr : prevRohr.MouseDown(sender, e)

                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.MouseDown(sender, e)
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.MouseDown(sender, e)
                End Select
            End If
        End With
        ' Restores the resting state that the paint and form-level handlers expect.
        cPreviewBase.ViewType = cPreviewBase.enViewType.Split
    End Sub
#End Region

#Region " frmView PaintEvents "

    ''' <summary>
    ''' The option buttons are hidden at the start of every paint, except those the Iso view of a
    ''' cassette slab (X, Y) or a binder beam (h1, H, h2) shows again: on Mono a change of Visible
    ''' repaints at once, so hiding and showing them on every paint would never end.
    ''' </summary>
    Private Sub HideOptionalViews()
        ' iShown is the number of option buttons allowed to stay visible. A binder in Split or Iso
        ' gives 3, so none is hidden. A cassette slab gives 2, so only radOptionalView3 is hidden.
        ' Any other case gives 0, so all three are hidden. This method only ever hides buttons;
        ' the paint handlers make them visible again.
        Dim iShown As Integer = 0
        With frmMain.DataBox
            ' AndAlso keeps InputData from being read when a position is missing. Split is
            ' accepted because frmView_Paint calls this before it switches ViewType to Iso for
            ' wISO.
            If .CurrentPosition IsNot Nothing AndAlso .LocalPosition IsNot Nothing AndAlso
               (cPreviewBase.ViewType = cPreviewBase.enViewType.Iso OrElse cPreviewBase.ViewType = cPreviewBase.enViewType.Split) Then
                If .LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then iShown = 2
                If .LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Balken_Binder Then iShown = 3
            End If
        End With
        If iShown < 1 Then radOptionalView1.Visible = False
        If iShown < 2 Then radOptionalView2.Visible = False
        If iShown < 3 Then radOptionalView3.Visible = False
    End Sub

    ''' <summary>
    ''' The option buttons are hidden before anything else; only the single-view Iso branch below
    ''' shows them again, with this form as their parent.
    ''' </summary>
    Private Sub frmPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        HideOptionalViews()

        ' With no current position, the views are invalidated too, so each one clears itself in
        ' frmView_Paint instead of keeping an old drawing.
        If frmMain.DataBox.CurrentPosition Is Nothing Then
            e.Graphics.Clear(Me.BackColor)
            Call wTOP.Invalidate()
            Call wRIGHT.Invalidate()
            Call wFRONT.Invalidate()
            Call wISO.Invalidate()
            Exit Sub
        End If

        ' e.Graphics is valid only during this Paint call, yet it stays in the shared
        ' cPreviewBase.g until a later handler assigns another one.
        cPreviewBase.g = e.Graphics
        cPreviewBase.DrawingSurface = sender

        If cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then
            e.Graphics.Clear(Me.BackColor)

            ' Called only after g and DrawingSurface have been assigned above.
            cPreviewBase.DrawSplitLines()

            ' Ansichtsfenster ungültig machen
            Call wTOP.Invalidate()
            ' Invalidating the views from inside this Paint makes each window paint its own
            ' quadrant afterwards; frmView_Paint accepts this because ViewType is Split here.
            Call wRIGHT.Invalidate()
            Call wFRONT.Invalidate()
            Call wISO.Invalidate()
        Else
            ' Koordinatensymbol zeichnen
            coordSymbol.Draw()

            ' Element zeichnen
            With frmMain.DataBox
                If Not .LocalPosition Is Nothing Then
                    Select Case .LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.Draw()
                        Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.Draw()
                        Case cInputData.enElementTyp.Platte_Kassettendecke
                            ' Optionsbuttons initialisieren
                            If cPreviewBase.ViewType = cPreviewBase.enViewType.Iso Then
                                ' The buttons sit on the form itself for a single Iso view, and on
                                ' wISO in split mode; setting Visible here undoes
                                ' HideOptionalViews for this paint.
                                With radOptionalView1
                                    .Parent = Me
                                    .Font = optionFont
                                    .Text = "X"
                                    .Visible = True
                                End With
                                With radOptionalView2
                                    .Parent = Me
                                    .Font = optionFont
                                    .Text = "Y"
                                    .Visible = True
                                End With
                            End If

                            ' Drawn after the buttons are set up, whether or not the Iso branch
                            ' ran.
                            prevPlatteKasettendecke.Draw()
                        Case cInputData.enElementTyp.Wand_Standard : prevWandStd.Draw()
                        Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.Draw()
                        Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.Draw()
                        Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.Draw()
                        Case cInputData.enElementTyp.Balken_Binder
                            ' Optionsbuttons initialisieren
                            If cPreviewBase.ViewType = cPreviewBase.enViewType.Iso Then
                                With radOptionalView1
                                    .Parent = Me
                                    .Font = optionFont
                                    .Text = "h1"
                                    .Visible = True
                                End With
                                With radOptionalView2
                                    .Parent = Me
                                    .Font = optionFont
                                    .Text = "H"
                                    .Visible = True
                                End With
                                With radOptionalView3
                                    .Parent = Me
                                    .Font = optionFont
                                    .Text = "h2"
                                    .Visible = True
                                End With
                            End If

                            prevBalkenBinder.Draw()
                        Case cInputData.enElementTyp.Stuetze : prevStuetze.Draw()
                        Case cInputData.enElementTyp.Rohr : prevRohr.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.Draw()
                        Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.Draw()
                    End Select
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each view window paints with its own Graphics and a ViewType chosen from the sender, and
    ''' resets ViewType to Split afterwards, in the same way as the mouse handlers. A view window
    ''' that Mono repaints at once while a single view is shown (an option button being hidden)
    ''' draws nothing, so the single view keeps its ViewType.
    ''' </summary>
    Private Sub frmView_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles wTOP.Paint, wRIGHT.Paint, wFRONT.Paint, wISO.Paint
        ' HideOptionalViews runs only after this guard, so a view repaint during a single view
        ' leaves the buttons where frmPreview_Paint placed them.
        If cPreviewBase.ViewType <> cPreviewBase.enViewType.Split Then Exit Sub
        HideOptionalViews()

        If frmMain.DataBox.CurrentPosition Is Nothing Then
            ' sender is typed Object, so BackColor is resolved late, at run time, on the view
            ' window.
            e.Graphics.Clear(sender.BackColor)
            Exit Sub
        End If

        ' Ansicht dem Ansichtsfenster zuordnen
        If sender Is wTOP Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Top
        ElseIf sender Is wRIGHT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Right
        ElseIf sender Is wFRONT Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Front
        ElseIf sender Is wISO Then
            cPreviewBase.ViewType = cPreviewBase.enViewType.Iso
        End If

        ' Each window paints through its own e.Graphics, while the mouse handlers draw through a
        ' Graphics of frmPreview.
        cPreviewBase.g = e.Graphics
        cPreviewBase.DrawingSurface = sender

        ' Koordinatensymbol zeichnen
        coordSymbol.Draw()

        ' Element zeichnen
        With frmMain.DataBox
            If Not .LocalPosition Is Nothing Then
                Select Case .LocalPosition.InputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard : prevPlatteStd.Draw()
                    Case cInputData.enElementTyp.Platte_Pi : prevPlattePi.Draw()
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        ' Optionsbuttons initialisieren
                        If cPreviewBase.ViewType = cPreviewBase.enViewType.Iso Then
                            ' Only the wISO paint reaches this branch, because ViewType is Iso
                            ' only when the sender is wISO. For a binder in split mode, the wTOP
                            ' paint draws without touching the buttons, and the wISO paint makes
                            ' all three visible again on wISO.
                            With radOptionalView1
                                .Parent = wISO
                                .Font = optionFont
                                .Text = "X"
                                .Visible = True
                            End With
                            With radOptionalView2
                                .Parent = wISO
                                .Font = optionFont
                                .Text = "Y"
                                .Visible = True
                            End With
                        End If

                        ' Drawn after the buttons are set up, whether or not the Iso branch ran.
                        prevPlatteKasettendecke.Draw()
                    Case cInputData.enElementTyp.Wand_Standard : prevWandStd.Draw()
                    Case cInputData.enElementTyp.Wand_Sandwich : prevWandSandwich.Draw()
                    Case cInputData.enElementTyp.Balken_Rechteck : prevBalkenRechteck.Draw()
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger : prevBalkenDoppelTtraeger.Draw()
                    Case cInputData.enElementTyp.Balken_Binder
                        ' Optionsbuttons initialisieren
                        If cPreviewBase.ViewType = cPreviewBase.enViewType.Iso Then
                            With radOptionalView1
                                .Parent = wISO
                                .Font = optionFont
                                .Text = "h1"
                                .Visible = True
                            End With
                            With radOptionalView2
                                .Parent = wISO
                                .Font = optionFont
                                .Text = "H"
                                .Visible = True
                            End With
                            With radOptionalView3
                                .Parent = wISO
                                .Font = optionFont
                                .Text = "h2"
                                .Visible = True
                            End With
                        End If

                        ' Drawn after the buttons are set up, whether or not the Iso branch ran.
                        prevBalkenBinder.Draw()
                    Case cInputData.enElementTyp.Stuetze : prevStuetze.Draw()
                    Case cInputData.enElementTyp.Rohr : prevRohr.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rund : prevSchachtRund.Draw()
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig : prevSchachtRechteckig.Draw()
                End Select
            End If
        End With
        ' Resetting to Split lets the next view window's paint, the form's Paint and the mouse
        ' handlers find the resting state again.
        cPreviewBase.ViewType = cPreviewBase.enViewType.Split
    End Sub
#End Region


    ''' <summary>
    ''' Centers the picture using the size of panISO.
    ''' The picture's parent is panISO, and the designer leaves it hidden.
    ''' </summary>
    Private Sub panISO_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles panISO.Resize
        ' With panISO at 396 x 296 and a 101 x 50 picture, the location is (147.5, 123). The
        ' Double 147.5 is converted with banker's rounding to 148, giving (148, 123).
        picPreviewNotAvailable.Location = New Point( _
             ((panISO.Width - picPreviewNotAvailable.Width) / 2), _
             ((panISO.Height - picPreviewNotAvailable.Height) / 2))
    End Sub

End Class
