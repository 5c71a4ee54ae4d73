''' <summary>
''' A settings dialog for the hue, saturation, lightness and RGB-sum limits of the chromogen
''' selected by the shared FlagCromogeno (0, 1 or 2). Each of seven text boxes is paired with a
''' scroll bar. Load reads the settings, fills the boxes from that chromogen's globals and sets the
''' bar ranges. After that, the TextChanged and Scroll handlers keep each box and its bar in step,
''' and the ValueChanged handlers keep each hue, saturation and lightness minimum bar no higher than
''' its maximum bar. Button5 checks the values with VerifyRanges, writes them to globals, saves and
''' closes; Button4 closes without writing. Buttons 2, 3 and 6 open FormSlider, and FormSlider and
''' FormMessage take their inputs and return their results through shared globals.
''' </summary>
Public Class FormSceltaBaseColori
    Private Sub FormSceltaBaseColori_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The form gets a fixed size in code, so any designer size is replaced each time the form
        ' loads.
        Me.Width = 408
        Me.Height = 564

        Label1.Text = "Minimum Hue of negative pixels"
        Label2.Text = "Maximum Hue of negative pixels"
        Label3.Text = "Minimum Saturation of positive pixels"
        Label4.Text = "Maximum Saturation of positive pixels"
        Label5.Text = "Minimum Lightness of positive pixels"
        Label6.Text = "Maximum Lightness of positive pixels"
        Label7.Text = "RGB sum maximum value"

        ' This runs before the Select so that the boxes below are filled from the globals it has
        ' just loaded.
        CaricaFileSettingsDriveDatiElaborazioniColore()

        ' FlagCromogeno chooses one of three sets of globals: 0 uses the BrownDefaultA set, 1 the
        ' RedA set and 2 the BrownNewA set. Any other value leaves the boxes as they were
        ' designed. Only case 1 hides the preset buttons Button2 and Button6 and moves Button1 to
        ' the left.
        Select Case FlagCromogeno
            Case 0
                GroupBox1.Text = "BROWN #1"
                ' Each assignment to a text box raises that box's TextChanged handler. The handler
                ' moves the paired scroll bar to the number when the number lies within that bar's
                ' current Minimum and Maximum.
                Text1.Text = Trim(Str(HueMinBrownDefaultA))
                Text2.Text = Trim(Str(HueMaxBrownDefaultA))
                Text3.Text = Trim(Str(SatMinBrownDefaultA))
                Text4.Text = Trim(Str(SatMaxBrownDefaultA))
                Text5.Text = Trim(Str(LitMinBrownDefaultA))
                Text6.Text = Trim(Str(LitMaxBrownDefaultA))
                Text7.Text = Trim(Str(RGBSumBrownDefaultA))
                Button1.Text = "Load defaults"
                Button2.Visible = True
                Button6.Visible = True
            Case 1
                GroupBox1.Text = "RED / OTHER"
                Text1.Text = Trim(Str(HueMinRedA))
                Text2.Text = Trim(Str(HueMaxRedA))
                Text3.Text = Trim(Str(SatMinRedA))
                Text4.Text = Trim(Str(SatMaxRedA))
                Text5.Text = Trim(Str(LitMinRedA))
                Text6.Text = Trim(Str(LitMaxRedA))
                Text7.Text = Trim(Str(RGBSumRedA))
                Button1.Text = "Load initial values"
                Button1.Left = 110
                Button2.Visible = False
                Button6.Visible = False
            Case 2
                GroupBox1.Text = "BROWN #2"
                Text1.Text = Trim(Str(HueMinBrownNewA))
                Text2.Text = Trim(Str(HueMaxBrownNewA))
                Text3.Text = Trim(Str(SatMinBrownNewA))
                Text4.Text = Trim(Str(SatMaxBrownNewA))
                Text5.Text = Trim(Str(LitMinBrownNewA))
                Text6.Text = Trim(Str(LitMaxBrownNewA))
                Text7.Text = Trim(Str(RGBSumBrownNewA))
                Button1.Text = "Load initial values"
                Button2.Visible = True
                Button6.Visible = True
        End Select

        ' The bars take their starting values from the boxes, so the boxes and bars show the same
        ' numbers.
        HScrollBar1.Value = CInt(MyVal(Text1.Text))
        HScrollBar2.Value = CInt(MyVal(Text2.Text))
        HScrollBar3.Value = CInt(MyVal(Text3.Text))
        HScrollBar4.Value = CInt(MyVal(Text4.Text))
        HScrollBar5.Value = CInt(MyVal(Text5.Text))
        HScrollBar6.Value = CInt(MyVal(Text6.Text))
        HScrollBar7.Value = CInt(MyVal(Text7.Text))

        ' Both bars of a pair share the same global range limits. VerifyRanges checks the values
        ' against these same bounds, so a value reachable on a bar is never rejected for its range
        ' alone.
        HScrollBar1.Minimum = HueMinRange
        HScrollBar1.Maximum = HueMaxRange
        HScrollBar2.Minimum = HueMinRange
        HScrollBar2.Maximum = HueMaxRange
        HScrollBar3.Minimum = SatMinRange
        HScrollBar3.Maximum = SatMaxRange
        HScrollBar4.Minimum = SatMinRange
        HScrollBar4.Maximum = SatMaxRange
        HScrollBar5.Minimum = LitMinRange
        HScrollBar5.Maximum = LitMaxRange
        HScrollBar6.Minimum = LitMinRange
        HScrollBar6.Maximum = LitMaxRange
        HScrollBar7.Minimum = 0
        ' 765 is 3 × 255, the largest sum of three 8-bit RGB components. VerifyRanges applies the
        ' same upper limit.
        HScrollBar7.Maximum = 765 'Valore massimo teorico della somma delle componenti RGB

        SettaColoriForm()

    End Sub
    ''' <summary>
    ''' Colours are held as OLE colour integers and converted with ColorTranslator.FromOle. They are
    ''' applied to the form, all six buttons, the seven labels and the group box, while the text
    ''' boxes and scroll bars keep their designer colours.
    ''' </summary>
    Private Sub SettaColoriForm()

        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)

        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button5.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button6.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label4.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label5.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label6.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label7.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)

        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        GroupBox1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

    End Sub
    ''' <summary>
    ''' This closes without copying the boxes into any global. Edits reach the chromogen's values
    ''' only through Button5, and a preset slot only through Button6.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when every hue, saturation and lightness value lies inside its global
    ''' range with the minimum not above the maximum, and the RGB sum lies in 0..765. Any failed
    ''' test sets WrongRange and nothing clears it, so one bad value is enough. For example, hue min
    ''' 40 with hue max 30 fails the ordering test even though both values are in range.
    ''' </summary>
    Private Function VerifyRanges() As Boolean

        Dim WrongRange As Byte
        Dim HueMinValue As Integer
        Dim HueMaxValue As Integer
        Dim SatMinValue As Integer
        Dim SatMaxValue As Integer
        Dim LitMinValue As Integer
        Dim LitMaxValue As Integer
        Dim RGBSumValue As Integer

        ' Values are read from the text boxes, not the bars, so the numbers shown in the boxes are
        ' the ones checked and then stored by Button5.
        HueMinValue = CInt(MyVal(Text1.Text))
        HueMaxValue = CInt(MyVal(Text2.Text))
        SatMinValue = CInt(MyVal(Text3.Text))
        SatMaxValue = CInt(MyVal(Text4.Text))
        LitMinValue = CInt(MyVal(Text5.Text))
        LitMaxValue = CInt(MyVal(Text6.Text))
        RGBSumValue = CInt(MyVal(Text7.Text))

        WrongRange = 0
        If HueMinValue < HueMinRange Or HueMinValue > HueMaxRange Then WrongRange = 1
        If HueMaxValue < HueMinRange Or HueMaxValue > HueMaxRange Then WrongRange = 1
        If HueMaxValue < HueMinValue Then WrongRange = 1
        If SatMinValue < SatMinRange Or SatMinValue > SatMaxRange Then WrongRange = 1
        If SatMaxValue < SatMinRange Or SatMaxValue > SatMaxRange Then WrongRange = 1
        If SatMaxValue < SatMinValue Then WrongRange = 1
        If LitMinValue < LitMinRange Or LitMinValue > LitMaxRange Then WrongRange = 1
        If LitMaxValue < LitMinRange Or LitMaxValue > LitMaxRange Then WrongRange = 1
        If LitMaxValue < LitMinValue Then WrongRange = 1
        If RGBSumValue < 0 Or RGBSumValue > 765 Then WrongRange = 1 'Valore massimo teorico della somma delle componenti RGB

        If WrongRange = 0 Then
            VerifyRanges = True
        Else
            VerifyRanges = False
        End If

    End Function
    ''' <summary>
    ''' The save path is: validate, copy the boxes into globals, persist, then close. On invalid
    ''' data it warns and returns with the form still open and nothing written.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        If Not VerifyRanges() Then
            Beep()
            MsgFormMessage = "WARNING: YOU ENTERED DATA OUT OF RANGE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' Each case writes two groups. The first is the chromogen's own stored set. The second is
        ' HueMinSetup through LitMaxSetup plus RGBSumBasic, which are overwritten whichever
        ' chromogen is being edited.
        Select Case FlagCromogeno
            Case 0
                HueMinBrownDefaultA = CInt(MyVal(Text1.Text))
                HueMaxBrownDefaultA = CInt(MyVal(Text2.Text))
                SatMinBrownDefaultA = CInt(MyVal(Text3.Text))
                SatMaxBrownDefaultA = CInt(MyVal(Text4.Text))
                LitMinBrownDefaultA = CInt(MyVal(Text5.Text))
                LitMaxBrownDefaultA = CInt(MyVal(Text6.Text))
                RGBSumBrownDefaultA = CInt(MyVal(Text7.Text))
                HueMinSetup = HueMinBrownDefaultA
                HueMaxSetup = HueMaxBrownDefaultA
                SatMinSetup = SatMinBrownDefaultA
                SatMaxSetup = SatMaxBrownDefaultA
                LitMinSetup = LitMinBrownDefaultA
                LitMaxSetup = LitMaxBrownDefaultA
                RGBSumBasic = RGBSumBrownDefaultA
            Case 1
                HueMinRedA = CInt(MyVal(Text1.Text))
                HueMaxRedA = CInt(MyVal(Text2.Text))
                SatMinRedA = CInt(MyVal(Text3.Text))
                SatMaxRedA = CInt(MyVal(Text4.Text))
                LitMinRedA = CInt(MyVal(Text5.Text))
                LitMaxRedA = CInt(MyVal(Text6.Text))
                RGBSumRedA = CInt(MyVal(Text7.Text))
                HueMinSetup = HueMinRedA
                HueMaxSetup = HueMaxRedA
                SatMinSetup = SatMinRedA
                SatMaxSetup = SatMaxRedA
                LitMinSetup = LitMinRedA
                LitMaxSetup = LitMaxRedA
                RGBSumBasic = RGBSumRedA
            Case 2
                HueMinBrownNewA = CInt(MyVal(Text1.Text))
                HueMaxBrownNewA = CInt(MyVal(Text2.Text))
                SatMinBrownNewA = CInt(MyVal(Text3.Text))
                SatMaxBrownNewA = CInt(MyVal(Text4.Text))
                LitMinBrownNewA = CInt(MyVal(Text5.Text))
                LitMaxBrownNewA = CInt(MyVal(Text6.Text))
                RGBSumBrownNewA = CInt(MyVal(Text7.Text))
                HueMinSetup = HueMinBrownNewA
                HueMaxSetup = HueMaxBrownNewA
                SatMinSetup = SatMinBrownNewA
                SatMaxSetup = SatMaxBrownNewA
                LitMinSetup = LitMinBrownNewA
                LitMaxSetup = LitMaxBrownNewA
                RGBSumBasic = RGBSumBrownNewA
        End Select

        ' Persisting comes after both copies so the saved data holds the new values. The same
        ' three calls run in the same order in Button6.
        SalvaFileSettingsDriveDatiElaborazioniColore()

        SalvaSetup()

        GestioneCheckPresets()

        ' The export question is asked only when FlagAdministratorEnabled_2 is set. The answer is
        ' read from ResponseFormMessage straight after ApriFormMessage returns, so that call has
        ' to wait for the user. Only a response of 1 calls SalvaChromogenPresets, whose Boolean
        ' result decides which text MsgBox shows.
        If FlagAdministratorEnabled_2 Then

            MsgFormMessage = "DO YOU WANT TO SAVE BROWN #2 PRESETS IN CAPTURE IN PROGRESS FOLDER?"
            ButtonsFormMessage = 11
            ApriFormMessage(1)

            If ResponseFormMessage = 1 Then
                If SalvaChromogenPresets() Then
                    MsgFormMessage = "OK: PRESETS FILE SAVED IN CAPTURE IN PROGRESS FOLDER"
                Else
                    MsgFormMessage = "ERROR: PRESETS FILE NOT SAVED"
                End If
                MsgBox(MsgFormMessage)
            End If

        End If

        ' The form closes whether or not the export was chosen or succeeded. It stays open only
        ' when VerifyRanges fails.
        Close()

    End Sub
    ''' <summary>
    ''' Scroll is raised by user action on the bar. Writing the text raises Text1_TextChanged, which
    ''' sends the number back to the bar. The other six Scroll handlers work the same way for their
    ''' own pairs.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar1.Scroll
        Text1.Text = Trim(Str(HScrollBar1.Value))
    End Sub
    Private Sub HScrollBar2_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar2.Scroll
        Text2.Text = Trim(Str(HScrollBar2.Value))
    End Sub
    Private Sub HScrollBar3_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar3.Scroll
        Text3.Text = Trim(Str(HScrollBar3.Value))
    End Sub
    Private Sub HScrollBar4_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar4.Scroll
        Text4.Text = Trim(Str(HScrollBar4.Value))
    End Sub
    Private Sub HScrollBar5_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar5.Scroll
        Text5.Text = Trim(Str(HScrollBar5.Value))
    End Sub
    Private Sub HScrollBar6_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar6.Scroll
        Text6.Text = Trim(Str(HScrollBar6.Value))
    End Sub
    Private Sub HScrollBar7_Scroll(sender As Object, e As ScrollEventArgs) Handles HScrollBar7.Scroll
        Text7.Text = Trim(Str(HScrollBar7.Value))
    End Sub
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        ' Keeps the minimum bar below the maximum bar. Setting Value here raises ValueChanged
        ' again, and it stops because the new value no longer exceeds HScrollBar2. Example:
        ' HScrollBar2 = 50 and a user move to 80 gives 49. When HScrollBar2 is at HScrollBar1's
        ' Minimum the two become equal instead of going below it.
        If HScrollBar1.Value > HScrollBar2.Value Then
            If HScrollBar2.Value > HScrollBar1.Minimum Then
                HScrollBar1.Value = HScrollBar2.Value - 1
            Else
                HScrollBar1.Value = HScrollBar2.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' This mirrors HScrollBar1_ValueChanged: a maximum bar dragged below its minimum is pushed one
    ''' step above it. For example, HScrollBar1 at 60 and HScrollBar2 moved to 40 gives 61. When
    ''' HScrollBar1 already sits at HueMaxRange the two become equal, since one more would leave the
    ''' range.
    ''' </summary>
    Private Sub HScrollBar2_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar2.ValueChanged
        If HScrollBar2.Value < HScrollBar1.Value Then
            If HScrollBar1.Value < HueMaxRange Then
                HScrollBar2.Value = HScrollBar1.Value + 1
            Else
                HScrollBar2.Value = HScrollBar1.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' The same rule applies to the saturation pair, keeping HScrollBar3 below HScrollBar4. For
    ''' example, HScrollBar4 at 20 and HScrollBar3 moved to 35 gives 19.
    ''' </summary>
    Private Sub HScrollBar3_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar3.ValueChanged
        If HScrollBar3.Value > HScrollBar4.Value Then
            If HScrollBar4.Value > HScrollBar3.Minimum Then
                HScrollBar3.Value = HScrollBar4.Value - 1
            Else
                HScrollBar3.Value = HScrollBar4.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' The saturation maximum is kept above the minimum. The upper bound tested here is SatMaxRange
    ''' rather than the bar's Maximum property, though Load sets both to the same value.
    ''' </summary>
    Private Sub HScrollBar4_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar4.ValueChanged
        If HScrollBar4.Value < HScrollBar3.Value Then
            If HScrollBar3.Value < SatMaxRange Then
                HScrollBar4.Value = HScrollBar3.Value + 1
            Else
                HScrollBar4.Value = HScrollBar3.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' The lightness minimum bar is held one step below HScrollBar6, or equal to it when
    ''' HScrollBar6 is at this bar's Minimum.
    ''' </summary>
    Private Sub HScrollBar5_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar5.ValueChanged
        If HScrollBar5.Value > HScrollBar6.Value Then
            If HScrollBar6.Value > HScrollBar5.Minimum Then
                HScrollBar5.Value = HScrollBar6.Value - 1
            Else
                HScrollBar5.Value = HScrollBar6.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' The lightness maximum is kept above HScrollBar5 and is bounded by LitMaxRange. HScrollBar7
    ''' has no partner, so the RGB sum has no ValueChanged handler.
    ''' </summary>
    Private Sub HScrollBar6_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar6.ValueChanged
        If HScrollBar6.Value < HScrollBar5.Value Then
            If HScrollBar5.Value < LitMaxRange Then
                HScrollBar6.Value = HScrollBar5.Value + 1
            Else
                HScrollBar6.Value = HScrollBar5.Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Typed text drives the bar only when it parses to a number inside the bar's Minimum..Maximum.
    ''' Otherwise the box is rewritten with the bar's current value, which raises TextChanged again;
    ''' that second pass finds an in-range value and stops. Setting the bar can also raise
    ''' ValueChanged, which may clamp the bar against its partner.
    ''' </summary>
    Private Sub Text1_TextChanged(sender As Object, e As EventArgs) Handles Text1.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text1.Text))
        If MyTextVal >= HScrollBar1.Minimum And MyTextVal <= HScrollBar1.Maximum Then
            HScrollBar1.Value = MyTextVal
        Else
            Text1.Text = Trim(Str(HScrollBar1.Value))
        End If
    End Sub
    ''' <summary>
    ''' This handler works like Text1_TextChanged for the hue maximum box and HScrollBar2.
    ''' </summary>
    Private Sub Text2_TextChanged(sender As Object, e As EventArgs) Handles Text2.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text2.Text))
        If MyTextVal >= HScrollBar2.Minimum And MyTextVal <= HScrollBar2.Maximum Then
            HScrollBar2.Value = MyTextVal
        Else
            Text2.Text = Trim(Str(HScrollBar2.Value))
        End If
    End Sub
    Private Sub Text3_TextChanged(sender As Object, e As EventArgs) Handles Text3.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text3.Text))
        If MyTextVal >= HScrollBar3.Minimum And MyTextVal <= HScrollBar3.Maximum Then
            HScrollBar3.Value = MyTextVal
        Else
            Text3.Text = Trim(Str(HScrollBar3.Value))
        End If
    End Sub
    Private Sub Text4_TextChanged(sender As Object, e As EventArgs) Handles Text4.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text4.Text))
        If MyTextVal >= HScrollBar4.Minimum And MyTextVal <= HScrollBar4.Maximum Then
            HScrollBar4.Value = MyTextVal
        Else
            Text4.Text = Trim(Str(HScrollBar4.Value))
        End If
    End Sub
    ''' <summary>
    ''' This handler works the same way for the lightness minimum box and HScrollBar5.
    ''' </summary>
    Private Sub Text5_TextChanged(sender As Object, e As EventArgs) Handles Text5.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text5.Text))
        If MyTextVal >= HScrollBar5.Minimum And MyTextVal <= HScrollBar5.Maximum Then
            HScrollBar5.Value = MyTextVal
        Else
            Text5.Text = Trim(Str(HScrollBar5.Value))
        End If
    End Sub
    Private Sub Text6_TextChanged(sender As Object, e As EventArgs) Handles Text6.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text6.Text))
        If MyTextVal >= HScrollBar6.Minimum And MyTextVal <= HScrollBar6.Maximum Then
            HScrollBar6.Value = MyTextVal
        Else
            Text6.Text = Trim(Str(HScrollBar6.Value))
        End If
    End Sub
    ''' <summary>
    ''' The RGB-sum bar runs from 0 to 765. For example, with the bar at 500, typing 800 makes the
    ''' box show 500 again.
    ''' </summary>
    Private Sub Text7_TextChanged(sender As Object, e As EventArgs) Handles Text7.TextChanged
        Dim MyTextVal As Integer
        MyTextVal = CInt(MyVal(Text7.Text))
        If MyTextVal >= HScrollBar7.Minimum And MyTextVal <= HScrollBar7.Maximum Then
            HScrollBar7.Value = MyTextVal
        Else
            Text7.Text = Trim(Str(HScrollBar7.Value))
        End If
    End Sub
    ''' <summary>
    ''' This edits the cell density cutoff rather than a colour limit. Inputs go out through the
    ''' FormSlider globals, and the result comes back in ValueFormSlider and OutputFlagFormSlider.
    ''' This form stays hidden while the modal slider is open.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click

        TitoloFormSlider = "Max. cell density range managed by automatic analysis"

        ValMinFormSlider = 0
        ValMaxFormSlider = 64000
        ValueFormSlider = CutOffDensitàMassimaCelluleTrovate
        ResetValueFormSlider = DefaultCutOffDensitàMassimaCellule

        Me.Visible = False
        Dim newFormSlider As New FormSlider
        newFormSlider.ShowDialog()
        Me.Visible = True

        ' Only 1 (OK) changes anything. A value of 0 or any other value leaves the cutoff as it
        ' was and skips SalvaSetup.
        Select Case OutputFlagFormSlider
            Case 0 'Press CANCEL button
            Case 1 'Pressed OK
                ' The slider range of 0..64000 fits the UShort conversion, whose maximum is 65535.
                CutOffDensitàMassimaCelluleTrovate = CUShort(ValueFormSlider)
                ' This keeps the composite cutoff no higher than the new one. The lowered value
                ' goes through CShort, which tops out at 32767, so 32000 is used whenever the new
                ' cutoff exceeds that. Examples: composite 30000 with a new cutoff of 20000 gives
                ' 20000; composite 32500 with 32100 gives 32000; composite 10000 with 20000 is
                ' left unchanged.
                If CutOffDensitàMassimaElabComposita > CutOffDensitàMassimaCelluleTrovate Then
                    If CutOffDensitàMassimaCelluleTrovate <= 32000 Then
                        CutOffDensitàMassimaElabComposita = CShort(CutOffDensitàMassimaCelluleTrovate)
                    Else
                        CutOffDensitàMassimaElabComposita = 32000
                    End If
                End If
                SalvaSetup()
        End Select

    End Sub
    ''' <summary>
    ''' This calls CaricaDefaultSettingsDriveDatiElaborazioniColore(1) and refills the boxes from
    ''' the selected chromogen's globals, which moves the bars through TextChanged. The button reads
    ''' "Load defaults" for chromogen 0 and "Load initial values" for 1 and 2, but the call is the
    ''' same. Button5 is still needed to store the result.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        CaricaDefaultSettingsDriveDatiElaborazioniColore(1)
        Select Case FlagCromogeno
            Case 0
                Text1.Text = Trim(Str(HueMinBrownDefaultA))
                Text2.Text = Trim(Str(HueMaxBrownDefaultA))
                Text3.Text = Trim(Str(SatMinBrownDefaultA))
                Text4.Text = Trim(Str(SatMaxBrownDefaultA))
                Text5.Text = Trim(Str(LitMinBrownDefaultA))
                Text6.Text = Trim(Str(LitMaxBrownDefaultA))
                Text7.Text = Trim(Str(RGBSumBrownDefaultA))
            Case 1
                Text1.Text = Trim(Str(HueMinRedA))
                Text2.Text = Trim(Str(HueMaxRedA))
                Text3.Text = Trim(Str(SatMinRedA))
                Text4.Text = Trim(Str(SatMaxRedA))
                Text5.Text = Trim(Str(LitMinRedA))
                Text6.Text = Trim(Str(LitMaxRedA))
                Text7.Text = Trim(Str(RGBSumRedA))
            Case 2
                Text1.Text = Trim(Str(HueMinBrownNewA))
                Text2.Text = Trim(Str(HueMaxBrownNewA))
                Text3.Text = Trim(Str(SatMinBrownNewA))
                Text4.Text = Trim(Str(SatMaxBrownNewA))
                Text5.Text = Trim(Str(LitMinBrownNewA))
                Text6.Text = Trim(Str(LitMaxBrownNewA))
                Text7.Text = Trim(Str(RGBSumBrownNewA))
        End Select

    End Sub
    ''' <summary>
    ''' This loads one of six preset slots into the boxes. The slot is picked in FormSlider with
    ''' range 1..6, starting at ActivePreset, and Cancel leaves everything as it was.
    ''' VerificaPresets receives the chosen number before the preset arrays are read.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim MyTextVal1 As Integer
        Dim MyTextVal2 As Integer
        Dim MyTextVal3 As Integer
        Dim MyTextVal4 As Integer
        Dim MyTextVal5 As Integer
        Dim MyTextVal6 As Integer
        Dim MyTextVal7 As Integer

        TitoloFormSlider = "Set the number of preset to load"

        ValMinFormSlider = 1
        ValMaxFormSlider = 6
        ValueFormSlider = ActivePreset
        ResetValueFormSlider = 1

        Me.Visible = False
        Dim newFormSlider As New FormSlider
        newFormSlider.ShowDialog()
        Me.Visible = True

        Select Case OutputFlagFormSlider
            Case 0 'Pressed CANCEL button
                Exit Sub
            Case 1 'Pressed OK
                ' ActivePreset is updated on OK even when the slot turns out empty, so the next
                ' Button2 or Button6 slider starts at this slot.
                ActivePreset = CByte(ValueFormSlider)
                VerificaPresets(ActivePreset)
        End Select

        MyTextVal1 = HueMinPreset(ActivePreset)
        MyTextVal2 = HueMaxPreset(ActivePreset)
        MyTextVal3 = SatMinPreset(ActivePreset)
        MyTextVal4 = SatMaxPreset(ActivePreset)
        MyTextVal5 = LitMinPreset(ActivePreset)
        MyTextVal6 = LitMaxPreset(ActivePreset)
        MyTextVal7 = RGBSumPreset(ActivePreset)

        ' A slot counts as empty only when all six limits are 32 and the RGB sum is 8224 at the
        ' same time. In that case the user is warned and the boxes keep their current values.
        If MyTextVal1 = 32 And MyTextVal2 = 32 And MyTextVal3 = 32 And MyTextVal4 = 32 And MyTextVal5 = 32 And MyTextVal6 = 32 And MyTextVal7 = 8224 Then
            Beep()
            MsgFormMessage = "WARNING: PRESET NUMBER " + Trim(Str(ActivePreset)) + " IS EMPTY"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' Filling the boxes moves the bars through TextChanged. Nothing is saved here, so Button5
        ' is still needed to apply the preset to the chromogen.
        Text1.Text = Trim(Str(HueMinPreset(ActivePreset)))
        Text2.Text = Trim(Str(HueMaxPreset(ActivePreset)))
        Text3.Text = Trim(Str(SatMinPreset(ActivePreset)))
        Text4.Text = Trim(Str(SatMaxPreset(ActivePreset)))
        Text5.Text = Trim(Str(LitMinPreset(ActivePreset)))
        Text6.Text = Trim(Str(LitMaxPreset(ActivePreset)))
        Text7.Text = Trim(Str(RGBSumPreset(ActivePreset)))

    End Sub
    ''' <summary>
    ''' This stores the current box values into a preset slot, numbered 1..6 and picked in
    ''' FormSlider. Cancel exits before any slot is touched.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        TitoloFormSlider = "Set the number of preset to save"

        ValMinFormSlider = 1
        ValMaxFormSlider = 6
        ValueFormSlider = ActivePreset
        ResetValueFormSlider = 1

        Me.Visible = False
        Dim newFormSlider As New FormSlider
        newFormSlider.ShowDialog()
        Me.Visible = True

        Select Case OutputFlagFormSlider
            Case 0 'Pressed CANCEL button
                Exit Sub
            Case 1 'Pressed OK
                ActivePreset = CByte(ValueFormSlider)
        End Select

        ' Values are taken straight from the text boxes. ActivePreset now names the slot just
        ' written, so Button2 starts at it next time.
        HueMinPreset(ActivePreset) = CInt(MyVal(Text1.Text))
        HueMaxPreset(ActivePreset) = CInt(MyVal(Text2.Text))
        SatMinPreset(ActivePreset) = CInt(MyVal(Text3.Text))
        SatMaxPreset(ActivePreset) = CInt(MyVal(Text4.Text))
        LitMinPreset(ActivePreset) = CInt(MyVal(Text5.Text))
        LitMaxPreset(ActivePreset) = CInt(MyVal(Text6.Text))
        RGBSumPreset(ActivePreset) = CInt(MyVal(Text7.Text))

        ' This is the same persistence sequence as in Button5: settings file, SalvaSetup, then
        ' GestioneCheckPresets. Unlike Button5, the form stays open afterwards and a confirmation
        ' is shown.
        SalvaFileSettingsDriveDatiElaborazioniColore()

        SalvaSetup()

        GestioneCheckPresets()

        MsgFormMessage = "OK: PRESET NUMBER " + Trim(Str(ActivePreset)) + " HAS BEEN SAVED"
        ButtonsFormMessage = 1
        ApriFormMessage(1)

    End Sub

End Class
