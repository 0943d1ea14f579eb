''' <summary>
''' Entries of one window only; each row goes through the DataRow constructor of publicidad.
''' </summary>
Public Class publicidads
    Inherits CollectionBase
    ''' <summary>
    ''' Loads at construction: idWindow is appended to the SQL text as a number, and a window with
    ''' no rows gives an empty collection.
    ''' </summary>
    Public Sub New(ByVal idWindow As Long)
        Dim db As New clsBBDD
        Dim ds As DataSet = db.Consulta("select * from publicidad where idWindow=" & idWindow)
        ' A failed query leaves the collection empty.
        If ds Is Nothing Then Exit Sub
        ' Only the first table of the returned DataSet is read.
        For Each fil As DataRow In ds.Tables(0).Rows
            Dim ob As New publicidad(fil)
            ' Goes through the typed Add below, so the list holds only publicidad objects.
            Add(ob)
        Next

    End Sub

    Public Function Add(ByVal objPublicidad As publicidad) As Integer
        Return List.Add(objPublicidad)
    End Function

    Public Function Contains(ByVal objPublicidad As publicidad) As Boolean
        Return List.Contains(objPublicidad)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal objPublicidad As publicidad)
        List.Insert(index, objPublicidad)
    End Sub

    Default Public Property Item(ByVal index As Integer) As publicidad
        Get
            ' Casts back from the untyped list; an index outside the range throws.
            Return CType(List.Item(index), publicidad)
        End Get
        Set(ByVal Value As publicidad)
            List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal objPublicidad As publicidad)
        ' Removes the first element equal to objPublicidad.
        List.Remove(objPublicidad)
    End Sub

End Class
