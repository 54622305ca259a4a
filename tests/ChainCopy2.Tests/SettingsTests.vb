''' <summary>Program settings in Form2.</summary>
Public Class SettingsTests
    <Fact>
    Public Sub Form2OkRebuildsTheGridKeepingQueuesAndSetsFastCopyOpacityAndEndCommandsItCanRun()
        Dim Src As String = NewDir()
        MakeFile(Path.Combine(Src, "a.bin"), 10)
        ' The grid starts as one column by three rows, and only box 0 has a destination.
        Dim f = Start({"BOX_NUMBER_X=1", "BOX_NUMBER_Y=3", "[00]SAVEPATH=" & NewDir()})
        DropFiles(f.BoxPanel(0), Path.Combine(Src, "a.bin"))
        ' Kept holds the box so that its identity can be checked after the grid is rebuilt.
        Dim Kept = f.BoxPanel(0)

        Dim Settings = OpenDialog(Of ChainCopy2.Form2)(f.ToolStripMenuItem_Setting, "PerformClick")
        OnUi(Sub()
                 ' The rows go down from 3 to 2, so one box is removed.
                 Settings.NumericUpDown_Y.Value = 2
                 Settings.NumericUpDown_Opacity.Value = 70
                 Settings.CheckBox_FastCopy.Checked = True
                 ' Kind 0 runs a command line with program "touch" and argument "/tmp/x", and
                 ' ComboBox_Bit index 1 gives the 64 seen in the stored entry.
                 Settings.ComboBox_Kind.SelectedIndex = 0
                 Settings.TextBox1.Text = "touch"
                 Settings.TextBox2.Text = "/tmp/x"
                 Settings.ComboBox_Bit.SelectedIndex = 1
                 Settings.Button_Add.PerformClick()
                 ' Kind 5 is an interval, and "5" is a whole number of seconds, so it is added.
                 Settings.ComboBox_Kind.SelectedIndex = 5
                 Settings.TextBox1.Text = "5"
                 Settings.Button_Add.PerformClick()
                 Settings.TextBox1.Text = "abc"
             End Sub)
        ' An interval that is no whole number of seconds is refused with a message.
        Raise(Settings.Button_Add, "PerformClick", True)
        CloseMessage("追加できません")
        CloseWith(Settings, Sub()
                                ' Only two entries are in the list, since "abc" was refused.
                                Assert.Equal(2, Settings.ListView1.Items.Count)
                                ' Unchecking the interval saves it with the flag False.
                                Settings.ListView1.Items(1).Checked = False
                                Settings.Button1.PerformClick()
                            End Sub)
        OnUi(Sub()
                 Assert.Equal(2, f.BoxPanel.Length)
                 ' Box 0 is the same object as before and keeps its queued a.bin, so the rebuild
                 ' reuses the remaining boxes.
                 Assert.Same(Kept, f.BoxPanel(0))
                 Assert.Equal("a.bin", f.BoxPanel(0).ListView1.Items(0).SubItems(1).Text)
                 Assert.Equal(2, f.Controls.OfType(Of ChainCopy2.UserControl1).Count())
                 ' The opacity of 70 percent becomes 0.7.
                 Assert.Equal(0.7, f.Opacity, 2)
             End Sub)
        Assert.Equal(1, ChainCopy2.Module1.UseFastCopy)
        ' The end commands are stored in the same "|=|" form as the ini, with "|-|" inside the
        ' command-line argument.
        Assert.Equal({"True|=|コマンドラインの実行|=|touch|-|/tmp/x|-|64", "False|=|インターバル|=|5"}, ChainCopy2.Module1.EndCommand)

        Settings = OpenDialog(Of ChainCopy2.Form2)(f.ToolStripMenuItem_Setting, "PerformClick")
        CloseWith(Settings, Sub()
                                Assert.Equal(2, Settings.ListView1.Items.Count)
                                Settings.NumericUpDown_X.Value = 3
                                Settings.CheckBox_FastCopy.Checked = False
                                Settings.ListView1.Items(0).Selected = True
                                Settings.Button_Delete.PerformClick()
                                ' Button2 leaves the dialog without applying anything, so the box
                                ' count, UseFastCopy and the two end commands all stay as they
                                ' were.
                                Settings.Button2.PerformClick()
                            End Sub)
        Assert.Equal(2, OnUi(Function() f.BoxPanel.Length))
        Assert.Equal(1, ChainCopy2.Module1.UseFastCopy)
        Assert.Equal(2, ChainCopy2.Module1.EndCommand.Count)
        Quit()
    End Sub
End Class
