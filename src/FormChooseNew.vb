' A chooser window that shows three or five stacked buttons and returns the user's pick through
' shared variables. On load it reads FlagTipoFormChooseNew (1 to 4) to pick the button count,
' width and captions, then sizes the form around them and centres it on the primary screen. A
' click turns the button yellow briefly and maps its index to a code: mode 1 writes
' FlagGestioneAOIAttiva, and modes 2 to 4 write FlagReturnFormChooseNew. The form then closes.
' FlagTipoFormChooseNew must be set before the form loads, and the result is read after it closes.
Option Explicit On
Imports System.Windows.Forms
Imports System.Drawing

Public Class FormChooseNew
    ''' <summary>
    ''' Gives index access to the five designer buttons; it stays Nothing until Load fills it, and
    ''' SettaColoriForm depends on that.
    ''' </summary>
    Dim Command1(4) As Button

    Private Sub FormChooseNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TopDisponibile As Integer
        Dim LeftDisponibile As Integer
        Dim NumBottoni As Integer
        Dim WidthBottoni As Integer
        Dim HeightBottoni As Integer
        Dim I As Integer

        ' The form is hidden and layout is suspended while buttons and form are resized, until
        ' ResumeLayout and Visible = True further down.
        Me.SuspendLayout()
        Me.Visible = False
        Command1(0) = _Command1_0
        Command1(1) = _Command1_1
        Command1(2) = _Command1_2
        Command1(3) = _Command1_3
        Command1(4) = _Command1_4

        ' Hiding all five first means that in modes 2 to 4 buttons 3 and 4 stay hidden, because
        ' the loop below only shows indexes below NumBottoni.
        For I = 0 To 4
            Command1(I).Visible = False
        Next

        '                1              2             3                  4
        'NumBottoni=5               NumBottoni=3  NumBottoni=3       NumBottoni=3

        TopDisponibile = 32
        LeftDisponibile = 20

        ' A mode outside 1 to 4 matches no case, so NumBottoni and WidthBottoni stay 0 and no
        ' captions are set.
        Select Case FlagTipoFormChooseNew
            Case 1              '           X       X       X       X       X
                NumBottoni = 5
                WidthBottoni = 500
            Case 2              '           X       X       X
                NumBottoni = 3
                WidthBottoni = 500
            Case 3              '           X       X       X
                NumBottoni = 3
                WidthBottoni = 500
            Case 4              '           X       X       X
                NumBottoni = 3
                WidthBottoni = 280
        End Select
        HeightBottoni = 35


        Command1(0).Visible = True
        Command1(0).Width = WidthBottoni
        Command1(0).Height = HeightBottoni
        Command1(0).Left = LeftDisponibile
        Command1(0).Top = TopDisponibile
        ' Each button sits a gap of TopDisponibile below the one above, so Top = 32 + 67*I; button
        ' 2 lands at 166 and button 4 at 300.
        For I = 1 To (NumBottoni - 1)
            Command1(I).Visible = True
            Command1(I).Width = WidthBottoni
            Command1(I).Height = HeightBottoni
            Command1(I).Left = LeftDisponibile
            Command1(I).Top = TopDisponibile + (HeightBottoni * I) + (TopDisponibile * I)
        Next

        Select Case FlagTipoFormChooseNew
            Case 1
                Command1(0).Text = "NORMAL A.O.I. UNCHANGED (DEFAULT)"
                Command1(1).Text = "NORMAL A.O.I. DEACTIVATED"
                Command1(2).Text = "NORMAL A.O.I. FORCED TO 'EXCLUDING' TYPE"
                Command1(3).Text = "NORMAL A.O.I. FORCED TO 'INCLUDING' TYPE"
                Command1(4).Text = "NORMAL A.O.I. SWAPPED"
            Case 2
                Command1(0).Text = "DRAW A NORMAL A.O.I."
                Command1(1).Text = "DRAW A CLEARING A.O.I."
                Command1(2).Text = "CANCEL"
            Case 3
                Command1(0).Text = "LENS MAGNIFICATION < 10x"
                Command1(1).Text = "LENS MAGNIFICATION >= 10x"
                Command1(2).Text = "CANCEL"
            Case 4
                Command1(0).Text = "SET"
                Command1(1).Text = "OFF"
                Command1(2).Text = "CANCEL"
        End Select


        ' The form wraps the buttons with 20-pixel side margins, 32-pixel gaps and 5 spare pixels:
        ' five buttons give 175 + 192 + 5 = 372 high, three give 238; width is 545, or 325 in mode
        ' 4.
        Me.Width = WidthBottoni + LeftDisponibile * 2 + 5
        Me.Height = HeightBottoni * NumBottoni + TopDisponibile * (NumBottoni + 1) + 5
        ' Centring uses half the spare screen space; CInt rounds a .5 result to the nearest even
        ' integer.
        I = (Screen.PrimaryScreen.Bounds.Width - Me.Width)
        Me.Left = CInt(I / 2)
        I = (Screen.PrimaryScreen.Bounds.Height - Me.Height)
        Me.Top = CInt(I / 2)

        Me.TopMost = True
        Me.Visible = True
        Me.ResumeLayout()
        Me.TopMost = True
        ' Runs after the form is shown and overrides the designer colours.
        SettaColoriForm()
    End Sub

    ''' <summary>
    ''' Mode 1 maps buttons 0 to 4 to 255, 254, 0, 1 and 128 in FlagGestioneAOIAttiva and leaves
    ''' FlagReturnFormChooseNew untouched. Modes 2 to 4 store index + 1, so 3 always means the
    ''' CANCEL button.
    ''' </summary>
    Private Sub Command1Click(ByVal Index As Integer)
        Select Case FlagTipoFormChooseNew
            Case 1
                Select Case Index
                    Case 0
                        FlagGestioneAOIAttiva = 255
                    Case 1
                        FlagGestioneAOIAttiva = 254
                    Case 2
                        FlagGestioneAOIAttiva = 0
                    Case 3
                        FlagGestioneAOIAttiva = 1
                    Case 4
                        FlagGestioneAOIAttiva = 128
                End Select
            Case 2
                Select Case Index
                    Case 0
                        FlagReturnFormChooseNew = 1
                    Case 1
                        FlagReturnFormChooseNew = 2
                    Case 2
                        FlagReturnFormChooseNew = 3
                End Select
            Case 3
                Select Case Index
                    Case 0
                        FlagReturnFormChooseNew = 1
                    Case 1
                        FlagReturnFormChooseNew = 2
                    Case 2
                        FlagReturnFormChooseNew = 3
                End Select
            Case 4
                Select Case Index
                    Case 0
                        FlagReturnFormChooseNew = 1
                    Case 1
                        FlagReturnFormChooseNew = 2
                    Case 2
                        FlagReturnFormChooseNew = 3
                End Select
        End Select

        ' DoEvents lets the close messages be processed before control returns to the click
        ' handler.
        Me.Close()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' All five handlers work the same way: paint yellow, pump messages so the colour is drawn,
    ''' then block the UI thread for 150 ms so the feedback is seen before Command1Click closes the
    ''' form.
    ''' </summary>
    Private Sub _Command1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_0.Click
        _Command1_0.BackColor = System.Drawing.Color.Yellow
        Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        Command1Click(0)
    End Sub

    Private Sub _Command1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_1.Click
        _Command1_1.BackColor = System.Drawing.Color.Yellow
        Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        Command1Click(1)
    End Sub

    Private Sub _Command1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_2.Click
        _Command1_2.BackColor = System.Drawing.Color.Yellow
        Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        Command1Click(2)
    End Sub


    Private Sub _Command1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_3.Click
        _Command1_3.BackColor = System.Drawing.Color.Yellow
        Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        Command1Click(3)
    End Sub

    ''' <summary>
    ''' Button 4 is visible only in mode 1, so FlagGestioneAOIAttiva = 128 can only come from here.
    ''' </summary>
    Private Sub _Command1_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_4.Click
        _Command1_4.BackColor = System.Drawing.Color.Yellow
        Application.DoEvents()
        System.Threading.Thread.Sleep(150)
        Command1Click(4)
    End Sub

    ''' <summary>
    ''' The form background is converted from an OLE colour value. All five buttons, hidden ones
    ''' included, are reset to ColoreGrigioChiaro with black text.
    ''' </summary>
    Private Sub SettaColoriForm()
        Dim I As Integer

        Me.BackColor = System.Drawing.ColorTranslator.FromOle(ColoreComuneSfondoForms)
        For I = 0 To 4
            Command1(I).BackColor = ColoreGrigioChiaro
            Command1(I).ForeColor = Color.Black
        Next

        Application.DoEvents()
    End Sub
End Class
