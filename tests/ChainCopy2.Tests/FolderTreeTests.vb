''' <summary>A box's destination through the folder tree Form4, or a dropped folder.</summary>
Public Class FolderTreeTests
    ''' <summary>Clicks a tree node as the user does, through the tree's own click handler.</summary>
    Private Shared Sub ClickNode(ByVal Tree As ChainCopy2.Form4, ByVal Node As TreeNode)
        ' The node is selected first because the handler is raised with Nothing for both
        ' arguments, which leaves the selection as the only node it can see.
        OnUi(Sub() Tree.TreeView1.SelectedNode = Node)
        Raise(Tree, "TreeView1_NodeMouseClick", False, {Nothing, Nothing})
    End Sub

    <Fact>
    Public Sub NetworkNodeListsTheComputersAndAComputersShares()
        Dim Net As String = NewDir()
        Directory.CreateDirectory(Path.Combine(Net, "PC1", "share1"))
        Directory.CreateDirectory(Path.Combine(Net, "PC1", "share2"))
        Directory.CreateDirectory(Path.Combine(Net, "PC2"))
        ' WINSTUB_NETWORK names a directory whose first level of folders is listed as computers
        ' and whose second level is listed as their shares.
        Environment.SetEnvironmentVariable("WINSTUB_NETWORK", Net)
        Dim f = Start(OneBox(NewDir()))
        Dim Tree = OpenDialog(Of ChainCopy2.Form4)(f.BoxPanel(0), "Label_SavePath_DoubleClick")
        ' Node 1 is the network node, and node 0 is the computer root walked in the next test.
        Dim Network = OnUi(Function() Tree.TreeView1.Nodes(1))
        ClickNode(Tree, Network)
        ' Clicking the network node fills in its children, and PC2 appears even though it has no
        ' shares.
        Assert.Equal({"PC1", "PC2"}, OnUi(Function() Network.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray()))
        ' A computer node's Name carries the "\\" prefix.
        Dim PC1 = OnUi(Function() Network.Nodes.Cast(Of TreeNode).Single(Function(n) n.Name = "\\PC1"))
        ClickNode(Tree, PC1)
        Assert.Equal({"\\PC1\share1", "\\PC1\share2"}, OnUi(Function() PC1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name).OrderBy(Function(t) t).ToArray()))
        ' A share node shows only the share name, while its Name holds the full "\\PC1\share1"
        ' path.
        Assert.Equal("share1", OnUi(Function() PC1.Nodes.Cast(Of TreeNode).Single(Function(n) n.Name = "\\PC1\share1").Text))
        CloseWith(Tree, Sub() Tree.Button2.PerformClick())
        Quit()
    End Sub

    <Fact>
    Public Sub OkOnAFolderSavesItTheTreeOpensThereAndOkSetsAPendingSubfolderMadeRenamedAndDeletedThere()
        ' The folder is made under My Documents because the tree reaches it through the マイドキュメント
        ' node, and a random suffix keeps it apart from other folders there.
        Dim Home As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim Name As String = "cc2tree" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Directory.CreateDirectory(Path.Combine(Home, Name, "dest"))
        Try
            Dim f = Start({"BOX_NUMBER_X=1", "BOX_NUMBER_Y=1"})
            Dim Tree = OpenDialog(Of ChainCopy2.Form4)(f.BoxPanel(0), "Label_SavePath_DoubleClick")
            Dim Node As TreeNode = OnUi(Function() Tree.TreeView1.Nodes(0))
            ClickNode(Tree, Node)
            ' Each click fills in the node's children, so the next level can be found by its text.
            For Each Text As String In {"マイドキュメント", Name, "dest"}
                Node = OnUi(Function() Node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = Text))
                ClickNode(Tree, Node)
            Next
            CloseWith(Tree, Sub() Tree.Button1.PerformClick())
            ' Label_SavePath keeps the full path in Tag and shows only the last folder name as
            ' Text.
            Assert.Equal({Path.Combine(Home, Name, "dest"), "dest"}, OnUi(Function() {CStr(f.BoxPanel(0).Label_SavePath.Tag), f.BoxPanel(0).Label_SavePath.Text}))

            ' Opened again, the tree shows the folder it saved.
            Tree = OpenDialog(Of ChainCopy2.Form4)(f.BoxPanel(0), "Label_SavePath_DoubleClick")
            ' FullPath joins the node texts with "\", starting from the コンピューター root.
            Assert.Equal("コンピューター\マイドキュメント\" & Name & "\dest", OnUi(Function() Tree.TreeView1.SelectedNode.FullPath))

            ' A name that is already on disk is refused with a message, and asked again.
            Directory.CreateDirectory(Path.Combine(Home, Name, "dest", "taken"))
            ' The click is raised without waiting, because it opens an input box that the next
            ' lines answer.
            Raise(Tree.Button3, "PerformClick", True)
            AnswerInputBox("サブフォルダ名の入力", "taken")
            CloseMessage("フォルダの重複")
            AnswerInputBox("サブフォルダ名の入力", "new1")
            WaitFor(Function() OnUi(Function() Tree.TreeView1.SelectedNode.Text) = "new1", "the new subfolder")
            ' Once a subfolder is pending, Button3's text changes from making a subfolder to
            ' renaming it.
            Assert.Equal({"new1", "サブフォルダ名の変更"}, OnUi(Function() {Tree.TreeView1.SelectedNode.Text, Tree.Button3.Text}))
            Raise(Tree.Button3, "PerformClick", True)
            AnswerInputBox("サブフォルダ名の入力", "renamed")
            WaitFor(Function() OnUi(Function() Tree.TreeView1.SelectedNode.Text) = "renamed", "the rename")
            Dim Pending = OnUi(Function() Tree.TreeView1.SelectedNode)
            Dim Dest = OnUi(Function() Pending.Parent)
            ' The Delete key on the pending subfolder takes its node out of the tree, so its
            ' TreeView becomes Nothing.
            Raise(Tree, "TreeView1_KeyDown", False, {Tree.TreeView1, New KeyEventArgs(Keys.Delete)})
            Assert.Null(OnUi(Function() Pending.TreeView))
            ClickNode(Tree, Dest)

            Raise(Tree.Button3, "PerformClick", True)
            AnswerInputBox("サブフォルダ名の入力", "keep")
            WaitFor(Function() OnUi(Function() Tree.TreeView1.SelectedNode.Text) = "keep", "the second subfolder")
            CloseWith(Tree, Sub() Tree.Button1.PerformClick())
            ' OK on a pending subfolder sets the destination to the parent path with "\keep"
            ' appended.
            Assert.Equal(Path.Combine(Home, Name, "dest") & "\keep", OnUi(Function() CStr(f.BoxPanel(0).Label_SavePath.Tag)))
            Quit()
        Finally
            ' The My Documents folder is removed even when an assert fails.
            Directory.Delete(Path.Combine(Home, Name), True)
        End Try
    End Sub

    <Fact>
    Public Sub FolderDroppedOnTheLabelBecomesTheDestination()
        Dim Folder As String = NewDir(), Saved As String = NewDir()
        Dim f = Start(OneBox(Saved))
        ' The destination loaded from the ini must be in place before the drop, so the change can
        ' be seen.
        WaitFor(Function() OnUi(Function() CStr(f.BoxPanel(0).Label_SavePath.Tag)) = Saved, "the saved destination")
        ' The drop carries one folder in the FileDrop format, with every effect allowed.
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {Folder}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        Raise(f.BoxPanel(0), "Label_SavePath_DragDrop", False, {Nothing, e})
        ' The dropped folder replaces the saved one, with the full path in Tag and its last name
        ' in Text.
        Assert.Equal({Folder, Path.GetFileName(Folder)}, OnUi(Function() {CStr(f.BoxPanel(0).Label_SavePath.Tag), f.BoxPanel(0).Label_SavePath.Text}))

        ' A drag of file contents that names a folder as text is taken too.
        Dim Other As String = NewDir()
        Dim Contents As New DataObject()
        Contents.SetData("FileContents", New MemoryStream())
        Contents.SetData(DataFormats.Text, Other)
        ' The effect starts as None, so the Link checked below can only come from the DragEnter
        ' handler.
        Dim e2 As New DragEventArgs(Contents, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        For Each Handler As String In {"Label_SavePath_DragEnter", "Label_SavePath_DragDrop"}
            Raise(f.BoxPanel(0), Handler, False, {Nothing, e2})
        Next
        ' DragEnter accepts the file-contents drag with the Link effect.
        Assert.Equal(DragDropEffects.Link, e2.Effect)
        Assert.Equal(Other, OnUi(Function() CStr(f.BoxPanel(0).Label_SavePath.Tag)))
        Quit()
    End Sub
End Class
