''' <summary>
''' A user control that shows the advertising images belonging to one window and lets the user add,
''' edit and delete them. Cargar must be called first: it stores the window id, which cargarlista
''' uses to fill the ListView, keeping each record's id in the item's Tag. Adding opens
''' fmrPublicidad and then starts Timer1, whose handler reloads the list, while editing reloads as
''' soon as the dialog closes.
''' </summary>
Public Class usrpublicidad

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property Activo() As Boolean
        Get
            Activo = chkActivo.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Any exception from setting the checkbox is swallowed, so the value is silently
            ' dropped if the control cannot take it.
            Try
                chkActivo.Checked = Value
            Catch
                'error - no esta cargado
            End Try
        End Set
    End Property
    Dim _Idwindow As Long
    Public Sub Cargar(ByVal idWindow As Long)
        _Idwindow = idWindow
        cargarlista()
    End Sub
    Private Sub usrpublicidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(chkActivo, "Marque esta casila si desea que la publicidad aparezca en la ventana.")
        ToolTip1.SetToolTip(ListView1, "Lista de imagenes publicitarias.")
    End Sub
    Private Sub cargarlista()
        Try
            ListView1.Items.Clear()
            ' The list is built from _Idwindow, so until Cargar sets it the id is 0.
            Dim Publicidads As New libsmstv.publicidads(_Idwindow)
            Dim publicidad As libsmstv.publicidad
            Dim it As Object
            For Each publicidad In Publicidads
                it = ListView1.Items.Add(publicidad.DR.Item("publicidad"))
                ' The edit and delete handlers read this Tag back to find the record.
                it.tag = publicidad.DR.Item("idpublicidad")
            Next
            Publicidads = Nothing
            publicidad = Nothing
        Catch ex As Exception
            MsgBox("Error al cargar la lista." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim frm As New fmrPublicidad
        frm._idWindow = _Idwindow
        frm.ShowDialog()
        System.Windows.Forms.Application.DoEvents()
        ' The list is reloaded later, by Timer1's handler, not here.
        Timer1.Enabled = True
    End Sub

    Private Sub ListView1_Activo(ByVal lt As System.Windows.Forms.ListViewItem) Handles ListView1.Activo
        Dim frm As New fmrPublicidad
        ' Only the first selected item is edited.
        frm.Id = ListView1.SelectedItems(0).Tag
        frm.ShowDialog()
        cargarlista()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        btnEliminar.Enabled = ListView1.SelectedItems.Count > 0
    End Sub
    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim msg As String = "Se va a proceder a eliminar "

        ' With no selection the button is disabled again and nothing is deleted.
        If ListView1.SelectedItems.Count = 0 Then
            btnEliminar.Enabled = False
            Exit Sub
        ElseIf ListView1.SelectedItems.Count = 1 Then
            msg &= "1 publicidad."
        Else
            ' With three items selected the prompt reads "Se va a proceder a eliminar 3
            ' publicidades."
            msg &= ListView1.SelectedItems.Count & " publicidades."
        End If
        If MsgBox(msg & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim it As ListViewItem
            Dim publicidad As libsmstv.publicidad
            For Each it In ListView1.SelectedItems
                publicidad = New libsmstv.publicidad(CLng(it.Tag))
                publicidad.delete()
                ListView1.Items.Remove(it)
            Next
        End If
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Switching the timer off first means each start gives a single reload.
        Timer1.Enabled = False
        cargarlista()
    End Sub
End Class
