' Lets the user pick a screen background color from a grid of 162 randomly colored swatches, and
' shows the chosen red, green and blue components on three scroll bars and three labels. On load
' the form fills a table of random values, binds the designer's individually named controls into
' the Command1, Frame1 and Picture1 arrays, and paints every swatch from three per-swatch color
' tables. Clicking a swatch copies that swatch's components into RedBackground, GreenBackground
' and BlueBackground and calls ChangeColors, the only method here that writes those components
' into Automorf1 and the form's background. Label text is then set to black or white by
' Automorf1.SetColorTextLabel, which reads the components just stored in Automorf1, so they must
' be written before SetForeColorLabels runs. A shared DefInstance keeps one live form, creating a
' new one when none exists or the last one was disposed.
Partial Friend Class FormBackground
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	Public Shared Property DefInstance() As FormBackground
		Get
			' A disposed form cannot be shown again, so a disposed instance is treated the same as
			' no instance and is replaced by a fresh form.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag stays True only while the constructor runs, so code that reads it can
				' tell that the form is being built for DefInstance rather than with New
				' elsewhere.
				m_InitializingDefInstance = True
				' Creating the form here does not load it; FormBackground_Load runs only when the
				' form is first shown or its handle is created.
				m_vb6FormDefInstance = New FormBackground()
				m_InitializingDefInstance = False
				
			End If
			' Returns the cached instance, so every reader shares the same form until it is
			' disposed or replaced through the setter.
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			' Replaces the shared instance with no disposal check; assigning Nothing makes the
			' next Get build a new form.
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
#End Region
	
	''' <summary>
	''' Builds all state the swatch grid needs, and the order matters: the tables must exist before
	''' RandomizeColors fills them, and SetControlArray must run before any loop indexes Frame1 or
	''' Picture1. ChangeColors then shows whatever RedBackground, GreenBackground and BlueBackground
	''' already hold, before the form is sized, centered and made topmost.
	''' </summary>
	Private Sub FormBackground_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Short is wide enough here because the largest loop bound, 32000, is below the Short
        ' maximum of 32767.
        Dim Index As Short
        Dim Cas As Integer

        ' ReDim with an upper bound of 255 gives 256 entries, indices 0 through 255; the swatch
        ' loops use only 0 through 161. ReDim also discards earlier contents, so a new form starts
        ' with empty tables.
        ReDim RedTable(255)
        ReDim GreenTable(255)
        ReDim BlueTable(255)

        ' Cas is used both as the Randomize seed and as the scale for Cas1, so every Cas1 entry
        ' written below lies in the range 0 up to, but not including, 1972.
        Cas = 1972
        ' Each array gets 32768 entries, indices 0 through 32767.
        ReDim Incas(32767)
        ReDim Cas1(32767)

        ' Seeds the VB random generator that both the Cas1 loop and RandomizeColors draw from, so
        ' the numbers the swatches receive depend on how many Rnd calls came before.
        Randomize(Cas)

        ' Index 0 and indices 32001 through 32767 are never written. RandomizeColors reads only
        ' indices 1 through 259, all of which fall inside this filled range.
        For Index = 1 To 32000
            ' With a positive argument Rnd returns the next number in the sequence, a value in [0,
            ' 1); multiplying by Cas scales it to [0, 1972).
            Cas1(Index) = Rnd(Index) * Cas
        Next Index

        ' Must run before RandomizeColors and the loops below, because they all reach the controls
        ' through the Command1, Frame1 and Picture1 arrays that this call fills.
        SetControlArray()
        ColorTextLabelFormLocal = ColorTextLabelForm

        ' Fills the three color tables and paints all 162 swatches; each load draws a fresh
        ' palette from the generator seeded above.
        RandomizeColors()

        ' RGB(0, 0, 0) is 0, and ColorTranslator.FromOle(0) gives black.
        Frame2.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))

        ' ColorCommands is passed through FromOle, so it is read as an OLE color integer laid out
        ' as 0x00BBGGRR, the same layout RGB produces.
        Frame2.BackColor = ColorTranslator.FromOle(ColorCommands)
        Label3.BackColor = ColorTranslator.FromOle(ColorCommands)

        ' Covers the nine frames at indices 0 through 8 that SetControlArray binds, removing their
        ' borders and giving them the same back color as Frame2.
        For Index = 0 To 8
            Frame1(Index).BorderStyle = BorderStyle.None
            Frame1(Index).BackColor = ColorTranslator.FromOle(ColorCommands)
        Next Index

        ' Covers all 162 swatches at indices 0 through 161, the same range RandomizeColors paints
        ' and the click handlers forward.
        For Index = 0 To 161

            Picture1(Index).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            ' Each swatch is forced to 15 by 15 pixels with a sunken 3D border, whatever size the
            ' designer gave it.
            Picture1(Index).Height = 15
            Picture1(Index).Width = 15

        Next Index

        ' Scroll bar values must stay within Minimum through Maximum, or assigning Value throws
        ' ArgumentOutOfRangeException; with a range of 0 through 265, every component from 0 to
        ' 255 can be shown.
        _HScroll1_0.Minimum = 0
        _HScroll1_1.Minimum = 0
        _HScroll1_2.Minimum = 0

        _HScroll1_0.Maximum = 265
        _HScroll1_1.Maximum = 265
        _HScroll1_2.Maximum = 265
        ' Lets pending window messages, such as the repaint of the newly colored swatches, be
        ' processed before ChangeColors updates the rest of the form.
        System.Windows.Forms.Application.DoEvents()
        ' Applies the current RedBackground, GreenBackground and BlueBackground to the scroll
        ' bars, labels, Automorf1 and the form, so the form opens showing the background already
        ' in effect.
        ChangeColors()
        ' Form sizes are in pixels, so the window opens at 470 by 510 pixels before it is
        ' centered.
        Me.Width = 470
        Me.Height = 510

        ' Centering comes after sizing, because CenterToScreen positions the form using its
        ' current width and height.
        CenterToScreen()

        ' TopMost keeps this form above all non-topmost windows while it is open.
        TopMost = True

    End Sub
    ''' <summary>
    ''' Copies the current components onto the scroll bars and labels without writing Automorf1 or
    ''' the form background. The index argument is not read. Because SetForeColorLabels reads
    ''' Automorf1's stored components, the label text color here reflects the last ChangeColors
    ''' call, not necessarily the values just shown.
    ''' </summary>
    Private Sub Command1Click(ByVal index As Integer)
        _HScroll1_0.Value = RedBackground
        _HScroll1_1.Value = GreenBackground
        _HScroll1_2.Value = BlueBackground

        ' Str puts a leading space before a non-negative number, so a red value of 128 shows as
        ' "Red:    128". The Green label has no trailing spaces and relies on that space, giving
        ' "Green: 128".
        _Label1_0.Text = "Red:   " & Str(RedBackground)
        _Label1_1.Text = "Green:" & Str(GreenBackground)
        _Label1_2.Text = "Blue:  " & Str(BlueBackground)

        ' Lets the scroll bar and label changes repaint before the label colors are updated.
        System.Windows.Forms.Application.DoEvents()

        SetForeColorLabels()

        ' Forces the whole form to repaint at once, including every child control, instead of
        ' waiting for the next paint cycle.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Pushes RedBackground, GreenBackground and BlueBackground out to every consumer in one pass:
    ''' scroll bars, labels, ColorScreenBackground, Automorf1 and the form's back color. Each
    ''' component must be within 0 through 255, because Color.FromArgb rejects anything outside that
    ''' range; values from the swatch tables are always 0 through 254.
    ''' </summary>
    Public Sub ChangeColors()

        ' Assigning Value directly moves the thumb to the component; a value outside 0 through 265
        ' throws, which the 0 to 255 components cannot reach.
        _HScroll1_0.Value = RedBackground
        _HScroll1_1.Value = GreenBackground
        _HScroll1_2.Value = BlueBackground

        _Label1_0.Text = "Red:   " & Str(RedBackground)
        _Label1_1.Text = "Green:" & Str(GreenBackground)
        _Label1_2.Text = "Blue:  " & Str(BlueBackground)

        ' The three-argument FromArgb makes a fully opaque color; for example, components 200, 30
        ' and 90 give an opaque color with red 200, green 30 and blue 90. Any argument outside 0
        ' through 255 throws ArgumentException.
        ColorScreenBackground = System.Drawing.Color.FromArgb(RedBackground, GreenBackground, BlueBackground)

        ' These three writes must come before SetForeColorLabels, because it passes Automorf1's
        ' stored components, not the form's, to SetColorTextLabel; moving the call above them
        ' would color the labels for the previous background.
        Automorf1.RedGlobalBackground = RedBackground
        Automorf1.GreenGlobalBackground = GreenBackground
        Automorf1.BlueGlobalBackground = BlueBackground

        SetForeColorLabels()

        ' The form's back color is read back from Automorf1.ColoreSfondoForm rather than from
        ' ColorScreenBackground, so the form and Automorf1 show the same value.
        Automorf1.ColoreSfondoForm = ColorScreenBackground
        Me.BackColor = Automorf1.ColoreSfondoForm

        ' Refresh repaints the form and its children at once, and DoEvents then lets any remaining
        ' queued messages run before control returns to the caller.
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Index must be a swatch position from 0 through 161, the range RandomizeColors fills; for
    ''' example, clicking swatch 5 loads RedTable(5), GreenTable(5) and BlueTable(5) as the new
    ''' background and then applies it through ChangeColors.
    ''' </summary>
    Private Sub Picture1Click(ByVal Index As Integer)
        ' Table entries come from Int(Rnd * 255), so each is from 0 through 254 and is always
        ' accepted by the scroll bars and by Color.FromArgb in ChangeColors.
        RedBackground = RedTable(Index)
        GreenBackground = GreenTable(Index)
        BlueBackground = BlueTable(Index)
        ChangeColors()

    End Sub

    ''' <summary>
    ''' Gives each of the 162 swatches a new random color and repaints them. It writes RedTable,
    ''' GreenTable and BlueTable for indices 0 through 161 first and paints afterward, so a swatch's
    ''' painted color always matches the table entries that Picture1Click later copies.
    ''' </summary>
    Public Sub RandomizeColors()

        Dim i As Short
        Dim Num1 As Integer
        Dim Tim As String
        Dim tim1, tim2 As String
        Dim t1, t2 As Integer
        ' TimeString has the form HH:mm:ss, so the rightmost two characters are the seconds, "00"
        ' through "59".
        Tim = Microsoft.VisualBasic.Right(TimeString, 2)

        ' Prefixing "1" and "2" turns seconds 37 into "137" and "237", which Val reads as 137 and
        ' 237. The three Cas1 indices therefore fall in 1 to 60, 100 to 159 and 200 to 259, all
        ' inside the range the Load loop filled.
        tim1 = "1" & Tim
        tim2 = "2" & Tim

        For i = 0 To 161
            ' For seconds "37", Val(Tim) + 1 is 38, so Rnd receives Cas1(38). Since the Cas1
            ' entries are non-negative, Rnd returns the next number in its sequence, except that
            ' an argument of exactly zero repeats the previous number. Int of a value in [0, 1)
            ' times 255 gives a component from 0 through 254.
            Num1 = Int(Rnd(Cas1(Val(Tim) + 1)) * 255)
            RedTable(i) = Num1
            ' Green and blue each take their own Rnd call, so within one swatch the three
            ' components come from three successive numbers in the sequence.
            t1 = Int(Rnd(Cas1(Val(tim1))) * 255)
            GreenTable(i) = t1
            t2 = Int(Rnd(Cas1(Val(tim2))) * 255)
            BlueTable(i) = t2

        Next i
        ' Painting happens in a second pass, after all three tables are filled for every index.
        ' RGB packs the components as 0x00BBGGRR, and FromOle unpacks that layout into the
        ' matching Color.
        For i = 0 To 161
            Picture1(i).BackColor = ColorTranslator.FromOle(RGB(RedTable(i), GreenTable(i), BlueTable(i)))
        Next i
    End Sub

    ''' <summary>
    ''' Each of the 162 handlers that follow forwards a fixed index. That index must equal the
    ''' position SetControlArray gives the same control in Picture1, because RandomizeColors paints
    ''' Picture1(i) from table entry i and Picture1Click reads entry i back.
    ''' </summary>
    Private Sub _Picture1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_0.Click
        Picture1Click(0)
    End Sub


    Private Sub _Picture1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_1.Click
        Picture1Click(1)
    End Sub


    Private Sub _Picture1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_2.Click
        Picture1Click(2)
    End Sub


    Private Sub _Picture1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_3.Click
        Picture1Click(3)
    End Sub


    Private Sub _Picture1_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_4.Click
        Picture1Click(4)
    End Sub


    Private Sub _Picture1_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_5.Click
        Picture1Click(5)
    End Sub


    Private Sub _Picture1_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_6.Click
        Picture1Click(6)
    End Sub


    Private Sub _Picture1_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_7.Click
        Picture1Click(7)
    End Sub


    Private Sub _Picture1_8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_8.Click
        Picture1Click(8)
    End Sub


    Private Sub _Picture1_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_9.Click
        Picture1Click(9)
    End Sub


    Private Sub _Picture1_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_10.Click
        Picture1Click(10)
    End Sub


    Private Sub _Picture1_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_11.Click
        Picture1Click(11)
    End Sub


    Private Sub _Picture1_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_12.Click
        Picture1Click(12)
    End Sub


    Private Sub _Picture1_13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_13.Click
        Picture1Click(13)
    End Sub


    Private Sub _Picture1_14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_14.Click
        Picture1Click(14)
    End Sub


    Private Sub _Picture1_15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_15.Click
        Picture1Click(15)
    End Sub


    Private Sub _Picture1_16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_16.Click
        Picture1Click(16)
    End Sub


    Private Sub _Picture1_17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_17.Click
        Picture1Click(17)
    End Sub


    Private Sub _Picture1_18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_18.Click
        Picture1Click(18)
    End Sub


    Private Sub _Picture1_19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_19.Click
        Picture1Click(19)
    End Sub


    Private Sub _Picture1_20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_20.Click
        Picture1Click(20)
    End Sub


    Private Sub _Picture1_21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_21.Click
        Picture1Click(21)
    End Sub


    Private Sub _Picture1_22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_22.Click
        Picture1Click(22)
    End Sub


    Private Sub _Picture1_23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_23.Click
        Picture1Click(23)
    End Sub


    Private Sub _Picture1_24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_24.Click
        Picture1Click(24)
    End Sub


    Private Sub _Picture1_25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_25.Click
        Picture1Click(25)
    End Sub


    Private Sub _Picture1_26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_26.Click
        Picture1Click(26)
    End Sub


    Private Sub _Picture1_27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_27.Click
        Picture1Click(27)
    End Sub


    Private Sub _Picture1_28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_28.Click
        Picture1Click(28)
    End Sub


    Private Sub _Picture1_29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_29.Click
        Picture1Click(29)
    End Sub


    Private Sub _Picture1_30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_30.Click
        Picture1Click(30)
    End Sub


    Private Sub _Picture1_31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_31.Click
        Picture1Click(31)
    End Sub


    Private Sub _Picture1_32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_32.Click
        Picture1Click(32)
    End Sub


    Private Sub _Picture1_33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_33.Click
        Picture1Click(33)
    End Sub


    Private Sub _Picture1_34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_34.Click
        Picture1Click(34)
    End Sub


    Private Sub _Picture1_35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_35.Click
        Picture1Click(35)
    End Sub


    Private Sub _Picture1_36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_36.Click
        Picture1Click(36)
    End Sub


    Private Sub _Picture1_37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_37.Click
        Picture1Click(37)
    End Sub


    Private Sub _Picture1_38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_38.Click
        Picture1Click(38)
    End Sub


    Private Sub _Picture1_39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_39.Click
        Picture1Click(39)
    End Sub


    Private Sub _Picture1_40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_40.Click
        Picture1Click(40)
    End Sub


    Private Sub _Picture1_41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_41.Click
        Picture1Click(41)
    End Sub


    Private Sub _Picture1_42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_42.Click
        Picture1Click(42)
    End Sub


    Private Sub _Picture1_43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_43.Click
        Picture1Click(43)
    End Sub


    Private Sub _Picture1_44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_44.Click
        Picture1Click(44)
    End Sub


    Private Sub _Picture1_45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_45.Click
        Picture1Click(45)
    End Sub


    Private Sub _Picture1_46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_46.Click
        Picture1Click(46)
    End Sub


    Private Sub _Picture1_47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_47.Click
        Picture1Click(47)
    End Sub


    Private Sub _Picture1_48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_48.Click
        Picture1Click(48)
    End Sub


    Private Sub _Picture1_49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_49.Click
        Picture1Click(49)
    End Sub


    Private Sub _Picture1_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_50.Click
        Picture1Click(50)
    End Sub


    Private Sub _Picture1_51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_51.Click
        Picture1Click(51)
    End Sub


    Private Sub _Picture1_52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_52.Click
        Picture1Click(52)
    End Sub


    Private Sub _Picture1_53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_53.Click
        Picture1Click(53)
    End Sub


    Private Sub _Picture1_54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_54.Click
        Picture1Click(54)
    End Sub


    Private Sub _Picture1_55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_55.Click
        Picture1Click(55)
    End Sub


    Private Sub _Picture1_56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_56.Click
        Picture1Click(56)
    End Sub


    Private Sub _Picture1_57_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_57.Click
        Picture1Click(57)
    End Sub


    Private Sub _Picture1_58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_58.Click
        Picture1Click(58)
    End Sub


    Private Sub _Picture1_59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_59.Click
        Picture1Click(59)
    End Sub


    Private Sub _Picture1_60_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_60.Click
        Picture1Click(60)
    End Sub


    Private Sub _Picture1_61_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_61.Click
        Picture1Click(61)
    End Sub


    Private Sub _Picture1_62_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_62.Click
        Picture1Click(62)
    End Sub


    Private Sub _Picture1_63_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_63.Click
        Picture1Click(63)
    End Sub


    Private Sub _Picture1_64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_64.Click
        Picture1Click(64)
    End Sub


    Private Sub _Picture1_65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_65.Click
        Picture1Click(65)
    End Sub


    Private Sub _Picture1_66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_66.Click
        Picture1Click(66)
    End Sub


    Private Sub _Picture1_67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_67.Click
        Picture1Click(67)
    End Sub


    Private Sub _Picture1_68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_68.Click
        Picture1Click(68)
    End Sub


    Private Sub _Picture1_69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_69.Click
        Picture1Click(69)
    End Sub


    Private Sub _Picture1_70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_70.Click
        Picture1Click(70)
    End Sub


    Private Sub _Picture1_71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_71.Click
        Picture1Click(71)
    End Sub


    Private Sub _Picture1_72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_72.Click
        Picture1Click(72)
    End Sub


    Private Sub _Picture1_73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_73.Click
        Picture1Click(73)
    End Sub


    Private Sub _Picture1_74_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_74.Click
        Picture1Click(74)
    End Sub


    Private Sub _Picture1_75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_75.Click
        Picture1Click(75)
    End Sub


    Private Sub _Picture1_76_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_76.Click
        Picture1Click(76)
    End Sub


    Private Sub _Picture1_77_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_77.Click
        Picture1Click(77)
    End Sub


    Private Sub _Picture1_78_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_78.Click
        Picture1Click(78)
    End Sub


    Private Sub _Picture1_79_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_79.Click
        Picture1Click(79)
    End Sub


    Private Sub _Picture1_80_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_80.Click
        Picture1Click(80)
    End Sub


    Private Sub _Picture1_81_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_81.Click
        Picture1Click(81)
    End Sub


    Private Sub _Picture1_82_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_82.Click
        Picture1Click(82)
    End Sub


    Private Sub _Picture1_83_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_83.Click
        Picture1Click(83)
    End Sub


    Private Sub _Picture1_84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_84.Click
        Picture1Click(84)
    End Sub


    Private Sub _Picture1_85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_85.Click
        Picture1Click(85)
    End Sub


    Private Sub _Picture1_86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_86.Click
        Picture1Click(86)
    End Sub


    Private Sub _Picture1_87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_87.Click
        Picture1Click(87)
    End Sub


    Private Sub _Picture1_88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_88.Click
        Picture1Click(88)
    End Sub


    Private Sub _Picture1_89_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_89.Click
        Picture1Click(89)
    End Sub


    Private Sub _Picture1_90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_90.Click
        Picture1Click(90)
    End Sub


    Private Sub _Picture1_91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_91.Click
        Picture1Click(91)
    End Sub


    Private Sub _Picture1_92_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_92.Click
        Picture1Click(92)
    End Sub


    Private Sub _Picture1_93_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_93.Click
        Picture1Click(93)
    End Sub


    Private Sub _Picture1_94_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_94.Click
        Picture1Click(94)
    End Sub


    Private Sub _Picture1_95_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_95.Click
        Picture1Click(95)
    End Sub


    Private Sub _Picture1_96_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_96.Click
        Picture1Click(96)
    End Sub


    Private Sub _Picture1_97_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_97.Click
        Picture1Click(97)
    End Sub


    Private Sub _Picture1_98_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_98.Click
        Picture1Click(98)
    End Sub


    Private Sub _Picture1_99_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_99.Click
        Picture1Click(99)
    End Sub


    Private Sub _Picture1_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_100.Click
        Picture1Click(100)
    End Sub


    Private Sub _Picture1_101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_101.Click
        Picture1Click(101)
    End Sub


    Private Sub _Picture1_102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_102.Click
        Picture1Click(102)
    End Sub


    Private Sub _Picture1_103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_103.Click
        Picture1Click(103)
    End Sub


    Private Sub _Picture1_104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_104.Click
        Picture1Click(104)
    End Sub


    Private Sub _Picture1_105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_105.Click
        Picture1Click(105)
    End Sub


    Private Sub _Picture1_106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_106.Click
        Picture1Click(106)
    End Sub


    Private Sub _Picture1_107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_107.Click
        Picture1Click(107)
    End Sub


    Private Sub _Picture1_108_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_108.Click
        Picture1Click(108)
    End Sub


    Private Sub _Picture1_109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_109.Click
        Picture1Click(109)
    End Sub


    Private Sub _Picture1_110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_110.Click
        Picture1Click(110)
    End Sub


    Private Sub _Picture1_111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_111.Click
        Picture1Click(111)
    End Sub


    Private Sub _Picture1_112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_112.Click
        Picture1Click(112)
    End Sub


    Private Sub _Picture1_113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_113.Click
        Picture1Click(113)
    End Sub


    Private Sub _Picture1_114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_114.Click
        Picture1Click(114)
    End Sub


    Private Sub _Picture1_115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_115.Click
        Picture1Click(115)
    End Sub


    Private Sub _Picture1_116_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_116.Click
        Picture1Click(116)
    End Sub


    Private Sub _Picture1_117_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_117.Click
        Picture1Click(117)
    End Sub


    Private Sub _Picture1_118_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_118.Click
        Picture1Click(118)
    End Sub


    Private Sub _Picture1_119_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_119.Click
        Picture1Click(119)
    End Sub


    Private Sub _Picture1_120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_120.Click
        Picture1Click(120)
    End Sub


    Private Sub _Picture1_121_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_121.Click
        Picture1Click(121)
    End Sub


    Private Sub _Picture1_122_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_122.Click
        Picture1Click(122)
    End Sub


    Private Sub _Picture1_123_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_123.Click
        Picture1Click(123)
    End Sub


    Private Sub _Picture1_124_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_124.Click
        Picture1Click(124)
    End Sub


    Private Sub _Picture1_125_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_125.Click
        Picture1Click(125)
    End Sub


    Private Sub _Picture1_126_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_126.Click
        Picture1Click(126)
    End Sub


    Private Sub _Picture1_127_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_127.Click
        Picture1Click(127)
    End Sub


    Private Sub _Picture1_128_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_128.Click
        Picture1Click(128)
    End Sub


    Private Sub _Picture1_129_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_129.Click
        Picture1Click(129)
    End Sub


    Private Sub _Picture1_130_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_130.Click
        Picture1Click(130)
    End Sub


    Private Sub _Picture1_131_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_131.Click
        Picture1Click(131)
    End Sub


    Private Sub _Picture1_132_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_132.Click
        Picture1Click(132)
    End Sub


    Private Sub _Picture1_133_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_133.Click
        Picture1Click(133)
    End Sub


    Private Sub _Picture1_134_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_134.Click
        Picture1Click(134)
    End Sub


    Private Sub _Picture1_135_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_135.Click
        Picture1Click(135)
    End Sub


    Private Sub _Picture1_136_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_136.Click
        Picture1Click(136)
    End Sub


    Private Sub _Picture1_137_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_137.Click
        Picture1Click(137)
    End Sub


    Private Sub _Picture1_138_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_138.Click
        Picture1Click(138)
    End Sub


    Private Sub _Picture1_139_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_139.Click
        Picture1Click(139)
    End Sub


    Private Sub _Picture1_140_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_140.Click
        Picture1Click(140)
    End Sub


    Private Sub _Picture1_141_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_141.Click
        Picture1Click(141)
    End Sub


    Private Sub _Picture1_142_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_142.Click
        Picture1Click(142)
    End Sub


    Private Sub _Picture1_143_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_143.Click
        Picture1Click(143)
    End Sub


    Private Sub _Picture1_144_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_144.Click
        Picture1Click(144)
    End Sub


    Private Sub _Picture1_145_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_145.Click
        Picture1Click(145)
    End Sub


    Private Sub _Picture1_146_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_146.Click
        Picture1Click(146)
    End Sub


    Private Sub _Picture1_147_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_147.Click
        Picture1Click(147)
    End Sub


    Private Sub _Picture1_148_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_148.Click
        Picture1Click(148)
    End Sub


    Private Sub _Picture1_149_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_149.Click
        Picture1Click(149)
    End Sub


    Private Sub _Picture1_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_150.Click
        Picture1Click(150)
    End Sub


    Private Sub _Picture1_151_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_151.Click
        Picture1Click(151)
    End Sub


    Private Sub _Picture1_152_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_152.Click
        Picture1Click(152)
    End Sub


    Private Sub _Picture1_153_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_153.Click
        Picture1Click(153)
    End Sub


    Private Sub _Picture1_154_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_154.Click
        Picture1Click(154)
    End Sub


    Private Sub _Picture1_155_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_155.Click
        Picture1Click(155)
    End Sub


    Private Sub _Picture1_156_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_156.Click
        Picture1Click(156)
    End Sub


    Private Sub _Picture1_157_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_157.Click
        Picture1Click(157)
    End Sub


    Private Sub _Picture1_158_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_158.Click
        Picture1Click(158)
    End Sub


    Private Sub _Picture1_159_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_159.Click
        Picture1Click(159)
    End Sub


    Private Sub _Picture1_160_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_160.Click
        Picture1Click(160)
    End Sub


    ''' <summary>
    ''' Index 161 is the highest swatch and the last table entry that RandomizeColors fills; adding
    ''' a swatch would need a new control, a new handler, a new SetControlArray line and larger loop
    ''' bounds in both Load and RandomizeColors.
    ''' </summary>
    Private Sub _Picture1_161_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Picture1_161.Click
        Picture1Click(161)
    End Sub


    ''' <summary>
    ''' Fills the control arrays from the designer's separately named controls so that the loops can
    ''' reach them by index. It must run before any code reads Command1, Frame1 or Picture1; the
    ''' Load handler calls it before RandomizeColors and before the frame and swatch loops.
    ''' </summary>
    Private Sub SetControlArray()

        ' Two command controls sit at indices 0 and 1.
        Command1(0) = _Command1_0
        Command1(1) = _Command1_1
        ' Nine frames sit at indices 0 through 8, matching the For Index = 0 To 8 loop in Load.
        Frame1(0) = _Frame1_0
        Frame1(1) = _Frame1_1
        Frame1(2) = _Frame1_2
        Frame1(3) = _Frame1_3
        Frame1(4) = _Frame1_4
        Frame1(5) = _Frame1_5
        Frame1(6) = _Frame1_6
        Frame1(7) = _Frame1_7
        Frame1(8) = _Frame1_8
        ' Picture1 positions 0 through 161 each match the number in the control's name, the same
        ' number its click handler passes to Picture1Click.
        Picture1(0) = _Picture1_0
        Picture1(1) = _Picture1_1
        Picture1(2) = _Picture1_2
        Picture1(3) = _Picture1_3
        Picture1(4) = _Picture1_4
        Picture1(5) = _Picture1_5
        Picture1(6) = _Picture1_6
        Picture1(7) = _Picture1_7
        Picture1(8) = _Picture1_8
        Picture1(9) = _Picture1_9
        Picture1(10) = _Picture1_10
        Picture1(11) = _Picture1_11
        Picture1(12) = _Picture1_12
        Picture1(13) = _Picture1_13
        Picture1(14) = _Picture1_14
        Picture1(15) = _Picture1_15
        Picture1(16) = _Picture1_16
        Picture1(17) = _Picture1_17
        Picture1(18) = _Picture1_18
        Picture1(19) = _Picture1_19
        Picture1(20) = _Picture1_20
        Picture1(21) = _Picture1_21
        Picture1(22) = _Picture1_22
        Picture1(23) = _Picture1_23
        Picture1(24) = _Picture1_24
        Picture1(25) = _Picture1_25
        Picture1(26) = _Picture1_26
        Picture1(27) = _Picture1_27
        Picture1(28) = _Picture1_28
        Picture1(29) = _Picture1_29
        Picture1(30) = _Picture1_30
        Picture1(31) = _Picture1_31
        Picture1(32) = _Picture1_32
        Picture1(33) = _Picture1_33
        Picture1(34) = _Picture1_34
        Picture1(35) = _Picture1_35
        Picture1(36) = _Picture1_36
        Picture1(37) = _Picture1_37
        Picture1(38) = _Picture1_38
        Picture1(39) = _Picture1_39
        Picture1(40) = _Picture1_40
        Picture1(41) = _Picture1_41
        Picture1(42) = _Picture1_42
        Picture1(43) = _Picture1_43
        Picture1(44) = _Picture1_44
        Picture1(45) = _Picture1_45
        Picture1(46) = _Picture1_46
        Picture1(47) = _Picture1_47
        Picture1(48) = _Picture1_48
        Picture1(49) = _Picture1_49
        Picture1(50) = _Picture1_50
        Picture1(51) = _Picture1_51
        Picture1(52) = _Picture1_52
        Picture1(53) = _Picture1_53
        Picture1(54) = _Picture1_54
        Picture1(55) = _Picture1_55
        Picture1(56) = _Picture1_56
        Picture1(57) = _Picture1_57
        Picture1(58) = _Picture1_58
        Picture1(59) = _Picture1_59
        Picture1(60) = _Picture1_60
        Picture1(61) = _Picture1_61
        Picture1(62) = _Picture1_62
        Picture1(63) = _Picture1_63
        Picture1(64) = _Picture1_64
        Picture1(65) = _Picture1_65
        Picture1(66) = _Picture1_66
        Picture1(67) = _Picture1_67
        Picture1(68) = _Picture1_68
        Picture1(69) = _Picture1_69
        Picture1(70) = _Picture1_70
        Picture1(71) = _Picture1_71
        Picture1(72) = _Picture1_72
        Picture1(73) = _Picture1_73
        Picture1(74) = _Picture1_74
        Picture1(75) = _Picture1_75
        Picture1(76) = _Picture1_76
        Picture1(77) = _Picture1_77
        Picture1(78) = _Picture1_78
        Picture1(79) = _Picture1_79
        Picture1(80) = _Picture1_80
        Picture1(81) = _Picture1_81
        Picture1(82) = _Picture1_82
        Picture1(83) = _Picture1_83
        Picture1(84) = _Picture1_84
        Picture1(85) = _Picture1_85
        Picture1(86) = _Picture1_86
        Picture1(87) = _Picture1_87
        Picture1(88) = _Picture1_88
        Picture1(89) = _Picture1_89
        Picture1(90) = _Picture1_90
        Picture1(91) = _Picture1_91
        Picture1(92) = _Picture1_92
        Picture1(93) = _Picture1_93
        Picture1(94) = _Picture1_94
        Picture1(95) = _Picture1_95
        Picture1(96) = _Picture1_96
        Picture1(97) = _Picture1_97
        Picture1(98) = _Picture1_98
        Picture1(99) = _Picture1_99
        Picture1(100) = _Picture1_100
        Picture1(101) = _Picture1_101
        Picture1(102) = _Picture1_102
        Picture1(103) = _Picture1_103
        Picture1(104) = _Picture1_104
        Picture1(105) = _Picture1_105
        Picture1(106) = _Picture1_106
        Picture1(107) = _Picture1_107
        Picture1(108) = _Picture1_108
        Picture1(109) = _Picture1_109
        Picture1(110) = _Picture1_110
        Picture1(111) = _Picture1_111
        Picture1(112) = _Picture1_112
        Picture1(113) = _Picture1_113
        Picture1(114) = _Picture1_114
        Picture1(115) = _Picture1_115
        Picture1(116) = _Picture1_116
        Picture1(117) = _Picture1_117
        Picture1(118) = _Picture1_118
        Picture1(119) = _Picture1_119
        Picture1(120) = _Picture1_120
        Picture1(121) = _Picture1_121
        Picture1(122) = _Picture1_122
        Picture1(123) = _Picture1_123
        Picture1(124) = _Picture1_124
        Picture1(125) = _Picture1_125
        Picture1(126) = _Picture1_126
        Picture1(127) = _Picture1_127
        Picture1(128) = _Picture1_128
        Picture1(129) = _Picture1_129
        Picture1(130) = _Picture1_130
        Picture1(131) = _Picture1_131
        Picture1(132) = _Picture1_132
        Picture1(133) = _Picture1_133
        Picture1(134) = _Picture1_134
        Picture1(135) = _Picture1_135
        Picture1(136) = _Picture1_136
        Picture1(137) = _Picture1_137
        Picture1(138) = _Picture1_138
        Picture1(139) = _Picture1_139
        Picture1(140) = _Picture1_140
        Picture1(141) = _Picture1_141
        Picture1(142) = _Picture1_142
        Picture1(143) = _Picture1_143
        Picture1(144) = _Picture1_144
        Picture1(145) = _Picture1_145
        Picture1(146) = _Picture1_146
        Picture1(147) = _Picture1_147
        Picture1(148) = _Picture1_148
        Picture1(149) = _Picture1_149
        Picture1(150) = _Picture1_150
        Picture1(151) = _Picture1_151
        Picture1(152) = _Picture1_152
        Picture1(153) = _Picture1_153
        Picture1(154) = _Picture1_154
        Picture1(155) = _Picture1_155
        Picture1(156) = _Picture1_156
        Picture1(157) = _Picture1_157
        Picture1(158) = _Picture1_158
        Picture1(159) = _Picture1_159
        Picture1(160) = _Picture1_160
        ' This last binding fixes the swatch count at 162, the bound that the Load loop,
        ' RandomizeColors and the click handlers all share.
        Picture1(161) = _Picture1_161

    End Sub

    ''' <summary>
    ''' Moves the scroll bars and rewrites the labels to the current components without changing the
    ''' background, Automorf1 or the label text colors. Unlike Command1Click, it does not call
    ''' SetForeColorLabels or Refresh.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _HScroll1_0.Value = RedBackground
        _HScroll1_1.Value = GreenBackground
        _HScroll1_2.Value = BlueBackground

        ' The same Str formatting as in Command1Click applies, so each label shows a space between
        ' the colon and the number.
        _Label1_0.Text = "Red:   " & Str(RedBackground)
        _Label1_1.Text = "Green:" & Str(GreenBackground)
        _Label1_2.Text = "Blue:  " & Str(BlueBackground)

    End Sub

    ''' <summary>
    ''' Sets the three component labels to black or white text, depending on the code
    ''' Automorf1.SetColorTextLabel returns for the background stored in Automorf1. Callers must
    ''' update Automorf1's components first, as ChangeColors does, or the text color will follow the
    ''' previous background.
    ''' </summary>
    Private Sub SetForeColorLabels()

        ' ii starts at 0, which is the value of RGB(0, 0, 0); a return value other than 0 or 1
        ' therefore leaves the labels black.
        Dim ii As Integer

        ' The three components are read from Automorf1, not from RedBackground, GreenBackground
        ' and BlueBackground, so the result depends on the last ChangeColors call.
        Select Case Automorf1.SetColorTextLabel(Automorf1.RedGlobalBackground, Automorf1.GreenGlobalBackground, Automorf1.BlueGlobalBackground)

            ' A return of 0 selects white text and a return of 1 selects black text.
            Case 0
                ii = RGB(255, 255, 255)
            Case 1
                ii = RGB(0, 0, 0)
        End Select

        ' FromOle turns the packed RGB value into a Color; the same color goes to all three
        ' labels, so they always match one another.
        _Label1_0.ForeColor = ColorTranslator.FromOle(ii)
        _Label1_1.ForeColor = ColorTranslator.FromOle(ii)
        _Label1_2.ForeColor = ColorTranslator.FromOle(ii)

    End Sub

End Class
