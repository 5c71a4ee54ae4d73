' Handles the File, Settings and Help menu actions of the main form: showing the full menu set,
' exporting and importing a bundle of seven setup files through one transfer file, showing help
' texts, and changing the archive drive, zoom sizes, mask colour and fit-to-screen scaling. Export
' and import share one record layout: for each of the seven files, in a fixed order, an Integer
' byte count followed by that many bytes, with a count of 0 for a file that was absent. Every
' dialog goes through shared globals: MsgFormMessage and ButtonsFormMessage are set before
' ApriFormMessage, and ResponseFormMessage is read after it. Most settings changes persist at once
' through SalvaSetup, and some end the process with End so the new values are loaded on the next
' start. Option Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

Imports System.IO

Partial Public Class AutoMorf
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	''' <summary>
	''' Makes a fixed set of menu items visible and enabled, and records the same flag in
	''' Automorf1.PathWinFullMenuDisplay so other code can tell which menu state is active.
	''' </summary>
	Public Sub FullMenuDisplay()
		Dim TestoMenu As Boolean
		' TestoMenu is the single switch for every item below. Setting it to False would hide and
		' disable the same set and store False in the flag.
		TestoMenu = True
		Automorf1.PathWinFullMenuDisplay = TestoMenu
		MenuItem98.Visible = TestoMenu
		_MenuFile_12.Visible = TestoMenu
		_MenuPrin_1.Visible = TestoMenu
		MenuItem231.Visible = TestoMenu
		_MenuPrin_3.Visible = TestoMenu
		_MenuPrin_4.Visible = TestoMenu
		MenuItem184.Visible = TestoMenu
		MenuItem186.Visible = TestoMenu
		MenuManageImages.Visible = TestoMenu
		MenuItem39.Visible = TestoMenu
		MenuItem41.Visible = TestoMenu
		_MenuFile_13.Visible = TestoMenu
		MenuItem167.Visible = TestoMenu
		_MenuSett_20.Visible = TestoMenu
		MenuItem65.Visible = TestoMenu
		_MenuSett_9.Visible = TestoMenu
		MenuItem169.Visible = TestoMenu
		MenuItem154.Visible = TestoMenu
		MenuItem149.Visible = TestoMenu
		MenuItem98.Enabled = TestoMenu
		_MenuFile_12.Enabled = TestoMenu
		_MenuPrin_1.Enabled = TestoMenu
		MenuItem231.Enabled = TestoMenu
		_MenuPrin_3.Enabled = TestoMenu
		_MenuPrin_4.Enabled = TestoMenu
		MenuItem184.Enabled = TestoMenu
		MenuItem186.Enabled = TestoMenu
		MenuManageImages.Enabled = TestoMenu
		MenuItem39.Enabled = TestoMenu
		MenuItem41.Enabled = TestoMenu
		_MenuFile_13.Enabled = TestoMenu
		MenuItem167.Enabled = TestoMenu
		_MenuSett_20.Enabled = TestoMenu
		MenuItem65.Enabled = TestoMenu
		_MenuSett_9.Enabled = TestoMenu
		MenuItem169.Enabled = TestoMenu
		MenuItem154.Enabled = TestoMenu
		MenuItem149.Enabled = TestoMenu
		' _MenuPrin_1 is forced on after the loop-free list, so it stays visible and enabled
		' whatever value TestoMenu holds.
		_MenuPrin_1.Visible = True
		_MenuPrin_1.Enabled = True
	End Sub


    ''' <summary>
    ''' Used only by MyBrowseForFolder, which sets its title, root and start folder before each
    ''' showing.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuItem214 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem213 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem212 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuManageImages As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem169 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem184 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem186 As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' MenuItem184 and MenuItem185 both run the same export, so the two menu entries behave
    ''' identically.
    ''' </summary>
    Private Sub MenuItem184_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem184.Click
        ExportBackupSetup()
    End Sub

    ''' <summary>
    ''' Rebuilds the seven setup files from a transfer file written by ExportBackupSetup. It reads
    ''' the records in the same order they were written and asks before replacing any file that
    ''' already exists.
    ''' </summary>
    Private Sub MenuItem186_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem186.Click
        Dim FileLen As Integer
        Dim ValoreCiclo As Integer
        Dim FileFlag As Byte
        Dim FileChan As Integer
        Dim BufChan As Integer
        Dim Buffer As String
        ' Index 0 is unused. Slots 1 to 7 must list the files in the same order as in
        ' ExportBackupSetup, because the transfer file has no names, only positions.
        Dim pathsetupfile(7) As String
        ' The form is hidden while the prompt runs and shown again after the folder choice, or in
        ' the Case Else branch when the user answers No.
        Me.Visible = False
        MsgFormMessage = "DO YOU WANT TO IMPORT SETUP FILES BACKUP?"
        ButtonsFormMessage = eMsgButtons.YesNo
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Select Case ResponseFormMessage
            Case eMsgResponse.Yes
                pathsetupfile(1) = PathSetupMyProgram & Chr(92) & NomeFileCalibrazione
                pathsetupfile(2) = PathSetupMyProgram & Chr(92) & NomeFileMyProgramCounter
                pathsetupfile(3) = PathSetupMyProgram & Chr(92) & NomeFileConversione
                pathsetupfile(4) = PathSetupMyProgram & Chr(92) & NomeFileAbMagnify
                pathsetupfile(5) = PathSetupMyProgram & Chr(92) & NomeFilePath
                pathsetupfile(6) = PathSetupMyProgram & Chr(92) & NomeFileSetup
                pathsetupfile(7) = PathSetupMyProgram & Chr(92) & NomeFileSettingsDriveDatiElaborazioniColore
                ' PathIniziale is read by MyBrowseForFolder as the folder the dialog opens in.
                PathIniziale = InputPath
                NomePath = MyBrowseForFolder("Select input folder")
                Me.Visible = True
                ' MyBrowseForFolder returns an empty string when the dialog is cancelled, so this
                ' ends the import without touching any file.
                If (NomePath = "") Then Exit Sub
                If FileExists(NomePath & Chr(92) & NomeFileTransferSetup) = False Then
                    Beep()
                    MsgFormMessage = "WARNING: FILE NOT FOUND"
                    ButtonsFormMessage = eMsgButtons.ok
                    ApriFormMessage(eMsgType.NotBlockingOpen)
                    Exit Sub
                Else
                    FileChan = FreeFile()
                    FileOpen(FileChan, NomePath & Chr(92) & NomeFileTransferSetup, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                    ' An empty transfer file holds no records at all, so it is deleted and the
                    ' import stops. A file written by an export is never empty, because even
                    ' missing setup files leave a 4-byte zero count.
                    If LOF(FileChan) = 0 Then
                        FileClose(FileChan)
                        Kill(NomePath & Chr(92) & NomeFileTransferSetup)
                        MsgFormMessage = "BLANK FILE HAS BEEN DELETED"
                        ButtonsFormMessage = eMsgButtons.ok
                        ApriFormMessage(eMsgType.NotBlockingOpen)
                        Exit Sub
                    End If
                    ' FileFlag is a Byte, so False stores 0. It becomes 1 once any setup file has
                    ' been written.
                    FileFlag = False
                    ValoreCiclo = 1
                    Try
                    ' ValoreCiclo runs from 1 to 7, one pass per record, matching the seven slots
                    ' of pathsetupfile.
                    Do Until ValoreCiclo = 8
                        ' Reading into an Integer takes the next 4 bytes at the current file
                        ' position, which is the byte count of this record.
                        FileGet(FileChan, FileLen)
                        ' A count of 0 means the file was missing at export time. No content
                        ' follows it, so the loop just moves on to the next count.
                        If FileLen > 0 Then
                            BufChan = FreeFile()
                            If FileExists(pathsetupfile(ValoreCiclo)) = True Then
                                MsgFormMessage = pathsetupfile(ValoreCiclo) & Chr(32) & "JUST EXISTS: DO YOU WANT TO OVERWRITE IT?" & vbLf & vbLf & "(NOTE: PRESS <YES> IN CASE OF SETUP IMPORT FROM ANOTHER WORKSTATION)"
                                ButtonsFormMessage = eMsgButtons.YesNo
                                ApriFormMessage(eMsgType.NotBlockingOpen)
                                If (ResponseFormMessage = eMsgResponse.No) Then
                                    ' Even when the user keeps the existing file, its bytes must
                                    ' still be read. This moves the position past the record;
                                    ' otherwise the next count would be read from the middle of
                                    ' this file's content.
                                    Buffer = Space(FileLen)
                                    FileGet(FileChan, Buffer, , False)
                                    GoTo LoopFile
                                End If
                                ' The old file is deleted first because opening an existing file
                                ' in Binary mode does not shorten it. A shorter imported file
                                ' would otherwise keep the old trailing bytes.
                                Kill(pathsetupfile(ValoreCiclo))
                            End If
                            FileOpen(BufChan, pathsetupfile(ValoreCiclo), OpenMode.Binary, OpenAccess.Write, OpenShare.Default)
                            ' The buffer is sized to the record's byte count, so the read takes
                            ' exactly this record's content and leaves the position on the next
                            ' count.
                            Buffer = Space(FileLen)
                            FileGet(FileChan, Buffer, , False)
                            FilePut(BufChan, Buffer, , False)
                            FileClose(BufChan)
                            ' Set for every file actually written. Files that were skipped or
                            ' empty leave it unchanged.
                            FileFlag = 1
                        Else
                        End If
LoopFile:
                        ValoreCiclo = ValoreCiclo + 1
                    Loop
                    Catch
                        FileClose(FileChan)
                        Throw
                    End Try
                    FileClose(FileChan)
                    ' After at least one file is restored, the restart message is shown and End
                    ' stops the process, so the imported settings are read fresh on the next
                    ' start.
                    If FileFlag = 1 Then
                        MsgFormMessage = ProgramGlobalString & Chr(32) & "SETUP FILES HAS BEEN SAVED!"
                        MsgRestartMyProgramBasic("")
                        End
                    Else
                        ' Reached when every record was either skipped by the user or had a zero
                        ' count. For example, a transfer file exported with none of the seven
                        ' files present holds seven zero counts (28 bytes), and it ends here.
                        MsgFormMessage = "FILE DELETED BY USER"
                    End If
                    ButtonsFormMessage = eMsgButtons.ok
                    ApriFormMessage(eMsgType.NotBlockingOpen)
                End If
            Case Else
                Me.Visible = True
        End Select
    End Sub


    ''' <summary>
    ''' Returns the folder the user picks, or an empty string when the dialog is cancelled. It
    ''' starts from PathIniziale, so callers set that first.
    ''' </summary>
    Public Function MyBrowseForFolder(ByVal Title As String) As String
        MyBrowseForFolder = ""
        FolderBrowserDialog1.Description = Title
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        FolderBrowserDialog1.SelectedPath = PathIniziale
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            Dim SelectedPath As String
            SelectedPath = FolderBrowserDialog1.SelectedPath
            MyBrowseForFolder = SelectedPath
            If MyBrowseForFolder = "" Then Exit Function
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Each help handler follows one pattern. It gets a string array from a help function, passes
    ''' it to MyCommonJustifyHelpText, then joins elements 1 to UBound with newlines into
    ''' MsgFormMessage and shows it with the SolidOkMeter buttons.
    ''' </summary>
    Private Sub MenuItem141_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem141.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = SPECIFICATIONS_HELP()
        RitornoACapo = vbNewLine
        ' Arrays are passed as references, so any element changes MyCommonJustifyHelpText makes
        ' appear in the joined text below.
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        ' Element 0 is skipped. An array with only element 0 gives an empty message.
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern as MenuItem141_Click, using the preliminary test text.
    ''' </summary>
    Private Sub MenuItem280_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem280.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = PRELIMINARY_TEST_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the activation text.
    ''' </summary>
    Private Sub MenuItem201_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem201.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = ACTIVATION_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the legal statement text.
    ''' </summary>
    Private Sub MenuItem198_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem198.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = LEGAL_STATEMENT_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the preliminary settings text.
    ''' </summary>
    Private Sub MenuItem200_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem200.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = PRELIMINARY_SETTINGS_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the files text.
    ''' </summary>
    Private Sub MenuItem202_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem202.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = FILES_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the calibration text.
    ''' </summary>
    Private Sub MenuItem45_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem45.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = CALIBRATION_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the workflow text.
    ''' </summary>
    Private Sub MenuItem46_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem46.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = WORKFLOW_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the batch versus visual text.
    ''' </summary>
    Private Sub MenuItem253_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem253.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = BATCH_VS_VISUAL_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the global analysis text.
    ''' </summary>
    Private Sub MenuItem49_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem49.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = GLOBAL_ANALYSIS_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the visual analysis text.
    ''' </summary>
    Private Sub MenuItem40_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem40.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = VISUAL_ANALYSIS_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the first steps text.
    ''' </summary>
    Private Sub MenuItem220_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem220.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = FIRST_STEPS_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern, using the application features text.
    ''' </summary>
    Private Sub MenuItem47_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem47.Click
        Dim CounterFeatureLabel As Integer
        Dim FeatureLabelString() As String
        Dim RitornoACapo As String
        FeatureLabelString = APPLICATION_FEATURES_HELP()
        RitornoACapo = vbNewLine
        MyCommonJustifyHelpText(FeatureLabelString)
        Me.Visible = False
        MsgFormMessage = ""
        For CounterFeatureLabel = 1 To UBound(FeatureLabelString)
            MsgFormMessage = MsgFormMessage & FeatureLabelString(CounterFeatureLabel) & RitornoACapo
        Next CounterFeatureLabel
        ButtonsFormMessage = eMsgButtons.SolidOkMeter
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Only when a valid new drive was accepted does it save the drive settings file and reload
    ''' through CaricaAutomorf, passing on the same event arguments.
    ''' </summary>
    Private Sub MenuItem42_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem42.Click
        Dim ChosenNewDriveName As Boolean
        ChosenNewDriveName = SetMyProgramDriveName()
        If (ChosenNewDriveName = True) Then
            SalvaFileSettingsDriveDatiElaborazioniColore()
            CaricaAutomorf(eventArgs)
        End If
    End Sub 'MenuItem42_Click

    ''' <summary>
    ''' Asks for a drive root through MyInputBox, which reads MIBLabel and MIBDefValue and leaves
    ''' its answer in MIBOutputValue. It returns True only when CommonDrive was changed to an
    ''' existing directory.
    ''' </summary>
    Private Function SetMyProgramDriveName() As Boolean
        SetMyProgramDriveName = False
        Dim SomeText As String

        MIBLabel = "Change drive letter of " & ProgramGlobalString & " archives (default = C:\)"
        ' The input box is prefilled with the current CommonDrive, or C:\ when none is set yet.
        If (CommonDrive = "") Then
            MIBDefValue = "C:\"
        Else
            MIBDefValue = CommonDrive
        End If
        Dim KeyPressForm As New MyInputBox
        KeyPressForm.ShowDialog()
        ' The answer is trimmed and upper-cased first, so "d" and " D " are both treated as "D".
        SomeText = Trim(UCase(MIBOutputValue))

        ' An empty answer returns False and leaves CommonDrive unchanged.
        If SomeText = "" Then
            Exit Function
        End If
        ' Short forms are completed to a root path: "D" becomes "D:\" and "D:" becomes "D:\". Any
        ' three-character text is kept as typed. Anything longer resets CommonDrive to C:\ and
        ' returns False.
        Select Case Len(SomeText)
            Case 1
                SomeText = SomeText & ":\"
            Case 2
                SomeText = SomeText & "\"
            Case 3
            Case Else
                CommonDrive = "C:\"
                Exit Function
        End Select

        ' A completed path that does not exist, such as "Q:\" with no Q drive, also resets
        ' CommonDrive to C:\ and returns False.
        If Not MyDirExists(SomeText) Then
            Beep()
            CommonDrive = "C:\"
            Exit Function
        Else
            SetMyProgramDriveName = True
            CommonDrive = SomeText
        End If
    End Function

    ''' <summary>
    ''' The source-area handlers set fixed sizes of 100, 150, 200 and 250, and the final-area
    ''' handlers set 400, 600, 800 and 1000. Each one saves the setup immediately.
    ''' </summary>
    Private Sub MenuItem182_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem182.Click
        SetZoomSourceAreaMenuLabels(100)
        SalvaSetup()
    End Sub

    Private Sub MenuItem183_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem183.Click
        SetZoomSourceAreaMenuLabels(150)
        SalvaSetup()
    End Sub

    Private Sub MenuItem192_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem192.Click
        SetZoomSourceAreaMenuLabels(200)
        SalvaSetup()
    End Sub

    Private Sub MenuItem227_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem227.Click
        SetZoomSourceAreaMenuLabels(250)
        SalvaSetup()
    End Sub

    Private Sub MenuItem193_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem193.Click
        SetZoomFinalAreaMenuLabels(400)
        SalvaSetup()
    End Sub

    Private Sub MenuItem194_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem194.Click
        SetZoomFinalAreaMenuLabels(600)
        SalvaSetup()
    End Sub

    Private Sub MenuItem195_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem195.Click
        SetZoomFinalAreaMenuLabels(800)
        SalvaSetup()
    End Sub

    Private Sub MenuItem196_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem196.Click
        SetZoomFinalAreaMenuLabels(1000)
        SalvaSetup()
    End Sub

    ''' <summary>
    ''' Restores both areas to their default sizes with a single save.
    ''' </summary>
    Private Sub MenuItem218_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem218.Click
        SetZoomSourceAreaMenuLabels(DefaultSourceAreaSide)
        SetZoomFinalAreaMenuLabels(DefaultFinalAreaSide)
        SalvaSetup()
    End Sub

    Private Sub MenuItem185_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem185.Click
        ExportBackupSetup()
    End Sub

    ''' <summary>
    ''' Writes the seven setup files of this workstation into one transfer file in a chosen folder,
    ''' in the record layout that MenuItem186_Click reads back.
    ''' </summary>
    Private Sub ExportBackupSetup()
        ' Any runtime error jumps to the label at the end, which closes the transfer file,
        ' restores the scaling and shows the error.
        On Error GoTo ManageErrorIfTooMuchText
        Dim FileChan As Integer
        Dim BufChan As Integer
        Dim ValCicControl As Integer
        Dim FileFlag As Byte
        Dim FileLen As Integer
        Dim Buffer As String
        ' Both arrays use slots 1 to 7 only. DimSetupFile is Integer, so True stores -1 for a
        ' missing file and False stores 0 for a present one.
        Dim pathsetupfile(7) As String
        Dim DimSetupFile(7) As Integer
        Me.Visible = False
        MsgFormMessage = "DO YOU WANT TO EXPORT/BACKUP SETUP FILES OF THIS WORKSTATION?"
        ButtonsFormMessage = eMsgButtons.YesNo
        ApriFormMessage(eMsgType.NotBlockingOpen)
        Select Case ResponseFormMessage
            Case eMsgResponse.Yes
                ' PercentageResize is set to 100 and saved before the files are read, so the
                ' exported setup holds 100 rather than the current screen scaling. The scale and
                ' the pixel sizes are kept in the Memoria copies that RipristinaCalibrazioniIniziali
                ' puts back after the export.
                MemoriaPercentageResize = PercentageResize
                MemoriaPixelX = PixelX
                MemoriaPixelY = PixelY
                If PercentageResize <> 100 Then
                    PercentageResize = 100
                    SalvaSetup()
                End If
                ' The same seven paths, in the same order, as the import. Changing the order here
                ' breaks the pairing of records and files.
                pathsetupfile(1) = PathSetupMyProgram & Chr(92) & NomeFileCalibrazione
                If Not FileExists(pathsetupfile(1)) Then
                    DimSetupFile(1) = True
                Else
                    DimSetupFile(1) = False
                End If
                pathsetupfile(2) = PathSetupMyProgram & Chr(92) & NomeFileMyProgramCounter
                If Not FileExists(pathsetupfile(2)) Then
                    DimSetupFile(2) = True
                Else
                    DimSetupFile(2) = False
                End If
                pathsetupfile(3) = PathSetupMyProgram & Chr(92) & NomeFileConversione
                If Not FileExists(pathsetupfile(3)) Then
                    DimSetupFile(3) = True
                Else
                    DimSetupFile(3) = False
                End If
                pathsetupfile(4) = PathSetupMyProgram & Chr(92) & NomeFileAbMagnify
                If Not FileExists(pathsetupfile(4)) Then
                    DimSetupFile(4) = True
                Else
                    DimSetupFile(4) = False
                End If
                pathsetupfile(5) = PathSetupMyProgram & Chr(92) & NomeFilePath
                If Not FileExists(pathsetupfile(5)) Then
                    DimSetupFile(5) = True
                Else
                    DimSetupFile(5) = False
                End If
                pathsetupfile(6) = PathSetupMyProgram & Chr(92) & NomeFileSetup
                If Not FileExists(pathsetupfile(6)) Then
                    DimSetupFile(6) = True
                Else
                    DimSetupFile(6) = False
                End If
                pathsetupfile(7) = PathSetupMyProgram & Chr(92) & NomeFileSettingsDriveDatiElaborazioniColore
                If Not FileExists(pathsetupfile(7)) Then
                    DimSetupFile(7) = True
                Else
                    DimSetupFile(7) = False
                End If
                ' The browse dialog opens at InputPath.
                PathIniziale = InputPath
                NomePath = MyBrowseForFolder("Select output folder")
                Me.Visible = True
                ' Cancelling the folder choice still runs RipristinaCalibrazioniIniziali, because
                ' PercentageResize may already have been changed and saved above.
                If (NomePath = "") Then
                    RipristinaCalibrazioniIniziali()
                    Exit Sub
                End If
                ' do you want to overwrite? 
                If FileExists(NomePath & Chr(92) & NomeFileTransferSetup) = True Then
                    MsgFormMessage = UCase(ProgramGlobalString) & Chr(32) & "SETUP FILE ALREADY EXISTS IN THIS LOCATION:" & vbLf & vbLf & "DO YOU WANT TO OVERWRITE IT?"
                    ButtonsFormMessage = eMsgButtons.YesNo
                    ApriFormMessage(eMsgType.NotBlockingOpen)
                    If (ResponseFormMessage = eMsgResponse.No) Then
                        RipristinaCalibrazioniIniziali()
                        Exit Sub
                    Else
                        ' The existing transfer file is deleted because opening it in Binary mode
                        ' would not shorten it, and a smaller export would leave old bytes after
                        ' the last record.
                        Kill(NomePath & Chr(92) & NomeFileTransferSetup)
                    End If
                End If
                FileFlag = False
                FileChan = FreeFile()
                FileOpen(FileChan, NomePath & Chr(92) & NomeFileTransferSetup, OpenMode.Binary, OpenAccess.Write)
                ValCicControl = 1
                ' Writes exactly seven records, for files 1 to 7 in order. The import reads them
                ' back in that same order.
                Do Until ValCicControl = 8
                    If DimSetupFile(ValCicControl) = False Then
                        BufChan = FreeFile()
                        FileOpen(BufChan, pathsetupfile(ValCicControl), OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                        ' Each present file becomes a 4-byte count followed by its bytes. For
                        ' example, a 120-byte file is written as 4 bytes holding 120, followed by
                        ' 120 bytes of content.
                        FileLen = LOF(BufChan)
                        Buffer = Space(FileLen)    ' Allocate buffer space.
                        FileGet(BufChan, Buffer, , False)
                        FileClose(BufChan)
                        FilePut(FileChan, FileLen)
                        FilePut(FileChan, Buffer, , False)
                        FileFlag = 1
                    Else
                        ' False converts to 0, so a missing file still takes its slot as a 4-byte
                        ' zero count and the positions of the later records stay fixed.
                        FileLen = False
                        FilePut(FileChan, FileLen)
                    End If
                    ValCicControl = ValCicControl + 1
                Loop
                FileClose(FileChan)
                ' The confirmation appears only if at least one file was present. When all seven
                ' were missing, the transfer file still holds seven zero counts, but no message is
                ' shown.
                If FileFlag = 1 Then
                    MsgFormMessage = UCase(ProgramGlobalString) & Chr(32) & "SETUP FILE HAS BEEN SAVED!"
                    ButtonsFormMessage = eMsgButtons.ok
                    ApriFormMessage(eMsgType.NotBlockingOpen)
                End If
                ' RipristinaCalibrazioniIniziali runs after every export.
                RipristinaCalibrazioniIniziali()
            Case Else
                Me.Visible = True
        End Select
' Stops the normal path from running into the error block below.
Exit Sub
ManageErrorIfTooMuchText:
        MsgFormMessage = "WARNING: SETUP FILES EXPORT FAILED" & vbLf & vbLf & Err.Description
        ' FileChan is 0 until FreeFile assigns a number, so the close is skipped when the error
        ' happened before the transfer file was opened.
        If FileChan <> 0 Then FileClose(FileChan)
        RipristinaCalibrazioniIniziali()
        Me.Visible = True
        ButtonsFormMessage = eMsgButtons.ok
        ApriFormMessage(eMsgType.NotBlockingOpen)
    End Sub


    ''' <summary>
    ''' The three colour items work as a radio group. FlagColorMask, the check marks and
    ''' ColoreAreeMyMASK are set together and then saved.
    ''' </summary>
    Private Sub MenuItem212_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem212.Click
        FlagColorMask = eSetColorMask.Blue
        MenuItem212.Checked = True
        MenuItem213.Checked = False
        MenuItem214.Checked = False
        ColoreAreeMyMASK = System.Drawing.Color.Blue
        SalvaSetup()
    End Sub

    Private Sub MenuItem213_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem213.Click
        FlagColorMask = eSetColorMask.Green
        MenuItem212.Checked = False
        MenuItem213.Checked = True
        MenuItem214.Checked = False
        ColoreAreeMyMASK = System.Drawing.Color.Green
        SalvaSetup()
    End Sub

    Private Sub MenuItem214_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem214.Click
        FlagColorMask = eSetColorMask.Red
        MenuItem212.Checked = False
        MenuItem213.Checked = False
        MenuItem214.Checked = True
        ColoreAreeMyMASK = System.Drawing.Color.Red
        SalvaSetup()
    End Sub

    ''' <summary>
    ''' ImpostaFitToScreen returns -1 to mean no change, which leaves the scale and the setup
    ''' untouched. Any other value becomes PercentageResize, is saved, and End stops the process
    ''' after the restart message.
    ''' </summary>
    Private Sub MenuItem216_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem216.Click
        FlagFitToScreen = eCooseFitToScreen.FitReducedImages
        Dim SomeValue As Double
        SomeValue = ImpostaFitToScreen()
        If (SomeValue = -1) Then Exit Sub
        PercentageResize = SomeValue
        SalvaSetup()
        MsgRestartMyProgramBasic("")
        End
    End Sub

    ''' <summary>
    ''' Same flow as MenuItem216_Click, but for original images. It shows an explanation of how
    ''' reduced images differ and ends the process with End instead of going through
    ''' MsgRestartMyProgramBasic.
    ''' </summary>
    Private Sub MenuItem217_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuItem217.Click
        Dim Riga1 As String
        Dim Riga2 As String
        Dim Riga3 As String
        Dim Riga4 As String
        Dim RitornoACapo As String = vbNewLine
        FlagFitToScreen = eCooseFitToScreen.FitOriginalImages
        Dim SomeValue As Double
        SomeValue = ImpostaFitToScreen()
        If (SomeValue = -1) Then Exit Sub
        PercentageResize = SomeValue
        SalvaSetup()
        Riga1 = "INFO: REDUCED IMAGES HAVE THE PURPOSE TO EASE MANUAL PROCESSING AND AOI SETTING."
        Riga2 = "DENSITY DATA DISPLAYED ON SCREEN CAN BE SLIGHTLY DIFFERENT FROM THOSE OBTAINED ON ORIGINAL IMAGES."
        Riga3 = "HOWEVER, RESULTS SAVED ON DISK ARE ALWAYS OBTAINED BY PROCESSING ORIGINAL IMAGES."
        Riga4 = "OK. YOU NEED TO RESTART " & ProgramGlobalString & "."
        MsgFormMessage = Riga1 & RitornoACapo & RitornoACapo & Riga2 & RitornoACapo & RitornoACapo & Riga3 & RitornoACapo & RitornoACapo & Riga4
        ButtonsFormMessage = eMsgButtons.ok
        ApriFormMessage(eMsgType.NotBlockingOpen)
        End
    End Sub

End Class
