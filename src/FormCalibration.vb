' Opens the calibration form and prepares its menus and layout, but only if at least one of the
' six magnification labels held in Automorf1 is set. With no label set, it shows a warning through
' Automorf1 and closes the form. Otherwise it keeps a copy of the resize percentage, sets the
' prompt strings and load-menu captions, disables or hides the older menu entries, then sizes and
' centres the form and its group boxes. It then rebuilds the six magnification menu headers from
' Automorf1.Magnification, marking the active one from FlagCalibrazioneAttiva. Text comparison
' here is case-insensitive.
Option Compare Text

Partial Friend Class FormCalibration
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Declared WithEvents so that methods with Handles clauses can receive these controls' events.
	''' </summary>
	Friend WithEvents SestoMenuDimensioneX As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
	Friend WithEvents HScroll1 As System.Windows.Forms.HScrollBar
	Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
	Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
	Friend WithEvents PrimoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
	Friend WithEvents SecondoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
	Friend WithEvents TerzoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
	Friend WithEvents QuartoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
	Friend WithEvents QuintoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
	Friend WithEvents SestoMenuImageSize As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem

#End Region

#Region " Codice inserito manualmente "

	Private Sub FormCalibration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Disattivo il layout del form per evitare continui refreshing del form stesso
		SuspendLayout()

		ContatorePuntiSegnati = 0		' contatore che arriva a 2 alla selezione dei due punti campioni blu e rosso.
		ZoomString = "+ / -  =  Zoom image"

		' non partire se non è stato impostato almeno un ingrandimento
		Dim MagnificationLoaded As Object
		Dim Contatore As Integer

		' Works as a flag: 0 means no label has been found yet. The loop does not stop at the
		' first hit, so a label only in slot 4 still sets it to 1.
		MagnificationLoaded = 0
		For Contatore = 1 To 6
			' Any non-empty label counts as set, including one made only of spaces.
			If Automorf1.Magnification(Contatore) <> "" Then
				MagnificationLoaded = 1
			End If
		Next Contatore

		If MagnificationLoaded = 0 Then
			' The message text and the button setting are assigned before ApriFormMessage is
			' called. The form then closes itself, so none of the menu setup below runs.
			Automorf1.MsgFormMessage = "WARNING: YOU MUST SET AT LEAST ONE LABEL OF MAGNIFICATION (Start " & Automorf1.Freccia & " #1 Set folders and labels)."
			Automorf1.ButtonsFormMessage = 1
			Automorf1.ApriFormMessage(1)
			Me.Close()
		Else

			' Keeps the resize percentage as it was when the form opened.
			Automorf1.MemoriaPercentageResize = Automorf1.PercentageResize

			' Modifica i testi del menu di CARICAMENTO IMMAGINI
			Dim ImageHLoadText As String = "Load image for horizontal calibration"
			Dim ImageVLoadText As String = "Load image for vertical calibration"
			HorizontalCalibrationText = " horizontal <X> axis calibration: set two points of a horizontal line"
			VerticalCalibrationText = " vertical <Y> axis calibration: set two points of a vertical line"
			' The two halves wrap a pixel count when they are joined, for example "...of this 240
			' pixel long line)".
			TestoRecordProceed1 = "Note the micron number of the line. Then press enter or mouse right button to proceed. (You will have to input the micron number of this "
			TestoRecordProceed2 = " pixel long line)."
			TestoSpostaPosizioneMarker = "     F3-F4 = Shift blue marker;  F5-F6 = Shift red marker"

			PrimoMenuCaricaH.Text = ImageHLoadText
			SecondoMenuCaricaH.Text = ImageHLoadText
			TerzoMenuCaricaH.Text = ImageHLoadText
			QuartoMenuCaricaH.Text = ImageHLoadText
			QuintoMenuCaricaH.Text = ImageHLoadText
			SestoMenuCaricaH.Text = ImageHLoadText
			PrimoMenuCaricaV.Text = ImageVLoadText
			SecondoMenuCaricaV.Text = ImageVLoadText
			TerzoMenuCaricaV.Text = ImageVLoadText
			QuartoMenuCaricaV.Text = ImageVLoadText
			QuintoMenuCaricaV.Text = ImageVLoadText
			SestoMenuCaricaV.Text = ImageVLoadText

			' Disabilito la possibilità di impostare le due calibrazioni (orizzontale e verticale assieme)
			' come avveniva nelle versioni precedenti
			PrimoMenuDimensioneX.Enabled = False
			PrimoMenuDimensioneY.Enabled = False
			SecondoMenuDimensioneX.Enabled = False
			SecondoMenuDimensioneY.Enabled = False
			TerzoMenuDimensioneX.Enabled = False
			TerzoMenuDimensioneY.Enabled = False
			QuartoMenuDimensioneX.Enabled = False
			QuartoMenuDimensioneY.Enabled = False
			QuintoMenuDimensioneX.Enabled = False
			QuintoMenuDimensioneY.Enabled = False
			SestoMenuDimensioneX.Enabled = False
			SestoMenuDimensioneY.Enabled = False
			' The image-size entries are disabled for all six magnifications in the same way as
			' the combined X/Y entries above.
			PrimoMenuImageSize.Enabled = False
			SecondoMenuImageSize.Enabled = False
			TerzoMenuImageSize.Enabled = False
			QuartoMenuImageSize.Enabled = False
			QuintoMenuImageSize.Enabled = False
			SestoMenuImageSize.Enabled = False
			' The change entries are hidden rather than disabled, so they do not appear in the
			' menus at all.
			PrimoMenuCambiaH.Visible = False
			PrimoMenuCambiaV.Visible = False
			SecondoMenuCambiaH.Visible = False
			SecondoMenuCambiaV.Visible = False
			TerzoMenuCambiaH.Visible = False
			TerzoMenuCambiaV.Visible = False
			QuartoMenuCambiaH.Visible = False
			QuartoMenuCambiaV.Visible = False
			QuintoMenuCambiaH.Visible = False
			QuintoMenuCambiaV.Visible = False
			SestoMenuCambiaH.Visible = False
			SestoMenuCambiaV.Visible = False

			' The scroll bars start hidden. MostraScrollBar shows them again.
			NascondiScrollBar()

			MenuItem56.Visible = False		' NASCONDE LA VOCE DI MENU' <Update calibration file>

			' dimensiona il form
			FormCalibrationWidth = 520
			FormCalibrationHeight = 400
			' The width must be set before the CentraLeft calls below, because CentraLeft reads
			' Me.Width.
			Me.Width = FormCalibrationWidth
			Me.Height = FormCalibrationHeight
			Me.StartPosition = FormStartPosition.CenterScreen

			' With the width at 520, a 400-wide group box gets Left = Int(260 - 200) - 3 = 57.
			GroupBox1.Left = CentraLeft(GroupBox1.Width)
			GroupBox2.Left = CentraLeft(GroupBox2.Width)
			GroupBox3.Left = CentraLeft(GroupBox3.Width)
			GroupBox4.Left = CentraLeft(GroupBox4.Width)
			GroupBox5.Left = CentraLeft(GroupBox5.Width)
			GroupBox6.Left = CentraLeft(GroupBox6.Width)

			' Rebuilds the magnification headers before SetMenuFlags runs.
			UpdateMagnificationMenusFormCalibration()

			SetMenuFlags()

			' GRAFICA
			If Automorf1.FlagCalibrazioneAttiva Then
				' FlagCalibrazioneAttiva is used both as a truth test and as an index: any
				' non-zero value picks that slot's label, e.g. 3 gives Magnification(3) in the
				' title.
				Me.Text = Automorf1.TitoloSinteticoProgramma & "  -  calibration: " & Automorf1.Magnification(Automorf1.FlagCalibrazioneAttiva)
			Else
				Me.Text = "Calibration"
			End If

			' Resets the traced-line state each time the form loads.
			Automorf1.LineaTracciata = 0
			SettaColoriFormCalibration()
			' Hides every group box first, so that DisplayGroupBox starts from a clean state.
			HideGroupBox()
			DisplayGroupBox()

			' Attivo il layout del form che era stato disattivato in precedenza

			ResumeLayout()

		End If

	End Sub

	''' <summary>
	''' Returns a Left value that centres a control of the given width on the form's current width,
	''' shifted 3 pixels to the left.
	''' </summary>
	Private Function CentraLeft(ByVal LarghezzaInput As Integer) As Integer

		Dim CentraLeftOutput As Integer

		' Int drops the fraction. For example, a width of 301 on a 520 form gives Int(260 - 150.5)
		' - 3 = 109 - 3 = 106.
		CentraLeftOutput = Int(Me.Width / 2 - LarghezzaInput / 2) - 3

		Return CentraLeftOutput

	End Function

	''' <summary>
	''' Hides both scroll bars. MostraScrollBar is its counterpart.
	''' </summary>
	Private Sub NascondiScrollBar()
		HScroll1.Visible = False
		VScroll1.Visible = False
	End Sub

	Private Sub MostraScrollBar()
		HScroll1.Visible = True
		VScroll1.Visible = True
	End Sub

	''' <summary>
	''' Hides MenuItem1 and MenuItem33 together. MostraItemMenuForm shows the same pair again.
	''' </summary>
	Private Sub NascondiItemMenuForm()
		MenuItem1.Visible = False
		MenuItem33.Visible = False
	End Sub

	Private Sub MostraItemMenuForm()
		MenuItem1.Visible = True
		MenuItem33.Visible = True
	End Sub

	''' <summary>
	''' Sets each of the six top menus from its magnification label: a set label becomes the caption
	''' and the menu is enabled, while an empty one gets the "Not set" text and the menu is
	''' disabled. The active magnification is then wrapped in asterisks, and ImpostaAttivazioneMenu
	''' is called last.
	''' </summary>
	Private Sub UpdateMagnificationMenusFormCalibration()

		' AGGIORNA LE INTESTAZIONI DEI VARI MENU' DI CARICAMENTO IMMAGINI PER OGNI INGRANDIMENTO

		Dim LabelNotSetText As String = "Not set (first you need to add a magnification in <Set folders and labels> form)"

		' Each slot from 1 to 6 is handled the same way, so menus for unset magnifications cannot
		' be opened.
		If Automorf1.Magnification(1) <> "" Then
			PrimoMenu.Text = Automorf1.Magnification(1)
			PrimoMenu.Enabled = True
		Else
			PrimoMenu.Text = LabelNotSetText
			PrimoMenu.Enabled = False
		End If

		If Automorf1.Magnification(2) <> "" Then
			SecondoMenu.Text = Automorf1.Magnification(2)
			SecondoMenu.Enabled = True
		Else
			SecondoMenu.Text = LabelNotSetText
			SecondoMenu.Enabled = False
		End If

		If Automorf1.Magnification(3) <> "" Then
			TerzoMenu.Text = Automorf1.Magnification(3)
			TerzoMenu.Enabled = True
		Else
			TerzoMenu.Text = LabelNotSetText
			TerzoMenu.Enabled = False
		End If

		If Automorf1.Magnification(4) <> "" Then
			QuartoMenu.Text = Automorf1.Magnification(4)
			QuartoMenu.Enabled = True
		Else
			QuartoMenu.Text = LabelNotSetText
			QuartoMenu.Enabled = False
		End If

		If Automorf1.Magnification(5) <> "" Then
			QuintoMenu.Text = Automorf1.Magnification(5)
			QuintoMenu.Enabled = True
		Else
			QuintoMenu.Text = LabelNotSetText
			QuintoMenu.Enabled = False
		End If

		If Automorf1.Magnification(6) <> "" Then
			SestoMenu.Text = Automorf1.Magnification(6)
			SestoMenu.Enabled = True
		Else
			SestoMenu.Text = LabelNotSetText
			SestoMenu.Enabled = False
		End If

		' SCRIVE AL LATO DELL INTESTAZIONE IL VALORE DELL'INGRANDIMENTO ATTUALE

		Select Case Automorf1.FlagCalibrazioneAttiva
			' Overwrites the caption set above for the active slot, e.g. flag 2 with label "10x"
			' gives "* 10x *". A flag of 0 matches no case, so no menu is marked.
			Case 1
				PrimoMenu.Text = "* " & Automorf1.Magnification(1) & " *"
			Case 2
				SecondoMenu.Text = "* " & Automorf1.Magnification(2) & " *"
			Case 3
				TerzoMenu.Text = "* " & Automorf1.Magnification(3) & " *"
			Case 4
				QuartoMenu.Text = "* " & Automorf1.Magnification(4) & " *"
			Case 5
				QuintoMenu.Text = "* " & Automorf1.Magnification(5) & " *"
			Case 6
				SestoMenu.Text = "* " & Automorf1.Magnification(6) & " *"
		End Select

		' Imposta l'attivazione / disattivazione del Menu alla variabile di Calibrazione
		ImpostaAttivazioneMenu()

	End Sub

#End Region

End Class
