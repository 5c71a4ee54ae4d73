Partial Class FormCalibration
    Inherits System.Windows.Forms.Form

    Public Sub New()
        NumeroIndiceAttivoFormCalibration = 0
        FlagDirezione = 0
        BorderShift = 12
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    Private components As System.ComponentModel.IContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata nell'ambiente di progettazione.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCalibration))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.PrimoMenu = New System.Windows.Forms.MenuItem
        Me.PrimoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.PrimoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.PrimoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.PrimoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.PrimoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.PrimoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.PrimoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.PrimoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.PrimoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.SecondoMenu = New System.Windows.Forms.MenuItem
        Me.SecondoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.SecondoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.SecondoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.SecondoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.SecondoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.SecondoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.SecondoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.SecondoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.SecondoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.TerzoMenu = New System.Windows.Forms.MenuItem
        Me.TerzoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.TerzoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.TerzoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.TerzoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.TerzoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.TerzoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.TerzoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.TerzoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.TerzoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.QuartoMenu = New System.Windows.Forms.MenuItem
        Me.QuartoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.QuartoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.QuartoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.QuartoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.QuartoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.QuartoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.QuartoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.QuartoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.QuartoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.QuintoMenu = New System.Windows.Forms.MenuItem
        Me.QuintoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.QuintoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.QuintoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.QuintoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.QuintoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.QuintoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.QuintoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.QuintoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.QuintoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.SestoMenu = New System.Windows.Forms.MenuItem
        Me.SestoMenuAttiva = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.SestoMenuManualSet = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.SestoMenuCaricaH = New System.Windows.Forms.MenuItem
        Me.SestoMenuCambiaH = New System.Windows.Forms.MenuItem
        Me.SestoMenuDimensioneX = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.SestoMenuCaricaV = New System.Windows.Forms.MenuItem
        Me.SestoMenuCambiaV = New System.Windows.Forms.MenuItem
        Me.SestoMenuDimensioneY = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.SestoMenuImageSize = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(246, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(216, 191)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem33, Me.MenuItem18})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Exit"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 1
        Me.MenuItem33.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PrimoMenu, Me.SecondoMenu, Me.TerzoMenu, Me.QuartoMenu, Me.QuintoMenu, Me.SestoMenu, Me.MenuItem16, Me.MenuItem15, Me.MenuItem2, Me.MenuItem56})
        Me.MenuItem33.Text = "Edit"
        '
        'PrimoMenu
        '
        Me.PrimoMenu.Index = 0
        Me.PrimoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PrimoMenuAttiva, Me.MenuItem19, Me.PrimoMenuManualSet, Me.MenuItem3, Me.PrimoMenuCaricaH, Me.PrimoMenuCambiaH, Me.PrimoMenuDimensioneX, Me.MenuItem4, Me.PrimoMenuCaricaV, Me.PrimoMenuCambiaV, Me.PrimoMenuDimensioneY, Me.MenuItem17, Me.PrimoMenuImageSize})
        Me.PrimoMenu.Text = "1"
        '
        'PrimoMenuAttiva
        '
        Me.PrimoMenuAttiva.Index = 0
        Me.PrimoMenuAttiva.Text = "Activate"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 1
        Me.MenuItem19.Text = "Clear calibration"
        '
        'PrimoMenuManualSet
        '
        Me.PrimoMenuManualSet.Index = 2
        Me.PrimoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'PrimoMenuCaricaH
        '
        Me.PrimoMenuCaricaH.Index = 4
        Me.PrimoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'PrimoMenuCambiaH
        '
        Me.PrimoMenuCambiaH.Index = 5
        Me.PrimoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'PrimoMenuDimensioneX
        '
        Me.PrimoMenuDimensioneX.Index = 6
        Me.PrimoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 7
        Me.MenuItem4.Text = "-"
        '
        'PrimoMenuCaricaV
        '
        Me.PrimoMenuCaricaV.Index = 8
        Me.PrimoMenuCaricaV.Text = "Load image of vertical calibration"
        '
        'PrimoMenuCambiaV
        '
        Me.PrimoMenuCambiaV.Index = 9
        Me.PrimoMenuCambiaV.Text = "Set vertical calibration"
        '
        'PrimoMenuDimensioneY
        '
        Me.PrimoMenuDimensioneY.Index = 10
        Me.PrimoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 11
        Me.MenuItem17.Text = "-"
        '
        'PrimoMenuImageSize
        '
        Me.PrimoMenuImageSize.Index = 12
        Me.PrimoMenuImageSize.Text = "Image resolution: not set"
        '
        'SecondoMenu
        '
        Me.SecondoMenu.Index = 1
        Me.SecondoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SecondoMenuAttiva, Me.MenuItem20, Me.SecondoMenuManualSet, Me.MenuItem5, Me.SecondoMenuCaricaH, Me.SecondoMenuCambiaH, Me.SecondoMenuDimensioneX, Me.MenuItem6, Me.SecondoMenuCaricaV, Me.SecondoMenuCambiaV, Me.SecondoMenuDimensioneY, Me.MenuItem22, Me.SecondoMenuImageSize})
        Me.SecondoMenu.Text = "2"
        '
        'SecondoMenuAttiva
        '
        Me.SecondoMenuAttiva.Index = 0
        Me.SecondoMenuAttiva.Text = "Activate"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 1
        Me.MenuItem20.Text = "Clear calibration"
        '
        'SecondoMenuManualSet
        '
        Me.SecondoMenuManualSet.Index = 2
        Me.SecondoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'SecondoMenuCaricaH
        '
        Me.SecondoMenuCaricaH.Index = 4
        Me.SecondoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'SecondoMenuCambiaH
        '
        Me.SecondoMenuCambiaH.Index = 5
        Me.SecondoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'SecondoMenuDimensioneX
        '
        Me.SecondoMenuDimensioneX.Index = 6
        Me.SecondoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "-"
        '
        'SecondoMenuCaricaV
        '
        Me.SecondoMenuCaricaV.Index = 8
        Me.SecondoMenuCaricaV.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load image of vertical calibration"
        '
        'SecondoMenuCambiaV
        '
        Me.SecondoMenuCambiaV.Index = 9
        Me.SecondoMenuCambiaV.Text = "Set vertical calibration"
        '
        'SecondoMenuDimensioneY
        '
        Me.SecondoMenuDimensioneY.Index = 10
        Me.SecondoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 11
        Me.MenuItem22.Text = "-"
        '
        'SecondoMenuImageSize
        '
        Me.SecondoMenuImageSize.Index = 12
        Me.SecondoMenuImageSize.Text = "Image resolution: not set"
        '
        'TerzoMenu
        '
        Me.TerzoMenu.Index = 2
        Me.TerzoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.TerzoMenuAttiva, Me.MenuItem21, Me.TerzoMenuManualSet, Me.MenuItem7, Me.TerzoMenuCaricaH, Me.TerzoMenuCambiaH, Me.TerzoMenuDimensioneX, Me.MenuItem8, Me.TerzoMenuCaricaV, Me.TerzoMenuCambiaV, Me.TerzoMenuDimensioneY, Me.MenuItem23, Me.TerzoMenuImageSize})
        Me.TerzoMenu.Text = "3"
        '
        'TerzoMenuAttiva
        '
        Me.TerzoMenuAttiva.Index = 0
        Me.TerzoMenuAttiva.Text = "Activate"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 1
        Me.MenuItem21.Text = "Clear calibration"
        '
        'TerzoMenuManualSet
        '
        Me.TerzoMenuManualSet.Index = 2
        Me.TerzoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'TerzoMenuCaricaH
        '
        Me.TerzoMenuCaricaH.Index = 4
        Me.TerzoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'TerzoMenuCambiaH
        '
        Me.TerzoMenuCambiaH.Index = 5
        Me.TerzoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'TerzoMenuDimensioneX
        '
        Me.TerzoMenuDimensioneX.Index = 6
        Me.TerzoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "-"
        '
        'TerzoMenuCaricaV
        '
        Me.TerzoMenuCaricaV.Index = 8
        Me.TerzoMenuCaricaV.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load image of vertical calibration"
        '
        'TerzoMenuCambiaV
        '
        Me.TerzoMenuCambiaV.Index = 9
        Me.TerzoMenuCambiaV.Text = "Set vertical calibration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TerzoMenuDimensioneY
        '
        Me.TerzoMenuDimensioneY.Index = 10
        Me.TerzoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 11
        Me.MenuItem23.Text = "-"
        '
        'TerzoMenuImageSize
        '
        Me.TerzoMenuImageSize.Index = 12
        Me.TerzoMenuImageSize.Text = "Image resolution: not set"
        '
        'QuartoMenu
        '
        Me.QuartoMenu.Index = 3
        Me.QuartoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.QuartoMenuAttiva, Me.MenuItem27, Me.QuartoMenuManualSet, Me.MenuItem9, Me.QuartoMenuCaricaH, Me.QuartoMenuCambiaH, Me.QuartoMenuDimensioneX, Me.MenuItem10, Me.QuartoMenuCaricaV, Me.QuartoMenuCambiaV, Me.QuartoMenuDimensioneY, Me.MenuItem24, Me.QuartoMenuImageSize})
        Me.QuartoMenu.Text = "4"
        '
        'QuartoMenuAttiva
        '
        Me.QuartoMenuAttiva.Index = 0
        Me.QuartoMenuAttiva.Text = "Activate"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 1
        Me.MenuItem27.Text = "Clear calibration"
        '
        'QuartoMenuManualSet
        '
        Me.QuartoMenuManualSet.Index = 2
        Me.QuartoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 3
        Me.MenuItem9.Text = "-"
        '
        'QuartoMenuCaricaH
        '
        Me.QuartoMenuCaricaH.Index = 4
        Me.QuartoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'QuartoMenuCambiaH
        '
        Me.QuartoMenuCambiaH.Index = 5
        Me.QuartoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'QuartoMenuDimensioneX
        '
        Me.QuartoMenuDimensioneX.Index = 6
        Me.QuartoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 7
        Me.MenuItem10.Text = "-"
        '
        'QuartoMenuCaricaV
        '
        Me.QuartoMenuCaricaV.Index = 8
        Me.QuartoMenuCaricaV.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load image of vertical calibration"
        '
        'QuartoMenuCambiaV
        '
        Me.QuartoMenuCambiaV.Index = 9
        Me.QuartoMenuCambiaV.Text = "Set vertical calibration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'QuartoMenuDimensioneY
        '
        Me.QuartoMenuDimensioneY.Index = 10
        Me.QuartoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 11
        Me.MenuItem24.Text = "-"
        '
        'QuartoMenuImageSize
        '
        Me.QuartoMenuImageSize.Index = 12
        Me.QuartoMenuImageSize.Text = "Image resolution: not set"
        '
        'QuintoMenu
        '
        Me.QuintoMenu.Index = 4
        Me.QuintoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.QuintoMenuAttiva, Me.MenuItem28, Me.QuintoMenuManualSet, Me.MenuItem11, Me.QuintoMenuCaricaH, Me.QuintoMenuCambiaH, Me.QuintoMenuDimensioneX, Me.MenuItem12, Me.QuintoMenuCaricaV, Me.QuintoMenuCambiaV, Me.QuintoMenuDimensioneY, Me.MenuItem25, Me.QuintoMenuImageSize})
        Me.QuintoMenu.Text = "5"
        '
        'QuintoMenuAttiva
        '
        Me.QuintoMenuAttiva.Index = 0
        Me.QuintoMenuAttiva.Text = "Activate"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 1
        Me.MenuItem28.Text = "Clear calibration"
        '
        'QuintoMenuManualSet
        '
        Me.QuintoMenuManualSet.Index = 2
        Me.QuintoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "-"
        '
        'QuintoMenuCaricaH
        '
        Me.QuintoMenuCaricaH.Index = 4
        Me.QuintoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'QuintoMenuCambiaH
        '
        Me.QuintoMenuCambiaH.Index = 5
        Me.QuintoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'QuintoMenuDimensioneX
        '
        Me.QuintoMenuDimensioneX.Index = 6
        Me.QuintoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 7
        Me.MenuItem12.Text = "-"
        '
        'QuintoMenuCaricaV
        '
        Me.QuintoMenuCaricaV.Index = 8
        Me.QuintoMenuCaricaV.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load image of vertical calibration"
        '
        'QuintoMenuCambiaV
        '
        Me.QuintoMenuCambiaV.Index = 9
        Me.QuintoMenuCambiaV.Text = "Set vertical calibration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'QuintoMenuDimensioneY
        '
        Me.QuintoMenuDimensioneY.Index = 10
        Me.QuintoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 11
        Me.MenuItem25.Text = "-"
        '
        'QuintoMenuImageSize
        '
        Me.QuintoMenuImageSize.Index = 12
        Me.QuintoMenuImageSize.Text = "Image resolution: not set"
        '
        'SestoMenu
        '
        Me.SestoMenu.Index = 5
        Me.SestoMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SestoMenuAttiva, Me.MenuItem29, Me.SestoMenuManualSet, Me.MenuItem13, Me.SestoMenuCaricaH, Me.SestoMenuCambiaH, Me.SestoMenuDimensioneX, Me.MenuItem14, Me.SestoMenuCaricaV, Me.SestoMenuCambiaV, Me.SestoMenuDimensioneY, Me.MenuItem26, Me.SestoMenuImageSize})
        Me.SestoMenu.Text = "6"
        '
        'SestoMenuAttiva
        '
        Me.SestoMenuAttiva.Index = 0
        Me.SestoMenuAttiva.Text = "Activate"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 1
        Me.MenuItem29.Text = "Clear calibration"
        '
        'SestoMenuManualSet
        '
        Me.SestoMenuManualSet.Index = 2
        Me.SestoMenuManualSet.Text = "Enter data manually"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "-"
        '
        'SestoMenuCaricaH
        '
        Me.SestoMenuCaricaH.Index = 4
        Me.SestoMenuCaricaH.Text = "Load image of horizontal calibration"
        '
        'SestoMenuCambiaH
        '
        Me.SestoMenuCambiaH.Index = 5
        Me.SestoMenuCambiaH.Text = "Set horizontal calibration"
        '
        'SestoMenuDimensioneX
        '
        Me.SestoMenuDimensioneX.Index = 6
        Me.SestoMenuDimensioneX.Text = "X pixel size: not set"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 7
        Me.MenuItem14.Text = "-"
        '
        'SestoMenuCaricaV
        '
        Me.SestoMenuCaricaV.Index = 8
        Me.SestoMenuCaricaV.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Load image of vertical calibration"
        '
        'SestoMenuCambiaV
        '
        Me.SestoMenuCambiaV.Index = 9
        Me.SestoMenuCambiaV.Text = "Set vertical calibration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'SestoMenuDimensioneY
        '
        Me.SestoMenuDimensioneY.Index = 10
        Me.SestoMenuDimensioneY.Text = "Y pixel size: not set"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 11
        Me.MenuItem26.Text = "-"
        '
        'SestoMenuImageSize
        '
        Me.SestoMenuImageSize.Index = 12
        Me.SestoMenuImageSize.Text = "Image resolution: not set"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 6
        Me.MenuItem16.Text = "-"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 7
        Me.MenuItem15.Text = "Copy calibration data to clipboard"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 8
        Me.MenuItem2.Text = "Refresh menu"
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 9
        Me.MenuItem56.Text = "Update calibration file"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 2
        Me.MenuItem18.Text = "Help"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(52, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "2x"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Void"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(52, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "2x"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Void"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(52, 114)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "2x"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(166, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Void"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(52, 165)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "2x"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Void"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Location = New System.Drawing.Point(52, 216)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "2x"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(166, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Void"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Location = New System.Drawing.Point(52, 267)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "2x"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(166, 23)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Void"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HScroll1
        '
        Me.HScroll1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScroll1.Location = New System.Drawing.Point(0, 317)
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(504, 23)
        Me.HScroll1.TabIndex = 10
        '
        'VScroll1
        '
        Me.VScroll1.Dock = System.Windows.Forms.DockStyle.Right
        Me.VScroll1.Location = New System.Drawing.Point(476, 0)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(28, 317)
        Me.VScroll1.TabIndex = 11
        '
        'FormCalibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 340)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "FormCalibration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calibration"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
