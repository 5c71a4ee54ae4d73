<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSceltaBaseColori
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.HScrollBar7 = New System.Windows.Forms.HScrollBar()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.HScrollBar6 = New System.Windows.Forms.HScrollBar()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.HScrollBar5 = New System.Windows.Forms.HScrollBar()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.HScrollBar4 = New System.Windows.Forms.HScrollBar()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.HScrollBar3 = New System.Windows.Forms.HScrollBar()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.HScrollBar2 = New System.Windows.Forms.HScrollBar()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Panel19)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Panel6)
        Me.GroupBox1.Controls.Add(Me.Panel5)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 33)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.GroupBox1.Size = New System.Drawing.Size(705, 1064)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BROWN CHROMOGEN"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(511, 968)
        Me.Button6.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(173, 58)
        Me.Button6.TabIndex = 9
        Me.Button6.Text = "Save preset"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(303, 968)
        Me.Button2.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(173, 58)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Load preset"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.HScrollBar7)
        Me.Panel19.Controls.Add(Me.Text7)
        Me.Panel19.Controls.Add(Me.Label7)
        Me.Panel19.Location = New System.Drawing.Point(28, 819)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(653, 114)
        Me.Panel19.TabIndex = 7
        '
        'HScrollBar7
        '
        Me.HScrollBar7.LargeChange = 1
        Me.HScrollBar7.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar7.Maximum = 765
        Me.HScrollBar7.Name = "HScrollBar7"
        Me.HScrollBar7.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar7.TabIndex = 4
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(527, 54)
        Me.Text7.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(90, 35)
        Me.Text7.TabIndex = 1
        Me.Text7.Text = "255"
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 13)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(642, 29)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "RGB sum max. value"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 968)
        Me.Button1.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(243, 58)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Load initial values"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.HScrollBar6)
        Me.Panel6.Controls.Add(Me.Text6)
        Me.Panel6.Controls.Add(Me.Label6)
        Me.Panel6.Location = New System.Drawing.Point(28, 689)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(653, 114)
        Me.Panel6.TabIndex = 5
        '
        'HScrollBar6
        '
        Me.HScrollBar6.LargeChange = 1
        Me.HScrollBar6.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar6.Maximum = 240
        Me.HScrollBar6.Name = "HScrollBar6"
        Me.HScrollBar6.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar6.TabIndex = 3
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(527, 54)
        Me.Text6.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(90, 35)
        Me.Text6.TabIndex = 1
        Me.Text6.Text = "255"
        Me.Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(7, 13)
        Me.Label6.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(642, 29)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Including Lightness range max. value"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.HScrollBar5)
        Me.Panel5.Controls.Add(Me.Text5)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Location = New System.Drawing.Point(28, 560)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(653, 114)
        Me.Panel5.TabIndex = 4
        '
        'HScrollBar5
        '
        Me.HScrollBar5.LargeChange = 1
        Me.HScrollBar5.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar5.Maximum = 240
        Me.HScrollBar5.Name = "HScrollBar5"
        Me.HScrollBar5.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar5.TabIndex = 3
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(527, 54)
        Me.Text5.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(90, 35)
        Me.Text5.TabIndex = 1
        Me.Text5.Text = "255"
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 13)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(642, 29)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Including Lightness range min. value"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.HScrollBar4)
        Me.Panel4.Controls.Add(Me.Text4)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Location = New System.Drawing.Point(28, 431)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(653, 114)
        Me.Panel4.TabIndex = 3
        '
        'HScrollBar4
        '
        Me.HScrollBar4.LargeChange = 1
        Me.HScrollBar4.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar4.Maximum = 240
        Me.HScrollBar4.Name = "HScrollBar4"
        Me.HScrollBar4.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar4.TabIndex = 3
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(527, 54)
        Me.Text4.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(90, 35)
        Me.Text4.TabIndex = 1
        Me.Text4.Text = "255"
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(7, 13)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(642, 29)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Including Saturation range max. value"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.HScrollBar3)
        Me.Panel3.Controls.Add(Me.Text3)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Location = New System.Drawing.Point(28, 301)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(653, 114)
        Me.Panel3.TabIndex = 2
        '
        'HScrollBar3
        '
        Me.HScrollBar3.LargeChange = 1
        Me.HScrollBar3.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar3.Maximum = 240
        Me.HScrollBar3.Name = "HScrollBar3"
        Me.HScrollBar3.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar3.TabIndex = 3
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(527, 54)
        Me.Text3.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(90, 35)
        Me.Text3.TabIndex = 1
        Me.Text3.Text = "255"
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(7, 13)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(642, 29)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Including Saturation range min. value"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.HScrollBar2)
        Me.Panel2.Controls.Add(Me.Text2)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(28, 172)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(653, 114)
        Me.Panel2.TabIndex = 1
        '
        'HScrollBar2
        '
        Me.HScrollBar2.LargeChange = 1
        Me.HScrollBar2.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar2.Maximum = 240
        Me.HScrollBar2.Name = "HScrollBar2"
        Me.HScrollBar2.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar2.TabIndex = 3
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(527, 54)
        Me.Text2.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(90, 35)
        Me.Text2.TabIndex = 1
        Me.Text2.Text = "255"
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 13)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(642, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Excluding Hue range max. value"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.HScrollBar1)
        Me.Panel1.Controls.Add(Me.Text1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(28, 42)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(653, 114)
        Me.Panel1.TabIndex = 0
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(16, 54)
        Me.HScrollBar1.Maximum = 240
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(504, 20)
        Me.HScrollBar1.TabIndex = 2
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(527, 54)
        Me.Text1.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(90, 35)
        Me.Text1.TabIndex = 1
        Me.Text1.Text = "255"
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 13)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(642, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Excluding Hue range min. value"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(112, 1138)
        Me.Button4.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(210, 67)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Cancel"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(607, 1138)
        Me.Button5.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(210, 67)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "OK"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(355, 1138)
        Me.Button3.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(210, 67)
        Me.Button3.TabIndex = 28
        Me.Button3.Text = "Density cut-off"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'FormSceltaBaseColori
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(224.0!, 214.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(938, 1245)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(7, 7, 7, 7)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSceltaBaseColori"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Text1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Text6 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Text5 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Text4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Text3 As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Text2 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Panel19 As Panel
    Friend WithEvents HScrollBar7 As HScrollBar
    Friend WithEvents Text7 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents HScrollBar6 As HScrollBar
    Friend WithEvents HScrollBar5 As HScrollBar
    Friend WithEvents HScrollBar4 As HScrollBar
    Friend WithEvents HScrollBar3 As HScrollBar
    Friend WithEvents HScrollBar2 As HScrollBar
    Friend WithEvents HScrollBar1 As HScrollBar
    Friend WithEvents Button3 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button2 As Button
End Class
