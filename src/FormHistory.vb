' Lists one of two histories in ListBox1 and can copy the same history to the clipboard as plain
' text, with TipoFormHistory choosing the history in both Load and the copy button. Value 0 walks
' the parallel 1-based History arrays up to HistoryNumeroFilesRinominati, value 1 walks
' ArrayHistoryImageFile up to ContaPassaggiTestImageFile, and any other value lists and copies
' nothing. For value 0, both paths insert a break before any row whose HistoryNomeFile, HistoryAb,
' HistorySite or HistoryMagnification differs from the row above. Option Compare Text makes those
' comparisons case-insensitive.
Option Compare Text

Public Class FormHistory

    Private Sub FormHistory_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim Mark As Boolean = False
        Dim Contatore As Integer
        Dim riga1 As String
        Dim ST2 As String = " - "
        Dim frase As Object

        ' The list is pinned to the top-left corner, and the form gets the same fixed size on
        ' every load.
        ListBox1.Top = 2
        ListBox1.Left = 2
        Me.Width = 751
        Me.Height = 375

        Select Case TipoFormHistory

            Case 0

                ' Entries start at index 1, so a count of 0 adds no rows.
                For Contatore = 1 To HistoryNumeroFilesRinominati

                    Mark = False

                    ' The first entry has no predecessor and never gets a separator. A later entry
                    ' gets one empty item above it when any of the four fields differs from the
                    ' previous entry; for example, if entries 3 and 4 differ only in HistorySite,
                    ' an empty line appears between them.
                    If Contatore > 1 Then
                        If HistoryNomeFile(Contatore - 1) <> HistoryNomeFile(Contatore) Then
                            Mark = True
                        End If

                        If HistoryAb(Contatore - 1) <> HistoryAb(Contatore) Then
                            Mark = True
                        End If

                        If HistorySite(Contatore - 1) <> HistorySite(Contatore) Then
                            Mark = True
                        End If

                        If HistoryMagnification(Contatore - 1) <> HistoryMagnification(Contatore) Then
                            Mark = True
                        End If

                    End If

                    If Mark Then
                        frase = ""
                        ListBox1.Items.Add(frase)
                    End If

                    ' Str gives positive numbers a leading space, which Trim removes before the
                    ' digits and 3 are passed to CompletaNumero.
                    riga1 = "# " & CompletaNumero(Trim(Str(Contatore)), 3) & ":   "
                    ' Each list row shows labelled fields separated by " - " and ends with the
                    ' HistoryNumber value.
                    frase = (riga1 & "Data: " & HistoryNomeFile(Contatore) & ST2 & "Antibody: " & HistoryAb(Contatore) & ST2 & "Site: " & HistorySite(Contatore) & ST2 & "Magnification: " & HistoryMagnification(Contatore) & ST2 & "n°: " & HistoryNumber(Contatore))

                    ListBox1.Items.Add(frase)

                Next Contatore

            Case 1

                ' Rows of type 1 have no grouping breaks, and each row is just the numbered
                ' ArrayHistoryImageFile entry.
                For Contatore = 1 To ContaPassaggiTestImageFile

                    riga1 = "# " & CompletaNumero(Trim(Str(Contatore)), 3) & ":   "
                    frase = riga1 + ArrayHistoryImageFile(Contatore)
                    ListBox1.Items.Add(frase)

                Next Contatore

        End Select

        Call SettaColoriForm()

    End Sub

    ''' <summary>
    ''' Close is followed by an explicit Dispose of the form, and the attribute suppresses
    ''' code-analysis rule CA2202 for this method.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")> _
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Me.Close()
        MyBase.Dispose()

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim strData As String
        Dim strOra As String
        Dim CRLF As String
        Dim T5 As String
        Dim strToClipboard As String
        Dim MM As String
        Dim GG As String
        Dim AA As String
        Dim old_time As String
        Dim riga1 As String
        Dim RigaTitoli As String
        Dim Mark As Boolean = False

        Dim old_data As String = ""

        ' DateString has the form mm-dd-yyyy, so below MM receives characters 4-5 (the day) and GG
        ' the month, and the stamp reads day.month.year. TimeString has the form hh:mm:ss, and its
        ' first 5 characters keep the hours and minutes.
        strData = DateString
        strOra = TimeString

        CRLF = vbCrLf
        T5 = "  -  "

        MM = Mid(strData, 4, 2)
        GG = Microsoft.VisualBasic.Left(strData, 2)
        AA = Microsoft.VisualBasic.Right(strData, 4)
        old_time = Microsoft.VisualBasic.Left(strOra, 5)

        Select Case TipoFormHistory

            Case 0

                ' The header is the title, a blank line, the bracketed date and time stamp, and
                ' another blank line.
                RigaTitoli = "(" & MM & "." & GG & "." & AA & T5 & "Time " & old_time & ")"
                strToClipboard = "HISTORY OF CAPTURED FILES" & CRLF & CRLF & RigaTitoli & CRLF & CRLF

                For K = 1 To HistoryNumeroFilesRinominati
                    riga1 = "# " & CompletaNumero(Trim(Str(K)), 3) & ":   "
                    Mark = False

                    If K > 1 Then
                        If HistoryNomeFile(K - 1) <> HistoryNomeFile(K) Then
                            Mark = True
                        End If

                        If HistoryAb(K - 1) <> HistoryAb(K) Then
                            Mark = True
                        End If

                        If HistorySite(K - 1) <> HistorySite(K) Then
                            Mark = True
                        End If

                        If HistoryMagnification(K - 1) <> HistoryMagnification(K) Then
                            Mark = True
                        End If

                    End If

                    ' This is the same grouping rule as in Load, except that the break is an extra
                    ' CRLF in the text instead of an empty list item.
                    If Mark Then
                        strToClipboard = strToClipboard & CRLF
                    End If

                    ' Clipboard rows drop the field labels and join the values with "  -  ",
                    ' unlike the list box rows.
                    strToClipboard = strToClipboard & riga1 & HistoryNomeFile(K) & T5 & HistoryAb(K) & T5 & HistorySite(K) & T5 & HistoryMagnification(K) & T5 & "n° " & HistoryNumber(K) & CRLF

                Next K

                strToClipboard = strToClipboard & CRLF & CRLF

                Dim dObj1 As New DataObject()
                dObj1.SetData(DataFormats.Text, strToClipboard)
                ' Without the copy argument of SetDataObject, the text stays on the clipboard only
                ' while the program runs, so the message asks for it to be pasted before closing.
                Clipboard.SetDataObject(dObj1)
                MsgBox("History of captured files has been copied to Windows clipboard." & vbLf & "Paste it into a text editor (e.g. NotePad) " & "before closing " & ProgramGlobalString & ".")

            Case 1

                RigaTitoli = "(" & MM & "." & GG & "." & AA & T5 & "Time " & old_time & ")"
                strToClipboard = "HISTORY OF TESTED IMAGES" & CRLF & CRLF & RigaTitoli & CRLF & CRLF

                ' Type 1 text uses the same row numbering as the list, with no grouping breaks.
                For K = 1 To ContaPassaggiTestImageFile
                    riga1 = "# " & CompletaNumero(Trim(Str(K)), 3) & ":   "

                    strToClipboard = strToClipboard & riga1 & ArrayHistoryImageFile(K) & CRLF

                Next K

                strToClipboard = strToClipboard & CRLF & CRLF

                Dim dObj2 As New DataObject()
                dObj2.SetData(DataFormats.Text, strToClipboard)
                Clipboard.SetDataObject(dObj2)
                MsgBox("History of tested images has been copied to Windows clipboard." & vbLf & "Paste it into a text editor (e.g. NotePad) " & "before closing " & ProgramGlobalString & ".")

        End Select
    End Sub

    Private Sub SettaColoriForm()

        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)

        'Parte relativa ai pulsanti
        Me.Button1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Me.Button2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)

        Me.Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Me.Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        ' DoEvents processes pending window messages, such as repaints, so the new colours can
        ' show before Load finishes.
        System.Windows.Forms.Application.DoEvents()

    End Sub

End Class
