Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite

''' <summary>
''' Each test starts on a fresh database made from the shipped schema, named by config.ini beside
''' the tests as the programs name theirs.
''' </summary>
Public Module TestDb
    Public ReadOnly Folder As String = Path.Combine(Application.StartupPath, "testdata")

    Public Function Fresh() As String
        Directory.CreateDirectory(Folder)
        Dim file As String = Path.Combine(Folder, "bdsmstv.mdb")
        For Each f In Directory.GetFiles(Folder) : IO.File.Delete(f) : Next
        Dim schema As String = IO.File.ReadAllText(Path.Combine(Application.StartupPath, "../../../001_smstvadmin/src/db/bdsmstv.sql"))
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd As New SqliteCommand(schema, cn) : cmd.ExecuteNonQuery() : End Using
        End Using
        IO.File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"), "pathbd" & vbTab & file.Replace("/", "\") & vbCrLf)
        Dim u As New libsmstv.UtilAccess
        u.esContraseña("")
        Return file
    End Function

    ''' <summary>
    ''' Runs action and closes each message box it opens, as a user pressing its button.
    ''' </summary>
    Public Sub AnswerDialogs(ByVal action As Action)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
    End Sub
End Module
