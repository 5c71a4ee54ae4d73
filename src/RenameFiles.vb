' SKELETON: to be written (see the issue that names this form).
Public Class RenameFiles
    Inherits System.Windows.Forms.Form
End Class
