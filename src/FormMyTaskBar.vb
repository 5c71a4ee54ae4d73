' SKELETON: to be written (see the issue that names this form).
Public Class FormMyTaskBar
    Inherits System.Windows.Forms.Form
    Public Sub UpdateLabel2(ByVal Percentuale As Integer)
    End Sub
End Class
