Namespace Global.SellaVia.SoftReg

    ''' <summary>
    ''' Erzeugt die Softwareregistrierung für ein Programm (Programm-ID, dreistellig) und dessen
    ''' allgemeinen Schlüssel.
    ''' </summary>
    Public Class SRFactory
        Public Shared Function SoftReg(ByVal programId As String, ByVal generalKey As String) As IHDSoftReg
            Dim reg As New Global.SellaVia.SoftReg.Function.SoftwareRegistration
            reg.ProgramID = programId
            reg.GeneralKey = generalKey
            Return reg
        End Function
    End Class

End Namespace
