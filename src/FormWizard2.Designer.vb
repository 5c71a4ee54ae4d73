<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizard2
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelIstruzioni = New System.Windows.Forms.Panel
        Me.IstruzioniRiga2 = New System.Windows.Forms.Label
        Me.PanelAvanzamento = New System.Windows.Forms.Panel
        Me.ButtonHistory = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButtonNext = New System.Windows.Forms.Button
        Me.ButtonBack = New System.Windows.Forms.Button
        Me.PanelCase = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LabelCase = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.PanelIstruzioni.SuspendLayout()
        Me.PanelAvanzamento.SuspendLayout()
        Me.PanelCase.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelIstruzioni
        '
        Me.PanelIstruzioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga2)
        Me.PanelIstruzioni.Location = New System.Drawing.Point(38, 15)
        Me.PanelIstruzioni.Name = "PanelIstruzioni"
        Me.PanelIstruzioni.Size = New System.Drawing.Size(380, 75)
        Me.PanelIstruzioni.TabIndex = 65
        '
        'IstruzioniRiga2
        '
        Me.IstruzioniRiga2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IstruzioniRiga2.Location = New System.Drawing.Point(6, 25)
        Me.IstruzioniRiga2.Name = "IstruzioniRiga2"
        Me.IstruzioniRiga2.Size = New System.Drawing.Size(365, 25)
        Me.IstruzioniRiga2.TabIndex = 50
        Me.IstruzioniRiga2.Text = "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx"
        Me.IstruzioniRiga2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelAvanzamento
        '
        Me.PanelAvanzamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAvanzamento.Controls.Add(Me.ButtonHistory)
        Me.PanelAvanzamento.Controls.Add(Me.Button1)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonNext)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonBack)
        Me.PanelAvanzamento.Location = New System.Drawing.Point(38, 385)
        Me.PanelAvanzamento.Name = "PanelAvanzamento"
        Me.PanelAvanzamento.Size = New System.Drawing.Size(380, 64)
        Me.PanelAvanzamento.TabIndex = 66
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Location = New System.Drawing.Point(195, 16)
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(69, 32)
        Me.ButtonHistory.TabIndex = 56
        Me.ButtonHistory.Text = "History"
        Me.ButtonHistory.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(118, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 32)
        Me.Button1.TabIndex = 55
        Me.Button1.Text = "Help"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonNext
        '
        Me.ButtonNext.Location = New System.Drawing.Point(271, 16)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(85, 32)
        Me.ButtonNext.TabIndex = 0
        Me.ButtonNext.Text = "NEXT"
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'ButtonBack
        '
        Me.ButtonBack.Location = New System.Drawing.Point(24, 16)
        Me.ButtonBack.Name = "ButtonBack"
        Me.ButtonBack.Size = New System.Drawing.Size(85, 32)
        Me.ButtonBack.TabIndex = 0
        Me.ButtonBack.Text = "BACK"
        Me.ButtonBack.UseVisualStyleBackColor = True
        '
        'PanelCase
        '
        Me.PanelCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCase.Controls.Add(Me.GroupBox2)
        Me.PanelCase.Location = New System.Drawing.Point(38, 102)
        Me.PanelCase.Name = "PanelCase"
        Me.PanelCase.Size = New System.Drawing.Size(380, 60)
        Me.PanelCase.TabIndex = 77
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelCase)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(167, 44)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Case id data"
        '
        'LabelCase
        '
        Me.LabelCase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCase.Location = New System.Drawing.Point(20, 14)
        Me.LabelCase.Name = "LabelCase"
        Me.LabelCase.Size = New System.Drawing.Size(132, 25)
        Me.LabelCase.TabIndex = 59
        Me.LabelCase.Text = "LabelCase"
        Me.LabelCase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Location = New System.Drawing.Point(138, 183)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(194, 182)
        Me.Panel1.TabIndex = 78
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton6)
        Me.GroupBox3.Controls.Add(Me.RadioButton3)
        Me.GroupBox3.Controls.Add(Me.RadioButton5)
        Me.GroupBox3.Controls.Add(Me.RadioButton4)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(167, 157)
        Me.GroupBox3.TabIndex = 53
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Set the antibody of the slide"
        '
        'RadioButton1
        '
        Me.RadioButton1.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(40, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton1.TabIndex = 20
        Me.RadioButton1.Text = "Ab1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(40, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton2.TabIndex = 21
        Me.RadioButton2.Text = "Ab2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton6.Location = New System.Drawing.Point(40, 134)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton6.TabIndex = 42
        Me.RadioButton6.Text = "Ab6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(40, 65)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton3.TabIndex = 22
        Me.RadioButton3.Text = "Ab3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(40, 111)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton5.TabIndex = 41
        Me.RadioButton5.Text = "Ab5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(40, 88)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton4.TabIndex = 40
        Me.RadioButton4.Text = "Ab4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'FormWizard2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 471)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelCase)
        Me.Controls.Add(Me.PanelAvanzamento)
        Me.Controls.Add(Me.PanelIstruzioni)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizard2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.PanelIstruzioni.ResumeLayout(False)
        Me.PanelAvanzamento.ResumeLayout(False)
        Me.PanelCase.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelIstruzioni As System.Windows.Forms.Panel
    Friend WithEvents IstruzioniRiga2 As System.Windows.Forms.Label
    Friend WithEvents PanelAvanzamento As System.Windows.Forms.Panel
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents ButtonBack As System.Windows.Forms.Button
    Friend WithEvents PanelCase As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents LabelCase As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ButtonHistory As System.Windows.Forms.Button
End Class
