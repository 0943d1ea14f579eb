''' <summary>
''' The word filters the display applies to each message (FiltrarMensaje): each row of filtros
''' replaces what matches its pattern (filtro) with its sustituir text. Activo is the config flag
''' HayFiltros that switches them all on or off; frmMain reads and saves it.
''' </summary>
Public Class usrFiltros
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property Activo() As Boolean
        Get
            Return chkActivo.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkActivo.Checked = Value
        End Set
    End Property

    Private Sub usrFiltros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargarlista()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from filtros; each item's Tag keeps its idfiltro.
    ''' </summary>
    Private Sub cargarlista()
        ListView1.Items.Clear()
        For Each f As libsmstv.Filtro In New libsmstv.Filtros
            With ListView1.Items.Add(f.DR("filtro").ToString)
                .SubItems.Add(f.DR("sustituir").ToString)
                .Tag = f.DR("idfiltro")
            End With
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        btnEliminar.Enabled = (ListView1.SelectedItems.Count > 0)
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        ' A cancelled or empty pattern adds nothing; the replacement may be empty, which removes
        ' what the pattern matches.
        Dim filtro As String = InputBox("Introduzca el texto o patrón que desee filtrar de los mensajes.", "Nuevo filtro")
        If filtro.Trim = "" Then Exit Sub
        Dim sustituir As String = InputBox("Introduzca el texto que sustituirá a '" & filtro & "'.", "Nuevo filtro")
        Dim f As New libsmstv.Filtro(0)
        f.DR("filtro") = filtro
        f.DR("sustituir") = sustituir
        f.update()
        cargarlista()
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        If MsgBox("Se va a proceder a eliminar " & ListView1.SelectedItems.Count & " filtro(s)." & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        For Each it As ListViewItem In ListView1.SelectedItems
            Call New libsmstv.Filtro(CLng(it.Tag)).delete()
        Next
        cargarlista()
    End Sub

    Private Sub btnRefrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefrescar.Click
        cargarlista()
    End Sub
End Class
