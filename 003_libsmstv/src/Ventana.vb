''' <summary>
''' Wraps one windows table row, loaded by id or handed in by Ventanas; update and delete write
''' through the row's dataset2 and return Actualizar's Boolean.
''' </summary>
Public Class Ventana
    Private vdr As System.Data.DataRow
    Private EsNuevo As Boolean

    Public Sub New(ByVal id As Long)
        Dim objDB As clsBBDD = New clsBBDD()
        Dim vDs As DataSet = objDB.Consulta("select * from windows where idwindow=" & id)
        If vDs Is Nothing Then
            Exit Sub
        End If

        ' With no match, several matches or a failed query, vdr stays Nothing and DR returns
        ' Nothing.
        If vDs.Tables(0).Rows.Count = 1 Then
            vdr = vDs.Tables(0).Rows(0)
        ElseIf vDs.Tables(0).Rows.Count = 0 Then

        End If
    End Sub

    Public Sub New(ByVal dr As System.Data.DataRow)
        vdr = dr
    End Sub

    Public ReadOnly Property DR() As System.Data.DataRow
        Get
            Return vdr
        End Get
    End Property

    Public Function update() As Boolean
        If EsNuevo Then

        End If
        Return CType(vdr.Table.DataSet, dataset2).DB.Actualizar()
    End Function

    Public Function delete() As Boolean
        Dim vDs1 As dataset2
        ' The implicit narrowing to dataset2 throws InvalidCastException if the row's DataSet is
        ' another type.
        vDs1 = vdr.Table.DataSet
        vdr.Delete()
        Return vDs1.DB.Actualizar()
    End Function
End Class
