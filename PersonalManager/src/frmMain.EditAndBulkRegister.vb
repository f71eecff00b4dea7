' Edits the rows of the mypc_data table in place and bulk-registers files found under a chosen
' folder, both over OleDb. The edit button switches on blnEditMode: the first click unlocks some
' grid columns, and the second writes every grid row back with a parameterized UPDATE. The bulk
' import reads the current highest ID and numbers each new entry from it. Favourites, web files
' and media files are then passed to SaveFileDB_No, steered by shared settings such as
' blnImportMode, blnResetMode, blnFavorite and the extension arrays. GetFilesAsOnWindows supplies
' every file list, so patterns and backslash paths behave alike on Windows and Mono, and Option
' Compare Text makes string equality and Like ignore case.
Option Compare Text

Imports System
Imports System.Data.OleDb
Imports System.IO
Imports WMPLib
Imports System.Collections.ArrayList
Imports System.Security
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One edit takes two clicks. With blnEditMode False, the click only unlocks the grid and
    ''' relabels the buttons. With it True, the click asks for confirmation, saves and returns the
    ''' form to browse mode. Each branch undoes the control states the other sets, so the two must
    ''' change together.
    ''' </summary>
    Private Sub UpdateRecord() Handles btnEdit.Click

        Dim intResult As Integer
        Dim intCurRow As Integer
        Dim strKn As String
        Dim strKi As String
        Dim strKd As String
        Dim strKes As String
        Dim strSQL As String
        Dim cm As OleDbCommand
        Dim intId As Integer
        Dim intI As Integer

        If blnEditMode = False Then

            blnEditMode = True
            btnDisp.Enabled = False
            btnEnd.Enabled = False
            btnSetup.Enabled = False
            grpSearch.Enabled = False
            grpResist.Enabled = False
            btnEdit.Text = "確 定"
            btnDelete.Text = "ｷｬﾝｾﾙ"
            intCurRow = GView1.CurrentCell.RowIndex
            intId = GView1.CurrentRow.Cells(0).Value
            ' Only columns 1, 4 and 7 stay editable, matching the title, registrant and
            ' description values read back on save. Column 6, the date, is read-only because the
            ' save decides it.
            GView1.ReadOnly = False
            ' Cell selection with EditOnEnter puts a cell into editing on a single click; the save
            ' branch restores FullRowSelect.
            GView1.SelectionMode = DataGridViewSelectionMode.CellSelect
            GView1.EditMode = DataGridViewEditMode.EditOnEnter
            GView1.Columns(0).Frozen = True
            GView1.Columns(0).ReadOnly = True
            GView1.Columns(2).ReadOnly = True
            GView1.Columns(3).ReadOnly = True
            GView1.Columns(5).ReadOnly = True
            GView1.Columns(6).ReadOnly = True
            ToolTip1.SetToolTip(btnEdit, "ﾌｧｲﾙ情報の修正を確定します")
            ToolTip1.SetToolTip(btnDelete, "ﾌｧｲﾙ情報の修正をキャンセルします")

        Else

            intResult = MsgBox("この修正を確定します。" & vbCrLf & _
                "よろしいですか？" _
                , MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")

            ' Cancel leaves edit mode on, so the grid stays editable and the buttons keep their
            ' confirm and cancel labels.
            If intResult = vbCancel Then

                Exit Sub

            End If

            ' One connection serves the whole loop. It is opened and closed around each UPDATE,
            ' and the catch closes it if a row fails while it is open.
            Dim cn As New OleDbConnection(strConn)

            Try

                ' Every row in the grid is written back, not only the edited ones. An edited row's
                ' registration date is set to today; the others keep theirs.
                GView1.EndEdit()
                ' EndEdit commits the cell being typed in, and EndCurrentEdit pushes it into the
                ' bound DataRowView. Without this, the row's RowState would not yet read Modified
                ' when the loop checks it.
                BindingContext(GView1.DataSource).EndCurrentEdit()
                For intI = 0 To GView1.Rows.Count - 1

                    intId = GView1.Rows(intI).Cells(0).Value
                    strKn = GView1.Rows(intI).Cells(1).Value
                    strKi = GView1.Rows(intI).Cells(4).Value
                    ' IIf evaluates both arms before choosing, so cell 6 is read for every row,
                    ' modified or not.
                    strKd = IIf(CType(GView1.Rows(intI).DataBoundItem, DataRowView).Row.RowState = DataRowState.Modified, Format(Now, "yyyy/MM/dd"), GView1.Rows(intI).Cells(6).Value)
                    ' DBNull becomes an empty string here, because converting DBNull straight to a
                    ' String throws.
                    strKes = IIf(IsDBNull(GView1.Rows(intI).Cells(7).Value), "", GView1.Rows(intI).Cells(7).Value)
                    ' OleDb binds ? placeholders by position, not by name. The parameters below
                    ' must therefore be added in exactly this order: title, registrant, date,
                    ' description, then the ID for the WHERE clause.
                    strSQL = "Update mypc_data Set" & " " & _
                           "タイトル = ?, 登録者 = ?" & _
                           ", 登録日 = ?" & _
                           ", 説明 = ? WHERE ID = ?"

                    cm = New OleDbCommand(strSQL, cn)
                    ' If(x, "") sends a blank cell as an empty string rather than as Nothing.
                    cm.Parameters.AddWithValue("?", If(strKn, ""))
                    cm.Parameters.AddWithValue("?", If(strKi, ""))
                    cm.Parameters.AddWithValue("?", strKd)
                    cm.Parameters.AddWithValue("?", If(strKes, ""))
                    cm.Parameters.AddWithValue("?", intId)
                    ' Each row gets its own open, execute and close, with no transaction around
                    ' the loop.
                    cn.Open()
                    cm.ExecuteNonQuery()
                    cn.Close()

                Next

                MsgBox("ﾌｧｲﾙ情報の修正を完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")

            Catch ex As Exception

                ' Rows updated before the failing one stay updated; the form still leaves edit
                ' mode below.
                cn.Close()
                MsgBox(ex.Message & vbCrLf & "ﾌｧｲﾙ情報の修正に失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")

            End Try

            ' Reached after success and after failure alike. The per-column ReadOnly flags set
            ' earlier are left as they are; only the grid-wide ReadOnly is turned back on.
            blnEditMode = False
            btnDisp.Enabled = True
            btnEnd.Enabled = True
            btnSetup.Enabled = True
            grpSearch.Enabled = True
            grpResist.Enabled = True
            btnEdit.Text = "修 正"
            btnDelete.Text = "削 除"
            GView1.ReadOnly = True
            GView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ToolTip1.SetToolTip(btnEdit, "ﾌｧｲﾙ情報の属性を修正します")
            ToolTip1.SetToolTip(btnDelete, "選択したﾌｧｲﾙ情報を削除します")

        End If

    End Sub

    ''' <summary>
    ''' Bulk registration. After the mode check and the folder choice, it may delete rows, then
    ''' inserts one row per matching file through SaveFileDB_No with IDs it assigns itself, and
    ''' finally refills the grid through btnSearch_Click. blnImportMode chooses between every
    ''' configured extension and the single type strImportType.
    ''' </summary>
    Private Sub btnFResist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFResist.Click

        Dim strChkFolder As String
        Dim strPattern As String
        Dim strResult() As String
        Dim strKt As String
        Dim strKn As String
        Dim strKi As String
        Dim strKd As String
        Dim cn As New OleDbConnection(strConn)
        Dim cm As OleDbCommand
        Dim intI As Integer
        Dim intResult As Integer
        Dim intJ As Integer
        Dim lngId As Long
        Dim reader As OleDbDataReader
        Dim blnRet As Boolean
        Dim strFavFolder As String
        Dim strArrFileName() As String
        Dim intArrInterval As Integer
        Dim strArrKd As String
        Dim arrLst As ArrayList
        Dim strSplitPath As String

        '      Get Path of Favoiutes Folder
        strFavFolder = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
        ' Mono has no Favorites folder: take Favorites in the user's profile folder, as on Windows.
        If strFavFolder = "" Then strFavFolder = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Favorites"
        ' Starting a bulk import clears the first-run flag and hides its message, even when the
        ' mode check below then stops it.
        blnFirst = False
        txtFirstMSG.Visible = False
        ' With blnSvMode off, the user is told which setting to turn on, and nothing else happens.
        If blnSvMode = False Then

            MsgBox("現在のﾓｰﾄﾞは一括登録を許可していません。" & vbCrLf & _
              "環境設定で「ﾌｧｲﾙのﾘﾝｸ先（FullPath/URL)をDB登録する。」にﾁｪｯｸを入れてください。" _
              , MsgBoxStyle.Exclamation, " Personal Contents Manager")

            Exit Sub

        End If

        If FBD1.ShowDialog() <> Windows.Forms.DialogResult.OK Then

            Exit Sub

        Else

            ' DoEvents lets the form repaint after the dialog closes and before the wait cursor
            ' appears.
            Windows.Forms.Application.DoEvents()
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            strChkFolder = FBD1.SelectedPath

            ' A bare drive root is refused. "C:\" contains ":\" and is 3 characters long, so it is
            ' rejected, while "C:\Docs" (7 characters) passes.
            If InStr(strChkFolder, ":\", CompareMethod.Text) > 0 And Len(strChkFolder) = 3 Then

                MsgBox("ﾄﾞﾗｲﾌﾞではなく、ｱｸｾｽ可能なﾌｫﾙﾀﾞを指定してください。" & vbCrLf & _
                       "     (例) [マイ ドキュメント]", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                Windows.Forms.Cursor.Current = Cursors.Default

                Exit Sub

            End If

            Try

                ' A trial listing with the first web extension, since intI is still 0 here. If the
                ' folder or a subfolder can't be read, the error is shown and the sub ends before
                ' any rows are deleted.
                strPattern = "*." & strWebExt(intI)
                strResult = GetFilesAsOnWindows(strChkFolder, strPattern)
                Windows.Forms.Application.DoEvents()

            Catch ex As Exception

                MsgBox(ex.Message & vbCrLf & "ｱｸｾｽ可能なﾌｫﾙﾀﾞを指定してください。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                Windows.Forms.Cursor.Current = Cursors.Default

                Exit Sub

            End Try

            Windows.Forms.Cursor.Current = Cursors.Default

            ' True imports favourites, every web extension and every media extension; False
            ' imports favourites and strImportType only.
            If blnImportMode = True Then

                ' In reset mode this confirmation also covers the delete; cancelling leaves the
                ' table untouched.
                If blnResetMode = True Then

                    intResult = MsgBox("ﾃﾞｰﾀ初期化後、" & vbCrLf & _
                                       "指定ﾌｫﾙﾀﾞ内のﾌｧｲﾙ情報を一括登録します。" & vbCrLf & _
                                       "よろしいですか？" _
                                       , MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")

                    If intResult = vbCancel Then

                        Exit Sub

                    End If

                    Try

                        ' Reset deletes every row. A failure is reported, and nothing is imported.
                        cm = New OleDbCommand("DELETE FROM mypc_data", cn)
                        cn.Open()
                        cm.ExecuteNonQuery()

                    Catch ex As Exception

                        MsgBox(ex.Message)
                        cn.Close()
                        Exit Sub

                    End Try

                    cn.Close()

                Else

                    intResult = MsgBox("追加ﾓｰﾄﾞで指定ﾌｫﾙﾀﾞ内のﾌｧｲﾙ情報を一括登録します。" & vbCrLf & _
                                       "よろしいですか？" _
                                       , MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")

                    If intResult = vbCancel Then

                        Exit Sub

                    End If

                End If

                ' The grid stays unbound while rows are inserted. It is filled again only by the
                ' btnSearch_Click call after the import.
                GView1.DataSource = Nothing
                lblCnt.Visible = False

                btnWait.Left = (Me.Width / 2) - 115
                btnWait.Visible = True
                pbar1.Left = (Me.Width / 2) - 115
                pbar1.Visible = True

                pbar1.Value = 0
                intJ = 0
                ' The groups are disabled because the DoEvents calls during the import let the
                ' form take clicks. All three are enabled again after the closing search.
                grpResist.Enabled = False
                grpSearch.Enabled = False
                grpControl.Enabled = False
                Windows.Forms.Application.DoEvents()
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' A separate connection reads the highest ID before any insert starts, and it is
                ' closed again before SaveFileDB_No runs.
                Dim cn2 As New OleDbConnection(strConn)
                Dim strSearch As String = "SELECT Max(id) As max_id from mypc_data"
                Dim cm2 As New OleDbCommand(strSearch, cn2)
                cn2.Open()
                reader = cm2.ExecuteReader()

                ' On an empty table Max(id) returns DBNull. Adding to that throws, and the catch
                ' starts the counter at 1.
                Try

                    While reader.Read()

                        ' lngId starts after the highest existing ID, as in SaveFileDB.
                        ' SaveFileDB_No receives it before each increment, so the n-th saved
                        ' entry (counting from 0) gets max + 1 + n.
                        lngId = reader(0) + 1

                    End While

                Catch ex As Exception

                    lngId = 1

                End Try

                cm2.Dispose()
                reader.Close()
                cn2.Close()

                Try

                    ' The registrant defaults to the signed-in user name.
                    strKi = Environment.UserName

                    If blnFavorite = True Then
                        ' The favourites folder is listed with its subfolders, and every file
                        ' counts, whatever its extension.
                        strArrFileName = GetFilesAsOnWindows(strFavFolder, "*")

                        ' Favourites are imported only when their file count differs from the
                        ' cached intFavoriteCnt, or after a reset has deleted them. With an
                        ' unchanged count, no favourite entries are added in an added import.
                        If strArrFileName.Length <> intFavoriteCnt Or blnResetMode Then
                            intFavoriteCnt = strArrFileName.Length

                            If strArrFileName.Length > 0 Then
                                ' Favourites share 20000 of the bar. With 8 files, each step is
                                ' Int(20000 / 8) = 2500. The zero-file case only avoids dividing
                                ' by zero, since the loop then does not run.
                                intArrInterval = Int(20000 / strArrFileName.Length)
                            Else
                                intArrInterval = 20000
                            End If
                            ' strArrKd, the import date, is taken once per batch, while strKd
                            ' holds each file's own creation date.
                            strArrKd = Format(Now, "yyyy/MM/dd")
                            For intI = 0 To strArrFileName.Length - 1

                                ' Files for which GetFavoriteURL returns an empty string are
                                ' skipped, but they still move the bar.
                                strKt = GetFavoriteURL(strArrFileName(intI))
                                If strKt <> "" Then
                                    ' Keeps the text after the last backslash. For
                                    ' "C:\Fav\News.url", InStrRev gives 7 and Len gives 15, so the
                                    ' last 8 characters, "News.url", remain.
                                    strKn = Microsoft.VisualBasic.Right(strArrFileName(intI), Len(strArrFileName(intI)) - InStrRev(strArrFileName(intI), "\", , CompareMethod.Text))
                                    ' Replace drops every ".url" in the name, ignoring case, so
                                    ' "News.URL" becomes "News".
                                    strKn = Replace(strKn, ".url", "", , , CompareMethod.Text)
                                    strKd = Format(File.GetCreationTime(strArrFileName(intI)), "yyyy/MM/dd")
                                    blnRet = SaveFileDB_No(lngId, strKt, "FAV", strKn, strKd, strArrKd, strKi)
                                    ' The increment sits inside the If, so a skipped favourite
                                    ' uses up no ID.
                                    lngId = lngId + 1
                                End If
                                pbar1.Value = pbar1.Value + intArrInterval
                            Next

                        End If

                    End If

                    ' The bar is set to fixed marks between phases. With favourites, it goes to
                    ' 10000 here, the web extensions add 50000 to reach 60000, and the media phase
                    ' adds 40000. Without favourites, it goes from 0 to 50000, then 50000 more.
                    ' Int truncation can leave it short of the mark.
                    If blnFavorite = True Then

                        pbar1.Value = 10000

                    Else

                        pbar1.Value = 0

                    End If

                    ' Each web extension is one step of Int(50000 / intWebExtCnt), whatever its
                    ' file count. With 4 extensions, each step is 12500.
                    intArrInterval = Int(50000 / intWebExtCnt)
                    For intI = 0 To intWebExtCnt - 1

                        arrLst = New ArrayList
                        strPattern = "*." & strWebExt(intI)
                        ' On Windows a three-letter pattern such as "*.htm" also matches longer
                        ' extensions that start with it, such as ".html".
                        strArrFileName = GetFilesAsOnWindows(strChkFolder, strPattern)
                        strArrKd = Format(Now, "yyyy/MM/dd")
                        For intJ = 0 To strArrFileName.Length - 1

                            strKn = Microsoft.VisualBasic.Right(strArrFileName(intJ), Len(strArrFileName(intJ)) - InStrRev(strArrFileName(intJ), "\", , CompareMethod.Text))
                            ' Removes "." plus the extension wherever it appears, ignoring case,
                            ' so "Index.HTM" with "htm" gives "Index".
                            strKn = Replace(strKn, "." & strWebExt(intI), "", , , CompareMethod.Text)
                            strKd = Format(File.GetCreationTime(strArrFileName(intJ)), "yyyy/MM/dd")
                            ' The stored link is the full path, with backslashes on both
                            ' platforms; the type is the extension itself.
                            blnRet = SaveFileDB_No(lngId, strArrFileName(intJ), strWebExt(intI), strKn, strKd, strArrKd, strKi)
                            lngId = lngId + 1

                        Next
                        pbar1.Value = pbar1.Value + intArrInterval
                    Next

                    If blnFavorite = True Then

                        pbar1.Value = 60000
                        ' Media gets the rest of the scale. With favourites on and 5 media
                        ' extensions, each step is Int(40000 / 5) = 8000.
                        intArrInterval = Int(40000 / intMPExtCnt)
                    Else

                        pbar1.Value = 50000
                        intArrInterval = Int(50000 / intMPExtCnt)
                    End If

                    For intI = 0 To intMPExtCnt - 1

                        ' strKi is reset per extension and again per file, so a folder name taken
                        ' from one music file never carries over to the next.
                        strKi = Environment.UserName
                        arrLst = New ArrayList
                        strPattern = "*." & strMPExt(intI)
                        strArrFileName = GetFilesAsOnWindows(strChkFolder, strPattern)
                        ' Under Option Compare Text, this also matches "mp3" or "Wma".
                        If strMPExt(intI) = "MP3" Or strMPExt(intI) = "WMA" Then

                            ' My Music's path is given backslashes so it can be found inside the
                            ' paths GetFilesAsOnWindows returns, which use backslashes on Mono
                            ' too.
                            strSplitPath = Replace(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "/", "\")
                            strArrKd = Format(Now, "yyyy/MM/dd")
                            For intJ = 0 To strArrFileName.Length - 1

                                ' Only MP3 and WMA files whose path contains the My Music folder
                                ' get a registrant taken from the path: the first folder below My
                                ' Music. For example, "...\Music\Artist\Album\song.mp3" gives
                                ' "Artist". Any other file is registered by the user.
                                strKi = Environment.UserName
                                If InStr(strArrFileName(intJ), strSplitPath, CompareMethod.Text) > 0 Then

                                    strKn = Replace(strArrFileName(intJ), strSplitPath & "\", "", , , CompareMethod.Text)
                                    ' A file lying directly in My Music has no backslash left, so
                                    ' its registrant stays the user name.
                                    If InStr(strKn, "\", CompareMethod.Text) > 0 Then

                                        strKi = Microsoft.VisualBasic.Left(strKn, InStr(strKn, "\", CompareMethod.Text) - 1)

                                    End If
                                End If

                                strKn = Microsoft.VisualBasic.Right(strArrFileName(intJ), Len(strArrFileName(intJ)) - InStrRev(strArrFileName(intJ), "\", , CompareMethod.Text))
                                strKn = Replace(strKn, "." & strMPExt(intI), "", , , CompareMethod.Text)
                                strKd = Format(File.GetCreationTime(strArrFileName(intJ)), "yyyy/MM/dd")
                                blnRet = SaveFileDB_No(lngId, strArrFileName(intJ), strMPExt(intI), strKn, strKd, strArrKd, strKi)
                                lngId = lngId + 1

                            Next

                        Else

                            ' Other media extensions are stored like web files, with the user as
                            ' registrant.
                            strArrKd = Format(Now, "yyyy/MM/dd")
                            For intJ = 0 To strArrFileName.Length - 1

                                strKn = Microsoft.VisualBasic.Right(strArrFileName(intJ), Len(strArrFileName(intJ)) - InStrRev(strArrFileName(intJ), "\", , CompareMethod.Text))
                                strKn = Replace(strKn, "." & strMPExt(intI), "", , , CompareMethod.Text)
                                strKd = Format(File.GetCreationTime(strArrFileName(intJ)), "yyyy/MM/dd")
                                blnRet = SaveFileDB_No(lngId, strArrFileName(intJ), strMPExt(intI), strKn, strKd, strArrKd, strKi)
                                lngId = lngId + 1

                            Next

                        End If

                        pbar1.Value = pbar1.Value + intArrInterval
                    Next

                    ' Fills the bar whatever the rounding left.
                    pbar1.Value = 100000

                Catch ex As Exception

                    ' An exception at any file ends the remaining phases; rows saved before it
                    ' stay in the table.
                    MsgBox(ex.Message)

                End Try

                btnWait.Visible = False
                pbar1.Visible = False
                Windows.Forms.Cursor.Current = Cursors.Default
                ' btnClear_Click runs only after the import-all branch.
                btnClear_Click(Nothing, Nothing)

            Else
                'ﾌｧｲﾙﾀｲﾌﾟ[
                If blnResetMode = True Then

                    ' Reset in this branch deletes only rows whose type equals strImportType.
                    intResult = MsgBox("ﾌｧｲﾙﾀｲﾌﾟ(*" & strImportType & ")のﾃﾞｰﾀ初期化後、" & vbCrLf & _
                                       "指定ﾌｫﾙﾀﾞ内のﾌｧｲﾙ情報を一括登録します。" & vbCrLf & _
                                       "よろしいですか？" _
                                       , MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")

                    If intResult = vbCancel Then

                        Exit Sub

                    End If

                    Windows.Forms.Application.DoEvents()
                    Try

                        cm = New OleDbCommand("DELETE FROM mypc_data WHERE タイプ = ?", cn)
                        cm.Parameters.AddWithValue("?", If(strImportType, ""))
                        cn.Open()
                        cm.ExecuteNonQuery()

                    Catch ex As Exception
                        MsgBox(ex.Message)
                        cn.Close()
                        Exit Sub
                    End Try

                    cn.Close()

                Else

                    intResult = MsgBox("追加ﾓｰﾄﾞで指定ﾌｫﾙﾀﾞ内のﾌｧｲﾙﾀｲﾌﾟ(""*." & strImportType & """) を一括登録します。" & vbCrLf & _
                                       "よろしいですか？" _
                                       , MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")

                    If intResult = vbCancel Then

                        Exit Sub

                    End If

                End If

                GView1.DataSource = Nothing
                lblCnt.Visible = False
                btnWait.Left = (Me.Width / 2) - 115
                btnWait.Visible = True
                pbar1.Left = (Me.Width / 2) - 115
                pbar1.Visible = True
                ' This branch drives the bar with intJ as a running total: favourites take up to
                ' 20000, then the files up to 80000 more.
                pbar1.Value = 0
                intJ = 0
                grpResist.Enabled = False
                grpControl.Enabled = False
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Windows.Forms.Application.DoEvents()

                Dim cn2 As New OleDbConnection(strConn)
                Dim strSearch As String = "SELECT Max(id) As max_id from mypc_data"
                Dim cm2 As New OleDbCommand(strSearch, cn2)
                cn2.Open()
                reader = cm2.ExecuteReader()

                Try

                    While reader.Read()

                        lngId = reader(0) + 1

                    End While

                Catch ex As Exception

                    lngId = 1

                End Try

                cm2.Dispose()
                reader.Close()
                cn2.Close()

                Try

                    strKi = Environment.UserName

                    If blnFavorite = True Then

                        strArrFileName = GetFilesAsOnWindows(strFavFolder, "*")

                        ' Unlike the import-all branch, a reset does not force favourites in again
                        ' here, because this reset only deletes rows of strImportType. Only a
                        ' changed file count does.
                        If strArrFileName.Length <> intFavoriteCnt Then

                            intFavoriteCnt = strArrFileName.Length
                            If strArrFileName.Length > 0 Then

                                intArrInterval = Int(20000 / strArrFileName.Length)

                            Else

                                intArrInterval = 20000

                            End If

                            strArrKd = Format(Now, "yyyy/MM/dd")
                            For intI = 0 To strArrFileName.Length - 1

                                strKt = GetFavoriteURL(strArrFileName(intI))
                                If strKt <> "" Then
                                    strKn = Microsoft.VisualBasic.Right(strArrFileName(intI), Len(strArrFileName(intI)) - InStrRev(strArrFileName(intI), "\", , CompareMethod.Text))
                                    strKn = Replace(strKn, ".url", "", , , CompareMethod.Text)
                                    strKd = Format(File.GetCreationTime(strArrFileName(intI)), "yyyy/MM/dd")
                                    blnRet = SaveFileDB_No(lngId, strKt, "FAV", strKn, strKd, strArrKd, strKi)
                                    lngId = lngId + 1
                                End If
                                intJ = intJ + intArrInterval
                                pbar1.Value = intJ

                            Next

                        End If

                    End If

                    ' The bar jumps to 20000, but intJ keeps its own total. The file steps below
                    ' continue from the favourites' sum, or from 0 if none were imported.
                    pbar1.Value = 20000
                    arrLst = New ArrayList

                    strPattern = "*." & strImportType
                    strResult = GetFilesAsOnWindows(strChkFolder, strPattern)

                    If strResult.Length > 0 Then
                        ' Files share 80000. With 3 files, each step is Int(80000 / 3) = 26666,
                        ' and intJ reaches 79998 after them when no favourites were added.
                        intArrInterval = Int(80000 / strResult.Length)
                    Else
                        intArrInterval = 80000
                    End If

                    If strImportType = "MP3" Or strImportType = "WMA" Then

                        strSplitPath = Replace(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "/", "\")
                        strArrKd = Format(Now, "yyyy/MM/dd")

                        For intI = 0 To strResult.Length - 1

                            ' Same My Music rule as the import-all branch.
                            strKi = Environment.UserName
                            If InStr(strResult(intI), strSplitPath, CompareMethod.Text) > 0 Then

                                strKn = Replace(strResult(intI), strSplitPath & "\", "", , , CompareMethod.Text)
                                If InStr(strKn, "\", CompareMethod.Text) > 0 Then

                                    strKi = Microsoft.VisualBasic.Left(strKn, InStr(strKn, "\", CompareMethod.Text) - 1)

                                End If
                            End If

                            strKn = Microsoft.VisualBasic.Right(strResult(intI), Len(strResult(intI)) - InStrRev(strResult(intI), "\", , CompareMethod.Text))
                            strKn = Replace(strKn, "." & strImportType, "", , , CompareMethod.Text)
                            strKd = Format(File.GetCreationTime(strResult(intI)), "yyyy/MM/dd")
                            blnRet = SaveFileDB_No(lngId, strResult(intI), strImportType, strKn, strKd, strArrKd, strKi)
                            lngId = lngId + 1
                            intJ = intJ + intArrInterval
                            ' Totals of 100000 and above are left to the assignment after the
                            ' loop.
                            If intJ < 100000 Then
                                pbar1.Value = intJ
                            End If
                        Next

                    Else

                        strArrKd = Format(Now, "yyyy/MM/dd")
                        For intI = 0 To strResult.Length - 1

                            strKn = Microsoft.VisualBasic.Right(strResult(intI), Len(strResult(intI)) - InStrRev(strResult(intI), "\", , CompareMethod.Text))
                            strKn = Replace(strKn, "." & strImportType, "", , , CompareMethod.Text)
                            strKd = Format(File.GetCreationTime(strResult(intI)), "yyyy/MM/dd")
                            blnRet = SaveFileDB_No(lngId, strResult(intI), strImportType, strKn, strKd, strArrKd, strKi)
                            lngId = lngId + 1
                            intJ = intJ + intArrInterval
                            If intJ < 100000 Then
                                pbar1.Value = intJ
                            End If

                        Next

                    End If

                Catch ex As Exception

                    MsgBox(ex.Message)

                End Try

                ' Unlike the import-all branch, the count label is shown again here and
                ' btnClear_Click is not called.
                pbar1.Value = 100000
                lblCnt.Visible = True
                btnWait.Visible = False
                pbar1.Visible = False
                Windows.Forms.Cursor.Current = Cursors.Default

            End If

            ' After a single-type import, the search controls are set to index 1 and to the
            ' imported type before the search runs.
            If blnImportMode = False Then
                cmbSearchKey.SelectedIndex = 1
                cmbSmode.Text = strImportType
            End If

            ' Runs after both branches and is what fills the grid again after it was unbound.
            Call btnSearch_Click(Nothing, Nothing)

            grpResist.Enabled = True
            grpSearch.Enabled = True
            grpControl.Enabled = True

            ' This message appears even when the catch above reported an error partway through.
            MsgBox("ﾌｧｲﾙ一括登録が完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")

        End If

    End Sub

    ''' <summary>
    ''' The files of the folder and its subfolders that fit the pattern, as Windows finds them. Mono
    ''' matches the pattern with case and joins folders with "/", so there each name is matched with
    ''' Like (without case, by Option Compare Text) and each path given "\" between folders.
    ''' </summary>
    Private Function GetFilesAsOnWindows(ByVal folder As String, ByVal searchPattern As String) As String()

        ' On any platform other than Unix, Directory.GetFiles with AllDirectories does both the
        ' matching and the walk through subfolders.
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return Directory.GetFiles(folder, searchPattern, SearchOption.AllDirectories)
        Dim files As New List(Of String)
        ' On Unix, every file is listed and filtered by name with Like, so "*.MP3" also matches
        ' "song.mp3".
        For Each f As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
            ' Only the file name is matched. "/" in the full path becomes "\" so callers can split
            ' paths on backslashes as on Windows.
            If Path.GetFileName(f) Like searchPattern Then files.Add(Replace(f, "/", "\"))
        Next
        Return files.ToArray()

    End Function

    ''' <summary>
    ''' Collects paths into the caller's list: first this folder's matches, then each subfolder in
    ''' turn, recursing depth first. The list must already exist, since AddRange on Nothing throws.
    ''' It is only added to, never replaced.
    ''' </summary>
    Sub GetAllFiles(ByVal folder As String, ByVal searchPattern As String, ByRef files As ArrayList)

        Dim f As String
        Dim strDirs As String()
        Dim strResult As String()
        strResult = Directory.GetFiles(folder, searchPattern)
        files.AddRange(strResult)

        strDirs = Directory.GetDirectories(folder)
        For Each f In strDirs
            GetAllFiles(f, searchPattern, files)
        Next

    End Sub

End Class
