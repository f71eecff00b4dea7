Option Compare Text

Imports System.Data.OleDb
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the records that match vstrCondition, an " AND (...)" clause or "", in ID order. Its
    ''' "?" take vobjValues in order. The list shown before is kept in dtCopy for Escape.
    ''' </summary>
    Sub SearchRecords(ByVal vstrCondition As String, ByVal ParamArray vobjValues() As Object)
        ' The clause is appended after the always-true (1 = 1), so an empty condition lists every
        ' record and any clause only narrows the list. The connection is passed to the adapter
        ' unopened, and the adapter's Fill in DispDBList opens and closes it.
        Dim cm As New OleDbCommand("SELECT ID, タイトル, タイプ, ファイル名 , 登録者, 作成日, 登録日, 説明 FROM mypc_data WHERE (1 = 1)" _
                                   & vstrCondition & " ORDER BY ID", New OleDbConnection(strConn))
        ' OleDb binds "?" by position, not by name, so the values must come in the same order as
        ' the "?" marks in vstrCondition.
        For Each objValue As Object In vobjValues
            cm.Parameters.AddWithValue("?", objValue)
        Next
        ' The copy is taken before DispDBList clears dtSet, so Escape brings back the list as it
        ' was before this search.
        dtCopy = dtSet.Copy
        DispDBList(New OleDbDataAdapter(cm))
        lblEscape.Visible = True
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strColumn As String = ""

        Try
            ' A type search uses cmbSmode instead of the text boxes, so it runs before the
            ' empty-text check.
            If cmbSearchKey.Text = "ﾌｧｲﾙﾀｲﾌﾟ" Then
                SearchRecords(" AND (タイプ = ?)", cmbSmode.Text)
                Exit Sub
            End If
            '検索文字が空の場合は全件表示
            If txtItem1.Text = "" Then
                DispDBList()
                Exit Sub
            End If
            ' Only these fixed key names become a column name in the SQL text. The typed text is
            ' always sent as a parameter.
            Select Case cmbSearchKey.Text
                Case "タイトル"
                    strColumn = "タイトル"
                Case "ファイル名"
                    strColumn = "ファイル名"
                Case "登録者"
                    strColumn = "登録者"
                Case "説　明"
                    strColumn = "説明"
                ' CDate throws on text it cannot read as a date, and the Catch shows the message.
                ' Zero-padded yyyy/MM/dd text sorts in date order, so BETWEEN on text works. For
                ' example, "2020/1/5" alone searches "2020/01/05" to "2020/01/05".
                Case "作成日", "登録日"
                    ' Dates are stored as yyyy/MM/dd text. An empty second box searches the one date.
                    SearchRecords(" AND (" & cmbSearchKey.Text & " BETWEEN ? AND ?)", _
                                  Format(CDate(txtItem1.Text), "yyyy/MM/dd"), _
                                  Format(CDate(If(txtitem2.Text = "", txtItem1.Text, txtitem2.Text)), "yyyy/MM/dd"))
                Case "GREP検索"
                    ' The records whose file holds the text. NULL in the list matches nothing, so
                    ' no file found lists no record.
                    Dim lstIDs As New List(Of Object)
                    ' Every record's file is checked. Rows holding a URL or a missing path fail
                    ' File.Exists and are skipped.
                    Dim cn As New OleDbConnection(strConn)
                    Dim cm As New OleDbCommand("SELECT ID, ファイル名 FROM mypc_data ORDER BY ID", cn)
                    cn.Open()
                    Dim rd As OleDbDataReader = cm.ExecuteReader()
                    Do While rd.Read()
                        Dim strFile As String = rd.Item(1).ToString
                        ' Under Option Compare Text, this InStr match ignores case. Each file is
                        ' read whole into memory.
                        If File.Exists(strFile) AndAlso InStr(File.ReadAllText(strFile), txtItem1.Text) > 0 Then
                            lstIDs.Add(rd.Item(0))
                        End If
                    Loop
                    rd.Close()
                    cn.Close()
                    ' Space(n) gives n blanks, and each blank becomes ",?". Three IDs give "ID IN
                    ' (NULL,?,?,?)", and none gives "ID IN (NULL)".
                    SearchRecords(" AND (ID IN (NULL" & Replace(Space(lstIDs.Count), " ", ",?") & "))", lstIDs.ToArray())
            End Select
            ' For date and GREP searches, strColumn stays "", so no second search runs.
            If strColumn <> "" Then
                ' Wrapping the text in % finds it anywhere in the column. For example, "abc" is
                ' sent as "%abc%".
                SearchRecords(" AND (" & strColumn & " LIKE ?)", "%" & txtItem1.Text & "%")
            End If
        Catch ex As Exception
            ' A bad date, an unreadable file or a database error is reported here instead of
            ' ending the handler with an exception.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, " Personal Contents Manager")
        End Try

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtItem1.Text = ""
        txtitem2.Text = ""
        cmbSearchKey.Text = "タイトル"
        lblEscape.Visible = False
        ' With the inputs reset, the full list is shown and the Escape hint is hidden.
        DispDBList()
    End Sub

    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click
        frmSetup.ShowDialog()
    End Sub

    Private Sub txtFilePath_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilePath.Enter, txtFilePath.MouseDown, txtTitle.Enter, txtTitle.MouseDown
        ' Selecting all text on Enter and MouseDown lets a click or typing replace the whole path
        ' or title.
        CType(sender, TextBox).SelectAll()
    End Sub

    Private Sub txtFilePath_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFilePath.MouseMove, txtTitle.MouseMove
        ' The tooltip shows the full text, which can be longer than the box. sender.Text is
        ' resolved at run time.
        ToolTip1.SetToolTip(sender, sender.Text)
    End Sub

    Private Sub txtFilePath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilePath.KeyDown
        If e.KeyCode = Keys.Enter Then btnPreview_Click(Nothing, Nothing)
    End Sub

    Private Sub txtItem1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItem1.KeyDown, txtitem2.KeyDown
        ' btnSearch_Click does not read its arguments, so passing Nothing is enough.
        If e.KeyCode = Keys.Enter Then btnSearch_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the inputs that the chosen key searches with. For ﾌｧｲﾙﾀｲﾌﾟ cmbSmode lists the
    ''' registered types; other keys give it back its first list.
    ''' </summary>
    Private Sub cmbSearchKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSearchKey.SelectedIndexChanged
        Dim blnType As Boolean = (cmbSearchKey.Text = "ﾌｧｲﾙﾀｲﾌﾟ")
        Dim blnDate As Boolean = (cmbSearchKey.Text = "作成日" Or cmbSearchKey.Text = "登録日")
        Dim i As Integer

        txtItem1.Visible = Not blnType
        lblSearchKey.Visible = Not blnType
        txtitem2.Visible = blnDate
        lblFromTo.Visible = blnDate
        cmbSmode.Visible = blnType
        lblSearchMode.Visible = blnType
        ' The items are cleared on every key change so the two lists never pile up.
        cmbSmode.Items.Clear()
        If blnType Then
            For i = 0 To intWebExtCnt - 1
                cmbSmode.Items.Add(strWebExt(i))
            Next
            For i = 0 To intMPExtCnt - 1
                cmbSmode.Items.Add(strMPExt(i))
            Next
            cmbSmode.Items.Add("URL")
            cmbSmode.Items.Add("FAV")
        Else
            cmbSmode.Items.AddRange(New Object() {"中間一致", "前方一致", "後方一致", "完全一致", "範囲指定"})
        End If
    End Sub

    ''' <summary>
    ''' A type chosen while the key is ﾌｧｲﾙﾀｲﾌﾟ is searched at once. Pictures can be shown as a
    ''' slideshow and MP3/WMA repeated, so chkRepeat is offered for them.
    ''' </summary>
    Private Sub cmbSmode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSmode.SelectedIndexChanged
        ' Clearing the items sets SelectedIndex to -1. This check stops a search from running
        ' while the list is refilled.
        If cmbSearchKey.Text <> "ﾌｧｲﾙﾀｲﾌﾟ" Or cmbSmode.SelectedIndex < 0 Then Exit Sub
        Select Case cmbSmode.Text
            Case "JPG", "JPEG", "PNG", "BMP", "GIF", "MP3", "WMA"
                chkRepeat.Visible = True
            Case Else
                ' The box is unchecked before it is hidden, so a hidden repeat setting never stays
                ' on.
                chkRepeat.Checked = False
                chkRepeat.Visible = False
        End Select
        btnSearch_Click(Nothing, Nothing)
    End Sub

End Class
