' SKELETON: to be written (issue 6).
Partial Class FormStabilo
    Private Sub InitializeComponent()
    End Sub
End Class
