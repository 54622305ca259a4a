' Shared helpers for a Windows Forms program: process priority codes, bringing a form to the
' front, OS and pointer-size detection, millisecond and high-resolution timers with waits,
' application path lookup, file and folder utilities, redraw suspension, and reading a capture
' time from image metadata. State lives in module-level public fields that setup routines such as
' OSGet, GetCPUCoreCount and AppPathGet fill in for other code to read. The nested INI class reads
' settings through INIFileStr after FileLoad, while Write and FileWrite build and save a separate
' list. The waits pump the message loop, so UI events can run during a delay.
Option Explicit On
Module Module1
    '■外部関数
    Private Declare Function GetWindowThreadProcessId Lib "user32" Alias "GetWindowThreadProcessId" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Private Declare Function AttachThreadInput Lib "user32" Alias "AttachThreadInput" (ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" Alias "SetForegroundWindow" (ByVal hWnd As IntPtr) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" Alias "GetForegroundWindow" () As IntPtr
    Private Declare Function SystemParametersInfo Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
    ' The same call for a GET action, which writes the value where lpvParam points.
    Private Declare Function SystemParametersInfoGet Lib "user32" Alias "SystemParametersInfoA" (ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
    Private Const SPI_GETFOREGROUNDLOCKTIMEOUT = &H2000
    Private Const SPI_SETFOREGROUNDLOCKTIMEOUT = &H2001

    Public Declare Sub Sleep Lib "kernel32.dll" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    Public Declare Function QueryPerformanceCounter Lib "kernel32.dll" Alias "QueryPerformanceCounter" (ByRef lpPerformanceCount As Long) As Long
    Public Declare Function QueryPerformanceFrequency Lib "kernel32.dll" Alias "QueryPerformanceFrequency" (ByRef lpFrequency As Long) As Long
    Public Declare Function GetTickCount Lib "kernel32.dll" Alias "GetTickCount" () As Integer

    Public Declare Auto Function SendMessage Lib "User32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Const WM_SETREDRAW = &HB
    Public Const WM_LBUTTONDOWN = &H201
    Public Const WM_LBUTTONUP = &H202
    Public Const MK_LBUTTON = 1
    Public Const WM_RBUTTONDOWN = 516
    Public Const WM_RBUTTONUP = 517
    Public Const MK_RBUTTON = 2
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    '■外部定数
    Public Path_WinTempFolder As String
    Public Path_System As String
    Public Path_Desktop As String
    Public Path_MyDocuments As String
    Public Path_Windows As String
    Public Path_prgFolder As String

    Public DisplayTop As Integer
    Public DisplayLeft As Integer
    Public DisplayHeight As Integer
    Public DisplayWidth As Integer

    Public FormBorderXSize As Integer
    Public FormBorderYSize As Integer
    Public TitleBarHeight As Integer
    Public UseFastCopy As Integer
    Public CommandLineShow As Integer

    '■共有変数
    Public NowOSInt As Integer
    Public NowOSbitInt As Integer
    Public BoxXsort As Integer = 1
    Public BoxYsort As Integer = 3
    Public FormOpacity As Integer = 100
    Public Speed As Integer = 5
    Public AppPath As String
    Public AppFullPath As String
    Public AppExeName As String

    '■共有リスト
    Public EndCommand As New List(Of String)

    '■共有配列
    Public CPUCoreCount As Integer = 1
    Public INIFileStr(255) As String

    '■共有リスト
    Public INIFileStrEnd As New List(Of String)

    ''' <summary>
    ''' Codes 0 to 3 map to Idle, Normal, High and RealTime, and any other code leaves the priority
    ''' as is. The check against CPUGetPriority means a process at BelowNormal reads as 1, so a
    ''' request for 1 returns without moving it to Normal.
    ''' </summary>
    Public Sub CPUSetPriority(ByVal Send_Priority As Integer)
        Dim BeforePriority As Integer

        BeforePriority = CPUGetPriority()

        If BeforePriority = Send_Priority Then Exit Sub

        If Send_Priority = 0 Then
            System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Idle
        ElseIf Send_Priority = 1 Then
            System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal
        ElseIf Send_Priority = 2 Then
            System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.High
        ElseIf Send_Priority = 3 Then
            System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.RealTime
        End If

    End Sub

    ''' <summary>
    ''' Reverse of CPUSetPriority. BelowNormal, AboveNormal and anything else report 1.
    ''' </summary>
    Public Function CPUGetPriority() As Integer

        Dim Ret As Integer
        Dim NowPriority As ProcessPriorityClass

        NowPriority = System.Diagnostics.Process.GetCurrentProcess.PriorityClass

        If NowPriority = ProcessPriorityClass.Idle Then
            Ret = 0
        ElseIf NowPriority = ProcessPriorityClass.Normal Then
            Ret = 1
        ElseIf NowPriority = ProcessPriorityClass.High Then
            Ret = 2
        ElseIf NowPriority = ProcessPriorityClass.RealTime Then
            Ret = 3
        Else
            Ret = 1
        End If

        Return Ret

    End Function

    ''' <summary>
    ''' Joins the form's input thread to the foreground window's thread, zeroes the foreground lock
    ''' timeout, calls SetForegroundWindow, then restores the timeout and detaches. The old timeout
    ''' must be read into pv before it is zeroed, or the restore step would write back zero.
    ''' </summary>
    Public Sub AppActive(ByVal Send_Form As Form)
        Dim handle_active As IntPtr
        Dim handle_form As IntPtr
        Dim tid_active As Integer
        Dim tid_form As Integer
        Dim pv As Integer

        handle_form = Send_Form.Handle
        Send_Form.Activate()

        handle_active = GetForegroundWindow()
        tid_active = GetWindowThreadProcessId(handle_active, Nothing)
        tid_form = GetWindowThreadProcessId(handle_form, Nothing)

        AttachThreadInput(tid_form, tid_active, 1)
        SystemParametersInfoGet(SPI_GETFOREGROUNDLOCKTIMEOUT, 0, pv, 0)
        SystemParametersInfo(SPI_SETFOREGROUNDLOCKTIMEOUT, 0, 0, 0)

        SetForegroundWindow(handle_form)

        SystemParametersInfo(SPI_SETFOREGROUNDLOCKTIMEOUT, 0, pv, 0)
        AttachThreadInput(tid_form, tid_active, 0)

    End Sub

    ''' <summary>
    ''' NT 5.0 gives 1, 5.1 gives 2, 6.0 gives 3, any other 6.x or 7 and above give 4; every other
    ''' platform or version, including 4.x and 5.2, stays 0. NowOSbitInt comes from the pointer size
    ''' of this process, so a 32-bit process reports 32 on any OS.
    ''' </summary>
    Public Sub OSGet()
        With Environment.OSVersion
            Select Case .Platform
                Case PlatformID.Win32Windows
                    NowOSInt = 0

                Case PlatformID.Win32NT
                    NowOSInt = 0
                    With .Version
                        Select Case .Major
                            Case 3
                                NowOSInt = 0
                            Case 4
                                If .Minor = 0 Then
                                    NowOSInt = 0
                                End If
                            Case 5
                                If .Minor = 0 Then
                                    NowOSInt = 1
                                ElseIf .Minor = 1 Then
                                    NowOSInt = 2
                                End If
                            Case 6
                                If .Minor = 0 Then
                                    NowOSInt = 3
                                Else
                                    NowOSInt = 4
                                End If
                            Case Is >= 7
                                NowOSInt = 4
                        End Select
                    End With

                Case PlatformID.Win32S
                    NowOSInt = 0
                Case Else
                    NowOSInt = 0
            End Select
        End With

        If IntPtr.Size = 4 Then
            NowOSbitInt = 32
        ElseIf IntPtr.Size = 8 Then
            NowOSbitInt = 64
        Else
            NowOSbitInt = 64
        End If

    End Sub

    Public Sub GetCPUCoreCount()
        CPUCoreCount = Environment.ProcessorCount
    End Sub

    ''' <summary>
    ''' The / operator divides in Double, so the fraction survives until the product is rounded into
    ''' the Long: 30,000,000 ticks at 10,000,000 per second is 3 seconds, returned as 3000
    ''' milliseconds.
    ''' </summary>
    Public Function CounterLng_High() As Long
        Dim BeforeCount As Long
        Dim Freq As Long
        Dim Ret As Long

        QueryPerformanceFrequency(Freq)
        QueryPerformanceCounter(BeforeCount)

        Ret = (BeforeCount / Freq) * 1000

        Return Ret

    End Function

    Public Function CounterDbl_High() As Double
        Dim BeforeCount As Long
        Dim Freq As Long
        Dim Ret As Double

        QueryPerformanceFrequency(Freq)
        QueryPerformanceCounter(BeforeCount)

        Ret = BeforeCount / Freq

        Return Ret

    End Function

    ''' <summary>
    ''' Waits Send_WaitTime milliseconds of GetTickCount time, sleeping 1 ms and pumping messages on
    ''' each pass so forms stay responsive; any error ends the wait silently.
    ''' </summary>
    Public Sub WaitTime(ByVal Send_WaitTime As Integer)

    '待機する
        Dim BeforeTime As Double
        Dim NowTime As Double
        Dim TargetTime As Double

        On Error GoTo ErrorCatch

        TargetTime = Send_WaitTime
        BeforeTime = GetTickCount()

        Do Until NowTime - BeforeTime >= TargetTime
            System.Threading.Thread.Sleep(1)
            NowTime = GetTickCount()
            Application.DoEvents()
        Loop

ErrorCatch:

    End Sub

    ''' <summary>
    ''' Same loop as WaitTime, but CounterDbl_High reports seconds, so Send_WaitTime is in seconds:
    ''' 0.5 waits half a second.
    ''' </summary>
    Public Sub WaitTime_High(ByVal Send_WaitTime As Double)

        Dim BeforeTime As Double
        Dim NowTime As Double
        Dim TargetTime As Double

        TargetTime = Send_WaitTime
        BeforeTime = CounterDbl_High()

        Do Until NowTime - BeforeTime >= TargetTime
            System.Threading.Thread.Sleep(1)
            NowTime = CounterDbl_High()
            Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' AppFullPath is first built from the assembly name; the running module's file name then
    ''' replaces AppExeName. A name ending in .vshost loses those 7 characters (MyApp.vshost becomes
    ''' MyApp) and AppFullPath is rebuilt; otherwise AppFullPath keeps the assembly-based value. A
    ''' failure reading the module leaves the first values in place.
    ''' </summary>
    Public Sub AppPathGet()

        AppPath = My.Application.Info.DirectoryPath

        AppExeName = My.Application.Info.AssemblyName
        AppFullPath = FolderNameChange(AppPath, "A") & AppExeName & ".exe"

        Dim Temp As String

        Try
            Temp = System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName

            If Temp <> Nothing Then
                AppExeName = IO.Path.GetFileNameWithoutExtension(Temp)
                If AppExeName Like "*.vshost" = True Then
                    AppExeName = Left(AppExeName, Len(AppExeName) - 7)
                    AppFullPath = FolderNameChange(AppPath, "A") & AppExeName & ".exe"
                End If
            End If
        Catch

        End Try

    End Sub

    Public Function FileSizeGet(ByVal Send_FullPath As String) As Long

        Try
            Dim fi As New System.IO.FileInfo(Send_FullPath)
            FileSizeGet = fi.Length

        Catch ex As Exception
            FileSizeGet = -1

        End Try

    End Function

    ''' <summary>
    ''' Formats with group separators, so 1234 gives 1,234. The "0,0" pattern has two digit places,
    ''' so an empty file comes back as "00" and is turned into "0"; a failure gives "-1".
    ''' </summary>
    Public Function FileSizeGetEx(ByVal Send_FullPath As String) As String

        Try
            Dim fi As New System.IO.FileInfo(Send_FullPath)
            FileSizeGetEx = Format(fi.Length, "0,0")

            If FileSizeGetEx = "00" Then
                FileSizeGetEx = "0"
            End If

        Catch ex As Exception
            FileSizeGetEx = "-1"

        End Try

    End Function

    ''' <summary>
    ''' The ANSI call fills the 260-character buffer and returns how many characters it wrote; a
    ''' failed call returns 0, giving an empty string.
    ''' </summary>
    Public Function WindowsFolder() As String
        Dim s As System.String
        Dim l As Integer

        s = New String(" "c, 260)
        l = GetWindowsDirectory(s, s.Length)
        Return s.Substring(0, l)
    End Function

    ''' <summary>
    ''' Returns the last path segment, so C:\Data\Photos gives Photos, but keeps a drive root such
    ''' as C:\ whole, where GetFileName would return an empty string. An error leaves the input
    ''' unchanged.
    ''' </summary>
    Public Function GetFolderName(ByVal Send_FullPath As String) As String

        Dim Ret As String = Send_FullPath

        Try
            If Send_FullPath Like "?:\" = False Then
                Ret = IO.Path.GetFileName(Send_FullPath)
            End If
        Catch

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Returns the folder with a trailing separator added when missing and never appends
    ''' Send_FileName, which only has to be non-empty; callers pass "A" and add the real name
    ''' themselves. Any backslash in the path selects \, otherwise /: C:\Temp gives C:\Temp\,
    ''' data/sub gives data/sub/. An empty folder returns Nothing, an empty file name returns the
    ''' folder untouched.
    ''' </summary>
    Public Function FolderNameChange(ByVal Send_FolderPath As String, ByVal Send_FileName As String) As String

        If Send_FolderPath = Nothing Then
            FolderNameChange = Nothing
        ElseIf Send_FileName = Nothing Then
            FolderNameChange = Send_FolderPath
        Else
            If InStr(Send_FolderPath, "\") <> 0 Then
                If Right(Send_FolderPath, 1) = "\" Then
                    FolderNameChange = Send_FolderPath
                Else
                    FolderNameChange = Send_FolderPath & "\"
                End If
            Else
                If Right(Send_FolderPath, 1) = "/" Then
                    FolderNameChange = Send_FolderPath
                Else
                    FolderNameChange = Send_FolderPath & "/"
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Undoes RefreshStop in reverse order, turning redraw back on before layout resumes. Pair each
    ''' RefreshStop with this call, or the control stays unpainted. Errors such as a disposed
    ''' control are ignored.
    ''' </summary>
    Public Sub RefreshStart(ByVal Send_Object As Control)
        '再開
        Try
            SendMessage(Send_Object.Handle, WM_SETREDRAW, 1, 0)
            Send_Object.ResumeLayout()

        Catch
        End Try
    End Sub

    Public Sub RefreshStop(ByVal Send_Object As Control)
        '描画中止
        Try
            Send_Object.SuspendLayout()
            SendMessage(Send_Object.Handle, WM_SETREDRAW, 0, 0)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Collects every ASCII text item among the four tag ids and parses the last one found. Only
    ''' the first two colons become slashes, turning YYYY:MM:DD hh:mm:ss into YYYY/MM/DD hh:mm:ss
    ''' for Date.Parse. With no matching item the default Date is returned; an unreadable image or
    ''' rejected text throws to the caller.
    ''' </summary>
    Public Function CapTimeGet(ByVal Send_FileFullPath As String) As Date
        Dim bmp As Bitmap
        Dim WorkPropertyItem As System.Drawing.Imaging.PropertyItem
        Dim WorkString As String

        Dim Temp_CapTime As New List(Of String)

        bmp = New Bitmap(Send_FileFullPath)

        For Each WorkPropertyItem In bmp.PropertyItems
            '取得した画像のExifデータから“撮影日時”を確認し、該当するデータが存在した場合は値をバイト型配列から文字列に変換し、取得したデータの解析を行う
            If (WorkPropertyItem.Id = 305 Or WorkPropertyItem.Id = 306 Or WorkPropertyItem.Id = 36867 Or WorkPropertyItem.Id = 36868) AndAlso WorkPropertyItem.Type = 2 Then
                WorkString = System.Text.Encoding.ASCII.GetString(WorkPropertyItem.Value)
                ' The stored text ends with null bytes, which must go before parsing.
                WorkString = WorkString.Trim(ControlChars.NullChar)
                Temp_CapTime.Add(WorkString)
            End If
        Next
        bmp.Dispose()

        If Temp_CapTime.Count > 0 Then
            CapTimeGet = Date.Parse(Replace(Temp_CapTime(Temp_CapTime.Count - 1), ":", "/", 1, 2))
        End If

    End Function

    ''' <summary>
    ''' Reading uses INIFileStr, 256 lines and more as the file needs. Writing builds the separate
    ''' INIFileStrEnd list, so Write does not change what Read returns.
    ''' </summary>
    Public Class INI
        ''' <summary>
        ''' Fills INIFileStr from index 0. A missing file returns without touching the array, and
        ''' slots after the last line read keep what they held before.
        ''' </summary>
        Public Shared Sub FileLoad(ByVal Send_FullPath As String)

        'INIファイルを読み込む

            Dim i As Integer

            If IO.File.Exists(Send_FullPath) = False Then Exit Sub

            ' Code page 932 (Shift_JIS). INIFileStr grows past its 256 lines when the file is longer.
            Dim reader As New System.IO.StreamReader(Send_FullPath, System.Text.Encoding.GetEncoding(932))
            Do While reader.Peek() > -1
                If i > UBound(INIFileStr) Then ReDim Preserve INIFileStr(i)
                INIFileStr(i) = reader.ReadLine()
                i = i + 1
            Loop
            reader.Close()
        End Sub

        ''' <summary>
        ''' Returns the text after the first = of the first line starting with the key plus =, or
        ''' Send_InitializeDataStr when none does. For the line Speed=5, Read("Speed", "1") gives
        ''' "5"; appending = stops Speed from matching SpeedMax=9.
        ''' </summary>
        Public Shared Function Read(ByVal Send_ReadSection As String, ByVal Send_InitializeDataStr As String) As String

        '読み込みたい項目のデータを返す

            Dim Temp_ReadSection As String

            Dim v As Integer
            Dim OtherTemp As String

            Dim y As Integer

            Read = Send_InitializeDataStr
            Temp_ReadSection = Send_ReadSection & "="

            y = Len(Temp_ReadSection)

            For v = 0 To UBound(INIFileStr)
                OtherTemp = INIFileStr(v)
                If OtherTemp <> Nothing Then
                    If Left(OtherTemp, y) = Temp_ReadSection Then
                        Read = Mid(OtherTemp, InStr(OtherTemp, "=") + 1)
                        Exit For
                    End If
                End If
            Next v

        End Function

        ''' <summary>
        ''' Overwrites the file with INIFileStrEnd in the order Write added entries. The list is not
        ''' cleared, so a later call writes earlier entries again. Errors end the routine without
        ''' reporting.
        ''' </summary>
        Public Shared Sub FileWrite(ByVal Send_FullPath As String)
            Dim Sort As Integer
            Dim MaxSort As Integer

            On Error GoTo ErrorCatch

            Dim writer As New System.IO.StreamWriter(Send_FullPath, False, System.Text.Encoding.GetEncoding(932))

            MaxSort = INIFileStrEnd.Count - 1

            For Sort = 0 To MaxSort
                writer.WriteLine(INIFileStrEnd(Sort))
            Next Sort

            writer.Close()

ErrorCatch:
            On Error GoTo 0
        End Sub

        ''' <summary>
        ''' The value comes before the key in the argument list. Writing a key twice queues two
        ''' lines, and Read on the reloaded file returns the first.
        ''' </summary>
        Public Shared Sub Write(ByVal Send_WriteDataStr As String, ByVal Send_WriteSection As String)

        '新しいリストにデータを書き込む

            INIFileStrEnd.Add(Send_WriteSection & "=" & Send_WriteDataStr)

        End Sub

    End Class

    Public Class FileStream

        ''' <summary>
        ''' Deletes one file if present; errors such as a locked file are ignored.
        ''' </summary>
        Public Shared Sub KillFile(ByVal Send_FullPath As String)

        '引数のファイルを削除

            If System.IO.File.Exists(Send_FullPath) = False Then Exit Sub

            On Error GoTo ErrorCatch

            System.IO.File.Delete(Send_FullPath)

ErrorCatch:     '(エラー識別用ラベル)
            On Error GoTo 0
        End Sub

        ''' <summary>
        ''' CreateDirectory also creates missing parent folders; errors are ignored.
        ''' </summary>
        Public Shared Sub CreateFolder(ByVal Send_FullPath As String)

            If IO.Directory.Exists(Send_FullPath) = True Then Exit Sub

            On Error GoTo ErrorCatch

            IO.Directory.CreateDirectory(Send_FullPath)

ErrorCatch:
            On Error GoTo 0

        End Sub

        ''' <summary>
        ''' Deletes the folder and everything under it; errors are ignored, so a partly deleted tree
        ''' can remain.
        ''' </summary>
        Public Shared Sub KillFolder(ByVal Send_FullPath As String)

        '引数のフォルダーを削除

            If IO.Directory.Exists(Send_FullPath) = False Then Exit Sub

            On Error GoTo ErrorCatch

            IO.Directory.Delete(Send_FullPath, True)

ErrorCatch:
            On Error GoTo 0

        End Sub

    End Class

End Module
