''' <summary>
''' Shows a help window listing, as aligned text rows, which mouse and key inputs do what in the
''' window selected by Automorf1.FormAttivo, and lets the user copy that list to the clipboard. On
''' load the form is coloured from shared colour values, sized from the primary screen, filled by
''' DisplayVideataFormHelpComune, and only then centred, because centring needs the final size. That
''' method fills three parallel arrays from index 1 and stores the row count in RigheHelp. The copy
''' button reads the same arrays and count later, so it relies on the fill having already run, which
''' Load guarantees. The other button closes the form.
''' </summary>
Public Class DRABEMEXHlp

  ''' <summary>
  ''' Number of rows in the three arrays, which is the highest index written. Both the display loop
  ''' and the copy loop run 1 To RigheHelp, so this value alone decides how many rows appear and are
  ''' copied.
  ''' </summary>
  Private RigheHelp As Short = 0

  ''' <summary>
  ''' Oggetto, Evento and Azione are parallel: one index holds where the input applies, what the
  ''' input is, and what it does. Index 0 is never written. Indexes skipped by a +2 step stay
  ''' Nothing and later become blank separator rows.
  ''' </summary>
  Private Oggetto() As String
  Private Evento() As String
  Private Azione() As String

  ''' <summary>
  ''' Order matters here: colours first, then the size of the form and its controls, then the list
  ''' contents, and centring last so it uses the final Width and Height.
  ''' </summary>
  Private Sub DRABEMEXHlp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim WidthSchermo As Integer
    Dim HeightSchermo As Integer

    Dim Xform As Integer
    Dim Yform As Integer

    'Setta colori Form in base presente tabella
    SettaColoriForm()

    'Mette la form al centro dello schermo
    WidthSchermo = Screen.PrimaryScreen.Bounds.Width
    HeightSchermo = Screen.PrimaryScreen.Bounds.Height

    ' Width follows the screen, but height is fixed at 700. For example, a 1920-pixel-wide screen
    ' gives a 1720-pixel form.
    Me.Width = WidthSchermo - 200
    Me.Height = 700

    List1.Top = 20
    List1.Left = 35
    ' Leaves a 35-pixel margin on both sides of the list. With a 1720 form the list is 1650 wide
    ' and its right edge sits at 1685.
    List1.Width = Me.Width - 70
    List1.Height = 600

    ' The list spans 20 to 620 vertically, so both buttons sit just below it at 629.
    Button1.Top = 629
    Button1.Left = 30

    Button2.Top = 629
    ' Puts Button2's right edge on the list's right edge, whatever width the screen produced,
    ' while Button1 stays at the left.
    Button2.Left = List1.Left + List1.Width - Button2.Width

    Label1.Top = 3
    Label1.Left = 7
    Label1.Width = Me.Width

    Me.Text = "Help"

    ' Called after the layout so the rows are added to a list that already has its final width.
    DisplayVideataFormHelpComune()

    ' Because Width is the screen width minus 200, Xform always works out to 100. For height, a
    ' 1080 screen gives (1080 - 700) / 2 = 190. On a screen shorter than 700 the top becomes
    ' negative. The "/" result is a Double, and assigning it to Integer rounds a .5 to the nearest
    ' even number.
    Xform = (WidthSchermo - Me.Width) / 2
    Yform = (HeightSchermo - Me.Height) / 2
    Me.Left = Xform
    Me.Top = Yform

    ' Keeps the help above the program's other windows while the user works in them.
    Me.TopMost = True

    ' Lets pending window messages such as painting run before Load returns.
    Application.DoEvents()

  End Sub

  ''' <summary>
  ''' ColorTranslator.FromOle turns the integer OLE colour values held on Automorf1 into Color
  ''' values, so this help form uses the same colour scheme as the rest of the program.
  ''' </summary>
  Private Sub SettaColoriForm()
    'Setta colori Form in base presente tabella
    Me.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreComuneSfondoForms)

    Button1.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)
    Button2.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoComandi)

    Button1.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)
    Button2.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriComandi)

    Label1.BackColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreSfondoLabels)
    Label1.ForeColor = System.Drawing.ColorTranslator.FromOle(Automorf1.ColoreCaratteriLabels)
  End Sub

  ''' <summary>
  ''' Public, so it can be called again. Each call rebuilds the arrays from scratch and appends one
  ''' list row per array index, from 1 to RigheHelp.
  ''' </summary>
  Public Sub DisplayVideataFormHelpComune()
    Dim MyIdx As Integer = 0

    Dim LabelList1 As String
    Dim Riga As String = ""
    Dim RigaList1 As String = ""
    Dim SpaceOggetto As String
    Dim SpaceEvento As String
    Dim Ntotitem As Integer

    ' ReDim without Preserve discards the previous contents, so rows from an earlier call cannot
    ' linger. There are 301 slots, but index 0 is unused, which allows at most 300 rows.
    ReDim Oggetto(0 To 300)
    ReDim Evento(0 To 300)
    ReDim Azione(0 To 300)

    Dim LabelOggetto = "OBJECT"
    Dim LabelEvento = "EVENT"
    Dim LabelAzione = "ACTION"

    ' Each of the values 1, 2 and 3 has its own fixed table of rows. Any other value writes no
    ' rows and leaves RigheHelp as it was (0 on first use, giving an empty list).
    Select Case Automorf1.FormAttivo
      Case Is = 1

        ' The index is incremented before each write, so the first row lands at 1 and MyIdx always
        ' equals the last index written.
        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Left click on <Ref Area> text box"
        Azione(MyIdx) = "Change active lymphocyte area"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Left click on <Tuning> text boxes"
        Azione(MyIdx) = "Load <Tuning> window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Alt & Left click"
        Azione(MyIdx) = "Set manual white balance (you must put mouse on a white area)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Right click"
        Azione(MyIdx) = "Open magnified window (with regular layer mask overlay)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Alt & Right click"
        Azione(MyIdx) = "Open magnified window (with inverted layer mask overlay)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Right click"
        Azione(MyIdx) = "Get pixel info"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F1"
        Azione(MyIdx) = "Exit"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F2"
        Azione(MyIdx) = "Tune image adjustments"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F3"
        Azione(MyIdx) = "Hide/show windows frames"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F5"
        Azione(MyIdx) = "Switch to <Lymphocyte area> form"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F12"
        Azione(MyIdx) = "Help"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "+"
        Azione(MyIdx) = "Increase RGB mask range (+1)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "-"
        Azione(MyIdx) = "Decrease RGB mask range (-1)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Space Bar"
        Azione(MyIdx) = "Blinking of layer mask display"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "1-2-3-4-5-6-7-8-9"
        Azione(MyIdx) = "Set color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "B"
        Azione(MyIdx) = "Set blue overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "D"
        Azione(MyIdx) = "Delete all (cells and rectangles)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "E"
        Azione(MyIdx) = "Tune color layer mask"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F"
        Azione(MyIdx) = "Fit the original image to the screen for five seconds"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "G"
        Azione(MyIdx) = "Set green overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "I"
        Azione(MyIdx) = "Image info"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "M"
        Azione(MyIdx) = "Show masks"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "N"
        Azione(MyIdx) = "Jump to another image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "O"
        Azione(MyIdx) = "Exclusion of peripheral white background: ON - OFF"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "P"
        Azione(MyIdx) = "Pseudocolor mask:  ON - OFF"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "R"
        Azione(MyIdx) = "Set red overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "S"
        Azione(MyIdx) = "Save current image to <Captured images> folder"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "T"
        Azione(MyIdx) = "Display tiles:  ON - OFF"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "U"
        Azione(MyIdx) = "Undo color settings"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "V"
        Azione(MyIdx) = "Overlay inversion: ON - OFF"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "X"
        Azione(MyIdx) = "Increase color fine tuning A"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Z"
        Azione(MyIdx) = "Decrease color fine tuning A"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Right arrow"
        Azione(MyIdx) = "Go to the next image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Left arrow"
        Azione(MyIdx) = "Go to the previous image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & +"
        Azione(MyIdx) = "Increase RGB mask range (+5)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & -"
        Azione(MyIdx) = "Decrease RGB mask range (-5)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & B"
        Azione(MyIdx) = "Decrease BLUE mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & G"
        Azione(MyIdx) = "Decrease GREEN mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & R"
        Azione(MyIdx) = "Decrease RED mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & P / Shift & P"
        Azione(MyIdx) = "Pixel statistics (Overall / Layer mask)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & X"
        Azione(MyIdx) = "Increase color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Z"
        Azione(MyIdx) = "Decrease color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Shift & B"
        Azione(MyIdx) = "Increase BLUE mask range (+2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Shift & G"
        Azione(MyIdx) = "Increase GREEN mask range (+2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Shift & R"
        Azione(MyIdx) = "Increase RED mask range (+2)"

        ' The step of 2 skips index 46, which stays Nothing and shows as an empty row between the
        ' main-window group (rows 1-45) and the magnified-window group.
        MyIdx = MyIdx + 2
        Oggetto(MyIdx) = "Magnified window (regular overlay)"
        Evento(MyIdx) = "Left click"
        Azione(MyIdx) = "Add a color to layer mask (=sample positive cell)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window (inverted overlay)"
        Evento(MyIdx) = "Left click"
        Azione(MyIdx) = "Remove a color from layer mask"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Right click"
        Azione(MyIdx) = "Close window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Space Bar"
        Azione(MyIdx) = "Blinking of layer mask display"

        ' Another skipped index (51) separates the review-mode group, which fills rows 52-68.
        MyIdx = MyIdx + 2
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Space Bar"
        Azione(MyIdx) = "Blinking of layer mask display"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "+"
        Azione(MyIdx) = "Increase RGB mask range (+1)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "-"
        Azione(MyIdx) = "Decrease RGB mask range (-1)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "1-2-3-4-5-6-7-8-9"
        Azione(MyIdx) = "Set color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "T"
        Azione(MyIdx) = "Tune color layer mask"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "X"
        Azione(MyIdx) = "Increase color fine tuning A"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Z"
        Azione(MyIdx) = "Decrease color fine tuning A"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & +"
        Azione(MyIdx) = "Increase RGB mask range (+5)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & -"
        Azione(MyIdx) = "Decrease RGB mask range (-5)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & B"
        Azione(MyIdx) = "Decrease BLUE mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & G"
        Azione(MyIdx) = "Decrease GREEN mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & R"
        Azione(MyIdx) = "Decrease RED mask range (-2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & X"
        Azione(MyIdx) = "Increase color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Ctrl & Z"
        Azione(MyIdx) = "Decrease color fine tuning B"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Shift & B"
        Azione(MyIdx) = "Increase BLUE mask range (+2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Shift & G"
        Azione(MyIdx) = "Increase GREEN mask range (+2)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window: Review mode"
        Evento(MyIdx) = "Shift & R"
        Azione(MyIdx) = "Increase RED mask range (+2)"

        ' For this window the count ends at 68, including the two blank rows.
        RigheHelp = MyIdx

      Case Is = 2

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Esc"
        Azione(MyIdx) = "Exit"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F1"
        Azione(MyIdx) = "Exit"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F12"
        Azione(MyIdx) = "Help"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "+"
        Azione(MyIdx) = "Next image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "-"
        Azione(MyIdx) = "Previous image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Mouse right button click"
        Azione(MyIdx) = "Open magnified window"

        ' Index 7 is left empty as a separator. The magnified-window rows then run from 8 to 13,
        ' so RigheHelp becomes 13.
        MyIdx = MyIdx + 2
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Esc"
        Azione(MyIdx) = "Exit"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Left click"
        Azione(MyIdx) = "Set right and left points of diameter"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Ctrl & left click"
        Azione(MyIdx) = "Change points of diameter"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Right click"
        Azione(MyIdx) = "Save diameters and close magnified window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Ctrl & right click"
        Azione(MyIdx) = "Close magnified window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Space Bar"
        Azione(MyIdx) = "Toggle mask display"

        RigheHelp = MyIdx

      Case Is = 3

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Left click"
        Azione(MyIdx) = "Delete a cell or a rectangle"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Right click"
        Azione(MyIdx) = "Open magnified window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Esc"
        Azione(MyIdx) = "Return to <Layer mask and lymphocyte density> form"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F1"
        Azione(MyIdx) = "Exit"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F2"
        Azione(MyIdx) = "Hide/show windows frames"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F5"
        Azione(MyIdx) = "Return to <Layer mask and lymphocyte density> form"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "F12"
        Azione(MyIdx) = "Help"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "B"
        Azione(MyIdx) = "Set blue overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "D"
        Azione(MyIdx) = "Delete all (cells and rectangles)"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "G"
        Azione(MyIdx) = "Set green overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "R"
        Azione(MyIdx) = "Set red overlay"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "S"
        Azione(MyIdx) = "Save current image to <Captured images> folder"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Right arrow"
        Azione(MyIdx) = "Go to the next image"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Main window"
        Evento(MyIdx) = "Ctrl & Left arrow"
        Azione(MyIdx) = "Go to the previous image"

        ' Index 15 is left empty. The magnified-window rows fill 16-18, so RigheHelp becomes 18.
        MyIdx = MyIdx + 2
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Move the mouse while holding down the left button"
        Azione(MyIdx) = "Draw rectangular selection"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Right click"
        Azione(MyIdx) = "Close window"

        MyIdx = MyIdx + 1
        Oggetto(MyIdx) = "Magnified window"
        Evento(MyIdx) = "Space Bar"
        Azione(MyIdx) = "Toggle layer mask display"

        RigheHelp = MyIdx

    End Select

    Dim ii As Short
    Dim OggettoMax As Short = 0
    Dim EventoMax As Short = 0
    ' Finds the longest object and event texts so the next columns can start at a common offset.
    ' Len and Trim treat Nothing as length 0, so blank separator rows never widen a column.
    For ii = 1 To RigheHelp
      If Len(Trim(Oggetto(ii))) > OggettoMax Then OggettoMax = Len(Oggetto(ii))
      If Len(Trim(Evento(ii))) > EventoMax Then EventoMax = Len(Evento(ii))
    Next ii
    ' Header for Label1, using the same labels and the measured widths as spacing between them.
    Riga = Space(3) + LabelOggetto + Space(OggettoMax) + LabelEvento + Space(EventoMax) + LabelAzione
    Label1.Text = Riga

    Ntotitem = List1.Items.Count
    If Ntotitem < 0 Then
      List1.Items.Clear()
    End If

    ' Builds one list line per index. Blank separator indexes produce a line with only spaces and
    ' "- ".
    For ii = 1 To RigheHelp
      ' Trim turns Nothing into an empty string and writes the trimmed text back into the array.
      ' Button1_Click later copies these cleaned values.
      Oggetto(ii) = Trim(Oggetto(ii))
      RigaList1 = RigaList1 + LabelOggetto + ":  " + Oggetto(ii) + vbCr
      Evento(ii) = Trim(Evento(ii))
      RigaList1 = RigaList1 + LabelEvento + ":  " + Evento(ii) + vbCr
      Azione(ii) = Trim(Azione(ii))
      RigaList1 = RigaList1 + LabelAzione + ":  " + Azione(ii) + vbCr

      ' Pads each text to its column's maximum plus 5. For example, with the form-2 table the
      ' longest object is "Magnified window" (16), so "Main window" (11) gets 16 - 11 + 5 = 10
      ' spaces, then 4 more. The event column therefore starts after 25 characters on every row,
      ' and the columns only line up if List1 uses a fixed-width font.
      SpaceOggetto = Space(OggettoMax - Len(Oggetto(ii)) + 5)
      SpaceEvento = Space(EventoMax - Len(Evento(ii)) + 5)
      LabelList1 = Oggetto(ii) + SpaceOggetto + "    " + Evento(ii) + SpaceEvento + "- " + Azione(ii)
      List1.Items.Add(LabelList1)

    Next ii

    ' Restores the normal pointer once the list is filled.
    Cursor.Current = Cursors.Default

  End Sub

  ''' <summary>
  ''' Closes the help form; it keeps no state that must be saved.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    Me.Close()

  End Sub

  ''' <summary>
  ''' Copies the whole help table to the clipboard as plain text, one field per line, using the
  ''' trimmed arrays left by DisplayVideataFormHelpComune.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    Dim d As IDataObject
    Dim ClipHelp As String
    Dim vCr As String
    Dim ii As Integer

    vCr = vbCrLf
    ' The header mirrors one row's three lines, followed by a few line breaks that set it apart
    ' from the first row.
    ClipHelp = "OBJECT" + vCr + "EVENT" + vCr + "ACTION" + vCr + vbCr + vCr + vCr

    For ii = 1 To RigheHelp
      ' Each row becomes four lines: object, event, action and an empty line. Blank separator
      ' indexes produce just four empty lines.
      ClipHelp = ClipHelp + Oggetto(ii) + vCr + Evento(ii) + vCr + Azione(ii) + vCr + vCr
    Next ii

    d = New DataObject()

    d.SetData(DataFormats.Text, ClipHelp)

    ' Without the copy argument, SetDataObject leaves the data owned by this process, so it may
    ' disappear when the program exits. That is why the message asks the user to paste it before
    ' closing.
    Clipboard.SetDataObject(d)

    MsgBox("Help has been copied to Windows clipboard." + vbLf + "Paste it into a text editor (e.g. NotePad) before closing " + Automorf1.ProgramGlobalString + ".",
           MsgBoxStyle.OkOnly)

  End Sub

End Class
