''' <summary>
''' Edits the video and audio encoding settings of one entry of Form1.BoxPanel, chosen by Me.Tag.
''' Form6_Load copies the stored values into the controls. Button1_Click copies them back and
''' closes, and Button2_Click closes without saving. In automatic mode CommandRefrash rebuilds a
''' command line from the controls into Video_TextBox3; in manual mode that box is editable and the
''' text stays as typed. The change handlers call CommandRefrash only once Form6_Load_On drops to 0,
''' so the order in which Form6_Load sets the controls and clears that flag matters.
''' </summary>
Public Class Form6

  ''' <summary>
  ''' Disposing on close means each opening needs a new Form6 instance; both buttons reach this
  ''' point through Me.Close.
  ''' </summary>
  Private Sub Form6_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Me.Dispose()
  End Sub
  ''' <summary>
  ''' Stays 1 while Form6_Load fills the controls, so the change handlers that test it skip
  ''' CommandRefrash. Video_RadioButton1_CheckedChanged does not test it.
  ''' </summary>
  Private Form6_Load_On As Integer = 1

  ''' <summary>
  ''' Copies the BoxPanel entry picked by Me.Tag into the controls, then rebuilds the command only
  ''' in automatic mode, so a saved manual command is shown unchanged.
  ''' </summary>
  Private Sub Form6_Load(sender As Object, e As EventArgs) Handles Me.Load
    Me.SuspendLayout()
    ' Places the form over the entry's panel on Form1, shifted left by a third of its own width;
    ' for example, a width of 600 moves it 200 pixels left of the panel's screen position.
    Me.Left = Form1.Left + (Form1.BoxPanel(Me.Tag).Left) - (Me.Width * 1 / 3)
    Me.Top = (Form1.BoxPanel(Me.Tag).Top) + Form1.Top - (Me.Height * 1 / 5)
    ' A Command_Select of 1 means manual command text; any other value means automatic.
    If Form1.BoxPanel(Me.Tag).BoxSetting_Video_Command_Select = 1 Then
      Video_RadioButton2.Checked = True
    Else
      Video_RadioButton1.Checked = True
    End If
    Video_TextBox3.Text = Form1.BoxPanel(Me.Tag).BoxSetting_Video_CommandText
    Video_ComboBox1.Text = Form1.BoxPanel(Me.Tag).BoxSetting_Video_Resolution
    Video_ComboBox3.Text = Form1.BoxPanel(Me.Tag).BoxSetting_Video_FrameRate
    Video_TabControl1.SelectedIndex = Form1.BoxPanel(Me.Tag).BoxSetting_Video_Mode_Select
    ' Setting the track bar value in code does not raise Scroll, so the next line fills
    ' Video_TextBox2 directly.
    Video_TrackBar1.Value = Form1.BoxPanel(Me.Tag).BoxSetting_Video_QL
    Video_TextBox2.Text = Form1.BoxPanel(Me.Tag).BoxSetting_Video_QL
    Video_TextBox4.Text = Form1.BoxPanel(Me.Tag).BoxSetting_Video_BitRate
    ' Gives the deinterlace list a selection. The saved index is applied later.
    Video_ComboBox2.SelectedIndex = 0


    Dim index As Integer

    ' Choosing H264(QSV) or H265 here raises RadioButton1_CheckedChanged, which leaves the command
    ' alone while Form6_Load_On is still 1.
    Select Case Form1.BoxPanel(Me.Tag).BoxSetting_Video_encoder
      ' Any encoder label other than these two, including H264 as Button1_Click saves it, selects
      ' RadioButton1.
      Case "H264(QSV)"
        RadioButton2.Checked = True
      Case "H265"
        RadioButton3.Checked = True
      Case Else
        RadioButton1.Checked = True
    End Select

    'この時点でRadioButton1のCheckedChangedイベントハンドラが起動している(x264が選択されている)
    For index = 0 To Video_ComboBox4.Items.Count - 1 Step 1
      If Video_ComboBox4.Items(index).ToString() = Form1.BoxPanel(Me.Tag).BoxSetting_Video_x264Preset Then
        Video_ComboBox4.SelectedIndex = index
        Exit For
      End If
    Next

    For index = 0 To Video_ComboBox5.Items.Count - 1 Step 1
      If Video_ComboBox5.Items(index).ToString() = Form1.BoxPanel(Me.Tag).BoxSetting_Video_x264qsvPreset Then
        Video_ComboBox5.SelectedIndex = index
        Exit For
      End If
    Next

    ' Applied after the presets, so the stored deinterlace choice replaces the index 0 set above.
    Video_ComboBox2.SelectedIndex = Form1.BoxPanel(Me.Tag).BoxSetting_Video_DeIntelace

    VideoAudio_ComboBox1.Text = Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_BitRate
    VideoAudio_ComboBox2.Text = Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_Channel
    VideoAudio_ComboBox3.Text = Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_Frequency

    'パラメータが自動生成式なら
    If Form1.BoxPanel(Me.Tag).BoxSetting_Video_Command_Select = 0 Then
      CommandRefrash()
    End If
    Me.ResumeLayout()
    ' From here on, each control change handler rebuilds the command.
    Form6_Load_On = 0
  End Sub

  ''' <summary>
  ''' Builds the encoder command line from the current controls and writes it into Video_TextBox3.
  ''' Each option is a string that starts with a space, or is Nothing. VB's &amp; operator treats
  ''' Nothing as an empty string, so a dropped option simply vanishes from the fixed-order
  ''' concatenation. &lt;LOADPATH&gt; and &lt;SAVEPATH&gt; stay in the text as literal placeholders.
  ''' </summary>
  Private Sub CommandRefrash()
    Dim result As String

    '映像-----------------------------------------------------------------------------------------------
    '解像度
    Dim str As String
    Dim res() As String
    Try
      str = Video_ComboBox1.Text
      ' For example, 1280x720 splits into " -w 1280 -l 720". Text with no x makes res(1) throw,
      ' and the catch then drops the size options.
      If str = "ソースと同じ" Then
        str = Nothing
      Else
        res = Split(str, "x")
        str = " -w " & res(0) & " -l " & res(1)
      End If
    Catch ex As Exception
      str = Nothing
    End Try

    'フレームレート
    Dim Frame_rate As String
    Try
      Frame_rate = Video_ComboBox3.Text
      ' For example, 30 becomes " -r 30"; the text is not checked for being a number.
      If Frame_rate = "ソースと同じ" Then
        Frame_rate = Nothing
      Else
        Frame_rate = " -r " & Frame_rate
      End If
    Catch ex As Exception
      Frame_rate = Nothing
    End Try

    Dim rate_command As String
    ' Tab 0 means constant quality from the track bar, so a value of 20 gives " -q 20". Any other
    ' tab uses the bitrate text as typed.
    If Video_TabControl1.SelectedIndex = 0 Then
      rate_command = " -q " & Video_TrackBar1.Value
    Else
      rate_command = " -b " & Video_TextBox4.Text
    End If

    Dim encoder_check As String
    If RadioButton2.Checked = True Then
      encoder_check = " -e qsv_h264"
    ElseIf RadioButton3.Checked = True Then
      encoder_check = " -e x265"
    Else
      encoder_check = " -e x264"
    End If

    Dim x264_Preset As String
    ' With no selected item, SelectedItem is Nothing and ToString throws, so the catch leaves no
    ' preset option; an unknown name falls back to medium.
    Try
      x264_Preset = Video_ComboBox4.SelectedItem.ToString()
      Select Case x264_Preset
        Case "UltraFast"
          x264_Preset = " --encoder-preset=ultrafast"
        Case "SuperFast"
          x264_Preset = " --encoder-preset=superfast"
        Case "VeryFast"
          x264_Preset = " --encoder-preset=veryfast"
        Case "Faster"
          x264_Preset = " --encoder-preset=faster"
        Case "Fast"
          x264_Preset = " --encoder-preset=fast"
        Case "Medium"
          x264_Preset = " --encoder-preset=medium"
        Case "Slow"
          x264_Preset = " --encoder-preset=slow"
        Case "Slower"
          x264_Preset = " --encoder-preset=slower"
        Case "VerySlow"
          x264_Preset = " --encoder-preset=veryslow"
        Case "Placebo"
          x264_Preset = " --encoder-preset=placebo"
        Case Else
          x264_Preset = " --encoder-preset=medium"
      End Select
    Catch ex As Exception
      x264_Preset = Nothing
    End Try

    Dim x264qsv_Preset As String
    Try
      ' Uses the same fallbacks as the list above, except that any unmatched name becomes
      ' balanced.
      x264qsv_Preset = Video_ComboBox5.SelectedItem.ToString()
      Select Case x264qsv_Preset
        Case "BestSpeed"
          x264qsv_Preset = " --encoder-preset=speed"
        Case "BestQuality"
          x264qsv_Preset = " --encoder-preset=quality"
        Case Else
          x264qsv_Preset = " --encoder-preset=balanced"
      End Select
    Catch ex As Exception
      x264qsv_Preset = Nothing
    End Try

    Dim Preset_Command As String
    ' The QSV button uses the second preset list, while the H265 and x264 buttons both use the
    ' first, matching the list RadioButton1_CheckedChanged shows.
    If RadioButton2.Checked = True Then
      Preset_Command = x264qsv_Preset
    ElseIf RadioButton3.Checked = True Then
      Preset_Command = x264_Preset
    Else
      Preset_Command = x264_Preset
    End If

    Dim deintelace_command As String
    Try
      ' Any entry other than off is passed inside double quotes with two leading spaces; with no
      ' selection, the catch drops the option.
      deintelace_command = Video_ComboBox2.SelectedItem.ToString()
      If deintelace_command = "off" Then
        deintelace_command = Nothing
      Else
        deintelace_command = "  --deinterlace=""" & deintelace_command & """"
      End If
    Catch ex As Exception
      deintelace_command = Nothing
    End Try

    '音声-----------------------------------------------------------------------------------------------
    '音声-ビットレート
    Dim ac_rate As String
    Try
      ac_rate = VideoAudio_ComboBox1.Text
      ' A bitrate of 0, or an exception while reading it, gives 160. Other text passes through, so
      ' 128 gives " -B 128".
      If ac_rate = "0" Then
        ac_rate = " -B 160"
      Else
        ac_rate = " -B " & ac_rate
      End If
    Catch ex As Exception
      ac_rate = " -B 160"
    End Try

    'チャンネル数
    Dim ac_ch As String
    Try
      ac_ch = VideoAudio_ComboBox2.Text
      ' The same-as-source label drops the option, the stereo and mono labels map to those names,
      ' and any other text is passed as is.
      If ac_ch = "ソースと同じ" Then
        ac_ch = Nothing
      ElseIf ac_ch = "ステレオ" Then
        ac_ch = " -6 stereo"
      ElseIf ac_ch = "モノラル" Then
        ac_ch = " -6 mono"
      Else
        ac_ch = " -6 " & ac_ch
      End If
    Catch ex As Exception
      ac_ch = Nothing
    End Try

    'サンプリング周波数
    Dim ac_f As String
    Try
      ac_f = VideoAudio_ComboBox3.Text
      ' Unlike the channel option, same-as-source here still emits " -R Auto" rather than dropping
      ' the option.
      If ac_f = "ソースと同じ" Then
        ac_f = " -R Auto"
      Else
        ac_f = " -R " & ac_f
      End If
    Catch ex As Exception
      ac_f = " -R Auto"
    End Try

    '------------------------------------------------------------------------------------------------------------

    result = "-i <LOADPATH> -t 1 -o <SAVEPATH> " & " -f mp4 -4 " & " -O" & deintelace_command & str & " --crop 0:0:0:0" & encoder_check & Preset_Command & rate_command & Frame_rate & " -a 1 -E av_aac" & ac_ch & ac_f & ac_rate & " -D 0 --verbose=1"
    ' Assigning Text resets the caret, so its position is saved first and restored afterwards; a
    ' failure to restore it is ignored.
    Dim select_point As Integer = Video_TextBox3.SelectionStart
    Video_TextBox3.Text = result
    Try
      Video_TextBox3.SelectionStart = select_point
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' The numeric box follows the track bar even during load; the command rebuilds only after
  ''' loading ends.
  ''' </summary>
  Private Sub Video_TrackBar1_Scroll(sender As Object, e As EventArgs) Handles Video_TrackBar1.Scroll
    Video_TextBox2.Text = Video_TrackBar1.Value
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  ''' <summary>
  ''' Automatic mode makes the command read-only, enables the setting groups and rebuilds at once.
  ''' Manual mode unlocks the text and disables the groups, keeping whatever command is shown. This
  ''' handler ignores Form6_Load_On.
  ''' </summary>
  Private Sub Video_RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles Video_RadioButton1.CheckedChanged
    If Video_RadioButton1.Checked = True Then
      Video_TextBox3.ReadOnly = True
      Video_GroupBox3.Enabled = True
      VideoAudio_GroupBox1.Enabled = True
      CommandRefrash()
    Else
      Video_TextBox3.ReadOnly = False
      Video_GroupBox3.Enabled = False
      VideoAudio_GroupBox1.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Writes every control back into the same BoxPanel fields Form6_Load reads, then closes; the
  ''' x264 choice is saved as H264.
  ''' </summary>
  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    '設定を反映させる
    If Video_RadioButton2.Checked = True Then
      Form1.BoxPanel(Me.Tag).BoxSetting_Video_Command_Select = 1
    Else
      Form1.BoxPanel(Me.Tag).BoxSetting_Video_Command_Select = 0
    End If
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_CommandText = Video_TextBox3.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_Resolution = Video_ComboBox1.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_FrameRate = Video_ComboBox3.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_Mode_Select = Video_TabControl1.SelectedIndex
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_QL = Video_TrackBar1.Value
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_BitRate = Video_TextBox4.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_DeIntelace = Video_ComboBox2.SelectedIndex

    If RadioButton2.Checked = True Then
      Form1.BoxPanel(Me.Tag).BoxSetting_Video_encoder = "H264(QSV)"
    ElseIf RadioButton3.Checked = True Then
      Form1.BoxPanel(Me.Tag).BoxSetting_Video_encoder = "H265"
    Else
      Form1.BoxPanel(Me.Tag).BoxSetting_Video_encoder = "H264"
    End If

    Form1.BoxPanel(Me.Tag).BoxSetting_Video_x264Preset = Video_ComboBox4.SelectedItem.ToString()
    Form1.BoxPanel(Me.Tag).BoxSetting_Video_x264qsvPreset = Video_ComboBox5.SelectedItem.ToString()

    '---------------------------------------------------------------------
    'Audio
    Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_BitRate = VideoAudio_ComboBox1.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_Channel = VideoAudio_ComboBox2.Text
    Form1.BoxPanel(Me.Tag).BoxSetting_VideoAudio_Frequency = VideoAudio_ComboBox3.Text
    Me.Close()
  End Sub

  ''' <summary>
  ''' Closes without writing anything back, so all edits are discarded.
  ''' </summary>
  Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
    Me.Close()
  End Sub

  Private Sub Video_ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Video_ComboBox4.SelectedIndexChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  ''' <summary>
  ''' TextChanged is handled too, so a typed resolution rebuilds the command on each keystroke, not
  ''' only on a list pick.
  ''' </summary>
  Private Sub Video_ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Video_ComboBox1.SelectedIndexChanged, Video_ComboBox1.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub Video_ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Video_ComboBox3.SelectedIndexChanged, Video_ComboBox3.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub Video_ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Video_ComboBox2.SelectedIndexChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub Video_TextBox4_TextChanged(sender As Object, e As EventArgs) Handles Video_TextBox4.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  ''' <summary>
  ''' Switching tabs changes the rate option between its -q and -b forms.
  ''' </summary>
  Private Sub Video_TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles Video_TabControl1.Selected
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub VideoAudio_ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VideoAudio_ComboBox1.SelectedIndexChanged, VideoAudio_ComboBox1.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub VideoAudio_ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VideoAudio_ComboBox2.SelectedIndexChanged, VideoAudio_ComboBox2.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub VideoAudio_ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VideoAudio_ComboBox3.SelectedIndexChanged, VideoAudio_ComboBox3.TextChanged
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  Private Sub VideoAudio_ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs)
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

  ''' <summary>
  ''' Shared by the three encoder buttons. The button losing its check also raises the event and
  ''' returns early, so one switch rebuilds only once. The button's Text picks which preset list is
  ''' shown.
  ''' </summary>
  Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
    Dim _sender As RadioButton = DirectCast(sender, RadioButton)
    If _sender.Checked = False Then Return

    Select Case _sender.Text
      Case "H264"
        Video_ComboBox4.Visible = True
        Video_ComboBox5.Visible = False
      Case "H264(QSV)"
        Video_ComboBox4.Visible = False
        Video_ComboBox5.Visible = True
      Case "H265"
        Video_ComboBox4.Visible = True
        Video_ComboBox5.Visible = False
    End Select
    If Form6_Load_On = 0 Then
      CommandRefrash()
    End If
  End Sub

End Class
