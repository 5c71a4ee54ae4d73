' Shows the note text held in RenameNoteStringGlobal under a title built from
' NomeCompletoFileNotaGlobal, and lets the user close the form, delete the note through ClearNote,
' or copy the note to the clipboard. Each message goes through shared globals: MsgFormMessage and
' ButtonsFormMessage are set before every ApriFormMessage call, and ResponseFormMessage is read
' back afterwards. FlagClearedNote records whether the note was deleted during this showing.
Option Compare Text

Public Class FormDisplayNote

    Private Sub FormDisplayNote_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' This is reset on every load so the flag reports only a deletion made while this form is
        ' shown. It becomes True only when ClearNote returns 0.
        FlagClearedNote = False

        ' Trim makes a note that holds only spaces count as empty.
        If Trim(RenameNoteStringGlobal) = "" Then
            MsgFormMessage = "WARNING: THIS FILE HAS NO NOTE"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Me.Close()
        End If

        Me.Label1.Text = "Note: " & OttieniNomeFile(NomeCompletoFileNotaGlobal)
        Me.RichTextBox1.Text = RenameNoteStringGlobal

        Call SettaColoriForm()

    End Sub

    Private Sub SettaColoriForm()

        ' FromOle turns the OLE colour numbers kept in the shared colour globals into Color
        ' values.
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)

        'Parte relativa ai pulsanti
        Me.Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Me.Button2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Me.Button3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Me.Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Me.Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Me.Button3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        'Parte relativa alle labels
        Me.Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Me.Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim RC As Byte

        MsgFormMessage = "ARE YOU SURE TO DELETE NOTE?"
        ButtonsFormMessage = 11
        ApriFormMessage(1)

        ' A response of 2 leaves before ClearNote runs, so the note and FlagClearedNote stay
        ' unchanged.
        If ResponseFormMessage = 2 Then
            Exit Sub
        End If

        RC = ClearNote(NomeCompletoFileNotaGlobal)

        ' Only a return code of 0 counts as success. Any other value keeps FlagClearedNote False
        ' and shows the warning instead.
        If RC = 0 Then
            MsgFormMessage = "NOTE HAS BEEN DELETED"
            FlagClearedNote = True
        Else
            MsgFormMessage = "WARNING: NOTE HAS NOT BEEN DELETED"
        End If

        ButtonsFormMessage = 1
        ApriFormMessage(1)

        Me.Close()

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        Dim strToClipboard As String
        Dim a1 As String
        Dim CRLF2 As String

        a1 = "Note: " & OttieniNomeFile(NomeCompletoFileNotaGlobal)
        CRLF2 = vbCrLf & vbCrLf
        ' The copied text is the same title shown in Label1, then a blank line, then the note:
        ' "Note: " & name, CRLF, CRLF, note text.
        strToClipboard = a1 & CRLF2 & RenameNoteStringGlobal
        Dim dObj As New DataObject()
        dObj.SetData(DataFormats.Text, strToClipboard)
        ' SetDataObject is called without its copy argument, so the data stays on the clipboard
        ' only while the program runs, which is why the message asks for it to be pasted before
        ' closing.
        Clipboard.SetDataObject(dObj)
        MsgBox("Note has been copied to Windows clipboard." & vbLf & "Paste it into a word editor (e.g. Word or WordPad) " & "before closing " & ProgramGlobalString & ".")
        Me.Close()

    End Sub

End Class
