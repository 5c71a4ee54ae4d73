<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyHistogramForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelTitoloIstogramma As System.Windows.Forms.Label
    Friend WithEvents LabelAsseXIstogramma As System.Windows.Forms.Label
    Friend WithEvents LabelAsseYIstogramma As System.Windows.Forms.Label
    Friend WithEvents LabelVMinAsseX As System.Windows.Forms.Label
    Friend WithEvents LabelVMaxAsseX As System.Windows.Forms.Label
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents HistogramGraph As PictureBox
    'Nota: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
            Me.HistogramGraph = New System.Windows.Forms.PictureBox()
            Me.LabelTitoloIstogramma = New System.Windows.Forms.Label()
            Me.LabelAsseXIstogramma = New System.Windows.Forms.Label()
            Me.LabelAsseYIstogramma = New System.Windows.Forms.Label()
            Me.LabelVMinAsseX = New System.Windows.Forms.Label()
            Me.LabelVMaxAsseX = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            CType(Me.HistogramGraph, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'HistogramGraph
            '
            Me.HistogramGraph.BackColor = System.Drawing.Color.White
            Me.HistogramGraph.Location = New System.Drawing.Point(209, 108)
            Me.HistogramGraph.Name = "HistogramGraph"
            Me.HistogramGraph.Size = New System.Drawing.Size(1490, 803)
            Me.HistogramGraph.TabIndex = 0
            Me.HistogramGraph.TabStop = False
            '
            'LabelTitoloIstogramma
            '
            Me.LabelTitoloIstogramma.AutoSize = True
            Me.LabelTitoloIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.LabelTitoloIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LabelTitoloIstogramma.Location = New System.Drawing.Point(842, 45)
            Me.LabelTitoloIstogramma.Name = "LabelTitoloIstogramma"
            Me.LabelTitoloIstogramma.Size = New System.Drawing.Size(228, 32)
            Me.LabelTitoloIstogramma.TabIndex = 1
            Me.LabelTitoloIstogramma.Text = "Label Titolo Istogramma"
            '
            'LabelAsseXIstogramma
            '
            Me.LabelAsseXIstogramma.AutoSize = True
            Me.LabelAsseXIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.LabelAsseXIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LabelAsseXIstogramma.Location = New System.Drawing.Point(878, 918)
            Me.LabelAsseXIstogramma.Name = "LabelAsseXIstogramma"
            Me.LabelAsseXIstogramma.Size = New System.Drawing.Size(244, 32)
            Me.LabelAsseXIstogramma.TabIndex = 2
            Me.LabelAsseXIstogramma.Text = "Label Asse X Istogramma"
            '
            'LabelAsseYIstogramma
            '
            Me.LabelAsseYIstogramma.AutoSize = True
            Me.LabelAsseYIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.LabelAsseYIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LabelAsseYIstogramma.Location = New System.Drawing.Point(7, 108)
            Me.LabelAsseYIstogramma.Name = "LabelAsseYIstogramma"
            Me.LabelAsseYIstogramma.Size = New System.Drawing.Size(244, 32)
            Me.LabelAsseYIstogramma.TabIndex = 3
            Me.LabelAsseYIstogramma.Text = "Label Asse Y Istogramma"
            '
            'LabelVMinAsseX
            '
            Me.LabelVMinAsseX.AutoSize = True
            Me.LabelVMinAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.LabelVMinAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LabelVMinAsseX.Location = New System.Drawing.Point(209, 918)
            Me.LabelVMinAsseX.Name = "LabelVMinAsseX"
            Me.LabelVMinAsseX.Size = New System.Drawing.Size(26, 32)
            Me.LabelVMinAsseX.TabIndex = 4
            Me.LabelVMinAsseX.Text = "0"
            '
            'LabelVMaxAsseX
            '
            Me.LabelVMaxAsseX.AutoSize = True
            Me.LabelVMaxAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.LabelVMaxAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.LabelVMaxAsseX.Location = New System.Drawing.Point(1642, 918)
            Me.LabelVMaxAsseX.Name = "LabelVMaxAsseX"
            Me.LabelVMaxAsseX.Size = New System.Drawing.Size(48, 32)
            Me.LabelVMaxAsseX.TabIndex = 5
            Me.LabelVMaxAsseX.Text = "255"
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.Label1.Location = New System.Drawing.Point(209, 995)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(633, 32)
            Me.Label1.TabIndex = 6
            Me.Label1.Text = "Click on Histogram to close window and change the color curves view"
            Me.Label1.Visible = False
            '
            'MyHistogramForm
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(12, 28)
            Me.ClientSize = New System.Drawing.Size(942, 588)
            Me.ControlBox = False
            Me.Controls.Add(Me.Label1)
            Me.Controls.Add(Me.LabelVMaxAsseX)
            Me.Controls.Add(Me.LabelVMinAsseX)
            Me.Controls.Add(Me.LabelAsseYIstogramma)
            Me.Controls.Add(Me.LabelAsseXIstogramma)
            Me.Controls.Add(Me.LabelTitoloIstogramma)
            Me.Controls.Add(Me.HistogramGraph)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "MyHistogramForm"
            Me.ShowIcon = False
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Me.TopMost = True
            CType(Me.HistogramGraph, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

    End Sub
End Class
