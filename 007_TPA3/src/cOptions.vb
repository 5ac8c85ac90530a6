''' <summary>
''' Application options. Only OpeningsSelectionVisible is shared; the rest are per instance.
''' </summary>
Public Class cOptions

    Public Shared OpeningsSelectionVisible As Boolean = True

    Public UserAddress_Line1 As String = ""
    Public UserAddress_Line2 As String = ""
    Public DefaultPositionName As String = ""
    Public DefaultComponentName As String = ""
    Public Enum enAppStart
        NewProject = 0
        LastProject = 1
    End Enum
    Private _AppStart As enAppStart = enAppStart.NewProject
    ''' <summary>
    ''' Plain wrapper over _AppStart with no checks, so any enAppStart value, even an integer cast
    ''' outside 0 and 1, is stored as given.
    ''' </summary>
    Public Property AppStart() As enAppStart
        Get
            AppStart = _AppStart
        End Get
        Set(ByVal value As enAppStart)
            _AppStart = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 4, and nothing here limits it, so zero or negative values are kept.
    ''' </summary>
    Public RecentFilesNumber As Integer = 4

End Class
