' A user control for one copy "box". Public fields hold the box's copy and video settings, which
' are read through Form1.BoxPanel at the index stored in Me.Tag, and that same Tag value is passed
' to the Form3, Form4, Form7 and Form8 dialogs. Panel1 paints a gauge from GaugeSize. A folder
' dropped on the label or panel becomes the destination through SavePathChange. Paths dropped on
' ListView1 are queued as waiting rows and can start folder sizing and the copy run. Queueing,
' removal and the drop gates all share Form1's BackgroundThred_Copy, FileAddAllCount,
' FileAddAllSize and CheckBox1.
Imports System.IO


Partial Public Class UserControl1

    '各pictureBoxの設定を格納する
    Public BoxSetting_LabelFolder As Integer = 1 '1ならファイルリスト更新時に存在しないファイルであればパス変更時にパスを消してセット
    Public BoxSetting_FolderList_ARROWTOP As Integer = 69 'ラベル内でのファイルリストの最上部Y座標
    Public BoxSetting_FolderList_WIDTH As Integer = 340 'ファイルリストの横幅
    Public BoxSetting_FolderList_HEIGHT As Integer = 260 'ファイルリストの縦幅
    Public BoxSetting_Doing As Integer 'ボックス内のコピー中ファイル数（コピー先パス変更不可）
    Public BoxSetting_confirm As Integer

    Public BoxSetting_differential As Integer '差分コピー機能 0off 1on ファイル更新日時を確認しコピーを省略

    'BoxSetting_differentialがONのときとボックスの時間
    Public BoxSetting_FileTime1 As Integer = 1

    'BoxSetting_differentialがONのときとボックストラックの時間
    Public BoxSetting_FileTime2 As Integer = 1

    'BoxSetting_differentialがONのときフォルダの時間
    Public BoxSetting_FileTime3 As Integer = 1

    Public BoxSetting_ReadOnlyCancel As Integer 'ファイルのリードオンリーを解除する

    Public BoxSetting_verify As Integer 'ベリファイ機能　1 on 0 off

    'コピーの下記タイプ　差分コピー on且つキャップチャー日付名前　on
    '↓ちなみに日付名前はフォルダ名で作成
    Public BoxSetting_CapDateCopy_FileTime1 As Integer 'データの時間

    Public BoxSetting_CapDateCopy_FileTime2 As Integer 'データのある日付2014 xx 01
    '※この日付が、1,PCの時間が動画のデータ時間か　2,コピートラックの時間　3,コピーファイルの時間か　（ボックスとトラックは選択不可）

    Public BoxSetting_CapDateCopy_FileTime3 As Integer 'コピー元データの時間


    'トラックの種別　　0データ　1動画　2楽曲
    'ボックス内にあるそのコピーリスト　1つに付き以下の設定が一個存在

    Public BoxSetting_Video_Command_Select As Integer '0ならコマンド1なら通常設定で項目にある文字をコマンドに
    ''' <summary>
    ''' The default is a command template that contains the &lt;LOADPATH&gt; and &lt;SAVEPATH&gt;
    ''' tokens, and its -q 24 and -B 160 options match the defaults of BoxSetting_Video_QL and
    ''' BoxSetting_VideoAudio_BitRate.
    ''' </summary>
    Public BoxSetting_Video_CommandText As String = "-i <LOADPATH> -t 1 -c 1 -o <SAVEPATH>  -f mp4 -4  -O --crop 0:0:0:0 --custom-anamorphic  --pixel-aspect 1:1  -e x264 -q 24 -a 1 -E faac -6 stereo -R Auto -B 160 -D 0 -x ref=1:bframes=0:subq=6:mixed-refs=1:weightb=0:8x8dct=0:trellis=0:cabac=0 --verbose=1" 'コマンドなら文字列
    Public BoxSetting_Video_Resolution As String = "ソースと同じ" 'コマンドでないなら解像度
    Public BoxSetting_Video_FrameRate As String = "ソースと同じ" 'コマンドでないならフレームレート
    Public BoxSetting_Video_Mode_Select As Integer '0 ABR 1 CBR 2 高品質
    Public BoxSetting_Video_QL As Integer = 24 '2 -- 51 品質
    Public BoxSetting_Video_BitRate As Integer = 2000 'ABRならビットレート
    Public BoxSetting_Video_DeIntelace As Integer 'インターレース解除
    Public BoxSetting_Video_encoder As String = "H264" 'エンコーダー　動画のfomat
    Public BoxSetting_Video_x264qsvPreset As String = "Balanced" 'エンコーダーQSVのプリセット
    Public BoxSetting_Video_x264Preset As String = "Medium" 'エンコーダー　x264のプリセット
    'ultrafast, superfast, veryfast, faster, fast, medium, slow, slower, veryslow and placebo.
    Public BoxSetting_VideoAudio_BitRate As Integer = 160 'ビットレート　audiofomat
    Public BoxSetting_VideoAudio_Channel As String = "ソースと同じ" 'モード
    Public BoxSetting_VideoAudio_Frequency As String = "ソースと同じ" '周波数

    ''' <summary>
    ''' The upper bounds of 4 and -1 give 5 rows and zero columns, so the array starts empty. Only
    ''' the last dimension can be grown with ReDim Preserve.
    ''' </summary>
    Public BoxSetting_ErrHistory(,) As String = New String(4, -1) {} 'エラーログがあるかを管理する

    ''' <summary>
    ''' A value of -1 means no gauge, and Panel1_Paint then only clears the panel to white. Any
    ''' other value is used as a fraction of Panel1's width.
    ''' </summary>
    Public GaugeSize As Double = -1

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim G As Graphics = e.Graphics
        Dim Bar As Integer

        ' The check compares against the exact value -1, so any other negative value still goes on
        ' to draw.
        If GaugeSize = -1 Then
            G.Clear(Color.White)
            Exit Sub
        End If


        ' For example, a width of 300 and a GaugeSize of 0.1 give Bar = 30. The fill is then 28
        ' pixels wide starting at x = 1, and it uses the red tones because 0.1 is below 0.15.
        Bar = CInt(Panel1.Width * GaugeSize)
        Dim img2 As Drawing2D.LinearGradientBrush
        ' A fraction below 0.15 draws in red tones and anything else in green. The same threshold
        ' picks the outline colour further down.
        If GaugeSize < 0.15 Then
            img2 = New Drawing2D.LinearGradientBrush(G.VisibleClipBounds, Color.FromArgb(205, 255, 230, 230), Color.FromArgb(255, 255, 170, 170), Drawing2D.LinearGradientMode.Vertical)
        Else
            img2 = New Drawing2D.LinearGradientBrush(G.VisibleClipBounds, Color.FromArgb(205, 230, 255, 230), Color.FromArgb(205, 170, 255, 170), Drawing2D.LinearGradientMode.Vertical)
        End If
        ' The fill is inset one pixel on each side. The outline below uses Height - 5 because
        ' DrawRectangle paints one pixel beyond the given height.
        G.FillRectangle(img2, New Rectangle(1, 1, Bar - 2, Panel1.Height - 4))
        img2.Dispose()

        Dim myPen As Pen
        Dim myBrush As Brush
        If GaugeSize < 0.15 Then
            myBrush = New SolidBrush(Color.FromArgb(185, 245, 100, 100))
        Else
            myBrush = New SolidBrush(Color.FromArgb(185, 100, 245, 100))
        End If


        ' The outline pen takes its colour from the brush, and both are disposed once the
        ' rectangle is drawn.
        myPen = New Pen(myBrush)
        G.DrawRectangle(myPen, New Rectangle(1, 1, Bar - 2, Panel1.Height - 5))
        myPen.Dispose()
        myBrush.Dispose()



    End Sub

    Private Sub Label_SavePath_DoubleClick(sender As Object, e As EventArgs) Handles Label_SavePath.DoubleClick, Panel1.DoubleClick


        ' Form4 is shown modally and learns which box opened it from the Tag.
        Form4.Tag = Me.Tag
        Form4.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' A drop is applied only when no copy thread exists. Any exception from reading the drop is
    ''' swallowed by the outer Catch.
    ''' </summary>
    Private Sub Label_SavePath_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Label_SavePath.DragDrop, Panel1.DragDrop

        Try
            If Form1.BackgroundThred_Copy IsNot Nothing Then Exit Sub 'コピー中は操作不能
            Dim Str As String
            If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then

                'ドラッグされている場合
                Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                ' Only the first dropped path is used, so dropping several folders sets the first
                ' one.
                Str = files(0)
            ElseIf e.Data.GetDataPresent("FileContents") = True Then
                ' For a FileContents drag, the path is read from the Text format.
                Str = CStr(e.Data.GetData(DataFormats.Text, False))
            Else
                Exit Sub
            End If

            ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string,
            ' so both a null and an empty path are skipped here.
            If Str <> Nothing Then
                Try

                    'ここでフォルダの存在チェック
                    If (System.IO.File.GetAttributes(Str) And FileAttributes.Directory) = System.IO.FileAttributes.Directory Then
                        'ディレクトリである場合
                        Call SavePathChange(CInt(Me.Tag), Form1.BoxPanel(CInt(Me.Tag)).BoxSetting_LabelFolder, Label_SavePath.Text, Str)
                        Call AppActive(Form1)
                    End If
                Catch DNFEx As DirectoryNotFoundException
                    'DirectoryNotFoundExceptionがスローされたときの処理

                Catch FNFEx As FileNotFoundException
                    'FileNotFoundExceptionがスローされたときの処理

                Catch Ioex As IOException
                    ' DirectoryNotFoundException and FileNotFoundException derive from
                    ' IOException, so the earlier Catch blocks take them and a missing path does
                    ' nothing. Only other IO errors reach this block, and the path is then applied
                    ' as if it were a folder.
                    Call SavePathChange(CInt(Me.Tag), Form1.BoxPanel(CInt(Me.Tag)).BoxSetting_LabelFolder, Label_SavePath.Text, Str)
                    Call AppActive(Form1)

                End Try

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' This mirrors DragDrop's tests so that the cursor shows whether a drop would be accepted. A
    ''' FileDrop folder gets All, and a FileContents folder gets Link.
    ''' </summary>
    Private Sub Label_SavePath_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Label_SavePath.DragEnter, Panel1.DragEnter
        Try

            If Form1.BackgroundThred_Copy IsNot Nothing Then
                e.Effect = DragDropEffects.None
                Exit Sub 'コピー中は操作不能
            End If



            If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then

                'ドラッグされている場合
                Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
                ' An empty file list makes files(0) throw. The outer Catch then sets the effect to
                ' None.
                Dim Str As String = files(0)
                Try
                    If (System.IO.File.GetAttributes(Str) And FileAttributes.Directory) = System.IO.FileAttributes.Directory Then
                        e.Effect = DragDropEffects.All
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                Catch DNFEx As DirectoryNotFoundException
                    'DirectoryNotFoundExceptionがスローされたときの処理

                Catch FNFEx As FileNotFoundException
                    'FileNotFoundExceptionがスローされたときの処理
                Catch Ioex As IOException
                    ' As in DragDrop, an IO error other than not-found still lets the drop
                    ' through.
                    e.Effect = DragDropEffects.All
                End Try


            ElseIf e.Data.GetDataPresent("FileContents") Then

                'ドラッグされている場合
                ' As in DragDrop, a FileContents drag names its path as text.
                Dim Str As String = CStr(e.Data.GetData(DataFormats.Text, False))

                Try
                    If (System.IO.File.GetAttributes(Str) And FileAttributes.Directory) = System.IO.FileAttributes.Directory Then
                        e.Effect = DragDropEffects.Link
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                Catch DNFEx As DirectoryNotFoundException
                    'DirectoryNotFoundExceptionがスローされたときの処理

                Catch FNFEx As FileNotFoundException
                    'FileNotFoundExceptionがスローされたときの処理
                Catch Ioex As IOException
                    e.Effect = DragDropEffects.Link
                End Try
            Else
                e.Effect = DragDropEffects.None
            End If


        Catch ex As Exception
            ' This also covers a null text path, since GetAttributes then throws an
            ' ArgumentNullException rather than an IOException.
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click

        ' The + binds tighter than &, so a Tag of 0 produces the title "ボックス1の設定". The box number
        ' shown is the index plus one.
        Form3.Text = "ボックス" & CInt(Me.Tag) + 1 & "の設定"

        Form3.Tag = Me.Tag
        Form3.ShowDialog(Me)
    End Sub


    Private Sub ListView1_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop

        Dim files(0) As String
        ' files starts as a one-element array so that the FileContents branch can fill slot 0
        ' directly.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then

            'ドラッグされている場合
            files = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
            Dim ll As New List(Of String)
            ll.AddRange(files)
            ' List.Sort uses the default culture-aware string comparer, so the rows are queued in
            ' sorted path order rather than in the order the drag source listed them.
            ll.Sort()
            files = ll.ToArray

        ElseIf e.Data.GetDataPresent("FileContents") Then
            files(0) = CStr(e.Data.GetData(DataFormats.Text, False))
        Else
            Exit Sub
        End If

        ' Both drop formats end up in the same queueing routine.
        Call ListView1_DragDrop2(files)

    End Sub

    ''' <summary>
    ''' Queues each path as one waiting item: SubItems(1) is the name StartCopy appends to the
    ''' destination, SubItems(2) the size ("計算中..." for a folder until GetFolderSize has counted
    ''' it) and Tag the full source path.
    ''' </summary>
    Public Sub ListView1_DragDrop2(ByVal Send_Files() As String)
        Dim itm As ListViewItem

        For Each Str As String In Send_Files
            ' "□待機中" marks a waiting row. The "→" prefix that the clear handler and DrawItem check
            ' for is not set here.
            itm = ListView1.Items.Add("□待機中")
            itm.SubItems.Add(IO.Path.GetFileName(Str))
            itm.Tag = Str
            If System.IO.Directory.Exists(Str) Then
                itm.SubItems.Add("計算中...")
            Else
                ' The size column shows FileSizeGetEx's text, while the run total adds
                ' FileSizeGet. The clear handler later subtracts CLng of this same column text.
                itm.SubItems.Add(FileSizeGetEx(Str))
                ' A file added while a run's totals exist joins them, as a sized folder does.
                If Form1.FileAddAllCount >= 1 Then
                    Form1.FileAddAllCount += 1
                    Form1.FileAddAllSize += FileSizeGet(Str)
                End If
            End If

            ' Folders are sized one at a time; GetFolderSizeEnd_Change starts the next one.
            If Form1.BackgroundThred_GetFolderSize Is Nothing AndAlso itm.SubItems(2).Text = "計算中..." Then
                ' GetFolderSize takes its input from these Form1 fields rather than from
                ' parameters, so they must be set before Start is called.
                Form1.BackgroundThred_GetFolderSize_SaveFilePath = Str
                Form1.BackgroundThred_GetFolderSize_ListViewSubItem = itm.SubItems(2)
                Form1.BackgroundThred_GetFolderSize = New Threading.Thread(AddressOf Form1.GetFolderSize)
                ' As a background thread, it does not keep the process alive when the forms close.
                Form1.BackgroundThred_GetFolderSize.IsBackground = True
                Form1.BackgroundThred_GetFolderSize.Start()
            End If
        Next

        ' Auto-start runs once, after every path is queued, and only when the checkbox is on and
        ' no copy thread exists.
        If Form1.CheckBox1.Checked = True AndAlso Form1.BackgroundThred_Copy Is Nothing Then
            Form1.StartCopy(0)
        End If
    End Sub


    Private Sub ListView1_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then

            '複数ファイルDDをできないように
            If Form1.CheckBox1.Checked = True Then
                ' While auto-start is on and a run has counted files, further file drops are
                ' refused. FileContents drags still get Link whatever the state.
                If Form1.FileAddAllCount >= 1 Then
                    e.Effect = DragDropEffects.None
                Else
                    e.Effect = DragDropEffects.All
                End If

            Else
                e.Effect = DragDropEffects.All
            End If


        ElseIf e.Data.GetDataPresent("FileContents") Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub


    ''' <summary>
    ''' This holds ListView1's selected-items collection and is set in SelectedIndexChanged. The
    ''' Delete key and the Clear menu item both act on it.
    ''' </summary>
    Private ListView1_MouseUp_Items As ListView.SelectedListViewItemCollection
    ''' <summary>
    ''' The list is owner-drawn one column at a time. Each cell gets a background, then a progress
    ''' bar if its text looks like "→NN%", then its text.
    ''' </summary>
    Private Sub ListView1_DrawItem(ByVal sender As Object, ByVal e As DrawListViewItemEventArgs) Handles ListView1.DrawItem
        'At the beginning
        ListView1.SuspendLayout()


        'Declare vars
        Dim G As Graphics = e.Graphics
        Dim ForeSelectBrush As Brush
        Dim ForeDefaultBrush As Brush
        Dim BackSelectBrush2 As Brush
        Dim TextColumnFont As Font
        Dim ColumnWidth As Integer
        Dim ColumnHeight As Integer
        Dim ColumnLeft As Integer
        Dim ColumnPosX As Integer
        Dim ColumnPosY As Integer
        Dim iColumn As Integer

        TextColumnFont = ListView1.Font

        'Setup the selected and default text color
        If e.Item.Selected Then
            ' A selected row draws Window-coloured text on a Highlight background. An unselected
            ' row uses WindowText on Window.
            ForeSelectBrush = SystemBrushes.Window
            ForeDefaultBrush = SystemBrushes.Highlight
            BackSelectBrush2 = New SolidBrush(Color.FromArgb(125, 135, 206, 250))

        Else
            ForeSelectBrush = SystemBrushes.WindowText
            ForeDefaultBrush = SystemBrushes.Window

            BackSelectBrush2 = New SolidBrush(Color.FromArgb(125, 135, 206, 250))

        End If

        ' ColumnLeft starts at the item's left edge and advances by each column's full width after
        ' the column is drawn.
        ColumnLeft = e.Bounds.Left

        'Draw the item back and the item border.
        For iColumn = 0 To ListView1.Columns.Count - 1

            'Get the Column Left
            If iColumn = 0 Then
                ' Column 0 is inset 4 pixels and the other columns 1 pixel. The width is reduced
                ' by the same amount so that adjacent cells do not overlap.
                ColumnPosX = ColumnLeft + 4
            Else
                ColumnPosX = ColumnLeft + 1
            End If

            'Get the Column TOP
            ColumnPosY = e.Bounds.Top

            'Get the Column height
            ColumnHeight = e.Bounds.Height - 1

            'Get the Column width
            If iColumn = 0 Then
                ColumnWidth = ListView1.Columns(iColumn).Width - 4
            Else
                ColumnWidth = ListView1.Columns(iColumn).Width - 1

            End If

            '背景を描く
            G.FillRectangle(ForeDefaultBrush, ColumnPosX, ColumnPosY, ColumnWidth, ColumnHeight)

            'プログレスバー描く
            Dim Str_bar As String = e.Item.SubItems(iColumn).Text

            ' The bar width is the number between the arrow and the percent sign. For "→45%", Mid
            ' gives "45", so a 100-pixel column gets a 45-pixel bar.
            If Str_bar Like "→*%" Then
                G.FillRectangle(BackSelectBrush2, _
                           ColumnPosX, ColumnPosY, CInt(ColumnWidth * CDbl(Mid(Str_bar, 2, Str_bar.Length - 2)) / 100), ColumnHeight)
            End If
            BackSelectBrush2.Dispose()


            'Setup the format for the text.
            Dim txtFormatter As New StringFormat()
            ' Far line alignment puts the text at the bottom of the cell, and over-long text ends
            ' in an ellipsis.
            txtFormatter.LineAlignment = StringAlignment.Far
            txtFormatter.Trimming = StringTrimming.EllipsisCharacter

            'テキストの描く場所調整
            Dim TextColumnLayout As Rectangle

            '文章の揃えを行うかいなか  0は左 1は右 2が中央
            If ListView1.Columns(iColumn).TextAlign = HorizontalAlignment.Left Then
                ' Only Left maps to Near. Right and Center columns are both drawn right-aligned.
                txtFormatter.Alignment = StringAlignment.Near
            Else
                txtFormatter.Alignment = StringAlignment.Far
            End If

            ' 0ならいっぱい調整 1なら左　2,センター
            If iColumn = 0 Then
                If txtFormatter.Alignment = StringAlignment.Near Then
                    ' Column 0 left-aligned uses the full cell. Right-aligned cells lose 4 pixels
                    ' on the right, and other left-aligned columns gain 3 pixels of left padding.
                    TextColumnLayout = New Rectangle(ColumnPosX, ColumnPosY + 1, ColumnWidth, ColumnHeight - 1)
                Else
                    TextColumnLayout = New Rectangle(ColumnPosX, ColumnPosY + 1, ColumnWidth - 4, ColumnHeight - 1)
                End If
            Else
                If txtFormatter.Alignment = StringAlignment.Near Then
                    TextColumnLayout = New Rectangle(ColumnPosX + 3, ColumnPosY + 1, ColumnWidth - 3, ColumnHeight - 1)
                Else
                    TextColumnLayout = New Rectangle(ColumnPosX, ColumnPosY + 1, ColumnWidth - 4, ColumnHeight - 1)
                End If

            End If

            ' Text is skipped when the layout has no width. For example, a right-aligned column 0
            ' that is 8 pixels wide gives 8 - 4 - 4 = 0.
            If TextColumnLayout.Width >= 1 Then
                'テキスト描く
                'Draw the text.
                G.DrawString(e.Item.SubItems(iColumn).Text, TextColumnFont, ForeSelectBrush, TextColumnLayout, txtFormatter)

            End If

            txtFormatter.Dispose()

            'Get the Column Left
            ColumnLeft = ColumnLeft + ListView1.Columns(iColumn).Width

        Next

        'At the end
        ListView1.ResumeLayout()
    End Sub


    Private Sub ListView1_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ListView1.DrawColumnHeader
        ' Only the rows are custom-drawn, and headers use the default rendering.
        e.DrawDefault = True

    End Sub

    Private Sub PictureBox_History_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox_History.Click

        ' The history dialog receives the box index through Tag.
        Form7.Tag = Me.Tag
        Form7.ShowDialog(Me)


    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ListView1.KeyDown

        If e.KeyCode = Keys.Delete Then
            ' The Delete key reuses the context-menu removal, so it acts on the last recorded
            ' selection.
            ToolStripMenuItem_clear_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub ListView1_MouseUp(ByVal sender As Object, _
          ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp


        '右クリックの場合
        If e.Button = MouseButtons.Left Then Exit Sub
        ' The menu is shown for any button other than left, and only when at least one row is
        ' selected.
        Dim Select_count As Integer = ListView1.SelectedItems.Count
        If Select_count = 0 Then Exit Sub

        If Select_count >= 1 Then
            'ContextMenuStrip1のPopupメソッドを呼び出す
            ContextMenuStrip1.Show(ListView1, e.Location)
        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        ListView1_MouseUp_Items = ListView1.SelectedItems

    End Sub

    ''' <summary>
    ''' Rows are visited from the last index down to 0, so a removal does not shift the indices
    ''' still to be visited. Each row is in its own Try, so a failure skips only that row.
    ''' </summary>
    Private Sub ToolStripMenuItem_clear_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_clear.Click
        ' Nothing is removed until a selection change has set the collection.
        If ListView1_MouseUp_Items Is Nothing Then Exit Sub
        Dim L As Integer
        Dim l2 As Integer = ListView1_MouseUp_Items.Count
        For L = l2 - 1 To 0 Step -1

            Try
                ' A leading "→" marks a row being copied. Such a row needs confirmation through
                ' Form8, while every other row is removed directly.
                If ListView1_MouseUp_Items(L).Text Like "→*" Then
                    '先頭文字がファイル中に使われた場合　ファイルの転送を中止しますか？
                    Form1.Form8Result = 0


                    Form8.Tag = Me.Tag
                    ' Form8Result is reset to 0 before the dialog opens. If the dialog sets
                    ' neither 1 nor 2, the row stays.
                    Form8.ShowDialog(Me)

                    If Form1.Form8Result = 1 Then


                        ' CheckBox1 is switched off for the removal and set back to
                        ' StartButtonChecked afterwards.
                        Dim StartButtonChecked As Boolean = Form1.CheckBox1.Checked
                        ' The handler is called explicitly after Checked changes, both here and
                        ' when the old state is restored.
                        Form1.CheckBox1.Checked = False
                        Call Form1.CheckBox1_CheckedChanged(Nothing, Nothing)


                        If Form1.BackgroundThred_Copy IsNot Nothing Then
                            ' After the abort, the code pauses briefly before the row and the
                            ' destination are touched.
                            Form1.BackgroundThred_Copy.Abort()
                            Threading.Thread.Sleep(50)
                        End If


                        '前にある→をフォルダ名から削除
                        Dim SaveFilePath As String = FolderNameChange(CStr(Label_SavePath.Tag), "A") & ListView1_MouseUp_Items(L).SubItems(1).Text


                        '行を全消し
                        If Form1.FileAddAllCount >= 1 Then
                            ' The target path and the size are read before Remove, because after
                            ' Remove index L of the live selection points at another row or past
                            ' the end. CLng throws on a size text that is not a plain number, and
                            ' the Catch below then leaves this row in the list and in the count.
                            Form1.FileAddAllSize -= CLng(ListView1_MouseUp_Items(L).SubItems(2).Text) 'クリック時の全てのファイルのサイズ
                            Form1.FileAddAllCount -= 1 'クリック時の全てのファイルの数
                        End If
                        ' The removal happens after the target path and the size have been read
                        ' from the row.
                        ListView1_MouseUp_Items(L).Remove()


                        Threading.Thread.Sleep(10)

                        '行を全消し終了
                        Form1.CheckBox1.Checked = StartButtonChecked
                        ' The checkbox returns to the state it had before the removal.
                        Call Form1.CheckBox1_CheckedChanged(Nothing, Nothing)

                        Dim file_folder As Integer


                        '錠前マークを全てファイルから消去
                        '完璧に消すには再起呼び出しで回収できる範囲を調査セットにしてもう一度呼び出すべき
                        '結局はプログラム再起動が確実ではある

                        If (System.IO.File.GetAttributes(SaveFilePath) And FileAttributes.Directory) = System.IO.FileAttributes.Directory Then
                            file_folder = 1  'フォルダの場合
                        Else
                            file_folder = 0  'ファイルの場合
                        End If


                        ' A value of 1 means a folder. If the destination does not exist,
                        ' GetAttributes above throws and the row's Catch swallows it, so nothing
                        ' is deleted even though the row is already gone.
                        Select Case file_folder
                            Case 0 'ファイルの場合
                                Call Module1.FileStream.KillFile(SaveFilePath)
                            Case Else 'フォルダの場合
                                Call Module1.FileStream.KillFolder(SaveFilePath)
                        End Select

                    ElseIf Form1.Form8Result = 2 Then


                        ' Choice 2 stops the copy and removes the row the same way, but leaves the
                        ' destination files in place.
                        Dim StartButtonChecked As Boolean = Form1.CheckBox1.Checked
                        Form1.CheckBox1.Checked = False
                        Call Form1.CheckBox1_CheckedChanged(Nothing, Nothing)


                        If Form1.BackgroundThred_Copy IsNot Nothing Then
                            Form1.BackgroundThred_Copy.Abort()
                            Threading.Thread.Sleep(10)
                        End If

                        If Form1.FileAddAllCount >= 1 Then
                            Form1.FileAddAllSize -= CLng(ListView1_MouseUp_Items(L).SubItems(2).Text) 'クリック時の全てのファイルのサイズ
                            Form1.FileAddAllCount -= 1 'クリック時の全てのファイルの数
                        End If
                        ListView1_MouseUp_Items(L).Remove()


                        Threading.Thread.Sleep(10)
                        Form1.CheckBox1.Checked = StartButtonChecked
                        Call Form1.CheckBox1_CheckedChanged(Nothing, Nothing)
                    End If

                Else
                    '標準削除
                    If Form1.FileAddAllCount >= 1 Then
                        ' A row that is not being copied is removed without a dialog or a thread
                        ' abort, and its size leaves the totals if a run is counted.
                        Form1.FileAddAllSize -= CLng(ListView1_MouseUp_Items(L).SubItems(2).Text) 'クリック時の全てのファイルのサイズ
                        Form1.FileAddAllCount -= 1 'クリック時の全てのファイルの数
                    End If
                    ListView1_MouseUp_Items(L).Remove()
                End If

            Catch ex As Exception

            End Try
        Next
    End Sub

End Class
