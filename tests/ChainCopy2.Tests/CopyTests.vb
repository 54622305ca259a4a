''' <summary>Queue on a box, run the chain, see the history.</summary>
Public Class CopyTests
    <Fact>
    Public Sub DroppedFileAndFolderAreCopiedWithTheirTimesAndListedInHistory()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        ' A keeps the bytes that were written, so the copy at the destination can be compared with
        ' them byte for byte.
        Dim A = MakeFile(Path.Combine(Src, "a.bin"), 700000)
        Dim B = MakeFile(Path.Combine(Src, "pics", "sub", "b.bin"), 1000, 2)
        ' The folder time is set after b.bin is made inside it, because creating a file in a
        ' folder changes that folder's last write time again.
        Directory.SetLastWriteTime(Path.Combine(Src, "pics", "sub"), New Date(2016, 1, 2, 3, 4, 5))
        Dim f = Start(OneBox(Dest))
        Dim Box = f.BoxPanel(0)
        ' The folder is dropped before the file, yet the queue lists a.bin in row 0 and the folder
        ' in row 1, while the history below lists pics first.
        DropFiles(Box, Path.Combine(Src, "pics"), Path.Combine(Src, "a.bin"))
        OnUi(Sub()
                 ' Row 0 holds the status, name and size columns, and the 700000-byte size is
                 ' shown with thousands separators as "700,000".
                 Assert.Equal({"□待機中", "a.bin", "700,000"}, Box.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                 ' A folder row keeps its full source path in Tag, not just the name shown.
                 Assert.Equal(Path.Combine(Src, "pics"), Box.ListView1.Items(1).Tag)
             End Sub)
        ' The folder's size column fills in some time after the drop, so the run starts only once
        ' it reads "1,000", the size of its one file b.bin.
        WaitFor(Function() OnUi(Function() Box.ListView1.Items(1).SubItems(2).Text) = "1,000", "the folder size")
        ' The asserts below read the destination, so they rely on the queue having finished when
        ' RunQueue returns.
        RunQueue(Box)

        Assert.Equal(A, File.ReadAllBytes(Path.Combine(Dest, "a.bin")))
        Assert.Equal(B, File.ReadAllBytes(Path.Combine(Dest, "pics", "sub", "b.bin")))
        ' This date is not set in this test but comes with the source file from MakeFile, so the
        ' check shows the copy carries over the source's write time.
        Assert.Equal(New Date(2015, 3, 4, 5, 6, 7), File.GetLastWriteTime(Path.Combine(Dest, "a.bin")))
        ' A folder's own write time is carried over too, not only the times of its files.
        Assert.Equal(New Date(2016, 1, 2, 3, 4, 5), Directory.GetLastWriteTime(Path.Combine(Dest, "pics", "sub")))
        ' A plain box copies and leaves the source in place, unlike the move box in the next test.
        Assert.True(File.Exists(Path.Combine(Src, "a.bin")))

        Dim Rows = HistoryRows(Box)
        ' Each row's column 0 holds the result, here 成功 for both items.
        Assert.Equal({"成功", "成功"}, Rows.Select(Function(r) r(0)))
        ' Column 2 holds only the last part of each source path.
        Assert.Equal({"pics", "a.bin"}, Rows.Select(Function(r) r(2)))
        ' Column 4 holds the destination folder the item went to.
        Assert.Equal(Dest, Rows(0)(4))
        Quit()
    End Sub

    <Fact>
    Public Sub MoveBoxRemovesTheSourcesAndKeepsAFolderWithASkippedFile()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        Dim A = MakeFile(Path.Combine(Src, "a.bin"), 300000)
        MakeFile(Path.Combine(Src, "dir", "b.bin"), 10)
        MakeFile(Path.Combine(Src, "dir", "deep", "er", "c.bin"), 10)
        MakeFile(Path.Combine(Src, "part", "moved", "d.bin"), 10)
        MakeFile(Path.Combine(Src, "part", "held", "e.bin"), 10)
        ' The file already at the destination has 5 bytes against the source's 10, so its length
        ' tells a skip from an overwrite.
        MakeFile(Path.Combine(Dest, "part", "held", "e.bin"), 5)
        ' CONFIRM=2 skips a file that is already at the destination.
        Dim f = Start(OneBox(Dest, "DOING=1", "CONFIRM=2"))
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "a.bin"), Path.Combine(Src, "dir"), Path.Combine(Src, "part"))
        RunQueue(f.BoxPanel(0))
        Assert.Equal(A, File.ReadAllBytes(Path.Combine(Dest, "a.bin")))
        Assert.True(File.Exists(Path.Combine(Dest, "dir", "b.bin")))
        Assert.True(File.Exists(Path.Combine(Dest, "dir", "deep", "er", "c.bin")))
        ' A moved file is removed from the source once it is copied.
        Assert.False(File.Exists(Path.Combine(Src, "a.bin")))
        ' A folder whose files were all moved is removed as a whole, nested subfolders included.
        Assert.False(Directory.Exists(Path.Combine(Src, "dir")))
        ' Under part only the skipped e.bin is left, so part and part/held stay while the emptied
        ' part/moved goes.
        Assert.Equal({Path.Combine(Src, "part", "held", "e.bin")}, Directory.GetFiles(Path.Combine(Src, "part"), "*", SearchOption.AllDirectories))
        Assert.False(Directory.Exists(Path.Combine(Src, "part", "moved")))
        ' The destination e.bin still has 5 bytes, so the skipped file was not overwritten.
        Assert.Equal(5, New FileInfo(Path.Combine(Dest, "part", "held", "e.bin")).Length)
        Quit()
    End Sub

    <Fact>
    Public Sub DifferentialRunSkipsAnUpToDateFileAndVerifiedCopyKeepsTheBytes()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        MakeFile(Path.Combine(Src, "same.bin"), 1000)
        ' The destination copy has the same 1000-byte size as the source but all-zero content, so
        ' an equal-size skip leaves it unchanged.
        File.WriteAllBytes(Path.Combine(Dest, "same.bin"), New Byte(999) {})
        Dim Big = MakeFile(Path.Combine(Src, "big.bin"), 600000, 3)
        ' Mode 1 copies only when the size differs; big.bin is not there yet.
        Dim f = Start(OneBox(Dest, "DIFFERENTIAL=1", "VERIFY=1"))
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "same.bin"), Path.Combine(Src, "big.bin"))
        RunQueue(f.BoxPanel(0))
        ' The zero bytes are still there, which shows same.bin was skipped rather than copied.
        Assert.Equal(New Byte(999) {}, File.ReadAllBytes(Path.Combine(Dest, "same.bin")))
        ' big.bin was not at the destination yet, so it is copied whole with VERIFY=1 on and must
        ' match the source exactly.
        Assert.Equal(Big, File.ReadAllBytes(Path.Combine(Dest, "big.bin")))
        ' The skip is recorded as 差分コピースキップ and the copy as 成功.
        Assert.Equal({"差分コピースキップ", "成功"}, HistoryRows(f.BoxPanel(0)).Select(Function(r) r(0)))
        Quit()
    End Sub

    <Fact>
    Public Sub SourceGoneBeforeItsTurnFailsAndCountsInHistory()
        Dim Src As String = NewDir(), Dest As String = NewDir()
        For Each Name As String In {"1.bin", "2.bin", "3.bin", "4.bin"}
            MakeFile(Path.Combine(Src, Name), 100)
        Next
        Dim f = Start(OneBox(Dest))
        ' All four files are queued while they exist, and 4.bin is deleted after the drop but
        ' before the run reaches it.
        DropFiles(f.BoxPanel(0), Directory.GetFiles(Src))
        File.Delete(Path.Combine(Src, "4.bin"))
        RunQueue(f.BoxPanel(0))
        ' Only the deleted file fails, and it shows in the first row while the other three
        ' succeed.
        Assert.Equal({"失敗", "成功", "成功", "成功"}, HistoryRows(f.BoxPanel(0)).Select(Function(r) r(0)))
        Assert.Equal("!  4", OnUi(Function() f.BoxPanel(0).Label_ErrSort.Text))

        ' A folder gone before its turn to be sized, and a file of a folder gone while the folder
        ' is copied (the copy waits after its first chunk), each fail that item alone.
        Dim Big() As String = {Path.Combine(Src, "dir", "a.bin"), Path.Combine(Src, "dir", "b.bin")}
        ' Both files are 3,000,000 bytes so the folder copy is large enough to wait after its
        ' first chunk.
        MakeFile(Big(0), 3000000)
        MakeFile(Big(1), 3000000, 2)
        Directory.CreateDirectory(Path.Combine(Src, "gone"))
        OnUi(Sub()
                 ' With CheckBox1 off, the dropped items only queue and do not start at once.
                 f.CheckBox1.Checked = False
                 ' gone is queued while it exists and deleted in the same UI call, before its size
                 ' can be worked out.
                 f.BoxPanel(0).ListView1_DragDrop2({Path.Combine(Src, "dir"), Path.Combine(Src, "gone")})
                 Directory.Delete(Path.Combine(Src, "gone"))
             End Sub)
        ' Turning start on and then straight off begins the run and makes the copy wait after its
        ' first chunk.
        OnUi(Sub()
                 f.CheckBox1.Checked = True
                 f.CheckBox1.Checked = False
             End Sub)
        ' Whichever of the two files shows up at the destination first is the one being copied.
        WaitFor(Function() Big.Any(Function(b) File.Exists(Path.Combine(Dest, "dir", Path.GetFileName(b)))), "the first chunk")
        ' The other file, not yet begun, is deleted from the source so that it fails when its turn
        ' comes.
        File.Delete(Big.First(Function(b) Not File.Exists(Path.Combine(Dest, "dir", Path.GetFileName(b)))))
        RunQueue(f.BoxPanel(0))
        ' Both new items fail, dir through its deleted file and gone through its deleted folder;
        ' the six rows show them before the earlier four, so the new rows come first here.
        Assert.Equal({"失敗", "失敗", "失敗", "成功", "成功", "成功"}, HistoryRows(f.BoxPanel(0)).Select(Function(r) r(0)))
        Quit()
    End Sub

    <Fact>
    Public Sub DifferentialModesCopyOnlyWhatTheirRuleSays()
        Dim Src As String = NewDir()
        Dim Dests() As String = {NewDir(), NewDir(), NewDir()}
        Dim Old As New Date(2015, 3, 4, 5, 6, 7), Later As New Date(2020, 1, 1)
        ' Each pair: the source file and the one already at the destination.
        Dim Pair = Sub(Dest As String, Name As String, SrcSize As Integer, SrcTime As Date, DestSize As Integer, DestTime As Date)
                       MakeFile(Path.Combine(Src, Name), SrcSize)
                       File.SetLastWriteTime(Path.Combine(Src, Name), SrcTime)
                       ' The destination file is zero-filled, so any nonzero byte found there
                       ' later means the source was copied over it.
                       File.WriteAllBytes(Path.Combine(Dest, Name), New Byte(DestSize - 1) {})
                       File.SetLastWriteTime(Path.Combine(Dest, Name), DestTime)
                   End Sub
        ' Box 0 gets one larger and one smaller source of equal time.
        Pair(Dests(0), "larger", 200, Old, 100, Old)
        Pair(Dests(0), "smaller", 100, Old, 200, Old)
        ' Box 1 gets one newer and one older source of equal size.
        Pair(Dests(1), "newer", 100, Later, 100, Old)
        Pair(Dests(1), "older", 100, Old, 100, Later)
        ' Box 2 gets an identical pair and a pair that differs only in time, which a size check
        ' alone cannot tell apart.
        Pair(Dests(2), "same", 100, Old, 100, Old)
        Pair(Dests(2), "otherTime", 100, Later, 100, Old)
        ' Mode 2 copies a larger source, 4 a later one, 6 one whose size or time differs; 4 and 6
        ' compare the times even when the box does not copy them.
        Dim f = Start({"BOX_NUMBER_X=3", "BOX_NUMBER_Y=1",
                       "[00]SAVEPATH=" & Dests(0), "[00]DIFFERENTIAL=2", "[00]CONFIRM=1",
                       "[01]SAVEPATH=" & Dests(1), "[01]DIFFERENTIAL=4", "[01]CONFIRM=1", "[01]FILE_UPDATETIME_COPY=0",
                       "[02]SAVEPATH=" & Dests(2), "[02]DIFFERENTIAL=6", "[02]CONFIRM=1", "[02]FILE_UPDATETIME_COPY=0"})
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "larger"), Path.Combine(Src, "smaller"))
        DropFiles(f.BoxPanel(1), Path.Combine(Src, "newer"), Path.Combine(Src, "older"))
        DropFiles(f.BoxPanel(2), Path.Combine(Src, "same"), Path.Combine(Src, "otherTime"))
        ' Only box 0 is passed to RunQueue, and the other two boxes are then waited on until their
        ' queues are empty as well.
        RunQueue(f.BoxPanel(0))
        WaitFor(Function() OnUi(Function() f.BoxPanel.All(Function(b) b.ListView1.Items.Count = 0)), "all three queues")

        ' Copied is True when the destination file holds any nonzero byte, which means the source
        ' replaced the zero fill.
        Dim Copied = Function(Dest As String, Name As String) File.ReadAllBytes(Path.Combine(Dest, Name)).Any(Function(b) b <> 0)
        ' The expected values follow the comment above: mode 2 copies only larger, mode 4 only
        ' newer, and mode 6 copies otherTime but not same.
        Assert.Equal({True, False, True, False, False, True},
                     {Copied(Dests(0), "larger"), Copied(Dests(0), "smaller"), Copied(Dests(1), "newer"),
                      Copied(Dests(1), "older"), Copied(Dests(2), "same"), Copied(Dests(2), "otherTime")})
        Quit()
    End Sub
End Class
