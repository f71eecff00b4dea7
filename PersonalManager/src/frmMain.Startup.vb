' Starts up the main window and handles several of its events: loading saved settings, showing the
' chosen tree entry in a viewer, previewing a file, deleting a record and downloading a file from
' SkyDrive. frmMain_Load reads MCM.ini through GetDBConnect and falls back to the SetInitMCM
' defaults when that fails. Both paths fill shared form-level fields such as strConn, the
' extension lists, window sizes and the SkyDrive credentials that the other handlers read. Tree
' selection and preview both set strTargetFile, strTargetTitle and strTargetType before a viewer
' form opens. Option Compare Text makes the string comparisons and InStr searches here
' case-insensitive.
Option Compare Text

Imports System.Windows.Forms.TreeNode
Imports System.Data.OleDb
Imports System.IO
Imports HgCo.WindowsLive.SkyDrive
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logs on to SkyDrive with the stored credentials and opens vstrType as a subfolder of
    ''' strSkyFolder, then downloads the file named by the part of vstrFile after its last
    ''' backslash. For example, "C:\data\a.jpg" has length 13 and its last backslash at 8, so Right
    ''' takes 5 characters, "a.jpg"; with no backslash InStrRev gives 0 and the whole string is
    ''' used. With vblnOverWrite True it writes straight to vstrFile; otherwise the user picks the
    ''' target in SFD1.
    ''' </summary>
    Private Sub DownloadSkyDrive(ByVal vstrFile As String, ByVal vstrType As String, ByVal vblnOverWrite As Boolean)
        Dim wfiDownload As WebFileInfo
        Dim wfoParent As WebFolderInfo
        Dim Sky1 As New SkyDriveWebClient
        Dim blnExist As Boolean
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Sky1.Timeout = 600000      'SkyDriveのタイムアウト警告を回避

        Try
            ' SkyDriveへのログオン
            Sky1.LogOn(strUserName, strPassword)
            ' blnNinsho picks the share type of the root folder: Recipients when the ini flag was
            ' "1", Public otherwise.
            If blnNinsho Then
                Dim wfoRoot As WebFolderInfo = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Recipients)
                wfoParent = WebFolderInfo.CreateSubWebFolderInstance(vstrType, wfoRoot)
            Else
                Dim wfoRoot As WebFolderInfo = WebFolderInfo.CreateRootWebFolderInstance(strSkyFolder, WebFolderItemShareType.Public)
                wfoParent = WebFolderInfo.CreateSubWebFolderInstance(vstrType, wfoRoot)
            End If

            ' The remote file is named by the file part of vstrFile, which in overwrite mode is a local path.
            wfiDownload = WebFileInfo.CreateWebFileInstance(Microsoft.VisualBasic.Right(vstrFile, Len(vstrFile) - InStrRev(vstrFile, "\")), wfoParent)
            ' When the remote file is absent, nothing is downloaded and no message is shown.
            blnExist = Sky1.IsWebFileExists(wfiDownload)
            If blnExist Then

                'ファイルの上書確認
                Select Case vblnOverWrite
                    Case True       'タグデリ用
                        lblConSky.Text = "ファイルをダウンロード中...."
                        lblConSky.Visible = True
                        ' DoEvents lets the label repaint before the blocking download starts.
                        Application.DoEvents()
                        ' Each pass reads up to 8192 bytes and writes only the count returned; a
                        ' Read of 0 ends the stream. FileMode.Create truncates any existing local
                        ' file, and Using closes both streams even when an exception goes to the
                        ' Catch.
                        Using stmLng As Stream = Sky1.DownloadWebFile(wfiDownload),
                            fstrmWriter As New FileStream(vstrFile, FileMode.Create, FileAccess.Write)
                            Dim bytData(8191) As Byte 'ファイル格納用
                            Dim intCount As Integer = stmLng.Read(bytData, 0, bytData.Length) 'ストリームから読込
                            While intCount > 0                 'ダウンロード
                                fstrmWriter.Write(bytData, 0, intCount)
                                intCount = stmLng.Read(bytData, 0, bytData.Length)
                            End While
                        End Using
                        SFD1.Dispose()
                        lblConSky.Visible = False
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        MsgBox("ダウンロード(上書き保存)を完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")
                    Case False
                        ' The dialog suggests vstrFile as the name, and OverwritePrompt asks
                        ' before an existing file is replaced.
                        SFD1.FileName = vstrFile
                        SFD1.Title = "保存先のファイルを選択してください"
                        SFD1.Filter = "すべてのファイル(*.*)|*.*"
                        SFD1.OverwritePrompt = True
                        SFD1.CheckPathExists = True
                        If SFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            lblConSky.Text = "ファイルをダウンロード中...."
                            lblConSky.Visible = True
                            Application.DoEvents()
                            Cursor.Current = Cursors.WaitCursor  'マウスカーソルを砂時計にする

                            Using stmLng As Stream = Sky1.DownloadWebFile(wfiDownload),
                                fstrmWriter As New FileStream(SFD1.FileName, FileMode.Create, FileAccess.Write)
                                Dim bytData(8191) As Byte 'ファイル格納用
                                Dim intCount As Integer = stmLng.Read(bytData, 0, bytData.Length) 'ストリームから読込
                                While intCount > 0                 'ダウンロード
                                    fstrmWriter.Write(bytData, 0, intCount)
                                    intCount = stmLng.Read(bytData, 0, bytData.Length)
                                End While
                            End Using
                            SFD1.Dispose()
                            lblConSky.Visible = False
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            MsgBox("ダウンロードを完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")
                        Else
                            MsgBox("ダウンロードを中止しました。", MsgBoxStyle.Information, " Personal Contents Manager")
                        End If


                End Select

            End If
        Catch ex As Exception
            ' Logon, lookup, dialog and copy errors all end here, with the label hidden and the
            ' cursor reset before the message.
            lblConSky.Visible = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter

        ' Any drag over the tree is shown as a copy, whatever its data format.
        e.Effect = DragDropEffects.Copy

    End Sub

    Public Sub TreeView_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles TreeView1.ItemDrag

        Try
            ' A drag starts only while frmSkyDrive is shown, and the node itself is the drag data;
            ' errors are swallowed.
            If frmSkyDrive.Visible Then
                Me.DoDragDrop(e.Item, DragDropEffects.Copy)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Node text is read as ";"-separated fields: 0 is the bracketed ID, 1 the title, 2 the file
    ''' path or URL and 4 the creation date. A node with too few fields throws an index error, which
    ''' the outer Catch ignores.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) _
    Handles TreeView1.AfterSelect
        Dim strData() As String
        Dim lngLen, lngPos As Long

        Try
            If frmWeb.Visible Then
                frmWeb.Close()
            End If

            ' The "SkyDrive" node opens the SkyDrive form instead of a viewer and skips the field
            ' parsing.
            If e.Node.Text = "SkyDrive" Then
                lblConSky.Text = "SkyDriveと接続しています...."
                lblConSky.Visible = True
                Application.DoEvents()
                frmSkyDrive.Show()
                Return
            End If

            strData = Split(e.Node.Text, ";")
            strTargetFile = strData(2)
            lngLen = Len(strData(2))
            lngPos = InStrRev(strData(2), ".")
            If InStr(strTargetFile, "http://") > 0 Or InStr(strTargetFile, "https://") > 0 Then
                strTargetType = "URL"
            Else
                ' This keeps the extension without its dot and in its own case, so "C:\p\a.jpg"
                ' gives "jpg". With no dot, lngPos is 0 and the whole path becomes the type.
                strTargetType = Microsoft.VisualBasic.Right(strData(2), lngLen - lngPos)  '拡張子の判定＆編集
            End If
            strTargetTitle = Trim(strData(1))
            Label4.Text = "作成日：" & strData(4)
            ' For example, "[12]---" becomes "12".
            lblID.Text = Replace(Replace(strData(0), "[", ""), "]---", "")
            txtUpTitle.Text = strTargetTitle
            chkDisp.Enabled = False
            Try

                ' On first show the viewer gets the saved size; if it is already open,
                ' ShowContents refreshes it from the target fields set above.
                If Not (frmWeb2.Visible) Then
                    frmWeb2.Width = intWebWidth
                    frmWeb2.Height = intWebHeight
                    frmWeb2.Show()
                Else
                    frmWeb2.ShowContents()
                End If

                If frmWeb2.WindowState = FormWindowState.Minimized Then frmWeb2.WindowState = FormWindowState.Normal
                MyBase.Focus()
                Return
            Catch
            End Try
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: the flags are reset first, then the single-instance check, the database
    ''' check and the settings read run in turn. blnDispMode must be True before GetDBConnect,
    ''' because GetDBConnect reads it to choose the window size before overwriting it from the ini.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnCheck As Boolean                'チェック結果

        TreeView1.ContextMenuStrip = CMS1
        blnEbook = False
        blnEditMode = False
        intFavoriteCnt = 0
        blnThumbView = True
        blnImgFix = False
        blnSlideShow = False
        blnDispMode = True          '表示モードは全表示で起動
        cmbSearchKey.SelectedIndex = 0
        cmbSmode.SelectedIndex = 0
        lblSearchMode.Visible = False
        cmbSmode.Visible = False
        txtCreateUser.Text = System.Environment.UserName

        'プログラムの多重起動を防止する

        If UBound(GetProgramProcesses()) > 0 Then
            ' The message shows when GetProgramProcesses returns more than one entry; End then
            ' stops the application at once.
            MsgBox("すでにプログラムが起動中です。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
            End
        End If
        blnCheck = CheckMDataBase()                                     'MDataBaseが存在しているかチェック
        ' A failed CheckMDataBase ends the application before any settings are read.
        If blnCheck = False Then End

        If GetDBConnect() Then                              '更新DB情報取得成功の場合
            ' A saved position is used only when both coordinates are positive; otherwise the form
            ' is centred.
            If intInitLeft > 0 And intInitTop > 0 Then
                Me.Left = intInitLeft
                Me.Top = intInitTop
            Else
                Me.StartPosition = FormStartPosition.CenterScreen
            End If

            blnFirst = False
            blnIniFile = True
            DispDBList()
        Else                                             'データーベース取得不成功の場合
            '他のデモ用MDBを表示する
            blnIniFile = False
            ' Defaults are set first so that SaveDBInfo has values to store, and blnFirst marks
            ' the first-run state.
            SetInitMCM()
            SaveDBInfo()
            blnFirst = True
            ' With the default width of 650 and a message 300 wide, the message's Left is 175,
            ' which centres it.
            txtFirstMSG.Left = (Me.Width - txtFirstMSG.Width) / 2
            txtFirstMSG.Visible = True
        End If
        If blnDispMode = False Then
            TreeView1.Visible = True
            chkDisp.Checked = True
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ReformMain(blnDispMode)
        End If

    End Sub
    ''' <summary>
    ''' Sets first-run defaults for every setting GetDBConnect would otherwise read: 12 viewer
    ''' extensions, 9 player extensions, sizes, modes and grid widths. strConn is built from the
    ''' current strDBName, which this method does not assign.
    ''' </summary>
    Private Sub SetInitMCM()
        strHostName = System.Environment.MachineName 'ホストコンピューター名の取得
        strSkyFolder = "PCManager"
        blnNinsho = False
        strUserName = ""
        strPassword = ""
        intWebExtCnt = 12
        strWebExt(0) = "XLS"
        strWebExt(1) = "DOC"
        strWebExt(2) = "JPG"
        strWebExt(3) = "GIF"
        strWebExt(4) = "PPT"
        strWebExt(5) = "PDF"
        strWebExt(6) = "PNG"
        strWebExt(7) = "TXT"
        strWebExt(8) = "XLSX"
        strWebExt(9) = "DOCX"
        strWebExt(10) = "PPTX"
        strWebExt(11) = "SWF"

        intMPExtCnt = 9
        strMPExt(0) = "MP3"
        strMPExt(1) = "WMV"
        strMPExt(2) = "MID"
        strMPExt(3) = "MPEG"
        strMPExt(4) = "ASF"
        strMPExt(5) = "WAV"
        strMPExt(6) = "WMA"
        strMPExt(7) = "AVI"
        strMPExt(8) = "IFO"

        Me.Width = 650
        Me.Height = GetMainHeight()
        blnImportMode = True
        strImportType = "JPG"
        blnResetMode = True
        blnSvMode = True
        blnFavorite = False
        blnTypeDel = False
        strDelType = "JPG"
        blnDispMode = True
        ' These are widths for grid columns 0 through 7.
        intGridWidth(0) = 40
        intGridWidth(1) = 150
        intGridWidth(2) = 60
        intGridWidth(3) = 170
        intGridWidth(4) = 100
        intGridWidth(5) = 70
        intGridWidth(6) = 70
        intGridWidth(7) = 120
        intWebWidth = 800
        intWebHeight = 640
        strConn = ("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""" & strDBName & """;")
    End Sub
    ''' <summary>
    ''' Reads MCM.ini line by line into strArray and assigns each line to a setting. It returns
    ''' False when the file is missing or any line fails to parse; fields set before the failure
    ''' keep their new values.
    ''' </summary>
    Private Function GetDBConnect() As Boolean
        Dim strIniFile As String = strMDBFolder & "\" & "MCM.ini"
        Dim strData As String

        ' There are slots for indexes 0 to 17, so a file of 18 or more lines raises an index error
        ' on the next read and the function returns False.
        Dim strArray(17) As String
        Try
            GetDBConnect = True
            If System.IO.File.Exists(strIniFile) = False Then
                GetDBConnect = False
                Return GetDBConnect
            End If

            Dim sr As New StreamReader(strIniFile, True)
            Dim i As Long = 0
            Do
                strArray(i) = sr.ReadLine
                If strArray(i) Is Nothing Then Exit Do
                i += 1
            Loop
            sr.Close()
            strSkyFolder = strArray(0)
            ' Only the exact value "1" turns the Recipients share type on.
            If strArray(1) = "1" Then
                blnNinsho = True
            Else
                blnNinsho = False
            End If
            strDBName = strArray(2)
            strUserName = strArray(3)
            strData = strArray(4)
            Try
                ' The password line is decrypted; if decryption throws, the raw line is used as
                ' the password.
                strPassword = DecryptString(strData, ENCRYPTION_KEY)
            Catch
                strPassword = strArray(4)
            End Try
            Dim strData1() As String = Split(strArray(5), ",")     'カンマ単位で
            ' The extension count is the number of comma-separated entries, so "JPG,PNG" gives 2.
            intWebExtCnt = strData1.Length                       '保存ファイルタイプ数取得
            For i = 0 To intWebExtCnt - 1
                strWebExt(i) = strData1(i)
            Next i

            strData1 = Split(strArray(6), ",")     'カンマ単位で
            intMPExtCnt = strData1.Length                       '保存ファイルタイプ数取得
            For i = 0 To intMPExtCnt - 1
                strMPExt(i) = strData1(i)
            Next i

            If blnDispMode Then
                strData1 = Split(strArray(7), ",")
                Me.Width = CInt(strData1(0))
                Me.Height = CInt(strData1(1))
            Else
                Me.Width = 325
                Me.Height = GetMainHeight()
            End If
            strData1 = Split(strArray(8), ",")     'カンマ単位で
            blnImportMode = CBool(strData1(0))
            strImportType = strData1(1)
            blnResetMode = CBool(strArray(9))
            blnSvMode = CBool(strArray(10))
            blnFavorite = CBool(strArray(11))
            strData1 = Split(strArray(12), ",")      'カンマ単位で
            ' "True" or "False" in the first field is converted to Boolean when assigned.
            blnTypeDel = strData1(0)
            strDelType = strData1(1)
            strData1 = Split(strArray(13), ",")      'カンマ単位で
            For i = 0 To strData1.Length - 1
                intGridWidth(i) = CInt(strData1(i))
            Next i
            strData1 = Split(strArray(14), ",")      'カンマ単位で
            intWebWidth = CInt(strData1(0))
            intWebHeight = CInt(strData1(1))
            blnDispMode = CBool(strArray(15))
            Try
                strData1 = Split(strArray(16), ",")      'カンマ単位で
                intInitLeft = CInt(strData1(0))
                intInitTop = CInt(strData1(1))
            Catch
            End Try

            ' Data Source is quoted, so a path such as "C:\my db\pc.mdb" stays one value even with
            ' spaces.
            strConn = ("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""" & strDBName & """;")

        Catch ex As Exception
            GetDBConnect = False
        End Try


    End Function
    ''' <summary>
    ''' Sets the same target fields as tree selection, but from the entry boxes, then opens the
    ''' viewer as a modal dialog.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        If txtFilePath.Text = "" Then Exit Sub
        Try
            Dim intLen, intPos As Integer
            strTargetFile = txtFilePath.Text
            intLen = Len(txtFilePath.Text)
            intPos = InStrRev(txtFilePath.Text, "\")
            ' For "C:\p\Img0000.jpg", intPos is 4, so the file name is "Img0000.jpg" and its type
            ' becomes "JPG".
            Dim strFileName As String = Microsoft.VisualBasic.Right(txtFilePath.Text, intLen - intPos)
            strTargetTitle = txtTitle.Text
            ' A URL is of type URL; a file's type is the extension of its name, in upper case.
            If InStr(strTargetFile, "http://") > 0 Or InStr(strTargetFile, "https://") > 0 Then
                strTargetType = "URL"
            Else
                strTargetType = StrConv(Microsoft.VisualBasic.Right(strFileName, Len(strFileName) - InStrRev(strFileName, ".")), VbStrConv.Uppercase)
            End If
            strWebTitle = "　■Contents Viewer/Player " & strTargetTitle
            ' A path containing "0000.jpg", in any case, turns on e-book mode for the viewer.
            If InStr(strTargetFile, "0000.jpg") > 0 Then
                blnEbook = True
            End If
            frmWeb.Width = intWebWidth
            frmWeb.Height = intWebHeight
            blnPreview = True
            frmWeb.ShowDialog()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The button does two jobs. Outside edit mode it deletes the current grid row's record after a
    ''' confirmation, leaving the file itself in place. In edit mode it cancels editing and restores
    ''' the normal controls.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim conn As New OleDbConnection(strConn)
        Dim rtn As Integer
        Dim intSelectRow As Integer
        Dim strWkID As Integer

        If blnEditMode = False Then
            rtn = MsgBox("選択したﾌｧｲﾙ情報をﾃﾞｰﾀﾍﾞｰｽから削除します。" & vbCrLf & "よろしいですか？" & vbCrLf & "(※ﾌｧｲﾙの実体は削除されません。)", _
            MsgBoxStyle.OkCancel _
            Or MsgBoxStyle.Question, _
            " Personal Contents Manager")
            If rtn = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            Try
                intSelectRow = GView1.CurrentRow.Index
                ' The ID comes from the first cell of the current row. OleDb binds parameters by
                ' position, so the "@ID" name only labels the single "?" placeholder.
                strWkID = GView1.Rows(intSelectRow).Cells(0).Value
                Dim comm As New OleDbCommand("DELETE FROM mypc_data WHERE ID = ?", conn)
                comm.Parameters.AddWithValue("@ID", strWkID)
                conn.Open()
                ' If there is no current row or the delete fails, the error shows and the
                ' connection closes before the handler exits.
                comm.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
                conn.Close()
                Exit Sub
            End Try

            conn.Close()
            ' The search is rerun so the grid no longer shows the deleted record.
            btnSearch_Click(Nothing, Nothing)
            MsgBox("削除を完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")
            Exit Sub
        End If
        ' Leaving edit mode re-enables the other buttons and groups, restores both captions and
        ' tooltips, and makes the grid read-only with full-row selection.
        blnEditMode = False
        btnDisp.Enabled = True
        btnEnd.Enabled = True
        btnSetup.Enabled = True
        grpSearch.Enabled = True
        grpResist.Enabled = True
        btnEdit.Text = "修 正"
        btnDelete.Text = "削 除"
        ToolTip1.SetToolTip(btnEdit, "ﾌｧｲﾙ情報の属性を修正します")
        ToolTip1.SetToolTip(btnDelete, "選択したﾌｧｲﾙ情報を削除します")
        GView1.ReadOnly = True
        GView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GView1.Rows(GView1.CurrentRow.Index).Selected = True

    End Sub

End Class
