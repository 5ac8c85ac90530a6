''' <summary>
''' Hosts the options dialog, where a list on the left selects which of several child settings forms
''' is shown in panSectionArea. On load the list, the form list and the docked child forms are built
''' in matching order, and the stored option values are loaded into the child forms' controls. OK
''' writes those values back through SellaVia.Setting and sets cPageFrame._TextDALNONO_LANLADEX from
''' the chosen printout-address option. Every step involving wUpdateChecker is skipped when
''' My.Settings.CitrixEnabled is True, so the dialog then has four sections instead of five.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' The child forms are created with the dialog itself, so their controls exist before Load
    ''' reads stored values into them.
    ''' </summary>
    Public WithEvents wBenutzerInfo As New frmBenutzerInfo
    Public WithEvents wDatenverwaltung As New frmDatenverwaltung
    Public WithEvents wAnwendungsfenster As New frmAnwendungsfenster
    Public WithEvents wAddressOnPrintout As New frmAddressOnPrintout
    Public WithEvents wUpdateChecker As frmUpdateChecker = New frmUpdateChecker

    Private liSectionsForms As New List(Of Form) ' each TabPage contains exactly one of those forms
    Private liSectionsNames As New List(Of String) ' names of each TabPage

#Region "Methods"
    ' gets language strings from app resource file and applies them to UI components
    Private Sub SetAppStrings()
        ' Items are replaced by index, so the ListBox must already hold its entries; Load calls
        ' this only after AddRange.
        lstSections.Items(0) = My.Resources.frmOptions_Benutzerinfo
        lstSections.Items(1) = My.Resources.frmOptions_Datenverwaltung
        lstSections.Items(2) = My.Resources.frmOptions_Anwendungsfenster
        lstSections.Items(3) = My.Resources.frmOptions_AddressOnPrintout
        ' Item 4 exists only when the update checker section was added, so writing it otherwise
        ' would be out of range.
        If My.Settings.CitrixEnabled = False Then
            lstSections.Items(4) = My.Resources.frmOptions_UpdateChecker
        End If
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub frmListSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' fill list and arrays
        liSectionsNames.Add("abc")
        liSectionsNames.Add("abc")
        liSectionsNames.Add("abc")
        liSectionsNames.Add("abc")
        ' The same CitrixEnabled test is used for names, forms and docking, which keeps the list
        ' index, liSectionsForms and the docked forms aligned.
        If My.Settings.CitrixEnabled = False Then
            liSectionsNames.Add("abc")
        End If
        liSectionsForms.Add(wBenutzerInfo)
        liSectionsForms.Add(wDatenverwaltung)
        liSectionsForms.Add(wAnwendungsfenster)
        liSectionsForms.Add(wAddressOnPrintout)
        If My.Settings.CitrixEnabled = False Then
            liSectionsForms.Add(wUpdateChecker)
        End If

        ' docking
        frmMain.DockWinInControl(wBenutzerInfo, panSectionArea)
        frmMain.DockWinInControl(wDatenverwaltung, panSectionArea)
        frmMain.DockWinInControl(wAnwendungsfenster, panSectionArea)
        frmMain.DockWinInControl(wAddressOnPrintout, panSectionArea)
        If My.Settings.CitrixEnabled = False Then
            frmMain.DockWinInControl(wUpdateChecker, panSectionArea)
        End If

        ' load ListBox
        lstSections.Items.Clear()
        lstSections.Items.AddRange(liSectionsNames.ToArray)
        ' Setting the index raises SelectedIndexChanged, which relies on liSectionsForms being
        ' filled already; it hides every section and shows wBenutzerInfo.
        lstSections.SelectedIndex = 0

        ' set strings
        SetAppStrings()

        'get start values from registry, and check for proper values there (people may tinker ;-) )

        'address printout
        wAddressOnPrintout.tbNewMarkets_Portugal.Text = SellaVia.Setting.GetValue("Options", "NewMarkets_Portugal", "")
        wAddressOnPrintout.tbNewMarkets_Spain.Text = SellaVia.Setting.GetValue("Options", "NewMarkets_Spain", "")
        wAddressOnPrintout.tbAlternative.Text = SellaVia.Setting.GetValue("Options", "Alternative", "")
        ' The stored value is a RadioButton name; an empty or unknown value, e.g. a missing entry
        ' returning "", falls to Case Else and checks rbStandard.
        Dim sAddressOnPrintout As String = SellaVia.Setting.GetValue("Options", "AddressOnPrintout", "")
        Select Case sAddressOnPrintout
            Case "rbStandard"
                wAddressOnPrintout.rbStandard.Checked = True
            Case "rbNewMarkets_Portugal"
                wAddressOnPrintout.rbNewMarkets_Portugal.Checked = True
            Case "rbNewMarkets_Spain"
                wAddressOnPrintout.rbNewMarkets_Spain.Checked = True
            Case "rbAlternative"
                wAddressOnPrintout.rbAlternative.Checked = True
            Case Else
                wAddressOnPrintout.rbStandard.Checked = True
        End Select

        ' update checker
        If My.Settings.CitrixEnabled = False Then
            wUpdateChecker.cbAutomaticAllowed.Checked = SellaVia.Setting.GetValue("BackgroundUpdater", "Allowed", "False")
            wUpdateChecker.cbAskUser.Checked = SellaVia.Setting.GetValue("BackgroundUpdater", "AskUser", "True")
        End If

    End Sub

    Private Sub lstSections_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSections.SelectedIndexChanged

        ' hide all possible child forms
        For Each pForm As Form In liSectionsForms
            ' Hiding all sections first ensures only one child form is visible at a time.
            pForm.Visible = False
        Next

        ' ... then check which tab was selected and show corresponding child form
        ' based on index number, not values (language independent)
        Select Case lstSections.SelectedIndex
            Case 0  ' Benutzerinfo
                wBenutzerInfo.Visible = True
            Case 1  ' Datenverwaltung
                wDatenverwaltung.Visible = True
            Case 2  ' Anwendungsfenster
                wAnwendungsfenster.Visible = True
            Case 3  ' Kopfpositionen beim Tanzaufstellungsdruck
                wAddressOnPrintout.Visible = True
            ' Index 4 is reachable only when the fifth entry was added, i.e. CitrixEnabled is
            ' False.
            Case 4
                wUpdateChecker.Visible = True
        End Select
    End Sub

    ' OK-Knopf
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'address printout
        'available by name in all cases. No need to conclude the checked RadioButton by its index
        'If an option was selected, write both the settings for new markets and for the checked radioButtons name

        'transfer values to registry
        SellaVia.Setting.SetValue("Options", "NewMarkets_Portugal", wAddressOnPrintout.tbNewMarkets_Portugal.Text)
        SellaVia.Setting.SetValue("Options", "NewMarkets_Spain", wAddressOnPrintout.tbNewMarkets_Spain.Text)
        SellaVia.Setting.SetValue("Options", "Alternative", wAddressOnPrintout.tbAlternative.Text)
        ' Only direct children of wAddressOnPrintout are searched, and the loop stops at the first
        ' checked RadioButton; if none is checked, the previously stored name stays.
        For Each oControl In wAddressOnPrintout.Controls
            If TypeOf (oControl) Is RadioButton Then
                oControl = CType(oControl, RadioButton)
                If oControl.Checked = True Then
                    SellaVia.Setting.SetValue("Options", "AddressOnPrintout", oControl.Name)
                    Exit For
                End If
            End If
        Next

        ' Reading the value back, with "rbStandard" as default, chooses the header text even when
        ' no name was ever saved.
        Dim sAddressOnPrintout As String = SellaVia.Setting.GetValue("Options", "AddressOnPrintout", "rbStandard")

        ' There is no Case Else, so an unmatched name leaves _TextDALNONO_LANLADEX unchanged.
        Select Case sAddressOnPrintout
            Case "rbStandard"
                ' The standard text joins the non-empty resource lines with ", ". With lines "A",
                ' "", "B", "C", telephone "T" and fax "F", the result is "A, B, C, T, F".
                Dim sStandardText As String = ""
                Dim sTemp As String = ""

                sTemp = My.Resources.frmContact_DalnonoAnschrift_Line1
                If sTemp <> "" Then
                    sStandardText &= sTemp & ", "
                End If
                sTemp = My.Resources.frmContact_DalnonoAnschrift_Line2
                If sTemp <> "" Then
                    sStandardText &= sTemp & ", "
                End If
                sTemp = My.Resources.frmContact_DalnonoAnschrift_Line3
                If sTemp <> "" Then
                    sStandardText &= sTemp & ", "
                End If
                sTemp = My.Resources.frmContact_DalnonoAnschrift_Line4
                If sTemp <> "" Then
                    sStandardText &= sTemp & ", "
                End If
                sTemp = My.Resources.frmContact_KompetenzCenter_Tel
                If sTemp <> "" Then
                    sStandardText &= sTemp & ", "
                End If
                sTemp = My.Resources.frmContact_KompetenzCenter_Fax
                If sTemp <> "" Then
                    ' Fax is the last part, so no separator is appended after it.
                    sStandardText &= sTemp
                End If
                ' The other cases take the text just saved from the matching TextBox, read back
                ' from the same setting keys.
                cPageFrame._TextDALNONO_LANLADEX = sStandardText

            Case "rbNewMarkets_Portugal"
                cPageFrame._TextDALNONO_LANLADEX = SellaVia.Setting.GetValue("Options", "NewMarkets_Portugal", "")

            Case "rbNewMarkets_Spain"
                cPageFrame._TextDALNONO_LANLADEX = SellaVia.Setting.GetValue("Options", "NewMarkets_Spain", "")

            Case "rbAlternative"
                cPageFrame._TextDALNONO_LANLADEX = SellaVia.Setting.GetValue("Options", "Alternative", "")

        End Select

        ' Mirrors the Load guard; when CitrixEnabled is True, wUpdateChecker was never shown, and
        ' its values are not written.
        If My.Settings.CitrixEnabled = False Then
            ' update checker
            SellaVia.Setting.SetValue("BackgroundUpdater", "Allowed", wUpdateChecker.cbAutomaticAllowed.Checked)
            SellaVia.Setting.SetValue("BackgroundUpdater", "AskUser", wUpdateChecker.cbAskUser.Checked)
        End If

    End Sub
#End Region

End Class
