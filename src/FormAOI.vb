' Shows the image named by NomeImmagineContatoreAutomatico, scaled to fit beside GroupBoxAOI, and
' lets the user draw, delete and retype closed outlines (A.O.I.s) over it. The outlines are stored
' in MemoXAOI/MemoYAOI in full-image pixels, with their counts in NumeroPuntiAOI. Drawing is
' switched on and off by Button8_Click, which a plain right press also reaches. Points come from
' left drags through MyMouseMoveManagementFormAOI or from Ctrl+left clicks through
' AggiungeUnPuntoallAOI, and both close the outline when a point returns near the first one, pass
' it through CompletaPuntiAOIFormAOI and redraw. AOIs listed in PosizioneAOIAzzeranteFormAOI are
' clearing ones; the form edits that list locally and Button2_Click writes it back before closing.
' TracciaTutteLeAOIFormAOI reloads the image file on every call, so strokes drawn since the last
' call vanish and only the stored outlines and numbers are repainted.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class FormAOI

    ''' <summary>
    ''' Number of used entries in PosizioneAOIAzzeranteFormAOI; every loop reads the list from index
    ''' 1 up to this count, and index 0 is never used.
    ''' </summary>
    Dim NumeroAOIAzzerantiFormAOI As Short
    ''' <summary>
    ''' AOI numbers of the clearing AOIs, matching the first index of MemoXAOI, kept in no
    ''' particular order; 0 marks an emptied slot, and -99 appears only briefly while an entry is
    ''' being removed.
    ''' </summary>
    Dim PosizioneAOIAzzeranteFormAOI() As Short
    ''' <summary>
    ''' True while the outline being drawn is a clearing one. It picks the pen colour for live
    ''' strokes and, when the outline closes, makes ContaAOI be appended to the clearing list. Set
    ''' from the FormChooseNew reply in Button8_Click.
    ''' </summary>
    Dim FlagTracciaAOIAzzerante As Boolean = False
    ''' <summary>
    ''' Bitmap shown in ImmagineAOI and drawn on in memory; TracciaTutteLeAOIFormAOI replaces it
    ''' with a fresh load of the image file, which discards every stroke drawn on the previous one.
    ''' </summary>
    Dim BitmapFormAOI As Bitmap

    ''' <summary>
    ''' Full image size and displayed size. Mouse positions on ImmagineAOI are in displayed pixels
    ''' and are multiplied by Iniziale/Ridotta before storing, so stored points are in full-image
    ''' pixels: with a 2000-pixel-wide image shown 1000 wide, a click at x = 301 is stored as 602.
    ''' </summary>
    Private AltezzaInizialeImmagineFormAOI As Integer
    Private LarghezzaInizialeImmagineFormAOI As Integer
    Private AltezzaRidottaImmagineFormAOI As Integer
    Private LarghezzaRidottaImmagineFormAOI As Integer
    ''' <summary>
    ''' Set to 1 on every call of MyMouseMoveManagementFormAOI and raised to 2 by
    ''' ImmagineAOI_MouseMove when that call has just closed an outline.
    ''' </summary>
    Private FlagPassaggioMyMouseMoveManagementFormAOI As Integer = 0



#Region "FormAOI_Load"

    Private Sub FormAOI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Contatore As Integer
        Dim FattoreProporzionalita As Double
        Dim AltezzaTmp As Integer
        Dim LarghezzaTmp As Integer
        Dim AreaClientSetupLibera As Integer
        Dim LarghezzaAreaClientSetupLibera As Integer

        ' The form is maximised and kept on top; the wait cursor stays until the first full redraw
        ' is done.
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        TopMost = True

        '------------------------------------------
        BitmapFormAOI = New Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
        '------------------------------------------

        AltezzaTmp = BitmapFormAOI.Height
        LarghezzaTmp = BitmapFormAOI.Width
        ' Free area for the image: the full client height, and the client width less the width of
        ' GroupBoxAOI, which is later placed at the right edge.
        AreaClientSetupLibera = ClientSize.Height
        LarghezzaAreaClientSetupLibera = ClientSize.Width - GroupBoxAOI.Width

        ' Drawing always starts off when the form opens, whatever state the shared flag was left
        ' in.
        FlagSelezioneAOIInCorso = False

        Button8.Text = "Drawing (Off)"
        Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        LarghezzaInizialeImmagineFormAOI = BitmapFormAOI.Width
        AltezzaInizialeImmagineFormAOI = BitmapFormAOI.Height

        ' Four cases by which side exceeds the free area. A side that does not fit is reduced to
        ' the free size and the other follows the bitmap's aspect ratio; an image that fits keeps
        ' its own size and is never enlarged.
        If (AltezzaTmp <= AreaClientSetupLibera And LarghezzaTmp <= LarghezzaAreaClientSetupLibera) Then
            AltezzaRidottaImmagineFormAOI = AltezzaInizialeImmagineFormAOI
            LarghezzaRidottaImmagineFormAOI = LarghezzaInizialeImmagineFormAOI
        ElseIf (AltezzaTmp <= AreaClientSetupLibera And LarghezzaTmp > LarghezzaAreaClientSetupLibera) Then
            ' Only the width is too large, e.g. 1200x600 in a 1000x900 area gives 1000x500.
            FattoreProporzionalita = BitmapFormAOI.Height / BitmapFormAOI.Width
            LarghezzaRidottaImmagineFormAOI = LarghezzaAreaClientSetupLibera
            AltezzaRidottaImmagineFormAOI = LarghezzaRidottaImmagineFormAOI * FattoreProporzionalita
        ElseIf (AltezzaTmp > AreaClientSetupLibera And LarghezzaTmp <= LarghezzaAreaClientSetupLibera) Then
            ' Only the height is too large, e.g. 600x1200 in a 1000x900 area gives 450x900.
            FattoreProporzionalita = BitmapFormAOI.Width / BitmapFormAOI.Height
            AltezzaRidottaImmagineFormAOI = AreaClientSetupLibera
            LarghezzaRidottaImmagineFormAOI = AltezzaRidottaImmagineFormAOI * FattoreProporzionalita
        ElseIf (AltezzaTmp > AreaClientSetupLibera And LarghezzaTmp > LarghezzaAreaClientSetupLibera) Then
            ' The height fills the free area when the bitmap is no wider, in proportion, than it.
            If (BitmapFormAOI.Width / BitmapFormAOI.Height <= LarghezzaAreaClientSetupLibera / AreaClientSetupLibera) Then
                ' E.g. 1200x1600 in a 1000x900 area: 0.75 <= 1.11, so the height is 900 and the
                ' width 675.
                FattoreProporzionalita = BitmapFormAOI.Width / BitmapFormAOI.Height
                AltezzaRidottaImmagineFormAOI = AreaClientSetupLibera
                LarghezzaRidottaImmagineFormAOI = AltezzaRidottaImmagineFormAOI * FattoreProporzionalita
            Else
                ' Otherwise the width fills the area: 1600x1200 in 1000x900 has 1.33 > 1.11, so
                ' the width is 1000 and the height 750.
                FattoreProporzionalita = BitmapFormAOI.Height / BitmapFormAOI.Width
                LarghezzaRidottaImmagineFormAOI = LarghezzaAreaClientSetupLibera
                AltezzaRidottaImmagineFormAOI = LarghezzaRidottaImmagineFormAOI * FattoreProporzionalita
            End If
        End If

        ImmagineAOI.Width = LarghezzaRidottaImmagineFormAOI
        ImmagineAOI.Height = AltezzaRidottaImmagineFormAOI

        ' Centred horizontally when narrower than the free area; e.g. width 675 in 1000 gives Left
        ' = 162, since 162.5 is rounded to even on conversion.
        If (LarghezzaRidottaImmagineFormAOI < LarghezzaAreaClientSetupLibera) Then
            ImmagineAOI.Left = (LarghezzaAreaClientSetupLibera - LarghezzaRidottaImmagineFormAOI) / 2
        Else
            ImmagineAOI.Left = 0
        End If

        ' Centred vertically likewise, e.g. height 750 in 900 gives Top = 75. When the image fills
        ' the height it sits 7 pixels down, and the GroupBox, placed 7 pixels above the image,
        ' then lands on the top edge.
        If (AltezzaRidottaImmagineFormAOI < AreaClientSetupLibera) Then
            ImmagineAOI.Top = (AreaClientSetupLibera - AltezzaRidottaImmagineFormAOI) / 2
        Else
            ImmagineAOI.Top = 7
        End If

        ImmagineAOI.Image = BitmapFormAOI

        ' The caption reflects the mode in FlagTipoAOIAttiva; values other than 0 and 1 leave the
        ' caption as it was.
        Select Case FlagTipoAOIAttiva
            Case 0
                GroupBoxAOI.Text = "A.O.I. (Excl.)"
            Case 1
                GroupBoxAOI.Text = "A.O.I. (Incl.)"
        End Select

        Label4.Text = Trim$(Str$(ContaAOI))

        ' Delete is offered only when at least one AOI exists.
        If (ContaAOI = 0) Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If

        SettaColoriForm()

        GroupBoxAOI.Top = ImmagineAOI.Top - 7
        GroupBoxAOI.Left = ClientSize.Width - GroupBoxAOI.Width

        ' Working copies of the clearing count and list; this form edits these fields, and
        ' Button2_Click writes the list back to PosizioneAOIAzzerante.
        NumeroAOIAzzerantiFormAOI = NumeroAOIAzzeranti
        ReDim PosizioneAOIAzzeranteFormAOI(64)
        PosizioneAOIAzzeranteFormAOI = PosizioneAOIAzzerante

        TracciaTutteLeAOIFormAOI()

        ' Assigned here because the redraw returns without assigning the reloaded bitmap when
        ' there are no AOIs.
        ImmagineAOI.Image = BitmapFormAOI

        Cursor = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region "Button2_Click"

    ''' <summary>
    ''' Closes the form. It first recounts NumeroAOIAzzeranti as the nonzero entries among slots 1
    ''' to ContaAOI (e.g. list {3, 1, 0, 0} with four AOIs counts 2) and writes the working list
    ''' back. With no AOIs left, SvuotaRidimensionaAOI runs before closing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Contatore As Integer

        FlagSelezioneAOIInCorso = False

        NumeroAOIAzzeranti = 0

        If (ContaAOI > 0) Then
            For Contatore = 1 To ContaAOI
                If (PosizioneAOIAzzeranteFormAOI(Contatore) <> 0) Then
                    NumeroAOIAzzeranti = NumeroAOIAzzeranti + 1
                End If
            Next Contatore
        End If

        '-----------------------------------------------------
        PosizioneAOIAzzerante = PosizioneAOIAzzeranteFormAOI
        '-----------------------------------------------------
        If (ContaAOI = 0) Then
            SvuotaRidimensionaAOI()
        End If

        Close()

    End Sub

#End Region

    ''' <summary>
    ''' Toggles drawing. Turning it on asks FormChooseNew for the kind of AOI and reserves slot
    ''' ContaAOI + 1 for the new outline at once; turning it off drops that slot, so an unfinished
    ''' outline is discarded. Both ways end with a full redraw that wipes any live strokes.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click

        Dim z As Short
        Dim It As Short

        ' Every start or stop begins the point list afresh, including when the choice dialog is
        ' cancelled.
        ContatorePuntiNellaLinea = 0

        If (FlagSelezioneAOIInCorso = False) Then

            ' The reply comes back in FlagReturnFormChooseNew: 1 normal, 2 clearing, 3 cancel with
            ' nothing else changed. Any other value keeps the previous FlagTracciaAOIAzzerante and
            ' goes on to start drawing.
            FlagTipoFormChooseNew = 2
            Dim FormObj As Form = New FormChooseNew()
            FormObj.ShowDialog()

            Select Case FlagReturnFormChooseNew
                Case 1
                    FlagTracciaAOIAzzerante = False
                Case 2
                    FlagTracciaAOIAzzerante = True
                Case 3
                    Exit Sub
            End Select

            ' The new AOI's number is fixed now, so both point handlers write to
            ' MemoXAOI(ContaAOI, ...) from the first point on.
            z = ContaAOI + 1

            FlagSelezioneAOIInCorso = True

            Button8.Text = "Drawing (On)"
            Button8.BackColor = MyColoreGialloChiaro
            Button8.ForeColor = Color.Black

            ' Delete and OK stay disabled until drawing is turned off here or the outline closes;
            ' both closing paths enable them again.
            Button9.Enabled = False
            Button2.Enabled = False
            Cursor = System.Windows.Forms.Cursors.Cross

        Else

            ' Reached only while an outline is still open, because both closing paths clear
            ' FlagSelezioneAOIInCorso. Zeroing the reserved slot's count and stepping ContaAOI
            ' back drops the partial outline.
            NumeroPuntiAOI(ContaAOI) = 0

            z = ContaAOI - 1

            FlagSelezioneAOIInCorso = False

            Button8.Text = "Drawing (Off)"
            Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
            Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

            Button9.Enabled = True
            Button2.Enabled = True
            Cursor = System.Windows.Forms.Cursors.Default

        End If

        ' With no AOIs left, e.g. after cancelling the very first outline, delete is disabled
        ' again, overriding the enable above.
        If (z = 0) Then
            Button9.Enabled = False
        End If

        Label4.Text = Trim$(Str$(z))

        ContaAOI = z

        ' The redraw reloads the image, so the strokes of a discarded outline vanish.
        TracciaTutteLeAOIFormAOI()

        ImmagineAOI.Image = BitmapFormAOI

    End Sub

#Region "Button9_Click"

    ''' <summary>
    ''' Deletes one AOI by number, or all of them with 0, asking through MyInputBox with the last
    ''' AOI number as the default. Deleting one moves the later AOIs down a number, both in the
    ''' point arrays and in the clearing list, then saves through SaveImageData(0). Apart from the
    ''' early exits, it ends by refreshing the caption, the counter and the picture.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim h As Short
        Dim z As Short
        Dim It As Short
        Dim Flag As Short
        Dim StringaFinestra As String
        Dim TmpInt As Short

        If (ContaAOI = 0) Then
            Beep()
            Exit Sub
        End If

        If (ContaAOI = 1) Then
            MIBLabel = "Enter n° of A.O.I. to delete"
        Else
            MIBLabel = "Enter n° of A.O.I. to delete (0 = delete all)"
        End If

        ' MIBLabel and MIBDefValue feed the input box and MIBOutputValue carries the reply; an
        ' empty reply deletes nothing.
        MIBDefValue = Trim$(Str$(ContaAOI))

        Dim FormObj = New MyInputBox()
        FormObj.ShowDialog()
        StringaFinestra = MIBOutputValue

        If (StringaFinestra <> "") Then

            ' Replies longer than three characters after trimming are refused with a beep, and
            ' nothing is refreshed.
            If (Len(Trim$(StringaFinestra)) > 3) Then
                Beep()
                Exit Sub
            End If

            h = MyVal(StringaFinestra)

            ' 0 clears every AOI through SvuotaRidimensionaAOI, even when only one exists; numbers
            ' outside 1..ContaAOI only beep.
            If (h = 0) Then
                Button9.Enabled = False
                SvuotaRidimensionaAOI()
            ElseIf (h >= 1 And h <= ContaAOI) Then
                ' With a single AOI, deleting it is the same as deleting all.
                If (ContaAOI = 1) Then
                    Button9.Enabled = False
                    SvuotaRidimensionaAOI()
                ElseIf (ContaAOI > 1) Then
                    ' h leaves the clearing list first; a list of one entry equal to h is simply
                    ' emptied.
                    If (NumeroAOIAzzerantiFormAOI = 1 And PosizioneAOIAzzeranteFormAOI(1) = h) Then
                        PosizioneAOIAzzeranteFormAOI(1) = 0
                        NumeroAOIAzzerantiFormAOI = 0
                    End If

                    ' Removal without keeping order. The entry for h is marked -99 and overwritten
                    ' by the last entry, whose slot is emptied, and the count then drops by one.
                    ' For example, {2,5,7} with h=5 becomes {2,-99,7}, then {2,7,0}, and with
                    ' count 2 reads {2,7}.
                    If (NumeroAOIAzzerantiFormAOI > 1) Then
                        For z = 1 To NumeroAOIAzzerantiFormAOI
                            If (PosizioneAOIAzzeranteFormAOI(z) = h) Then
                                PosizioneAOIAzzeranteFormAOI(z) = -99
                            End If
                        Next z

                        ' The For bound is fixed when the loop starts, so lowering the count
                        ' inside does not shorten the scan; the vacated last slot then holds 0 and
                        ' is never matched.
                        For z = 1 To NumeroAOIAzzerantiFormAOI
                            If (PosizioneAOIAzzeranteFormAOI(z) = -99) Then
                                PosizioneAOIAzzeranteFormAOI(z) = PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI)
                                PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI) = 0
                                NumeroAOIAzzerantiFormAOI = NumeroAOIAzzerantiFormAOI - 1
                            End If
                        Next z
                    End If

                    ' Shifts AOIs h+1..ContaAOI down one slot, copying only the points each uses;
                    ' e.g. with four AOIs and h = 2, slot 2 gets AOI 3 and slot 3 gets AOI 4.
                    ' Older points beyond a slot's new count stay in the array, but every loop
                    ' here stops at NumeroPuntiAOI.
                    For z = h To ContaAOI - 1
                        For It = 1 To NumeroPuntiAOI(z + 1)
                            MemoXAOI(z, It) = MemoXAOI(z + 1, It)
                            MemoYAOI(z, It) = MemoYAOI(z + 1, It)
                        Next It
                        NumeroPuntiAOI(z) = NumeroPuntiAOI(z + 1)
                    Next z

                    ' The last slot is emptied and ContaAOI shrinks. Clearing entries above h are
                    ' then lowered by one so they still name the same outlines, e.g. {4} becomes
                    ' {3}.
                    NumeroPuntiAOI(ContaAOI) = 0

                    ContaAOI = ContaAOI - 1
                    For z = 1 To NumeroAOIAzzerantiFormAOI
                        If (PosizioneAOIAzzeranteFormAOI(z) > h) Then
                            PosizioneAOIAzzeranteFormAOI(z) = PosizioneAOIAzzeranteFormAOI(z) - 1
                        End If
                    Next z

                End If

                ' The flag is set on both sides of SaveImageData(0), so it is True afterwards
                ' whatever the call leaves in it.
                FlagJumpLetturaParteInizialeFile = True
                SaveImageData(0)
                FlagJumpLetturaParteInizialeFile = True
                '---------------------------------------------------------------
                Application.DoEvents()

            Else
                Beep()
            End If

        End If

        ' This refresh also runs after an empty reply or an out-of-range number.
        Select Case FlagTipoAOIAttiva
            Case 0
                GroupBoxAOI.Text = "A.O.I. (Excl.)"
            Case 1
                GroupBoxAOI.Text = "A.O.I. (Incl.)"
        End Select

        Label4.Text = Trim$(Str$(ContaAOI))

        If (ContaAOI = 0) Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If

        ' The redraw from the reloaded image removes deleted outlines and shows the renumbered
        ' ones with their new numbers.
        TracciaTutteLeAOIFormAOI()

        ImmagineAOI.Image = BitmapFormAOI

        '-------------------------------------------
        Application.DoEvents()
        '-------------------------------------------

        ImmagineAOI.Focus()

    End Sub

#End Region

#Region "ImmagineAOI_MouseDown"

    ''' <summary>
    ''' Dividing e.Button by &amp;H100000 maps MouseButtons.Left, Right and Middle to 1, 2 and 4. A
    ''' right press without Alt or Ctrl toggles drawing exactly as Button8 does, both to start an
    ''' outline and to abandon one.
    ''' </summary>
    Private Sub ImmagineAOI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineAOI.MouseDown

        Dim Button As Short = CShort(e.Button \ &H100000)

        ' Called first because AltPress, CtrlPress and ShiftPress are read right after it.
        VerificaPressioneShiftAltCtrl()
        '-------------------------------------------
        Application.DoEvents()
        '-------------------------------------------

        If (Button = 2 And Not AltPress And Not CtrlPress) Then
            Button8_Click(sender, New System.EventArgs())
            Exit Sub
        End If


    End Sub

#End Region

#Region "ImmagineAOI_MouseClick"

    ''' <summary>
    ''' A left click with neither Alt nor Ctrl, when not drawing, offers to switch the type of the
    ''' AOI under the pointer; Ctrl+left while drawing adds a corner point. Plain left drags are
    ''' handled by ImmagineAOI_MouseMove instead.
    ''' </summary>
    Private Sub ImmagineAOI_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineAOI.MouseClick

        Dim Scal As Boolean
        Dim Button As Short = CShort(e.Button \ &H100000)
        ' Displayed-pixel positions, converted to full-image pixels by the routines they are
        ' passed to.
        Dim X As Short = e.X
        Dim Y As Short = e.Y

        VerificaPressioneShiftAltCtrl()
        '-------------------------------------------
        Application.DoEvents()
        '-------------------------------------------
        If (Button = 1 And Not AltPress And Not CtrlPress And Not FlagSelezioneAOIInCorso) Then
            IdentificaAOISelezionata(X, Y)
        End If

        If (Button = 1 And Not AltPress And CtrlPress And FlagSelezioneAOIInCorso) Then
            Scal = AggiungeUnPuntoallAOI(X, Y)
            Exit Sub
        End If

    End Sub

#End Region

#Region "AggiungeUnPuntoallAOI"

    ''' <summary>
    ''' Adds one clicked corner to the outline in slot ContaAOI: it converts the point to full-image
    ''' pixels, marks it with a small diamond, joins it to the previous point and stores it. From
    ''' the fourth point on it closes the outline if the point lies within DistanzaChiusuraCerchio
    ''' of the first, and it returns True only then.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2202:Non eliminare gli oggetti più volte")>
    Private Function AggiungeUnPuntoallAOI(ByVal XAttuale As Short, ByVal YAttuale As Short) As Boolean

        AggiungeUnPuntoallAOI = False

        ' E.g. a 2000x1500 image shown at 800x600 turns click (400, 300) into (1000, 750); the
        ' Double product is rounded back into the Short parameter.
        XAttuale = XAttuale * LarghezzaInizialeImmagineFormAOI / LarghezzaRidottaImmagineFormAOI
        YAttuale = YAttuale * AltezzaInizialeImmagineFormAOI / AltezzaRidottaImmagineFormAOI

        ' ContatorePuntiNellaLinea is this point's index within the outline; it was reset to 0
        ' when drawing started.
        ContatorePuntiNellaLinea = ContatorePuntiNellaLinea + 1

        '----------------------------------------------------------------
        Dim GraphicsOggetto As Graphics = Graphics.FromImage(BitmapFormAOI)
        '----------------------------------------------------------------
        Dim penna_di_disegnoAOI As Pen
        Dim puntiAOI(3) As Point

        '--------------------------------------------------------------------------------------
        If Not FlagTracciaAOIAzzerante Then
            ' The pen colour follows the outline's kind. Width 4 is thicker than the width-2 pens
            ' of the full redraw, which replaces these strokes when the outline closes.
            penna_di_disegnoAOI = New Pen(ColoreBordoAOINormali, 4.0!)
        Else
            penna_di_disegnoAOI = New Pen(ColoreBordoAOIAzzeranti, 4.0!)
        End If
        '--------------------------------------------------------------------------------------

        puntiAOI(0).X = XAttuale
        ' A diamond with corners 2 pixels above, right of, below and left of the point.
        puntiAOI(0).Y = YAttuale - 2
        puntiAOI(1).X = XAttuale + 2
        puntiAOI(1).Y = YAttuale
        puntiAOI(2).X = XAttuale
        puntiAOI(2).Y = YAttuale + 2
        puntiAOI(3).X = XAttuale - 2
        puntiAOI(3).Y = YAttuale

        GraphicsOggetto.DrawPolygon(penna_di_disegnoAOI, puntiAOI) 'in memoria

        ImmagineAOI.Image = BitmapFormAOI

        ' The pen is disposed in both branches. No line is drawn for the first point because
        ' XPrecedente/YPrecedente may still hold a point from an earlier outline.
        If (ContatorePuntiNellaLinea = 1) Then
            penna_di_disegnoAOI.Dispose()
        End If

        If (ContatorePuntiNellaLinea > 1) Then
            GraphicsOggetto.DrawLine(penna_di_disegnoAOI, XPrecedente, YPrecedente, XAttuale, YAttuale) 'in memoria
            ImmagineAOI.Image = BitmapFormAOI
            penna_di_disegnoAOI.Dispose()
        End If

        ' XPrecedente, YPrecedente, ContatorePuntiNellaLinea and slot ContaAOI are shared with the
        ' drag handler, so clicks and drags extend the same outline.
        XPrecedente = XAttuale
        YPrecedente = YAttuale

        MemoXAOI(ContaAOI, ContatorePuntiNellaLinea) = XAttuale
        MemoYAOI(ContaAOI, ContatorePuntiNellaLinea) = YAttuale

        If (ContatorePuntiNellaLinea = 1) Then
            PrimoX = XAttuale
            PrimoY = YAttuale
        End If

        ' Only from the fourth point on, so a clicked outline has at least four points; the
        ' closing point itself stays in the list as its last point.
        If (ContatorePuntiNellaLinea > 3) Then

            Dim Distanza As Single
            Distanza = DistanzaFraDuePunti(XAttuale, PrimoX, YAttuale, PrimoY)

            ' The distance is in full-image pixels, since both points were converted.
            If (Distanza < DistanzaChiusuraCerchio) Then

                '-------------------------------------------
                ImmagineAOI.Image = BitmapFormAOI
                Application.DoEvents()
                '-------------------------------------------

                FlagSelezioneAOIInCorso = False

                Button8.Text = "Drawing (Off)"
                Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
                Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

                ' NumeroPuntiAOI must hold the final count before CompletaPuntiAOIFormAOI, which
                ' reads it and may replace the list; the count is read back into the line counter
                ' afterwards.
                NumeroPuntiAOI(ContaAOI) = ContatorePuntiNellaLinea

                '--------------------------------------------------------------
                CompletaPuntiAOIFormAOI(ContaAOI)
                '--------------------------------------------------------------

                ContatorePuntiNellaLinea = NumeroPuntiAOI(ContaAOI)

                '-----------------------------------------------------------------------------
                If FlagTracciaAOIAzzerante Then
                    ' A clearing outline is appended to the clearing list under its own number,
                    ' ContaAOI.
                    NumeroAOIAzzerantiFormAOI = NumeroAOIAzzerantiFormAOI + 1
                    PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI) = ContaAOI
                End If
                '-----------------------------------------------------------------------------

                TracciaTutteLeAOIFormAOI()

                ImmagineAOI.Image = BitmapFormAOI

                Cursor = System.Windows.Forms.Cursors.Default

                ' Confirmation through the shared message form. Afterwards the counter returns to
                ' 0 and delete and OK are enabled again.
                At = "A.O.I. #" + Trim$(Str$(ContaAOI)) + "  WAS SUCCESSFULLY DRAWN"
                MsgFormMessage = At
                ButtonsFormMessage = 1
                ApriFormMessage(1)

                FlagSelezioneAOIInCorso = False
                ContatorePuntiNellaLinea = 0
                Button9.Enabled = True
                Button2.Enabled = True

                '------------------------------
                Application.DoEvents()
                '------------------------------

                Return True
            End If

        End If

    End Function

#End Region

#Region "CompletaPuntiAOIFormAOI"

    ''' <summary>
    ''' Copies the outline of AOI InputAOI into ArrayXOggetto/ArrayYOggetto, with its count in
    ''' NumeroPuntiOggetto, runs CompletaContornoNucleo, InserisciNuoviPunti and OrdinamentoFinale
    ''' on that copy, and copies the result back. The count the three calls leave in
    ''' NumeroPuntiOggetto becomes NumeroPuntiAOI, so callers must reread the count afterwards, as
    ''' both closing paths do.
    ''' </summary>
    Private Sub CompletaPuntiAOIFormAOI(ByVal InputAOI As Short)

        '----------------------------------------------------------------------------------------------
        Dim Contat As Integer
        '----------------------------------------------------------------------------------------------

        NumeroPuntiOggetto(InputAOI) = NumeroPuntiAOI(InputAOI)

        For Contat = 1 To NumeroPuntiOggetto(InputAOI)
            ArrayXOggetto(InputAOI, Contat) = MemoXAOI(InputAOI, Contat)
            ArrayYOggetto(InputAOI, Contat) = MemoYAOI(InputAOI, Contat)
        Next Contat

        CompletaContornoNucleo(0, 1, NumeroPuntiOggetto(InputAOI), True, InputAOI)

        InserisciNuoviPunti(InputAOI)
        OrdinamentoFinale(InputAOI)

        NumeroPuntiAOI(InputAOI) = NumeroPuntiOggetto(InputAOI)

        For Contat = 1 To NumeroPuntiAOI(InputAOI)
            MemoXAOI(InputAOI, Contat) = ArrayXOggetto(InputAOI, Contat)
            MemoYAOI(InputAOI, Contat) = ArrayYOggetto(InputAOI, Contat)
        Next Contat

    End Sub

#End Region

#Region "IdentificaAOISelezionata"

    ''' <summary>
    ''' Finds AOIs whose bounding box holds the clicked point and offers to switch each between
    ''' normal and clearing. The test uses the box of the stored points, not the outline, so a click
    ''' in an empty corner of a slanted or concave shape still hits it. AOIs are tried in number
    ''' order: a no moves on to the next hit, and a yes changes that AOI, redraws and stops.
    ''' </summary>
    Private Sub IdentificaAOISelezionata(ByVal XLoc As Short, ByVal YLoc As Short)

        Dim I As Short
        Dim I1 As Short
        Dim Flag As Short
        Dim Passo As Short
        Dim Trovato As Boolean
        Dim w_TmpInt As Short
        Dim w_Max As Short
        Dim w_min As Short
        Dim XAppoggioMinC As Short
        Dim YAppoggioMinC As Short
        Dim TmpXLoc As Short
        Dim TmpYLoc As Short
        Dim FlagHit As Byte

        Trovato = False

        ' The click is converted to full-image pixels, the scale of the stored points.
        TmpXLoc = XLoc * LarghezzaInizialeImmagineFormAOI / LarghezzaRidottaImmagineFormAOI
        TmpYLoc = YLoc * AltezzaInizialeImmagineFormAOI / AltezzaRidottaImmagineFormAOI

        For I = 1 To ContaAOI

            ' An AOI is a clearing one when its number appears among the first
            ' NumeroAOIAzzerantiFormAOI entries of the list.
            FlagHit = 1 'normal
            For I1 = 1 To NumeroAOIAzzerantiFormAOI
                If (I = PosizioneAOIAzzeranteFormAOI(I1)) Then
                    FlagHit = 2 'clearing
                End If
            Next I1

            ' Whatever the names say, w_min ends as the smallest X, w_Max as the smallest Y,
            ' XAppoggioMinC as the largest X and YAppoggioMinC as the largest Y. Because the
            ' minimums start at 32000 and the maximums at 0, an AOI with no points gets an empty
            ' box and is never hit.
            w_min = 32000
            w_Max = 32000

            XAppoggioMinC = 0
            YAppoggioMinC = 0

            For Passo = 1 To NumeroPuntiAOI(I)
                X1 = MemoXAOI(I, Passo)
                Y1 = MemoYAOI(I, Passo)
                If (X1 < w_min) Then
                    w_min = CShort(X1)
                End If
                If (Y1 < w_Max) Then
                    w_Max = CShort(Y1)
                End If
                If (X1 > XAppoggioMinC) Then
                    XAppoggioMinC = CShort(X1)
                End If
                If (Y1 > YAppoggioMinC) Then
                    YAppoggioMinC = CShort(Y1)
                End If
            Next Passo

            If (TmpXLoc >= w_min And TmpXLoc <= XAppoggioMinC And TmpYLoc >= w_Max And TmpYLoc <= YAppoggioMinC) Then
                If (FlagHit = 1) Then
                    At = "DO YOU WANT TO CHANGE #" + Trim$(Str$(I)) + " NORMAL A.O.I. IN A CLEARING A.O.I.?"
                    MsgFormMessage = At
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    ' Only a reply of 1 changes anything; any other reply lets the loop try the
                    ' next AOI.
                    If (ResponseFormMessage = 1) Then
                        NumeroAOIAzzerantiFormAOI = NumeroAOIAzzerantiFormAOI + 1
                        PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI) = I
                        TracciaTutteLeAOIFormAOI()
                        ImmagineAOI.Image = BitmapFormAOI
                        Exit For
                    End If
                Else
                    At = "DO YOU WANT TO CHANGE #" + Trim$(Str$(I)) + " CLEARING A.O.I. IN A NORMAL A.O.I.?"
                    MsgFormMessage = At
                    ButtonsFormMessage = 11
                    ApriFormMessage(1)
                    If (ResponseFormMessage = 1) Then
                        ' Clearing to normal: a one-entry list is simply emptied. In a longer
                        ' list, I's entry is overwritten by the last entry, whose slot is then
                        ' zeroed and dropped from the count.
                        If (NumeroAOIAzzerantiFormAOI = 1) Then
                            PosizioneAOIAzzeranteFormAOI(1) = 0
                            NumeroAOIAzzerantiFormAOI = 0
                            TracciaTutteLeAOIFormAOI()
                            ImmagineAOI.Image = BitmapFormAOI
                            Exit For
                        ElseIf (NumeroAOIAzzerantiFormAOI > 1) Then
                            For J = 1 To NumeroAOIAzzerantiFormAOI
                                If (PosizioneAOIAzzeranteFormAOI(J) = I) Then
                                    PosizioneAOIAzzeranteFormAOI(J) = -99
                                End If
                            Next J

                            For J = 1 To NumeroAOIAzzerantiFormAOI
                                If (PosizioneAOIAzzeranteFormAOI(J) = -99) Then
                                    PosizioneAOIAzzeranteFormAOI(J) = PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI)
                                End If
                            Next J

                            PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI) = 0
                            NumeroAOIAzzerantiFormAOI = NumeroAOIAzzerantiFormAOI - 1
                            TracciaTutteLeAOIFormAOI()
                            ImmagineAOI.Image = BitmapFormAOI
                            Exit For
                        End If
                    End If
                End If
            End If

        Next I

        Exit Sub


    End Sub

#End Region

#Region "ImmagineAOI_MouseMove"

    ''' <summary>
    ''' Drag handler. It acts only with the left button held, while drawing, and for positions
    ''' inside the displayed image, so a drag past the image edge records nothing until the pointer
    ''' comes back.
    ''' </summary>
    Private Sub ImmagineAOI_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImmagineAOI.MouseMove

        Dim Button As Short = CShort(e.Button \ &H100000)
        Dim Scal As Boolean

        If (Button <> 1) Then
            Exit Sub
        End If

        Dim X As Short = e.X
        Dim Y As Short = e.Y

        If (FlagSelezioneAOIInCorso) Then
            If (X >= 0 And X < LarghezzaRidottaImmagineFormAOI) Then
                If (Y >= 0 And Y < AltezzaRidottaImmagineFormAOI) Then
                    Scal = MyMouseMoveManagementFormAOI(Button, X, Y)
                    If (Scal And FlagPassaggioMyMouseMoveManagementFormAOI = 1) Then
                        FlagPassaggioMyMouseMoveManagementFormAOI = FlagPassaggioMyMouseMoveManagementFormAOI + 1
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "MyMouseMoveManagementFormAOI"

    ''' <summary>
    ''' Adds one dragged point to the outline in slot ContaAOI and draws a line to it from the
    ''' previous point. Once enough points exist and the pointer comes back within
    ''' DistanzaChiusuraCerchio of the first point, it closes the outline, and it returns True only
    ''' then.
    ''' </summary>
    Private Function MyMouseMoveManagementFormAOI(ByVal ButtonLocal As Short, ByVal XAttuale As Short, ByVal YAttuale As Short) As Boolean

        Dim TestoMessaggio As String
        Dim rit As Short

        Dim Distanza As Single

        MyMouseMoveManagementFormAOI = False

        ' Converted to full-image pixels, as in AggiungeUnPuntoallAOI.
        XAttuale = XAttuale * LarghezzaInizialeImmagineFormAOI / LarghezzaRidottaImmagineFormAOI
        YAttuale = YAttuale * AltezzaInizialeImmagineFormAOI / AltezzaRidottaImmagineFormAOI

        VerificaPressioneShiftAltCtrl()

        ' With Ctrl held, a point within 50 full-image pixels of an edge snaps onto that edge;
        ' e.g. in a 2000-wide image x = 1960 becomes 2000 and x = 30 becomes 0.
        If (CtrlPress) Then
            If (XAttuale < 50) Then
                XAttuale = 0
            End If
            If (XAttuale > LarghezzaInizialeImmagineFormAOI - 50) Then
                XAttuale = LarghezzaInizialeImmagineFormAOI
            End If
            If (YAttuale < 50) Then
                YAttuale = 0
            End If
            If (YAttuale > AltezzaInizialeImmagineFormAOI - 50) Then
                YAttuale = AltezzaInizialeImmagineFormAOI
            End If
        End If

        FlagPassaggioMyMouseMoveManagementFormAOI = 1

        If (FlagSelezioneAOIInCorso) Then

            ' Holding Alt or Shift suspends recording; Ctrl does not, so a Ctrl drag both adds
            ' points and snaps them.
            If (ButtonLocal = 1 And Not AltPress And Not ShiftPress) Then

                ContatorePuntiNellaLinea = ContatorePuntiNellaLinea + 1

                ' No line for the first point, since XPrecedente/YPrecedente may still hold a
                ' point from an earlier outline.
                If (ContatorePuntiNellaLinea > 1) Then
                    If Not FlagTracciaAOIAzzerante Then

                        '--------------------------------------------------------------------------------------------------
                        Dim GraphicsOggetto As Graphics = Graphics.FromImage(BitmapFormAOI)
                        Dim penna_di_disegnoAOI As New Pen(ColoreBordoAOINormali, 4.0!)
                        '--------------------------------------------------------------------------------------------------

                        GraphicsOggetto.DrawLine(penna_di_disegnoAOI, XPrecedente, YPrecedente, XAttuale, YAttuale) 'in memoria
                        ImmagineAOI.Image = BitmapFormAOI
                        penna_di_disegnoAOI.Dispose()
                    Else

                        '--------------------------------------------------------------------------------------------------
                        Dim GraphicsOggetto As Graphics = Graphics.FromImage(BitmapFormAOI)
                        Dim penna_di_disegnoAOI As New Pen(ColoreBordoAOIAzzeranti, 4.0!)
                        '--------------------------------------------------------------------------------------------------

                        GraphicsOggetto.DrawLine(penna_di_disegnoAOI, XPrecedente, YPrecedente, XAttuale, YAttuale) 'in memoria
                        ImmagineAOI.Image = BitmapFormAOI
                        penna_di_disegnoAOI.Dispose()
                    End If
                End If

                XPrecedente = XAttuale
                YPrecedente = YAttuale

                MemoXAOI(ContaAOI, ContatorePuntiNellaLinea) = XAttuale
                MemoYAOI(ContaAOI, ContatorePuntiNellaLinea) = YAttuale

                If (ContatorePuntiNellaLinea = 1) Then
                    PrimoX = XAttuale
                    PrimoY = YAttuale
                End If

                ' The closing test waits until the point count exceeds twice
                ' DistanzaChiusuraCerchio, because the first points of a drag lie close to the
                ' start; e.g. with a closing distance of 10, the 21st point is the first one
                ' tested.
                If (ContatorePuntiNellaLinea > DistanzaChiusuraCerchio * 2) Then
                    Distanza = DistanzaFraDuePunti(XAttuale, PrimoX, YAttuale, PrimoY)
                    If (Distanza < DistanzaChiusuraCerchio) Then

                        '-------------------------------------------
                        ImmagineAOI.Image = BitmapFormAOI
                        ' Drawing is switched off before DoEvents, so mouse moves still queued are
                        ' ignored by ImmagineAOI_MouseMove rather than adding points after the
                        ' close.
                        FlagSelezioneAOIInCorso = False
                        Application.DoEvents()
                        '-------------------------------------------

                        Button8.Text = "Drawing (Off)"

                        Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
                        Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

                        ' Same finish as for a clicked outline: the final count is recorded, the
                        ' outline is completed by CompletaPuntiAOIFormAOI, the clearing list is
                        ' extended, and a full redraw and confirmation follow.
                        NumeroPuntiAOI(ContaAOI) = ContatorePuntiNellaLinea
                        CompletaPuntiAOIFormAOI(ContaAOI)
                        ContatorePuntiNellaLinea = NumeroPuntiAOI(ContaAOI)

                        '-----------------------------------------------------------------------------
                        If FlagTracciaAOIAzzerante Then
                            NumeroAOIAzzerantiFormAOI = NumeroAOIAzzerantiFormAOI + 1
                            PosizioneAOIAzzeranteFormAOI(NumeroAOIAzzerantiFormAOI) = ContaAOI
                        End If
                        '-----------------------------------------------------------------------------

                        TracciaTutteLeAOIFormAOI()

                        ImmagineAOI.Image = BitmapFormAOI
                        Cursor = System.Windows.Forms.Cursors.Default
                        At = "A.O.I. #" + Trim$(Str$(ContaAOI)) + "  WAS SUCCESSFULLY DRAWN"
                        MsgFormMessage = At
                        ButtonsFormMessage = 1

                        ApriFormMessage(1)

                        FlagSelezioneAOIInCorso = False

                        ContatorePuntiNellaLinea = 0

                        Button9.Enabled = True
                        Button2.Enabled = True

                        Application.DoEvents()

                        Return True

                    End If
                End If
            End If
        End If

    End Function

#End Region

#Region "TracciaTutteLeAOIFormAOI"

    ''' <summary>
    ''' Rebuilds the display from the image file. It reloads BitmapFormAOI and draws each AOI that
    ''' has points as a closed line in its type's colour, then writes each AOI's number near the
    ''' centre of its bounding box. With no AOIs it returns at once without assigning the fresh
    ''' bitmap to ImmagineAOI. Any error shows a message naming the routine and ends the program.
    ''' </summary>
    Private Sub TracciaTutteLeAOIFormAOI()

        Dim TestoMessaggio As String
        Dim rit As Short
        Dim I As Short
        Dim Passo As Short
        Dim X1 As Short
        Dim X2 As Short
        Dim Y1 As Short
        Dim Y2 As Short
        Dim I1 As Short
        Dim OffsetEsterno As Short
        Dim W_MIN As Short
        Dim W_MAX As Short
        Dim XAppoggioMin As Short
        Dim YAppoggioMin As Short
        Dim XAppoggioMax As Short
        Dim YAppoggioMax As Short
        Dim Passo1 As Short
        Dim FlagHit As Byte
        Dim FlagHit2 As Byte

        On Error GoTo L0


        '----------------------------------------------------------------------------------------------
        BitmapFormAOI = New Bitmap(IO.Path.GetFullPath(NomeImmagineContatoreAutomatico))
        '----------------------------------------------------------------------------------------------

        If (ContaAOI = 0) Then
            '--------------------
            Application.DoEvents()
            '--------------------
            Exit Sub
        End If

        ' Line width 2 is used for these outlines; it is set back to 3 before a normal exit.
        SpessoreLineaProfili = 2

        Dim TracciatoGraphicsAOI As Graphics = Graphics.FromImage(BitmapFormAOI)

        Dim penna_di_disegnoAOINormale As New Pen(ColoreBordoAOINormali, SpessoreLineaProfili)
        Dim penna_di_disegnoAOIAzzerante As New Pen(ColoreBordoAOIAzzeranti, SpessoreLineaProfili)

        ' Fixed colours: red for normal AOIs and blue for clearing ones. They are kept in the
        ' shared colour variables that the number labels below and the live-stroke pens use.
        ColoreBordoAOINormali = Color.Red
        ColoreNumeroAOINormali = Color.Red
        ColoreBordoAOIAzzeranti = Color.Blue
        ColoreNumeroAOIAzzeranti = Color.Blue

        For I = 1 To ContaAOI

            ' Same membership test as in IdentificaAOISelezionata.
            FlagHit = 1 'normale

            For I1 = 1 To NumeroAOIAzzerantiFormAOI
                If (I = PosizioneAOIAzzeranteFormAOI(I1)) Then
                    FlagHit = 2 'azzerante
                End If
            Next I1

            ' A nonzero count converts to True, so empty slots, such as one just reserved by
            ' Button8_Click, are skipped.
            If NumeroPuntiAOI(I) Then

                ' The loop joins consecutive points, and the segment after it joins the last point
                ' back to the first, so every outline is drawn closed; a one-point AOI draws only
                ' a zero-length segment.
                For Passo1 = 1 To NumeroPuntiAOI(I) - 1
                    X1 = MemoXAOI(I, Passo1)
                    X2 = MemoXAOI(I, Passo1 + 1)
                    Y1 = MemoYAOI(I, Passo1)
                    Y2 = MemoYAOI(I, Passo1 + 1)

                    If FlagHit = 1 Then
                        TracciatoGraphicsAOI.DrawLine(penna_di_disegnoAOINormale, X1, Y1, X2, Y2) 'in memoria
                    Else
                        TracciatoGraphicsAOI.DrawLine(penna_di_disegnoAOIAzzerante, X1, Y1, X2, Y2) 'in memoria
                    End If

                Next Passo1

                Passo1 = NumeroPuntiAOI(I)
                X1 = MemoXAOI(I, Passo1)
                X2 = MemoXAOI(I, 1)
                Y1 = MemoYAOI(I, Passo1)
                Y2 = MemoYAOI(I, 1)

                If FlagHit = 1 Then
                    TracciatoGraphicsAOI.DrawLine(penna_di_disegnoAOINormale, X1, Y1, X2, Y2) 'in memoria
                Else
                    TracciatoGraphicsAOI.DrawLine(penna_di_disegnoAOIAzzerante, X1, Y1, X2, Y2) 'in memoria
                End If

            End If

        Next I

        '--------------
        ImmagineAOI.Image = BitmapFormAOI
        '--------------

        For I = 1 To ContaAOI

            FlagHit = 1 'normale

            For I1 = 1 To NumeroAOIAzzerantiFormAOI
                If (I = PosizioneAOIAzzeranteFormAOI(I1)) Then
                    FlagHit = 2 'azzerante
                End If
            Next I1

            If (NumeroPuntiAOI(I)) Then

                ' Bounding box as in IdentificaAOISelezionata: W_MIN is the smallest X, W_MAX the
                ' smallest Y, XAppoggioMin the largest X and YAppoggioMin the largest Y.
                W_MIN = 32000
                W_MAX = 32000

                XAppoggioMin = 0
                YAppoggioMin = 0
                XAppoggioMax = 0
                YAppoggioMax = 0

                For Passo1 = 1 To NumeroPuntiAOI(I)
                    X1 = MemoXAOI(I, Passo1)
                    Y1 = MemoYAOI(I, Passo1)
                    If (X1 < W_MIN) Then
                        W_MIN = CShort(X1)
                    End If
                    If (Y1 < W_MAX) Then
                        W_MAX = CShort(Y1)
                    End If
                    If (X1 > XAppoggioMin) Then
                        XAppoggioMin = CShort(X1)
                    End If
                    If (Y1 > YAppoggioMin) Then
                        YAppoggioMin = CShort(Y1)
                    End If
                Next Passo1

                ' The label goes at the box centre moved 5 pixels up and left; e.g. a box from
                ' (100, 50) to (300, 150) puts the number at (195, 95).
                MyCurrentX = W_MIN + (XAppoggioMin - W_MIN) / 2 - 5
                MyCurrentY = W_MAX + (YAppoggioMin - W_MAX) / 2 - 5

                At = Trim$(Str$(I)) 'Viene trasformato nella stringa passata

                If (FlagHit = 1) Then
                    TracciatoGraphicsAOI.DrawString(At, New Font("Microsoft serif", 16), New SolidBrush(ColoreNumeroAOINormali), MyCurrentX, MyCurrentY, New StringFormat()) 'in memoria
                Else
                    TracciatoGraphicsAOI.DrawString(At, New Font("Microsoft serif", 16), New SolidBrush(ColoreNumeroAOIAzzeranti), MyCurrentX, MyCurrentY, New StringFormat()) 'in memoria
                End If

            End If

        Next I

        '--------------
        '----IMPORTANTE
        '--------------
        penna_di_disegnoAOINormale.Dispose()
        penna_di_disegnoAOIAzzerante.Dispose()

        ' Back to 3 on a normal exit; the error path ends the program instead.
        SpessoreLineaProfili = 3
        '---------------------------------------------------------------
        Application.DoEvents()
        '---------------------------------------------------------------

        Exit Sub

' Error exit: the message carries the upper-cased error text and the routine's name, and End then
' stops the whole application.
L0:

        TestoMessaggio = UCase$(VB.ErrorToString(VB.Err.Number)) & " (DrawAllAOIFormAOI)"
        rit = DisplayMessaggio(TestoMessaggio, 0)
        End

    End Sub

#End Region

#Region "Command6_Click"

    ''' <summary>
    ''' Shows help. It takes the lines from FORMAOI_HELP, justifies them and joins the entries from
    ''' index 1 upward with CRLF, so index 0 is not shown, then opens the message form with
    ''' ButtonsFormMessage = 255. This TopMost form is hidden while the message is open and shown
    ''' again after ApriFormMessage returns.
    ''' </summary>
    Private Sub Command6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command6.Click

        Dim It As Integer
        Dim Messaggio() As String
        Dim Separatore As String

        Messaggio = FORMAOI_HELP()

        Separatore = vbCrLf

        MyCommonJustifyHelpText(Messaggio)

        Me.Visible = False

        MsgFormMessage = ""

        For It = 1 To UBound(Messaggio)
            MsgFormMessage = MsgFormMessage + Messaggio(It) + Separatore
        Next It

        ButtonsFormMessage = 255
        ApriFormMessage(1)

        Me.Visible = True

    End Sub

#End Region

#Region "SettaColoriForm"

    ''' <summary>
    ''' Applies the shared colour scheme, given as OLE colour values and converted with
    ''' ColorTranslator.FromOle, to the form, its buttons, Label3 and the GroupBox. Button9 instead
    ''' gets a fixed white background, and Label4 black text on white.
    ''' </summary>
    Private Sub SettaColoriForm()

        BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)

        Button2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button8.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoComandi)
        Button9.BackColor = ColoreBianco


        Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Button8.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)
        Command6.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriComandi)

        Label3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        GroupBoxAOI.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        GroupBoxAOI.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)

        Label4.BackColor = ColoreBianco
        Label4.ForeColor = ColoreNero

        '-------------------------------------------
        Application.DoEvents()
        '-------------------------------------------

    End Sub


#End Region

End Class
