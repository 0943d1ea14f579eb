Module ModMain
    Dim frm2 As smstv.frmSelect
    Private Sub ChangePass(ByVal pass As String)

        Dim s As Long
        Dim obj As New libsmstv.UtilAccess

        s = obj.esContraseña(pass)

        obj = Nothing

        ' Only a result of 5 stops startup; any other value continues.
        If s = 5 Then
            MsgBox("Contraseña incorrecta", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Error de aautentificación")
            ' Application.Exit alone would return into main with no message loop running; End
            ' stops the process here.
            Application.Exit()
            End
        End If
    End Sub
    <STAThread()> _
    Public Sub main(ByVal Args() As String)
        Dim c As New libsmstv.clsConfig
        Dim crypt As libsmstv.clsCrypt

        ' lee el password
        If c.Read("passbd") = "" Then
            ' With no stored password, the check is made with an empty string.
            ChangePass("")
        Else
            crypt = New libsmstv.clsCrypt(libsmstv.clsCrypt.Providers.TripleDES)
            ChangePass(crypt.Decrypt(c.Read("passbd"), "<clave-passbd>"))
            crypt = Nothing
        End If
        c = Nothing

        ' Coge los parametros.
        If Args.Length = 4 Then
            ' Exactly four arguments open frmMultimedia directly. Any other count falls back to
            ' the profile lookup.
            Dim f As New smstv.frmMultimedia

            ' Abre el form Multimedia.
            f.cargar(Args(0), Args(1), Args(2), Args(3))
            f.ShowDialog()

            ' Reached only after the dialog closes, so closing it ends the program.
            Application.Exit()
        Else
            ' Si no hay parametros, Coge la ventana por defecto.
            Dim objs As New libsmstv.Ventanas

            ' Zero profiles shows a message, one profile opens directly, and more lets frmSelect
            ' raise Abrir.
            If objs.Count = 0 Then
                ' Si no hay ventanas mostrará el mensaje correspondientes.
                MsgBox("No hay ningún perfil Creado." & vbCrLf & "Acceda a la seción administración para crear uno.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            ElseIf objs.Count = 1 Then
                ' Si solo hay una, abre la ventana
                abrir(objs.Item(0).dr("idwindow"))
            Else
                ' Si hay más de una, ejecuta el frmSelect.
                frm2 = New smstv.frmSelect
                AddHandler frm2.Abrir, AddressOf abrir
                frm2.ShowDialog()
            End If
        End If

    End Sub
    Public Sub ReAbrir()
        ' Sirve para mostrar SELECT después de un CONFIGURAR.
        Dim objs As New libsmstv.Ventanas

        If objs.Count = 0 Then
            ' Si no hay ventanas mostrará el mensaje correspondiente.
            MsgBox("No hay ningún perfil Creado." & vbCrLf & "Acceda a la seción administración para crear uno.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
        ElseIf objs.Count = 1 Then
            ' Si solo hay una, abre la ventana
            abrir(objs.Item(0).dr("idwindow"))
        Else
            ' Si hay más de una, ejecuta el frmSelect.
            frm2 = New smstv.frmSelect
            AddHandler frm2.Abrir, AddressOf abrir
            frm2.ShowDialog()
        End If
    End Sub
    Private Sub abrir(ByVal idWindow As Long)
        ' abrir runs from inside frm2's modal loop, so frm2 is hidden rather than closed.
        If Not (frm2 Is Nothing) Then frm2.Hide()

        Dim ventana As Object = New libsmstv.Ventana(idWindow)
        ' A Tipo other than 0, 1 or 2 opens no form and goes straight to exit.
        Select Case ventana.dr("Tipo")
            Case 0
                Dim frm As New frmMain

                frm.idWindow = idWindow
                frm.ShowDialog()
            Case 1
                Dim frm As New frmScroll

                frm.idWindow = idWindow
                frm.ShowDialog()
            Case 2
                Dim frm As New frmEstatico

                frm.idWindow = idWindow
                frm.ShowDialog()
        End Select

        ' Closing the profile form always ends the program.
        Application.Exit()
    End Sub
End Module
