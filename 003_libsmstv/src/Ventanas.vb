''' <summary>
''' Holds a Ventana wrapper for every row of the windows table, all sharing the DataSet of one
''' query; the other members are Ventana-typed pass-throughs to CollectionBase's List.
''' </summary>
Public Class Ventanas
    Inherits CollectionBase

    Public Sub New()
        Dim objDB As clsBBDD = New clsBBDD()
        Dim vDs As DataSet = objDB.Consulta("select * from windows")
        ' When Consulta returns Nothing the collection is left empty.
        If vDs Is Nothing Then
            Exit Sub
        End If
        Dim vdr As DataRow
        For Each vdr In vDs.Tables(0).Rows
            Dim m As New Ventana(vdr)
            Me.Add(m)
        Next
    End Sub

    Public Function Add(ByVal objVentana As Ventana) As Integer
        Return (List.Add(objVentana))
    End Function
    Public Function Contains(ByVal objVentana As Ventana) As Boolean
        Return (List.Contains(objVentana))
    End Function
    Public Sub Insert(ByVal index As Integer, ByVal objVentana As Ventana)
        List.Insert(index, objVentana)
    End Sub
    Default Property Item(ByVal index As Integer) As Ventana
        Get
            ' Items are stored as Object and cast back; an index outside 0 to Count-1 throws
            ' ArgumentOutOfRangeException.
            Return (CType(List.Item(index), Ventana))
        End Get
        Set(ByVal Value As Ventana)
            List.Item(index) = Value
        End Set
    End Property
    Public Sub Remove(ByVal objVentana As Ventana)
        List.Remove(objVentana)
    End Sub
End Class
