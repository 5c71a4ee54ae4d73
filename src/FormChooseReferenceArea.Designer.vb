<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChooseReferenceArea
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
        Me._Command1_1 = New System.Windows.Forms.Button()
        Me._Command1_2 = New System.Windows.Forms.Button()
        Me._Command1_3 = New System.Windows.Forms.Button()
        Me._Command1_4 = New System.Windows.Forms.Button()
        Me._Command1_5 = New System.Windows.Forms.Button()
        Me._Command1_6 = New System.Windows.Forms.Button()
        Me._Command1_7 = New System.Windows.Forms.Button()
        Me._Command1_8 = New System.Windows.Forms.Button()
        Me._Command1_9 = New System.Windows.Forms.Button()
        Me.TastoUscita = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(600, 29)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Command1_1
        '
        Me._Command1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_1.Location = New System.Drawing.Point(20, 44)
        Me._Command1_1.Name = "_Command1_1"
        Me._Command1_1.Size = New System.Drawing.Size(600, 32)
        Me._Command1_1.TabIndex = 0
        Me._Command1_1.UseVisualStyleBackColor = False
        '
        '_Command1_2
        '
        Me._Command1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_2.Location = New System.Drawing.Point(20, 82)
        Me._Command1_2.Name = "_Command1_2"
        Me._Command1_2.Size = New System.Drawing.Size(600, 32)
        Me._Command1_2.TabIndex = 1
        Me._Command1_2.UseVisualStyleBackColor = False
        '
        '_Command1_3
        '
        Me._Command1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_3.Location = New System.Drawing.Point(20, 120)
        Me._Command1_3.Name = "_Command1_3"
        Me._Command1_3.Size = New System.Drawing.Size(600, 32)
        Me._Command1_3.TabIndex = 2
        Me._Command1_3.UseVisualStyleBackColor = False
        '
        '_Command1_4
        '
        Me._Command1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_4.Location = New System.Drawing.Point(20, 158)
        Me._Command1_4.Name = "_Command1_4"
        Me._Command1_4.Size = New System.Drawing.Size(600, 32)
        Me._Command1_4.TabIndex = 3
        Me._Command1_4.UseVisualStyleBackColor = False
        '
        '_Command1_5
        '
        Me._Command1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_5.Location = New System.Drawing.Point(20, 196)
        Me._Command1_5.Name = "_Command1_5"
        Me._Command1_5.Size = New System.Drawing.Size(600, 32)
        Me._Command1_5.TabIndex = 4
        Me._Command1_5.UseVisualStyleBackColor = False
        '
        '_Command1_6
        '
        Me._Command1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_6.Location = New System.Drawing.Point(20, 234)
        Me._Command1_6.Name = "_Command1_6"
        Me._Command1_6.Size = New System.Drawing.Size(600, 32)
        Me._Command1_6.TabIndex = 5
        Me._Command1_6.UseVisualStyleBackColor = False
        '
        '_Command1_7
        '
        Me._Command1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_7.Location = New System.Drawing.Point(20, 272)
        Me._Command1_7.Name = "_Command1_7"
        Me._Command1_7.Size = New System.Drawing.Size(600, 32)
        Me._Command1_7.TabIndex = 6
        Me._Command1_7.UseVisualStyleBackColor = False
        '
        '_Command1_8
        '
        Me._Command1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_8.Location = New System.Drawing.Point(20, 310)
        Me._Command1_8.Name = "_Command1_8"
        Me._Command1_8.Size = New System.Drawing.Size(600, 32)
        Me._Command1_8.TabIndex = 7
        Me._Command1_8.UseVisualStyleBackColor = False
        '
        '_Command1_9
        '
        Me._Command1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command1_9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command1_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command1_9.Location = New System.Drawing.Point(20, 348)
        Me._Command1_9.Name = "_Command1_9"
        Me._Command1_9.Size = New System.Drawing.Size(600, 32)
        Me._Command1_9.TabIndex = 8
        Me._Command1_9.UseVisualStyleBackColor = False
        '
        'TastoUscita
        '
        Me.TastoUscita.Location = New System.Drawing.Point(274, 394)
        Me.TastoUscita.Name = "TastoUscita"
        Me.TastoUscita.Size = New System.Drawing.Size(92, 32)
        Me.TastoUscita.TabIndex = 9
        Me.TastoUscita.Text = "Exit"
        Me.TastoUscita.UseVisualStyleBackColor = False
        '
        'FormChooseReferenceArea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.TastoUscita
        Me.ClientSize = New System.Drawing.Size(640, 440)
        Me.ControlBox = False
        Me.Controls.Add(Me.TastoUscita)
        Me.Controls.Add(Me._Command1_9)
        Me.Controls.Add(Me._Command1_8)
        Me.Controls.Add(Me._Command1_7)
        Me.Controls.Add(Me._Command1_6)
        Me.Controls.Add(Me._Command1_5)
        Me.Controls.Add(Me._Command1_4)
        Me.Controls.Add(Me._Command1_3)
        Me.Controls.Add(Me._Command1_2)
        Me.Controls.Add(Me._Command1_1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChooseReferenceArea"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _Command1_1 As System.Windows.Forms.Button
    Public WithEvents _Command1_2 As System.Windows.Forms.Button
    Public WithEvents _Command1_3 As System.Windows.Forms.Button
    Public WithEvents _Command1_4 As System.Windows.Forms.Button
    Public WithEvents _Command1_5 As System.Windows.Forms.Button
    Public WithEvents _Command1_6 As System.Windows.Forms.Button
    Public WithEvents _Command1_7 As System.Windows.Forms.Button
    Public WithEvents _Command1_8 As System.Windows.Forms.Button
    Public WithEvents _Command1_9 As System.Windows.Forms.Button
    Public WithEvents TastoUscita As System.Windows.Forms.Button
End Class
