Partial Class FormAutoCount
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAutoCount))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.ButtonLoadManualMask = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.ButtonAreaWindows = New System.Windows.Forms.Button
        Me.ButtonSwitchAutoManual = New System.Windows.Forms.Button
        Me.ButtonCloseWindow = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.FrameLabels = New System.Windows.Forms.GroupBox
        Me.GroupBoxTuning = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBoxRettangoli = New System.Windows.Forms.GroupBox
        Me.LabelRetText4 = New System.Windows.Forms.Label
        Me.LabelRet4 = New System.Windows.Forms.Label
        Me.LabelRetText3 = New System.Windows.Forms.Label
        Me.LabelRet3 = New System.Windows.Forms.Label
        Me.LabelRetText2 = New System.Windows.Forms.Label
        Me.LabelRet2 = New System.Windows.Forms.Label
        Me.LabelRetText1 = New System.Windows.Forms.Label
        Me.LabelRet1 = New System.Windows.Forms.Label
        Me.GroupBoxNumeroArea = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me._Label2_0 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBoxMaskDisplay = New System.Windows.Forms.GroupBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.FrameComandi = New System.Windows.Forms.GroupBox
        Me.GroupBoxGLHelp = New System.Windows.Forms.GroupBox
        Me.Command6 = New System.Windows.Forms.Button
        Me.ComandoFrecciaGiù = New System.Windows.Forms.Button
        Me.ComandoFrecciaSu = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBoxBackFordward = New System.Windows.Forms.GroupBox
        Me.LabelAnalisiAttiva = New System.Windows.Forms.Label
        Me.CommandBack = New System.Windows.Forms.Button
        Me.CommandFordward = New System.Windows.Forms.Button
        Me.GroupBoxAOI = New System.Windows.Forms.GroupBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.FrameColor = New System.Windows.Forms.GroupBox
        Me.Command4 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.FrameBianco = New System.Windows.Forms.GroupBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.Command9 = New System.Windows.Forms.Button
        Me.ImmagineFormAutoCount = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuHistory = New System.Windows.Forms.MenuItem
        Me.MenuItemNextCase = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuSetup = New System.Windows.Forms.MenuItem
        Me.MenuCambiaCromogeno = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.MenuItem47 = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.MenuCambiaIstogramma = New System.Windows.Forms.MenuItem
        Me.MenuItemHue = New System.Windows.Forms.MenuItem
        Me.MenuItemSaturation = New System.Windows.Forms.MenuItem
        Me.MenuItemLightness = New System.Windows.Forms.MenuItem
        Me.MenuItemImageAdjustmentsTestImage = New System.Windows.Forms.MenuItem
        Me.MenuItemSeparatoreImageAdjustments = New System.Windows.Forms.MenuItem
        Me.MenuItemOptionsTestImage = New System.Windows.Forms.MenuItem
        Me.MenuCropBorders = New System.Windows.Forms.MenuItem
        Me.MenuPeripheralBlackBackground = New System.Windows.Forms.MenuItem
        Me.MenuPeripheralWhiteBackground = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.MenuRimuoviRettangolo = New System.Windows.Forms.MenuItem
        Me.MenuTuneSettings = New System.Windows.Forms.MenuItem
        Me.MenuItemLightningAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItemAOIAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItemShowTuningAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItemColorMaskAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItemMaskTuningAAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItemMaskTuningBAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItemAreaControlSignalAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItemSizeColorSelectionAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItemSizeWindowZoomAutoCount = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItemPuntoInterrogativo = New System.Windows.Forms.MenuItem
        Me.MenuHelpTestImage = New System.Windows.Forms.MenuItem
        Me.IngrandimentoBase = New System.Windows.Forms.PictureBox
        Me.IngrandimentoConSoglia = New System.Windows.Forms.PictureBox
        Me.IngrandimentoSenzaSoglia = New System.Windows.Forms.PictureBox
        Me.ImmagineSolaVisualizzazione = New System.Windows.Forms.PictureBox
        Me.ButtonOKWindow = New System.Windows.Forms.Button
        Me.FrameLabels.SuspendLayout()
        Me.GroupBoxTuning.SuspendLayout()
        Me.GroupBoxRettangoli.SuspendLayout()
        Me.GroupBoxNumeroArea.SuspendLayout()
        Me.GroupBoxMaskDisplay.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameComandi.SuspendLayout()
        Me.GroupBoxGLHelp.SuspendLayout()
        Me.GroupBoxBackFordward.SuspendLayout()
        Me.GroupBoxAOI.SuspendLayout()
        Me.FrameColor.SuspendLayout()
        Me.FrameBianco.SuspendLayout()
        CType(Me.ImmagineFormAutoCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IngrandimentoBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IngrandimentoConSoglia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IngrandimentoSenzaSoglia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImmagineSolaVisualizzazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.SystemColors.Control
        Me.Button18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button18.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button18.Location = New System.Drawing.Point(5, 35)
        Me.Button18.Name = "Button18"
        Me.Button18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button18.Size = New System.Drawing.Size(82, 22)
        Me.Button18.TabIndex = 0
        Me.Button18.TabStop = False
        Me.Button18.Text = "Save"
        Me.Button18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button18, "Save current white balance settings")
        Me.Button18.UseCompatibleTextRendering = True
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.SystemColors.Control
        Me.Button17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button17.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button17.Location = New System.Drawing.Point(5, 15)
        Me.Button17.Name = "Button17"
        Me.Button17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button17.Size = New System.Drawing.Size(82, 22)
        Me.Button17.TabIndex = 0
        Me.Button17.TabStop = False
        Me.Button17.Text = "Load"
        Me.Button17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button17, "Load white balance settings")
        Me.Button17.UseCompatibleTextRendering = True
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Location = New System.Drawing.Point(5, 55)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(82, 22)
        Me.Button3.TabIndex = 0
        Me.Button3.TabStop = False
        Me.Button3.Text = "Image"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button3, "Load white reference image")
        Me.Button3.UseCompatibleTextRendering = True
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.SystemColors.Control
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button13.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button13.Location = New System.Drawing.Point(5, 75)
        Me.Button13.Name = "Button13"
        Me.Button13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button13.Size = New System.Drawing.Size(82, 22)
        Me.Button13.TabIndex = 0
        Me.Button13.TabStop = False
        Me.Button13.Text = "Auto white"
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button13, "Automatic white balance")
        Me.Button13.UseCompatibleTextRendering = True
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.SystemColors.Control
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(5, 12)
        Me.Button10.Name = "Button10"
        Me.Button10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button10.Size = New System.Drawing.Size(82, 22)
        Me.Button10.TabIndex = 37
        Me.Button10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button10, "GL histogram")
        Me.Button10.UseCompatibleTextRendering = True
        Me.Button10.UseVisualStyleBackColor = False
        '
        'ButtonLoadManualMask
        '
        Me.ButtonLoadManualMask.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonLoadManualMask.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonLoadManualMask.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonLoadManualMask.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonLoadManualMask.Location = New System.Drawing.Point(5, 56)
        Me.ButtonLoadManualMask.Name = "ButtonLoadManualMask"
        Me.ButtonLoadManualMask.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonLoadManualMask.Size = New System.Drawing.Size(82, 24)
        Me.ButtonLoadManualMask.TabIndex = 52
        Me.ButtonLoadManualMask.TabStop = False
        Me.ButtonLoadManualMask.Text = "Load manual mask"
        Me.ButtonLoadManualMask.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.ButtonLoadManualMask, "Load  manual layer mask settings from memory")
        Me.ButtonLoadManualMask.UseCompatibleTextRendering = True
        Me.ButtonLoadManualMask.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.SystemColors.Control
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button11.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button11.Location = New System.Drawing.Point(5, 81)
        Me.Button11.Name = "Button11"
        Me.Button11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button11.Size = New System.Drawing.Size(82, 24)
        Me.Button11.TabIndex = 51
        Me.Button11.TabStop = False
        Me.Button11.Text = "Save mask"
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button11, "Save current layer masks settings to memory")
        Me.Button11.UseCompatibleTextRendering = True
        Me.Button11.UseVisualStyleBackColor = False
        '
        'ButtonAreaWindows
        '
        Me.ButtonAreaWindows.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonAreaWindows.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonAreaWindows.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAreaWindows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonAreaWindows.Location = New System.Drawing.Point(5, 102)
        Me.ButtonAreaWindows.Name = "ButtonAreaWindows"
        Me.ButtonAreaWindows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonAreaWindows.Size = New System.Drawing.Size(81, 24)
        Me.ButtonAreaWindows.TabIndex = 53
        Me.ButtonAreaWindows.TabStop = False
        Me.ButtonAreaWindows.Text = "Area window"
        Me.ButtonAreaWindows.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.ButtonAreaWindows, "Get <Lymphocyte area> ")
        Me.ButtonAreaWindows.UseCompatibleTextRendering = True
        Me.ButtonAreaWindows.UseVisualStyleBackColor = False
        '
        'ButtonSwitchAutoManual
        '
        Me.ButtonSwitchAutoManual.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonSwitchAutoManual.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonSwitchAutoManual.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSwitchAutoManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonSwitchAutoManual.Location = New System.Drawing.Point(5, 15)
        Me.ButtonSwitchAutoManual.Name = "ButtonSwitchAutoManual"
        Me.ButtonSwitchAutoManual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonSwitchAutoManual.Size = New System.Drawing.Size(82, 37)
        Me.ButtonSwitchAutoManual.TabIndex = 54
        Me.ButtonSwitchAutoManual.TabStop = False
        Me.ButtonSwitchAutoManual.Text = "Switch to auto"
        Me.ButtonSwitchAutoManual.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.ButtonSwitchAutoManual, "Switch automatic mask On-Off")
        Me.ButtonSwitchAutoManual.UseCompatibleTextRendering = True
        Me.ButtonSwitchAutoManual.UseVisualStyleBackColor = False
        '
        'ButtonCloseWindow
        '
        Me.ButtonCloseWindow.AutoSize = True
        Me.ButtonCloseWindow.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCloseWindow.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonCloseWindow.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCloseWindow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCloseWindow.Location = New System.Drawing.Point(596, 24)
        Me.ButtonCloseWindow.Name = "ButtonCloseWindow"
        Me.ButtonCloseWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonCloseWindow.Size = New System.Drawing.Size(170, 44)
        Me.ButtonCloseWindow.TabIndex = 55
        Me.ButtonCloseWindow.TabStop = False
        Me.ButtonCloseWindow.Text = "Close (Cancel)"
        Me.ButtonCloseWindow.UseCompatibleTextRendering = True
        Me.ButtonCloseWindow.UseVisualStyleBackColor = False
        Me.ButtonCloseWindow.Visible = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button4.Location = New System.Drawing.Point(5, 157)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(82, 24)
        Me.Button4.TabIndex = 53
        Me.Button4.TabStop = False
        Me.Button4.Text = "List/Edit"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.UseCompatibleTextRendering = True
        Me.Button4.UseVisualStyleBackColor = False
        '
        'FrameLabels
        '
        Me.FrameLabels.BackColor = System.Drawing.SystemColors.Control
        Me.FrameLabels.Controls.Add(Me.GroupBoxTuning)
        Me.FrameLabels.Controls.Add(Me.GroupBoxRettangoli)
        Me.FrameLabels.Controls.Add(Me.GroupBoxNumeroArea)
        Me.FrameLabels.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameLabels.Location = New System.Drawing.Point(295, 0)
        Me.FrameLabels.Name = "FrameLabels"
        Me.FrameLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameLabels.Size = New System.Drawing.Size(102, 728)
        Me.FrameLabels.TabIndex = 8
        Me.FrameLabels.TabStop = False
        '
        'GroupBoxTuning
        '
        Me.GroupBoxTuning.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxTuning.Controls.Add(Me.Label27)
        Me.GroupBoxTuning.Controls.Add(Me.Label26)
        Me.GroupBoxTuning.Controls.Add(Me.Label25)
        Me.GroupBoxTuning.Controls.Add(Me.Label24)
        Me.GroupBoxTuning.Controls.Add(Me.Label23)
        Me.GroupBoxTuning.Controls.Add(Me.Label22)
        Me.GroupBoxTuning.Controls.Add(Me.Label11)
        Me.GroupBoxTuning.Controls.Add(Me.Label12)
        Me.GroupBoxTuning.Controls.Add(Me.Label10)
        Me.GroupBoxTuning.Controls.Add(Me.Label9)
        Me.GroupBoxTuning.Controls.Add(Me.Label13)
        Me.GroupBoxTuning.Controls.Add(Me.Label15)
        Me.GroupBoxTuning.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxTuning.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxTuning.Location = New System.Drawing.Point(5, 406)
        Me.GroupBoxTuning.Name = "GroupBoxTuning"
        Me.GroupBoxTuning.Size = New System.Drawing.Size(93, 126)
        Me.GroupBoxTuning.TabIndex = 40
        Me.GroupBoxTuning.TabStop = False
        Me.GroupBoxTuning.Text = "Tune settings"
        Me.GroupBoxTuning.UseCompatibleTextRendering = True
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label27.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(45, 30)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 18)
        Me.Label27.TabIndex = 46
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(47, 14)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 16)
        Me.Label26.TabIndex = 45
        Me.Label26.Text = "H. max"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label26.UseCompatibleTextRendering = True
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(47, 103)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 18)
        Me.Label25.TabIndex = 44
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(47, 87)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 16)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "H. max."
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label24.UseCompatibleTextRendering = True
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(5, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 18)
        Me.Label23.TabIndex = 42
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(5, 87)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 41
        Me.Label22.Text = "H. min."
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label22.UseCompatibleTextRendering = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "Color range"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.UseCompatibleTextRendering = True
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(5, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 18)
        Me.Label12.TabIndex = 34
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(5, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Tun. A"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.UseCompatibleTextRendering = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(5, 67)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 18)
        Me.Label9.TabIndex = 31
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(47, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Tun. B"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.UseCompatibleTextRendering = True
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(47, 67)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(43, 18)
        Me.Label15.TabIndex = 37
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxRettangoli
        '
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRetText4)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRet4)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRetText3)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRet3)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRetText2)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRet2)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRetText1)
        Me.GroupBoxRettangoli.Controls.Add(Me.LabelRet1)
        Me.GroupBoxRettangoli.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxRettangoli.Location = New System.Drawing.Point(5, 546)
        Me.GroupBoxRettangoli.Name = "GroupBoxRettangoli"
        Me.GroupBoxRettangoli.Size = New System.Drawing.Size(93, 178)
        Me.GroupBoxRettangoli.TabIndex = 42
        Me.GroupBoxRettangoli.TabStop = False
        Me.GroupBoxRettangoli.Text = "Lymph. area:"
        Me.GroupBoxRettangoli.Visible = False
        '
        'LabelRetText4
        '
        Me.LabelRetText4.BackColor = System.Drawing.Color.White
        Me.LabelRetText4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRetText4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRetText4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRetText4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRetText4.Location = New System.Drawing.Point(5, 150)
        Me.LabelRetText4.Name = "LabelRetText4"
        Me.LabelRetText4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRetText4.Size = New System.Drawing.Size(82, 20)
        Me.LabelRetText4.TabIndex = 46
        Me.LabelRetText4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRet4
        '
        Me.LabelRet4.BackColor = System.Drawing.Color.Transparent
        Me.LabelRet4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRet4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRet4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRet4.Location = New System.Drawing.Point(5, 130)
        Me.LabelRet4.Name = "LabelRet4"
        Me.LabelRet4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRet4.Size = New System.Drawing.Size(82, 17)
        Me.LabelRet4.TabIndex = 45
        Me.LabelRet4.Text = "Overall mean area"
        Me.LabelRet4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelRet4.UseCompatibleTextRendering = True
        '
        'LabelRetText3
        '
        Me.LabelRetText3.BackColor = System.Drawing.Color.White
        Me.LabelRetText3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRetText3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRetText3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRetText3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRetText3.Location = New System.Drawing.Point(5, 110)
        Me.LabelRetText3.Name = "LabelRetText3"
        Me.LabelRetText3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRetText3.Size = New System.Drawing.Size(82, 20)
        Me.LabelRetText3.TabIndex = 44
        Me.LabelRetText3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRet3
        '
        Me.LabelRet3.BackColor = System.Drawing.Color.Transparent
        Me.LabelRet3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRet3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRet3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRet3.Location = New System.Drawing.Point(5, 90)
        Me.LabelRet3.Name = "LabelRet3"
        Me.LabelRet3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRet3.Size = New System.Drawing.Size(82, 17)
        Me.LabelRet3.TabIndex = 43
        Me.LabelRet3.Text = "Overall no."
        Me.LabelRet3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelRet3.UseCompatibleTextRendering = True
        '
        'LabelRetText2
        '
        Me.LabelRetText2.BackColor = System.Drawing.Color.White
        Me.LabelRetText2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRetText2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRetText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRetText2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRetText2.Location = New System.Drawing.Point(5, 70)
        Me.LabelRetText2.Name = "LabelRetText2"
        Me.LabelRetText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRetText2.Size = New System.Drawing.Size(82, 20)
        Me.LabelRetText2.TabIndex = 42
        Me.LabelRetText2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRet2
        '
        Me.LabelRet2.BackColor = System.Drawing.Color.Transparent
        Me.LabelRet2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRet2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRet2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRet2.Location = New System.Drawing.Point(5, 50)
        Me.LabelRet2.Name = "LabelRet2"
        Me.LabelRet2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRet2.Size = New System.Drawing.Size(82, 17)
        Me.LabelRet2.TabIndex = 41
        Me.LabelRet2.Text = "Mean area"
        Me.LabelRet2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelRet2.UseCompatibleTextRendering = True
        '
        'LabelRetText1
        '
        Me.LabelRetText1.BackColor = System.Drawing.Color.White
        Me.LabelRetText1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRetText1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRetText1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRetText1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRetText1.Location = New System.Drawing.Point(5, 30)
        Me.LabelRetText1.Name = "LabelRetText1"
        Me.LabelRetText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRetText1.Size = New System.Drawing.Size(82, 20)
        Me.LabelRetText1.TabIndex = 13
        Me.LabelRetText1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRet1
        '
        Me.LabelRet1.BackColor = System.Drawing.Color.Transparent
        Me.LabelRet1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRet1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRet1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelRet1.Location = New System.Drawing.Point(1, 15)
        Me.LabelRet1.Name = "LabelRet1"
        Me.LabelRet1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRet1.Size = New System.Drawing.Size(88, 17)
        Me.LabelRet1.TabIndex = 12
        Me.LabelRet1.Text = "No. of cells in range" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelRet1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelRet1.UseCompatibleTextRendering = True
        '
        'GroupBoxNumeroArea
        '
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label21)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label20)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label19)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label18)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label2)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label1)
        Me.GroupBoxNumeroArea.Controls.Add(Me._Label1_0)
        Me.GroupBoxNumeroArea.Controls.Add(Me._Label1_1)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label16)
        Me.GroupBoxNumeroArea.Controls.Add(Me._Label2_0)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label14)
        Me.GroupBoxNumeroArea.Controls.Add(Me._Label2_1)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label6)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label5)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label7)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label8)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label3)
        Me.GroupBoxNumeroArea.Controls.Add(Me.Label4)
        Me.GroupBoxNumeroArea.Location = New System.Drawing.Point(5, 7)
        Me.GroupBoxNumeroArea.Name = "GroupBoxNumeroArea"
        Me.GroupBoxNumeroArea.Size = New System.Drawing.Size(93, 400)
        Me.GroupBoxNumeroArea.TabIndex = 41
        Me.GroupBoxNumeroArea.TabStop = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(5, 214)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(82, 20)
        Me.Label21.TabIndex = 45
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(5, 195)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 17)
        Me.Label20.TabIndex = 44
        Me.Label20.Text = "Antibody"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label20.UseCompatibleTextRendering = True
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(5, 253)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(82, 20)
        Me.Label19.TabIndex = 43
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(5, 235)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 17)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "Site"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(5, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(82, 20)
        Me.Label2.TabIndex = 41
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(5, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(82, 17)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Ref. area"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.UseCompatibleTextRendering = True
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(5, 14)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(82, 17)
        Me._Label1_0.TabIndex = 9
        Me._Label1_0.Text = "No."
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Label1_0.UseCompatibleTextRendering = True
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.White
        Me._Label1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(5, 31)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(82, 25)
        Me._Label1_1.TabIndex = 10
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(5, 374)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 20)
        Me.Label16.TabIndex = 39
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.Color.Transparent
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_0.Location = New System.Drawing.Point(5, 63)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(82, 17)
        Me._Label2_0.TabIndex = 11
        Me._Label2_0.Text = "Positive cells no."
        Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Label2_0.UseCompatibleTextRendering = True
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 356)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 16)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "No. of masks"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label14.UseCompatibleTextRendering = True
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.White
        Me._Label2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label2_1.Location = New System.Drawing.Point(5, 80)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(82, 20)
        Me._Label2_1.TabIndex = 12
        Me._Label2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 16)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "No. per mm²"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.UseCompatibleTextRendering = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 20)
        Me.Label5.TabIndex = 23
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 277)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 17)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Magnification"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label7.UseCompatibleTextRendering = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(5, 296)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(82, 20)
        Me.Label8.TabIndex = 26
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 17)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "No. of A.O.I."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseCompatibleTextRendering = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(5, 335)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 21
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxMaskDisplay
        '
        Me.GroupBoxMaskDisplay.Controls.Add(Me.NumericUpDown1)
        Me.GroupBoxMaskDisplay.Controls.Add(Me.Label17)
        Me.GroupBoxMaskDisplay.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxMaskDisplay.Location = New System.Drawing.Point(5, 359)
        Me.GroupBoxMaskDisplay.Name = "GroupBoxMaskDisplay"
        Me.GroupBoxMaskDisplay.Size = New System.Drawing.Size(93, 64)
        Me.GroupBoxMaskDisplay.TabIndex = 40
        Me.GroupBoxMaskDisplay.TabStop = False
        Me.GroupBoxMaskDisplay.Text = "Masks display:"
        Me.GroupBoxMaskDisplay.UseCompatibleTextRendering = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(5, 36)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(82, 21)
        Me.NumericUpDown1.TabIndex = 4
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial Narrow", 8.1!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(5, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 13)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Label17"
        Me.Label17.UseCompatibleTextRendering = True
        '
        'FrameComandi
        '
        Me.FrameComandi.BackColor = System.Drawing.SystemColors.Control
        Me.FrameComandi.Controls.Add(Me.GroupBoxGLHelp)
        Me.FrameComandi.Controls.Add(Me.GroupBoxMaskDisplay)
        Me.FrameComandi.Controls.Add(Me.GroupBoxBackFordward)
        Me.FrameComandi.Controls.Add(Me.GroupBoxAOI)
        Me.FrameComandi.Controls.Add(Me.FrameColor)
        Me.FrameComandi.Controls.Add(Me.FrameBianco)
        Me.FrameComandi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameComandi.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameComandi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameComandi.Location = New System.Drawing.Point(429, 0)
        Me.FrameComandi.Name = "FrameComandi"
        Me.FrameComandi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameComandi.Size = New System.Drawing.Size(102, 728)
        Me.FrameComandi.TabIndex = 6
        Me.FrameComandi.TabStop = False
        '
        'GroupBoxGLHelp
        '
        Me.GroupBoxGLHelp.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxGLHelp.Controls.Add(Me.Command6)
        Me.GroupBoxGLHelp.Controls.Add(Me.Button10)
        Me.GroupBoxGLHelp.Controls.Add(Me.ComandoFrecciaGiù)
        Me.GroupBoxGLHelp.Controls.Add(Me.ComandoFrecciaSu)
        Me.GroupBoxGLHelp.Controls.Add(Me.Button2)
        Me.GroupBoxGLHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxGLHelp.Location = New System.Drawing.Point(5, 620)
        Me.GroupBoxGLHelp.Name = "GroupBoxGLHelp"
        Me.GroupBoxGLHelp.Size = New System.Drawing.Size(93, 88)
        Me.GroupBoxGLHelp.TabIndex = 43
        Me.GroupBoxGLHelp.TabStop = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.SystemColors.Control
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(5, 60)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(82, 22)
        Me.Command6.TabIndex = 38
        Me.Command6.TabStop = False
        Me.Command6.Text = "Help"
        Me.Command6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command6.UseCompatibleTextRendering = True
        Me.Command6.UseVisualStyleBackColor = False
        '
        'ComandoFrecciaGiù
        '
        Me.ComandoFrecciaGiù.BackColor = System.Drawing.SystemColors.Control
        Me.ComandoFrecciaGiù.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComandoFrecciaGiù.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComandoFrecciaGiù.Image = CType(resources.GetObject("ComandoFrecciaGiù.Image"), System.Drawing.Image)
        Me.ComandoFrecciaGiù.Location = New System.Drawing.Point(66, 36)
        Me.ComandoFrecciaGiù.Name = "ComandoFrecciaGiù"
        Me.ComandoFrecciaGiù.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComandoFrecciaGiù.Size = New System.Drawing.Size(21, 22)
        Me.ComandoFrecciaGiù.TabIndex = 36
        Me.ComandoFrecciaGiù.TabStop = False
        Me.ComandoFrecciaGiù.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ComandoFrecciaGiù.UseCompatibleTextRendering = True
        Me.ComandoFrecciaGiù.UseVisualStyleBackColor = False
        '
        'ComandoFrecciaSu
        '
        Me.ComandoFrecciaSu.BackColor = System.Drawing.SystemColors.Control
        Me.ComandoFrecciaSu.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComandoFrecciaSu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ComandoFrecciaSu.Image = CType(resources.GetObject("ComandoFrecciaSu.Image"), System.Drawing.Image)
        Me.ComandoFrecciaSu.Location = New System.Drawing.Point(47, 36)
        Me.ComandoFrecciaSu.Name = "ComandoFrecciaSu"
        Me.ComandoFrecciaSu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComandoFrecciaSu.Size = New System.Drawing.Size(20, 22)
        Me.ComandoFrecciaSu.TabIndex = 35
        Me.ComandoFrecciaSu.TabStop = False
        Me.ComandoFrecciaSu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ComandoFrecciaSu.UseCompatibleTextRendering = True
        Me.ComandoFrecciaSu.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(5, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(40, 22)
        Me.Button2.TabIndex = 34
        Me.Button2.TabStop = False
        Me.Button2.Text = "Bars"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.UseCompatibleTextRendering = True
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GroupBoxBackFordward
        '
        Me.GroupBoxBackFordward.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxBackFordward.Controls.Add(Me.LabelAnalisiAttiva)
        Me.GroupBoxBackFordward.Controls.Add(Me.ButtonAreaWindows)
        Me.GroupBoxBackFordward.Controls.Add(Me.CommandBack)
        Me.GroupBoxBackFordward.Controls.Add(Me.CommandFordward)
        Me.GroupBoxBackFordward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxBackFordward.Location = New System.Drawing.Point(5, 7)
        Me.GroupBoxBackFordward.Name = "GroupBoxBackFordward"
        Me.GroupBoxBackFordward.Size = New System.Drawing.Size(93, 134)
        Me.GroupBoxBackFordward.TabIndex = 46
        Me.GroupBoxBackFordward.TabStop = False
        '
        'LabelAnalisiAttiva
        '
        Me.LabelAnalisiAttiva.Location = New System.Drawing.Point(3, 8)
        Me.LabelAnalisiAttiva.Name = "LabelAnalisiAttiva"
        Me.LabelAnalisiAttiva.Size = New System.Drawing.Size(86, 17)
        Me.LabelAnalisiAttiva.TabIndex = 54
        Me.LabelAnalisiAttiva.Text = "AUTO ON"
        Me.LabelAnalisiAttiva.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CommandBack
        '
        Me.CommandBack.BackColor = System.Drawing.SystemColors.Control
        Me.CommandBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandBack.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandBack.Location = New System.Drawing.Point(5, 24)
        Me.CommandBack.Name = "CommandBack"
        Me.CommandBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandBack.Size = New System.Drawing.Size(82, 38)
        Me.CommandBack.TabIndex = 44
        Me.CommandBack.TabStop = False
        Me.CommandBack.Text = "BACK"
        Me.CommandBack.UseCompatibleTextRendering = True
        Me.CommandBack.UseVisualStyleBackColor = False
        '
        'CommandFordward
        '
        Me.CommandFordward.BackColor = System.Drawing.SystemColors.Control
        Me.CommandFordward.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandFordward.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandFordward.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandFordward.Location = New System.Drawing.Point(5, 63)
        Me.CommandFordward.Name = "CommandFordward"
        Me.CommandFordward.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandFordward.Size = New System.Drawing.Size(82, 38)
        Me.CommandFordward.TabIndex = 22
        Me.CommandFordward.TabStop = False
        Me.CommandFordward.Text = "FORWARD"
        Me.CommandFordward.UseCompatibleTextRendering = True
        Me.CommandFordward.UseVisualStyleBackColor = False
        '
        'GroupBoxAOI
        '
        Me.GroupBoxAOI.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxAOI.Controls.Add(Me.Button9)
        Me.GroupBoxAOI.Controls.Add(Me.Button8)
        Me.GroupBoxAOI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxAOI.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAOI.Location = New System.Drawing.Point(5, 557)
        Me.GroupBoxAOI.Name = "GroupBoxAOI"
        Me.GroupBoxAOI.Size = New System.Drawing.Size(93, 62)
        Me.GroupBoxAOI.TabIndex = 42
        Me.GroupBoxAOI.TabStop = False
        Me.GroupBoxAOI.Text = "A.O.I."
        Me.GroupBoxAOI.UseCompatibleTextRendering = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Transparent
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button9.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.Location = New System.Drawing.Point(5, 35)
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
        Me.Button8.Location = New System.Drawing.Point(5, 15)
        Me.Button8.Name = "Button8"
        Me.Button8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button8.Size = New System.Drawing.Size(82, 22)
        Me.Button8.TabIndex = 34
        Me.Button8.TabStop = False
        Me.Button8.Text = "Set"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.UseCompatibleTextRendering = True
        Me.Button8.UseVisualStyleBackColor = False
        '
        'FrameColor
        '
        Me.FrameColor.BackColor = System.Drawing.SystemColors.Control
        Me.FrameColor.Controls.Add(Me.ButtonSwitchAutoManual)
        Me.FrameColor.Controls.Add(Me.Button4)
        Me.FrameColor.Controls.Add(Me.Command4)
        Me.FrameColor.Controls.Add(Me.ButtonLoadManualMask)
        Me.FrameColor.Controls.Add(Me.Button1)
        Me.FrameColor.Controls.Add(Me.Button11)
        Me.FrameColor.Controls.Add(Me.Button14)
        Me.FrameColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameColor.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameColor.Location = New System.Drawing.Point(5, 144)
        Me.FrameColor.Name = "FrameColor"
        Me.FrameColor.Size = New System.Drawing.Size(93, 212)
        Me.FrameColor.TabIndex = 41
        Me.FrameColor.TabStop = False
        Me.FrameColor.Text = "Masks"
        Me.FrameColor.UseCompatibleTextRendering = True
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(5, 132)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(82, 24)
        Me.Command4.TabIndex = 50
        Me.Command4.TabStop = False
        Me.Command4.Text = "Toggle mask"
        Me.Command4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Command4.UseCompatibleTextRendering = True
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(5, 106)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(82, 24)
        Me.Button1.TabIndex = 47
        Me.Button1.TabStop = False
        Me.Button1.Text = "Show mask"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseCompatibleTextRendering = True
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Transparent
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button14.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(5, 182)
        Me.Button14.Name = "Button14"
        Me.Button14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button14.Size = New System.Drawing.Size(82, 22)
        Me.Button14.TabIndex = 50
        Me.Button14.TabStop = False
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.UseCompatibleTextRendering = True
        Me.Button14.UseVisualStyleBackColor = False
        '
        'FrameBianco
        '
        Me.FrameBianco.BackColor = System.Drawing.SystemColors.Control
        Me.FrameBianco.Controls.Add(Me.Button12)
        Me.FrameBianco.Controls.Add(Me.Button18)
        Me.FrameBianco.Controls.Add(Me.Button17)
        Me.FrameBianco.Controls.Add(Me.Button3)
        Me.FrameBianco.Controls.Add(Me.Button13)
        Me.FrameBianco.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FrameBianco.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameBianco.Location = New System.Drawing.Point(5, 429)
        Me.FrameBianco.Name = "FrameBianco"
        Me.FrameBianco.Size = New System.Drawing.Size(93, 122)
        Me.FrameBianco.TabIndex = 39
        Me.FrameBianco.TabStop = False
        Me.FrameBianco.Text = "White"
        Me.FrameBianco.UseCompatibleTextRendering = True
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Transparent
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button12.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button12.Image = CType(resources.GetObject("Button12.Image"), System.Drawing.Image)
        Me.Button12.Location = New System.Drawing.Point(5, 95)
        Me.Button12.Name = "Button12"
        Me.Button12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button12.Size = New System.Drawing.Size(82, 22)
        Me.Button12.TabIndex = 0
        Me.Button12.TabStop = False
        Me.Button12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button12.UseCompatibleTextRendering = True
        Me.Button12.UseVisualStyleBackColor = False
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Location = New System.Drawing.Point(181, -4)
        Me.VScroll1.Maximum = 32767
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(31, 177)
        Me.VScroll1.TabIndex = 3
        Me.VScroll1.Visible = False
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(0, 203)
        Me.HScroll1.Maximum = 32767
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(154, 25)
        Me.HScroll1.TabIndex = 2
        Me.HScroll1.Visible = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.SystemColors.Control
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(181, 203)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(31, 29)
        Me.Command9.TabIndex = 1
        Me.Command9.TabStop = False
        Me.Command9.UseVisualStyleBackColor = False
        Me.Command9.Visible = False
        '
        'ImmagineFormAutoCount
        '
        Me.ImmagineFormAutoCount.BackColor = System.Drawing.SystemColors.Control
        Me.ImmagineFormAutoCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImmagineFormAutoCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImmagineFormAutoCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImmagineFormAutoCount.Location = New System.Drawing.Point(0, 0)
        Me.ImmagineFormAutoCount.Name = "ImmagineFormAutoCount"
        Me.ImmagineFormAutoCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ImmagineFormAutoCount.Size = New System.Drawing.Size(154, 177)
        Me.ImmagineFormAutoCount.TabIndex = 0
        Me.ImmagineFormAutoCount.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuSetup, Me.MenuItemPuntoInterrogativo, Me.MenuHelpTestImage})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHistory, Me.MenuItemNextCase, Me.MenuItem1})
        Me.MenuFile.Text = "&File"
        '
        'MenuHistory
        '
        Me.MenuHistory.Index = 0
        Me.MenuHistory.Text = "History"
        Me.MenuHistory.Visible = False
        '
        'MenuItemNextCase
        '
        Me.MenuItemNextCase.Index = 1
        Me.MenuItemNextCase.Text = "Next case"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "Exit"
        '
        'MenuSetup
        '
        Me.MenuSetup.Index = 1
        Me.MenuSetup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCambiaCromogeno, Me.MenuCambiaIstogramma, Me.MenuItemImageAdjustmentsTestImage, Me.MenuItemSeparatoreImageAdjustments, Me.MenuItemOptionsTestImage, Me.MenuTuneSettings, Me.MenuItemLightningAutoCount, Me.MenuItem20, Me.MenuItemAOIAutoCount, Me.MenuItem9, Me.MenuItem10, Me.MenuItem11, Me.MenuItem12, Me.MenuItem27, Me.MenuItemShowTuningAutoCount, Me.MenuItemColorMaskAutoCount, Me.MenuItemMaskTuningAAutoCount, Me.MenuItemMaskTuningBAutoCount, Me.MenuItem26, Me.MenuItemAreaControlSignalAutoCount, Me.MenuItem8, Me.MenuItemSizeColorSelectionAutoCount, Me.MenuItemSizeWindowZoomAutoCount})
        Me.MenuSetup.Text = "Setup"
        '
        'MenuCambiaCromogeno
        '
        Me.MenuCambiaCromogeno.Index = 0
        Me.MenuCambiaCromogeno.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem46, Me.MenuItem47, Me.MenuItem48})
        Me.MenuCambiaCromogeno.Text = "Chromogen color"
        Me.MenuCambiaCromogeno.Visible = False
        '
        'MenuItem46
        '
        Me.MenuItem46.Index = 0
        Me.MenuItem46.Text = "Brown #1 (default)"
        '
        'MenuItem47
        '
        Me.MenuItem47.Index = 1
        Me.MenuItem47.Text = "Brown #2"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 2
        Me.MenuItem48.Text = "Red / Other"
        '
        'MenuCambiaIstogramma
        '
        Me.MenuCambiaIstogramma.Index = 1
        Me.MenuCambiaIstogramma.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemHue, Me.MenuItemSaturation, Me.MenuItemLightness})
        Me.MenuCambiaIstogramma.Text = "Display of color histogram"
        Me.MenuCambiaIstogramma.Visible = False
        '
        'MenuItemHue
        '
        Me.MenuItemHue.Index = 0
        Me.MenuItemHue.Text = "Hue"
        '
        'MenuItemSaturation
        '
        Me.MenuItemSaturation.Index = 1
        Me.MenuItemSaturation.Text = "Saturation"
        '
        'MenuItemLightness
        '
        Me.MenuItemLightness.Index = 2
        Me.MenuItemLightness.Text = "Lightness"
        '
        'MenuItemImageAdjustmentsTestImage
        '
        Me.MenuItemImageAdjustmentsTestImage.Index = 2
        Me.MenuItemImageAdjustmentsTestImage.Text = "Image adjustments (F2)"
        '
        'MenuItemSeparatoreImageAdjustments
        '
        Me.MenuItemSeparatoreImageAdjustments.Index = 3
        Me.MenuItemSeparatoreImageAdjustments.Text = "-"
        Me.MenuItemSeparatoreImageAdjustments.Visible = False
        '
        'MenuItemOptionsTestImage
        '
        Me.MenuItemOptionsTestImage.Index = 4
        Me.MenuItemOptionsTestImage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuCropBorders, Me.MenuPeripheralBlackBackground, Me.MenuPeripheralWhiteBackground, Me.MenuItem43, Me.MenuRimuoviRettangolo})
        Me.MenuItemOptionsTestImage.Text = "Options"
        Me.MenuItemOptionsTestImage.Visible = False
        '
        'MenuCropBorders
        '
        Me.MenuCropBorders.Index = 0
        Me.MenuCropBorders.Text = "Crop image"
        '
        'MenuPeripheralBlackBackground
        '
        Me.MenuPeripheralBlackBackground.Index = 1
        Me.MenuPeripheralBlackBackground.Text = "Remove peripheral black background"
        '
        'MenuPeripheralWhiteBackground
        '
        Me.MenuPeripheralWhiteBackground.Index = 2
        Me.MenuPeripheralWhiteBackground.Text = "Remove peripheral white background"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 3
        Me.MenuItem43.Text = "Reset to default"
        '
        'MenuRimuoviRettangolo
        '
        Me.MenuRimuoviRettangolo.Index = 4
        Me.MenuRimuoviRettangolo.Text = "Undo rectangle removal"
        '
        'MenuTuneSettings
        '
        Me.MenuTuneSettings.Index = 5
        Me.MenuTuneSettings.Text = "Tune settings (F1)"
        Me.MenuTuneSettings.Visible = False
        '
        'MenuItemLightningAutoCount
        '
        Me.MenuItemLightningAutoCount.Index = 6
        Me.MenuItemLightningAutoCount.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem23, Me.MenuItem24})
        Me.MenuItemLightningAutoCount.Text = "Lighting"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 0
        Me.MenuItem23.Text = "Light room"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 1
        Me.MenuItem24.Text = "Dark room"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 7
        Me.MenuItem20.Text = "-"
        '
        'MenuItemAOIAutoCount
        '
        Me.MenuItemAOIAutoCount.Index = 8
        Me.MenuItemAOIAutoCount.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem6})
        Me.MenuItemAOIAutoCount.Text = "A.O.I."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.Text = "Excluding"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "Including"
        '
        'MenuItem9
        '
        Me.MenuItem9.Enabled = False
        Me.MenuItem9.Index = 9
        Me.MenuItem9.Text = "Attesa fra elaborazioni"
        Me.MenuItem9.Visible = False
        '
        'MenuItem10
        '
        Me.MenuItem10.Enabled = False
        Me.MenuItem10.Index = 10
        Me.MenuItem10.Text = "Soglia iniziale elaborazione"
        Me.MenuItem10.Visible = False
        '
        'MenuItem11
        '
        Me.MenuItem11.Enabled = False
        Me.MenuItem11.Index = 11
        Me.MenuItem11.Text = "N° di loop"
        Me.MenuItem11.Visible = False
        '
        'MenuItem12
        '
        Me.MenuItem12.Enabled = False
        Me.MenuItem12.Index = 12
        Me.MenuItem12.Text = "N° GL di incremento fra i loop"
        Me.MenuItem12.Visible = False
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 13
        Me.MenuItem27.Text = "-"
        '
        'MenuItemShowTuningAutoCount
        '
        Me.MenuItemShowTuningAutoCount.Checked = True
        Me.MenuItemShowTuningAutoCount.Index = 14
        Me.MenuItemShowTuningAutoCount.Text = "Show tuning window"
        '
        'MenuItemColorMaskAutoCount
        '
        Me.MenuItemColorMaskAutoCount.Index = 15
        Me.MenuItemColorMaskAutoCount.Text = "Color MASK range"
        '
        'MenuItemMaskTuningAAutoCount
        '
        Me.MenuItemMaskTuningAAutoCount.Index = 16
        Me.MenuItemMaskTuningAAutoCount.Text = "MASK fine tuning A"
        '
        'MenuItemMaskTuningBAutoCount
        '
        Me.MenuItemMaskTuningBAutoCount.Index = 17
        Me.MenuItemMaskTuningBAutoCount.Text = "MASK fine tuning B"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 18
        Me.MenuItem26.Text = "-"
        '
        'MenuItemAreaControlSignalAutoCount
        '
        Me.MenuItemAreaControlSignalAutoCount.Index = 19
        Me.MenuItemAreaControlSignalAutoCount.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem50, Me.MenuItem49, Me.MenuItem45})
        Me.MenuItemAreaControlSignalAutoCount.Text = "Area control signal"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 0
        Me.MenuItem50.Text = "Off"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 1
        Me.MenuItem49.Text = "On"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 2
        Me.MenuItem45.Text = "Set range"
        '
        'MenuItem8
        '
        Me.MenuItem8.Enabled = False
        Me.MenuItem8.Index = 20
        Me.MenuItem8.Text = "Change mean area of objects"
        Me.MenuItem8.Visible = False
        '
        'MenuItemSizeColorSelectionAutoCount
        '
        Me.MenuItemSizeColorSelectionAutoCount.Index = 21
        Me.MenuItemSizeColorSelectionAutoCount.Text = "Size of color selection"
        '
        'MenuItemSizeWindowZoomAutoCount
        '
        Me.MenuItemSizeWindowZoomAutoCount.Index = 22
        Me.MenuItemSizeWindowZoomAutoCount.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem35, Me.MenuItem29, Me.MenuItem42})
        Me.MenuItemSizeWindowZoomAutoCount.Text = "Size of window zoom"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 0
        Me.MenuItem35.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem36, Me.MenuItem37, Me.MenuItem38, Me.MenuItem44})
        Me.MenuItem35.Text = "Source size"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 0
        Me.MenuItem36.Text = "100x100 pixels"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 1
        Me.MenuItem37.Text = "150x150 pixels"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 2
        Me.MenuItem38.Text = "200x200 pixels"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 3
        Me.MenuItem44.Text = "250x250 pixels"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 1
        Me.MenuItem29.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem30, Me.MenuItem31, Me.MenuItem32, Me.MenuItem33})
        Me.MenuItem29.Text = "Final size"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 0
        Me.MenuItem30.Text = "400x400 pixels"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 1
        Me.MenuItem31.Text = "600x600 pixels"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 2
        Me.MenuItem32.Text = "800x800 pixels"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 3
        Me.MenuItem33.Text = "1000x1000 pixels"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 2
        Me.MenuItem42.Text = "Reset to default"
        '
        'MenuItemPuntoInterrogativo
        '
        Me.MenuItemPuntoInterrogativo.Index = 2
        Me.MenuItemPuntoInterrogativo.Text = "?"
        '
        'MenuHelpTestImage
        '
        Me.MenuHelpTestImage.Index = 3
        Me.MenuHelpTestImage.Text = "Help"
        Me.MenuHelpTestImage.Visible = False
        '
        'IngrandimentoBase
        '
        Me.IngrandimentoBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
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
        Me.IngrandimentoConSoglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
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
        Me.IngrandimentoSenzaSoglia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IngrandimentoSenzaSoglia.Location = New System.Drawing.Point(152, 246)
        Me.IngrandimentoSenzaSoglia.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.IngrandimentoSenzaSoglia.Name = "IngrandimentoSenzaSoglia"
        Me.IngrandimentoSenzaSoglia.Size = New System.Drawing.Size(46, 46)
        Me.IngrandimentoSenzaSoglia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IngrandimentoSenzaSoglia.TabIndex = 11
        Me.IngrandimentoSenzaSoglia.TabStop = False
        Me.IngrandimentoSenzaSoglia.Visible = False
        '
        'ImmagineSolaVisualizzazione
        '
        Me.ImmagineSolaVisualizzazione.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImmagineSolaVisualizzazione.Location = New System.Drawing.Point(220, 12)
        Me.ImmagineSolaVisualizzazione.Name = "ImmagineSolaVisualizzazione"
        Me.ImmagineSolaVisualizzazione.Size = New System.Drawing.Size(69, 62)
        Me.ImmagineSolaVisualizzazione.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImmagineSolaVisualizzazione.TabIndex = 12
        Me.ImmagineSolaVisualizzazione.TabStop = False
        Me.ImmagineSolaVisualizzazione.Visible = False
        '
        'ButtonOKWindow
        '
        Me.ButtonOKWindow.AutoSize = True
        Me.ButtonOKWindow.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOKWindow.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonOKWindow.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOKWindow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonOKWindow.Location = New System.Drawing.Point(716, 24)
        Me.ButtonOKWindow.Name = "ButtonOKWindow"
        Me.ButtonOKWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonOKWindow.Size = New System.Drawing.Size(52, 44)
        Me.ButtonOKWindow.TabIndex = 56
        Me.ButtonOKWindow.TabStop = False
        Me.ButtonOKWindow.Text = "OK"
        Me.ButtonOKWindow.UseCompatibleTextRendering = True
        Me.ButtonOKWindow.UseVisualStyleBackColor = False
        Me.ButtonOKWindow.Visible = False
        '
        'FormAutoCount
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(917, 728)
        Me.Controls.Add(Me.ButtonOKWindow)
        Me.Controls.Add(Me.ButtonCloseWindow)
        Me.Controls.Add(Me.ImmagineSolaVisualizzazione)
        Me.Controls.Add(Me.IngrandimentoSenzaSoglia)
        Me.Controls.Add(Me.IngrandimentoConSoglia)
        Me.Controls.Add(Me.IngrandimentoBase)
        Me.Controls.Add(Me.FrameLabels)
        Me.Controls.Add(Me.FrameComandi)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.ImmagineFormAutoCount)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(99, 103)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "FormAutoCount"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.FrameLabels.ResumeLayout(False)
        Me.GroupBoxTuning.ResumeLayout(False)
        Me.GroupBoxRettangoli.ResumeLayout(False)
        Me.GroupBoxNumeroArea.ResumeLayout(False)
        Me.GroupBoxMaskDisplay.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameComandi.ResumeLayout(False)
        Me.GroupBoxGLHelp.ResumeLayout(False)
        Me.GroupBoxBackFordward.ResumeLayout(False)
        Me.GroupBoxAOI.ResumeLayout(False)
        Me.FrameColor.ResumeLayout(False)
        Me.FrameBianco.ResumeLayout(False)
        CType(Me.ImmagineFormAutoCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IngrandimentoBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IngrandimentoConSoglia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IngrandimentoSenzaSoglia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImmagineSolaVisualizzazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
