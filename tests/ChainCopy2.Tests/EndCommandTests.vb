''' <summary>The end commands run after the last item of the queue.</summary>
Public Class EndCommandTests
    ''' <summary>
    ''' An end command entry joins its enabled flag, kind and argument with "|=|", which is also the
    ''' form the saved ini holds.
    ''' </summary>
    Private Shared Function Command(ByVal Flag As String, ByVal Kind As String, ByVal Argument As String) As String
        Return Flag & "|=|" & Kind & "|=|" & Argument
    End Function

    ''' <summary>Starts with the end commands and runs a one-file queue.</summary>
    Private Shared Sub RunWith(ByVal ParamArray Commands() As String)
        Dim Src As String = NewDir(), Dest As String = NewDir()
        MakeFile(Path.Combine(Src, "a.bin"), 10)
        ' Each command is added after the one-box settings as END_COMMAND followed by its
        ' two-digit index, so the order given is the order run.
        Dim Ini = OneBox(Dest).Concat(Commands.Select(Function(c, i) "END_COMMAND" & i.ToString("00") & "=" & c)).ToArray()
        Dim f = Start(Ini)
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "a.bin"))
        ' Checking CheckBox1 starts the queue, and the end commands follow after its one item.
        OnUi(Sub() f.CheckBox1.Checked = True)
    End Sub

    <Fact>
    Public Sub EnabledCommandLinesAndIntervalRunInOrderAndADisabledOneIsPassedOver()
        Dim Work As String = NewDir()
        ' A command-line argument joins the program, its argument and a value of 32 or 64 with
        ' "|-|".
        Dim Touch = Function(Name As String, Bits As String) "touch|-|" & Path.Combine(Work, Name) & "|-|" & Bits
        ' The entry with flag False must be passed over, while its neighbours still run.
        RunWith(Command("True", "コマンドラインの実行", Touch("32", "32")),
                Command("False", "コマンドラインの実行", Touch("disabled", "32")),
                Command("True", "コマンドラインの実行", Touch("64", "64")),
                Command("True", "インターバル", "2"),
                Command("True", "コマンドラインの実行", Touch("after", "32")))
        WaitFor(Function() File.Exists(Path.Combine(Work, "after")), "the last command")
        Assert.True(File.Exists(Path.Combine(Work, "32")))
        Assert.True(File.Exists(Path.Combine(Work, "64")))
        Assert.False(File.Exists(Path.Combine(Work, "disabled")))
        ' At least 1.9 s must pass between the two file times, which shows the interval really
        ' waited.
        Assert.True((File.GetLastWriteTime(Path.Combine(Work, "after")) - File.GetLastWriteTime(Path.Combine(Work, "64"))).TotalSeconds >= 1.9)
        Quit()
    End Sub

    <Fact>
    Public Sub DefragSleepAndShutdownReachWindowsAndTheWindowClosesSavingItsSettings()
        Dim Log As String = Path.Combine(NewDir(), "winstub.log")
        ' The commands that reach Windows are read back, one line each, from the file that
        ' WINSTUB_LOG names.
        Environment.SetEnvironmentVariable("WINSTUB_LOG", Log)
        ' Deleting the ini first lets the wait below tell that the settings were written again
        ' when the window closed.
        File.Delete(IniPath)
        RunWith(Command("True", "デフラグ", "C:,D:"),
                Command("True", "Windowsのスリープ", ""),
                Command("True", "Windowsの終了", ""))
        WaitFor(Function() File.Exists(IniPath), "the settings to be saved")
        WaitFor(Function() Main.IsDisposed, "the window to close")
        ' The drive list "C:,D:" reaches defrag lower-cased and separated by spaces, followed by
        ' sleep and then shutdown, in order.
        Assert.Equal({"defrag.exe c: d:", "rundll32.exe powrprof.dll,SetSuspendState 0,1,0", "shutdown.exe /s /t 0"}, File.ReadAllLines(Log))
        ' The ini is read as Shift-JIS, so the Japanese kind names match.
        Assert.Contains("END_COMMAND02=True|=|Windowsの終了|=|", File.ReadAllLines(IniPath, Sjis))
    End Sub

    <Fact>
    Public Sub SoundEntryPlaysTheWaveFile()
        Dim Work As String = NewDir()
        Dim Wave As String = Path.Combine(Work, "beep.wav")
        ' One second of 8 kHz, 8-bit mono PCM.
        Using w As New BinaryWriter(File.Create(Wave))
            ' The RIFF size is 36 header bytes after this field plus 8000 data bytes.
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 8000) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            ' The fmt chunk is 16 bytes: PCM format 1, one channel, 8000 Hz, 8000 bytes per
            ' second, 1-byte blocks and 8 bits per sample.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(8000)
            ' A sine wave swings 100 either side of 128, the midpoint of unsigned 8-bit samples.
            w.Write(Enumerable.Range(0, 8000).Select(Function(i) CByte(128 + 100 * Math.Sin(i / 4))).ToArray())
        End Using
        Dim Played As String = Path.Combine(Work, "played.raw")
        ' The samples that reach the sound device are written to the file that WINSTUB_SOUND
        ' names.
        Environment.SetEnvironmentVariable("WINSTUB_SOUND", Played)
        ' A sound file gone since it was set ends the end commands; the program goes on.
        RunWith(Command("True", "音を鳴らす", Wave),
                Command("True", "コマンドラインの実行", "touch|-|" & Path.Combine(Work, "after") & "|-|32"),
                Command("True", "音を鳴らす", Path.Combine(Work, "gone.wav")))
        WaitFor(Function() File.Exists(Path.Combine(Work, "after")), "the command after the sound")
        ' The private field BackgroundThred_EndCommand is read by reflection, and Nothing there
        ' means the end commands have finished.
        Dim EndCommands = GetType(ChainCopy2.Form1).GetField("BackgroundThred_EndCommand", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        WaitFor(Function() OnUi(Function() EndCommands.GetValue(Main) Is Nothing), "the end commands to end")
        ' ALSA passes the samples on in periods: what reached the device is the start of the data.
        Dim Samples() As Byte = File.ReadAllBytes(Played)
        Assert.NotEmpty(Samples)
        ' The 44 header bytes are skipped, and what was played must equal the start of the data
        ' for as many bytes as arrived.
        Assert.Equal(File.ReadAllBytes(Wave).Skip(44).Take(Samples.Length), Samples)
        Quit()
    End Sub
End Class
