Partial Class FormAutoNew
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents IngrandimentoBase As System.Windows.Forms.PictureBox
    Friend WithEvents IngrandimentoConSoglia As System.Windows.Forms.PictureBox
    Friend WithEvents ImmagineFormAutoNew As System.Windows.Forms.PictureBox
    Friend WithEvents IngrandimentoSenzaSoglia As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.IngrandimentoBase = New System.Windows.Forms.PictureBox()
        Me.IngrandimentoConSoglia = New System.Windows.Forms.PictureBox()
        Me.IngrandimentoSenzaSoglia = New System.Windows.Forms.PictureBox()
        Me.ImmagineFormAutoNew = New System.Windows.Forms.PictureBox()
        CType(Me.IngrandimentoBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IngrandimentoConSoglia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IngrandimentoSenzaSoglia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImmagineFormAutoNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'IngrandimentoBase
        '
        Me.IngrandimentoBase.Location = New System.Drawing.Point(12, 246)
        Me.IngrandimentoBase.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.IngrandimentoBase.Name = "IngrandimentoBase"
        Me.IngrandimentoBase.Size = New System.Drawing.Size(47, 46)
        Me.IngrandimentoBase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IngrandimentoBase.TabIndex = 9
        Me.IngrandimentoBase.TabStop = False
        Me.IngrandimentoBase.Visible = False
        '
        'IngrandimentoConSoglia
        '
        Me.IngrandimentoConSoglia.Location = New System.Drawing.Point(80, 246)
        Me.IngrandimentoConSoglia.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.IngrandimentoConSoglia.Name = "IngrandimentoConSoglia"
        Me.IngrandimentoConSoglia.Size = New System.Drawing.Size(47, 46)
        Me.IngrandimentoConSoglia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IngrandimentoConSoglia.TabIndex = 10
        Me.IngrandimentoConSoglia.TabStop = False
        Me.IngrandimentoConSoglia.Visible = False
        '
        'IngrandimentoSenzaSoglia
        '
        Me.IngrandimentoSenzaSoglia.Location = New System.Drawing.Point(152, 246)
        Me.IngrandimentoSenzaSoglia.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.IngrandimentoSenzaSoglia.Name = "IngrandimentoSenzaSoglia"
        Me.IngrandimentoSenzaSoglia.Size = New System.Drawing.Size(46, 46)
        Me.IngrandimentoSenzaSoglia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IngrandimentoSenzaSoglia.TabIndex = 11
        Me.IngrandimentoSenzaSoglia.TabStop = False
        Me.IngrandimentoSenzaSoglia.Visible = False
        '
        'ImmagineFormAutoNew
        '
        Me.ImmagineFormAutoNew.Location = New System.Drawing.Point(42, 15)
        Me.ImmagineFormAutoNew.Name = "ImmagineFormAutoNew"
        Me.ImmagineFormAutoNew.Size = New System.Drawing.Size(143, 129)
        Me.ImmagineFormAutoNew.TabIndex = 12
        Me.ImmagineFormAutoNew.TabStop = False
        '
        'FormAutoNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(257, 340)
        Me.Controls.Add(Me.ImmagineFormAutoNew)
        Me.Controls.Add(Me.IngrandimentoSenzaSoglia)
        Me.Controls.Add(Me.IngrandimentoConSoglia)
        Me.Controls.Add(Me.IngrandimentoBase)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(99, 103)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FormAutoNew"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.IngrandimentoBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IngrandimentoConSoglia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IngrandimentoSenzaSoglia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImmagineFormAutoNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
