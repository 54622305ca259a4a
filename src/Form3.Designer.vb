<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_Doing = New System.Windows.Forms.ComboBox()
        Me.Button_Video = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox_confirm = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox_differential = New System.Windows.Forms.ComboBox()
        Me.CheckBox_FileTime1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FileTime2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FileTime3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_ReadOnlyCancel = New System.Windows.Forms.CheckBox()
        Me.CheckBox_verify = New System.Windows.Forms.CheckBox()
        Me.CheckBox_CapDateCopy_FileTime1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_CapDateCopy_FileTime2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_CapDateCopy_FileTime3 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "処理"
        '
        'ComboBox_Doing
        '
        Me.ComboBox_Doing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Doing.Items.AddRange(New Object() {"コピー", "移動", "mp4にエンコード (HandBrakeCLI)"})
        Me.ComboBox_Doing.Location = New System.Drawing.Point(175, 12)
        Me.ComboBox_Doing.Name = "ComboBox_Doing"
        Me.ComboBox_Doing.Size = New System.Drawing.Size(235, 25)
        Me.ComboBox_Doing.TabIndex = 1
        '
        'Button_Video
        '
        Me.Button_Video.Location = New System.Drawing.Point(416, 8)
        Me.Button_Video.Name = "Button_Video"
        Me.Button_Video.Size = New System.Drawing.Size(150, 33)
        Me.Button_Video.TabIndex = 2
        Me.Button_Video.Text = "エンコードの設定"
        Me.Button_Video.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "同名ファイルがある時"
        '
        'ComboBox_confirm
        '
        Me.ComboBox_confirm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_confirm.Items.AddRange(New Object() {"確認する", "上書きする", "スキップする", "キャンセルする"})
        Me.ComboBox_confirm.Location = New System.Drawing.Point(175, 47)
        Me.ComboBox_confirm.Name = "ComboBox_confirm"
        Me.ComboBox_confirm.Size = New System.Drawing.Size(235, 25)
        Me.ComboBox_confirm.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "差分コピー"
        '
        'ComboBox_differential
        '
        Me.ComboBox_differential.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_differential.Items.AddRange(New Object() {"しない", "サイズが違う時", "コピー元が大きい時", "コピー元が小さい時", "コピー元の更新日時が新しい時", "サイズと更新日時が両方違う時", "サイズか更新日時が違う時"})
        Me.ComboBox_differential.Location = New System.Drawing.Point(175, 82)
        Me.ComboBox_differential.Name = "ComboBox_differential"
        Me.ComboBox_differential.Size = New System.Drawing.Size(235, 25)
        Me.ComboBox_differential.TabIndex = 6
        '
        'CheckBox_FileTime1
        '
        Me.CheckBox_FileTime1.AutoSize = True
        Me.CheckBox_FileTime1.Location = New System.Drawing.Point(15, 122)
        Me.CheckBox_FileTime1.Name = "CheckBox_FileTime1"
        Me.CheckBox_FileTime1.TabIndex = 7
        Me.CheckBox_FileTime1.Text = "作成日時をコピー"
        '
        'CheckBox_FileTime2
        '
        Me.CheckBox_FileTime2.AutoSize = True
        Me.CheckBox_FileTime2.Location = New System.Drawing.Point(15, 150)
        Me.CheckBox_FileTime2.Name = "CheckBox_FileTime2"
        Me.CheckBox_FileTime2.TabIndex = 8
        Me.CheckBox_FileTime2.Text = "更新日時をコピー"
        '
        'CheckBox_FileTime3
        '
        Me.CheckBox_FileTime3.AutoSize = True
        Me.CheckBox_FileTime3.Location = New System.Drawing.Point(15, 178)
        Me.CheckBox_FileTime3.Name = "CheckBox_FileTime3"
        Me.CheckBox_FileTime3.TabIndex = 9
        Me.CheckBox_FileTime3.Text = "アクセス日時をコピー"
        '
        'CheckBox_ReadOnlyCancel
        '
        Me.CheckBox_ReadOnlyCancel.AutoSize = True
        Me.CheckBox_ReadOnlyCancel.Location = New System.Drawing.Point(15, 206)
        Me.CheckBox_ReadOnlyCancel.Name = "CheckBox_ReadOnlyCancel"
        Me.CheckBox_ReadOnlyCancel.TabIndex = 10
        Me.CheckBox_ReadOnlyCancel.Text = "読み取り専用を解除"
        '
        'CheckBox_verify
        '
        Me.CheckBox_verify.AutoSize = True
        Me.CheckBox_verify.Location = New System.Drawing.Point(15, 234)
        Me.CheckBox_verify.Name = "CheckBox_verify"
        Me.CheckBox_verify.TabIndex = 11
        Me.CheckBox_verify.Text = "ベリファイ"
        '
        'CheckBox_CapDateCopy_FileTime1
        '
        Me.CheckBox_CapDateCopy_FileTime1.AutoSize = True
        Me.CheckBox_CapDateCopy_FileTime1.Location = New System.Drawing.Point(290, 122)
        Me.CheckBox_CapDateCopy_FileTime1.Name = "CheckBox_CapDateCopy_FileTime1"
        Me.CheckBox_CapDateCopy_FileTime1.TabIndex = 12
        Me.CheckBox_CapDateCopy_FileTime1.Text = "JPEGの撮影日時を作成日時に"
        '
        'CheckBox_CapDateCopy_FileTime2
        '
        Me.CheckBox_CapDateCopy_FileTime2.AutoSize = True
        Me.CheckBox_CapDateCopy_FileTime2.Location = New System.Drawing.Point(290, 150)
        Me.CheckBox_CapDateCopy_FileTime2.Name = "CheckBox_CapDateCopy_FileTime2"
        Me.CheckBox_CapDateCopy_FileTime2.TabIndex = 13
        Me.CheckBox_CapDateCopy_FileTime2.Text = "JPEGの撮影日時を更新日時に"
        '
        'CheckBox_CapDateCopy_FileTime3
        '
        Me.CheckBox_CapDateCopy_FileTime3.AutoSize = True
        Me.CheckBox_CapDateCopy_FileTime3.Location = New System.Drawing.Point(290, 178)
        Me.CheckBox_CapDateCopy_FileTime3.Name = "CheckBox_CapDateCopy_FileTime3"
        Me.CheckBox_CapDateCopy_FileTime3.TabIndex = 14
        Me.CheckBox_CapDateCopy_FileTime3.Text = "JPEGの撮影日時をアクセス日時に"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(336, 270)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 33)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(454, 270)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 33)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(134.0!, 134.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(578, 315)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_Doing)
        Me.Controls.Add(Me.Button_Video)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox_confirm)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox_differential)
        Me.Controls.Add(Me.CheckBox_FileTime1)
        Me.Controls.Add(Me.CheckBox_FileTime2)
        Me.Controls.Add(Me.CheckBox_FileTime3)
        Me.Controls.Add(Me.CheckBox_ReadOnlyCancel)
        Me.Controls.Add(Me.CheckBox_verify)
        Me.Controls.Add(Me.CheckBox_CapDateCopy_FileTime1)
        Me.Controls.Add(Me.CheckBox_CapDateCopy_FileTime2)
        Me.Controls.Add(Me.CheckBox_CapDateCopy_FileTime3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Doing As System.Windows.Forms.ComboBox
    Friend WithEvents Button_Video As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_confirm As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_differential As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_FileTime1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_FileTime2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_FileTime3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_ReadOnlyCancel As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_verify As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CapDateCopy_FileTime1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CapDateCopy_FileTime2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_CapDateCopy_FileTime3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
