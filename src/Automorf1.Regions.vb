Option Compare Text

Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports WindowsApplication1.clsArray2D
Imports VB = Microsoft.VisualBasic
Imports System.Windows
Imports DRABEMEX.Automorf
Imports System.Drawing.Drawing2D.PathGradientBrush

Partial Public Module Automorf1


    ''' <summary>
    ''' Clears all seven menu checks, then checks only the chosen kernel. Any other value leaves
    ''' every item unchecked and Kernel all zero.
    ''' </summary>
    Public Sub ImpostaKernel(ByVal KernelAttivo As Short)
        '0 identity kernel; 1, 3x3 avg image kernel; 2 5x5 avg image kernel; 
        '3 7x7 avg image kernel; 4 gaussian filtering kernel; 5 low pass filter; 6 high pass filter
        AutoMorf.MenuItem173.Checked = False
        AutoMorf.MenuItem176.Checked = False
        AutoMorf.MenuItem177.Checked = False
        AutoMorf.MenuItem178.Checked = False
        AutoMorf.MenuItem174.Checked = False
        AutoMorf.MenuItem175.Checked = False
        AutoMorf.MenuItem172.Checked = False

        ' ReDim without Preserve zeroes every entry, so cells not set below stay 0.
        ReDim Kernel(7, 7)

        Select Case KernelAttivo

            Case 0
                ' Sets no kernel entries and leaves RaggioKernel at its previous value.
                AutoMorf.MenuItem173.Checked = True
                'Kernel avg. image (3 3)--------------------------
            Case 1
                RaggioKernel = 3
                Kernel(1, 1) = 1 : Kernel(1, 2) = 1 : Kernel(1, 3) = 1
                Kernel(2, 1) = 1 : Kernel(2, 2) = 1 : Kernel(2, 3) = 1
                Kernel(3, 1) = 1 : Kernel(3, 2) = 1 : Kernel(3, 3) = 1
                AutoMorf.MenuItem176.Checked = True
                'Kernel avg. image (5 5)--------------------------
            Case 2
                RaggioKernel = 5
                Kernel(1, 1) = 1 : Kernel(1, 2) = 1 : Kernel(1, 3) = 1 : Kernel(1, 4) = 1 : Kernel(1, 5) = 1
                Kernel(2, 1) = 1 : Kernel(2, 2) = 1 : Kernel(2, 3) = 1 : Kernel(2, 4) = 1 : Kernel(2, 5) = 1
                Kernel(3, 1) = 1 : Kernel(3, 2) = 1 : Kernel(3, 3) = 1 : Kernel(3, 4) = 1 : Kernel(3, 5) = 1
                Kernel(4, 1) = 1 : Kernel(4, 2) = 1 : Kernel(4, 3) = 1 : Kernel(4, 4) = 1 : Kernel(4, 5) = 1
                Kernel(5, 1) = 1 : Kernel(5, 2) = 1 : Kernel(5, 3) = 1 : Kernel(5, 4) = 1 : Kernel(5, 5) = 1
                AutoMorf.MenuItem177.Checked = True
                'Kernel avg. image (7 7)--------------------------
            Case 3
                RaggioKernel = 7
                Kernel(1, 1) = 1 : Kernel(1, 2) = 1 : Kernel(1, 3) = 1 : Kernel(1, 4) = 1 : Kernel(1, 5) = 1 : Kernel(1, 6) = 1 : Kernel(1, 7) = 1
                Kernel(2, 1) = 1 : Kernel(2, 2) = 1 : Kernel(2, 3) = 1 : Kernel(2, 4) = 1 : Kernel(2, 5) = 1 : Kernel(2, 6) = 1 : Kernel(2, 7) = 1
                Kernel(3, 1) = 1 : Kernel(3, 2) = 1 : Kernel(3, 3) = 1 : Kernel(3, 4) = 1 : Kernel(3, 5) = 1 : Kernel(3, 6) = 1 : Kernel(3, 7) = 1
                Kernel(4, 1) = 1 : Kernel(4, 2) = 1 : Kernel(4, 3) = 1 : Kernel(4, 4) = 1 : Kernel(4, 5) = 1 : Kernel(4, 6) = 1 : Kernel(4, 7) = 1
                Kernel(5, 1) = 1 : Kernel(5, 2) = 1 : Kernel(5, 3) = 1 : Kernel(5, 4) = 1 : Kernel(5, 5) = 1 : Kernel(5, 6) = 1 : Kernel(5, 7) = 1
                Kernel(6, 1) = 1 : Kernel(6, 2) = 1 : Kernel(6, 3) = 1 : Kernel(6, 4) = 1 : Kernel(6, 5) = 1 : Kernel(6, 6) = 1 : Kernel(6, 7) = 1
                Kernel(7, 1) = 1 : Kernel(7, 2) = 1 : Kernel(7, 3) = 1 : Kernel(7, 4) = 1 : Kernel(7, 5) = 1 : Kernel(7, 6) = 1 : Kernel(7, 7) = 1
                AutoMorf.MenuItem178.Checked = True
                'Kernel gaussian (5 5)--------------------------
            Case 4
                RaggioKernel = 5
                ' Weights sum to 273: 17 + 66 + 107 + 66 + 17.
                Kernel(1, 1) = 1 : Kernel(1, 2) = 4 : Kernel(1, 3) = 7 : Kernel(1, 4) = 4 : Kernel(1, 5) = 1
                Kernel(2, 1) = 4 : Kernel(2, 2) = 16 : Kernel(2, 3) = 26 : Kernel(2, 4) = 16 : Kernel(2, 5) = 4
                Kernel(3, 1) = 7 : Kernel(3, 2) = 26 : Kernel(3, 3) = 41 : Kernel(3, 4) = 26 : Kernel(3, 5) = 7
                Kernel(4, 1) = 4 : Kernel(4, 2) = 16 : Kernel(4, 3) = 26 : Kernel(4, 4) = 16 : Kernel(4, 5) = 4
                Kernel(5, 1) = 1 : Kernel(5, 2) = 4 : Kernel(5, 3) = 7 : Kernel(5, 4) = 4 : Kernel(5, 5) = 1
                AutoMorf.MenuItem174.Checked = True
                'Kernel gaussian (3 3)--------------------------
            Case 5
                RaggioKernel = 3
                ' Weights sum to 16.
                Kernel(1, 1) = 1 : Kernel(1, 2) = 2 : Kernel(1, 3) = 1
                Kernel(2, 1) = 2 : Kernel(2, 2) = 4 : Kernel(2, 3) = 2
                Kernel(3, 1) = 1 : Kernel(3, 2) = 2 : Kernel(3, 3) = 1
                AutoMorf.MenuItem175.Checked = True

            Case 6
                'Kernel spanke (3 3)------------------
                RaggioKernel = 3
                Dim CoeffKernelSharp As Single
                If Not FlagTestImageFile Then
                    If FlagIngrandimentoMinoreDiDieci Then
                        CoeffKernelSharp = 0.35
                    Else
                        CoeffKernelSharp = 1
                    End If
                Else
                    CoeffKernelSharp = 1
                End If

                ' A centre of 4c + 1 and four neighbours of -c always sum to 1. With c = 0.35 the
                ' centre is 2.4 and each neighbour is -0.35.
                Kernel(0, 0) = 0 : Kernel(0, 1) = -1 * CoeffKernelSharp : Kernel(0, 2) = 0
                Kernel(1, 0) = -1 * CoeffKernelSharp : Kernel(1, 1) = 4 * CoeffKernelSharp + 1 : Kernel(1, 2) = -1 * CoeffKernelSharp
                Kernel(2, 0) = 0 : Kernel(2, 1) = -1 * CoeffKernelSharp : Kernel(2, 2) = 0
                AutoMorf.MenuItem172.Checked = True


        End Select


    End Sub
    Public Function SignificativitaErre(ByRef tsn As Single, ByRef dfin As Short) As String
        'qui as viene considerato in un senso piu lasco, per cui si intende, ad esempio per p<0.05
        'tutti i valori uguali o superiori a quello dato.

        On Error GoTo Gestore
        Dim y As Short

        ' Table row used: dfin 1 to 30 takes row dfin; 31 to 40 row 31; 41 to 60 row 32; 61 to 120
        ' row 33; above 120 row 34.
        f = 1
        If dfin > 30 Then f = 2
        If dfin > 40 Then f = 3
        If dfin > 60 Then f = 4
        If dfin > 120 Then f = 5

        Dim xf As Integer = FreeFile()
        Dim ns As String
        Dim FileTest As String = MainProgramPath & "\TABERRE.DAT"
        Dim ControlloPresenzaFile As Byte

        If FileExists(FileTest) Then
            FileOpen(xf, FileTest, OpenMode.Input)
        Else
            ' Set only around the fallback open, so a failure there is reported as the missing
            ' table file.
            ControlloPresenzaFile = 2
            FileOpen(xf, PathSetupMyProgram & "\TABERRE.DAT", OpenMode.Input)
            ControlloPresenzaFile = 0
        End If

        ' The table holds 34 rows of three lines each, so 102 lines are read: the critical values
        ' for p 0.05, 0.01 and 0.001. If dfin < 1 no row matches, and tp05, tp01 and tp001 keep
        ' their earlier values.
        For y = 1 To 34
            ns = LineInput(xf)
            t0 = MyVal(ns)
            ns = LineInput(xf)
            t1 = MyVal(ns)
            ns = LineInput(xf)
            t2 = MyVal(ns)

            If (f = 1 And y = dfin) Then
                tp05 = t0
                tp01 = t1
                tp001 = t2
            End If
            If (f = 2 And y = 31) Then
                tp05 = t0
                tp01 = t1
                tp001 = t2
            End If

            If (f = 3 And y = 32) Then
                tp05 = t0
                tp01 = t1
                tp001 = t2
            End If

            If (f = 4 And y = 33) Then
                tp05 = t0
                tp01 = t1
                tp001 = t2
            End If

            If (f = 5 And y = 34) Then
                tp05 = t0
                tp01 = t1
                tp001 = t2
            End If

        Next y

        FileClose(xf)

        ' Tested strictest first, which relies on the values rising from p 0.05 to 0.001. All four
        ' results are 14 characters wide.
        If tsn >= tp001 Then Return "( p < 0.001 ) "
        If tsn >= tp01 Then Return "( p < 0.01 )  "
        If tsn >= tp05 Then Return "( p < 0.05 )  "
        Return "( n.s.)       "

Gestore:

        ' Every error path ends the application.
        If ControlloPresenzaFile = 2 Then
            TestoMessaggio = UCase(ErrorToString(Err.Number)) & " Elaborazione impossibile: manca il file Taberre.dat "
            rit = DisplayMessaggio(TestoMessaggio, 0)
            End
        End If


        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (Significatività erre)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Function
    Private Function Maximum(ByRef rR As Single, ByRef rG As Single, ByRef rB As Single) As Single

        If rR > rG Then
            If rR > rB Then
                Maximum = rR
            Else
                Maximum = rB
            End If
        Else
            If rB > rG Then
                Maximum = rB
            Else
                Maximum = rG
            End If
        End If

    End Function
    Private Function Minimum(ByRef rR As Single, ByRef rG As Single, ByRef rB As Single) As Single

        If rR < rG Then
            If rR < rB Then
                Minimum = rR
            Else
                Minimum = rB
            End If
        Else
            If rB < rG Then
                Minimum = rB
            Else
                Minimum = rG
            End If
        End If

    End Function
    Public Function OttieniNomeFile(ByVal InputName As String) As String

        Dim sf As String = Trim(InputName)
        Dim Outputstring As String = ""
        Dim f As Integer
        Dim OldLen As Integer = Len(sf)

        ' Scans from the end for the last backslash, or slash (GetFiles puts one before the name off
        ' Windows); OldLen - f is the number of characters after it. For example, "C:\img\a.bmp"
        ' gives 12 - 7 = 5, i.e. "a.bmp". With no backslash the trimmed input is returned.
        For f = OldLen To 1 Step -1
            If Mid(sf, f, 1) = "\" Or Mid(sf, f, 1) = "/" Then
                Outputstring = MyRight(sf, OldLen - f)
                OttieniNomeFile = Outputstring
                Exit Function
            End If

        Next
        OttieniNomeFile = sf
    End Function
    Public Sub IsolaRegioniOLD()

        ReDim MinX(NumeroMassimoNuclei)
        ReDim MinY(NumeroMassimoNuclei)
        ReDim MaxX(NumeroMassimoNuclei)
        ReDim MaxY(NumeroMassimoNuclei)
        ReDim NumeroPuntiOggetto(NumeroMassimoNuclei)
        ReDim ArrayXOggetto(NumeroMassimoNuclei, MaxPuntiProfilo)
        ReDim ArrayYOggetto(NumeroMassimoNuclei, MaxPuntiProfilo)

        'modificato qui in data 11/12 in seguito ad un presunto bug
        DimYMatriceImSoglia = BitmapWidth
        DimXMatriceImSoglia = BitmapHeight

        Nucles = 1
        ' Pixels with a value of 2 or less are counted as object pixels.
        SogliaAttiva = 2
        ContaRegioni()

    End Sub
    Public Sub RidimensionaArraysContaRegioni()
        '$Chp
        ' Modificato il 21092020 per tarare i segmenti e rendere possibile la ripartizione su core multipli

        Dim appoggioUnsigLong As UInteger = 80000000
        NumeroMassimoSegmentiDiUnaRegione = 18000 'valore molto alto, originale era 5000 (era 300)
        ' The three 2-D arrays share a budget of 80,000,000 entries: 80,000,000 / 18,000 ≈ 4444
        ' regions of up to 18,000 segments each.
        NumeroMassimoRegioni = appoggioUnsigLong / NumeroMassimoSegmentiDiUnaRegione
        NumeroRigheContaRegioniGlob = DimXMatriceImSoglia
        ReDim NumSeg(NumeroMassimoRegioni)
        ReDim NumeroDiRiga(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
        ReDim PrimoSg(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
        ReDim UltimoSg(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
    End Sub
    Private Sub ModificaArraysContaRegioni(ByVal NuovoNumeroSegmenti As Integer)
        '$Chp

        ' Modificato il 21092020 per tarare i segmenti e rendere possibile la ripartizione su core multipli

        ContatoreModificaArraysContaRegioni = ContatoreModificaArraysContaRegioni + 1
        Dim appoggioUnsigLong As UInteger = 80000000
        ' The same budget is traded the other way. A merge needing 20,000 segments gives 20,001
        ' per region and 80,000,000 / 20,001 ≈ 4000 regions.
        NumeroMassimoSegmentiDiUnaRegione = NuovoNumeroSegmenti + 1
        NumeroMassimoRegioni = appoggioUnsigLong / NumeroMassimoSegmentiDiUnaRegione
        NumeroRigheContaRegioniGlob = DimXMatriceImSoglia
        ' ReDim without Preserve drops all stored segments, so the caller must rebuild them.
        ReDim NumSeg(NumeroMassimoRegioni)
        ReDim NumeroDiRiga(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
        ReDim PrimoSg(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
        ReDim UltimoSg(NumeroMassimoRegioni, NumeroMassimoSegmentiDiUnaRegione)
    End Sub
    Private Sub AzzeraMatriciRegioni()
        '$Chp

        ' Modificato il 21092020 per tarare i segmenti e rendere possibile la ripartizione su core multipli

        Dim f, f1 As Integer
        Dim g, g1 As Integer
        g = UBound(NumSeg)
        ' One column bound serves all three arrays, because both sizing routines give them
        ' identical bounds.
        g1 = UBound(NumeroDiRiga, 2)
        For f = 0 To g
            NumSeg(f) = 0
            For f1 = 0 To g1
                NumeroDiRiga(f, f1) = 0
                PrimoSg(f, f1) = 0
                UltimoSg(f, f1) = 0
            Next f1
        Next f

    End Sub
    Private Sub ContaRegioni()
        '$Chp
        Dim CodiceRitorno As Integer
        On Error GoTo Gestore

        ' Modificato il 21092020 per tarare i segmenti e rendere possibile la ripartizione su core multipli

        Dim f, f1, f2, f3, f4 As Integer
        Dim Ig, PR, ip, UL, supTot, inf As Integer
        Dim Flag As Byte
        Dim ArgMemori As Integer = 0

        NumeroRighe = NumeroRigheContaRegioniGlob

ricomincia:

        NumReg = 0

        For f = 1 To DimYMatriceImSoglia
            ' isola i segmenti di ogni riga
            Ig = 0
            PR = 0
            ' Each run of pixels <= SogliaAttiva becomes one segment. For example, the row
            ' 5,1,1,5,2 with threshold 2 gives segments 2..3 and 5..5.
            Do While PR < DimXMatriceImSoglia
                PR = PR + 1
                ip = MatriceImSoglia(f, PR)
                If ip <= SogliaAttiva Then
                    Ig = Ig + 1
                    SPrimo(f, Ig) = PR
                    Do
                        PR = PR + 1

                        ' Stops at the end of the row so no pixel past it is read. In both exits,
                        ' PR - 1 is the last pixel of the run.
                        If PR = DimXMatriceImSoglia + 1 Then
                            Exit Do
                        End If

                        ip = MatriceImSoglia(f, PR)
                    Loop While ip <= SogliaAttiva
                    UL = PR - 1
                    SUltimo(f, Ig) = UL
                End If
            Loop
            NumTotSegRig(f) = Ig
        Next f

        For NumeroRiga = 1 To NumeroRighe - 1

            supTot = NumTotSegRig(NumeroRiga)

            For f2 = 1 To supTot
                PR1 = SPrimo(NumeroRiga, f2)
                UL1 = SUltimo(NumeroRiga, f2)
                inf = NumTotSegRig(NumeroRiga + 1)

                For UL = 1 To inf
                    PR2 = SPrimo(NumeroRiga + 1, UL)
                    UL2 = SUltimo(NumeroRiga + 1, UL)
                    Flag = 0
                    ' Two segments touch when any endpoint of one lies inside the other widened by
                    ' DevPix on each side. For example, with DevPix = 1, columns 3..5 and 6..8 are
                    ' linked because 6 <= 5 + 1; with DevPix = 0 they are not.
                    If PR1 >= PR2 - DevPix And PR1 <= UL2 + DevPix Then Flag = 1
                    If UL1 >= PR2 - DevPix And UL1 <= UL2 + DevPix Then Flag = 1
                    If PR2 >= PR1 - DevPix And PR2 <= UL1 + DevPix Then Flag = 1
                    If UL2 >= PR1 - DevPix And UL2 <= UL1 + DevPix Then Flag = 1

                    If Flag = 1 Then
                        ' DiscriminaRigheAdiacenti takes no arguments and reads NumeroRiga, PR1,
                        ' UL1, PR2 and UL2 directly, so all five must describe the current pair of
                        ' segments when it is called.
                        CodiceRitorno = DiscriminaRigheAdiacenti()
                        If CodiceRitorno > 0 Then GoTo InserimentoRegioneFallito
                    End If
                Next UL ' PR2

            Next f2  ' PR1

        Next NumeroRiga

        ' memorizza le regioni chiuse nelle precedenti iterazioni
        ArgMemori = NumReg

        For NumeroRiga = 1 To NumeroRighe

            supTot = NumTotSegRig(NumeroRiga)

            ' A For bound is read once, on entry, so supTot being overwritten by NumSeg(f3) inside
            ' this loop does not change how many segments of this row are visited.
            For f2 = 1 To supTot
                NR1 = NumeroRiga
                PR1 = SPrimo(NumeroRiga, f2)
                UL1 = SUltimo(NumeroRiga, f2)

                ' scorri le regioni gia definite
                For f3 = 1 To NumReg

                    ' scorri i segmenti delle regioni gia definite
                    supTot = NumSeg(f3)

                    For f4 = 1 To supTot

                        'se, in una delle regioni gia definite, si trova una riga uguale ad una riga gia
                        'regsitrata, conta la regione gia registrata come definita e NON conta il segmento
                        'gia registrato
                        If NR1 = NumeroDiRiga(f3, f4) And PR1 = PrimoSg(f3, f4) And UL1 = UltimoSg(f3, f4) Then GoTo segmentoGias
                    Next f4
                Next f3

                ' non essendo il segmento gia definito
                ' trattasi di nuovo segmento (oppure di regione gia chiusa da
                ' apportare a quella sola) da assegnare a nuova regione o a regione stessa

                ' memorizza il nuovo segmento di regione
                ArgMemori = ArgMemori + 1
                If ArgMemori > NumeroMassimoRegioni Then GoTo InserimentoRegioneFallito
                ' A segment not found in any region becomes a one-segment region after those
                ' already built, so isolated runs are still counted.
                NumSeg(ArgMemori) = 1
                NumeroDiRiga(ArgMemori, 1) = NR1
                PrimoSg(ArgMemori, 1) = PR1
                UltimoSg(ArgMemori, 1) = UL1
segmentoGias:

            Next f2

        Next NumeroRiga

        NumReg = ArgMemori

UnisceDueOPiuRegionak:
        FlagUnificazioneFatta = 0

        ' confronta una regione con tutte le altre
        ' in avanti

        For f3 = 1 To NumReg - 1

            ' scorri le regioni successive
            For f1 = f3 + 1 To NumReg
                If NumSeg(f1) = -1 Then GoTo fineregione2
                ' A region already absorbed as a receiver has NumSeg = -1, so supTot is -1 and the
                ' f2 loop runs zero times. Only f1 needs the explicit -1 check.
                supTot = NumSeg(f3)
                ' numero segmenti prossima regione (sufficente GoTo )

                For f2 = 1 To supTot
                    NR1 = NumeroDiRiga(f3, f2)
                    PR1 = PrimoSg(f3, f2)
                    UL1 = UltimoSg(f3, f2)
                    ' insieme dei segmenti della prossima regione
                    inf = NumSeg(f1)

                    'se le righe dista r+1 oppure di piu non verificare adiacenza
                    'otterrebbe sempre un insuccceso, velocizza il processo
                    For UL = 1 To inf
                        NR2 = NumeroDiRiga(f1, UL)
                        PR2 = PrimoSg(f1, UL)
                        UL2 = UltimoSg(f1, UL)

                        Dim DiffRighe As Integer = Abs(NR1 - NR2)

                        If DiffRighe <= DevPix Then '1 per 8 connectivity

                            Flag = 0
                            If PR1 >= PR2 - DevPix And PR1 <= UL2 + DevPix Then Flag = 1
                            If UL1 >= PR2 - DevPix And UL1 <= UL2 + DevPix Then Flag = 1
                            If PR2 >= PR1 - DevPix And PR2 <= UL1 + DevPix Then Flag = 1
                            If UL2 >= PR1 - DevPix And UL2 <= UL1 + DevPix Then Flag = 1

                            ' UnisceDueRegioni overwrites NR1, PR1 and UL1 with the last segment
                            ' it copies, and the rest of this UL loop compares against those
                            ' values. Once f1 is absorbed, later hits call it again with
                            ' NumSeg(f1) = -1, which copies nothing.
                            If Flag = 1 Then
                                ' unisce due regioni adiacenti
                                ' lo spazio di memoria dedicato alle regioni non si accresce

                                CodiceRitorno = UnisceDueRegioni(f3, f1)

                                If CodiceRitorno > 0 Then

                                    GoTo InserimentoRegioneFallito

                                End If

                            End If ' Flag 1

                        End If

                    Next UL

                Next f2

fineregione2:
            Next f1

        Next f3

        ' verifica che delle regioni prese in esame non vi siano eventuali regioni adiacenti
        If FlagUnificazioneFatta = 1 Then
            ' Passes repeat until one joins nothing, because a region that gained segments was
            ' scanned with the bound captured before the merge.
            GoTo UnisceDueOPiuRegionak
        End If

        ' elimina la regione di indice -1 riconfigurando le regioni rimanenti
        f1 = 0

        ' Compaction drops absorbed regions (NumSeg = -1) and moves the rest down. f1 never
        ' exceeds f, so each copy lands on a slot that has already been read.
        For f = 1 To NumReg
            If NumSeg(f) = -1 Then GoTo regionevalida
            f1 = f1 + 1
            If f1 > NumeroMassimoRegioni Then GoTo InserimentoRegioneFallito
            supTot = NumSeg(f)

            ' riassegna segmenti della regione attuale senza spazi vuoti
            For f2 = 1 To supTot
                NumeroDiRiga(f1, f2) = NumeroDiRiga(f, f2)
                PrimoSg(f1, f2) = PrimoSg(f, f2)
                UltimoSg(f1, f2) = UltimoSg(f, f2)
            Next f2

            ' riassegna segmenti della regione attuale senza spazi vuoti
            NumSeg(f1) = NumSeg(f)

regionevalida:
        Next f

        ' memorizza il nuovo numero di regioni
        NumReg = f1
        IncrementaPrefissoDataOra()
        Exit Sub

InserimentoRegioneFallito:
        CountRegionsErrorNumber = CodiceRitorno
        ' Codes 1 to 4 come from the helpers: segment overflow, region overflow or runtime error.
        ' These end the count with zero regions. A larger code is the segment total a merge
        ' needed.
        If CodiceRitorno <= 4 Then
            ' se la regione non forma un oggetto non è ricercabile
            ' mentre se si tratta di un problema di associazione non si
            ' compromette l'analisi dei restanti segmenti
            ' rilascia l'oggetto, azzera gli arrays delle regioni
            ' prosesna i segmenti adeguando le associazioni
            AzzeraMatriciRegioni()
            NumReg = 0
            Exit Sub
        End If

        ' se non è riuscito a memorizzare causa spazio insufficente per il particolare numero
        ' massimo di segmenti permessi in un singolo oggetto
        ' ridimensiona l'array per un nuovo ciclo di analisi con un maggior numero di segmenti permessi
        ' se vie un eccessivo numero di nuovi ridimensionamenti arrays
        ' esce
        If ContatoreModificaArraysContaRegioni = 3 Then
            AzzeraMatriciRegioni()
            NumReg = 0
            Exit Sub
        End If

        ' Resizing discards every stored region, so the count restarts from the row scan.
        ModificaArraysContaRegioni(CodiceRitorno)

        GoTo ricomincia

Gestore:

        ' Reset closes every file opened with FileOpen, and then End terminates the application.
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) & " (CountRegions)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

        '$Chp
    End Sub
    ''' <summary>
    ''' Links segment PR1..UL1 on row NumeroRiga with PR2..UL2 on the next row. If only one of them
    ''' is already in a region, the other joins that region; if neither is, a new region holds both;
    ''' if both are, nothing is recorded here. Returns 0, or 1 when a region is full, 2 when no
    ''' region slot is left, 3 on a runtime error.
    ''' </summary>
    Private Function DiscriminaRigheAdiacenti() As Integer
        On Error GoTo Gestore
        Dim SR1 As Integer
        Dim SR2 As Integer
        Dim inf As Integer
        Dim Numero11 As Integer
        Dim Numero12 As Integer
        Dim iSR1 As Integer = 0 'variabile messa a indice zero perchè segmento simile non pervenuto
        Dim iSR2 As Integer = 0 'variabile messa a indice zero perchè segmento simile non pervenuto

        SR1 = NumeroRiga
        SR2 = NumeroRiga + 1

        ' scansiona eventualmente le regioni gia assegnate

        For Numero11 = 1 To NumReg
            ' When several regions match, the highest-numbered one wins, because later matches
            ' overwrite iSR1 and iSR2.
            inf = NumSeg(Numero11)

            For Numero12 = 1 To inf
                ' verifica se esiste un segmento sovrapposto appartenente ad una regione gia registrato
                ' ma proveniente dalla riga appena precedente a quella in corso di scansione (SR1)
                If NumeroDiRiga(Numero11, Numero12) = SR1 And PrimoSg(Numero11, Numero12) >= PR1 - DevPix And PrimoSg(Numero11, Numero12) <= UL1 + DevPix Or
                    NumeroDiRiga(Numero11, Numero12) = SR1 And UltimoSg(Numero11, Numero12) <= UL1 + DevPix And UltimoSg(Numero11, Numero12) >= PR1 - DevPix Then
                    ' memorizza contatore regione con il segmento simile gia registrato
                    iSR1 = Numero11
                End If

                ' verifica se esiste un segmento sovrapposto appartenente ad una regione gia registrato
                ' ma proveniente da una riga appena precedente a quella in corso di scansione (SR2)
                If NumeroDiRiga(Numero11, Numero12) = SR2 And PrimoSg(Numero11, Numero12) >= PR2 - DevPix And PrimoSg(Numero11, Numero12) <= UL2 + DevPix Or
                    NumeroDiRiga(Numero11, Numero12) = SR2 And UltimoSg(Numero11, Numero12) <= UL2 + DevPix And UltimoSg(Numero11, Numero12) >= PR2 - DevPix Then
                    ' memorizza contatore regione con il segmento simile gia registrato
                    iSR2 = Numero11
                End If
            Next Numero12
        Next Numero11

        ' se il segmento prospicente appartiene ad una regione
        ' ma e compreso in nessuna regione gia individuata nelle precedenti elaborazioni
        ' azzonera la variabile diagnostica e
        ' memorizza l'appartenenza a quella regione gia memorizzata del nuovo segmento
        If iSR1 = 0 And Not iSR2 = 0 Then
            ' verifica lo spazio disponibile nell'allocazione dell'array, se non vi è capienza restituisce un errore
            If NumSeg(iSR2) + 1 > NumeroMassimoSegmentiDiUnaRegione Then
                Return 1 ' overflow dell'array dimensionale più interno
            End If

            ' memorizza il numero di segmento incrementandolo di uno
            NumSeg(iSR2) = NumSeg(iSR2) + 1

            ' memorizza l'appartenenza alla stessa regione del segmento precedente
            NumeroDiRiga(iSR2, NumSeg(iSR2)) = SR1

            ' memorizza il primo pixel del segmento
            PrimoSg(iSR2, NumSeg(iSR2)) = PR1

            ' memorizza L'ultimo pixel nel segmento
            UltimoSg(iSR2, NumSeg(iSR2)) = UL1

        End If


        ' se il segmento precedente appartiene ad una regione
        ' ma e compreso in nessuna regione gia individuata nelle precedenti elaborazioni
        ' azzonera la variabile diagnostica e
        ' memorizza l'appartenenza a quella regione gia memorizzata del nuovo segmento
        If iSR2 = 0 And Not iSR1 = 0 Then
            ' verifica lo spazio disponibile nell'allocazione dell'array, se non vi è capienza restituisce un errore
            If NumSeg(iSR1) + 1 > NumeroMassimoSegmentiDiUnaRegione Then
                Return 1 ' overflow dell'array dimensionale più interno
            End If

            ' memorizza il numero di segmento incrementandolo di uno
            NumSeg(iSR1) = NumSeg(iSR1) + 1

            ' memorizza l'appartenenza alla stessa regione del segmento precedente
            NumeroDiRiga(iSR1, NumSeg(iSR1)) = SR2

            ' memorizza il primo pixel del segmento
            PrimoSg(iSR1, NumSeg(iSR1)) = PR2

            ' memorizza L'ultimo pixel nel segmento
            UltimoSg(iSR1, NumSeg(iSR1)) = UL2

        End If

        ' se non si trova alcun segmento simile gia registrato

        If iSR1 = 0 And iSR2 = 0 Then
            'memorizza un nuovo segmento non ancora registrato in alcuna regione
            If NumReg + 1 > NumeroMassimoRegioni Then
                Return 2 ' overflow dell'array dimensionale più esterno
            End If

            NumReg = NumReg + 1
            ' The new region starts with exactly the two linked segments, on rows SR1 and SR2.
            NumSeg(NumReg) = 2 ' si memorizzano 2 segmenti simili

            ' memorizza l'appartenenza alla stessa regione del segmento precedente
            NumeroDiRiga(NumReg, 1) = SR1 ' prima riga
            ' memorizza il primo pixel del segmento
            PrimoSg(NumReg, 1) = PR1 ' ascissa del primo pixel del segmento
            ' memorizza L'ultimo pixel nel segmento
            UltimoSg(NumReg, 1) = UL1 ' ascissa dell'ultimo pixel del segmento

            ' memorizza l'appartenenza alla stessa regione del segmento precedente
            NumeroDiRiga(NumReg, 2) = SR2 ' seconda riga (più prospiciente)
            ' memorizza il primo pixel del segmento 
            PrimoSg(NumReg, 2) = PR2 ' ascissa del primo pixel del segmento
            ' memorizza L'ultimo pixel nel segmento
            UltimoSg(NumReg, 2) = UL2 ' ascissa dell'ultimo pixel del segmento

        End If

        ' anche se molto improbabile è possibile
        'che vi siano due segmenti corrispondenti su righe adiacenti ad una regione
        ' appartenenti ad altre 2 regioni, in questo caso sarebbe da eseguire un eventuale ricalcolo
        ' della regione 1 con la 2 oppure 2 con la 1 è implmentare di conseguenza la funzione
        ' UnisceDueRegioni

        Return 0

Gestore:
        Return 3

    End Function
    ''' <summary>
    ''' Appends every segment of RegioneAssegnante after those of RegioneRicevente and marks the
    ''' giver with NumSeg = -1. Returns 0 on success, 4 on a runtime error, or the combined segment
    ''' count when it would not fit; the caller uses that count to resize.
    ''' </summary>
    Private Function UnisceDueRegioni(ByVal RegioneRicevente As Integer, ByVal RegioneAssegnante As Integer) As Integer
        '$Chp
        ' Modificato il 21092020 per tarare i segmenti e rendere possibile la ripartizione su core multipli

        ' modificata per usarla per piu regioni date rispettivamente da inizio e fine
        ' appartenenti alla stessa singola regione

        On Error GoTo Gestore

        Dim SR1 As Integer
        Dim TerminazioneSegmenti As Integer
        Dim uff As Integer

        ' verifica che il numero massimo di segmenti per regione non sia stato eccesso
        ' se si riscontra uno sbordamento riorganizza gli arrays
        TerminazioneSegmenti = NumSeg(RegioneRicevente) + NumSeg(RegioneAssegnante)

        ' Checked before any copy, so a refused merge leaves both regions unchanged.
        If TerminazioneSegmenti > NumeroMassimoSegmentiDiUnaRegione Then Return TerminazioneSegmenti

        ' NR1, PR1 and UL1 are not locals, so after the loop they hold the giver's last segment.
        SR1 = NumSeg(RegioneRicevente)

        ' scorri i segmenti della regione da aggiungere
        For uff = 1 To NumSeg(RegioneAssegnante)

            ' leggi le matrici
            NR1 = NumeroDiRiga(RegioneAssegnante, uff)
            PR1 = PrimoSg(RegioneAssegnante, uff)
            UL1 = UltimoSg(RegioneAssegnante, uff)

            SR1 = SR1 + 1
            ' riassegna i segmenti della regione prossima alla regione precedente
            NumeroDiRiga(RegioneRicevente, SR1) = NR1
            PrimoSg(RegioneRicevente, SR1) = PR1
            UltimoSg(RegioneRicevente, SR1) = UL1
        Next uff

        ' abilita la ripetizione della funzione di unificazione

        FlagUnificazioneFatta = 1

        ' aggiorna il numero dei segmenti della regione assegnatnte a cui questi sono stati assegnati,
        NumSeg(RegioneRicevente) = SR1

        ' lascia un marcatore nella regione assegnante che successivamente deve verificarne
        ' il valore c he se è = -1 rappresenta ciò che la regione è stata assegnata
        ' inoltre la ricerca degli indici non viene rallentanta dovendo verificare continuamente lo stesso
        ' attributo
        NumSeg(RegioneAssegnante) = -1

        Return 0

Gestore:
        Return 4

    End Function
    Public Function VerExtFile(ByVal InputString As String, ByVal ExtLoc As String) As String

        'problema: se il nome e minore di cinque caratteri ad es.: rot.jpg, per mezzo della funzione Myright si estraggono le prime 4
        'lettere che corrispondono invece al nome, cosa semplicissima da risolvere con un ulteriore costrutto if e che comporta anche
        'un errore fatale, dato che, almeno per quanto ce attiene la sequenza di caricamento con l'analisi in memoria, si avrebbe
        'un carico doppio di un certo file e lo stesso file verrebbe riquantizzato, con un effetto "a soglie della curva".


        Dim Ext As String
        Dim ControlloNome As String
        Dim RiduzioneStringa As Integer = 4

        Ext = ""

        ' Returns "" when the name already ends in "." & ExtLoc (case ignored), otherwise "." &
        ' ExtLoc in lower case. Names under five characters skip the comparison and get the
        ' extension unless they contain "txt".
        If Len(InputString) < 5 Then
            If InStr(LCase(InputString), "txt") = 0 Then
                Ext = "." & LCase(ExtLoc)
                Return Ext
            Else
                Return Ext
            End If
        End If


        ' Only the last four characters are compared, which fits a dot plus a three-letter
        ' extension. For example, "rot.jpg" with "jpg" gives "".
        ControlloNome = MyRight(InputString, RiduzioneStringa)
        If LCase(ControlloNome) <> "." & LCase(ExtLoc) Then

            Ext = "." & LCase(ExtLoc)

        End If

        Return Ext


    End Function
    Public Sub LetturaFileAnalisiLimitata(ByVal ContaFileSelezionatiLoc As Integer, ByVal NomeFileAnalisiLimitanteLoc As String)

        ' All'apertura dell'analisi legge il file analisi limitante che specifica nell'analisi generale quali gruppi di misure di concentrazioni
        ' devono entrare nel calcolo della media generale.

        Dim fLocal As Integer = FreeFile()
        FileOpen(fLocal, NomeFileAnalisiLimitanteGlob, OpenMode.Input)
        ' The first line is the record count and must equal ContaFileSelezionatiLoc. Otherwise the
        ' file is closed and ArrayLimitanteGlob is left as it was.
        At = LineInput(fLocal)
        Dim TestNum As Integer = MyVal(At)
        If Not TestNum = ContaFileSelezionatiLoc Then
            FileClose(fLocal)
            Beep()
            MsgBox("Error: il file analisi limitante in input ha un num. record diverso dal num. files da elaborare")
        Else
            ReDim ArrayLimitanteGlob(TestNum)
            ' Values are stored at 1..TestNum; index 0 stays 0.
            For K = 1 To TestNum
                If EOF(fLocal) Then Exit For
                At = LineInput(fLocal)
                ArrayLimitanteGlob(K) = MyVal(At)
            Next
            FileClose(fLocal)
        End If
    End Sub
    Public Sub SalvaInMemoriaMatriciOriginali(ByVal LarghezzaFormLoc As Short, ByVal AltezzaFormLoc As Short)
        ' Each call replaces the previous copy. The bounds give 0..W by 0..H, one more in each
        ' direction than the loops fill.
        ReDim MemoriaMatriceOriginaleRed(LarghezzaFormLoc, AltezzaFormLoc)
        ReDim MemoriaMatriceOriginaleGreen(LarghezzaFormLoc, AltezzaFormLoc)
        ReDim MemoriaMatriceOriginaleBlue(LarghezzaFormLoc, AltezzaFormLoc)
        Dim Appo1 As Integer, Appo2 As Integer

        For Appo1 = 0 To LarghezzaFormLoc - 1
            For Appo2 = 0 To AltezzaFormLoc - 1
                MemoriaMatriceOriginaleRed(Appo1, Appo2) = MatriceOriginaleRed(Appo1, Appo2)
                MemoriaMatriceOriginaleGreen(Appo1, Appo2) = MatriceOriginaleGreen(Appo1, Appo2)
                MemoriaMatriceOriginaleBlue(Appo1, Appo2) = MatriceOriginaleBlue(Appo1, Appo2)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Reads the saved arrays directly, so SalvaInMemoriaMatriciOriginali must have run first with
    ''' at least these sizes.
    ''' </summary>
    Public Sub RecuperaDallaMemoriaMatriciOriginali(ByVal LarghezzaFormLoc As Short, ByVal AltezzaFormLoc As Short)
        Dim Appo1 As Integer, Appo2 As Integer

        For Appo1 = 0 To LarghezzaFormLoc - 1
            For Appo2 = 0 To AltezzaFormLoc - 1
                MatriceOriginaleRed(Appo1, Appo2) = MemoriaMatriceOriginaleRed(Appo1, Appo2)
                MatriceOriginaleGreen(Appo1, Appo2) = MemoriaMatriceOriginaleGreen(Appo1, Appo2)
                MatriceOriginaleBlue(Appo1, Appo2) = MemoriaMatriceOriginaleBlue(Appo1, Appo2)
            Next
        Next
    End Sub

End Module
