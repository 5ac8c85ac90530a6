Imports SellaVia.SoftReg

Public Class SoftwareRegistration
    Implements IHDSoftReg


    '  1.  Eigenschaften
    '  _______________________________________________________________________


    ' Öffentlichen Eigenschaften
    Public ReadOnly Property IsDemoVersion() As Boolean Implements IHDSoftReg.IsDemoVersion
        Get
            Return m_IsDemoVersion
        End Get
    End Property

    ' Answerkey ist der Registrierschlüssel
    '_______________________________
    Public Property Answerkey() As String Implements IHDSoftReg.Answerkey
        Get
            Return _Answerkey
        End Get
        Set(ByVal value As String)
            _Answerkey = value
        End Set
    End Property
    Private _Answerkey As String

    ' Ablaufdatum wird öffentlich als Read-Only veröffentlicht
    '_______________________________
    Public ReadOnly Property ExpirationDate() As Date Implements IHDSoftReg.ExpirationDate
        Get
            Return _ExpirationDate
        End Get
    End Property


    ' Allgemeiner Key
    ' _______________________________
    Public Property GeneralKey() As String Implements IHDSoftReg.GeneralKey
        Get
            Return _GeneralKey
        End Get
        Set(ByVal value As String)
            _GeneralKey = value
        End Set
    End Property
    Private _GeneralKey As String


    ' IsOK Fass alle Tests in einem zusammen 
    ' _______________________________
    Public ReadOnly Property IsOk() As Boolean Implements IHDSoftReg.IsOk
        Get
            Return _IsOk
        End Get
    End Property

    ' IsKeysOk testet die beiden Keys auf verarbeitbare Inhalte
    ' _______________________________
    Public ReadOnly Property IsKeysOk() As Boolean Implements IHDSoftReg.IsKeysOk
        Get
            Return _IsKeysOk
        End Get
    End Property


    ' IsDateOk testet das Ablaufdatum otb noch gültig 
    ' _______________________________
    Public ReadOnly Property IsDateOk() As Boolean Implements IHDSoftReg.IsDateOk
        Get
            Return _IsDateOk
        End Get
    End Property

    ' ProgrammID
    ' _______________________________
    Public Property ProgramID() As String Implements IHDSoftReg.ProgramID
        Get
            Return _ProgramID
        End Get
        Set(ByVal value As String)
            _ProgramID = value
        End Set
    End Property


    ' RemainingTerm = Restlaufzeit
    ' _______________________________
    Public ReadOnly Property RemainingTerm() As Integer Implements IHDSoftReg.RemainingTerm
        Get
            Return _RemainingTerm
        End Get
    End Property

    ' RequestKey - Wird intern generiert 
    '_______________________________
    Public ReadOnly Property Requestkey() As String Implements IHDSoftReg.Requestkey
        Get
            _Requestkey = GenerateRequestKey()
            Return _Requestkey
        End Get
    End Property





    ' 2. Methoden
    '_______________________________________________________

    Public Sub New()
        ' Laufwerk des Request-Keys (nur die Seriennummer von C: wird ausgewertet)
        _Drive = "C:\"
        ' Gewichte je Stelle eines Schlüssels ohne "-" (bis 12 Stellen); mit ihnen bleibt die
        ' Prüfsumme des Request-Keys dreistellig hex, wie der Answer-Key sie führt
        _Gewichtung = New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12}
        ' Tage im Answer-Key zählen ab einem ersten Januar, vierstellig hex
        m_StartDatum = New Date(2000, 1, 1)
    End Sub

    Private Sub SetWaitingPeriod(ByVal waitingPeriod As Integer)
        Dim answerkey As String
        Dim andereAblaufdatum As Date

        andereAblaufdatum = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day).AddDays(waitingPeriod + 1)
        answerkey = String.Format("DEMO{0}", GetAnswerKeyForeign(_Requestkey, andereAblaufdatum))
        SellaVia.SoftReg.[Function].Internal.Setting.SetValue("ProductKey", "AnswerKey", _Requestkey, answerkey)
        Check(answerkey)
    End Sub

    ''' <summary>
    ''' Es wird geprüft ob die Registrierung gültig ist 
    ''' und bei erfolgreicher Prüfung dann die Daten für die Registrierung gesetzt 
    ''' </summary>
    ''' <returns>SetOK= True "Prüfung und Setzen der Daten erfolgreich"</returns>
    ''' <remarks></remarks>
    Public Function Check() As Boolean Implements IHDSoftReg.Check
        _Requestkey = GenerateRequestKey()
        Return Check(_Requestkey, _Answerkey)
    End Function

    ''' <summary>
    ''' Es wird geprüft ob die Registrierung gültig ist 
    ''' und bei erfolgreicher Prüfung dann die Daten für die Registrierung gesetzt 
    ''' </summary>
    ''' <param name="answerKey">Der Registrierschlüssel </param>
    ''' <returns>SetOK= True "Prüfung und Setzen der Daten erfolgreich"</returns>
    ''' <remarks></remarks>
    Public Function Check(ByVal answerKey As String) As Boolean Implements IHDSoftReg.Check
        _Answerkey = answerKey
        _Requestkey = GenerateRequestKey()
        Return Check(_Requestkey, _Answerkey)
    End Function


    Public Function Check(ByVal requestKey As String, ByVal answerKey As String) As Boolean Implements IHDSoftReg.Check
        ' Daten löschen
        _IsOk = False           ' Die Registrierung ist Erfolgreich überprüft, gesetzt und einsatzfähig
        _IsDateOk = False       ' Sind die Registrierdaten gesetzt und im kompatiblen Zeitfenster 
        _IsKeysOk = False       ' Sind die Registrierschlüssel vom Algorithmus OK oder Falsch
        _RemainingTerm = 0
        _ExpirationDate = Date.Now


        Dim anKey As String

        'Die Demoversion hat "DEMO" als Vorsilbe 
        anKey = answerKey
        If anKey.Contains("DEMO") Then
            m_IsDemoVersion = True
            anKey = anKey.Remove(0, 4)
        Else : m_IsDemoVersion = False
        End If

        'Prüfen dear Registrierung über die Schlüssel 
        _IsKeysOk = (VerifyRegKey(_Requestkey, anKey) = RegKeyVerifikation.RegKey_OK)

        ' Wenn RGkeyOK True dann Setze alle andern Eigenschaften 
        If _IsKeysOk Then
            ' Setze Restlaufzeit       
            _RemainingTerm = TageRestlaufzeit(anKey)
            ' Teste Datum Gültig 
            _IsDateOk = _RemainingTerm > 0

            'Setze Ablaufdatum
            _ExpirationDate = AblaufDatumAusAnswerKey(anKey)

            If ProgrammIDAusRequestKey(_Requestkey) <> _ProgramID Then
                _IsKeysOk = False
            End If
        End If

        ' Wegen nichterfüllter Bedingung ist die Registrierung ungültig
        _IsOk = (_IsDateOk And _IsKeysOk)
        Return _IsOk
    End Function

    Public Function CheckFromSettings() As Boolean Implements IHDSoftReg.CheckFromSettings
        Return CheckFromSettings(3)
    End Function

    Public Function CheckFromSettings(ByVal waitingPeriod As Integer) As Boolean Implements IHDSoftReg.CheckFromSettings
        Dim answerKeyFromSettings As String
        Dim answerKeyFromOldSave As String
        Dim oldAnswerStr As String = "AnswerKey"

        ' Generiert eine RequestKey aus der Seriennummer und der ProdukttID 
        _Requestkey = GenerateRequestKey()

        SellaVia.SoftReg.[Function].Internal.Setting.Load()

         ' Holt aus den Settings 
        answerKeyFromSettings = CStr(SellaVia.SoftReg.[Function].Internal.Setting.GetValue("ProductKey", oldAnswerStr, _Requestkey, String.Empty))
        If answerKeyFromSettings.Length > 0 Then
            ' Neu Prüfen wenn Neue Daten gespeichert wurden 
            Check(answerKeyFromSettings)
        Else
            answerKeyFromOldSave = CStr(SellaVia.SoftReg.[Function].Internal.Setting.GetValue("ProductKey", oldAnswerStr, String.Empty))
            If answerKeyFromOldSave.Length > 0 Then
                ' Wenn noch Daten aus einm alten Speicher vorhanden sind
                ' erneuert dann auf den neuen format 
                SellaVia.SoftReg.[Function].Internal.Setting.Delete("ProductKey", oldAnswerStr)
                SellaVia.SoftReg.[Function].Internal.Setting.SetValue("ProductKey", oldAnswerStr, _Requestkey, answerKeyFromOldSave)
                Check(answerKeyFromOldSave)
                If Not IsOk Then
                    If Not IsKeysOk Then
                        SetWaitingPeriod(waitingPeriod)
                    End If
                End If
            Else
                ' keine vorhanden Setze Waitingperiod 
                SetWaitingPeriod(waitingPeriod)
            End If
            Save()
        End If
        Return IsOk
    End Function

    Private Function GenerateRequestKey() As String

        _Serial_Festplatte = LocalHarddriveSerial()
        Return Left(_Serial_Festplatte, 4) & "-" & Right(_Serial_Festplatte, 4) & "-" & _ProgramID & Pruefzeichen_Code(_Serial_Festplatte & _ProgramID)
    End Function

    Private Function LocalHarddriveSerial() As String
        Const m_int_Const_DriveSerial As Integer = 8

        Dim lSerial As Integer
        Dim sHex As String
        Dim i As Integer

        Dim v_str_VolName As String = String.Empty
        LaufwerksInfo(Left(_Drive, 2), lSerial, v_str_VolName)
        sHex = Hex$(lSerial)
        For i = 1 To m_int_Const_DriveSerial - Len(sHex)
            sHex = "0" & sHex
        Next
        Return sHex
    End Function

    Public Sub LaufwerksInfo(ByVal Drive As String, _
                ByRef SerialNo As Integer, ByRef VolName As String)

        Dim FSFlags As Integer
        Dim FSName As String
        Dim MaxCMLen As Integer

        Dim RootDirectory As String

        FSName = Space$(255)
        VolName = Space$(255)

        If Len(Drive) < 2 Then
            Drive = Drive & ":"
        End If

        If Len(Drive) < 3 Then
            Drive = Drive & "\"
        End If

        RootDirectory = Left(Drive, 3)

        MaxCMLen = 0
        FSFlags = 0
        GetVolumeInformation(RootDirectory, VolName, Len(VolName), SerialNo, MaxCMLen, FSFlags, FSName, Len(FSName))

        If InStr(VolName, vbNullChar) > 0 Then
            VolName = Left$(VolName, InStr(VolName, vbNullChar) - 1)
        End If

    End Sub
    Public Function Pruefzeichen_Code(ByVal Code As String) As String Implements SellaVia.SoftReg.IHDSoftReg.Pruefzeichen_Code
        Dim i As Integer
        i = Pruefsumme_Code(Code) Mod 36
        If i <= 9 Then
            Return CStr(i)
        Else
            i = i + Asc("A") - 10
            Return CStr(Chr(i))
        End If
    End Function

    Public Function Pruefsumme_Code(ByVal Code As String) As Integer
        Const m_int_Const_Hexadezimal As Integer = 16
        Dim i As Integer
        Dim lngWert As Integer
        Dim lngSumme As Integer
        Dim intASC As Integer

        Code = Replace(Code, "-", "", 1, -1, CompareMethod.Text)
        lngWert = 0
        lngSumme = 0
        For i = 0 To Code.Length - 1
            If IsNumeric(Code.Substring(i, 1)) Then
                lngWert = CInt(lngWert + _Gewichtung(i) * Val(Code.Substring(i, 1)))
            Else
                intASC = Convert.ToInt32(Convert.ToChar(Code.Substring(i, 1).ToUpper))
                If intASC < Asc("A") Or intASC > Asc("F") Then
                    Return -1
                Else
                    lngSumme = Convert.ToInt32(Convert.ToUInt32(Code.Substring(i, 1), m_int_Const_Hexadezimal))
                    lngWert = lngWert + _Gewichtung(i) * lngSumme
                End If
            End If
        Next i
        Return lngWert
    End Function


    Public Function VerifyRegKey(ByVal Request_Key As String, ByVal Answer_Key As String) As RegKeyVerifikation
        Dim PruefSummeCodeRK As Integer
        Dim PruefzeichenAK As String
        Dim PruefzeichenRK As String
        Dim PruefsummeCodeAK As Integer
        Dim CodeString As String
        Dim Result As RegKeyVerifikation
        Dim GeneralKeyOK As Boolean

        Try

            ' Neue Version mit Allgemeingültigemn Key
            GeneralKeyOK = IsEqualGeneralKey(Answer_Key)
            If (GeneralKeyOK = True) Then
                Return RegKeyVerifikation.RegKey_OK
            End If
            ' Testen auf bestimmte Länge
            If (Not Request_Key.Length = 14) Or (Not Answer_Key.Length = 9) Then
                Result = RegKeyVerifikation.RegKey_Falsche_Länge
                Return Result
            End If

            'Prüfzeichen Answerkey prüfen
            CodeString = Replace(Answer_Key, "-", "")  ' Minuszeichen entfernen
            PruefzeichenAK = Right(CodeString, 1)     ' Prüfzeichen entfernen
            CodeString = Left(CodeString, Len(CodeString) - 1)     ' Prüfzeichen entfernen
            If (PruefzeichenAK <> Pruefzeichen_Code(CodeString)) Then
                Result = Result Or RegKeyVerifikation.Regkey_Falsches_Prüfzeichen
            End If

            'Prüfzeichen Requestkey prüfen
            CodeString = Replace(Request_Key, "-", "")  ' Minuszeichen entfernen
            PruefzeichenRK = Mid(CodeString, 12, 1)    ' Prüfzeichen entfernen
            CodeString = Left(CodeString, Len(CodeString) - 1)
            PruefSummeCodeRK = Pruefsumme_Code(CodeString)  ' Pr. Summe Request Key bilden

            ' Prüfsumme des Answer Key bilden
            Try
                PruefsummeCodeAK = CInt("&H" & Mid(Answer_Key, 1, 3))
                If (PruefSummeCodeRK - PruefsummeCodeAK <> 0) Then
                    Result = Result Or RegKeyVerifikation.RegKey_Falsche_Prüfsumme
                End If
            Catch
                Result = Result Or RegKeyVerifikation.RegKey_Falsche_Prüfsumme
            End Try

            ' innerhalb des gleichen Request-Keys kann ein Prüfzeichen-Vergleich vorgenommen werden,
            ' daher nur -> dann Prüfzeichen-Fehler
            If (Not PruefzeichenRK = Pruefzeichen_Code(CodeString)) Then Result = Result Or RegKeyVerifikation.Regkey_Falsches_Prüfzeichen

            ' für LW = UC(C:) -> aktuell nur serial-no ausgewertet. daher nur diese prüfen
            If (Not Mid(CodeString, 1, 8) = LocalHarddriveSerial()) Then
                Result = Result Or RegKeyVerifikation.RegKey_Nicht_für_dieses_Laufwerk
            End If

            Return Result

        Catch ex As Exception
            Return RegKeyVerifikation.RegKey_GeneralError

        End Try

    End Function


    Public Function TageRestlaufzeit(ByVal AnswerKey As String) As Integer
        If IsEqualGeneralKey(AnswerKey) Then
            Return 365
        End If
        Return AblaufDatumAusAnswerKey(AnswerKey).Subtract(Date.Now).Days
    End Function

    Public Function AblaufDatumAusAnswerKey(ByVal Answer_Key As String) As Date

        Const m_int_Const_Hexadezimal As Integer = 16
        ' Startdatum ist der erste Januar ABLAUFTAGEGEN
        Dim v_int_DurationDays As Integer
        Dim v_str_DurationDays As String


        If IsEqualGeneralKey(Answerkey) Then
            Return Date.Now().AddDays(365)
        Else
            v_str_DurationDays = Answer_Key.Substring(3, 1) & Answer_Key.Substring(5, 3)
            v_int_DurationDays = Convert.ToInt32(v_str_DurationDays, m_int_Const_Hexadezimal) + 1
            Return m_StartDatum.AddDays(v_int_DurationDays)
        End If
    End Function

    Public Function ProgrammIDAusRequestKey(ByVal RequestKey As String) As String
        If RequestKey.Length <> 14 Then
            Return ""
        Else
            Return Left(Right(RequestKey, 4), 3)
        End If
    End Function

    Private Function IsEqualGeneralKey(ByVal Answer_Key As String) As Boolean
        If (_GeneralKey.Length = 0) Then Return False

        ' check if key is a verion key (string based key)
        If (_GeneralKey = Answerkey) AndAlso (Not IsHexValue(_GeneralKey)) Then
            Return True
        End If

        ' key must be pair
        If (_GeneralKey.Length Mod 2 <> 0) Then Return False

        Dim b() As Byte
        Dim c() As Byte
        Dim d() As Byte
        d = System.Text.Encoding.ASCII.GetBytes(Answer_Key)
        b = New System.Security.Cryptography.MD5CryptoServiceProvider().ComputeHash(d)

        'GeneralKey aufbereiten
        ReDim c(_GeneralKey.Length / 2 - 1)
        For i As Integer = 0 To _GeneralKey.Length - 1 Step 2
            Try
                c(i / 2) = System.Convert.ToInt32(_GeneralKey.Substring(i, 2), m_int_Const_Hexadezimal)
            Catch ex As System.FormatException
                ' Key enthält ungültige Zeichen
                Return False
            Catch ex As System.OverflowException
                ' Key enthält ungültige Zeichen
                Return False
            Catch ex As System.Exception
                ' Allgemeiner Fehler => Prufung als fehlgeschlagen ansehen
                Return False
            End Try
        Next i

        ' compare key with hash value
        If c.Length = b.Length Then
            Dim i As Integer = 0
            While (i < c.Length) AndAlso (c(i) = b(i))
                i += 1
            End While
            If (i = c.Length) Then Return True
        End If
        Return False
    End Function

    Private Function IsHexValue(ByVal value As String) As Boolean
        ' must be pair
        If value.Length Mod 2 <> 0 Then Return False

        ' try convert
        Dim b(value.Length / 2 - 1) As Byte
        For i As Integer = 0 To value.Length - 1 Step 2
            Try
                b(i / 2) = Convert.ToInt32(value.Substring(i, 2), m_int_Const_Hexadezimal)
            Catch ex As System.FormatException
                ' Key enthält ungültige Zeichen
                Return False
            Catch ex As System.OverflowException
                ' Key enthält ungültige Zeichen
                Return False
            Catch ex As System.Exception
                ' Allgemeiner Fehler => Prufung als fehlgeschlagen ansehen
                Return False
            End Try
        Next i

        Return True
    End Function

    Public Function GetAnswerKeyForeign(ByVal foreignRequestKey As String, ByVal expirationDate As Date) As String
        Const m_int_Const_Hexadezimal As Integer = 16
        Dim ablaufDatum As Date = expirationDate
        Dim tageBisAblauf As TimeSpan
        Dim answerKey As String
        Dim hash As Integer

        foreignRequestKey = Replace(foreignRequestKey, "-", "", 1, -1, CompareMethod.Text)
        hash = Pruefsumme_Code(foreignRequestKey.Substring(0, foreignRequestKey.Length - 1))
        tageBisAblauf = ablaufDatum.AddDays(-1) - m_StartDatum
        answerKey = Convert.ToString(hash, m_int_Const_Hexadezimal).ToUpper()

        ' Berechne die Anzahl an Tagen bis zum Ablaufdatum
        answerKey += Convert.ToString(tageBisAblauf.Days, m_int_Const_Hexadezimal).ToUpper()

        answerKey += Pruefzeichen_Code(answerKey)
        Return answerKey.Insert(4, "-")
    End Function


    ''' <summary>
    ''' Speichert den Registrierschlüssel 
    ''' </summary>
    ''' <remarks>Wenn Pfad und Filename nicht gesetzt sind so wird der Pfad und der Dateiname aus der Computer system Struktur heraus verwendet. </remarks>
    Public Sub Save() Implements IHDSoftReg.Save
        SellaVia.SoftReg.[Function].Internal.Setting.SetValue("ProductKey", "AnswerKey", _Requestkey, Answerkey)
        SellaVia.SoftReg.[Function].Internal.Setting.Save()
    End Sub


    ''' <summary>
    ''' speichern des Keys in einer angegebenen Datei 
    ''' </summary>
    ''' <param name="FileName">Speicher Datei für den Registrschlüssel</param>
    ''' <remarks></remarks>
    Public Sub Save(ByVal FileName As String) Implements IHDSoftReg.Save
        SellaVia.SoftReg.[Function].Internal.Setting.m_FileName = FileName
        SellaVia.SoftReg.[Function].Internal.Setting.SetValue("ProductKey", "AnswerKey", _Requestkey, Answerkey)
        SellaVia.SoftReg.[Function].Internal.Setting.Save()
    End Sub

#Region "Implements enums, section 6"
    Public Enum RegKeyVerifikation As Integer
        RegKey_OK = 0
        RegKey_Falsche_Länge = 1
        RegKey_Falsche_Prüfsumme = 2
        Regkey_Falsches_Prüfzeichen = 4
        RegKey_Nicht_für_dieses_Laufwerk = 8
        RegKey_GeneralError = 16
    End Enum
#End Region

#Region "Private Declaration"

    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    Private Const m_int_Const_DriveSerial As Integer = 8
    Private Const m_int_Const_Hexadezimal As Integer = 16
    Private _ExpirationDate As Date ' Ablaufdatum des Schlüssels 
    Private _Requestkey As String
    Private _IsOk As Boolean ' Der Schlüssel ist gültig 
    Private _IsKeysOk As Boolean ' Die beiden Schlüssel sind Richtig
    Private _IsDateOk As Boolean ' das Ablaufdatum ist Richtig
    Private _ProgramID As String ' Die Programm ID 
    Private _RemainingTerm As Integer
    Private _Drive As String
    Private _Serial_Festplatte As String
    Private _Gewichtung() As Integer


    Private m_StartDatum As Date
    Private m_MaxDatum As Date
    Private m_IsDemoVersion As Boolean

#End Region

End Class
