' Declares three public form buttons with WithEvents, so methods of this partial class can handle
' their events through Handles clauses.
Partial Public Class FormAutoCount
    Inherits System.Windows.Forms.Form

    Public WithEvents ButtonSwitchAutoManual As System.Windows.Forms.Button
    Public WithEvents ButtonCloseWindow As System.Windows.Forms.Button
    Public WithEvents ButtonOKWindow As System.Windows.Forms.Button

End Class
