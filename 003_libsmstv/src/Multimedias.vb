''' <summary>
''' Holds a Multimedia wrapper for every multimedia row whose idwindow matches, all sharing the
''' DataSet of one query; the other members are Multimedia-typed pass-throughs to CollectionBase's
''' List.
''' </summary>
Public Class MultiMedias
    Inherits CollectionBase

    Public Sub New(ByVal idWindow As Long)
        Dim objDB As clsBBDD = New clsBBDD()
        Dim vDs As DataSet = objDB.Consulta("select * from multimedia where idwindow=" & idWindow)
        ' When Consulta returns Nothing the collection is left empty.
        If vDs Is Nothing Then
            Exit Sub
        End If
        Dim vdr As DataRow
        For Each vdr In vDs.Tables(0).Rows
            Dim m As New Multimedia(vdr)
            Me.Add(m)
        Next
    End Sub

    Public Function Add(ByVal objMultimedia As Multimedia) As Integer
        Return (List.Add(objMultimedia))
    End Function

    Public Function Contains(ByVal objMultimedia As Multimedia) As Boolean
        Return (List.Contains(objMultimedia))
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal objMultimedia As Multimedia)
        List.Insert(index, objMultimedia)
    End Sub

    Default Property Item(ByVal index As Integer) As Multimedia
        Get
            ' Items are stored as Object and cast back; an index outside 0 to Count-1 throws
            ' ArgumentOutOfRangeException.
            Return (CType(List.Item(index), Multimedia))
        End Get
        Set(ByVal Value As Multimedia)
            List.Item(index) = Value
        End Set
    End Property

    Public Sub Remove(ByVal objMultimedia As Multimedia)
        List.Remove(objMultimedia)
    End Sub

End Class
