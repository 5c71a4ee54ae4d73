' SKELETON: to be written (see the issue that names this form).
Public Class FormWizard4
    Inherits System.Windows.Forms.Form
End Class
