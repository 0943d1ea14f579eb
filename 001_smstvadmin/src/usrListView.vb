' Extends ListView so that clicking a column header sorts by that column, with the comparison type
' inferred from the column's contents. DetectColumnType scans the cells and picks number, date or
' text, and the click handler passes that choice, the column index and the current Sorting order
' to a new CmeSorter. The control also raises Activo with the single selected item.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Public Class usrListView
    Inherits ListView

#Region "DATOS MIEMBRO"

    Public Event Activo(ByVal lt As ListViewItem)

#End Region

#Region "METODOS"
    Public Sub AutoSizeColumn()
        Dim ch As ColumnHeader
        For Each ch In Me.Columns
            ' In WinForms a width of -1 sizes each column to its longest item text.
            ch.Width = -1
        Next
    End Sub

    Private Sub usrListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles MyBase.ColumnClick
        ' Sorting is passed as it stands and is not toggled here, so repeated clicks on the same
        ' column keep the same direction.
        Me.ListViewItemSorter = New CmeSorter(e.Column, DetectColumnType(Me, e.Column), Me.Sorting)
    End Sub
    ''' <summary>
    ''' The first non-empty cell fixes the candidate type, trying number before date, and every
    ''' later non-empty cell must parse as that type or the column falls back to text. For example,
    ''' "12", "", "7.5" gives number, but "12", "abc" returns text at the second row. Empty cells
    ''' and rows without that column are skipped. Parsing uses the current culture.
    ''' </summary>
    Public Function DetectColumnType(ByVal theListView As ListView, ByVal columnIndex As Integer) As CmeSorter.colType
        If theListView Is Nothing Then
            Return CmeSorter.colType.colText
        End If

        If columnIndex < 0 Then
            Return CmeSorter.colType.colText
        End If

        Dim tieneFecha As Integer = 0
        Dim tieneNumero As Integer = 0
        Dim item As ListViewItem
        Dim subitem As ListViewItem.ListViewSubItem
        Dim theNumber As Double
        Dim theDate As Date
        Dim txt As String

        Try
            ' The Finally block restores the cursor even when a Return leaves the loop early.
            theListView.Cursor = Cursors.WaitCursor
            For Each item In theListView.Items
                If columnIndex < item.SubItems.Count Then
                    subitem = item.SubItems(columnIndex)
                    txt = subitem.Text
                    If Len(txt) > 0 Then
                        If tieneNumero > 0 Then
                            Try
                                theNumber = Double.Parse(txt)
                            Catch
                                Return CmeSorter.colType.colText
                            End Try
                        ElseIf tieneFecha > 0 Then
                            Try
                                theDate = Date.Parse(txt)
                            Catch
                                Return CmeSorter.colType.colText
                            End Try
                        Else
                            Try
                                theNumber = Double.Parse(txt)
                                tieneNumero += 1
                            Catch
                                Try
                                    theDate = Date.Parse(txt)
                                    tieneFecha += 1
                                Catch
                                    Return CmeSorter.colType.colText
                                End Try
                            End Try
                        End If
                    Else
                    End If
                End If
            Next
            ' At most one counter can be non-zero, because once one is set the other branch is
            ' never tried. A column with no non-empty cells ends as text.
            If tieneFecha > 0 Then
                Return CmeSorter.colType.colDate
            ElseIf tieneNumero > 0 Then
                Return CmeSorter.colType.colNumber
            Else
                Return CmeSorter.colType.colText
            End If
        Finally
            theListView.Cursor = Cursors.Default
        End Try

    End Function

#End Region

#Region "SUCESOS"
    Private Sub usrListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        ' Activo fires only when exactly one item is selected, on a double click or on Enter.
        If Me.SelectedItems.Count = 1 Then
            RaiseEvent Activo(Me.SelectedItems(0))
        End If

    End Sub
    Private Sub usrListView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            If Me.SelectedItems.Count = 1 Then
                RaiseEvent Activo(Me.SelectedItems(0))
            End If
        End If

    End Sub

#End Region

End Class
