' Lists the color masks kept in the shared arrays RedColoreSelezionato, GreenColoreSelezionato and
' BlueColoreSelezionato (indexes 1 to ContaSelezioniColori) with their HSL values, and lets the
' user delete one, average them all, or add one typed in. A negative red marks a removing mask,
' and only the row color shows that sign. Each action reports through OutputFormDisplayColorMask
' and closes the form: 0 for no change, the 1-based mask number to delete, 99999 after averaging,
' 99998 after adding. While FlagActiveReview is set, the actions that change masks only beep.
' Option Compare Text makes string comparisons ignore case.
Option Compare Text

Public Class FormDisplayColorMask

   ''' <summary>
   ''' Text of the R, G and B cells and the row index from the last clicked row. Button2_Click_1
   ''' compares these to find the mask to delete, and an index of -1 means no row has been clicked.
   ''' </summary>
   Dim RedSelezionato As String = ""
   Dim GreenSelezionato As String = ""
   Dim BlueSelezionato As String = ""
   Dim IndiceSelezionato As Integer = -1

   Private Sub FormDisplayColorMask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

      Me.Text = "FEATURES OF COLOR MASKS"

      Label1.Text = "Red background = values adding a color to layer mask"
      Label2.Text = "Blue background = values removing a color from layer mask"

      ' Delete starts disabled, so a row must be clicked before the selection fields hold anything
      ' to match.
      Button2.Enabled = False

      ' The rows must exist before ColoraLineeLista, which reaches row i - 1 for each mask i.
      showListViewDetails()

      ColoraLineeLista()

      SettaColoriForm()

   End Sub

   ''' <summary>
   ''' Rebuilds all columns and rows from the shared arrays, so row i - 1 shows mask i. Calling it
   ''' again does not duplicate anything, because both collections are cleared first.
   ''' </summary>
   Private Sub showListViewDetails()

      Dim myItem As ListViewItem
      Dim Red1, Green1, Blue1 As Double
      Dim Red2, Green2, Blue2 As String
      Dim Hh, Ss, Ll As Double
      Dim i As Integer

      With ListView1

         .View = View.Details
         .FullRowSelect = True

         .Columns.Clear()
         .Items.Clear()
         .Columns.Add("N°")
         .Columns.Add("Red")
         .Columns.Add("Green")
         .Columns.Add("Blue")
         .Columns.Add("Hue")
         .Columns.Add("Saturation")
         .Columns.Add("Lightness")

         For i = 1 To ContaSelezioniColori

            ' The sign is dropped for display and for the HSL conversion. For example, a red of
            ' -120 shows as 120, the same as an adding mask of 120.
            Red1 = Math.Abs(CDbl(RedColoreSelezionato(i)))
            Green1 = GreenColoreSelezionato(i)
            Blue1 = BlueColoreSelezionato(i)

            Red2 = Trim(Str(Red1))
            Green2 = Trim(Str(Green1))
            Blue2 = Trim(Str(Blue1))

            RGBtoHSLnew(Red1, Green1, Blue1, Hh, Ss, Ll)

            myItem = New ListViewItem(Trim(Str(i)))
            myItem.SubItems.Add(Red2)
            myItem.SubItems.Add(Green2)
            myItem.SubItems.Add(Blue2)
            myItem.SubItems.Add(Trim(Str(Hh)))
            myItem.SubItems.Add(Trim(Str(Ss)))
            myItem.SubItems.Add(Trim(Str(Ll)))
            .Items.Add(myItem)
            Bt = Str(Hh) & Str(Ss) & Str(Ll)

         Next i

         ' Averaging needs at least two masks, so with one mask or none the button is hidden.
         If ContaSelezioniColori > 1 Then
            Button3.Visible = True
         Else
            Button3.Visible = False
         End If

      End With

   End Sub

   ''' <summary>
   ''' Records which row was clicked. With a single row, delete and average are turned off, so the
   ''' last mask cannot be removed or averaged from here.
   ''' </summary>
   Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click

      RedSelezionato = ListView1.SelectedItems(0).SubItems(1).Text
      GreenSelezionato = ListView1.SelectedItems(0).SubItems(2).Text
      BlueSelezionato = ListView1.SelectedItems(0).SubItems(3).Text
      IndiceSelezionato = ListView1.SelectedItems(0).Index

      If ListView1.Items.Count = 1 Then
         Button2.Enabled = False
         Button3.Visible = False
      Else
         Button2.Enabled = True
         Button3.Visible = True
      End If

   End Sub

   Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

      ' 0 tells the caller to leave the masks unchanged.
      OutputFormDisplayColorMask = 0

      Me.Close()

   End Sub

   Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

      If FlagActiveReview Then
         Beep()
         Exit Sub
      End If

      ' Keeps at least one mask.
      If ListView1.Items.Count = 1 Then Exit Sub

      Dim Red2 As String = ""
      Dim Green2 As String = ""
      Dim Blue2 As String = ""
      Dim i As Integer

      For i = 0 To ListView1.Items.Count - 1

         Red2 = ListView1.Items(i).SubItems(1).Text
         Green2 = ListView1.Items(i).SubItems(2).Text
         Blue2 = ListView1.Items(i).SubItems(3).Text

         ' Rows are matched on the R, G, B text and on the clicked row, since red is shown without
         ' its sign and two masks may show the same values.
         If i = IndiceSelezionato And Red2 = RedSelezionato And Green2 = GreenSelezionato And Blue2 = BlueSelezionato Then
            ' Turns the 0-based row index into the 1-based array index. A click on the third row
            ' gives i = 2, so mask 3 is the one to delete.
            OutputFormDisplayColorMask = i + 1
         End If

      Next i

      MsgFormMessage = "DO YOU WANT TO DELETE COLOR MASK N° " & Trim(Str(OutputFormDisplayColorMask)) & " ?"
      ButtonsFormMessage = 11
      ApriFormMessage(1)

      ' Only a response of 1 counts as consent. On it the form closes, leaving the caller to
      ' delete the mask.
      If ResponseFormMessage = 1 Then

         Me.Close()

      Else

         ' On refusal, the result is reset so that closing later deletes nothing, and delete stays
         ' off until another row is clicked.
         OutputFormDisplayColorMask = 0
         Button2.Enabled = False
         Exit Sub

      End If

   End Sub

   ''' <summary>
   ''' Copies the shared OLE color values onto the form, the buttons and the labels.
   ''' </summary>
   Private Sub SettaColoriForm()

      Me.BackColor = ColorTranslator.FromOle(ColoreComuneSfondoForms)

      Button1.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
      Button2.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
      Button3.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)
      Button4.BackColor = ColorTranslator.FromOle(ColoreSfondoComandi)

      Button1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
      Button2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
      Button3.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)
      Button4.ForeColor = ColorTranslator.FromOle(ColoreCaratteriComandi)

      Label1.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)
      Label2.BackColor = ColorTranslator.FromOle(ColoreSfondoLabels)

      Label1.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)
      Label2.ForeColor = ColorTranslator.FromOle(ColoreCaratteriLabels)

   End Sub

   Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

      If FlagActiveReview Then
         Beep()
         Exit Sub
      End If

      MsgFormMessage = "DO YOU WANT TO AVERAGE VALUES OF LAYER MASKS?"
      ButtonsFormMessage = 11
      ApriFormMessage(1)
      If ResponseFormMessage = 1 Then AverageMasks(1)

   End Sub

   ''' <summary>
   ''' Splits the masks into adding and removing groups and sums R, G and B for each group. It then
   ''' replaces every mask with at most two: the adding mean first, then the removing mean with its
   ''' red negated. Only SistemaColore 1 writes to the arrays.
   ''' </summary>
   Private Sub AverageMasks(ByVal SistemaColore As Byte)

      Dim i As Integer
      Dim SommaRosso1 As Integer = 0
      Dim SommaVerde1 As Integer = 0
      Dim SommaBlu1 As Integer = 0
      Dim SommaRosso2 As Integer = 0
      Dim SommaVerde2 As Integer = 0
      Dim SommaBlu2 As Integer = 0
      Dim ValR, ValG, ValB As Double
      Dim ValMediaRossoP1, ValMediaVerdeP1, ValMediaBluP1 As Integer
      Dim ValMediaRossoP2, ValMediaVerdeP2, ValMediaBluP2 As Integer
      Dim ValInt As Integer
      Dim H, S, L As Double
      Dim HP, SP, LP As Double
      Dim SommaH As Double = 0.0
      Dim SommaS As Double = 0.0
      Dim SommaL As Double = 0.0
      Dim SommaHP As Double = 0.0
      Dim SommaSP As Double = 0.0
      Dim SommaLP As Double = 0.0
      Dim ContaP1 As Integer = 0
      Dim ContaP2 As Integer = 0
      Dim k1 As Double

      For i = 1 To ContaSelezioniColori

         ' Masks with positive red and masks with negative red are averaged separately. A red of
         ' exactly 0 has sign 0 and is averaged with the removing masks, as the count treats it.
         Select Case Math.Sign(RedColoreSelezionato(i))

            Case = 1

               ContaP1 = ContaP1 + 1

               SommaRosso1 = SommaRosso1 + RedColoreSelezionato(i)
               SommaVerde1 = SommaVerde1 + GreenColoreSelezionato(i)
               SommaBlu1 = SommaBlu1 + BlueColoreSelezionato(i)

               ValR = RedColoreSelezionato(i)
               ValG = GreenColoreSelezionato(i)
               ValB = BlueColoreSelezionato(i)

               RGBtoHSLnew(ValR, ValG, ValB, H, S, L)

               SommaH = SommaH + H
               SommaS = SommaS + S
               SommaL = SommaL + L

            Case -1, 0

               ContaP2 = ContaP2 + 1

               SommaRosso2 = SommaRosso2 + Math.Abs(RedColoreSelezionato(i))
               SommaVerde2 = SommaVerde2 + GreenColoreSelezionato(i)
               SommaBlu2 = SommaBlu2 + BlueColoreSelezionato(i)

               ValR = Math.Abs(RedColoreSelezionato(i))
               ValG = GreenColoreSelezionato(i)
               ValB = BlueColoreSelezionato(i)

               RGBtoHSLnew(ValR, ValG, ValB, HP, SP, LP)

               SommaHP = SommaHP + HP
               SommaSP = SommaSP + SP
               SommaLP = SommaLP + LP

         End Select

      Next i

      ' Each mean is the floored integer part plus ArrotondaIntero of the fraction. For example,
      ' reds 100 and 101 give 100.5, so ValInt = 100 and k1 = 0.5.
      If ContaP1 > 0 Then

         ValR = SommaRosso1 / ContaP1
         ValInt = Int(ValR)
         k1 = ValR - ValInt
         ValMediaRossoP1 = ValInt + ArrotondaIntero(k1)

         ValG = SommaVerde1 / ContaP1
         ValInt = Int(ValG)
         k1 = ValG - ValInt
         ValMediaVerdeP1 = ValInt + ArrotondaIntero(k1)

         ValB = SommaBlu1 / ContaP1
         ValInt = Int(ValB)
         k1 = ValB - ValInt
         ValMediaBluP1 = ValInt + ArrotondaIntero(k1)

         H = SommaH / ContaP1
         S = SommaS / ContaP1
         L = SommaL / ContaP1

      End If

      ' When a group is empty its means stay 0, and it is not written back below.
      If ContaP2 > 0 Then

         ValR = SommaRosso2 / ContaP2
         ValInt = Int(ValR)
         k1 = ValR - ValInt
         ValMediaRossoP2 = ValInt + ArrotondaIntero(k1)

         ValG = SommaVerde2 / ContaP2
         ValInt = Int(ValG)
         k1 = ValG - ValInt
         ValMediaVerdeP2 = ValInt + ArrotondaIntero(k1)

         ValB = SommaBlu2 / ContaP2
         ValInt = Int(ValB)
         k1 = ValB - ValInt
         ValMediaBluP2 = ValInt + ArrotondaIntero(k1)

         HP = SommaHP / ContaP2
         SP = SommaSP / ContaP2
         LP = SommaLP / ContaP2

      End If


      Select Case SistemaColore

         Case = 1 ' RGB

            ' Aggiorna matrici e indici
            ContaSelezioniColori = 0

            If ContaP1 > 0 Then
               ContaSelezioniColori = ContaSelezioniColori + 1
               RedColoreSelezionato(ContaSelezioniColori) = ValMediaRossoP1
               GreenColoreSelezionato(ContaSelezioniColori) = ValMediaVerdeP1
               BlueColoreSelezionato(ContaSelezioniColori) = ValMediaBluP1
            End If

            If ContaP2 > 0 Then
               ContaSelezioniColori = ContaSelezioniColori + 1
               ' Puts back the removing sign, so a mean of 80 is stored as -80. If every removing
               ' mask had a red of 0, this stores 0, and ColoraLineeLista then paints that row as
               ' adding.
               RedColoreSelezionato(ContaSelezioniColori) = ValMediaRossoP2 * -1
               GreenColoreSelezionato(ContaSelezioniColori) = ValMediaVerdeP2
               BlueColoreSelezionato(ContaSelezioniColori) = ValMediaBluP2
            End If

         Case = 2 ' HSL

      End Select

      ' 99999 tells the caller the masks were averaged.
      OutputFormDisplayColorMask = 99999

      Me.Close()

   End Sub

   ''' <summary>
   ''' Asks for red, green and blue in turn through MyInputBox, reading each answer from
   ''' MIBOutputValue. An empty answer or a value outside 0-255 stops with nothing changed. Red is
   ''' stored as given, so a mask added here is never a removing one.
   ''' </summary>
   Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

      Dim Risp As String
      Dim R_Rosso, R_Verde, R_Blu As String

      If FlagActiveReview Then
         Beep()
         Exit Sub
      End If

      MsgFormMessage = "DO YOU WANT TO ADD A NEW LAYER MASK USING KEYBOARD?"
      ButtonsFormMessage = 11
      ApriFormMessage(1)
      If ResponseFormMessage = 1 Then

         MIBLabel = "Red value of new layer mask (range 0-255)"
         MIBDefValue = ""

         Dim Form As Form = New MyInputBox
         Form.ShowDialog()

         Risp = MIBOutputValue

         If Risp = "" Then Exit Sub

         ' The range check uses MyVal's numeric reading of the text, not the text itself.
         If MyVal(Risp) < 0 Or MyVal(Risp) > 255 Then
            Beep()
            Exit Sub
         End If

         R_Rosso = Risp

         MIBLabel = "Green value of new layer mask (range 0-255)"
         MIBDefValue = ""

         Form = New MyInputBox
         Form.ShowDialog()

         Risp = MIBOutputValue

         If Risp = "" Then Exit Sub

         If MyVal(Risp) < 0 Or MyVal(Risp) > 255 Then
            Beep()
            Exit Sub
         End If

         R_Verde = Risp

         MIBLabel = "Blue value of new layer mask (range 0-255)"
         MIBDefValue = ""

         Form = New MyInputBox
         Form.ShowDialog()

         Risp = MIBOutputValue

         If Risp = "" Then Exit Sub

         If MyVal(Risp) < 0 Or MyVal(Risp) > 255 Then
            Beep()
            Exit Sub
         End If

         R_Blu = Risp

         K = ContaSelezioniColori + 1

         ' CInt turns MyVal's result into a whole number before it is stored.
         RedColoreSelezionato(K) = CInt(MyVal(R_Rosso))
         GreenColoreSelezionato(K) = CInt(MyVal(R_Verde))
         BlueColoreSelezionato(K) = CInt(MyVal(R_Blu))

         ' The count goes up only after all three channels are stored, so an early exit above
         ' leaves the arrays untouched.
         ContaSelezioniColori = K

         ' 99998 tells the caller a mask was appended.
         OutputFormDisplayColorMask = 99998

         Me.Close()

      End If

   End Sub

   ''' <summary>
   ''' Paints a row blue only when red is negative. A red of 0 gets the red background, as an adding
   ''' mask does, even though AverageMasks groups it with the removing masks.
   ''' </summary>
   Private Sub ColoraLineeLista()

      Dim i As Integer

      For i = 1 To ContaSelezioniColori
         ListView1.Items(i - 1).ForeColor = Color.White
         If Math.Sign(RedColoreSelezionato(i)) = -1 Then
            ListView1.Items(i - 1).BackColor = Color.Blue
         Else
            ListView1.Items(i - 1).BackColor = Color.Red
         End If
      Next

   End Sub

End Class
