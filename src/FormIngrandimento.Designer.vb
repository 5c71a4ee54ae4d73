<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIngrandimento
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ImmagineFormImmagineIngrandita = New System.Windows.Forms.PictureBox()
        CType(Me.ImmagineFormImmagineIngrandita, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImmagineFormImmagineIngrandita
        '
        Me.ImmagineFormImmagineIngrandita.Location = New System.Drawing.Point(0, 0)
        Me.ImmagineFormImmagineIngrandita.Name = "ImmagineFormImmagineIngrandita"
        Me.ImmagineFormImmagineIngrandita.Size = New System.Drawing.Size(462, 462)
        Me.ImmagineFormImmagineIngrandita.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImmagineFormImmagineIngrandita.TabIndex = 0
        Me.ImmagineFormImmagineIngrandita.TabStop = False
        '
        'FormIngrandimento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 469)
        Me.ControlBox = False
        Me.Controls.Add(Me.ImmagineFormImmagineIngrandita)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormIngrandimento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.ImmagineFormImmagineIngrandita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImmagineFormImmagineIngrandita As System.Windows.Forms.PictureBox
End Class
