Imports Microsoft.VisualBasic.ControlChars
Imports System.Text
Imports Microsoft.VisualBasic.Strings

Module ModCompr1
    ''' <summary>
    ''' Open-addressed hash table of 6577 slots, used only by the encoder, giving the code stored in
    ''' each slot; -1 marks an empty slot and ends a probe in Ttpr.
    ''' </summary>
    Dim ArrayCode() As Short
    ''' <summary>
    ''' Powers of two from 2^0 to 2^13, so PutCodeCompress can place a code at bit offset CurrentBit
    ''' by multiplying instead of shifting.
    ''' </summary>
    Dim Shift() As Integer
    ''' <summary>
    ''' The encoder indexes this and ArraySuffisso by hash slot, alongside ArrayCode. The decoder
    ''' indexes them directly by code number.
    ''' </summary>
    Dim ArrayPrefisso() As Short
    Dim ArraySuffisso() As Short
    ''' <summary>
    ''' Per-code count of how often an entry was reused since the last reorganization; RcTc and RcTe
    ''' keep only entries with a count above zero and reset the count to 0.
    ''' </summary>
    Dim Used() As Short

    Dim MaxCode As Short
    Dim StartCode As Short
    Dim CodeSize As Short
    Dim PuntatoreLettura As Integer
    Dim PuntatoreScrittura As Integer
    Dim StringaInput As String
    Dim StringaOutput As New StringBuilder
    Dim Suffix As Short
    Dim CurrentBit As Short
    Dim Prefix As Short
    Dim Char_Renamed As Integer
    Dim NewEntries As Short

    Dim PIL() As Short 'argomento di TTP e route, vettore prefissi ordinato
    Dim Si() As Short 'argomento route, vettore suffissi ordinato
    Dim Ui() As Integer 'Prefisso * 256 + Suffisso, argomento listatc
    Dim Pni() As Short 'argomento route, vettore propri indici
    Dim Ci() As Short 'serve per ricostruire i prefissi se > StartCode
    ''' <summary>
    ''' Maps a compacted entry index (the value stored in Ci) to its rank after sorting, so the new
    ''' code is StartCode plus that rank.
    ''' </summary>
    Dim Location() As Short
    Dim OutCode() As Short

    ''' <summary>
    ''' Powers holds 2^0 to 2^7 for shifting consumed bits off a byte, LongPowers holds 2^0 to 2^12
    ''' for placing a new byte above the bits already held, and Masks(n) = 2^n - 1 keeps the low n
    ''' bits.
    ''' </summary>
    Dim Powers() As Short
    Dim LongPowers() As Integer
    Dim Masks() As Short
    ''' <summary>
    ''' Bits of TempChar not yet consumed by GetCodeExpand; 0 means the next byte must be read
    ''' first.
    ''' </summary>
    Dim BitsLeft As Short

    Dim Code As Short
    Dim CurCode As Short
    Dim FinChar As Short
    Dim FreeCode As Short
    Dim InCode As Short
    Dim Iseg As Short
    Dim OldCode As Short
    Dim TempChar As Short
    Dim WorkCode As Integer

    ''' <summary>
    ''' Searches for the pair (Prefix, Suffix) by probing. Index returns either the matching slot
    ''' (Found = True) or the first empty slot (Found = False), which is where the encoder inserts
    ''' the new pair. The loop ends only on a match or an empty slot, so the table must keep at
    ''' least one slot at -1.
    ''' </summary>
    Public Sub Ttpr(ByRef Prefix As Short, ByRef Suffix As Short, ByRef Index As Short, ByRef Found As Boolean)
        ' Example: Prefix 65 and Suffix 66 give 16640 Xor 66 = 16706, and 16706 Mod 6577 = 3552.
        ' The probe step is then 6577 - 3552 = 3025.
        Index = (Prefix * 256 Xor Suffix) Mod 6577
        Dim Displacement As Short
        ' Slot 0 would give a step of 6577, which is a full cycle back to slot 0, so a step of 1
        ' is used instead.
        If Index = 0 Then
            Displacement = 1
        Else
            Displacement = 6577 - Index
        End If
        Do
            If ArrayCode(Index) = -1 Then
                Found = False
                Exit Do
            End If
            If ArrayPrefisso(Index) = Prefix And ArraySuffisso(Index) = Suffix Then
                Found = True
                Exit Do
            End If
            ' Stepping backwards wraps below zero by adding the table size, so Index stays within
            ' 0 to 6576.
            Index -= Displacement
            If Index < 0 Then
                Index += 6577
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Decoder counterpart of RcTc. It keeps the used entries, sorts them by prefix*4096+suffix,
    ''' renumbers them from StartCode in that order, and rewrites their prefix and suffix references
    ''' to the new numbers. It also renumbers OldCode.
    ''' </summary>
    Private Sub RcTe(ByRef NewEntries As Short)
        PIL = New Short(4095) {}
        Si = New Short(4095) {}
        Ui = New Integer(4095) {}
        Pni = New Short(4095) {}
        Ci = New Short(4095) {}
        Location = New Short(4095) {}

        Dim I As Short
        Dim I2 As Short = 0 'Indicatore per PIL, Si, Ui
        For I = StartCode To 4095
            If Used(I) > 0 Then
                Used(I) = 0
                Dim PRW As Short = ArrayPrefisso(I)
                Dim SUF As Short = ArraySuffisso(I)
                PIL(I2) = PRW
                Si(I2) = SUF
                ' Ui is the sort key. The suffix is always below 4096, so different pairs give
                ' different keys.
                Ui(I2) = PRW * 4096 + SUF
                Ci(I) = I2 'serve dopo per ricostruire i prefissi
                I2 += 1
            End If
        Next I
        I2 -= 1 'I2=NewEntries-1, cos'e' la procedura delle PNI
        Dim I1 As Short
        For I = 0 To I2
            Pni(I) = I 'l'inizializza
        Next I
        ' The sort starts with a gap of half the entry count and halves it after each pass. Each
        ' out-of-order pair is swapped and then moved back gap by gap while it is still smaller.
        ' The final pass uses a gap of 1, so Pni ends fully sorted by Ui.
        Dim gap As Short = (I2 + 1) \ 2
        Dim j As Short
        Dim Pos As Short
        Dim temp As Short 'solito algoritmo di ordinamento
        Do
            For I = 0 To I2 - gap
                If Ui(Pni(I)) > Ui(Pni(I + gap)) Then
                    temp = Pni(I)
                    Pni(I) = Pni(I + gap)
                    Pni(I + gap) = temp
                    j = I - gap
                    Pos = I
                    Do Until (j < 0)
                        If Ui(Pni(j)) > Ui(Pni(Pos)) Then
                            temp = Pni(j)
                            Pni(j) = Pni(Pos)
                            Pni(Pos) = temp
                            Pos = j
                            j = j - gap
                        Else
                            Exit Do
                        End If
                    Loop
                End If
            Next I
            gap = gap \ 2
        Loop While gap > 0
        ' Example: for keys 900, 300 and 600 at compact indices 0, 1 and 2, Pni becomes [1, 2, 0]
        ' and Location becomes [2, 0, 1]. The entry at compact index 0 therefore gets code
        ' StartCode+2 = 261.
        For I = 0 To I2
            Location(Pni(I)) = I
            'Indice associato al contenuto dell'array PNI
        Next I

        For I = 0 To I2 'aggiorna la codificazione
            I1 = Pni(I)
            Dim PRW As Short = PIL(I1)
            Dim SUF As Short = Si(I1)
            ' Codes below StartCode are bytes or control codes and are never renumbered. Higher
            ' codes pass through Ci (old code to compact index) and then Location (compact index
            ' to rank).
            If PRW >= StartCode Then PRW = StartCode + Location(Ci(PRW))
            If SUF >= StartCode Then SUF = StartCode + Location(Ci(SUF))
            ArrayPrefisso(I + StartCode) = PRW
            ArraySuffisso(I + StartCode) = SUF
        Next I

        ' OldCode is still needed to build the entry added by the next code, so it must follow the
        ' renumbering too.
        If OldCode >= StartCode Then OldCode = StartCode + Location(Ci(OldCode))
        NewEntries = I2 + 1 'esce con il numero di entrate
    End Sub

    ''' <summary>
    ''' Expands a stream of 9 to 12-bit LSB-first codes written by EncodeData1. Code 256 ends the
    ''' stream, 257 widens the code size by one bit, and 258 reorganizes the table. The first code
    ''' is always written out as a literal byte.
    ''' </summary>
    Public Function DecodeData1(ByRef Stringa As String) As String

        Dim OK As Boolean
        Dim Iseg As Short
        Dim I As Short
        Dim Lung As Integer
        Dim b As String

        ArrayPrefisso = New Short(25000) {}
        ArraySuffisso = New Short(25000) {}
        Used = New Short(25000) {}
        OutCode = New Short(4096) {}

        'INIZIALIZZAZIONE *************************************************
        VarsClear()
        Powers = New Short(7) {}
        LongPowers = New Integer(12) {}
        Masks = New Short(12) {}

        For I = 0 To 7
            Powers(I) = 2 ^ I
        Next I
        For I = 0 To 12
            LongPowers(I) = 2.0R ^ I
        Next I
        For I = 1 To 12
            Masks(I) = (2 ^ I) - 1
        Next I
        '**************************************************************************

        Lung = Len(Stringa)

        StringaInput = Stringa
        ' The output is preallocated as 200 times the input length in NUL characters.
        ' PuntatoreScrittura is the 1-based position of the next character, and the result is cut
        ' to PuntatoreScrittura-1 at the end.
        StringaOutput = New StringBuilder(New String(ChrW(0), Lung * 200), Lung * 200)
        PuntatoreScrittura = 1
        ' 256 to 258 are control codes, so new strings are numbered from 259 and the codes start
        ' at 9 bits.
        FreeCode = 259
        StartCode = 259 'INIZIA LA CODIFICA
        CodeSize = 9
        Code = GetCodeExpand()
        CurCode = Code
        OldCode = Code
        FinChar = Code
        PutByteExpand(FinChar)

        Do
            Code = GetCodeExpand() 'PRENDE IL VALORE CODICE LETTO
            Select Case Code
                Case &H100S
                    b = Left(StringaOutput.ToString(), PuntatoreScrittura - 1)
                    Exit Do
                ' The encoder sends 257 at the old width just before it widens its codes, so the
                ' decoder widens at the same point in the stream.
                Case &H101S
                    CodeSize += 1
                Case &H102S
                    RcTe(NewEntries)
                    FreeCode = NewEntries + StartCode
                    CodeSize = 9
                    ' A value above 4096 means no entry could be dropped. The table is then
                    ' emptied, and the stream restarts with a literal first code, as at the start.
                    If FreeCode > 4096 Then
                        FreeCode = StartCode
                        Code = GetCodeExpand()
                        CurCode = Code
                        OldCode = Code
                        FinChar = Code
                        PutByteExpand(FinChar)
                    Else
                        ' After a renumbering, OK makes the next code skip adding the pending
                        ' OldCode+FinChar entry.
                        OK = True
                    End If

                Case Else
                    CurCode = Code
                    InCode = Code
                    ' A code not yet defined can only be the entry about to be created. Its string
                    ' is OldCode's string followed by FinChar, so FinChar is pushed first and
                    ' comes out last.
                    If Code >= FreeCode Then
                        Used(Code) = Used(Code) + 1
                        CurCode = OldCode
                        OutCode(Iseg) = FinChar
                        Iseg += 1
                    End If
                    ' The prefix chain is walked back to a byte value, collecting suffixes in
                    ' reverse order and counting each code passed through as used.
                    If CurCode >= StartCode Then
                        Do
                            Used(CurCode) = Used(CurCode) + 1
                            OutCode(Iseg) = ArraySuffisso(CurCode)
                            Iseg += 1
                            CurCode = ArrayPrefisso(CurCode)
                        Loop While CurCode > 255
                    End If
                    FinChar = CurCode
                    OutCode(Iseg) = FinChar
                    ' OutCode holds the string last-to-first, so it is written out in reverse
                    ' order.
                    For I = Iseg To 0 Step -1
                        PutByteExpand(OutCode(I))
                    Next I
                    Iseg = 0
                    If OK Then
                        OK = False
                    Else
                        ArrayPrefisso(FreeCode) = OldCode
                        ArraySuffisso(FreeCode) = FinChar
                        FreeCode += 1
                    End If

                    OldCode = InCode
            End Select
        Loop
        DecodeData1 = b
    End Function

    ''' <summary>
    ''' Writes a code below 256 as one character at the current output position.
    ''' </summary>
    Private Sub PutByteExpand(ByRef A As Short)
        StringaOutput.Chars(PuntatoreScrittura - 1) = Chr(A)
        PuntatoreScrittura += 1
    End Sub

    ''' <summary>
    ''' Reads the next CodeSize bits, LSB first. Example at 9 bits with BitsLeft 0: byte b1 is read,
    ''' then b2 is added above it at bit 8, BitsLeft ends at 16-9=7, and the low 9 bits are
    ''' returned. The next call starts from b2 \ 2.
    ''' </summary>
    Private Function GetCodeExpand() As Short
        On Error GoTo L0
        If BitsLeft = 0 Then
            PuntatoreLettura += 1
            TempChar = Asc(StringaInput.Substring(PuntatoreLettura - 1, 1))
            BitsLeft = 8
        End If
        ' Drops the 8-BitsLeft low bits of TempChar that were already returned.
        WorkCode = TempChar \ Powers(8 - BitsLeft)
        Do While CodeSize > BitsLeft
            PuntatoreLettura += 1
            TempChar = Asc(StringaInput.Substring(PuntatoreLettura - 1, 1))
            WorkCode = WorkCode Or TempChar * LongPowers(BitsLeft)
            BitsLeft += 8
        Loop
        BitsLeft -= CodeSize
        Return WorkCode And Masks(CodeSize)
L0:
        ' Reading past the end of the input raises error 5. It is treated as end-of-data code 256,
        ' with PuntatoreScrittura either set to 16001 (so the result is at most 16000 characters)
        ' or advanced by 2, depending on BloccoFinale.
        If Err.Number = 5 Then
            If Not BloccoFinale Then
                PuntatoreScrittura = 16001
            Else
                PuntatoreScrittura += 2
            End If
            Return 256
        End If
        ModKey.TerminateErrorA(Err, 38)
    End Function

    ''' <summary>
    ''' Encoder counterpart of RcTe. It scans the hash table instead of the code arrays, then
    ''' empties the table and reinserts the kept pairs under their new codes. The new codes are
    ''' numbered from StartCode in prefix*4096+suffix order.
    ''' </summary>
    Public Sub RcTc(ByRef NewEntries As Short)
        PIL = New Short(4095) {}
        Si = New Short(4095) {}
        Ui = New Integer(4095) {}
        Pni = New Short(4095) {}
        Ci = New Short(4095) {}
        Location = New Short(4095) {}

        Dim I As Short
        Dim I2 As Short = 0 'Indicatore per PIL, Si, Ui
        For I = 0 To 6576 'scandisce il hash table
            Dim K As Short = ArrayCode(I) 'Index Code
            If K <> -1 Then
                If Used(K) > 0 Then
                    Used(K) = 0
                    Dim PRW As Short = ArrayPrefisso(I)
                    Dim SUF As Short = ArraySuffisso(I)
                    PIL(I2) = PRW
                    Si(I2) = SUF
                    Ui(I2) = PRW * 4096 + SUF
                    ' Ci is indexed by the old code K, not by the hash slot, because prefix and
                    ' suffix values refer to codes.
                    Ci(K) = I2
                    I2 += 1
                End If
            End If
        Next I


        I2 -= 1 'I2=NewEntries-1, cos'e' la procedura delle PNI
        Dim temp As Short
        Dim j As Short
        Dim Pos As Short
        For I = 0 To I2
            Pni(I) = I 'l'inizializza
        Next I
        Dim gap As Short = (I2 + 1) \ 2

        Do 'solito algoritmo di ordinamento...
            For I = 0 To I2 - gap
                If Ui(Pni(I)) > Ui(Pni(I + gap)) Then
                    temp = Pni(I)
                    Pni(I) = Pni(I + gap)
                    Pni(I + gap) = temp
                    j = I - gap
                    Pos = I
                    Do Until (j < 0)
                        If Ui(Pni(j)) > Ui(Pni(Pos)) Then
                            temp = Pni(j)
                            Pni(j) = Pni(Pos)
                            Pni(Pos) = temp
                            Pos = j
                            j = j - gap
                        Else
                            Exit Do
                        End If
                    Loop
                End If
            Next I

            gap = gap \ 2
        Loop While gap > 0

        ' Every slot is set empty before the kept pairs are reinserted, because their new keys
        ' hash to different slots.
        For I = 0 To I2
            Location(Pni(I)) = I 'indice associato al contenuto dell'array PNI
        Next I
        'azzera AC,PR,SU
        For I = 0 To 6576
            ArrayPrefisso(I) = -1
            ArraySuffisso(I) = -1
            ArrayCode(I) = -1
        Next I

        For I = 0 To I2 'per prendere i prefissi della stringa PIL corretti devo aggiungere sempre il codice StartCode, in quanto i valori piu' piccoli NON vengono memorizzati....
            Dim J1 As Short = Pni(I)
            Dim PRW As Short = PIL(J1)
            Dim SUF As Short = Si(J1)
            If PRW >= StartCode Then PRW = StartCode + Location(Ci(PRW))
            If SUF >= StartCode Then SUF = StartCode + Location(Ci(SUF))
            Dim index As Short

            ' per scrivere nella hash table ARC
            Call Ttpr(PRW, SUF, index, False)
            ' The table was just emptied, so Ttpr returns a free slot here.
            ArrayPrefisso(index) = PRW
            ArraySuffisso(index) = SUF
            ArrayCode(index) = I + StartCode
        Next I

        NewEntries = I2 + 1 'esce con il numero di entrate
    End Sub

    'COMPRESSIONE DEI DATI *******************************************************
    Public Function EncodeData1(ByRef Stringa As String) As String

        ' Compresses Stringa into LZW codes of 9 to 12 bits. Each new pair is stored in the hash
        ' table under code Free. When Free passes 4096, code 258 is sent and the table is
        ' reorganized through RcTc.
        Dim b As String
        Dim I As Short
        Dim Errore As Boolean
        Dim Index As Short
        Dim Iseg As Integer
        Dim Free As Short
        Dim HighCode, Limite As Integer

        ArrayCode = New Short(25000) {}
        Shift = New Integer(13) {}
        ArrayPrefisso = New Short(25000) {}
        ArraySuffisso = New Short(25000) {}
        Used = New Short(25000) {}

        '**************************************************************************
        VarsClear()
        Shift(0) = 1
        Shift(1) = 2
        Shift(2) = 4
        Shift(3) = 8
        Shift(4) = 16
        Shift(5) = 32
        Shift(6) = 64
        Shift(7) = 128
        Shift(8) = 256
        Shift(9) = 512
        Shift(10) = 1024
        Shift(11) = 2048
        Shift(12) = 4096
        Shift(13) = 8192
        Limite = Len(Stringa)
        StringaInput = Stringa
        ' The output is preallocated as 30 times the input length. PutCodeCompress writes at
        ' PuntatoreScrittura.
        StringaOutput = New StringBuilder(New String(ChrW(0), Limite * 30), Limite * 30)
        'memorizza la stringa da codificare

        PuntatoreScrittura = 1 'PuntatoreScrittura prende il puntatore della
        'destinazione a 1

        Iseg = 2

        'AZZERA I NUOVI VETTORI GLOBALI AL,PR,SU AL=-1 -> VUOTO
        Free = 259
        StartCode = Free
        ' MaxCode is the first code that does not fit in CodeSize bits: 512 for 9 bits.
        MaxCode = 512
        CodeSize = 9
        CurrentBit = 0 'ALLOCAZIONE REGISTRO DI SPOSTAMENTO
        Char_Renamed = 0
        For I = 0 To 6576 : ArrayPrefisso(I) = -1 : ArraySuffisso(I) = -1 : ArrayCode(I) = -1 : Next I

        ' Iseg, starting at 2, is the position of the next character to read, so input of length 1
        ' goes straight to the end branch.
        Prefix = GetByteCompress()
        Do
            'PRENDE I PRIMI DUE CARATTERI
            Do
                ' At the end of the input, the last prefix is sent after any needed widening,
                ' followed by 256. The two zero codes flush the final partial byte out of
                ' Char_Renamed.
                If Iseg > Limite Then
                    If Prefix >= MaxCode And CodeSize < 12 Then
                        HighCode = 257
                        PutCodeCompress(HighCode)
                        MaxCode = 2 * MaxCode
                        CodeSize += 1
                    ElseIf Prefix >= MaxCode Then
                        Call ErrorMessage()
                        ModKey.TerminateErrorB(99902, 39)
                        b = ""
                        Return b
                    End If
                    HighCode = Prefix
                    PutCodeCompress(HighCode)
                    HighCode = 256
                    PutCodeCompress(HighCode)
                    HighCode = 0
                    PutCodeCompress(HighCode)
                    HighCode = 0
                    PutCodeCompress(HighCode)

                    b = StringaOutput.ToString()
                    b = Left(b, PuntatoreScrittura - 1)
                    Return b
                End If

                ' The inner loop extends Prefix while (Prefix, Suffix) is already in the table,
                ' counting each reuse in Used.
                Suffix = GetByteCompress()
                Iseg += 1
                Call Ttpr(Prefix, Suffix, Index, Errore)
                If Errore Then
                    Prefix = ArrayCode(Index)
                    Used(Prefix) += 1
                End If
            Loop While Errore

            ' 257 is sent at the current width before widening, which matches the decoder's
            ' handling of code 257.
            While Prefix >= MaxCode And CodeSize < 12
                HighCode = 257
                PutCodeCompress(HighCode)
                MaxCode = 2 * MaxCode
                CodeSize += 1
            End While

            HighCode = Prefix
            PutCodeCompress(HighCode)
            ' Index is the empty slot returned by the failed Ttpr probe.
            ArrayPrefisso(Index) = Prefix
            ArraySuffisso(Index) = Suffix
            ArrayCode(Index) = Free
            Prefix = Suffix
            Free += 1

            If Free > 4096 Then
                HighCode = 258
                PutCodeCompress(HighCode)
                Call RcTc(NewEntries)

                ' Free above 4096 means every entry was kept. The table is then emptied, as the
                ' decoder also does on code 258.
                Free = NewEntries + StartCode

                If Free > 4096 Then
                    For I = 0 To 6576 : ArrayPrefisso(I) = -1 : ArraySuffisso(I) = -1 : ArrayCode(I) = -1 : Next I
                    Free = StartCode
                End If
                CodeSize = 9
                MaxCode = 512 'AZZERA LE FREQUENZE
            End If
        Loop
    End Function

    ''' <summary>
    ''' Resets the module-level state shared by EncodeData1, DecodeData1 and their bit readers and
    ''' writers, so both start from position 0 with no pending bits.
    ''' </summary>
    Public Sub VarsClear()
        BitsLeft = 0
        Code = 0
        CodeSize = 0
        CurrentBit = 0
        Char_Renamed = 0
        CurCode = 0
        FinChar = 0
        FreeCode = 0
        InCode = 0
        Iseg = 0
        MaxCode = 0
        NewEntries = 0
        OldCode = 0
        Prefix = 0
        PuntatoreLettura = 0
        PuntatoreScrittura = 0
        StartCode = 0
        Suffix = 0
        TempChar = 0
        WorkCode = 0
    End Sub

    Public Sub ErrorMessage()
        MsgBox("Sorry, an error has occurred ! Add or remove some files, and then retry!", MsgBoxStyle.Critical, "")
    End Sub

    ''' <summary>
    ''' Advances PuntatoreLettura and returns the character code at that 1-based position.
    ''' </summary>
    Public Function GetByteCompress() As Short
        PuntatoreLettura += 1
        Return Asc(Mid(StringaInput, PuntatoreLettura, 1))
    End Function

    ''' <summary>
    ''' Appends A to the bit accumulator at bit CurrentBit and writes out each completed byte.
    ''' Example: with CurrentBit 0, code 300 and CodeSize 9, the byte 44 is written, and
    ''' Char_Renamed 1 and CurrentBit 1 remain.
    ''' </summary>
    Public Sub PutCodeCompress(ByRef A As Short)
        Char_Renamed += A * Shift(CurrentBit)
        CurrentBit += CodeSize
        Do While (CurrentBit > 7)
            StringaOutput.Chars(PuntatoreScrittura - 1) = Chr(Char_Renamed And 255)
            PuntatoreScrittura += 1
            Char_Renamed \= 256
            CurrentBit -= 8
        Loop
    End Sub
End Module
