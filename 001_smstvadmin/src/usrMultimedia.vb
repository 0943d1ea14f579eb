' A user control that lists the image and video files stored for one window and lets the user add
' or delete them. cargar sets the window id and fills the ListView through cargarlista, which the
' add, delete and refresh handlers call again after their changes. Each row's Tag holds the
' record's idmultimedia, which deletion reads back. HayMultimedia only mirrors CheckBox1.
Imports libsmstv

Public Class usrMultimedia

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Property HayMultimedia() As Boolean
        Get
            Return Me.CheckBox1.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.CheckBox1.Checked = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 1, so loading or adding before cargar is called works against window 1.
    ''' </summary>
    Public _idWindow As Long = 1
    Public Sub cargar(ByVal idWindow As Long)
        Me._idWindow = idWindow
        Me.cargarlista()

    End Sub

    Private Sub usrMultimedia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cargarlista()
        Dim u As Multimedia
        Dim uu As MultiMedias
        Dim i As System.Windows.Forms.ListViewItem

        ' An error while loading is shown, and the list keeps whatever rows were added before it.
        Try
            Me.ListView1.Items.Clear()
            uu = New MultiMedias(_idWindow)
            For Each u In uu
                ' Type 1 shows "imagen" with image index 0. Any other type shows "video" with
                ' image index idtipo - 1, so type 2 uses image 1.
                i = Me.ListView1.Items.Add(IIf(u.DR("idtipo") = 1, "imagen", "video"), u.DR("idtipo") - 1)
                i.SubItems.Add(u.DR("ruta"))
                i.Tag = u.DR("idmultimedia")
                i = Nothing
            Next
            uu = Nothing
            u = Nothing
        Catch ex As Exception
            MsgBox("Error al cargar la lista." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Keeps the delete button enabled only while at least one row is selected.
        Me.btnEliminar.Enabled = Me.ListView1.SelectedItems.Count > 0
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim i As System.Windows.Forms.ListViewItem
        Dim u As Multimedia
        Dim s As String = "Se va a proceder a eliminar "

        If Me.ListView1.SelectedItems.Count = 0 Then
            Me.btnEliminar.Enabled = False
            Exit Sub
        ElseIf Me.ListView1.SelectedItems.Count = 1 Then
            s &= "1 registro de la lista."
        Else
            s &= Me.ListView1.SelectedItems.Count & " registros de la lista."
        End If
        If MsgBox(s & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        ' Each selected row's record is deleted by the id in its Tag before the row leaves the
        ' list. The full reload afterwards rebuilds the list.
        For Each i In Me.ListView1.SelectedItems
            u = New Multimedia(CLng(i.Tag))
            u.delete()
            Me.ListView1.Items.Remove(i)
        Next
        Me.cargarlista()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.OpenFileDialog1.Filter = "Imagenes|*.gif;*.bmp;*.jpg;*.jpeg;*.png;*.wmf|Videos|*.avi;*.wmv;*.mpeg;*.mov"
        Me.OpenFileDialog1.ShowDialog(Me)
        Dim archivo, extension As String
        For Each archivo In Me.OpenFileDialog1.FileNames
            ' Takes the text after the last dot, in lower case, so "C:\a\Foto.JPG" gives "jpg".
            extension = archivo.Substring(archivo.LastIndexOf(".") + 1).ToLower()
            ' Each chosen file gets its own record, built with id 0, filled in, and saved by
            ' update.
            Dim u As New Multimedia(0)
            ' Only the listed image extensions get type 1. Anything else, including a name with no
            ' dot, is stored as type 2 (video).
            Select Case extension
                Case "gif", "bmp", "jpg", "jpeg", "png", "wmf"
                    u.DR("idtipo") = 1
                Case Else
                    u.DR("idtipo") = 2
            End Select
            u.DR("ruta") = archivo
            u.DR("idwindow") = Me._idWindow
            u.update()

        Next
        Me.cargarlista()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.cargarlista()
    End Sub

End Class
