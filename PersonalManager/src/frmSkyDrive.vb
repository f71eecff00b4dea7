' Shows the files of a SkyDrive root folder as a three-level tree: the root node, one node per
' subfolder, and one node per file. It uploads a file dragged in from another tree and deletes a
' file chosen from the right-click menu. Load runs SetSkyFolder, which first makes sure a
' subfolder exists for every entry of strWebExt and strMPExt, so that uploads, which go to the
' subfolder named after the file extension, have somewhere to land. Each SkyDrive operation opens
' its own SkyDriveWebClient and logs on with the shared strUserName and strPassword, retrying once
' on a fresh client. Progress is reported through frmMain.lblConSky, and blnNinsho picks the same
' root share type everywhere.
Imports HgCo.WindowsLive.SkyDrive

Public Class frmSkyDrive

    ''' <summary>
    ''' The main form is shown again before this one closes.
    ''' </summary>
    Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReturn.Click

        frmMain.Show()

        Me.Close()

    End Sub

    Private Sub frmSkyDrive_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Docks this form 320 pixels to the left of the main form, with the two top edges aligned.
        Me.Left = frmMain.Left - 320
        Me.Top = frmMain.Top

        ' SetSkyFolder has already shown its own error message on failure, so the form just closes
        ' without showing a tree.
        If SetSkyFolder() = False Then
            Me.Close()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns False only when an exception reaches the outer Catch. A failure while creating a
    ''' single subfolder is swallowed and does not change the result.
    ''' </summary>
    Private Function SetSkyFolder() As Boolean

        Dim Sky As New SkyDriveWebClient
        Dim aRootWebFolder As WebFolderInfo
        Dim aSubWebFolder As WebFolderInfo
        Dim arrWebFolder() As WebFolderInfo
        Dim arrWebFile() As WebFileInfo
        Dim mainNode As New TreeNode
        Dim nodFolder As TreeNode
        Dim nodFile As TreeNode
        Dim i As Integer
        Dim k As Integer
        Dim blnResult As Boolean = True

        Cursor.Current = Cursors.WaitCursor

        Try

            ' If the first logon throws, a new client is built and logon is tried once more. A
            ' second failure falls through to the outer Catch and makes the function return False.
            Try
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)
            Catch

                frmMain.lblConSky.Text = "SkyDriveに再接続しています...."
                System.Windows.Forms.Application.DoEvents()

                Cursor.Current = Cursors.WaitCursor

                Sky = New SkyDriveWebClient
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)

            End Try

            frmMain.lblConSky.Text = "SkyDriveにログオンしました...."
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor


            ' Upload and delete make this same blnNinsho choice, so all three operations address
            ' the same root folder.
            If blnNinsho = True Then
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Private)
            Else
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Public)
            End If

            ' Each failure is ignored per entry, so one bad name does not stop the remaining
            ' subfolders from being created.
            For i = 0 To intWebExtCnt - 1

                Try

                    aSubWebFolder = WebFolderInfo.CreateSubWebFolderInstance(strWebExt(i), aRootWebFolder)

                    If Sky.IsWebFolderExists(aSubWebFolder) = False Then
                        Sky.CreateSubWebFolder(strWebExt(i), aRootWebFolder)
                    End If

                Catch
                End Try

            Next

            For i = 0 To intMPExtCnt - 1

                Try

                    aSubWebFolder = WebFolderInfo.CreateSubWebFolderInstance(strMPExt(i), aRootWebFolder)

                    If Sky.IsWebFolderExists(aSubWebFolder) = False Then
                        Sky.CreateSubWebFolder(strMPExt(i), aRootWebFolder)
                    End If

                Catch
                End Try

            Next

            frmMain.lblConSky.Text = "フォルダ構成を再現しています...."
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            ' The tree is cleared before it is rebuilt, so calling this again does not duplicate
            ' nodes.
            SkyTree.Nodes.Clear()

            mainNode.Text = strSkyFolder
            SkyTree.Nodes.Add(mainNode)

            arrWebFolder = Sky.ListSubWebFolders(aRootWebFolder)

            For i = 0 To arrWebFolder.Length - 1

                nodFolder = New TreeNode(arrWebFolder(i).Name)

                mainNode.Nodes.Add(nodFolder)

                ' FileOnly lists the files of each subfolder, so deeper folders never appear in
                ' the tree.
                arrWebFile = Sky.ListSubWebFolderFiles(arrWebFolder(i), WebFolderViewType.FileOnly)

                If arrWebFile.Length > 0 Then

                    For k = 0 To arrWebFile.Length - 1

                        nodFile = New TreeNode(arrWebFile(k).FullName)

                        nodFolder.Nodes.Add(nodFile)

                    Next

                End If

            Next

            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' Whatever nodes were added before the failure stay in the tree and are still
            ' expanded.
            blnResult = False

            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default

            MsgBox("SkyDrive設定に失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

        End Try

        Sky = Nothing

        Return blnResult

    End Function

    ''' <summary>
    ''' Accepts a node dropped from another tree. The text of that node must have at least three
    ''' ";"-separated fields, and the third field must be a local file path. A node with fewer
    ''' fields raises an index error, which the outer Catch silently absorbs.
    ''' </summary>
    Sub SkyTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SkyTree.DragDrop

        Dim intAnswer As Integer
        Dim dragNode As TreeNode
        Dim strLF As String
        Dim arrLF() As String
        Dim strExt As String
        Dim destNode As TreeNode
        Dim targetPoint As Point
        Dim oNode As Object

        Try

            dragNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            arrLF = Split(dragNode.FullPath, ";")

            ' The third field holds either a URL or a file path, and only a file path can be
            ' uploaded.
            If InStr(arrLF(2), "http://") > 0 Or InStr(arrLF(2), "https://") > 0 Then

                ' [URL] はファイルではないのでアップロードできません

                MsgBox("[URL] はファイルではないのでアップロードできません。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

                Exit Sub

            End If

            ' A path containing no "." is treated as something other than a file, and the drop is
            ' ignored.
            If InStr(dragNode.FullPath, ".") = 0 Then
                Exit Sub
            End If

            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then

                arrLF = Split(dragNode.FullPath, ";")

                ' Takes the text after the last "\". For "C:\docs\report.pdf", the length is 18
                ' and the last "\" is at position 8, so the rightmost 10 characters give
                ' "report.pdf".
                strLF = Microsoft.VisualBasic.Right(arrLF(2), Len(arrLF(2)) - InStrRev(arrLF(2), "\"))

                ' Every node is compared, including the root and folder nodes. Each match asks
                ' once, and answering No cancels the upload.
                For Each oNode In GetAllNodes(SkyTree.Nodes)
                    ' Compares the file name against the text of every node through late binding,
                    ' since oNode is declared as Object.
                    If oNode.text = strLF Then
                        intAnswer = MsgBox("SkyDrive上に同一ファイルが存在します。" & vbCrLf & _
                                       "上書き保存してよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, " Personal Contents Manager")

                        If intAnswer = MsgBoxResult.No Then
                            Exit Sub
                        End If

                    End If
                Next

                ' OK/Cancel is the final confirmation; it comes after the overwrite check.
                intAnswer = MsgBox("[" & strLF & "] をアップロードしますか？" & vbCrLf & _
                               "　　（※自動的にタイプ別に振り分けられます。）", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " Personal Contents Manager")

                If intAnswer = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                System.Windows.Forms.Application.DoEvents()


                ' The drop position arrives in screen coordinates and has to be converted before
                ' GetNodeAt can use it.
                targetPoint = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))

                ' 移動先となるノードを取得する
                destNode = CType(sender, TreeView).GetNodeAt(targetPoint)

                ' ドロップされたデータ (TreeNode) を取得する
                dragNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                ' 別の TreeView からドロップされた場合. A drop on the tree's empty space has no node;
                ' a node of this tree never gets here, as its path has no ";"-separated fields.
                If destNode Is Nothing OrElse destNode.TreeView IsNot dragNode.TreeView Then

                    ' Text is used here, not FullPath, so the fields of the dragged node itself
                    ' are split. The extension is the text after the last ".": for
                    ' "C:\docs\report.pdf", the "." is at position 15 of 18, which gives "pdf".
                    arrLF = Split(dragNode.Text, ";")

                    strExt = Microsoft.VisualBasic.Right(arrLF(2), Len(arrLF(2)) - InStrRev(arrLF(2), "."))

                    ' SkyDrive にアップロード
                    UploadSkyDrive(arrLF(2), strExt)

                End If

            End If

            ' The label is hidden on every path that reaches here, including the early exits
            ' inside the Try.
            frmMain.lblConSky.Visible = False

        Catch ex As Exception

            frmMain.lblConSky.Visible = False

        End Try


    End Sub

    ''' <summary>
    ''' Flattens the tree in depth-first pre-order: each node is added first, followed by all of its
    ''' descendants.
    ''' </summary>
    Private Function GetAllNodes(ByVal Nodes As TreeNodeCollection) As ArrayList

        Dim retAry As New ArrayList()
        Dim tn As TreeNode

        ' コレクション内のすべてのツリーノードに対して繰り返し処理を行う

        For Each tn In Nodes

            ' ArrayList に追加

            retAry.Add(tn)

            ' 子ノードがある場合は再帰呼び出し

            If tn.GetNodeCount(False) > 0 Then ' 直下のノード数が 1 件以上ある場合

                retAry.AddRange(GetAllNodes(tn.Nodes))

            End If

        Next

        Return retAry

    End Function

    ''' <summary>
    ''' Starts a Copy drag only while the form is visible, which matches the effect that DragEnter
    ''' offers.
    ''' </summary>
    Sub TreeView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles SkyTree.ItemDrag

        Try

            If Me.Visible = True Then

                ' ドラッグを開始する
                Me.DoDragDrop(e.Item, DragDropEffects.Copy)

            End If

        Catch
        End Try

    End Sub

    Sub SkyTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SkyTree.DragEnter

        ' Every drag is offered Copy; the filtering happens later, in DragDrop.
        e.Effect = DragDropEffects.Copy

    End Sub

    ''' <summary>
    ''' vstrFile is the local path and vstrType is the name of the target subfolder. The method logs
    ''' on the same way as SetSkyFolder, uploads the file, and then rebuilds the whole tree so the
    ''' new file shows up.
    ''' </summary>
    Private Sub UploadSkyDrive(ByVal vstrFile As String, ByVal vstrType As String)


        Dim aRootWebFolder As WebFolderInfo
        Dim aSubWebFolder As WebFolderInfo
        Dim arrWebFolder() As WebFolderInfo
        Dim arrWebFile() As WebFileInfo
        Dim mainNode As New TreeNode
        Dim nodFolder As TreeNode
        Dim nodFile As TreeNode
        Dim i As Integer
        Dim k As Integer
        Dim Sky As New SkyDriveWebClient

        Cursor.Current = Cursors.WaitCursor

        Try

            frmMain.lblConSky.Text = "SkyDriveと接続しています...."
            frmMain.lblConSky.Visible = True
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor


            Try
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)
            Catch

                frmMain.lblConSky.Text = "SkyDriveに再接続しています...."
                System.Windows.Forms.Application.DoEvents()

                Cursor.Current = Cursors.WaitCursor

                Sky = New SkyDriveWebClient
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)

            End Try

            frmMain.lblConSky.Text = "SkyDriveにログオンしました...."
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor


            If blnNinsho = True Then
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Private)
            Else
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Public)
            End If

            ' The subfolder is not checked or created here; this relies on SetSkyFolder having
            ' created the ones named in the extension lists.
            aSubWebFolder = WebFolderInfo.CreateSubWebFolderInstance(vstrType, aRootWebFolder)

            frmMain.lblConSky.Text = "ファイルをアップロード中...."
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            Sky.UploadWebFile(vstrFile, aSubWebFolder)

            ' The rebuild is the same as in SetSkyFolder, so the tree reflects the server state
            ' after the upload.
            SkyTree.Nodes.Clear()

            mainNode.Text = strSkyFolder
            SkyTree.Nodes.Add(mainNode)

            arrWebFolder = Sky.ListSubWebFolders(aRootWebFolder)

            For i = 0 To arrWebFolder.Length - 1

                nodFolder = New TreeNode(arrWebFolder(i).Name)

                mainNode.Nodes.Add(nodFolder)

                arrWebFile = Sky.ListSubWebFolderFiles(arrWebFolder(i), WebFolderViewType.FileOnly)

                If arrWebFile.Length > 0 Then

                    For k = 0 To arrWebFile.Length - 1

                        nodFile = New TreeNode(arrWebFile(k).FullName)

                        nodFolder.Nodes.Add(nodFile)

                    Next

                End If

            Next

            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default


        Catch ex As Exception

            ' Any failure, whether at logon, upload or listing, produces the same message as the
            ' failure on load.
            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default

            MsgBox("SkyDrive設定に失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

        End Try

        Sky = Nothing


    End Sub

    ''' <summary>
    ''' A left click also selects the node, but only a right click opens the menu.
    ''' </summary>
    Private Sub SkyTree_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles SkyTree.NodeMouseClick

        Try

            ' The clicked node becomes the selected one, which the menu's delete acts on.
            SkyTree.SelectedNode = e.Node
            ' The root and folder nodes contain no "." in their text, so they never get the delete
            ' menu.
            If InStr(SkyTree.SelectedNode.Text, ".") = 0 Then
                Exit Sub
            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then

                CMS1.Show()

            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the server file whose PathUrl matches the path of the selected node. For example,
    ''' root "Docs", folder "pdf" and file "report.pdf" give "/Docs/pdf/report.pdf". If nothing
    ''' matches, nothing is deleted and no message is shown.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Dim intAnswer As Integer
        Dim aRootWebFolder As WebFolderInfo
        Dim arrWebFolder() As WebFolderInfo
        Dim arrWebFile() As WebFileInfo
        Dim i As Integer
        Dim k As Integer
        Dim Sky As New SkyDriveWebClient
        Dim blnDel As Boolean = False
        Dim strChk As String

        Cursor.Current = Cursors.WaitCursor

        Try

            ' The "." test is repeated here because the selection can change between the right
            ' click and the menu choice.
            If InStr(SkyTree.SelectedNode.Text, ".") = 0 Then
                Exit Sub
            End If

            intAnswer = MsgBox("ファイル: [" & SkyTree.SelectedNode.Text & "] を削除します。" & vbCrLf & _
                           "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " Personal Contents Manager")

            If intAnswer = MsgBoxResult.Cancel Then
                Exit Sub
            End If


            frmMain.lblConSky.Text = "SkyDriveと接続しています...."
            frmMain.lblConSky.Visible = True
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor


            Try
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)
            Catch

                frmMain.lblConSky.Text = "SkyDriveに再接続しています...."
                System.Windows.Forms.Application.DoEvents()

                Cursor.Current = Cursors.WaitCursor

                Sky = New SkyDriveWebClient
                Sky.Timeout = 600000
                Sky.LogOn(strUserName, strPassword)

            End Try

            frmMain.lblConSky.Text = "SkyDriveにログオンしました...."
            System.Windows.Forms.Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor


            If blnNinsho = True Then
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Private)
            Else
                aRootWebFolder = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Public)
            End If

            arrWebFolder = Sky.ListSubWebFolders(aRootWebFolder)

            blnDel = False

            For i = 0 To arrWebFolder.Length - 1

                arrWebFile = Sky.ListSubWebFolderFiles(arrWebFolder(i), WebFolderViewType.FileOnly)

                If arrWebFile.Length > 0 Then

                    For k = 0 To arrWebFile.Length - 1

                        ' Turns the "\" separators of the tree path into "/" and adds a leading
                        ' "/" so the result can be compared with PathUrl.
                        strChk = "/" & Replace(SkyTree.SelectedNode.FullPath, "\", "/")

                        If arrWebFile(k).PathUrl = strChk Then

                            frmMain.lblConSky.Text = "ファイルを削除します...."
                            System.Windows.Forms.Application.DoEvents()

                            Cursor.Current = Cursors.WaitCursor

                            Sky.DeleteWebFile(arrWebFile(k))

                            ' Only the local node is removed; the tree is not rebuilt from the
                            ' server after a delete.
                            SkyTree.SelectedNode.Remove()

                            blnDel = True

                            Exit For

                        End If

                    Next

                End If

                ' blnDel stops the outer loop as well, so only the first matching file is deleted.
                If blnDel = True Then
                    Exit For
                End If

            Next

            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default


        Catch ex As Exception

            ' A failure can happen after the server delete but before the node is removed, in
            ' which case the node stays in the tree until the next rebuild.
            SkyTree.ExpandAll()

            frmMain.lblConSky.Visible = False
            Cursor.Current = Cursors.Default

            MsgBox("SkyDrive設定に失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

        End Try

        Sky = Nothing


    End Sub
End Class
