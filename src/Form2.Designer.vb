<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.NumericUpDown_X = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Y = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Opacity = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_FastCopy = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Kind = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_Argument = New System.Windows.Forms.ColumnHeader()
        Me.ComboBox_Kind = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBox_Bit = New System.Windows.Forms.ComboBox()
        Me.Button_Add = New System.Windows.Forms.Button()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.NumericUpDown_X, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Y, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ボックスの数　横"
        '
        'NumericUpDown_X
        '
        Me.NumericUpDown_X.Location = New System.Drawing.Point(150, 12)
        Me.NumericUpDown_X.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_X.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_X.Name = "NumericUpDown_X"
        Me.NumericUpDown_X.Size = New System.Drawing.Size(60, 24)
        Me.NumericUpDown_X.TabIndex = 1
        Me.NumericUpDown_X.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "縦"
        '
        'NumericUpDown_Y
        '
        Me.NumericUpDown_Y.Location = New System.Drawing.Point(250, 12)
        Me.NumericUpDown_Y.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_Y.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Y.Name = "NumericUpDown_Y"
        Me.NumericUpDown_Y.Size = New System.Drawing.Size(60, 24)
        Me.NumericUpDown_Y.TabIndex = 3
        Me.NumericUpDown_Y.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "不透明度 (%)"
        '
        'NumericUpDown_Opacity
        '
        Me.NumericUpDown_Opacity.Location = New System.Drawing.Point(150, 44)
        Me.NumericUpDown_Opacity.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown_Opacity.Name = "NumericUpDown_Opacity"
        Me.NumericUpDown_Opacity.Size = New System.Drawing.Size(60, 24)
        Me.NumericUpDown_Opacity.TabIndex = 5
        Me.NumericUpDown_Opacity.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'CheckBox_FastCopy
        '
        Me.CheckBox_FastCopy.AutoSize = True
        Me.CheckBox_FastCopy.Location = New System.Drawing.Point(15, 78)
        Me.CheckBox_FastCopy.Name = "CheckBox_FastCopy"
        Me.CheckBox_FastCopy.TabIndex = 6
        Me.CheckBox_FastCopy.Text = "FastCopyを使う (FastCopy\FastCopy.exe があるとき)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListView1)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Kind)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.ComboBox_Bit)
        Me.GroupBox1.Controls.Add(Me.Button_Add)
        Me.GroupBox1.Controls.Add(Me.Button_Delete)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 108)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 300)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "全て終わった後に実行する (上から順に)"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Kind, Me.ColumnHeader_Argument})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(10, 24)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(540, 160)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Kind
        '
        Me.ColumnHeader_Kind.Text = "種類"
        Me.ColumnHeader_Kind.Width = 180
        '
        'ColumnHeader_Argument
        '
        Me.ColumnHeader_Argument.Text = "内容"
        Me.ColumnHeader_Argument.Width = 340
        '
        'ComboBox_Kind
        '
        Me.ComboBox_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Kind.Items.AddRange(New Object() {"コマンドラインの実行", "デフラグ", "Windowsの終了", "Windowsのスリープ", "音を鳴らす", "インターバル"})
        Me.ComboBox_Kind.Location = New System.Drawing.Point(10, 192)
        Me.ComboBox_Kind.Name = "ComboBox_Kind"
        Me.ComboBox_Kind.Size = New System.Drawing.Size(200, 25)
        Me.ComboBox_Kind.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 226)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "プログラム / ドライブ (C:,D:) / .wav / 秒"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(320, 223)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(230, 24)
        Me.TextBox1.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 258)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "引数"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(60, 255)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(300, 24)
        Me.TextBox2.TabIndex = 5
        '
        'ComboBox_Bit
        '
        Me.ComboBox_Bit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Bit.Items.AddRange(New Object() {"32", "64"})
        Me.ComboBox_Bit.Location = New System.Drawing.Point(370, 255)
        Me.ComboBox_Bit.Name = "ComboBox_Bit"
        Me.ComboBox_Bit.Size = New System.Drawing.Size(60, 25)
        Me.ComboBox_Bit.TabIndex = 6
        '
        'Button_Add
        '
        Me.Button_Add.Location = New System.Drawing.Point(250, 189)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(100, 33)
        Me.Button_Add.TabIndex = 7
        Me.Button_Add.Text = "追加"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(356, 189)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(100, 33)
        Me.Button_Delete.TabIndex = 8
        Me.Button_Delete.Text = "削除"
        Me.Button_Delete.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(342, 418)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 33)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(460, 418)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 33)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(134.0!, 134.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(584, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDown_X)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NumericUpDown_Y)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NumericUpDown_Opacity)
        Me.Controls.Add(Me.CheckBox_FastCopy)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        CType(Me.NumericUpDown_X, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_X As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Y As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Opacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_FastCopy As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Kind As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader_Argument As System.Windows.Forms.ColumnHeader
    Friend WithEvents ComboBox_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_Bit As System.Windows.Forms.ComboBox
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
