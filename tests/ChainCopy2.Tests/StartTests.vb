''' <summary>The start reads back what the close saved.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheSavedSettingsAndCloseWritesThemBack()
        Dim Dest As String = NewDir()
        ' The INI lines set form position, grid size, opacity as a percent, speed and global
        ' flags, plus per-box keys prefixed with a two-digit box index; box 00 gets no SAVEPATH so
        ' it can be checked against box 01.
        Dim f = Start({"TOP=40", "LEFT=30", "BOX_NUMBER_X=2", "BOX_NUMBER_Y=1", "FORM_OPACITY=80", "SPEED=2",
                       "USE_FASTCOPY=1", "CONSOLE_WINDOW=1", "END_COMMAND00=True|=|インターバル|=|1",
                       "[01]LABEL_FOLDER=1", "[01]SAVEPATH=" & Dest, "[01]DOING=1", "[01]VERIFY=1",
                       "[01]COLUMNS1_WIDTH=150", "[01]VIDEO_COMMAND=-i <LOADPATH> -o <SAVEPATH>"})
        ' A 2 x 1 grid gives two panels owned by the form, the second placed right of the first
        ' and tagged with its index 1.
        OnUi(Sub()
                 Assert.Equal(2, f.BoxPanel.Length)
                 Assert.Same(f, f.BoxPanel(1).Parent)
                 Assert.True(f.BoxPanel(1).Left > f.BoxPanel(0).Left)
                 Assert.Equal(1, f.BoxPanel(1).Tag)
                 ' LEFT=30 and TOP=40 become the point (30, 40), and FORM_OPACITY=80 becomes
                 ' Opacity 0.8, compared to two decimals.
                 Assert.Equal(New Point(30, 40), f.Location)
                 Assert.Equal(0.8, f.Opacity, 2)
                 Assert.Equal(2, f.TrackBar1.Value)
                 Assert.True(f.ToolStripMenuItem_CommandMenu_Show.Checked)
                 ' The save path label keeps the full path in Tag but shows only the folder's own
                 ' name as its text.
                 Assert.Equal(Dest, f.BoxPanel(1).Label_SavePath.Tag)
                 Assert.Equal(Path.GetFileName(Dest), f.BoxPanel(1).Label_SavePath.Text)
                 Assert.EndsWith("MB", f.BoxPanel(1).Label_DriveSize.Text)
                 Assert.Equal(1, f.BoxPanel(1).BoxSetting_Doing)
                 Assert.Equal(1, f.BoxPanel(1).BoxSetting_verify)
                 Assert.Equal(150, f.BoxPanel(1).ListView1.Columns(1).Width)
                 Assert.Equal("-i <LOADPATH> -o <SAVEPATH>", f.BoxPanel(1).BoxSetting_Video_CommandText)
                 Assert.Null(f.BoxPanel(0).Label_SavePath.Tag)
             End Sub)
        ' USE_FASTCOPY and END_COMMAND00 end up in module-level state rather than on the form, so
        ' they are read outside OnUi.
        Assert.Equal(1, ChainCopy2.Module1.UseFastCopy)
        Assert.Equal({"True|=|インターバル|=|1"}, ChainCopy2.Module1.EndCommand)
        Quit()

        Dim Saved() As String = File.ReadAllLines(IniPath, Sjis)
        ' Each line must appear exactly as written, including a LABEL line taken from the folder
        ' name that was never given and an empty SAVEPATH for box 00.
        For Each Line As String In {"TOP=40", "LEFT=30", "BOX_NUMBER_X=2", "BOX_NUMBER_Y=1", "FORM_OPACITY=80", "SPEED=2",
                                    "USE_FASTCOPY=1", "CONSOLE_WINDOW=1", "END_COMMAND00=True|=|インターバル|=|1",
                                    "[01]SAVEPATH=" & Dest, "[01]LABEL=" & Path.GetFileName(Dest), "[01]DOING=1",
                                    "[01]VERIFY=1", "[01]COLUMNS1_WIDTH=150", "[00]SAVEPATH="}
            Assert.Contains(Line, Saved)
        Next
    End Sub

    <Fact>
    Public Sub ANineBoxGridSavedInMoreThan256LinesStartsAgain()
        Dim Dest As String = NewDir()
        ' A 3 x 3 grid gives boxes 00 to 08, and only the last one gets a save path.
        Start({"BOX_NUMBER_X=3", "BOX_NUMBER_Y=3", "[08]SAVEPATH=" & Dest})
        Quit()
        ' The saved INI runs past 256 lines, so the restart below shows that lines beyond the
        ' 256th are still read.
        Assert.True(File.ReadAllLines(IniPath, Sjis).Length > 256)
        Dim f = Start(File.ReadAllLines(IniPath, Sjis))
        ' Both values come back from one OnUi call as strings: nine panels, and box index 8 still
        ' holding its path.
        Assert.Equal({"9", Dest}, OnUi(Function() {CStr(f.BoxPanel.Length), CStr(f.BoxPanel(8).Label_SavePath.Tag)}))
        Quit()
    End Sub
End Class

''' <summary>A first start: no INI gives each field's own default.</summary>
Public Class FirstStartTests
    <Fact>
    Public Sub StartWithoutIniGivesTheDefaults()
        Dim f = Start()
        OnUi(Sub()
                 Assert.Equal(3, f.BoxPanel.Length)
                 Assert.Equal(1.0, f.Opacity, 2)
                 Assert.Equal(5, f.TrackBar1.Value)
                 Assert.True(f.ToolStripMenuItem_NormalMost.Checked)
                 Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
                 ' None of the default boxes has a save path.
                 Assert.All(f.BoxPanel, Sub(b) Assert.Null(b.Label_SavePath.Tag))
             End Sub)
        Assert.Empty(ChainCopy2.Module1.EndCommand)
        Quit()
        ' Closing writes an INI even on a first start, and it holds the default grid height of 3.
        Assert.Contains("BOX_NUMBER_Y=3", File.ReadAllLines(IniPath, Sjis))
    End Sub
End Class
