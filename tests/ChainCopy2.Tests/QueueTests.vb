''' <summary>The overwrite question Form5, clearing and aborting through Form8.</summary>
Public Class QueueTests
    ''' <summary>
    ''' Answer waits for a dialog of type T and then clicks the chosen button on it; for Form5 it
    ''' first sets CheckBox1 from ForTheRest.
    ''' </summary>
    Private Shared Sub Answer(Of T As Form)(ByVal Pick As Func(Of T, Button), Optional ByVal ForTheRest As Boolean = False)
        Dim Dialog As T = WaitForForm(Of T)()
        CloseWith(Dialog, Sub()
                              ' T is cast through Object because a generic form type cannot be
                              ' converted to Form5 directly.
                              If TypeOf Dialog Is ChainCopy2.Form5 Then CType(CObj(Dialog), ChainCopy2.Form5).CheckBox1.Checked = ForTheRest
                              Pick(Dialog).PerformClick()
                          End Sub)
    End Sub

    Private Shared Function Texts(ByVal Box As ChainCopy2.UserControl1) As String()
        ' Column 0 holds each item's status mark.
        Return OnUi(Function() Box.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Function

    <Fact>
    Public Sub ExistingDestinationFollowsEachForm5Answer()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        ' The numeric prefixes keep the questions in this order: overwrite with Button1, skip with
        ' Button2 and cancel with Button3.
        Dim Names() As String = {"1over.bin", "2skip.bin", "3cancel.bin"}
        For Each Name As String In Names
            MakeFile(Path.Combine(Src, Name), 500)
            File.WriteAllText(Path.Combine(Dest, Name), "old")
        Next
        Dim f = Start(OneBox(Dest))
        DropFiles(f.BoxPanel(0), Names.Select(Function(n) Path.Combine(Src, n)).ToArray())
        OnUi(Sub() f.CheckBox1.Checked = True)

        Dim Question = WaitForForm(Of ChainCopy2.Form5)()
        Assert.Equal("「1over.bin」", OnUi(Function() Question.TextBox2.Text))
        Assert.Contains(Dest, OnUi(Function() Question.TextBox1.Text))
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button1)
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button2)
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button3)
        ' The overwritten item leaves the list, while the skipped and cancelled ones stay with
        ' △スキップ and □キャンセル.
        WaitFor(Function() Texts(f.BoxPanel(0)).SequenceEqual({"△スキップ", "□キャンセル"}), "skip and cancel marks")

        Assert.Equal(File.ReadAllBytes(Path.Combine(Src, "1over.bin")), File.ReadAllBytes(Path.Combine(Dest, "1over.bin")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "2skip.bin")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "3cancel.bin")))
        Quit()
    End Sub

    <Fact>
    Public Sub Form5AnswerForTheRestOfTheRunIsNotAskedAgainNorKeptForTheNextRun()
        Dim Src As String = NewDir(), Dest As String = NewDir(), SkipDest As String = NewDir()
        For Each Name As String In {"a.bin", "b.bin", "c.bin"}
            MakeFile(Path.Combine(Src, Name), 500)
            File.WriteAllText(Path.Combine(Dest, Name), "old")
            File.WriteAllText(Path.Combine(SkipDest, Name), "old")
        Next
        ' Box 1 has CONFIRM=2, so it skips files that already exist without asking.
        Dim f = Start({"BOX_NUMBER_X=2", "BOX_NUMBER_Y=1", "[00]SAVEPATH=" & Dest, "[01]SAVEPATH=" & SkipDest, "[01]CONFIRM=2"})
        DropFiles(f.BoxPanel(0), Directory.GetFiles(Src))
        OnUi(Sub() f.CheckBox1.Checked = True)
        ' One answer with CheckBox1 on covers all three existing files in box 0.
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button1, True)
        WaitForQueue(f.BoxPanel(0))
        ' c.bin, asked about last, is overwritten with no further question.
        Assert.Equal(File.ReadAllBytes(Path.Combine(Src, "c.bin")), File.ReadAllBytes(Path.Combine(Dest, "c.bin")))

        ' The next run, on a box that always skips, gets its own answer.
        DropFiles(f.BoxPanel(1), Path.Combine(Src, "a.bin"), Path.Combine(Src, "b.bin"))
        WaitFor(Function() Texts(f.BoxPanel(1)).SequenceEqual({"△スキップ", "△スキップ"}), "both skipped")
        Assert.Equal("old", File.ReadAllText(Path.Combine(SkipDest, "a.bin")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(SkipDest, "b.bin")))

        ' Skip for the rest passes over the files already there, and copies a new one.
        MakeFile(Path.Combine(Src, "new.bin"), 500)
        ' a.bin at the destination was overwritten in the first run and is reset here so it exists
        ' again.
        File.WriteAllText(Path.Combine(Dest, "a.bin"), "old")
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "a.bin"), Path.Combine(Src, "new.bin"))
        ' A new question this run shows that the earlier answer for the rest was not kept.
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button2, True)
        ' new.bin was copied and left the list, so only the skipped item remains.
        WaitFor(Function() Texts(f.BoxPanel(0)).All(Function(t) t Like "△*"), "the box's run to end")
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "a.bin")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(Src, "new.bin")), File.ReadAllBytes(Path.Combine(Dest, "new.bin")))
        Quit()
    End Sub

    <Fact>
    Public Sub ClearRemovesAWaitingItemAndForm8AbortsTheRunningOneAndTheRunGoesOnOnce()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        MakeFile(Path.Combine(Src, "1big.bin"), 3000000)
        MakeFile(Path.Combine(Src, "2big.bin"), 30000000)
        MakeFile(Path.Combine(Src, "3wait.bin"), 10)
        Dim Rest() As String = {"4.bin", "5.bin", "6.bin"}
        For Each Name As String In Rest
            ' Name.Length is 5 for each file, so Asc of the leading digit makes the third argument
            ' differ: 57, 58 and 59.
            MakeFile(Path.Combine(Src, Name), 300000, Name.Length + Asc(Name))
        Next
        Dim f = Start(OneBox(Dest))
        Dim Box = f.BoxPanel(0)
        ' The sorted order makes row 2 the item 3wait.bin.
        DropFiles(Box, Directory.GetFiles(Src).OrderBy(Function(p) p).ToArray())
        OnUi(Sub() Box.ListView1.Items(2).Selected = True)
        ' Clearing a waiting item removes it without asking, which leaves five rows.
        Raise(Box, "ToolStripMenuItem_clear_Click")
        Assert.Equal({"□待機中", "□待機中", "□待機中", "□待機中", "□待機中"}, Texts(Box))

        ' Started and stopped at once, the copy waits after its first chunk. Form8's first button
        ' aborts it and deletes the partial target; the second keeps it, here with the start button
        ' on again, so the rest of the queue goes on.
        For Each Target As String In {"1big.bin", "2big.bin"}
            ' Starting and stopping in the same call makes the copy wait after its first chunk.
            OnUi(Sub()
                     f.CheckBox1.Checked = True
                     f.CheckBox1.Checked = False
                 End Sub)
            WaitFor(Function() File.Exists(Path.Combine(Dest, Target)), "the first chunk")
            OnUi(Sub() Box.ListView1.Items(0).Selected = True)
            ' Clearing the running row 0 opens Form8 instead of removing it, so the call is raised
            ' without waiting.
            Raise(Box, "ToolStripMenuItem_clear_Click", True)
            Dim Abort = WaitForForm(Of ChainCopy2.Form8)()
            CloseWith(Abort, Sub()
                                 ' For 2big.bin the start button is turned back on before Button2,
                                 ' so the queue goes on after the abort.
                                 f.CheckBox1.Checked = (Target = "2big.bin")
                                 If Target = "1big.bin" Then Abort.Button1.PerformClick() Else Abort.Button2.PerformClick()
                             End Sub)
            Dim Aborts As Integer = If(Target = "1big.bin", 1, 2)
            ' The test waits until ErrHistory has at least 5 entries after the first abort and 10
            ' after the second.
            WaitFor(Function() OnUi(Function() Box.BoxSetting_ErrHistory.Length) >= 5 * Aborts, "the abort in the history")
        Next
        Dim Asked As Boolean
        WaitFor(Function()
                    ' Asked stays True once any Form5 has appeared, so a question that closes
                    ' again before the next poll is still caught.
                    Asked = Asked OrElse Application.OpenForms.OfType(Of ChainCopy2.Form5)().Any()
                    Return Asked OrElse OnUi(Function() Box.ListView1.Items.Count = 0 AndAlso f.BackgroundThred_Copy Is Nothing)
                End Function, "the rest of the queue")
        ' No overwrite question means the kept 2big.bin was not copied a second time.
        Assert.False(Asked, "an overwrite question")
        ' Button1 deleted the partial 1big.bin, while Button2 kept the partial 2big.bin.
        Assert.False(File.Exists(Path.Combine(Dest, "1big.bin")))
        Assert.True(File.Exists(Path.Combine(Dest, "2big.bin")))
        For Each Name As String In Rest
            Assert.Equal(File.ReadAllBytes(Path.Combine(Src, Name)), File.ReadAllBytes(Path.Combine(Dest, Name)))
        Next
        ' The three copied files succeed, and the two aborts show as 中断.
        Assert.Equal({"成功", "成功", "成功", "中断", "中断"}, HistoryRows(Box).Select(Function(r) r(0)))
        Quit()
    End Sub
End Class
