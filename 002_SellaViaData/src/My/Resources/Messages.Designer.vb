Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Strongly typed access to the strings of Messages.resx.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module Messages

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SellaVia.Data.Messages", GetType(Messages).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>Neue Komponente</summary>
        Friend ReadOnly Property NewComponent() As String
            Get
                Return ResourceManager.GetString("NewComponent")
            End Get
        End Property

        '''<summary>Neue Position</summary>
        Friend ReadOnly Property NewPosition() As String
            Get
                Return ResourceManager.GetString("NewPosition")
            End Get
        End Property

        '''<summary>Warnung</summary>
        Friend ReadOnly Property Warning() As String
            Get
                Return ResourceManager.GetString("Warning")
            End Get
        End Property

        '''<summary>Fehler</summary>
        Friend ReadOnly Property ErrorText() As String
            Get
                Return ResourceManager.GetString("ErrorText")
            End Get
        End Property

    End Module

End Namespace
