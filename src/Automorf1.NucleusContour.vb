Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Management

Partial Public Module Automorf1

    '*********************************************************************************************
    '*                               InserisciNuoviPunti*
    '*********************************************************************************************
    Public Sub InserisciNuoviPunti(ByVal NucleoLoc As Short)
        On Error GoTo ErrorHandler
        If NucleoLoc = 0 Then Exit Sub
        Dim PuntoAttuale As Short
        Dim NumeroPuntiAttuali As Short = NumeroPuntiOggetto(NucleoLoc)
        ' Writing starts right after the existing points, so the buffered points are appended
        ' after them in buffer order.
        Dim PuntoDaScrivere As Short = NumeroPuntiAttuali
        For PuntoAttuale = 1 To ContaPuntiMemo
            PuntoDaScrivere = PuntoDaScrivere + 1
            ' Overflow stops the copy early. With 98 stored points, 5 buffered and MaxPuntiProfilo
            ' 100, points 99 and 100 are written, the third trips this test, the count is capped
            ' at 100 and ContaPuntiMemo keeps its value.
            If PuntoDaScrivere > MaxPuntiProfilo Then
                Beep()
                NumeroPuntiOggetto(NucleoLoc) = MaxPuntiProfilo
                Exit Sub
            End If
            ArrayXOggetto(NucleoLoc, PuntoDaScrivere) = MemoCoordinate(1, PuntoAttuale)
            ArrayYOggetto(NucleoLoc, PuntoDaScrivere) = MemoCoordinate(2, PuntoAttuale)
        Next PuntoAttuale
        NumeroPuntiOggetto(NucleoLoc) = PuntoDaScrivere
        ' The buffer is emptied only after a complete copy.
        ContaPuntiMemo = 0
        Exit Sub
ErrorHandler:
        ' An error only shows a message; the point count and the buffer stay as they were when it
        ' happened.
        MsgBox("ERROR (ADDING NEW POINTS). IT MAY BE NECESSARY TO DELETE THE ANALYSIS OF THIS IMAGE. PRESS A KEY TO CONTINUE.")
    End Sub

    '*********************************************************************************************
    '*                               CompletaContornoNucleo*
    '*********************************************************************************************
    Public Sub CompletaContornoNucleo(ByVal TipoImmagineLoc As Short, ByVal NumeroPrimoPunto As Short, ByVal NumeroUltimoPunto As Short, ByVal ChiusuraProfilo As Boolean, ByVal NucleoLoc As Short)
        On Error GoTo ErrorHandler
        If NucleoLoc = 0 Then
            MsgBox("N.B.: Valore nucleo in esame = 0 (CompletaContornoNucleo)")
            Exit Sub
        End If
        ' A range of one point, or a zero last point, leaves nothing to join, so the routine only
        ' beeps.
        If NumeroPrimoPunto = NumeroUltimoPunto Then
            Beep()
            Exit Sub
        End If
        If NumeroUltimoPunto = 0 Then
            Beep()
            Exit Sub
        End If
        ' The buffer restarts empty, so points buffered but not yet stored by InserisciNuoviPunti
        ' are discarded.
        ContaPuntiMemo = 0
        I = CInt(MaxPuntiProfilo / 2)
        J = 2
        ReDim NuoveCoordinate(J, I)
        ReDim NuovaAggiunta(J, I)
        ReDim CoordinataAggiunta(J, I)
        VecchiaAggiunta = 0
        TipoImmagine = TipoImmagineLoc
        Nucleo = NucleoLoc
        ' Each consecutive pair (I, I+1) is joined; first point 1 and last point 4 join 1-2, 2-3
        ' and 3-4.
        For I = NumeroPrimoPunto To NumeroUltimoPunto - 1
            J = I + 1
            RoutineCompleta()
        Next I
        ' Closing the profile also joins the last point back to the first.
        If ChiusuraProfilo Then
            I = NumeroPrimoPunto
            J = NumeroUltimoPunto
            RoutineCompleta()
        End If
        Exit Sub
ErrorHandler:
        ' Any error here closes files opened by the program, reports the error text and then ends
        ' the whole program with End.
        Reset()
        TestoMessaggio = UCase(ErrorToString(Err.Number)) + " (CompletaContornoNucleo)"
        rit = DisplayMessaggio(TestoMessaggio, False)
        End
    End Sub

    Public Sub RoutineCompleta()
        X1 = ArrayXOggetto(Nucleo, I)
        X2 = ArrayXOggetto(Nucleo, J)
        KX = X1 - X2
        DX = Math.Abs(KX)
        Y1 = ArrayYOggetto(Nucleo, I)
        Y2 = ArrayYOggetto(Nucleo, J)
        KY = Y1 - Y2
        DY = Math.Abs(KY)
        If DY > 1 And (DX = 0 Or DX = 1) Then
            RicostruzioneLineareY()
        End If
        If DX > 1 And (DY = 0 Or DY = 1) Then
            RicostruzioneLineareX()
        End If
        If DX > 1 And DY > 1 Then
            If DX > DY Or DX = DY Then
                RicostruzioneX()
            End If
        End If
        If DX > 1 And DY > 1 Then
            If DY > DX Then
                RicostruzioneY()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills a vertical gap by stepping Y up from the smaller endpoint, keeping X1 for every new
    ''' point even when X differs by 1. For (5,10) to (5,14), KY=-4, so it starts at 10 and adds
    ''' (5,11), (5,12) and (5,13): DY-1 points.
    ''' </summary>
    Public Sub RicostruzioneLineareY()
        If Math.Sign(KY) = -1 Then
            InizioNuovoAsseA = Y1
        Else
            InizioNuovoAsseA = Y2
        End If
        PuntiDaAggiungere = DY - 1
        For Li = 1 To PuntiDaAggiungere
            InizioNuovoAsseA = InizioNuovoAsseA + 1
            CoordinataAggiunta(2, Li) = InizioNuovoAsseA
            CoordinataAggiunta(1, Li) = X1
        Next Li
        MemorizzaNuoviPunti()
    End Sub

    ''' <summary>
    ''' Works as RicostruzioneLineareY with the axes swapped: X steps up from the smaller endpoint
    ''' and Y1 is kept.
    ''' </summary>
    Public Sub RicostruzioneLineareX()
        If Math.Sign(KX) = -1 Then
            InizioNuovoAsseA = X1
        Else
            InizioNuovoAsseA = X2
        End If
        PuntiDaAggiungere = DX - 1
        For Li = 1 To PuntiDaAggiungere
            InizioNuovoAsseA = InizioNuovoAsseA + 1
            CoordinataAggiunta(1, Li) = InizioNuovoAsseA
            CoordinataAggiunta(2, Li) = Y1
        Next Li
        MemorizzaNuoviPunti()
    End Sub

    Public Sub RicostruzioneY()
        Mn = 2
        Nq = 1
        AInizio = ArrayYOggetto(Nucleo, I)
        AFine = ArrayYOggetto(Nucleo, J)
        BInizio = ArrayXOggetto(Nucleo, I)
        BFine = ArrayXOggetto(Nucleo, J)
        Ck = AInizio - AFine
        If Math.Sign(Ck) = -1 Then
        Else
            AInizio = ArrayYOggetto(Nucleo, J)
            AFine = ArrayYOggetto(Nucleo, I)
            BInizio = ArrayXOggetto(Nucleo, J)
            BFine = ArrayXOggetto(Nucleo, I)
        End If
        InizioNuovoAsseA = AInizio
        InizioNuovoAsseB = BInizio
        FineNuovoAsseA = AFine
        FineNuovoAsseB = BFine
        ' A running from 10 to 14 gives 3 intermediate points.
        PuntiDaAggiungere = Math.Abs(AInizio - AFine) - 1
        ' The sign of the arc's B values follows the start point's B; a zero or negative start
        ' gives -1, so every computed point lies on that side of the origin.
        If Math.Sign(BInizio) = 1 Then
            Segno = 1
        Else
            Segno = -1
        End If
        Impostazionevalori()
        ' Ferma is a shared flag, so it is cleared before the fallback to keep the next segment
        ' from inheriting it.
        If Ferma = 1 Then
            Ferma = 0
            RicostruzioneRettaY()
        Else
            NuoveCoordinate(Mn, 1) = InizioNuovoAsseA
            NuoveCoordinate(Nq, 1) = InizioNuovoAsseB
            For Li = 1 To PuntiDaAggiungere
                InizioNuovoAsseA = InizioNuovoAsseA + 1
                NuoveCoordinate(Mn, Li + 1) = InizioNuovoAsseA
                EquazioneY()
                If Ferma = 1 Then
                    Ferma = 0
                    RicostruzioneRettaY()
                    Exit Sub
                Else
                    NuoveCoordinate(Nq, Li + 1) = InizioNuovoAsseB
                End If
            Next Li
            ' NuoveCoordinate now holds PuntiDaAggiungere+2 points, both endpoints included, which
            ' is the layout Interpolazione reads.
            NuoveCoordinate(Mn, PuntiDaAggiungere + 2) = FineNuovoAsseA
            NuoveCoordinate(Nq, PuntiDaAggiungere + 2) = FineNuovoAsseB
            Interpolazione()
            MemorizzaNuoviPunti()
        End If
    End Sub

    ''' <summary>
    ''' Same ellipse fill as RicostruzioneY, with A as X (Mn=1) and B as Y (Nq=2). It is used when
    ''' DX &gt;= DY &gt; 1 and falls back to RicostruzioneRettaX.
    ''' </summary>
    Public Sub RicostruzioneX()
        Mn = 1
        Nq = 2
        AInizio = ArrayXOggetto(Nucleo, I)
        AFine = ArrayXOggetto(Nucleo, J)
        BInizio = ArrayYOggetto(Nucleo, I)
        BFine = ArrayYOggetto(Nucleo, J)
        Ck = AInizio - AFine
        If Math.Sign(Ck) = -1 Then
        Else
            AInizio = ArrayXOggetto(Nucleo, J)
            AFine = ArrayXOggetto(Nucleo, I)
            BInizio = ArrayYOggetto(Nucleo, J)
            BFine = ArrayYOggetto(Nucleo, I)
        End If
        InizioNuovoAsseA = AInizio
        InizioNuovoAsseB = BInizio
        FineNuovoAsseA = AFine
        FineNuovoAsseB = BFine
        PuntiDaAggiungere = Math.Abs(AInizio - AFine) - 1
        If Math.Sign(BInizio) = 1 Then
            Segno = 1
        Else
            Segno = -1
        End If
        Impostazionevalori()
        If Ferma = 1 Then
            Ferma = 0
            RicostruzioneRettaX()
        Else
            NuoveCoordinate(Mn, 1) = InizioNuovoAsseA
            NuoveCoordinate(Nq, 1) = InizioNuovoAsseB
            For Li = 1 To PuntiDaAggiungere
                InizioNuovoAsseA = InizioNuovoAsseA + 1
                NuoveCoordinate(Mn, Li + 1) = InizioNuovoAsseA
                EquazioneX()
                If Ferma = 1 Then
                    Ferma = 0
                    RicostruzioneRettaX()
                    Exit Sub
                Else
                    NuoveCoordinate(Nq, Li + 1) = InizioNuovoAsseB
                End If
            Next Li
            NuoveCoordinate(Mn, PuntiDaAggiungere + 2) = FineNuovoAsseA
            NuoveCoordinate(Nq, PuntiDaAggiungere + 2) = FineNuovoAsseB
            Interpolazione()
            MemorizzaNuoviPunti()
        End If
    End Sub

    ''' <summary>
    ''' Straight-line fill with A=Y and B=X. Each step raises A by 1 and reads B off the line
    ''' through both endpoints, B = (A·V2B + V3C)/V1A; V1A is nonzero because the A gap exceeds 1.
    ''' For A 10→14 and B 0→3, V1A=4, V2B=3 and V3C=-30, so A=11, 12, 13 give B=0.75, 1.5, 2.25,
    ''' which CShort rounds to 1, 2, 2.
    ''' </summary>
    Public Sub RicostruzioneRettaY()
        Mn = 2
        Nq = 1
        AInizio = ArrayYOggetto(Nucleo, I)
        AFine = ArrayYOggetto(Nucleo, J)
        BInizio = ArrayXOggetto(Nucleo, I)
        BFine = ArrayXOggetto(Nucleo, J)
        Ck = AInizio - AFine
        If Math.Sign(Ck) = -1 Then
        Else
            AInizio = ArrayYOggetto(Nucleo, J)
            AFine = ArrayYOggetto(Nucleo, I)
            BInizio = ArrayXOggetto(Nucleo, J)
            BFine = ArrayXOggetto(Nucleo, I)
        End If
        InizioNuovoAsseA = AInizio
        PuntiDaAggiungere = Math.Abs(AInizio - AFine) - 1
        V1A = AFine - AInizio
        V2B = BFine - BInizio
        V3C = AFine * BInizio - AInizio * BFine
        Li = 0
        ' Fill points added in the inner loop raise Li and PuntiDaAggiungere by the same amount,
        ' so the exit test still allows exactly the original number of A steps.
        Do
            Li = Li + 1
            If Li = PuntiDaAggiungere + 1 Then
                Exit Do
            End If
            InizioNuovoAsseA = InizioNuovoAsseA + 1
            CoordinataAggiunta(Mn, Li) = InizioNuovoAsseA
            EquazioneRetta()
            CoordinataAggiunta(Nq, Li) = InizioNuovoAsseB
            If Li = 1 Then
                VecchiaAggiunta = InizioNuovoAsseB
            Else
                ' When B jumps by more than 1 from the previous step, Dfg-1 extra points are
                ' placed at the current A, with B counting from VecchiaAggiunta+1 upward.
                Dfg = Math.Abs(InizioNuovoAsseB - VecchiaAggiunta)
                If Dfg > 1 Then
                    If Math.Sign(Dfg) = -1 Then
                        Vrs = InizioNuovoAsseB + 1
                    End If
                    If Math.Sign(Dfg) = 1 Then
                        Vrs = VecchiaAggiunta + 1
                    End If
                    For K = 1 To Dfg - 1
                        Li = Li + 1
                        PuntiDaAggiungere = PuntiDaAggiungere + 1
                        CoordinataAggiunta(Mn, Li) = InizioNuovoAsseA
                        CoordinataAggiunta(Nq, Li) = Vrs
                        Vrs = Vrs + 1
                    Next K
                End If
                VecchiaAggiunta = InizioNuovoAsseB
            End If
        Loop
        MemorizzaNuoviPunti()
    End Sub

    ''' <summary>
    ''' Same as RicostruzioneRettaY with A as X (Mn=1) and B as Y (Nq=2).
    ''' </summary>
    Public Sub RicostruzioneRettaX()
        Mn = 1
        Nq = 2
        AInizio = ArrayXOggetto(Nucleo, I)
        AFine = ArrayXOggetto(Nucleo, J)
        BInizio = ArrayYOggetto(Nucleo, I)
        BFine = ArrayYOggetto(Nucleo, J)
        Ck = AInizio - AFine
        If Math.Sign(Ck) = -1 Then
        Else
            AInizio = ArrayXOggetto(Nucleo, J)
            AFine = ArrayXOggetto(Nucleo, I)
            BInizio = ArrayYOggetto(Nucleo, J)
            BFine = ArrayYOggetto(Nucleo, I)
        End If
        InizioNuovoAsseA = AInizio
        PuntiDaAggiungere = Math.Abs(AInizio - AFine) - 1
        V1A = AFine - AInizio
        V2B = BFine - BInizio
        V3C = AFine * BInizio - AInizio * BFine
        Li = 0
        Do
            Li = Li + 1
            If Li = PuntiDaAggiungere + 1 Then
                Exit Do
            End If
            InizioNuovoAsseA = InizioNuovoAsseA + 1
            CoordinataAggiunta(Mn, Li) = InizioNuovoAsseA
            EquazioneRetta()
            CoordinataAggiunta(Nq, Li) = InizioNuovoAsseB
            If Li = 1 Then
                VecchiaAggiunta = InizioNuovoAsseB
            Else
                Dfg = Math.Abs(InizioNuovoAsseB - VecchiaAggiunta)
                If Dfg > 1 Then
                    If Math.Sign(Dfg) = -1 Then
                        Vrs = InizioNuovoAsseB + 1
                    End If
                    If Math.Sign(Dfg) = 1 Then
                        Vrs = VecchiaAggiunta + 1
                    End If
                    For K = 1 To Dfg - 1
                        Li = Li + 1
                        PuntiDaAggiungere = PuntiDaAggiungere + 1
                        CoordinataAggiunta(Mn, Li) = InizioNuovoAsseA
                        CoordinataAggiunta(Nq, Li) = Vrs
                        Vrs = Vrs + 1
                    Next K
                End If
                VecchiaAggiunta = InizioNuovoAsseB
            End If
        Loop
        MemorizzaNuoviPunti()
    End Sub

    ''' <summary>
    ''' Appends CoordinataAggiunta(1..PuntiDaAggiungere) to MemoCoordinate. Row 1 is read as X and
    ''' row 2 as Y, which the fillers guarantee through Mn and Nq.
    ''' </summary>
    Public Sub MemorizzaNuoviPunti()
        Dim N As Integer
        For N = 1 To PuntiDaAggiungere
            ContaPuntiMemo = ContaPuntiMemo + 1
            ' The capacity test counts the nucleus's stored points plus everything buffered. On
            ' overflow the increment is undone and the rest of this segment is dropped.
            If CUInt(NumeroPuntiOggetto(Nucleo)) + ContaPuntiMemo > MaxPuntiProfilo Then
                Beep()
                ContaPuntiMemo = ContaPuntiMemo - 1
                PuntiDaAggiungere = 0
                Exit Sub
            Else
                X1 = CoordinataAggiunta(1, N)
                ' Coordinates are clamped to 1..width and 1..height of the main image when
                ' TipoImmagine is 0, and to the threshold matrix size otherwise; an X of 0 becomes
                ' 1.
                If X1 < 1 Then X1 = 1
                If TipoImmagine = 0 Then
                    If X1 > LarghezzaImmaginePrincipale Then X1 = LarghezzaImmaginePrincipale
                Else
                    If X1 > DimXMatriceImSoglia Then X1 = DimXMatriceImSoglia
                End If
                MemoCoordinate(1, ContaPuntiMemo) = X1
                Y1 = CoordinataAggiunta(2, N)
                If Y1 < 1 Then Y1 = 1
                If TipoImmagine = 0 Then
                    If Y1 > AltezzaImmaginePrincipale Then Y1 = AltezzaImmaginePrincipale
                Else
                    If Y1 > DimYMatriceImSoglia Then Y1 = DimYMatriceImSoglia
                End If
                MemoCoordinate(2, ContaPuntiMemo) = Y1
            End If
        Next N
        ' Zeroing the count stops a later call from buffering the same points twice.
        PuntiDaAggiungere = 0
    End Sub

    ''' <summary>
    ''' Rebuilds CoordinataAggiunta from the ellipse points in NuoveCoordinate and adds fillers
    ''' where consecutive points jump by more than 1 in B. B going 5 then 8 gives Ck=-3, so points
    ''' with B 6 and 7 are added at the first point's A. The intermediates (slots
    ''' 2..PuntiDaAggiungere+1, endpoints left out) come first, then the fillers, and
    ''' PuntiDaAggiungere grows by their number.
    ''' </summary>
    Public Sub Interpolazione()
        Dim NumeroNuoveCoordinate As Integer = 0
        Dim N As Integer
        Dim L As Integer
        Dim Ck As Integer
        For N = 1 To PuntiDaAggiungere + 2 - 1
            L = N + 1
            ' X1 to Y2 are the shared globals, here holding A and B values, so after this call
            ' they no longer hold RoutineCompleta's endpoints.
            X1 = NuoveCoordinate(Mn, N)
            Y1 = NuoveCoordinate(Nq, N)
            X2 = NuoveCoordinate(Mn, L)
            Y2 = NuoveCoordinate(Nq, L)
            Ck = Y1 - Y2
            If Math.Abs(Ck) > 1 Then
                If Math.Sign(Ck) = -1 Then Vrs = Y1
                If Math.Sign(Ck) = 1 Then Vrs = Y2
                For Kl1 = 1 To Math.Abs(Ck) - 1
                    Vrs = Vrs + 1
                    NumeroNuoveCoordinate = NumeroNuoveCoordinate + 1
                    NuovaAggiunta(Mn, NumeroNuoveCoordinate) = X1
                    NuovaAggiunta(Nq, NumeroNuoveCoordinate) = Vrs
                Next Kl1
            End If
        Next N
        For N = 1 To PuntiDaAggiungere
            CoordinataAggiunta(Mn, N) = NuoveCoordinate(Mn, N + 1)
            CoordinataAggiunta(Nq, N) = NuoveCoordinate(Nq, N + 1)
        Next N
        For N = 1 To NumeroNuoveCoordinate
            PuntiDaAggiungere = PuntiDaAggiungere + 1
            CoordinataAggiunta(Mn, PuntiDaAggiungere) = NuovaAggiunta(Mn, N)
            CoordinataAggiunta(Nq, PuntiDaAggiungere) = NuovaAggiunta(Nq, N)
        Next N
    End Sub

    ''' <summary>
    ''' Aec² = (BFine²·AInizio² − BInizio²·AFine²)/(BFine² − BInizio²) is the squared A semi-axis of
    ''' the ellipse A²/a²+B²/b²=1 through both endpoints; Baec² is then Aec²·BInizio²/(AInizio² −
    ''' Aec²). A zero denominator, a negative radicand or a zero Aec sets Ferma=1 and leaves Baec
    ''' unset for this call, so callers test Ferma first.
    ''' </summary>
    Public Sub Impostazionevalori()
        Numa1 = CLng(BFine ^ 2)
        Numb2 = CLng(AInizio ^ 2)
        Numc3 = Numa1 * Numb2
        Numa1 = CLng(BInizio ^ 2)
        Numb2 = CLng(AFine ^ 2)
        Numd4 = Numa1 * Numb2
        Num = Numc3 - Numd4
        Den = BFine ^ 2 - BInizio ^ 2
        ' Endpoints with equal |B|, such as B=3 and B=-3, give Den=0 and stop the ellipse fill
        ' here.
        If Den = 0 Then
            Ferma = 1
        Else
            Abde = Num / Den
            If Math.Sign(Abde) = -1 Then
                Ferma = 1
            Else
                Aec = System.Math.Sqrt(Abde)
                If Aec = 0 Then
                    Ferma = 1
                Else
                    Num = CLng(Aec ^ 2 * BInizio ^ 2)
                    Den = CLng(AInizio ^ 2 - Aec ^ 2)
                    If Den = 0 Then
                        Ferma = 1
                    Else
                        Rap = Num / Den
                        If Math.Sign(Rap) = -1 Then
                            Ferma = 1
                        Else
                            Baec = System.Math.Sqrt(Rap)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Evaluates the ellipse at the current A: B = Segno·√(Baec²·(1 − A²/Aec²)), rounded by CShort.
    ''' A negative radicand, as when |A| exceeds Aec with a nonzero Baec, sets Ferma=1 so the caller
    ''' switches to the straight line.
    ''' </summary>
    Public Sub EquazioneY()
        Par = 1 - InizioNuovoAsseA ^ 2 / Aec ^ 2
        Aswc = Par * (Baec ^ 2)
        If Math.Sign(Aswc) = -1 Then
            Ferma = 1
        Else
            Abde = System.Math.Sqrt(Aswc)
            InizioNuovoAsseB = CShort(Abde * Segno)
        End If
    End Sub

    ''' <summary>
    ''' Identical to EquazioneY; the caller's Mn and Nq decide which axis B is.
    ''' </summary>
    Public Sub EquazioneX()
        Par = 1 - InizioNuovoAsseA ^ 2 / Aec ^ 2
        Aswc = Par * (Baec ^ 2)
        If Math.Sign(Aswc) = -1 Then
            Ferma = 1
        Else
            Abde = System.Math.Sqrt(Aswc)
            InizioNuovoAsseB = CShort(Abde * Segno)
        End If
    End Sub

    ''' <summary>
    ''' Solves the line through both endpoints for B at the current A; CShort rounds halves to even,
    ''' so 1.5 becomes 2 and 2.5 becomes 2.
    ''' </summary>
    Public Sub EquazioneRetta()
        Abde = ((InizioNuovoAsseA * V2B) + V3C) / V1A
        InizioNuovoAsseB = CShort(Abde)
    End Sub

    ''' <summary>
    ''' Reorders the contour by greedy nearest neighbour. Starting from point 1, each pass takes the
    ''' closest unused point among 2..nv, marks it used by setting its X to -9999 and appends it,
    ''' until nv points are chained or no candidate is left. Only a strictly smaller distance wins,
    ''' so ties go to the lower index. The ordered list is then written back, keeping only points
    ''' with X &gt; 0, and the count becomes that number.
    ''' </summary>
    Public Sub OrdinamentoFinale(ByVal NucleoLoc As Short)
        If NucleoLoc = 0 Then Exit Sub
        Dim j8 As Short = 0
        Dim j9 As Short
        Dim k1 As Short
        Dim n1 As Short
        Dim n2 As Short
        Dim ik As Short
        Dim nv As Short = NumeroPuntiOggetto(NucleoLoc)
        Dim dst As Single
        Dim Minimo As Single
        Dim PuntoCorrente As Short
        Dim ciclo As Short
        Dim PuntiOrdinati(nv) As Short
        Dim PuntiOrdinatiY(nv) As Short
        PuntoCorrente = 1
        PuntiOrdinati(PuntoCorrente) = ArrayXOggetto(NucleoLoc, 1)
        PuntiOrdinatiY(PuntoCorrente) = ArrayYOggetto(NucleoLoc, 1)
        Do
            ciclo = 0
            ' A point 32000 or more away is never picked.
            Minimo = 32000
            j9 = PuntiOrdinati(PuntoCorrente)
            k1 = PuntiOrdinatiY(PuntoCorrente)
            For ik = 2 To nv
                n1 = ArrayXOggetto(NucleoLoc, ik)
                n2 = ArrayYOggetto(NucleoLoc, ik)
                If n1 = -9999 Then GoTo SUCC
                dst = DistanzaFraDuePunti(j9, n1, k1, n2)
                If dst < Minimo Then
                    Minimo = dst
                    ciclo = ik
                End If
SUCC:
            Next ik
            If ciclo Then
                PuntoCorrente = PuntoCorrente + 1
                PuntiOrdinati(PuntoCorrente) = ArrayXOggetto(NucleoLoc, ciclo)
                PuntiOrdinatiY(PuntoCorrente) = ArrayYOggetto(NucleoLoc, ciclo)
                ArrayXOggetto(NucleoLoc, ciclo) = -9999
                If PuntoCorrente >= nv Then Exit Do
            Else
                Exit Do
            End If
        Loop
        ' Slots never filled stay 0 and are skipped, as are points whose X is zero or negative.
        For ik = 1 To NumeroPuntiOggetto(NucleoLoc)
            If PuntiOrdinati(ik) > 0 Then
                j8 = j8 + 1
                ArrayXOggetto(NucleoLoc, j8) = PuntiOrdinati(ik)
                ArrayYOggetto(NucleoLoc, j8) = PuntiOrdinatiY(ik)
            End If
        Next ik
        NumeroPuntiOggetto(NucleoLoc) = j8
    End Sub

    ''' <summary>
    ''' Finds the shortest and longest chord through the centroid of nucleus Nucles, scaled by the
    ''' pixel size. Every pair of distinct points that DiametroAttraversoCentroide accepts has its
    ''' length multiplied by sf and compared, so the work grows with the square of the point count.
    ''' </summary>
    Public Sub Diametri(ByRef MinMax As Single, ByRef MaxMax As Single)
        Dim totala As Integer
        Dim ik As Integer
        Dim ir As Integer
        Dim x1 As Short
        Dim x2 As Short
        Dim y1 As Short
        Dim y2 As Short
        Dim xc As Short
        Dim yc As Short
        Dim sommax As Double
        Dim sommay As Double
        Dim freccia As Byte
        Dim ty As Single
        Dim sf As Double
        '********************************************************************
        'DETERMINAZIONE MINIMO E MASSIMO DIAMETRO PER IL NUCLEO IN LAVORAZIONE.
        '*******************************************************************
        On Error GoTo ErrorHandler
        ' Non-square pixels use the mean of PixelX and PixelY as a single scale; 0.2 and 0.3 give
        ' 0.25.
        If PixelX = PixelY Then
            sf = PixelX
        Else
            sf = (PixelX + PixelY) / 2
        End If
        totala = NumeroPuntiOggetto(Nucles)
        For ik = 1 To totala
            x1 = ArrayXOggetto(Nucles, ik)
            y1 = ArrayYOggetto(Nucles, ik)
            sommax = sommax + x1
            sommay = sommay + y1
        Next ik
        ' The centroid is rounded to whole pixels by CShort. An empty contour makes this a 0/0
        ' conversion, which raises an error and lands in the handler, returning 0 and 0.
        xc = CShort(sommax / totala)
        yc = CShort(sommay / totala)
        freccia = 0
        MinMax = 999999
        MaxMax = -999999
        For ik = 1 To NumeroPuntiOggetto(Nucles) - 1
            x1 = ArrayXOggetto(Nucles, ik)
            y1 = ArrayYOggetto(Nucles, ik)
            For ir = ik + 1 To NumeroPuntiOggetto(Nucles)
                x2 = ArrayXOggetto(Nucles, ir)
                y2 = ArrayYOggetto(Nucles, ir)

                ' Repeated coordinates are skipped, so zero-length chords never count.
                If (x1 = x2) And (y1 = y2) Then
                Else
                    If DiametroAttraversoCentroide(x1, x2, y1, y2, xc, yc) = True Then
                        freccia = 1
                        ty = DistanzaFraDuePunti(x1, x2, y1, y2) * sf
                        If ty < MinMax Then
                            MinMax = ty
                        End If
                        If ty > MaxMax Then
                            MaxMax = ty
                        End If
                    End If
                End If
            Next ir
        Next ik
        ' With no accepted pair, both results become 0 instead of the starting values 999999 and
        ' -999999.
        If freccia = 0 Then
            MinMax = 0
            MaxMax = 0
        End If
        Exit Sub
ErrorHandler:
        MinMax = 0
        MaxMax = 0
        MsgBox("ASYNCHRONOUS ERROR (CALCULATION OF DIAMETERS). PRESS A KEY TO CONTINUE.")
    End Sub

    ''' <summary>
    ''' Allocates the grey and RGB matrices with inclusive bounds 0..DimXLoc and 0..DimYLoc, so each
    ''' has (DimXLoc+1)·(DimYLoc+1) cells, and fills them all with PixelMaxAssoluto; ReDim discards
    ''' any earlier image.
    ''' </summary>
    Public Sub DimensionaMatriciOriginali(ByVal DimXLoc As Integer, ByVal DimYLoc As Integer)
        Dim PixelIX As Integer
        Dim PixelIY As Integer
        Dim VlPixel As Byte = PixelMaxAssoluto
        ReDim MatriceOriginale(DimXLoc, DimYLoc)
        For PixelIY = 0 To DimYLoc
            For PixelIX = 0 To DimXLoc
                MatriceOriginale(PixelIX, PixelIY) = VlPixel
            Next PixelIX
        Next PixelIY
        ReDim MatriceOriginaleRed(DimXLoc, DimYLoc)
        ReDim MatriceOriginaleGreen(DimXLoc, DimYLoc)
        ReDim MatriceOriginaleBlue(DimXLoc, DimYLoc)
        For PixelIX = 0 To DimXLoc
            For PixelIY = 0 To DimYLoc
                MatriceOriginaleRed(PixelIX, PixelIY) = VlPixel
                MatriceOriginaleGreen(PixelIX, PixelIY) = VlPixel
                MatriceOriginaleBlue(PixelIX, PixelIY) = VlPixel
            Next PixelIY
        Next PixelIX
    End Sub

    '*********************************************************************************************
    '*                              TROVA ESTENSIONE FILES IMMAGINI*
    '*********************************************************************************************
    Public Function TrovaEstensioneFilesImmagini(ByVal InputFileLoc As String) As String
        ' If the given file exists, the general extension is returned unchanged, not the file's
        ' own. Otherwise the name root + .01 + program identifier is tried with .BMP, then .TIF,
        ' then .JPG, and the first that exists wins. If none exists, the user is told and an empty
        ' string is returned, which callers must check.
        Dim CurrentInputFileLoc As String = InputFileLoc
        Dim CurrentExtFilesImmagini As String = ExtGeneraleFilesImmagini
        If FileExists(CurrentInputFileLoc) Then
        Else
            CurrentExtFilesImmagini = ".BMP"
            CurrentInputFileLoc = PathFilesImmagini + "\" + RadiceNomeCaso + ".01" + IdentificativoProgramma + CurrentExtFilesImmagini
            If FileExists(CurrentInputFileLoc) Then
            Else
                CurrentExtFilesImmagini = ".TIF"
                CurrentInputFileLoc = PathFilesImmagini + "\" + RadiceNomeCaso + ".01" + IdentificativoProgramma + CurrentExtFilesImmagini
                If FileExists(CurrentInputFileLoc) Then
                Else
                    CurrentExtFilesImmagini = ".JPG"
                    CurrentInputFileLoc = PathFilesImmagini + "\" + RadiceNomeCaso + ".01" + IdentificativoProgramma + CurrentExtFilesImmagini
                    If FileExists(CurrentInputFileLoc) Then
                    Else
                        Beep()
                        MsgBox("Impossibile procedere perchè non esiste un file BMP, TIF O JPG con numerazione <01> !")
                        Return ""
                    End If
                End If
            End If
        End If
        Return CurrentExtFilesImmagini
    End Function

End Module
