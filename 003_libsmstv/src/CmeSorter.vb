''' <summary>
''' Sorts the items of a ListView on one column, compared as text, number or date. Each program's
''' usrListView sets a new one on every column click.
''' </summary>
Public Class CmeSorter
    Implements IComparer

    Public Enum colType
        colText
        colNumber
        colDate
    End Enum

    Private ReadOnly _column As Integer
    Private ReadOnly _type As colType
    Private ReadOnly _order As SortOrder

    Public Sub New(ByVal column As Integer, ByVal type As colType, ByVal order As SortOrder)
        _column = column
        _type = type
        _order = order
    End Sub

    ''' <summary>
    ''' A missing cell or one that doesn't parse as the column's type sorts first. Descending
    ''' order reverses the result; SortOrder.None sorts ascending.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim a As String = Cell(x), b As String = Cell(y)
        Dim r As Integer
        Select Case _type
            Case colType.colNumber
                Dim na, nb As Double
                r = Nullable.Compare(If(Double.TryParse(a, na), na, CType(Nothing, Double?)), If(Double.TryParse(b, nb), nb, CType(Nothing, Double?)))
            Case colType.colDate
                Dim da, db As Date
                r = Nullable.Compare(If(Date.TryParse(a, da), da, CType(Nothing, Date?)), If(Date.TryParse(b, db), db, CType(Nothing, Date?)))
            Case Else
                r = String.Compare(a, b, StringComparison.CurrentCultureIgnoreCase)
        End Select
        Return If(_order = SortOrder.Descending, -r, r)
    End Function

    Private Function Cell(ByVal item As Object) As String
        Dim it As ListViewItem = CType(item, ListViewItem)
        If _column < it.SubItems.Count Then Return it.SubItems(_column).Text
        Return ""
    End Function
End Class
