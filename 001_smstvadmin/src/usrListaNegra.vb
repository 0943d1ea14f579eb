''' <summary>
''' Shows the mobile numbers held in libsmstv.ListasNegras in ListView1 and lets the user add or
''' delete numbers. Each item's Tag keeps its number, which is used to build the ListaNegra for
''' deletion. After every add or delete the list is rebuilt from the source with cargarlista, so the
''' view shows the stored data rather than local edits.
''' </summary>
Public Class usrListaNegra
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub usrListaNegra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call cargarlista()
    End Sub
    Private Sub cargarlista()
        ListView1.Items.Clear()
        Dim ln As libsmstv.ListaNegra
        Dim lns As New libsmstv.ListasNegras
        For Each ln In lns
            ' The item text and the Tag both come from the "movil" field, and deletion reads only
            ' the Tag.
            With ListView1.Items.Add(ln.DR("movil"))
                .Tag = ln.DR("movil")
            End With
        Next
        lns = Nothing
        ln = Nothing

    End Sub


    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' The delete button is enabled only while something is selected.
        btnEliminar.Enabled = (ListView1.SelectedItems.Count > 0)
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminar.Click
        Dim msj As String = "Se va a proceder a eliminar "
        Dim it As ListViewItem
        Dim ln As libsmstv.ListaNegra

        ' This guard also disables the button again if it was left enabled with no selection.
        If ListView1.SelectedItems.Count = 0 Then
            btnEliminar.Enabled = False
            Exit Sub
        ElseIf ListView1.SelectedItems.Count = 1 Then
            msj &= "1 móvil de la lista."
        Else
            msj &= CStr(ListView1.SelectedItems.Count) & " móviles de la lista."
        End If
        If MsgBox(msj & vbCrLf & "¿Desea continuar?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        For Each it In ListView1.SelectedItems
            ' Each selected number gets a ListaNegra built from its Tag, and delete() is called on
            ' it.
            ln = New libsmstv.ListaNegra(CType(it.Tag, String))
            ln.delete()
            ListView1.Items.Remove(it)
        Next
        cargarlista()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim s As String = InputBox("Intruduzca el número de móvilque desee introducir en la lista negra." & vbCrLf & "Recuerde que deberá de introcucirlo en formato internacional (ej: para España: 0034xxxxxxx)", "Nuevo móvil en lista negra")
        s = s.Trim
        ' After trimming, the input must be exactly 13 digits with no plus sign or spaces, for
        ' example 0034 followed by nine digits. A cancelled InputBox gives an empty string, which
        ' fails the pattern.
        If Not s Like "[0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9][0-9]" Then MsgBox("Formato incorrecto.", MsgBoxStyle.Exclamation) : Exit Sub
        Dim ln As libsmstv.ListaNegra
        ln = New libsmstv.ListaNegra(s)
        ' The number is passed to the constructor and is also written into the row before update()
        ' stores it.
        ln.DR("movil") = s
        ln.update()
        cargarlista()
    End Sub

    ''' <summary>
    ''' Button1 only reloads the list from the source.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        cargarlista()
    End Sub
End Class
