Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Strongly typed access to the strings of Resources.resx.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SellaVia.Data.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Projektordner</summary>
        Friend ReadOnly Property Projectfolder() As String
            Get
                Return ResourceManager.GetString("Projectfolder")
            End Get
        End Property

        '''<summary>Projekt</summary>
        Friend ReadOnly Property Project() As String
            Get
                Return ResourceManager.GetString("Project")
            End Get
        End Property

        '''<summary>Positionen</summary>
        Friend ReadOnly Property Positions() As String
            Get
                Return ResourceManager.GetString("Positions")
            End Get
        End Property

        '''<summary>Wollen Sie dieses Element wirklich löschen?</summary>
        Friend ReadOnly Property DoYouWantToDeleteThisItem() As String
            Get
                Return ResourceManager.GetString("DoYouWantToDeleteThisItem")
            End Get
        End Property

        '''<summary>Suchen</summary>
        Friend ReadOnly Property Search() As String
            Get
                Return ResourceManager.GetString("Search")
            End Get
        End Property

    End Module

End Namespace
