<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizard1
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
        Me.components = New System.ComponentModel.Container
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButtonNext = New System.Windows.Forms.Button
        Me.ButtonBack = New System.Windows.Forms.Button
        Me.IstruzioniRiga2 = New System.Windows.Forms.Label
        Me.PanelIstruzioni = New System.Windows.Forms.Panel
        Me.PanelAvanzamento = New System.Windows.Forms.Panel
        Me.ButtonHistory = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TextPrefix = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextAnno = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextNumero = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextFlag = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelIstruzioni.SuspendLayout()
        Me.PanelAvanzamento.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(118, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 32)
        Me.Button1.TabIndex = 53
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
        Me.ButtonBack.Text = "EXIT"
        Me.ToolTip1.SetToolTip(Me.ButtonBack, "Exit from Capture Wizard")
        Me.ButtonBack.UseVisualStyleBackColor = True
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
        'PanelIstruzioni
        '
        Me.PanelIstruzioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga2)
        Me.PanelIstruzioni.Location = New System.Drawing.Point(38, 15)
        Me.PanelIstruzioni.Name = "PanelIstruzioni"
        Me.PanelIstruzioni.Size = New System.Drawing.Size(380, 75)
        Me.PanelIstruzioni.TabIndex = 53
        '
        'PanelAvanzamento
        '
        Me.PanelAvanzamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAvanzamento.Controls.Add(Me.ButtonHistory)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonNext)
        Me.PanelAvanzamento.Controls.Add(Me.Button1)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonBack)
        Me.PanelAvanzamento.Location = New System.Drawing.Point(38, 306)
        Me.PanelAvanzamento.Name = "PanelAvanzamento"
        Me.PanelAvanzamento.Size = New System.Drawing.Size(380, 64)
        Me.PanelAvanzamento.TabIndex = 54
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Location = New System.Drawing.Point(195, 16)
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(69, 32)
        Me.ButtonHistory.TabIndex = 54
        Me.ButtonHistory.Text = "History"
        Me.ButtonHistory.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Location = New System.Drawing.Point(144, 103)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(189, 186)
        Me.Panel1.TabIndex = 55
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextPrefix)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.TextAnno)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.TextNumero)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.TextFlag)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(13, 14)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 157)
        Me.GroupBox5.TabIndex = 48
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Set case id data"
        '
        'TextPrefix
        '
        Me.TextPrefix.AcceptsReturn = True
        Me.TextPrefix.BackColor = System.Drawing.SystemColors.Window
        Me.TextPrefix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPrefix.Enabled = False
        Me.TextPrefix.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPrefix.Location = New System.Drawing.Point(5, 126)
        Me.TextPrefix.MaxLength = 0
        Me.TextPrefix.Name = "TextPrefix"
        Me.TextPrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPrefix.Size = New System.Drawing.Size(152, 25)
        Me.TextPrefix.TabIndex = 32
        Me.TextPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(6, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(152, 22)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Data prefix:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(75, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Year (2 digits)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextAnno
        '
        Me.TextAnno.AcceptsReturn = True
        Me.TextAnno.BackColor = System.Drawing.SystemColors.Window
        Me.TextAnno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextAnno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAnno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextAnno.Location = New System.Drawing.Point(5, 36)
        Me.TextAnno.MaxLength = 0
        Me.TextAnno.Name = "TextAnno"
        Me.TextAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextAnno.Size = New System.Drawing.Size(70, 22)
        Me.TextAnno.TabIndex = 8
        Me.TextAnno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(126, 18)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "N° (max. 6 digits)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextNumero
        '
        Me.TextNumero.AcceptsReturn = True
        Me.TextNumero.BackColor = System.Drawing.SystemColors.Window
        Me.TextNumero.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNumero.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextNumero.Location = New System.Drawing.Point(5, 81)
        Me.TextNumero.MaxLength = 0
        Me.TextNumero.Name = "TextNumero"
        Me.TextNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextNumero.Size = New System.Drawing.Size(124, 22)
        Me.TextNumero.TabIndex = 26
        Me.TextNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(96, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(50, 16)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Flag"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextFlag
        '
        Me.TextFlag.AcceptsReturn = True
        Me.TextFlag.BackColor = System.Drawing.SystemColors.Window
        Me.TextFlag.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFlag.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextFlag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFlag.Location = New System.Drawing.Point(99, 36)
        Me.TextFlag.MaxLength = 0
        Me.TextFlag.Name = "TextFlag"
        Me.TextFlag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFlag.Size = New System.Drawing.Size(30, 22)
        Me.TextFlag.TabIndex = 30
        Me.TextFlag.Text = "A"
        Me.TextFlag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormWizard1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 391)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelAvanzamento)
        Me.Controls.Add(Me.PanelIstruzioni)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizard1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.PanelIstruzioni.ResumeLayout(False)
        Me.PanelAvanzamento.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents ButtonBack As System.Windows.Forms.Button
    Friend WithEvents IstruzioniRiga2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PanelIstruzioni As System.Windows.Forms.Panel
    Friend WithEvents PanelAvanzamento As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents TextPrefix As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TextAnno As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TextNumero As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TextFlag As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonHistory As System.Windows.Forms.Button
End Class
