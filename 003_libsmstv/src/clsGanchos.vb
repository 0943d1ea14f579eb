''' <summary>
''' Wraps rows of the ganchos table for single-row load, edit and save, and loads the rows of one
''' idWindow into a typed collection. An id that matches no row gives a new row that is held apart
''' until update adds it. Both update and delete save through the clsBBDD linked from the row's
''' dataset2. Items loaded together share one dataset, so one item's save also sends the others'
''' pending edits.
''' </summary>
Public Class Gancho
    Private vdr As DataRow
    Private EsNuevo As Boolean
    Public Sub New(ByVal id As Long)
        Dim db As New clsBBDD
        Dim ds As DataSet = db.Consulta("select * from ganchos where idgancho=" & id)
        If ds Is Nothing Then Exit Sub
        ' Duplicate matches or a failed query leave vdr as Nothing, and later calls on this object
        ' then fail.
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
        ' The row is added only on the first update after creation. Later calls just push edits.
        If EsNuevo Then vdr.Table.DataSet.Tables(0).Rows.Add(vdr) : EsNuevo = False
        CType(vdr.Table.DataSet, dataset2).DB.Actualizar()
    End Sub

    Public Sub delete()
        Dim ds As dataset2 = vdr.Table.DataSet
        ' Delete only marks the row; the DELETE reaches the database through Actualizar.
        vdr.Delete()
        ds.DB.Actualizar()
    End Sub


End Class

Public Class Ganchos
    Inherits CollectionBase
    Public Sub New(ByVal idWindow As Long)
        Dim db As New clsBBDD
        ' Only the hooks whose idWindow equals the argument are loaded. A failed query leaves the
        ' collection empty.
        Dim ds As DataSet = db.Consulta("select * from ganchos where idWindow=" & idWindow)
        If ds Is Nothing Then Exit Sub
        For Each fil As DataRow In ds.Tables(0).Rows
            Dim ob As New Gancho(fil)
            Add(ob)
        Next

    End Sub

    Public Function Add(ByVal objGancho As Gancho) As Integer
        Return List.Add(objGancho)
    End Function

    Public Function Contains(ByVal objGancho As Gancho) As Boolean
        Return List.Contains(objGancho)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal objGancho As Gancho)
        List.Insert(index, objGancho)
    End Sub

    Default Public Property Item(ByVal index As Integer) As Gancho
        Get
            Return CType(List.Item(index), Gancho)
        End Get
        Set(ByVal Value As Gancho)
            List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal objGancho As Gancho)
        List.Remove(objGancho)
    End Sub

End Class
