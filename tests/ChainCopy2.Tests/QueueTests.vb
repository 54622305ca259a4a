''' <summary>Jobs 8 and 11: the overwrite question Form5, clearing and aborting through Form8.</summary>
Public Class QueueTests
    Private Shared Sub Answer(Of T As Form)(ByVal Pick As Func(Of T, Button), Optional ByVal ForTheRest As Boolean = False)
        Dim Dialog As T = WaitForForm(Of T)()
        OnUi(Sub()
                 If TypeOf Dialog Is ChainCopy2.Form5 Then CType(CObj(Dialog), ChainCopy2.Form5).CheckBox1.Checked = ForTheRest
                 Pick(Dialog).PerformClick()
             End Sub)
        WaitFor(Function() Dialog.IsDisposed, "the dialog to close")
    End Sub

    Private Shared Function Texts(ByVal Box As ChainCopy2.UserControl1) As String()
        Return OnUi(Function() Box.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Function

    <Fact>
    Public Sub ExistingDestinationFollowsEachForm5Answer()
        Dim Src As String = NewDir(), Dest As String = NewDir()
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
        WaitFor(Function() Texts(f.BoxPanel(0)).SequenceEqual({"△スキップ", "□キャンセル"}), "skip and cancel marks")

        Assert.Equal(File.ReadAllBytes(Path.Combine(Src, "1over.bin")), File.ReadAllBytes(Path.Combine(Dest, "1over.bin")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "2skip.bin")))
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "3cancel.bin")))
        Quit()
    End Sub

    <Fact>
    Public Sub Form5AnswerForTheRestOfTheRunIsNotAskedAgain()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        For Each Name As String In {"a.bin", "b.bin", "c.bin"}
            MakeFile(Path.Combine(Src, Name), 500)
            File.WriteAllText(Path.Combine(Dest, Name), "old")
        Next
        Dim f = Start(OneBox(Dest))
        DropFiles(f.BoxPanel(0), Directory.GetFiles(Src))
        OnUi(Sub() f.CheckBox1.Checked = True)
        Answer(Of ChainCopy2.Form5)(Function(q) q.Button2, True)
        WaitFor(Function() Texts(f.BoxPanel(0)).SequenceEqual({"△スキップ", "△スキップ", "△スキップ"}), "all three skipped")
        Assert.Equal("old", File.ReadAllText(Path.Combine(Dest, "c.bin")))
        Quit()
    End Sub

    <Fact>
    Public Sub ClearRemovesAWaitingItemAndForm8AbortsTheRunningOne()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        MakeFile(Path.Combine(Src, "1big.bin"), 3000000)
        MakeFile(Path.Combine(Src, "2big.bin"), 3000000)
        MakeFile(Path.Combine(Src, "3wait.bin"), 10)
        Dim f = Start(OneBox(Dest))
        Dim Box = f.BoxPanel(0)
        DropFiles(Box, Directory.GetFiles(Src))
        OnUi(Sub() Box.ListView1.Items(2).Selected = True)
        Raise(Box, "ToolStripMenuItem_clear_Click")
        Assert.Equal({"□待機中", "□待機中"}, Texts(Box))

        ' Started and stopped at once, the copy waits after its first chunk; Form8's first button
        ' aborts it and deletes the partial target, the second keeps it.
        For Each Target As String In {"1big.bin", "2big.bin"}
            OnUi(Sub()
                     f.CheckBox1.Checked = True
                     f.CheckBox1.Checked = False
                 End Sub)
            WaitFor(Function() File.Exists(Path.Combine(Dest, Target)), "the first chunk")
            OnUi(Sub() Box.ListView1.Items(0).Selected = True)
            Raise(Box, "ToolStripMenuItem_clear_Click", True)
            Answer(Of ChainCopy2.Form8)(Function(d) If(Target = "1big.bin", d.Button1, d.Button2))
            WaitFor(Function() OnUi(Function() f.BackgroundThred_Copy Is Nothing AndAlso Not f.CheckBox1.Checked), "the abort")
        Next
        Assert.Empty(Texts(Box))
        Assert.Equal({Path.Combine(Dest, "2big.bin")}, Directory.GetFiles(Dest))
        Assert.Equal({"中断", "中断"}, HistoryRows(Box).Select(Function(r) r(0)))
        Quit()
    End Sub
End Class
