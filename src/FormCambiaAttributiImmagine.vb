' Dialog that edits six global image adjustment values (brightness, contrast, gamma, red, green
' and blue), shown on scroll bars whose position 100 is displayed as 0%. Field initialisers copy
' the globals into Byte fields when the form instance is created, so Cancel can restore whatever
' Apply or a preset load or save wrote meanwhile. OK and Apply first check the gamma text box
' against 0.01 to 4, then copy the controls into the globals. OK then persists them with
' SalvaSetup and closes, while Apply opens a modal preview and returns here. Presets live in a
' binary file of 100 six-byte records, chosen by number through FormSlider.
Option Explicit On

Imports System.Math
Imports System.Threading.Timer
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports System.Management

Public Class FormCambiaAttributiImmagine
    ''' <summary>
    ''' Copies of the globals taken when the instance is created, before Load runs; in this form
    ''' only ButtonCancel_Click reads them, to undo changes written to the globals by Apply, Load
    ''' Presets or Save Presets.
    ''' </summary>
    Dim TempBrightnessTransform As Byte = BrightnessTransform
    Dim TempContrastTransform As Byte = ContrastTransform
    Dim TempGammaTransform As Byte = GammaTransform
    Dim TempRedTransform As Byte = RedTransform
    Dim TempGreenTransform As Byte = GreenTransform
    Dim TempBlueTransform As Byte = BlueTransform
    ''' <summary>
    ''' Staging copies used when a global value is pushed into its scroll bar, in Load and after a
    ''' preset is loaded.
    ''' </summary>
    Dim BrightnessLoc As Integer
    Dim ContrastLoc As Integer

    Dim GammaLoc As Integer
    Dim RedLoc As Integer
    Dim GreenLoc As Integer
    Dim BlueLoc As Integer

    ''' <summary>
    ''' Pushes each global into its control and label before the form is shown; gamma is not on a
    ''' scroll bar, so it goes to the text box as a formatted number instead.
    ''' </summary>
    Private Sub FormCambiaAttributiImmagine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BrightnessLoc = BrightnessTransform
        HScrollBarBrightness.Value = BrightnessLoc
        Label4.Text = NumeroLabel(HScrollBarBrightness.Value) + "%"
        ContrastLoc = ContrastTransform
        HScrollBarContrast.Value = ContrastLoc
        Label5.Text = NumeroLabel(HScrollBarContrast.Value) + "%"
        TextBoxGamma.Text = NumeroLabelGamma(GammaTransform)
        RedLoc = RedTransform
        HScrollBarRed.Value = RedLoc
        Label10.Text = NumeroLabel(HScrollBarRed.Value) + "%"
        GreenLoc = GreenTransform
        HScrollBarGreen.Value = GreenLoc
        Label11.Text = NumeroLabel(HScrollBarGreen.Value) + "%"
        BlueLoc = BlueTransform
        HScrollBarBlue.Value = BlueLoc
        Label12.Text = NumeroLabel(HScrollBarBlue.Value) + "%"
        LabelGamma.Text = "(Range: Light = 0.01; Dark = 4.0)"
        RichTextBoxGamma.Text = "(*) Obtained using the ImageAttributes.SetGamma Method. Typical values for the gamma parameter are from 1.0 to 2.2."
        Me.Width = 696
        Me.Height = 379
        StartPosition = FormStartPosition.CenterScreen
        SettaColoriForm()
        ' Starting focus on brightness lets the keyboard arrows move that bar first.
        HScrollBarBrightness.Focus()

    End Sub

    ''' <summary>
    ''' Scroll handlers refresh only the percentage label; the globals stay unchanged until OK,
    ''' Apply or Save Presets.
    ''' </summary>
    Private Sub HScrollBarBrightness_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBarBrightness.Scroll
        Label4.Text = NumeroLabel(HScrollBarBrightness.Value) + "%"
    End Sub

    Private Sub HScrollBarContrast_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBarContrast.Scroll
        Label5.Text = NumeroLabel(HScrollBarContrast.Value) + "%"
    End Sub
    Private Sub HScrollBarRed_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBarRed.Scroll
        Label10.Text = NumeroLabel(HScrollBarRed.Value) + "%"
    End Sub
    Private Sub HScrollBarGreen_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBarGreen.Scroll
        Label11.Text = NumeroLabel(HScrollBarGreen.Value) + "%"
    End Sub
    Private Sub HScrollBarBlue_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBarBlue.Scroll
        Label12.Text = NumeroLabel(HScrollBarBlue.Value) + "%"
    End Sub
    ''' <summary>
    ''' Turns a scroll position into its signed offset from 100 for display; Str puts a leading
    ''' space before non-negative numbers, so 130 gives " 30" and 80 gives "-20".
    ''' </summary>
    Private Function NumeroLabel(ByVal Numero As Integer) As String
        Numero = Numero - 100
        NumeroLabel = Str(Numero)
    End Function
    ''' <summary>
    ''' Converts the stored gamma byte to a Single, then passes it through MyStr, ArrotondaADueCifre
    ''' and DaVirgolaAPunto for display; OK and Apply parse the text back with DaVirgolaAPunto and
    ''' MyVal.
    ''' </summary>
    Private Function NumeroLabelGamma(ByVal ByteLoc As Byte) As String
        Dim GammaSingLoc As Single = ConversioneGammaDaByteASingle(ByteLoc)
        NumeroLabelGamma = DaVirgolaAPunto(ArrotondaADueCifre(MyStr(GammaSingLoc)))
    End Function
    ''' <summary>
    ''' Colours are held as OLE colour integers in shared settings and converted with
    ''' ColorTranslator.FromOle.
    ''' </summary>
    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        ButtonApply.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonLoadPresets.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonSavePresets.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonReset.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonCancel.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ButtonOK.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        ' The grey Apply caption marks the same disabled state in which ButtonApply_Click just
        ' beeps.
        If FlagEnableApplyImageAdjustments = True Then
            ButtonApply.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Else
            ButtonApply.ForeColor = Color.DarkGray
        End If
        ButtonLoadPresets.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonSavePresets.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonReset.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonCancel.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        ButtonOK.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label4.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label5.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label8.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label9.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label11.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label12.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label10.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        RichTextBoxGamma.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label8.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label9.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label11.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label12.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label10.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        RichTextBoxGamma.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        GroupBox2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub

    ''' <summary>
    ''' Restores the snapshot taken at creation, undoing values written by Apply or by a preset load
    ''' or save, then closes without calling SalvaSetup.
    ''' </summary>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        BrightnessTransform = TempBrightnessTransform
        ContrastTransform = TempContrastTransform
        GammaTransform = TempGammaTransform
        RedTransform = TempRedTransform
        GreenTransform = TempGreenTransform
        BlueTransform = TempBlueTransform
        Me.Close()

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Gamma is the one value typed by hand, so it is the one that is range-checked; 0.005 or 5
        ' shows the warning and leaves the form open with the globals untouched.
        Dim Valore As Double = MyVal(DaVirgolaAPunto(TextBoxGamma.Text))
        If Valore < 0.01 Or Valore > 4 Then
            MsgFormMessage = "WARNING: VALUE OUT OF RANGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        Else
            ' Scroll positions are stored as they are, so a bar at 100 stores 100, the position
            ' shown as 0%.
            BrightnessTransform = HScrollBarBrightness.Value
            ContrastTransform = HScrollBarContrast.Value
            GammaTransform = ConversioneGammaDaSingleAByte(Valore)
            RedTransform = HScrollBarRed.Value
            GreenTransform = HScrollBarGreen.Value
            BlueTransform = HScrollBarBlue.Value
            ' SalvaSetup persists the new globals, and FlagReturnFromAdjustment is raised for code
            ' elsewhere to read after the form closes.
            SalvaSetup()
            FlagReturnFromAdjustment = True
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Moves every bar back to 100 (shown as 0%) and sets gamma to 1; the globals are left alone
    ''' until OK, Apply or Save Presets.
    ''' </summary>
    Private Sub ButtonReset_Click(sender As Object, e As EventArgs) Handles ButtonReset.Click
        HScrollBarBrightness.Value = 100
        HScrollBarContrast.Value = 100
        GammaLoc = 100
        HScrollBarRed.Value = 100
        HScrollBarGreen.Value = 100
        HScrollBarBlue.Value = 100
        Label4.Text = NumeroLabel(HScrollBarBrightness.Value) + "%"
        Label5.Text = NumeroLabel(HScrollBarContrast.Value) + "%"
        TextBoxGamma.Text = "1"
        Label10.Text = NumeroLabel(HScrollBarRed.Value) + "%"
        Label11.Text = NumeroLabel(HScrollBarGreen.Value) + "%"
        Label12.Text = NumeroLabel(HScrollBarBlue.Value) + "%"
    End Sub

    ''' <summary>
    ''' Previews the current settings without saving: the globals are written before the preview
    ''' opens, but SalvaSetup is not called, so Cancel can still restore the snapshot.
    ''' </summary>
    Private Sub ButtonApply_Click(sender As Object, e As EventArgs) Handles ButtonApply.Click
        If FlagEnableApplyImageAdjustments = False Then
            Beep()
        Else
            Dim Valore As Double = MyVal(DaVirgolaAPunto(TextBoxGamma.Text))
            If Valore < 0.01 Or Valore > 4 Then
                MsgFormMessage = "WARNING: VALUE OUT OF RANGE"
                ButtonsFormMessage = 1
                ApriFormMessage(1)
            Else
                BrightnessTransform = HScrollBarBrightness.Value
                ContrastTransform = HScrollBarContrast.Value
                GammaTransform = ConversioneGammaDaSingleAByte(Valore)
                RedTransform = HScrollBarRed.Value
                GreenTransform = HScrollBarGreen.Value
                BlueTransform = HScrollBarBlue.Value
                ReadBMPFormAutoCount()
                ' This form is hidden while the modal preview runs and shown again when it closes,
                ' so the user can keep adjusting and apply again.
                Me.Visible = False
                Dim formnew As New FormTestImageFileSimpleDisplay()
                formnew.ShowDialog()

                Me.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads one six-byte preset into the globals and the controls; the file must already exist,
    ''' and Save Presets is the handler here that creates it.
    ''' </summary>
    Private Sub ButtonLoadPresets_Click(sender As Object, e As EventArgs) Handles ButtonLoadPresets.Click
        If FileExists(PathSetupMyProgram + "\" + NomeFileMyProgramImageAdjustments) = False Then
            MsgFormMessage = "WARNING: NO PRESET TO LOAD"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        Else
            TitoloFormSlider = "Set the number of preset to load"
            ValMinFormSlider = 1
            ValMaxFormSlider = 100
            ValueFormSlider = ActivePreset
            ResetValueFormSlider = 1
            Me.Visible = False 'per non vedere prima o poi centinaia di form anche scrollate in un secondo
            Dim sliderForm As New FormSlider()
            sliderForm.ShowDialog()
            Me.Visible = True
            ' A result of 0 abandons the load, 1 adopts the slider value as ActivePreset, and 2
            ' keeps the previous ActivePreset and still loads that preset.
            Select Case OutputFlagFormSlider
                Case 0
                    Exit Sub
                Case 1
                    ActivePreset = ValueFormSlider
                Case 2
            End Select
            Dim n, m, NumPreLoc, mf As Integer
            Dim ByteLoc As Byte
            NumPreLoc = ActivePreset
            ' In Binary mode each FileGet reads at the current position and moves it forward.
            mf = FreeFile()
            FileOpen(mf, PathSetupMyProgram + "\" + NomeFileMyProgramImageAdjustments, OpenMode.Binary, OpenAccess.Default)
            If NumPreLoc = 1 Then
                FileGet(mf, BrightnessTransform)
                FileGet(mf, ContrastTransform)
                FileGet(mf, GammaTransform)
                FileGet(mf, RedTransform)
                FileGet(mf, GreenTransform)
                FileGet(mf, BlueTransform)
                FileClose(mf)
            Else
                ' Skips the earlier presets by reading six bytes for each one; for preset 3 the
                ' loop consumes bytes 1 to 12, so the values start at byte 13.
                For n = 1 To NumPreLoc - 1
                    For m = 1 To 6
                        FileGet(mf, ByteLoc)
                    Next
                Next
                FileGet(mf, BrightnessTransform)
                FileGet(mf, ContrastTransform)
                FileGet(mf, GammaTransform)
                FileGet(mf, RedTransform)
                FileGet(mf, GreenTransform)
                FileGet(mf, BlueTransform)
                FileClose(mf)
            End If
            ' The globals now hold the loaded preset, so Cancel is the way back to the values the
            ' form opened with.
            BrightnessLoc = BrightnessTransform
            HScrollBarBrightness.Value = BrightnessLoc
            Label4.Text = NumeroLabel(HScrollBarBrightness.Value) + "%"
            ContrastLoc = ContrastTransform
            HScrollBarContrast.Value = ContrastLoc
            Label5.Text = NumeroLabel(HScrollBarContrast.Value) + "%"
            TextBoxGamma.Text = NumeroLabelGamma(GammaTransform)
            RedLoc = RedTransform
            HScrollBarRed.Value = RedLoc
            Label10.Text = NumeroLabel(HScrollBarRed.Value) + "%"
            GreenLoc = GreenTransform
            HScrollBarGreen.Value = GreenLoc
            Label11.Text = NumeroLabel(HScrollBarGreen.Value) + "%"
            BlueLoc = BlueTransform
            HScrollBarBlue.Value = BlueLoc
            Label12.Text = NumeroLabel(HScrollBarBlue.Value) + "%"
            MsgFormMessage = "OK: PRESET HAS BEEN LOADED"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
    End Sub

    ''' <summary>
    ''' Writes the current control values as one preset; gamma is validated before the file or the
    ''' globals are touched.
    ''' </summary>
    Private Sub ButtonSavePresets_Click(sender As Object, e As EventArgs) Handles ButtonSavePresets.Click
        Dim NumPreLoc, n, m, mf As Integer
        Dim ByteLoc As Byte
        Dim Valore As Double = MyVal(DaVirgolaAPunto(TextBoxGamma.Text))
        If Valore < 0.01 Or Valore > 4 Then
            MsgFormMessage = "WARNING: VALUE OUT OF RANGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        Else
            ' On first use the file is created as 100 presets of six bytes, every byte set to 100,
            ' so skipping to any preset from 1 to 100 stays inside the file.
            If FileExists(PathSetupMyProgram + "\" + NomeFileMyProgramImageAdjustments) = False Then
                ByteLoc = 100
                mf = FreeFile()
                FileOpen(mf, PathSetupMyProgram + "\" + NomeFileMyProgramImageAdjustments, OpenMode.Binary, OpenAccess.Default)
                For n = 1 To 100
                    For m = 1 To 6
                        FilePut(mf, ByteLoc)
                    Next
                Next
                FileClose(mf)
            End If
            TitoloFormSlider = "Set the number of preset to save"
            ValMinFormSlider = 1
            ValMaxFormSlider = 100
            ValueFormSlider = ActivePreset
            ResetValueFormSlider = 1

            Me.Visible = False 'per non vedere prima o poi centinaia di form anche scrollate in un secondo
            Dim sliderForm As New FormSlider()
            sliderForm.ShowDialog()
            Me.Visible = True
            ' Same slider outcomes as in Load Presets: 0 cancels, 1 takes the new number, 2 keeps
            ' ActivePreset.
            Select Case OutputFlagFormSlider
                Case 0
                    Exit Sub
                Case 1
                    ActivePreset = ValueFormSlider
                Case 2
            End Select
            NumPreLoc = ActivePreset
            ' The globals are updated as well, so the saved preset also becomes the active
            ' adjustment, although SalvaSetup is not called here.
            BrightnessTransform = HScrollBarBrightness.Value
            ContrastTransform = HScrollBarContrast.Value
            GammaTransform = ConversioneGammaDaSingleAByte(Valore)
            RedTransform = HScrollBarRed.Value
            GreenTransform = HScrollBarGreen.Value
            BlueTransform = HScrollBarBlue.Value
            mf = FreeFile()
            FileOpen(mf, PathSetupMyProgram + "\" + NomeFileMyProgramImageAdjustments, OpenMode.Binary, OpenAccess.Default)
            If NumPreLoc = 1 Then
                FilePut(mf, BrightnessTransform)
                FilePut(mf, ContrastTransform)
                FilePut(mf, GammaTransform)
                FilePut(mf, RedTransform)
                FilePut(mf, GreenTransform)
                FilePut(mf, BlueTransform)
                FileClose(mf)
            Else
                ' Reading moves the position past the earlier presets, so the FilePut calls
                ' overwrite exactly the chosen record; preset 2 skips bytes 1 to 6 and rewrites
                ' bytes 7 to 12.
                For n = 1 To NumPreLoc - 1
                    For m = 1 To 6
                        FileGet(mf, ByteLoc)
                    Next
                Next
                FilePut(mf, BrightnessTransform)
                FilePut(mf, ContrastTransform)
                FilePut(mf, GammaTransform)
                FilePut(mf, RedTransform)
                FilePut(mf, GreenTransform)
                FilePut(mf, BlueTransform)
                FileClose(mf)
            End If
            MsgFormMessage = "OK: PRESET HAS BEEN SAVED"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If
    End Sub
End Class
