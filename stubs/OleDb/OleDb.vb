' Stand-in for the System.Data.OleDb classes that the two programs call (the Access provider
' Microsoft.ACE.OLEDB.12.0 is a Windows DLL, and Mono has no OleDb). Compiled into each program as
' source, so these types take precedence over System.Data's. The .mdb file is an SQLite database
' reached through Mono.Data.Sqlite; the Access SQL the programs send is translated here.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Delegate Sub OleDbRowUpdatedEventHandler(sender As Object, e As OleDbRowUpdatedEventArgs)

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        ''' <summary>Opens the file named by Data Source. Like the Access provider, it neither
        ''' creates a missing file nor serves another provider.</summary>
        Public Sub Open()
            Dim cs As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim provider As String = If(cs.ContainsKey("Provider"), CStr(cs("Provider")), "")
            If Not provider.StartsWith("Microsoft.ACE.OLEDB.", StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("The '" & provider & "' provider is not registered on the local machine.")
            End If
            ' The programs write Windows paths; SQLite opens the file natively, past Mono's IO mapping.
            Dim path As String = CStr(cs("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & path & "'.")
            Sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = path}.ToString())
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType = CommandType.Text

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd As New SqliteCommand(ToSqlite(CommandText), Connection.Sqlite)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As New SqliteCommand(ToSqlite(CommandText), Connection.Sqlite)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>Turns the Access SQL forms into SQLite: SELECT @@IDENTITY, the Counter key, and
        ''' ALTER TABLE ... ADD with several columns (SQLite adds one column per statement). Bracketed
        ''' names, string literals and the Access column type names pass as they are.</summary>
        Friend Shared Function ToSqlite(sql As String) As String
            Const Skip As String = "\[[^\]]*\]|'[^']*'"
            sql = Regex.Replace(sql, Skip & "|@@IDENTITY|\bCOUNTER\b(\s+PRIMARY\s+KEY)?", Function(m)
                If m.Value.StartsWith("[") OrElse m.Value.StartsWith("'") Then Return m.Value
                If m.Value.StartsWith("@") Then Return "last_insert_rowid()"
                Return "INTEGER PRIMARY KEY AUTOINCREMENT"
            End Function, RegexOptions.IgnoreCase)
            Dim alter As Match = Regex.Match(sql, "^\s*(ALTER\s+TABLE\s+(\[[^\]]*\]|\S+)\s+ADD)\s+(COLUMN\s+)?", RegexOptions.IgnoreCase)
            If Not alter.Success Then Return sql
            ' Split the column list at the commas that stand outside brackets, parentheses and quotes.
            Dim parts As New List(Of String), depth As Integer, start As Integer = alter.Length
            For Each m As Match In Regex.Matches(sql.Substring(start), Skip & "|[(),]")
                If m.Value = "(" Then depth += 1
                If m.Value = ")" Then depth -= 1
                If m.Value = "," AndAlso depth = 0 Then
                    parts.Add(sql.Substring(start, alter.Length + m.Index - start))
                    start = alter.Length + m.Index + 1
                End If
            Next
            parts.Add(sql.Substring(start))
            Return String.Join(";" & vbCrLf, parts.Select(Function(p) alter.Groups(1).Value & " COLUMN " & p.Trim()))
        End Function
    End Class

    Public Class OleDbRowUpdatedEventArgs
        Inherits Common.RowUpdatedEventArgs

        Public Sub New(dataRow As DataRow, command As OleDbCommand, statementType As StatementType, tableMapping As Common.DataTableMapping)
            MyBase.New(dataRow, Nothing, statementType, tableMapping)
            Me.Command = command
        End Sub

        Public Shadows ReadOnly Property Command As OleDbCommand
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Friend ReadOnly Sqlite As SqliteDataAdapter
        Private ReadOnly connection As OleDbConnection

        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            connection = selectConnection
            Sqlite = New SqliteDataAdapter(New SqliteCommand(OleDbCommand.ToSqlite(selectCommandText)))
            AddHandler Sqlite.RowUpdated, Sub(sender, e) RaiseEvent RowUpdated(Me, New OleDbRowUpdatedEventArgs(e.Row, New OleDbCommand(e.Command.CommandText, connection), e.StatementType, e.TableMapping))
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Return OnConnection(Function() Sqlite.Fill(dataTable))
        End Function

        Public Function Fill(dataSet As DataSet) As Integer
            Return OnConnection(Function() Sqlite.Fill(dataSet))
        End Function

        Public Function Update(dataTable As DataTable) As Integer
            Return OnConnection(Function() Sqlite.Update(dataTable))
        End Function

        ''' <summary>A closed connection is opened for the call and closed again after it.</summary>
        Private Function OnConnection(work As Func(Of Integer)) As Integer
            Dim opened As Boolean = connection.Sqlite Is Nothing
            If opened Then connection.Open()
            Sqlite.SelectCommand.Connection = connection.Sqlite
            Try
                Return work()
            Finally
                If opened Then connection.Close()
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    ''' <summary>Gives the adapter its insert, update and delete commands, built from its select.</summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly builder As SqliteCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            builder = New SqliteCommandBuilder(adapter.Sqlite)
        End Sub

        Public Property QuotePrefix As String
            Get
                Return builder.QuotePrefix
            End Get
            Set(value As String)
                builder.QuotePrefix = value
            End Set
        End Property

        Public Property QuoteSuffix As String
            Get
                Return builder.QuoteSuffix
            End Get
            Set(value As String)
                builder.QuoteSuffix = value
            End Set
        End Property
    End Class

End Namespace
