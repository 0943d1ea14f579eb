''' <summary>
''' clsMensajeServer wraps a row of the mensajes table with the same load, update and delete pattern
''' used for the other tables: an unknown id gives a new row that update adds, and saving goes
''' through the clsBBDD linked from the row's dataset2. Mensaje is a plain record of strings with no
''' database link, and Mensajes is a typed list of them that callers fill themselves.
''' </summary>
Public Class clsMensajeServer
    Private vdr As DataRow
    Private EsNuevo As Boolean
    Public Sub New(ByVal id As Long)
        Dim db As New clsBBDD
        Dim ds As DataSet = db.Consulta("select * from mensajes where idmensaje=" & id)
        If ds Is Nothing Then Exit Sub
        ' Several matching rows or a failed query leave vdr as Nothing.
        If ds.Tables(0).Rows.Count = 1 Then
            vdr = ds.Tables(0).Rows(0)
        ElseIf ds.Tables(0).Rows.Count = 0 Then
            vdr = ds.Tables(0).NewRow
            EsNuevo = True
        End If
    End Sub

    Public Sub New(ByVal dr As DataRow)
        vdr = dr
    End Sub

    Public ReadOnly Property DR() As DataRow
        Get
            Return vdr
        End Get
    End Property

    Public Sub update()
        ' Adding the new row once, before Actualizar, makes the adapter insert it.
        If EsNuevo Then vdr.Table.DataSet.Tables(0).Rows.Add(vdr) : EsNuevo = False
        CType(vdr.Table.DataSet, dataset2).DB.Actualizar()
    End Sub

    Public Sub delete()
        Dim ds As dataset2 = vdr.Table.DataSet
        ' Only the mark is set here; Actualizar sends the DELETE.
        vdr.Delete()
        ds.DB.Actualizar()
    End Sub

End Class

''' <summary>
''' Every field, including fecha and id, is held as text.
''' </summary>
Public Class Mensaje
    Public codigo As String
    Public movil As String
    Public mensaje As String
    Public fecha As String
    Public id As String
End Class

''' <summary>
''' It has no loading constructor, so it stays empty until callers add items.
''' </summary>
Public Class Mensajes
    Inherits CollectionBase

    Public Function Add(ByVal objMensaje As Mensaje) As Integer
        Return List.Add(objMensaje)
    End Function

    Public Function Contains(ByVal objMensaje As Mensaje) As Boolean
        Return List.Contains(objMensaje)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal objMensaje As Mensaje)
        List.Insert(index, objMensaje)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Mensaje
        Get
            Return CType(List.Item(index), Mensaje)
        End Get
        Set(ByVal Value As Mensaje)
            List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal objMensaje As Mensaje)
        List.Remove(objMensaje)
    End Sub

End Class
