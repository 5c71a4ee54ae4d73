' Options-menu items either pass a numeric code to GestioneComuneMenuOptions, hiding this form
' around codes 4 to 6, or open dialogs and reset stored settings, saving changes with SalvaSetup.
' GestioneMenuItemsOptionsAutomorf sets check marks and enabled states from the flag fields.
' Dialog input and output travel through shared fields such as ValueFormSlider and
' OutputFlagFormSlider.
Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuCropBorders As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPeripheralBlackBackground As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPeripheralWhiteBackground As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem

    Private Sub MenuItem219_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem219.Click
        GestioneComuneMenuOptions(3)
    End Sub

    Private Sub MenuItem162_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem162.Click

        ' The form stays hidden until GestioneComuneMenuOptions returns, then it is shown again.
        Me.Visible = False
        GestioneComuneMenuOptions(4)
        Me.Visible = True
    End Sub

    Private Sub MenuItem60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem60.Click

        Me.Visible = False
        GestioneComuneMenuOptions(5)
        Me.Visible = True
    End Sub

    Private Sub MenuItem160_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem160.Click

        Me.Visible = False
        GestioneComuneMenuOptions(6)
        Me.Visible = True
    End Sub
    Private Sub MenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem56.Click

        ' Zeroing all four corners makes GestioneMenuItemsOptionsAutomorf's all-zero test disable
        ' this item too, which matches the line below.
        FlagBlankRectangle = False
        BlankTopX = 0
        BlankTopY = 0
        BlankBottomX = 0
        BlankBottomY = 0
        SalvaSetup()
        MenuItem56.Enabled = False
    End Sub

    Public Sub GestioneMenuItemsOptionsAutomorf()

        If FlagLarghezzaCropBordo = 0 Then
            MenuCropBorders.Checked = False
        Else
            MenuCropBorders.Checked = True
        End If

        ' Any value other than 0, 1 or 2 leaves both check marks as they were.
        Select Case FlagGestioneBackgroundPeriferico
            Case 0
                MenuPeripheralBlackBackground.Checked = False
                MenuPeripheralWhiteBackground.Checked = False
            Case 1
                MenuPeripheralBlackBackground.Checked = False
                MenuPeripheralWhiteBackground.Checked = True
            Case 2
                MenuPeripheralBlackBackground.Checked = True
                MenuPeripheralWhiteBackground.Checked = False
        End Select

        ' `And` evaluates all four comparisons, so one nonzero corner keeps the item enabled. For
        ' example, BlankTopX = 10 with the rest 0 gives Enabled = True.
        If BlankTopX = 0 And BlankTopY = 0 And BlankBottomX = 0 And BlankBottomY = 0 Then
            MenuItem56.Enabled = False
        Else
            MenuItem56.Enabled = True
        End If

    End Sub

    Private Sub MenuItemTilesNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemTilesNumber.Click

        ' These shared fields set up the slider dialog before it opens: range 3 to 9, starting at
        ' the current NumeroTilesSort, reset value 6.
        TitoloFormSlider = "Number of tiles with higher density of positive cells"
        ValMinFormSlider = 3
        ValMaxFormSlider = 9
        ValueFormSlider = NumeroTilesSort
        ResetValueFormSlider = 6

        Me.Visible = False

        Dim FormSlider1 As System.Windows.Forms.Form = New FormSlider
        FormSlider1.ShowDialog()
        FormSlider1.Dispose()
        Me.Visible = True

        ' Only an OutputFlagFormSlider of 1 stores and saves the slider value. A value of 0, or
        ' any other, discards it.
        Select Case OutputFlagFormSlider

            Case 0
            Case 1

                NumeroTilesSort = CByte(ValueFormSlider)
                SalvaSetup()

        End Select

    End Sub

    Private Sub MenuItemImageAdjustments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemImageAdjustments.Click

        ' The flag is cleared before each opening. The dialog call below is late-bound because the
        ' variable is declared As Object.
        FlagEnableApplyImageAdjustments = False
        Dim FormCambiaAttributiImmagine1 As Object = New FormCambiaAttributiImmagine

        Me.Visible = False

        FormCambiaAttributiImmagine1.showdialog()

        Me.Visible = True

    End Sub

End Class
