''' <summary>
''' Shows the status history of one of Form1's box panels, picked by the index in Me.Tag, which must
''' be set before the form loads. On load it places and sizes itself beside that panel. It then
''' reads the panel's BoxSetting_ErrHistory array column by column and adds one ListView row per
''' column, choosing an icon and text colour from the status text in row 0. Closing the form
''' disposes it.
''' </summary>
Public Class Form7
    Private Sub Form7_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' After closing, this instance cannot be shown again, so each display needs a new Form7.
        Me.Dispose()
    End Sub

    Private Sub Form7_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim itm As ListViewItem = Nothing


        '-------------------------------------------------------------------------------------
        '   レイアウト準備
        '-------------------------------------------------------------------------------------

        Me.SuspendLayout()

        ' Moves the form left by a tenth of its own width so it overhangs the panel. For example,
        ' Width 500 shifts it 50 pixels, and the Double result is rounded on assignment.
        Me.Left = Form1.Left + Form1.BoxPanel(Me.Tag).Left - Me.Width * 1 / 10
        Me.Top = Form1.BoxPanel(Me.Tag).Top + Form1.Top + 20
        ' Height becomes 110% of the panel's height, so a panel of 200 gives 220.
        Me.Height = Form1.BoxPanel(Me.Tag).Height * 11 / 10

        '-------------------------------------------------------------------------------------
        '   リストビューにデータ追加
        '-------------------------------------------------------------------------------------

        Dim len As Integer = Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory.Length \ 5
        ' The history is treated as 5 rows by N columns, so N is the total element count divided
        ' by 5. For example, 50 elements give 10 entries.
        For i As Integer = 0 To len - 1 Step 1

            ' Each entry is inserted at index 0, which reverses the order and puts the array's
            ' last column at the top of the list.
            If Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i) = "成功" Then             '◇
                '成功
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i), 0)
            ElseIf Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i) = "差分コピースキップ" Then '◇
                'スキップ
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i), 0)
                itm.ForeColor = System.Drawing.Color.DarkGray
            ElseIf Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i) = "失敗" Then         '◇
                '失敗
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i), 1)
                itm.ForeColor = System.Drawing.Color.Red
            ElseIf Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i) = "中断" Then         '◇
                '中断
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i), 2)
                itm.ForeColor = System.Drawing.Color.Blue
            ElseIf Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i) = "ベリファイエラー" Then         '◇
                'ベリファイエラー
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i), 1)
                itm.ForeColor = System.Drawing.Color.Red
            Else
                ' An unrecognised status gets no image index and keeps the default colour.
                itm = ListView1.Items.Insert(0, Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(0, i))
            End If
            ' Rows 1 to 4 fill the entry's remaining four columns in order.
            itm.SubItems.Add(Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(1, i))
            itm.SubItems.Add(Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(2, i))
            itm.SubItems.Add(Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(3, i))
            itm.SubItems.Add(Form1.BoxPanel(Me.Tag).BoxSetting_ErrHistory(4, i))
        Next


        '-------------------------------------------------------------------------------------
        '   レイアウト完成
        '-------------------------------------------------------------------------------------

        Me.ResumeLayout()
    End Sub
End Class
