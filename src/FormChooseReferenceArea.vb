''' <summary>
''' Chooses the reference lymphocyte area among the nine LabelChooseAreaReference(1..9) texts.
''' In: FormChooseReferenceAreaType, 0 = the active area (Setup and FormAutoCount), 1 = the area
''' of the overall analysis (FormProc), which works on the area files only, so the fixed standard
''' value (1) is not offered. Out: ReturnReferenceLymphocyteAreaSelection, 1..9, or 0 on Exit.
''' </summary>
Public Class FormChooseReferenceArea
    ''' <summary>
    ''' Filled in Load with the nine choice buttons, index 1..9 as the selection they return.
    ''' </summary>
    Dim Command1(9) As Button

    Private Sub FormChooseReferenceArea_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Command1(1) = _Command1_1
        Command1(2) = _Command1_2
        Command1(3) = _Command1_3
        Command1(4) = _Command1_4
        Command1(5) = _Command1_5
        Command1(6) = _Command1_6
        Command1(7) = _Command1_7
        Command1(8) = _Command1_8
        Command1(9) = _Command1_9
        ' Exit leaves 0 unless a choice is clicked.
        ReturnReferenceLymphocyteAreaSelection = 0
        For I = 1 To 9
            Command1(I).Text = LabelChooseAreaReference(I)
        Next
        Select Case FormChooseReferenceAreaType
            Case 0
                Me.Text = "Set active lymphocyte area"
                Label1.Text = "REFERENCE LYMPHOCYTE AREA OF THE ANALYSIS"
            Case 1
                Me.Text = "Overall analysis"
                Label1.Text = "REFERENCE LYMPHOCYTE AREA OF THE OVERALL ANALYSIS"
                Command1(1).Enabled = False
        End Select
        Call SettaColoriForm()
    End Sub

    Private Sub Command1Click(ByVal Index As Integer)
        ReturnReferenceLymphocyteAreaSelection = Index
        Me.Close()
    End Sub

    Private Sub _Command1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_1.Click
        Command1Click(1)
    End Sub

    Private Sub _Command1_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_2.Click
        Command1Click(2)
    End Sub

    Private Sub _Command1_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_3.Click
        Command1Click(3)
    End Sub

    Private Sub _Command1_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_4.Click
        Command1Click(4)
    End Sub

    Private Sub _Command1_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_5.Click
        Command1Click(5)
    End Sub

    Private Sub _Command1_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_6.Click
        Command1Click(6)
    End Sub

    Private Sub _Command1_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_7.Click
        Command1Click(7)
    End Sub

    Private Sub _Command1_8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_8.Click
        Command1Click(8)
    End Sub

    Private Sub _Command1_9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Command1_9.Click
        Command1Click(9)
    End Sub

    Private Sub TastoUscita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TastoUscita.Click
        ReturnReferenceLymphocyteAreaSelection = 0
        Me.Close()
    End Sub

    Private Sub SettaColoriForm()
        Dim I As Integer
        Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)
        Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
        Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
        For I = 1 To 9
            Command1(I).BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
            Command1(I).ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
        Next
        ' The active area, when this is the active-area choice, is marked as FormChooseNew marks
        ' a pressed button.
        If FormChooseReferenceAreaType = 0 And FlagReferenceLymphocyteAreaSelection >= 1 And FlagReferenceLymphocyteAreaSelection <= 9 Then
            Command1(FlagReferenceLymphocyteAreaSelection).BackColor = Color.Yellow
            Command1(FlagReferenceLymphocyteAreaSelection).ForeColor = Color.Black
        End If
        TastoUscita.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
        TastoUscita.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
    End Sub

End Class
