''' <summary>
''' A popup folder picker is attached to one panel of Form1, chosen by Me.Tag, and draws itself as a
''' box with an arrow that points at that panel. Load makes the back color transparent, places the
''' window using size and arrow offset stored on the panel, builds two root nodes and walks the tree
''' down to the panel's saved path. Tree levels are filled lazily by TreeView1_NodeMouseClick2,
''' which MakeTreeView also calls over and over with no sender to open one path segment at a time.
''' Button1 passes the chosen node's path to SavePathChange, and closing writes the window size and
''' arrow offset back to the panel for the next open.
''' </summary>
Public Class Form4

    ''' <summary>
    ''' The ANSI entry points are used only on the extended-style integer and the layered
    ''' attributes, so no strings cross the call.
    ''' </summary>
    Public Declare Function SetWindowLong Lib "user32.dll" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function SetLayeredWindowAttributes Lib "user32.dll" Alias "SetLayeredWindowAttributes" (ByVal hWnd As IntPtr, ByVal crKey As Integer, ByVal bAlpha As Integer, ByVal dwFlags As Integer) As Integer
    Public Const GWL_EXSTYLE = (-20)
    Public Const LWA_COLORKEY = 1
    Public Const LWA_ALPHA = 2
    Public Const WS_EX_LAYERED = &H80000

    Dim Form4_Load_End As Integer
    ''' <summary>
    ''' Resize mode picked by MouseMove and read by MouseDown: 0 for none, 15 for the top-left
    ''' corner, 13 for the bottom-left corner, 1 for the left edge, 2 for the top edge and 3 for the
    ''' bottom edge.
    ''' </summary>
    Dim Form4_MouseMove_Int As Integer

    ''' <summary>
    ''' Set to 1 for the whole blocking resize in MouseDown, so MouseMove cannot switch the mode
    ''' partway through.
    ''' </summary>
    Dim Form4_MouseDown_On As Integer
    ''' <summary>
    ''' Screen cursor X and Y at the press. The resize applies the difference from these once the
    ''' button is released.
    ''' </summary>
    Dim Form4_MouseDown_X_PLUS As Integer
    Dim Form4_MouseDown_Y_PLUS As Integer

    Private Sub Form4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_WIDTH = Me.Width
        Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_HEIGHT = Me.Height
        ' Stores how far below the window top the Panel1 midpoint lies in screen terms. Paint
        ' computes the same offset to place the arrow tip, and Load subtracts the stored value to
        ' put the window back with its arrow at the same point.
        Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_ARROWTOP = Form1.Top + TitleBarHeight + Form1.BoxPanel(Me.Tag).Top + Form1.BoxPanel(Me.Tag).GroupBox1.Top + Form1.BoxPanel(Me.Tag).Panel1.Top + Form1.BoxPanel(Me.Tag).Panel1.Height \ 2 - Me.Top

    End Sub

    Private Sub Form4_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Temp_Color As Integer
        ' For an opaque back color, ToArgb is negative with an alpha byte of FF. Adding &H1000000
        ' carries that byte to zero, so white (-1) becomes &H00FFFFFF. The result goes to
        ' SetLayeredWindowAttributes as the key color.
        Temp_Color = Me.BackColor.ToArgb + &H1000000
        Dim Window_Info As Integer
        Window_Info = GetWindowLong(Me.Handle, GWL_EXSTYLE)
        Window_Info = Window_Info Or WS_EX_LAYERED
        SetWindowLong(Me.Handle, GWL_EXSTYLE, Window_Info)
        ' Setting WS_EX_LAYERED before the call is what lets the color key take effect. With
        ' LWA_COLORKEY, pixels in the key color are not shown, and the alpha of 0 is ignored for
        ' that flag.
        SetLayeredWindowAttributes(Me.Handle, Temp_Color, 0, LWA_COLORKEY)

        Me.SuspendLayout()

        ' The right edge lands 30 pixels right of the panel's left edge, because X is panel left
        ' minus the stored width plus 30. The top is the Panel1 midpoint minus the stored arrow
        ' offset. For example, a midpoint of 400 and an offset of 120 gives Top 280.
        Me.Bounds = New Rectangle(Form1.Left + Form1.BoxPanel(Me.Tag).Left - Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_WIDTH + 30, Form1.Top + TitleBarHeight + Form1.BoxPanel(Me.Tag).Top + Form1.BoxPanel(Me.Tag).GroupBox1.Top + Form1.BoxPanel(Me.Tag).Panel1.Top + Form1.BoxPanel(Me.Tag).Panel1.Height \ 2 - Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_ARROWTOP, Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_WIDTH, Form1.BoxPanel(Me.Tag).BoxSetting_FolderList_HEIGHT)

        ' A zero setting means the label text was entered by hand, so the box is unchecked and
        ' refilled with the panel's current label. Otherwise the designer state is left as it is.
        If Form1.BoxPanel(Me.Tag).BoxSetting_LabelFolder = 0 Then
            CheckBox1.Checked = False
            TextBox1.Text = Form1.BoxPanel(Me.Tag).Label_SavePath.Text
        End If
        MakeTreeViewStart()
        ' The saved path is kept in Label_SavePath.Tag. In VB, comparing a string with Nothing
        ' also treats an empty string as equal, so an empty tag skips the walk as well.
        If Form1.BoxPanel(Me.Tag).Label_SavePath.Tag IsNot Nothing AndAlso CStr(Form1.BoxPanel(Me.Tag).Label_SavePath.Tag) <> Nothing Then
            MakeTreeView(Form1.BoxPanel(Me.Tag).Label_SavePath.Tag, 1)
        End If

        Me.ResumeLayout()

        Form4_Load_End = 1

    End Sub

    Private Sub Form4_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If Form4_MouseDown_On = 1 Then
            Exit Sub
        End If
        '               a
        '       a  b    b    a
        '       a  b    b    a
        '              b
        '              b
        '              b
        '       c  c       d  d
        '       c  c       d  d
        '
        '       c  c                        c  c
        '       c  c       b                c  c
        '                  b
        '                  b
        'a=15;b=2;c=13;d=1;
        If 5 > e.X AndAlso 5 > e.Y Then
            Me.Cursor = Cursors.SizeNWSE
            Form4_MouseMove_Int = 15
        ElseIf 5 > e.X AndAlso e.Y > Me.Height - 7 Then
            Me.Cursor = Cursors.SizeNESW
            Form4_MouseMove_Int = 13
        ElseIf 4 > e.X Then
            Me.Cursor = Cursors.SizeWE
            Form4_MouseMove_Int = 1
        ElseIf 4 > e.Y Then
            Me.Cursor = Cursors.SizeNS
            Form4_MouseMove_Int = 2
        ElseIf e.Y > Me.Height - 6 Then
            Me.Cursor = Cursors.SizeNS
            Form4_MouseMove_Int = 3
        Else
            Me.Cursor = Cursors.Default
            Form4_MouseMove_Int = 0
        End If
        Exit Sub
    End Sub

    Private Sub Form4_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' A press outside any resize zone, or with another button, does nothing.
        If Form4_MouseMove_Int = 0 Then
            Exit Sub
        End If
        If e.Button <> MouseButtons.Left Then
            Exit Sub
        End If
        Form4_MouseDown_On = 1
        Form4_MouseDown_X_PLUS = Cursor.Position.X
        Form4_MouseDown_Y_PLUS = Cursor.Position.Y
        ' Blocks here, checking WaitTime(8) until the shared button state is no longer exactly
        ' Left. Only the total movement between press and release is applied.
        Do
            WaitTime(8)
        Loop While MouseButtons = MouseButtons.Left
        Me.SuspendLayout()
        If Form4_MouseMove_Int = 15 Then
            ' The left and top modes move that edge and shrink by the same amount, so the opposite
            ' edge stays still. For example, a press at X 500 and a release at X 470 gives -30, so
            ' Left drops 30 and Width grows 30.
            Me.Left += Cursor.Position.X - Form4_MouseDown_X_PLUS
            Me.Width -= Cursor.Position.X - Form4_MouseDown_X_PLUS
            Me.Top += Cursor.Position.Y - Form4_MouseDown_Y_PLUS
            Me.Height -= Cursor.Position.Y - Form4_MouseDown_Y_PLUS
        ElseIf Form4_MouseMove_Int = 13 Then
            Me.Left += Cursor.Position.X - Form4_MouseDown_X_PLUS
            Me.Width -= Cursor.Position.X - Form4_MouseDown_X_PLUS
            Me.Height += Cursor.Position.Y - Form4_MouseDown_Y_PLUS
        ElseIf Form4_MouseMove_Int = 1 Then
            Me.Left += Cursor.Position.X - Form4_MouseDown_X_PLUS
            Me.Width -= Cursor.Position.X - Form4_MouseDown_X_PLUS
        ElseIf Form4_MouseMove_Int = 2 Then
            Me.Top += Cursor.Position.Y - Form4_MouseDown_Y_PLUS
            Me.Height -= Cursor.Position.Y - Form4_MouseDown_Y_PLUS
        ElseIf Form4_MouseMove_Int = 3 Then
            Me.Height += Cursor.Position.Y - Form4_MouseDown_Y_PLUS
        End If
        Me.ResumeLayout()
        ' Repaints at once so the polygon and arrow are redrawn for the new size.
        Me.Refresh()
        Form4_MouseDown_On = 0
        Exit Sub
    End Sub


    Private Sub Form4_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint


        Dim a As Integer
        Dim sb As SolidBrush
        Dim G As System.Drawing.Graphics = e.Graphics
        Dim Myheigh As Integer

        ' Leaves a 20-pixel strip on the right, so the arrow tip at Myright + 20 falls on the last
        ' column, Width - 1.
        Dim Myright As Integer = Me.Width - 21
        Myheigh = Me.Height - 1
        ' Screen Y of the Panel1 midpoint relative to this window. This is the same expression
        ' FormClosing stores.
        a = Form1.Top + TitleBarHeight + Form1.BoxPanel(Me.Tag).Top + Form1.BoxPanel(Me.Tag).GroupBox1.Top + Form1.BoxPanel(Me.Tag).Panel1.Top + Form1.BoxPanel(Me.Tag).Panel1.Height \ 2 - Me.Top
        ' The points run down the left side, across the bottom, up the right side to a + 10, out
        ' to the tip at a and back at a - 10, then to the top right. For example, Width 300 and a
        ' = 120 give a base from (279,110) to (279,130) and the tip at (299,120).
        Dim pp(6) As Point
        pp(0) = New Point(0, 0)
        pp(1) = New Point(0, Myheigh)
        pp(2) = New Point(Myright, Myheigh)
        pp(3) = New Point(Myright, a + 10)
        pp(4) = New Point(Myright + 20, a)
        pp(5) = New Point(Myright, a - 10)
        pp(6) = New Point(Myright, 0)

        sb = New SolidBrush(Color.Lavender)
        ' Only the polygon is filled. Everything outside it keeps the back color, which the color
        ' key hides, so only the box and arrow show.
        G.FillPolygon(sb, pp)
        sb.Dispose()
        G.DrawPolygon(Pens.Black, pp)

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim TextBoxSelect As Integer

        Dim select_TreeNode As TreeNode
        Dim TreeNodePath As String

        select_TreeNode = TreeView1.SelectedNode
        If select_TreeNode Is Nothing = False Then

            TreeNodePath = select_TreeNode.Name
            ' Root nodes have no path separator in their Name ("\", or "/" where the system lists
            ' folders with it), so picking one saves nothing. The window closes either way.
            If TreeNodePath Like "*[\/]*" Then

                ' The checkbox state is saved as BoxSetting_LabelFolder. Load reads it at the next
                ' open, where 0 clears the checkbox and refills the text box.
                If CheckBox1.Checked = True Then
                    TextBoxSelect = 1
                Else
                    TextBoxSelect = 0
                End If
                Form1.BoxPanel(Me.Tag).BoxSetting_LabelFolder = TextBoxSelect
                ' Passes the panel index, the label mode, the text box text and the node's Name,
                ' which holds the full folder path given as the node key when the node was added.
                SavePathChange(Me.Tag, TextBoxSelect, TextBox1.Text, TreeNodePath)

            End If
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' When checked, the text box follows the selected node's text and is locked. When
        ' unchecked, it becomes free to edit.
        If CheckBox1.Checked = True Then
            If Form4_Load_End = 1 AndAlso TreeView1.SelectedNode IsNot Nothing Then
                TextBox1.Text = TreeView1.SelectedNode.Text
            End If
            TextBox1.Enabled = False
        Else
            TextBox1.Enabled = True
        End If
    End Sub

    Private Sub TreeView1_AfterCollapse(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse

        Dim select_TreeNode As TreeNode

        If sender Is Nothing Then
            select_TreeNode = TreeView1.SelectedNode
        Else
            select_TreeNode = e.Node
        End If
        ' Children are dropped only when the selected node collapses. Because NodeMouseClick2
        ' fills only childless nodes, the next click reads that folder from disk again. Other
        ' collapsed nodes keep their children.
        If select_TreeNode Is TreeView1.SelectedNode Then
            select_TreeNode.Nodes.Clear()
        End If
        Exit Sub
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        ' Mode 1 uses SelectedNode and skips the expand toggle at the end.
        TreeView1_NodeMouseClick2(sender, e, 1)
        Exit Sub
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        TreeView1_NodeMouseClick2(sender, e, 0)
    End Sub

    Private Sub TreeView1_NodeMouseClick2(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs, ByVal Send_Int As Integer)

        ' A Nothing sender marks a call from code, which passes e as Nothing. OrElse then stops
        ' before e.Button is read.
        If sender Is Nothing OrElse e.Button = Windows.Forms.MouseButtons.Left Then
            TreeView1.SuspendLayout()
            Try
                Dim select_Treenode As TreeNode
                If Send_Int = 0 Then
                    If sender Is Nothing Then
                        select_Treenode = TreeView1.SelectedNode
                    Else
                        select_Treenode = e.Node
                    End If
                Else
                    select_Treenode = TreeView1.SelectedNode
                End If
                If select_Treenode.FullPath Like "コンピューター*" Then
                    ' Under the first root, level 0 is the root itself and cannot be saved or
                    ' given a subfolder.
                    If select_Treenode.Level = 0 Then
                        Button1.Enabled = False
                        Button3.Enabled = False
                    Else
                        Button1.Enabled = True
                        Button3.Enabled = True
                        ' Nodes tagged "CreateSubFolder" are placeholders made by Button3 or
                        ' MakeTreeView. For these, Button3 switches to rename mode, which
                        ' Button3_Click detects by its text.
                        If select_Treenode.Tag Is "CreateSubFolder" Then
                            Button3.Text = "サブフォルダ名の変更"
                        Else
                            Button3.Text = "サブフォルダを作る"
                        End If
                    End If

                ElseIf select_Treenode.FullPath Like "ネットワーク*" Then
                    ' Under the second root, levels 0 and 1 are the entries filled by
                    ' LENNET_PCNAME, so both stay disabled. Folders begin at level 2.
                    If select_Treenode.Level = 0 Then
                        Button1.Enabled = False
                        Button3.Enabled = False
                    ElseIf select_Treenode.Level = 1 Then
                        Button1.Enabled = False
                        Button3.Enabled = False
                    Else
                        Button1.Enabled = True
                        Button3.Enabled = True
                        If select_Treenode.Tag Is "CreateSubFolder" Then
                            Button3.Text = "サブフォルダ名の変更"
                        Else
                            Button3.Text = "サブフォルダを作る"
                        End If
                    End If
                End If
                If CheckBox1.Checked = True AndAlso Button1.Enabled = True Then
                    TextBox1.Text = select_Treenode.Text
                End If


                ' Fills a node only the first time it is opened, or after AfterCollapse has
                ' cleared it. A folder with no subfolders is read again on each click.
                If select_Treenode.IsExpanded = False AndAlso select_Treenode.Nodes.Count = 0 Then

                    Dim Cnt As Integer

                    If select_Treenode.FullPath Like "コンピューター*" Then
                        If select_Treenode.Level = 0 Then
                            select_Treenode.Nodes.Add(Path_Desktop, "デスクトップ", 33, 33)
                            select_Treenode.Nodes.Add(Path_MyDocuments, "マイドキュメント", 125, 125)


                            Dim drivesZ() As System.IO.DriveInfo
                            Dim drivesZZ As System.IO.DriveInfo
                            Dim my_DriveName As String
                            Dim my_DriveType As System.IO.DriveType

                            drivesZ = System.IO.DriveInfo.GetDrives()
                            ' Each drive's icon index follows its type. Only names shaped like
                            ' "X:\" are listed, and "A:\" gets its own icon before the type is
                            ' checked.
                            For Each drivesZZ In drivesZ

                                my_DriveName = drivesZZ.Name
                                my_DriveType = drivesZZ.DriveType
                                If my_DriveName Like "A:\" Then
                                    select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 5, 5)
                                ElseIf my_DriveName Like "?:\" Then
                                    If my_DriveType = System.IO.DriveType.Fixed Then
                                        select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 7, 7)
                                    ElseIf my_DriveType = System.IO.DriveType.CDRom Then
                                        select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 10, 10)
                                    ElseIf my_DriveType = System.IO.DriveType.Removable OrElse _
                                           my_DriveType = System.IO.DriveType.Ram Then
                                        select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 6, 6)
                                    ElseIf my_DriveType = System.IO.DriveType.Network Then
                                        select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 8, 8)
                                    Else
                                        select_Treenode.Nodes.Add(my_DriveName, my_DriveName, 7, 7)
                                    End If
                                End If
                            Next


                        Else
                            ' Each child's key is the full directory path and its text is the last
                            ' segment. Image 2 shows when unselected and image 3 when selected. If
                            ' GetDirectories throws, for example on access denied, the empty Catch
                            ' skips the rest, so the node stays childless and is not toggled.
                            Dim dirs() As String = System.IO.Directory.GetDirectories(select_Treenode.Name)
                            For Cnt = 0 To dirs.Length - 1


                                select_Treenode.Nodes.Add(dirs(Cnt), System.IO.Path.GetFileName(dirs(Cnt)), 2, 3)



                            Next

                        End If
                    ElseIf select_Treenode.FullPath Like "ネットワーク*" Then
                        If select_Treenode.Level = 0 Then
                            LENNET_PCNAME("Microsoft Windows Network", WrkGroupGetName(), 1, 14, select_Treenode)
                        ElseIf select_Treenode.Level = 1 Then
                            LENNET_PCNAME("Microsoft Windows Network", select_Treenode.Name, 2, 84, select_Treenode)

                        Else
                            Dim dirs() As String = System.IO.Directory.GetDirectories(select_Treenode.Name)

                            For Cnt = 0 To dirs.Length - 1
                                select_Treenode.Nodes.Add(dirs(Cnt), System.IO.Path.GetFileName(dirs(Cnt)), 2, 3)
                            Next

                        End If

                    End If
                End If

                If Send_Int = 0 Then
                    ' Toggles only when the handled node is the current selection, so a click on a
                    ' node that is not selected fills it but does not expand it.
                    If select_Treenode Is TreeView1.SelectedNode Then
                        If select_Treenode.IsExpanded = False Then
                            select_Treenode.Expand()
                        Else
                            select_Treenode.Collapse()
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
            TreeView1.ResumeLayout()
        End If

        Exit Sub

    End Sub
    Sub MakeTreeViewStart()
        TreeView1.SuspendLayout()
        Try
            LoadSysIcon()
            TreeView1.ImageList = ImageList1
            TreeView1.Nodes.Clear()
            ' The order of the roots matters. MakeTreeView reaches them by index, with 0 for local
            ' paths and 1 for paths that begin with "\\".
            TreeView1.Nodes.Add("コンピューター", "コンピューター", 14, 14)
            TreeView1.Nodes.Add("ネットワーク", "ネットワーク", 12, 12)
        Catch ex As Exception

        End Try
        TreeView1.ResumeLayout()
    End Sub

    Sub MakeTreeView(ByVal Send_TreeNodePath As String, ByVal Send_SelectOnOff As Integer)
        TreeView1.SuspendLayout()
        Try
            Dim TempTreeNodePath As String
            Dim TempTreeNodeName As String
            TempTreeNodePath = Send_TreeNodePath
            TempTreeNodeName = Nothing

            Dim select_TreeNode As TreeNode
            ' Every step below selects a node and then calls the click logic with no sender. That
            ' fills the node's children and expands it, so the next path segment can be matched by
            ' text without case.
            If TempTreeNodePath Like "\\*" Then '\\で始まってたら

                TreeView1.SelectedNode = TreeView1.Nodes.Item(1)
                TreeView1_NodeMouseClick(Nothing, Nothing)


                ' For "\\host\share\dir", the first segment "host" is matched among the second
                ' root's children and "share\dir" is left for the loop. With no backslash after
                ' the host, Strings.Left gets -1 and throws, and the empty Catch ends the walk.
                TempTreeNodePath = Mid(TempTreeNodePath, 3)
                TempTreeNodeName = Strings.Left(TempTreeNodePath, InStr(TempTreeNodePath, "\") - 1)
                TempTreeNodePath = Mid(TempTreeNodePath, InStr(TempTreeNodePath, "\") + 1)


                For Each select_TreeNode In TreeView1.Nodes(1).Nodes
                    If LCase(select_TreeNode.Text) = LCase(TempTreeNodeName) Then

                        '先にコンピューターのノードのフォルダを作ってしまう。
                        TreeView1.SelectedNode = select_TreeNode
                        TreeView1_NodeMouseClick(Nothing, Nothing)

                        Exit For
                    End If
                Next
            Else
                TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
                TreeView1_NodeMouseClick(Nothing, Nothing)

                If LCase(TempTreeNodePath) = LCase(Path_Desktop) OrElse TempTreeNodePath Like Path_Desktop & "[\/]*" Then
                    TempTreeNodePath = Replace(TempTreeNodePath, Path_Desktop, "デスクトップ")
                ElseIf LCase(TempTreeNodePath) = LCase(Path_MyDocuments) OrElse TempTreeNodePath Like Path_MyDocuments & "[\/]*" Then
                    TempTreeNodePath = Replace(TempTreeNodePath, Path_MyDocuments, "マイドキュメント")
                End If
                ' A folder saved as the system lists it may use "/", which is split like "\".
                TempTreeNodePath = Replace(TempTreeNodePath, "/", "\")

                If InStr(TempTreeNodePath, "\") = 0 Then
                    TempTreeNodeName = TempTreeNodePath
                    TempTreeNodePath = Nothing
                Else
                    TempTreeNodeName = Strings.Left(TempTreeNodePath, InStr(TempTreeNodePath, "\") - 1)
                    ' A drive segment such as "D:" gets its backslash back so it matches the drive
                    ' node text "D:\". For example, "D:\Data\X" leaves "Data\X" for the loop.
                    If TempTreeNodeName Like "?:" Then
                        TempTreeNodeName = TempTreeNodeName & "\"
                    End If
                    TempTreeNodePath = Mid(TempTreeNodePath, InStr(TempTreeNodePath, "\") + 1)
                End If

                For Each select_TreeNode In TreeView1.Nodes(0).Nodes
                    If LCase(select_TreeNode.Text) = LCase(TempTreeNodeName) Then

                        '先にコンピューターのノードのフォルダを作ってしまう。
                        TreeView1.SelectedNode = select_TreeNode
                        TreeView1_NodeMouseClick(Nothing, Nothing)

                        Exit For
                    End If
                Next

                ' A path that names only a top-level node, such as a bare drive or the desktop,
                ' ends here.
                If TempTreeNodePath = Nothing Then
                    TreeView1.ResumeLayout()
                    Exit Sub
                End If
            End If

            Do
                If InStr(TempTreeNodePath, "\") = 0 Then
                    TempTreeNodeName = TempTreeNodePath
                    TempTreeNodePath = Nothing
                Else
                    TempTreeNodeName = Strings.Left(TempTreeNodePath, InStr(TempTreeNodePath, "\") - 1)
                    TempTreeNodePath = Mid(TempTreeNodePath, InStr(TempTreeNodePath, "\") + 1)
                End If
                Dim Return_Cnt As Integer = 0
                For Each select_TreeNode In TreeView1.SelectedNode.Nodes
                    If LCase(select_TreeNode.Text) = LCase(TempTreeNodeName) Then
                        Return_Cnt = 1
                        TreeView1.SelectedNode = select_TreeNode
                        TreeView1_NodeMouseClick(Nothing, Nothing)
                        Exit For
                    End If
                Next
                ' When a segment is missing but the parent folder exists, a placeholder node is
                ' added and selected, and the walk stops. For example, "C:\Work\New\Sub" with no
                ' "New" folder adds "New" under Work, and "Sub" is dropped.
                If Return_Cnt = 0 AndAlso System.IO.Directory.Exists(TreeView1.SelectedNode.Name) = True Then
                    Dim Temp_TreeNode As TreeNode = TreeView1.SelectedNode.Nodes.Add(TreeView1.SelectedNode.Name & "\" & TempTreeNodeName, TempTreeNodeName, 278, 278)
                    Temp_TreeNode.Tag = "CreateSubFolder"
                    TreeView1.SelectedNode = Temp_TreeNode
                    TreeView1_NodeMouseClick(Nothing, Nothing)
                    Exit Sub
                End If
                If TempTreeNodePath = Nothing Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception

        End Try
        TreeView1.ResumeLayout()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click


        Dim FolderText As String
        Dim select_TreeNode As TreeNode
        Dim ChangeInt As Integer

        Do
            FolderText = Nothing
            select_TreeNode = TreeView1.SelectedNode
            Try

                ' The mode comes from the button's caption, which the click logic and the create
                ' branch below set.
                If Button3.Text = "サブフォルダ名の変更" Then
                    ChangeInt = 1
                Else
                    ChangeInt = 0
                End If

                If ChangeInt = 1 Then
                    FolderText = InputBox("サブフォルダ名を入力してください。", "サブフォルダ名の入力", select_TreeNode.Text, Me.Left + 40, Me.Top + Me.Height \ 2 - 80)
                Else
                    FolderText = InputBox("サブフォルダ名を入力してください。", "サブフォルダ名の入力", "新しいフォルダー", Me.Left + 40, Me.Top + Me.Height \ 2 - 80)
                End If

                ' Cancelling or clearing the InputBox gives an empty string, which equals Nothing
                ' here and ends the handler.
                If FolderText = Nothing Then

                    Exit Do
                End If
            Catch ex As Exception

            End Try

            Try


                Dim Temp_Name As String
                If ChangeInt = 1 Then
                    ' Keeps the node's path up to the last occurrence of its text and adds the new
                    ' name. For example, "C:\Work\New" with text "New" gives "C:\Work\" followed
                    ' by the new name.
                    Temp_Name = Strings.Left(select_TreeNode.Name, InStrRev(select_TreeNode.Name, select_TreeNode.Text) - 1) & FolderText
                Else
                    ' Trims a trailing backslash so drive keys such as "C:\" give "C:\Name" and
                    ' not "C:\\Name".
                    Temp_Name = select_TreeNode.Name.TrimEnd("\"c) & "\" & FolderText
                End If
                ' Only the disk is checked. A placeholder sibling with the same name is not
                ' detected. When a folder exists, Continue Do asks again.
                If System.IO.Directory.Exists(Temp_Name) = True Then
                    MsgBox("フォルダが既に存在します。" & vbNewLine & "別の名前にしてください。", MsgBoxStyle.Exclamation, "フォルダの重複")
                    Continue Do
                End If


                ' This handler changes only tree nodes. Nothing on disk is created or renamed
                ' here.
                If ChangeInt = 1 Then
                    TreeView1.SelectedNode.Name = Temp_Name
                    TreeView1.SelectedNode.Text = FolderText
                Else
                    Dim Temp_TreeNode As TreeNode = select_TreeNode.Nodes.Add(Temp_Name, FolderText, 278, 278)
                    Temp_TreeNode.Tag = "CreateSubFolder"
                    TreeView1.SelectedNode = Temp_TreeNode
                    Button1.Enabled = True
                    Button3.Text = "サブフォルダ名の変更"
                End If

                TreeView1.Focus()
            Catch ex As Exception

            End Try
            Exit Do
        Loop

        Exit Sub
    End Sub

    Private Sub TreeView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        Dim select_TreeNode As TreeNode
        select_TreeNode = TreeView1.SelectedNode

        If e.KeyCode = System.Windows.Forms.Keys.Delete Then
            ' Only unsaved subfolder nodes can be deleted. The click logic then runs on the new
            ' selection to refresh the buttons and the label, as a double click does, so the new
            ' selection is not expanded or collapsed.
            If select_TreeNode.Tag Is "CreateSubFolder" Then

                TreeView1.SelectedNode.Remove()
                TreeView1_NodeMouseClick2(Nothing, Nothing, 1)
            End If
        End If
    End Sub


End Class
