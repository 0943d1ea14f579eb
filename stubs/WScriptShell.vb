' Stand-in for the COM object WScript.Shell (Windows Script Host), which is not there without COM.
' CreateObject("WScript.Shell") finds this class by its ProgId. Run starts what it is given: a
' program, or a document or web address with the desktop's opener (xdg-open).
Imports System.Diagnostics
Imports System.Runtime.InteropServices

Namespace Global.IWshRuntimeLibrary

    <ProgId("WScript.Shell")>
    Public Class WshShell

        ''' <summary>
        ''' Returns the exit code when waitOnReturn is set, else 0.
        ''' </summary>
        Public Function Run(ByVal Command As String, Optional ByVal WindowStyle As Object = Nothing, Optional ByVal WaitOnReturn As Object = Nothing) As Integer
            Dim p As Process
            If Command.Contains("://") Then
                p = Process.Start("xdg-open", """" & Command & """")
            Else
                p = Process.Start(New ProcessStartInfo("/bin/sh", "-c """ & Command.Replace("""", "\""") & """") With {.UseShellExecute = False})
            End If
            If WaitOnReturn IsNot Nothing AndAlso CBool(WaitOnReturn) Then
                p.WaitForExit()
                Return p.ExitCode
            End If
            Return 0
        End Function
    End Class

End Namespace
