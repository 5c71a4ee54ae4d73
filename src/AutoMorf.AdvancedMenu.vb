' Menu handlers of the main form: one builds the full help text and puts it on the clipboard,
' others switch groups of exclusive options, open modal dialogs and edit numeric settings.
' Handlers and dialogs communicate only through shared variables: a handler fills inputs such as
' TitoloFormSlider, ValMinFormSlider, MIBLabel or TipoSelezioneFormProc, hides this form, shows
' the dialog modally, then reads outputs such as OutputFlagFormSlider, ValueFormSlider or
' MIBOutputValue. Most setting changes are written at once with SalvaSetup. The renaming and
' wizard entries first require at least one magnification label and a completed calibration.
Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Drawing
Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class AutoMorf

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each section is a heading line followed by the lines of its help array. The lines are joined
    ''' with single spaces into one paragraph, and a blank line closes the section. Each loop starts
    ''' at index 1, so element 0 of every array is never copied. For example, {"", "Open", "files."}
    ''' gives "Open files. " plus CRLF CRLF. If an array holds only element 0, UBound is 0 and the
    ''' section is just its heading.
    ''' </summary>
    Private Sub MenuItem190_Click(sender As Object, e As System.EventArgs) Handles MenuItem190.Click

        Dim Cont As Integer

        Dim HelpText As String = ""
        ' CR+LF, the Windows line break, used between heading and body and twice between sections.
        Dim aCapo As String = Chr(13) & Chr(10)

        HelpText = "PRELIMINARY TEST OF GRAPHICS FILES" & aCapo
        Dim QQQQQ() As String = PRELIMINARY_TEST_HELP()
        For Cont = 1 To UBound(QQQQQ)
            HelpText = HelpText & QQQQQ(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "APPLICATION FEATURES" & aCapo
        Dim AAAAA() As String = APPLICATION_FEATURES_HELP()
        For Cont = 1 To UBound(AAAAA)
            HelpText = HelpText & AAAAA(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "SPECIFICATIONS" & aCapo
        Dim RRRRR() As String = SPECIFICATIONS_HELP()
        For Cont = 1 To UBound(RRRRR)
            HelpText = HelpText & RRRRR(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "IMAGE CAPTURE OVERVIEW" & aCapo
        Dim SSSSS() As String = IMAGE_CAPTURE_OVERVIEW_HELP()
        For Cont = 1 To UBound(SSSSS)
            HelpText = HelpText & SSSSS(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        ' The activation section is included only while FlagJumpCheckActivation is False. All
        ' other sections are always present.
        If FlagJumpCheckActivation = False Then
            HelpText = HelpText & "ENABLE ANALYSIS" & aCapo
            Dim BBBBB() As String = ACTIVATION_HELP()
            For Cont = 1 To UBound(BBBBB)
                HelpText = HelpText & BBBBB(Cont) & " "
            Next Cont
            HelpText = HelpText & aCapo & aCapo
        End If


        HelpText = HelpText & "FIRST STEPS" & aCapo
        Dim CCCCC() As String = FIRST_STEPS_HELP()
        For Cont = 1 To UBound(CCCCC)
            HelpText = HelpText & CCCCC(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "WORKFLOW" & aCapo
        Dim DDDDD() As String = WORKFLOW_HELP()
        For Cont = 1 To UBound(DDDDD)
            HelpText = HelpText & DDDDD(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "ANALYSIS" & aCapo
        Dim PPPPP() As String = GLOBAL_ANALYSIS_HELP()
        For Cont = 1 To UBound(PPPPP)
            HelpText = HelpText & PPPPP(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "PRELIMINARY SETTINGS" & aCapo
        Dim EEEEE() As String = PRELIMINARY_SETTINGS_HELP()
        For Cont = 1 To UBound(EEEEE)
            HelpText = HelpText & EEEEE(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "CALIBRATION" & aCapo
        Dim FFFFF() As String = CALIBRATION_HELP()
        For Cont = 1 To UBound(FFFFF)
            HelpText = HelpText & FFFFF(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo


        HelpText = HelpText & "IMAGE CAPTURE: AUTOMATED PROCESSING" & aCapo
        Dim KKKKK() As String = AUTOMATED_RENAMING_HELP()
        For Cont = 1 To UBound(KKKKK)
            HelpText = HelpText & KKKKK(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "IMAGE CAPTURE: MANUAL PROCESSING" & aCapo
        Dim LLLLL() As String = MANUAL_RENAMING_HELP()
        For Cont = 1 To UBound(LLLLL)
            HelpText = HelpText & LLLLL(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "IMAGE CAPTURE: CAPTURE WIZARD" & aCapo
        Dim TTTTT() As String = CAPTURE_WIZARD_HELP()
        For Cont = 1 To UBound(TTTTT)
            HelpText = HelpText & TTTTT(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "BATCH ANALYSIS VS VISUAL ANALYSIS" & aCapo
        Dim XXXXX() As String = BATCH_VS_VISUAL_HELP()
        For Cont = 1 To UBound(XXXXX)
            HelpText = HelpText & XXXXX(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "VISUAL ANALYSIS" & aCapo
        Dim UUUUU() As String = VISUAL_ANALYSIS_HELP()
        For Cont = 1 To UBound(UUUUU)
            HelpText = HelpText & UUUUU(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "A.O.I." & aCapo
        Dim IIIII() As String = FORMAOI_HELP()
        For Cont = 1 To UBound(IIIII)
            HelpText = HelpText & IIIII(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "LOCATION OF FILES" & aCapo
        Dim GGGGG() As String = FILES_HELP()
        For Cont = 1 To UBound(GGGGG)
            HelpText = HelpText & GGGGG(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        HelpText = HelpText & "LEGAL STATEMENT" & aCapo
        Dim MMMMM() As String = LEGAL_STATEMENT_HELP()
        For Cont = 1 To UBound(MMMMM)
            HelpText = HelpText & MMMMM(Cont) & " "
        Next Cont
        HelpText = HelpText & aCapo & aCapo

        ' SetDataObject is called without the copy argument, so the data stays on the clipboard
        ' only while this application runs. That is why the message below asks the user to paste
        ' before closing.
        Dim DataObj As New DataObject()
        DataObj.SetData(DataFormats.Text, (HelpText))
        Clipboard.SetDataObject(DataObj)

        MsgBox("Help has been copied to Windows clipboard." & Chr(10) & "Paste it into a word editor (e.g. Word or WordPad) before closing " & ProgramGlobalString & ".")

    End Sub

    ''' <summary>
    ''' Applies the shared background color, stored as an OLE color value, and puts the check mark
    ''' on the menu item matching FlagIlluminazione. A value other than 1 or 2 leaves both check
    ''' marks unchanged.
    ''' </summary>
    Public Sub SettaColoriFormAutomorf()

        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Select Case FlagIlluminazione
            Case 1
                MenuItem170.Checked = True
                MenuItem171.Checked = False
            Case 2
                MenuItem170.Checked = False
                MenuItem171.Checked = True
        End Select

        ' Lets pending window messages, such as the repaint for the new color, run before
        ' returning.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub AutoMorf_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged

    End Sub

    ''' <summary>
    ''' Items 228, 229 and 238 form one exclusive group for FlagLayerMaskCleaning, with values 0, 1
    ''' and 2. Each handler checks its own item, clears the other two and saves the choice.
    ''' </summary>
    Private Sub MenuItem228_Click(sender As Object, e As System.EventArgs) Handles MenuItem228.Click

        FlagLayerMaskCleaning = 0
        MenuItem228.Checked = True
        MenuItem229.Checked = False
        MenuItem238.Checked = False
        SalvaSetup()

    End Sub

    Private Sub MenuItem229_Click(sender As Object, e As System.EventArgs) Handles MenuItem229.Click

        FlagLayerMaskCleaning = 1
        MenuItem228.Checked = False
        MenuItem229.Checked = True
        MenuItem238.Checked = False
        SalvaSetup()

    End Sub

    Private Sub MenuItem238_Click(sender As Object, e As System.EventArgs) Handles MenuItem238.Click

        FlagLayerMaskCleaning = 2
        MenuItem228.Checked = False
        MenuItem229.Checked = False
        MenuItem238.Checked = True
        SalvaSetup()

    End Sub

    ''' <summary>
    ''' Shared entry to the RenameFiles dialog, with the same guards as MenuItem215_Click.
    ''' SelectionType reaches the dialog only through RenameFilesFormType.
    ''' </summary>
    Private Sub FullClassicRenameFiles(ByVal SelectionType As Integer)

        Dim Cont As Integer
        Dim Errore As Byte

        ' Here Errore = 1 means "a label was found". It stays 0 only when all six magnification
        ' labels are empty. For example, if only Magnification(3) is set, the check passes.
        Errore = 0
        For Cont = 1 To 6
            If Magnification(Cont) <> "" Then
                Errore = 1
            End If
        Next Cont
        If Errore = 0 Then

            MsgFormMessage = "WARNING: YOU MUST SET LABELS OF MAGNIFICATIONS (Start " & Freccia & " #1 Set folders and labels)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        If FlagCalibrazioneAttiva = 0 Then
            Beep()
            MsgActivateCalibration()

            Exit Sub

        End If

        ' The active calibration number (1 to 6) selects its PixelXCalN/PixelYCalN pair, and both
        ' values must be nonzero. A flag outside 1 to 6 matches no Case, so Errore stays 0 and the
        ' "complete calibration" warning is shown.
        Errore = 0
        Select Case FlagCalibrazioneAttiva
            Case 1
                If PixelXCal1 <> 0 And PixelYCal1 <> 0 Then
                    Errore = 1
                End If
            Case 2
                If PixelXCal2 <> 0 And PixelYCal2 <> 0 Then
                    Errore = 1
                End If
            Case 3
                If PixelXCal3 <> 0 And PixelYCal3 <> 0 Then
                    Errore = 1
                End If
            Case 4
                If PixelXCal4 <> 0 And PixelYCal4 <> 0 Then
                    Errore = 1
                End If
            Case 5
                If PixelXCal5 <> 0 And PixelYCal5 <> 0 Then
                    Errore = 1
                End If
            Case 6
                If PixelXCal6 <> 0 And PixelYCal6 <> 0 Then
                    Errore = 1
                End If
        End Select
        If Errore = 0 Then

            MsgFormMessage = "WARNING: YOU MUST COMPLETE CALIBRATION"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        ' The main form is hidden while the modal dialog is open and shown again afterwards.
        Visible = False
        RenameFilesFormType = SelectionType
        ' A new RenameFiles instance is built on each pass. If the dialog closes with
        ' FlagForceReloadForm set, the flag is cleared and a fresh instance is shown. Clearing it
        ' first is what lets the loop end on the next normal close.
        Do
            Dim FormCorrente As New RenameFiles

            FormCorrente.ShowDialog()
            If FlagForceReloadForm = True Then
                FlagForceReloadForm = False
            Else
                Exit Do
            End If
        Loop
        Visible = True

    End Sub

    ''' <summary>
    ''' Opens the capture wizard after the same label and calibration checks used by
    ''' FullClassicRenameFiles.
    ''' </summary>
    Private Sub MenuItem215_Click(sender As Object, e As System.EventArgs) Handles MenuItem215.Click

        Dim Cont As Integer
        Dim Errore As Byte

        Errore = 0
        For Cont = 1 To 6
            If Magnification(Cont) <> "" Then
                Errore = 1
            End If
        Next Cont
        If Errore = 0 Then

            MsgFormMessage = "WARNING: YOU MUST SET LABELS OF MAGNIFICATIONS (Start " & Freccia & " #1 Set folders and labels)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        If FlagCalibrazioneAttiva = 0 Then
            Beep()
            MsgActivateCalibration()

            Exit Sub

        End If

        Errore = 0
        Select Case FlagCalibrazioneAttiva
            Case 1
                If PixelXCal1 <> 0 And PixelYCal1 <> 0 Then
                    Errore = 1
                End If
            Case 2
                If PixelXCal2 <> 0 And PixelYCal2 <> 0 Then
                    Errore = 1
                End If
            Case 3
                If PixelXCal3 <> 0 And PixelYCal3 <> 0 Then
                    Errore = 1
                End If
            Case 4
                If PixelXCal4 <> 0 And PixelYCal4 <> 0 Then
                    Errore = 1
                End If
            Case 5
                If PixelXCal5 <> 0 And PixelYCal5 <> 0 Then
                    Errore = 1
                End If
            Case 6
                If PixelXCal6 <> 0 And PixelYCal6 <> 0 Then
                    Errore = 1
                End If
        End Select
        If Errore = 0 Then

            MsgFormMessage = "WARNING: YOU MUST COMPLETE CALIBRATION"
            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        Errore = CaricaAbMagnificationFile()

        ' The four per-site image counters are zeroed before the wizard opens, so each run starts
        ' counting from nothing.
        NumeroImmaginiSito1Wizard = 0
        NumeroImmaginiSito2Wizard = 0
        NumeroImmaginiSito3Wizard = 0
        NumeroImmaginiSito4Wizard = 0

        Visible = False
        ' This is the same reload loop as in FullClassicRenameFiles: each pass shows a new
        ' FormWizard1 while FlagForceReloadForm comes back True.
        Do
            Dim FormCorrente As New FormWizard1

            FormCorrente.ShowDialog()
            If FlagForceReloadForm = True Then
                FlagForceReloadForm = False
            Else
                Exit Do
            End If
        Loop
        Visible = True

    End Sub

    ''' <summary>
    ''' Turns file checks off for this session after a confirmation. Neither this handler nor
    ''' MenuItem245_Click calls SalvaSetup.
    ''' </summary>
    Private Sub MenuItem244_Click(sender As Object, e As System.EventArgs) Handles MenuItem244.Click

        Dim MsgText1 As String
        Dim MsgText2 As String
        Dim MsgText3 As String
        Dim MsgText4 As String

        MsgText1 = "WARNING: ARE YOU SURE TO REMOVE ALL FILE CHECKS?"
        MsgText2 = "(THE CONTROLS WILL BE AUTOMATICALLY RESTORED AT PROGRAM RESTART)"
        MsgText3 = "INFO: FILE CHECKS CONTROL THE SIZE OF FILES AND THE MATCHING OF"
        MsgText4 = "CALIBRATION DATA WITH THE CHARACTERISTICS OF GRAPHICS FILES"

        ' Each pair of Chr(10) leaves a blank line between the four parts of the message.
        MsgFormMessage = MsgText1 & Chr(10) & Chr(10) & MsgText2 & Chr(10) & Chr(10) & MsgText3 & Chr(10) & Chr(10) & MsgText4
        ButtonsFormMessage = 11
        ApriFormMessage(1)
        ' A response of 2 returns before any flag or check mark changes.
        If ResponseFormMessage = 2 Then

            Exit Sub

        End If

        FlagAdministratorEnabled_1 = True
        FlagEnabledFileCheck = 0

        MenuItem244.Checked = True
        MenuItem245.Checked = False

    End Sub

    ''' <summary>
    ''' Restores file checks and the matching check marks. This reverses MenuItem244_Click and needs
    ''' no confirmation.
    ''' </summary>
    Private Sub MenuItem245_Click(sender As Object, e As System.EventArgs) Handles MenuItem245.Click

        FlagAdministratorEnabled_1 = False
        FlagEnabledFileCheck = 1
        MenuItem244.Checked = False
        MenuItem245.Checked = True

    End Sub

    ''' <summary>
    ''' Items 242, 243 and 142 select FlagAutomaticAnalysisSpeed 0, 1 or 2. Only speed 2 sets
    ''' FlagIsolaRegioniType to 1. Speeds 1 and 2 also call SetLoopLightness before saving, but
    ''' speed 0 does not.
    ''' </summary>
    Private Sub MenuItem242_Click(sender As Object, e As System.EventArgs) Handles MenuItem242.Click

        FlagAutomaticAnalysisSpeed = 0
        MenuItem242.Checked = True
        MenuItem243.Checked = False
        MenuItem142.Checked = False
        FlagIsolaRegioniType = 0

        SalvaSetup()

    End Sub

    Private Sub MenuItem243_Click(sender As Object, e As System.EventArgs) Handles MenuItem243.Click

        FlagAutomaticAnalysisSpeed = 1
        MenuItem242.Checked = False
        MenuItem243.Checked = True
        MenuItem142.Checked = False
        FlagIsolaRegioniType = 0

        SetLoopLightness()
        SalvaSetup()

    End Sub

    Private Sub MenuItem142_Click(sender As Object, e As System.EventArgs) Handles MenuItem142.Click

        FlagAutomaticAnalysisSpeed = 2
        MenuItem242.Checked = False
        MenuItem243.Checked = False
        MenuItem142.Checked = True
        FlagIsolaRegioniType = 1

        SetLoopLightness()
        SalvaSetup()

    End Sub

    ''' <summary>
    ''' Both image folders must be non-blank after trimming, otherwise a warning is shown and
    ''' FormProc is not opened. MenuItem41_Click is identical except that it passes selection type 5
    ''' instead of 4.
    ''' </summary>
    Private Sub MenuItem39_Click(sender As Object, e As System.EventArgs) Handles MenuItem39.Click

        If Trim(PathFilesImmagini) = "" Or Trim(PathImmaginiAcquisite) = "" Then

            Beep()

            MsgFormMessage = "WARNING: SETTINGS ARE INCOMPLETE  " & ApreComando & "Start " & Freccia & " #1 Set folders and labels" & ChiudeComando

            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        ' IdentificativoProgramma and TipoSelezioneFormProc are set before the form is created, so
        ' FormProc can read them as its inputs.
        Visible = False
        IdentificativoProgramma = "M"
        TipoSelezioneFormProc = 4
        Dim FormCorrente As New FormProc

        FormCorrente.ShowDialog()
        Visible = True

    End Sub

    Private Sub MenuItem41_Click(sender As Object, e As System.EventArgs) Handles MenuItem41.Click

        If Trim(PathFilesImmagini) = "" Or Trim(PathImmaginiAcquisite) = "" Then

            Beep()
            MsgFormMessage = "WARNING: SETTINGS ARE INCOMPLETE  " & ApreComando & "Start " & Freccia & " #1 Set folders and labels" & ChiudeComando

            ButtonsFormMessage = 1
            ApriFormMessage(1)

            Exit Sub

        End If

        Visible = False
        IdentificativoProgramma = "M"
        TipoSelezioneFormProc = 5
        Dim FormCorrente As New FormProc

        FormCorrente.ShowDialog()
        Visible = True

    End Sub

    ''' <summary>
    ''' Opens the color-choice form in mode 0. MenuItem236_Click opens the same form in mode 1.
    ''' </summary>
    Private Sub MenuItem230_Click(sender As Object, e As System.EventArgs) Handles MenuItem230.Click


        Visible = False
        TipoSceltaModificaColori = 0
        Dim FormCorrente As New FormSceltaModificaColori

        FormCorrente.ShowDialog()

        Visible = True

    End Sub

    Private Sub MenuItem236_Click(sender As Object, e As System.EventArgs) Handles MenuItem236.Click


        Visible = False
        TipoSceltaModificaColori = 1
        Dim FormCorrente As New FormSceltaModificaColori

        FormCorrente.ShowDialog()
        Visible = True

    End Sub

    ''' <summary>
    ''' The item is checked even when isInstalled returns False, so the check mark shows that the
    ''' user chose Excel, not that Excel was found.
    ''' </summary>
    Private Sub MenuItem250_Click(sender As Object, e As System.EventArgs) Handles MenuItem250.Click

        MenuItem250.Checked = True
        MenuItem251.Checked = False

        FlagPresenzaInstallazioneExcel = isInstalled(MSApp.Excel)

    End Sub

    ''' <summary>
    ''' Turns Excel use off, whatever is installed.
    ''' </summary>
    Private Sub MenuItem251_Click(sender As Object, e As System.EventArgs) Handles MenuItem251.Click

        MenuItem250.Checked = False
        MenuItem251.Checked = True
        FlagPresenzaInstallazioneExcel = False

    End Sub

    ''' <summary>
    ''' If the dialog sets FlagForceEnd, the main form is closed and End stops the process at once,
    ''' so the form is never made visible again.
    ''' </summary>
    Private Sub MenuItem188_Click_1(sender As Object, e As System.EventArgs) Handles MenuItem188.Click

        Visible = False
        Dim FormCorrente As New FormUniLabel


        FormCorrente.ShowDialog()
        If FlagForceEnd = True Then
            Me.Close()
            End
        End If
        Visible = True


    End Sub

    ''' <summary>
    ''' Reloads calibration data, opens the calibration form, and afterwards brings menus and
    ''' analysis settings into line with the result.
    ''' </summary>
    Private Sub MenuItem187_Click_1(sender As Object, e As System.EventArgs) Handles MenuItem187.Click

        CaricaCalibrazione()
        Visible = False
        Dim FormCorrente As New FormCalibration

        FormCorrente.ShowDialog()
        Visible = True

        ' With no active calibration, the title shows the activation message, item 226 is checked
        ' and the six calibration items are cleared.
        If FlagCalibrazioneAttiva = 0 Then
            Me.Text = TitoloEstesoProgramma & MessageAppActivation

            MenuItem226.Checked = True
            MenuItem66.Checked = False
            MenuItem72.Checked = False
            MenuItem78.Checked = False
            MenuItem84.Checked = False
            MenuItem90.Checked = False
            MenuItem96.Checked = False
        End If

        ' Fast analysis is allowed only when FlagIngrandimentoMinoreDiDieci is False and
        ' FlagCromogeno is 0. In every other case, speed and region type are forced to 0 and the
        ' three speed items are disabled. Only the magnification branch saves at this point; the
        ' chromogen branch relies on the save further down.
        If FlagIngrandimentoMinoreDiDieci = True Then
            FlagAutomaticAnalysisSpeed = 0
            FlagIsolaRegioniType = 0
            MenuItem242.Enabled = False
            MenuItem243.Enabled = False
            MenuItem142.Enabled = False
            SalvaSetup()
        Else
            If FlagCromogeno = 0 Then
                MenuItem242.Enabled = True
                MenuItem243.Enabled = True
                MenuItem142.Enabled = True
            Else
                FlagAutomaticAnalysisSpeed = 0
                FlagIsolaRegioniType = 0
                MenuItem242.Enabled = False
                MenuItem243.Enabled = False
                MenuItem142.Enabled = False
            End If
        End If
        SetLoopHueSaturation()
        ' The check marks are rebuilt from FlagAutomaticAnalysisSpeed, and FlagIsolaRegioniType is
        ' set to match it. For example, speed 2 with a small magnification was forced to 0 above,
        ' so item 242 ends up checked with region type 0.
        MenuItem242.Checked = False
        MenuItem243.Checked = False
        MenuItem142.Checked = False
        Select Case FlagAutomaticAnalysisSpeed
            Case 0
                MenuItem242.Checked = True
                FlagIsolaRegioniType = 0
            Case 1
                MenuItem243.Checked = True
                FlagIsolaRegioniType = 0
            Case 2
                MenuItem142.Checked = True
                FlagIsolaRegioniType = 1
        End Select
        SalvaSetup()
        ' Rebuilds the main form with the updated calibration state.
        CaricaAutomorf(e)

    End Sub

    ''' <summary>
    ''' FormSlider protocol: set the title, range, current value and reset value, then show the
    ''' slider. OutputFlagFormSlider = 1 means the returned ValueFormSlider is stored and saved, and
    ''' 0 means nothing changes. This slider edits the maximum width of renamed images, from 2048 to
    ''' 20480 pixels, with 2048 as the reset value.
    ''' </summary>
    Private Sub MenuItem248_Click(sender As Object, e As System.EventArgs) Handles MenuItem248.Click

        TitoloFormSlider = "Maximum width of images of renamed files (no. of pixels)"

        ValMinFormSlider = 2048
        ValMaxFormSlider = 20480

        ValueFormSlider = CutOffLarghezzaRidimensionamento
        ResetValueFormSlider = 2048
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
            Case 1
                CutOffLarghezzaRidimensionamento = ValueFormSlider
                SalvaSetup()
        End Select


    End Sub

    Private Sub MenuItem43_Click(sender As Object, e As System.EventArgs) Handles MenuItem43.Click


        ' The color-picking square can be set from 2 to 10 pixels, and reset returns it to
        ' DefaultPointSquare.
        TitoloFormSlider = "Color selection area size (No. of pixel)"

        ValMinFormSlider = 2
        ValMaxFormSlider = 10
        ValueFormSlider = PointSquareGlob
        ResetValueFormSlider = DefaultPointSquare
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
            Case 1
                PointSquareGlob = ValueFormSlider
                SalvaSetup()
        End Select


    End Sub

    Private Sub _VCheck_3_Click(sender As Object, e As System.EventArgs) Handles _VCheck_3.Click


        ' The distance that closes a profile automatically can be set from 1 to 20 pixels, and
        ' reset returns it to 12.
        TitoloFormSlider = "Minimum distance for automatic closing of profile (no. of pixels)"

        ValMinFormSlider = 1
        ValMaxFormSlider = 20
        ValueFormSlider = DistanzaChiusuraCerchio
        ResetValueFormSlider = 12
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
            Case 1
                DistanzaChiusuraCerchio = ValueFormSlider
                SalvaSetup()
        End Select


    End Sub

    ''' <summary>
    ''' MyInputBox protocol: the label and the current value go in through MIBLabel and MIBDefValue.
    ''' After the dialog, FlagMIBResetAction or MIBOutputValue tells which outcome happened.
    ''' </summary>
    Private Sub MenuItem224_Click(sender As Object, e As System.EventArgs) Handles MenuItem224.Click

        Dim ValoreInput As String
        Dim Valore As Single

        MIBLabel = "Set the minimum value of the area of a single detected lymphocyte (" & MicronChar & PotenzaChar & ")"
        ' Str puts a leading space before non-negative numbers, so Trim removes it before the
        ' value is shown as the default text.
        MIBDefValue = Trim(Str(LymphocyteRangeMin))
        FlagMIBResetIsVisible = True
        Dim FormCorrente As New MyInputBox

        FormCorrente.ShowDialog()

        ' Reset takes priority: the default is stored and saved, and any typed text is ignored.
        If FlagMIBResetAction = True Then
            LymphocyteRangeMin = DefaultLymphocyteRangeMin
            SalvaSetup()

            Exit Sub
        End If

        ValoreInput = MIBOutputValue
        ' An empty result leaves the setting unchanged.
        If ValoreInput = "" Then
            Exit Sub
        End If

        Valore = MyVal(ValoreInput)
        ' Accepted values lie between MinValueRangeLymphocyteArea and MaxValueRangeLymphocyteArea,
        ' both limits included. Anything outside only beeps and keeps the old value.
        If Valore < MinValueRangeLymphocyteArea Or Valore > MaxValueRangeLymphocyteArea Then
            Beep()

            Exit Sub
        End If

        LymphocyteRangeMin = Valore
        SalvaSetup()

    End Sub

    ''' <summary>
    ''' Same input steps and limits as MenuItem224_Click, applied to the upper bound of the
    ''' lymphocyte area.
    ''' </summary>
    Private Sub MenuItem225_Click(sender As Object, e As System.EventArgs) Handles MenuItem225.Click

        Dim ValoreInput As String
        Dim Valore As Single

        MIBLabel = "Set the maximum value of the area of a single detected lymphocyte (" & MicronChar & PotenzaChar & ")"
        MIBDefValue = Trim(Str(LymphocyteRangeMax))
        FlagMIBResetIsVisible = True
        Dim FormCorrente As New MyInputBox

        FormCorrente.ShowDialog()

        If FlagMIBResetAction = True Then
            LymphocyteRangeMax = DefaultLymphocyteRangeMax
            SalvaSetup()

            Exit Sub
        End If

        ValoreInput = MIBOutputValue
        If ValoreInput = "" Then
            Exit Sub
        End If

        Valore = MyVal(ValoreInput)
        If Valore < MinValueRangeLymphocyteArea Or Valore > MaxValueRangeLymphocyteArea Then
            Beep()

            Exit Sub
        End If

        LymphocyteRangeMax = Valore
        SalvaSetup()

    End Sub

    ''' <summary>
    ''' Whatever happens in the dialog, the three positive-selection RGB ranges and both fine-tuning
    ''' values are set back to their defaults and saved.
    ''' </summary>
    Private Sub MenuItem258_Click(sender As Object, e As System.EventArgs) Handles MenuItem258.Click

        Visible = False
        Dim FormCorrente As New FormSceltaBaseColori

        FormCorrente.ShowDialog()

        Visible = True
        RangeSelezionePositivaRed = DefaultRangeSelezionePositivaRed
        RangeSelezionePositivaGreen = DefaultRangeSelezionePositivaGreen
        RangeSelezionePositivaBlue = DefaultRangeSelezionePositivaBlue
        ColorFineTuningAA = DefaultColorFineTuningAA
        ColorFineTuningBB = DefaultColorFineTuningBB
        SalvaSetup()

    End Sub

    Private Sub MenuItem260_Click(sender As Object, e As System.EventArgs) Handles MenuItem260.Click

        TitoloFormSlider = "Differentiated threshold: cellular density range"

        ValMinFormSlider = 0
        ' The slider maximum is capped at 32000. For example, a cutoff of 50000 gives a maximum of
        ' 32000, while 20000 is used as it is.
        If CutOffDensitàMassimaCelluleTrovate > 32000 Then
            ValMaxFormSlider = 32000
        Else
            ValMaxFormSlider = CutOffDensitàMassimaCelluleTrovate
        End If
        ValueFormSlider = CutOffDensitàMassimaElabComposita
        ResetValueFormSlider = DefaultCutOffDensitàMassimaElabComposita
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
            Case 1
                CutOffDensitàMassimaElabComposita = ValueFormSlider
                SalvaSetup()
        End Select


    End Sub

    ''' <summary>
    ''' Percentage slider from 0 to 100, following the same protocol as the other FormSlider
    ''' handlers.
    ''' </summary>
    Private Sub MenuItem259_Click(sender As Object, e As System.EventArgs) Handles MenuItem259.Click

        TitoloFormSlider = "Differentiated threshold: RGB range percentage"

        ValMinFormSlider = 0
        ValMaxFormSlider = 100
        ValueFormSlider = PercentageElabComposita
        ResetValueFormSlider = DefaultPercentageElabComposita
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
            Case 1
                PercentageElabComposita = ValueFormSlider
                SalvaSetup()
        End Select


    End Sub

    ''' <summary>
    ''' Unlike the other sliders, output 0 returns early, so GestioneCheckPresets runs only after a
    ''' saved change or after any output value other than 0 or 1.
    ''' </summary>
    Private Sub MenuItem237_Click(sender As Object, e As System.EventArgs) Handles MenuItem237.Click


        TitoloFormSlider = "Differentiated threshold: RGB range maximum value"

        ValMinFormSlider = 0
        ValMaxFormSlider = 128
        ValueFormSlider = StartRangeSelezionePositivaElabComposita
        ResetValueFormSlider = DefaultStartRangeSelezionePositivaElabComposita
        Visible = False
        Dim FormCorrente As New FormSlider

        FormCorrente.ShowDialog()
        Visible = True

        Select Case OutputFlagFormSlider
            Case 0
                Exit Sub
            Case 1
                StartRangeSelezionePositivaElabComposita = ValueFormSlider
                SalvaSetup()
        End Select

        GestioneCheckPresets()


    End Sub

    ''' <summary>
    ''' Shows the A.O.I. help in the message form. It uses the same array as the clipboard help,
    ''' also skipping element 0, but puts each line on its own line instead of joining them with
    ''' spaces.
    ''' </summary>
    Private Sub MenuItem262_Click(sender As Object, e As System.EventArgs) Handles MenuItem262.Click

        Dim Cont As Integer
        Dim AppString() As String = FORMAOI_HELP()
        Dim Riga As String = Chr(13) & Chr(10)


        ' The array is passed to MyCommonJustifyHelpText before its lines are joined into the
        ' message.
        MyCommonJustifyHelpText(AppString)

        Visible = False
        MsgFormMessage = ""
        For Cont = 1 To UBound(AppString)

            MsgFormMessage = MsgFormMessage & AppString(Cont) & Riga

        Next

        ButtonsFormMessage = 255

        ApriFormMessage(1)

        Visible = True

    End Sub

    ''' <summary>
    ''' Selects detection algorithm 1 and hides items 260 and 263, the density threshold slider
    ''' among them, then saves the choice.
    ''' </summary>
    Private Sub MenuItem256_Click(sender As Object, e As System.EventArgs) Handles MenuItem256.Click

        MenuItem255.Checked = False
        MenuItem256.Checked = True
        MenuItem260.Visible = False
        MenuItem263.Visible = False
        AutomaticDetectionAlgorithm = 1

        SalvaSetup()

    End Sub


End Class
