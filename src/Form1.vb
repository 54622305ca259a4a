' Runs a queue of copy, move and video-encode jobs held in a grid of UserControl1 panels, each a
' ListView of source items with a save path in Label_SavePath.Tag. Checking CheckBox1 calls
' StartCopy, which takes the first waiting item in panel order, hands its panel's settings over
' through the shared BackgroundThred_* fields and starts CopyThread on a background thread.
' CopyThread reports back through methods that re-invoke themselves on the UI thread.
' CopyThreadEnd_Change logs each outcome, adjusts the run totals and starts the next item or, when
' none is left, EndCommandThred. Folder sizes are counted on a second thread through
' GetFolderSize, and FormClosing saves the settings to ChainCopy2.ini.
Imports System.Threading
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Panels in layout order. Form1_Resize puts index x * BoxYsort + y at column x, row y, so
    ''' indexes run down each column first. FormClosing saves BoxXsort * BoxYsort of them, and
    ''' StartCopy scans them in index order, which is the order the queue runs in.
    ''' </summary>
    Public BoxPanel() As UserControl1
    Public Form8Result As Integer
    ''' <summary>
    ''' Nonzero while the back-most z-order is chosen. WndProc then answers message &amp;H47 by
    ''' sending the window to the back instead of passing the message on.
    ''' </summary>
    Public BackMostOn As Integer
    Private StartTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Countdown length in milliseconds, parsed from the InputBox. StartTimer_Tick compares it with
    ''' GetTickCount minus TempStartTime.
    ''' </summary>
    Private WaitStartTime As Integer
    Private TempStartTime As Integer
    ''' <summary>
    ''' 1 while CheckBox1 is checked, 0 otherwise. CopyThread reads it between chunks and while
    ''' encoding, and waits in a 10 ms sleep loop while it is 0, so unchecking pauses the running
    ''' item rather than stopping it.
    ''' </summary>
    Public ButtonOn As Integer
    ''' <summary>
    ''' Size-counting thread. At most one is started at a time, for the ListView sub-item and folder
    ''' path left in the next two fields. GetFolderSize reads those fields when it starts and clears
    ''' them when it ends.
    ''' </summary>
    Public BackgroundThred_GetFolderSize As Thread
    Public BackgroundThred_GetFolderSize_ListViewSubItem As ListViewItem.ListViewSubItem
    Public BackgroundThred_GetFolderSize_SaveFilePath As String
    ''' <summary>
    ''' Run totals for StatusStrip1. FileAddAllCount and FileAddAllSize are the items and bytes of
    ''' the whole run, and FilePlusCopyEndAllCount and FilePlusCopyEndAllSize are those already
    ''' finished. FileAddAllSizeCount sets them at a fresh start, and CopyThreadEnd_Change moves
    ''' finished items across and takes failed or skipped ones out. A count of 0 is read elsewhere
    ''' as no active run.
    ''' </summary>
    Public FilePlusCopyEndAllCount As Integer
    Public FileAddAllCount As Integer
    Public FilePlusCopyEndAllSize As Long
    Public FileAddAllSize As Long
    ''' <summary>
    ''' The running copy thread, or Nothing when none runs. CopyThread sets it to Nothing just
    ''' before each end report, so that CopyThreadEnd_Change can start the next item.
    ''' </summary>
    Public BackgroundThred_Copy As Thread
    ''' <summary>
    ''' Inputs for the next CopyThread. StartCopy fills them right before it starts the thread, and
    ''' CopyThread copies them into locals at its start.
    ''' </summary>
    Public BackgroundThred_BoxIndex As Integer
    Public BackgroundThred_UseFastCopy As Integer
    Public BackgroundThred_Doing As Integer
    Public BackgroundThred_confirm As Integer
    Public BackgroundThred_differential As Integer
    Public BackgroundThred_FileTime1 As Integer
    Public BackgroundThred_FileTime2 As Integer
    Public BackgroundThred_FileTime3 As Integer
    Public BackgroundThred_ReadOnlyCancel As Integer
    Public BackgroundThred_verify As Integer
    Public BackgroundThred_CapDateCopy_FileTime1 As Integer
    Public BackgroundThred_CapDateCopy_FileTime2 As Integer
    Public BackgroundThred_CapDateCopy_FileTime3 As Integer
    Public BackgroundThred_ListViewItem As ListViewItem
    Public BackgroundThred_BuffSize As Integer
    Public BackgroundThred_SaveFilePath As String
    ''' <summary>
    ''' Button result read from Form5 after its dialog closes. CopyThreadRefresh_Dialog copies it
    ''' and puts it back to 0.
    ''' </summary>
    Public GetForm5Btn As Integer
    ''' <summary>
    ''' Apply-to-the-rest answer from Form5, where -1 means none. CopyThreadRefresh_Dialog passes it
    ''' on to GetCopyThreadRefresh_Dialog_Check, and StartCopy(0) resets it.
    ''' </summary>
    Public GetForm5Check As Integer = -1
    ''' <summary>
    ''' Answer for the current existing target: 0 skips, 1 deletes the target before copying, and 2
    ''' cancels the item. CopyThread sets it to 0 before asking, so an answer that never gets stored
    ''' counts as skip.
    ''' </summary>
    Private GetCopyThreadRefresh_Dialog As Integer = -1
    Private GetCopyThreadRefresh_Dialog_Check As Integer = -1
    ''' <summary>
    ''' Animates CheckBox1's image every 150 ms while an item runs. CopyThreadRefresh_Start creates
    ''' it, and RemoveAnimeTimer disposes it at every item end.
    ''' </summary>
    Private AnimeTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Index of the next animation frame, from 0 to 6.
    ''' </summary>
    Private AnimeTimerSort As Integer
    Private BackgroundThred_EndCommand As Thread
    'ステータスバー用変数
    Private StatusStrip2Progress As Double
    ''' <summary>
    ''' The progress values are fractions from 0 to 1, and the texts are the status lines. The
    ''' worker sets them, and the Paint handlers below draw them, either on paint or when called
    ''' directly.
    ''' </summary>
    Private StatusStrip2Text As String
    Private StatusStrip1Progress As Double
    Private StatusStrip1Text As String

    ''' <summary>
    ''' Aborts any size or copy thread first, with a short sleep after each. It then gathers the
    ''' priority, core count, z-order, console, border, window bounds, grid size, opacity, speed,
    ''' end commands and per-panel settings through INI.Write(value, key), and writes them all in
    ''' one INI.FileWrite.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim ListNo As String = Nothing
        Dim x As Integer

        'スレッド終了
        If BackgroundThred_GetFolderSize IsNot Nothing Then
            BackgroundThred_GetFolderSize.Abort()
            Thread.Sleep(10)
        End If
        If BackgroundThred_Copy IsNot Nothing Then
            BackgroundThred_Copy.Abort()
            Thread.Sleep(10)
        End If

        'アプリケーション優先度を保存
        Dim PossKey As String = Nothing
        ' Saved under names whose endings PriorityChange matches, so the stored value can be
        ' handed back to it. AboveNormal is stored as "NormalA", BelowNormal as "NormalB" and Idle
        ' as "Low".
        If Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.RealTime Then
            PossKey = "RealTime"
        ElseIf Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.High Then
            PossKey = "High"
        ElseIf Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.AboveNormal Then
            PossKey = "NormalA"
        ElseIf Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.Normal Then
            PossKey = "Normal"
        ElseIf Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.BelowNormal Then
            PossKey = "NormalB"
        ElseIf Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.Idle Then
            PossKey = "Low"
        End If
        INI.Write(PossKey, "PRIORITY")

        '割り当てるコア数を保存
        INI.Write(CStr(CoreCountGet()), "CORECOUNT")

        'Z軸の位置を保存
        Dim ZposiKey As Integer
        ' Z order is stored as 1 for top-most, 2 for back-most and 0 otherwise, read from the menu
        ' check marks.
        If ToolStripMenuItem_TopMost.Checked = True Then
            ZposiKey = 1
        ElseIf ToolStripMenuItem_BackMost.Checked = True Then
            ZposiKey = 2
        Else
            ZposiKey = 0
        End If
        INI.Write(CStr(ZposiKey), "ZORDER")

        'コンソールの表示設定保存
        INI.Write(CStr(CommandLineShow), "CONSOLE_WINDOW")

        'ウィンドウ枠の表示設定保存
        Dim BorderKey As Integer
        ' BORDER is 1 when the window has no border and 0 when it has a frame.
        If FormBorderStyle = FormBorderStyle.None Then
            BorderKey = 1
        Else
            BorderKey = 0
        End If
        INI.Write(CStr(BorderKey), "BORDER")

        'フォーム位置サイズ保存
        INI.Write(CStr(Me.Top), "TOP")
        INI.Write(CStr(Me.Left), "LEFT")
        INI.Write(CStr(Me.Width), "WIDTH")
        INI.Write(CStr(Me.Height), "HEIGHT")

        'ボックスの横・縦の数を保存
        INI.Write(CStr(BoxXsort), "BOX_NUMBER_X")
        INI.Write(CStr(BoxYsort), "BOX_NUMBER_Y")

        '透過保存
        INI.Write(CStr(FormOpacity), "FORM_OPACITY")

        'FastCopy使用設定
        INI.Write(CStr(UseFastCopy), "USE_FASTCOPY")

        'スピードを保存
        INI.Write(CStr(Speed), "SPEED")

        'コマンド実行設定保存
        For i = 0 To EndCommand.Count - 1
            ' Keys get a two-digit index: entry 3 is written as END_COMMAND03 and entry 12 as
            ' END_COMMAND12. From 100 on, the index has three digits.
            If i >= 10 Then
                ListNo = CStr(i)
            Else
                ListNo = "0" & CStr(i)
            End If
            INI.Write(EndCommand(i), "END_COMMAND" & ListNo)
        Next
        ' INIFileStrEnd gets an empty entry after the command list and after each panel below, and
        ' it is cleared once the file is written.
        INIFileStrEnd.Add("")

        'BOXの中身保存
        For x = 0 To BoxXsort * BoxYsort - 1
            ' Panel keys carry the same two-digit index in brackets, so panel 5's first column
            ' width goes under [05]COLUMNS0_WIDTH.
            If x >= 10 Then
                ListNo = CStr(x)
            Else
                ListNo = "0" & CStr(x)
            End If
            INI.Write(CStr(BoxPanel(x).ListView1.Columns.Item(0).Width), "[" & ListNo & "]" & "COLUMNS0_WIDTH")
            INI.Write(CStr(BoxPanel(x).ListView1.Columns.Item(1).Width), "[" & ListNo & "]" & "COLUMNS1_WIDTH")
            INI.Write(CStr(BoxPanel(x).ListView1.Columns.Item(2).Width), "[" & ListNo & "]" & "COLUMNS2_WIDTH")
            INI.Write(CStr(BoxPanel(x).BoxSetting_LabelFolder), "[" & ListNo & "]" & "LABEL_FOLDER")
            INI.Write(BoxPanel(x).Label_SavePath.Text, "[" & ListNo & "]" & "LABEL")
            ' The save path lives in the label's Tag. It is stored apart from the label text saved
            ' on the line above.
            INI.Write(CStr(BoxPanel(x).Label_SavePath.Tag), "[" & ListNo & "]" & "SAVEPATH")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FolderList_WIDTH), "[" & ListNo & "]" & "FOLDERLIST_WIDTH")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FolderList_HEIGHT), "[" & ListNo & "]" & "FOLDERLIST_HEIGHT")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FolderList_ARROWTOP), "[" & ListNo & "]" & "FOLDERLIST_ARROWTOP")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Doing), "[" & ListNo & "]" & "DOING")
            INI.Write(CStr(BoxPanel(x).BoxSetting_confirm), "[" & ListNo & "]" & "CONFIRM")
            INI.Write(CStr(BoxPanel(x).BoxSetting_differential), "[" & ListNo & "]" & "DIFFERENTIAL")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FileTime1), "[" & ListNo & "]" & "FILE_MAKETIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FileTime2), "[" & ListNo & "]" & "FILE_UPDATETIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_FileTime3), "[" & ListNo & "]" & "FILE_ACCESSTIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_ReadOnlyCancel), "[" & ListNo & "]" & "FILE_READONLY_CANCEL")
            INI.Write(CStr(BoxPanel(x).BoxSetting_verify), "[" & ListNo & "]" & "VERIFY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_CapDateCopy_FileTime1), "[" & ListNo & "]" & "CAPDATE_MAKETIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_CapDateCopy_FileTime2), "[" & ListNo & "]" & "CAPDATE_UPDATETIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_CapDateCopy_FileTime3), "[" & ListNo & "]" & "CAPDATE_ACCESSTIME_COPY")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Video_Command_Select), "[" & ListNo & "]" & "VIDEO_COMMAND_SELECT")
            INI.Write(BoxPanel(x).BoxSetting_Video_encoder, "[" & ListNo & "]" & "VIDEO_ENCODER")
            INI.Write(BoxPanel(x).BoxSetting_Video_x264Preset, "[" & ListNo & "]" & "VIDEO_PRESET")
            INI.Write(BoxPanel(x).BoxSetting_Video_x264qsvPreset, "[" & ListNo & "]" & "VIDEO_QSVPRESET")
            INI.Write(BoxPanel(x).BoxSetting_Video_CommandText, "[" & ListNo & "]" & "VIDEO_COMMAND")
            INI.Write(BoxPanel(x).BoxSetting_Video_Resolution, "[" & ListNo & "]" & "VIDEO_RESOLUTION")
            INI.Write(BoxPanel(x).BoxSetting_Video_FrameRate, "[" & ListNo & "]" & "VIDEO_FRAMERATE")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Video_Mode_Select), "[" & ListNo & "]" & "VIDEO_MODE_SERECT")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Video_QL), "[" & ListNo & "]" & "VIDEO_QL")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Video_BitRate), "[" & ListNo & "]" & "VIDEO_BITRATE")
            INI.Write(CStr(BoxPanel(x).BoxSetting_Video_DeIntelace), "[" & ListNo & "]" & "VIDEO_DEINTELACE")
            INI.Write(CStr(BoxPanel(x).BoxSetting_VideoAudio_BitRate), "[" & ListNo & "]" & "VIDEOAUDIO_BITRATE")
            INI.Write(BoxPanel(x).BoxSetting_VideoAudio_Channel, "[" & ListNo & "]" & "VIDEOAUDIO_CHANNEL")
            INI.Write(BoxPanel(x).BoxSetting_VideoAudio_Frequency, "[" & ListNo & "]" & "VIDEOAUDIO_FREQUENCY")
            INIFileStrEnd.Add("")
        Next

        ' The file goes in the folder given by AppPath, passed through FolderNameChange with "A",
        ' the same call StartCopy uses when it joins a save folder and a file name.
        INI.FileWrite(FolderNameChange(AppPath, "A") & "ChainCopy2.ini")
        INIFileStrEnd.Clear()

    End Sub

    ''' <summary>
    ''' Applies the loaded opacity, speed and console settings to the controls, and builds the
    ''' core-count menu.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' FormOpacity is a percentage, so 80 gives an Opacity of 0.8.
        Me.Opacity = FormOpacity / 100

        TrackBar1.Value = Speed

        'コマンドコア数処理
        For i = CPUCoreCount To 1 Step -1
            ' Items are listed from CPUCoreCount down to 1. The top item is named "0" because
            ' CoreCountGet returns 0 when every core is assigned, and the drop-down handler finds
            ' items by name. The other items are named by their count. With 4 cores the texts are
            ' 4, 3, 2, 1 and the names are 0, 3, 2, 1.
            Dim toolstrip As ToolStripItem = ToolStripMenuItem_Core.DropDownItems.Add(CStr(i), Nothing, New EventHandler(AddressOf ToolStripMenuItem_CoreItems_Click))
            If i = CPUCoreCount Then
                toolstrip.Name = "0"
            Else
                toolstrip.Name = CStr(i)
            End If
        Next

        'コンソールウィンドウ表示設定処理
        If CommandLineShow = 1 Then
            ToolStripMenuItem_CommandMenu_Show.Checked = True
            ToolStripMenuItem_CommandMenu_Hide.Checked = False
        Else
            ToolStripMenuItem_CommandMenu_Show.Checked = False
            ToolStripMenuItem_CommandMenu_Hide.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Splits the client area below the menu and top panel into a BoxXsort by BoxYsort grid. Each
    ''' panel is ClientSize.Width \ BoxX wide. Its height is the height left after the menu, top
    ''' panel and both status strips, plus 2, divided among the rows, with 4 added. Rows are placed
    ''' Height - 4 apart and 6 pixels higher, so neighbouring rows overlap by 4 pixels. Two columns
    ''' in an 800 pixel client give panels 400 wide at x 0 and 400.
    ''' </summary>
    Public Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim BoxX As Integer = BoxXsort
        Dim BoxY As Integer = BoxYsort
        Dim i As Integer
        Dim x As Integer
        Dim y As Integer

        If BoxPanel IsNot Nothing Then
            For x = 0 To BoxX - 1
                For y = 0 To BoxY - 1
                    ' i starts at 0 and runs on across both loops, so panel i = x * BoxY + y. With
                    ' 2 rows, panels 0 and 1 fill column 0 and panels 2 and 3 fill column 1.
                    BoxPanel(i).Size = New Size(ClientSize.Width \ BoxX, (ClientSize.Height - (MenuStrip1.Height + TopPanel.Height + StatusStrip1.Height + StatusStrip2.Height) + 2) \ BoxY + 4)
                    BoxPanel(i).Location = New Point(BoxPanel(i).Width * x, MenuStrip1.Height + TopPanel.Height + (BoxPanel(i).Height - 4) * y - 6)
                    i += 1
                Next
            Next
        End If
        Me.Refresh()
    End Sub

    Private Sub ToolStripMenuItem_Setting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Setting.Click
        Form2.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The check marks are rebuilt from the process's actual priority each time the menu opens.
    ''' Normal is the fallback for any class not listed.
    ''' </summary>
    Private Sub ToolStripMenuItem_Priority_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Priority.DropDownOpening
        Select Case Process.GetCurrentProcess().PriorityClass
            Case ProcessPriorityClass.RealTime
                ToolStripMenuItem_Priority_RealTime.Checked = True
                ToolStripMenuItem_Priority_High.Checked = False
                ToolStripMenuItem_Priority_NormalA.Checked = False
                ToolStripMenuItem_Priority_Normal.Checked = False
                ToolStripMenuItem_Priority_NormalB.Checked = False
                ToolStripMenuItem_Priority_Low.Checked = False
            Case ProcessPriorityClass.High
                ToolStripMenuItem_Priority_RealTime.Checked = False
                ToolStripMenuItem_Priority_High.Checked = True
                ToolStripMenuItem_Priority_NormalA.Checked = False
                ToolStripMenuItem_Priority_Normal.Checked = False
                ToolStripMenuItem_Priority_NormalB.Checked = False
                ToolStripMenuItem_Priority_Low.Checked = False
            Case ProcessPriorityClass.AboveNormal
                ToolStripMenuItem_Priority_RealTime.Checked = False
                ToolStripMenuItem_Priority_High.Checked = False
                ToolStripMenuItem_Priority_NormalA.Checked = True
                ToolStripMenuItem_Priority_Normal.Checked = False
                ToolStripMenuItem_Priority_NormalB.Checked = False
                ToolStripMenuItem_Priority_Low.Checked = False
            Case ProcessPriorityClass.BelowNormal
                ToolStripMenuItem_Priority_RealTime.Checked = False
                ToolStripMenuItem_Priority_High.Checked = False
                ToolStripMenuItem_Priority_NormalA.Checked = False
                ToolStripMenuItem_Priority_Normal.Checked = False
                ToolStripMenuItem_Priority_NormalB.Checked = True
                ToolStripMenuItem_Priority_Low.Checked = False
            Case ProcessPriorityClass.Idle
                ToolStripMenuItem_Priority_RealTime.Checked = False
                ToolStripMenuItem_Priority_High.Checked = False
                ToolStripMenuItem_Priority_NormalA.Checked = False
                ToolStripMenuItem_Priority_Normal.Checked = False
                ToolStripMenuItem_Priority_NormalB.Checked = False
                ToolStripMenuItem_Priority_Low.Checked = True
            Case Else
                ToolStripMenuItem_Priority_RealTime.Checked = False
                ToolStripMenuItem_Priority_High.Checked = False
                ToolStripMenuItem_Priority_NormalA.Checked = False
                ToolStripMenuItem_Priority_Normal.Checked = True
                ToolStripMenuItem_Priority_NormalB.Checked = False
                ToolStripMenuItem_Priority_Low.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' The clicked item's Name decides the priority. PriorityChange only looks at how the name
    ''' ends, so the item names must end in RealTime, High, NormalA, Normal, NormalB or Low.
    ''' </summary>
    Private Sub ToolStripMenuItem_PriorityItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Priority_RealTime.Click, ToolStripMenuItem_Priority_High.Click, ToolStripMenuItem_Priority_NormalA.Click, ToolStripMenuItem_Priority_Normal.Click, ToolStripMenuItem_Priority_NormalB.Click, ToolStripMenuItem_Priority_Low.Click
        Dim Send_Priority As String
        Send_Priority = CType(sender, ToolStripMenuItem).Name
        PriorityChange(Send_Priority)
    End Sub
    ''' <summary>
    ''' Maps a name to a priority class by its ending. Like with a leading * must match the whole
    ''' string, so a name ending in NormalA does not match *Normal. A string with none of the six
    ''' endings leaves the priority unchanged.
    ''' </summary>
    Public Sub PriorityChange(ByVal Send_Priority As String)
        If Send_Priority Like "*RealTime" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.RealTime
        ElseIf Send_Priority Like "*High" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.High
        ElseIf Send_Priority Like "*NormalA" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.AboveNormal
        ElseIf Send_Priority Like "*Normal" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.Normal
        ElseIf Send_Priority Like "*NormalB" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.BelowNormal
        ElseIf Send_Priority Like "*Low" Then
            Process.GetCurrentProcess().PriorityClass = ProcessPriorityClass.Idle
        End If
    End Sub

    ''' <summary>
    ''' Clears every check, then checks the item whose Name is the current count. This relies on
    ''' Form1_Load naming the full-count item "0", the value CoreCountGet returns when all cores are
    ''' assigned.
    ''' </summary>
    Private Sub ToolStripMenuItem_Core_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Core.DropDownOpening
        Dim CoreCount As Integer
        Dim i As Integer

        CoreCount = CoreCountGet()

        For i = 0 To ToolStripMenuItem_Core.DropDownItems.Count - 1
            CType(ToolStripMenuItem_Core.DropDownItems.Item(i), ToolStripMenuItem).Checked = False
        Next

        CType(ToolStripMenuItem_Core.DropDownItems.Item(CStr(CoreCount)), ToolStripMenuItem).Checked = True

    End Sub

    ''' <summary>
    ''' The item's Text is the core count itself, even for the top item whose Name is "0".
    ''' CoreCountChange therefore gets a count from 1 to CPUCoreCount.
    ''' </summary>
    Private Sub ToolStripMenuItem_CoreItems_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        Dim x As Integer

        x = CInt(target.Text)
        CoreCountChange(x)
    End Sub

    ''' <summary>
    ''' Counts the set bits of the process affinity mask by writing the mask in binary: mask 11
    ''' becomes "1011", giving 3. A count equal to CPUCoreCount is returned as 0, the value that
    ''' stands for all cores in the menu and the ini.
    ''' </summary>
    Public Function CoreCountGet() As Integer
        Dim MaskValue As Integer
        Dim x As Integer
        Dim CoreStr As String
        Dim Bits As Integer
        Dim CoreCount As Integer

        MaskValue = CInt(Process.GetCurrentProcess().ProcessorAffinity)
        CoreStr = Convert.ToString(MaskValue, 2)
        Bits = CoreStr.Length

        For x = 1 To Bits
            If Mid(CoreStr, x, 1) = "1" Then CoreCount += 1
        Next
        If CoreCount = CPUCoreCount Then CoreCount = 0

        Return CoreCount
    End Function

    ''' <summary>
    ''' Builds a mask with Send_CoreCount one bits, where 0 means all cores. With CPUCoreCount 4 and
    ''' a count of 2, the string "0011" is reversed to "1100", which parses as 12, so the two
    ''' highest-numbered processors are assigned. A count of 4 gives "1111", mask 15.
    ''' </summary>
    Public Sub CoreCountChange(ByVal Send_CoreCount As Integer)
        Dim CoreStr As String
        Dim MaskValue As Integer

        If Send_CoreCount = 0 Then Send_CoreCount = CPUCoreCount

        CoreStr = StrDup(CPUCoreCount - Send_CoreCount, "0") & StrDup(Send_CoreCount, "1")
        CoreStr = StrReverse(CoreStr)
        MaskValue = Convert.ToInt32(CoreStr, 2)
        Process.GetCurrentProcess().ProcessorAffinity = CType(MaskValue, IntPtr)
    End Sub

    ''' <summary>
    ''' While back-most is on, message &amp;H47 is not passed to the base handler: the window is
    ''' sent to the back and the message returns 0. Every other message, and every message while
    ''' BackMostOn is 0, goes to the base WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If BackMostOn <> 0 Then
            If m.Msg = &H47 Then
                Me.SendToBack()
                m.Result = IntPtr.Zero
            Else
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' The three z-order items act as one choice. Each handler sets its own check, clears the other
    ''' two, and sets TopMost and BackMostOn to match. FormClosing saves the choice from these
    ''' checks.
    ''' </summary>
    Public Sub ToolStripMenuItem_TopMost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_TopMost.Click
        ToolStripMenuItem_TopMost.Checked = True
        ToolStripMenuItem_NormalMost.Checked = False
        ToolStripMenuItem_BackMost.Checked = False
        BackMostOn = 0
        Me.TopMost = True
    End Sub

    Public Sub ToolStripMenuItem_NormalMost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_NormalMost.Click
        ToolStripMenuItem_TopMost.Checked = False
        ToolStripMenuItem_NormalMost.Checked = True
        ToolStripMenuItem_BackMost.Checked = False
        BackMostOn = 0
        Me.TopMost = False
    End Sub

    Public Sub ToolStripMenuItem_BackMost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_BackMost.Click
        ToolStripMenuItem_TopMost.Checked = False
        ToolStripMenuItem_NormalMost.Checked = False
        ToolStripMenuItem_BackMost.Checked = True
        Me.TopMost = False
        Me.SendToBack()
        BackMostOn = 1
    End Sub

    ''' <summary>
    ''' One handler serves both items and tells them apart by the Text "表示する", so any other text
    ''' counts as hide. CommandLineShow decides whether the HandBrakeCLI window is created, and it
    ''' is saved on close.
    ''' </summary>
    Private Sub ToolStripMenuItem_CommandMenu_Show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_CommandMenu_Show.Click, ToolStripMenuItem_CommandMenu_Hide.Click
        Dim ClickButton As String

        ClickButton = CType(sender, ToolStripMenuItem).Text
        If ClickButton = "表示する" Then
            ToolStripMenuItem_CommandMenu_Show.Checked = True
            ToolStripMenuItem_CommandMenu_Hide.Checked = False
            CommandLineShow = 1
        Else
            ToolStripMenuItem_CommandMenu_Show.Checked = False
            ToolStripMenuItem_CommandMenu_Hide.Checked = True
            CommandLineShow = 0
        End If
    End Sub

    ''' <summary>
    ''' Asks for a delay and starts StartTimer, which checks CheckBox1 once the delay has passed.
    ''' MenuWidth sums the menu item widths so the InputBox is placed near the menu.
    ''' </summary>
    Private Sub ToolStripMenuItem_Timer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Timer.Click
        Dim x As Integer
        Dim MenuWidth As Integer
        Dim Str As String

        For x = 0 To MenuStrip1.Items.Count - 1
            MenuWidth += MenuStrip1.Items(x).Width
        Next

        Try
            ' InputBox returns an empty string on cancel. That equals Nothing in a VB string
            ' comparison, so cancelling changes nothing.
            Str = InputBox("発動するまでの時間を入力してください。" & vbCrLf & "(○○s 秒、○○m 分、○○h 時間)", "時間設定", "1m", Me.Left + MenuWidth - 170, Me.Top + 100)
            If Str <> Nothing Then

                ' A trailing h, m or s sets the unit, and a bare number means seconds: "1.5h"
                ' gives 5,400,000 ms, "90s" gives 90,000 and "30" gives 30,000. Text that fits
                ' none of these leaves WaitStartTime as it was but still starts the timer. A
                ' number that won't convert throws before the timer is touched, and the Catch
                ' drops it.
                If Str Like "*h" Then
                    WaitStartTime = CInt(CDbl(Strings.Left(Str, Len(Str) - 1)) * 1000 * 60 * 60)
                ElseIf Str Like "*m" Then
                    WaitStartTime = CInt(CDbl(Strings.Left(Str, Len(Str) - 1)) * 1000 * 60)
                ElseIf Str Like "*s" Then
                    WaitStartTime = CInt(CDbl(Strings.Left(Str, Len(Str) - 1)) * 1000)
                ElseIf IsNumeric(Str) Then
                    WaitStartTime = CInt(Str) * 1000
                End If

                ' Ticks every 200 ms, measured against GetTickCount taken here. A new answer
                ' replaces a countdown that is still running.
                TempStartTime = GetTickCount
                If StartTimer IsNot Nothing Then StartTimer.Dispose()
                StartTimer = New System.Windows.Forms.Timer
                AddHandler StartTimer.Tick, AddressOf StartTimer_Tick
                StartTimer.Interval = 200
                StartTimer.Enabled = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' On each 200 ms tick, once WaitStartTime has passed since TempStartTime, the timer is stopped
    ''' and disposed and CheckBox1 is checked, which runs CheckBox1_CheckedChanged and starts the
    ''' queue. Before that, the remaining whole seconds are shown: with 60,000 ms set and 12,500 ms
    ''' gone it shows 47. The strip is redrawn only when the text changes, which is about once a
    ''' second.
    ''' </summary>
    Private Sub StartTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Str As String
        If GetTickCount - TempStartTime >= WaitStartTime Then
            StartTimer.Enabled = False
            Try
                RemoveHandler StartTimer.Tick, AddressOf StartTimer_Tick
            Catch ex As Exception
            End Try
            Try
                StartTimer.Dispose()
                StartTimer = Nothing
            Catch ex As Exception
            End Try
            CheckBox1.Checked = True
        Else
            Str = "  [ " & CStr((WaitStartTime - (GetTickCount - TempStartTime)) \ 1000) & "秒 ] 後に発動します。"
            If StatusStrip2Text <> Str Then
                StatusStrip2Text = Str
                StatusStrip2_Paint(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles between a sizable frame and none. It sets FormBorderXSize, FormBorderYSize and
    ''' TitleBarHeight to match, and shows the menu's close item only while the window is
    ''' borderless. Form1_Resize is then called to lay out the panels again.
    ''' </summary>
    Private Sub ToolStripMenuItem_Border_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Border.Click
        If FormBorderStyle = FormBorderStyle.None Then
            FormBorderStyle = FormBorderStyle.Sizable
            FormBorderXSize = SystemInformation.HorizontalResizeBorderThickness
            FormBorderYSize = SystemInformation.VerticalResizeBorderThickness
            TitleBarHeight = SystemInformation.CaptionHeight
            ToolStripMenuItem_Close.Visible = False
        Else
            FormBorderStyle = FormBorderStyle.None
            FormBorderXSize = 0
            FormBorderYSize = 0
            TitleBarHeight = 0
            ToolStripMenuItem_Close.Visible = True
        End If
        Form1_Resize(Nothing, Nothing)
    End Sub

    Private Sub ToolStripMenuItem_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unchecking sets ButtonOn to 0, which pauses the running item at its next wait, and shows the
    ''' stop image. Checking sets ButtonOn to 1, which resumes a paused item. When no copy thread
    ''' exists and some panel holds an item, checking also starts a fresh run with StartCopy(0).
    ''' </summary>
    Public Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim x As Integer
        Dim Retu As Integer
        If CheckBox1.Checked = False Then
            ButtonOn = 0
            CheckBox1.Image = My.Resources.anime_stop
            If AnimeTimer IsNot Nothing Then AnimeTimer.Enabled = False
            ToolStripMenuItem_Timer.Enabled = True
            CheckBox1.Text = "停止中"
        Else
            ButtonOn = 1
            ToolStripMenuItem_Timer.Enabled = False
            CheckBox1.Text = "開始中"
            CheckBox1.Image = My.Resources.anime_start1
            If AnimeTimer IsNot Nothing Then AnimeTimer.Enabled = True

            'コピーを始める
            If BackgroundThred_Copy Is Nothing Then
                ' Any item counts here, whatever its state or save path. StartCopy applies the
                ' stricter choice and may start nothing.
                For x = 0 To BoxPanel.Length - 1
                    If BoxPanel(x).ListView1.Items.Count > 0 Then
                        Retu = 1
                        Exit For
                    End If
                Next
            End If
            If Retu = 1 Then
                StartCopy(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Speed is a step shown as Speed * 20 percent, so 3 shows 60%. At 5, which shows 100%,
    ''' CopyThread skips its throttle pause.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Speed = TrackBar1.Value
        Label4.Text = CStr(Speed * 20) & "%"
    End Sub

    ''' <summary>
    ''' Body of the size thread. It reads its job from the shared fields, sums the folder with
    ''' GetDirectorySize and posts the total. The fields are cleared before GetFolderSizeEnd_Change
    ''' runs because that method may fill them for the next pending item and start a new thread, and
    ''' clearing them afterwards would wipe that job. An abort clears them too.
    ''' </summary>
    Public Sub GetFolderSize()
        Dim di As DirectoryInfo
        Dim Send_ListViewSubItem As ListViewItem.ListViewSubItem
        Dim Send_SaveFilePath As String
        Dim RefrashTime As Integer
        Dim lngSize As Long

        Try
            Send_ListViewSubItem = BackgroundThred_GetFolderSize_ListViewSubItem
            Send_SaveFilePath = BackgroundThred_GetFolderSize_SaveFilePath
            di = New DirectoryInfo(Send_SaveFilePath)
            RefrashTime = GetTickCount()
            lngSize = GetDirectorySize(di, Send_ListViewSubItem, RefrashTime)

            BackgroundThred_GetFolderSize = Nothing
            BackgroundThred_GetFolderSize_SaveFilePath = Nothing
            BackgroundThred_GetFolderSize_ListViewSubItem = Nothing

            GetFolderSizeEnd_Change(lngSize, Send_ListViewSubItem)
        Catch tae As Threading.ThreadAbortException
            BackgroundThred_GetFolderSize = Nothing
            BackgroundThred_GetFolderSize_SaveFilePath = Nothing
            BackgroundThred_GetFolderSize_ListViewSubItem = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recursive. Send_Size is what was already counted outside this folder, so interim displays
    ''' show a running total. Send_RefrashTime is ByRef, so the 300 ms limit holds across the whole
    ''' recursion. Example: a parent with 10 bytes in files passes 10 plus its own Send_Size to each
    ''' child. A folder that can't be listed, or is gone, counts what was read of it before.
    ''' </summary>
    Public Function GetDirectorySize(ByVal dirInfo As DirectoryInfo, ByVal Send_ListViewSubItem As ListViewItem.ListViewSubItem, ByRef Send_RefrashTime As Integer, Optional ByRef Send_Size As Long = 0) As Long
        Dim fileSize As Long

        Dim fi As FileInfo
        Dim di As DirectoryInfo

        fileSize = 0
        Try
            For Each fi In dirInfo.GetFiles()
                fileSize += fi.Length

                ' Interim totals are posted only inside the file loop. A folder that holds only
                ' subfolders therefore shows no update until a file deeper down is read.
                If GetTickCount() - Send_RefrashTime >= 300 Then
                    GetFolderSizeRefresh_Change(fileSize + Send_Size, Send_ListViewSubItem)
                    Send_RefrashTime = GetTickCount()
                End If
            Next
            For Each di In dirInfo.GetDirectories()
                fileSize += GetDirectorySize(di, Send_ListViewSubItem, Send_RefrashTime, fileSize + Send_Size)
            Next
        Catch ex As Exception
        End Try

        Return fileSize
    End Function

    Public Delegate Sub GetFolderSizeRefresh_ChangeCallBack(ByVal Send_Size As Long, ByVal Send_ListViewSubItem As ListViewItem.ListViewSubItem)

    ''' <summary>
    ''' Shows a running total in parentheses. When called from the size thread, it re-invokes itself
    ''' on the UI thread with Invoke, which blocks the caller until the text is set. Format with
    ''' "0,0" turns 0 into "00", so that result is changed to "0".
    ''' </summary>
    Public Sub GetFolderSizeRefresh_Change(ByVal Send_Size As Long, ByVal Send_ListViewSubItem As ListViewItem.ListViewSubItem)
        Try
            If Me.InvokeRequired Then
                Dim d As GetFolderSizeRefresh_ChangeCallBack = New GetFolderSizeRefresh_ChangeCallBack(AddressOf GetFolderSizeRefresh_Change)
                Me.Invoke(d, New Object() {Send_Size, Send_ListViewSubItem})
            Else

                Dim Str As String = Format(Send_Size, "0,0")
                If Str = "00" Then Str = "0"
                Send_ListViewSubItem.Text = "(" & Str & ")"

            End If
        Catch
        End Try
    End Sub

    Public Delegate Sub GetFolderSizeEnd_ChangeCallBack(ByVal Send_Size As Long, ByVal Send_ListViewSubItem As ListViewItem.ListViewSubItem)

    ''' <summary>
    ''' Shows the final size without parentheses. It then hands the size thread on to the first
    ''' item, in panel order, whose size column still reads "計算中...". Only one size thread is
    ''' started per call and Exit Sub stops the scan, so pending items are counted one after another
    ''' in that order.
    ''' </summary>
    Public Sub GetFolderSizeEnd_Change(ByVal Send_Size As Long, ByVal Send_ListViewSubItem As ListViewItem.ListViewSubItem)
        Dim i As Integer
        Dim i2 As Integer
        Dim Str As String

        Try
            If Me.InvokeRequired Then
                Dim d As GetFolderSizeEnd_ChangeCallBack = New GetFolderSizeEnd_ChangeCallBack(AddressOf GetFolderSizeEnd_Change)
                Me.Invoke(d, New Object() {Send_Size, Send_ListViewSubItem})
            Else

                Str = Format(Send_Size, "0,0")
                If Str = "00" Then Str = "0"
                Send_ListViewSubItem.Text = Str

                'サイズ等カウント
                If FileAddAllCount >= 1 Then
                    ' A run is active when FileAddAllCount is at least 1. An item whose size
                    ' arrives during a run is added to the totals, with its size read back from
                    ' the text just written.
                    FileAddAllCount += 1
                    FileAddAllSize += CLng(Send_ListViewSubItem.Text)
                End If

                '途中エラーで中断したものがあれば開始する
                For i = 0 To BoxPanel.Length - 1
                    For i2 = 0 To BoxPanel(i).ListView1.Items.Count - 1
                        If BoxPanel(i).ListView1.Items.Item(i2).SubItems(2).Text = "計算中..." Then
                            BackgroundThred_GetFolderSize_SaveFilePath = CStr(BoxPanel(i).ListView1.Items.Item(i2).Tag)
                            BackgroundThred_GetFolderSize_ListViewSubItem = BoxPanel(i).ListView1.Items.Item(i2).SubItems(2)
                            BackgroundThred_GetFolderSize = New Thread(AddressOf GetFolderSize)
                            BackgroundThred_GetFolderSize.IsBackground = True
                            BackgroundThred_GetFolderSize.Start()
                            Exit Sub
                        End If
                    Next
                Next
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Resets the four run totals, then counts every item in every panel, whatever its state or
    ''' save path. An item whose size column isn't a number, such as one still being counted, adds
    ''' to the count but not to the size.
    ''' </summary>
    Public Sub FileAddAllSizeCount()
        Dim i As Integer
        Dim i2 As Integer

        Try
            FileAddAllCount = 0
            FilePlusCopyEndAllCount = 0
            FileAddAllSize = 0
            FilePlusCopyEndAllSize = 0

            For i = 0 To BoxPanel.Length - 1
                For i2 = 0 To BoxPanel(i).ListView1.Items.Count - 1
                    Try
                        FileAddAllSize += CLng(BoxPanel(i).ListView1.Items.Item(i2).SubItems(2).Text)
                    Catch ex As Exception
                    End Try
                    FileAddAllCount += 1
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts CopyThread for the first item, in panel and list order, whose panel has a non-empty
    ''' save path and whose own text is not empty, then returns. If no item qualifies, nothing
    ''' starts. Send_Skip 0 is a fresh run: marked items are reset and the totals recounted.
    ''' Send_Skip 1 continues a run and passes over items whose text starts with "△".
    ''' </summary>
    Public Sub StartCopy(ByVal Send_Skip As Integer)
        Dim y As Integer
        Dim x As Integer

        '中断されたファイル以外を変更
        If Send_Skip = 0 Then
            ' A fresh start forgets the overwrite answer given for the rest of an earlier run.
            GetForm5Check = -1
            GetCopyThreadRefresh_Dialog_Check = -1
            For y = 0 To BoxPanel.Length - 1
                For x = 0 To BoxPanel(y).ListView1.Items.Count - 1
                    ' Items marked "△" by an earlier run go back to "□待機中", so a fresh start tries
                    ' them again. Items reading "□キャンセル" never start with "△", so they are picked
                    ' up without a reset.
                    If BoxPanel(y).ListView1.Items(x).Text <> "" Then
                        If BoxPanel(y).ListView1.Items(x).Text Like "△*" Then
                            BoxPanel(y).ListView1.Items(x).Text = "□待機中"
                            BoxPanel(y).ListView1.Items(x).ForeColor = SystemColors.WindowText
                        End If
                    End If
                Next
            Next
        End If

        'コピー開始
        For y = 0 To BoxPanel.Length - 1
            For x = 0 To BoxPanel(y).ListView1.Items.Count - 1
                If BoxPanel(y).Label_SavePath.Tag IsNot Nothing Then
                    If CStr(BoxPanel(y).Label_SavePath.Tag) <> Nothing Then
                        If BoxPanel(y).ListView1.Items(x).Text <> "" Then

                            If Send_Skip = 1 Then
                                If BoxPanel(y).ListView1.Items(x).Text Like "△*" Then
                                    Continue For
                                End If
                            End If

                            ' The panel gets focus and the item turns green while it runs.
                            ' CopyThreadRefresh_Change replaces the "→0.0%" text as progress
                            ' arrives.
                            BoxPanel(y).Focus()

                            BoxPanel(y).ListView1.Items(x).ForeColor = Color.FromArgb(80, 255, 80)


                            ' Totals are recounted only for the first item of a fresh run, since
                            ' Exit Sub below ends the scan.
                            If Send_Skip = 0 Then FileAddAllSizeCount()

                            StatusStrip2Progress = 0
                            StatusStrip2Text = Nothing
                            StatusStrip2_Paint(Nothing, Nothing)

                            BoxPanel(y).ListView1.Items(x).Text = "→0.0%"

                            ' The target is the save folder joined with the item's name column. A
                            ' single file is written under that name, and a folder is recreated
                            ' under it.
                            BackgroundThred_SaveFilePath = FolderNameChange(CStr(BoxPanel(y).Label_SavePath.Tag), "A") & BoxPanel(y).ListView1.Items(x).SubItems(1).Text
                            BackgroundThred_BoxIndex = y
                            BackgroundThred_UseFastCopy = UseFastCopy
                            BackgroundThred_Doing = BoxPanel(y).BoxSetting_Doing
                            BackgroundThred_confirm = BoxPanel(y).BoxSetting_confirm
                            BackgroundThred_differential = BoxPanel(y).BoxSetting_differential
                            BackgroundThred_FileTime1 = BoxPanel(y).BoxSetting_FileTime1
                            BackgroundThred_FileTime2 = BoxPanel(y).BoxSetting_FileTime2
                            BackgroundThred_FileTime3 = BoxPanel(y).BoxSetting_FileTime3
                            BackgroundThred_ReadOnlyCancel = BoxPanel(y).BoxSetting_ReadOnlyCancel
                            BackgroundThred_verify = BoxPanel(y).BoxSetting_verify
                            BackgroundThred_CapDateCopy_FileTime1 = BoxPanel(y).BoxSetting_CapDateCopy_FileTime1
                            BackgroundThred_CapDateCopy_FileTime2 = BoxPanel(y).BoxSetting_CapDateCopy_FileTime2
                            BackgroundThred_CapDateCopy_FileTime3 = BoxPanel(y).BoxSetting_CapDateCopy_FileTime3
                            ' These fields hand the settings to the new thread. Only one copy
                            ' thread runs at a time: CheckBox1 starts one only when
                            ' BackgroundThred_Copy is Nothing, and each end report starts the
                            ' next when none runs.
                            BackgroundThred_ListViewItem = BoxPanel(y).ListView1.Items(x)

                            ' Each chunk of the stream copy is 256,000 bytes.
                            BackgroundThred_BuffSize = 256000
                            BackgroundThred_Copy = New Thread(AddressOf CopyThread)
                            BackgroundThred_Copy.IsBackground = True
                            BackgroundThred_Copy.Start()
                            Exit Sub

                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies, moves or encodes one queued item, which is either a single file or every file under
    ''' a folder. For each file it reads the source times, applies the differential rule and asks
    ''' about an existing target. It then transfers the file in chunks through two FileStreams,
    ''' through FastCopy.exe, or through HandBrakeCLI.exe. For a folder it afterwards recreates
    ''' every subfolder with its times and attributes and, when moving, removes the emptied sources.
    ''' </summary>
    Private Sub CopyThread()
        Dim SeekStartLng As Long
        Dim EndSort As Integer
        Dim CopyThreadCopySize As Long
        Dim UpdateTimeSub As Integer
        Dim WaitTime As Double
        Dim CheckDateOnly As Date
        Dim cp_FileTime1 As Date
        Dim cp_FileTime2 As Date
        Dim cp_FileTime3 As Date
        Dim LoadFileAttributes As System.IO.FileAttributes
        Dim CopyThreadFolderSize As Long
        Dim UseFastCopy As Integer
        ' The box index and item are kept in locals, and the end reports use these rather than the
        ' shared fields.
        Dim CopyThreadBoxIndex As Integer = BackgroundThred_BoxIndex
        Dim CopyThreadListViewItem As ListViewItem = BackgroundThred_ListViewItem
        Dim CreateFolderSave() As String
        Dim CreateFolderGet() As String
        Dim CopySizeLng As Long
        Dim ZanDouble As Double
        Dim SelectCount As Integer
        Dim ButtonOnOff As Integer
        Dim ifDir As Integer
        Dim CreateFileList() As String
        Dim sr1 As System.IO.FileStream
        Dim sr2 As System.IO.FileStream
        Dim LoadFile As String
        Dim x As Integer
        Dim CapDateCopy_FileTime1 As Integer
        Dim CapDateCopy_FileTime2 As Integer
        Dim CapDateCopy_FileTime3 As Integer
        Dim FileTime1 As Integer
        Dim FileTime2 As Integer
        Dim FileTime3 As Integer
        Dim ReadOnlyCancel As Integer
        Dim verify As Integer
        Dim BuffSize As Integer
        Dim BuffSize2 As Integer
        Dim buff() As Byte
        Dim confirm As Integer
        Dim OKcheckVerify As Integer
        Dim differential As Integer
        Dim Doing As Integer
        Dim LoadPath As String
        Dim FileSize As Long
        Dim SpeedLng As Long
        Dim SpeedStartLng As Long
        Dim SavePath As String
        Dim ZanStr As String
        Dim StartTime As Integer
        Dim SleepDouble As Double
        Dim HyoujiTime As Integer
        Dim CopySave As Integer
        Dim SaveTempFolderGet As String
        Dim SaveFileOnly As String
        Dim DifferentialCopy As Integer
        Dim DifferentialCopy_CheckFileTime As Date
        Dim DifferentialCopy_CheckFileSize As Long
        Dim ifFileAllSize As Integer
        Dim prc As Process
        Dim bi As Integer
        Dim buffz() As Byte
        Dim SpeedStr As String
        Dim AddRef As Integer
        Dim BunBo As String
        Dim FastCopyCommand As String
        Dim info As ProcessStartInfo
        Dim TimeAttribuyte As System.IO.FileAttributes
        Dim encodeEndWait As Integer
        Dim prc2 As Process
        Dim VideoEncodeText As String
        Dim info2 As ProcessStartInfo
        Dim EncodeForm As String
        Dim vidstr As String
        Dim EncodeTime As String
        Dim EncodeFps As String
        Dim EncodeEta As String
        Dim CreateFolderCount As Integer
        Dim SizeThread As Thread

        Try
            CopyThreadRefresh_Start()

            '設定受け取り
            If System.IO.File.Exists(Path_prgFolder & "\FastCopy\FastCopy.exe") = True Then
                ' FastCopy is used only when its exe exists under Path_prgFolder. Otherwise
                ' UseFastCopy stays 0 and the stream copy runs.
                UseFastCopy = BackgroundThred_UseFastCopy
            End If
            Doing = BackgroundThred_Doing
            confirm = BackgroundThred_confirm
            differential = BackgroundThred_differential
            FileTime1 = BackgroundThred_FileTime1
            FileTime2 = BackgroundThred_FileTime2
            FileTime3 = BackgroundThred_FileTime3
            ReadOnlyCancel = BackgroundThred_ReadOnlyCancel
            verify = BackgroundThred_verify
            CapDateCopy_FileTime1 = BackgroundThred_CapDateCopy_FileTime1
            CapDateCopy_FileTime2 = BackgroundThred_CapDateCopy_FileTime2
            CapDateCopy_FileTime3 = BackgroundThred_CapDateCopy_FileTime3
            LoadPath = CStr(BackgroundThred_ListViewItem.Tag)
            SavePath = BackgroundThred_SaveFilePath
            BuffSize = BackgroundThred_BuffSize
            BuffSize2 = BuffSize

            'フォルダーか判定
            If Not System.IO.File.Exists(LoadPath) AndAlso Not System.IO.Directory.Exists(LoadPath) Then
                BackgroundThred_Copy = Nothing
                CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                Exit Sub
            End If
            ' ifDir is 1 when the source is a folder. In several places below it decides between
            ' reporting the item at once and going on to the next file.
            If (System.IO.File.GetAttributes(LoadPath) And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                ifDir = 1
            Else
                ifDir = 0
            End If
            If ifDir = 0 AndAlso System.IO.File.Exists(LoadPath) = False Then
                BackgroundThred_Copy = Nothing
                CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                Exit Sub
            End If
            If ifDir = 1 AndAlso System.IO.Directory.Exists(LoadPath) = False Then
                BackgroundThred_Copy = Nothing
                CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                Exit Sub
            End If

            'コピーサイズ取得
            If BackgroundThred_GetFolderSize_ListViewSubItem IsNot Nothing Then
                ' A size thread busy with a sub-item whose text isn't the literal "(*)" is
                ' aborted, and UpdateTimeSub is set so that a folder's size is counted afresh
                ' below. When this item's count finishes, GetFolderSizeEnd_Change resumes counting
                ' any item still reading "計算中...".
                If BackgroundThred_GetFolderSize_ListViewSubItem.Text <> "(*)" Then
                    If BackgroundThred_GetFolderSize IsNot Nothing Then
                        BackgroundThred_GetFolderSize.Abort()
                        Thread.Sleep(20)
                    End If
                    UpdateTimeSub = 1
                End If
            End If

            'コピーサイズ取得
            If ifDir = 1 Then
                ' The folder size is counted on the size thread, but Join waits for it because the
                ' progress figures below divide by CopyThreadFolderSize. If the size text doesn't
                ' convert, CopyThreadFolderSize stays 0.
                If UpdateTimeSub = 1 OrElse CopyThreadListViewItem.SubItems.Item(2).Text = "計算中..." Then
                    BackgroundThred_GetFolderSize_SaveFilePath = LoadPath
                    BackgroundThred_GetFolderSize_ListViewSubItem = CopyThreadListViewItem.SubItems.Item(2)
                    BackgroundThred_GetFolderSize = New Thread(AddressOf GetFolderSize)
                    BackgroundThred_GetFolderSize.IsBackground = True
                    SizeThread = BackgroundThred_GetFolderSize
                    SizeThread.Start()
                    SizeThread.Join()
                End If
                Try
                    CopyThreadFolderSize = CLng(CopyThreadListViewItem.SubItems.Item(2).Text)
                Catch
                End Try
            End If

            buff = Nothing

            '開始時間
            StartTime = GetTickCount()

            sr1 = Nothing
            sr2 = Nothing
            ZanStr = Nothing

            ' A single file becomes a one-entry list, and a folder lists every file in all its
            ' subfolders. Empty folders are handled after the loop.
            If ifDir = 0 Then
                ReDim CreateFileList(0)
                CreateFileList(0) = LoadPath
            Else
                CreateFileList = System.IO.Directory.GetFiles(LoadPath, "*", IO.SearchOption.AllDirectories)
            End If
            For x = 0 To CreateFileList.Length - 1
                LoadFile = CreateFileList(x)

                ' Doing 0 copies and 1 moves, deleting the source after its copy. Any other value
                ' encodes to .mp4 with HandBrakeCLI, and source times and capture dates are read
                ' only for copy and move.
                If Doing = 0 OrElse Doing = 1 Then
                    LoadFileAttributes = System.IO.File.GetAttributes(LoadFile)

                    If FileTime1 = 1 Then
                        cp_FileTime1 = System.IO.File.GetCreationTime(LoadFile)
                    End If
                    If FileTime2 = 1 OrElse differential = 4 OrElse differential = 5 OrElse differential = 6 Then
                        cp_FileTime2 = System.IO.File.GetLastWriteTime(LoadFile)
                    End If
                    If FileTime3 = 1 Then
                        cp_FileTime3 = System.IO.File.GetLastAccessTime(LoadFile)
                    End If

                    ' For .jpg and .jpeg sources, the date from CapTimeGet is read when any
                    ' capture-date option is on. It is applied to the target after the plain times
                    ' below.
                    If LCase(LoadFile) Like "*.jpg" OrElse LCase(LoadFile) Like "*.jpeg" Then
                        If CapDateCopy_FileTime1 = 1 OrElse CapDateCopy_FileTime2 = 1 OrElse CapDateCopy_FileTime3 = 1 Then
                            CheckDateOnly = CapTimeGet(LoadFile)
                        End If
                    End If
                End If

                ' This source size bounds the chunks and feeds the progress figures. For a folder
                ' it is also added to CopyThreadCopySize after the file.
                FileSize = FileSizeGet(LoadFile)

                ' The source path prefix is swapped for the target path, case-sensitively.
                ' LoadPath "D:\a", file "D:\a\sub\b.txt" and SavePath "E:\x\a" give
                ' "E:\x\a\sub\b.txt". For a single file LoadFile equals LoadPath, so the target is
                ' SavePath itself.
                SaveFileOnly = Replace(LoadFile, LoadPath, SavePath, 1, -1, CompareMethod.Binary)
                If Doing <> 0 AndAlso Doing <> 1 Then
                    ' Encoding keeps the name and folder but always writes the extension .mp4.
                    SaveFileOnly = IO.Path.GetDirectoryName(SaveFileOnly) & "\" & IO.Path.GetFileNameWithoutExtension(SaveFileOnly) & ".mp4"
                End If

                'ファイル日付・サイズチェック
                If Doing = 0 OrElse Doing = 1 Then
                    ' The differential check runs only when a mode is set and confirm is 0 or 1.
                    ' Mode 1 copies when the sizes differ, 2 when the source is larger, 3 when it
                    ' is smaller and 4 when the source was written later. Mode 5 copies when both
                    ' size and time differ, and 6 when either does. In mode 2, a 500 byte source
                    ' over a 400 byte target is copied, but over a 600 byte target it is not. A
                    ' target size of -1 from FileSizeGet always copies.
                    If differential <> 0 Then
                        If confirm = 0 OrElse confirm = 1 Then
                            DifferentialCopy = 0
                            ifFileAllSize = 0
                            DifferentialCopy_CheckFileSize = 0
                            DifferentialCopy_CheckFileTime = Nothing
                            If differential = 1 OrElse differential = 2 OrElse differential = 3 OrElse differential = 5 OrElse differential = 6 Then
                                DifferentialCopy_CheckFileSize = FileSizeGet(SaveFileOnly)
                                If DifferentialCopy_CheckFileSize = -1 Then
                                    ifFileAllSize = 1
                                End If
                            End If
                            ' Modes 4 to 6 compare against cp_FileTime2, which is read from the
                            ' source in these modes even when FileTime2 is 0.
                            If differential = 4 OrElse differential = 5 OrElse differential = 6 Then
                                DifferentialCopy_CheckFileTime = System.IO.File.GetLastWriteTime(SaveFileOnly)
                            End If

                            If ifFileAllSize = 1 Then
                                DifferentialCopy = 1
                            ElseIf differential = 1 AndAlso FileSize <> DifferentialCopy_CheckFileSize Then
                                DifferentialCopy = 1
                            ElseIf differential = 2 AndAlso FileSize > DifferentialCopy_CheckFileSize Then
                                DifferentialCopy = 1
                            ElseIf differential = 3 AndAlso FileSize < DifferentialCopy_CheckFileSize Then
                                DifferentialCopy = 1
                            ElseIf differential = 4 AndAlso cp_FileTime2 > DifferentialCopy_CheckFileTime Then
                                DifferentialCopy = 1
                            ElseIf differential = 5 AndAlso FileSize <> DifferentialCopy_CheckFileSize AndAlso cp_FileTime2 <> DifferentialCopy_CheckFileTime Then
                                DifferentialCopy = 1
                            ElseIf differential = 6 Then
                                If FileSize <> DifferentialCopy_CheckFileSize OrElse cp_FileTime2 <> DifferentialCopy_CheckFileTime Then
                                    DifferentialCopy = 1
                                End If
                            End If

                            ' A single file that needn't be copied ends as skiped2, which is
                            ' logged and removed. In a folder only this file is passed over, and
                            ' it still counts toward the folder's progress.
                            If DifferentialCopy <> 1 Then
                                If ifDir = 0 Then
                                    BackgroundThred_Copy = Nothing
                                    CopyThreadEnd_Change("skiped2", CopyThreadBoxIndex, CopyThreadListViewItem)
                                    Exit Sub
                                Else
                                    GoTo Exit6Next
                                End If
                            End If
                        End If
                    End If
                End If


                ' The folder's target root is created again for each file, and the item fails if
                ' the root can't be made.
                If ifDir = 1 Then
                    Module1.FileStream.CreateFolder(SavePath)
                    If Not System.IO.Directory.Exists(SavePath) Then
                        BackgroundThred_Copy = Nothing
                        CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                        Exit Sub
                    End If
                End If

                'OKcheck
                SaveTempFolderGet = System.IO.Path.GetDirectoryName(SaveFileOnly)

                ' GetCopyThreadRefresh_Dialog_Check takes GetForm5Check after each dialog call.
                ' Once it holds anything other than -1, that value is used for every later file
                ' whose destination exists, without asking again. It goes back to -1 at a fresh
                ' start, when the queue finishes, or when a break arrives while stopped.
                If GetCopyThreadRefresh_Dialog_Check = -1 Then
                    OKcheckVerify = -1
                    If ifDir = 0 Then
                        If System.IO.File.Exists(SaveFileOnly) = True Then
                            GetCopyThreadRefresh_Dialog = 0

                            ' CopyThreadRefresh_Dialog runs on the UI thread through Invoke and
                            ' returns only after the answer is stored, so
                            ' GetCopyThreadRefresh_Dialog can be read straight afterwards.
                            CopyThreadRefresh_Dialog(CopyThreadBoxIndex, confirm, "「" & IO.Path.GetDirectoryName(LoadFile) & "」" & vbCrLf & "　　↓" & vbCrLf & "「" & SaveTempFolderGet & "」", "「" & IO.Path.GetFileName(SaveFileOnly) & "」")

                            OKcheckVerify = GetCopyThreadRefresh_Dialog
                        End If
                    Else
                        If System.IO.File.Exists(SaveFileOnly) = True Then
                            GetCopyThreadRefresh_Dialog = 0

                            CopyThreadRefresh_Dialog(CopyThreadBoxIndex, confirm, "「" & IO.Path.GetDirectoryName(LoadFile) & "」" & vbCrLf & "　　↓" & vbCrLf & "「" & SaveTempFolderGet & "」", "「" & IO.Path.GetFileName(SaveFileOnly) & "」")

                            OKcheckVerify = GetCopyThreadRefresh_Dialog
                        End If
                    End If
                ElseIf System.IO.File.Exists(SaveFileOnly) = True Then
                    OKcheckVerify = GetCopyThreadRefresh_Dialog_Check
                Else
                    OKcheckVerify = -1
                End If

                'フォルダーを作る
                Module1.FileStream.CreateFolder(SaveTempFolderGet)

                ' -1 is the value when no target existed, so the copy goes ahead. 0 skips: a
                ' single file stays in the queue marked "△スキップ", and a file in a folder is passed
                ' over. 1 deletes the old target first, and 2 cancels the whole item.
                If OKcheckVerify = 0 Then

                    'スキップ
                    If ifDir = 0 Then
                        BackgroundThred_Copy = Nothing
                        CopyThreadEnd_Change("skiped", CopyThreadBoxIndex, CopyThreadListViewItem)
                        Exit Sub
                    Else
                        GoTo Exit6Next
                    End If

                ElseIf OKcheckVerify = 1 Then

                    'すでに有るファイルを削除
                    Module1.FileStream.KillFile(SaveFileOnly)

                ElseIf OKcheckVerify = 2 Then

                    '中断
                    BackgroundThred_Copy = Nothing
                    CopyThreadEnd_Change("canceled", CopyThreadBoxIndex, CopyThreadListViewItem)
                    Exit Sub

                End If
                'END OKcheck

                '作業開始時間
                SpeedLng = 0
                SpeedStartLng = 0
                CopySizeLng = 0
                HyoujiTime = 0
                SeekStartLng = 0
                ' ZanDouble marks the file's start for the remaining-time estimate, and
                ' SelectCount counts the progress reports between estimates.
                ZanDouble = CounterDbl_High()
                SelectCount = 0
                ZanStr = Nothing
                ButtonOnOff = 1

                If Doing = 0 OrElse Doing = 1 Then

                    prc = Nothing
                    Try
                        CopySave = 0

                        If UseFastCopy = 0 Then

                            sr1 = New System.IO.FileStream(LoadFile, FileMode.Open, FileAccess.Read)
                            ' Append creates the target when it is absent. An old target was
                            ' deleted above for answer 1, so the chunks are written from an empty
                            ' file.
                            sr2 = New System.IO.FileStream(SaveFileOnly, FileMode.Append, FileAccess.Write)

                            Do
                                If HyoujiTime = 0 Then
                                    WaitTime = CounterDbl_High()
                                End If
                                buff = Nothing
                                BuffSize = BuffSize2

                                ' The last chunk is cut down to what is left. A 600,000 byte file
                                ' is read as 256,000 bytes at 0, 256,000 at 256,000, then 88,000
                                ' at 512,000. An empty file gives a zero-length chunk, a zero-byte
                                ' write and an immediate exit.
                                If SeekStartLng + BuffSize > FileSize Then
                                    BuffSize = CInt(FileSize - SeekStartLng)
                                End If

                                ReDim buff(BuffSize - 1)

VerifyRetry:

                                sr1.Seek(SeekStartLng, SeekOrigin.Begin)
                                sr1.Read(buff, 0, BuffSize)
                                sr2.Write(buff, 0, BuffSize)

                                ' Verify closes the target, reopens it to read back the chunk just
                                ' written, compares it byte by byte with the source chunk, and
                                ' reopens it for appending.
                                If verify = 1 Then
                                    Try
                                        If sr2 IsNot Nothing Then
                                            sr2.Close()
                                            sr2 = Nothing
                                        End If
                                    Catch
                                    End Try
                                    sr2 = New System.IO.FileStream(SaveFileOnly, FileMode.Open, FileAccess.Read)

                                    buffz = Nothing
                                    ReDim buffz(BuffSize - 1)

                                    sr2.Seek(SeekStartLng, SeekOrigin.Begin)
                                    sr2.Read(buffz, 0, BuffSize)
                                    sr2.Close()

                                    sr2 = Nothing
                                    sr2 = New System.IO.FileStream(SaveFileOnly, FileMode.Append, FileAccess.Write)

                                    For bi = 0 To BuffSize - 1
                                        If buff(bi) <> buffz(bi) Then
                                            ' CopySave is zeroed once per file, so the three
                                            ' attempts are shared by all chunks of that file. The
                                            ' third mismatch ends the item as "verifyerr". A retry
                                            ' first cuts the bad chunk off the target, so the chunk
                                            ' is written again in its place.
                                            CopySave += 1
                                            If CopySave < 3 Then
                                                sr2.Close()
                                                sr2 = New System.IO.FileStream(SaveFileOnly, FileMode.Open, FileAccess.Write)
                                                sr2.SetLength(SeekStartLng)
                                                sr2.Seek(SeekStartLng, SeekOrigin.Begin)
                                                GoTo VerifyRetry
                                            End If
                                            BackgroundThred_Copy = Nothing
                                            CopyThreadEnd_Change("verifyerr", CopyThreadBoxIndex, CopyThreadListViewItem)
                                            Exit Sub
                                        End If
                                    Next
                                End If

                                ' The loop ends once the chunk that reaches the end of the file
                                ' has been written. That chunk adds nothing to the speed or
                                ' progress counters and skips the pause and throttle steps.
                                If SeekStartLng + BuffSize >= FileSize Then Exit Do

                                SpeedLng += BuffSize
                                CopySizeLng += BuffSize

                                ' Progress is reported at most once every 300 ms of GetTickCount.
                                If GetTickCount() - StartTime > 300 Then

                                    SpeedStr = Nothing
                                    BunBo = Nothing
                                    Try
                                        ' Speed averages the last two windows, each taken as 0.3
                                        ' s, and rounds to 0.1 MB/s with 1,000,000 bytes to the
                                        ' MB. Windows of 30,000,000 and 36,000,000 bytes give
                                        ' (100,000,000 + 120,000,000) / 2 = 110,000,000 bytes/s.
                                        ' Divided by 100,000 that is 1,100, and divided by 10 it
                                        ' shows 110.
                                        SpeedStr = "速度:" & CStr(CInt(CLng((SpeedLng / 0.3 + SpeedStartLng / 0.3) / 2) / 100000) / 10) & "MB/s"
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' On every second report, once more than 2 units of
                                        ' CounterDbl_High have passed since the file began, the
                                        ' remaining time is the elapsed time × bytes left ÷ bytes
                                        ' copied. With 4 elapsed and 100 MB of 400 MB copied, that
                                        ' gives 12. A result of 0 shows as 1.
                                        If SelectCount >= 2 Then
                                            If CounterDbl_High() - ZanDouble > 2 Then
                                                AddRef = CInt((CounterDbl_High() - ZanDouble) * ((FileSize - CopySizeLng) / CopySizeLng))
                                                If AddRef = 0 Then AddRef = 1
                                                ZanStr = " 残り:約" & AddRef & "秒"
                                            End If
                                            SelectCount = 0
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    'コピーの進行状況を表示
                                    Try
                                        BunBo = Format(SeekStartLng, "0,0") & "byte / " & Format(FileSize, "0,0") & "byte"
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        ' A single file's bar is its own fraction. A folder's bar
                                        ' is the bytes of its earlier files (CopyThreadCopySize)
                                        ' plus this file's position, over the folder size. The
                                        ' total bar adds FilePlusCopyEndAllSize and divides by
                                        ' FileAddAllSize.
                                        If ifDir = 0 Then
                                            StatusStrip2Progress = SeekStartLng / FileSize
                                            StatusStrip1Progress = (SeekStartLng + FilePlusCopyEndAllSize) / FileAddAllSize
                                            CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & BunBo & ZanStr & " " & SpeedStr, " " & ParStrChange(StatusStrip1Progress) & " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & Format(SeekStartLng + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                        Else
                                            StatusStrip2Progress = (CopyThreadCopySize + SeekStartLng) / CopyThreadFolderSize
                                            StatusStrip1Progress = (CopyThreadCopySize + SeekStartLng + FilePlusCopyEndAllSize) / FileAddAllSize
                                            CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & BunBo & ZanStr & " " & SpeedStr, " " & ParStrChange(StatusStrip1Progress) & " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & Format(CopyThreadCopySize + SeekStartLng + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    SpeedStartLng = SpeedLng
                                    SpeedLng = 0
                                    StartTime = GetTickCount()
                                    SelectCount += 1

                                End If

                                ' This is the pause point. While CheckBox1 is unchecked the thread
                                ' sleeps here with both files still open, and it carries on at the
                                ' same offset once CheckBox1 is checked again.
                                Do
                                    If ButtonOn = 1 Then
                                        Exit Do
                                    Else
                                        Thread.Sleep(10)
                                    End If
                                Loop

                                ' Throttle: every 20 chunks, unless Speed is 5, the thread sleeps
                                ' for the time those chunks took times 100 / (Speed × 20) − 1. At
                                ' Speed 2 the factor is 1.5, so 20 chunks taking 1.0 are followed
                                ' by 1.5 of sleep and copying runs 40% of the time. Speed 1 gives
                                ' a factor of 4. WaitTime is taken at the first of the 20 chunks.
                                HyoujiTime += 1
                                If HyoujiTime >= 20 Then
                                    HyoujiTime = 0
                                    If Speed <> 5 Then
                                        SleepDouble = (CounterDbl_High() - WaitTime) * ((100 / (Speed * 20)) - 1)
                                        WaitTime_High(SleepDouble)
                                    End If
                                End If
                                If SeekStartLng + BuffSize > FileSize Then
                                    SeekStartLng = FileSize - SeekStartLng
                                Else
                                    SeekStartLng += BuffSize
                                End If

                            Loop
                        Else
                            ' FastCopy gets move or force_copy, closes itself when done, and
                            ' verifies when verify is 1. The target is passed as the folder
                            ' SaveTempFolderGet. Success is judged only by SaveFileOnly existing
                            ' after the process exits.
                            If Doing = 1 Then
                                FastCopyCommand = "/cmd=move"
                            Else
                                FastCopyCommand = "/cmd=force_copy"
                            End If

                            FastCopyCommand &= " /auto_close /open_window /estimate"
                            If verify = 1 Then
                                FastCopyCommand &= " /verify"
                            End If

                            FastCopyCommand = FastCopyCommand & " """ & LoadFile & """"
                            FastCopyCommand = FastCopyCommand & " /to=""" & SaveTempFolderGet & """"

                            info = New ProcessStartInfo()
                            info.FileName = Path_prgFolder & "\FastCopy\FastCopy.exe"
                            info.Arguments = FastCopyCommand
                            prc = Process.Start(info)
                            ' The child process runs at this process's priority and on its
                            ' assigned cores, so the menu settings apply to it too.
                            prc.PriorityClass = Process.GetCurrentProcess().PriorityClass
                            prc.ProcessorAffinity = Process.GetCurrentProcess().ProcessorAffinity

                            prc.WaitForExit()
                            If System.IO.File.Exists(SaveFileOnly) = False Then
                                BackgroundThred_Copy = Nothing
                                CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                                Exit Sub
                            End If
                        End If
                        ' ButtonOnOff 0 marks the transfer as complete, and times and attributes
                        ' are set below only in that case.
                        ButtonOnOff = 0
                    Catch tae As Threading.ThreadAbortException
                        ' On an abort, EndSort is set. As with any ThreadAbortException, the
                        ' exception is raised again at the end of this Catch and reaches the outer
                        ' handler, which reports breaked. Any other error fails the item unless an
                        ' abort was already seen.
                        EndSort = 1
                    Catch vExcMsg As Exception
                        If EndSort = 0 Then
                            BackgroundThred_Copy = Nothing
                            CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                            Exit Sub
                        End If
                    Finally
                        ' The streams or the FastCopy process are released on every exit from the
                        ' Try, including the Exit Sub paths.
                        If UseFastCopy = 0 Then
                            Try
                                If sr1 IsNot Nothing Then
                                    sr1.Close()
                                    sr1 = Nothing
                                End If
                            Catch
                            End Try
                            Try
                                If sr2 IsNot Nothing Then
                                    sr2.Close()
                                    sr2 = Nothing
                                End If
                            Catch
                            End Try
                        Else
                            If prc IsNot Nothing Then
                                Try
                                    prc.CloseMainWindow()
                                Catch
                                End Try
                                Try
                                    prc.Close()
                                    prc.Dispose()
                                    prc = Nothing
                                Catch
                                End Try
                            End If
                        End If
                    End Try

                    If ButtonOnOff = 0 Then

                        ' After FastCopy, a read-only bit on the target is cleared before the
                        ' times are set. The source's attributes are put back last.
                        If UseFastCopy = 1 Then
                            TimeAttribuyte = System.IO.File.GetAttributes(SaveFileOnly)
                            If (TimeAttribuyte And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                                System.IO.File.SetAttributes(SaveFileOnly, TimeAttribuyte And Not IO.FileAttributes.ReadOnly)
                            End If
                        End If

                        If FileTime1 = 1 Then
                            System.IO.File.SetCreationTime(SaveFileOnly, cp_FileTime1)
                        End If
                        If FileTime2 = 1 Then
                            System.IO.File.SetLastWriteTime(SaveFileOnly, cp_FileTime2)
                        End If
                        If FileTime3 = 1 Then
                            System.IO.File.SetLastAccessTime(SaveFileOnly, cp_FileTime3)
                        End If

                        'ファイルの時間の上書き修正
                        If LCase(LoadFile) Like "*.jpg" OrElse LCase(LoadFile) Like "*.jpeg" Then
                            ' The capture date is applied after the plain times, so it wins where
                            ' both options are on. A CheckDateOnly equal to Nothing, the default
                            ' Date, is not applied.
                            If CapDateCopy_FileTime1 = 1 AndAlso CheckDateOnly <> Nothing Then
                                System.IO.File.SetCreationTime(SaveFileOnly, CheckDateOnly)
                            End If
                            If CapDateCopy_FileTime2 = 1 AndAlso CheckDateOnly <> Nothing Then
                                System.IO.File.SetLastWriteTime(SaveFileOnly, CheckDateOnly)
                            End If
                            If CapDateCopy_FileTime3 = 1 AndAlso CheckDateOnly <> Nothing Then
                                System.IO.File.SetLastAccessTime(SaveFileOnly, CheckDateOnly)
                            End If
                        End If

                        ' Attributes go on last. With ReadOnlyCancel 1, a read-only source gives a
                        ' writable target. Otherwise the source's attributes are copied as they
                        ' are.
                        If ReadOnlyCancel = 1 AndAlso (LoadFileAttributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                            System.IO.File.SetAttributes(SaveFileOnly, LoadFileAttributes And Not IO.FileAttributes.ReadOnly)
                        Else
                            System.IO.File.SetAttributes(SaveFileOnly, LoadFileAttributes)
                        End If

                        ' The stream move deletes the source only after its copy, times and
                        ' attributes are done. FastCopy's /cmd=move deals with the source itself.
                        If UseFastCopy = 0 AndAlso Doing = 1 Then
                            Module1.FileStream.KillFile(LoadFile)
                        End If

                    End If

                Else

                    ' Encoding: the outer loop repeats while a pause has cut the encode short. A
                    ' pause kills HandBrakeCLI in the Finally, and once CheckBox1 is checked again
                    ' the file is encoded again from the start.
                    Do

                        encodeEndWait = 0

                        '待機
                        Do
                            If ButtonOn = 1 Then
                                Exit Do
                            Else
                                Thread.Sleep(10)
                            End If
                        Loop

                        prc2 = Nothing
                        Try
                            ' The command template comes from the panel at
                            ' BackgroundThred_BoxIndex. <LOADPATH> and <SAVEPATH> are replaced by
                            ' the quoted source and target paths.
                            VideoEncodeText = BoxPanel(BackgroundThred_BoxIndex).BoxSetting_Video_CommandText
                            VideoEncodeText = Replace(VideoEncodeText, "<LOADPATH>", """" & LoadFile & """", 1, -1, CompareMethod.Binary)
                            VideoEncodeText = Replace(VideoEncodeText, "<SAVEPATH>", """" & SaveFileOnly & """", 1, -1, CompareMethod.Binary)

                            info2 = New ProcessStartInfo()
                            info2.FileName = Path_prgFolder & "\HandBrake\HandBrakeCLI.exe"
                            info2.Arguments = VideoEncodeText
                            If CommandLineShow = 0 Then
                                info2.CreateNoWindow = True
                            Else
                                info2.CreateNoWindow = False
                            End If
                            info2.UseShellExecute = False
                            info2.RedirectStandardInput = False
                            ' Standard output is redirected so that its progress lines can be
                            ' parsed below.
                            info2.RedirectStandardOutput = True

                            prc2 = Process.Start(info2)
                            prc2.PriorityClass = Process.GetCurrentProcess().PriorityClass
                            prc2.ProcessorAffinity = Process.GetCurrentProcess().ProcessorAffinity

                            EncodeForm = Nothing
                            vidstr = Nothing
                            EncodeFps = Nothing
                            EncodeEta = Nothing
                            EncodeTime = Nothing

                            ' Reads one output line per pass until the process has exited.
                            ' ReadLine waits for the next line.
                            Do
                                If prc2.HasExited = True Then Exit Do

                                EncodeForm = prc2.StandardOutput.ReadLine()
                                Try
                                    ' Example: "Encoding: task 1 of 1, 45.67 % (30.12 fps, avg
                                    ' 28.00 fps, ETA 00h05m12s)" gives EncodeForm "45.67",
                                    ' EncodeFps "30.12" and EncodeEta "00h05m12s", shown as
                                    ' 00時間05分12秒. Cutting at the position of "(" minus 4 drops " % (".
                                    If EncodeForm Like "*,*%*(*fps,*)*" Then

                                        vidstr = EncodeForm
                                        EncodeForm = Mid(EncodeForm, InStr(EncodeForm, ",") + 2)
                                        If EncodeForm Like "*(*)" Then
                                            EncodeForm = Strings.Left(EncodeForm, InStr(EncodeForm, "(") - 4)
                                        End If
                                        EncodeForm = Trim(EncodeForm)

                                        vidstr = Trim(vidstr)
                                        vidstr = Mid(vidstr, InStr(vidstr, "(") + 1)
                                        EncodeFps = Strings.Left(vidstr, InStr(vidstr, " ") - 1)
                                        EncodeEta = Mid(vidstr, InStrRev(vidstr, " ") + 1)
                                        EncodeEta = Strings.Left(EncodeEta, Len(EncodeEta) - 1)
                                        EncodeEta = Replace(EncodeEta, "h", "時間", 1, -1, CompareMethod.Binary)
                                        EncodeEta = Replace(EncodeEta, "m", "分", 1, -1, CompareMethod.Binary)
                                        EncodeEta = Replace(EncodeEta, "s", "秒", 1, -1, CompareMethod.Binary)

                                        EncodeTime = "残り:約" & EncodeEta & " 速度:" & EncodeFps & "fps"

                                    ElseIf EncodeForm Like "*,*%*" Then

                                        ' Handles a line that holds only a percentage: "Encoding:
                                        ' task 1 of 1, 12.50 %" gives "12.50". Any other line
                                        ' leaves EncodeForm empty, and nothing is shown for it.
                                        EncodeForm = Mid(EncodeForm, InStr(EncodeForm, ",") + 2)
                                        If EncodeForm Like "*%" Then
                                            EncodeForm = Strings.Left(EncodeForm, Len(EncodeForm) - 1)
                                        End If
                                        EncodeForm = Trim(EncodeForm)

                                        EncodeTime = Nothing

                                    Else
                                        EncodeForm = Nothing
                                    End If
                                Catch ex As Exception
                                End Try

                                ' The total bar estimates the bytes done as the encode fraction
                                ' times the source file size.
                                If IsNumeric(EncodeForm) AndAlso GetTickCount() - StartTime > 300 Then
                                    If ifDir = 0 Then
                                        StatusStrip2Progress = CDbl(EncodeForm) / 100
                                        StatusStrip1Progress = ((StatusStrip2Progress * FileSize) + FilePlusCopyEndAllSize) / FileAddAllSize
                                        CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & EncodeTime, " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & ParStrChange(StatusStrip1Progress) & " " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                    Else
                                        StatusStrip2Progress = (CopyThreadCopySize + CDbl(EncodeForm) / 100 * FileSize) / CopyThreadFolderSize
                                        StatusStrip1Progress = (CopyThreadCopySize + (StatusStrip2Progress * FileSize) + FilePlusCopyEndAllSize) / FileAddAllSize
                                        CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & EncodeTime, " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & ParStrChange(StatusStrip1Progress) & " " & Format(CopyThreadCopySize + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                    End If
                                    StartTime = GetTickCount()
                                End If

                                System.Threading.Thread.Sleep(10)

                                ' On a pause, the bars fall back to the state before this file,
                                ' the read loop ends with encodeEndWait set, and the Finally kills
                                ' the process.
                                If ButtonOn = 0 Then
                                    encodeEndWait = 1

                                    If ifDir = 0 Then
                                        StatusStrip2Progress = 0
                                        StatusStrip1Progress = FilePlusCopyEndAllSize / FileAddAllSize
                                        CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & EncodeTime, " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & ParStrChange(StatusStrip1Progress) & " " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                    Else
                                        StatusStrip2Progress = CopyThreadCopySize / CopyThreadFolderSize
                                        StatusStrip1Progress = (CopyThreadCopySize + FilePlusCopyEndAllSize) / FileAddAllSize
                                        CopyThreadRefresh_Change(CopyThreadListViewItem, " " & ParStrChange(StatusStrip2Progress) & " " & EncodeTime, " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & "] " & ParStrChange(StatusStrip1Progress) & " " & Format(CopyThreadCopySize + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte")
                                    End If

                                    Exit Do
                                End If

                            Loop

                            ' Without a pause, the thread waits for HandBrakeCLI to exit before
                            ' going on.
                            If encodeEndWait = 0 Then
                                prc2.WaitForExit()
                            End If

                        Catch tae As Threading.ThreadAbortException
                            EndSort = 1
                        Catch vExcMsg As Exception
                            BackgroundThred_Copy = Nothing
                            CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
                            Exit Sub
                        Finally
                            ' Kill on a process that has already exited throws, and the error is
                            ' ignored. The process object is released afterwards.
                            Thread.Sleep(20)

                            If prc2 IsNot Nothing Then

                                Try
                                    prc2.Kill()
                                Catch
                                End Try
                                Try
                                    prc2.Close()
                                    prc2.Dispose()
                                    prc2 = Nothing
                                Catch
                                End Try
                            End If

                        End Try
                    Loop While encodeEndWait = 1

                    ButtonOnOff = 0

                End If

Exit6Next:

                ' The file's source size is added after each file, including skipped ones, so the
                ' folder's progress moves past them.
                If ifDir = 1 Then
                    CopyThreadCopySize += FileSize
                End If

            Next

            '空フォルダーも作成する
            If ifDir = 1 Then
                ' Every subfolder, plus the folder itself, is recreated at the target. Their times
                ' are set here, after all files are written, because writing files into a folder
                ' changes its times.
                CreateFolderGet = System.IO.Directory.GetDirectories(LoadPath, "*", IO.SearchOption.AllDirectories)
                CreateFolderCount = CreateFolderGet.Length
                ' LoadPath is appended as the last entry, so CreateFolderSave gets the same length
                ' and the same indexes.
                ReDim Preserve CreateFolderGet(CreateFolderCount)
                CreateFolderGet(CreateFolderCount) = LoadPath
                ReDim CreateFolderSave(CreateFolderCount)

                For x = 0 To CreateFolderGet.Length - 1

                    LoadFileAttributes = System.IO.File.GetAttributes(CreateFolderGet(x))

                    If Doing = 0 OrElse Doing = 1 Then
                        '日付
                        If FileTime1 = 1 Then
                            cp_FileTime1 = System.IO.Directory.GetCreationTime(CreateFolderGet(x))
                        End If
                        If FileTime2 = 1 Then
                            cp_FileTime2 = System.IO.Directory.GetLastWriteTime(CreateFolderGet(x))
                        End If
                        If FileTime3 = 1 Then
                            cp_FileTime3 = System.IO.Directory.GetLastAccessTime(CreateFolderGet(x))
                        End If

                    End If

                    CreateFolderSave(x) = Replace(CreateFolderGet(x), LoadPath, SavePath, 1, -1, CompareMethod.Binary)
                    Module1.FileStream.CreateFolder(CreateFolderSave(x))

                    If System.IO.Directory.Exists(CreateFolderSave(x)) Then

                        If Doing = 0 OrElse Doing = 1 Then
                            '日付
                            If FileTime1 = 1 Then
                                System.IO.Directory.SetCreationTime(CreateFolderSave(x), cp_FileTime1)
                            End If
                            If FileTime2 = 1 Then
                                System.IO.Directory.SetLastWriteTime(CreateFolderSave(x), cp_FileTime2)
                            End If
                            If FileTime3 = 1 Then
                                System.IO.Directory.SetLastAccessTime(CreateFolderSave(x), cp_FileTime3)
                            End If

                        End If
                        ' Attributes are copied for every recreated folder, in every mode, after
                        ' the times.
                        System.IO.File.SetAttributes(CreateFolderSave(x), LoadFileAttributes)

                    End If

                Next

                '(M) if 移動
                If Doing = 1 Then
                    ' The source folders the move emptied go, longest path first, so each one
                    ' before its parent. A folder that still holds a file (skipped, or up to
                    ' date) stays.
                    For Each x In Enumerable.Range(0, CreateFolderGet.Length).OrderByDescending(Function(i) CreateFolderGet(i).Length)
                        If System.IO.Directory.Exists(CreateFolderSave(x)) Then
                            Try
                                System.IO.Directory.Delete(CreateFolderGet(x))
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If

            End If

            ' Reached once every file and folder has been handled. An item whose files were all
            ' skipped still reports succeed.
            BackgroundThred_Copy = Nothing
            CopyThreadEnd_Change("succeed", CopyThreadBoxIndex, CopyThreadListViewItem)

        Catch tae As Threading.ThreadAbortException
            ' Only an abort during a transfer reports breaked. An abort elsewhere leaves EndSort
            ' at 0 and sends no report. SeekStartLng, the offset reached in the current file, goes
            ' into the history when it is above 0.
            If EndSort = 1 Then
                BackgroundThred_Copy = Nothing
                If SeekStartLng > 0 Then
                    CopyThreadEnd_Change("breaked", CopyThreadBoxIndex, CopyThreadListViewItem, SeekStartLng)
                Else
                    CopyThreadEnd_Change("breaked", CopyThreadBoxIndex, CopyThreadListViewItem)
                End If
            End If
        Catch ex As Exception
            ' A source that can't be read, or is gone by its turn, fails the item and the chain
            ' goes on.
            BackgroundThred_Copy = Nothing
            CopyThreadEnd_Change("failed", CopyThreadBoxIndex, CopyThreadListViewItem)
        End Try
    End Sub

    Public Delegate Sub CopyThreadRefresh_DialogCallBack(ByVal Send_BoxIndex As Integer, ByVal Send_confirm As Integer, ByVal Send_Message1 As String, ByVal Send_Message2 As String)

    ''' <summary>
    ''' Asks about an existing target on the UI thread. With confirm 0 it shows Form5 modally, with
    ''' the box index in its Tag and the two path texts, and pauses the animation meanwhile. Confirm
    ''' 1, 2 and 3 answer without asking: overwrite (1), skip (0) and cancel (2). In every case
    ''' GetForm5Check is passed on as the apply-to-the-rest value.
    ''' </summary>
    Public Sub CopyThreadRefresh_Dialog(ByVal Send_BoxIndex As Integer, ByVal Send_confirm As Integer, ByVal Send_Message1 As String, ByVal Send_Message2 As String)
        Try
            If Me.InvokeRequired Then
                Dim d As CopyThreadRefresh_DialogCallBack = New CopyThreadRefresh_DialogCallBack(AddressOf CopyThreadRefresh_Dialog)
                Me.Invoke(d, New Object() {Send_BoxIndex, Send_confirm, Send_Message1, Send_Message2})
            Else
                Dim Retu As Integer
                Dim Retu2 As Integer
                Retu = -1
                Retu2 = -1

                If Send_confirm = 0 Then
                    Form5.Tag = Send_BoxIndex
                    Form5.TextBox1.Text = Send_Message1
                    Form5.TextBox2.Text = Send_Message2
                    AnimeTimer.Enabled = False
                    Form5.ShowDialog(Me)
                    AnimeTimer.Enabled = True
                    Retu = GetForm5Btn
                    Retu2 = GetForm5Check
                    GetForm5Btn = 0
                ElseIf Send_confirm = 1 Then
                    Retu = 1
                    Retu2 = GetForm5Check
                ElseIf Send_confirm = 2 Then
                    Retu = 0
                    Retu2 = GetForm5Check
                ElseIf Send_confirm = 3 Then
                    Retu = 2
                    Retu2 = GetForm5Check
                End If

                ' Both answers are written last, before Invoke returns to the waiting CopyThread.
                GetCopyThreadRefresh_Dialog_Check = Retu2
                GetCopyThreadRefresh_Dialog = Retu

            End If
        Catch
        End Try
    End Sub

    Public Delegate Sub CopyThreadRefresh_StartCallBack()

    ''' <summary>
    ''' Creates the animation timer if there is none and resets it to frame 0, starting it only when
    ''' it is newly made. Each item end disposes the timer, so every item begins a fresh animation.
    ''' </summary>
    Public Sub CopyThreadRefresh_Start()
        Try
            If Me.InvokeRequired Then
                Dim d As CopyThreadRefresh_StartCallBack = New CopyThreadRefresh_StartCallBack(AddressOf CopyThreadRefresh_Start)
                Me.Invoke(d)
            Else
                CheckBox1.Image = My.Resources.anime_start1

                Dim TimerOn As Integer
                TimerOn = 0
                If AnimeTimer Is Nothing Then
                    AnimeTimer = New System.Windows.Forms.Timer
                    AddHandler AnimeTimer.Tick, AddressOf AnimeTimer_Tick
                    AnimeTimer.Interval = 150
                    TimerOn = 1
                End If
                AnimeTimerSort = 0

                If TimerOn = 1 Then
                    AnimeTimer.Enabled = True
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Steps through the frames anime_start2 to anime_start8, one per tick, then wraps back to
    ''' anime_start2. anime_start1 is set by CheckBox1 and by CopyThreadRefresh_Start.
    ''' </summary>
    Private Sub AnimeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        If AnimeTimerSort = 0 Then
            CheckBox1.Image = My.Resources.anime_start2
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 1 Then
            CheckBox1.Image = My.Resources.anime_start3
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 2 Then
            CheckBox1.Image = My.Resources.anime_start4
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 3 Then
            CheckBox1.Image = My.Resources.anime_start5
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 4 Then
            CheckBox1.Image = My.Resources.anime_start6
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 5 Then
            CheckBox1.Image = My.Resources.anime_start7
            AnimeTimerSort += 1
        ElseIf AnimeTimerSort = 6 Then
            CheckBox1.Image = My.Resources.anime_start8
            AnimeTimerSort = 0
        End If

    End Sub

    ''' <summary>
    ''' Each step has its own Try, so a missing timer doesn't stop the rest. AnimeTimer ends as
    ''' Nothing, which the Nothing checks in CheckBox1_CheckedChanged test for.
    ''' </summary>
    Private Sub RemoveAnimeTimer()
        Try
            AnimeTimer.Enabled = False
            AnimeTimer.Stop()
        Catch ex As Exception
        End Try
        Try
            RemoveHandler AnimeTimer.Tick, AddressOf AnimeTimer_Tick
        Catch ex As Exception
        End Try
        Try
            AnimeTimer.Dispose()
            AnimeTimer = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Public Delegate Sub CopyThreadRefresh_ChangeCallBack(ByVal Send_ListViewItem As ListViewItem, ByVal Send_Text1 As String, ByVal Send_Text2 As String)

    ''' <summary>
    ''' Shows progress on the UI thread. The item text is "→" plus StatusStrip2Progress, which the
    ''' worker sets before calling, and each strip is redrawn only when its text has changed. The
    ''' Replace turns the "00byte" that Format gives for 0 into "0byte".
    ''' </summary>
    Public Sub CopyThreadRefresh_Change(ByVal Send_ListViewItem As ListViewItem, ByVal Send_Text1 As String, ByVal Send_Text2 As String)
        Dim Str As String

        Try
            If Me.InvokeRequired Then
                Dim d As CopyThreadRefresh_ChangeCallBack = New CopyThreadRefresh_ChangeCallBack(AddressOf CopyThreadRefresh_Change)
                Me.Invoke(d, New Object() {Send_ListViewItem, Send_Text1, Send_Text2})
            Else

                Send_ListViewItem.Text = "→" & ParStrChange(StatusStrip2Progress)
                Str = Replace(Send_Text1, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                If StatusStrip2Text <> Str Then
                    StatusStrip2Text = Str
                    StatusStrip2_Paint(Nothing, Nothing)
                End If

                Str = Replace(Send_Text2, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                If StatusStrip1Text <> Str Then
                    StatusStrip1Text = Str
                    StatusStrip1_Paint(Nothing, Nothing)
                End If
            End If
        Catch
        End Try
    End Sub

    Public Delegate Sub CopyThreadEnd_ChangeCallBack(ByVal Send_Str As String, ByVal Send_BoxIndex As Integer, ByVal Send_ListViewItem As ListViewItem, ByVal Send_SeekStartLng As Long)

    ''' <summary>
    ''' Applies an item's outcome on the UI thread. Succeed, breaked and skiped2 are logged, removed
    ''' and counted as done. Failed and verifyerr are logged, removed, taken out of the totals and
    ''' shown on the panel's error label. Skiped and canceled stay in the list in red and are taken
    ''' out of the totals. It then decides whether to start the next item or run the end commands.
    ''' </summary>
    Public Sub CopyThreadEnd_Change(ByVal Send_Str As String, ByVal Send_BoxIndex As Integer, ByVal Send_ListViewItem As ListViewItem, Optional ByVal Send_SeekStartLng As Long = 0)
        Dim i As Integer
        Dim i2 As Integer
        Dim ItemSize As Long
        Dim Retu As Integer

        Try
            If Me.InvokeRequired Then
                Dim d As CopyThreadEnd_ChangeCallBack = New CopyThreadEnd_ChangeCallBack(AddressOf CopyThreadEnd_Change)
                Me.Invoke(d, New Object() {Send_Str, Send_BoxIndex, Send_ListViewItem, Send_SeekStartLng})
            Else
                RemoveAnimeTimer()
                ' The size column is read as a number first. If it doesn't convert, the Catch at
                ' the end skips everything after this point: the item stays in the list and no
                ' next item starts.
                ItemSize = CLng(Send_ListViewItem.SubItems.Item(2).Text)

                If Send_Str = "succeed" Then
                    HistoryListAdd(Send_BoxIndex, "成功", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    Send_ListViewItem.Remove()
                    StatusStrip2Progress = 1
                    StatusStrip2Text = Nothing
                    StatusStrip2_Paint(Nothing, Nothing)

                    StatusStrip1Progress = (ItemSize + FilePlusCopyEndAllSize) / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & _
                        "] " & Format(ItemSize + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "failed" Then
                    HistoryListAdd(Send_BoxIndex, "失敗", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    ' The label shows the number of history entries, which is the array's Length
                    ' divided by its 5 rows. It counts every logged outcome, successes included.
                    BoxPanel(Send_BoxIndex).Label_ErrSort.Text = "!  " & CStr(BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory.Length \ 5)
                    BoxPanel(Send_BoxIndex).Label_ErrSort.ForeColor = Color.Red
                    Send_ListViewItem.Remove()
                    FileAddAllCount -= 1
                    FileAddAllSize -= ItemSize

                    StatusStrip1Progress = FilePlusCopyEndAllSize / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount & "/" & FileAddAllCount & _
                        "] " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "breaked" Then
                    If Send_SeekStartLng > 0 Then
                        HistoryListAdd(Send_BoxIndex, "中断", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, "(" & Format(Send_SeekStartLng, "0,0") & ") " & Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    Else
                        HistoryListAdd(Send_BoxIndex, "中断", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    End If
                    Send_ListViewItem.Remove()
                    StatusStrip2Progress = 1
                    StatusStrip2Text = Nothing
                    StatusStrip2_Paint(Nothing, Nothing)

                    StatusStrip1Progress = (ItemSize + FilePlusCopyEndAllSize) / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & _
                        "] " & Format(ItemSize + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "skiped" Then
                    ' The "△" prefix makes StartCopy(1) pass this item over for the rest of the
                    ' run, and StartCopy(0) turns it back into a waiting item.
                    Send_ListViewItem.Text = "△スキップ"
                    Send_ListViewItem.ForeColor = Color.FromArgb(255, 50, 50)
                    FileAddAllCount -= 1
                    FileAddAllSize -= ItemSize

                    StatusStrip1Progress = FilePlusCopyEndAllSize / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount & "/" & FileAddAllCount & _
                        "] " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "skiped2" Then
                    HistoryListAdd(Send_BoxIndex, "差分コピースキップ", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    Send_ListViewItem.Remove()
                    StatusStrip2Progress = 1
                    StatusStrip2Text = Nothing
                    StatusStrip2_Paint(Nothing, Nothing)

                    StatusStrip1Progress = (ItemSize + FilePlusCopyEndAllSize) / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount + 1 & "/" & FileAddAllCount & _
                        "] " & Format(ItemSize + FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "canceled" Then
                    ' A canceled item keeps a text that doesn't start with "△", so the next start
                    ' tries it again.
                    Send_ListViewItem.Text = "□キャンセル"
                    Send_ListViewItem.ForeColor = Color.FromArgb(255, 50, 50)
                    FileAddAllCount -= 1
                    FileAddAllSize -= ItemSize

                    StatusStrip1Progress = FilePlusCopyEndAllSize / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount & "/" & FileAddAllCount & _
                        "] " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)

                ElseIf Send_Str = "verifyerr" Then
                    HistoryListAdd(Send_BoxIndex, "ベリファイエラー", Date.Now.ToString("yyyy/MM/dd HH:mm:ss"), Send_ListViewItem.SubItems.Item(1).Text, Send_ListViewItem.SubItems.Item(2).Text, CStr(BoxPanel(Send_BoxIndex).Label_SavePath.Tag))
                    BoxPanel(Send_BoxIndex).Label_ErrSort.Text = "!  " & CStr(BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory.Length \ 5)
                    BoxPanel(Send_BoxIndex).Label_ErrSort.ForeColor = Color.Red
                    Send_ListViewItem.Remove()
                    FileAddAllCount -= 1
                    FileAddAllSize -= ItemSize

                    StatusStrip1Progress = FilePlusCopyEndAllSize / FileAddAllSize
                    StatusStrip1Text = " [" & FilePlusCopyEndAllCount & "/" & FileAddAllCount & _
                        "] " & Format(FilePlusCopyEndAllSize, "0,0") & "byte / " & Format(FileAddAllSize, "0,0") & "byte"
                    StatusStrip1Text = Replace(StatusStrip1Text, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                    StatusStrip1_Paint(Nothing, Nothing)
                End If

                DriveGaugeChange(Send_BoxIndex)

                Me.Refresh()

                ' canceled ends the chain here and keeps the totals. Otherwise the chain goes on
                ' while any panel with a save path still has an item whose text is set and does
                ' not start with "△". A break while stopped resets the totals instead of
                ' continuing. A break whose clearing has already started the next item through
                ' the start button leaves that one copy thread alone.
                If Send_Str <> "canceled" AndAlso BackgroundThred_Copy Is Nothing Then

                    ' Exit For leaves only the inner loop. Retu stays 1 once any panel has a
                    ' waiting item.
                    Retu = 0
                    For i = 0 To BoxPanel.Length - 1
                        For i2 = 0 To BoxPanel(i).ListView1.Items.Count - 1
                            If BoxPanel(i).Label_SavePath.Tag IsNot Nothing Then
                                If CStr(BoxPanel(i).Label_SavePath.Tag) <> Nothing Then
                                    If BoxPanel(i).ListView1.Items(i2).Text <> "" Then
                                        If Not BoxPanel(i).ListView1.Items(i2).Text Like "△*" Then
                                            Retu = 1
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' A break while running counts the item as done and goes on to the next item.
                    ' While stopped, checking CheckBox1 later starts a fresh run through
                    ' StartCopy(0), because BackgroundThred_Copy is then Nothing.
                    If Retu = 1 AndAlso Send_Str = "breaked" Then
                        If ButtonOn = 1 Then
                            FilePlusCopyEndAllCount += 1
                            FilePlusCopyEndAllSize += ItemSize
                            StartCopy(1)
                        Else
                            FileAddAllCount = 0
                            FileAddAllSize = 0
                            FilePlusCopyEndAllCount = 0
                            FilePlusCopyEndAllSize = 0
                            GetCopyThreadRefresh_Dialog_Check = -1
                        End If
                    ElseIf Retu = 1 Then
                        ' The finished item is added to the done totals before StartCopy(1) runs,
                        ' since the next item's progress figures build on them.
                        FilePlusCopyEndAllCount += 1
                        FilePlusCopyEndAllSize += ItemSize
                        StartCopy(1)
                    Else
                        ' When nothing is left, the totals and the apply-to-the-rest answer are
                        ' reset, and the end commands run on a background thread.
                        FileAddAllCount = 0
                        FileAddAllSize = 0
                        FilePlusCopyEndAllCount = 0
                        FilePlusCopyEndAllSize = 0
                        GetCopyThreadRefresh_Dialog_Check = -1

                        'コマンド実行
                        BackgroundThred_EndCommand = New Thread(AddressOf EndCommandThred)
                        BackgroundThred_EndCommand.IsBackground = True
                        BackgroundThred_EndCommand.Start()
                    End If
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs the end commands in list order. Each entry is split on "|=|" into a first field that
    ''' CBool must read as True, a kind and an argument. A command-line argument is split further on
    ''' "|-|" into a file, its arguments and a bit flag. Sound and interval entries block this
    ''' thread, so later entries wait for them.
    ''' </summary>
    Private Sub EndCommandThred()
        Dim i As Integer
        Dim EndCommandStr As String
        Dim EndCommandStr2() As String
        Dim EndCommandStr3() As String
        Dim ExecutionFile As String
        Dim Player As System.Media.SoundPlayer

        Try
            For i = 0 To EndCommand.Count - 1
                EndCommandStr = EndCommand(i)
                If EndCommandStr <> Nothing Then
                    EndCommandStr2 = Split(EndCommandStr, "|=|")
                    If CBool(EndCommandStr2(0)) = True Then
                        If EndCommandStr2(1) = "コマンドラインの実行" Then
                            EndCommandStr3 = Split(EndCommandStr2(2), "|-|")
                            ' When the third part is "64" and the OS is 64-bit, the file and
                            ' arguments are passed, quoted, to ChainCopy_64bitCommandLine.exe.
                            ' Otherwise they go straight to CommandLineMessage.
                            If EndCommandStr3(2) = "64" Then
                                If System.Environment.Is64BitOperatingSystem Then
                                    CommandLineMessage(Path_prgFolder & "\ChainCopy_64bitCommandLine.exe", 0, """" & EndCommandStr3(0) & """ """ & EndCommandStr3(1) & """", True)
                                Else
                                    CommandLineMessage(EndCommandStr3(0), 0, EndCommandStr3(1), True)
                                End If
                            Else
                                CommandLineMessage(EndCommandStr3(0), 0, EndCommandStr3(1), True)
                            End If

                        ElseIf EndCommandStr2(1) = "デフラグ" Then

                            EndCommandThredRefresh_Change("デフラグはCtrl+Cで中断できます。")

                            ' The defrag argument is lowercased and its commas become spaces
                            ' before DefragMessage gets it, so "C:,D:" becomes "c: d:".
                            ExecutionFile = EndCommandStr2(2)
                            ExecutionFile = LCase(ExecutionFile)
                            ExecutionFile = Replace(ExecutionFile, ",", " ", 1, -1, CompareMethod.Binary)
                            ExecutionFile = Trim(ExecutionFile)
                            DefragMessage(ExecutionFile)

                        ElseIf EndCommandStr2(1) = "Windowsの終了" Then

                            ' The form closes after the shutdown request, on its own thread, which
                            ' also runs FormClosing and writes the ini.
                            ShutdownMessage()
                            Me.Invoke(New MethodInvoker(AddressOf Me.Close))

                        ElseIf EndCommandStr2(1) = "Windowsのスリープ" Then

                            SleepMessage()

                        ElseIf EndCommandStr2(1) = "音を鳴らす" Then

                            Player = New System.Media.SoundPlayer(EndCommandStr2(2))
                            Player.PlaySync()

                            If Player IsNot Nothing Then
                                Player.Stop()
                                Player.Dispose()
                                Player = Nothing
                            End If
                        ElseIf EndCommandStr2(1) = "インターバル" Then
                            ' The interval is in seconds, so "30" sleeps for 30,000 ms.
                            System.Threading.Thread.Sleep(CInt(EndCommandStr2(2)) * 1000)
                        End If
                    End If
                End If
            Next

            BackgroundThred_EndCommand = Nothing

        Catch tae As Threading.ThreadAbortException
            BackgroundThred_EndCommand = Nothing
        Catch ex As Exception
            ' An entry that can't run (a sound file gone, a flag or interval that is no value)
            ' ends the end commands.
            BackgroundThred_EndCommand = Nothing
        End Try
    End Sub

    Public Delegate Sub EndCommandThredRefresh_ChangeCallBack(ByVal Send_Text1 As String)

    ''' <summary>
    ''' Shows an end-command message on StatusStrip2 with a full bar, marshalled to the UI thread
    ''' like the copy reports.
    ''' </summary>
    Public Sub EndCommandThredRefresh_Change(ByVal Send_Text1 As String)

        Try
            If Me.InvokeRequired Then
                Dim d As EndCommandThredRefresh_ChangeCallBack = New EndCommandThredRefresh_ChangeCallBack(AddressOf EndCommandThredRefresh_Change)
                Me.Invoke(d, New Object() {Send_Text1})
            Else

                StatusStrip2Progress = 1
                StatusStrip2Text = Replace(Send_Text1, "00byte", "0byte", 1, -1, CompareMethod.Binary)
                StatusStrip2_Paint(Nothing, Nothing)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Appends one entry to the panel's history, a (4, n) array of outcome, time, name, size and
    ''' save folder. Length \ 5 is the current entry count, and ReDim Preserve may only grow the
    ''' last dimension. With 3 entries, Length is 15 and y is 3, so the array grows to (4, 3) and
    ''' column 3 is filled. The array must already exist with a first dimension of 5.
    ''' </summary>
    Private Sub HistoryListAdd(ByVal Send_BoxIndex As Integer, ByVal Send_progress As String, ByVal Send_Time As String, ByVal Send_FileName As String, ByVal Send_Size As String, ByVal Send_Folder As String)
        Dim y As Integer

        y = BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory.Length \ 5
        ReDim Preserve BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(4, y)

        BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(0, y) = Send_progress
        BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(1, y) = Send_Time
        BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(2, y) = Send_FileName
        BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(3, y) = Send_Size
        BoxPanel(Send_BoxIndex).BoxSetting_ErrHistory(4, y) = Send_Folder

    End Sub

    ''' <summary>
    ''' Draws StatusStrip2 as a filled bar with text. The handler is also called directly with e set
    ''' to Nothing to redraw at once; it then makes its own Graphics and disposes it. The bar's
    ''' width is the inner width times StatusStrip2Progress, so an inner width of 400 at 0.5 fills
    ''' 199 pixels.
    ''' </summary>
    Private Sub StatusStrip2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles StatusStrip2.Paint
        StatusStrip2.SuspendLayout()

        Dim g As Graphics
        Dim frc As StringFormat
        Dim ServiceMsgBoxW As Integer
        Dim ServiceMsgBoxX As Integer
        Dim ServiceMsgBoxY As Integer
        Dim ServiceMsgBoxH As Integer
        Dim sb As SolidBrush

        If e Is Nothing Then
            g = StatusStrip2.CreateGraphics()
        Else
            g = e.Graphics
        End If

        ServiceMsgBoxX = StatusStrip2.GripMargin.Left
        ServiceMsgBoxY = StatusStrip2.GripMargin.Top
        ServiceMsgBoxW = StatusStrip2.Width - StatusStrip2.GripMargin.Horizontal
        ServiceMsgBoxH = StatusStrip2.Height - StatusStrip2.GripMargin.Vertical

        ' The background is cleared first so that a shorter bar or text doesn't leave the old one
        ' showing.
        g.FillRectangle(SystemBrushes.Control, ServiceMsgBoxX + 1, ServiceMsgBoxY + 1, ServiceMsgBoxW - 2, ServiceMsgBoxH - 2)

        sb = New SolidBrush(Color.FromArgb(125, 135, 206, 250))
        g.FillRectangle(sb, ServiceMsgBoxX + 1, ServiceMsgBoxY + 1, CInt((ServiceMsgBoxW - 2) * StatusStrip2Progress), ServiceMsgBoxH - 2)
        sb.Dispose()

        frc = New StringFormat
        frc.Alignment = StringAlignment.Near
        frc.LineAlignment = StringAlignment.Near
        frc.Trimming = StringTrimming.EllipsisCharacter

        ' Text too long for the strip ends in an ellipsis.
        g.DrawString(StatusStrip2Text, StatusStrip2.Font, SystemBrushes.ControlText, ServiceMsgBoxX, ServiceMsgBoxY + 1, frc)
        frc.Dispose()
        If e Is Nothing Then g.Dispose()

        StatusStrip2.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Draws the run totals on StatusStrip1 in the same way as StatusStrip2, including the direct
    ''' call with e set to Nothing.
    ''' </summary>
    Private Sub StatusStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles StatusStrip1.Paint
        StatusStrip1.SuspendLayout()

        Dim g As Graphics
        Dim frc As StringFormat
        Dim ServiceMsgBoxW As Integer
        Dim ServiceMsgBoxX As Integer
        Dim ServiceMsgBoxY As Integer
        Dim ServiceMsgBoxH As Integer
        Dim sb As SolidBrush

        If e Is Nothing Then
            g = StatusStrip1.CreateGraphics()
        Else
            g = e.Graphics
        End If

        ServiceMsgBoxX = StatusStrip1.GripMargin.Left
        ServiceMsgBoxY = StatusStrip1.GripMargin.Top
        ServiceMsgBoxW = StatusStrip1.Width - StatusStrip1.GripMargin.Horizontal
        ServiceMsgBoxH = StatusStrip1.Height - StatusStrip1.GripMargin.Vertical

        g.FillRectangle(SystemBrushes.Control, ServiceMsgBoxX + 1, ServiceMsgBoxY + 1, ServiceMsgBoxW - 2, ServiceMsgBoxH - 2)

        ' A run whose totals fell to 0 (all items skipped, cleared or empty) leaves x / 0: an empty bar.
        If Double.IsNaN(StatusStrip1Progress) OrElse Double.IsInfinity(StatusStrip1Progress) Then StatusStrip1Progress = 0
        sb = New SolidBrush(Color.FromArgb(125, 135, 206, 250))
        g.FillRectangle(sb, ServiceMsgBoxX + 1, ServiceMsgBoxY + 1, CInt((ServiceMsgBoxW - 2) * StatusStrip1Progress), ServiceMsgBoxH - 2)
        sb.Dispose()

        frc = New StringFormat
        frc.Alignment = StringAlignment.Near
        frc.LineAlignment = StringAlignment.Near
        frc.Trimming = StringTrimming.EllipsisCharacter

        g.DrawString(StatusStrip1Text, StatusStrip1.Font, SystemBrushes.ControlText, ServiceMsgBoxX, ServiceMsgBoxY + 1, frc)
        frc.Dispose()
        If e Is Nothing Then g.Dispose()

        StatusStrip1.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Formats a fraction from 0 to 1 as a percentage with one decimal. 0.12345 becomes 123
    ''' thousandths, shown as "12.3%". 0.5 gives 50, which has no decimal point, so ".0" is added
    ''' for "50.0%". CInt rounds halves to even.
    ''' </summary>
    Private Function ParStrChange(ByVal Send_Double As Double) As String
        Dim Retu As Double


        Retu = (CInt(Send_Double * 1000)) / 10
        If CStr(Retu) Like "*.*" Then
            ParStrChange = CStr(Retu) & "%"
        Else
            ParStrChange = CStr(Retu) & ".0%"
        End If
    End Function

End Class
