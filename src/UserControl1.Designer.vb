<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControl1
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox_History = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox_Icon = New System.Windows.Forms.PictureBox()
        Me.Label_SavePath = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader_progress = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_FileName = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Size = New System.Windows.Forms.ColumnHeader()
        Me.Label_DriveSize = New System.Windows.Forms.Label()
        Me.Label_ErrSort = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox_History, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.PictureBox_History)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Controls.Add(Me.Label_DriveSize)
        Me.GroupBox1.Controls.Add(Me.Label_ErrSort)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(486, 292)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'PictureBox_History
        '
        Me.PictureBox_History.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_History.ErrorImage = Nothing
        Me.PictureBox_History.Image = My.Resources.Resources.arrow1
        Me.PictureBox_History.InitialImage = Nothing
        Me.PictureBox_History.Location = New System.Drawing.Point(454, 50)
        Me.PictureBox_History.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox_History.Name = "PictureBox_History"
        Me.PictureBox_History.Size = New System.Drawing.Size(21, 20)
        Me.PictureBox_History.TabIndex = 4
        Me.PictureBox_History.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.AllowDrop = True
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox_Icon)
        Me.Panel1.Controls.Add(Me.Label_SavePath)
        Me.Panel1.Location = New System.Drawing.Point(9, 18)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(346, 29)
        Me.Panel1.TabIndex = 3
        '
        'PictureBox_Icon
        '
        Me.PictureBox_Icon.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Icon.Enabled = False
        Me.PictureBox_Icon.ErrorImage = Nothing
        Me.PictureBox_Icon.InitialImage = Nothing
        Me.PictureBox_Icon.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox_Icon.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox_Icon.Name = "PictureBox_Icon"
        Me.PictureBox_Icon.Size = New System.Drawing.Size(24, 23)
        Me.PictureBox_Icon.TabIndex = 1
        Me.PictureBox_Icon.TabStop = False
        '
        'Label_SavePath
        '
        Me.Label_SavePath.AllowDrop = True
        Me.Label_SavePath.AutoSize = True
        Me.Label_SavePath.BackColor = System.Drawing.Color.Transparent
        Me.Label_SavePath.Location = New System.Drawing.Point(30, 6)
        Me.Label_SavePath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_SavePath.Name = "Label_SavePath"
        Me.Label_SavePath.Size = New System.Drawing.Size(0, 17)
        Me.Label_SavePath.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(364, 17)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 33)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "設定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_progress, Me.ColumnHeader_FileName, Me.ColumnHeader_Size})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(8, 71)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(468, 211)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_progress
        '
        Me.ColumnHeader_progress.Text = "進捗状況"
        '
        'ColumnHeader_FileName
        '
        Me.ColumnHeader_FileName.Text = "ファイル名"
        Me.ColumnHeader_FileName.Width = 140
        '
        'ColumnHeader_Size
        '
        Me.ColumnHeader_Size.Text = "サイズ"
        Me.ColumnHeader_Size.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader_Size.Width = 90
        '
        'Label_DriveSize
        '
        Me.Label_DriveSize.AllowDrop = True
        Me.Label_DriveSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_DriveSize.BackColor = System.Drawing.Color.Transparent
        Me.Label_DriveSize.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_DriveSize.Location = New System.Drawing.Point(9, 52)
        Me.Label_DriveSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_DriveSize.Name = "Label_DriveSize"
        Me.Label_DriveSize.Size = New System.Drawing.Size(346, 16)
        Me.Label_DriveSize.TabIndex = 2
        Me.Label_DriveSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label_ErrSort
        '
        Me.Label_ErrSort.AllowDrop = True
        Me.Label_ErrSort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_ErrSort.BackColor = System.Drawing.Color.Transparent
        Me.Label_ErrSort.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_ErrSort.Location = New System.Drawing.Point(375, 52)
        Me.Label_ErrSort.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_ErrSort.Name = "Label_ErrSort"
        Me.Label_ErrSort.Size = New System.Drawing.Size(75, 16)
        Me.Label_ErrSort.TabIndex = 5
        Me.Label_ErrSort.Text = "0"
        Me.Label_ErrSort.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_clear})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(116, 30)
        '
        'ToolStripMenuItem_clear
        '
        Me.ToolStripMenuItem_clear.Name = "ToolStripMenuItem_clear"
        Me.ToolStripMenuItem_clear.Size = New System.Drawing.Size(115, 26)
        Me.ToolStripMenuItem_clear.Text = "クリア"
        '
        'UserControl1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(134.0!, 134.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "UserControl1"
        Me.Size = New System.Drawing.Size(495, 300)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox_History, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_progress As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Size As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents Label_SavePath As System.Windows.Forms.Label
    Friend WithEvents Label_DriveSize As System.Windows.Forms.Label
    Friend WithEvents PictureBox_History As System.Windows.Forms.PictureBox
    Friend WithEvents Label_ErrSort As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_clear As System.Windows.Forms.ToolStripMenuItem

End Class
