Imports libsmstv

''' <summary>
''' Adds an advert (a row of publicidad: an image file and its seconds on screen) to the profile
''' _idWindow, or edits the row Id.
''' </summary>
Public Class fmrPublicidad
    Public _idWindow As Long
    Public Id As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub fmrPublicidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Id = 0 Then Exit Sub
        With New publicidad(Id)
            If .DR Is Nothing Then Exit Sub
            txtImagen.Text = .DR("publicidad").ToString
            If Not IsDBNull(.DR("delay")) Then numDelay.Value = Math.Max(numDelay.Minimum, Math.Min(numDelay.Maximum, CDec(.DR("delay"))))
        End With
    End Sub

    Private Sub btnImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagen.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then txtImagen.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtImagen.Text.Trim = "" Then
            MsgBox("Seleccione una imagen.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With New publicidad(Id)
            If Id = 0 Then .DR("idwindow") = _idWindow
            .DR("publicidad") = txtImagen.Text
            .DR("delay") = numDelay.Value
            .update()
        End With
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub
End Class
