' A user control that lists recent messages for one window from the mensajes table and refreshes
' them on a timer. It lets the operator delete the selected messages, add their senders to the
' blacklist, or copy their numbers into another window's recipient list. cargar sets the window id
' that every query filters on, loads the list and enables Timer1, so it should run before the list
' is used; until then the id stays 1. cargarLista is the only loader and runs again after
' deletions, on each timer tick and when the row-count box loses focus. Each row keeps its
' idmensaje in Tag, and the text "Directo" in the mobile column marks rows that have no number.
Partial Public Class usrMensajes

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub cargar(ByVal idWindow As Long)

        ' The id is stored before the load because the query in cargarLista filters on it.
        Me._idWindow = idWindow
        Call cargarLista()
        Timer1.Enabled = True


    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' All three buttons act on the selection, so they share one enabled state.
        btnEliminar.Enabled = (ListView1.SelectedItems.Count > 0)
        btnListaNegra.Enabled = btnEliminar.Enabled
        btnSendSMS.Enabled = btnEliminar.Enabled

    End Sub
    Private _idWindow As Long = 1
    Private Sub cargarLista()
        ListView1.Items.Clear()
        Dim db As New libsmstv.clsBBDD
        Dim dsmensajes As DataSet
        Dim DR1 As DataRow
        Dim li As ListViewItem
        With db
            ' The row limit comes from NumericUpDown2, so a value of 50 with window 3 builds
            ' "Select top 50 * from mensajes where idwindow=3 order by aparecido,fecha desc". Rows
            ' are sorted on aparecido first and only then by newest fecha.
            dsmensajes = .Consulta("Select top " & CStr(NumericUpDown2.Value) & " * from mensajes where idwindow=" & _idWindow & " order by aparecido,fecha desc")
            ' When the query returns nothing, the list stays empty because it was cleared above.
            If dsmensajes Is Nothing Then Exit Sub
            For Each DR1 In dsmensajes.Tables(0).Rows
                li = ListView1.Items.Add(CStr(DR1("fecha")))
                ' A movil of 0 means the message has no sender number.
                If DR1("movil") = 0 Then
                    li.SubItems.Add("Directo")
                Else : li.SubItems.Add(DR1("movil"))
                End If
                li.SubItems.Add(DR1("mensaje"))
                ' Only messages already shown get a fourth column with their send date, so other
                ' rows have just three subitems.
                If DR1("aparecido") Then
                    li.SubItems.Add(CStr(DR1("fechaenvio")))
                End If
                ' The id in Tag is what the delete uses to find the row.
                li.Tag = DR1("idmensaje")
                li = Nothing
            Next
        End With
        db = Nothing
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim cadena As String = "Se va a proceder a eliminar "
        If ListView1.SelectedItems.Count = 0 Then
            btnEliminar.Enabled = False
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 1 Then
            cadena = cadena & "1 mensaje."
        Else : cadena = cadena & ListView1.SelectedItems.Count & " mensajes."
        End If
        ' Any answer other than Yes cancels before the database is touched.
        If MsgBox(cadena & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim db As New libsmstv.clsBBDD
        Dim li As ListViewItem
        For Each li In ListView1.SelectedItems
            ' One delete statement runs for each selected item, keyed by its Tag.
            db.Consulta("delete from mensajes where idmensaje=" & li.Tag)
        Next
        db = Nothing
        ' Reloading removes the deleted rows from view.
        Call cargarLista()
    End Sub

    Private Sub usrMensajes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ToolTip1.SetToolTip(Me.ListView1, "Historico con los últimos mensajes." & vbCrLf & "En el campo 'Móvil' aparecera el valor 'Directo' cuando el mensaje se enviará desde el apartado administración." & vbCrLf & "Fecha Envio, corresponde a la fecha en la que el mensaje aparecio en la ventana de SMS Tv, siendo nulo cuando su aparicion no se hubiese realizado.")
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "Tiempo en segundos en el que el listado refrescará sus datos.")
        Me.ToolTip1.SetToolTip(Me.NumericUpDown2, "Número de mensajes mostrados por pantalla.")
        Me.ToolTip1.SetToolTip(Me.btnEliminar, "Eliminará los mensajes seleccionados en la lista.")


    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Converts seconds to milliseconds, so a value of 5 gives 5000.
        Timer1.Interval = NumericUpDown1.Value * 1000
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' BeginUpdate and EndUpdate around the reload stop the list from repainting for every item
        ' it adds.
        ListView1.BeginUpdate()
        Call cargarLista()
        ListView1.EndUpdate()


    End Sub

    Private Sub NumericUpDown2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown2.Leave
        ' Reloads only when focus leaves the box, not on every change to the value.
        Call cargarLista()


    End Sub

    Private Sub btnListaNegra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListaNegra.Click
        Dim cadena As String = "Se va a proceder a enviar "
        If ListView1.SelectedItems.Count = 0 Then
            btnEliminar.Enabled = False
            Exit Sub
        End If
        If ListView1.SelectedItems.Count = 1 Then
            cadena = cadena & "1 móvil a las lista negra."
        Else : cadena = cadena & ListView1.SelectedItems.Count & " móviles a las lista negra."
        End If
        If MsgBox(cadena & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Dim db As New libsmstv.clsBBDD
        Dim li As ListViewItem
        Dim lanegra As libsmstv.ListaNegra
        For Each li In ListView1.SelectedItems
            ' A direct message has no number to block.
            If li.SubItems(1).Text = "Directo" Then Continue For
            ' For each selected row that has a number, a ListaNegra is built from that number, its
            ' movil field is set and update is called.
            lanegra = New libsmstv.ListaNegra(li.SubItems(1).Text)
            lanegra.DR("movil") = li.SubItems(1).Text()
            lanegra.update()
        Next
        db = Nothing


    End Sub

    Private Sub btnSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendSMS.Click
        Dim lisubitem As ListViewItem
        Dim cadena As String
        For Each lisubitem In ListView1.SelectedItems
            ' Each number is followed by "; ", so numbers 600 and 700 give "600; 700; ".
            If lisubitem.SubItems(1).Text = "Directo" Then Continue For
            cadena = cadena & lisubitem.SubItems(1).Text & "; "
        Next
        ' This expects the parent form to be frmMain, with a usrWindow as the first control in
        ' Panel2.
        Dim ventana As usrWindow = CType(Me.ParentForm, frmMain).Panel2.Controls.Item(0)

        ' An empty box is replaced, a box ending in ";" is appended to directly, and any other
        ' text gets "; " first, so "600" plus "700; " becomes "600; 700; ".
        If ventana.txtListamoviles.Text.Trim = "" Then
            ventana.txtListamoviles.Text = cadena
        ElseIf ventana.txtListamoviles.Text.Trim.EndsWith(";") Then
            ventana.txtListamoviles.Text = ventana.txtListamoviles.Text & cadena
        Else : ventana.txtListamoviles.Text = ventana.txtListamoviles.Text & "; " & cadena
        End If
        ' Switches the target window to the tab that holds the number list.
        ventana.TabControl1.SelectedTab = ventana.TabPage9
        ventana = Nothing
    End Sub

End Class
