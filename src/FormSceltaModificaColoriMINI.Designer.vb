<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSceltaModificaColoriMini
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.HScrollBar7 = New System.Windows.Forms.HScrollBar()
        Me.LabelD = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HScrollBar5 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar6 = New System.Windows.Forms.HScrollBar()
        Me.LabelC = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.HScrollBar3 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar4 = New System.Windows.Forms.HScrollBar()
        Me.LabelB = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.HScrollBar2 = New System.Windows.Forms.HScrollBar()
        Me.LabelA = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(7)
        Me.GroupBox1.Size = New System.Drawing.Size(982, 631)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(600, 567)
        Me.Button6.Margin = New System.Windows.Forms.Padding(7)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(117, 51)
        Me.Button6.TabIndex = 54
        Me.Button6.Text = "Help"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(413, 567)
        Me.Button5.Margin = New System.Windows.Forms.Padding(7)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(163, 51)
        Me.Button5.TabIndex = 25
        Me.Button5.Text = "Save preset"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(236, 567)
        Me.Button4.Margin = New System.Windows.Forms.Padding(7)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(163, 51)
        Me.Button4.TabIndex = 26
        Me.Button4.Text = "Load preset"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(730, 567)
        Me.Button3.Margin = New System.Windows.Forms.Padding(7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(117, 51)
        Me.Button3.TabIndex = 28
        Me.Button3.Text = "Close"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(9, 567)
        Me.Button2.Margin = New System.Windows.Forms.Padding(7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(163, 51)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "Set defaults"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(861, 567)
        Me.Button1.Margin = New System.Windows.Forms.Padding(7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 51)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TextBox77)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.HScrollBar7)
        Me.Panel4.Controls.Add(Me.LabelD)
        Me.Panel4.Location = New System.Drawing.Point(9, 460)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(7)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(954, 91)
        Me.Panel4.TabIndex = 53
        '
        'TextBox77
        '
        Me.TextBox77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox77.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox77.Location = New System.Drawing.Point(154, 40)
        Me.TextBox77.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(53, 36)
        Me.TextBox77.TabIndex = 25
        Me.TextBox77.Text = "755"
        Me.TextBox77.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(2, 40)
        Me.Label7.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 31)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Value"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBar7
        '
        Me.HScrollBar7.LargeChange = 5
        Me.HScrollBar7.Location = New System.Drawing.Point(217, 45)
        Me.HScrollBar7.Maximum = 765
        Me.HScrollBar7.Name = "HScrollBar7"
        Me.HScrollBar7.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar7.TabIndex = 24
        Me.HScrollBar7.Value = 400
        '
        'LabelD
        '
        Me.LabelD.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelD.Location = New System.Drawing.Point(217, 4)
        Me.LabelD.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.LabelD.Name = "LabelD"
        Me.LabelD.Size = New System.Drawing.Size(513, 31)
        Me.LabelD.TabIndex = 21
        Me.LabelD.Text = "RGB sum maximun value"
        Me.LabelD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.TextBox66)
        Me.Panel3.Controls.Add(Me.TextBox55)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.HScrollBar5)
        Me.Panel3.Controls.Add(Me.HScrollBar6)
        Me.Panel3.Controls.Add(Me.LabelC)
        Me.Panel3.Location = New System.Drawing.Point(9, 315)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(7)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(954, 136)
        Me.Panel3.TabIndex = 52
        '
        'TextBox66
        '
        Me.TextBox66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox66.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox66.Location = New System.Drawing.Point(154, 85)
        Me.TextBox66.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(53, 36)
        Me.TextBox66.TabIndex = 22
        Me.TextBox66.Text = "755"
        Me.TextBox66.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox55
        '
        Me.TextBox55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox55.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox55.Location = New System.Drawing.Point(154, 40)
        Me.TextBox55.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(53, 36)
        Me.TextBox55.TabIndex = 21
        Me.TextBox55.Text = "755"
        Me.TextBox55.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 40)
        Me.Label5.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 31)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Min. value"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 85)
        Me.Label6.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 31)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Max. value"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBar5
        '
        Me.HScrollBar5.LargeChange = 5
        Me.HScrollBar5.Location = New System.Drawing.Point(217, 45)
        Me.HScrollBar5.Maximum = 240
        Me.HScrollBar5.Name = "HScrollBar5"
        Me.HScrollBar5.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar5.TabIndex = 17
        Me.HScrollBar5.Value = 128
        '
        'HScrollBar6
        '
        Me.HScrollBar6.LargeChange = 5
        Me.HScrollBar6.Location = New System.Drawing.Point(217, 89)
        Me.HScrollBar6.Maximum = 240
        Me.HScrollBar6.Name = "HScrollBar6"
        Me.HScrollBar6.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar6.TabIndex = 20
        Me.HScrollBar6.Value = 128
        '
        'LabelC
        '
        Me.LabelC.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelC.Location = New System.Drawing.Point(217, 4)
        Me.LabelC.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.LabelC.Name = "LabelC"
        Me.LabelC.Size = New System.Drawing.Size(513, 31)
        Me.LabelC.TabIndex = 14
        Me.LabelC.Text = "Lightness range of positive pixels"
        Me.LabelC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TextBox44)
        Me.Panel2.Controls.Add(Me.TextBox33)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.HScrollBar3)
        Me.Panel2.Controls.Add(Me.HScrollBar4)
        Me.Panel2.Controls.Add(Me.LabelB)
        Me.Panel2.Location = New System.Drawing.Point(9, 170)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(954, 136)
        Me.Panel2.TabIndex = 51
        '
        'TextBox44
        '
        Me.TextBox44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox44.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox44.Location = New System.Drawing.Point(154, 85)
        Me.TextBox44.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(53, 36)
        Me.TextBox44.TabIndex = 15
        Me.TextBox44.Text = "755"
        Me.TextBox44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox33
        '
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox33.Location = New System.Drawing.Point(154, 40)
        Me.TextBox33.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(53, 36)
        Me.TextBox33.TabIndex = 14
        Me.TextBox33.Text = "755"
        Me.TextBox33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 40)
        Me.Label3.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 31)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Min. value"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 85)
        Me.Label4.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 31)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Max. value"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBar3
        '
        Me.HScrollBar3.LargeChange = 5
        Me.HScrollBar3.Location = New System.Drawing.Point(217, 45)
        Me.HScrollBar3.Maximum = 240
        Me.HScrollBar3.Name = "HScrollBar3"
        Me.HScrollBar3.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar3.TabIndex = 10
        Me.HScrollBar3.Value = 128
        '
        'HScrollBar4
        '
        Me.HScrollBar4.LargeChange = 5
        Me.HScrollBar4.Location = New System.Drawing.Point(217, 89)
        Me.HScrollBar4.Maximum = 240
        Me.HScrollBar4.Name = "HScrollBar4"
        Me.HScrollBar4.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar4.TabIndex = 13
        Me.HScrollBar4.Value = 128
        '
        'LabelB
        '
        Me.LabelB.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelB.Location = New System.Drawing.Point(217, 4)
        Me.LabelB.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.LabelB.Name = "LabelB"
        Me.LabelB.Size = New System.Drawing.Size(513, 31)
        Me.LabelB.TabIndex = 7
        Me.LabelB.Text = "Saturation range of positive pixels"
        Me.LabelB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button20)
        Me.Panel1.Controls.Add(Me.Button24)
        Me.Panel1.Controls.Add(Me.Button21)
        Me.Panel1.Controls.Add(Me.Button25)
        Me.Panel1.Controls.Add(Me.Button22)
        Me.Panel1.Controls.Add(Me.Button26)
        Me.Panel1.Controls.Add(Me.TextBox22)
        Me.Panel1.Controls.Add(Me.TextBox11)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.HScrollBar1)
        Me.Panel1.Controls.Add(Me.HScrollBar2)
        Me.Panel1.Controls.Add(Me.LabelA)
        Me.Panel1.Location = New System.Drawing.Point(9, 25)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(954, 136)
        Me.Panel1.TabIndex = 50
        '
        'Button20
        '
        Me.Button20.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(863, 87)
        Me.Button20.Margin = New System.Windows.Forms.Padding(7)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(82, 45)
        Me.Button20.TabIndex = 29
        Me.Button20.TabStop = False
        Me.Button20.Text = "+10"
        Me.Button20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.Location = New System.Drawing.Point(782, 87)
        Me.Button24.Margin = New System.Windows.Forms.Padding(7)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(82, 45)
        Me.Button24.TabIndex = 28
        Me.Button24.TabStop = False
        Me.Button24.Text = "-10"
        Me.Button24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.Location = New System.Drawing.Point(863, 45)
        Me.Button21.Margin = New System.Windows.Forms.Padding(7)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(82, 45)
        Me.Button21.TabIndex = 27
        Me.Button21.TabStop = False
        Me.Button21.Text = "+5"
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button25.Location = New System.Drawing.Point(782, 45)
        Me.Button25.Margin = New System.Windows.Forms.Padding(7)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(82, 45)
        Me.Button25.TabIndex = 26
        Me.Button25.TabStop = False
        Me.Button25.Text = "-5"
        Me.Button25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.Location = New System.Drawing.Point(863, 2)
        Me.Button22.Margin = New System.Windows.Forms.Padding(7)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(82, 45)
        Me.Button22.TabIndex = 25
        Me.Button22.TabStop = False
        Me.Button22.Text = "+3"
        Me.Button22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.Location = New System.Drawing.Point(782, 2)
        Me.Button26.Margin = New System.Windows.Forms.Padding(7)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(82, 45)
        Me.Button26.TabIndex = 21
        Me.Button26.TabStop = False
        Me.Button26.Text = "-3"
        Me.Button26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button26.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox22.Location = New System.Drawing.Point(154, 85)
        Me.TextBox22.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(53, 36)
        Me.TextBox22.TabIndex = 8
        Me.TextBox22.Text = "755"
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox11.Location = New System.Drawing.Point(154, 40)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(7)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(53, 36)
        Me.TextBox11.TabIndex = 7
        Me.TextBox11.Text = "755"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 40)
        Me.Label1.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 31)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Min. value"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 85)
        Me.Label2.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 31)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Max. value"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 5
        Me.HScrollBar1.Location = New System.Drawing.Point(217, 45)
        Me.HScrollBar1.Maximum = 240
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar1.TabIndex = 3
        Me.HScrollBar1.Value = 128
        '
        'HScrollBar2
        '
        Me.HScrollBar2.LargeChange = 5
        Me.HScrollBar2.Location = New System.Drawing.Point(217, 89)
        Me.HScrollBar2.Maximum = 240
        Me.HScrollBar2.Name = "HScrollBar2"
        Me.HScrollBar2.Size = New System.Drawing.Size(513, 14)
        Me.HScrollBar2.TabIndex = 6
        Me.HScrollBar2.Value = 128
        '
        'LabelA
        '
        Me.LabelA.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelA.Location = New System.Drawing.Point(217, 4)
        Me.LabelA.Margin = New System.Windows.Forms.Padding(7, 0, 7, 0)
        Me.LabelA.Name = "LabelA"
        Me.LabelA.Size = New System.Drawing.Size(513, 31)
        Me.LabelA.TabIndex = 0
        Me.LabelA.Text = "Hue range of negative pixels"
        Me.LabelA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormSceltaModificaColoriMini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(14.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 638)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(7)
        Me.Name = "FormSceltaModificaColoriMini"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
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
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents HScrollBar7 As HScrollBar
    Friend WithEvents LabelD As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents HScrollBar5 As HScrollBar
    Friend WithEvents HScrollBar6 As HScrollBar
    Friend WithEvents LabelC As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents HScrollBar3 As HScrollBar
    Friend WithEvents HScrollBar4 As HScrollBar
    Friend WithEvents LabelB As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents HScrollBar1 As HScrollBar
    Friend WithEvents HScrollBar2 As HScrollBar
    Friend WithEvents LabelA As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents TextBox77 As TextBox
    Friend WithEvents TextBox66 As TextBox
    Friend WithEvents TextBox55 As TextBox
    Friend WithEvents TextBox44 As TextBox
    Friend WithEvents TextBox33 As TextBox
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Button20 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents Button6 As Button
End Class
