Imports System.Drawing
Imports System.Reflection

Public Class SkyDrivePanelTests

    ''' <summary>
    ''' What a drop of the node on the target node of the tree hands its handler.
    ''' </summary>
    Private Shared Function DropOn(ByVal tree As TreeView, ByVal target As TreeNode, ByVal dragged As TreeNode) As DragEventArgs
        target.EnsureVisible()
        Dim point As Point = tree.PointToScreen(New Point(target.Bounds.X + 2, target.Bounds.Y + 2))
        Return New DragEventArgs(New DataObject(dragged), 0, point.X, point.Y, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    Private Shared Function Child(ByVal node As TreeNode, ByVal text As String) As TreeNode
        For Each item As TreeNode In node.Nodes
            If item.Text = text Then Return item
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ThePanelListsUploadsDownloadsAndDeletesDriveFiles()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim photo As String = MakeFile("pics\x.jpg", "local")
                  ' The drive is in My Documents, which tests/run points at a new folder; each test
                  ' has a root folder of its own there.
                  strSkyFolder = "Drive" & Guid.NewGuid.ToString("N")
                  Dim drive As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SkyDrive", strSkyFolder)
                  Directory.CreateDirectory(Path.Combine(drive, "PDF"))
                  File.WriteAllText(Path.Combine(drive, "PDF", "y.pdf"), "drive")
                  Insert(1, "x", "JPG", photo)
                  Insert(2, "w", "JPG", MakeFile("pics\w.jpg", "wide"))
                  main.chkDisp.Checked = True
                  Dim skyNode As TreeNode = main.TreeView1.Nodes(1)
                  Assert.Equal("SkyDrive", skyNode.Text)
                  main.TreeView1.SelectedNode = skyNode
                  Dim panel As frmSkyDrive = Global.PersonalManager.My.MyProject.Forms.frmSkyDrive
                  Application.DoEvents()

                  ' Lists: a folder for each type, with the files in it.
                  Dim root As TreeNode = panel.SkyTree.Nodes(0)
                  Assert.Equal(strSkyFolder, root.Text)
                  Assert.NotNull(Child(Child(root, "PDF"), "y.pdf"))
                  Dim jpgFolder As TreeNode = Child(root, "JPG")
                  Assert.Empty(jpgFolder.Nodes)

                  ' Uploads: a record dragged from the main tree.
                  Dim record As TreeNode = main.TreeView1.Nodes(0).Nodes(0).Nodes(2).Nodes(0)
                  panel.SkyTree_DragDrop(panel.SkyTree, DropOn(panel.SkyTree, jpgFolder, record))
                  Dim drivePhoto As String = Path.Combine(drive, "JPG", "x.jpg")
                  Assert.Equal("local", File.ReadAllText(drivePhoto))
                  Dim driveNode As TreeNode = Child(Child(panel.SkyTree.Nodes(0), "JPG"), "x.jpg")
                  Assert.NotNull(driveNode)
                  ' Also when dropped on the tree's empty space below its nodes.
                  Dim lastNode As TreeNode = panel.SkyTree.Nodes(0).LastNode
                  Dim below As Point = New Point(5, lastNode.Bounds.Bottom + 5)
                  Assert.Null(panel.SkyTree.GetNodeAt(below))
                  below = panel.SkyTree.PointToScreen(below)
                  Dim second As TreeNode = main.TreeView1.Nodes(0).Nodes(0).Nodes(2).Nodes(1)
                  panel.SkyTree_DragDrop(panel.SkyTree, New DragEventArgs(New DataObject(second), 0, below.X, below.Y, DragDropEffects.Copy, DragDropEffects.Copy))
                  Assert.Equal("wide", File.ReadAllText(Path.Combine(drive, "JPG", "w.jpg")))
                  driveNode = Child(Child(panel.SkyTree.Nodes(0), "JPG"), "x.jpg")

                  ' Downloads: the drive's file dragged onto the record of the same name overwrites it.
                  File.WriteAllText(drivePhoto, "from drive")
                  Dim handler As MethodInfo = GetType(frmMain).GetMethod("TreeView1_DragDrop", BindingFlags.NonPublic Or BindingFlags.Instance)
                  handler.Invoke(main, New Object() {main.TreeView1, DropOn(main.TreeView1, record, driveNode)})
                  Assert.Contains("ダウンロード(上書き保存)を完了しました。", Messages)
                  Assert.Equal("from drive", File.ReadAllText(Path.Combine(Home, "pics", "x.jpg")))

                  ' Deletes the file right-clicked in the panel, whichever node was selected before.
                  panel.SkyTree.SelectedNode = panel.SkyTree.Nodes(0)
                  Raise(panel.SkyTree, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(driveNode, MouseButtons.Right, 1, 0, 0))
                  panel.ToolStripMenuItem1.PerformClick()
                  Assert.False(File.Exists(drivePhoto))
                  Assert.Null(Child(Child(panel.SkyTree.Nodes(0), "JPG"), "x.jpg"))
              End Sub)
    End Sub

End Class
