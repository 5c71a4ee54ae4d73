Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Partial Module Automorf1

    'VARIABILI PER LA INPUTBOX

    'variabili per il FORMMessage

    'variabili generiche per tutti i moduli


    ''' <summary>
    ''' Fills StringaLimitante(1 to NumeroElaborazioniLimitate) with the group names for the chosen
    ''' selection. Only 13 slots (0 to 12) exist, so more than 12 names overflow the array.
    ''' </summary>
    Sub CaricaStringaLimitante(ByVal ReturnAreaSelection As Byte)

        ReDim StringaLimitante(12)
        NumeroElaborazioniLimitate = 0
        Dim R As Integer, K As Integer
        Dim StringaDaCercare As String
        Dim StringaDaAffettare As String
        'CARICA LA STRINGA LIMITANTE(*-)
        Select Case ReturnAreaSelection
            Case 2, 6 'OVERALL
                NumeroElaborazioniLimitate = 0
            Case 3, 7 'ANTIBODY DATA
                NumeroElaborazioniLimitate = 0
                For R = 1 To GlobalAntibodyNum
                    ' The trailing "-" stops a name from matching where it is only the start of a
                    ' longer token, e.g. "A1-" is not found in "A12-".
                    StringaDaCercare = GlobalAntibodyString(R) & "-"
                    For K = 1 To ContatoreFileDelleAreeLinfocitarie
                        StringaDaAffettare = ArrayFileDelleAreeLinfocitarie(K)
                        If InStr(StringaDaAffettare, StringaDaCercare, CompareMethod.Text) <> 0 Then
                            NumeroElaborazioniLimitate = NumeroElaborazioniLimitate + 1
                            StringaLimitante(NumeroElaborazioniLimitate) = StringaDaCercare
                            ' Leaving after the first matching file adds each name at most once,
                            ' and only names present in at least one file.
                            Exit For 'controllo solo la prima linea della cartella
                        End If
                    Next K
                Next R
            Case 4, 8 'PROTEIN/GENE DATA
                NumeroElaborazioniLimitate = 0
                For R = 1 To GlobalSiteNum
                    StringaDaCercare = GlobalSiteString(R) & "-"
                    For K = 1 To ContatoreFileDelleAreeLinfocitarie
                        StringaDaAffettare = ArrayFileDelleAreeLinfocitarie(K)
                        If InStr(StringaDaAffettare, StringaDaCercare, CompareMethod.Text) <> 0 Then
                            NumeroElaborazioniLimitate = NumeroElaborazioniLimitate + 1
                            StringaLimitante(NumeroElaborazioniLimitate) = StringaDaCercare
                            Exit For 'controllo solo la prima linea della cartella
                        End If
                    Next K
                Next R
            Case 5, 9 'ANTIBODY-SITE COMBINATION DATA
                ' All antibody-site combinations are taken as they are, without checking that any
                ' file contains them.
                NumeroElaborazioniLimitate = GlobalAntibodySiteNum
                For R = 1 To NumeroElaborazioniLimitate
                    StringaLimitante(R) = GlobalAntibodySiteString(R) 'COSI' H0' TUTTE LE POSSIBILI COMBINAZIONI DI ANTIBODY-SITE E POSSO CONTINUARE LA RICERCA DI CELLE
                Next R
        End Select

    End Sub

    ''' <summary>
    ''' Builds one report row per case or file root, merges the rows by the current grouping, then
    ''' returns the mean area of the row matching InputFile's short name, or 0 when none matches.
    ''' Overwrites the shared report grids, ContatoreRigheExcel and StringaLimitante.
    ''' </summary>
    Function OttieniAreaLinfocitaDiRiferimento(ByVal InputFile As String) As Single

        Dim AreaLinfocitaRifer As Single
        Dim NomeFileShort As String

        AreaLinfocitaRifer = 0
        'INIZIALIZZA STRINGA LIMITANTE
        CaricaStringaLimitante(FlagReferenceLymphocyteAreaSelection)
        Dim R As Integer, K As Integer, N As Integer, J As Integer, T As Integer
        Dim MidString As String
        Dim LeftString As String
        Dim StringaDelFile As String
        Dim StringaDaAffettare As String
        Dim N1LinfPerFile As Integer = 0
        Dim AreaTotPerFile As Double = 0
        Dim NumeroLinfocitiPerStringa As Integer
        Dim AreaTotalePerStringa As Double
        Dim LinfocyteAreaPerStringa As Double
        Dim LinfocyteAreaString As String = ""
        Dim LinfocyteNumString As String = ""
        Dim LimitedStringWritingNumInput As Integer
        Dim LinfoAreaFILEPath As String
        Dim AccessoriaString As String
        Dim LimitedStringWritingArray(,) As String

        ' Three columns: label, count, mean area.
        ContatoreRigheExcel = 0
        ContatoreColonneExcel = 3
        ReDim CellaArrayExcel(ContatoreColonneExcel, NumeroMassimoRigheExcel)
        ReDim TipoCellaArrayExcel(ContatoreColonneExcel, NumeroMassimoRigheExcel)
        ReDim LimitedStringWritingArray(ContatoreColonneExcel, NumeroMassimoRigheExcel)

        StringaDaAffettare = LabelChooseAreaReference(FlagReferenceLymphocyteAreaSelection)
        MidString = MyRight(StringaDaAffettare, Len(StringaDaAffettare) - 19)
        Mid(MidString, 1, 1) = UCase(Mid(MidString, 1, 1))

        Select Case FlagReferenceLymphocyteAreaSelection

            Case 2, 6 'OVERALL

                For R = 1 To ContatoreRadiceComuneDeiCASI 'R=CONTATORE CASI
                    NumeroLinfocitiPerStringa = 0
                    AreaTotalePerStringa = 0
                    ' Matching is by plain substring, so a case root also matches any file where
                    ' it appears inside a longer name.
                    StringaDaAffettare = UCase(RadiceComuneDeiCASI(R)) 'NON INSERISCO '-' ALLA FINE, PERCHE' E' COGLIONE L'UTENTE
                    For K = 1 To ContatoreFileDelleAreeLinfocitarie 'K=CONTATORE NOMI FILE
                        StringaDelFile = UCase(ArrayFileDelleAreeLinfocitarie(K))
                        If InStr(StringaDelFile, StringaDaAffettare, CompareMethod.Text) Then 'TOLTO CONTROLLO SUL NUMERO DI LINFOCITI E SULLA SUA AREA
                            LinfoAreaFILEPath = PathFilesImmagini & "\" & StringaDelFile
                            ' Listed files that are missing from disk add nothing.
                            If System.IO.File.Exists(LinfoAreaFILEPath) Then
                                LeggiFileAreeLinfocitarie(LinfoAreaFILEPath, N1LinfPerFile, AreaTotPerFile)
                                NumeroLinfocitiPerStringa = NumeroLinfocitiPerStringa + N1LinfPerFile
                                AreaTotalePerStringa = AreaTotalePerStringa + AreaTotPerFile
                            End If
                        End If
                    Next
                    ' Rows are added only for roots with at least one lymphocyte. This avoids
                    ' division by zero and keeps the rows dense from 1 upward.
                    If NumeroLinfocitiPerStringa > 0 Then
                        ' E.g. files with 10, 20 and 30 lymphocytes and total areas 600, 1000 and
                        ' 1400 give 3000 / 60 = 50.
                        LinfocyteAreaPerStringa = AreaTotalePerStringa / NumeroLinfocitiPerStringa
                        AccessoriaString = StringaDaAffettare
                        ContatoreRigheExcel = ContatoreRigheExcel + 1
                        IndiceColonnaExcel = 1
                        'scrittura label area (antibody data o site data o antibody-site data)
                        TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 0
                        CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = AccessoriaString
                        IndiceColonnaExcel = IndiceColonnaExcel + 1
                        'scrittura numero linfociti selezionati
                        TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1
                        ' Str writes a period as decimal separator whatever the locale and puts a
                        ' leading space before non-negative numbers, which Trim removes.
                        CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(NumeroLinfocitiPerStringa))
                        IndiceColonnaExcel = IndiceColonnaExcel + 1
                        'scrittura area degli oggetti
                        TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1
                        CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(LinfocyteAreaPerStringa))
                    Else
                        LinfocyteAreaPerStringa = 0 'SE NON HO TROVATO AREE LINFATICHE, LA STRINGA ASSUME AREA=0
                    End If

                Next R
            Case Else
                ' Covers selections 3 to 5 and 7 to 9. A file whose name contains several file
                ' roots is added to each of them.
                For R = 1 To NumeroElaborazioniLimitate
                    LeftString = StringaLimitante(R)
                    For K = 1 To ContatoreRadiceComuneDeiFILE 'PER RADICE COMUNE DEI FILE. CICLO SU QUESTA PER ANALIZZARE OGNI BLOCCO DI AREE LINFOCITARIE SIMILI PER NOME
                        'INIZIALIZZO LE VARIABILI CHE SOMMINO LE AREE E CALCOLANO LA LORO MEDIA PER OGNI FILE LINFOCITARIO
                        NumeroLinfocitiPerStringa = 0
                        AreaTotalePerStringa = 0
                        StringaDaAffettare = UCase(RadiceComuneDeiFILE(K))
                        'CONTROLLO CHE LA RADICE SIA CONTENUTA NEL NOME DEL FILE LINFOCITARIO
                        If InStr(UCase(StringaDaAffettare), UCase(LeftString), CompareMethod.Text) Then
                            For T = 1 To ContatoreFileDelleAreeLinfocitarie 'PER AREE LINFOCITARIE. CONTO IL NUMERO DEI CAMPI LINFOCITARI CHE HANNO LA RADICE UGUALE

                                StringaDelFile = UCase(ArrayFileDelleAreeLinfocitarie(T))
                                If InStr(StringaDelFile, StringaDaAffettare, CompareMethod.Text) Then
                                    LinfoAreaFILEPath = PathFilesImmagini & "\" & StringaDelFile
                                    LeggiFileAreeLinfocitarie(LinfoAreaFILEPath, N1LinfPerFile, AreaTotPerFile)
                                    NumeroLinfocitiPerStringa = NumeroLinfocitiPerStringa + N1LinfPerFile
                                    AreaTotalePerStringa = AreaTotalePerStringa + AreaTotPerFile
                                End If

                            Next T


                            If NumeroLinfocitiPerStringa > 0 Then
                                LinfocyteAreaPerStringa = AreaTotalePerStringa / NumeroLinfocitiPerStringa 'CALCOLA L'AREA MEDIA DEI LINFOCITI
                                ' Label format is "LIMIT (ROOT)"; the grouping below finds the
                                ' limiting string anywhere in this label.
                                AccessoriaString = LeftString & " (" & StringaDaAffettare & ")"

                                ContatoreRigheExcel = ContatoreRigheExcel + 1
                                IndiceColonnaExcel = 1
                                'scrittura label area (antibody data o site data o antibody-site data)
                                TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 0
                                CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = AccessoriaString
                                IndiceColonnaExcel = IndiceColonnaExcel + 1
                                'scrittura numero linfociti selezionati
                                TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1
                                CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(NumeroLinfocitiPerStringa))
                                IndiceColonnaExcel = IndiceColonnaExcel + 1
                                'scrittura area degli oggetti
                                TipoCellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = 1
                                CellaArrayExcel(IndiceColonnaExcel, ContatoreRigheExcel) = Trim(Str(LinfocyteAreaPerStringa))
                            Else
                                LinfocyteAreaPerStringa = 0
                            End If

                        End If

                    Next K

                Next R
        End Select

        'SOMMA FINALE DEI CAMPI
        Dim NumeroTotaleDelleRigheDelleAreeLinfocitarie As Integer

        ' Second pass merges the rows built above. Selection 6 has no branch here, so its per-case
        ' rows are kept as built.
        Select Case FlagReferenceLymphocyteAreaSelection

            Case 2 'OVERALL
                NumeroTotaleDelleRigheDelleAreeLinfocitarie = 0
                NumeroLinfocitiPerStringa = 0
                AreaTotalePerStringa = 0
                LinfocyteAreaString = "Overall"
                For R = 1 To ContatoreRigheExcel
                    NumeroLinfocitiPerStringa = NumeroLinfocitiPerStringa + MyVal(CellaArrayExcel(2, R))
                    ' Count times mean recovers each row's total area, so the result is weighted
                    ' by count: rows (10, 40) and (30, 60) give 2200 / 40 = 55, not 50.
                    AreaTotalePerStringa = AreaTotalePerStringa + (MyVal(CellaArrayExcel(2, R)) * MyVal(CellaArrayExcel(3, R)))
                Next R
                If NumeroLinfocitiPerStringa > 0 Then
                    NumeroTotaleDelleRigheDelleAreeLinfocitarie = NumeroTotaleDelleRigheDelleAreeLinfocitarie + 1
                    LimitedStringWritingArray(1, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = LinfocyteAreaString 'Label
                    LimitedStringWritingArray(2, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(NumeroLinfocitiPerStringa))
                    LimitedStringWritingArray(3, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(AreaTotalePerStringa / NumeroLinfocitiPerStringa))
                End If
                If NumeroTotaleDelleRigheDelleAreeLinfocitarie > 0 Then
                    ContatoreRigheExcel = NumeroTotaleDelleRigheDelleAreeLinfocitarie
                    For N = 1 To ContatoreRigheExcel
                        TipoCellaArrayExcel(1, N) = 0
                        CellaArrayExcel(1, N) = LimitedStringWritingArray(1, N) 'LABEL
                        TipoCellaArrayExcel(2, N) = 1
                        CellaArrayExcel(2, N) = LimitedStringWritingArray(2, N) 'NUMERO DI LINFOCITI
                        TipoCellaArrayExcel(3, N) = 1
                        CellaArrayExcel(3, N) = LimitedStringWritingArray(3, N) 'MEDIA DELL'AREA DEI LINFOCITI
                    Next N
                End If

            Case 3, 4, 5 'ANTIBODY DATA, SITE DATA, ANTIBODY-SITE DATA 'riduzione numero righe a Nome anticorpo, NumeroLinfociti, Area MEDIA dei linfociti

                NumeroTotaleDelleRigheDelleAreeLinfocitarie = 0
                For N = 1 To NumeroElaborazioniLimitate 'ciclo che scorre su tutte le stringhe da considerare (in pratica, gli anticorpi)
                    NumeroLinfocitiPerStringa = 0
                    AreaTotalePerStringa = 0
                    LeftString = StringaLimitante(N)
                    ' Merged rows go to LimitedStringWritingArray and are copied back only after
                    ' every group is summed, so rows still being read are never overwritten.
                    For J = 1 To ContatoreRigheExcel  '27.06.19 7
                        MidString = CellaArrayExcel(1, J)
                        ' A row whose label contains two limiting strings counts under both.
                        If InStr(MidString, LeftString, CompareMethod.Text) Then
                            NumeroLinfocitiPerStringa = NumeroLinfocitiPerStringa + MyVal(CellaArrayExcel(2, J))
                            AreaTotalePerStringa = AreaTotalePerStringa + (MyVal(CellaArrayExcel(2, J)) * MyVal(CellaArrayExcel(3, J)))
                        End If
                    Next J
                    If NumeroLinfocitiPerStringa > 0 Then
                        NumeroTotaleDelleRigheDelleAreeLinfocitarie = NumeroTotaleDelleRigheDelleAreeLinfocitarie + 1
                        LimitedStringWritingArray(1, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = LeftString 'Label
                        LimitedStringWritingArray(2, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(NumeroLinfocitiPerStringa))
                        LimitedStringWritingArray(3, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(AreaTotalePerStringa / NumeroLinfocitiPerStringa))
                    End If
                Next N
                ' With no lymphocytes in any group this drops to 0, and the lookup below then
                ' finds nothing and returns 0.
                ContatoreRigheExcel = NumeroTotaleDelleRigheDelleAreeLinfocitarie
                For N = 1 To ContatoreRigheExcel
                    TipoCellaArrayExcel(1, N) = 0
                    CellaArrayExcel(1, N) = LimitedStringWritingArray(1, N) 'LABEL
                    TipoCellaArrayExcel(2, N) = 1
                    CellaArrayExcel(2, N) = LimitedStringWritingArray(2, N) 'NUMERO DI LINFOCITI
                    TipoCellaArrayExcel(3, N) = 1
                    CellaArrayExcel(3, N) = LimitedStringWritingArray(3, N) 'MEDIA DELL'AREA DEI LINFOCITI
                Next N

            Case 7, 8, 9  'NEW AREAGRID ANTIBODY DATA, SITE DATA, ANTIBODY-SITE DATA

                'NOTA: QUI NON E' DIFFICILE FARE LA SOMMA AL CONTRARIO TOTALIZZANDO DIRETTAMENTE MA QUESTA IMPOSTAZIONE (QUELLA CHE FACEVO PER ANTICORPO O SITO) E' MEGLIO PERCHE'
                'GARANTISCO IL TOTALE DEI LINFOCITI TROVATI ANCHE SE CAMBIO LA RADICE O PROVO A TROVARE SOLO 1 O 2 CASI COMBINAZIONE PER FILE LINFATICO. INFATTI, NELL'AREAGRID MEMORIZZANDO
                'LA RADICE COMUNE DEI CASI VADO A COSTRURIRMI TUTTE LE COMBINAZIONI LINFOCITARIE E QUESTA TECNICA EVITA COMBINAZIONI VUOTE
                NumeroTotaleDelleRigheDelleAreeLinfocitarie = 0

                For R = 1 To ContatoreRadiceComuneDeiCASI
                    StringaDelFile = UCase(RadiceComuneDeiCASI(R))

                    For K = 1 To NumeroElaborazioniLimitate 'ciclo che scorre su tutte le stringhe da considerare (in pratica, gli anticorpi)

                        NumeroLinfocitiPerStringa = 0
                        AreaTotalePerStringa = 0
                        LeftString = UCase(StringaLimitante(K))

                        For J = 1 To ContatoreRigheExcel
                            MidString = UCase(CellaArrayExcel(1, J))
                            ' A row counts only when its label contains both the case root and the
                            ' limiting string.
                            If InStr(MidString, StringaDelFile, CompareMethod.Text) <> 0 And InStr(MidString, LeftString, CompareMethod.Text) <> 0 Then
                                NumeroLinfocitiPerStringa = NumeroLinfocitiPerStringa + MyVal(CellaArrayExcel(2, J))
                                AreaTotalePerStringa = AreaTotalePerStringa + (MyVal(CellaArrayExcel(2, J)) * MyVal(CellaArrayExcel(3, J)))
                            End If
                        Next J
                        If NumeroLinfocitiPerStringa > 0 Then
                            NumeroTotaleDelleRigheDelleAreeLinfocitarie = NumeroTotaleDelleRigheDelleAreeLinfocitarie + 1
                            ' Label format is "LIMIT (CASEROOT)" in upper case; the lookup for
                            ' selections 7 to 9 splits it on "(".
                            LimitedStringWritingArray(1, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = LeftString & " (" & StringaDelFile & ")" 'Label
                            LimitedStringWritingArray(2, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(NumeroLinfocitiPerStringa))
                            LimitedStringWritingArray(3, NumeroTotaleDelleRigheDelleAreeLinfocitarie) = Trim(Str(AreaTotalePerStringa / NumeroLinfocitiPerStringa))
                        End If
                    Next K
                Next R

                ContatoreRigheExcel = NumeroTotaleDelleRigheDelleAreeLinfocitarie

                For K = 1 To ContatoreRigheExcel
                    TipoCellaArrayExcel(1, K) = 0
                    CellaArrayExcel(1, K) = LimitedStringWritingArray(1, K) 'LABEL
                    TipoCellaArrayExcel(2, K) = 1
                    CellaArrayExcel(2, K) = LimitedStringWritingArray(2, K) 'NUMERO DI LINFOCITI
                    TipoCellaArrayExcel(3, K) = 1
                    CellaArrayExcel(3, K) = LimitedStringWritingArray(3, K) 'MEDIA DELL'AREA DEI LINFOCITI
                Next K

        End Select
        'RICERCA FINALE DELLA CELLA CONTENENTE LA STRINGA RICHIESTA
        NomeFileShort = OttieniNomeFile(InputFile)
        Select Case FlagReferenceLymphocyteAreaSelection
            Case 2 'OVERALL
                ' Overall ignores the file name: every file gets the mean stored in row 1.
                AreaLinfocitaRifer = MyVal(CellaArrayExcel(3, 1))
                Return AreaLinfocitaRifer 'VALUTO SOLO LA PRIMA CASELLA DELL'OVERALL
            Case 6 'ANTIBODY DATA (STRINGA INTERA)
                ' Rows here are per case root in RadiceComuneDeiCASI order, so the first root
                ' found in the file name wins.
                For K = 1 To ContatoreRigheExcel
                    LinfocyteAreaString = CellaArrayExcel(1, K)
                    If InStr(UCase(NomeFileShort), UCase(LinfocyteAreaString), CompareMethod.Text) Then
                        AreaLinfocitaRifer = MyVal(CellaArrayExcel(3, K))
                        Return AreaLinfocitaRifer
                    End If
                Next K
            Case 3, 4, 5 'ANTIBODY DATA, SITE DATA, ANTIBODY-SITE DATA (STRINGA PARZIALE)
                ' Limiting strings are tried in order. The merged row must equal the limiting
                ' string exactly, since labels for these selections are bare limiting strings.
                For R = 1 To NumeroElaborazioniLimitate
                    LinfocyteNumString = StringaLimitante(R)
                    If InStr(UCase(NomeFileShort), UCase(LinfocyteNumString), CompareMethod.Text) Then
                        For K = 1 To ContatoreRigheExcel
                            LinfocyteAreaString = CellaArrayExcel(1, K)
                            If UCase(LinfocyteAreaString) = UCase(LinfocyteNumString) Then
                                AreaLinfocitaRifer = MyVal(CellaArrayExcel(3, K))
                                Return AreaLinfocitaRifer
                            End If
                        Next K
                    End If
                Next R
            Case 7, 8, 9 'NEW AREAGRID ANTIBODY DATA, SITE DATA, ANTIBODY-SITE DATA (STRINGA PARZIALE: RADICE E STRINGA DA CERCARE)
                LeftString = MyLeft(NomeFileShort, 11) 'PRENDO I PRIMI 11 CARATTERI DELL'ELABORATION DATE
                'CICLO TRA I POSSIBILI CASI
                For R = 1 To NumeroElaborazioniLimitate
                    LinfocyteNumString = StringaLimitante(R)
                    If InStr(UCase(NomeFileShort), UCase(LinfocyteNumString), CompareMethod.Text) Then
                        For K = 1 To ContatoreRigheExcel
                            LinfocyteAreaString = CellaArrayExcel(1, K)
                            'PARTE AGGIUNTA PER SPLIT DELLA FIRST COLUMN IN DUE VALORI
                            LimitedStringWritingNumInput = Len(LinfocyteNumString)
                            If UCase(MyLeft(LinfocyteAreaString, LimitedStringWritingNumInput)) = UCase(LinfocyteNumString) Then
                                ' Labels built for selections 7 to 9 always contain "(", so N is
                                ' never 0 here.
                                N = InStr(LinfocyteAreaString, "(", CompareMethod.Text)  'CERCO LA PARENTESI
                                ' Exactly 11 characters after "(" are compared. A case root
                                ' shorter than that carries the closing ")" into the comparison.
                                If UCase(Mid(LinfocyteAreaString, N + 1, 11)) = UCase(LeftString) Then
                                    AreaLinfocitaRifer = MyVal(CellaArrayExcel(3, K))
                                    Return AreaLinfocitaRifer
                                End If
                            End If
                        Next K
                    End If
                Next R
        End Select
        ' Reached when no row matched; the value is still 0.
        OttieniAreaLinfocitaDiRiferimento = AreaLinfocitaRifer
    End Function
    ''' <summary>
    ''' Restores calibration from the Memoria copies and saves it. Values never stored in those
    ''' copies come back as 0.
    ''' </summary>
    Sub RipristinaCalibrazioniIniziali()

        PixelX = MemoriaPixelX
        PixelY = MemoriaPixelY
        PercentageResize = MemoriaPercentageResize
        SalvaSetup()

    End Sub
    ''' <summary>
    ''' Asks for a file name in the captured-images folder. The result is cleared first, so
    ''' cancelling, an empty entry or a too-short name leaves it empty.
    ''' </summary>
    Sub InputNomeFileImmagineElaborataGlobal()

        NomeFileImmagineElaborataGlobal = ""
        MIBLabel = "Name of file to save to <Captured images> directory"
        MIBDefValue = ""
        Dim newInputBox As MyInputBox
        newInputBox = New MyInputBox
        newInputBox.ShowDialog()
        ' The dialog hands its text back through MIBOutputValue.
        Dim InputStr As String = MIBOutputValue
        If InputStr = "" Then Exit Sub
        ' The length includes any extension typed, so "a.bmp" passes.
        If Len(InputStr) < 5 Then
            MsgFormMessage = "WARNING: FILE NAME IS TOO SHORT (Min. 5 characters)"
            ButtonsFormMessage = 1
            ApriFormMessage(1)
            Exit Sub
        End If

        ' The extension is added only when missing, compared without regard to case. For any other
        ' ActiveFileExt the name is stored as typed, without folder or extension.
        Select Case UCase(ActiveFileExt)
            Case "BMP"
                If UCase(MyRight(InputStr, 4)) = ".BMP" Then
                    InputStr = PathImmaginiAcquisite & "\" & InputStr
                Else
                    InputStr = PathImmaginiAcquisite & "\" & InputStr & ".BMP"
                End If

            Case "JPG"
                If UCase(MyRight(InputStr, 4)) = ".JPG" Then
                    InputStr = PathImmaginiAcquisite & "\" & InputStr
                Else
                    InputStr = PathImmaginiAcquisite & "\" & InputStr & ".JPG"
                End If

            Case "TIF"
                If UCase(MyRight(InputStr, 4)) = ".TIF" Then
                    InputStr = PathImmaginiAcquisite & "\" & InputStr
                Else
                    InputStr = PathImmaginiAcquisite & "\" & InputStr & ".TIF"
                End If
        End Select

        NomeFileImmagineElaborataGlobal = InputStr
    End Sub
    ''' <summary>
    ''' Percentile of ArrayLoc(1 to ListNumber) at rank p/100 × (n + 1), with linear interpolation;
    ''' the array is not sorted here. E.g. n = 9 and p = 25 give rank 2.5 and a(2) + 0.5 × (a(3) −
    ''' a(2)). Ranks below 1 read ArrayLoc(0), and ranks above n read past element n.
    ''' </summary>
    Function MyPercentile(ByVal ListNumber As Integer, ByVal ArrayLoc() As Double, ByVal Percentual As Single) As Double

        Dim PercentileNumber As Double
        Dim PercentileOrderNr As Double
        Dim Int1 As Integer
        Dim DecimalDifference As Double

        PercentileOrderNr = (Percentual / 100) * (ListNumber + 1)
        If MyIntero(PercentileOrderNr) = False Then
            Int1 = Int(PercentileOrderNr)
            DecimalDifference = PercentileOrderNr - Int1
            PercentileNumber = (DecimalDifference * (ArrayLoc(Int1 + 1) - ArrayLoc(Int1))) + ArrayLoc(Int1)
        Else
            If MyIntero(PercentileOrderNr) Then
                PercentileNumber = ArrayLoc(CInt(PercentileOrderNr))
            End If
        End If

        MyPercentile = PercentileNumber

    End Function
    ''' <summary>
    ''' Double Mod 1 gives the fractional part and keeps the sign: 2.0 gives True, while 2.5 and
    ''' −2.5 give False.
    ''' </summary>
    Function MyIntero(ByVal DoubleInput As Double) As Boolean
        Dim dblTemp As Double

        dblTemp = DoubleInput Mod 1

        If dblTemp = 0 Then
            MyIntero = True
        Else
            MyIntero = False
        End If
    End Function
    ''' <summary>
    ''' Negative odd numbers give −1 from Mod, so they also return False.
    ''' </summary>
    Function MyNumeroPari(ByVal IntInput As Integer) As Boolean
        Dim dblTemp As Integer

        dblTemp = IntInput Mod 2
        If dblTemp = 0 Then
            MyNumeroPari = True
        Else
            MyNumeroPari = False
        End If
    End Function
    ''' <summary>
    ''' Rasterises polygon AOI NumeroAOILoc inside its bounding box and merges it into
    ''' ArrayMaskAOIGlobal. The outer row and column of the box (index 0 and the maximum) are never
    ''' written.
    ''' </summary>
    Sub AOIManager(ByVal NumeroAOILoc As Short)
        On Error GoTo ErrorExit

        Dim IndiceLoc As Integer
        Dim X As Short, Y As Short, Z As Short, W As Short 'QUESTE VARIABILI VERRANNO USATE PER IL MOVIMENTO TRA I PIXELS DELL'AOI-RECTANGLE
        Dim OutOfAOIColor As Byte = 2 '2= COLORE DEL PIXEL ALL'ESTERNO DELLA AOI
        Dim LocalColorBitMapArray As Byte 'VARIABILE STRUMENTALE CHE AL SUO INTERNO CONTIENE IL COLORE DEL PIXEL TROVATO TRA I BASSI LIVELLI
        Dim InsideAOIColor As Byte
        Dim AOINearX(), AOINearY() As Short
        Dim ElementiMaxX As Short, ElementiMinX As Short, ElementiMaxY As Short, ElementiMinY As Short
        Dim BitMapRectangleWidth As Integer, BitMapRectangleHeight As Integer
        Dim MaskPuntiPolygon(,) As Byte, MaskAreaPolygon(,) As Byte
        Dim PuntiPoligono() As PointF

        'IDENTIFICARE IL MIN ED IL MAX LUNGO X E Y DI OGNI CELLA
        'PER INDIVIDUARE IN UN OPPORTUNO RETTANGOLO O POLIGONO UN'AREA DI ANALISI
        InsideAOIColor = 1

        ' AOIs listed in PosizioneAOIAzzerante are written as SOGLIA_ASSENTE instead of 1.
        For IndiceLoc = 1 To NumeroAOIAzzeranti
            If PosizioneAOIAzzerante(IndiceLoc) = NumeroAOILoc Then 'NEL CASO DELLE SUPER AOI
                InsideAOIColor = SOGLIA_ASSENTE
            End If
        Next
        ReDim AOINearX(NumeroPuntiAOI(NumeroAOILoc))
        ReDim AOINearY(NumeroPuntiAOI(NumeroAOILoc))

        ' These start values assume vertex coordinates between 0 and 32000.
        ElementiMinX = 32000
        ElementiMaxX = 0
        ElementiMinY = 32000
        ElementiMaxY = 0

        For IndiceLoc = 1 To NumeroPuntiAOI(NumeroAOILoc)
            X = MemoXAOI(NumeroAOILoc, IndiceLoc)
            AOINearX(IndiceLoc) = X
            If Not (X > ElementiMinX) Then
                ElementiMinX = X
            End If
            If Not (X < ElementiMaxX) Then
                ElementiMaxX = X
            End If
            Y = MemoYAOI(NumeroAOILoc, IndiceLoc)
            AOINearY(IndiceLoc) = Y
            If Not (Y > ElementiMinY) Then
                ElementiMinY = Y
            End If
            If Not (Y < ElementiMaxY) Then
                ElementiMaxY = Y
            End If
        Next IndiceLoc

        BitMapRectangleWidth = ElementiMaxX - ElementiMinX
        BitMapRectangleHeight = ElementiMaxY - ElementiMinY

        ' Clipping keeps ElementiMinX + X below BitmapWidth in every loop below; the same holds
        ' for Y.
        If (ElementiMinX + BitMapRectangleWidth) > BitmapWidth Then
            BitMapRectangleWidth = BitmapWidth - ElementiMinX
        End If
        If (ElementiMinY + BitMapRectangleHeight) > BitmapHeight Then
            BitMapRectangleHeight = BitmapHeight - ElementiMinY
        End If
        ' A zero width or height here makes the Bitmap constructor in RiempiAreaPoligono throw,
        ' which ends in ErrorExit.
        ReDim MaskPuntiPolygon(BitMapRectangleWidth, BitMapRectangleHeight)
        ReDim MaskAreaPolygon(BitMapRectangleWidth, BitMapRectangleHeight)

        ' Existing nonzero mask values inside the box are kept so they can override the new
        ' polygon raster.
        For X = 1 To BitMapRectangleWidth - 1 '27.06.199
            For Y = 1 To BitMapRectangleHeight - 1 '27.06.19 9
                LocalColorBitMapArray = ArrayMaskAOIGlobal(ElementiMinX + X, ElementiMinY + Y)
                If LocalColorBitMapArray <> 0 Then
                    MaskAreaPolygon(X, Y) = LocalColorBitMapArray
                End If
            Next
        Next

        'DA QUI IN POI LAVORO SU UN'IMMAGINE MIN_MAX DELL'ANALISI SOLO RELATIVA A QUELLA CELLA DI ROI
        'IDENTIFICO I PUNTI DEL POLIGONO
        ReDim PuntiPoligono(NumeroPuntiAOI(NumeroAOILoc) - 1)
        ' Vertices move from 1-based storage to a 0-based point list, shifted to the box origin.
        For IndiceLoc = 1 To NumeroPuntiAOI(NumeroAOILoc)
            Z = AOINearX(IndiceLoc) - ElementiMinX
            W = AOINearY(IndiceLoc) - ElementiMinY
            If Z < 0 Then
                Z = 0
            End If
            If W < 0 Then
                W = 0
            End If
            PuntiPoligono(IndiceLoc - 1).X = Z
            PuntiPoligono(IndiceLoc - 1).Y = W
        Next IndiceLoc
        'INTRODUCO l'AREA DEL POLIGONO
        'ALL'ESTERNO DEL POLIGONO METTERO' un PIXEL DI VALORE 2 (OutOfAOIColor)
        RiempiAreaPoligono(MaskPuntiPolygon, PuntiPoligono)

        ' After the fill, 0 marks inside the polygon and 2 outside. Any earlier nonzero value
        ' replaces that here, so it turns into InsideAOIColor below unless it was 2.
        For X = 1 To BitMapRectangleWidth - 1 '27.06.199
            For Y = 1 To BitMapRectangleHeight - 1 '27.06.19 9
                LocalColorBitMapArray = MaskAreaPolygon(X, Y)
                If LocalColorBitMapArray <> 0 Then
                    MaskPuntiPolygon(X, Y) = LocalColorBitMapArray
                End If
            Next
        Next


        'I PUNTI ESTERNI ALL'AOI SARANNO COLORATI DEL VALORE TROVATO IN OutOfAOIColor (COSI' E' MENO FATICOSO POI FARE LA LORO INDIVIDUAZIONE)
        For X = 1 To BitMapRectangleWidth - 1 '18.06.19
            For Y = 1 To BitMapRectangleHeight - 1 '18.06.19
                'QUI PER LA NUOVA LETTURA DELL'AOI GLOBAL DECIDO SE AVELI INSIDE O OUTSIDE
                If MaskPuntiPolygon(X, Y) = OutOfAOIColor Then
                    MaskPuntiPolygon(X, Y) = 0
                Else
                    MaskPuntiPolygon(X, Y) = InsideAOIColor 'TUTTI DIVENTANO INTERNI ALL'AOI
                End If
            Next Y
        Next X

        'A QUESTO PUNTO AGGIORNOLA ArrayMaskAOIGlobal() CON LA NUOVA AOI
        For X = 1 To BitMapRectangleWidth - 1 '27.06.199
            For Y = 1 To BitMapRectangleHeight - 1 '27.06.19 9
                'LocalColorBitMapArray=255 = AREE NON CONTENENTI LA AOI
                LocalColorBitMapArray = ArrayMaskAOIGlobal(X + ElementiMinX, Y + ElementiMinY)
                ' Pixels already at 1 or SOGLIA_ASSENTE belong to earlier AOIs and stay. All
                ' others, including earlier 0s, take the new value.
                If LocalColorBitMapArray <> 1 And LocalColorBitMapArray <> SOGLIA_ASSENTE Then
                    ArrayMaskAOIGlobal(X + ElementiMinX, Y + ElementiMinY) = MaskPuntiPolygon(X, Y)
                End If
            Next
        Next

        Exit Sub

' Any runtime error shows a message, and then End stops the whole application.
ErrorExit:
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (AOIManager)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End


    End Sub
    ''' <summary>
    ''' Sets every array cell not covered by the white-filled polygon to 2 and leaves covered cells
    ''' unchanged. The bitmap spans 0 to UBound − 1, so the last column and row of ArrayLoc are not
    ''' touched.
    ''' </summary>
    Private Sub RiempiAreaPoligono(ByRef ArrayLoc(,) As Byte, ByVal PuntiPoligono() As PointF)

        Dim X As Integer
        Dim Y As Integer
        Dim ColoreLetto As Color
        Dim myBrush As New SolidBrush(Color.White)
        Dim ImageWidth As Integer, ImageHeight As Integer
        Dim bmLoc As Bitmap
        Dim glLoc As Graphics
        Dim MonoColor As Integer = 2

        ImageWidth = UBound(ArrayLoc, 1)
        ImageHeight = UBound(ArrayLoc, 2)
        bmLoc = New Bitmap(ImageWidth, ImageHeight)
        glLoc = Graphics.FromImage(bmLoc)
        glLoc.FillPolygon(myBrush, PuntiPoligono)
        For X = 0 To ImageWidth - 1 '27.06.199
            For Y = 0 To ImageHeight - 1 '27.06.19 9
                ColoreLetto = bmLoc.GetPixel(X, Y)
                ' 255 on all three channels is the white brush colour, i.e. inside the polygon.
                If ColoreLetto.R = 255 And ColoreLetto.G = 255 And ColoreLetto.B = 255 Then
                    'MANTIENE IL COLORE ORIGINALE
                Else
                    ArrayLoc(X, Y) = MonoColor
                End If
            Next
        Next
        glLoc.Dispose()
        bmLoc.Dispose()
        myBrush.Dispose()

    End Sub

    ''' <summary>
    ''' The ByRef parameters shadow the module fields of the same name, so results go only to the
    ''' caller's arguments. The midpoint lies between the corners only when X1 ≤ X2 and Y1 ≤ Y2; X1
    ''' = 20 and X2 = 10 give 25. CInt rounds halves to even, so X1 = 10 and X2 = 15 give 12.
    ''' </summary>
    Sub TrovaCentroRettangolo(ByRef CentroXRettangolo As Integer, ByRef CentroYRettangolo As Integer, ByVal X1Loc As Integer, ByVal Y1Loc As Integer, ByVal X2Loc As Integer, ByVal Y2Loc As Integer)

        CentroXRettangolo = X1Loc + CInt(Math.Abs(X2Loc - X1Loc) / 2)
        CentroYRettangolo = Y1Loc + CInt(Math.Abs(Y2Loc - Y1Loc) / 2)

    End Sub
    ''' <summary>
    ''' Mean of points 1 to NumeroPuntiLoc. The Integer assignment rounds halves to even, so a sum
    ''' of 7 over 2 points gives 4. With no points the result is (0, 0).
    ''' </summary>
    Sub TrovaCentroideOggetto(ByRef CentroideX As Integer, ByRef CentroideY As Integer, ByVal NumeroPuntiLoc As Integer, ByVal PuntoX() As Integer, ByVal PuntoY() As Integer)
        Dim R As Integer
        Dim AggregatoreX As Integer, AggregatoreY As Integer

        AggregatoreX = 0
        AggregatoreY = 0

        For R = 1 To NumeroPuntiLoc
            AggregatoreX = AggregatoreX + PuntoX(R)
            AggregatoreY = AggregatoreY + PuntoY(R)
        Next

        If NumeroPuntiLoc > 0 Then
            CentroideX = AggregatoreX / NumeroPuntiLoc
            CentroideY = AggregatoreY / NumeroPuntiLoc
        Else
            CentroideX = 0
            CentroideY = 0
        End If

    End Sub
    ''' <summary>
    ''' Alpha is not compared. Black returns 1 just like the area colour; every other colour returns
    ''' 0.
    ''' </summary>
    Function CheckPixelColorMask(ByVal PixelColor As Color, ByVal ColoreAreeMaskLoc As Color, ByVal ColoreLinfocitaSelezionatoLoc As Color) As Byte
        'QUESTA FUNZIONE SERVE PER CONTROLLARE LA MASK SE LO SCHERMO E' QUELLO BUONO QUANDO LA ARRAY DI MASK E' APPENA STATA CREATA (F1)
        ' OPPURE, NEL CASO DI UN'ARRAY MASK BIANCO-AREE-NERO-SFONDO, MI SERVE PER IMPORTARE UNA MASK GIA FATTA.
        If PixelColor.R = ColoreAreeMaskLoc.R And PixelColor.G = ColoreAreeMaskLoc.G And PixelColor.B = ColoreAreeMaskLoc.B Then
            'MASK BIANCO AREE
            Return 1
        End If
        If PixelColor.R = 0 And PixelColor.G = 0 And PixelColor.B = 0 Then
            'SFONDO NERO, MASK BIANCO AREE
            Return 1
        End If
        'OTTENGO CHE TUTTI GLI OGGETTI DIVENTINO BACKGROUND PER LA MASK AREE (= 0)
        Return 0
    End Function

End Module
