' Keeps analysis settings in a binary image-data file and processes segmented regions held in
' shared module state, where each region is a list of horizontal runs (NumSeg, NumeroDiRiga,
' PrimoSg, UltimoSg) indexed from 1. CommonUpdateRegioni chains the filters below according to
' FlagAnalysisType. The area filter works on runs. The aspect-ratio filter works on profile
' points, so runs are turned into points before it and rebuilt from the surviving points after it.
' Every filter compacts the kept regions to the front of the shared arrays and returns their count
' through a ByRef argument, which the caller copies back into NumReg. SaveImageData writes its
' sections in a fixed order that any reader of the file has to follow, and CleanLayerMask edits a
' 0/1 mask in place.
Option Compare Text

Imports System.Math
Imports System.IO
Partial Public Module Automorf1
    ''' <summary>
    ''' Rewrites the image-data file from the shared AOI, colour-selection and HSL settings.
    ''' ActionLoc 0 decides from ContaAOI whether AOI outlines are stored, while ActionLoc 1
    ''' recomputes the threshold flag from the analysis type. The file sections are: common header,
    ''' zeroing-AOI positions, an 80-byte reserved block, the two flags, then an optional AOI block
    ''' and an optional threshold block.
    ''' </summary>
    Public Sub SaveImageData(ByVal ActionLoc As Integer)

        Dim iQuante As Integer
        Dim contaAOIloc As Integer
        Dim Xloc As Short
        Dim Yloc As Short
        Dim FlagTipoAOILoc As Byte = 0
        Dim FlagSoglieloc As Byte = 0
        Dim SogliaNumericaSingoloColore(64) As Short
        Dim FreeFileLoc As Integer

        ' Default threshold flag: analysis type 0 marks thresholds as absent. SOGLIA_ASSENTE still
        ' causes the threshold block to be written further down.
        If FlagAnalysisType = 0 Then
            FlagSoglieloc = SOGLIA_ASSENTE
        Else
            FlagSoglieloc = 0
        End If

        ' A missing file only gets initialized. Nothing from ActionLoc is written in that case.
        If FileExists(NomeFileImageData) = False Then
            InizializzaFileImageData()
        Else
            ' When the initial part is not skipped, it is read first so that the zeroing-AOI list
            ' and the reserved string come from the file before the file is rewritten. When it is
            ' skipped, the shared values already in memory are written back.
            If FlagJumpLetturaParteInizialeFile = False Then
                'LEGGE L'ARRAY DEGLI AAVAZZERANTI
                FreeFileLoc = FreeFile()
                FileOpen(FreeFileLoc, NomeFileImageData, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                LeggiParteInizialeFileImageData(FreeFileLoc, NumeroAOIAzzeranti, PosizioneAOIAzzerante, FreeSpaceString, FlagTipoAOILoc, FlagSoglieloc)
                FileClose(FreeFileLoc)
            End If

            FreeFileLoc = FreeFile()
            ' The same file is opened again for writing, and the sections below are laid out by
            ' position, one after another.
            FileOpen(FreeFileLoc, NomeFileImageData, OpenMode.Binary, OpenAccess.Write)

            WriteFileCommonHeader(FreeFileLoc)

            ' SCRITTURA DELL' ARRAY DEGLI AAVAZZERANTI

            FilePut(FreeFileLoc, NumeroAOIAzzeranti)
            ' Positions are stored from index 1 up to the count that was just written, so a reader
            ' must read the count first.
            If NumeroAOIAzzeranti > 0 Then
                For iQuante = 1 To NumeroAOIAzzeranti
                    FilePut(FreeFileLoc, PosizioneAOIAzzerante(iQuante))
                Next
            End If
            ' The reserved block is always rewritten as 80 null characters, whatever length or
            ' content was read from the file.
            LunghezzaSpazioRiservato = 80
            FreeSpaceString = New String(vbNullChar, LunghezzaSpazioRiservato)
            FilePut(FreeFileLoc, LunghezzaSpazioRiservato)
            FilePut(FreeFileLoc, FreeSpaceString, -1, False)

            Select Case ActionLoc
                Case 0
                    ' The AOI type flag is 1 whenever at least one AOI is defined and 0 otherwise.
                    If ContaAOI = 0 Then
                        FlagTipoAOILoc = 0
                    Else
                        FlagTipoAOILoc = 1
                    End If
                    FilePut(FreeFileLoc, FlagTipoAOILoc)
                    FilePut(FreeFileLoc, FlagSoglieloc)

                    ' With no AOI, only the two flags and, if selected, the threshold block are
                    ' stored. The method then closes the file and returns here.
                    If FlagTipoAOILoc = 0 Then
                        ' The threshold block is written when the flag is 1 or SOGLIA_ASSENTE, and
                        ' is skipped when the flag is 0.
                        If FlagSoglieloc = 1 Or FlagSoglieloc = SOGLIA_ASSENTE Then
                            FilePut(FreeFileLoc, CorrezioneBiancoRed)
                            FilePut(FreeFileLoc, CorrezioneBiancoGreen)
                            FilePut(FreeFileLoc, CorrezioneBiancoBlue)
                            ' CInt forces the fine-tuning value to be written as a 4-byte Integer,
                            ' whatever type ColorFineTuningAA has.
                            FilePut(FreeFileLoc, CInt(ColorFineTuningAA))
                            FilePut(FreeFileLoc, ColorFineTuningBB)
                            FilePut(FreeFileLoc, RangeSelezionePositivaRed)
                            FilePut(FreeFileLoc, RangeSelezionePositivaGreen)
                            FilePut(FreeFileLoc, RangeSelezionePositivaBlue)
                            FilePut(FreeFileLoc, ContaSelezioniColori)
                            For iQuante = 1 To ContaSelezioniColori
                                FilePut(FreeFileLoc, RedColoreSelezionato(iQuante))
                                FilePut(FreeFileLoc, GreenColoreSelezionato(iQuante))
                                FilePut(FreeFileLoc, BlueColoreSelezionato(iQuante))
                            Next
                            FilePut(FreeFileLoc, FlagCromogeno)
                            FilePut(FreeFileLoc, FlagAnalysisType)
                            ' The Hue minimum and maximum are written twice in a row, so a reader
                            ' must consume two Hue pairs before the saturation values.
                            FilePut(FreeFileLoc, HueMinSetup)
                            FilePut(FreeFileLoc, HueMaxSetup)
                            FilePut(FreeFileLoc, HueMinSetup)
                            FilePut(FreeFileLoc, HueMaxSetup)
                            FilePut(FreeFileLoc, SatMinSetup)
                            FilePut(FreeFileLoc, SatMaxSetup)
                            FilePut(FreeFileLoc, LitMinSetup)
                            FilePut(FreeFileLoc, LitMaxSetup)
                            FilePut(FreeFileLoc, CutOffRGBSum)
                        End If
                        FileClose(FreeFileLoc)
                        Exit Sub
                    End If

                    ' AOI block layout: active AOI type, original and resized image widths, the
                    ' AOI count, then for each AOI its point count followed by X,Y pairs.
                    FilePut(FreeFileLoc, FlagTipoAOIAttiva)
                    FilePut(FreeFileLoc, LarghezzaImmagineOriginale)
                    FilePut(FreeFileLoc, LarghezzaImmagineRidimensionata)

                    FilePut(FreeFileLoc, ContaAOI)
                    For contaAOIloc = 1 To ContaAOI
                        FilePut(FreeFileLoc, NumeroPuntiAOI(contaAOIloc))
                        For iQuante = 1 To NumeroPuntiAOI(contaAOIloc)
                            ' Coordinates pass through Short locals, so each point takes two
                            ' 2-byte values in the file.
                            Xloc = MemoXAOI(contaAOIloc, iQuante)
                            Yloc = MemoYAOI(contaAOIloc, iQuante)
                            FilePut(FreeFileLoc, Xloc)
                            FilePut(FreeFileLoc, Yloc)
                        Next
                    Next
                    If FlagSoglieloc = 1 Or FlagSoglieloc = SOGLIA_ASSENTE Then
                        FilePut(FreeFileLoc, CorrezioneBiancoRed)
                        FilePut(FreeFileLoc, CorrezioneBiancoGreen)
                        FilePut(FreeFileLoc, CorrezioneBiancoBlue)
                        FilePut(FreeFileLoc, CInt(ColorFineTuningAA))
                        FilePut(FreeFileLoc, ColorFineTuningBB)
                        FilePut(FreeFileLoc, RangeSelezionePositivaRed)
                        FilePut(FreeFileLoc, RangeSelezionePositivaGreen)
                        FilePut(FreeFileLoc, RangeSelezionePositivaBlue)
                        FilePut(FreeFileLoc, ContaSelezioniColori)
                        For iQuante = 1 To ContaSelezioniColori
                            FilePut(FreeFileLoc, RedColoreSelezionato(iQuante))
                            FilePut(FreeFileLoc, GreenColoreSelezionato(iQuante))
                            FilePut(FreeFileLoc, BlueColoreSelezionato(iQuante))
                        Next
                        FilePut(FreeFileLoc, FlagCromogeno)
                        FilePut(FreeFileLoc, FlagAnalysisType)
                        FilePut(FreeFileLoc, HueMinSetup)
                        FilePut(FreeFileLoc, HueMaxSetup)
                        FilePut(FreeFileLoc, HueMinSetup)
                        FilePut(FreeFileLoc, HueMaxSetup)
                        FilePut(FreeFileLoc, SatMinSetup)
                        FilePut(FreeFileLoc, SatMaxSetup)
                        FilePut(FreeFileLoc, LitMinSetup)
                        FilePut(FreeFileLoc, LitMaxSetup)
                        FilePut(FreeFileLoc, CutOffRGBSum)
                    End If

                    FileClose(FreeFileLoc)
                Case 1
                    ' The threshold flag is recomputed here. Type 0 gives SOGLIA_ASSENTE. Type 1
                    ' gives 1 only when colours were selected: with 3 selections the block is
                    ' written, with 0 it is left out. Any other type keeps the value set earlier.
                    Select Case FlagAnalysisType
                        Case 0
                            FlagSoglieloc = SOGLIA_ASSENTE
                        Case 1
                            If ContaSelezioniColori = 0 Then
                                FlagSoglieloc = 0
                            Else
                                FlagSoglieloc = 1
                            End If
                    End Select
                    ' FlagTipoAOILoc is not recomputed in this branch. It is 0 unless the read of
                    ' the initial part above changed it, and it alone decides whether the AOI
                    ' block is written.
                    FilePut(FreeFileLoc, FlagTipoAOILoc)
                    FilePut(FreeFileLoc, FlagSoglieloc)

                    If FlagTipoAOILoc = 1 Then

                        FilePut(FreeFileLoc, FlagTipoAOIAttiva)
                        FilePut(FreeFileLoc, LarghezzaImmagineOriginale)
                        FilePut(FreeFileLoc, LarghezzaImmagineRidimensionata)

                        FilePut(FreeFileLoc, ContaAOI)
                        For contaAOIloc = 1 To ContaAOI
                            FilePut(FreeFileLoc, NumeroPuntiAOI(contaAOIloc))
                            For iQuante = 1 To NumeroPuntiAOI(contaAOIloc)
                                Xloc = MemoXAOI(contaAOIloc, iQuante)
                                Yloc = MemoYAOI(contaAOIloc, iQuante)
                                FilePut(FreeFileLoc, Xloc)
                                FilePut(FreeFileLoc, Yloc)
                            Next
                        Next
                    End If

                    If FlagSoglieloc = 1 Or FlagSoglieloc = SOGLIA_ASSENTE Then
                        FilePut(FreeFileLoc, CorrezioneBiancoRed)
                        FilePut(FreeFileLoc, CorrezioneBiancoGreen)
                        FilePut(FreeFileLoc, CorrezioneBiancoBlue)
                        FilePut(FreeFileLoc, CInt(ColorFineTuningAA))
                        FilePut(FreeFileLoc, ColorFineTuningBB)
                        FilePut(FreeFileLoc, RangeSelezionePositivaRed)
                        FilePut(FreeFileLoc, RangeSelezionePositivaGreen)
                        FilePut(FreeFileLoc, RangeSelezionePositivaBlue)
                        FilePut(FreeFileLoc, ContaSelezioniColori)
                        For iQuante = 1 To ContaSelezioniColori
                            FilePut(FreeFileLoc, RedColoreSelezionato(iQuante))
                            FilePut(FreeFileLoc, GreenColoreSelezionato(iQuante))
                            FilePut(FreeFileLoc, BlueColoreSelezionato(iQuante))
                        Next
                        FilePut(FreeFileLoc, FlagCromogeno)
                        FilePut(FreeFileLoc, FlagAnalysisType)
                        FilePut(FreeFileLoc, HueMinSetup)
                        FilePut(FreeFileLoc, HueMaxSetup)
                        FilePut(FreeFileLoc, HueMinSetup)
                        FilePut(FreeFileLoc, HueMaxSetup)
                        FilePut(FreeFileLoc, SatMinSetup)
                        FilePut(FreeFileLoc, SatMaxSetup)
                        FilePut(FreeFileLoc, LitMinSetup)
                        FilePut(FreeFileLoc, LitMaxSetup)
                        FilePut(FreeFileLoc, CutOffRGBSum)
                    End If

                    FileClose(FreeFileLoc)
            End Select

        End If

    End Sub
    ''' <summary>
    ''' Filters the current regions by the analysis type, paints every pixel of each surviving run
    ''' on BitMapLoc with ColorLoc, and returns the number of regions left. NumReg and the run
    ''' arrays are updated for later callers.
    ''' </summary>
    Public Function CommonUpdateRegioni(ByRef BitMapLoc As Bitmap, ByVal ColorLoc As Color) As Integer

        Dim ISegLoc As Integer
        Dim NumconfLoc As Integer
        Dim iQuante As Integer
        Dim RegioniAreaLoc As Double()
        Dim NRowLoc As UShort
        Dim PrimoSgLoc As UShort
        Dim UltimoSgLoc As UShort
        Dim ContaRegioniInRangeLoc As Integer
        Dim RegioniAspectRatioLoc As Double()

        ' Region type 1 skips both filtering and painting, and the region count is returned
        ' unchanged.
        If FlagIsolaRegioniType = 1 Then
            CommonUpdateRegioni = NumReg
            Exit Function
        End If

        ' The area array has NumReg+1 slots because regions are indexed from 1.
        ReDim RegioniAreaLoc(NumReg)
        Select Case FlagAnalysisType
            Case 0
                ' First area pass. It compacts the kept regions, and its count becomes the new
                ' NumReg before the profile arrays are sized.
                ApplicaFiltroAreaLinfocitiTrovati(RegioniAreaLoc, NumReg, ContaRegioniInRangeLoc)

                NumReg = ContaRegioniInRangeLoc
                ' These ReDims clear the profile-point arrays and size them to the regions that
                ' survived. Each region can hold up to MaxPuntiProfilo points, which must cover
                ' two points per run.
                ReDim NumeroPuntiOggetto(NumReg)
                ReDim ArrayXOggetto(NumReg, MaxPuntiProfilo)
                ReDim ArrayYOggetto(NumReg, MaxPuntiProfilo)
                ReDim RegioniAspectRatioLoc(NumReg)
                ' The aspect-ratio filter reads profile points, not runs, so the runs are
                ' converted first.
                DaSegmentiaPuntiProfilo(NumReg)
                ApplicaFiltroAspectRatio(RegioniAreaLoc, NumReg, ContaRegioniInRangeLoc)
                NumReg = ContaRegioniInRangeLoc
                ' The aspect-ratio filter compacted only the points, so the runs are rebuilt from
                ' them before they are used again.
                DaPuntiProfiloaSegmenti(NumReg)
                ' Second area pass, on the rebuilt runs. It recomputes every area, so the area
                ' array does not need to follow the aspect-ratio compaction.
                ApplicaFiltroAreaLinfocitiTrovati(RegioniAreaLoc, NumReg, ContaRegioniInRangeLoc)

                NumReg = ContaRegioniInRangeLoc
            Case 1
                ApplicaFiltroAreaLinfocitiTrovati(RegioniAreaLoc, NumReg, ContaRegioniInRangeLoc)

                NumReg = ContaRegioniInRangeLoc

            ' Analysis type 2 applies no filter and paints all current regions.
            Case 2

        End Select

        For iQuante = 1 To NumReg
            For ISegLoc = 1 To NumSeg(iQuante)
                NRowLoc = NumeroDiRiga(iQuante, ISegLoc)
                PrimoSgLoc = PrimoSg(iQuante, ISegLoc)
                UltimoSgLoc = UltimoSg(iQuante, ISegLoc)
                For NumconfLoc = PrimoSgLoc To UltimoSgLoc
                    ' The row number becomes the bitmap X and the run column becomes Y. The -1
                    ' turns 1-based values into 0-based pixels. SetPixel throws if either
                    ' coordinate falls outside the bitmap.
                    BitMapLoc.SetPixel(NRowLoc - 1, NumconfLoc - 1, ColorLoc)
                Next
            Next
        Next
        CommonUpdateRegioni = NumReg

    End Function
    ''' <summary>
    ''' Turns each region's runs into profile points, two per run, both on the run's row: the run's
    ''' first column, then its last column. Points keep run order, which the pairing in
    ''' DaPuntiProfiloaSegmenti depends on.
    ''' </summary>
    Public Sub DaSegmentiaPuntiProfilo(ByVal NumeroTotaleRegioni As Integer)

        Dim contaRegioneLoc As Integer
        Dim contaSegmentoLoc As Integer
        Dim iQuante As Integer = 0

        For contaRegioneLoc = 1 To NumeroTotaleRegioni
            iQuante = 0
            For contaSegmentoLoc = 1 To NumSeg(contaRegioneLoc)

                iQuante += 1
                ArrayXOggetto(contaRegioneLoc, iQuante) = PrimoSg(contaRegioneLoc, contaSegmentoLoc)
                ArrayYOggetto(contaRegioneLoc, iQuante) = NumeroDiRiga(contaRegioneLoc, contaSegmentoLoc)
                iQuante += 1
                ArrayXOggetto(contaRegioneLoc, iQuante) = UltimoSg(contaRegioneLoc, contaSegmentoLoc)
                ArrayYOggetto(contaRegioneLoc, iQuante) = NumeroDiRiga(contaRegioneLoc, contaSegmentoLoc)

            Next
            ' The point count is twice the run count. For example, 3 runs give 6 points, and a
            ' region with no runs gets 0.
            NumeroPuntiOggetto(contaRegioneLoc) = iQuante
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds runs from profile points by pairing each point with the first later, still unused
    ''' point on the same row. The result is a run from the first point's X to the second point's X.
    ''' The point arrays are left as they were on entry.
    ''' </summary>
    Private Sub DaPuntiProfiloaSegmenti(ByVal NumeroTotaleRegioni As Integer)


        Dim contaRegioneLoc As Integer
        Dim contaPunto1Loc As Integer
        Dim contaPunto2Loc As Integer
        Dim y1Loc As UShort
        Dim y2Loc As UShort
        Dim x1Loc As UShort
        Dim x2Loc As UShort
        Dim contaSegmentoLoc As Integer
        Dim FlagFoundLoc As Byte
        Dim ArrayXOggettoAppoggio() As Short
        Dim ArrayYOggettoAppoggio() As Short

        ' Run counts are cleared for all regions before any region is rebuilt.
        For contaRegioneLoc = 1 To NumeroTotaleRegioni
            NumSeg(contaRegioneLoc) = 0
        Next

        For contaRegioneLoc = 1 To NumeroTotaleRegioni
            ' The points are backed up because the pairing overwrites Y values with a marker.
            ReDim ArrayXOggettoAppoggio(NumeroPuntiOggetto(contaRegioneLoc))
            ReDim ArrayYOggettoAppoggio(NumeroPuntiOggetto(contaRegioneLoc))
            For contaPunto1Loc = 1 To NumeroPuntiOggetto(contaRegioneLoc)
                ArrayXOggettoAppoggio(contaPunto1Loc) = ArrayXOggetto(contaRegioneLoc, contaPunto1Loc)
                ArrayYOggettoAppoggio(contaPunto1Loc) = ArrayYOggetto(contaRegioneLoc, contaPunto1Loc)
            Next
            contaSegmentoLoc = 0
            ' Pairing example: points (1,5),(3,5),(7,5),(9,5) pair 1 with 3 and 7 with 9. Point 3
            ' is already marked by then, so it starts nothing.
            For contaPunto1Loc = 1 To NumeroPuntiOggetto(contaRegioneLoc) - 1
                FlagFoundLoc = 0
                y1Loc = ArrayYOggetto(contaRegioneLoc, contaPunto1Loc)
                x1Loc = ArrayXOggetto(contaRegioneLoc, contaPunto1Loc)
                For contaPunto2Loc = contaPunto1Loc + 1 To NumeroPuntiOggetto(contaRegioneLoc)
                    y2Loc = ArrayYOggetto(contaRegioneLoc, contaPunto2Loc)
                    x2Loc = ArrayXOggetto(contaRegioneLoc, contaPunto2Loc)
                    ' 32767 marks a point that has already been paired. An already-marked first
                    ' point therefore never finds a partner.
                    If y2Loc = 32767 Then
                        Continue For
                    End If
                    If y1Loc = y2Loc Then
                        contaSegmentoLoc += 1
                        NumeroDiRiga(contaRegioneLoc, contaSegmentoLoc) = y1Loc
                        PrimoSg(contaRegioneLoc, contaSegmentoLoc) = x1Loc
                        UltimoSg(contaRegioneLoc, contaSegmentoLoc) = x2Loc
                        FlagFoundLoc = 1
                        ' Both points are marked so that neither can join another run on the same
                        ' row.
                        ArrayYOggetto(contaRegioneLoc, contaPunto1Loc) = 32767
                        ArrayYOggetto(contaRegioneLoc, contaPunto2Loc) = 32767
                        Exit For
                    End If
                Next
            Next
            NumSeg(contaRegioneLoc) = contaSegmentoLoc
            ' The original Y values are restored from the backup, which removes the markers.
            For contaPunto1Loc = 1 To NumeroPuntiOggetto(contaRegioneLoc)
                ArrayXOggetto(contaRegioneLoc, contaPunto1Loc) = ArrayXOggettoAppoggio(contaPunto1Loc)
                ArrayYOggetto(contaRegioneLoc, contaPunto1Loc) = ArrayYOggettoAppoggio(contaPunto1Loc)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Computes each region's area as its pixel count times PixelX*PixelY, then keeps regions whose
    ''' area lies in the inclusive range for the analysis type. Kept regions and their runs are
    ''' copied down in order, so a target slot is never one that has yet to be read. NumReg itself
    ''' is not changed here.
    ''' </summary>
    Public Sub ApplicaFiltroAreaLinfocitiTrovati(ByRef AreaRegioniLoc As Double(), ByRef NumReg As Integer, ByRef ContaRegioniInRange As Integer)
        Dim contaRegioni As Integer
        Dim contaSegmenti As Integer
        Dim x1Loc As UShort
        Dim x2Loc As UShort
        Dim AreaTotaleRegioneLoc As Integer
        Dim RangeMinLoc As Single
        Dim RangeMaxLoc As Single

        Select Case FlagAnalysisType
            Case 0
                RangeMinLoc = AutoLymphocyteRangeMin
                RangeMaxLoc = AutoLymphocyteRangeMax
            Case 1
                RangeMinLoc = LymphocyteRangeMin
                RangeMaxLoc = LymphocyteRangeMax
            ' For type 2 both bounds keep their default of 0, so only regions with zero area would
            ' pass.
            Case 2
        End Select

        For contaRegioni = 1 To NumReg
            AreaTotaleRegioneLoc = 0
            For contaSegmenti = 1 To NumSeg(contaRegioni)
                x1Loc = PrimoSg(contaRegioni, contaSegmenti)
                x2Loc = UltimoSg(contaRegioni, contaSegmenti)
                ' A run counts x2-x1+1 pixels. For example, runs 10..14 and 11..13 give 5+3 = 8
                ' pixels, and with PixelX = PixelY = 0.5 the area is 8*0.25 = 2.
                For K = x1Loc To x2Loc
                    AreaTotaleRegioneLoc += 1
                Next
            Next
            AreaRegioniLoc(contaRegioni) = CDbl(AreaTotaleRegioneLoc * PixelX * PixelY)
        Next
        ContaRegioniInRange = 0
        For contaRegioni = 1 To NumReg
            If AreaRegioniLoc(contaRegioni) >= RangeMinLoc And AreaRegioniLoc(contaRegioni) <= RangeMaxLoc Then
                ContaRegioniInRange += 1
                ' Slots above ContaRegioniInRange keep stale data. Callers rely only on the
                ' returned count.
                AreaRegioniLoc(ContaRegioniInRange) = AreaRegioniLoc(contaRegioni)
                NumSeg(ContaRegioniInRange) = NumSeg(contaRegioni)
                For contaSegmenti = 1 To NumSeg(ContaRegioniInRange)
                    NumeroDiRiga(ContaRegioniInRange, contaSegmenti) = NumeroDiRiga(contaRegioni, contaSegmenti)
                    PrimoSg(ContaRegioniInRange, contaSegmenti) = PrimoSg(contaRegioni, contaSegmenti)
                    UltimoSg(ContaRegioniInRange, contaSegmenti) = UltimoSg(contaRegioni, contaSegmenti)
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Keeps regions whose ratio of Raggio2 to Raggio1, as returned by Diametri, is greater than 0
    ''' and at most DefaultFixedAspectRatio. Survivors are compacted in the profile-point arrays
    ''' only, so runs and areas must be rebuilt afterwards.
    ''' </summary>
    Public Sub ApplicaFiltroAspectRatio(ByRef AreaRegioniLoc As Double(), ByRef NumReg As Integer, ByRef ContaRegioniInRange As Integer)
        Dim Raggio1Loc As Single = 0
        Dim Raggio2Loc As Single = 0
        Dim NumReglLoc As Integer
        Dim m As Integer
        Dim AspectRatioRegioniLoc() As Double
        Dim contaRegioniLoc As Integer

        ReDim AspectRatioRegioniLoc(NumReg)
        For NumReglLoc = 1 To NumReg
            AspectRatioRegioniLoc(NumReglLoc) = 0
            Raggio1Loc = 0
            Raggio2Loc = 0
            ' The region to measure is passed to Diametri through the shared Nucles, not as an
            ' argument, and the radii are reset beforehand.
            Nucles = CShort(NumReglLoc)
            Diametri(Raggio1Loc, Raggio2Loc)
            If Raggio1Loc = 0 And Raggio2Loc = 0 Then
                AspectRatioRegioniLoc(NumReglLoc) = 0
            End If
            ' Example: Raggio1 = 4 and Raggio2 = 6 give a ratio of 1.5. A zero Raggio1 gives ratio
            ' 0, which the filter below always rejects.
            If Raggio1Loc > 0 Then
                AspectRatioRegioniLoc(NumReglLoc) = Raggio2Loc / Raggio1Loc
            Else
                AspectRatioRegioniLoc(NumReglLoc) = 0
            End If
        Next

        ContaRegioniInRange = 0
        For contaRegioniLoc = 1 To NumReg
            ' Kept regions are copied down with all of their points, preserving order, in the same
            ' way as the area filter.
            If AspectRatioRegioniLoc(contaRegioniLoc) > 0 And AspectRatioRegioniLoc(contaRegioniLoc) <= DefaultFixedAspectRatio Then
                ContaRegioniInRange += 1
                AspectRatioRegioniLoc(ContaRegioniInRange) = AspectRatioRegioniLoc(contaRegioniLoc)
                NumeroPuntiOggetto(ContaRegioniInRange) = NumeroPuntiOggetto(contaRegioniLoc)
                For m = 1 To NumeroPuntiOggetto(ContaRegioniInRange)
                    ArrayXOggetto(ContaRegioniInRange, m) = ArrayXOggetto(contaRegioniLoc, m)
                    ArrayYOggetto(ContaRegioniInRange, m) = ArrayYOggetto(contaRegioniLoc, m)
                Next
            End If

        Next

    End Sub
    ''' <summary>
    ''' Returns the 1-based index of the antibody whose trimmed name matches the name embedded in
    ''' the file name, or 0 when there is no match.
    ''' </summary>
    Public Function NumeroAnticorpoNelNomeDelFile(ByVal NomeFileInInput As String) As Integer

        Dim contaAnticorpoLoc As Integer
        ' dati su file filter ho solo il prefisso tipo Ag-Tilt.5.tiff
        Dim NomeAnticorpoInFileLoc As String

        NumeroAnticorpoNelNomeDelFile = 0

        ' The name runs from character 13 up to the first "-" at or after it. Example: if the
        ' characters from 13 on read "Ag-Tilt.5.tiff", "AG" is compared. Without such a "-" the
        ' result is 0.
        If InStr(13, NomeFileInInput, "-", CompareMethod.Text) = 0 Then Exit Function
        NomeAnticorpoInFileLoc = UCase(Mid(NomeFileInInput, 13, InStr(13, NomeFileInInput, "-", CompareMethod.Text) - 13))

        ' Only entries 1 to 6 of Antibody are checked, and the first match wins. With Option
        ' Compare Text the comparison ignores case anyway.
        For contaAnticorpoLoc = 1 To 6
            If NomeAnticorpoInFileLoc = Trim(UCase(Antibody(contaAnticorpoLoc))) Then
                NumeroAnticorpoNelNomeDelFile = contaAnticorpoLoc
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Builds a date-time tag for file names, prefixed by "_S_", "_A_" or "_I_" for
    ''' SendingProcedure 0, 1 or 2. Any other value returns an empty string.
    ''' </summary>
    Public Function TrovaPrefissoDataOraFile(ByVal SendingProcedure As Byte) As String

        Dim DataFileLoc As String
        Dim TempoFileLoc As String
        Dim TempoFileGiornoLoc As String
        Dim TempoFileMeseLoc As String
        Dim TempoFileAnnoLoc As String
        Dim TempoFileOraLoc As String
        Dim TempoFileMinutoLoc As String
        Dim TempoFileSecondoLoc As String
        Dim DateTimeStringLoc As String
        Dim iQuantewP As Integer
        Dim SepDataLoc As String
        Dim SepTimeLoc As String

        TrovaPrefissoDataOraFile = ""
        ' DateString has the layout MM-dd-yyyy and TimeString has the layout HH:mm:ss. Mid at
        ' position 4 therefore picks the day in one and the minutes in the other.
        DataFileLoc = DateString
        TempoFileLoc = TimeString

        iQuantewP = 2
        TempoFileMeseLoc = MyLeft(DataFileLoc, iQuantewP)
        TempoFileGiornoLoc = Mid(DataFileLoc, 4, 2)
        iQuantewP = 4
        TempoFileAnnoLoc = MyRight(DataFileLoc, iQuantewP)

        iQuantewP = 2
        TempoFileOraLoc = MyLeft(TempoFileLoc, iQuantewP)
        TempoFileMinutoLoc = Mid(TempoFileLoc, 4, 2)
        iQuantewP = 2
        TempoFileSecondoLoc = MyRight(TempoFileLoc, iQuantewP)

        SepDataLoc = "."
        SepTimeLoc = "-"

        ' The result is day.month.year-hour.minute. The seconds are extracted above but are not
        ' part of the string.
        DateTimeStringLoc = TempoFileGiornoLoc & SepDataLoc & TempoFileMeseLoc & SepDataLoc & TempoFileAnnoLoc & SepTimeLoc & TempoFileOraLoc & SepDataLoc & TempoFileMinutoLoc
        Select Case SendingProcedure
            Case 0
                TrovaPrefissoDataOraFile = "_S_" & DateTimeStringLoc
            Case 1
                TrovaPrefissoDataOraFile = "_A_" & DateTimeStringLoc
            Case 2
                TrovaPrefissoDataOraFile = "_I_" & DateTimeStringLoc
        End Select

    End Function
    ''' <summary>
    ''' Advances the three-character counter at the end of PrefissoDataOraFileGlobal. The value is
    ''' rebuilt from its six-character leading part and the new counter.
    ''' </summary>
    Public Sub IncrementaPrefissoDataOra()
        Dim PrefissoLoc As String
        Dim ContaLoc As String
        Dim Conta As Integer
        Dim iQuantewP As Integer

        iQuantewP = 6
        PrefissoLoc = MyLeft(PrefissoDataOraFileGlobal, iQuantewP)
        iQuantewP = 3
        ContaLoc = MyRight(PrefissoDataOraFileGlobal, iQuantewP)

        ' Example: a counter of "041" becomes 42.
        Conta = CInt(MyVal(ContaLoc) + 1)

        ' The counter wraps after 999. For example, "999" gives 1000, which becomes 0.
        If Conta > 999 Then
            Conta = 0
        End If

        ' Str puts a leading space before non-negative numbers, and Trim removes it before
        ' CompletaNumero formats the value to width 3.
        ContaLoc = CompletaNumero(Trim(Str(Conta)), 3)

        PrefissoDataOraFileGlobal = PrefissoLoc & ContaLoc

    End Sub
    ''' <summary>
    ''' Cleans a 0/1 mask in place. It optionally removes dots, fills holes, then flips small
    ''' isolated specks, and finally ensures that no pixel which was 0 on entry ends up as 1.
    ''' </summary>
    Public Sub CleanLayerMask(ByVal WidthLoc As Integer, ByVal HeightLoc As Integer, ByRef ArrayLoc As Byte(,))
        Dim iQuante As Integer
        Dim jQuante As Integer
        Dim ValoreCentroLoc As Byte
        Dim contaConfrontanteLoc As Integer
        Dim RangeMinLoc As Single
        Dim contaStessoColoreLoc As Byte
        Dim ContaDiversoColoreLoc As Byte
        Dim ArrayQuadrato(8) As Byte
        Dim ArrayQuadratoEsteso(16) As Byte
        Dim XQuadratoLoc(8) As Integer
        Dim YQuadratoLoc(8) As Integer
        Dim ArrayLayerMask(WidthLoc - 1, HeightLoc - 1) As Byte
        Dim iQuanteLoc As Integer
        Dim jQuanteLoc As Integer

        ' This snapshot of the input is used only by the final pass at the end.
        For iQuanteLoc = 0 To WidthLoc - 1
            For jQuanteLoc = 0 To HeightLoc - 1
                ArrayLayerMask(iQuanteLoc, jQuanteLoc) = ArrayLoc(iQuanteLoc, jQuanteLoc)
            Next
        Next
        ' Mode 1 does nothing here. Mode 2 removes dots only when the magnification flag is False.
        Select Case FlagLayerMaskCleaning
            Case 1
            Case 2
                If FlagIngrandimentoMinoreDiDieci = True Then
                Else
                    RangeMinLoc = DefaultLymphocyteRangeMin
                    ' Dot removal runs with the value 4 first and then with 3, both using the
                    ' default lymphocyte minimum area.
                    EliminaDotMultipli(4, RangeMinLoc, WidthLoc, HeightLoc, ArrayLoc)
                    EliminaDotMultipli(3, RangeMinLoc, WidthLoc, HeightLoc, ArrayLoc)
                End If
        End Select

        ' The hole-filling variant depends on the magnification flag.
        If FlagIngrandimentoMinoreDiDieci = True Then
            FillHolesType1(WidthLoc, HeightLoc, ArrayLoc)
        Else
            FillHolesType2(WidthLoc, HeightLoc, ArrayLoc)
        End If

        ' A 2-pixel border is skipped so that the 5x5 window stays inside the array. Masks
        ' narrower or shorter than 5 pixels skip this pass.
        For iQuante = 2 To WidthLoc - 3
            For jQuante = 2 To HeightLoc - 3
                ValoreCentroLoc = ArrayLoc(iQuante, jQuante)
                ' The inner ring holds the 8 neighbours, starting at (i-1,j-1) and going round.
                ' Each index is tied to an offset in the Select Case below.
                ArrayQuadrato(1) = ArrayLoc(iQuante - 1, jQuante - 1)
                ArrayQuadrato(2) = ArrayLoc(iQuante, jQuante - 1)
                ArrayQuadrato(3) = ArrayLoc(iQuante + 1, jQuante - 1)
                ArrayQuadrato(4) = ArrayLoc(iQuante + 1, jQuante)
                ArrayQuadrato(5) = ArrayLoc(iQuante + 1, jQuante + 1)
                ArrayQuadrato(6) = ArrayLoc(iQuante, jQuante + 1)
                ArrayQuadrato(7) = ArrayLoc(iQuante - 1, jQuante + 1)
                ArrayQuadrato(8) = ArrayLoc(iQuante - 1, jQuante)
                ' The outer ring holds the 16 cells on the edge of the 5x5 window centred on the
                ' pixel.
                ArrayQuadratoEsteso(1) = ArrayLoc(iQuante - 2, jQuante - 2)
                ArrayQuadratoEsteso(2) = ArrayLoc(iQuante - 2, jQuante - 1)
                ArrayQuadratoEsteso(3) = ArrayLoc(iQuante - 2, jQuante)
                ArrayQuadratoEsteso(4) = ArrayLoc(iQuante - 2, jQuante + 1)
                ArrayQuadratoEsteso(5) = ArrayLoc(iQuante - 2, jQuante + 2)
                ArrayQuadratoEsteso(6) = ArrayLoc(iQuante - 1, jQuante + 2)
                ArrayQuadratoEsteso(7) = ArrayLoc(iQuante, jQuante + 2)
                ArrayQuadratoEsteso(8) = ArrayLoc(iQuante + 1, jQuante + 2)
                ArrayQuadratoEsteso(9) = ArrayLoc(iQuante + 2, jQuante + 2)
                ArrayQuadratoEsteso(10) = ArrayLoc(iQuante + 2, jQuante + 1)
                ArrayQuadratoEsteso(11) = ArrayLoc(iQuante + 2, jQuante)
                ArrayQuadratoEsteso(12) = ArrayLoc(iQuante + 2, jQuante - 1)
                ArrayQuadratoEsteso(13) = ArrayLoc(iQuante + 2, jQuante - 2)
                ArrayQuadratoEsteso(14) = ArrayLoc(iQuante - 1, jQuante - 2)
                ArrayQuadratoEsteso(15) = ArrayLoc(iQuante, jQuante - 2)
                ArrayQuadratoEsteso(16) = ArrayLoc(iQuante + 1, jQuante - 2)
                ' Only 0/1 pixels are processed. A value above 1 anywhere in the window leaves the
                ' pixel unchanged.
                If ValoreCentroLoc > 1 Then
                    Continue For
                End If
                For contaConfrontanteLoc = 1 To 8
                    If ArrayQuadrato(contaConfrontanteLoc) > 1 Then
                        GoTo PuntoSuccessivo
                    End If
                Next
                For contaConfrontanteLoc = 1 To 16
                    If ArrayQuadratoEsteso(contaConfrontanteLoc) > 1 Then
                        GoTo PuntoSuccessivo
                    End If
                Next
                ' In a 0/1 window, 16 differing outer cells mean the centre and its same-valued
                ' neighbours form a speck enclosed by the opposite value.
                ContaDiversoColoreLoc = 0
                For contaConfrontanteLoc = 1 To 16
                    If ArrayQuadratoEsteso(contaConfrontanteLoc) <> ValoreCentroLoc Then
                        ContaDiversoColoreLoc += 1
                    End If
                Next
                If ContaDiversoColoreLoc = 16 Then
                    contaStessoColoreLoc = 0
                    For contaConfrontanteLoc = 1 To 8
                        If ArrayQuadrato(contaConfrontanteLoc) = ValoreCentroLoc Then
                            contaStessoColoreLoc += 1
                            Select Case contaConfrontanteLoc
                                Case 1
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante - 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante - 1
                                Case 2
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante - 1
                                Case 3
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante + 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante - 1
                                Case 4
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante + 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante
                                Case 5
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante + 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante + 1
                                Case 6
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante + 1
                                Case 7
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante - 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante + 1
                                Case 8
                                    XQuadratoLoc(contaStessoColoreLoc) = iQuante - 1
                                    YQuadratoLoc(contaStessoColoreLoc) = jQuante
                            End Select
                        End If
                    Next
                    ' The speck is flipped when it has at most SogliaNumericaLayerMaskCleaning
                    ' same-valued neighbours. For example, a 1 with two 1 neighbours inside a ring
                    ' of 0s becomes three 0s if the threshold is 2 or more.
                    If contaStessoColoreLoc <= SogliaNumericaLayerMaskCleaning Then
                        If ValoreCentroLoc = 0 Then
                            ValoreCentroLoc = 1
                        Else
                            ValoreCentroLoc = 0
                        End If
                        ArrayLoc(iQuante, jQuante) = ValoreCentroLoc
                        ' ContaDiversoColoreLoc is reused here as the index into the recorded
                        ' neighbour coordinates.
                        For ContaDiversoColoreLoc = 1 To contaStessoColoreLoc
                            ArrayLoc(XQuadratoLoc(ContaDiversoColoreLoc), YQuadratoLoc(ContaDiversoColoreLoc)) = ValoreCentroLoc
                        Next
                    End If

                    Continue For

                End If
                ' From here contaStessoColoreLoc is only a flag that records whether any of the 8
                ' neighbours shares the centre value.
                contaStessoColoreLoc = 0
                For contaConfrontanteLoc = 1 To 8
                    If ValoreCentroLoc = ArrayQuadrato(contaConfrontanteLoc) Then
                        contaStessoColoreLoc = 1
                    End If
                Next

                ' A pixel with no matching neighbour is flipped on its own. The array is edited
                ' during the scan, so pixels scanned later see values that have already changed.
                If contaStessoColoreLoc = 0 Then
                    If ValoreCentroLoc = 0 Then
                        ValoreCentroLoc = 1
                    Else
                        ValoreCentroLoc = 0
                    End If
                    ArrayLoc(iQuante, jQuante) = ValoreCentroLoc
                End If
PuntoSuccessivo:
            Next
        Next

        ' Final rule: any 1 that was 0 on entry is reset to 0. This also undoes hole filling and
        ' speck flips that turned 0s into 1s.
        For iQuante = 0 To WidthLoc - 1
            For jQuante = 0 To HeightLoc - 1
                If ArrayLayerMask(iQuante, jQuante) = 0 And ArrayLoc(iQuante, jQuante) = 1 Then
                    ArrayLoc(iQuante, jQuante) = 0
                End If
            Next
        Next

    End Sub


End Module
