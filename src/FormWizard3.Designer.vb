<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizard3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelIstruzioni = New System.Windows.Forms.Panel()
        Me.IstruzioniRiga3 = New System.Windows.Forms.Label()
        Me.IstruzioniRiga2 = New System.Windows.Forms.Label()
        Me.PanelAvanzamento = New System.Windows.Forms.Panel()
        Me.ButtonHistory = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ButtonNext = New System.Windows.Forms.Button()
        Me.ButtonBack = New System.Windows.Forms.Button()
        Me.PanelCase = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelCase = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelAntibody = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LineaGroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LineaGroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LineaGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HScrollBar4 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar3 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar2 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.PanelIstruzioni.SuspendLayout()
        Me.PanelAvanzamento.SuspendLayout()
        Me.PanelCase.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 362)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(461, 29)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Overall sum of fields to be captured ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelIstruzioni
        '
        Me.PanelIstruzioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga3)
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga2)
        Me.PanelIstruzioni.Location = New System.Drawing.Point(30, 12)
        Me.PanelIstruzioni.Name = "PanelIstruzioni"
        Me.PanelIstruzioni.Size = New System.Drawing.Size(405, 75)
        Me.PanelIstruzioni.TabIndex = 66
        '
        'IstruzioniRiga3
        '
        Me.IstruzioniRiga3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IstruzioniRiga3.Location = New System.Drawing.Point(3, 39)
        Me.IstruzioniRiga3.Name = "IstruzioniRiga3"
        Me.IstruzioniRiga3.Size = New System.Drawing.Size(365, 25)
        Me.IstruzioniRiga3.TabIndex = 51
        Me.IstruzioniRiga3.Text = "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx"
        Me.IstruzioniRiga3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IstruzioniRiga2
        '
        Me.IstruzioniRiga2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IstruzioniRiga2.Location = New System.Drawing.Point(3, 14)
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
        Me.PanelAvanzamento.Location = New System.Drawing.Point(30, 404)
        Me.PanelAvanzamento.Name = "PanelAvanzamento"
        Me.PanelAvanzamento.Size = New System.Drawing.Size(405, 64)
        Me.PanelAvanzamento.TabIndex = 67
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Location = New System.Drawing.Point(210, 16)
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(69, 32)
        Me.ButtonHistory.TabIndex = 55
        Me.ButtonHistory.Text = "History"
        Me.ButtonHistory.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(125, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 32)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Help"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonNext
        '
        Me.ButtonNext.Location = New System.Drawing.Point(292, 16)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(85, 32)
        Me.ButtonNext.TabIndex = 0
        Me.ButtonNext.Text = "NEXT"
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'ButtonBack
        '
        Me.ButtonBack.Location = New System.Drawing.Point(25, 16)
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
        Me.PanelCase.Controls.Add(Me.GroupBox3)
        Me.PanelCase.Location = New System.Drawing.Point(30, 103)
        Me.PanelCase.Name = "PanelCase"
        Me.PanelCase.Size = New System.Drawing.Size(405, 60)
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
        Me.LabelCase.TabIndex = 0
        Me.LabelCase.Text = "LabelCase"
        Me.LabelCase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LabelAntibody)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(215, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(167, 44)
        Me.GroupBox3.TabIndex = 57
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Antibody"
        '
        'LabelAntibody
        '
        Me.LabelAntibody.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAntibody.Location = New System.Drawing.Point(20, 14)
        Me.LabelAntibody.Name = "LabelAntibody"
        Me.LabelAntibody.Size = New System.Drawing.Size(132, 25)
        Me.LabelAntibody.TabIndex = 0
        Me.LabelAntibody.Text = "LabelAntibody"
        Me.LabelAntibody.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Location = New System.Drawing.Point(30, 180)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(405, 170)
        Me.Panel1.TabIndex = 78
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.LineaGroupBox3)
        Me.GroupBox4.Controls.Add(Me.LineaGroupBox2)
        Me.GroupBox4.Controls.Add(Me.LineaGroupBox1)
        Me.GroupBox4.Controls.Add(Me.TextBox8)
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        Me.GroupBox4.Controls.Add(Me.TextBox6)
        Me.GroupBox4.Controls.Add(Me.TextBox5)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.HScrollBar4)
        Me.GroupBox4.Controls.Add(Me.HScrollBar3)
        Me.GroupBox4.Controls.Add(Me.HScrollBar2)
        Me.GroupBox4.Controls.Add(Me.HScrollBar1)
        Me.GroupBox4.Controls.Add(Me.TextBox4)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.TextBox3)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.TextBox2)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(377, 148)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Manage the sites of capture"
        '
        'LineaGroupBox3
        '
        Me.LineaGroupBox3.Location = New System.Drawing.Point(1, 109)
        Me.LineaGroupBox3.Name = "LineaGroupBox3"
        Me.LineaGroupBox3.Size = New System.Drawing.Size(375, 3)
        Me.LineaGroupBox3.TabIndex = 34
        Me.LineaGroupBox3.TabStop = False
        '
        'LineaGroupBox2
        '
        Me.LineaGroupBox2.Location = New System.Drawing.Point(1, 78)
        Me.LineaGroupBox2.Name = "LineaGroupBox2"
        Me.LineaGroupBox2.Size = New System.Drawing.Size(375, 3)
        Me.LineaGroupBox2.TabIndex = 33
        Me.LineaGroupBox2.TabStop = False
        '
        'LineaGroupBox1
        '
        Me.LineaGroupBox1.Location = New System.Drawing.Point(1, 47)
        Me.LineaGroupBox1.Name = "LineaGroupBox1"
        Me.LineaGroupBox1.Size = New System.Drawing.Size(375, 3)
        Me.LineaGroupBox1.TabIndex = 32
        Me.LineaGroupBox1.TabStop = False
        '
        'TextBox8
        '
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(337, 116)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(28, 20)
        Me.TextBox8.TabIndex = 31
        Me.TextBox8.Text = "1"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox7
        '
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(337, 85)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(28, 20)
        Me.TextBox7.TabIndex = 30
        Me.TextBox7.Text = "1"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(337, 54)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(28, 20)
        Me.TextBox6.TabIndex = 29
        Me.TextBox6.Text = "1"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(337, 23)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(28, 20)
        Me.TextBox5.TabIndex = 28
        Me.TextBox5.Text = "1"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(235, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "Sequence start no."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(235, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "Sequence start no."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(235, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Sequenca start no."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(235, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Sequence start no."
        '
        'HScrollBar4
        '
        Me.HScrollBar4.LargeChange = 1
        Me.HScrollBar4.Location = New System.Drawing.Point(157, 116)
        Me.HScrollBar4.Maximum = 99
        Me.HScrollBar4.Name = "HScrollBar4"
        Me.HScrollBar4.Size = New System.Drawing.Size(57, 20)
        Me.HScrollBar4.TabIndex = 23
        Me.HScrollBar4.Value = 1
        '
        'HScrollBar3
        '
        Me.HScrollBar3.LargeChange = 1
        Me.HScrollBar3.Location = New System.Drawing.Point(157, 85)
        Me.HScrollBar3.Maximum = 99
        Me.HScrollBar3.Name = "HScrollBar3"
        Me.HScrollBar3.Size = New System.Drawing.Size(57, 20)
        Me.HScrollBar3.TabIndex = 22
        Me.HScrollBar3.Value = 1
        '
        'HScrollBar2
        '
        Me.HScrollBar2.LargeChange = 1
        Me.HScrollBar2.Location = New System.Drawing.Point(157, 54)
        Me.HScrollBar2.Maximum = 99
        Me.HScrollBar2.Name = "HScrollBar2"
        Me.HScrollBar2.Size = New System.Drawing.Size(57, 20)
        Me.HScrollBar2.TabIndex = 21
        Me.HScrollBar2.Value = 1
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(157, 23)
        Me.HScrollBar1.Maximum = 99
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(57, 20)
        Me.HScrollBar1.TabIndex = 20
        Me.HScrollBar1.Value = 1
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(110, 116)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(40, 20)
        Me.TextBox4.TabIndex = 19
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "4)  No. of ZZ images"
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(110, 85)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(40, 20)
        Me.TextBox3.TabIndex = 17
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "3)  No. of ZZ images"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "2)  No. of ZZ images"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(110, 23)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 12
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "1)  No. of ZZ images"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(110, 54)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(40, 20)
        Me.TextBox2.TabIndex = 13
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormWizard3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 491)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelCase)
        Me.Controls.Add(Me.PanelAvanzamento)
        Me.Controls.Add(Me.PanelIstruzioni)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizard3"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.PanelIstruzioni.ResumeLayout(False)
        Me.PanelAvanzamento.ResumeLayout(False)
        Me.PanelCase.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelIstruzioni As Panel
    Friend WithEvents IstruzioniRiga2 As Label
    Friend WithEvents IstruzioniRiga3 As Label
    Friend WithEvents PanelAvanzamento As Panel
    Friend WithEvents ButtonNext As Button
    Friend WithEvents ButtonBack As Button
    Friend WithEvents PanelCase As Panel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents LabelCase As Label
    Friend WithEvents LabelAntibody As Label
    Friend WithEvents HScrollBar1 As HScrollBar
    Friend WithEvents HScrollBar4 As HScrollBar
    Friend WithEvents HScrollBar3 As HScrollBar
    Friend WithEvents HScrollBar2 As HScrollBar
    Friend WithEvents Button1 As Button
    Friend WithEvents ButtonHistory As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents LineaGroupBox3 As GroupBox
    Friend WithEvents LineaGroupBox2 As GroupBox
    Friend WithEvents LineaGroupBox1 As GroupBox
End Class
