''' <summary>
''' Wraps rows of the listanegra table, which are keyed by the text in movil, for load, edit and
''' save, and loads the whole table into a typed collection. A number with no row gives a new row
''' held apart until update adds it. update and delete save through the clsBBDD linked from the
''' row's dataset2. Items loaded together share one dataset, so saving one also writes the others'
''' pending edits.
''' </summary>
Public Class ListaNegra
    Private vdr As DataRow
    Private EsNuevo As Boolean
    Public Sub New(ByVal id As String)
        Dim db As New clsBBDD
        ' The number is put in double quotes, and any quote inside it is doubled: 12"3 becomes
        ' movil="12""3".
        Dim ds As DataSet = db.Consulta("select * from listanegra where movil=""" & Replace(id, """", """""") & """")
        If ds Is Nothing Then Exit Sub
        ' If the number appears in more than one row, or the query fails, vdr stays Nothing.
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
        ' The new row joins the table only on the first update, so the adapter inserts it once.
        If EsNuevo Then vdr.Table.DataSet.Tables(0).Rows.Add(vdr) : EsNuevo = False
        CType(vdr.Table.DataSet, dataset2).DB.Actualizar()
    End Sub

    Public Sub delete()
        Dim ds As dataset2 = vdr.Table.DataSet
        ' The row is only marked; Actualizar removes it from the database.
        vdr.Delete()
        ds.DB.Actualizar()
    End Sub

End Class

Public Class ListasNegras
    Inherits CollectionBase
    Public Sub New()
        Dim db As New clsBBDD
        ' A failed query leaves the collection empty instead of raising.
        Dim ds As DataSet = db.Consulta("select * from listanegra")
        If ds Is Nothing Then Exit Sub
        For Each fil As DataRow In ds.Tables(0).Rows
            Dim ob As New ListaNegra(fil)
            Add(ob)
        Next

    End Sub

    Public Function Add(ByVal objListaNegra As ListaNegra) As Integer
        Return List.Add(objListaNegra)
    End Function

    Public Function Contains(ByVal objListaNegra As ListaNegra) As Boolean
        Return List.Contains(objListaNegra)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal objListaNegra As ListaNegra)
        List.Insert(index, objListaNegra)
    End Sub

    Default Public Property Item(ByVal index As Integer) As ListaNegra
        Get
            Return CType(List.Item(index), ListaNegra)
        End Get
        Set(ByVal Value As ListaNegra)
            List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal objListaNegra As ListaNegra)
        List.Remove(objListaNegra)
    End Sub

End Class
