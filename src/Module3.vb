''' <summary>
''' The box grid on Form1, each box's destination, and the programs the end commands start.
''' </summary>
Module Module3

    ''' <summary>
    ''' Makes Form1.BoxPanel hold BoxXsort × BoxYsort boxes, Tag = index, and lays them out through
    ''' Form1_Resize. Boxes that stay keep their queue, destination and settings; the ones past the
    ''' new count are removed.
    ''' </summary>
    Public Sub BoxPanelMake()
        Dim i As Integer
        Dim OldCount As Integer

        If Form1.BoxPanel IsNot Nothing Then OldCount = Form1.BoxPanel.Length
        For i = BoxXsort * BoxYsort To OldCount - 1
            Form1.Controls.Remove(Form1.BoxPanel(i))
            Form1.BoxPanel(i).Dispose()
        Next
        ReDim Preserve Form1.BoxPanel(BoxXsort * BoxYsort - 1)
        For i = OldCount To BoxXsort * BoxYsort - 1
            Form1.BoxPanel(i) = New UserControl1
            Form1.BoxPanel(i).Tag = i
            Form1.Controls.Add(Form1.BoxPanel(i))
        Next
        Form1.Form1_Resize(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sets a box's destination: the path in Label_SavePath.Tag, the label text (the folder name
    ''' when Send_LabelFolder is 1, else the given text), its icon and the drive gauge.
    ''' </summary>
    Public Sub SavePathChange(ByVal Send_BoxIndex As Integer, ByVal Send_LabelFolder As Integer, ByVal Send_LabelText As String, ByVal Send_SavePath As String)
        With Form1.BoxPanel(Send_BoxIndex)
            .Label_SavePath.Tag = Send_SavePath
            If Send_LabelFolder = 1 Then
                .Label_SavePath.Text = GetFolderName(Send_SavePath)
            Else
                .Label_SavePath.Text = Send_LabelText
            End If
            .PictureBox_Icon.Image = GetFileIcon(Send_SavePath)
            DriveGaugeChange(Send_BoxIndex)
            .Panel1.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The drive gauge of a box: the free fraction of the drive that holds its destination.
    ''' </summary>
    Public Sub DriveGaugeChange(ByVal Send_BoxIndex As Integer)
        Dim zTotalBytes As Long
        Dim zRemainBytes As Long

        With Form1.BoxPanel(Send_BoxIndex)
            Try
                DiskSpaceEx(CStr(.Label_SavePath.Tag), zRemainBytes, zTotalBytes)

                If zTotalBytes > 0 Then
                    ' GaugeSize is the free fraction. Example: 400,000,000,000 free of
                    ' 1,000,000,000,000 gives 0.4 and "600,000MB / 1,000,000MB", where MB is
                    ' 1,000,000 bytes. Any failure hides the gauge with -1.
                    .GaugeSize = zRemainBytes / zTotalBytes
                    .Label_DriveSize.Text = Format((zTotalBytes - zRemainBytes) \ 1000000, "0,0") & "MB / " & Format(zTotalBytes \ 1000000, "0,0") & "MB"
                Else
                    .GaugeSize = -1
                    .Label_DriveSize.Text = Nothing
                End If
            Catch ex As Exception
                .GaugeSize = -1
                .Label_DriveSize.Text = Nothing
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Free bytes (for this user) and total bytes of the drive that holds the path. Throws when the
    ''' path has no drive that can be read.
    ''' </summary>
    Public Sub DiskSpaceEx(ByVal Send_Path As String, ByRef Send_FreeBytes As Long, ByRef Send_TotalBytes As Long)
        Dim Drive As New IO.DriveInfo(IO.Path.GetPathRoot(Send_Path))

        Send_FreeBytes = Drive.AvailableFreeSpace
        Send_TotalBytes = Drive.TotalSize
    End Sub

    ''' <summary>
    ''' Starts the program with the arguments, its console window shown only when the コンソール
    ''' ウィンドウ menu says so (CommandLineShow 1), and waits for it to end when Send_Wait is True.
    ''' A program that can't be started is passed over.
    ''' </summary>
    Public Sub CommandLineMessage(ByVal Send_FileName As String, ByVal Send_WindowStyle As Integer, ByVal Send_Arguments As String, ByVal Send_Wait As Boolean)
        Dim info As New ProcessStartInfo(Send_FileName, Send_Arguments)

        info.UseShellExecute = False
        info.CreateNoWindow = (CommandLineShow = 0)
        info.WindowStyle = CType(Send_WindowStyle, ProcessWindowStyle)
        Try
            Using prc As Process = Process.Start(info)
                If Send_Wait = True Then prc.WaitForExit()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs Windows' defrag on the drives, e.g. "c: d:", in a console of its own that Ctrl+C
    ''' stops, and waits for it.
    ''' </summary>
    Public Sub DefragMessage(ByVal Send_Drives As String)
        Dim info As New ProcessStartInfo("defrag.exe", Send_Drives)

        info.UseShellExecute = False
        Try
            Using prc As Process = Process.Start(info)
                prc.WaitForExit()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Asks Windows to shut down now.
    ''' </summary>
    Public Sub ShutdownMessage()
        CommandLineMessage("shutdown.exe", 0, "/s /t 0", True)
    End Sub

    ''' <summary>
    ''' Puts Windows to sleep.
    ''' </summary>
    Public Sub SleepMessage()
        CommandLineMessage("rundll32.exe", 0, "powrprof.dll,SetSuspendState 0,1,0", True)
    End Sub

End Module
