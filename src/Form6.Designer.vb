<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
    Me.Video_GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.VideoAudio_GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.VideoAudio_Label6 = New System.Windows.Forms.Label()
    Me.VideoAudio_Label5 = New System.Windows.Forms.Label()
    Me.VideoAudio_Label3 = New System.Windows.Forms.Label()
    Me.VideoAudio_ComboBox3 = New System.Windows.Forms.ComboBox()
    Me.VideoAudio_Label2 = New System.Windows.Forms.Label()
    Me.VideoAudio_Label1 = New System.Windows.Forms.Label()
    Me.VideoAudio_ComboBox2 = New System.Windows.Forms.ComboBox()
    Me.VideoAudio_ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.Video_GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.Video_ComboBox5 = New System.Windows.Forms.ComboBox()
    Me.RadioButton3 = New System.Windows.Forms.RadioButton()
    Me.RadioButton1 = New System.Windows.Forms.RadioButton()
    Me.RadioButton2 = New System.Windows.Forms.RadioButton()
    Me.Video_Label6 = New System.Windows.Forms.Label()
    Me.Video_ComboBox4 = New System.Windows.Forms.ComboBox()
    Me.Video_TabControl1 = New System.Windows.Forms.TabControl()
    Me.Video_TabPage1 = New System.Windows.Forms.TabPage()
    Me.Video_GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Video_TrackBar1 = New System.Windows.Forms.TrackBar()
    Me.Video_TextBox2 = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Video_TabPage2 = New System.Windows.Forms.TabPage()
    Me.Video_GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.Video_Label5 = New System.Windows.Forms.Label()
    Me.Video_TextBox4 = New System.Windows.Forms.TextBox()
    Me.Video_Label4 = New System.Windows.Forms.Label()
    Me.Video_Label3 = New System.Windows.Forms.Label()
    Me.Video_Label2 = New System.Windows.Forms.Label()
    Me.Video_ComboBox3 = New System.Windows.Forms.ComboBox()
    Me.Video_ComboBox1 = New System.Windows.Forms.ComboBox()
    Me.Video_ComboBox2 = New System.Windows.Forms.ComboBox()
    Me.Video_RadioButton2 = New System.Windows.Forms.RadioButton()
    Me.Video_RadioButton1 = New System.Windows.Forms.RadioButton()
    Me.Video_TextBox3 = New System.Windows.Forms.TextBox()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.Video_GroupBox1.SuspendLayout()
    Me.VideoAudio_GroupBox1.SuspendLayout()
    Me.Video_GroupBox3.SuspendLayout()
    Me.Video_TabControl1.SuspendLayout()
    Me.Video_TabPage1.SuspendLayout()
    Me.Video_GroupBox2.SuspendLayout()
    CType(Me.Video_TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Video_TabPage2.SuspendLayout()
    Me.Video_GroupBox4.SuspendLayout()
    Me.SuspendLayout()
    '
    'Video_GroupBox1
    '
    Me.Video_GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_GroupBox1.Controls.Add(Me.VideoAudio_GroupBox1)
    Me.Video_GroupBox1.Controls.Add(Me.Video_GroupBox3)
    Me.Video_GroupBox1.Controls.Add(Me.Video_RadioButton2)
    Me.Video_GroupBox1.Controls.Add(Me.Video_RadioButton1)
    Me.Video_GroupBox1.Controls.Add(Me.Video_TextBox3)
    Me.Video_GroupBox1.Location = New System.Drawing.Point(9, 7)
    Me.Video_GroupBox1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox1.Name = "Video_GroupBox1"
    Me.Video_GroupBox1.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox1.Size = New System.Drawing.Size(573, 467)
    Me.Video_GroupBox1.TabIndex = 1
    Me.Video_GroupBox1.TabStop = False
    Me.Video_GroupBox1.Text = "動画ファイル→mp4ファイル"
    '
    'VideoAudio_GroupBox1
    '
    Me.VideoAudio_GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_Label6)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_Label5)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_Label3)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_ComboBox3)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_Label2)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_Label1)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_ComboBox2)
    Me.VideoAudio_GroupBox1.Controls.Add(Me.VideoAudio_ComboBox1)
    Me.VideoAudio_GroupBox1.Location = New System.Drawing.Point(9, 366)
    Me.VideoAudio_GroupBox1.Margin = New System.Windows.Forms.Padding(4)
    Me.VideoAudio_GroupBox1.Name = "VideoAudio_GroupBox1"
    Me.VideoAudio_GroupBox1.Padding = New System.Windows.Forms.Padding(4)
    Me.VideoAudio_GroupBox1.Size = New System.Drawing.Size(555, 92)
    Me.VideoAudio_GroupBox1.TabIndex = 11
    Me.VideoAudio_GroupBox1.TabStop = False
    Me.VideoAudio_GroupBox1.Text = "音声(ACC)"
    '
    'VideoAudio_Label6
    '
    Me.VideoAudio_Label6.AutoSize = True
    Me.VideoAudio_Label6.Location = New System.Drawing.Point(280, 61)
    Me.VideoAudio_Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.VideoAudio_Label6.Name = "VideoAudio_Label6"
    Me.VideoAudio_Label6.Size = New System.Drawing.Size(35, 17)
    Me.VideoAudio_Label6.TabIndex = 19
    Me.VideoAudio_Label6.Text = "kHz"
    '
    'VideoAudio_Label5
    '
    Me.VideoAudio_Label5.AutoSize = True
    Me.VideoAudio_Label5.Location = New System.Drawing.Point(200, 24)
    Me.VideoAudio_Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.VideoAudio_Label5.Name = "VideoAudio_Label5"
    Me.VideoAudio_Label5.Size = New System.Drawing.Size(42, 17)
    Me.VideoAudio_Label5.TabIndex = 18
    Me.VideoAudio_Label5.Text = "Kbps"
    '
    'VideoAudio_Label3
    '
    Me.VideoAudio_Label3.AutoSize = True
    Me.VideoAudio_Label3.Location = New System.Drawing.Point(10, 61)
    Me.VideoAudio_Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.VideoAudio_Label3.Name = "VideoAudio_Label3"
    Me.VideoAudio_Label3.Size = New System.Drawing.Size(135, 17)
    Me.VideoAudio_Label3.TabIndex = 15
    Me.VideoAudio_Label3.Text = "サンプリング周波数"
    '
    'VideoAudio_ComboBox3
    '
    Me.VideoAudio_ComboBox3.FormattingEnabled = True
    Me.VideoAudio_ComboBox3.Items.AddRange(New Object() {"ソースと同じ", "48", "44.1", "32", "22.05"})
    Me.VideoAudio_ComboBox3.Location = New System.Drawing.Point(158, 55)
    Me.VideoAudio_ComboBox3.Margin = New System.Windows.Forms.Padding(4)
    Me.VideoAudio_ComboBox3.Name = "VideoAudio_ComboBox3"
    Me.VideoAudio_ComboBox3.Size = New System.Drawing.Size(116, 25)
    Me.VideoAudio_ComboBox3.TabIndex = 14
    Me.VideoAudio_ComboBox3.Text = "ソースと同じ"
    '
    'VideoAudio_Label2
    '
    Me.VideoAudio_Label2.AutoSize = True
    Me.VideoAudio_Label2.Location = New System.Drawing.Point(254, 24)
    Me.VideoAudio_Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.VideoAudio_Label2.Name = "VideoAudio_Label2"
    Me.VideoAudio_Label2.Size = New System.Drawing.Size(90, 17)
    Me.VideoAudio_Label2.TabIndex = 13
    Me.VideoAudio_Label2.Text = "チャンネル数"
    '
    'VideoAudio_Label1
    '
    Me.VideoAudio_Label1.AutoSize = True
    Me.VideoAudio_Label1.Location = New System.Drawing.Point(10, 24)
    Me.VideoAudio_Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.VideoAudio_Label1.Name = "VideoAudio_Label1"
    Me.VideoAudio_Label1.Size = New System.Drawing.Size(81, 17)
    Me.VideoAudio_Label1.TabIndex = 12
    Me.VideoAudio_Label1.Text = "ビットレート"
    '
    'VideoAudio_ComboBox2
    '
    Me.VideoAudio_ComboBox2.FormattingEnabled = True
    Me.VideoAudio_ComboBox2.Items.AddRange(New Object() {"ソースと同じ", "ステレオ", "モノラル"})
    Me.VideoAudio_ComboBox2.Location = New System.Drawing.Point(352, 18)
    Me.VideoAudio_ComboBox2.Margin = New System.Windows.Forms.Padding(4)
    Me.VideoAudio_ComboBox2.Name = "VideoAudio_ComboBox2"
    Me.VideoAudio_ComboBox2.Size = New System.Drawing.Size(136, 25)
    Me.VideoAudio_ComboBox2.TabIndex = 11
    Me.VideoAudio_ComboBox2.Text = "ソースと同じ"
    '
    'VideoAudio_ComboBox1
    '
    Me.VideoAudio_ComboBox1.FormattingEnabled = True
    Me.VideoAudio_ComboBox1.Items.AddRange(New Object() {"ソースと同じ", "320", "256", "224", "192", "160", "128", "112", "96", "80", "64"})
    Me.VideoAudio_ComboBox1.Location = New System.Drawing.Point(99, 18)
    Me.VideoAudio_ComboBox1.Margin = New System.Windows.Forms.Padding(4)
    Me.VideoAudio_ComboBox1.Name = "VideoAudio_ComboBox1"
    Me.VideoAudio_ComboBox1.Size = New System.Drawing.Size(94, 25)
    Me.VideoAudio_ComboBox1.TabIndex = 10
    Me.VideoAudio_ComboBox1.Text = "160"
    '
    'Video_GroupBox3
    '
    Me.Video_GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_GroupBox3.Controls.Add(Me.Video_ComboBox5)
    Me.Video_GroupBox3.Controls.Add(Me.RadioButton3)
    Me.Video_GroupBox3.Controls.Add(Me.RadioButton1)
    Me.Video_GroupBox3.Controls.Add(Me.RadioButton2)
    Me.Video_GroupBox3.Controls.Add(Me.Video_Label6)
    Me.Video_GroupBox3.Controls.Add(Me.Video_ComboBox4)
    Me.Video_GroupBox3.Controls.Add(Me.Video_TabControl1)
    Me.Video_GroupBox3.Controls.Add(Me.Video_Label4)
    Me.Video_GroupBox3.Controls.Add(Me.Video_Label3)
    Me.Video_GroupBox3.Controls.Add(Me.Video_Label2)
    Me.Video_GroupBox3.Controls.Add(Me.Video_ComboBox3)
    Me.Video_GroupBox3.Controls.Add(Me.Video_ComboBox1)
    Me.Video_GroupBox3.Controls.Add(Me.Video_ComboBox2)
    Me.Video_GroupBox3.Location = New System.Drawing.Point(9, 83)
    Me.Video_GroupBox3.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox3.Name = "Video_GroupBox3"
    Me.Video_GroupBox3.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox3.Size = New System.Drawing.Size(555, 279)
    Me.Video_GroupBox3.TabIndex = 10
    Me.Video_GroupBox3.TabStop = False
    Me.Video_GroupBox3.Text = "映像"
    '
    'Video_ComboBox5
    '
    Me.Video_ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.Video_ComboBox5.FormattingEnabled = True
    Me.Video_ComboBox5.Items.AddRange(New Object() {"BestSpeed", "Balanced", "BestQuality"})
    Me.Video_ComboBox5.Location = New System.Drawing.Point(87, 215)
    Me.Video_ComboBox5.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_ComboBox5.Name = "Video_ComboBox5"
    Me.Video_ComboBox5.Size = New System.Drawing.Size(146, 25)
    Me.Video_ComboBox5.TabIndex = 17
    Me.Video_ComboBox5.Visible = False
    '
    'RadioButton3
    '
    Me.RadioButton3.AutoSize = True
    Me.RadioButton3.Location = New System.Drawing.Point(206, 26)
    Me.RadioButton3.Margin = New System.Windows.Forms.Padding(4)
    Me.RadioButton3.Name = "RadioButton3"
    Me.RadioButton3.Size = New System.Drawing.Size(67, 21)
    Me.RadioButton3.TabIndex = 16
    Me.RadioButton3.Text = "H265"
    Me.RadioButton3.UseVisualStyleBackColor = True
    '
    'RadioButton1
    '
    Me.RadioButton1.AutoSize = True
    Me.RadioButton1.Checked = True
    Me.RadioButton1.Location = New System.Drawing.Point(13, 25)
    Me.RadioButton1.Margin = New System.Windows.Forms.Padding(4)
    Me.RadioButton1.Name = "RadioButton1"
    Me.RadioButton1.Size = New System.Drawing.Size(67, 21)
    Me.RadioButton1.TabIndex = 15
    Me.RadioButton1.TabStop = True
    Me.RadioButton1.Text = "H264"
    Me.RadioButton1.UseVisualStyleBackColor = True
    '
    'RadioButton2
    '
    Me.RadioButton2.AutoSize = True
    Me.RadioButton2.Location = New System.Drawing.Point(88, 26)
    Me.RadioButton2.Margin = New System.Windows.Forms.Padding(4)
    Me.RadioButton2.Name = "RadioButton2"
    Me.RadioButton2.Size = New System.Drawing.Size(110, 21)
    Me.RadioButton2.TabIndex = 14
    Me.RadioButton2.Text = "H264(QSV)"
    Me.RadioButton2.UseVisualStyleBackColor = True
    '
    'Video_Label6
    '
    Me.Video_Label6.AutoSize = True
    Me.Video_Label6.Location = New System.Drawing.Point(13, 221)
    Me.Video_Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Video_Label6.Name = "Video_Label6"
    Me.Video_Label6.Size = New System.Drawing.Size(60, 17)
    Me.Video_Label6.TabIndex = 13
    Me.Video_Label6.Text = "スピード"
    '
    'Video_ComboBox4
    '
    Me.Video_ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.Video_ComboBox4.FormattingEnabled = True
    Me.Video_ComboBox4.Items.AddRange(New Object() {"UltraFast", "SuperFast", "VeryFast", "Faster", "Fast", "Medium", "Slow", "Slower", "VerySlow", "Placebo"})
    Me.Video_ComboBox4.Location = New System.Drawing.Point(87, 215)
    Me.Video_ComboBox4.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_ComboBox4.Name = "Video_ComboBox4"
    Me.Video_ComboBox4.Size = New System.Drawing.Size(146, 25)
    Me.Video_ComboBox4.TabIndex = 12
    '
    'Video_TabControl1
    '
    Me.Video_TabControl1.Controls.Add(Me.Video_TabPage1)
    Me.Video_TabControl1.Controls.Add(Me.Video_TabPage2)
    Me.Video_TabControl1.Location = New System.Drawing.Point(7, 89)
    Me.Video_TabControl1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TabControl1.Name = "Video_TabControl1"
    Me.Video_TabControl1.SelectedIndex = 0
    Me.Video_TabControl1.Size = New System.Drawing.Size(540, 113)
    Me.Video_TabControl1.TabIndex = 11
    '
    'Video_TabPage1
    '
    Me.Video_TabPage1.Controls.Add(Me.Video_GroupBox2)
    Me.Video_TabPage1.Location = New System.Drawing.Point(4, 27)
    Me.Video_TabPage1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TabPage1.Name = "Video_TabPage1"
    Me.Video_TabPage1.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_TabPage1.Size = New System.Drawing.Size(532, 82)
    Me.Video_TabPage1.TabIndex = 0
    Me.Video_TabPage1.Text = "Quality Level"
    Me.Video_TabPage1.UseVisualStyleBackColor = True
    '
    'Video_GroupBox2
    '
    Me.Video_GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_GroupBox2.Controls.Add(Me.Video_TrackBar1)
    Me.Video_GroupBox2.Controls.Add(Me.Video_TextBox2)
    Me.Video_GroupBox2.Controls.Add(Me.Label2)
    Me.Video_GroupBox2.Controls.Add(Me.Label1)
    Me.Video_GroupBox2.Location = New System.Drawing.Point(3, 1)
    Me.Video_GroupBox2.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox2.Name = "Video_GroupBox2"
    Me.Video_GroupBox2.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox2.Size = New System.Drawing.Size(518, 71)
    Me.Video_GroupBox2.TabIndex = 4
    Me.Video_GroupBox2.TabStop = False
    Me.Video_GroupBox2.Text = "圧縮レベル"
    '
    'Video_TrackBar1
    '
    Me.Video_TrackBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_TrackBar1.AutoSize = False
    Me.Video_TrackBar1.BackColor = System.Drawing.SystemColors.Window
    Me.Video_TrackBar1.Location = New System.Drawing.Point(73, 24)
    Me.Video_TrackBar1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TrackBar1.Maximum = 51
    Me.Video_TrackBar1.Name = "Video_TrackBar1"
    Me.Video_TrackBar1.Size = New System.Drawing.Size(316, 37)
    Me.Video_TrackBar1.TabIndex = 3
    Me.Video_TrackBar1.TickFrequency = 10
    Me.Video_TrackBar1.Value = 24
    '
    'Video_TextBox2
    '
    Me.Video_TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_TextBox2.Location = New System.Drawing.Point(462, 24)
    Me.Video_TextBox2.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TextBox2.Name = "Video_TextBox2"
    Me.Video_TextBox2.Size = New System.Drawing.Size(37, 24)
    Me.Video_TextBox2.TabIndex = 4
    Me.Video_TextBox2.Text = "24"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(388, 31)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(59, 17)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "低画質"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(7, 31)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(59, 17)
    Me.Label1.TabIndex = 5
    Me.Label1.Text = "高画質"
    '
    'Video_TabPage2
    '
    Me.Video_TabPage2.Controls.Add(Me.Video_GroupBox4)
    Me.Video_TabPage2.Location = New System.Drawing.Point(4, 27)
    Me.Video_TabPage2.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TabPage2.Name = "Video_TabPage2"
    Me.Video_TabPage2.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_TabPage2.Size = New System.Drawing.Size(532, 82)
    Me.Video_TabPage2.TabIndex = 1
    Me.Video_TabPage2.Text = "Avg Bitrate"
    Me.Video_TabPage2.UseVisualStyleBackColor = True
    '
    'Video_GroupBox4
    '
    Me.Video_GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_GroupBox4.Controls.Add(Me.Video_Label5)
    Me.Video_GroupBox4.Controls.Add(Me.Video_TextBox4)
    Me.Video_GroupBox4.Location = New System.Drawing.Point(3, 1)
    Me.Video_GroupBox4.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox4.Name = "Video_GroupBox4"
    Me.Video_GroupBox4.Padding = New System.Windows.Forms.Padding(4)
    Me.Video_GroupBox4.Size = New System.Drawing.Size(518, 71)
    Me.Video_GroupBox4.TabIndex = 5
    Me.Video_GroupBox4.TabStop = False
    Me.Video_GroupBox4.Text = "平均ビットレート"
    '
    'Video_Label5
    '
    Me.Video_Label5.AutoSize = True
    Me.Video_Label5.Location = New System.Drawing.Point(170, 30)
    Me.Video_Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Video_Label5.Name = "Video_Label5"
    Me.Video_Label5.Size = New System.Drawing.Size(42, 17)
    Me.Video_Label5.TabIndex = 5
    Me.Video_Label5.Text = "Kbps"
    '
    'Video_TextBox4
    '
    Me.Video_TextBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Video_TextBox4.Location = New System.Drawing.Point(18, 24)
    Me.Video_TextBox4.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TextBox4.Name = "Video_TextBox4"
    Me.Video_TextBox4.Size = New System.Drawing.Size(140, 24)
    Me.Video_TextBox4.TabIndex = 4
    Me.Video_TextBox4.Text = "2000"
    '
    'Video_Label4
    '
    Me.Video_Label4.AutoSize = True
    Me.Video_Label4.Location = New System.Drawing.Point(278, 221)
    Me.Video_Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Video_Label4.Name = "Video_Label4"
    Me.Video_Label4.Size = New System.Drawing.Size(99, 17)
    Me.Video_Label4.TabIndex = 10
    Me.Video_Label4.Text = "デインタレース"
    '
    'Video_Label3
    '
    Me.Video_Label3.AutoSize = True
    Me.Video_Label3.Location = New System.Drawing.Point(289, 61)
    Me.Video_Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Video_Label3.Name = "Video_Label3"
    Me.Video_Label3.Size = New System.Drawing.Size(99, 17)
    Me.Video_Label3.TabIndex = 9
    Me.Video_Label3.Text = "フレームレート"
    '
    'Video_Label2
    '
    Me.Video_Label2.AutoSize = True
    Me.Video_Label2.Location = New System.Drawing.Point(13, 61)
    Me.Video_Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.Video_Label2.Name = "Video_Label2"
    Me.Video_Label2.Size = New System.Drawing.Size(59, 17)
    Me.Video_Label2.TabIndex = 8
    Me.Video_Label2.Text = "解像度"
    '
    'Video_ComboBox3
    '
    Me.Video_ComboBox3.FormattingEnabled = True
    Me.Video_ComboBox3.Items.AddRange(New Object() {"ソースと同じ", "29.97", "25", "23.98", "15"})
    Me.Video_ComboBox3.Location = New System.Drawing.Point(397, 55)
    Me.Video_ComboBox3.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_ComboBox3.Name = "Video_ComboBox3"
    Me.Video_ComboBox3.Size = New System.Drawing.Size(136, 25)
    Me.Video_ComboBox3.TabIndex = 7
    Me.Video_ComboBox3.Text = "ソースと同じ"
    '
    'Video_ComboBox1
    '
    Me.Video_ComboBox1.FormattingEnabled = True
    Me.Video_ComboBox1.Items.AddRange(New Object() {"ソースと同じ", "1920x1080", "1280x720", "1024x576", "960x540", "856x480", "640x360"})
    Me.Video_ComboBox1.Location = New System.Drawing.Point(79, 55)
    Me.Video_ComboBox1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_ComboBox1.Name = "Video_ComboBox1"
    Me.Video_ComboBox1.Size = New System.Drawing.Size(180, 25)
    Me.Video_ComboBox1.TabIndex = 2
    Me.Video_ComboBox1.Text = "ソースと同じ"
    '
    'Video_ComboBox2
    '
    Me.Video_ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.Video_ComboBox2.FormattingEnabled = True
    Me.Video_ComboBox2.Items.AddRange(New Object() {"off", "fast", "slow", "slower"})
    Me.Video_ComboBox2.Location = New System.Drawing.Point(387, 215)
    Me.Video_ComboBox2.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_ComboBox2.Name = "Video_ComboBox2"
    Me.Video_ComboBox2.Size = New System.Drawing.Size(146, 25)
    Me.Video_ComboBox2.TabIndex = 5
    '
    'Video_RadioButton2
    '
    Me.Video_RadioButton2.AutoSize = True
    Me.Video_RadioButton2.Location = New System.Drawing.Point(98, 23)
    Me.Video_RadioButton2.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_RadioButton2.Name = "Video_RadioButton2"
    Me.Video_RadioButton2.Size = New System.Drawing.Size(211, 21)
    Me.Video_RadioButton2.TabIndex = 9
    Me.Video_RadioButton2.Text = "自分でコマンドラインを設定"
    Me.Video_RadioButton2.UseVisualStyleBackColor = True
    '
    'Video_RadioButton1
    '
    Me.Video_RadioButton1.AutoSize = True
    Me.Video_RadioButton1.Checked = True
    Me.Video_RadioButton1.Location = New System.Drawing.Point(18, 23)
    Me.Video_RadioButton1.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_RadioButton1.Name = "Video_RadioButton1"
    Me.Video_RadioButton1.Size = New System.Drawing.Size(63, 21)
    Me.Video_RadioButton1.TabIndex = 8
    Me.Video_RadioButton1.TabStop = True
    Me.Video_RadioButton1.Text = "簡易"
    Me.Video_RadioButton1.UseVisualStyleBackColor = True
    '
    'Video_TextBox3
    '
    Me.Video_TextBox3.Location = New System.Drawing.Point(12, 51)
    Me.Video_TextBox3.Margin = New System.Windows.Forms.Padding(4)
    Me.Video_TextBox3.Name = "Video_TextBox3"
    Me.Video_TextBox3.ReadOnly = True
    Me.Video_TextBox3.Size = New System.Drawing.Size(550, 24)
    Me.Video_TextBox3.TabIndex = 7
    '
    'Button2
    '
    Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button2.Location = New System.Drawing.Point(465, 482)
    Me.Button2.Margin = New System.Windows.Forms.Padding(4)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(112, 33)
    Me.Button2.TabIndex = 8
    Me.Button2.Text = "キャンセル"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'Button1
    '
    Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button1.Location = New System.Drawing.Point(339, 482)
    Me.Button1.Margin = New System.Windows.Forms.Padding(4)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(112, 33)
    Me.Button1.TabIndex = 7
    Me.Button1.Text = "OK"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'Form6
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(134.0!, 134.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(591, 525)
    Me.Controls.Add(Me.Button2)
    Me.Controls.Add(Me.Button1)
    Me.Controls.Add(Me.Video_GroupBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4)
    Me.MaximizeBox = False
    Me.Name = "Form6"
    Me.Text = "エンコードの設定"
    Me.Video_GroupBox1.ResumeLayout(False)
    Me.Video_GroupBox1.PerformLayout()
    Me.VideoAudio_GroupBox1.ResumeLayout(False)
    Me.VideoAudio_GroupBox1.PerformLayout()
    Me.Video_GroupBox3.ResumeLayout(False)
    Me.Video_GroupBox3.PerformLayout()
    Me.Video_TabControl1.ResumeLayout(False)
    Me.Video_TabPage1.ResumeLayout(False)
    Me.Video_GroupBox2.ResumeLayout(False)
    Me.Video_GroupBox2.PerformLayout()
    CType(Me.Video_TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Video_TabPage2.ResumeLayout(False)
    Me.Video_GroupBox4.ResumeLayout(False)
    Me.Video_GroupBox4.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Video_GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Video_ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents Video_TrackBar1 As System.Windows.Forms.TrackBar
  Friend WithEvents Video_GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents Video_ComboBox2 As System.Windows.Forms.ComboBox
  Friend WithEvents Video_TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents Video_RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents Video_RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents Video_TextBox3 As System.Windows.Forms.TextBox
  Friend WithEvents Video_GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents Video_ComboBox3 As System.Windows.Forms.ComboBox
  Friend WithEvents Video_Label3 As System.Windows.Forms.Label
  Friend WithEvents Video_Label2 As System.Windows.Forms.Label
  Friend WithEvents Video_Label4 As System.Windows.Forms.Label
  Friend WithEvents Button2 As System.Windows.Forms.Button
  Friend WithEvents Button1 As System.Windows.Forms.Button
  Friend WithEvents Video_TabControl1 As System.Windows.Forms.TabControl
  Friend WithEvents Video_TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents Video_TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents Video_GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents Video_Label5 As System.Windows.Forms.Label
  Friend WithEvents Video_TextBox4 As System.Windows.Forms.TextBox
  Friend WithEvents VideoAudio_GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents VideoAudio_Label1 As System.Windows.Forms.Label
  Friend WithEvents VideoAudio_ComboBox2 As System.Windows.Forms.ComboBox
  Friend WithEvents VideoAudio_ComboBox1 As System.Windows.Forms.ComboBox
  Friend WithEvents VideoAudio_Label3 As System.Windows.Forms.Label
  Friend WithEvents VideoAudio_ComboBox3 As System.Windows.Forms.ComboBox
  Friend WithEvents VideoAudio_Label2 As System.Windows.Forms.Label
  Friend WithEvents VideoAudio_Label5 As System.Windows.Forms.Label
  Friend WithEvents VideoAudio_Label6 As System.Windows.Forms.Label
  Friend WithEvents Video_Label6 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
  Friend WithEvents Video_ComboBox5 As System.Windows.Forms.ComboBox
  Friend WithEvents Video_ComboBox4 As System.Windows.Forms.ComboBox
End Class
