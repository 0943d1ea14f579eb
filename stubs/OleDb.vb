' Stand-in for the Jet engine behind System.Data.OleDb (Provider=Microsoft.Jet.OLEDB.4.0), which
' Mono does not implement. Compiled into libsmstv as source, these types take the place of the
' framework's. They hand on to SQLite through Mono.Data.Sqlite: the .mdb file is a SQLite
' database, the Jet SQL that the programs send is rewritten into SQLite's dialect, and the
' database password is kept in the file, in the table msysjetpassword.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private _connectionString As String = ""
        Friend ReadOnly Sqlite As New SqliteConnection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
                If Sqlite.State = ConnectionState.Closed Then
                    Sqlite.ConnectionString = "Data Source=" & DataSource(value) & ";FailIfMissing=True"
                End If
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>
        ''' Fails as Jet does: a file-not-found error for a missing file, and a plain error
        ''' ("Not a valid password.") when the password differs from the one the file holds.
        ''' </summary>
        Public Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
            Dim file As String = DataSource(_connectionString)
            If Not System.IO.File.Exists(file) Then
                Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            End If
            Sqlite.Open()
            If StoredPassword(Sqlite) <> Setting(_connectionString, "Jet OLEDB:Database Password") Then
                Sqlite.Close()
                Throw New Exception("Not a valid password.")
            End If
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub

        ''' <summary>
        ''' A value of a connection string such as "Provider=...;Data Source=...;Jet OLEDB:Database
        ''' Password=...", or "" when it is not there.
        ''' </summary>
        Friend Shared Function Setting(ByVal connectionString As String, ByVal name As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), name, StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(i + 1)
                End If
            Next
            Return ""
        End Function

        ''' <summary>
        ''' The Data Source, with the backslashes of a Windows path turned into slashes.
        ''' </summary>
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            Return Setting(connectionString, "Data Source").Trim().Replace("\"c, "/"c)
        End Function

        Friend Shared Function StoredPassword(ByVal cn As SqliteConnection) As String
            Using cmd As New SqliteCommand("select name from sqlite_master where name='msysjetpassword'", cn)
                If cmd.ExecuteScalar() Is Nothing Then Return ""
            End Using
            Using cmd As New SqliteCommand("select pwd from msysjetpassword", cn)
                Dim pwd As Object = cmd.ExecuteScalar()
                If pwd Is Nothing OrElse IsDBNull(pwd) Then Return ""
                Return CStr(pwd)
            End Using
        End Function

        Friend Shared Sub StorePassword(ByVal cn As SqliteConnection, ByVal password As String)
            Using cmd As New SqliteCommand("create table if not exists msysjetpassword (pwd text); delete from msysjetpassword", cn)
                cmd.ExecuteNonQuery()
            End Using
            Using cmd As New SqliteCommand("insert into msysjetpassword (pwd) values (@pwd)", cn)
                cmd.Parameters.AddWithValue("@pwd", password)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Inner As SqliteDataAdapter
        Friend Builder As SqliteCommandBuilder
        Private ReadOnly _connection As OleDbConnection

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            _connection = selectConnection
            Inner = New SqliteDataAdapter(New SqliteCommand(JetSql.ToSqlite(selectCommandText), selectConnection.Sqlite))
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Run(Function() Inner.Fill(dataSet))
        End Function

        Public Function Update(ByVal dataSet As DataSet) As Integer
            Return Run(Function() Inner.Update(dataSet))
        End Function

        ''' <summary>
        ''' Runs a fill or update: opens a closed connection for it, with the checks of
        ''' OleDbConnection.Open, and closes it again. The statements that the commands keep
        ''' prepared are dropped first, so that closing the connection closes the file, as Jet does.
        ''' Left to the garbage collector, they are finalized on its thread after the connection has
        ''' closed, which can crash SQLite.
        ''' </summary>
        Private Function Run(ByVal work As Func(Of Integer)) As Integer
            Dim wasClosed As Boolean = _connection.State = ConnectionState.Closed
            If wasClosed Then _connection.Open()
            Try
                Return work()
            Finally
                If Builder IsNot Nothing Then Builder.RefreshSchema()
                Inner.SelectCommand.Connection = _connection.Sqlite
                If wasClosed Then _connection.Close()
            End Try
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly _inner As SqliteCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            _inner = New SqliteCommandBuilder(adapter.Inner)
            adapter.Builder = _inner
        End Sub
    End Class

    ''' <summary>
    ''' Rewrites the Jet SQL the programs send into SQLite's: string literals in double or single
    ''' quotes become single-quoted, a literal holding an M/d/yyyy date becomes ISO 8601 (as SQLite
    ''' stores dates), "select top n" becomes a trailing "limit n", and "CREATE INDEX ... WITH
    ''' PRIMARY" a unique index.
    ''' </summary>
    Friend Module JetSql
        Private ReadOnly JetDate As New Regex("^(\d{1,2})/(\d{1,2})/(\d{4})(?: (\d{1,2}):(\d{2})(?::(\d{2}))?)?$")
        Private ReadOnly Top As New Regex("^(\s*select\s+)top\s+(\d+)\s+", RegexOptions.IgnoreCase)
        Private ReadOnly WithPrimary As New Regex("create\s+index\s+(\w+)\s+on\s+(\w+)\s*(\([^)]*\))\s*with\s+primary", RegexOptions.IgnoreCase)

        Function ToSqlite(ByVal sql As String) As String
            Dim result As New StringBuilder()
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = """"c OrElse c = "'"c Then
                    Dim value As New StringBuilder()
                    i += 1
                    While i < sql.Length
                        If sql(i) = c Then
                            If i + 1 < sql.Length AndAlso sql(i + 1) = c Then
                                value.Append(c)
                                i += 1
                            Else
                                Exit While
                            End If
                        Else
                            value.Append(sql(i))
                        End If
                        i += 1
                    End While
                    result.Append("'").Append(DateLiteral(value.ToString()).Replace("'", "''")).Append("'")
                Else
                    result.Append(c)
                End If
                i += 1
            End While
            Dim text As String = WithPrimary.Replace(result.ToString(), "CREATE UNIQUE INDEX $2_$1 ON $2$3")
            Dim m As Match = Top.Match(text)
            If m.Success Then text = m.Groups(1).Value & text.Substring(m.Length) & " limit " & m.Groups(2).Value
            Return text
        End Function

        Private Function DateLiteral(ByVal value As String) As String
            Dim m As Match = JetDate.Match(value)
            If Not m.Success Then Return value
            Dim n = Function(g As Integer) If(m.Groups(g).Success, CInt(m.Groups(g).Value), 0)
            Return New DateTime(n(3), n(1), n(2), n(4), n(5), n(6)).ToString("yyyy-MM-dd HH:mm:ss")
        End Function
    End Module

End Namespace
