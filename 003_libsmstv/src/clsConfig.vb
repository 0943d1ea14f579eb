' Loads tab-separated key and value pairs from config.ini in the application's startup folder into
' a case-insensitive table, serves them by key, and writes the whole table back on save. Write
' changes only memory until save is called.
Imports System.IO
Imports System.Windows.Forms
Imports Scripting

Public Class clsConfig

    Private ha As New Hashtable(StringComparer.OrdinalIgnoreCase)
    Public Sub New()
        Dim fso As New FileSystemObjectClass
        Dim path = Application.StartupPath
        Dim ts As TextStream
        If Not path.EndsWith("/") Then path += "/"
        Dim lineas() As String
        ' The last argument creates the file when it is absent, so a first run starts with no
        ' settings instead of failing.
        ts = fso.OpenTextFile(path & "config.ini", IOMode.ForReading, True)

        Try

            lineas = ts.ReadAll.Split(vbCrLf)

        Catch
            lineas = "".Split(vbCrLf)
        End Try

        ts.Close()
        If lineas.Length = 0 Then Exit Sub

        For Each linea In lineas
            ' The split is at every tab: "pathbd<TAB>x<TAB>y" gives key "pathbd" and value "x",
            ' and text after a second tab is dropped.
            Dim colum() = linea.Replace(Chr(10), "").Trim.Split(vbTab)
            Try
                ' Keys load in lower case and are matched without regard to case. Lines without a
                ' tab or with a repeated key are skipped.
                ha.Add(colum(0).ToLower, colum(1))
            Catch

            End Try
        Next
        ts = Nothing

    End Sub

    Public Function Read(ByVal clave As String) As String

        ' A missing key gives "", not Nothing.
        If ha.ContainsKey(clave) Then
            On Error Resume Next
            Return ha(clave)
            On Error GoTo 0
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Keys added here keep their case but still match without regard to case.
    ''' </summary>
    Public Function Write(ByVal clave As String, ByVal valor As String)

        If ha.ContainsKey(clave) Then
            ha(clave) = valor
        Else
            ha.Add(clave, valor)
        End If
    End Function

    Public Function save() As Boolean
        Try

        
        Dim clave As String
        Dim finfichero As String

        ' Lines come out in the hashtable's own order, not the file's, as key, tab, value and
        ' CRLF.
        For Each clave In ha.Keys
            finfichero += clave & vbTab & ha(clave) & vbCrLf
        Next
        Dim fso As New FileSystemObjectClass
        Dim path = Application.StartupPath
        Dim ts As TextStream
        If Not path.EndsWith("/") Then path += "/"
        ' ForWriting replaces the whole file. Any error in building or writing it returns False.
        ts = fso.OpenTextFile(path & "config.ini", IOMode.ForWriting, True)
        ts.Write(finfichero)
        ts.Close()
        ts = Nothing
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
