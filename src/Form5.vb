''' <summary>
''' Asks what to do with a destination file that already exists. The caller fills TextBox1 (the
''' folders) and TextBox2 (the file name) and sets Tag to the box index. The answer goes back in
''' Form1.GetForm5Btn: 1 overwrite, 0 skip, 2 cancel. Form1.GetForm5Check holds the same answer when
''' it is to apply to the rest of the run, else -1.
''' </summary>
Public Class Form5
    Private Sub Form5_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Form5_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()

        ' Me.Tag must hold the BoxPanel index before Load.
        Me.Left = Form1.Left + Form1.BoxPanel(Me.Tag).Left - Me.Width * 1 / 5
        Me.Top = Form1.BoxPanel(Me.Tag).Top + Form1.Top + Me.Height * 1 / 3 + 20

        Me.ResumeLayout()
        Form1.GetForm5Check = -1
    End Sub

    Private Sub Button_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click
        If sender Is Button1 Then
            Form1.GetForm5Btn = 1
        ElseIf sender Is Button2 Then
            Form1.GetForm5Btn = 0
        Else
            Form1.GetForm5Btn = 2
        End If
        If CheckBox1.Checked = True Then
            Form1.GetForm5Check = Form1.GetForm5Btn
        End If
        Me.Close()
    End Sub
End Class
