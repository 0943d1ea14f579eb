' Shows the fixed messages (ganchos) that belong to one window, and lets the user add, edit or
' delete them. Cargar stores the window id in _idWindow and then fills ListView1. Each row shows
' the mensaje field and keeps idgancho in its Tag, which the edit and delete handlers read back.
' Adding opens fmrGancho modally and then arms Timer1 to reload the list; editing reloads as soon
' as the dialog closes. Cargar has to run first so that _idWindow is set before either dialog is
' opened.
Imports libsmstv
Public Class usrGancho
    Inherits System.Windows.Forms.UserControl
    Private _idWindow As Long
    Public Property Activo() As Boolean
        Get
            Return chkActivo.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Any exception raised while setting the checkbox is swallowed, so the setter never
            ' fails.
            Try
                chkActivo.Checked = value
            Catch
            End Try
        End Set
    End Property

    Public Sub Cargar(ByVal idWindow As Long)
        _idWindow = idWindow
        cargarlista()
    End Sub

    Private Sub usrGancho_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(chkActivo, "Marque esta casilla si desea que aparezca los mensajes (Fijos) del listado en la ventana." & vbCrLf & "Estos mensajes apreceran en caso de que no exista nuevos mensajes.")
        ToolTip1.SetToolTip(ListView1, "Lista de mensajes fijos.")
    End Sub
    Private Sub cargarlista()
        Dim it As ListViewItem
        ListView1.Items.Clear()
        Dim r As libsmstv.Gancho
        Dim h As New libsmstv.Ganchos(_idWindow)
        For Each r In h
            it = ListView1.Items.Add(r.DR("mensaje"))
            ' The Tag keeps the idgancho value: the delete handler converts it with CLng, and the
            ' edit handler passes it to fmrGancho.Id.
            it.Tag = r.DR("idgancho")
        Next
        h = Nothing
        r = Nothing

    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim f As New fmrGancho
        f._idWindow = _idWindow
        f.ShowDialog()
        Timer1.Enabled = True
    End Sub

    Private Sub ListView1_Activo(ByVal lt As System.Windows.Forms.ListViewItem) Handles ListView1.Activo
        Dim f As New fmrGancho
        ' This reads the first selected item rather than the lt argument that the event supplies.
        f.Id = ListView1.SelectedItems(0).Tag
        f._idWindow = _idWindow
        f.ShowDialog()
        cargarlista()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        btnEliminar.Enabled = ListView1.SelectedItems.Count > 0
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim it As ListViewItem
        Dim msj As String = "Se va a proceder a eliminar "
        ' With nothing selected, the button is switched off again and nothing is deleted.
        If ListView1.SelectedItems.Count = 0 Then
            btnEliminar.Enabled = False
            Exit Sub
        ElseIf ListView1.SelectedItems.Count = 1 Then
            msj &= "1 gancho."
        Else
            msj &= ListView1.SelectedItems.Count & " ganchos."
        End If
        ' Any answer other than Yes cancels, so no records are deleted.
        If MsgBox(msj & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim g As Gancho
        For Each it In ListView1.SelectedItems
            '#Eliminar
            g = New Gancho(CLng(it.Tag))
            g.delete()
            ListView1.Items.Remove(it)
            '#Quitar del ListView
        Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer turns itself off first, so each time adding arms it, it fires exactly one
        ' reload.
        Timer1.Enabled = False
        cargarlista()
    End Sub
End Class
