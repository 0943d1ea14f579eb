Partial Public Class usrListView
    Inherits System.Windows.Forms.ListView

    Private Sub InitializeComponent()
        Me.FullRowSelect = True
        Me.HideSelection = False
        Me.View = System.Windows.Forms.View.Details
    End Sub
End Class
