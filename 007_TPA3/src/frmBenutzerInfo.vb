''' <summary>
''' Declares the public class frmBenutzerInfo, contributing no members, state or behavior of its own
''' here.
''' </summary>
Public Class frmBenutzerInfo

End Class
