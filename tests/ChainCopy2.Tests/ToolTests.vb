''' <summary>Box settings (Form3, Form6), encoding with HandBrakeCLI, FastCopy.</summary>
Public Class ToolTests
    <Fact>
    Public Sub Form3MoveMakesTheNextRunMoveAndCancelChangesNothing()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        MakeFile(Path.Combine(Src, "a.bin"), 100)
        ' The extra keys set a hand-written encode command, chosen with VIDEO_COMMAND_SELECT=1.
        Dim f = Start(OneBox(Dest, "VIDEO_COMMAND_SELECT=1", "VIDEO_ENCODER=H265", "VIDEO_COMMAND=-i <LOADPATH> -o <SAVEPATH> -e x265"))
        Dim Box = f.BoxPanel(0)

        ' The box's Button1 opens its Form3 settings dialog, which OpenDialog returns.
        Dim Settings = OpenDialog(Of ChainCopy2.Form3)(Box.Button1, "PerformClick")
        ' Form6 keeps a hand-written command, whatever encoder is chosen.
        Dim Encode = OpenDialog(Of ChainCopy2.Form6)(Settings.Button_Video, "PerformClick")
        CloseWith(Encode, Sub() Encode.Button1.PerformClick())
        Assert.Equal("-i <LOADPATH> -o <SAVEPATH> -e x265", OnUi(Function() Box.BoxSetting_Video_CommandText))
        ' The title reads box 1 although the panel index is 0, and closing with Button2 must leave
        ' the edited differential setting at 0.
        CloseWith(Settings, Sub()
                                Assert.Equal("ボックス1の設定", Settings.Text)
                                Settings.ComboBox_differential.SelectedIndex = 4
                                Settings.Button2.PerformClick()
                            End Sub)
        Assert.Equal(0, OnUi(Function() Box.BoxSetting_differential))

        Settings = OpenDialog(Of ChainCopy2.Form3)(Box.Button1, "PerformClick")
        CloseWith(Settings, Sub()
                                ' Doing index 1 makes the run a move, so afterwards the source
                                ' file is gone and the file is in Dest.
                                Settings.ComboBox_Doing.SelectedIndex = 1
                                Settings.CheckBox_verify.Checked = True
                                Settings.Button1.PerformClick()
                            End Sub)
        Assert.Equal({1, 1}, OnUi(Function() {Box.BoxSetting_Doing, Box.BoxSetting_verify}))
        DropFiles(Box, Path.Combine(Src, "a.bin"))
        RunQueue(Box)
        Assert.False(File.Exists(Path.Combine(Src, "a.bin")))
        Assert.True(File.Exists(Path.Combine(Dest, "a.bin")))
        Quit()
    End Sub

    <Fact>
    Public Sub EncodeBoxMakesAnMp4WithTheCommandForm6BuildsShowingItsProgress()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        ' A 2.4-second YUV4MPEG2 clip of noise, 320 x 240 at 25 frames a second.
        Dim Rnd As New Random(5)
        Using w As New BinaryWriter(File.Create(Path.Combine(Src, "clip.y4m")))
            ' The header line and each FRAME marker end in a bare line feed, and the raw frame
            ' bytes follow each marker.
            w.Write(Text.Encoding.ASCII.GetBytes("YUV4MPEG2 W320 H240 F25:1 Ip A1:1 C420jpeg" & vbLf))
            For i As Integer = 1 To 60
                Dim Frame(320 * 240 * 3 \ 2 - 1) As Byte
                Rnd.NextBytes(Frame)
                w.Write(Text.Encoding.ASCII.GetBytes("FRAME" & vbLf))
                w.Write(Frame)
            Next
        End Using
        PutStub("HandBrake", True)
        Dim f = Start(OneBox(Dest))
        Dim Box = f.BoxPanel(0)

        Dim Settings = OpenDialog(Of ChainCopy2.Form3)(Box.Button1, "PerformClick")
        ' Form6 opens in its settings mode and builds the command, -4 included, from its fields,
        ' a size typed in instead of picked among them too.
        Dim Encode = OpenDialog(Of ChainCopy2.Form6)(Settings.Button_Video, "PerformClick")
        CloseWith(Encode, Sub()
                              ' A size typed into the combo's text, not picked from its list, must
                              ' still reach the command as -w 320 -l 240.
                              Encode.Video_ComboBox1.Text = "320x240"
                              Encode.Button1.PerformClick()
                          End Sub)
        CloseWith(Settings, Sub()
                                ' Doing index 2 makes this box encode, using the command Form6
                                ' built.
                                Settings.ComboBox_Doing.SelectedIndex = 2
                                Settings.Button1.PerformClick()
                            End Sub)
        Assert.Contains(" -f mp4 -4 ", OnUi(Function() Box.BoxSetting_Video_CommandText))
        Assert.Contains(" -w 320 -l 240 ", OnUi(Function() Box.BoxSetting_Video_CommandText))

        DropFiles(Box, Path.Combine(Src, "clip.y4m"))
        ' Once CheckBox1 is checked, the loop samples the first list item until the list is empty,
        ' keeping every text it sees, for up to 120.
        OnUi(Sub() f.CheckBox1.Checked = True)
        Dim Seen As New List(Of String)
        WaitFor(Function()
                    Dim Item = OnUi(Function() If(Box.ListView1.Items.Count = 0, Nothing, Box.ListView1.Items(0).Text))
                    If Item Is Nothing Then Return True
                    Seen.Add(Item)
                    Return False
                End Function, "the encode", 120)
        ' At least one sample must be an arrow followed by a percentage other than 0.0%, showing
        ' that progress was reported during the encode.
        Assert.Contains(Seen, Function(t) t Like "→*%" AndAlso t <> "→0.0%")

        ' The scan report is read from standard error, and a duration starting 00:00:02 matches
        ' the 2.4-second clip.
        Dim Scan As New ProcessStartInfo("HandBrakeCLI", "--scan -i """ & Path.Combine(Dest, "clip.mp4") & """")
        Scan.UseShellExecute = False
        Scan.RedirectStandardError = True
        Dim Report As String = Process.Start(Scan).StandardError.ReadToEnd()
        Assert.Contains("+ duration: 00:00:02", Report)
        Assert.Contains("+ size: 320x240", Report)
        Quit()
    End Sub

    <Fact>
    Public Sub FastCopyCopiesAndMovesWhenPresentAndTheBuiltInCopyRunsWithoutIt()
        Dim Src As String = NewDir(), Dest As String = NewDir(), MoveDest As String = NewDir()
        Dim Log As String = Path.Combine(NewDir(), "winstub.log")
        ' The log file named by WINSTUB_LOG is read later, and each line starting "FastCopy.exe "
        ' counts as one FastCopy run.
        Environment.SetEnvironmentVariable("WINSTUB_LOG", Log)
        Dim A = MakeFile(Path.Combine(Src, "a.bin"), 5000)
        MakeFile(Path.Combine(Src, "b.bin"), 5000, 2)
        MakeFile(Path.Combine(Src, "c.bin"), 5000, 3)
        PutStub("FastCopy", True)
        Dim f = Start({"BOX_NUMBER_X=2", "BOX_NUMBER_Y=1", "USE_FASTCOPY=1", "[00]SAVEPATH=" & Dest, "[01]SAVEPATH=" & MoveDest, "[01]DOING=1", "[00]VERIFY=1"})
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "a.bin"))
        DropFiles(f.BoxPanel(1), Path.Combine(Src, "b.bin"))
        ' Running the queue through box 1 also finishes box 0's file, and both transfers are
        ' logged as FastCopy runs.
        RunQueue(f.BoxPanel(1))
        Assert.Equal(A, File.ReadAllBytes(Path.Combine(Dest, "a.bin")))
        Assert.True(File.Exists(Path.Combine(MoveDest, "b.bin")))
        Assert.False(File.Exists(Path.Combine(Src, "b.bin")))
        Assert.Equal(2, File.ReadAllLines(Log).Count(Function(l) l.StartsWith("FastCopy.exe ")))
        ' The first logged run is box 0's, and its VERIFY=1 adds /verify.
        Assert.Contains("/verify", File.ReadAllLines(Log)(0))

        ' Once FastCopy is no longer present, the built-in copy still delivers c.bin and the log
        ' stays at two lines.
        PutStub("FastCopy", False)
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "c.bin"))
        RunQueue(f.BoxPanel(0))
        Assert.True(File.Exists(Path.Combine(Dest, "c.bin")))
        Assert.Equal(2, File.ReadAllLines(Log).Length)
        Quit()
    End Sub
End Class
