''' <summary>
''' Asks the user to choose and reports the choice through Form1.Form8Result: 1 for Button1 and 2
''' for Button2. Button3 closes without writing a result, so any earlier value stays. The form
''' places itself relative to the Form1 panel indexed by Me.Tag.
''' </summary>
Public Class Form8
    Private Sub Form8_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub Form8_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()

        Me.Left = Form1.Left + Form1.BoxPanel(Me.Tag).Left - Me.Width * 1 / 5
        Me.Top = Form1.BoxPanel(Me.Tag).Top + Form1.Top + Me.Height * 1 / 3 + 20

        Me.ResumeLayout()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Form1.Form8Result = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Form1.Form8Result = 2
        Me.Close()
    End Sub
End Class
