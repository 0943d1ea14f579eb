Imports libsmstv

''' <summary>
''' Adds a fixed message (a row of ganchos) to the profile _idWindow, or edits the row Id.
''' </summary>
Public Class fmrGancho
    Public _idWindow As Long
    Public Id As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub fmrGancho_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Id = 0 Then Exit Sub
        With New Gancho(Id)
            If .DR Is Nothing Then Exit Sub
            txtMensaje.Text = .DR("mensaje").ToString
            If Not IsDBNull(.DR("delay")) Then numDelay.Value = Math.Max(numDelay.Minimum, Math.Min(numDelay.Maximum, CDec(.DR("delay"))))
        End With
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If txtMensaje.Text.Trim = "" Then
            MsgBox("Especifique un texto.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With New Gancho(Id)
            If Id = 0 Then .DR("idwindow") = _idWindow
            .DR("mensaje") = txtMensaje.Text
            .DR("delay") = numDelay.Value
            .update()
        End With
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub
End Class
