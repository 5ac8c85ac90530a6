' Loads localized user interface text from per-language text files made of bracketed section
' headers and key=value lines, and writes that text onto Windows Forms controls. Init and InitHelp
' first scan a folder for the language and help files that exist and record their paths per
' eLanguage. SetLanguage then picks the file for one language, reads its "General" section to
' cache the dialog captions, and empties the string table again. Load or LoadAllStringsFromFile
' refill that shared table, and GetString and SetControlsStrings read it using CurrentSectionName
' as a key prefix. Init must run before SetLanguage, or the file path stays empty and nothing
' loads.
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class cLanguage

    ''' <summary>
    ''' Set only as a side effect of GetCultureCode and read back through SoftRegCode, so it
    ''' reflects the last culture looked up, or 49 before any lookup.
    ''' </summary>
    Private _SoftRegCode As Integer = 49
    ''' <summary>
    ''' Prepended to every key passed to the one-argument GetString, so it must match the exact
    ''' prefix form of the stored keys.
    ''' </summary>
    Private _CurrentSectionName As String = ""

    Private _HelpFile As String = String.Empty
    Private _NationalLanguage As eLanguage = eLanguage.Germany
    Private _FileName As String = String.Empty


    ''' <summary>
    ''' The current string table, filled by Load with plain keys or by LoadAllStringsFromFile with
    ''' "Section#key" keys, and emptied by Clear.
    ''' </summary>
    Private _HTKeyText As New Hashtable
    ''' <summary>
    ''' Maps each eLanguage whose text file Init found to that file's full path; languages without a
    ''' file have no entry.
    ''' </summary>
    Private _HTavailableLanguage As New Hashtable
    ''' <summary>
    ''' Same as the language table but holding the help file paths found by InitHelp.
    ''' </summary>
    Private _HTavailableHELP As New Hashtable

    Private _Warning As String
    Private _Error As String
    Private _Comment As String

    Private _Btn_OK As String
    Private _Btn_Cancel As String
    Private _Btn_Help As String

    ''' <summary>
    ''' Shared instance so all callers work on one string table and one current language.
    ''' </summary>
    Public Shared Obj As New cLanguage
    Public Event Changed(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event CurrentSectionChanged(ByVal section As String)

    ''' <summary>
    ''' None takes the value 0, so the zero-based indexes used by IsAvailabl and GetLanguageName are
    ''' shifted up by one to reach these values.
    ''' </summary>
    Public Enum eLanguage
        None = 0
        Germany = 1
        English = 2
        Francais = 3
        Polski = 4
        Niderlands = 5
        Czech = 6
        CH_Germany = 7
        CH_Francais = 8
        CH_Italy = 9
        Italy = 10
        Espanol = 11
        Belgien_FRA = 12
        Belgien_FLA = 13
        Norwegen = 14
        Austria = 15
        Portugal = 16
        Schweden = 17
        Ungarn = 18
        Slovak = 19
        Chinese_Simplified = 20
        Chinese_Traditional = 21
    End Enum


    Public Property CurrentSectionName() As String
        Set(ByVal value As String)
            ' The event fires only on a real change, so assigning the same section name twice
            ' raises it once.
            If value <> _CurrentSectionName Then
                _CurrentSectionName = value
                RaiseEvent CurrentSectionChanged(_CurrentSectionName)
            End If
        End Set
        Get
            Return _CurrentSectionName
        End Get
    End Property

    ReadOnly Property htKeyText As Hashtable
        Get
            ' Hands out the live table itself, so entries a caller adds or removes affect
            ' GetString directly.
            Return _HTKeyText
        End Get
    End Property

    ReadOnly Property NationalLanguage() As eLanguage
        Get
            Return _NationalLanguage
        End Get
    End Property

    ReadOnly Property HelpFile() As String
        Get
            Return _HelpFile
        End Get
    End Property

    ReadOnly Property Count() As Integer
        Get
            ' Counts the language files found by Init, not the entries of eLanguage, so it can be
            ' smaller than the enum.
            Return _HTavailableLanguage.Count
        End Get
    End Property

    Default ReadOnly Property IsAvailabl(ByVal Index As Integer) As Boolean
        Get
            ' Index is zero-based: 0 becomes 1, which is Germany.
            Index += 1
            ' The cast to eLanguage matters because the table keys were added as boxed eLanguage
            ' values, and a boxed Integer never equals a boxed enum, so a lookup with the plain
            ' number would always miss.
            Return _HTavailableLanguage(CType(Index, eLanguage)) IsNot Nothing
        End Get
    End Property

    ReadOnly Property GetLanguageName(ByVal Index As Integer) As String
        Get
            ' Zero-based like IsAvailabl, so index 0 gives "Deutsch" and index 20 gives "Chinese
            ' (traditional)"; any index outside 0 to 20 falls to "NONE".
            Index += 1
            Select Case Index
                Case eLanguage.Germany
                    Return "Deutsch"
                Case eLanguage.English
                    Return "English"
                Case eLanguage.Francais
                    Return "Francais"
                Case eLanguage.Polski
                    Return "Polski"
                Case eLanguage.Czech
                    Return "Czech"
                Case eLanguage.Niderlands
                    Return "Nederlands"
                Case eLanguage.CH_Germany
                    Return "CH-Deutsch"
                Case eLanguage.CH_Francais
                    Return "CH-Francais"
                Case eLanguage.CH_Italy
                    Return "CH-Italiano"
                Case eLanguage.Italy
                    Return "Italiano"
                Case eLanguage.Espanol
                    Return "Espanol"
                Case eLanguage.Belgien_FRA
                    Return "BEL-Francais"
                Case eLanguage.Belgien_FLA
                    Return "BEL-Flam"
                Case eLanguage.Norwegen
                    Return "Norway"
                Case eLanguage.Austria
                    Return "AT-Deutsch"
                Case eLanguage.Portugal
                    Return "Portugal"
                Case eLanguage.Schweden
                    Return "Sweden"
                Case eLanguage.Ungarn
                    Return "Magyar"
                Case eLanguage.Slovak
                    Return "Slovak"
                Case eLanguage.Chinese_Simplified
                    Return "Chinese (simplified)"
                Case eLanguage.Chinese_Traditional
                    Return "Chinese (traditional)"
                Case Else
                    Return "NONE"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Besides returning the culture name, each branch overwrites _SoftRegCode, so calling this
    ''' property changes what SoftRegCode returns afterwards.
    ''' </summary>
    ReadOnly Property GetCultureCode(ByVal langCode As eLanguage) As String
        Get
            Select Case langCode
                Case eLanguage.Germany
                    _SoftRegCode = 49
                    Return "de-DE"
                Case eLanguage.English
                    _SoftRegCode = 25
                    Return "en-GB"
                Case eLanguage.Francais
                    _SoftRegCode = 34
                    Return "fr-FR"
                Case eLanguage.Polski
                    _SoftRegCode = 91
                    Return "pl-PL"
                Case eLanguage.Czech
                    _SoftRegCode = 19
                    Return "cs-CZ"
                Case eLanguage.Niderlands
                    _SoftRegCode = 85
                    Return "nl-NL"
                Case eLanguage.CH_Germany
                    _SoftRegCode = 22
                    Return "de-CH"
                Case eLanguage.CH_Francais
                    _SoftRegCode = 34
                    Return "fr-CH"
                Case eLanguage.CH_Italy
                    _SoftRegCode = 53
                    Return "it-CH"
                Case eLanguage.Italy
                    _SoftRegCode = 53
                    Return "it-IT"
                Case eLanguage.Espanol
                    _SoftRegCode = 27
                    Return "es-ES"
                Case eLanguage.Belgien_FRA
                    _SoftRegCode = 34
                    Return "fr-BE"
                Case eLanguage.Belgien_FLA
                    _SoftRegCode = 85
                    Return "nl-BE"
                Case eLanguage.Norwegen
                    _SoftRegCode = 86
                    Return "nn-NO"
                Case eLanguage.Austria
                    _SoftRegCode = 22
                    Return "de-AT"
                Case eLanguage.Portugal
                    _SoftRegCode = 25
                    Return "pt-PT"
                Case eLanguage.Schweden
                    _SoftRegCode = 116
                    Return "sv-SE"
                Case eLanguage.Ungarn
                    _SoftRegCode = 46
                    Return "hu-HU"
                Case eLanguage.Slovak
                    _SoftRegCode = 19
                    Return "sk-SK"
                Case eLanguage.Chinese_Simplified
                    _SoftRegCode = 25
                    Return "zh-CHS"
                Case eLanguage.Chinese_Traditional
                    _SoftRegCode = 25
                    Return "zh-CHT"
                ' None and any value outside the enum end up here as "en-US".
                Case Else
                    _SoftRegCode = 25
                    Return "en-US"
            End Select
        End Get
    End Property

    ReadOnly Property SoftRegCode() As Integer
        Get
            Return _SoftRegCode
        End Get
    End Property

    ReadOnly Property Warning() As String
        Get
            Return _Warning
        End Get
    End Property

    ReadOnly Property ErrorStr() As String
        Get
            Return _Error
        End Get
    End Property

    ReadOnly Property CommentStr() As String
        Get
            Return _Comment
        End Get
    End Property

    ReadOnly Property Btn_OK() As String
        Get
            Return _Btn_OK
        End Get
    End Property

    ReadOnly Property Btn_Cancel() As String
        Get
            Return _Btn_Cancel
        End Get
    End Property

    ReadOnly Property Btn_Help() As String
        Get
            Return _Btn_Help
        End Get
    End Property

    ReadOnly Property FileExtension() As String
        Get
            Try
                ' GetExtension keeps the dot, so a file found as "Texts.GER" gives ".GER"; an
                ' empty path gives an empty string.
                Return Path.GetExtension(_FileName)
            Catch
                ' Covers path strings that GetExtension rejects, so callers get an empty string
                ' instead of an exception.
                Return String.Empty
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The three-letter codes are the same ones Init uses as file extensions; an unknown code,
    ''' including an empty string, maps to English, not to None.
    ''' </summary>
    Function GetLanguage(ByVal langCode As String) As eLanguage

        Select Case langCode
            Case "GER"
                Return eLanguage.Germany
            Case "GBR"
                Return eLanguage.English
            Case "FRA"
                Return eLanguage.Francais
            Case "POL"
                Return eLanguage.Polski
            Case "CZR"
                Return eLanguage.Czech
            Case "NIL"
                Return eLanguage.Niderlands
            Case "CHG"
                Return eLanguage.CH_Germany
            Case "CHF"
                Return eLanguage.CH_Francais
            Case "CHI"
                Return eLanguage.CH_Italy
            Case "ITA"
                Return eLanguage.Italy
            Case "ESP"
                Return eLanguage.Espanol
            Case "BFR"
                Return eLanguage.Belgien_FRA
            Case "BVL"
                Return eLanguage.Belgien_FLA
            Case "NOR"
                Return eLanguage.Norwegen
            Case "ATG"
                Return eLanguage.Austria
            Case "POR"
                Return eLanguage.Portugal
            Case "SWE"
                Return eLanguage.Schweden
            Case "HGY"
                Return eLanguage.Ungarn
            Case "SVK"
                Return eLanguage.Slovak
            Case "CHS"
                Return eLanguage.Chinese_Simplified
            Case "CHT"
                Return eLanguage.Chinese_Traditional
            Case Else
                Return eLanguage.English
        End Select
    End Function

    Function GetCultureName(ByVal cultureCode As String) As String
        ' GetCultureInfo throws CultureNotFoundException for a name the system does not know, and
        ' nothing here catches it.
        Dim ci As CultureInfo = CultureInfo.GetCultureInfo(cultureCode)

        ' NativeName is given in the culture's own language, e.g. "de-DE" gives "Deutsch
        ' (Deutschland)".
        Return ci.NativeName

    End Function

    Sub SetLanguage(ByVal NewLanguage As eLanguage, ByVal WithRefresh As Boolean)

        _NationalLanguage = NewLanguage
        ' Hashtable returns Nothing for a language Init did not find, and Convert.ToString turns
        ' that into an empty string, so Load below exits early and every caption falls back to its
        ' "_key_" default.
        _FileName = Convert.ToString(_HTavailableLanguage(NewLanguage))
        _HelpFile = Convert.ToString(_HTavailableHELP(NewLanguage))

        ' Load stores keys without a section prefix, so the captions below resolve only while
        ' CurrentSectionName is empty.
        Me.Load("General")

        _Warning = Me.GetString("Warning")
        _Error = Me.GetString("Error")
        _Comment = Me.GetString("Comment")

        _Btn_OK = Me.GetString("OK")
        _Btn_Cancel = Me.GetString("Cancel")
        _Btn_Help = Me.GetString("Help")

        ' The table is emptied again after caching the captions, so callers must load a section
        ' before later GetString calls return real text.
        Me.Clear()

        ' Changed is raised only on request, which lets a caller switch language without
        ' triggering a refresh of the forms.
        If WithRefresh Then RaiseEvent Changed(Me, EventArgs.Empty)

    End Sub

    Sub Clear()
        _HTKeyText.Clear()
    End Sub

    Sub Init(ByVal PathName As String, ByVal BasisName As String)

        PathName = PathName.Trim
        ' With an empty path, LastIndexOf gives -1, which equals Length - 1, so no backslash is
        ' added and the files are looked up relative to the working directory, e.g. base "Texts"
        ' checks "Texts.GER".
        If PathName.LastIndexOf("\") <> PathName.Length - 1 Then PathName &= "\"

        Dim FullBasisFileName As String = PathName & BasisName.Trim
        ' Cleared first so a repeated Init replaces the old list; each language is added at most
        ' once, so Add cannot meet a duplicate key.
        _HTavailableLanguage.Clear()

        If File.Exists(FullBasisFileName & ".GER") Then _HTavailableLanguage.Add(eLanguage.Germany, FullBasisFileName & ".GER")
        If File.Exists(FullBasisFileName & ".GBR") Then _HTavailableLanguage.Add(eLanguage.English, FullBasisFileName & ".GBR")
        If File.Exists(FullBasisFileName & ".FRA") Then _HTavailableLanguage.Add(eLanguage.Francais, FullBasisFileName & ".FRA")
        If File.Exists(FullBasisFileName & ".POL") Then _HTavailableLanguage.Add(eLanguage.Polski, FullBasisFileName & ".POL")
        If File.Exists(FullBasisFileName & ".NIL") Then _HTavailableLanguage.Add(eLanguage.Niderlands, FullBasisFileName & ".NIL")
        If File.Exists(FullBasisFileName & ".CZR") Then _HTavailableLanguage.Add(eLanguage.Czech, FullBasisFileName & ".CZR")

        If File.Exists(FullBasisFileName & ".CHG") Then _HTavailableLanguage.Add(eLanguage.CH_Germany, FullBasisFileName & ".CHG")
        If File.Exists(FullBasisFileName & ".CHF") Then _HTavailableLanguage.Add(eLanguage.CH_Francais, FullBasisFileName & ".CHF")
        If File.Exists(FullBasisFileName & ".CHI") Then _HTavailableLanguage.Add(eLanguage.CH_Italy, FullBasisFileName & ".CHI")

        If File.Exists(FullBasisFileName & ".ITA") Then _HTavailableLanguage.Add(eLanguage.Italy, FullBasisFileName & ".ITA")
        If File.Exists(FullBasisFileName & ".ESP") Then _HTavailableLanguage.Add(eLanguage.Espanol, FullBasisFileName & ".ESP")

        If File.Exists(FullBasisFileName & ".BFR") Then _HTavailableLanguage.Add(eLanguage.Belgien_FRA, FullBasisFileName & ".BFR")
        If File.Exists(FullBasisFileName & ".BVL") Then _HTavailableLanguage.Add(eLanguage.Belgien_FLA, FullBasisFileName & ".BVL")
        If File.Exists(FullBasisFileName & ".NOR") Then _HTavailableLanguage.Add(eLanguage.Norwegen, FullBasisFileName & ".NOR")
        If File.Exists(FullBasisFileName & ".ATG") Then _HTavailableLanguage.Add(eLanguage.Austria, FullBasisFileName & ".ATG")
        If File.Exists(FullBasisFileName & ".POR") Then _HTavailableLanguage.Add(eLanguage.Portugal, FullBasisFileName & ".POR")
        If File.Exists(FullBasisFileName & ".SWE") Then _HTavailableLanguage.Add(eLanguage.Schweden, FullBasisFileName & ".SWE")
        If File.Exists(FullBasisFileName & ".HGY") Then _HTavailableLanguage.Add(eLanguage.Ungarn, FullBasisFileName & ".HGY")
        If File.Exists(FullBasisFileName & ".SVK") Then _HTavailableLanguage.Add(eLanguage.Slovak, FullBasisFileName & ".SVK")
        If File.Exists(FullBasisFileName & ".CHS") Then _HTavailableLanguage.Add(eLanguage.Chinese_Simplified, FullBasisFileName & ".CHS")
        If File.Exists(FullBasisFileName & ".CHT") Then _HTavailableLanguage.Add(eLanguage.Chinese_Traditional, FullBasisFileName & ".CHT")

    End Sub

    Sub InitHelp(ByVal PathName As String, ByVal BasisName As String)

        PathName = PathName.Trim
        ' Same trailing backslash rule as Init, including the empty path case.
        If PathName.LastIndexOf("\") <> PathName.Length - 1 Then PathName &= "\"

        BasisName = BasisName.Trim
        Dim FullBasisFileName As String = PathName & BasisName.Trim

        ' Help files are named base plus "-XXX.chm", e.g. base "Manual" with German gives
        ' "Manual-GER.chm".
        _HTavailableHELP.Clear()

        If File.Exists(FullBasisFileName & "-GER.chm") Then _HTavailableHELP.Add(eLanguage.Germany, FullBasisFileName & "-GER.chm")
        If File.Exists(FullBasisFileName & "-GBR.chm") Then _HTavailableHELP.Add(eLanguage.English, FullBasisFileName & "-GBR.chm")
        If File.Exists(FullBasisFileName & "-FRA.chm") Then _HTavailableHELP.Add(eLanguage.Francais, FullBasisFileName & "-FRA.chm")
        If File.Exists(FullBasisFileName & "-POL.chm") Then _HTavailableHELP.Add(eLanguage.Polski, FullBasisFileName & "-POL.chm")
        If File.Exists(FullBasisFileName & "-NIL.chm") Then _HTavailableHELP.Add(eLanguage.Niderlands, FullBasisFileName & "-NIL.chm")
        If File.Exists(FullBasisFileName & "-CZR.chm") Then _HTavailableHELP.Add(eLanguage.Czech, FullBasisFileName & "-CZR.chm")

        If File.Exists(FullBasisFileName & "-CHG.chm") Then _HTavailableHELP.Add(eLanguage.CH_Germany, FullBasisFileName & "-CHG.chm")
        If File.Exists(FullBasisFileName & "-CHF.chm") Then _HTavailableHELP.Add(eLanguage.CH_Francais, FullBasisFileName & "-CHF.chm")
        If File.Exists(FullBasisFileName & "-CHI.chm") Then _HTavailableHELP.Add(eLanguage.CH_Italy, FullBasisFileName & "-CHI.chm")


        If File.Exists(FullBasisFileName & "-ITA.chm") Then _HTavailableHELP.Add(eLanguage.Italy, FullBasisFileName & "-ITA.chm")
        If File.Exists(FullBasisFileName & "-ESP.chm") Then _HTavailableHELP.Add(eLanguage.Espanol, FullBasisFileName & "-ESP.chm")


        If File.Exists(FullBasisFileName & "-BFR.chm") Then _HTavailableHELP.Add(eLanguage.Belgien_FRA, FullBasisFileName & "-BFR.chm")
        If File.Exists(FullBasisFileName & "-BVL.chm") Then _HTavailableHELP.Add(eLanguage.Belgien_FLA, FullBasisFileName & "-BVL.chm")
        If File.Exists(FullBasisFileName & "-NOR.chm") Then _HTavailableHELP.Add(eLanguage.Norwegen, FullBasisFileName & "-NOR.chm")
        If File.Exists(FullBasisFileName & "-ATG.chm") Then _HTavailableHELP.Add(eLanguage.Austria, FullBasisFileName & "-ATG.chm")
        If File.Exists(FullBasisFileName & "-POR.chm") Then _HTavailableHELP.Add(eLanguage.Portugal, FullBasisFileName & "-POR.chm")
        If File.Exists(FullBasisFileName & "-SWE.chm") Then _HTavailableHELP.Add(eLanguage.Schweden, FullBasisFileName & "-SWE.chm")

        If File.Exists(FullBasisFileName & "-HGY.chm") Then _HTavailableHELP.Add(eLanguage.Ungarn, FullBasisFileName & "-HGY.chm")
        If File.Exists(FullBasisFileName & "-SVK.chm") Then _HTavailableHELP.Add(eLanguage.Slovak, FullBasisFileName & "-SVK.chm")
        If File.Exists(FullBasisFileName & "-CHS.chm") Then _HTavailableHELP.Add(eLanguage.Chinese_Simplified, FullBasisFileName & "-CHS.chm")
        If File.Exists(FullBasisFileName & "-CHT.chm") Then _HTavailableHELP.Add(eLanguage.Chinese_Traditional, FullBasisFileName & "-CHT.chm")

    End Sub

    Sub Load(ByVal Section As String)

        Dim SectionFound As Boolean = False
        Dim s As String
        Dim Pos As Integer

        ' The table is emptied even when the file is missing, so a failed load leaves GetString
        ' returning only defaults.
        Me.Clear()

        If Not File.Exists(_FileName) Then Exit Sub

        Dim sr As StreamReader
        ' The file is read with the system default code page, while LoadAllStringsFromFile reads
        ' as UTF-16; a byte order mark in the file still takes precedence in both.
        sr = New StreamReader(_FileName, Encoding.Default)
        Try

        ' e.g. " General " becomes "[General]", compared against each trimmed line.
        Section = "[" & Section.Trim & "]"

        Do
            s = sr.ReadLine()
            If s Is Nothing Then Exit Do

            s = s.Trim
            ' Lines before the wanted header are skipped; once it is found, only that one section
            ' is read.
            If s = Section.Trim Then
                Do
                    s = sr.ReadLine()
                    If s Is Nothing Then Exit Do
                    s = s.Trim
                    Pos = s.IndexOf("="c)
                    ' Lines without "=" that do not start with "[" (blank lines, free text) are
                    ' skipped; a line starting with "[" is the next header and ends the load.
                    If Pos = -1 Then
                        Pos = s.IndexOf("["c)
                        If Pos = 0 Then
                            sr.Close()
                            Exit Sub
                        End If

                    Else
                        ' Splits at the first "=", so "Title = Save = now" stores key "Title" with
                        ' value "Save = now"; a repeated key makes Hashtable.Add throw, and
                        ' Finally still closes the reader.
                        _HTKeyText.Add(s.Substring(0, Pos).Trim, s.Substring(Pos + 1).Trim)

                    End If

                Loop While Not s Is Nothing

            End If

        Loop While Not s Is Nothing

        Finally
            ' Runs on every exit path, including the early Exit Sub and exceptions from Add.
            sr.Close()
        End Try

    End Sub

    Sub LoadAllStringsFromFile()

        Dim s As String
        Dim SectionName As String = ""
        Dim ss As String = ""
        Dim Pos As Integer

        Me.Clear()

        If Not File.Exists(_FileName) Then Exit Sub

        Dim sr As StreamReader
        ' Reads the whole file into one table with section-qualified keys, unlike Load, which
        ' reads a single section.
        sr = New StreamReader(_FileName, Encoding.Unicode)
        Try

        Do While sr.Peek() >= 0

            s = sr.ReadLine().Trim()

            ' Any line containing "[" anywhere is taken as a header, which is why bracket
            ' characters in values are written as "((" and "))" and restored by GetString.
            If s.IndexOf("["c) <> -1 Then
                'new section
                ss = "[]"
                ' Trimming the bracket characters from both ends turns "[Main]" into "Main"; lines
                ' before the first header keep an empty section name.
                SectionName = s.Trim(ss.ToCharArray)

            End If

            Pos = s.IndexOf("="c)
            ' Keys are stored as "Section#key", e.g. "Title=Hello" under "[Main]" becomes
            ' "Main#Title"; a header line that also contains "=" is stored as an entry too, and a
            ' duplicate key throws.
            If Pos <> -1 Then _HTKeyText.Add(SectionName & "#" & s.Substring(0, Pos).Trim, s.Substring(Pos + 1).Trim)

        Loop

        Finally
            sr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first, setting each child's text from the table entry named
    ''' after the control; types not listed below are left unchanged.
    ''' </summary>
    Sub SetControlsStrings(ByVal ParentControl As Control)
        Dim ControlItem As Control

        For Each ControlItem In ParentControl.Controls

            ' Nested forms and everything inside them are skipped, so each form has to be passed
            ' in on its own.
            If TypeOf ControlItem Is System.Windows.Forms.Form Then

                '*** we are searching only for controls,
                '    forms have to be called independent

            Else
                ' Children are handled before the control itself, so containers like GroupBox and
                ' TabPage get their own caption after their contents.
                Me.SetControlsStrings(ControlItem)

                ' LinkLabel derives from Label, so it is excluded here to keep the colon only on
                ' plain labels; a missing key shows as "_Name_:".
                If TypeOf ControlItem Is Label AndAlso Not TypeOf ControlItem Is LinkLabel Then
                    CType(ControlItem, Label).Text = Me.GetString(ControlItem.Name) & ":"

                ElseIf TypeOf ControlItem Is LinkLabel Then
                    CType(ControlItem, LinkLabel).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is Button Then
                    CType(ControlItem, Button).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is GroupBox Then
                    CType(ControlItem, GroupBox).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is TabPage Then
                    CType(ControlItem, TabPage).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is RadioButton Then
                    CType(ControlItem, RadioButton).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is CheckBox Then
                    CType(ControlItem, CheckBox).Text = Me.GetString(ControlItem.Name)

                ElseIf TypeOf ControlItem Is MenuStrip Then
                    ' Only the top menu items and their direct drop-down items are translated;
                    ' deeper submenu levels and non-menu strip items are left unchanged.
                    For Each StripItem As ToolStripItem In CType(ControlItem, MenuStrip).Items
                        If TypeOf StripItem Is ToolStripMenuItem Then
                            CType(StripItem, ToolStripMenuItem).Text = Me.GetString(StripItem.Name)
                            For Each ToolStripItemDropDown As ToolStripItem In CType(StripItem, ToolStripMenuItem).DropDownItems
                                If TypeOf ToolStripItemDropDown Is ToolStripMenuItem Then
                                    CType(ToolStripItemDropDown, ToolStripMenuItem).Text = Me.GetString(ToolStripItemDropDown.Name)
                                End If
                            Next
                        End If
                    Next

                End If
            End If

        Next

    End Sub

    Function GetString(ByVal key As String) As String
        ' With CurrentSectionName "Main#" and key "Title", this looks up "Main#Title" and, if
        ' absent, returns "_Main#Title_", which makes missing entries visible on screen.
        key = Me.CurrentSectionName & key
        Return GetString(key, "_" & key & "_")
    End Function

    Function GetString(ByVal key As String, ByVal DefaultString As String) As String
        Dim value As Object
        value = _HTKeyText(key)
        If value IsNot Nothing Then

            ' The file writes square brackets as "((" and "))" because the loaders treat "[" as a
            ' section header; e.g. stored "Page ((1))" is returned as "Page [1]".
            Return (Convert.ToString(value)).Replace("((", "[").Replace("))", "]")

        End If
        ' Also returned when the key exists with a Nothing value.
        Return DefaultString
    End Function

End Class
