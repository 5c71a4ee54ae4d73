' Runs the batch commands of the form that lists image files in ListView1. Button3 either hands
' the checked files to SelezionaElaboraContatoreAutomatico (mode 13) or runs an overall analysis
' (mode 14). The overall analysis checks every item and asks for a reference area in a dialog. It
' then sums lymphocyte counts and areas read by LeggiFileAreeLinfocitarie into three-column rows
' in the shared CellaArrayExcel/TipoCellaArrayExcel arrays, regroups those rows by the chosen area
' type, and writes them to an .xlsx through the Excel helpers. Button5 and Button6 check items by
' text search or by range, SettaColoriForm paints the controls, and messages are shown by setting
' MsgFormMessage and ButtonsFormMessage before each ApriFormMessage call.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class FormProc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispatches on TipoSelezioneFormProc; only 13 and 14 do anything, and every path through mode
    ''' 14 ends by unchecking all items. Any runtime error jumps to ErrorHandler, which ends the
    ''' application.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        On Error GoTo ErrorHandler
        Dim ritorno As Byte

        ' An empty list means there is nothing to process, so the handler returns before touching
        ' any global counters.
        If ListView1.Items.Count = 0 Then Exit Sub

        Dim contatore As Integer
        Dim xi As Integer
        Dim yi As Integer

        Dim item1 As String = ""
        Dim item2 As String = ""
        Dim item3 As String = ""

        Dim itembase As String = ""
        Dim itemxls As String = ""
        Dim itemid4 As String = "" 'inizializzazione corretta dal 28-02-2022

        Dim newline As String = vbLf & vbCr & vbLf & vbCr

        Dim NomeFileExcel As String

        Dim NumeroLinfociReader As Integer = 0
        Dim AreaMediaReader As Double = 0.0
        Dim NumeroLinfociTotale As Integer = 0
        Dim AreaTotale As Double = 0.0

        Dim AreaMedia As Double
        Dim TotaleLinfociti As Integer
        Dim ContatoreAppoggio As Integer

        ' These globals are zeroed before the activation check, so a refused run still leaves no
        ' stale selection count behind.
        FlagIdOutputFile = 0
        ContaFileSelezionati = 0 'inizializzazione doverosa

        ' The handler returns silently unless all three activation flags hold the exact values
        ' tested here.
        If FlagActivation3 <> 127290 Or FlagActivation2 <> 253 Or FlagActivation1 = False Then
            Exit Sub
        End If
        Select Case TipoSelezioneFormProc
                'SAVE RESULTS
            Case 13
                ' Collects the checked items, in list order, into the 1-based NomeFileSelezionato
                ' array; contatore ends as the number of checked items.
                contatore = 0
                For xi = 1 To ListView1.Items.Count
                    If ListView1.Items(xi - 1).Checked Then 'trovato un file selezionato
                        contatore = contatore + 1
                        item1 = ListView1.Items(xi - 1).Text
                        ' Names are passed through RipulisciNomeFile before storing, so later
                        ' processing sees the cleaned name rather than the raw ListView text.
                        NomeFileSelezionato(contatore) = RipulisciNomeFile(item1) 'cambiato corretto dal 28-02-2022
                    End If
                Next
                ContaFileSelezionati = contatore

                ' With nothing checked the user is warned and no processing starts.
                If ContaFileSelezionati = 0 Then
                    Beep()

                    item1 = "WARNING: NO ITEM HAS BEEN SELECTED"
                    MsgFormMessage = item1
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                    Exit Sub
                End If

                ' Selection 1 is treated as the default; any other active reference area is
                ' announced, using its label from LabelChooseAreaReference, before processing.
                If FlagReferenceLymphocyteAreaSelection <> 1 Then
                    item1 = "INFO: ACTIVE REFERENCE LYMPHOCYTE AREA IS SET TO:"
                    item2 = "<" & UCase(LabelChooseAreaReference(FlagReferenceLymphocyteAreaSelection)) & ">"

                    MsgFormMessage = item1 & vbLf & vbLf & item2
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                End If

                ' A fit-to-screen setting of 2 is switched back to 1 with 100 percent sizing, so
                ' the run works on unscaled images, and the user is told.
                If FlagFitToScreen = 2 Then
                    FlagFitToScreen = 1
                    PercentageResize = 100

                    item1 = "INFO: ANALYSIS WILL BE PERFORMED ON FULL SIZE IMAGES"
                    MsgFormMessage = item1
                    ButtonsFormMessage = 1
                    ApriFormMessage(1)
                End If

                ' All messages above are shown before this call, so the user sees them before the
                ' automatic counting starts.
                SelezionaElaboraContatoreAutomatico(True, False)
                Exit Sub
            ' Overall analysis: processes every listed file, not just the checked ones, because
            ' every item is checked below.
            Case 14 'OVERALL ANALYSIS
                'imposto la variabile Flag
                MyMultiSelectFlag = True 'mi permette di non eseguire il codice del clic della ListView

                'riseleziono tutto
                For xi = 1 To ListView1.Items.Count
                    ' MyMultiSelectFlag is set first so that these bulk check changes skip the
                    ' ListView click logic; DoEvents then lets the UI catch up.
                    ListView1.Items(xi - 1).Checked = True
                Next
                System.Windows.Forms.Application.DoEvents()

                'chiamo il form di selezione area di riferimento
                MsgFormMessage = "INFO: OVERALL ANALYSIS"
                ButtonsFormMessage = 1
                ApriFormMessage(1)

                ' The reference-area dialog is modal and this form is hidden while it is open; its
                ' choice comes back in ReturnReferenceLymphocyteAreaSelection, where 0 means the
                ' user left without choosing.
                FormChooseReferenceAreaType = 1
                Me.Visible = False
                Dim FormChooseReferenceArea1 As New FormChooseReferenceArea()
                FormChooseReferenceArea1.ShowDialog()
                Me.Visible = True

                If ReturnReferenceLymphocyteAreaSelection = 0 Then 'pressione tasto USCITA
                    'non si elabora nulla
                Else
                    'se arrivo qui è stata scelta un'area di riferimento
                    CaricaStringaLimitante(ReturnReferenceLymphocyteAreaSelection) 'carica StringaLimitante() con le Stringhe che caratterizzano l'area desiderata

                    'creo il file di output
                    NumeroLinfociReader = 0 'inizializzo tutto per ogni singolo linfocita
                    ' The reader variables are reset once here; each LeggiFileAreeLinfocitarie
                    ' call below refills them before they are added to the totals.
                    AreaMediaReader = 0.0

                    ContatoreRigheExcel = 0
                    ' Every output row has exactly three columns: sample label, lymphocyte count
                    ' and average area. The arrays are used 1-based, so index 0 stays unused.
                    ContatoreColonneExcel = 3 'abbiamo solo 3 colonne
                    ReDim CellaArrayExcel(ContatoreColonneExcel, NumeroMassimoRigheExcel)
                    ReDim TipoCellaArrayExcel(ContatoreColonneExcel, NumeroMassimoRigheExcel)
                    ' AppoggioArrayExcel is a local staging table sized like CellaArrayExcel, so
                    ' the regrouping pass can build new rows while it still reads the old ones.
                    Dim AppoggioArrayExcel(ContatoreColonneExcel, NumeroMassimoRigheExcel) As String

                    itembase = LabelChooseAreaReference(ReturnReferenceLymphocyteAreaSelection)

                    'attenzione elimino la parte che precede i ":"
                    contatore = InStr(itembase, ":")
                    ' The title is the label text after the first colon, trimmed; with no colon
                    ' the whole label is used. For example, "AB: xyz" (length 7, colon at 3) takes
                    ' the right 4 characters " xyz", which becomes "xyz".
                    xi = Len(itembase)
                    If contatore <> 0 Then
                        itemxls = Trim(MyRight(itembase, (xi - contatore)))
                    Else
                        itemxls = Trim(itembase)
                    End If
                    'Ora itemxls è la stringa che funge da titolo per il file di output
                    '**********************************************************************
                    'il file XLS di output va inizializzato fuori dal ciclo dei singoli file
                    'va fatto qui perchè il nome del file lo si ottiene soltanto in questo punto
                    '**********************************************************************
                    Mid(itemxls, 1, 1) = UCase(Mid(itemxls, 1, 1)) 'setto prima lettera maiuscola
                    ' First pass, one row per sample. Selections 2 and 6 group files by case root;
                    ' every other selection pairs each limiting string with each file root.
                    Select Case ReturnReferenceLymphocyteAreaSelection
                        Case 2, 6
                            ' Both totals are reset for each case root, so each root yields at
                            ' most one row however many files match it.
                            For contatore = 1 To ContatoreRadiceComuneDeiCASI
                                'inizializzazione casi
                                NumeroLinfociTotale = 0
                                AreaTotale = 0.0
                                'attenzione, eseguiamo la ricerca sui casi non sulle stringhe di ricerca, ma sulle radici comuni dei casi
                                'questo ci permette di ottere, alla fine delle elaborazioni, un solo valore per ogni caso, cosa da sola più congrua di quella di caricare nell'excel più valori per lo stesso caso.
                                'stesso ragionamento per il caso di suddivisione di area di tipo "extended" (6)
                                itembase = UCase(RadiceComuneDeiCASI(contatore))

                                For xi = 1 To ContatoreFileDelleAreeLinfocitarie
                                    itemid4 = UCase(ArrayFileDelleAreeLinfocitarie(xi))
                                    ' A file belongs to a case when its upper-cased name contains
                                    ' the root; Option Compare Text makes the match
                                    ' case-insensitive anyway.
                                    If InStr(itemid4, itembase, CompareMethod.Text) <> 0 Then     'trovato
                                        item1 = PathFilesImmagini & "\" & itemid4
                                        ' Files that are listed but missing from the image folder
                                        ' are skipped and add nothing to the totals.
                                        If IO.File.Exists(item1) Then 'esiste il file in questione
                                            LeggiFileAreeLinfocitarie(item1, NumeroLinfociReader, AreaMediaReader)
                                            'aggiorno gli accumulatori
                                            NumeroLinfociTotale = NumeroLinfociTotale + NumeroLinfociReader
                                            AreaTotale = AreaTotale + AreaMediaReader
                                        End If
                                    End If
                                Next xi

                                ' A row is written only when the root collected at least one
                                ' lymphocyte, so empty cases produce no line, not even a zero
                                ' line.
                                If NumeroLinfociTotale > 0 Then
                                    AreaMedia = AreaTotale / NumeroLinfociTotale
                                    ' A trailing "-" on the root is removed before it becomes the
                                    ' row label; for example, "CASO1-" is written as "CASO1".
                                    If MyRight(itembase, 1) = "-" Then
                                        xi = Len(itembase) - 1
                                        itembase = MyLeft(itembase, xi)
                                    End If
                                    item1 = itembase
                                    ContatoreRigheExcel = ContatoreRigheExcel + 1
                                    IndiceColonnaExcel = 1 'imposto l'indice di colonna
                                    ' Type 0 marks a text cell and type 1 a numeric cell. The
                                    ' numbers are stored as strings from Str, which always uses a
                                    ' period as the decimal separator, and are read back later
                                    ' with MyVal.
                                    TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 0 'LINEA (accetta stringhe ed interi)
                                    CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = item1
                                    IndiceColonnaExcel = IndiceColonnaExcel + 1 'imposto l'indice di colonna
                                    TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1 'NUMERO
                                    CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(NumeroLinfociTotale))
                                    IndiceColonnaExcel = IndiceColonnaExcel + 1 'imposto l'indice di colonna
                                    TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1 'NUMERO
                                    CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(AreaMedia))
                                Else 'se non trovo nulla scrivo nulla (nemmeno lo 0)
                                    AreaMedia = 0.0
                                End If
                            Next contatore
                        Case Else
                            ' Each limiting string is tested against every file root; a root
                            ' qualifies when it contains the limiting string, so one root can
                            ' produce rows under several limiting strings.
                            For contatore = 1 To NumeroElaborazioniLimitate
                                For xi = 1 To ContatoreRadiceComuneDeiFILE
                                    itembase = StringaLimitante(contatore)
                                    'inizializzazione casi
                                    NumeroLinfociTotale = 0
                                    AreaTotale = 0.0

                                    item3 = UCase(RadiceComuneDeiFILE(xi))
                                    'controllo che una qualsiasi delle ricerche sia contenuta in una stringa comune
                                    If InStr(UCase(item3), UCase(itembase), CompareMethod.Text) <> 0 Then 'questa è ricercata
                                        For yi = 1 To ContatoreFileDelleAreeLinfocitarie
                                            itemid4 = UCase(ArrayFileDelleAreeLinfocitarie(yi))
                                            ' This loop, unlike the case-root loop, has no
                                            ' existence check before LeggiFileAreeLinfocitarie is
                                            ' called.
                                            If InStr(itemid4, item3, CompareMethod.Text) <> 0 Then 'all'interno dell'id4 trovo la radice comune di tutti gli id4 finali che mi interessano
                                                item1 = PathFilesImmagini & "\" & itemid4
                                                LeggiFileAreeLinfocitarie(item1, NumeroLinfociReader, AreaMediaReader)
                                                'aggiorno gli accumulatori
                                                NumeroLinfociTotale = NumeroLinfociTotale + NumeroLinfociReader
                                                AreaTotale = AreaTotale + AreaMediaReader
                                            End If
                                        Next yi

                                        ' Qualifying roots with no lymphocytes write no row;
                                        ' otherwise the label is the limiting string (without a
                                        ' trailing "-") followed by the root in parentheses, so
                                        ' rows from different roots stay apart.
                                        If NumeroLinfociTotale > 0 Then
                                            AreaMedia = AreaTotale / NumeroLinfociTotale
                                            If MyRight(itembase, 1) = "-" Then
                                                itembase = MyLeft(itembase, Len(itembase) - 1)
                                            End If
                                            'qui convogliano tutte le ricerche
                                            item2 = " (" & item3 & ")"
                                            item1 = itembase & item2
                                            ContatoreRigheExcel = ContatoreRigheExcel + 1
                                            IndiceColonnaExcel = 1 'imposto l'indice di colonna
                                            TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 0 'LINEA (accetta stringhe ed interi)
                                            CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = item1
                                            IndiceColonnaExcel = IndiceColonnaExcel + 1 'imposto l'indice di colonna
                                            TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1 'NUMERO
                                            CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(NumeroLinfociTotale))
                                            IndiceColonnaExcel = IndiceColonnaExcel + 1 'imposto l'indice di colonna
                                            TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1 'NUMERO
                                            CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(AreaMedia))
                                        Else  'nessun linfocita
                                            AreaMedia = 0.0
                                        End If
                                    End If
                                Next
                            Next
                    End Select
                    'trovo la sommatoria di CELLAREYE 2,1 con CELLAREYE 3,1 (cella * area) diviso sommatoria di cella 2
                    Select Case ReturnReferenceLymphocyteAreaSelection
                        ' Selection 2 collapses every row into one "Overall" row whose area is
                        ' count-weighted. For example, rows (10, 5.0) and (30, 7.0) give a total
                        ' of 40 and an area of (10*5 + 30*7)/40 = 260/40 = 6.5.
                        Case 2
                            ContatoreAppoggio = 0
                            NumeroLinfociTotale = 0
                            AreaTotale = 0.0
                            itembase = "Overall"
                            For contatore = 1 To ContatoreRigheExcel
                                NumeroLinfociTotale = NumeroLinfociTotale + MyVal(CellaArrayExcel(2, contatore))
                                AreaTotale = AreaTotale + (MyVal(CellaArrayExcel(2, contatore)) * MyVal(CellaArrayExcel(3, contatore)))
                            Next contatore
                            'trasferisco i risultati finali nell'array commutazione
                            If NumeroLinfociTotale > 0 Then
                                ' If the total is zero, no staging row is made and
                                ' ContatoreRigheExcel keeps its old value, so the check before
                                ' saving still sees the first-pass rows.
                                ContatoreAppoggio = ContatoreAppoggio + 1
                                'NOME DEL CASO
                                AppoggioArrayExcel(1, ContatoreAppoggio) = itembase
                                'NUMERO DEI LINFOCITI
                                AppoggioArrayExcel(2, ContatoreAppoggio) = Trim(Str(NumeroLinfociTotale))
                                'AREA MEDIA DEI LINFOCITI
                                AppoggioArrayExcel(3, ContatoreAppoggio) = Trim(Str(AreaTotale / NumeroLinfociTotale)) 'no formatNumeric
                            End If
                            'trasferisco i risultati finali nell'array originale
                            If ContatoreAppoggio > 0 Then
                                ' Staged rows overwrite the first rows of the cell arrays, and the
                                ' row count shrinks to the staged count, so any later rows are
                                ' ignored when saving.
                                ContatoreRigheExcel = ContatoreAppoggio
                                For contatore = 1 To ContatoreRigheExcel
                                    'NOME DEL CASO
                                    TipoCellaArrayExcel(1, contatore) = 0 'LINEA (accetta stringhe ed interi)
                                    CellaArrayExcel(1, contatore) = AppoggioArrayExcel(1, contatore)
                                    'NUMERO DEI LINFOCITI
                                    TipoCellaArrayExcel(2, contatore) = 1 'NUMERO
                                    CellaArrayExcel(2, contatore) = AppoggioArrayExcel(2, contatore)
                                    'AREA MEDIA DEI LINFOCITI
                                    TipoCellaArrayExcel(3, contatore) = 1 'NUMERO
                                    CellaArrayExcel(3, contatore) = AppoggioArrayExcel(3, contatore)
                                Next contatore
                            End If
                        ' Selections 3, 4 and 5 merge the first-pass rows by limiting string
                        ' alone, pooling all roots whose label contains that string, with the same
                        ' count-weighted average as in the Overall case.
                        Case 3, 4, 5 'uguali 3(lineare), 4(superficiale), 5 (interattiva)
                            ContatoreAppoggio = 0
                            For contatore = 1 To NumeroElaborazioniLimitate
                                NumeroLinfociTotale = 0
                                AreaTotale = 0.0
                                ' Here the trailing "-" is stripped before matching, so the
                                ' shortened string is what is searched for in the row labels.
                                itembase = StringaLimitante(contatore)
                                If MyRight(itembase, 1) = "-" Then
                                    xi = Len(itembase) - 1
                                    itembase = MyLeft(itembase, xi)
                                End If
                                For xi = 1 To ContatoreRigheExcel
                                    item2 = CellaArrayExcel(1, xi)
                                    If InStr(item2, itembase, CompareMethod.Text) <> 0 Then
                                        'NUMERO DEI LINFOCITI
                                        NumeroLinfociTotale = NumeroLinfociTotale + MyVal(CellaArrayExcel(2, xi))
                                        'AREA MEDIA DEI LINFOCITI
                                        AreaTotale = AreaTotale + (MyVal(CellaArrayExcel(2, xi)) * MyVal(CellaArrayExcel(3, xi)))
                                    End If
                                Next
                                ' Limiting strings that match no counted row produce no output
                                ' row.
                                If NumeroLinfociTotale > 0 Then
                                    'qui faccio il trasferimento nell'area di appoggio
                                    ContatoreAppoggio = ContatoreAppoggio + 1
                                    'NOME DEL CASO
                                    AppoggioArrayExcel(1, ContatoreAppoggio) = itembase
                                    'NUMERO DEI LINFOCITI
                                    AppoggioArrayExcel(2, ContatoreAppoggio) = Trim(Str(NumeroLinfociTotale))
                                    'AREA MEDIA DEI LINFOCITI
                                    AppoggioArrayExcel(3, ContatoreAppoggio) = Trim(Str(AreaTotale / NumeroLinfociTotale))
                                End If
                            Next contatore
                            'trasferisco i risultati dall'appoggio all'originale
                            ContatoreRigheExcel = ContatoreAppoggio
                            ' The row count is always replaced here, even by zero, which makes the
                            ' save step report that there is no data.
                            For contatore = 1 To ContatoreRigheExcel
                                'NOME DEL CASO
                                TipoCellaArrayExcel(1, contatore) = 0 'LINEA (accetta stringhe ed interi)
                                CellaArrayExcel(1, contatore) = AppoggioArrayExcel(1, contatore)
                                'NUMERO DEI LINFOCITI
                                TipoCellaArrayExcel(2, contatore) = 1 'NUMERO
                                CellaArrayExcel(2, contatore) = AppoggioArrayExcel(2, contatore)
                                'AREA MEDIA DEI LINFOCITI
                                TipoCellaArrayExcel(3, contatore) = 1 'NUMERO
                                CellaArrayExcel(3, contatore) = AppoggioArrayExcel(3, contatore)
                            Next contatore
                        ' Selections 7, 8 and 9 merge rows per case root and limiting string
                        ' together: a row counts only if its label contains both. The output label
                        ' is "STRING (CASE)", so each case stays separate for the same limiting
                        ' string.
                        Case 7, 8, 9 'uguali 7 (lineare), 8 (superficiale) e uguale 9 (interattiva)
                            ContatoreAppoggio = 0
                            For xi = 1 To ContatoreRadiceComuneDeiCASI
                                item3 = UCase(RadiceComuneDeiCASI(xi))
                                For contatore = 1 To NumeroElaborazioniLimitate
                                    NumeroLinfociTotale = 0
                                    AreaTotale = 0.0
                                    ' The limiting string is upper-cased and matched with its
                                    ' trailing "-" still attached; the dash is removed only when
                                    ' the merged label is built.
                                    itembase = UCase(StringaLimitante(contatore))
                                    For yi = 1 To ContatoreRigheExcel
                                        item1 = UCase(CellaArrayExcel(1, yi))
                                        If InStr(item1, item3, CompareMethod.Text) <> 0 And InStr(item1, itembase, CompareMethod.Text) <> 0 Then
                                            'NUMERO DEI LINFOCITI
                                            NumeroLinfociTotale = NumeroLinfociTotale + MyVal(CellaArrayExcel(2, yi))
                                            'AREA MEDIA DEI LINFOCITI
                                            AreaTotale = AreaTotale + (MyVal(CellaArrayExcel(2, yi)) * MyVal(CellaArrayExcel(3, yi)))
                                        End If
                                    Next yi
                                    If NumeroLinfociTotale > 0 Then
                                        'qui faccio il trasferimento nell'area di appoggio
                                        ContatoreAppoggio = ContatoreAppoggio + 1
                                        'se è stata utilizzata la ricerca DOT può esserci il "-" appeso al nome dell'item
                                        'in questo caso va eliminato.
                                        If MyRight(itembase, 1) = "-" Then
                                            ' The trailing "-" is stripped inside the match
                                            ' branch, after the search, so it never changes which
                                            ' rows are merged.
                                            itembase = MyLeft(itembase, Len(itembase) - 1)
                                        End If
                                        'NOME DEL CASO, va aggiunto il Case in parentesi in questo caso, in quanto utile per discrimare le colonne Case
                                        item1 = itembase & " (" & item3 & ")"
                                        AppoggioArrayExcel(1, ContatoreAppoggio) = item1
                                        'NUMERO DEI LINFOCITI
                                        AppoggioArrayExcel(2, ContatoreAppoggio) = Trim(Str(NumeroLinfociTotale))
                                        'AREA MEDIA DEI LINFOCITI
                                        AppoggioArrayExcel(3, ContatoreAppoggio) = Trim(Str(AreaTotale / NumeroLinfociTotale))
                                    End If
                                Next contatore
                            Next xi
                            'trasferisco i risultati dall'appoggio all'originale
                            ContatoreRigheExcel = ContatoreAppoggio
                            ' Selections not listed in this second Select, such as 6, keep the
                            ' first-pass rows as they are.
                            For contatore = 1 To ContatoreRigheExcel
                                'NOME DEL CASO
                                TipoCellaArrayExcel(1, contatore) = 0 'LINEA (accetta stringhe ed interi)
                                CellaArrayExcel(1, contatore) = AppoggioArrayExcel(1, contatore)
                                'NUMERO DEI LINFOCITI
                                TipoCellaArrayExcel(2, contatore) = 1 'NUMERO
                                CellaArrayExcel(2, contatore) = AppoggioArrayExcel(2, contatore)
                                'AREA MEDIA DEI LINFOCITI
                                TipoCellaArrayExcel(3, contatore) = 1 'NUMERO
                                CellaArrayExcel(3, contatore) = AppoggioArrayExcel(3, contatore)
                            Next contatore
                    End Select

                    ' No rows left after regrouping means nothing can be written, and the user is
                    ' only warned.
                    If ContatoreRigheExcel <= 0 Then
                        Beep()

                        item1 = "WARNING: NO DATA TO SAVE"
                        MsgFormMessage = item1
                        ButtonsFormMessage = 129
                        ApriFormMessage(1)
                    Else
                        MsgFormMessage = "DO YOU WANT TO SAVE DATA TO <RESULTS> FOLDER?"
                        ' The user is asked for confirmation; ResponseFormMessage = 1 is the
                        ' answer that leads to saving, and any other answer skips to unchecking
                        ' the list.
                        ButtonsFormMessage = 11
                        ApriFormMessage(1)

                        If ResponseFormMessage = 1 Then 'si vuole salvare
                            'entro nella parte di salvataggio dei dati
                            ButtonsFormMessage = 0
                            ' A message with no buttons is opened here and stays open while the
                            ' workbook is built. It is closed by ChiudiFormMessage on both the
                            ' existing-file path and the normal path.
                            ApriFormMessage(2)
                            Application.DoEvents()

                            '*************************************************************

                            'il file XLS di output va inizializzato fuori dal ciclo dei singoli file
                            NomeFileExcel = PathFilesRisultati & "\" & itemxls & " " & PrefissoDataOraFileGlobal & ".xlsx"
                            ' The file name joins the results folder, the title taken from the
                            ' area label, and the global date-time prefix. The workbook is set up
                            ' once here, before any cells are written.
                            InizializzaOutputExcel()

                            ' Column is the first argument to InserisciCellaExcel and row the
                            ' second. Row 1 holds the title and row 2 the column headers, so data
                            ' rows start at sheet row 3.
                            InserisciCellaExcel(1, 1, "Reference lymphocyte area", 0)

                            ImpostaRigaBoldExcel(1, 1, 1)

                            InserisciCellaExcel(1, 2, "Sample", 0)
                            InserisciCellaExcel(2, 2, "No.", 0)
                            InserisciCellaExcel(3, 2, "Average area (" & MicronChar & PotenzaChar & ")", 0)
                            ImpostaRigaBoldExcel(1, 3, 2)

                            TotaleLinfociti = 0
                            ' Each array row xi goes to sheet row xi + 2, and each cell keeps its
                            ' type from TipoCellaArrayExcel. The second column is also summed to
                            ' give the grand total of lymphocytes.
                            For xi = 1 To ContatoreRigheExcel
                                For yi = 1 To ContatoreColonneExcel
                                    ritorno = TipoCellaArrayExcel(yi, xi)
                                    item1 = CellaArrayExcel(yi, xi)
                                    InserisciCellaExcel(yi, xi + 2, item1, ritorno)
                                Next yi
                                TotaleLinfociti = TotaleLinfociti + MyVal(CellaArrayExcel(2, xi))
                            Next xi
                            'totale dei linfociti sotto l'ultima riga
                            item1 = Trim(Str(TotaleLinfociti))
                            ' After the For loop, xi is one past ContatoreRigheExcel, so the total
                            ' lands directly under the last data row in the count column. For
                            ' example, 4 rows fill sheet rows 3–6 and the total goes in row 7.
                            InserisciCellaExcel(2, xi + 2, item1, 1)

                            ' The existence check runs after the sheet is filled but before
                            ' SalvaFileExcel. An existing file is never overwritten; the user is
                            ' told, and the End statement that follows stops the whole
                            ' application.
                            If IO.File.Exists(NomeFileExcel) Then
                                ChiudiFormMessage()
                                item1 = OttieniNomeFile(NomeFileExcel)
                                item1 = "WARNING: <" & item1 & "> FILE EXISTS ALREADY"
                                item2 = "IT CANNOT BE REPLACED"
                                item3 = "YOU MUST REMOVE OLD FILE FROM FOLDER AND REPEAT SAVING"
                                itembase = "YOU NEED TO RESTART " & ProgramGlobalString
                                MsgFormMessage = item1 & vbLf & vbLf & item2 & vbLf & vbLf & item3 & vbLf & vbLf & itembase
                                ButtonsFormMessage = 129
                                ApriFormMessage(1)
                                End
                            Else
                                SalvaFileExcel(NomeFileExcel)
                            End If
                            '*************************************************************

                            ChiudiFormMessage()

                            ' The closing message names the format that was written, Excel or TXT,
                            ' according to whether an Excel installation was detected.
                            If FlagPresenzaInstallazioneExcel Then
                                item1 = "PROCESSING RESULTS IN EXCEL FILE FORMAT: OK"
                            Else
                                item1 = "PROCESSING RESULTS IN TXT FILE FORMAT: OK"
                            End If
                            item2 = "DATA HAVE BEEN SAVED IN <RESULTS> FOLDER"
                            MsgFormMessage = item1 & vbLf & vbLf & item2
                            ButtonsFormMessage = 129
                            ApriFormMessage(1)
                        End If
                    End If
                End If

                ' Every item is unchecked whether the analysis was saved, cancelled or had no
                ' data. DoEvents runs while MyMultiSelectFlag is still set, so these changes also
                ' skip the click logic before the flag is cleared.
                For contatore = 1 To ListView1.Items.Count
                    ListView1.Items(contatore - 1).Checked = False 'deseleziono
                Next contatore
                System.Windows.Forms.Application.DoEvents()
                MyMultiSelectFlag = False

        End Select

        Exit Sub
ErrorHandler:
        Reset()
        ' Reset closes any files opened through the Visual Basic file functions. The error text is
        ' then upper-cased and tagged "(SaveResults)" before it is shown, and the End that follows
        ' terminates the application.
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (SaveResults)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub


    ''' <summary>
    ''' Checks every item whose text contains the search box text, ignoring case, and leaves items
    ''' that are already checked as they are, so repeated searches add to the selection.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim StringaCercata As String
        Dim i As Short 'aggiornamento per l'aumentata dimensione del numero di casi elaborabili
        ' An empty search box checks every item, because InStr returns the start position when the
        ' searched-for string is empty.
        StringaCercata = UCase(TextBox1.Text)

        For i = 1 To ListView1.Items.Count
            If InStr(UCase(ListView1.Items(i - 1).Text), StringaCercata, CompareMethod.Text) <> 0 Then
                ListView1.Items(i - 1).Checked = True
            End If
        Next i

        ' The form's title and row display are refreshed after the new checks.
        AggiornaTitoloeRigheFormProc()
    End Sub


    ''' <summary>
    ''' Extends a selection of exactly two checked items to include every item between them. For
    ''' example, if items 3 and 7 are checked, items 3 through 7 end up checked.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        Dim contatore As Integer
        Dim NumeroSelezioni As Integer = 0

        'Siccome l'array FileSelezionato() viene utilizzato qui come indice, e il numero di items della ListView è illimitato, lo dimensiono alla grandezza totale della ListView
        Dim FileSelezionato(ListView1.Items.Count) As Short 'AGGIORNAMENTO PER AUMENTO DIMENSIONE NUMERO DI CASI ELABORABILI!!!!!!
        ButtonsFormMessage = 0
        ' A message with no buttons stays open during the scan and is closed by ChiudiFormMessage
        ' on both outcomes.
        ApriFormMessage(2)
        System.Windows.Forms.Application.DoEvents()

        For contatore = 1 To ListView1.Items.Count
            FileSelezionato(contatore) = 0
        Next contatore
        'in FileSelezionato() vengono memorizzate le posizioni di ogni singolo item all'interno della ListView1. Queste potranno essere utilizzate per i riordinamenti corretti.
        For contatore = 1 To ListView1.Items.Count
            If ListView1.Items(contatore - 1).Checked Then 'trovato un file selezionato
                NumeroSelezioni = NumeroSelezioni + 1
                ' Positions are stored in list order, so FileSelezionato(1) is never greater than
                ' FileSelezionato(2) and the range loop below always runs forward.
                FileSelezionato(NumeroSelezioni) = contatore
            End If
        Next contatore
        ' Any count other than two, including zero or three, closes the wait message and shows a
        ' blocking error box without changing the checks.
        If NumeroSelezioni <> 2 Then
            ChiudiFormMessage()
            System.Windows.Forms.Application.DoEvents()
            MsgBox("You have to select two files, the first and the last.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        Else
            ' The range is inclusive at both ends, and the two chosen items stay checked.
            For contatore = FileSelezionato(1) To FileSelezionato(2)
                ListView1.Items(contatore - 1).Checked = True
            Next

            AggiornaTitoloeRigheFormProc()
            ChiudiFormMessage()
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Applies the shared color settings to the form: the form and GroupBox1 share one background,
    ''' Label1 uses the label colors, and every button uses the command colors. The stored values
    ''' are OLE colors, converted with ColorTranslator.FromOle.
    ''' </summary>
    Private Sub SettaColoriForm()
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button2.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button3.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button4.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button5.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button6.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        Button7.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        SelezioneGlobale.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        DeselezioneGlobale.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoOK.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoCan.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoTest.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

        Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button5.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button6.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button7.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        SelezioneGlobale.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        DeselezioneGlobale.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoOK.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoCan.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        TastoTest.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

        GroupBox1.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBox1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

        ' DoEvents lets the form repaint with the new colors straight away.
        Application.DoEvents()


        Exit Sub

    End Sub
End Class
