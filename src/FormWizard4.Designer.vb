<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWizard4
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
        Me.components = New System.ComponentModel.Container()
        Me.PanelIstruzioni = New System.Windows.Forms.Panel()
        Me.IstruzioniRiga3 = New System.Windows.Forms.Label()
        Me.IstruzioniRiga2 = New System.Windows.Forms.Label()
        Me.PanelCase = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelCase = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabelAntibody = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextNota = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelAvanzamento = New System.Windows.Forms.Panel()
        Me.ButtonHistory = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ButtonNext = New System.Windows.Forms.Button()
        Me.ButtonBack = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PanelIstruzioni.SuspendLayout()
        Me.PanelCase.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.PanelAvanzamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelIstruzioni
        '
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga3)
        Me.PanelIstruzioni.Controls.Add(Me.IstruzioniRiga2)
        Me.PanelIstruzioni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelIstruzioni.Location = New System.Drawing.Point(30, 12)
        Me.PanelIstruzioni.Name = "PanelIstruzioni"
        Me.PanelIstruzioni.Size = New System.Drawing.Size(405, 75)
        '
        'IstruzioniRiga3
        '
        Me.IstruzioniRiga3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IstruzioniRiga3.Location = New System.Drawing.Point(3, 39)
        Me.IstruzioniRiga3.Name = "IstruzioniRiga3"
        Me.IstruzioniRiga3.Size = New System.Drawing.Size(397, 25)
        Me.IstruzioniRiga3.Text = "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx"
        Me.IstruzioniRiga3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IstruzioniRiga2
        '
        Me.IstruzioniRiga2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IstruzioniRiga2.Location = New System.Drawing.Point(3, 14)
        Me.IstruzioniRiga2.Name = "IstruzioniRiga2"
        Me.IstruzioniRiga2.Size = New System.Drawing.Size(397, 25)
        Me.IstruzioniRiga2.Text = "xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx"
        Me.IstruzioniRiga2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelCase
        '
        Me.PanelCase.Controls.Add(Me.GroupBox2)
        Me.PanelCase.Controls.Add(Me.GroupBox3)
        Me.PanelCase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCase.Location = New System.Drawing.Point(30, 103)
        Me.PanelCase.Name = "PanelCase"
        Me.PanelCase.Size = New System.Drawing.Size(405, 60)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelCase)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(167, 44)
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Case id data"
        '
        'LabelCase
        '
        Me.LabelCase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCase.Location = New System.Drawing.Point(20, 14)
        Me.LabelCase.Name = "LabelCase"
        Me.LabelCase.Size = New System.Drawing.Size(132, 25)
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
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Antibody"
        '
        'LabelAntibody
        '
        Me.LabelAntibody.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAntibody.Location = New System.Drawing.Point(20, 14)
        Me.LabelAntibody.Name = "LabelAntibody"
        Me.LabelAntibody.Size = New System.Drawing.Size(132, 25)
        Me.LabelAntibody.Text = "LabelAntibody"
        Me.LabelAntibody.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Location = New System.Drawing.Point(30, 180)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(405, 210)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ListBox1)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(377, 95)
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sequence of capture"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 15
        Me.ListBox1.Location = New System.Drawing.Point(10, 18)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBox1.Size = New System.Drawing.Size(357, 64)
        Me.ListBox1.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextNota)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(12, 104)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(377, 72)
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Note (max. 3000 characters)"
        '
        'TextNota
        '
        Me.TextNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNota.Location = New System.Drawing.Point(10, 18)
        Me.TextNota.Name = "TextNota"
        Me.TextNota.MaxLength = 3000
        Me.TextNota.Multiline = True
        Me.TextNota.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextNota.Size = New System.Drawing.Size(357, 46)
        Me.TextNota.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(22, 182)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(360, 22)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Automatic analysis"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 396)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(461, 29)
        Me.Label1.Text = "Captured files ="
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelAvanzamento
        '
        Me.PanelAvanzamento.Controls.Add(Me.ButtonHistory)
        Me.PanelAvanzamento.Controls.Add(Me.Button1)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonNext)
        Me.PanelAvanzamento.Controls.Add(Me.ButtonBack)
        Me.PanelAvanzamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAvanzamento.Location = New System.Drawing.Point(30, 432)
        Me.PanelAvanzamento.Name = "PanelAvanzamento"
        Me.PanelAvanzamento.Size = New System.Drawing.Size(405, 64)
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Location = New System.Drawing.Point(210, 16)
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(69, 32)
        Me.ButtonHistory.TabIndex = 4
        Me.ButtonHistory.Text = "History"
        Me.ButtonHistory.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(125, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 32)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Help"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonNext
        '
        Me.ButtonNext.Location = New System.Drawing.Point(292, 16)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(85, 32)
        Me.ButtonNext.TabIndex = 6
        Me.ButtonNext.Text = "RENAME"
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'ButtonBack
        '
        Me.ButtonBack.Location = New System.Drawing.Point(25, 16)
        Me.ButtonBack.Name = "ButtonBack"
        Me.ButtonBack.Size = New System.Drawing.Size(85, 32)
        Me.ButtonBack.TabIndex = 7
        Me.ButtonBack.Text = "BACK"
        Me.ButtonBack.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FormWizard4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 519)
        Me.Controls.Add(Me.PanelIstruzioni)
        Me.Controls.Add(Me.PanelCase)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PanelAvanzamento)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizard4"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.PanelIstruzioni.ResumeLayout(False)
        Me.PanelCase.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.PanelAvanzamento.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelIstruzioni As Panel
    Friend WithEvents IstruzioniRiga3 As Label
    Friend WithEvents IstruzioniRiga2 As Label
    Friend WithEvents PanelCase As Panel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents LabelCase As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LabelAntibody As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents TextNota As TextBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelAvanzamento As Panel
    Friend WithEvents ButtonHistory As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents ButtonNext As Button
    Friend WithEvents ButtonBack As Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
