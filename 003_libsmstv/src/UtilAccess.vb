' Changes the password of the Access database named by the "pathbd" setting and checks candidate
' passwords, keeping the last accepted one in a shared field. esContraseña opens a Jet connection
' with a given password and stores it on success. ChangePassWord then opens the current file with
' that stored password and compacts it into a temporary copy under the new one. It swaps that copy
' in place of the original, keeping a backup. esContraseña or an earlier successful change must
' run first, or compaction is attempted with whatever password is stored.
Imports System.Data.OleDb
Imports JRO


Public Class UtilAccess
    ''' <summary>
    ''' Shared, so every UtilAccess instance reads and updates the same current password.
    ''' </summary>
    Private Shared _password As String

    Public Function ChangePassWord(ByVal newPass As String) As Boolean
        Dim strFileBCK As String

        ' Every tracked connection is closed so nothing holds the database file open during the
        ' swap; close errors are ignored.
        For Each conexion As OleDbConnection In Conexiones.conexiones
            Try
                conexion.Close()
                conexion = Nothing
            Catch
            End Try
        Next

        Dim conf As New clsConfig
        If conf.Read("pathbd") = "" Then
            MsgBox("No ha declarado cual es la Base de Datos." & vbNewLine & "Seleccione una Base de datos y marque 'Aplicar'", MsgBoxStyle.Exclamation, "Cambio Contraseña")
            Return (False)
        End If
        Dim objFileObject As New Scripting.FileSystemObject
        If Not objFileObject.FileExists(conf.Read("pathbd")) Then
            MsgBox("No se encuentra la Base de Datos " & conf.Read("pathbd") & "." & vbNewLine & "Seleccione una Base de datos y marque 'Aplicar'", MsgBoxStyle.Exclamation, "Cambio Contraseña")
            Return (False)
        End If

        ' For a path of C:\d.mdb these become C:\d.mdb_tmp and C:\d.mdb_BCK.
        Dim strFileTMP As String = conf.Read("pathbd") & "_tmp"
        strFileBCK = conf.Read("pathbd") & "_BCK"

        ' Leftovers from an earlier run are removed, because CompactDatabase fails if the
        ' destination file already exists.
        If objFileObject.FileExists(strFileTMP) Then
            Kill(strFileTMP)
        End If
        If objFileObject.FileExists(strFileBCK) Then
            Kill(strFileBCK)
        End If
        ' The backup is taken before anything is modified and survives later failures.
        objFileObject.CopyFile(conf.Read("pathbd"), strFileBCK, True)

        Dim JRO As New JRO.JetEngineClass()
        Try
            ' Compaction rewrites the whole file, reading the source with the stored password and
            ' writing the destination with newPass.
            JRO.CompactDatabase("Data Source=" & conf.Read("pathbd") & ";Jet OLEDB:Database Password=" & _password, "Data Source=" & strFileTMP & ";Jet OLEDB:Database Password=" & newPass)
        Catch
            MsgBox("Error al modificar la contraseña de la Base de Datos." & vbNewLine & _
                "Verifique que la misma no este abierta en modo exclusivo." & vbNewLine & _
                "Destalles del error:" & vbNewLine & _
                CStr(Err.Number) & ": " & Err.Description _
            , MsgBoxStyle.Exclamation, "Cambio Contraseña")
            Return (False)
        End Try


        Try
            ' The original is deleted only after compaction succeeded; if the copy below then
            ' fails, the _BCK file still holds the old database.
            Kill(conf.Read("pathbd"))
        Catch
            MsgBox("No es posible cambiar la contraseña." & vbNewLine & "Error 15", MsgBoxStyle.Exclamation, "Cambio Contraseña")
            Return (False)
        End Try
        Try
            objFileObject.CopyFile(strFileTMP, conf.Read("pathbd"), True)
        Catch
            MsgBox("No es posible cambiar la contraseña." & vbNewLine & "Error 99", MsgBoxStyle.Exclamation, "Cambio Contraseña")
            Return (False)
        End Try
        Kill(strFileTMP)
        ' The stored password is updated only once the new file is in place.
        _password = newPass
        MsgBox("La contraseña a sido modificada con exito." & vbNewLine & "La aplicación se cerrará, para que surta efecto los cambios.", MsgBoxStyle.Information)
        Return (True)
    End Function
    Public Function getPass() As String
        Return (_password)
    End Function
    ''' <summary>
    ''' Returns 0 when a connection opens with pass, otherwise the error number; only success
    ''' replaces the stored password.
    ''' </summary>
    Public Function esContraseña(ByVal pass As String) As Long
        Dim dbConexion As New OleDbConnection()
        Dim conf As New clsConfig
        Try
            dbConexion = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
              "Data Source=" & conf.Read("pathbd") & _
              ";Jet OLEDB:Database Password=" & pass & ";")
            dbConexion.Open()
            _password = pass
            dbConexion.Close()
            Return (0)
        Catch
            Return (Err.Number)
        End Try
    End Function

End Class
