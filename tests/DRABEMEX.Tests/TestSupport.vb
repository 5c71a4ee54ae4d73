Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a settings and data folder of their own for the program, and an
''' answerer that plays the user at the program's modal windows.
''' </summary>
Public Module TestSupport

    ''' <summary>
    ''' Points the program's settings folder (PathSetupMyProgram) and data drive (CommonDrive) at
    ''' new empty folders, as AutoMorf_Load would for a new user, and returns the data root.
    ''' </summary>
    Public Function NewUserFolders() As String
        Dim Root As String = Path.Combine(Path.GetTempPath(), "drabemex-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Root, "Documents", "DRABEMEX"))
        Directory.CreateDirectory(Path.Combine(Root, "Drive"))
        Automorf1.PathSetupMyProgram = Path.Combine(Root, "Documents", "DRABEMEX")
        Automorf1.CommonDrive = Path.Combine(Root, "Drive") & "/"
        Return Root
    End Function

    ''' <summary>The program's settings folder, DRABEMEX in the test's home (Mono's Personal folder).</summary>
    Public Function SettingsFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "/DRABEMEX"
    End Function

    ''' <summary>
    ''' Seeds the local settings with a data drive on this machine, as the user's answer to the
    ''' first start's drive prompt does, so that the start goes on to CaricaAutomorf.
    ''' </summary>
    Public Sub SeedDataDrive(ByVal Drive As String)
        AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
        Automorf1.PathSetupMyProgram = SettingsFolder()
        Directory.CreateDirectory(Automorf1.PathSetupMyProgram)
        Automorf1.NomeFileSettingsDriveDatiElaborazioniColore = Automorf1.ProgramGlobalString & "_LocalSettings.dat"
        Automorf1.CaricaDefaultSettingsDriveDatiElaborazioniColore(0)
        Automorf1.CommonDrive = Drive & "\"
        Automorf1.SalvaFileSettingsDriveDatiElaborazioniColore()
    End Sub

    ''' <summary>Clicks the button of a window whose caption starts with the given text.</summary>
    Public Function Click(ByVal Caption As String) As Action(Of Form)
        Return Sub(f)
                   Dim b As Button = FindAll(Of Button)(f).First(Function(x) x.Visible AndAlso x.Text.Trim().StartsWith(Caption, StringComparison.OrdinalIgnoreCase))
                   b.PerformClick()
               End Sub
    End Function

    ''' <summary>Types into the window's first visible text box, then presses its OK button.</summary>
    Public Function Type(ByVal Text As String, Optional ByVal Button As String = "OK") As Action(Of Form)
        Return Sub(f)
                   FindAll(Of TextBox)(f).First(Function(x) x.Visible).Text = Text
                   Click(Button)(f)
               End Sub
    End Function

    ''' <summary>Lets the windows handle the messages that reach them within one second.</summary>
    Public Sub DoEventsForASecond()
        Dim Fine As Date = Now.AddSeconds(1)
        Do While Now < Fine
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Runs the action from a timer once no routine of the window's class is on the stack, i.e.
    ''' once the window's own work below (its Load, a count) has ended.
    ''' </summary>
    Public Sub WhenFree(ByVal Window As Form, ByVal Action As Action)
        Dim Attesa As New Timer With {.Interval = 200}
        AddHandler Attesa.Tick, Sub()
                                    If New StackTrace().GetFrames().Any(Function(x) x.GetMethod().DeclaringType Is Window.GetType()) Then Exit Sub
                                    Attesa.Dispose()
                                    Action()
                                End Sub
        Attesa.Start()
    End Sub

    Public Function FindAll(Of T As Control)(ByVal Parent As Control) As List(Of T)
        Dim Found As New List(Of T)
        For Each c As Control In Parent.Controls
            If TypeOf c Is T Then Found.Add(DirectCast(c, T))
            Found.AddRange(FindAll(Of T)(c))
        Next
        Return Found
    End Function

    ''' <summary>All the texts a window shows, joined, to tell what it said.</summary>
    Public Function Texts(ByVal f As Control) As String
        Return f.Text & " | " & String.Join(" | ", FindAll(Of Control)(f).Where(Function(c) TypeOf c Is Label OrElse TypeOf c Is TextBox).Select(Function(c) c.Text))
    End Function

End Module

''' <summary>
''' Answers the modal windows that the program opens while a test runs, in order: each step gets
''' the window; a window beyond the given steps is closed. What each window said is kept in Seen.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private WithEvents Ticker As New System.Windows.Forms.Timer With {.Interval = 150}
    Private ReadOnly Steps As New Queue(Of Action(Of Form))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Waiting As New HashSet(Of Form)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray Answers() As Action(Of Form))
        For Each a In Answers
            Steps.Enqueue(a)
        Next
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso Not Handled.Contains(f) Then
                ' A window is answered on the tick after it shows, once its Load has run.
                If Waiting.Add(f) Then Continue For
                Handled.Add(f)
                Seen.Add(Texts(f))
                If Steps.Count > 0 Then Steps.Dequeue()(f) Else f.Close()
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub

End Class
