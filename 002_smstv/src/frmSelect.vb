''' <summary>
''' Lists the profiles (windows) for the one to show; a double click or Enter on one raises Abrir
''' with its idwindow.
''' </summary>
Public Class frmSelect
    Public Event Abrir(ByVal idWindow As Long)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListView1.Items.Clear()
        For Each w As libsmstv.Ventana In New libsmstv.Ventanas
            ListView1.Items.Add(w.DR("name").ToString).Tag = w.DR("idwindow")
        Next
    End Sub

    Private Sub ListView1_Activo(ByVal lt As System.Windows.Forms.ListViewItem) Handles ListView1.Activo
        RaiseEvent Abrir(CLng(lt.Tag))
    End Sub
End Class
