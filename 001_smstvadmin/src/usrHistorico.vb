''' <summary>
''' Lists the responses recorded for one window, newest first, showing each response's fecha and how
''' many respuestasmovil rows are linked to it. cargar builds the query for the stored window id,
''' runs it through clsBBDD and keeps each response's id in the item's Tag. Activating a row or
''' pressing Button2 passes that Tag to frmHistorico, and Button1 reruns cargar with the same window
''' id.
''' </summary>
Public Class usrHistorico
    Inherits System.Windows.Forms.UserControl
    Private _idWindow As Long
    Private Sub usrHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub cargar(ByVal idWindow As Long)
        _idWindow = idWindow
        Dim SQL As String
        Dim n As DataRow
        Dim i As ListViewItem
        Dim r As DataSet
        UsrListView1.Items.Clear()
        ' The join in the where clause leaves out responses that have no respuestasmovil rows. A
        ' response with three linked rows shows a count of 3.
        SQL = "Select re.idrespuesta as ide, re.fecha as fecha, count(remo.idrespuesta) as n " & _
            "from respuestas as re, respuestasmovil as remo " & _
            "where re.idwindow=" & _idWindow & " and re.idrespuesta=remo.idrespuesta " & _
            "Group By re.idrespuesta, re.fecha " & _
            "Order By re.fecha desc"

        Dim bd As New libsmstv.clsBBDD
        r = bd.Consulta(SQL)
        ' When the query returns Nothing, the list stays empty because it was cleared above.
        If r Is Nothing Then Exit Sub
        For Each n In r.Tables(0).Rows
            i = UsrListView1.Items.Add(CStr(n("fecha")))
            i.SubItems.Add(n("n"))
            i.Tag = n("ide")
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        cargar(_idWindow)
    End Sub

    Private Sub UsrListView1_Activo(ByVal lt As System.Windows.Forms.ListViewItem) Handles UsrListView1.Activo
        Dim f As New frmHistorico
        f.Id = lt.Tag
        f.ShowDialog()
    End Sub

    Private Sub UsrListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UsrListView1.SelectedIndexChanged
        ' Button2 is enabled only when exactly one item is selected.
        Button2.Enabled = UsrListView1.SelectedItems.Count = 1
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Errors such as indexing an empty selection are skipped, so the handler carries on to the
        ' next statement.
        On Error Resume Next
        Dim f As New frmHistorico
        f.Id = UsrListView1.SelectedItems(0).Tag
        f.ShowDialog()
    End Sub
End Class
