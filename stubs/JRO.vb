' Stand-in for JRO (Microsoft Jet and Replication Objects), the COM component that compacts a Jet
' database. It works on the engine stand-in of OleDb.vb: the source opens with its password, and
' the copy is written compacted (SQLite's VACUUM INTO) under the destination's password.
Imports System.Data.OleDb
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.JRO

    Public Class JetEngineClass

        ''' <summary>
        ''' Fails, as Jet does, when the source can't be opened or the destination file exists.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim target As String = OleDbConnection.DataSource(Destconnection)
            If File.Exists(target) Then Throw New IOException("Database already exists: " & target)
            Using source As New OleDbConnection(SourceConnection)
                source.Open()
                Using cmd As New SqliteCommand("vacuum into @target", source.Sqlite)
                    cmd.Parameters.AddWithValue("@target", target)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Using copy As New SqliteConnection("Data Source=" & target)
                copy.Open()
                OleDbConnection.StorePassword(copy, OleDbConnection.Setting(Destconnection, "Jet OLEDB:Database Password"))
            End Using
        End Sub
    End Class

End Namespace
