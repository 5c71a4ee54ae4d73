''' <summary>
''' A form pairs each input image file with an output name and lets the user reorder the input side
''' before accepting. On load it fills the left list from ArrayNomeFilesRenameInput and the right
''' list from ArrayNomeFilesRenameOutput, and each list's Tag points at the other so a selection in
''' one is mirrored in the other. Only ListBox1 can be reordered, with MoveUp and MoveDown acting on
''' the index saved by its MouseDown handler, so moving an input changes which output name it lines
''' up with. OK shrinks over-wide images, rewrites each as BMP at its own path and records the
''' percentages; FlagUscitaFormAssociaNomeFiles reports 0 for OK, 1 for Cancel, and 255 for any
''' other way out.
''' </summary>
Public Class FormAssociaNomeFiles

    ''' <summary>
    ''' Index of the left-list item that the move buttons act on; it starts at -1, but the buttons
    ''' stay hidden until a left click sets it.
    ''' </summary>
    Dim SelectedIndexLoc As Integer = -1

    Private Sub FormAssociaNomeFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 860
        Me.Height = 620

        ' This stays 255 unless OK or Cancel overwrites it, so closing the window any other way
        ' reads as an error to the caller.
        FlagUscitaFormAssociaNomeFiles = 255         'errore di Default

        MoveUp.Visible = False
        MoveDown.Visible = False
        SettaColoriForm()

        Dim i As Integer

        ' The output names are upper-cased in the shared array itself, so the caller sees the
        ' change as well as the list.
        For i = 1 To NumeroFilesDaRinominareGlob
            ' Input paths keep their case: OK opens them, and file names are case-sensitive off Windows.
            ArrayNomeFilesRenameOutput(i) = UCase(ArrayNomeFilesRenameOutput(i))
        Next i

        For i = 1 To NumeroFilesDaRinominareGlob
            ListBox1.Items.Add(ArrayNomeFilesRenameInput(i))                    'carica su FormAssociaFiles la lista di Files input
            ListBox2.Items.Add(ArrayNomeFilesRenameOutput(i))
            ' The arrow column gets one entry per row for at most 32 rows.
            If i < 33 Then
                ListBox3.Items.Add(CStr(ChrW(&HF0E8)))
            End If
        Next i

        ' Each list stores its partner in Tag, so one handler can serve both lists without knowing
        ' which is which.
        ListBox1.Tag = ListBox2
        ListBox2.Tag = ListBox1
        AddHandler ListBox1.SelectedIndexChanged, AddressOf ListBox_SelectedIndexChanged
        AddHandler ListBox2.SelectedIndexChanged, AddressOf ListBox_SelectedIndexChanged

    End Sub

    Private Sub ListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim changedListBox As ListBox = sender
        Dim otherListBox As ListBox = changedListBox.Tag
        ' When the selection is cleared, the index -1 still passes this check and clears the
        ' partner too.
        If changedListBox.SelectedIndex < otherListBox.Items.Count Then
            otherListBox.SelectedIndex = changedListBox.SelectedIndex
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errore

        Dim NomeFile As String
        Dim i As Integer
        Dim Img As System.Drawing.Image
        Dim ImgResize As System.Drawing.Image
        Dim LarghezzaPx As Integer
        Dim AltezzaPx As Integer
        Dim RisoluzioneOrizzontaleDpi As Single
        Dim RisoluzioneVerticaleDpi As Single
        Dim LarghezzaPxDest As Integer
        Dim AltezzaPxDest As Integer
        Dim PercentualeDownsizeNow As Single

        PercentualeDownsizeNow = 100.0

        ' The arrays are rebuilt 1-based from the list's current order, so any reordering becomes
        ' the new input order and slot 0 is unused.
        ReDim ArrayNomeFilesRenameInput(0 To ListBox1.Items.Count)
        ReDim ArrayPercentualeDownsizeRename(0 To ListBox1.Items.Count)

        For i = 1 To ListBox1.Items.Count

            NomeFile = ListBox1.Items(i - 1)
            Img = Image.FromFile(IO.Path.GetFullPath(NomeFile))
            LarghezzaPx = Img.Width
            AltezzaPx = Img.Height
            ' The same helper is called twice, with False for the value kept as horizontal DPI and
            ' True for the vertical one.
            RisoluzioneOrizzontaleDpi = RisoluzioneDpi(Img, NomeFile, False)
            RisoluzioneVerticaleDpi = RisoluzioneDpi(Img, NomeFile, True)
            PercentualeDownsizeNow = 100.0

            If LarghezzaPx > CutOffLarghezzaRidimensionamento Then
                ' For example, with a cutoff of 2000 and a width of 4000 the percentage is 50, so
                ' a 4000x3000 image becomes 2000x1500; images no wider than the cutoff keep 100
                ' and their size.
                PercentualeDownsizeNow = CutOffLarghezzaRidimensionamento * 100 / LarghezzaPx
            End If

            If PercentualeDownsizeNow = 100.0 Then
                LarghezzaPxDest = LarghezzaPx
                AltezzaPxDest = AltezzaPx
            Else
                LarghezzaPxDest = CInt(LarghezzaPx * PercentualeDownsizeNow / 100)
                AltezzaPxDest = CInt(AltezzaPx * PercentualeDownsizeNow / 100)
            End If

            ImgResize = MyFileResize.ResizeImageAndConvertTo24bpp(Img, LarghezzaPxDest, AltezzaPxDest, RisoluzioneOrizzontaleDpi, RisoluzioneVerticaleDpi)
            ' The source image is disposed before the file is deleted, because Image.FromFile
            ' keeps the file open while the image is alive.
            Img.Dispose()

            Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(NomeFile)
            ' The resized image takes the original path but is always written in BMP format,
            ' whatever the file's extension.
            ImgResize.Save(IO.Path.GetFullPath(NomeFile), System.Drawing.Imaging.ImageFormat.Bmp)

            ArrayNomeFilesRenameInput(i) = NomeFile
            ArrayPercentualeDownsizeRename(i) = PercentualeDownsizeNow

        Next

        ListBox1.Dispose()
        ListBox2.Dispose()

        FlagUscitaFormAssociaNomeFiles = 0
        Me.Close()
        Exit Sub

errore:
    ' On any failure the message is shown and End then stops the whole program, so the loop cannot
    ' be partly retried.
    TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Association_OK)"
    rit = DisplayMessaggio(TestoMessaggio, 0)
    End
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ListBox1.Dispose()
        ListBox2.Dispose()

        ' Cancel leaves the global arrays exactly as they were at load, apart from the
        ' upper-casing done there.
        FlagUscitaFormAssociaNomeFiles = 1

        Me.Close()

    End Sub

    Private Sub MoveUp_Click(sender As Object, e As EventArgs) Handles MoveUp.Click
        ' At the top row there is nothing to swap with, so it only beeps.
        If SelectedIndexLoc = 0 Then
            Beep()
        Else
            Dim first As String = CStr(ListBox1.Items(SelectedIndexLoc - 1))
            Dim second As String = CStr(ListBox1.Items(SelectedIndexLoc))
            ListBox1.Items(SelectedIndexLoc - 1) = second
            ListBox1.Items(SelectedIndexLoc) = first
            SelectedIndexLoc = SelectedIndexLoc - 1
            ' Selecting the moved item raises SelectedIndexChanged, which moves the right list's
            ' highlight to the same row.
            ListBox1.SetSelected(SelectedIndexLoc, True)
        End If

    End Sub

    Private Sub MoveDown_Click(sender As Object, e As EventArgs) Handles MoveDown.Click
        ' At the last row there is nothing to swap with, so it only beeps.
        If SelectedIndexLoc = ListBox1.Items.Count - 1 Then
            Beep()
        Else
            Dim first As String = CStr(ListBox1.Items(SelectedIndexLoc))
            Dim second As String = CStr(ListBox1.Items(SelectedIndexLoc + 1))
            ListBox1.Items(SelectedIndexLoc) = second
            ListBox1.Items(SelectedIndexLoc + 1) = first
            SelectedIndexLoc = SelectedIndexLoc + 1
            ListBox1.SetSelected(SelectedIndexLoc, True)
        End If
    End Sub

    Private Sub SettaColoriForm()

        ' Every colour comes from a shared OLE colour value, so all forms that read these globals
        ' share one scheme.
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        MoveUp.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        MoveDown.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        MoveUp.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        MoveDown.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        ListBox3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        ListBox3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

    End Sub

    Private Sub ListBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox1.MouseDown

        On Error GoTo errore

        Dim testo As String
        Dim indice As Integer
        ' eflag stays 1 only while SelectedItem is read, so error 91 with eflag 1 means nothing
        ' was selected, and only that case shows the hint.
        Dim eflag As Byte = 1
        Dim TestoMsgMouse As String

        testo = ListBox1.SelectedItem.ToString
        eflag = 0
        ' FindString returns the first item starting with the text; here the result is used only
        ' to detect -1.
        indice = ListBox1.FindString(testo)

        If indice = -1 Then
            Beep()
            Exit Sub
        End If

        ' Only a left click shows the move buttons and stores the index they will use.
        If e.Button = MouseButtons.Left Then
            MoveUp.Visible = True
            MoveDown.Visible = True
            SelectedIndexLoc = ListBox1.SelectedIndex
        End If

        Exit Sub

errore:

        If (eflag = 1 And Err.Number = 91) Then

            Beep()
            TestoMsgMouse = "INFO: TO CHANGE FILES ORDER YOU MUST SELECT AN ITEM"

            MsgFormMessage = TestoMsgMouse
            ButtonsFormMessage = 1
            ApriFormMessage(1)
        End If

    End Sub

    Private Sub ListBox2_MouseDown(sender As Object, e As MouseEventArgs) Handles ListBox2.MouseDown

        On Error GoTo errore

        Dim testo As String
        Dim indice As Integer
        Dim eflag As Byte = 1
        Dim TestoMsgMouse As String
        Dim TestoLabelUno As String
        Dim TestoLabelDue As String
        Dim TestoLabelTre As String

        testo = ListBox2.SelectedItem.ToString
        eflag = 0
        indice = ListBox2.FindString(testo)

        If indice = -1 Then
            Beep()
            Exit Sub
        End If

        ' The right list's selection is cleared, and execution then carries on into the message
        ' block below, so the hint appears after a normal click as well as on error.
        ListBox2.SetSelected(indice, False)

errore:
        Beep()
        TestoMsgMouse = "INFO:"

        TestoLabelUno = "TO CHANGE FILES ORDER YOU MUST SELECT AN ITEM IN THE LEFT WINDOW"
        TestoLabelDue = "TO PROCEED CLICK <OK>"
        TestoLabelTre = "TO ABORT CLICK <Cancel>"

        ' The message lines are joined with double line feeds, so a blank line separates each one.
        MsgFormMessage = TestoMsgMouse & Chr(10) & Chr(10) &
                                TestoLabelUno & Chr(10) & Chr(10) &
                                TestoLabelDue & Chr(10) & Chr(10) &
                                TestoLabelTre

        ButtonsFormMessage = 1
        ApriFormMessage(1)
    End Sub
End Class
