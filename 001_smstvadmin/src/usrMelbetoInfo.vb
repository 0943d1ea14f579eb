''' <summary>
''' The start page of the admin program (tab "Inicio"): what the program is and what each tab does.
''' </summary>
Public Class usrMelbetoInfo
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly lblInfo As New Label

    Public Sub New()
        MyBase.New()
        lblInfo.Dock = DockStyle.Fill
        lblInfo.Padding = New Padding(16)
        lblInfo.Font = New Font("Tahoma", 10.0!)
        lblInfo.Text = "SMS Tv - Administración" & vbCrLf & vbCrLf & _
            "Administrar Base de Datos: la base de datos que comparten la administración y SMS Tv, y su contraseña." & vbCrLf & _
            "Perfiles: las ventanas de SMS Tv, su presentación, mensajes, publicidad y envíos." & vbCrLf & _
            "Filtros: textos que se sustituyen en los mensajes." & vbCrLf & _
            "Plataformas Globales: la cuenta con la que se envían los SMS." & vbCrLf & _
            "Lista Negra: móviles cuyos mensajes no aparecen."
        Controls.Add(lblInfo)
    End Sub
End Class
