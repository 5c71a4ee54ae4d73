' A "please wait" window whose size, fonts and text are set on load from the shared value
' TipoFormAttendere, then colored from shared color settings. Mode 1 is a fixed 860x400 window
' with three labels, centered on the primary screen. Modes 2 to 4 size the window around one
' measured line of text and center it on the screen size held in AltezzaSchermoGlobale and
' LarghezzaSchermoGlobale. Each branch calls Application.DoEvents so the window paints before the
' caller's work blocks the UI thread.
Imports System.Windows.Forms

Public Class FormAttendereNew
    ' On Mono a form refuses WM_CLOSE while another, modal form is active, so this window,
    ' closed from code under the modal FormAutoCount, would stay on screen; it is disposed.
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' &H10 is WM_CLOSE. A modal instance passes it to the base handler so ShowDialog closes
        ' normally. Exit Sub keeps the disposed form from handling the message any further.
        If m.Msg = &H10 And Not Me.Modal Then Me.Dispose() : Exit Sub
        MyBase.WndProc(m)
    End Sub
    Private Sub FormAttendereNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TestoDaVisualizzare As String
        ' Any value other than 1 to 4 matches no case, so the designer layout is kept and only the
        ' colors are applied.
        Select Case TipoFormAttendere
            Case 1
                Me.Width = 860
                Me.Height = 400
                ' The / operator yields a Double that is rounded into the Integer property. On a
                ' 1920x1080 screen this gives Left = (1920 - 860) / 2 = 530 and Top = 340.
                Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                Label1.Width = Me.Width
                Label1.Font = New System.Drawing.Font("Arial", 27.75, FontStyle.Bold, GraphicsUnit.Point, 0)
                Label1.Text = ProgramGlobalString & ":  PROCESSING IN PROGRESS..."
                ' Label3 gets new text only in batch mode; otherwise it keeps its designer text
                ' but is still made visible below.
                If FlagElaborazioneBatch Then
                    If Not FlagElaborazioneFullAuto Then
                        TestoDaVisualizzare = "SAVE RESULTS TO DISK (format .xlsx)"
                    Else
                        TestoDaVisualizzare = "AUTOMATIC ANALYSIS (format .xlsx)"
                    End If
                    Label3.Font = New System.Drawing.Font("Arial", 18.0, FontStyle.Bold, GraphicsUnit.Point, 0)
                    Label3.Width = Label1.Width
                    Label3.Height = Label1.Height
                    Label3.Text = Trim(TestoDaVisualizzare)
                End If
                Label1.Visible = True
                Label2.Visible = True
                Label3.Visible = True
                Application.DoEvents()

            Case 2
                If FlagElaborazioneBatch Then
                    ' In batch mode this mode closes the window during Load, so nothing is laid
                    ' out and the coloring at the end of Load is skipped.
                    Me.Close()
                    Exit Sub
                End If
                Dim Width_In_Pixel As Integer, Height_In_Pixel As Integer
                TestoDaVisualizzare = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar
                Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0, FontStyle.Regular, GraphicsUnit.Point, 0)
                Label1.AutoSize = True
                Label1.TextAlign = ContentAlignment.TopLeft
                Label1.Text = Trim(TestoDaVisualizzare)
                Using g As System.Drawing.Graphics = Label1.CreateGraphics()
                    ' MeasureString returns a SizeF whose fractional width and height are rounded
                    ' into Integers; the string is measured once for each dimension.
                    Width_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Width
                    Height_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Height
                End Using
                ' There are 30-pixel margins left and right, plus 64 pixels of vertical padding. A
                ' 300x20 text gives a 360x84 form, with the label at Top 42 - 10 = 32 and Left 180
                ' - 150 = 30.
                Me.Width = 30 + Width_In_Pixel + 30
                Me.Height = 30 + Height_In_Pixel + 34
                Label1.Width = Width_In_Pixel
                Label1.Height = Height_In_Pixel
                ' CInt rounds halves to even, so an odd form height such as 85 gives 42, not 43.
                Label1.Top = CInt(Me.Height / 2) - CInt(Height_In_Pixel / 2)
                Label1.Left = CInt(Me.Width / 2) - CInt(Width_In_Pixel / 2)
                ' This centers on the stored global screen size, not on Screen.PrimaryScreen as
                ' mode 1 does.
                Me.Top = (AltezzaSchermoGlobale - Me.Height) / 2
                Me.Left = (LarghezzaSchermoGlobale - Me.Width) / 2
                Label1.Visible = True
                Label2.Visible = False
                Label3.Visible = False
                Application.DoEvents()

            Case 3
                Dim Width_In_Pixel As Integer, Height_In_Pixel As Integer
                TestoDaVisualizzare = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar
                Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0, FontStyle.Regular, GraphicsUnit.Point, 0)
                Label1.AutoSize = True
                Label1.TextAlign = ContentAlignment.TopLeft
                Label1.Text = Trim(TestoDaVisualizzare)
                Using g As System.Drawing.Graphics = Label1.CreateGraphics()
                    Width_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Width
                    Height_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Height
                End Using
                ' The right-hand padding is 85 instead of 30, and the label is shifted 32 pixels
                ' left of center. For a 300-pixel text, the form is 415 wide and the label sits at
                ' CInt(207.5) - 150 - 32 = 26, leaving 89 pixels to its right.
                Me.Width = 30 + Width_In_Pixel + 85
                Me.Height = 30 + Height_In_Pixel + 34
                Label1.Width = Width_In_Pixel
                Label1.Height = Height_In_Pixel
                Label1.Top = CInt(Me.Height / 2) - CInt(Height_In_Pixel / 2)
                Label1.Left = CInt(Me.Width / 2) - CInt(Width_In_Pixel / 2) - 32
                Me.Top = (AltezzaSchermoGlobale - Me.Height) / 2
                Me.Left = (LarghezzaSchermoGlobale - Me.Width) / 2
                Label1.Visible = True
                Label2.Visible = False
                Label3.Visible = False
                Application.DoEvents()

            ' This layout matches mode 2 exactly but has no batch-mode early close.
            Case 4
                Dim Width_In_Pixel As Integer, Height_In_Pixel As Integer
                TestoDaVisualizzare = "WAIT. PROCESSING IN PROGRESS  " & PuntinoChar & " " & PuntinoChar & " " & PuntinoChar
                Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0, FontStyle.Regular, GraphicsUnit.Point, 0)
                Label1.AutoSize = True
                Label1.TextAlign = ContentAlignment.TopLeft
                Label1.Text = Trim(TestoDaVisualizzare)
                Using g As System.Drawing.Graphics = Label1.CreateGraphics()
                    Width_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Width
                    Height_In_Pixel = g.MeasureString(TestoDaVisualizzare, Label1.Font).Height
                End Using
                Me.Width = 30 + Width_In_Pixel + 30
                Me.Height = 30 + Height_In_Pixel + 34
                Label1.Width = Width_In_Pixel
                Label1.Height = Height_In_Pixel
                Label1.Top = CInt(Me.Height / 2) - CInt(Height_In_Pixel / 2)
                Label1.Left = CInt(Me.Width / 2) - CInt(Width_In_Pixel / 2)
                Me.Top = (AltezzaSchermoGlobale - Me.Height) / 2
                Me.Left = (LarghezzaSchermoGlobale - Me.Width) / 2
                Label1.Visible = True
                Label2.Visible = False
                Label3.Visible = False
                Application.DoEvents()
        End Select

        ' This runs after whichever layout was chosen, for every mode except mode 2's early exit
        ' in batch mode.
        SettaColoriForm()
    End Sub

    Private Sub SettaColoriForm()
        ' The shared color values are read as OLE color integers and converted to System.Drawing
        ' colors.
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label2.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label3.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        Label3.ForeColor = System.Drawing.ColorTranslator.FromOle(ColoreCaratteriLabels)
        ' This lets the new colors paint immediately instead of waiting for the message loop.
        Application.DoEvents()
    End Sub
End Class
