Partial Class usrListView

    Private Sub InitializeComponent()
        FullRowSelect = True
        HideSelection = False
        View = System.Windows.Forms.View.Details
    End Sub

End Class
