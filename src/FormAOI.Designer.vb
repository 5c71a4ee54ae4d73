<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAOI
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2213:DisposableFieldsShouldBeDisposed", MessageId:="BitmapFormAOI")> _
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

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAOI))
        Me.ImmagineAOI = New System.Windows.Forms.PictureBox
        Me.GroupBoxAOI = New System.Windows.Forms.GroupBox
        Me.Command6 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        CType(Me.ImmagineAOI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxAOI.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImmagineAOI
        '
        Me.ImmagineAOI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImmagineAOI.Location = New System.Drawing.Point(0, 0)
        Me.ImmagineAOI.Name = "ImmagineAOI"
        Me.ImmagineAOI.Size = New System.Drawing.Size(213, 178)
        Me.ImmagineAOI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImmagineAOI.TabIndex = 0
        Me.ImmagineAOI.TabStop = False
        '
        'GroupBoxAOI
        '
        Me.GroupBoxAOI.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxAOI.Controls.Add(Me.Command6)
        Me.GroupBoxAOI.Controls.Add(Me.Label4)
        Me.GroupBoxAOI.Controls.Add(Me.Label3)
        Me.GroupBoxAOI.Controls.Add(Me.Button2)
        Me.GroupBoxAOI.Controls.Add(Me.Button9)
        Me.GroupBoxAOI.Controls.Add(Me.Button8)
        Me.GroupBoxAOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxAOI.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAOI.Location = New System.Drawing.Point(508, 63)
        Me.GroupBoxAOI.Name = "GroupBoxAOI"
        Me.GroupBoxAOI.Size = New System.Drawing.Size(92, 155)
        Me.GroupBoxAOI.TabIndex = 43
        Me.GroupBoxAOI.TabStop = False
        Me.GroupBoxAOI.Text = "A.O.I."
        Me.GroupBoxAOI.UseCompatibleTextRendering = True
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(5, 103)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(82, 22)
        Me.Command6.TabIndex = 40
        Me.Command6.TabStop = False
        Me.Command6.Text = "Help"
        Me.Command6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command6.UseCompatibleTextRendering = True
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(5, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 39
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 17)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "N° of A.O.I."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(5, 127)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(82, 22)
        Me.Button2.TabIndex = 37
        Me.Button2.TabStop = False
        Me.Button2.Text = "Exit"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.UseCompatibleTextRendering = True
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Transparent
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button9.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(5, 80)
        Me.Button9.Name = "Button9"
        Me.Button9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button9.Size = New System.Drawing.Size(82, 22)
        Me.Button9.TabIndex = 36
        Me.Button9.TabStop = False
        Me.Button9.UseCompatibleTextRendering = True
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.SystemColors.Control
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Location = New System.Drawing.Point(5, 57)
        Me.Button8.Name = "Button8"
        Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button8.Size = New System.Drawing.Size(82, 22)
        Me.Button8.TabIndex = 34
        Me.Button8.TabStop = False
        Me.Button8.Text = "Drawing (On)"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.UseCompatibleTextRendering = True
        Me.Button8.UseVisualStyleBackColor = False
        '
        'FormAOI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 363)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBoxAOI)
        Me.Controls.Add(Me.ImmagineAOI)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FormAOI"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ImmagineAOI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxAOI.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImmagineAOI As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxAOI As System.Windows.Forms.GroupBox
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button9 As System.Windows.Forms.Button
    Public WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Command6 As System.Windows.Forms.Button
End Class
