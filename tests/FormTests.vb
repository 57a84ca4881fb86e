''' <summary>
''' Drives Form1 as the program joins it, each test in its own working folder, with stubs/ first
''' on PATH and the sound stand-in as ALSA's default device.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Climbs four folders from the test assembly's folder; the stubs/ PATH entry, the ALSA config
    ''' and the program path started by StartOpensTheWindowAndStaysUp all rest on it.
    ''' </summary>
    Private Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Form As New Dereverberation02.Form1
    Private ReadOnly Dialogs As New List(Of String)

    Shared Sub New()
        ' The shared constructor runs once, before any test; putting stubs/ first on PATH makes
        ' Form1 find the drc and DispWav launchers there ahead of any other programs of those
        ' names. The ':' separator is the Unix one.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Repo, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", "/usr/share/alsa/alsa.conf:" & Path.Combine(Repo, "stubs", "asound.conf"))
        ' Mono's file dialog opens on the desktop folder and stops on a message where it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
    End Sub

    Public Sub New()
        ' Each test gets a new random folder and makes it current, because 1.wav, 2.wav, Log.txt
        ' and played.raw are all found by relative paths.
        Directory.CreateDirectory(Work)
        Directory.SetCurrentDirectory(Work)
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        ' Leaves Work before deleting it recursively along with every file the test made.
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Work, True)
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowAndStaysUp()
        ' Starts the built program under mono in Work; the path is quoted so that spaces in it
        ' survive.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(Repo, "src", "bin", "Debug", "net48", "Dereverberation02.exe") & """") With {
            .UseShellExecute = False, .WorkingDirectory = Work}
        Using program = Process.Start(start)
            ' The test passes only if the program is still running after 5 seconds; it is then
            ' killed so that it does not outlive the test.
            Dim exited = program.WaitForExit(5000)
            If Not exited Then program.Kill()
            Assert.False(exited, "the program ended at its start")
        End Using
    End Sub

    <Fact>
    Public Sub PickInputCopiesItAndCancelKeepsIt()
        Dim first = MakeWav("first.wav")
        Pick(first)
        Assert.Equal(first, Form.Controls("InputFile").Text)
        Assert.Equal(File.ReadAllBytes(first), File.ReadAllBytes("1.wav"))

        ' Cancelling the dialog must leave both the box's text and 1.wav as the first pick left
        ' them.
        Click("InputFile", Sub(d) Find(Of Button)(d, Function(b) b.Text = "Cancel").PerformClick())
        Assert.Equal(first, Form.Controls("InputFile").Text)
        Assert.Equal(File.ReadAllBytes(first), File.ReadAllBytes("1.wav"))
    End Sub

    <Fact>
    Public Sub PlayInputSendsItsSamplesToTheSoundDevice()
        Dim input = MakeWav("tone.wav")
        Pick(input)
        Click("Button2")
        Dim played = WaitPlayed(input)
        ' Only the prefix that has arrived is compared, since played.raw may still be growing;
        ' WaitPlayed guarantees at least half.
        Assert.Equal(Samples(input).Take(played.Length), played)
        Click("Button3")
    End Sub

    <Fact>
    Public Sub WithoutInputEachJobShowsItsMessageAndWritesNothing()
        ' With no input picked, each click must open exactly one dialog, which Click closes; each
        ' recorded type name must contain MessageBox, and no file may appear in Work.
        For Each name In {"Button1", "Button2", "Button6"}
            Click(name)
        Next
        Assert.Equal(3, Dialogs.Count)
        Assert.All(Dialogs, Sub(d) Assert.Contains("MessageBox", d))
        Assert.Empty(Directory.GetFiles(Work))
    End Sub

    <Fact>
    Public Sub ExecutionWritesTheOutputThroughDrc()
        Dim input = MakeWav("room.wav")
        Dim output = Execute(input)
        Assert.Equal("room_DR.wav", Form.Controls("OutputFile").Text)
        Assert.NotEqual(Samples(input), Samples(output))
    End Sub

    <Fact>
    Public Sub PlayOutputSendsTheOutputsSamplesToTheSoundDevice()
        Dim input = MakeWav("room.wav")
        Dim output = Execute(input)
        Click("Button5")
        Dim played = WaitPlayed(output)
        Assert.Equal(Samples(output).Take(played.Length), played)
        ' Differing from the input's prefix shows that the output, not the input, was played.
        Assert.NotEqual(Samples(input).Take(played.Length), played)
        Click("Button4")
    End Sub

    <Fact>
    Public Sub DisplayCopiesTheOutputAndStartsDispWav()
        Dim output = Execute(MakeWav("room.wav"))
        Click("Button6")
        Assert.Equal(File.ReadAllBytes(output), File.ReadAllBytes("2.wav"))
        ' /proc cmdline separates arguments with NUL characters, so "Stubs.exe", NUL, "DispWav"
        ' matches only the viewer. The viewers are killed before the assert so that a failure
        ' leaves none running.
        Threading.Thread.Sleep(3000)
        Dim viewers = Process.GetProcesses().Where(Function(p) Command(p).Contains("Stubs.exe" & vbNullChar & "DispWav")).ToList()
        viewers.ForEach(Sub(p) p.Kill())
        Assert.Single(viewers)
    End Sub

    <Fact>
    Public Sub BeforeExecutionOutputJobsShowTheirMessagesAndWriteNothing()
        Pick(MakeWav("room.wav"))
        ' Pick recorded its file dialog; clearing it leaves only the dialogs of Button5 and
        ' Button6 to count.
        Dialogs.Clear()
        Click("Button5")
        Click("Button6")
        Assert.Equal(2, Dialogs.Count)
        Assert.All(Dialogs, Sub(d) Assert.Contains("MessageBox", d))
        Assert.False(File.Exists("2.wav"))
        Assert.False(File.Exists("played.raw"))
    End Sub

    <Fact>
    Public Sub ClosingRemovesTheWorkingFiles()
        Dim input = MakeWav("room.wav")
        Execute(input)
        ' 2.wav and Log.txt are made by hand, so closing must remove them whoever wrote them.
        ' Afterwards only the input may remain, which means 1.wav and room_DR.wav go too.
        File.WriteAllText("2.wav", "")
        File.WriteAllText("Log.txt", "")
        Form.Close()
        Assert.Equal({input}, Directory.GetFiles(Work))
    End Sub

    ''' <summary>Picks the input, clicks EXECUTION and waits until drc has written the whole output.</summary>
    Private Function Execute(input As String) As String
        Pick(input)
        Click("Button1")
        Dim output = Path.Combine(Work, Path.GetFileNameWithoutExtension(input) & "_DR.wav")
        WaitFor(Function() File.Exists(output) AndAlso New FileInfo(output).Length = New FileInfo(input).Length)
        Return output
    End Function

    Private Shared Function Command(program As Process) As String
        Try
            ' A process that ends between listing and reading has no cmdline file; the IOException
            ' gives "", which matches nothing.
            Return File.ReadAllText("/proc/" & program.Id & "/cmdline")
        Catch ex As IOException
            Return ""
        End Try
    End Function

    ''' <summary>Picks a file through the Input File box's dialog.</summary>
    Private Sub Pick(file As String)
        Click("InputFile", Sub(d)
                               ' The file-name box is found by the text it holds when the dialog
                               ' opens.
                               Find(Of ComboBox)(d, Function(c) c.Text = "default.html").Text = file
                               Find(Of Button)(d, Function(b) b.Text = "Open").PerformClick()
                           End Sub)
    End Sub

    ''' <summary>
    ''' Clicks a control; a timer hands the modal dialog that the click opens, if any, to answer
    ''' (closed when answer is Nothing) and records its type.
    ''' </summary>
    Private Sub Click(name As String, Optional answer As Action(Of Form) = Nothing)
        ' The timer ticks on the UI thread every 200 ms while the dialog's modal loop runs. It
        ' stops at the first form other than Form, so answer runs once.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot Form)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Dialogs.Add(dialog.GetType().FullName)
                                   If answer Is Nothing Then dialog.Close() Else answer(dialog)
                               End Sub
        timer.Start()
        ' Control.OnClick is protected, hence reflection; it raises Click as a user's click would.
        ' It returns only after any modal dialog has closed, so Dialogs is complete here. If no
        ' dialog opens, it returns at once and the timer never fires.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.Controls(name), {EventArgs.Empty})
        timer.Dispose()
    End Sub

    Private Shared Function Find(Of T As Control)(parent As Control, test As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            ' Depth-first: a control is tested before its children, and the first hit in that
            ' order wins.
            Dim hit = If(TypeOf child Is T AndAlso test(CType(child, T)), CType(child, T), Find(child, test))
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function

    ''' <summary>Waits until the sound stand-in has written at least half of the WAV's samples.</summary>
    Private Shared Function WaitPlayed(wav As String) As Byte()
        ' For MakeWav's 64000 data bytes this waits for 32000 bytes in played.raw.
        Dim half = Samples(wav).Length \ 2
        WaitFor(Function() File.Exists("played.raw") AndAlso New FileInfo("played.raw").Length >= half)
        Return File.ReadAllBytes("played.raw")
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(30)
        ' Polls every 100 ms for up to 30 seconds; DoEvents lets the form's handlers run
        ' meanwhile. The final assert checks once more after the loop.
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        End While
        Assert.True(condition(), "timed out")
    End Sub

    ''' <summary>The data chunk of a WAV that MakeWav wrote.</summary>
    Private Shared Function Samples(wav As String) As Byte()
        ' 44 is the header MakeWav writes: 12 bytes for RIFF and WAVE, 24 for fmt, 8 for the data
        ' chunk header. drc's output keeps those bytes.
        Return File.ReadAllBytes(wav).Skip(44).ToArray()
    End Function

    ''' <summary>
    ''' Writes two seconds of a mono 16-bit PCM WAV at 16 kHz: tone bursts with decaying tails, as
    ''' in a room; returns its full path.
    ''' </summary>
    Private Shared Function MakeWav(name As String) As String
        ' 32000 samples, 64000 data bytes.
        Const Rate = 16000, Count = 2 * Rate
        Using w As New BinaryWriter(File.Create(name))
            ' The RIFF size is 36 + 64000 = 64036, the file length minus 8.
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + Count * 2) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' fmt: size 16, PCM (1), mono, 16000 Hz, byte rate 32000, block align 2, 16 bits.
            w.Write(16) : w.Write(1S) : w.Write(1S) : w.Write(Rate) : w.Write(Rate * 2) : w.Write(2S) : w.Write(16S)
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(Count * 2)
            For i = 0 To Count - 1
                ' Bursts repeat every 4000 samples (0.25 s), eight in all. The first 1600 samples
                ' of each are a full sine of amplitude 10000, then it decays with
                ' exp(-(burst-1600)/800); for example, at burst 2400 the amplitude is about 3679.
                Dim burst = i Mod (Rate \ 4)
                w.Write(CShort(10000 * Math.Sin(i / 5.0) * If(burst < Rate \ 10, 1, Math.Exp(-(burst - Rate \ 10) / 800.0))))
            Next
        End Using
        Return Path.GetFullPath(name)
    End Function
End Class
