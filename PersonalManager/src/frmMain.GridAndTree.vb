' Event handlers for the main form's grid (GView1) and tree (TreeView1) views: opening a record's
' file or URL through the shell, a per-column search dialog, image thumbnails in TV1, renaming a
' title from the tree, dragging a file out, and keyword searches over the tree nodes. Handlers
' share form-level state: the selected row and target fields, blnDispMode (True for grid, False
' for tree), blnThumbView, blnSlideShow and intSelectedColumn. A record's tree node text holds its
' fields joined by ";", and the rename, drag and search code read fields by fixed positions: 1
' title, 2 file path or URL, 3 registrant, 4 and 5 dates, 6 description. Option Compare Text makes
' every = and Select Case on strings here case-insensitive, so "jpg" matches "JPG".
Option Compare Text

Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "ユーザーが作成した関数"

    ''' <summary>
    ''' Opens the selected grid row's file or URL through the shell and blocks until that program
    ''' exits.
    ''' </summary>
    Private Sub btnApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApp.Click

        ' Lets queued window messages, such as the repaint after the click, run before the form
        ' blocks in WaitForExit.
        System.Windows.Forms.Application.DoEvents()

        Try

            ' With no current cell this throws a NullReferenceException, which the bare Catch
            ' below absorbs without any message.
            intSelectLine = GView1.CurrentCell.RowIndex
            intSelectID = GView1.CurrentRow.Cells(0).Value

            ' Grid columns are read by position: 0 ID, 2 type, 3 full path or URL, matching the
            ' captions set for the search dialog.
            strTargetType = GView1.Rows(intSelectLine).Cells(2).Value
            strTargetFile = GView1.Rows(intSelectLine).Cells(3).Value

            Dim p As System.Diagnostics.Process

            ' StartShell opens the path or URL through its shell association. WaitForExit
            ' blocks this form until that process ends. When no new process is started, Start
            ' returns Nothing and the call below throws, which the empty Catch absorbs.
            p = StartShell(strTargetFile)
            '以下でプロセスの終了を待つ意味
            p.WaitForExit()

        Catch ex As System.ComponentModel.Win32Exception
            ' The path or URL could not be opened, as when the file is missing.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Personal Contents Manager")
        Catch

        End Try

    End Sub

    Private Sub GView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GView1.MouseDoubleClick

        ' Reuses the display button's handler with Nothing for both arguments, so btnDisp_Click
        ' must not read sender or e.
        btnDisp_Click(Nothing, Nothing)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        frmSearch.Close()

    End Sub

    Private Sub GView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GView1.KeyDown

        If e.KeyCode = Keys.Escape Then

            ' An empty key is passed to SearchRecords; the hint placed in frmSearch's box tells
            ' the user that Escape brings the data back.
            SearchRecords("")

        ElseIf e.KeyCode = Keys.Enter Then


        End If

    End Sub

    Private Sub txtCreateUser_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCreateUser.Enter

        ' Selecting on entry lets typing replace the whole name.
        txtCreateUser.SelectAll()

    End Sub

    Private Sub txtCreateUser_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtCreateUser.MouseDown

        ' Needed as well because a mouse click sets the caret and would undo the selection made on
        ' Enter.
        txtCreateUser.SelectAll()

    End Sub

    ''' <summary>
    ''' The window's height: 715 as designed at autoscale 6x12, scaled to the autoscale that this
    ''' machine gives, so that the layout fits (under Mono with a Japanese font, 6x13 gives 775).
    ''' </summary>
    Private Function GetMainHeight() As Integer
        Return 715 * CurrentAutoScaleDimensions.Height / 12
    End Function

    Private Sub frmMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' The sizes here must match ReformMain. Height is always GetMainHeight(). Grid mode allows
        ' widths of 650 or more, while tree mode is held at exactly 325.
        Me.Height = GetMainHeight()

        If blnDispMode = True Then

            ' Only a lower limit applies in grid mode: a drag to 500 snaps back to 650, while a
            ' drag to 900 stays at 900.
            If Me.Width < 650 Then

                Me.Width = 650

            End If

        Else

            Me.Width = 325

        End If


    End Sub

    ''' <summary>
    ''' A right click opens the column search dialog, captioned for the current cell's column.
    ''' </summary>
    Private Sub GView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GView1.MouseUp

        ' No column search is offered while frmWeb is showing.
        If frmWeb.Visible = True Then Return

        ' GREP search mode has no per-column search; under Option Compare Text, a different letter
        ' case still matches.
        If cmbSearchKey.SelectedItem = "GREP検索" Then

            Return

        End If

        System.Windows.Forms.Application.DoEvents()

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' intSelectedColumn keeps the column index, 0 to 7, for the search that follows; a
            ' column past 7 leaves both the caption and the index as they were from the last right
            ' click.
            Select Case GView1.CurrentCell.ColumnIndex

                Case 0

                    frmSearch.Text = " 検索　[ID]"
                    intSelectedColumn = 0

                Case 1

                    frmSearch.Text = " 検索　[タイトル]"
                    intSelectedColumn = 1

                Case 2

                    frmSearch.Text = " 検索　[タイプ]"
                    intSelectedColumn = 2

                Case 3

                    frmSearch.Text = " 検索　[ファイル名(ﾌﾙﾊﾟｽ/URL)]"
                    intSelectedColumn = 3

                Case 4

                    frmSearch.Text = " 検索　[登録者]"
                    intSelectedColumn = 4

                Case 5

                    frmSearch.Text = " 検索　[作成日]"
                    intSelectedColumn = 5

                Case 6

                    frmSearch.Text = " 検索　[登録日]"
                    intSelectedColumn = 6

                Case 7

                    frmSearch.Text = " 検索　[説 明]"
                    intSelectedColumn = 7

            End Select

            ' The hint text is selected so that the first key typed replaces it.
            frmSearch.txtSearch.Text = "[ESC]ｷｰでﾃﾞｰﾀを戻します"
            frmSearch.txtSearch.SelectAll()
            frmSearch.StartPosition = FormStartPosition.CenterParent
            ' Modal, so this handler waits until the search dialog closes.
            frmSearch.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' Shows the image of the given grid row in TV1 when its type column names an image format, and
    ''' hides TV1 for any other type.
    ''' </summary>
    Public Sub ThumbView(ByVal vintLIne As Integer)

        Try

            Dim strTargetType As String
            strTargetType = GView1.Rows(vintLIne).Cells(2).Value

            Select Case strTargetType

                Case "JPG", "JPEG", "PNG", "BMP", "GIF"

                    ' Only visibility depends on blnThumbView; the image is still loaded below
                    ' when the flag is False.
                    If blnThumbView = True Then TV1.Visible = True

                Case Else

                    ' Non-image rows leave without clearing TV1, so its previous image stays in it
                    ' while hidden.
                    TV1.Visible = False
                    Exit Sub

            End Select

            Dim strFilePath As String
            strFilePath = GView1.Rows(vintLIne).Cells(3).Value

            ' Cleared first so that TV1 holds just the current row's image; any failure here, such
            ' as a row index out of range, is swallowed by the Catch.
            TV1.Clear()
            TV1.Add(DownloadImage(strFilePath))

        Catch ex As Exception

        End Try

    End Sub

    Private Sub GView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GView1.SelectionChanged

        ' With thumbnails switched off, changing the selection does no work at all.
        If blnThumbView = False Then Exit Sub

        Try

            Dim intLine As Integer = GView1.CurrentRow.Index
            ThumbView(intLine)

        Catch ex As Exception
            '同じカーソルが選択されている場合にもファイル名が変更された時にも一応イベントが反応するらしい
            '一見不可解だが、何の不具合も起こさないのでとりあえずエラーは無視
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking the thumbnail switches the thumbnail feature off until grpControl is
    ''' double-clicked again.
    ''' </summary>
    Private Sub TV1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TV1.MouseDoubleClick

        If blnThumbView = True Then

            blnThumbView = False
            TV1.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Thumbnails can be switched back on only while cmbSmode shows an image type; for other types
    ''' this does nothing.
    ''' </summary>
    Private Sub grpControl_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpControl.MouseDoubleClick

        Select Case cmbSmode.Text

            Case "JPG", "JPEG", "PNG", "BMP", "GIF"

                If blnThumbView = False Then
                    TV1.Visible = True
                    blnThumbView = True

                End If
        End Select

    End Sub
    ''' <summary>
    ''' For WMA and MP3 the interval controls are hidden and blnSlideShow keeps whatever value it
    ''' had; every other type turns blnSlideShow on and shows UpDown1 with its label.
    ''' </summary>
    Private Sub chkRepeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeat.CheckedChanged

        If chkRepeat.Checked = True Then

            chkRepeat.Text = "連続表示をします。"

            If cmbSmode.Text = "WMA" Or cmbSmode.Text = "MP3" Then

                UpDown1.Visible = False
                lblSecond.Visible = False

            Else

                blnSlideShow = True

                UpDown1.Visible = True
                lblSecond.Visible = True

            End If

        Else

            ' Unchecking always clears blnSlideShow and hides the interval controls, whatever the
            ' type.
            blnSlideShow = False
            UpDown1.Visible = False
            lblSecond.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Checked switches to the narrow tree mode, unchecked to the grid mode; blnDispMode is updated
    ''' before the layout changes, since frmMain_ResizeEnd reads it to decide the width.
    ''' </summary>
    Private Sub chkDisp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisp.CheckedChanged

        System.Windows.Forms.Application.DoEvents()

        If chkDisp.Checked = True Then

            blnDispMode = False
            ' The tree is made visible before the narrow layout is applied, and SetTreeView fills
            ' it only after the form has its new size.
            TreeView1.Visible = True
            System.Windows.Forms.Application.DoEvents()
            Call ReformMain(blnDispMode)
            Call SetTreeView()

        Else

            blnDispMode = True
            ' Here the layout is widened first and the tree hidden afterwards, so the window is
            ' never shown narrow with the tree gone.
            Call ReformMain(blnDispMode)
            TreeView1.Visible = False
            System.Windows.Forms.Application.DoEvents()

        End If

    End Sub

    ''' <summary>
    ''' False is the narrow tree mode: fixed border, 325 wide, entry and search controls hidden,
    ''' rename box shown. True is the full grid mode: sizable, 650 wide, and frmSkyDrive closed.
    ''' Both are GetMainHeight() high.
    ''' </summary>
    Private Sub ReformMain(ByVal vblnDispMode As Boolean)

        If vblnDispMode = False Then

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
            Windows.Forms.Application.DoEvents()

            Label1.Visible = False
            Label2.Visible = False
            Label3.Visible = False
            ' Label4 stays visible in both modes and is moved to the left edge of the narrow
            ' window.
            Label4.Left = 10
            Label5.Visible = False
            Label6.Visible = False
            Label7.Visible = False
            Label8.Visible = False
            Label9.Visible = False
            txtFilePath.Visible = False
            txtCreateUser.Visible = False
            txtTitle.Visible = False
            DTP1.Visible = False
            DTP2.Visible = False
            btnRef.Visible = False
            btnPreview.Visible = False
            btnResist.Visible = False
            btnFResist.Visible = False
            cmbSearchKey.Visible = False
            lblSearchKey.Visible = False
            txtItem1.Visible = False
            lblEscape.Visible = False
            chkRepeat.Visible = False
            txtitem2.Visible = False
            lblSecond.Visible = False
            btnSearch.Visible = False
            btnClear.Visible = False
            lblTitle.Visible = True
            txtUpTitle.Visible = True
            ' The rename box starts empty each time tree mode is entered.
            txtUpTitle.Text = ""
            btnUpdate.Visible = True
            btnDisp.Visible = False
            btnEdit.Visible = False
            btnDelete.Visible = False
            TV1.Visible = False
            btnApp.Visible = False
            btnSetup.Visible = False
            Me.Width = 325
            Me.Height = GetMainHeight()
            Windows.Forms.Application.DoEvents()

        Else

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

            ' frmSkyDrive is closed on leaving tree mode.
            If frmSkyDrive.Visible = True Then

                frmSkyDrive.Close()

            End If

            Label1.Visible = True
            Label2.Visible = True
            Label3.Visible = True
            Label4.Left = 332
            Label4.Text = "作成日"
            Label5.Visible = True
            Label6.Visible = True
            Label7.Visible = True
            Label8.Visible = True
            Label9.Visible = True
            txtFilePath.Visible = True
            txtCreateUser.Visible = True
            txtTitle.Visible = True
            DTP1.Visible = True
            DTP2.Visible = True
            btnRef.Visible = True
            btnPreview.Visible = True
            btnResist.Visible = True
            btnFResist.Visible = True
            cmbSearchKey.Visible = True
            ' Grid mode always starts with the title as the search key.
            cmbSearchKey.Text = "タイトル"
            txtItem1.Visible = True
            btnSearch.Visible = True
            lblSearchKey.Visible = True
            btnClear.Visible = True
            lblTitle.Visible = False
            txtUpTitle.Visible = False
            btnUpdate.Visible = False
            btnDisp.Visible = True
            btnEdit.Visible = True
            btnDelete.Visible = True
            btnApp.Visible = True
            btnSetup.Visible = True
            Me.Width = 650
            Me.Height = GetMainHeight()

            ' Keeps the widened window on the primary screen: on a screen 1920 wide, Left 1500
            ' gives 2150 > 1920, so Left becomes 1270 and the right edge meets the screen edge.
            If Me.Left + 650 > Screen.PrimaryScreen.Bounds.Width Then

                Me.Left = Screen.PrimaryScreen.Bounds.Width - 650

            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes txtUpTitle's text as the new title to the database, then rebuilds the selected node's
    ''' text to match.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        Try

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim intID As Integer
            ' With no node selected this throws; the outer Catch shows the exception message.
            Dim strSelect As String = TreeView1.SelectedNode.Text
            Dim strOldTitle As String
            Dim strUpdateValue As String
            Dim strUpdateSql As String
            Dim olecon As OleDbConnection
            Dim olecmd As OleDbCommand
            Dim aryData() As String
            Dim strData As String

            ' The title is field 1 of the node text; rebuilding the text below also needs fields 0
            ' and 2 to 6.
            aryData = Split(strSelect, ";")

            strOldTitle = Trim(aryData(1))

            ' The updated row is the one whose ID lblID shows, not one read from the node text, so
            ' lblID has to belong to the selected node; non-numeric label text throws on this
            ' conversion.
            intID = lblID.Text

            strUpdateValue = txtUpTitle.Text

            ' The title is passed as a positional OleDb parameter, matched to ? by order; the ID
            ' goes into the SQL text as an Integer.
            strUpdateSql = "UPDATE mypc_data SET タイトル = ?" & " WHERE " & _
                               "ID = " & intID


            olecon = New OleDbConnection(strConn)
            olecmd = New OleDbCommand(strUpdateSql, olecon)
            olecmd.Parameters.AddWithValue("?", strUpdateValue)

            olecon.Open()

            Try
                olecmd.ExecuteNonQuery()

                ' The new title is padded to 50 characters to keep the node's fixed-width layout:
                ' "Memo" becomes "Memo" plus 46 spaces. Trim strips that padding again when the
                ' field is read back.
                strData = aryData(0) & ";" & strUpdateValue.PadRight(50) & ";" & _
                          aryData(2) & ";" & aryData(3) & ";" & aryData(4) & ";" & aryData(5) & ";" & aryData(6)

                TreeView1.SelectedNode.Text = strData
                TreeView1.Refresh()
                TreeView1.Focus()

            Catch

                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("更新に失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

            End Try

            olecmd.Dispose()
            olecon.Close()

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

        ' Also restores the cursor when the outer Catch has shown an error.
        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    Private Sub txtUpTitle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUpTitle.KeyDown

        Try

            ' Enter commits the rename.
            If e.KeyCode = Keys.Enter Then btnUpdate_Click(Nothing, Nothing)

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Offers the dragged record's file path as a FileDrop for copying into other programs.
    ''' </summary>
    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag

        Try

            Dim strData() As String
            ' TreeNode.ToString prefixes "TreeNode: " to the node text, which changes only field
            ' 0, so field 2 is still the path; nodes without ";" throw here and the empty Catch
            ' cancels the drag.
            strData = Split(e.Item.ToString, ";")

            Dim files() As String
            Dim obj As Windows.Forms.DataObject
            Dim effects As Windows.Forms.DragDropEffects

            ReDim files(0)
            files(0) = strData(2)

            obj = New Windows.Forms.DataObject(Windows.Forms.DataFormats.FileDrop, files)
            effects = Windows.Forms.DragDropEffects.Copy

            TreeView1.DoDragDrop(obj, effects)

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' A right click on a node shows the context menu with its keyword box and view combo reset to
    ''' their prompt texts.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then

            CMS1.Show()
            txtMItem1.Text = "検索キーワード"
            txtMItem1.Focus()
            cmbMItem1.Text = "ツリー表示切替"

        End If

    End Sub

    ''' <summary>
    ''' On Enter, collects every record node whose text contains the keyword into a table and shows
    ''' it in frmReference.
    ''' </summary>
    Private Sub txtMItem1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMItem1.KeyDown

        Dim dt_Temp As DataTable = New DataTable
        Dim dr_Temp As DataRow
        Dim blnFound As Boolean = False
        Dim blnNext As Boolean

        ' The table's columns follow the node fields 1 to 6, with a type column derived from the
        ' path.
        dt_Temp.Columns.Add("タイプ", GetType(String))
        dt_Temp.Columns.Add("タイトル", GetType(String))
        dt_Temp.Columns.Add("ファイル名", GetType(String))
        dt_Temp.Columns.Add("登録者", GetType(String))
        dt_Temp.Columns.Add("作成日", GetType(String))
        dt_Temp.Columns.Add("登録日", GetType(String))
        dt_Temp.Columns.Add("説明", GetType(String))

        Dim i As Integer

        Try


            If e.KeyCode = Keys.Enter Then

                CMS1.Close()

                For Each objTreeNode As TreeNode In GetAllNodes(TreeView1.Nodes)

                    ' The match is a case-insensitive substring test on the whole node text, so a
                    ' keyword can hit any field, not only the title. Only record nodes hold fields
                    ' joined by ";": type and folder nodes are passed over.
                    If InStr(objTreeNode.Text, txtMItem1.Text, CompareMethod.Text) > 0 And InStr(objTreeNode.Text, ";") > 0 Then

                        blnFound = True
                        Dim strNodeText As String = objTreeNode.Text
                        Dim aryItem() As String = Split(strNodeText, ";")
                        dr_Temp = dt_Temp.NewRow()

                        If InStr(aryItem(2), "http://") > 0 Or InStr(aryItem(2), "https://") > 0 Then
                            dr_Temp("タイプ") = "URL"
                        Else
                            dr_Temp("タイプ") = Microsoft.VisualBasic.Right(aryItem(2), Microsoft.VisualBasic.Len(aryItem(2)) - InStrRev(aryItem(2), "."))
                        End If

                        ' Upper-cased so that the types read "JPG", "PNG" and so on, as in the
                        ' grid.
                        dr_Temp("タイプ") = Microsoft.VisualBasic.StrConv(dr_Temp("タイプ"), VbStrConv.Uppercase)
                        dr_Temp("タイトル") = Trim(aryItem(1))
                        dr_Temp("ファイル名") = aryItem(2)
                        dr_Temp("登録者") = aryItem(3)
                        dr_Temp("作成日") = aryItem(4)
                        dr_Temp("登録日") = aryItem(5)
                        dr_Temp("説明") = aryItem(6)
                        dt_Temp.Rows.Add(dr_Temp)

                        Select Case i

                            Case MsgBoxResult.Cancel

                                txtItem1.Text = ""
                                Exit For

                            Case MsgBoxResult.Yes

                                TreeView1.SelectedNode = objTreeNode
                                TreeView1.Focus()
                                txtMItem1.Text = ""
                                blnNext = False
                                Windows.Forms.Application.DoEvents()
                                Exit For

                            Case Else

                                blnNext = True

                        End Select

                    End If

                Next

                ' The keyword is cleared whether or not anything matched.
                txtMItem1.Text = ""

                If blnFound = False Then

                    MsgBox("検索結果はありませんでした。", MsgBoxStyle.Information, " Personal Contents Manager")
                    Exit Sub

                End If

                ' The results reach frmReference's grid through a DataView, and the dialog is
                ' modal.
                Dim pdv_Temp As DataView = New DataView(dt_Temp)
                frmReference.DView1.DataSource = pdv_Temp
                frmReference.ShowDialog()

            End If

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Steps through the matching nodes one message box at a time: Yes selects the node and stops,
    ''' No moves on to the next, Cancel stops and clears txtItem1.
    ''' </summary>
    Private Sub txtMItemX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim intAnswer As Integer
        Dim blnFound As Boolean

        Try

            If e.KeyCode = Keys.Enter Then

                CMS1.Close()

                For Each objTreeNode As TreeNode In GetAllNodes(TreeView1.Nodes)

                    If InStr(objTreeNode.Text, txtMItem1.Text, CompareMethod.Text) > 0 Then

                        Dim strNodeText As String = objTreeNode.Text

                        Dim aryItem() As String
                        aryItem = Split(strNodeText, ";")
                        Dim strPrevInfo As String

                        ' "---" is removed from field 0 before it is joined to the trimmed title.
                        strPrevInfo = _
                        "<<検索結果>>" & vbCrLf & "　【タイトル】：　" & Replace(aryItem(0), "---", "") & Trim(aryItem(1)) & _
                        vbCrLf & "　【ファイル】：　" & aryItem(2) & _
                        vbCrLf & "　【作成者】：　" & aryItem(3) & _
                        vbCrLf & "　【作成日】：　" & aryItem(4) & _
                        vbCrLf & "　【登録日】：　" & aryItem(5)

                        ' The description line appears only when that field is not empty.
                        If aryItem(6) <> "" Then

                            strPrevInfo = strPrevInfo & vbCrLf & "　【説　明】：　" & aryItem(6)

                        End If

                        intAnswer = MsgBox(strPrevInfo & vbCrLf & "　　　　　　　　　　　　　... でよろしいですか？   【いいえ】で次の候補を検索します。", _
                                           MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, " Personal Contents Manager")

                        Select Case intAnswer

                            Case MsgBoxResult.Cancel

                                txtItem1.Text = ""
                                Exit For

                            Case MsgBoxResult.Yes

                                TreeView1.SelectedNode = objTreeNode
                                TreeView1.Focus()
                                txtMItem1.Text = ""
                                ' blnFound is True only when the last answer was No, so the
                                ' closing message reports that no further candidates were left.
                                blnFound = False
                                Windows.Forms.Application.DoEvents()
                                Exit For

                            Case Else

                                blnFound = True

                        End Select

                    End If

                Next

                txtMItem1.Text = ""

                If blnFound = True Then MsgBox("残りの検索結果はゼロでした。", MsgBoxStyle.Information, " Personal Contents Manager")

            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Flattens the tree depth-first, each node before its children: a root A with children B
    ''' (holding D) and C gives A, B, D, C, the order in which both searches visit nodes.
    ''' </summary>
    Private Function GetAllNodes(ByVal Nodes As TreeNodeCollection) As ArrayList

        Dim ar As New ArrayList
        For Each objNode As TreeNode In Nodes

            ar.Add(objNode)

            If objNode.GetNodeCount(False) > 0 Then

                ar.AddRange(GetAllNodes(objNode.Nodes))

            End If

        Next

        Return ar

    End Function

    ''' <summary>
    ''' Index 0 rebuilds the tree, 1 collapses it, and any other index, including -1 for no
    ''' selection, expands every node.
    ''' </summary>
    Private Sub cmbMItem1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMItem1.SelectedIndexChanged

        CMS1.Close()

        If cmbMItem1.SelectedIndex = 0 Then

            SetTreeView()

        ElseIf cmbMItem1.SelectedIndex = 1 Then

            TreeView1.CollapseAll()

        Else

            TreeView1.ExpandAll()

        End If

    End Sub

    Private Sub txtMItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMItem2.Click

        ' Opens a new message in the default mail program through the mailto: scheme.
        StartShell("MAILTO:contact@mail.example")

    End Sub
    Private Sub txtMItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMItem3.Click

        ' Explorer opens My Documents by itself; the opener is given that folder.
        StartShell("Explorer.exe", Environment.GetFolderPath(Environment.SpecialFolder.Personal))

    End Sub


#End Region

End Class
