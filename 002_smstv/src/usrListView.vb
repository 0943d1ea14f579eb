' Sorts the list by the clicked column, choosing number, date or text comparison from the column's
' contents, and raises Activo with the single selected item when the user double-clicks or presses
' Enter.
Partial Public Class usrListView

    ''' <summary>
    ''' Raised only when exactly one item is selected; with none or several selected nothing is
    ''' raised.
    ''' </summary>
    Public Event Activo(ByVal lt As System.Windows.Forms.ListViewItem)

    Public Sub AutoSizeColumn()
        Dim col As ColumnHeader
        For Each col In Me.Columns
            ' A width of -1 makes WinForms size each column to fit its longest item text.
            col.Width = -1
        Next
    End Sub
    Private Sub usrListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles MyBase.ColumnClick
        ' Assigning a new sorter makes the ListView re-sort its items at once, using the type
        ' detected for this column.
        Me.ListViewItemSorter = New CmeSorter(e.Column, DetectColumnType(Me, e.Column), Me.Sorting)
    End Sub
    Public Function DetectColumnType(ByVal theListView As ListView, _
    ByVal columnIndex As Integer) As CmeSorter.colType
        If theListView Is Nothing Then Return CmeSorter.colType.colText
        ' A null list or a negative index falls back to plain text sorting.
        If columnIndex < 0 Then Return CmeSorter.colType.colText


        Dim item As ListViewItem
        Dim subIt As String
        Dim iDate As Int32
        Dim iNum As Int32
        Dim dtX As Date
        Dim dblX As Double

        Try
            theListView.Cursor = Cursors.WaitCursor

            ' ------------------------------------------------------------------------
            ' determinar si la columna seleccionada tiene valores fecha, numericos, o texto.
            ' ------------------------------------------------------------------------
            For Each item In theListView.Items
                ' Rows with too few subitems for this column are skipped, as are empty cells
                ' below.
                If columnIndex < item.SubItems.Count Then
                    subIt = item.SubItems(columnIndex).Text
                    If Len(subIt) > 0 Then

                        ' The first non-empty cell fixes the column's kind; for example "3" then
                        ' "x" gives iNum = 1, then "x" fails Double.Parse and the column becomes
                        ' text.
                        If iNum > 0 Then
                            Try
                                dblX = Double.Parse(subIt)
                            Catch : Return CmeSorter.colType.colText
                            End Try
                        ElseIf iDate > 0 Then
                            Try
                                dtX = Date.Parse(subIt)
                            Catch : Return CmeSorter.colType.colText
                            End Try
                        Else
                            ' if subitem is a number
                            Try
                                dblX = Double.Parse(subIt)
                                iNum = iNum + 1
                            Catch
                                ' A cell that is not a number is tried as a date; a cell that is
                                ' neither makes the column text.
                                Try
                                    dtX = Date.Parse(subIt)
                                    iDate = iDate + 1
                                Catch
                                    Return CmeSorter.colType.colText
                                End Try
                            End Try
                        End If

                    End If
                End If
            Next
            ' si todos son numeros -> sort as numbers; if all dates -> sort as dates
            If iDate > 0 Then Return CmeSorter.colType.colDate
            If iNum > 0 Then Return CmeSorter.colType.colNumber

            ' Reached when every cell is empty or skipped.
            Return CmeSorter.colType.colText
        Finally
            ' Restores the cursor on every exit, including the early returns inside the loop.
            theListView.Cursor = Cursors.Default
        End Try

    End Function


    Private Sub usrListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        If Me.SelectedItems.Count = 1 Then
            RaiseEvent Activo(Me.SelectedItems.Item(0))
        End If
    End Sub
    Private Sub usrListView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter does the same as a double-click.
        If e.KeyChar = ControlChars.Cr Then
            If Me.SelectedItems.Count = 1 Then
                RaiseEvent Activo(Me.SelectedItems.Item(0))
            End If
        End If
    End Sub
End Class
