<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCambiaAttributiImmagine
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RichTextBoxGamma = New System.Windows.Forms.RichTextBox()
        Me.LabelGamma = New System.Windows.Forms.Label()
        Me.TextBoxGamma = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.HScrollBarBlue = New System.Windows.Forms.HScrollBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HScrollBarGreen = New System.Windows.Forms.HScrollBar()
        Me.HScrollBarRed = New System.Windows.Forms.HScrollBar()
        Me.HScrollBarContrast = New System.Windows.Forms.HScrollBar()
        Me.HScrollBarBrightness = New System.Windows.Forms.HScrollBar()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ButtonSavePresets = New System.Windows.Forms.Button()
        Me.ButtonLoadPresets = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.ButtonApply = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RichTextBoxGamma)
        Me.GroupBox2.Controls.Add(Me.LabelGamma)
        Me.GroupBox2.Controls.Add(Me.TextBoxGamma)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.HScrollBarBlue)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.HScrollBarGreen)
        Me.GroupBox2.Controls.Add(Me.HScrollBarRed)
        Me.GroupBox2.Controls.Add(Me.HScrollBarContrast)
        Me.GroupBox2.Controls.Add(Me.HScrollBarBrightness)
        Me.GroupBox2.Location = New System.Drawing.Point(77, 42)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(7)
        Me.GroupBox2.Size = New System.Drawing.Size(1197, 723)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = false
        '
        'RichTextBoxGamma
        '
        Me.RichTextBoxGamma.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxGamma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.RichTextBoxGamma.Location = New System.Drawing.Point(278, 294)
        Me.RichTextBoxGamma.Margin = New System.Windows.Forms.Padding(2)
        Me.RichTextBoxGamma.Name = "RichTextBoxGamma"
        Me.RichTextBoxGamma.Size = New System.Drawing.Size(782, 96)
        Me.RichTextBoxGamma.TabIndex = 68
        Me.RichTextBoxGamma.Text = ""
        '
        'LabelGamma
        '
        Me.LabelGamma.AutoSize = true
        Me.LabelGamma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.LabelGamma.Location = New System.Drawing.Point(390, 234)
        Me.LabelGamma.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.LabelGamma.Name = "LabelGamma"
        Me.LabelGamma.Size = New System.Drawing.Size(443, 31)
        Me.LabelGamma.TabIndex = 67
        Me.LabelGamma.Text = "(Range: Light = 0.01; Dark = 4.0)"
        Me.LabelGamma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxGamma
        '
        Me.TextBoxGamma.Font = New System.Drawing.Font("Microsoft Sans Serif", 11!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TextBoxGamma.Location = New System.Drawing.Point(278, 228)
        Me.TextBoxGamma.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxGamma.Name = "TextBoxGamma"
        Me.TextBoxGamma.Size = New System.Drawing.Size(100, 45)
        Me.TextBoxGamma.TabIndex = 66
        Me.TextBoxGamma.TabStop = false
        Me.TextBoxGamma.Text = "0.01"
        Me.TextBoxGamma.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label12.Location = New System.Drawing.Point(954, 627)
        Me.Label12.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(119, 45)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "100"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label11.Location = New System.Drawing.Point(954, 547)
        Me.Label11.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 45)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "100"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label10.Location = New System.Drawing.Point(954, 466)
        Me.Label10.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(119, 45)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "100"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(954, 143)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 45)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "100"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(954, 62)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 45)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "10%"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 627)
        Me.Label9.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(257, 45)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "Blue"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBarBlue
        '
        Me.HScrollBarBlue.LargeChange = 2
        Me.HScrollBarBlue.Location = New System.Drawing.Point(278, 631)
        Me.HScrollBarBlue.Maximum = 200
        Me.HScrollBarBlue.Minimum = 1
        Me.HScrollBarBlue.Name = "HScrollBarBlue"
        Me.HScrollBarBlue.Size = New System.Drawing.Size(670, 20)
        Me.HScrollBarBlue.TabIndex = 58
        Me.HScrollBarBlue.Value = 100
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 547)
        Me.Label8.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(257, 45)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Green"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(14, 466)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(257, 45)
        Me.Label7.TabIndex = 56
        Me.Label7.Text = "Red"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 225)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(257, 45)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Gamma (*)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(14, 143)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(257, 45)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Contrast"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 62)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(257, 45)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Brightness"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBarGreen
        '
        Me.HScrollBarGreen.LargeChange = 2
        Me.HScrollBarGreen.Location = New System.Drawing.Point(278, 551)
        Me.HScrollBarGreen.Maximum = 200
        Me.HScrollBarGreen.Minimum = 1
        Me.HScrollBarGreen.Name = "HScrollBarGreen"
        Me.HScrollBarGreen.Size = New System.Drawing.Size(670, 20)
        Me.HScrollBarGreen.TabIndex = 47
        Me.HScrollBarGreen.Value = 100
        '
        'HScrollBarRed
        '
        Me.HScrollBarRed.LargeChange = 2
        Me.HScrollBarRed.Location = New System.Drawing.Point(278, 471)
        Me.HScrollBarRed.Maximum = 200
        Me.HScrollBarRed.Minimum = 1
        Me.HScrollBarRed.Name = "HScrollBarRed"
        Me.HScrollBarRed.Size = New System.Drawing.Size(670, 20)
        Me.HScrollBarRed.TabIndex = 46
        Me.HScrollBarRed.Value = 100
        '
        'HScrollBarContrast
        '
        Me.HScrollBarContrast.LargeChange = 2
        Me.HScrollBarContrast.Location = New System.Drawing.Point(278, 147)
        Me.HScrollBarContrast.Maximum = 200
        Me.HScrollBarContrast.Minimum = 1
        Me.HScrollBarContrast.Name = "HScrollBarContrast"
        Me.HScrollBarContrast.Size = New System.Drawing.Size(670, 20)
        Me.HScrollBarContrast.TabIndex = 43
        Me.HScrollBarContrast.Value = 100
        '
        'HScrollBarBrightness
        '
        Me.HScrollBarBrightness.LargeChange = 2
        Me.HScrollBarBrightness.Location = New System.Drawing.Point(278, 67)
        Me.HScrollBarBrightness.Maximum = 200
        Me.HScrollBarBrightness.Minimum = 1
        Me.HScrollBarBrightness.Name = "HScrollBarBrightness"
        Me.HScrollBarBrightness.Size = New System.Drawing.Size(670, 20)
        Me.HScrollBarBrightness.TabIndex = 42
        Me.HScrollBarBrightness.Value = 100
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ButtonSavePresets)
        Me.GroupBox5.Controls.Add(Me.ButtonLoadPresets)
        Me.GroupBox5.Controls.Add(Me.ButtonReset)
        Me.GroupBox5.Controls.Add(Me.ButtonApply)
        Me.GroupBox5.Controls.Add(Me.ButtonCancel)
        Me.GroupBox5.Controls.Add(Me.ButtonOK)
        Me.GroupBox5.Location = New System.Drawing.Point(1323, 42)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(7)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(7)
        Me.GroupBox5.Size = New System.Drawing.Size(235, 468)
        Me.GroupBox5.TabIndex = 50
        Me.GroupBox5.TabStop = false
        '
        'ButtonSavePresets
        '
        Me.ButtonSavePresets.Font = New System.Drawing.Font("Arial Narrow", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonSavePresets.Location = New System.Drawing.Point(12, 176)
        Me.ButtonSavePresets.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonSavePresets.Name = "ButtonSavePresets"
        Me.ButtonSavePresets.Size = New System.Drawing.Size(210, 58)
        Me.ButtonSavePresets.TabIndex = 30
        Me.ButtonSavePresets.Text = "Save preset"
        Me.ButtonSavePresets.UseVisualStyleBackColor = true
        '
        'ButtonLoadPresets
        '
        Me.ButtonLoadPresets.Font = New System.Drawing.Font("Arial Narrow", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonLoadPresets.Location = New System.Drawing.Point(12, 105)
        Me.ButtonLoadPresets.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonLoadPresets.Name = "ButtonLoadPresets"
        Me.ButtonLoadPresets.Size = New System.Drawing.Size(210, 58)
        Me.ButtonLoadPresets.TabIndex = 29
        Me.ButtonLoadPresets.Text = "Load preset"
        Me.ButtonLoadPresets.UseVisualStyleBackColor = true
        '
        'ButtonReset
        '
        Me.ButtonReset.Font = New System.Drawing.Font("Arial Narrow", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonReset.Location = New System.Drawing.Point(12, 250)
        Me.ButtonReset.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(210, 58)
        Me.ButtonReset.TabIndex = 28
        Me.ButtonReset.Text = "Reset to default"
        Me.ButtonReset.UseVisualStyleBackColor = true
        '
        'ButtonApply
        '
        Me.ButtonApply.Font = New System.Drawing.Font("Arial Narrow", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonApply.Location = New System.Drawing.Point(12, 33)
        Me.ButtonApply.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(210, 58)
        Me.ButtonApply.TabIndex = 27
        Me.ButtonApply.Text = "Test settings"
        Me.ButtonApply.UseVisualStyleBackColor = true
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Font = New System.Drawing.Font("Arial Narrow", 10!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonCancel.Location = New System.Drawing.Point(12, 321)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(210, 58)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = true
        '
        'ButtonOK
        '
        Me.ButtonOK.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ButtonOK.Location = New System.Drawing.Point(12, 390)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(7)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(210, 58)
        Me.ButtonOK.TabIndex = 66
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = true
        '
        'FormCambiaAttributiImmagine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(224!, 214!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(1610, 832)
        Me.ControlBox = false
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FormCambiaAttributiImmagine"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents HScrollBarGreen As Windows.Forms.HScrollBar
    Friend WithEvents HScrollBarRed As Windows.Forms.HScrollBar
    Friend WithEvents HScrollBarContrast As Windows.Forms.HScrollBar
    Friend WithEvents HScrollBarBrightness As Windows.Forms.HScrollBar
    Friend WithEvents HScrollBarBlue As Windows.Forms.HScrollBar
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
    Friend WithEvents ButtonApply As Windows.Forms.Button
    Friend WithEvents ButtonCancel As Windows.Forms.Button
    Friend WithEvents ButtonOK As Windows.Forms.Button
    Friend WithEvents ButtonReset As Windows.Forms.Button
    Friend WithEvents ButtonSavePresets As Windows.Forms.Button
    Friend WithEvents ButtonLoadPresets As Windows.Forms.Button
    Friend WithEvents LabelGamma As Windows.Forms.Label
    Friend WithEvents TextBoxGamma As Windows.Forms.TextBox
    Friend WithEvents RichTextBoxGamma As Windows.Forms.RichTextBox
End Class
