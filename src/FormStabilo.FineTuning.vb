' Tunes the colour masks of the image form and lays out its image area, scroll bars and zoom box.
' Most handlers follow one path: change a range or fine-tuning value on Automorf1, persist it with
' SalvaSetup, rebuild image data slot 1 with LoadImageData and SetColorFlags, put the new values
' back, save and push the slot, then recount areas with ConteggiaAreeTrovate. The selection count
' and the 1-based arrays of selected colours live on Automorf1. The Memoria* fields hold a
' one-level undo snapshot of them. DisabilitaTutto and RiabilitaTutto must be called in
' alternation, because the second restores three button states that the first recorded.
Option Strict Off
Option Explicit On

Partial Public Class FormStabilo
    Inherits System.Windows.Forms.Form
		
	''' <summary>
	''' Puts the ranges and the two fine-tuning values back to their defaults and drops every colour
	''' selection. FlagType 1 also clears the white-balance data; any other value leaves white
	''' balance as it is. The selection count is set to 0 before slot 1 is saved, so the stored data
	''' holds no masks.
	''' </summary>
	Private Sub CancellaBiancoeTutteLeMaschere(ByVal FlagType As Byte)

		Automorf1.RangeSelezionePositivaRed = Automorf1.DefaultRangeSelezionePositivaRed
		Automorf1.RangeSelezionePositivaGreen = Automorf1.DefaultRangeSelezionePositivaGreen
		Automorf1.RangeSelezionePositivaBlue = Automorf1.DefaultRangeSelezionePositivaBlue
        Automorf1.ColorFineTuningAA = Automorf1.DefaultColorFineTuningAA
		Automorf1.ColorFineTuningBB = Automorf1.DefaultColorFineTuningBB
		' Persists the defaults at once, so the saved setup and the labels refreshed next show the
		' same values.
		Automorf1.SalvaSetup()
		AggiornaLabelColori()
		OttieniNomiFileContatoreAutomaticoStabilo()

		' Marks white-balance data as absent and sets each correction and manual value to -1; only
		' FlagType 1 reaches this block.
		If FlagType = 1 Then
			Automorf1.FlagPresenzaDatiBilanciamentoBianco = False
			Automorf1.CorrezioneBiancoRed = -1
			Automorf1.CorrezioneBiancoGreen = -1
			Automorf1.CorrezioneBiancoBlue = -1
			Automorf1.RedBiancoManuale = -1
			Automorf1.GreenBiancoManuale = -1
			Automorf1.BlueBiancoManuale = -1
		End If

		' Runs in both cases, after any white-balance reset, so it sees the final correction
		' values.
		RidimensionaSogliaColore()

		Automorf1.ContaSelezioniColori = 0
		Automorf1.SaveImageData(1)
		Automorf1.UpdateImageDataWinimage(1)
		Automorf1.ColorAttivo = 1

		ConteggiaAreeTrovate(0)
		' With no selections left there is no mask to show or delete, so these controls are turned
		' off, as AnnullaSelezioniColore does when the count drops to 0.
		Button12.Enabled = False
		Button4.Visible = False
		Button14.Enabled = False

	End Sub


	''' <summary>
	''' Brings back the mask selection that Button11 stored in slot 2 by loading it and saving it as
	''' slot 1. An undo snapshot is taken first, but only when some selection exists to be
	''' overwritten.
	''' </summary>
	Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
    ' While FlagDisabilitaTutto is set, this handler does nothing, as do Button11, Button4 and
    ' NumericUpDown1.
    If FlagDisabilitaTutto Then Exit Sub
    If Automorf1.ContaSelezioniColori > 0 Then
      MemorizzaColorSettingsPerUndo()

    End If
    Automorf1.LoadImageDataWinimage(2)
    Automorf1.SaveImageData(1)
    Automorf1.ColorAttivo = 0
    ConteggiaAreeTrovate(0)
    ImmagineFormStabilo.Focus()
  End Sub


	''' <summary>
	''' Copies the current image data into slot 2, the slot Button22 reloads later, and confirms
	''' this with a message box of button type 31. DoEvents lets pending UI messages be handled
	''' before the copy.
	''' </summary>
	Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
    If FlagDisabilitaTutto Then Exit Sub
    System.Windows.Forms.Application.DoEvents()
    Automorf1.UpdateImageDataWinimage(2)
    Automorf1.MsgFormMessage =  "CURRENT MASKS SELECTION HAS BEEN SAVED" 
		Automorf1.ButtonsFormMessage = 31
		Automorf1.ApriFormMessage(1)
		ImmagineFormStabilo.Focus()

	End Sub
	
	
	''' <summary>
	''' Opens the mask dialog modally and acts on the code it leaves in OutputFormDisplayColorMask.
	''' Code 0 does nothing, 99998 and 99999 both resave and refresh slot 1, and any other value is
	''' the number of the mask to delete. The undo snapshot is taken before the dialog opens, so it
	''' holds the state from before any change the dialog makes.
	''' </summary>
	Private Sub Button4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button4.Click
        If FlagDisabilitaTutto Then Exit Sub
        If Automorf1.ContaSelezioniColori > 0 Then
            MemorizzaColorSettingsPerUndo()
            Dim f As New FormDisplayColorMask
            f.ShowDialog()
            Select Case Automorf1.OutputFormDisplayColorMask
                Case Is = 0 ' Nothing must be done
                Case Is = 99998
                    Automorf1.SaveImageData(1)
                    Automorf1.UpdateImageDataWinimage(1)
                    Automorf1.ColorAttivo = 1
                    ConteggiaAreeTrovate(0)
                Case Is = 99999
                    Automorf1.SaveImageData(1)
                    Automorf1.UpdateImageDataWinimage(1)
                    Automorf1.ColorAttivo = 1
                    ConteggiaAreeTrovate(0)
                ' For example, a result of 3 with five masks removes the third mask and leaves
                ' four, renumbered 1 to 4.
                Case Else
                    CancellaUnaMaschera(Automorf1.OutputFormDisplayColorMask) ' Elimina una singola selezione
            End Select
        End If
    End Sub
	
	
	''' <summary>
	''' Saves a single undo level: the white corrections, the fine-tuning values, the three ranges,
	''' the count and the colours of selections 1 to count. Each call overwrites the previous
	''' snapshot. The Memoria arrays must have room for index count, and element 0 is never used.
	''' </summary>
	Private Sub MemorizzaColorSettingsPerUndo()

		Dim i As Short

		MemoriaCorrezioneBiancoRed = Automorf1.CorrezioneBiancoRed
		MemoriaCorrezioneBiancoGreen = Automorf1.CorrezioneBiancoGreen
		MemoriaCorrezioneBiancoBlue = Automorf1.CorrezioneBiancoBlue
		
	    MemoriaColorFineTuningAA = Automorf1.ColorFineTuningAA
		MemoriaColorFineTuningBB = Automorf1.ColorFineTuningBB
		
		MemoriaRangeSelezionePositivaRed = Automorf1.RangeSelezionePositivaRed
		MemoriaRangeSelezionePositivaGreen = Automorf1.RangeSelezionePositivaGreen
		MemoriaRangeSelezionePositivaBlue = Automorf1.RangeSelezionePositivaBlue
		MemoriaContaSelezioniColori = Automorf1.ContaSelezioniColori
		
        ' Runs zero times when there are no selections, so only the scalar settings are saved.
        For i = 1 To Automorf1.ContaSelezioniColori
			MemoriaRedColoreSelezionato(i) = Automorf1.RedColoreSelezionato(i)
			MemoriaGreenColoreSelezionato(i) = Automorf1.GreenColoreSelezionato(i)
			MemoriaBlueColoreSelezionato(i) = Automorf1.BlueColoreSelezionato(i)
		Next 
		
	End Sub
	
	
	''' <summary>
	''' Writes the undo snapshot back to Automorf1, in the reverse of MemorizzaColorSettingsPerUndo.
	''' </summary>
	Private Sub RestoraColorSettings()
		
		Dim i As Short
		
        Automorf1.CorrezioneBiancoRed = MemoriaCorrezioneBiancoRed
		Automorf1.CorrezioneBiancoGreen = MemoriaCorrezioneBiancoGreen
		Automorf1.CorrezioneBiancoBlue = MemoriaCorrezioneBiancoBlue
		
        Automorf1.ColorFineTuningAA = MemoriaColorFineTuningAA
		Automorf1.ColorFineTuningBB = MemoriaColorFineTuningBB
		
		Automorf1.RangeSelezionePositivaRed = MemoriaRangeSelezionePositivaRed
		Automorf1.RangeSelezionePositivaGreen = MemoriaRangeSelezionePositivaGreen
		Automorf1.RangeSelezionePositivaBlue = MemoriaRangeSelezionePositivaBlue
		Automorf1.ContaSelezioniColori = MemoriaContaSelezioniColori
		
		For i = 1 To MemoriaContaSelezioniColori
			Automorf1.RedColoreSelezionato(i) = MemoriaRedColoreSelezionato(i)
			Automorf1.GreenColoreSelezionato(i) = MemoriaGreenColoreSelezionato(i)
			Automorf1.BlueColoreSelezionato(i) = MemoriaBlueColoreSelezionato(i)
		Next 
		
		' Clears the stored count after use. A second restore without a new snapshot sets the
		' selection count to 0 and copies no colours, but it still writes back the old scalar
		' values.
		MemoriaContaSelezioniColori = 0
		
	End Sub
	
	
	''' <summary>
	''' Blanks the text of the nine result labels.
	''' </summary>
	Private Sub VoidFormLabels()
		
		_Label1_1.Text = ""
		_Label2_1.Text = ""
		Label2.Text = ""
		Label5.Text = ""
		Label4.Text = ""
		Label9.Text = ""
		Label12.Text = ""
		Label15.Text = ""
		Label16.Text = ""
		
	End Sub
	
	
	''' <summary>
	''' Restores the default ranges and fine-tuning values and persists them, without touching the
	''' selections or the image data, unlike CancellaBiancoeTutteLeMaschere. DoEvents lets the
	''' refreshed labels repaint.
	''' </summary>
	Private Sub ResetColorMASKs()
		
		Automorf1.RangeSelezionePositivaRed = Automorf1.DefaultRangeSelezionePositivaRed
		Automorf1.RangeSelezionePositivaGreen = Automorf1.DefaultRangeSelezionePositivaGreen
		Automorf1.RangeSelezionePositivaBlue = Automorf1.DefaultRangeSelezionePositivaBlue

        Automorf1.ColorFineTuningAA = Automorf1.DefaultColorFineTuningAA
		Automorf1.ColorFineTuningBB = Automorf1.DefaultColorFineTuningBB
		
		Automorf1.SalvaSetup()
		AggiornaLabelColori()
		System.Windows.Forms.Application.DoEvents()
		
    End Sub

    ''' <summary>
    ''' Disables or hides every command control. It first records whether Button14, Button12 and
    ''' Button9 were enabled, so that RiabilitaTutto can return them to that state instead of
    ''' enabling them.
    ''' </summary>
    Private Sub DisabilitaTutto()
        Button14Flag = True
        Button12Flag = True
        Button9Flag = True
        ' Each flag starts True and drops to False when its button was already disabled. If this
        ' method is called twice in a row, the second call sees all three buttons disabled and
        ' records False for each.
        If Button14.Enabled = False Then Button14Flag = False
        If Button12.Enabled = False Then Button12Flag = False
        If Button9.Enabled = False Then Button9Flag = False
        Application.DoEvents()
		
		File.Visible = False
		MenuItem7.Visible = False
        Command3.Enabled = False
        Command2.Enabled = False
        Button1.Enabled = False
        Command4.Enabled = False
        Button22.Enabled = False
        Button11.Enabled = False
        ' Button4 is hidden rather than disabled, the same way the other methods here deal with
        ' it.
        Button4.Visible = False
        Button14.Enabled = False
        Button17.Enabled = False
        Button18.Enabled = False
        Button3.Enabled = False
        Button13.Enabled = False
        Button12.Enabled = False
        Button8.Enabled = False
        Button9.Enabled = False
        Button10.Enabled = False
        Button2.Enabled = False
		_Command1_0.Enabled = False
		_Command1_1.Enabled = False
		Command6.Enabled = False
		NumericUpDown1.Enabled = False
		System.Windows.Forms.Application.DoEvents()
		
	End Sub
	
	
	''' <summary>
	''' Turns every control back on and then disables again any of the three buttons whose flag
	''' DisabilitaTutto set to False.
	''' </summary>
	Private Sub RiabilitaTutto()
		
		File.Visible = True
		MenuItem7.Visible = True
        Command3.Enabled = True
        Command2.Enabled = True
        Button1.Enabled = True
        Command4.Enabled = True
        Button22.Enabled = True
        Button11.Enabled = True
        Button4.Visible = True
        Button14.Enabled = True
        Button17.Enabled = True
        Button18.Enabled = True
        Button3.Enabled = True
        Button13.Enabled = True
        Button12.Enabled = True
        Button8.Enabled = True
        Button9.Enabled = True
        Button10.Enabled = True
        Button2.Enabled = True
		_Command1_0.Enabled = True
		_Command1_1.Enabled = True
		Command6.Enabled = True
        NumericUpDown1.Enabled = True
		If Button14Flag = False Then Button14.Enabled = False
		If Button12Flag = False Then Button12.Enabled = False
		If Button9Flag = False Then Button9.Enabled = False
        ' Resetting the flags to True means a later call with no DisabilitaTutto before it enables
        ' all three buttons.
        Button14Flag = True
        Button12Flag = True
        Button9Flag = True
        System.Windows.Forms.Application.DoEvents()
    End Sub

	''' <summary>
	''' Picks which mask the threshold processing is limited to: 0 means all masks and n means mask
	''' n only. The new value goes to FlagElaborazioneSingolaSoglia, and SogliaOn is then called.
	''' </summary>
	Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Dim Selection As Int32

        ' Setting Value raises this event again. The nested call sets 0 once more, which raises no
        ' further event because the value is unchanged, and then exits.
        If FlagDisabilitaTutto = True Then
            NumericUpDown1.Value = 0
            Exit Sub
        End If

        ' The Decimal Value is converted to Int32 implicitly, which Option Strict Off allows.
        Selection = NumericUpDown1.Value
        ' Caps the choice at the number of masks. For example, with 3 masks, entering 5 beeps and
        ' sets Value to 3. That assignment re-enters this handler, which stores 3 and calls
        ' SogliaOn. Back in the outer call, 3 then equals the flag, so the work runs only once.
        If Selection > Automorf1.ContaSelezioniColori Then
            Beep()

            Selection = Automorf1.ContaSelezioniColori
            NumericUpDown1.Value = Selection
        End If

        ' An unchanged choice skips the label update and the call to SogliaOn.
        If Selection = Automorf1.FlagElaborazioneSingolaSoglia Then
            Exit Sub
        End If

        If Selection = 0 Then
            Label17.Text = "All masks"
        Else
            Label17.Text = "Mask no. " & Trim(Str(Selection)) & " only"
        End If

        Automorf1.FlagElaborazioneSingolaSoglia = Selection


        SogliaOn()

    End Sub


    ''' <summary>
    ''' Widens or narrows the red range by 2: Verso 1 passes -2 and Verso 2 passes +2 to
    ''' AggiornaRangeRed. Any other value changes nothing but still resaves and refreshes. Setting
    ''' NumericUpDown1 to 0 goes back to processing all masks through its ValueChanged handler.
    ''' </summary>
    Private Sub SetColorFineTuningRed(ByVal Verso As Byte)

        Dim A As Int32
        Dim B As Int32
        Dim C As Int32

        NumericUpDown1.Value = 0


        Select Case Verso
            Case = 1
                AggiornaRangeRed(-2)
            Case = 2
                AggiornaRangeRed(2)
        End Select

        ' The setup is saved before the image data is reloaded, so the new range is already
        ' persisted.
        Automorf1.SalvaSetup()

        ' Without an image data file only the labels and the area count are refreshed.
        If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

            ' The three ranges are captured here because LoadImageData and SetColorFlags follow.
            ' Writing them back afterwards makes slot 1 keep the values just adjusted.
            A = Automorf1.RangeSelezionePositivaRed
            B = Automorf1.RangeSelezionePositivaGreen
            C = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = A
            Automorf1.RangeSelezionePositivaGreen = B
            Automorf1.RangeSelezionePositivaBlue = C

            ' Saves the rebuilt data with the adjusted ranges and pushes it to the displayed
            ' image.
            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelColori()

        ' ColorAttivo is set to 0 here, while mask edits such as CancellaUnaMaschera set 1, before
        ' the areas are recounted.
        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)


    End Sub


    ''' <summary>
    ''' Same sequence as SetColorFineTuningRed, applied to the green range through
    ''' AggiornaRangeGreen with steps of -2 and +2.
    ''' </summary>
    Private Sub SetColorFineTuningGreen(ByVal Verso As Byte)

        Dim A As Int32
        Dim B As Int32
        Dim C As Int32

        NumericUpDown1.Value = 0


        Select Case Verso
            Case = 1
                AggiornaRangeGreen(-2)
            Case = 2
                AggiornaRangeGreen(2)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

            A = Automorf1.RangeSelezionePositivaRed
            B = Automorf1.RangeSelezionePositivaGreen
            C = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = A
            Automorf1.RangeSelezionePositivaGreen = B
            Automorf1.RangeSelezionePositivaBlue = C

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelColori()

        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)


    End Sub


    ''' <summary>
    ''' Same sequence as SetColorFineTuningRed, applied to the blue range through AggiornaRangeBlue
    ''' with steps of -2 and +2.
    ''' </summary>
    Private Sub SetColorFineTuningBlue(ByVal Verso As Byte)

        Dim A As Int32
        Dim B As Int32
        Dim C As Int32

        NumericUpDown1.Value = 0


        Select Case Verso
            Case = 1
                AggiornaRangeBlue(-2)
            Case = 2
                AggiornaRangeBlue(2)
        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

            A = Automorf1.RangeSelezionePositivaRed
            B = Automorf1.RangeSelezionePositivaGreen
            C = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = A
            Automorf1.RangeSelezionePositivaGreen = B
            Automorf1.RangeSelezionePositivaBlue = C

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelColori()

        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)


    End Sub


    ''' <summary>
    ''' Widens all three ranges together, by 1 each or by 5 each while Ctrl is held (CtrlPress). It
    ''' then runs the same save, reload, restore and refresh steps as the single-channel methods.
    ''' </summary>
    Private Sub SetColorFineTuningPlus()
        Dim A As Int32
        Dim B As Int32
        Dim C As Int32

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case = False
                AggiornaRangeRed(1)
                AggiornaRangeGreen(1)
                AggiornaRangeBlue(1)
            Case = True
                AggiornaRangeRed(5)
                AggiornaRangeGreen(5)
                AggiornaRangeBlue(5)
        End Select


        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

            A = Automorf1.RangeSelezionePositivaRed
            B = Automorf1.RangeSelezionePositivaGreen
            C = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = A
            Automorf1.RangeSelezionePositivaGreen = B
            Automorf1.RangeSelezionePositivaBlue = C

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelColori()

        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)

    End Sub


    ''' <summary>
    ''' Narrows all three ranges together, by 1 each or by 5 each while Ctrl is held, and then runs
    ''' the same save, reload, restore and refresh steps.
    ''' </summary>
    Private Sub SetColorFineTuningMinus()
        Dim A As Int32
        Dim B As Int32
        Dim C As Int32

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case = False
                AggiornaRangeRed(-1)
                AggiornaRangeGreen(-1)
                AggiornaRangeBlue(-1)
            Case = True
                AggiornaRangeRed(-5)
                AggiornaRangeGreen(-5)
                AggiornaRangeBlue(-5)

        End Select

        Automorf1.SalvaSetup()

        If Automorf1.FileExists(Automorf1.NomeFileImageData) = True Then

            A = Automorf1.RangeSelezionePositivaRed
            B = Automorf1.RangeSelezionePositivaGreen
            C = Automorf1.RangeSelezionePositivaBlue

            Automorf1.LoadImageData(1)
            SetColorFlags()

            Automorf1.RangeSelezionePositivaRed = A
            Automorf1.RangeSelezionePositivaGreen = B
            Automorf1.RangeSelezionePositivaBlue = C

            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
        End If

        AggiornaLabelColori()

        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)

    End Sub


    ''' <summary>
    ''' Raises a fine-tuning value by 1. Without Ctrl it raises ColorFineTuningAA up to 40, and with
    ''' Ctrl it raises ColorFineTuningBB up to 9. For example, AA at 40 gives x = 41, and the method
    ''' exits without changing or saving anything.
    ''' </summary>
    Private Sub SetColorFineTuningX()
        Dim x As Int32

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case = False
                x = Automorf1.ColorFineTuningAA + 1
                If x > 40 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                ' The new value is set after LoadImageData and SetColorFlags, so it is the value
                ' that gets saved. SalvaSetup runs after the save here, whereas the range methods
                ' persist first.
                Automorf1.ColorFineTuningAA = x
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.SalvaSetup()
                AggiornaLabelColori()
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)

            Case = True
                x = Automorf1.ColorFineTuningBB + 1
                If x > 9 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningBB = x
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.SalvaSetup()
                AggiornaLabelColori()
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)

        End Select

    End Sub

    ''' <summary>
    ''' Lowers ColorFineTuningAA, or ColorFineTuningBB while Ctrl is held, by 1, with 1 as the floor
    ''' for both. For example, BB at 1 gives x = 0, and the method exits with nothing changed.
    ''' </summary>
    Private Sub SetColorFineTuningZ()
        Dim x As Int32

        NumericUpDown1.Value = 0

        Select Case Automorf1.CtrlPress
            Case = False
                x = Automorf1.ColorFineTuningAA - 1
                If x < 1 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningAA = x
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.SalvaSetup()
                AggiornaLabelColori()
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)

            Case = True
                x = Automorf1.ColorFineTuningBB - 1
                If x < 1 Then Exit Sub
                Automorf1.LoadImageData(1)
                SetColorFlags()
                Automorf1.ColorFineTuningBB = x
                Automorf1.SaveImageData(1)
                Automorf1.UpdateImageDataWinimage(1)

                Automorf1.SalvaSetup()
                AggiornaLabelColori()
                Automorf1.ColorAttivo = 0
                ConteggiaAreeTrovate(0)

        End Select

    End Sub

    ''' <summary>
    ''' Applies whatever value ColorFineTuningBB holds on entry, without changing it. The value is
    ''' kept across the reload in the same way the range methods keep the ranges.
    ''' </summary>
    Private Sub SetColorFineTuningBBNumber()
        Dim x As Int32

        NumericUpDown1.Value = 0
        Automorf1.SalvaSetup()

        x = Automorf1.ColorFineTuningBB
        Automorf1.LoadImageData(1)
        SetColorFlags()
        Automorf1.ColorFineTuningBB = x
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)

        AggiornaLabelColori()
        Automorf1.ColorAttivo = 0
        ConteggiaAreeTrovate(0)


    End Sub
	
	
	Private Sub InizializzaScrollImmagine(ByVal NumeroPixelXImmagine As Integer, ByVal NumeroPixelYImmagine As Integer)
		'======================================================================================
		'Questa routine:
		'   1) imposta la visibilita' delle scroll bar ON/OFF.
		'   2) posiziona nella corretta quadra di coordinate schermo
		'       i frames e componenti utilizzate per la gestione dell'immagine
		'======================================================================================
		
	    Dim VScroll1HeightMax As Int32
        Dim BordoTotaleLeftRight As Integer
        Dim PassoScroll As Short
		
		' Layout is skipped while PrimoPuntoLineaX is nonzero or the window is minimised.
		If PrimoPuntoLineaX <> 0 Then Exit Sub
		
		If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

		' The two frames on the right together take twice the width of FrameLabels, and this width
		' is taken off the screen width available to the image.
		BordoTotaleLeftRight = (FrameLabels.Width * 2)
		
		If Automorf1.SetScrollVisibility(Automorf1.LarghezzaSchermoGlobale - BordoTotaleLeftRight, Automorf1.AltezzaSchermoGlobale, NumeroPixelXImmagine, NumeroPixelYImmagine) = 0 Then
			HScroll1.Visible = False
			VScroll1.Visible = False
			Command9.Visible = False
		Else
			HScroll1.Visible = True
			VScroll1.Visible = True
			Command9.Visible = True
		End If

		' A resized view, with a percentage other than 100, never shows the scroll bars, whatever
		' SetScrollVisibility returned.
		If Automorf1.PercentageResize <> 100 Then
			HScroll1.Visible = False
			VScroll1.Visible = False
			Command9.Visible = False
		End If
		
        Dim HScroll1Left As Integer
        Dim HScroll1Height As Integer
		
        Dim VScroll1Width As Integer
		
        Dim ImmagineWidth As Integer
        Dim ImmagineHeight As Integer
        Dim ImmaginTop As Integer
		
		
        VScroll1Width = VScroll1.Width
        HScroll1Height = HScroll1.Height

        ImmagineWidth = NumeroPixelXImmagine
        ImmagineFormStabilo.Left = 0
        ImmagineFormStabilo.Width = ImmagineWidth

        ' Can be negative. Its absolute value is used below as the horizontal scrolling distance.
        HScroll1Left = ImmagineFormStabilo.Width - (VScroll1Width + BordoTotaleLeftRight)


        ImmagineHeight = NumeroPixelYImmagine
        ImmagineFormStabilo.Top = 0
        ImmagineFormStabilo.Height = ImmagineHeight

        VScroll1HeightMax = ImmagineFormStabilo.Height - HScroll1Height
        System.Windows.Forms.Application.DoEvents()

        VScroll1.Width = VScroll1Width
        VScroll1.Minimum = 0
        ' A WinForms scroll bar can only reach Maximum - LargeChange + 1, so Maximum is padded
        ' with LargeChange - 1 to make the full distance reachable.
        VScroll1.Maximum = Math.Abs(VScroll1HeightMax) + VScroll1.LargeChange - 1

        ' Re-bases Maximum so that, once LargeChange becomes PassoScroll, the reachable value is
        ' still the distance. For example, a distance of 800 with LargeChange 10 gives Maximum
        ' 809, PassoScroll 200, Maximum 999 and LargeChange 200. The reachable value is then 999 -
        ' 200 + 1 = 800, and SmallChange is 800 / 12, which rounds to 67.
        PassoScroll = (VScroll1.Maximum - VScroll1.LargeChange + 1) / 4
        VScroll1.Maximum = VScroll1.Maximum + PassoScroll - VScroll1.LargeChange

        VScroll1.LargeChange = PassoScroll
        VScroll1.SmallChange = (VScroll1.Maximum - VScroll1.LargeChange + 1) / 12


        ' Places the vertical bar against the left edge of the frame strip, with the horizontal
        ' bar ending where it starts and Command9 filling the corner between them.
        VScroll1.Left = Automorf1.LarghezzaSchermoGlobale - VScroll1.Width - BordoTotaleLeftRight
        VScroll1.Top = 0
        VScroll1.Height = Automorf1.AltezzaSchermoGlobale - HScroll1Height
        HScroll1.Height = HScroll1Height

        HScroll1.Minimum = 0
        HScroll1.Maximum = Math.Abs(HScroll1Left) + HScroll1.LargeChange - 1
        ' Same scheme as the vertical bar, but a page is half the distance and a small step is a
        ' quarter of it.
        PassoScroll = (HScroll1.Maximum - HScroll1.LargeChange + 1) / 2
        HScroll1.Maximum = HScroll1.Maximum + PassoScroll - HScroll1.LargeChange
        HScroll1.LargeChange = PassoScroll
        HScroll1.SmallChange = (HScroll1.Maximum - HScroll1.LargeChange + 1) / 4


        HScroll1.Left = 0
        HScroll1.Top = Automorf1.AltezzaSchermoGlobale - HScroll1.Height
        HScroll1.Width = VScroll1.Left

        Command9.Text = "" 'Controllo + 2 Barre

        Command9.Height = HScroll1.Height
        Command9.Width = VScroll1.Width
        Command9.Top = VScroll1.Height
        Command9.Left = HScroll1.Width

        'Frame Labels
        FrameLabels.Height = Automorf1.AltezzaSchermoGlobale
        FrameComandi.Height = Automorf1.AltezzaSchermoGlobale

        ' FrameComandi starts at the frame strip, and FrameLabels sits half the strip width to its
        ' right.
        FrameComandi.Left = Automorf1.LarghezzaSchermoGlobale - BordoTotaleLeftRight
        FrameLabels.Left = FrameComandi.Left + BordoTotaleLeftRight / 2

        ImmaginTop = ImmagineFormStabilo.Top
        FrameLabels.Top = ImmaginTop
        FrameComandi.Top = ImmaginTop

        ImmagineFormStabilo.Width = ImmagineWidth
        ImmagineFormStabilo.Height = ImmagineHeight

        ' Stores the reachable vertical range, Maximum - LargeChange + 1, for use elsewhere in the
        ' form.
        ValoreMinimoVScroll = VScroll1.Minimum
        ValoreMassimoVScroll = VScroll1.Maximum - VScroll1.LargeChange + 1

        'Gestione Immagine di Ingrandimento
        MagnificationZoomManagement()

		System.Windows.Forms.Application.DoEvents()

    End Sub

	
    ''' <summary>
    ''' Makes the magnifier box a square of side ZoomFinalAreaSide, centres it on the screen and
    ''' hides it. For example, side 400 on a 1920 by 1080 screen gives Left 960 - 200 = 760 and Top
    ''' 540 - 200 = 340.
    ''' </summary>
    Private Sub MagnificationZoomManagement()

        IngrandimentoBase.Width = Automorf1.ZoomFinalAreaSide
        IngrandimentoBase.Height = Automorf1.ZoomFinalAreaSide

        IngrandimentoBase.Left = Automorf1.LarghezzaSchermoGlobale / 2 - (IngrandimentoBase.Width / 2)
        IngrandimentoBase.Top = Automorf1.AltezzaSchermoGlobale / 2 - (IngrandimentoBase.Height / 2)

        IngrandimentoBase.Visible = False

    End Sub

    ''' <summary>
    ''' Drops the last NumeroSelezioniFormIngrandimento selections by lowering the count. For
    ''' example, 7 selections minus 3 leaves 4. Entries beyond the new count stay in the arrays but
    ''' are no longer counted.
    ''' </summary>
    Private Sub AnnullaSelezioniColore()
        If Automorf1.NumeroSelezioniFormIngrandimento > 0 Then
            Automorf1.ContaSelezioniColori = Automorf1.ContaSelezioniColori - Automorf1.NumeroSelezioniFormIngrandimento
            Automorf1.SaveImageData(1)
            Automorf1.UpdateImageDataWinimage(1)
            Automorf1.ColorAttivo = 1

            ConteggiaAreeTrovate(0)
            ImmagineFormStabilo.Focus()
        End If
        ' This check runs even when nothing was removed, so the mask controls also turn off
        ' whenever the count is already 0.
        If Automorf1.ContaSelezioniColori = 0 Then
            Button4.Visible = False
            Button14.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each source-size item sets the sampled side, ticks only its own item, persists the choice
    ''' and recomputes FattoreIFraLeDueBitmap as final side over source side. For example, 400 / 100
    ''' gives 4. The box size depends only on the final side, so a source change leaves it as it is.
    ''' </summary>
    Private Sub MenuItem36_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem36.Click
        Automorf1.ZoomSourceAreaSide = 100

        MagnificationZoomManagement()
        MenuItem36.Checked = True
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem37_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem37.Click
        Automorf1.ZoomSourceAreaSide = 150
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = True
        MenuItem38.Checked = False
        MenuItem44.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem38_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem38.Click
        Automorf1.ZoomSourceAreaSide = 200
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = True
        MenuItem44.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem44_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem44.Click
        Automorf1.ZoomSourceAreaSide = 250
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = False
        MenuItem44.Checked = True
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    ''' <summary>
    ''' Each final-size item (400, 600, 800 or 1000) resizes the magnifier box and recomputes the
    ''' ratio. For example, 1000 over a source side of 250 gives 4.
    ''' </summary>
    Private Sub MenuItem30_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem30.Click
        Automorf1.ZoomFinalAreaSide = 400
        MagnificationZoomManagement()
        MenuItem30.Checked = True
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem31_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem31.Click
        Automorf1.ZoomFinalAreaSide = 600
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = True
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem32_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem32.Click
        Automorf1.ZoomFinalAreaSide = 800
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = False
        MenuItem32.Checked = True
        MenuItem33.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    Private Sub MenuItem33_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem33.Click
        Automorf1.ZoomFinalAreaSide = 1000
        MagnificationZoomManagement()
        MenuItem30.Checked = False
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = True
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub

    ''' <summary>
    ''' Restores the default source and final sides and ticks MenuItem38 and MenuItem30. The ratio
    ''' is computed once, after both sides are set.
    ''' </summary>
    Private Sub MenuItem42_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem42.Click
        Automorf1.ZoomSourceAreaSide = Automorf1.DefaultSourceAreaSide
        MagnificationZoomManagement()
        MenuItem36.Checked = False
        MenuItem37.Checked = False
        MenuItem38.Checked = True
        MenuItem44.Checked = False
        Automorf1.ZoomFinalAreaSide = Automorf1.DefaultFinalAreaSide
        MagnificationZoomManagement()
        MenuItem30.Checked = True
        MenuItem31.Checked = False
        MenuItem32.Checked = False
        MenuItem33.Checked = False
        Automorf1.SalvaSetup()
        FattoreIFraLeDueBitmap = Automorf1.ZoomFinalAreaSide / Automorf1.ZoomSourceAreaSide
    End Sub
	
    ''' <summary>
    ''' Removes one selection and closes the gap. The colours 1 to L are copied into temporary
    ''' arrays of size L + 1, with index 0 unused, and every entry except the chosen one is written
    ''' back in order. For example, L = 4 and mask 2 keep entries 1, 3 and 4 as 1, 2 and 3, so the
    ''' count becomes 3. A number outside 1 to L keeps everything.
    ''' </summary>
    Private Sub CancellaUnaMaschera(ByVal NumeroMascheraDaCancellare As Integer)
        ' =======================================================================
        '   Il metodo consente la cancellazione di una maschera selezionata 
        '   all'interno della struttura che ricorda le selezioni di colore.
        ' ========================================================================
        Dim Counter As Integer
        Dim J As Integer
        Dim L As Integer

        Counter = 0

        'Salvo la color mask

        L = Automorf1.ContaSelezioniColori
        Dim RedColoreSelezionatoTemp(Automorf1.ContaSelezioniColori) As Integer
        Dim GreenColoreSelezionatoTemp(Automorf1.ContaSelezioniColori) As Integer
        Dim BlueColoreSelezionatoTemp(Automorf1.ContaSelezioniColori) As Integer

        ' The loops use the shared fields Automorf1.K and Automorf1.J as counters, so both end at
        ' L + 1.
        Automorf1.K = 1
        Do While Automorf1.K <= L
            RedColoreSelezionatoTemp(Automorf1.K) = Automorf1.RedColoreSelezionato(Automorf1.K)
            GreenColoreSelezionatoTemp(Automorf1.K) = Automorf1.GreenColoreSelezionato(Automorf1.K)
            BlueColoreSelezionatoTemp(Automorf1.K) = Automorf1.BlueColoreSelezionato(Automorf1.K)
            Automorf1.K = Automorf1.K + 1
        Loop
        Dim A As Int32
        Dim B As Int32
        Dim C As Int32
        ' The white-balance corrections are captured before the compaction and written back
        ' unchanged after it.
        A = Automorf1.CorrezioneBiancoRed
        B = Automorf1.CorrezioneBiancoGreen
        C = Automorf1.CorrezioneBiancoBlue

        Automorf1.J = 1
        Do While Automorf1.J <= L
            If Automorf1.J <> NumeroMascheraDaCancellare Then
                Counter = Counter + 1
                Automorf1.RedColoreSelezionato(Counter) = RedColoreSelezionatoTemp(Automorf1.J)
                Automorf1.GreenColoreSelezionato(Counter) = GreenColoreSelezionatoTemp(Automorf1.J)
                Automorf1.BlueColoreSelezionato(Counter) = BlueColoreSelezionatoTemp(Automorf1.J)
            End If

            Automorf1.J = Automorf1.J + 1
        Loop
        Automorf1.CorrezioneBiancoRed = A
        Automorf1.CorrezioneBiancoGreen = B
        Automorf1.CorrezioneBiancoBlue = C
        Automorf1.ContaSelezioniColori = Counter
        Automorf1.SaveImageData(1)
        Automorf1.UpdateImageDataWinimage(1)
        Automorf1.ColorAttivo = 1
        ConteggiaAreeTrovate(0)
    End Sub

    ''' <summary>
    ''' Label12, Label9 and Label15 have click handlers with empty bodies, so clicking those labels
    ''' does nothing.
    ''' </summary>
    Private Sub Label12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label12.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label9.Click

    End Sub

    Private Sub Label15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label15.Click

    End Sub

End Class
