''' <summary>
''' Program settings: the box grid, the window's opacity, FastCopy and the end commands. OK applies
''' them; Cancel changes nothing. Each end command is kept in EndCommand in the form
''' EndCommandThred splits: "flag|=|kind|=|argument", a command line's argument being
''' "program|-|arguments|-|bits".
''' </summary>
Public Class Form2
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim EndCommandStr2() As String

        NumericUpDown_X.Value = BoxXsort
        NumericUpDown_Y.Value = BoxYsort
        NumericUpDown_Opacity.Value = FormOpacity
        CheckBox_FastCopy.Checked = (UseFastCopy = 1)
        For Each EndCommandStr As String In EndCommand
            EndCommandStr2 = Split(EndCommandStr, "|=|")
            If EndCommandStr2.Length = 3 Then
                Dim itm As ListViewItem = ListView1.Items.Add(EndCommandStr2(1))
                itm.SubItems.Add(EndCommandStr2(2))
                itm.Checked = CBool(EndCommandStr2(0))
            End If
        Next
        ComboBox_Kind.SelectedIndex = 0
        ComboBox_Bit.SelectedIndex = 0
    End Sub

    Private Sub Button_Add_Click(sender As Object, e As EventArgs) Handles Button_Add.Click
        Dim Argument As String = TextBox1.Text
        Dim Seconds As Integer

        ' Only what EndCommandThred can run is added: an interval of whole seconds that fit its
        ' milliseconds, and a sound file that exists.
        If ComboBox_Kind.Text = "インターバル" AndAlso (Not Integer.TryParse(Argument, Seconds) OrElse Seconds < 0 OrElse Seconds > Integer.MaxValue \ 1000) Then
            MsgBox("インターバルは秒数 (整数) で入力してください。", MsgBoxStyle.Exclamation, "追加できません")
            Exit Sub
        ElseIf ComboBox_Kind.Text = "音を鳴らす" AndAlso Not IO.File.Exists(Argument) Then
            MsgBox("音のファイルが見つかりません。", MsgBoxStyle.Exclamation, "追加できません")
            Exit Sub
        End If
        If ComboBox_Kind.Text = "コマンドラインの実行" Then
            Argument = TextBox1.Text & "|-|" & TextBox2.Text & "|-|" & ComboBox_Bit.Text
        End If
        Dim itm As ListViewItem = ListView1.Items.Add(ComboBox_Kind.Text)
        itm.SubItems.Add(Argument)
        itm.Checked = True
    End Sub

    Private Sub Button_Delete_Click(sender As Object, e As EventArgs) Handles Button_Delete.Click
        For Each itm As ListViewItem In ListView1.SelectedItems
            itm.Remove()
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If BoxXsort <> NumericUpDown_X.Value OrElse BoxYsort <> NumericUpDown_Y.Value Then
            BoxXsort = CInt(NumericUpDown_X.Value)
            BoxYsort = CInt(NumericUpDown_Y.Value)
            BoxPanelMake()
        End If
        FormOpacity = CInt(NumericUpDown_Opacity.Value)
        Form1.Opacity = FormOpacity / 100
        UseFastCopy = If(CheckBox_FastCopy.Checked, 1, 0)

        EndCommand.Clear()
        For Each itm As ListViewItem In ListView1.Items
            EndCommand.Add(CStr(itm.Checked) & "|=|" & itm.Text & "|=|" & itm.SubItems(1).Text)
        Next
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
