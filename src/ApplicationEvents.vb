Namespace My

    ''' <summary>
    ''' Start-up, before Form1 loads: paths and screen metrics, then every setting that
    ''' Form1_FormClosing saved in ChainCopy2.ini, read back under the same key. A missing key keeps
    ''' the field's own default.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim i As Integer
            Dim ListNo As String = Nothing
            Dim Str As String

            AppPathGet()
            GetCPUCoreCount()
            Path_prgFolder = AppPath
            Path_System = Environment.SystemDirectory
            Path_Desktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            Path_MyDocuments = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            FormBorderXSize = SystemInformation.HorizontalResizeBorderThickness
            FormBorderYSize = SystemInformation.VerticalResizeBorderThickness
            TitleBarHeight = SystemInformation.CaptionHeight

            ' Loaded before any INI.Read below.
            INI.FileLoad(FolderNameChange(AppPath, "A") & "ChainCopy2.ini")

            Form1.PriorityChange(INI.Read("PRIORITY", ""))
            ' CORECOUNT is read with Nothing as its default, so CoreCountChange is called only
            ' when the key is present.
            Str = INI.Read("CORECOUNT", Nothing)
            If Str IsNot Nothing Then Form1.CoreCountChange(CInt(Str))

            ' ZORDER 1 calls the top-most menu handler and 2 the back-most one, directly and with
            ' no sender or event data; any other value, the default 0 included, leaves the z-order
            ' as it is.
            Select Case INI.Read("ZORDER", "0")
                Case "1"
                    Form1.ToolStripMenuItem_TopMost_Click(Nothing, Nothing)
                Case "2"
                    Form1.ToolStripMenuItem_BackMost_Click(Nothing, Nothing)
            End Select
            ' CommandLineShow 0 makes CommandLineMessage start its programs with CreateNoWindow
            ' set; with no key, the current value goes through CStr and CInt unchanged.
            CommandLineShow = CInt(INI.Read("CONSOLE_WINDOW", CStr(CommandLineShow)))
            ' PerformClick runs the menu item's own Click handling, so the border is set as a
            ' user's click sets it.
            If INI.Read("BORDER", "0") = "1" Then Form1.ToolStripMenuItem_Border.PerformClick()

            Form1.Top = CInt(INI.Read("TOP", CStr(Form1.Top)))
            Form1.Left = CInt(INI.Read("LEFT", CStr(Form1.Left)))
            Form1.Width = CInt(INI.Read("WIDTH", CStr(Form1.Width)))
            Form1.Height = CInt(INI.Read("HEIGHT", CStr(Form1.Height)))

            ' The grid size must be read before BoxPanelMake, which builds BoxXsort × BoxYsort
            ' boxes; for example, 3 and 2 give six boxes, whose keys are read below as [00] to
            ' [05].
            BoxXsort = CInt(INI.Read("BOX_NUMBER_X", CStr(BoxXsort)))
            BoxYsort = CInt(INI.Read("BOX_NUMBER_Y", CStr(BoxYsort)))
            FormOpacity = CInt(INI.Read("FORM_OPACITY", CStr(FormOpacity)))
            UseFastCopy = CInt(INI.Read("USE_FASTCOPY", CStr(UseFastCopy)))
            Speed = CInt(INI.Read("SPEED", CStr(Speed)))

            ' The keys run END_COMMAND00, END_COMMAND01, ... with no gap, as FormClosing writes them.
            Do
                ' ListNo pads to two digits: i = 3 gives END_COMMAND03 and i = 12 gives
                ' END_COMMAND12, with i starting at 0, an Integer's default. The first absent key
                ' ends the list, so with 00, 01 and 03 present only two commands are read.
                If i >= 10 Then
                    ListNo = CStr(i)
                Else
                    ListNo = "0" & CStr(i)
                End If
                Str = INI.Read("END_COMMAND" & ListNo, Nothing)
                If Str Is Nothing Then Exit Do
                EndCommand.Add(Str)
                i += 1
            Loop

            BoxPanelMake()

            ' BoxRead captures the variable ListNo, not its value, so each call uses the number
            ' the loop has just set: for box 5, DOING becomes [05]DOING. The default goes through
            ' CStr, and each assignment converts the returned string to the field's type.
            Dim BoxRead = Function(Key As String, Def As Object) INI.Read("[" & ListNo & "]" & Key, CStr(Def))
            ' i starts again from 0 here, reused after the END_COMMAND loop.
            For i = 0 To Form1.BoxPanel.Length - 1
                If i >= 10 Then
                    ListNo = CStr(i)
                Else
                    ListNo = "0" & CStr(i)
                End If
                With Form1.BoxPanel(i)
                    .ListView1.Columns.Item(0).Width = BoxRead("COLUMNS0_WIDTH", .ListView1.Columns.Item(0).Width)
                    .ListView1.Columns.Item(1).Width = BoxRead("COLUMNS1_WIDTH", .ListView1.Columns.Item(1).Width)
                    .ListView1.Columns.Item(2).Width = BoxRead("COLUMNS2_WIDTH", .ListView1.Columns.Item(2).Width)
                    ' LABEL_FOLDER must be read before SAVEPATH below, because SavePathChange is
                    ' handed the value read here.
                    .BoxSetting_LabelFolder = BoxRead("LABEL_FOLDER", .BoxSetting_LabelFolder)
                    .BoxSetting_FolderList_WIDTH = BoxRead("FOLDERLIST_WIDTH", .BoxSetting_FolderList_WIDTH)
                    .BoxSetting_FolderList_HEIGHT = BoxRead("FOLDERLIST_HEIGHT", .BoxSetting_FolderList_HEIGHT)
                    .BoxSetting_FolderList_ARROWTOP = BoxRead("FOLDERLIST_ARROWTOP", .BoxSetting_FolderList_ARROWTOP)
                    .BoxSetting_Doing = BoxRead("DOING", .BoxSetting_Doing)
                    .BoxSetting_confirm = BoxRead("CONFIRM", .BoxSetting_confirm)
                    .BoxSetting_differential = BoxRead("DIFFERENTIAL", .BoxSetting_differential)
                    .BoxSetting_FileTime1 = BoxRead("FILE_MAKETIME_COPY", .BoxSetting_FileTime1)
                    .BoxSetting_FileTime2 = BoxRead("FILE_UPDATETIME_COPY", .BoxSetting_FileTime2)
                    .BoxSetting_FileTime3 = BoxRead("FILE_ACCESSTIME_COPY", .BoxSetting_FileTime3)
                    .BoxSetting_ReadOnlyCancel = BoxRead("FILE_READONLY_CANCEL", .BoxSetting_ReadOnlyCancel)
                    .BoxSetting_verify = BoxRead("VERIFY", .BoxSetting_verify)
                    .BoxSetting_CapDateCopy_FileTime1 = BoxRead("CAPDATE_MAKETIME_COPY", .BoxSetting_CapDateCopy_FileTime1)
                    .BoxSetting_CapDateCopy_FileTime2 = BoxRead("CAPDATE_UPDATETIME_COPY", .BoxSetting_CapDateCopy_FileTime2)
                    .BoxSetting_CapDateCopy_FileTime3 = BoxRead("CAPDATE_ACCESSTIME_COPY", .BoxSetting_CapDateCopy_FileTime3)
                    .BoxSetting_Video_Command_Select = BoxRead("VIDEO_COMMAND_SELECT", .BoxSetting_Video_Command_Select)
                    .BoxSetting_Video_encoder = BoxRead("VIDEO_ENCODER", .BoxSetting_Video_encoder)
                    .BoxSetting_Video_x264Preset = BoxRead("VIDEO_PRESET", .BoxSetting_Video_x264Preset)
                    .BoxSetting_Video_x264qsvPreset = BoxRead("VIDEO_QSVPRESET", .BoxSetting_Video_x264qsvPreset)
                    .BoxSetting_Video_CommandText = BoxRead("VIDEO_COMMAND", .BoxSetting_Video_CommandText)
                    .BoxSetting_Video_Resolution = BoxRead("VIDEO_RESOLUTION", .BoxSetting_Video_Resolution)
                    .BoxSetting_Video_FrameRate = BoxRead("VIDEO_FRAMERATE", .BoxSetting_Video_FrameRate)
                    .BoxSetting_Video_Mode_Select = BoxRead("VIDEO_MODE_SERECT", .BoxSetting_Video_Mode_Select)
                    .BoxSetting_Video_QL = BoxRead("VIDEO_QL", .BoxSetting_Video_QL)
                    .BoxSetting_Video_BitRate = BoxRead("VIDEO_BITRATE", .BoxSetting_Video_BitRate)
                    .BoxSetting_Video_DeIntelace = BoxRead("VIDEO_DEINTELACE", .BoxSetting_Video_DeIntelace)
                    .BoxSetting_VideoAudio_BitRate = BoxRead("VIDEOAUDIO_BITRATE", .BoxSetting_VideoAudio_BitRate)
                    .BoxSetting_VideoAudio_Channel = BoxRead("VIDEOAUDIO_CHANNEL", .BoxSetting_VideoAudio_Channel)
                    .BoxSetting_VideoAudio_Frequency = BoxRead("VIDEOAUDIO_FREQUENCY", .BoxSetting_VideoAudio_Frequency)
                    ' SAVEPATH defaults to an empty string, and VB compares Nothing as equal to an
                    ' empty string, so a box with no saved destination never reaches
                    ' SavePathChange and keeps none. When there is one, LABEL gives the text
                    ' SavePathChange shows if LABEL_FOLDER is not 1.
                    Str = BoxRead("SAVEPATH", "")
                    If Str <> Nothing Then SavePathChange(i, .BoxSetting_LabelFolder, BoxRead("LABEL", ""), Str)
                End With
            Next
        End Sub

    End Class

End Namespace
