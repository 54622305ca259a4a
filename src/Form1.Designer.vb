<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem_Setting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CPU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_RealTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_High = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_NormalA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_Normal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_NormalB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Priority_Low = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Core = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MostMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_TopMost = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_NormalMost = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_BackMost = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CommandMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CommandMenu_Show = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CommandMenu_Hide = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Timer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Border = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Close = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.MenuStrip1.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Setting, Me.ToolStripMenuItem_CPU, Me.ToolStripMenuItem_Timer, Me.ToolStripMenuItem_Border, Me.ToolStripMenuItem_Close})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(456, 32)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem_Setting
        '
        Me.ToolStripMenuItem_Setting.Name = "ToolStripMenuItem_Setting"
        Me.ToolStripMenuItem_Setting.Size = New System.Drawing.Size(56, 26)
        Me.ToolStripMenuItem_Setting.Text = "設定"
        '
        'ToolStripMenuItem_CPU
        '
        Me.ToolStripMenuItem_CPU.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Priority, Me.ToolStripMenuItem_Core, Me.ToolStripMenuItem_MostMenu, Me.ToolStripMenuItem_CommandMenu})
        Me.ToolStripMenuItem_CPU.Name = "ToolStripMenuItem_CPU"
        Me.ToolStripMenuItem_CPU.Size = New System.Drawing.Size(76, 26)
        Me.ToolStripMenuItem_CPU.Text = "システム"
        '
        'ToolStripMenuItem_Priority
        '
        Me.ToolStripMenuItem_Priority.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Priority_RealTime, Me.ToolStripMenuItem_Priority_High, Me.ToolStripMenuItem_Priority_NormalA, Me.ToolStripMenuItem_Priority_Normal, Me.ToolStripMenuItem_Priority_NormalB, Me.ToolStripMenuItem_Priority_Low})
        Me.ToolStripMenuItem_Priority.Name = "ToolStripMenuItem_Priority"
        Me.ToolStripMenuItem_Priority.Size = New System.Drawing.Size(207, 26)
        Me.ToolStripMenuItem_Priority.Text = "優先度"
        '
        'ToolStripMenuItem_Priority_RealTime
        '
        Me.ToolStripMenuItem_Priority_RealTime.Name = "ToolStripMenuItem_Priority_RealTime"
        Me.ToolStripMenuItem_Priority_RealTime.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_RealTime.Text = "リアルタイム"
        '
        'ToolStripMenuItem_Priority_High
        '
        Me.ToolStripMenuItem_Priority_High.Name = "ToolStripMenuItem_Priority_High"
        Me.ToolStripMenuItem_Priority_High.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_High.Text = "高"
        '
        'ToolStripMenuItem_Priority_NormalA
        '
        Me.ToolStripMenuItem_Priority_NormalA.Name = "ToolStripMenuItem_Priority_NormalA"
        Me.ToolStripMenuItem_Priority_NormalA.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_NormalA.Text = "普通以上"
        '
        'ToolStripMenuItem_Priority_Normal
        '
        Me.ToolStripMenuItem_Priority_Normal.Checked = True
        Me.ToolStripMenuItem_Priority_Normal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_Priority_Normal.Name = "ToolStripMenuItem_Priority_Normal"
        Me.ToolStripMenuItem_Priority_Normal.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_Normal.Text = "普通"
        '
        'ToolStripMenuItem_Priority_NormalB
        '
        Me.ToolStripMenuItem_Priority_NormalB.Name = "ToolStripMenuItem_Priority_NormalB"
        Me.ToolStripMenuItem_Priority_NormalB.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_NormalB.Text = "普通以下"
        '
        'ToolStripMenuItem_Priority_Low
        '
        Me.ToolStripMenuItem_Priority_Low.Name = "ToolStripMenuItem_Priority_Low"
        Me.ToolStripMenuItem_Priority_Low.Size = New System.Drawing.Size(155, 26)
        Me.ToolStripMenuItem_Priority_Low.Text = "低"
        '
        'ToolStripMenuItem_Core
        '
        Me.ToolStripMenuItem_Core.Name = "ToolStripMenuItem_Core"
        Me.ToolStripMenuItem_Core.Size = New System.Drawing.Size(207, 26)
        Me.ToolStripMenuItem_Core.Text = "割り当てるコア数"
        '
        'ToolStripMenuItem_MostMenu
        '
        Me.ToolStripMenuItem_MostMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_TopMost, Me.ToolStripMenuItem_NormalMost, Me.ToolStripMenuItem_BackMost})
        Me.ToolStripMenuItem_MostMenu.Name = "ToolStripMenuItem_MostMenu"
        Me.ToolStripMenuItem_MostMenu.Size = New System.Drawing.Size(207, 26)
        Me.ToolStripMenuItem_MostMenu.Text = "Z位置"
        '
        'ToolStripMenuItem_TopMost
        '
        Me.ToolStripMenuItem_TopMost.Name = "ToolStripMenuItem_TopMost"
        Me.ToolStripMenuItem_TopMost.Size = New System.Drawing.Size(131, 26)
        Me.ToolStripMenuItem_TopMost.Text = "最前面"
        '
        'ToolStripMenuItem_NormalMost
        '
        Me.ToolStripMenuItem_NormalMost.Checked = True
        Me.ToolStripMenuItem_NormalMost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_NormalMost.Name = "ToolStripMenuItem_NormalMost"
        Me.ToolStripMenuItem_NormalMost.Size = New System.Drawing.Size(131, 26)
        Me.ToolStripMenuItem_NormalMost.Text = "普通"
        '
        'ToolStripMenuItem_BackMost
        '
        Me.ToolStripMenuItem_BackMost.Name = "ToolStripMenuItem_BackMost"
        Me.ToolStripMenuItem_BackMost.Size = New System.Drawing.Size(131, 26)
        Me.ToolStripMenuItem_BackMost.Text = "最背面"
        '
        'ToolStripMenuItem_CommandMenu
        '
        Me.ToolStripMenuItem_CommandMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_CommandMenu_Show, Me.ToolStripMenuItem_CommandMenu_Hide})
        Me.ToolStripMenuItem_CommandMenu.Name = "ToolStripMenuItem_CommandMenu"
        Me.ToolStripMenuItem_CommandMenu.Size = New System.Drawing.Size(207, 26)
        Me.ToolStripMenuItem_CommandMenu.Text = "コンソールウィンドウ"
        '
        'ToolStripMenuItem_CommandMenu_Show
        '
        Me.ToolStripMenuItem_CommandMenu_Show.Name = "ToolStripMenuItem_CommandMenu_Show"
        Me.ToolStripMenuItem_CommandMenu_Show.Size = New System.Drawing.Size(188, 26)
        Me.ToolStripMenuItem_CommandMenu_Show.Text = "表示する"
        '
        'ToolStripMenuItem_CommandMenu_Hide
        '
        Me.ToolStripMenuItem_CommandMenu_Hide.Checked = True
        Me.ToolStripMenuItem_CommandMenu_Hide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_CommandMenu_Hide.Name = "ToolStripMenuItem_CommandMenu_Hide"
        Me.ToolStripMenuItem_CommandMenu_Hide.Size = New System.Drawing.Size(188, 26)
        Me.ToolStripMenuItem_CommandMenu_Hide.Text = "表示しない"
        '
        'ToolStripMenuItem_Timer
        '
        Me.ToolStripMenuItem_Timer.Name = "ToolStripMenuItem_Timer"
        Me.ToolStripMenuItem_Timer.Size = New System.Drawing.Size(73, 26)
        Me.ToolStripMenuItem_Timer.Text = "タイマー"
        '
        'ToolStripMenuItem_Border
        '
        Me.ToolStripMenuItem_Border.Name = "ToolStripMenuItem_Border"
        Me.ToolStripMenuItem_Border.Size = New System.Drawing.Size(56, 26)
        Me.ToolStripMenuItem_Border.Text = "固定"
        '
        'ToolStripMenuItem_Close
        '
        Me.ToolStripMenuItem_Close.Name = "ToolStripMenuItem_Close"
        Me.ToolStripMenuItem_Close.Size = New System.Drawing.Size(90, 26)
        Me.ToolStripMenuItem_Close.Text = "[ 閉じる ]"
        Me.ToolStripMenuItem_Close.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBox1.Image = My.Resources.Resources.anime_stop
        Me.CheckBox1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBox1.Location = New System.Drawing.Point(15, 7)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.CheckBox1.Size = New System.Drawing.Size(150, 42)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "停止中"
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TopPanel
        '
        Me.TopPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopPanel.Controls.Add(Me.Label4)
        Me.TopPanel.Controls.Add(Me.Label2)
        Me.TopPanel.Controls.Add(Me.Label1)
        Me.TopPanel.Controls.Add(Me.CheckBox1)
        Me.TopPanel.Controls.Add(Me.TrackBar1)
        Me.TopPanel.Controls.Add(Me.Label3)
        Me.TopPanel.Location = New System.Drawing.Point(0, 38)
        Me.TopPanel.Margin = New System.Windows.Forms.Padding(4)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(456, 52)
        Me.TopPanel.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(236, 7)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "100%"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(370, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "MAX"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(189, 28)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "MIN"
        '
        'TrackBar1
        '
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.Location = New System.Drawing.Point(219, 21)
        Me.TrackBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.TrackBar1.Maximum = 5
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(158, 34)
        Me.TrackBar1.TabIndex = 4
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBar1.Value = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(182, 7)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "SPEED"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 621)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(456, 33)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.AutoSize = False
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 599)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip2.Size = New System.Drawing.Size(456, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 5
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(134.0!, 134.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(456, 654)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ChainCopy2"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem_Setting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripMenuItem_CPU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Core As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_High As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_Low As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_RealTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_NormalA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Priority_NormalB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Timer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Border As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_MostMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_TopMost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_NormalMost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_BackMost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Close As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_CommandMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_CommandMenu_Show As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_CommandMenu_Hide As System.Windows.Forms.ToolStripMenuItem

End Class
