Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite

''' <summary>
''' Each test starts on a fresh database made from the shipped schema, named by config.ini beside
''' the tests as the programs name theirs.
''' </summary>
Public Module TestDb
    Public ReadOnly Folder As String = Path.Combine(Application.StartupPath, "testdata")

    Private numero As Integer

    Public Function Fresh() As String
        Directory.CreateDirectory(Folder)
        For Each f In Directory.GetFiles(Folder) : IO.File.Delete(f) : Next
        ' Each test's database lies in a folder of its own: a thread of an earlier test that still
        ' writes to the old file would otherwise delete the new file's journal (disk I/O error).
        Dim bases As String = Path.Combine(Folder, "db")
        If numero = 0 AndAlso Directory.Exists(bases) Then Directory.Delete(bases, True)
        numero += 1
        Dim file As String = Path.Combine(bases, CStr(numero), "bdsmstv.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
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

    Private servidor As Global.gateway.Servidor
    Public ReadOnly GatewayFolder As String = Path.Combine(Folder, "gateway")

    ''' <summary>
    ''' Starts the gateway stand-in (once) with these lines as its accounts and an empty inbox and
    ''' record, and points the programs' config.ini at it.
    ''' </summary>
    Public Sub Gateway(ByVal ParamArray cuentas() As String)
        If Directory.Exists(GatewayFolder) Then Directory.Delete(GatewayFolder, True)
        If servidor Is Nothing Then
            servidor = New Global.gateway.Servidor(GatewayFolder, 18888)
            servidor.Start()
        End If
        Directory.CreateDirectory(GatewayFolder)
        IO.File.WriteAllLines(Path.Combine(GatewayFolder, "cuentas.txt"), cuentas)
        IO.File.WriteAllText(Path.Combine(GatewayFolder, "entrada.txt"), "# palabra clave, movil, fecha, texto" & vbLf)
        IO.File.WriteAllText(Path.Combine(GatewayFolder, "enviados.txt"), "")
        IO.File.AppendAllText(Path.Combine(Application.StartupPath, "config.ini"), "urlgetsms" & vbTab & "http://127.0.0.1:18888/recibir" & vbCrLf & "urlsendsms" & vbTab & "http://127.0.0.1:18888/enviar" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Runs action and answers each modal dialog it opens, as a user would, with the next answer:
    ''' typed into the dialog's text box (a file dialog's file name) and accepted, or else the button
    ''' of that name pressed (the first button when the answers have run out). Returns each
    ''' dialog's title, and a message box's text after a line feed.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers() As String) As List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim shown As New List(Of String)
        Dim answered As New List(Of Form)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f Is Nothing OrElse answered.Contains(f) Then Return
                               answered.Add(f)
                               Dim texto = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                               shown.Add(f.Text & If(texto Is Nothing, "", vbLf & CStr(texto.GetValue(f))))
                               Dim answer As String = If(pending.Count > 0, pending.Dequeue(), Nothing)
                               Dim buttons = f.Controls.OfType(Of Button).ToList()
                               ' A file dialog takes the answer in its file name box.
                               Dim box As Control = f.Controls.OfType(Of TextBox).FirstOrDefault()
                               If box Is Nothing Then box = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                               Dim b As Button = buttons.FirstOrDefault(Function(x) x.Text.Replace("&", "") = answer)
                               If b Is Nothing AndAlso box IsNot Nothing AndAlso answer IsNot Nothing Then
                                   box.Text = answer
                                   Pulsar(f, If(CType(f.AcceptButton, Button), buttons.First(Function(x) x.Text = "OK" OrElse x.Text = "Open")))
                               Else
                                   If b Is Nothing Then b = buttons.First()
                                   Pulsar(f, b)
                               End If
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>
    ''' Clicks b as the mouse does (PerformClick does nothing on a button that can't take focus yet),
    ''' once the timer's tick has returned, so that the timer goes on answering the dialogs it opens.
    ''' </summary>
    Private Sub Pulsar(ByVal f As Form, ByVal b As Button)
        f.BeginInvoke(New Action(Sub() GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, New Object() {EventArgs.Empty})))
    End Sub
End Module
