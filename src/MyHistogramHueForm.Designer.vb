<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MyHistogramHueForm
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
        Me.HistogramGraph = New System.Windows.Forms.PictureBox()
        Me.LabelTitoloIstogramma = New System.Windows.Forms.Label()
        Me.LabelAsseYIstogramma = New System.Windows.Forms.Label()
        Me.LabelAsseXIstogramma = New System.Windows.Forms.Label()
        Me.LabelVMinAsseX = New System.Windows.Forms.Label()
        Me.LabelVMaxAsseX = New System.Windows.Forms.Label()
        Me.LabelV25percAsseX = New System.Windows.Forms.Label()
        Me.LabelV50percAsseX = New System.Windows.Forms.Label()
        Me.LabelV75percAsseX = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        CType(Me.HistogramGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HistogramGraph
        '
        Me.HistogramGraph.BackColor = System.Drawing.Color.White
        Me.HistogramGraph.Location = New System.Drawing.Point(466, 162)
        Me.HistogramGraph.Name = "HistogramGraph"
        Me.HistogramGraph.Size = New System.Drawing.Size(646, 471)
        Me.HistogramGraph.TabIndex = 1
        Me.HistogramGraph.TabStop = False
        '
        'LabelTitoloIstogramma
        '
        Me.LabelTitoloIstogramma.AutoSize = True
        Me.LabelTitoloIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelTitoloIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitoloIstogramma.Location = New System.Drawing.Point(830, 44)
        Me.LabelTitoloIstogramma.Name = "LabelTitoloIstogramma"
        Me.LabelTitoloIstogramma.Size = New System.Drawing.Size(228, 32)
        Me.LabelTitoloIstogramma.TabIndex = 9
        Me.LabelTitoloIstogramma.Text = "Label Titolo Istogramma"
        '
        'LabelAsseYIstogramma
        '
        Me.LabelAsseYIstogramma.AutoSize = True
        Me.LabelAsseYIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelAsseYIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAsseYIstogramma.Location = New System.Drawing.Point(-27, 152)
        Me.LabelAsseYIstogramma.Name = "LabelAsseYIstogramma"
        Me.LabelAsseYIstogramma.Size = New System.Drawing.Size(244, 32)
        Me.LabelAsseYIstogramma.TabIndex = 10
        Me.LabelAsseYIstogramma.Text = "Label Asse Y Istogramma"
        '
        'LabelAsseXIstogramma
        '
        Me.LabelAsseXIstogramma.AutoSize = True
        Me.LabelAsseXIstogramma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelAsseXIstogramma.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAsseXIstogramma.Location = New System.Drawing.Point(1480, 709)
        Me.LabelAsseXIstogramma.Name = "LabelAsseXIstogramma"
        Me.LabelAsseXIstogramma.Size = New System.Drawing.Size(244, 32)
        Me.LabelAsseXIstogramma.TabIndex = 11
        Me.LabelAsseXIstogramma.Text = "Label Asse X Istogramma"
        '
        'LabelVMinAsseX
        '
        Me.LabelVMinAsseX.AutoSize = True
        Me.LabelVMinAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelVMinAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVMinAsseX.Location = New System.Drawing.Point(146, 841)
        Me.LabelVMinAsseX.Name = "LabelVMinAsseX"
        Me.LabelVMinAsseX.Size = New System.Drawing.Size(26, 32)
        Me.LabelVMinAsseX.TabIndex = 12
        Me.LabelVMinAsseX.Text = "0"
        '
        'LabelVMaxAsseX
        '
        Me.LabelVMaxAsseX.AutoSize = True
        Me.LabelVMaxAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelVMaxAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVMaxAsseX.Location = New System.Drawing.Point(715, 841)
        Me.LabelVMaxAsseX.Name = "LabelVMaxAsseX"
        Me.LabelVMaxAsseX.Size = New System.Drawing.Size(48, 32)
        Me.LabelVMaxAsseX.TabIndex = 13
        Me.LabelVMaxAsseX.Text = "255"
        '
        'LabelV25percAsseX
        '
        Me.LabelV25percAsseX.AutoSize = True
        Me.LabelV25percAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelV25percAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelV25percAsseX.Location = New System.Drawing.Point(258, 841)
        Me.LabelV25percAsseX.Name = "LabelV25percAsseX"
        Me.LabelV25percAsseX.Size = New System.Drawing.Size(56, 32)
        Me.LabelV25percAsseX.TabIndex = 14
        Me.LabelV25percAsseX.Text = "25%"
        '
        'LabelV50percAsseX
        '
        Me.LabelV50percAsseX.AutoSize = True
        Me.LabelV50percAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelV50percAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelV50percAsseX.Location = New System.Drawing.Point(420, 841)
        Me.LabelV50percAsseX.Name = "LabelV50percAsseX"
        Me.LabelV50percAsseX.Size = New System.Drawing.Size(56, 32)
        Me.LabelV50percAsseX.TabIndex = 15
        Me.LabelV50percAsseX.Text = "50%"
        '
        'LabelV75percAsseX
        '
        Me.LabelV75percAsseX.AutoSize = True
        Me.LabelV75percAsseX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelV75percAsseX.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelV75percAsseX.Location = New System.Drawing.Point(577, 841)
        Me.LabelV75percAsseX.Name = "LabelV75percAsseX"
        Me.LabelV75percAsseX.Size = New System.Drawing.Size(56, 32)
        Me.LabelV75percAsseX.TabIndex = 16
        Me.LabelV75percAsseX.Text = "75%"
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(1507, 821)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(167, 52)
        Me.ButtonClose.TabIndex = 17
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'MyHistogramHueForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(14.0!, 29.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1844, 1003)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.LabelV75percAsseX)
        Me.Controls.Add(Me.LabelV50percAsseX)
        Me.Controls.Add(Me.LabelV25percAsseX)
        Me.Controls.Add(Me.LabelVMaxAsseX)
        Me.Controls.Add(Me.LabelVMinAsseX)
        Me.Controls.Add(Me.LabelAsseXIstogramma)
        Me.Controls.Add(Me.LabelAsseYIstogramma)
        Me.Controls.Add(Me.LabelTitoloIstogramma)
        Me.Controls.Add(Me.HistogramGraph)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MyHistogramHueForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        CType(Me.HistogramGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HistogramGraph As PictureBox
    Friend WithEvents LabelTitoloIstogramma As Label
    Friend WithEvents LabelAsseYIstogramma As Label
    Friend WithEvents LabelAsseXIstogramma As Label
    Friend WithEvents LabelVMinAsseX As Label
    Friend WithEvents LabelVMaxAsseX As Label
    Friend WithEvents LabelV25percAsseX As Label
    Friend WithEvents LabelV50percAsseX As Label
    Friend WithEvents LabelV75percAsseX As Label
    Friend WithEvents ButtonClose As Button
End Class
