Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProc))
        ToolTip1 = New ToolTip(components)
        TastoCan = New Button()
        Label1 = New Label()
        Button1 = New Button()
        SelezioneGlobale = New Button()
        DeselezioneGlobale = New Button()
        Button2 = New Button()
        Button4 = New Button()
        Button3 = New Button()
        TextBox1 = New TextBox()
        Button5 = New Button()
        Button6 = New Button()
        GroupBox1 = New GroupBox()
        TastoTest = New Button()
        Button7 = New Button()
        TastoOK = New Button()
        lstFileList1 = New ListBox()
        ListView1 = New ListView()
        lstFileList0 = New ListBox()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' TastoCan
        ' 
        TastoCan.BackColor = SystemColors.Control
        TastoCan.Cursor = Cursors.Default
        TastoCan.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TastoCan.ForeColor = SystemColors.ControlText
        TastoCan.Location = New Point(362, 384)
        TastoCan.Name = "TastoCan"
        TastoCan.RightToLeft = RightToLeft.No
        TastoCan.Size = New Size(305, 53)
        TastoCan.TabIndex = 3
        TastoCan.Text = "Exit"
        TastoCan.UseCompatibleTextRendering = True
        TastoCan.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.Transparent
        Label1.Cursor = Cursors.Default
        Label1.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = SystemColors.WindowText
        Label1.Location = New Point(0, 11)
        Label1.Name = "Label1"
        Label1.RightToLeft = RightToLeft.No
        Label1.Size = New Size(1482, 243)
        Label1.TabIndex = 1
        Label1.Text = "Label1"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Button1
        ' 
        Button1.BackColor = SystemColors.Control
        Button1.Cursor = Cursors.Default
        Button1.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button1.ForeColor = SystemColors.ControlText
        Button1.Location = New Point(46, 250)
        Button1.Name = "Button1"
        Button1.RightToLeft = RightToLeft.No
        Button1.Size = New Size(305, 53)
        Button1.TabIndex = 6
        Button1.TabStop = False
        Button1.Text = "Copy to clipboard"
        Button1.UseCompatibleTextRendering = True
        Button1.UseVisualStyleBackColor = False
        ' 
        ' SelezioneGlobale
        ' 
        SelezioneGlobale.BackColor = SystemColors.Control
        SelezioneGlobale.Cursor = Cursors.Default
        SelezioneGlobale.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        SelezioneGlobale.ForeColor = SystemColors.ControlText
        SelezioneGlobale.Location = New Point(43, 181)
        SelezioneGlobale.Name = "SelezioneGlobale"
        SelezioneGlobale.RightToLeft = RightToLeft.No
        SelezioneGlobale.Size = New Size(306, 53)
        SelezioneGlobale.TabIndex = 4
        SelezioneGlobale.TabStop = False
        SelezioneGlobale.Text = "Select all"
        SelezioneGlobale.UseCompatibleTextRendering = True
        SelezioneGlobale.UseVisualStyleBackColor = False
        ' 
        ' DeselezioneGlobale
        ' 
        DeselezioneGlobale.BackColor = SystemColors.Control
        DeselezioneGlobale.Cursor = Cursors.Default
        DeselezioneGlobale.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DeselezioneGlobale.ForeColor = SystemColors.ControlText
        DeselezioneGlobale.Location = New Point(362, 181)
        DeselezioneGlobale.Name = "DeselezioneGlobale"
        DeselezioneGlobale.RightToLeft = RightToLeft.No
        DeselezioneGlobale.Size = New Size(305, 53)
        DeselezioneGlobale.TabIndex = 5
        DeselezioneGlobale.TabStop = False
        DeselezioneGlobale.Text = "Deselect all"
        DeselezioneGlobale.UseCompatibleTextRendering = True
        DeselezioneGlobale.UseVisualStyleBackColor = False
        ' 
        ' Button2
        ' 
        Button2.BackColor = SystemColors.Control
        Button2.Cursor = Cursors.Default
        Button2.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button2.ForeColor = SystemColors.ControlText
        Button2.Location = New Point(362, 114)
        Button2.Name = "Button2"
        Button2.RightToLeft = RightToLeft.No
        Button2.Size = New Size(305, 53)
        Button2.TabIndex = 8
        Button2.TabStop = False
        Button2.Text = "File analisi limitata"
        Button2.UseCompatibleTextRendering = True
        Button2.UseVisualStyleBackColor = False
        Button2.Visible = False
        ' 
        ' Button4
        ' 
        Button4.BackColor = SystemColors.Control
        Button4.Cursor = Cursors.Default
        Button4.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button4.ForeColor = SystemColors.ControlText
        Button4.Location = New Point(43, 114)
        Button4.Name = "Button4"
        Button4.RightToLeft = RightToLeft.No
        Button4.Size = New Size(306, 53)
        Button4.TabIndex = 7
        Button4.TabStop = False
        Button4.Text = "Invert selection"
        Button4.UseCompatibleTextRendering = True
        Button4.UseVisualStyleBackColor = False
        ' 
        ' Button3
        ' 
        Button3.BackColor = SystemColors.Control
        Button3.Cursor = Cursors.Default
        Button3.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button3.ForeColor = SystemColors.ControlText
        Button3.Location = New Point(362, 250)
        Button3.Name = "Button3"
        Button3.RightToLeft = RightToLeft.No
        Button3.Size = New Size(305, 53)
        Button3.TabIndex = 2
        Button3.TabStop = False
        Button3.Text = "Full batch analysis"
        Button3.UseCompatibleTextRendering = True
        Button3.UseVisualStyleBackColor = False
        ' 
        ' TextBox1
        ' 
        TextBox1.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TextBox1.Location = New Point(254, 47)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New Size(95, 41)
        TextBox1.TabIndex = 10
        TextBox1.TabStop = False
        ' 
        ' Button5
        ' 
        Button5.BackColor = SystemColors.Control
        Button5.Cursor = Cursors.Default
        Button5.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button5.ForeColor = SystemColors.ControlText
        Button5.Location = New Point(43, 42)
        Button5.Name = "Button5"
        Button5.RightToLeft = RightToLeft.No
        Button5.Size = New Size(198, 54)
        Button5.TabIndex = 9
        Button5.TabStop = False
        Button5.Text = "Select text"
        Button5.UseCompatibleTextRendering = True
        Button5.UseVisualStyleBackColor = False
        ' 
        ' Button6
        ' 
        Button6.BackColor = SystemColors.Control
        Button6.Cursor = Cursors.Default
        Button6.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button6.ForeColor = SystemColors.ControlText
        Button6.Location = New Point(362, 47)
        Button6.Name = "Button6"
        Button6.RightToLeft = RightToLeft.No
        Button6.Size = New Size(305, 53)
        Button6.TabIndex = 11
        Button6.TabStop = False
        Button6.Text = "Select From ... To ... "
        Button6.UseCompatibleTextRendering = True
        Button6.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(TastoTest)
        GroupBox1.Controls.Add(Button7)
        GroupBox1.Controls.Add(Button5)
        GroupBox1.Controls.Add(TastoCan)
        GroupBox1.Controls.Add(Button1)
        GroupBox1.Controls.Add(DeselezioneGlobale)
        GroupBox1.Controls.Add(Button3)
        GroupBox1.Controls.Add(Button6)
        GroupBox1.Controls.Add(TastoOK)
        GroupBox1.Controls.Add(Button2)
        GroupBox1.Controls.Add(SelezioneGlobale)
        GroupBox1.Controls.Add(Button4)
        GroupBox1.Controls.Add(TextBox1)
        GroupBox1.Location = New Point(373, 297)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(719, 470)
        GroupBox1.TabIndex = 21
        GroupBox1.TabStop = False
        ' 
        ' TastoTest
        ' 
        TastoTest.BackColor = SystemColors.Control
        TastoTest.Cursor = Cursors.Default
        TastoTest.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TastoTest.ForeColor = SystemColors.ControlText
        TastoTest.Location = New Point(46, 384)
        TastoTest.Name = "TastoTest"
        TastoTest.RightToLeft = RightToLeft.No
        TastoTest.Size = New Size(305, 53)
        TastoTest.TabIndex = 12
        TastoTest.Text = "Test of graphics file"
        TastoTest.UseCompatibleTextRendering = True
        TastoTest.UseVisualStyleBackColor = False
        ' 
        ' Button7
        ' 
        Button7.BackColor = SystemColors.Control
        Button7.Cursor = Cursors.Default
        Button7.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button7.ForeColor = SystemColors.ControlText
        Button7.Location = New Point(362, 317)
        Button7.Name = "Button7"
        Button7.RightToLeft = RightToLeft.No
        Button7.Size = New Size(303, 53)
        Button7.TabIndex = 0
        Button7.Text = "Batch analysis"
        Button7.UseCompatibleTextRendering = True
        Button7.UseVisualStyleBackColor = False
        ' 
        ' TastoOK
        ' 
        TastoOK.BackColor = SystemColors.Control
        TastoOK.Cursor = Cursors.Default
        TastoOK.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TastoOK.ForeColor = SystemColors.ControlText
        TastoOK.Location = New Point(46, 317)
        TastoOK.Name = "TastoOK"
        TastoOK.RightToLeft = RightToLeft.No
        TastoOK.Size = New Size(305, 53)
        TastoOK.TabIndex = 1
        TastoOK.Text = "Visual analysis"
        TastoOK.UseCompatibleTextRendering = True
        TastoOK.UseVisualStyleBackColor = False
        ' 
        ' lstFileList1
        ' 
        lstFileList1.FormattingEnabled = True
        lstFileList1.ItemHeight = 30
        lstFileList1.Location = New Point(54, 877)
        lstFileList1.Name = "lstFileList1"
        lstFileList1.Size = New Size(457, 64)
        lstFileList1.TabIndex = 23
        lstFileList1.Visible = False
        ' 
        ' ListView1
        ' 
        ListView1.CheckBoxes = True
        ListView1.HideSelection = False
        ListView1.Location = New Point(9, 11)
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.Size = New Size(383, 243)
        ListView1.TabIndex = 4
        ListView1.UseCompatibleStateImageBehavior = False
        ' 
        ' lstFileList0
        ' 
        lstFileList0.FormattingEnabled = True
        lstFileList0.ItemHeight = 30
        lstFileList0.Location = New Point(54, 823)
        lstFileList0.Name = "lstFileList0"
        lstFileList0.Size = New Size(457, 64)
        lstFileList0.TabIndex = 24
        lstFileList0.Visible = False
        ' 
        ' FormProc
        ' 
        AutoScaleBaseSize = New Size(13, 29)
        BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        ClientSize = New Size(684, 581)
        Controls.Add(lstFileList0)
        Controls.Add(lstFileList1)
        Controls.Add(ListView1)
        Controls.Add(GroupBox1)
        Controls.Add(Label1)
        Cursor = Cursors.Default
        Font = New Font("Arial", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        ForeColor = SystemColors.WindowText
        FormBorderStyle = FormBorderStyle.FixedDialog
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Location = New Point(53, 165)
        MaximizeBox = False
        Name = "FormProc"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.Manual
        TopMost = True
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Public Shared Property DefInstance() As FormProc
        Get
            ' A closed form is disposed, so a Get after the user closes it builds a fresh FormProc
            ' rather than handing back the dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' This flag is True only while the constructor runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New FormProc()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the value the Get returns.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As FormProc)
            ' Setting Nothing makes the next Get create a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property
End Class
