''' <summary>
''' Edits seven colour-filter thresholds held in shared settings: minimum and maximum hue,
''' saturation and lightness, plus an RGB sum limit, each shown as a scroll bar paired with a text
''' box. Scroll events copy a bar into its text box, text edits copy a valid number back into the
''' bar or restore the old text, and the ValueChanged handlers keep each minimum no greater than its
''' maximum. Load copies the shared setup values into the controls. Button1_Click is the one exit
''' that writes them back and sets FlagUscitaFormSceltaModificaColoriMini; the defaults, preset-load
''' and hue-step actions all finish by calling it. Presets are numbered 1 to 6 and are picked
''' through FormSlider, which communicates only through shared variables.
''' </summary>
Public Class FormSceltaModificaColoriMini
    ''' <summary>
    ''' The seven values at load. Ok compares them with the values at exit to decide whether
    ''' anything changed.
    ''' </summary>
    Dim ValoriIniziali As Integer()
    ''' <summary>
    ''' Set by AggiornaHScrollHueRange just before it calls Button1_Click, and cleared there. While
    ''' set, Button1_Click reports exit code 2 and, if no value changed, shows an info message
    ''' first.
    ''' </summary>
    Dim FlagRepetitaIuvant As Boolean = False
    ''' <summary>
    ''' OldR1, OldR2 and OldR4 hold the hue min, hue max and saturation max computed by the last hue
    ''' step. OldR2 starts at -1, so the repeat check in AggiornaHScrollHueRange fails on the first
    ''' step unless bar 2 itself reads -1.
    ''' </summary>
    Dim OldR1 As Integer = 0
    Dim OldR2 As Integer = -1
    Dim OldR4 As Integer = 0
    ''' <summary>
    ''' Places the window just under the app bar, centred horizontally on the primary screen, then
    ''' loads the shared values into the controls.
    ''' </summary>
    Private Sub FormSceltaModificaColoriMIni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'POSIZIONAMENTOFINESTRA
        Me.Top = AltezzaAppBar + 3
        Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
        Label1.BorderStyle = BorderStyle.None
        Label2.BorderStyle = BorderStyle.None
        Label3.BorderStyle = BorderStyle.None
        Label4.BorderStyle = BorderStyle.None
        Label5.BorderStyle = BorderStyle.None
        Label6.BorderStyle = BorderStyle.None
        Label7.BorderStyle = BorderStyle.None
        TextBox11.BorderStyle = BorderStyle.None
        TextBox22.BorderStyle = BorderStyle.None
        TextBox33.BorderStyle = BorderStyle.None
        TextBox44.BorderStyle = BorderStyle.None
        TextBox55.BorderStyle = BorderStyle.None
        TextBox66.BorderStyle = BorderStyle.None
        TextBox77.BorderStyle = BorderStyle.None
        ' The text boxes are filled before the bar ranges below are set. Each assignment fires
        ' TextChanged, which tests the number against whatever range the bar has at that moment.
        TextBox11.Text = Trim(Str(HueMinSetup))
        TextBox22.Text = Trim(Str(HueMaxSetup))
        TextBox33.Text = Trim(Str(SatMinSetup))
        TextBox44.Text = Trim(Str(SatMaxSetup))
        TextBox55.Text = Trim(Str(LitMinSetup))
        TextBox66.Text = Trim(Str(LitMaxSetup))
        TextBox77.Text = Trim(Str(RGBSumBasic))
        ' Each range is set before its Value because a ScrollBar throws when Value falls outside
        ' Minimum..Maximum. Each Value assignment also fires ValueChanged, which checks all three
        ' pairs against whatever the partner bars hold at that instant.
        HScrollBar1.Minimum = HueMinRange
        HScrollBar1.Maximum = HueMaxRange
        HScrollBar1.Value = HueMinSetup
        HScrollBar2.Minimum = HueMinRange
        HScrollBar2.Maximum = HueMaxRange
        HScrollBar2.Value = HueMaxSetup
        HScrollBar3.Minimum = SatMinRange
        HScrollBar3.Maximum = SatMaxRange
        HScrollBar3.Value = SatMinSetup
        HScrollBar4.Minimum = SatMinRange
        HScrollBar4.Maximum = SatMaxRange
        HScrollBar4.Value = SatMaxSetup
        HScrollBar5.Minimum = LitMinRange
        HScrollBar5.Maximum = LitMaxRange
        HScrollBar5.Value = LitMinSetup
        HScrollBar6.Minimum = LitMinRange
        HScrollBar6.Maximum = LitMaxRange
        HScrollBar6.Value = LitMaxSetup
        HScrollBar7.Minimum = 0
        ' 765 is 3 × 255, the sum of three channels each at 255.
        HScrollBar7.Maximum = 765
        HScrollBar7.Value = RGBSumBasic
        ' The snapshot comes from the setup variables, not from the bars. If a ValueChanged
        ' correction moved a bar during load, Button1_Click will see a difference and report a
        ' change.
        ValoriIniziali = New Integer() {HueMinSetup, HueMaxSetup, SatMinSetup, SatMaxSetup, LitMinSetup, LitMaxSetup, RGBSumBasic}
        ' Buttons 4 and 5 (preset load and save) are shown when FlagCromogeno is 0 or 2 and hidden
        ' when it is 1. Any other value leaves them as the designer set them.
        Select Case FlagCromogeno
            Case 0
                Button4.Visible = True
                Button5.Visible = True
            Case 2
                Button4.Visible = True
                Button5.Visible = True
            Case 1
                Button4.Visible = False
                Button5.Visible = False
        End Select
        SettaColoriForm()
        FlagMessaggioProcessingInCorso = False
    End Sub
    ''' <summary>
    ''' Mirrors the bar into its text box. The text assignment fires TextChanged, which writes the
    ''' same in-range value back to the bar.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar1.Scroll
        TextBox11.Text = Trim(Str(HScrollBar1.Value))
    End Sub
    Private Sub HScrollBar2_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar2.Scroll
        TextBox22.Text = Trim(Str(HScrollBar2.Value))
    End Sub
    Private Sub HScrollBar3_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar3.Scroll
        TextBox33.Text = Trim(Str(HScrollBar3.Value))
    End Sub
    Private Sub HScrollBar4_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar4.Scroll
        TextBox44.Text = Trim(Str(HScrollBar4.Value))
    End Sub
    Private Sub HScrollBar5_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar5.Scroll
        TextBox55.Text = Trim(Str(HScrollBar5.Value))
    End Sub
    Private Sub HScrollBar6_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar6.Scroll
        TextBox66.Text = Trim(Str(HScrollBar6.Value))
    End Sub
    Private Sub HScrollBar7_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar7.Scroll
        TextBox77.Text = Trim(Str(HScrollBar7.Value))
    End Sub
    ''' <summary>
    ''' Restores defaults and then commits them through Button1_Click, so the dialog closes. The
    ''' default set is chosen by FlagCromogeno: 0 brown, 1 red, 2 new brown. Any other value leaves
    ''' the text boxes as they are, and the current values are committed.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call CaricaDefaultSettingsDriveDatiElaborazioniColore(1)
        Select Case FlagCromogeno
            Case 0 'MARRONE
                TextBox11.Text = Trim(Str(HueMinBrownDefaultA))
                TextBox22.Text = Trim(Str(HueMaxBrownDefaultA))
                TextBox33.Text = Trim(Str(SatMinBrownDefaultA))
                TextBox44.Text = Trim(Str(SatMaxBrownDefaultA))
                TextBox55.Text = Trim(Str(LitMinBrownDefaultA))
                TextBox66.Text = Trim(Str(LitMaxBrownDefaultA))
                TextBox77.Text = Trim(Str(RGBSumBrownDefaultA))
            Case 1 'ROSSO
                TextBox11.Text = Trim(Str(HueMinRedA))
                TextBox22.Text = Trim(Str(HueMaxRedA))
                TextBox33.Text = Trim(Str(SatMinRedA))
                TextBox44.Text = Trim(Str(SatMaxRedA))
                TextBox55.Text = Trim(Str(LitMinRedA))
                TextBox66.Text = Trim(Str(LitMaxRedA))
                TextBox77.Text = Trim(Str(RGBSumRedA))
            Case 2 'MARRONE (NUOVO)
                TextBox11.Text = Trim(Str(HueMinBrownNewA))
                TextBox22.Text = Trim(Str(HueMaxBrownNewA))
                TextBox33.Text = Trim(Str(SatMinBrownNewA))
                TextBox44.Text = Trim(Str(SatMaxBrownNewA))
                TextBox55.Text = Trim(Str(LitMinBrownNewA))
                TextBox66.Text = Trim(Str(LitMaxBrownNewA))
                TextBox77.Text = Trim(Str(RGBSumBrownNewA))
        End Select
        ' A second pass is needed because the text-driven pass can clamp a minimum. Example: hue
        ' was 10..20 and the default is 30..40. TextBox11 = 30 sets bar 1 to 30, which exceeds bar
        ' 2's 20, so ValueChanged snaps bar 1 to 20. Bar 2 then becomes 40, and this line sets bar
        ' 1 to 30 again, which is now valid.
        HScrollBar1.Value = MyVal(TextBox11.Text)
        HScrollBar2.Value = MyVal(TextBox22.Text)
        HScrollBar3.Value = MyVal(TextBox33.Text)
        HScrollBar4.Value = MyVal(TextBox44.Text)
        HScrollBar5.Value = MyVal(TextBox55.Text)
        HScrollBar6.Value = MyVal(TextBox66.Text)
        HScrollBar7.Value = MyVal(TextBox77.Text)
        Me.Button1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Copies the bars into the shared settings and closes. The exit code is 0 when no value
    ''' changed, 1 when one did, and 2 after a hue step.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Bars are read rather than text boxes, because a text box can still show a typed value
        ' that its bar refused or snapped.
        HueMinSetup = HScrollBar1.Value
        HueMaxSetup = HScrollBar2.Value
        SatMinSetup = HScrollBar3.Value
        SatMaxSetup = HScrollBar4.Value
        LitMinSetup = HScrollBar5.Value
        LitMaxSetup = HScrollBar6.Value
        RGBSumBasic = HScrollBar7.Value
        ' "No change" needs every field equal to its value at load.
        If ValoriIniziali.SequenceEqual(New Integer() {HueMinSetup, HueMaxSetup, SatMinSetup, SatMaxSetup, LitMinSetup, LitMaxSetup, RGBSumBasic}) Then 'non ci sono modifiche
            ' A hue step that left every value as it was at load shows an info message, then
            ' closes with code 2.
            If FlagRepetitaIuvant = True Then
                MsgFormMessage = "INFO: THE CURRENT LAYER MASK IS THE SAME AS THE PREVIOUS ONE"
                ButtonsFormMessage = 1
                Call ApriFormMessage(1)
                FlagRepetitaIuvant = False
                FlagUscitaFormSceltaModificaColoriMini = 2
                Me.Close()
            Else
                FlagUscitaFormSceltaModificaColoriMini = 0
                Me.Close()
            End If
        Else ' sono state effettuate le modifiche
            ' Any difference gives code 1, raised to 2 when the call came from a hue step. Both
            ' branches close the dialog.
            FlagUscitaFormSceltaModificaColoriMini = 1
            If FlagRepetitaIuvant = True Then
                FlagRepetitaIuvant = False
                FlagUscitaFormSceltaModificaColoriMini = 2
            End If

            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Cancel closes with code 0 and does not copy the bars into the setup values.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FlagUscitaFormSceltaModificaColoriMini = 0
        Me.Close()
    End Sub
    ''' <summary>
    ''' Loads one of presets 1..6 into the bars and commits it. The form is hidden while FormSlider
    ''' runs modally. FormSlider is given its title, range, start and reset values through shared
    ''' variables, and returns its choice in ValueFormSlider and OutputFlagFormSlider. OutputFlag 0
    ''' cancels. Any value other than 0 or 1 falls through and loads the preset already active.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim HMin, HMax, SMin, SMax, LMin, LMax, MyRGBSumBasic As Integer
        TitoloFormSlider = "Set the number of preset to load"
        ValMinFormSlider = 1
        ValMaxFormSlider = 6
        ValueFormSlider = ActivePreset
        ResetValueFormSlider = 1
        Me.Visible = False
        Dim formObject As New FormSlider
        formObject.ShowDialog()
        Me.Visible = True
        Select Case OutputFlagFormSlider
            Case 0
                Exit Sub
            Case 1
                ActivePreset = ValueFormSlider
                VerificaPresets(ActivePreset)
        End Select
        HMin = HueMinPreset(ActivePreset)
        HMax = HueMaxPreset(ActivePreset)
        SMin = SatMinPreset(ActivePreset)
        SMax = SatMaxPreset(ActivePreset)
        LMin = LitMinPreset(ActivePreset)
        LMax = LitMaxPreset(ActivePreset)
        MyRGBSumBasic = RGBSumPreset(ActivePreset)
        ' A preset holding exactly this pattern of values is treated as empty. The user is warned,
        ' and the bars and the dialog stay as they are.
        If HMin = 32 And HMax = 32 And SMin = 32 And SMax = 32 And LMin = 32 And LMax = 32 And MyRGBSumBasic = 8224 Then
            Beep()
            MsgFormMessage = "WARNING: PRESET NUMBER " + Trim(Str(ActivePreset)) + " IS EMPTY"
            ButtonsFormMessage = 1
            Call ApriFormMessage(1)
            Exit Sub
        End If
        ' Each minimum is assigned, then its maximum, then the minimum again, for the same reason
        ' as in Button2_Click. Example: saturation was 20..40 and the preset is 50..70. Bar 3 = 50
        ' is snapped to 40, bar 4 becomes 70, and bar 3 = 50 then holds. The text boxes are not
        ' refreshed here, since Button1_Click reads only the bars.
        HScrollBar1.Value = HMin
        HScrollBar2.Value = HMax
        HScrollBar1.Value = HMin
        HScrollBar3.Value = SMin
        HScrollBar4.Value = SMax
        HScrollBar3.Value = SMin
        HScrollBar5.Value = LMin
        HScrollBar6.Value = LMax
        HScrollBar5.Value = LMin
        HScrollBar7.Value = MyRGBSumBasic
        ' Lets pending window messages run before Button1_Click closes the dialog.
        Application.DoEvents()
        Call Button1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Saves the current bars, committed or not, into the chosen preset slot. It persists them
    ''' through the settings-file and setup routines and then refreshes preset state. Unlike
    ''' loading, it leaves the dialog open and does not touch the setup values.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        TitoloFormSlider = "Set the number of preset to save"
        ValMinFormSlider = 1
        ValMaxFormSlider = 6
        ValueFormSlider = ActivePreset
        ResetValueFormSlider = 1
        Me.Visible = False
        Dim formObject As New FormSlider
        formObject.ShowDialog()
        Me.Visible = True
        Select Case OutputFlagFormSlider
            Case 0
                Exit Sub
            Case 1
                ActivePreset = ValueFormSlider
        End Select
        HueMinPreset(ActivePreset) = HScrollBar1.Value
        HueMaxPreset(ActivePreset) = HScrollBar2.Value
        SatMinPreset(ActivePreset) = HScrollBar3.Value
        SatMaxPreset(ActivePreset) = HScrollBar4.Value
        LitMinPreset(ActivePreset) = HScrollBar5.Value
        LitMaxPreset(ActivePreset) = HScrollBar6.Value
        RGBSumPreset(ActivePreset) = HScrollBar7.Value
        Call SalvaFileSettingsDriveDatiElaborazioniColore()
        Call SalvaSetup()
        Call GestioneCheckPresets()
        MsgFormMessage = "OK: PRESET NUMBER " + Trim(Str(ActivePreset)) + " HAS BEEN SAVED"
        ButtonsFormMessage = 1
        Call ApriFormMessage(1)
    End Sub
    ''' <summary>
    ''' Returns true only when every minimum is at most its maximum; equal values pass. The RGB sum
    ''' bar has no partner and is not checked.
    ''' </summary>
    Private Function VerificaRangesHScrollBar() As Boolean
        Dim HMin As Integer = HScrollBar1.Value
        Dim HMax As Integer = HScrollBar2.Value
        Dim SMin As Integer = HScrollBar3.Value
        Dim SMax As Integer = HScrollBar4.Value
        Dim LMin As Integer = HScrollBar5.Value
        Dim LMax As Integer = HScrollBar6.Value
        If HMin > HMax Then Return False
        If SMin > SMax Then Return False
        If LMin > LMax Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Any broken pair, not only the hue pair, snaps the moved bar to its partner. The snap fires
    ''' ValueChanged again, and that call passes because the two values are now equal, so the
    ''' recursion stops after one extra call.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar1.Value = HScrollBar2.Value
        End If
    End Sub
    ''' <summary>
    ''' A maximum dragged below its minimum is raised to it. Example: hue min 40 and max dragged to
    ''' 30 leaves the max at 40.
    ''' </summary>
    Private Sub HScrollBar2_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar2.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar2.Value = HScrollBar1.Value
        End If
    End Sub
    Private Sub HScrollBar3_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar3.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar3.Value = HScrollBar4.Value
        End If
    End Sub
    Private Sub HScrollBar4_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar4.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar4.Value = HScrollBar3.Value
        End If
    End Sub
    Private Sub HScrollBar5_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar5.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar5.Value = HScrollBar6.Value
        End If
    End Sub
    Private Sub HScrollBar6_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar6.ValueChanged
        If Not VerificaRangesHScrollBar() Then
            HScrollBar6.Value = HScrollBar5.Value
        End If
    End Sub
    ''' <summary>
    ''' Colours come from shared OLE colour values through ColorTranslator.FromOle. The six hue-step
    ''' buttons always stay black on yellow, whatever the theme.
    ''' </summary>
    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button5.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button6.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button20.BackColor = Color.Yellow
        Button21.BackColor = Color.Yellow
        Button22.BackColor = Color.Yellow
        Button24.BackColor = Color.Yellow
        Button25.BackColor = Color.Yellow
        Button26.BackColor = Color.Yellow
        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button20.ForeColor = Color.Black
        Button21.ForeColor = Color.Black
        Button22.ForeColor = Color.Black
        Button24.ForeColor = Color.Black
        Button25.ForeColor = Color.Black
        Button26.ForeColor = Color.Black
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label4.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label5.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label6.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox11.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox22.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox33.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox44.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox55.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox66.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        TextBox77.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox11.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox22.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox33.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox44.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox55.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox66.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        TextBox77.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        GroupBox1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
    End Sub
    ''' <summary>
    ''' Parses with MyVal. An in-range number moves the bar, where ValueChanged may still snap it
    ''' while the text keeps the typed number. An out-of-range number restores the text to the bar's
    ''' value, and that assignment fires TextChanged once more, this time in range.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox11.Text)
        If ValAttuale >= HScrollBar1.Minimum And ValAttuale <= HScrollBar1.Maximum Then HScrollBar1.Value = ValAttuale Else TextBox11.Text = Trim(Str(HScrollBar1.Value))
    End Sub
    Private Sub TextBox22_TextChanged(sender As Object, e As EventArgs) Handles TextBox22.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox22.Text)
        If ValAttuale >= HScrollBar2.Minimum And ValAttuale <= HScrollBar2.Maximum Then HScrollBar2.Value = ValAttuale Else TextBox22.Text = Trim(Str(HScrollBar2.Value))
    End Sub
    Private Sub TextBox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox33.Text)
        If ValAttuale >= HScrollBar3.Minimum And ValAttuale <= HScrollBar3.Maximum Then HScrollBar3.Value = ValAttuale Else TextBox33.Text = Trim(Str(HScrollBar3.Value))
    End Sub
    Private Sub TextBox44_TextChanged(sender As Object, e As EventArgs) Handles TextBox44.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox44.Text)
        If ValAttuale >= HScrollBar4.Minimum And ValAttuale <= HScrollBar4.Maximum Then HScrollBar4.Value = ValAttuale Else TextBox44.Text = Trim(Str(HScrollBar4.Value))
    End Sub
    Private Sub TextBox55_TextChanged(sender As Object, e As EventArgs) Handles TextBox55.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox55.Text)
        If ValAttuale >= HScrollBar5.Minimum And ValAttuale <= HScrollBar5.Maximum Then HScrollBar5.Value = ValAttuale Else TextBox55.Text = Trim(Str(HScrollBar5.Value))
    End Sub
    Private Sub TextBox66_TextChanged(sender As Object, e As EventArgs) Handles TextBox66.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox66.Text)
        If ValAttuale >= HScrollBar6.Minimum And ValAttuale <= HScrollBar6.Maximum Then HScrollBar6.Value = ValAttuale Else TextBox66.Text = Trim(Str(HScrollBar6.Value))
    End Sub
    ''' <summary>
    ''' Example with the fixed 0..765 range: typing 900 puts the current bar value back into the
    ''' text box.
    ''' </summary>
    Private Sub TextBox77_TextChanged(sender As Object, e As EventArgs) Handles TextBox77.TextChanged
        Dim ValAttuale As Integer = MyVal(TextBox77.Text)
        If ValAttuale >= HScrollBar7.Minimum And ValAttuale <= HScrollBar7.Maximum Then HScrollBar7.Value = ValAttuale Else TextBox77.Text = Trim(Str(HScrollBar7.Value))
    End Sub
    ''' <summary>
    ''' The step comes from the button's own caption through MyVal, so the caption sets both the
    ''' size and the sign. Buttons 20, 21, 22, 24 and 25 work the same way.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim Variazione As Integer = MyVal(Button26.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Dim Variazione As Integer = MyVal(Button22.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Dim Variazione As Integer = MyVal(Button25.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Dim Variazione As Integer = MyVal(Button21.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Dim Variazione As Integer = MyVal(Button24.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim Variazione As Integer = MyVal(Button20.Text)
        Call AggiornaHScrollHueRange(sender, e, Variazione)
    End Sub
    ''' <summary>
    ''' A negative step widens the hue window and lowers the saturation maximum; a positive step
    ''' narrows the window and raises it. Step sizes 3, 5 and 10 move saturation by 5, 10 and 15;
    ''' any other size leaves saturation alone. Example: hue 20..40 and sat max 50 with step -5
    ''' gives 15..45 and 40; step +5 gives 25..35 and 60.
    ''' </summary>
    Private Sub AggiornaHScrollHueRange(senderloc As Object, eloc As EventArgs, VariazioneLoc As Integer)

        Dim R1 As Integer = HScrollBar1.Value
        Dim R2 As Integer = HScrollBar2.Value
        Dim R3 As Integer = HScrollBar3.Value
        Dim R4 As Integer = HScrollBar4.Value
        Dim Variazione2 As Integer = 0
        ' If bars 1, 2 and 4 still hold the values the last step computed, it beeps and does
        ' nothing.
        If R1 = OldR1 And R2 = OldR2 And R4 = OldR4 Then
            Beep()
            Exit Sub
        End If

        Select Case Math.Abs(VariazioneLoc)
            Case 3
                Variazione2 = 5
            Case 5
                Variazione2 = 10
            Case 10
                Variazione2 = 15
        End Select
        If Math.Sign(VariazioneLoc) = -1 Then
            VariazioneLoc = Math.Abs(VariazioneLoc)
            R1 = R1 - VariazioneLoc
            R2 = R2 + VariazioneLoc
            R4 = R4 - Variazione2
        Else
            R1 = R1 + VariazioneLoc
            R2 = R2 - VariazioneLoc
            R4 = R4 + Variazione2
        End If
        ' Hue is clamped to 1..HueMaxRange, not to HueMinRange. A saturation maximum pushed below
        ' the saturation minimum becomes min + 1, then is clamped to 1..SatMaxRange. Example: sat
        ' min 30, max 35, step -5 gives 25, which becomes 31.
        If R1 < 1 Then R1 = 1
        If R1 > HueMaxRange Then R1 = HueMaxRange
        If R2 < 1 Then R2 = 1
        If R2 > HueMaxRange Then R2 = HueMaxRange
        If R4 < R3 Then R4 = R3 + 1
        If R4 < 1 Then R4 = 1
        If R4 > SatMaxRange Then R4 = SatMaxRange
        ' Bar 1 is set before bar 2, so when narrowing crosses the values, ValueChanged pulls both
        ' together. Example: hue 30..32 with step +3 computes 33..29. Bar 1 = 33 is snapped to 32,
        ' then bar 2 = 29 is snapped up to 32. Each text box is filled from its bar after any such
        ' snap.
        HScrollBar1.Value = R1
        TextBox11.Text = Trim(Str(HScrollBar1.Value))
        HScrollBar2.Value = R2
        TextBox22.Text = Trim(Str(HScrollBar2.Value))
        HScrollBar4.Value = R4
        TextBox44.Text = Trim(Str(HScrollBar4.Value))

        ' The flag makes Button1_Click report exit code 2.
        FlagRepetitaIuvant = True

        Call Button1_Click(senderloc, eloc)
        ' The stored values are the computed R1, R2 and R4, which can differ from the bars after
        ' snapping; in the example above, OldR1 is 33 while bar 1 holds 32.
        OldR1 = R1
        OldR2 = R2
        OldR4 = R4
        Exit Sub

    End Sub

    ''' <summary>
    ''' Shows help in the message form while this form is hidden. SCELTA_MINI_HELP supplies the
    ''' lines, which are justified in place and then joined with CR LF. The loop starts at index 1,
    ''' so element 0 is never shown.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim i As Integer
        Dim MyHelp() As String
        Dim CRLFLoc As String
        MyHelp = SCELTA_MINI_HELP()
        CRLFLoc = Chr(13) + Chr(10)
        Call MyCommonJustifyHelpText(MyHelp)
        Me.Visible = False
        MsgFormMessage = ""
        For i = 1 To UBound(MyHelp)
            MsgFormMessage = MsgFormMessage + MyHelp(i) + CRLFLoc
        Next i
        ButtonsFormMessage = 255
        Call ApriFormMessage(1)
        Me.Visible = True

    End Sub
End Class
