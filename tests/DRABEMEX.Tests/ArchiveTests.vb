Imports System.IO

''' <summary>
''' Job 14: File > Store analysis data and Recover stored analysis data (FormProc modes 4 and 5),
''' run as their menu items open them: TipoSelezioneFormProc 4 or 5 and program letter "M".
''' </summary>
Public Class ArchiveTests

    ''' <summary>
    ''' Folder paths that NewCaseFolders sets again for each test. Analysis holds the case files
    ''' that a store packs and a recover writes back. Captured is where the tests look for the
    ''' "&lt;case&gt;.ARC.DRABEMEX" archive.
    ''' </summary>
    Private Analysis, Captured As String

    ''' <summary>Folders and an active 40X calibration, as Start > #1 and #2 leave them.</summary>
    Private Sub NewCaseFolders()
        ' NewUserFolders gives a fresh root, and every folder used below is made under
        ' Root\Drive\DRABEMEX.
        Dim Root As String = NewUserFolders()
        AutomorfIntestazione.AssegnazioneGeneraleNomiProgramma()
        Analysis = Path.Combine(Root, "Drive", "DRABEMEX", "Image analysis")
        Captured = Path.Combine(Root, "Drive", "DRABEMEX", "Captured images")
        Directory.CreateDirectory(Analysis)
        Directory.CreateDirectory(Captured)
        ' These point the program at the same two folders created above. The assertions read them
        ' through Analysis and Captured, so both pairs must name the same places.
        Automorf1.PathFilesImmagini = Root & "/Drive/DRABEMEX\Image analysis"
        Automorf1.PathImmaginiAcquisite = Root & "/Drive/DRABEMEX\Captured images"
        Automorf1.TempFolder = Path.GetTempPath()
        Automorf1.NumeroMassimoFilesFolder = 12000
        ' The extension matches the .TIF case files that the tests make.
        Automorf1.ActiveFileExt = "TIF"
        ' ReDim to 6 gives indexes 0 to 6, and the labels start at 1. With FlagCalibrazioneAttiva
        ' = 1 the active magnification is Magnification(1), "40X"; a test later sets 2 to make
        ' "20X" active.
        ReDim Automorf1.Magnification(6)
        Automorf1.Magnification(1) = "40X"
        Automorf1.Magnification(2) = "20X"
        Automorf1.FlagCalibrazioneAttiva = 1
        ' The program's message windows are shown, so DialogAnswerer can answer them and record
        ' their text.
        Automorf1.FlagNoMessage = False
    End Sub

    ''' <summary>A file of the case holding every byte value, with a modification time of its own.</summary>
    Private Function MakeFile(ByVal Name As String, ByVal Seed As Integer) As Byte()
        ' The upper bound is inclusive, so the array holds 769 + Seed bytes and each Seed gives a
        ' different length. Because 7 and 256 share no factor, every 256 consecutive n give all
        ' 256 byte values. For example, Seed 0 gives 0, 7, 14, ... and n = 37 gives 259 Mod 256 =
        ' 3.
        Dim Bytes(3 * 256 + Seed) As Byte
        For n As Integer = 0 To Bytes.Length - 1
            Bytes(n) = CByte((n * 7 + Seed) Mod 256)
        Next
        File.WriteAllBytes(Path.Combine(Analysis, Name), Bytes)
        ' The day is 5 + Seed and the time carries 250 ms, so each file has its own time and a
        ' restore must keep the milliseconds. Seed must stay at 26 or below so the day remains
        ' valid in March.
        File.SetLastWriteTimeUtc(Path.Combine(Analysis, Name), New DateTime(2020, 3, 5 + Seed, 15, 7, 9, 250, DateTimeKind.Utc))
        Return Bytes
    End Function

    ''' <summary>
    ''' Opens FormProc in the given mode, checks the listed cases named (all when none), presses
    ''' the button and answers the windows that follow. Returns what they said.
    ''' </summary>
    Private Function RunFormProc(ByVal Mode As Short, ByVal Answers() As Action(Of Form), ByVal Press As Func(Of FormProc, Button), ByVal ParamArray Cases() As String) As List(Of String)
        ' The mode and program letter are set before New FormProc, as the menu items do. Mode 4
        ' lists the cases in Analysis, and mode 5 lists the stored archives.
        Automorf1.TipoSelezioneFormProc = Mode
        Automorf1.IdentificativoProgramma = "M"
        Dim F As New FormProc
        ' Windows that open while the answerer is in scope are answered in the order of Answers.
        ' The Return inside Using reads Seen before Dispose runs.
        Using Answerer As New DialogAnswerer(Answers)
            F.Show()
            ' Pending messages are processed so that ListView1 is filled before its items are
            ' checked.
            Application.DoEvents()
            For Each Item As ListViewItem In F.ListView1.Items
                ' An empty Cases checks every item. A name that matches no item, such as "NONE",
                ' leaves all of them unchecked.
                Item.Checked = Cases.Length = 0 OrElse Cases.Contains(Item.Text)
            Next
            ' PerformClick runs the handler synchronously, so every question it raises is answered
            ' before the next line.
            Press(F).PerformClick()
            ' The handler may already have disposed the form, and Close is only called on one that
            ' is still alive.
            If Not F.IsDisposed Then F.Close()
            Return Answerer.Seen
        End Using
    End Function

    ''' <summary>
    ''' Lists the item texts that FormProc shows for a mode, without pressing any button.
    ''' </summary>
    Private Function Listed(ByVal Mode As Short) As String()
        Automorf1.TipoSelezioneFormProc = Mode
        Automorf1.IdentificativoProgramma = "M"
        Using F As New FormProc
            F.Show()
            Application.DoEvents()
            Return F.ListView1.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub StoreThenRecoverGivesBackTheCaseWithItsBytesAndTimes()
        NewCaseFolders()
        ' These are four files of one case: two images, an .LMA and an .ARE.
        Dim Names() As String = {"CASE0000001-CD3-40X.01M.TIF", "CASE0000001-CD3-40X.02M.TIF", "CASE0000001-CD3-40X.01M.LMA", "CASE0000001-CD3-40X.01M.ARE"}
        Dim Contents As New Dictionary(Of String, Byte())
        For n As Integer = 0 To Names.Length - 1
            Contents(Names(n)) = MakeFile(Names(n), n)
        Next
        ' The .ARE file is read-only: the archive keeps that. The store's check that the originals
        ' can be opened for writing would stop at it, so it is made writable before that check.
        Dim Are As String = Path.Combine(Analysis, Names(3))
        File.SetAttributes(Are, FileAttributes.ReadOnly)
        ' The attributes are taken after ReadOnly is set, so the restored .ARE must come back
        ' read-only.
        Dim Attributes = Names.ToDictionary(Function(n) n, Function(n) File.GetAttributes(Path.Combine(Analysis, n)))

        ' The first store window is answered by making the .ARE writable and then pressing OK.
        ' Seen(1) is the question about deleting the originals, answered YES.
        Dim Seen = RunFormProc(4, {Sub(f)
                                       File.SetAttributes(Are, FileAttributes.Normal)
                                       Click("OK")(f)
                                   End Sub, Click("YES")}, Function(f) f.Button7)
        Assert.Contains("DO YOU WANT TO DELETE INPUT FILES?", Seen(1))
        ' YES removed all four originals.
        Assert.Empty(Directory.GetFiles(Analysis))
        Assert.True(File.Exists(Path.Combine(Captured, "CASE0000001.ARC.DRABEMEX")))
        ' The archive is named by the case alone, and mode 5 now lists it.
        Assert.Equal({"CASE0000001"}, Listed(5))

        ' Seen(0) reports the recovery. After the second window's YES, the archive is gone.
        Seen = RunFormProc(5, {Click("OK"), Click("YES")}, Function(f) f.Button7)
        Assert.Contains("OK: DATA HAVE BEEN RECOVERED", Seen(0))
        Assert.False(File.Exists(Path.Combine(Captured, "CASE0000001.ARC.DRABEMEX")))
        ' Both sides are ordered because Directory.GetFiles gives no order.
        Assert.Equal(Names.OrderBy(Function(n) n), Directory.GetFiles(Analysis).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n))
        For n As Integer = 0 To Names.Length - 1
            Dim Restored As String = Path.Combine(Analysis, Names(n))
            Assert.Equal(Contents(Names(n)), File.ReadAllBytes(Restored))
            Assert.Equal(New DateTime(2020, 3, 5 + n, 15, 7, 9, 250, DateTimeKind.Utc), File.GetLastWriteTimeUtc(Restored))
            ' The .ARE comes back ReadOnly and the other files keep their own attributes.
            Assert.Equal(Attributes(Names(n)), File.GetAttributes(Restored))
        Next
        ' The recovered case appears again in the store list.
        Assert.Equal({"CASE0000001"}, Listed(4))
    End Sub

    <Fact>
    Public Sub RecoverOfAnotherMagnificationLeavesThoseFilesInTheArchive()
        NewCaseFolders()
        ' Two files of one case at two magnifications go into a single archive.
        Dim X40 As String = Path.Combine(Analysis, "CASE0000002-CD3-40X.01M.TIF"), X20 As String = Path.Combine(Analysis, "CASE0000002-CD3-20X.01M.TIF")
        MakeFile(Path.GetFileName(X40), 1)
        Dim Bytes20 As Byte() = MakeFile(Path.GetFileName(X20), 2)
        ' The NO answer keeps the originals, as the next assertion checks.
        RunFormProc(4, {Click("OK"), Click("NO")}, Function(f) f.Button7)
        Assert.True(File.Exists(X40) And File.Exists(X20))
        ' Only the 40X file is left in Analysis, so the recover below meets a file that already
        ' exists.
        File.Delete(X20)

        ' 40X active: the 40X file is there already and is kept (NO); the 20X one stays packed.
        Dim Seen = RunFormProc(5, {Click("NO"), Click("OK")}, Function(f) f.Button7)
        ' Seen(0) is the already-exists question, answered NO. Seen(1) is the warning, answered
        ' OK.
        Assert.Contains("<CASE0000002-CD3-40X.01M.TIF> FILE ALREADY EXISTS", Seen(0))
        Assert.Contains("WARNING: SOME DATA HAVE NOT BEEN RECOVERED  (SET RIGHT <Calibration>)", Seen(1))
        ' With 40X active, the 20X file is not written back.
        Assert.False(File.Exists(X20))
        Assert.True(File.Exists(Path.Combine(Captured, "CASE0000002.ARC.DRABEMEX")))

        ' With 20X now active, X20 is restored with its bytes, and the warning shows again as the
        ' only message. The archive is kept.
        Automorf1.FlagCalibrazioneAttiva = 2
        Seen = RunFormProc(5, {Click("OK")}, Function(f) f.Button7)
        Assert.Contains("SOME DATA HAVE NOT BEEN RECOVERED", Seen.Single())
        Assert.Equal(Bytes20, File.ReadAllBytes(X20))
        Assert.True(File.Exists(Path.Combine(Captured, "CASE0000002.ARC.DRABEMEX")))
    End Sub

    <Fact>
    Public Sub RecoverTakesTheArchivesBesideShortNamedFiles()
        NewCaseFolders()
        MakeFile("CASE0000005-CD3-40X.01M.TIF", 1)
        ' The case is stored and its original deleted, leaving the archive alone in Captured.
        RunFormProc(4, {Click("OK"), Click("YES")}, Function(f) f.Button7)
        ' An unrelated short-named file sits beside the archive, and the recover must still find
        ' and restore the case.
        File.WriteAllBytes(Path.Combine(Captured, "CAM1.JPG"), {1})
        Dim Seen = RunFormProc(5, {Click("OK"), Click("YES")}, Function(f) f.Button7)
        Assert.Contains("OK: DATA HAVE BEEN RECOVERED", Seen(0))
        Assert.True(File.Exists(Path.Combine(Analysis, "CASE0000005-CD3-40X.01M.TIF")))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedArchivesOnlyAfterYes()
        NewCaseFolders()
        MakeFile("CASE0000003-CD3-40X.01M.TIF", 1)
        MakeFile("CASE0000004-CD3-40X.01M.TIF", 2)
        ' Both cases are stored and their originals deleted, giving two archives.
        RunFormProc(4, {Click("OK"), Click("YES")}, Function(f) f.Button7)
        Dim A3 As String = Path.Combine(Captured, "CASE0000003.ARC.DRABEMEX"), A4 As String = Path.Combine(Captured, "CASE0000004.ARC.DRABEMEX")

        ' "NONE" matches no item, so nothing is checked and the delete button only warns.
        Dim Seen = RunFormProc(5, {}, Function(f) f.Button1, "NONE")
        Assert.Contains("NO ITEM HAS BEEN SELECTED", Seen.Single())
        ' NO leaves both archives in place.
        Seen = RunFormProc(5, {Click("NO")}, Function(f) f.Button1, "CASE0000003")
        Assert.Contains("DO YOU WANT TO DELETE SELECTED <ARC.DRABEMEX> FILE?", Seen.Single())
        Assert.True(File.Exists(A3) And File.Exists(A4))
        ' YES deletes only the checked archive; A4 remains.
        RunFormProc(5, {Click("YES")}, Function(f) f.Button1, "CASE0000003")
        Assert.False(File.Exists(A3))
        Assert.True(File.Exists(A4))
    End Sub

End Class
