''' <summary>The timer, the system menu and the border.</summary>
Public Class MenuTests
    <Fact>
    Public Sub TimerStartsTheQueueAfterTheWaitTextThatIsNoTimeKeepsTheEarlierWaitAndANewAnswerReplacesIt()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        Dim f = Start(OneBox(Dest))
        ' "2s" is a wait of two seconds, and "soon" is no time, so it keeps the earlier two-second
        ' wait; both must therefore take at least 1.7 s.
        For Each Answer As String In {"2s", "soon"}
            MakeFile(Path.Combine(Src, Answer), 10)
            DropFiles(f.BoxPanel(0), Path.Combine(Src, Answer))
            Raise(f.ToolStripMenuItem_Timer, "PerformClick", True)
            AnswerInputBox("時間設定", Answer)
            Dim Asked As Date = Date.Now
            WaitFor(Function() File.Exists(Path.Combine(Dest, Answer)), "the timed start")
            ' The wait is measured from just after the answer, so the upper bound of 10 s only
            ' allows for a slow run.
            Assert.InRange((Date.Now - Asked).TotalSeconds, 1.7, 10)
            WaitFor(Function() OnUi(Function() f.BackgroundThred_Copy Is Nothing), "the queue to end")
            ' Start is switched off after each run so that the next drop only queues its item.
            OnUi(Sub() f.CheckBox1.Checked = False)
        Next

        ' Asked again during a countdown, the new wait replaces it and the queue starts once.
        MakeFile(Path.Combine(Src, "again"), 10)
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "again"))
        ' The 2s answer comes during the 5s countdown and replaces it.
        For Each Answer As String In {"5s", "2s"}
            Raise(f.ToolStripMenuItem_Timer, "PerformClick", True)
            AnswerInputBox("時間設定", Answer)
        Next
        Dim Again As Date = Date.Now
        WaitFor(Function() File.Exists(Path.Combine(Dest, "again")), "the second timed start")
        ' The start after about 2 s rather than 5 s shows the second answer replaced the first.
        Assert.InRange((Date.Now - Again).TotalSeconds, 1.7, 4.5)
        ' Waiting 5 more seconds passes the old 5 s deadline, and three history rows, two earlier
        ' and one now, show the queue did not start again.
        Threading.Thread.Sleep(5000)
        Assert.Equal(3, HistoryRows(f.BoxPanel(0)).Length)
        Quit()
    End Sub

    <Fact>
    Public Sub SystemMenuAndBorderAreRestoredFromTheIniChangedAndSavedAgain()
        ' NormalB in the ini sets the process priority to BelowNormal.
        Dim f = Start({"PRIORITY=NormalB", "ZORDER=1", "BORDER=1", "CONSOLE_WINDOW=1"})
        Assert.Equal(ProcessPriorityClass.BelowNormal, Process.GetCurrentProcess().PriorityClass)
        OnUi(Sub()
                 Assert.True(f.TopMost AndAlso f.ToolStripMenuItem_TopMost.Checked)
                 Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
                 Assert.True(f.ToolStripMenuItem_Close.Available)
                 Assert.True(f.ToolStripMenuItem_CommandMenu_Show.Checked)
                 f.ToolStripMenuItem_Priority_Normal.PerformClick()
                 f.ToolStripMenuItem_BackMost.PerformClick()
                 f.ToolStripMenuItem_Border.PerformClick()
                 f.ToolStripMenuItem_CommandMenu_Hide.PerformClick()
                 Assert.False(f.TopMost OrElse f.ToolStripMenuItem_TopMost.Checked)
                 Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
                 Assert.False(f.ToolStripMenuItem_Close.Available)
             End Sub)
        Assert.Equal(ProcessPriorityClass.Normal, Process.GetCurrentProcess().PriorityClass)
        ' After the hide item, CommandLineShow is 0.
        Assert.Equal(0, ChainCopy2.Module1.CommandLineShow)
        Quit()
        ' The ini is read after Quit, since the saved values are checked.
        Dim Saved() As String = File.ReadAllLines(IniPath, Sjis)
        ' Each change made through the menu comes back in the ini as its new value.
        For Each Line As String In {"PRIORITY=Normal", "ZORDER=2", "BORDER=0", "CONSOLE_WINDOW=0"}
            Assert.Contains(Line, Saved)
        Next
    End Sub
End Class
