' Refreshes the AutoCount form's title with batch progress, colors the local and global result
' labels as traffic lights from Automorf1 flags, clears white-balance and measurement counters,
' and blinks the image between its unthresholded and thresholded versions. All state is read from
' and written to Automorf1 and form fields. Application.DoEvents is called after visual changes so
' they repaint before control returns or the loop sleeps.
Partial Public Class FormAutoCount
    Inherits Form

#Region " ColoraLabelRicercaAutomaticaAreaOttimale "
    ''' <summary>
    ''' Resets all three labels to white on black first, so a previous traffic-light color never
    ''' survives when an early exit skips both Select blocks.
    ''' </summary>
    Private Sub ColoraLabelRicercaAutomaticaAreaOttimale()

        Label2.BackColor = Color.White
        LabelRetText2.BackColor = Color.White
        LabelRetText4.BackColor = Color.White
        Label2.ForeColor = Color.Black
        LabelRetText2.ForeColor = Color.Black
        LabelRetText4.ForeColor = Color.Black
        Application.DoEvents()

        ' With no analysis type or no lymphocytes measured in the active view, the labels stay
        ' neutral.
        If Automorf1.FlagAnalysisType = 0 Then Exit Sub
        If Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0 Then Exit Sub

        ' Local flag 2 is green and also colors Label2; 1 and 3 are yellow; 0 and 4 are red with
        ' light grey text; any other value leaves the label white.
        Select Case Automorf1.FlagAutoOutOfRangeLocal
            Case Is = 4
                LabelRetText2.BackColor = Automorf1.ColoreRossoSemaforo
                LabelRetText2.ForeColor = Automorf1.ColoreGrigioChiaro
            Case Is = 3
                LabelRetText2.BackColor = Automorf1.ColoreGialloSemaforo
                LabelRetText2.ForeColor = Color.Black
            Case Is = 2
                Label2.BackColor = Automorf1.ColoreVerdeSemaforo
                LabelRetText2.BackColor = Automorf1.ColoreVerdeSemaforo
                LabelRetText2.ForeColor = Color.Black
            Case Is = 1
                LabelRetText2.BackColor = Automorf1.ColoreGialloSemaforo
                LabelRetText2.ForeColor = Color.Black
            Case Is = 0
                LabelRetText2.BackColor = Automorf1.ColoreRossoSemaforo
                LabelRetText2.ForeColor = Automorf1.ColoreGrigioChiaro
        End Select

        ' Same mapping as the local flag, applied to LabelRetText4, except that Label2 is never
        ' touched here.
        Select Case Automorf1.FlagAutoOutOfRangeGlobal
            Case Is = 4
                LabelRetText4.BackColor = Automorf1.ColoreRossoSemaforo
                LabelRetText4.ForeColor = Automorf1.ColoreGrigioChiaro
            Case Is = 3
                LabelRetText4.BackColor = Automorf1.ColoreGialloSemaforo
                LabelRetText4.ForeColor = Color.Black
            Case Is = 2
                LabelRetText4.BackColor = Automorf1.ColoreVerdeSemaforo
                LabelRetText4.ForeColor = Color.Black
            Case Is = 1
                LabelRetText4.BackColor = Automorf1.ColoreGialloSemaforo
                LabelRetText4.ForeColor = Color.Black
            Case Is = 0
                LabelRetText4.BackColor = Automorf1.ColoreRossoSemaforo
                LabelRetText4.ForeColor = Automorf1.ColoreGrigioChiaro
        End Select

    End Sub


#End Region

#Region " AggiornaTitoloFormAutoCount "

    Public Sub AggiornaTitoloFormAutoCount()
        ' The title is updated only outside batch mode; the lines after this block run in both
        ' modes.
        If Automorf1.FlagElaborazioneBatch = False Then
            Dim PercentualeElaborazione As String
            If Automorf1.ContaFileSelezionati > 1 Then
                ' Example: case 3 of 4 files gives CInt(75) and the text "  (75%)"; case 1 of 3
                ' gives 33.33, rounded to 33. Str puts a leading space before positive numbers,
                ' which Trim removes.
                PercentualeElaborazione = "  (" & Trim(Str(CInt(Automorf1.NumeroCasoInEsame * 100 / Automorf1.ContaFileSelezionati))) & "%)"
            Else
                PercentualeElaborazione = ""
            End If
            Dim Congiunzione As String = TitoloProgrammaBase & PercentualeElaborazione
            Me.Text = Congiunzione
        End If
        ' The recap runs before the total area is copied into its memory field, so the stored
        ' value reflects the recap.
        RicapitolazioneGeneraleDatiAreaLinfocitaria()
        Automorf1.MemoriaAreaLinfocitariaTotaleVideataAttiva = Automorf1.AreaLinfocitariaTotaleVideataAttiva
        Application.DoEvents()
    End Sub
#End Region

#Region " AzzeraVariabiliBianco "
    Private Sub AzzeraVariabiliBianco()

        ' A value of -1 marks each correction as unset, for both the automatic and the manual
        ' white; the frame label is refreshed afterwards to show the cleared state.
        Automorf1.FlagPresenzaDatiBilanciamentoBianco = False   '058+
        Automorf1.CorrezioneBiancoRed = -1                      'Bianco Ro in AutoCount
        Automorf1.CorrezioneBiancoGreen = -1
        Automorf1.CorrezioneBiancoBlue = -1
        Automorf1.RedBiancoManuale = -1                         'Bianco Ro in ManualCount
        Automorf1.GreenBiancoManuale = -1
        Automorf1.BlueBiancoManuale = -1

        AggiornaLabelFrameBianco()

    End Sub
#End Region

#Region " AzzeraRettangoli "
    ''' <summary>
    ''' With the active-view count at zero, ColoraLabelRicercaAutomaticaAreaOttimale exits early and
    ''' leaves the labels neutral.
    ''' </summary>
    Private Sub AzzeraRettangoli()
        Automorf1.NumeroRettangoliMisuratiGlob = 0
        Automorf1.NumeroLinfocitiMisuratiVideataAttiva = 0
        Automorf1.AreaLinfocitariaTotaleVideataAttiva = 0D
    End Sub
#End Region

#Region " LabelRetText1_Click "
    Private Sub LabelRetText1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LabelRetText1.Click

    End Sub
#End Region

#Region " DisplayAlternatoFormAutocount "

    ''' <summary>
    ''' Runs on the UI thread, swapping images every 500 ms; DoEvents lets event handlers run, so
    ''' they can set the stop flag between cycles.
    ''' </summary>
    Private Sub DisplayAlternatoFormAutocount()
        While (1 = 1)
            ImmagineFormAutoCount.Image = Automorf1.BitmapSenzaSoglia

            If IngrandimentoOn = True Then
                IngrandimentoBase.Visible = False
                IngrandimentoConSoglia.Visible = False
                IngrandimentoSenzaSoglia.Visible = True
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(500)

            ImmagineFormAutoCount.Image = Automorf1.BitmapConSoglia

            If IngrandimentoOn = True Then
                IngrandimentoBase.Visible = False
                IngrandimentoConSoglia.Visible = True
                IngrandimentoSenzaSoglia.Visible = False
            End If
            Application.DoEvents()

            Threading.Thread.Sleep(500)

            ' A requested stop resets the counter and, when magnification is on, shows only the
            ' base magnified view again.
            If FlagStopDisplayAlternatoFormAutocount = True Then
                Automorf1.ContatoreDisplayAlternati = 0

                If IngrandimentoOn = True Then
                    IngrandimentoBase.Visible = True
                    IngrandimentoConSoglia.Visible = False
                    IngrandimentoSenzaSoglia.Visible = False
                End If

                Exit While
            Else
                ' The counter grows once per full cycle. Starting from 0, cycles one to three
                ' raise it to 3, so the fourth cycle stops the loop after about 4 seconds,
                ' re-enables the controls and shows a message.
                If Automorf1.ContatoreDisplayAlternati > 2 Then '3 timer
                    FlagStopDisplayAlternatoFormAutocount = True
                    Automorf1.ContatoreDisplayAlternati = 0 'ripristino necessario
                    RiabilitaTutto()
                    Automorf1.MsgFormMessage = "BLINKING MASK DISPLAY OFF"
                    Automorf1.ButtonsFormMessage = 159
                    Automorf1.ApriFormMessage(1)
                    Exit While
                Else
                    Automorf1.ContatoreDisplayAlternati += 1
                    Continue While
                End If
            End If

        End While

    End Sub
#End Region

End Class '  Public Class FormAutoCount
