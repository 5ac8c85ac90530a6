Namespace Global.SellaVia.SoftReg

    ''' <summary>
    ''' Die Softwareregistrierung: Request-Key dieses Rechners, Answer-Key (Registrierschlüssel),
    ''' Prüfung, Demozeit und Speichern des Schlüssels.
    ''' </summary>
    Public Interface IHDSoftReg
        ''' <summary>
        ''' frmRegistration shows a demo status only when IsOk and IsDemoVersion are both True; it
        ''' treats IsKeysOk True with IsOk False as an expired registration.
        ''' </summary>
        ReadOnly Property IsDemoVersion() As Boolean
        Property Answerkey() As String
        ReadOnly Property ExpirationDate() As Date
        Property GeneralKey() As String
        ReadOnly Property IsOk() As Boolean
        ReadOnly Property IsKeysOk() As Boolean
        ReadOnly Property IsDateOk() As Boolean
        Property ProgramID() As String
        ReadOnly Property RemainingTerm() As Integer
        ReadOnly Property Requestkey() As String
        Function Check() As Boolean
        Function Check(ByVal answerKey As String) As Boolean
        Function Check(ByVal requestKey As String, ByVal answerKey As String) As Boolean
        ''' <summary>
        ''' frmRegistration calls this before it first reads Requestkey and the status, and again
        ''' after a failed Check so that the stored state is shown again.
        ''' </summary>
        Function CheckFromSettings() As Boolean
        Function CheckFromSettings(ByVal waitingPeriod As Integer) As Boolean
        Function Pruefzeichen_Code(ByVal Code As String) As String
        ''' <summary>
        ''' frmRegistration saves only after Check returned True, and uses Save(FileName) when it
        ''' was given a non-empty file name.
        ''' </summary>
        Sub Save()
        Sub Save(ByVal FileName As String)
    End Interface

End Namespace
