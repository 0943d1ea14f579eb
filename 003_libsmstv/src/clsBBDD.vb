' Runs SQL against a Jet database through OLE DB and keeps the adapter of the latest query so that
' edited rows can be written back. conectar opens the connection using the "pathbd" setting and
' records it in the shared Conexiones list. Consulta and Consulta2 fill a dataset2 and close the
' connection again, and Actualizar pushes that dataset's changes through the kept adapter. Each
' dataset2 points back to the clsBBDD that filled it, so row wrappers can save without holding the
' clsBBDD themselves.
Imports System.Data.OleDb
Public Class dataset2
    Inherits DataSet
    ''' <summary>
    ''' Consulta and Consulta2 set this back-reference so that code holding only a row can reach
    ''' Actualizar on the adapter that loaded it.
    ''' </summary>
    Public DB As clsBBDD

End Class


Public Module Conexiones
    ''' <summary>
    ''' conectar adds each connection it opens here.
    ''' </summary>
    Public conexiones As New Collection
End Module
Public Class clsBBDD

    Public cn As New OleDbConnection
    Private cmd As OleDbCommandBuilder
    Private da As OleDbDataAdapter
    Private ds As dataset2
    Public errorConexion As Boolean

    Public Function conectar() As OleDbConnection
        Dim Conf As New clsConfig

        ' An open connection is reused as it is, and only a closed one is replaced by a new one.
        If cn.State = ConnectionState.Closed Then

            Try
                Dim UtilidadesAccess As New UtilAccess
                cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Conf.Read("pathbd") & ";Jet OLEDB:Database Password=" & UtilidadesAccess.getPass & ";")
                cn.Open()
                Conexiones.conexiones.Add(cn)
            Catch
                errorConexion = True
            End Try
        End If
        Return cn

    End Function

    Public Function Cerrar()
        cn.Close()
    End Function

    Public Function Consulta(ByVal sql As String) As DataSet
        conectar()
        Try
            ds = New dataset2
            da = New OleDbDataAdapter(sql, cn)
            ' The builder stays attached to the kept adapter so that Actualizar can derive INSERT,
            ' UPDATE and DELETE statements from this SELECT, which needs the table's primary key.
            cmd = New OleDbCommandBuilder(da)
            ds.DB = Me
            da.Fill(ds)
        Catch
            ' Any error, such as bad SQL, ends as Nothing instead of an exception.
            cn.Close()
            Return Nothing
        End Try

        cn.Close()
        Return ds
    End Function

    ''' <summary>
    ''' Works like Consulta, except that a failing Fill raises to the caller after the connection is
    ''' closed.
    ''' </summary>
    Public Function Consulta2(ByVal sql As String) As DataSet
        conectar()

        ds = New dataset2
        da = New OleDbDataAdapter(sql, cn)
        cmd = New OleDbCommandBuilder(da)
        ds.DB = Me
        Try
            da.Fill(ds)
        Finally
            cn.Close()
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Applies changes of the dataset from this object's latest query; exceptions are caught, and
    ''' the result says whether the changes were written.
    ''' </summary>
    Public Function Actualizar() As Boolean
        Try
            ' The adapter reopens the closed connection for the update and writes every changed
            ' row in ds, not only one.
            da.Update(ds)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function versionBBDD() As String

        Try

            ' For example, a config row with clave 'bbddVersion' and valor '3' gives "3". No row,
            ' a failed query or a null valor, which fails the String conversion, gives "".
            Dim version As DataSet = Consulta("Select * from config where clave='bbddVersion'")
            If version Is Nothing Then Return ""
            If version.Tables(0).Rows.Count = 0 Then Return ""
            Return version.Tables(0).Rows(0).Item("valor")
        Catch
            Return ""
        End Try

    End Function

End Class
