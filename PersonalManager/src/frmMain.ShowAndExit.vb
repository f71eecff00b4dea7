' Handles the main window's actions for a contents list kept in the mypc_data table of a Jet
' database: opening the selected item in the viewer, saving settings and exiting, picking a file
' to register, loading the grid, checking the database file, building the type tree and handling
' drops onto it. Option Compare Text makes =, InStr and the other string comparisons here ignore
' case. The display handler copies the selected grid row into shared fields (strTargetFile,
' strTargetType, strTargetTitle) that frmWeb reads when it is shown. When blnSvMode is off, the
' stored bytes are first written to a Contents folder under the application path, which the exit
' handler deletes before compacting the database. Column widths go from intGridWidth into the grid
' in DispDBList, and the exit handler reads them back and saves them.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports JRO

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the selected row, then follows one of two paths set by blnSvMode: off, it writes the
    ''' item's bytes to a local file and shows that; on, it shows the stored path or URL.
    ''' </summary>
    Private Sub btnDisp_Click(sender As Object, e As System.EventArgs) Handles btnDisp.Click
        Dim cn As New OleDb.OleDbConnection(strConn)
        Try
            ' frmWeb2 is closed so that only frmWeb shows the new item; frmWeb is reset to the
            ' saved window size.
            If frmWeb2.Visible Then
                frmWeb2.Close()
            End If
            frmWeb.Width = intWebWidth
            frmWeb.Height = intWebHeight
            blnEbook = False

            '対象データの行、タイトル、タイプ、ファイル名を保存する
            Dim vIndex As Integer = GView1.CurrentRow.Index
            ' Cell indexes follow the column order of DispDBList's default SELECT: 0 ID, 1 title,
            ' 2 type, 3 file name.
            Dim vID As Integer = CType(GView1.Rows(vIndex).Cells(0).Value, Integer)
            intSelectLine = vIndex
            strTargetTitle = CType(GView1.Rows(vIndex).Cells(1).Value, String)
            strTargetType = CType(GView1.Rows(vIndex).Cells(2).Value, String)
            strTargetFile = CType(GView1.Rows(vIndex).Cells(3).Value, String)

            ''----- ローカルファイルが除去されている場合はエラー 2016.02.18 Add
            ' Only a link has a local file; a file kept in the database is extracted below.
            If blnSvMode And Not File.Exists(strTargetFile) And InStr(strTargetFile, "http", CompareMethod.Text) = 0 Then
                ' Leaves before the connection is opened; the outer Finally still closes it, which
                ' does nothing on a closed connection.
                MsgBox("ﾌｧｲﾙが見つかりません。" & vbCrLf &
                        "他の位置に移動した場合は、「修正」でﾌｧｲﾙ名を修正してください。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                Exit Sub
            End If
            ''-----

            strWebTitle = "　■Contenst Viewer/Player  " & strTargetTitle

            ' vID is an Integer, so only a number is joined into the SQL text.
            Dim cmd3 As New OleDb.OleDbCommand("SELECT タイトル, タイプ, ファイル名, 説明 FROM mypc_data WHERE ID = " & vID, cn)
            cn.Open()
            Dim dr3 As OleDb.OleDbDataReader = cmd3.ExecuteReader()

            Dim strFile As String = ""
            Dim strTitle As String
            Dim strType As String = ""
            Try
                ' ID selects at most one row here. If none matches, strFile and strType stay "".
                Do While dr3.Read
                    strTitle = dr3.GetString(0)
                    strType = dr3.GetString(1)
                    strFile = dr3.GetString(2)
                Loop
            Catch ex As Exception
                ' Exit Sub still passes through the outer Finally, so the connection is closed.
                MsgBox("読込みに失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                Exit Sub
            End Try
            dr3.Close()
            cmd3.Dispose()
            ''------- OLE領域を使わずに登録（SkyDrive使用）
            If blnSvMode = False Then
                ' With blnSvMode off, the content itself is held in the datum column of the same
                ' row.
                Dim cmd4 As New OleDb.OleDbCommand("SELECT datum from mypc_data where id = " & vID, cn)
                Dim dr4 As OleDb.OleDbDataReader = cmd4.ExecuteReader
                Dim bin() As Byte = Nothing
                Try
                    Do While dr4.Read()
                        ' A DBNull or other non-byte value makes the cast throw, which switches to
                        ' the fallback in the Catch.
                        bin = CType(dr4(0), Byte())
                    Loop
                Catch ex As Exception
                    cn.Close()
                    ' Fallback: the viewer is given the stored file name and opened modally, so
                    ' the handler waits for it to close.
                    strTargetFile = strFile
                    frmWeb.ShowDialog()
                    Exit Sub
                End Try

                dr4.Close()
                Try
                    ' The folder is created when needed and removed again at exit, so extracted
                    ' copies last only for one session.
                    Dim strFolder As String = GetAppPath() & "\Contents"
                    If Not Directory.Exists(strFolder) Then
                        Directory.CreateDirectory(strFolder)
                    End If
                    ' For example, a stored name "a.pdf" gives "<app path>\Contents\a.pdf".
                    ' FileMode.Create replaces any copy already written there.
                    strTargetFile = GetAppPath() & "\Contents\" & strFile
                    Using appStream As New FileStream(strTargetFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                        ' If no row matched, bin is still Nothing and this line throws into the
                        ' Catch, which reports it, so no viewer opens.
                        appStream.Write(bin, 0, bin.Length)
                    End Using
                    cmd4.Dispose()
                    cn.Close()

                    ' frmWeb now reads strTargetFile, which points at the extracted local copy,
                    ' and is shown without blocking.
                    frmWeb.Show()

                Catch ex As Exception
                    MsgBox("読込みに失敗しました。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                End Try
                ' Ends here so that the group locking and viewer reuse below run only when
                ' blnSvMode is on.
                Exit Sub
            End If
            ''-----
            grpResist.Enabled = False
            grpControl.Enabled = False
            ''-----
            Try
                strTargetFile = strFile
                ' A hidden viewer is sized and shown, and it reads the fields itself. An open
                ' viewer is refreshed through ShowContents instead.
                If frmWeb.Visible = False Then
                    frmWeb.Width = intWebWidth
                    frmWeb.Height = intWebHeight
                    frmWeb.Show()
                Else
                    '----- ContentsName が null の場合の回避
                    strTargetFile = CType(GView1.Rows(GView1.CurrentRow.Index).Cells(3).Value, String)
                    strTargetType = CType(GView1.Rows(GView1.CurrentRow.Index).Cells(2).Value, String)
                    strTargetTitle = CType(GView1.Rows(GView1.CurrentRow.Index).Cells(1).Value, String)
                    frmWeb.ShowContents()
                    ''-----
                End If

                ' A minimized viewer is restored so the new content is visible.
                If frmWeb.WindowState = FormWindowState.Minimized Then
                    frmWeb.WindowState = FormWindowState.Normal
                End If
                ' Focus returns to the main window so the grid can still be used.
                Me.Focus()
            Catch ex As Exception
            End Try
        Catch Exp As Exception
        Finally
            ' Whichever way the handler leaves, the database connection is closed.
            cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then rewrites the settings file, deletes the extracted contents and a
    ''' stray IMC.EXE, compacts the database and ends the process.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As System.EventArgs) Handles btnEnd.Click
        Dim vRet As Integer
        Dim vCnt As Long
        Dim strFile As String = strMDBFolder & "\" & "MCM.ini"
        ' Only the first seven lines are carried over; the rest are rebuilt from current state. A
        ' file of 18 or more lines pushes the index past 17, which throws into the Catch.
        Dim strArray(17) As String
        Dim vRead As StreamReader
        Dim i As Integer

        Dim strFolder As String
        Dim strFile2 As String
        Dim strWidths As String = ""

        ' Pending window messages are processed so the form repaints before the modal prompt.
        Application.DoEvents()
        vRet = MsgBox("PCManagerを終了します。" & vbCrLf &
                        "よろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")
        ' Cancel leaves the program running. The FormClosing handler relies on this because it
        ' always cancels the close.
        If vRet = vbCancel Then
            Exit Sub
        End If

        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        ' The form is disabled so that no other handler runs during the save.
        Me.Enabled = False

        Try
            '---- Add 2015.11.22 Start
            Try
                ' Builds a comma list of eight widths and copies columns 1 to 7 into intGridWidth.
                ' If the grid has fewer columns, the fixed list of defaults is saved instead.
                strWidths = GView1.Columns(0).Width
                For i = 1 To 7
                    intGridWidth(i) = GView1.Columns(i).Width
                    strWidths = strWidths & "," & intGridWidth(i)
                Next
            Catch ex As Exception
                strWidths = "40,150,60,170,100,70,70,120"
            End Try
            '---- Add 2015.11.22 E N D

            ' With no settings file there is nothing to save back, and the program still ends.
            If Not File.Exists(strFile) Then
                ' Exit Try also skips the folder deletion and compaction, going straight to End.
                Exit Try
            End If
            ' The reader detects the file's encoding from its byte-order mark.
            vRead = New StreamReader(strFile, True)
            vCnt = 0
            Do
                strArray(vCnt) = vRead.ReadLine
                If strArray(vCnt) Is Nothing Then
                    Exit Do
                End If
                vCnt = vCnt + 1
            Loop
            vRead.Close()
            ' Opening the writer replaces the file. From the eighth line on, the order is window
            ' size, import mode and type, reset mode, server mode, favorites flag, type-delete
            ' mode and type, column widths, viewer size, display mode and window position.
            Dim vwrite As New StreamWriter(strFile)
            vwrite.WriteLine(strArray(0))
            vwrite.WriteLine(strArray(1))
            vwrite.WriteLine(strArray(2))
            vwrite.WriteLine(strArray(3))
            vwrite.WriteLine(strArray(4))
            vwrite.WriteLine(strArray(5))
            vwrite.WriteLine(strArray(6))
            vwrite.WriteLine(Me.Width & "," & Me.Height) ''2016.04.25 Add
            vwrite.WriteLine(blnImportMode & "," & strImportType) ''2015.11.12 Add
            vwrite.WriteLine(blnResetMode)
            vwrite.WriteLine(blnSvMode)
            vwrite.WriteLine(blnFavorite)
            vwrite.WriteLine(blnTypeDel & "," & strDelType) ''2015.10.17 Add
            vwrite.WriteLine(strWidths) ''マスグリッド列幅を保存
            vwrite.WriteLine(intWebWidth & "," & intWebHeight) ''2016.04.08 Add WEBウィンドウサイズを保存
            vwrite.WriteLine(blnDispMode) 'Add 20.08.26
            ' Write instead of WriteLine leaves the file without a trailing line break.
            vwrite.Write(Me.Left & "," & Me.Top) ''2015.11.11 Add ←Write
            vwrite.Close()
            '----- Contents Folder を削除する 2017.09.15 Add
            strFolder = GetAppPath() & "\Contents"
            If Directory.Exists(strFolder) Then
                Directory.Delete(strFolder, True)
            End If
            '----- IMC.exe があれば削除  2017.09.16 Add
            strFile2 = GetAppPath() & "\IMC.EXE"
            If File.Exists(strFile2) Then
                File.Delete(strFile2)
            End If
            ' Compaction runs last, after all settings and files are handled.
            CompactMDB()
        Catch Exp As Exception
            MsgBox(Exp.Message)
        End Try
        End
    End Sub

    ''' <summary>
    ''' Compacts strDBName through JRO into a temporary file under the user's documents folder, then
    ''' copies the result back over the original.
    ''' </summary>
    Private Sub CompactMDB()
        Dim cn As New OleDb.OleDbConnection(strConn)
        Dim strFile2 As String = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\PCmanager\Compact.mdb"
        Try '' 2016.04.14 Add
            cn.Close()
        Catch ex As Exception
        End Try
        ' A leftover temporary file is removed first because CompactDatabase will not write to an
        ' existing target.
        If File.Exists(strFile2) Then
            File.Delete(strFile2)
        End If
        Try
            Dim jet As JRO.JetEngine = New JRO.JetEngineClass
            Dim strWkDB As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDBName
            Dim strWkDB2 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile2
            ' If compaction fails, for example while the database is still open, the empty Catch
            ' leaves the original file untouched.
            jet.CompactDatabase(strWkDB, strWkDB2)
            ' The temporary file is deleted only after it has been copied over the original.
            FileSystem.FileCopy(strFile2, strDBName)
            File.Delete(strFile2)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a file and fills the registration fields from its path, creation date and
    ''' the current user.
    ''' </summary>
    Private Sub btnRef_Click(sender As Object, e As System.EventArgs) Handles btnRef.Click
        Dim strDelim() As String
        Dim strTxt As String

        Try
            FD1.Filter = "すべてのファイル(*.*)|*.*"
            If FD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The program writes "\" between folders; Mono's dialog gives "/".
                txtFilePath.Text = Replace(FD1.FileName, "/", "\")
            Else
                Exit Sub
            End If

            ' The text after the last backslash: "C:\docs\report.pdf" gives "report.pdf".
            strTargetTitle = Microsoft.VisualBasic.Right(txtFilePath.Text, Microsoft.VisualBasic.Len(txtFilePath.Text) - InStrRev(txtFilePath.Text, "\"))
            strDelim = Microsoft.VisualBasic.Split(strTargetTitle, ".")
            ' Takes the name before the last dot. "report.v2.pdf" gives "report.v2", and
            ' "report.pdf" gives "report". A name with no dot makes the length -1, which throws
            ' into the empty Catch and leaves the title and type unchanged.
            strTxt = Microsoft.VisualBasic.Left(strTargetTitle, Len(strTargetTitle) - Len(strDelim(strDelim.Length - 1)) - 1)
            txtTitle.Text = strTxt
            ' DTP1 gets the file's creation date and DTP2 today, both as yyyy/MM/dd.
            DTP1.Text = Strings.Format(File.GetCreationTime(FD1.FileName), "yyyy/MM/dd")
            DTP2.Text = Strings.Format(Now, "yyyy/MM/dd")


            ' The text after the last dot, upper-cased: "report.pdf" gives "PDF".
            strTargetType = Microsoft.VisualBasic.Right(txtFilePath.Text, Microsoft.VisualBasic.Len(txtFilePath.Text) - InStrRev(txtFilePath.Text, "."))
            strTargetType = StrConv(strTargetType, vbUpperCase)

            ' The logged-on Windows user name is proposed as the registrant.
            txtCreateUser.Text = Environment.UserName
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads dtSet and binds the grid to it. A caller can pass an adapter with its own query;
    ''' that query must return the same eight columns, because later code reads them by index.
    ''' </summary>
    Friend Sub DispDBList(Optional ByVal vAdapter As OleDbDataAdapter = Nothing)
        Dim ComCon As OleDbConnection
        Dim ComAdapter As OleDbDataAdapter
        Dim vCnt As Integer

        Try
            dtSet.Clear()

            ' The grid is unbound before dtSet is reset, so it never shows a table that is half
            ' rebuilt.
            GView1.DataSource = Nothing

            ComCon = New OleDbConnection(strConn)
            ComAdapter = If(vAdapter, New OleDbDataAdapter("SELECT ID, タイトル, タイプ, ファイル名 , 登録者, 作成日, 登録日, 説明 from Mypc_data order by id", ComCon))
            ' Reset also removes the tables, so Fill creates the table again with the columns of
            ' the current query.
            dtSet.Reset()
            ComAdapter.Fill(dtSet, "アドレステーブル")

            GView1.DataSource = dtSet.Tables(0)

            GView1.Columns(0).HeaderText = "No."
            GView1.Columns(3).HeaderText = "ファイル名(ﾌﾙﾊﾟｽ/URL)"

            GView1.RowHeadersWidth = 30
            ' Widths come from intGridWidth, which the exit handler fills from the grid and saves.
            GView1.Columns(0).Width = intGridWidth(0)
            GView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            GView1.Columns(1).Width = intGridWidth(1)
            GView1.Columns(2).Width = intGridWidth(2)
            GView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            GView1.Columns(3).Width = intGridWidth(3)
            GView1.Columns(4).Width = intGridWidth(4)
            GView1.Columns(5).Width = intGridWidth(5)
            GView1.Columns(6).Width = intGridWidth(6)
            GView1.Columns(7).Width = intGridWidth(7)

            ' The adapter opened and closed the connection itself during Fill, so Close here has
            ' no open connection to end.
            ComAdapter.Dispose()
            ComCon.Close()

            GView1.RowsDefaultCellStyle.BackColor = Color.Silver
            GView1.AlternatingRowsDefaultCellStyle.BackColor = Color.White

            GView1.AllowUserToResizeRows = False

            ' Edit and Delete need a selected row, so they follow whether any rows exist. The
            ' block below repeats this and adds Disp.
            If GView1.Rows.Count > 0 Then
                btnDelete.Enabled = True
                btnEdit.Enabled = True
            Else
                btnDelete.Enabled = False
                btnEdit.Enabled = False
            End If
            GView1.EnableHeadersVisualStyles = False
            GView1.ColumnHeadersDefaultCellStyle.BackColor = Color.Navy
            GView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.White
            GView1.RowHeadersDefaultCellStyle.BackColor = Color.DimGray
            GView1.RowHeadersDefaultCellStyle.ForeColor = Color.White
            GView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            For vCnt = 0 To GView1.Rows.Count - 1
                ' The row header shows the 0-based position, while column 0 shows the database ID.
                GView1.Rows(vCnt).HeaderCell.Value = vCnt.ToString
            Next
            lblCnt.Text = "[" & GView1.RowCount.ToString & "件]"
            If GView1.RowCount = 0 Then
                btnDisp.Enabled = False
                btnEdit.Enabled = False
                btnDelete.Enabled = False
            Else
                btnDisp.Enabled = True
                btnEdit.Enabled = True
                btnDelete.Enabled = True
            End If
        Catch Exp As Exception
            MsgBox(Exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when strDBName can be opened. If the file is missing, it is first copied from
    ''' Pcmanage.jpg in the startup folder when that file exists.
    ''' </summary>
    Private Function CheckMDataBase() As Boolean

        Dim Command As OleDbCommand
        Dim Connect As New OleDb.OleDbConnection
        Dim strPath As String
        Try
            Command = Connect.CreateCommand()

            strPath = Application.StartupPath & "\Pcmanage.jpg"
            If Not File.Exists(strDBName) Then
                If File.Exists(strPath) Then
                    If Not Directory.Exists(strMDBFolder) Then
                        Directory.CreateDirectory(strMDBFolder)
                    End If
                    FileCopy(strPath, strDBName)
                End If
            End If
            ' Set before the test open; a failed open or copy sets False again in the Catch.
            CheckMDataBase = True
            ' The connection is opened and closed once, only to prove the file is a readable Jet
            ' database.
            Connect.ConnectionString = "Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""" & strDBName & """;"
            Connect.Open()
            Connect.Close()

        Catch Exp As Exception
            MsgBox(Exp.Message)
            CheckMDataBase = False
        End Try
    End Function

    ''' <summary>
    ''' Every close request is cancelled and passed to the Exit button, so the prompt and settings
    ''' save also run when the window is closed.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        btnEnd.PerformClick()
    End Sub

    Private Sub frmMain_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                ' Escape brings back the grid saved in dtCopy. dtSet gets a separate copy, so
                ' reloading dtSet later leaves dtCopy unchanged.
                GView1.DataSource = dtCopy.Tables(0)
                lblCnt.Text = "[" & GView1.Rows.Count & "件]"
                dtSet = dtCopy.Copy
            End If
        Catch Exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree: a root with a Web Browser branch and a Media Player branch. Each branch
    ''' has one node per configured extension, filled by SetFileView; the Web Browser branch also
    ''' gets FAV and URL nodes.
    ''' </summary>
    Private Sub SetTreeView()
        Dim mainNode As New TreeNode
        Dim tNode1 As TreeNode
        TreeView1.Nodes.Clear()
        ToolTip1.Active = False
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        mainNode.Text = "コンテンツ"
        TreeView1.Nodes.Add(mainNode)
        Dim webNode As New TreeNode("Web Browser")
        mainNode.Nodes.Add(webNode)

        Dim vCnt As Integer
        ' strWebExt must hold at least intWebExtCnt entries; the same applies to strMPExt and
        ' intMPExtCnt below.
        For vCnt = 0 To intWebExtCnt - 1
            Dim extNode As New TreeNode(strWebExt(vCnt))
            webNode.Nodes.Add(extNode)
            SetFileView(strWebExt(vCnt), extNode)
        Next
        '' Favorite
        Dim FavNode As New TreeNode("お気に入り")
        webNode.Nodes.Add(FavNode)
        SetFileView("FAV", FavNode)
        ''url
        Dim urlNode As New TreeNode("URL")
        webNode.Nodes.Add(urlNode)
        SetFileView("URL", urlNode)

        Dim mpNode As New TreeNode("Media Player")
        mainNode.Nodes.Add(mpNode)

        For vCnt = 0 To intMPExtCnt - 1
            Dim extNode As New TreeNode(strMPExt(vCnt))
            mpNode.Nodes.Add(extNode)
            SetFileView(strMPExt(vCnt), extNode)
        Next
        ' The extra root node is added only when strSkyFolder is set, and it gets no children
        ' here.
        If strSkyFolder <> "" Then
            tNode1 = New TreeNode("SkyDrive")
            TreeView1.Nodes.Add(tNode1)
            tNode1.BackColor = Color.Silver
        End If

        mainNode.Expand()
        webNode.Expand()
        mpNode.Expand()
        TreeView1.ShowNodeToolTips = False
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds one child node to vtreeNode for each mypc_data row whose type equals vstrExt, in ID
    ''' order.
    ''' </summary>
    Private Sub SetFileView(vstrExt As String, vtreeNode As TreeNode)
        Dim vConnect As New OleDbConnection(strConn)
        Try

            vConnect.Open()
            Dim vtmpText As String
            Dim vdtmText1 As String ''作成日
            Dim vdtmText2 As String ''登録日
            Dim vuserText As String ''登録者
            Dim vtxtF As String
            Dim vID As Integer
            Dim vTitle As String

            Dim vSelects As String = "SELECT * FROM mypc_data WHERE (タイプ = ?) ORDER BY ID"
            Dim vCommand As New OleDbCommand(vSelects, vConnect)
            ' OleDb binds "?" placeholders by position, so the parameter name does not matter. A
            ' Nothing extension is sent as "".
            vCommand.Parameters.AddWithValue("@タイプ", If(vstrExt, ""))
            Dim vReader As OleDbDataReader = vCommand.ExecuteReader()
            Try
                Do While vReader.Read()
                    vID = vReader.Item("ID")
                    vTitle = vReader.Item("タイトル").ToString
                    vtxtF = vReader.Item("ファイル名").ToString
                    vuserText = vReader.Item("登録者").ToString
                    vdtmText1 = vReader.Item("作成日").ToString
                    vdtmText2 = vReader.Item("登録日").ToString
                    vtmpText = vReader.Item("説明").ToString
                    ' Node text is "[ID]---;title padded to
                    ' 50;file;user;created;registered;description". TreeView1_DragDrop splits it
                    ' on semicolons and takes the file from index 2, so the title must hold no
                    ' semicolon.
                    vtreeNode.Nodes.Add("[" & vID & "]" & "---;" & vTitle.PadRight(50) & ";" & vtxtF & ";" & vuserText & ";" & vdtmText1 & ";" & vdtmText2 & ";" & vtmpText)
                Loop
            Catch Exp As Exception
                MsgBox(Exp.Message)
            End Try

            vCommand.Dispose()
            vReader.Close()

            vConnect.Close()

        Catch Exp As Exception
            MsgBox(Exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Handles a node dragged from another tree onto an entry of TreeView1 and passes the file to
    ''' DownloadSkyDrive for download.
    ''' </summary>
    Private Sub TreeView1_DragDrop(sender As Object, e As DragEventArgs) Handles TreeView1.DragDrop
        Dim bln As Boolean
        Dim vRet As Integer

        Try
            Dim selectedNode As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
            Dim fPath As String
            Dim aryItem() As String
            Dim strFileName As String

            ' Only dragged nodes whose path contains a dot, such as a file name, are handled.
            If InStr(selectedNode.FullPath, ".", CompareMethod.Text) = 0 Then
                Exit Sub
            End If

            If e.Data.GetDataPresent(GetType(TreeNode).FullName, False) = True Then
                vRet = MsgBox("ローカルＰＣにファイルをダウンロードします。" & vbCrLf &
                                "よろしいですか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")
                If vRet = vbCancel Then
                    Exit Sub
                End If

                Dim MyTreeView As TreeView = CType(sender, TreeView)
                Dim MyPoint As New Point(e.X, e.Y)

                Dim MyNode As TreeNode
                Dim ClientPoint As Point

                ClientPoint = MyTreeView.PointToClient(MyPoint)
                MyNode = MyTreeView.GetNodeAt(ClientPoint)

                ' A node dropped within its own tree is ignored; only nodes from another tree
                ' continue.
                If MyNode.TreeView Is selectedNode.TreeView Then

                    Return
                Else
                    ''' アップ先（左ペイン）の最終ノード（何処か）を取得
                    If InStr(MyNode.FullPath, ";", CompareMethod.Text) > 0 Then
                        aryItem = Strings.Split(MyNode.FullPath, ";")
                        fPath = Microsoft.VisualBasic.Right(aryItem(2), Microsoft.VisualBasic.Len(aryItem(2)) - InStrRev(aryItem(2), "\"))
                    Else
                        fPath = ""
                        aryItem = Nothing
                    End If
                    '''Downloadするファイル名
                    strFileName = selectedNode.Text

                    ' Names are compared without case. On a match, after confirmation, the full
                    ' stored path is passed with overwrite True; otherwise the bare file name is
                    ' passed with False.
                    If fPath = strFileName Then
                        vRet = MsgBox("既存のファイルに上書き保存しますか？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, " Personal Contents Manager")
                        If vRet = vbCancel Then
                            Exit Sub
                        End If
                        bln = True
                        ' The extension is the text after the last dot, so "a.pdf" gives "pdf".
                        Dim strExt As String = Microsoft.VisualBasic.Right(strFileName, Microsoft.VisualBasic.Len(strFileName) - InStrRev(strFileName, "."))
                        DownloadSkyDrive(aryItem(2), strExt, bln)
                        Exit Sub
                    Else
                        bln = False
                        'Mod 2016.09.30
                        Dim extension As String = Strings.Right(strFileName, Len(strFileName) - InStrRev(strFileName, "."))
                        DownloadSkyDrive(strFileName, extension, bln)
                    End If
                    Exit Sub
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
