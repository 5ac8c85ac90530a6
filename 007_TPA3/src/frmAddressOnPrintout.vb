''' <summary>
''' Declares the public class frmAddressOnPrintout, contributing no members, state or behavior of
''' its own here.
''' </summary>
Public Class frmAddressOnPrintout

End Class
