' Registers a chosen file or web address as a row of the mypc_data table, and writes the form's
' settings to an ini file. The register button checks the form, decides between URL and file,
' works out the type, asks for confirmation and hands everything to SaveFileDB. SaveFileDB takes
' the next ID from Max(id), then inserts either the file's bytes or only its details, depending on
' blnSvMode. SaveFileDB_No does the same insert with an ID given by the caller, and CheckResist
' lets the details-only path skip "FAV" rows already stored. Option Compare Text makes the string
' "=" and Select Case comparisons below case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the inputs, picks the type name, confirms with the user, saves through SaveFileDB,
    ''' then refreshes the list on both success and failure. A connection error while SaveFileDB
    ''' reads the current maximum ID is raised before its Try, so it reaches this handler uncaught.
    ''' </summary>
    Private Sub btnResist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResist.Click

        Dim lngChk As Integer       '登録確認メッセージ返却値
        Dim blnResult As Boolean
        Dim strCRD As String        '作成日
        Dim strRSD As String        '登録日
        Dim strTPN As String = ""        'タイプ名

        '未入力チェック
        If txtFilePath.Text = "" Then
            MsgBox("対象ファイルが設定されていません。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
            Exit Sub
        End If

        'EBookファイル判別
        If InStr(txtTitle.Text, "???") > 0 Then
            ' A title containing "???" marks an EBook entry, which this handler refuses to
            ' register.
            MsgBox("EBookファイルは「プレビュー」のみ対応します。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
            Exit Sub
        End If

        'URLで登録された場合にすべての項目を入力し直すハメになるため
        'ブラウザで発見した段階で１つの項目に変更・・・今はHTMLファイルが選択されても登録する
        If (InStr(txtFilePath.Text, "http://") > 0 Or _
            InStr(txtFilePath.Text, "https://") > 0 Or _
            InStr(txtFilePath.Text, ".htm") > 0) _
        Then
            '作成日と登録日に今日の日付を設定
            DTP1.Text = Format(Now, "yyyy/MM/dd")
            DTP2.Text = Format(Now, "yyyy/MM/dd")
            'タイトル入力チェック
            If txtTitle.Text = "" Then
                MsgBox("このWebﾍﾟｰｼﾞのﾀｲﾄﾙを入力してください。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
                Exit Sub
            End If

            'タイトル入力後の処理
            '登録確認
            lngChk = MsgBox("このURLをデータベースに登録します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " Personal Contents Manager")
            ' Every entry in this branch gets the fixed type "URL", not its extension.
            strTPN = "URL"
        Else
            '登録確認
            lngChk = MsgBox("このファイルをデータベースに保存します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, " Personal Contents Manager")
            ' The type is the text after the last dot. For "C:\docs\a.pdf", Len is 13 and the last
            ' "." is at 10, so Right(…, 3) gives "pdf", which the next line turns into "PDF". A
            ' path with no dot gives InStrRev 0, and then the whole path becomes the type.
            strTPN = Strings.Right(txtFilePath.Text, Len(txtFilePath.Text) - InStrRev(txtFilePath.Text, ".", , CompareMethod.Text))
            strTPN = StrConv(strTPN, VbStrConv.Uppercase, 0)
        End If
        'キャンセルの場合は終了
        If lngChk = vbCancel Then Exit Sub

        '作成日と登録日の設定
        strCRD = DTP1.Text
        ' The dates go on as picker text. SaveFileDB parses them with CDate, so text that is not a
        ' date ends in a failed save rather than an exception here.
        strRSD = DTP2.Text

        'ファイルの登録条件が入力できていた場合
        'データベースに登録する
        blnResult = SaveFileDB(txtFilePath.Text, strTPN, txtTitle.Text, strCRD, strRSD, txtCreateUser.Text)
        '結果メッセージ
        If blnResult = True Then
            MsgBox("登録を完了しました。", MsgBoxStyle.Information, " Personal Contents Manager")
        Else
            MsgBox("登録に失敗しました。" & vbCrLf & "登録内容をもう一度見直してください。", MsgBoxStyle.Exclamation, " Personal Contents Manager")
        End If

        ' When the list is searched by file type, the search mode combo is set to the new type.
        ' Otherwise the search handler is called directly with Nothing for sender and e.
        If cmbSearchKey.Text = "ﾌｧｲﾙﾀｲﾌﾟ" Then
            cmbSmode.Text = strTPN
        Else
            btnSearch_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Overwrites the ini file in the database folder with one setting per line, in a fixed order
    ''' that is the file's layout. Returns "" on success, or the exception message on failure.
    ''' </summary>
    Friend Function SaveDBInfo() As String

        Dim streamSave As System.IO.StreamWriter
        Dim strINIFile As String
        Dim strEncStr As String
        Dim intI As Integer
        Dim strWebTypes As String
        Dim strMPTypes As String

        Dim strError As String = ""

        Try
            '.iniファイルの場所を作成
            strINIFile = strMDBFolder & "\MCM.ini"

            strWebTypes = ""
            strMPTypes = ""
            'iniファイル上書き保存
            streamSave = New System.IO.StreamWriter(strINIFile)
            'Skyフォルダ
            streamSave.WriteLine(strSkyFolder)
            '認証するチェックボックス
            If blnNinsho = False Then
                ' The authentication flag is written as "0"/"1". The later Boolean lines use
                ' WriteLine(Boolean), which writes "True"/"False".
                streamSave.WriteLine("0")
            Else
                streamSave.WriteLine("1")
            End If
            'データベース名
            streamSave.WriteLine(strDBName)
            'ユーザーネーム
            streamSave.WriteLine(strUserName)
            'パスワード
            If Not strPassword = "" Then
                ' A non-empty password is stored encrypted with ENCRYPTION_KEY. If EncryptString
                ' throws, the empty Catch writes no password line at all, and every later line
                ' moves up by one. An empty password is written as an empty line.
                Try
                    strEncStr = EncryptString(strPassword, ENCRYPTION_KEY)
                    streamSave.WriteLine(strEncStr)
                Catch
                End Try
            Else
                streamSave.WriteLine(strPassword)
            End If
            '拡張子関連
            'Web
            strWebTypes = strWebExt(0)
            ' Joins the first intWebExtCnt entries with commas. A count of 3 with "htm", "html",
            ' "mht" gives "htm,html,mht". A count of 0 or 1 writes element 0 alone, because the
            ' loop does not run.
            For intI = 1 To intWebExtCnt - 1
                strWebTypes = strWebTypes & "," & strWebExt(intI)
            Next
            streamSave.WriteLine(strWebTypes)
            'WindowsMedia関連
            strMPTypes = strMPExt(0)
            For intI = 1 To intMPExtCnt - 1
                ' The media extensions are joined the same way, using intMPExtCnt.
                strMPTypes = strMPTypes & "," & strMPExt(intI)
            Next
            streamSave.WriteLine(strMPTypes)
            'フォームサイズ
            streamSave.WriteLine(CStr(Me.Width) & "," & CStr(Me.Height))
            '一覧プレビュー関連
            streamSave.WriteLine(CStr(blnImportMode) & "," & strImportType)
            'リセットに関する設定
            streamSave.WriteLine(blnResetMode)
            'データ上書き登録確認関連
            streamSave.WriteLine(blnSvMode)
            'お気に入り設定
            streamSave.WriteLine(blnFavorite)
            '移動設定
            streamSave.WriteLine(CStr(blnTypeDel) & "," & strDelType)
            'データベース画面に表示
            streamSave.WriteLine("40,150,60,170,100,70,70,120")
            'サムネイル画面のサイズ
            streamSave.WriteLine("813,715")
            '画面表示モード設定
            streamSave.WriteLine(blnDispMode)

            streamSave.Close()
        Catch ex As Exception
            strError = ex.Message
        End Try
        ' The caller can test for "" to know the save worked.
        Return strError

    End Function

    ''' <summary>
    ''' Works in two steps on one connection object. First it reads Max(id) and closes the
    ''' connection, then it opens it again for the insert. Any failure inside the main Try returns
    ''' False. The Finally block restores the cursor and closes the connection on every exit from
    ''' that Try.
    ''' </summary>
    Private Function SaveFileDB(ByVal vstrFilePath As String, ByVal vstrTypeName As String, ByVal vstrTitle As String, ByVal vstrCreateDate As String, ByVal vstrResistDate As String, ByVal vstrCreateUser As String) As Boolean
        '---------------------------------------------------------------------------------
        '機能      :  ファイルの保存を行う
        '
        '引数      :  vstrFilePath     - 対象ファイルパス
        '           :  vstrTitle        - 保存内容に付与されるタイトル
        '           :  vstrCreateDate   - 引渡し先ファイル作成日
        '           :  vstrResistDate   - 引渡し先ファイル登録日
        '           :  vstrCreateUser   - 作成者名
        '戻り値    :  True - 登録成功 / False - 登録失敗
        '備考      :  
        '
        '---------------------------------------------------------------------------------
        Dim lngID As Long
        Dim blnExist As Boolean
        'データベース操作開始
        Dim cn As New OleDb.OleDbConnection(strConn)
        Dim bRet As Boolean = True
        Dim crd As String
        Dim rsd As String

        'データベース内の該当レコードを読み込む
        Dim strSQL As String = "SELECT Max(id) As max_id from mypc_data"
        Dim cm1 As New OleDbCommand(strSQL, cn)
        Dim rd As OleDbDataReader

        ' This open and the reader run outside any Try, so a connection or query error goes back
        ' to the caller.
        cn.Open()
        rd = cm1.ExecuteReader
        Try
            While rd.Read()
                'データベースに登録された最終レコードのID
                lngID = CLng(rd.Item(0))
            End While
        Catch ex As Exception
            ' On an empty table, Max(id) returns a single NULL, CLng fails, and lngID becomes 0,
            ' so the first record gets ID 1. A table whose largest ID is 41 gives the new record
            ' 42.
            lngID = 0
        End Try
        cm1.Dispose()
        rd.Close()
        cn.Close()

        Try
            '新しいレコードのID番号を作成
            lngID = lngID + 1

            '日付をフォーマット処理
            crd = Format(CDate(vstrCreateDate), "yyyy/MM/dd")
            ' Both dates are reformatted as yyyy/MM/dd and put into the SQL as quoted literals.
            ' Text that CDate cannot parse throws to the outer Catch, which returns False.
            rsd = Format(CDate(vstrResistDate), "yyyy/MM/dd")

            ' With blnSvMode False, the file's contents are stored in Datum. With it True, only
            ' the title, type, name, user and dates are stored.
            If blnSvMode = False Then
                Dim fs As System.IO.FileStream
                Dim strFilePath As String
                Dim br As System.IO.BinaryReader

                strFilePath = vstrFilePath
                fs = System.IO.File.OpenRead(strFilePath)
                br = New System.IO.BinaryReader(fs)

                ' Files over 100,000,000 bytes are refused. Exit Try goes straight to Finally, and
                ' the function returns False.
                If fs.Length > 100000000 Then
                    MsgBox("ファイルサイズが大きすぎます。(100Mbytes以上)" & vbCrLf & _
                           "データベースへの登録はできません。", _
                           MsgBoxStyle.Exclamation, " Personal Contents Manager")
                    fs.Close()
                    bRet = False
                    Exit Try
                End If

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Dim buf() As Byte
                ReDim buf(CInt(fs.Length))
                buf = br.ReadBytes(fs.Length)
                Dim strName As String
                'ファイル名設定
                strName = Strings.Right(vstrFilePath, Len(vstrFilePath) - InStrRev(vstrFilePath, "\", , CompareMethod.Text))
                strSQL = "INSERT INTO mypc_data (ID, タイトル, タイプ, ファイル名, Datum, 登録者, 作成日, 登録日)" _
                    & " " & "VALUES " _
                    & "(" & lngID & ", " _
                    & "@title, " _
                    & "@type, " _
                    & "@name, " _
                    & "@image, " _
                    & "@user, " _
                    & "'" & crd & "', " _
                    & "'" & rsd & "')"
                Dim cmd As New OleDbCommand(strSQL, cn)
                ' OleDb binds "@" placeholders by position, not by name, so these parameters must
                ' be added in the same order as they appear in the VALUES list: title, type, name,
                ' image, user. That is also why "@Image" and "@image" still match.
                cmd.Parameters.AddWithValue("@title", If(vstrTitle, ""))
                cmd.Parameters.AddWithValue("@type", If(StrConv(vstrTypeName, VbStrConv.Uppercase), ""))
                cmd.Parameters.AddWithValue("@name", strName)
                Dim BinaryParm As OleDbParameter = cmd.Parameters. _
                    Add("@Image", OleDbType.Binary, CInt(fs.Length))
                BinaryParm.Value = buf
                br.Close()
                cmd.Parameters.AddWithValue("@user", If(vstrCreateUser, ""))
                cn.Open()
                ' On a failed insert this returns False at once. The outer Finally still runs and
                ' resets the cursor.
                Try
                    cmd.ExecuteNonQuery()
                Catch
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    cn.Close()
                    bRet = False
                    Return bRet
                End Try
                cn.Close()
            Else    '一気に登録モード
                '登録データがすでに存在する場合は登録しない
                Dim fs As String
                Dim strTPN As String

                '設定
                fs = vstrFilePath
                ' The type is uppercased again here. Only "FAV" entries are checked for an
                ' existing row, and every other type is always inserted.
                strTPN = StrConv(vstrTypeName, VbStrConv.Uppercase)
                Select Case strTPN
                    Case "FAV"
                        blnExist = CheckResist("FAV", fs)
                    Case Else
                        blnExist = False
                End Select
                If Not blnExist Then
                    strSQL = "INSERT INTO mypc_data (ID, タイトル, タイプ, ファイル名, 登録者, 作成日, 登録日)" _
                        & " " & "VALUES " _
                        & "(" & lngID & ", " _
                        & "@title, " _
                        & "@type, " _
                        & "@name, " _
                        & "@user, " _
                        & "'" & crd & "', " _
                        & "'" & rsd & "')"
                    Dim cmx As New OleDbCommand(strSQL, cn)
                    cmx.Parameters.AddWithValue("@title", If(vstrTitle, ""))
                    cmx.Parameters.AddWithValue("@type", If(strTPN, ""))
                    ' In this mode the name column gets the full path or URL as passed in, not
                    ' just the file name. CheckResist compares against that same full string.
                    cmx.Parameters.AddWithValue("@name", If(fs, ""))
                    cmx.Parameters.AddWithValue("@user", If(vstrCreateUser, ""))
                    cn.Open()
                    ' This insert has no inner Try, so a failure here goes to the outer Catch, which
                    ' returns False.
                    cmx.ExecuteNonQuery()
                    cn.Close()
                End If
            End If
            ' Reached only on the normal path. The early-exit and error paths reset the cursor in
            ' Catch and Finally.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            'エラー
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' The exception is dropped, and the caller only sees False.
            bRet = False
            Exit Try
        Finally
            ' Also on a failure or an early return: the wait cursor goes and the connection closes.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            cn.Close()
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Same insert as SaveFileDB, but the record ID comes from vlngID instead of Max(id)+1, and it
    ''' is not checked here. The same positional parameter order and the same 100,000,000-byte limit
    ''' apply.
    ''' </summary>
    Private Function SaveFileDB_No(ByVal vlngID As Long, ByVal vstrFilePath As String, ByVal vstrTypeName As String, ByVal vstrTitle As String, ByVal vstrCreateDate As String, ByVal vstrResistDate As String, ByVal vstrCreateUser As String) As Boolean
        '---------------------------------------------------------------------------------
        '機能      :  指定したIDでファイルの保存を行う
        '
        '引数      :  vlngID           - 登録するレコードのID
        '           :  vstrFilePath     - 対象ファイルパス
        '           :  vstrTitle        - 保存内容に付与されるタイトル
        '           :  vstrCreateDate   - 引渡し先ファイル作成日
        '           :  vstrResistDate   - 引渡し先ファイル登録日
        '           :  vstrCreateUser   - 作成者名
        '戻り値    :  True - 登録成功 / False - 登録失敗
        '備考      :  
        '
        '---------------------------------------------------------------------------------
        Dim blnExist As Boolean
        'データベース操作開始
        Dim cn As New OleDb.OleDbConnection(strConn)
        Dim bRet As Boolean = True
        Dim crd As String
        Dim rsd As String

        Try

            '日付をフォーマット処理
            crd = Format(CDate(vstrCreateDate), "yyyy/MM/dd")
            rsd = Format(CDate(vstrResistDate), "yyyy/MM/dd")

            If blnSvMode = False Then
                Dim fs As System.IO.FileStream
                Dim strFilePath As String
                Dim br As System.IO.BinaryReader

                strFilePath = vstrFilePath
                fs = System.IO.File.OpenRead(strFilePath)
                br = New System.IO.BinaryReader(fs)

                ' An oversized file is refused with a message. Exit Try then leads through Finally
                ' to a return of False.
                If fs.Length > 100000000 Then
                    MsgBox("ファイルサイズが大きすぎます。(100Mbytes以上)" & vbCrLf & _
                           "データベースへの登録はできません。", _
                           MsgBoxStyle.Exclamation, " Personal Contents Manager")
                    fs.Close()
                    bRet = False
                    Exit Try
                End If

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Dim buf() As Byte
                ReDim buf(CInt(fs.Length))
                buf = br.ReadBytes(fs.Length)
                Dim strName As String
                'ファイル名設定
                strName = Strings.Right(vstrFilePath, Len(vstrFilePath) - InStrRev(vstrFilePath, "\", , CompareMethod.Text))
                Dim strSQL As String = "INSERT INTO mypc_data (ID, タイトル, タイプ, ファイル名, Datum, 登録者, 作成日, 登録日)" _
                    & " " & "VALUES " _
                    & "(" & vlngID & ", " _
                    & "@title, " _
                    & "@type, " _
                    & "@name, " _
                    & "@image, " _
                    & "@user, " _
                    & "'" & crd & "', " _
                    & "'" & rsd & "')"
                Dim cmd As New OleDbCommand(strSQL, cn)
                cmd.Parameters.AddWithValue("@title", If(vstrTitle, ""))
                cmd.Parameters.AddWithValue("@type", If(StrConv(vstrTypeName, VbStrConv.Uppercase), ""))
                cmd.Parameters.AddWithValue("@name", strName)
                Dim BinaryParm As OleDbParameter = cmd.Parameters. _
                    Add("@Image", OleDbType.Binary, CInt(fs.Length))
                BinaryParm.Value = buf
                br.Close()
                cmd.Parameters.AddWithValue("@user", If(vstrCreateUser, ""))
                cn.Open()
                Try
                    ' A failed insert returns False straight away. The Finally below still
                    ' restores the cursor and closes the connection.
                    cmd.ExecuteNonQuery()
                Catch
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    cn.Close()
                    bRet = False
                    Return bRet
                End Try
                cn.Close()
            Else    '一気に登録モード
                '登録データがすでに存在する場合は登録しない
                Dim strSQL As String
                Dim fs As String
                Dim strTPN As String

                '設定
                fs = vstrFilePath
                ' As in SaveFileDB, only an uppercased "FAV" type is looked up for an existing row
                ' before inserting.
                strTPN = StrConv(vstrTypeName, VbStrConv.Uppercase)
                Select Case strTPN
                    Case "FAV"
                        blnExist = CheckResist("FAV", fs)
                    Case Else
                        blnExist = False
                End Select
                If Not blnExist Then
                    strSQL = "INSERT INTO mypc_data (ID, タイトル, タイプ, ファイル名, 登録者, 作成日, 登録日)" _
                        & " " & "VALUES " _
                        & "(" & vlngID & ", " _
                        & "@title, " _
                        & "@type, " _
                        & "@name, " _
                        & "@user, " _
                        & "'" & crd & "', " _
                        & "'" & rsd & "')"
                    Dim cmx As New OleDbCommand(strSQL, cn)
                    cmx.Parameters.AddWithValue("@title", If(vstrTitle, ""))
                    cmx.Parameters.AddWithValue("@type", If(strTPN, ""))
                    cmx.Parameters.AddWithValue("@name", If(fs, ""))
                    cmx.Parameters.AddWithValue("@user", If(vstrCreateUser, ""))
                    cn.Open()
                    ' Unlike the file branch, this insert has no inner Try. A failure goes to the
                    ' outer Catch and returns False.
                    cmx.ExecuteNonQuery()
                    cn.Close()
                End If
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            'エラー
            Cursor.Current = System.Windows.Forms.Cursors.Default
            bRet = False
            Exit Try
        Finally
            ' Also on a failure or an early return: the wait cursor goes and the connection closes.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            cn.Close()
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Returns True when at least one row has this type and exactly this file name, and False when
    ''' there is none. An error while reading rows also gives False, so the caller goes on to
    ''' insert. The open and the query run outside the Try, so their errors reach the caller.
    ''' </summary>
    Private Function CheckResist(ByVal vstrType As String, ByVal vstrFileName As String) As Boolean
        '一括登録時に同一データが存在する場合でも登録を行わない処理
        Dim cn As New OleDb.OleDbConnection(strConn)
        Dim bRet As Boolean
        Dim lngID As Integer

        bRet = False
        'レコードの読み取り
        Dim strSQL As String = "SELECT ID FROM mypc_data" _
                           & " WHERE (タイプ = @type) AND (ファイル名 = @name) "

        cn.Open()
        Dim cm1 As New OleDbCommand(strSQL, cn)
        cm1.Parameters.AddWithValue("@type", If(vstrType, ""))
        cm1.Parameters.AddWithValue("@name", If(vstrFileName, ""))
        Dim rd As OleDbDataReader
        rd = cm1.ExecuteReader
        Try
            While rd.Read()
                lngID = CInt(rd.Item(0))
                ' Any single matching row is enough to mark the entry as already registered.
                bRet = True
            End While
        Catch ex As Exception
            '該当データが存在しない可能性を残し処理を続行する
            bRet = False
        End Try
        cm1.Dispose()
        rd.Close()
        cn.Close()

        Return bRet

    End Function

    ''' <summary>
    ''' Double-clicking the registration group empties the path, title, both date pickers and the
    ''' creator box, so the next entry starts from a blank form.
    ''' </summary>
    Private Sub ClearResistItems() Handles grpResist.MouseDoubleClick
        txtFilePath.Text = ""
        txtTitle.Text = ""
        DTP1.Text = ""
        DTP2.Text = ""
        txtCreateUser.Text = ""
    End Sub

End Class
