' Stand-in for System.Data.OleDb with the Microsoft.Jet.OLEDB.4.0 provider, which exists only on
' Windows. TPA3 (cCalculation) reads and writes its anchor database tpa3.mdb through it. These
' types, compiled into TPA3 (007_TPA3/src/TPA3.vbproj), take precedence over the framework's and
' hand the work to SQLite through Mono.Data.Sqlite: the Data Source of the connection string is
' opened as an SQLite file (|DataDirectory| = program folder), SQL text runs as given, a
' CommandType.StoredProcedure runs the saved query of that name from the table saved_queries of
' the database, and parameters bind by position as Jet binds them. Only the members TPA3 calls.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Double] = 5
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(connectionString As String)
            Dim source As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim dataDirectory As String = If(TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String), AppDomain.CurrentDomain.BaseDirectory)
            source = source.Replace("|DataDirectory|", dataDirectory.TrimEnd("\"c, "/"c) & "\").Replace("\"c, IO.Path.DirectorySeparatorChar)
            ' Like Jet, a missing database file is an error rather than a new empty database.
            Sqlite = New SqliteConnection("Data Source=" & source & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Friend ParameterName As String
        Friend Type As OleDbType
        Friend SourceColumn As String
        Public Property Value As Object
        Public Property SourceVersion As DataRowVersion = DataRowVersion.Current
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly items As New List(Of OleDbParameter)

        Public Function Add(parameterName As String, oleDbType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Type = oleDbType, .SourceColumn = sourceColumn}
            items.Add(p)
            Return p
        End Function

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Return Add(parameterName, oleDbType, 0, "")
        End Function

        Public Sub Clear()
            items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(parameterName As String) As OleDbParameter
            Get
                Dim p As OleDbParameter = items.Find(Function(x) x.ParameterName = parameterName)
                If p Is Nothing Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
                Return p
            End Get
        End Property

        Friend Function ByPosition(index As Integer) As OleDbParameter
            If index >= items.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Return items(index)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' The SQLite command for this command: the saved query's text for a StoredProcedure, the
        ''' Jet form "UPDATE t SET t.[c] = …" without the table prefix SQLite does not accept, and
        ''' every parameter marker (? or @name; one name used twice is one parameter) bound to the
        ''' parameter at its position in Parameters.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As String = If(CommandType = CommandType.StoredProcedure, SavedQuery(), CommandText)
            Dim update As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)", RegexOptions.IgnoreCase)
            If update.Success Then sql = Regex.Replace(sql, "\b" & update.Groups(1).Value & "\.", "")

            Dim markers As New List(Of String)
            Dim cmd As New SqliteCommand(Connection.Sqlite)
            cmd.CommandText = Regex.Replace(sql, "'[^']*'|\?|@\w+",
                Function(m As Match) As String
                    If m.Value.StartsWith("'") Then Return m.Value
                    Dim index As Integer = If(m.Value = "?", -1, markers.IndexOf(m.Value))
                    If index < 0 Then
                        markers.Add(m.Value)
                        index = markers.Count - 1
                    End If
                    Return "@p" & index
                End Function)

            For index As Integer = 0 To markers.Count - 1
                Dim p As OleDbParameter = Parameters.ByPosition(index)
                Dim value As Object = p.Value
                If value IsNot Nothing AndAlso value IsNot DBNull.Value Then
                    Select Case p.Type
                        Case OleDbType.Integer : value = CInt(value)
                        Case OleDbType.Double : value = CDbl(value)
                        Case OleDbType.VarWChar : value = CStr(value)
                    End Select
                End If
                Dim sp As New SqliteParameter("@p" & index, value)
                sp.SourceColumn = p.SourceColumn
                sp.SourceVersion = p.SourceVersion
                cmd.Parameters.Add(sp)
            Next
            Return cmd
        End Function

        Private Function SavedQuery() As String
            Dim wasClosed As Boolean = Connection.Sqlite.State <> ConnectionState.Open
            If wasClosed Then Connection.Sqlite.Open()
            Try
                Using lookup As New SqliteCommand("SELECT SQL FROM saved_queries WHERE Name = @name", Connection.Sqlite)
                    lookup.Parameters.Add(New SqliteParameter("@name", CommandText))
                    Dim sql As Object = lookup.ExecuteScalar()
                    If sql Is Nothing Then Throw New InvalidOperationException("The database has no saved query '" & CommandText & "'.")
                    Return CStr(sql)
                End Using
            Finally
                If wasClosed Then Connection.Sqlite.Close()
            End Try
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly selectCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            Me.selectCommand = selectCommand
        End Sub

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Using adapter As New SqliteDataAdapter(selectCommand.ToSqlite())
                Return adapter.Fill(dataSet, srcTable)
            End Using
        End Function

        ''' <summary>
        ''' Runs UpdateCommand once for every modified row of the table, its parameters taken from
        ''' the row's columns named by their source columns.
        ''' </summary>
        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Using adapter As New SqliteDataAdapter()
                adapter.UpdateCommand = UpdateCommand.ToSqlite()
                Return adapter.Update(dataSet, srcTable)
            End Using
        End Function
    End Class

End Namespace
