''' <summary>
''' Shows a form that stays on top, passes a window id, height and time to its embedded viewer
''' control, and moves back to the screen's top-left corner whenever it is resized.
''' </summary>
Public Class frmMultimedia

    Sub cargar(ByVal win As Long, ByVal width As Integer, ByVal height As Integer, ByVal time As Byte)
        Me.TopMost = True
        UsrVisorMultimedia1.Height = height
        UsrVisorMultimedia1._idWindow = win
        ' Height and window id are set before this call, so the viewer already holds them when it
        ' loads.
        UsrVisorMultimedia1.Cargar(time)
    End Sub

    Private Sub frmMultimedia_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Top = 0
        Me.Left = 0
    End Sub

    Private Sub frmMultimedia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
