''' <summary>
''' Declares a form class that adds no fields, methods or event handlers of its own.
''' </summary>
Public Class frmProject

End Class
