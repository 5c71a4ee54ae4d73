' STAND-IN for Microsoft Excel's automation server, ProgId "Excel.Application", which the program
' drives through CreateObject (Automorf1.14: InizializzaOutputExcel, InserisciCellaExcel,
' ImpostaRigaBoldExcel, FormattazioneFinaleWorksheet, SalvaFileExcel; Automorf1.4 SubSortMediana:
' Range and percentile) where isInstalled finds the key "Excel.Application" in the registry.
' Excel cannot be had here. Mono's CreateObject finds this class by its ProgId. It keeps the cells
' the program writes, SaveAs writes them out as plain text (one line a row, cells separated by
' tabs) under the name given, and Percentile computes as the spreadsheet function PERCENTILE
' does. Bold, alignment and column widths have no meaning in plain text and change nothing.
Imports System.Runtime.InteropServices

<ProgId("Excel.Application"), ComVisible(True)>
Public Class ExcelApplication
    Public DisplayAlerts As Boolean = True
    Public ReadOnly Workbooks As New ExcelWorkbooks()

    ' Application.Range: a range of the active sheet, the first sheet of the last workbook added.
    Public Function Range(ByVal Indirizzo As String) As ExcelRange
        Return Workbooks.Attiva.Worksheets(1).Range(Indirizzo)
    End Function

    ' PERCENTILE(range, k): the values sorted, rank k * (n - 1) from the first, linear
    ' interpolation between the two values around it. Cells that hold no number are left out, as
    ' the spreadsheet does; k outside 0..1 or no number is an error (#NUM!).
    Public Function Percentile(ByVal Intervallo As ExcelRange, ByVal k As Double) As Double
        Dim Valori As New List(Of Double)
        Dim Numero As Double
        For Each Valore As Object In Intervallo.Valori()
            If Valore IsNot Nothing AndAlso Double.TryParse(CStr(Valore), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Numero) Then Valori.Add(Numero)
        Next
        If Valori.Count = 0 OrElse k < 0 OrElse k > 1 Then Throw New ArgumentException("#NUM!")
        Valori.Sort()
        Dim Rango As Double = k * (Valori.Count - 1)
        Dim Basso As Integer = CInt(Math.Floor(Rango))
        If Basso >= Valori.Count - 1 Then Return Valori(Valori.Count - 1)
        Return Valori(Basso) + (Rango - Basso) * (Valori(Basso + 1) - Valori(Basso))
    End Function

    Public Sub Quit()
    End Sub
End Class

Public Class ExcelWorkbooks
    Friend Attiva As ExcelWorkbook

    Public Function Add() As ExcelWorkbook
        Attiva = New ExcelWorkbook()
        Return Attiva
    End Function
End Class

Public Class ExcelWorkbook
    Private ReadOnly Foglio As New ExcelWorksheet()

    Public Function Worksheets(ByVal Indice As Integer) As ExcelWorksheet
        Return Foglio
    End Function

    Public Sub SaveAs(ByVal NomeFile As String)
        Foglio.ScriviTesto(NomeFile)
    End Sub
End Class

Public Class ExcelWorksheet
    ' Cells by (row, column), both from 1.
    Friend ReadOnly Celle As New Dictionary(Of Point, Object)

    ' An address "C12" or a block "A2:D2" (one letter a column, as the program writes them).
    Public Function Range(ByVal Indirizzo As String) As ExcelRange
        Dim Estremi() As String = Indirizzo.ToUpperInvariant().Split(":"c)
        Dim Inizio As Point = Cella(Estremi(0))
        Dim Fine As Point = Cella(Estremi(Estremi.Length - 1))
        Return New ExcelRange(Me, Inizio, Fine)
    End Function

    Private Shared Function Cella(ByVal Indirizzo As String) As Point
        Return New Point(Asc(Indirizzo(0)) - 64, CInt(Indirizzo.Substring(1)))
    End Function

    Friend Sub ScriviTesto(ByVal NomeFile As String)
        Dim Righe As Integer = 0, Colonne As Integer = 0
        For Each Posizione As Point In Celle.Keys
            Colonne = Math.Max(Colonne, Posizione.X)
            Righe = Math.Max(Righe, Posizione.Y)
        Next
        Dim Testo As New System.Text.StringBuilder()
        For Riga As Integer = 1 To Righe
            Dim Campi(Colonne - 1) As String
            For Colonna As Integer = 1 To Colonne
                Dim Valore As Object = Nothing
                Celle.TryGetValue(New Point(Colonna, Riga), Valore)
                Campi(Colonna - 1) = If(Valore Is Nothing, "", Convert.ToString(Valore, Globalization.CultureInfo.InvariantCulture))
            Next
            Testo.Append(String.Join(vbTab, Campi)).Append(vbCrLf)
        Next
        System.IO.File.WriteAllText(System.IO.Path.GetFullPath(NomeFile), Testo.ToString())
    End Sub
End Class

Public Class ExcelRange
    Private ReadOnly Foglio As ExcelWorksheet
    Private ReadOnly Inizio, Fine As Point
    Public ReadOnly Font As New ExcelFont()
    Public VerticalAlignment As Object
    Public HorizontalAlignment As Object

    Friend Sub New(ByVal FoglioLoc As ExcelWorksheet, ByVal InizioLoc As Point, ByVal FineLoc As Point)
        Foglio = FoglioLoc
        Inizio = InizioLoc
        Fine = FineLoc
    End Sub

    ' The value of the first cell; setting it sets every cell of the range.
    Public Property Value As Object
        Get
            Dim Valore As Object = Nothing
            Foglio.Celle.TryGetValue(Inizio, Valore)
            Return Valore
        End Get
        Set(ByVal NuovoValore As Object)
            For Colonna As Integer = Inizio.X To Fine.X
                For Riga As Integer = Inizio.Y To Fine.Y
                    Foglio.Celle(New Point(Colonna, Riga)) = NuovoValore
                Next
            Next
        End Set
    End Property

    Public ReadOnly Property Columns As ExcelRange
        Get
            Return Me
        End Get
    End Property

    Public Sub AutoFit()
    End Sub

    Friend Function Valori() As List(Of Object)
        Dim Elenco As New List(Of Object)
        For Colonna As Integer = Inizio.X To Fine.X
            For Riga As Integer = Inizio.Y To Fine.Y
                Dim Valore As Object = Nothing
                If Foglio.Celle.TryGetValue(New Point(Colonna, Riga), Valore) Then Elenco.Add(Valore)
            Next
        Next
        Return Elenco
    End Function
End Class

Public Class ExcelFont
    Public Bold As Boolean
End Class
