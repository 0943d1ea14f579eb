Imports libsmstv

''' <summary>
''' Shows one send of respuestas (its date, text and log) with the numbers it went to, from
''' respuestasmovil.
''' </summary>
Public Class frmHistorico
    Public Id As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each r As DataRow In New clsBBDD().Consulta("Select * from respuestas").Tables(0).Rows
            If r("idrespuesta") = Id Then
                lblFecha.Text = r("fecha").ToString
                txtTexto.Text = r("texto").ToString
                txtLog.Text = r("log").ToString
            End If
        Next
        For Each r As DataRow In New clsBBDD().Consulta("select * from respuestasmovil").Tables(0).Rows
            If r("idrespuesta") = Id Then lstMoviles.Items.Add(r("movil"))
        Next
    End Sub
End Class
