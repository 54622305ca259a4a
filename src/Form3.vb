''' <summary>
''' A box's settings: what CopyThread does with its queue. Tag holds the box's index into
''' Form1.BoxPanel and must be set before Load. OK writes the fields back; Cancel changes nothing.
''' The encode settings are made in Form6, opened from here.
''' </summary>
Public Class Form3
    Private Sub Form3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.SuspendLayout()

        Me.Left = Form1.Left + Form1.BoxPanel(Me.Tag).Left - Me.Width * 1 / 3
        Me.Top = Form1.BoxPanel(Me.Tag).Top + Form1.Top - Me.Height * 1 / 5

        With Form1.BoxPanel(Me.Tag)
            ' Doing 0 copy, 1 move, 2 encode; confirm 0 ask, 1 overwrite, 2 skip, 3 cancel;
            ' differential 0 off and the six modes of CopyThread. The lists are in that order.
            ComboBox_Doing.SelectedIndex = .BoxSetting_Doing
            ComboBox_confirm.SelectedIndex = .BoxSetting_confirm
            ComboBox_differential.SelectedIndex = .BoxSetting_differential
            CheckBox_FileTime1.Checked = (.BoxSetting_FileTime1 = 1)
            CheckBox_FileTime2.Checked = (.BoxSetting_FileTime2 = 1)
            CheckBox_FileTime3.Checked = (.BoxSetting_FileTime3 = 1)
            CheckBox_ReadOnlyCancel.Checked = (.BoxSetting_ReadOnlyCancel = 1)
            CheckBox_verify.Checked = (.BoxSetting_verify = 1)
            CheckBox_CapDateCopy_FileTime1.Checked = (.BoxSetting_CapDateCopy_FileTime1 = 1)
            CheckBox_CapDateCopy_FileTime2.Checked = (.BoxSetting_CapDateCopy_FileTime2 = 1)
            CheckBox_CapDateCopy_FileTime3.Checked = (.BoxSetting_CapDateCopy_FileTime3 = 1)
        End With

        Me.ResumeLayout()
    End Sub

    Private Sub Button_Video_Click(sender As Object, e As EventArgs) Handles Button_Video.Click
        Form6.Tag = Me.Tag
        Form6.ShowDialog(Me)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        With Form1.BoxPanel(Me.Tag)
            .BoxSetting_Doing = ComboBox_Doing.SelectedIndex
            .BoxSetting_confirm = ComboBox_confirm.SelectedIndex
            .BoxSetting_differential = ComboBox_differential.SelectedIndex
            .BoxSetting_FileTime1 = If(CheckBox_FileTime1.Checked, 1, 0)
            .BoxSetting_FileTime2 = If(CheckBox_FileTime2.Checked, 1, 0)
            .BoxSetting_FileTime3 = If(CheckBox_FileTime3.Checked, 1, 0)
            .BoxSetting_ReadOnlyCancel = If(CheckBox_ReadOnlyCancel.Checked, 1, 0)
            .BoxSetting_verify = If(CheckBox_verify.Checked, 1, 0)
            .BoxSetting_CapDateCopy_FileTime1 = If(CheckBox_CapDateCopy_FileTime1.Checked, 1, 0)
            .BoxSetting_CapDateCopy_FileTime2 = If(CheckBox_CapDateCopy_FileTime2.Checked, 1, 0)
            .BoxSetting_CapDateCopy_FileTime3 = If(CheckBox_CapDateCopy_FileTime3.Checked, 1, 0)
        End With
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
