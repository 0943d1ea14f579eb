' Stand-in for the COM file-system object (Scripting.FileSystemObject, scrrun.dll), which is not
' there without COM. Only the members libsmstv calls, over System.IO; paths may be written with
' backslashes, as on Windows.
Imports System.IO

Namespace Global.Scripting

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    Public Class FileSystemObjectClass

        ''' <summary>
        ''' Opens a text file to read, write over or append to; with create, a missing file is made.
        ''' </summary>
        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading, Optional ByVal Create As Boolean = False) As TextStream
            Dim path As String = Native(FileName)
            If Not File.Exists(path) AndAlso Not Create Then Throw New FileNotFoundException("File not found", path)
            Select Case IOMode
                Case IOMode.ForReading
                    Return New TextStream(New StreamReader(New FileStream(path, FileMode.OpenOrCreate, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)))
                Case IOMode.ForAppending
                    Return New TextStream(New StreamWriter(path, True))
                Case Else
                    Return New TextStream(New StreamWriter(path, False))
            End Select
        End Function

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return File.Exists(Native(FileSpec))
        End Function

        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            File.Copy(Native(Source), Native(Destination), OverWriteFiles)
        End Sub

        Private Shared Function Native(ByVal path As String) As String
            Return path.Replace("\"c, "/"c)
        End Function
    End Class

    Public Class FileSystemObject
        Inherits FileSystemObjectClass
    End Class

    Public Class TextStream
        Private ReadOnly _reader As TextReader
        Private ReadOnly _writer As TextWriter

        Friend Sub New(ByVal reader As TextReader)
            _reader = reader
        End Sub

        Friend Sub New(ByVal writer As TextWriter)
            _writer = writer
        End Sub

        Public Function ReadAll() As String
            Return _reader.ReadToEnd()
        End Function

        Public Sub Write(ByVal Text As String)
            _writer.Write(Text)
        End Sub

        Public Sub Close()
            If _reader IsNot Nothing Then _reader.Close()
            If _writer IsNot Nothing Then _writer.Close()
        End Sub
    End Class

End Namespace
