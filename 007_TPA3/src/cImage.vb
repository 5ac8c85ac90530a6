''' <summary>
''' Indexes of the national flags in frmSplash.BuildImageListFromResources_imgListNationalFlags,
''' which fixes them by the order of its Add calls.
''' </summary>
Public Class cImage
    Public Const Flag_Deutschland As Integer = 0
    Public Const Flag_UK As Integer = 1
    Public Const Flag_France As Integer = 2
    Public Const Flag_Polen As Integer = 3
    Public Const Flag_Italy As Integer = 9
    Public Const Flag_Norway As Integer = 13
    Public Const Flag_Slovakia As Integer = 18
End Class
