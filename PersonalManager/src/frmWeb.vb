' Shows the entry currently selected in frmMain's grid. Web pages and picture files open in an
' embedded browser, media types in an embedded Windows Media Player, and e-books as a folder of
' numbered JPG pages. ShowContents sets up the toolbar for the current mode and target type, then
' loads the target; it runs on load and again after every step. The step buttons either move the
' grid's current row and reload, or in e-book mode change a page number that becomes a file name.
' Shared variables such as strTargetFile, strTargetType, strTargetTitle, intSelectLine and
' blnEbook carry the target between this form and frmMain, so they must be set before ShowContents
' runs. Pictures are fitted to the window when loading completes and on resize, timers drive
' repeat play, and e-book favourite pages are kept in a .mrk file in the startup folder.
Option Compare Text
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class frmWeb

    Dim blnMPStatus As Boolean
    ''' <summary>
    ''' Set by ShowContents and cleared by DocumentCompleted, so the close button is re-enabled once
    ''' per load.
    ''' </summary>
    Dim blnFlag As Boolean      'True=読込中･･･False=読込完了
    ''' <summary>
    ''' Set only by btnClose_Click, after disposal; a DocumentCompleted that arrives while it is
    ''' True disposes the form.
    ''' </summary>
    Dim blnClose As Boolean
    ''' <summary>
    ''' Page n is the file nnnn.jpg in strEBookPath, so page 7 opens 0007.jpg; ShowContents resets
    ''' it to 0 whenever a book opens.
    ''' </summary>
    Dim intPage As Integer      '電子書籍用
    ''' <summary>
    ''' Book folder without a trailing backslash; it also keys the book's favourites in its .mrk
    ''' file.
    ''' </summary>
    Dim strEBookPath As String  '電子書籍用

    Dim intPageType As Integer
    ''' <summary>
    ''' Any close outside e-book mode is cancelled, so in that case btnClose_Click ends the form
    ''' with Dispose instead.
    ''' </summary>
    Private Sub frmWeb_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnEbook = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the viewer as a dialog, and disposes it when the dialog has ended (see Dispose).
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        ShowDialog = MyBase.ShowDialog()
        ' Disposal follows the end of the modal loop, so an instance can be shown only once.
        Dispose()
    End Function

    ''' <summary>
    ''' Sets which controls are visible for the current mode and type, sets the step buttons from
    ''' the grid position, then loads strTargetFile into the player or the browser. Any error shows
    ''' its message and disposes the form.
    ''' </summary>
    Public Sub ShowContents()

        Dim intP As Integer
        Dim blnWebExt As Boolean
        Dim blnMPEXt As Boolean
        Dim j As Integer
        Dim strPageFile As String

        Try
            Me.Text = " ■Contents Viewer/Player  " & strTargetTitle

            If blnEbook = True Then
                btnFast.Visible = True
                btnPrev.Visible = True
                btnNext.Visible = True
                btnRev.Visible = True

                ChkImgFix.Visible = False
                btnSave.Visible = False

                btnBookMark.Visible = True
                cmbBookMark.Visible = True
                lblPercent.Text = "ﾍﾟｰｼﾞ"
                lblMsg.Text = ""
                lblMsg.Visible = True

                pbxGo.Visible = False
                pbxBack.Visible = False
                pbxForward.Visible = False

                ' Stepping starts from page 0; the document first shown is whatever strTargetFile
                ' names, loaded further down.
                intPage = 0
                strPageFile = frmMain.txtFilePath.Text
                ' Drops the file name: for D:\Book\0001.jpg, InStrRev finds the last backslash at
                ' 8 and Left keeps 7 characters, giving D:\Book. With no backslash the length is
                ' -1, Left throws, and the outer Catch disposes the form.
                strEBookPath = Microsoft.VisualBasic.Left(strPageFile, (InStrRev(strPageFile, "\", -1, vbTextCompare) - 1))
                ' Must come after strEBookPath is set, because the favourites file is found from
                ' that folder.
                Call SetBookMarkPage()
                lblZoom.Visible = False
                UpDown1.Visible = False
                lblPercent.Visible = False
                UpDown1.Text = 100
            Else
                ' Stops and releases any media and blanks the browser first, so the previous entry
                ' has stopped before the next one loads.
                WMP1.Visible = False
                WMP1.Ctlcontrols.stop()
                WMP1.close()
                Web1.Navigate("about:blank")

                ' In edit mode the step buttons are hidden, but the Enabled states computed below
                ' are still set.
                If blnEditMode = False Then
                    btnFast.Visible = True
                    btnPrev.Visible = True
                    btnNext.Visible = True
                    btnRev.Visible = True
                Else
                    btnFast.Visible = False
                    btnPrev.Visible = False
                    btnNext.Visible = False
                    btnRev.Visible = False
                End If

                ' Web entries get the address bar and the go, back and forward arrows; zoom, save
                ' and favourites are hidden.
                If strTargetType = "URL" Or strTargetType = "FAV" Then
                    txtAddress.Visible = True
                    pbxGo.Visible = True
                    pbxBack.Visible = True
                    pbxForward.Visible = True
                    txtAddress.Text = strTargetFile
                    lblZoom.Visible = False
                    UpDown1.Visible = False
                    lblPercent.Visible = False
                    ChkImgFix.Visible = False
                    btnSave.Visible = False
                    UpDown1.Text = 100
                    UpDown1.Visible = False
                    btnBookMark.Visible = False
                    cmbBookMark.Visible = False
                    lblPercent.Text = "%"
                    lblMsg.Visible = False
                Else
                    blnWebExt = False
                    For intP = 0 To intWebExtCnt - 1
                        If strTargetType = strWebExt(intP) Then blnWebExt = True
                    Next

                    Select Case strTargetType
                        Case "JPG", "GIF", "PNG"
                            txtAddress.Visible = False
                            pbxGo.Visible = False
                            pbxBack.Visible = False
                            pbxForward.Visible = False
                            lblZoom.Visible = True
                            lblZoom.Text = "拡大・縮小"
                            UpDown1.Visible = True
                            lblPercent.Visible = True
                            ChkImgFix.Visible = True
                            ' This only ever checks the box. Checking it raises CheckedChanged,
                            ' which writes blnImgFix back, so the two stay in step.
                            If blnImgFix = True Then ChkImgFix.Checked = True
                            ' Save is offered only outside a slide show.
                            If blnSlideShow = False Then
                                btnSave.Visible = True
                            End If
                            UpDown1.Text = 100
                            btnBookMark.Visible = False
                            cmbBookMark.Visible = False
                            lblPercent.Text = "%"
                            lblMsg.Visible = False
                        ' For audio, the favourites combo is reused as a speed choice. Its item
                        ' order (fast, normal, slow) is the index order that
                        ' cmbBookMark_SelectedIndexChanged maps to player keys.
                        Case "WMA", "MP3"
                            btnBookMark.Visible = False
                            cmbBookMark.Visible = False
                            lblPercent.Visible = False
                            ChkImgFix.Visible = False
                            btnSave.Visible = False
                            lblPercent.Text = "%"
                            lblMsg.Visible = False
                            txtAddress.Visible = False
                            pbxGo.Visible = False
                            pbxBack.Visible = False
                            pbxForward.Visible = False
                            lblZoom.Visible = True
                            lblZoom.Text = "再生速度"
                            UpDown1.Visible = False
                            cmbBookMark.Items.Clear()
                            cmbBookMark.Items.Add("速く")
                            cmbBookMark.Items.Add("普通")
                            cmbBookMark.Items.Add("遅く")
                            cmbBookMark.Text = "普通"
                            cmbBookMark.Visible = True

                        Case Else
                            btnBookMark.Visible = False
                            cmbBookMark.Visible = False
                            lblPercent.Visible = False
                            ChkImgFix.Visible = False
                            btnSave.Visible = False
                            lblPercent.Text = "%"
                            lblMsg.Visible = False
                            txtAddress.Visible = False
                            pbxGo.Visible = False
                            pbxBack.Visible = False
                            pbxForward.Visible = False
                            lblZoom.Visible = False
                            UpDown1.Visible = False
                    End Select
                End If

                ' A preview hides the step buttons whatever the edit mode.
                If blnPreview = True Then
                    btnNext.Visible = False
                    btnPrev.Visible = False
                    btnFast.Visible = False
                    btnRev.Visible = False
                End If
                ' With a single row or none (a preview on an empty list) all stepping is disabled.
                ' Otherwise Next and Fast turn off on the last row, and Prev and Rev turn off on row 0.
                If frmMain.GView1.RowCount <= 1 Then
                    btnNext.Enabled = False
                    btnPrev.Enabled = False
                    btnFast.Enabled = False
                    btnRev.Enabled = False
                Else
                    If frmMain.GView1.CurrentRow.Index >= (frmMain.GView1.RowCount - 1) Then
                        btnNext.Enabled = False
                        btnFast.Enabled = False
                    Else
                        btnNext.Enabled = True
                        btnFast.Enabled = True
                    End If

                    If frmMain.GView1.CurrentRow.Index = 0 Then
                        btnPrev.Enabled = False
                        btnRev.Enabled = False
                    Else
                        btnPrev.Enabled = True
                        btnRev.Enabled = True
                    End If
                End If
            End If

            ' The player is used only when the type appears in strMPExt; everything else, e-book
            ' pages included, goes to the browser.
            blnMPEXt = False
            For j = 0 To intMPExtCnt - 1
                If strTargetType = strMPExt(j) Then blnMPEXt = True
            Next
            Select Case blnMPEXt
                Case True
                    WMP1.BeginInit()
                    WMP1.Visible = True
                    ' Timer2 then polls playback, so that repeat can move on when a track stops.
                    WMP1.URL = strTargetFile
                    Timer2.Enabled = True
                Case Else
                    WMP1.Visible = False
                    Try
                        Web1.Navigate(strTargetFile)
                    Catch exp As Exception
                        ' A failed navigation disposes the form without a message; the outer Catch
                        ' shows a message for other errors.
                        Dispose()
                    End Try
            End Select

            ' Replaces the caption set at the top once loading has been started.
            Me.Text = strTargetTitle
            btnClose.Enabled = True
            blnFlag = True
            blnClose = False
            Me.Focus()

        Catch exp As Exception
            MsgBox(exp.Message)
            Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes SlideOpen.html to the startup folder. Its script preloads nine fixed image names,
    ''' relative to that page, and swaps them every 3000 ms with a three-second blend transition.
    ''' </summary>
    Private Sub SlideShow()

        Dim strName As String
        Dim strOut1 As String

        strName = Application.StartupPath & "\SlideOpen.html"

        strOut1 = "<HTML>" & vbCrLf
        strOut1 = strOut1 & "<HEAD>" & vbCrLf
        strOut1 = strOut1 & "<TITLE>ｽﾗｲﾄﾞｼｮｰ</TITLE>" & vbCrLf
        strOut1 = strOut1 & "<SCRIPT>" & vbCrLf
        strOut1 = strOut1 & "<!--" & vbCrLf
        strOut1 = strOut1 & "var img = " & Chr(34) & "pic1.gif,pic2.gif,pic3.gif,pic4.gif,pic5.gif,pic6.gif,pic7.gif,pic8.gif,pic9.gif" & Chr(34) & ";" & vbCrLf
        strOut1 = strOut1 & "var imgs = img.split(" & Chr(34) & "," & Chr(34) & ");" & vbCrLf
        strOut1 = strOut1 & "var i=0;" & vbCrLf
        strOut1 = strOut1 & "var pic = new Array();" & vbCrLf
        strOut1 = strOut1 & "for(cnt=0; cnt<imgs.length; cnt++){" & vbCrLf
        strOut1 = strOut1 & "pic[cnt] = new Image();" & vbCrLf
        strOut1 = strOut1 & "pic[cnt].src = imgs[cnt];" & vbCrLf
        strOut1 = strOut1 & "}" & vbCrLf
        strOut1 = strOut1 & "function sulaidoImg1()" & vbCrLf
        strOut1 = strOut1 & "{" & vbCrLf
        ' Advances cyclically: after index 8 it wraps to 0.
        strOut1 = strOut1 & "i++; i%=imgs.length;" & vbCrLf
        strOut1 = strOut1 & "imgFil1.filters.blendTrans.Apply();" & vbCrLf
        strOut1 = strOut1 & "imgFil1.src = pic[i].src;" & vbCrLf
        strOut1 = strOut1 & "imgFil1.filters.blendTrans.Play();" & vbCrLf
        strOut1 = strOut1 & "}" & vbCrLf
        strOut1 = strOut1 & "//-->" & vbCrLf
        strOut1 = strOut1 & "</SCRIPT>" & vbCrLf
        strOut1 = strOut1 & "</HEAD>" & vbCrLf
        strOut1 = strOut1 & "<BODY>" & vbCrLf
        strOut1 = strOut1 & "<TABLE border=1 width=200 height=150><TR><TD><CENTER>" & vbCrLf
        strOut1 = strOut1 & "<IMG id=" & Chr(34) & "imgFil1" & Chr(34) & " style=" & Chr(34) & "filter:blendTrans(duration=3)" & vbCrLf
        ' onfilterchange fires when a transition ends and schedules the next swap, so after the
        ' first timeout the cycle keeps itself going.
        strOut1 = strOut1 & "onfilterchange=" & Chr(34) & "setTimeout('sulaidoImg1()',3000)" & Chr(34) & "><BR>" & vbCrLf
        strOut1 = strOut1 & "<SCRIPT>" & vbCrLf
        strOut1 = strOut1 & "<!--" & vbCrLf
        strOut1 = strOut1 & "imgFil1.src=pic[0].src;" & vbCrLf
        strOut1 = strOut1 & "setTimeout(" & Chr(34) & "sulaidoImg1()" & Chr(34) & ", 3000);" & vbCrLf
        strOut1 = strOut1 & "//-->" & vbCrLf
        strOut1 = strOut1 & "</SCRIPT>" & vbCrLf
        strOut1 = strOut1 & "</CENTER></TD></TR></TABLE>" & vbCrLf
        strOut1 = strOut1 & "</BODY>" & vbCrLf
        strOut1 = strOut1 & "</HTML> "

        '書き込む
        Dim objSw As New StreamWriter(strName)
        ' StreamWriter(path) replaces any existing file and writes UTF-8.
        objSw.WriteLine(strOut1)
        objSw.Close()
    End Sub

    Private Sub frmWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because loading happens here, callers must set the target variables before showing the
        ' form.
        Call ShowContents()

    End Sub
    ''' <summary>
    ''' In e-book mode, moves one page forward and re-enables Rev. Otherwise moves to the next grid
    ''' row, wrapping to row 0 after the last. Timer2 and Timer3 call it with Nothing arguments,
    ''' which the body never reads. Exceptions are ignored.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            If blnEbook = True Then
                btnRev.Enabled = True
                intPage = intPage + 1
                ' Page 12 becomes the book folder plus \0012.jpg.
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                Web1.Navigate(strTargetFile)
                Me.Text = intPage & "ﾍﾟｰｼﾞ"
            Else
                If intSelectLine < frmMain.GView1.RowCount - 1 Then
                    intSelectLine = intSelectLine + 1
                    ' Moving CurrentCell keeps frmMain's selection on the shown row. Column 1
                    ' holds the title, 2 the type and 3 the file, as read below.
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    ' ShowContents also recomputes every step button's Enabled state from the new
                    ' row.
                    Call ShowContents()
                    If intSelectLine >= (frmMain.GView1.RowCount - 1) Then
                        btnNext.Enabled = False
                        btnFast.Enabled = False
                    End If
                Else
                    ' Past the last row the list wraps to row 0, which lets repeat play cycle
                    ' through the list.
                    intSelectLine = 0
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                End If
                ' Keeps frmMain's thumbnail view on the same row.
                frmMain.ThumbView(intSelectLine)
            End If
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Steps back one page (never below 0) or one grid row. On row 0 the row stays put, but the
    ''' thumbnail refresh still runs.
    ''' </summary>
    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Try
            If blnEbook = True Then
                btnFast.Enabled = True
                ' At page 0 the same page is loaded again.
                If intPage > 0 Then intPage = intPage - 1
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                Web1.Navigate(strTargetFile)
                Me.Text = intPage & "ﾍﾟｰｼﾞ"
            Else
                If intSelectLine > 0 Then
                    frmMain.GView1.CurrentRow.Selected = (intSelectLine - 1)
                    intSelectLine = intSelectLine - 1
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                    If intSelectLine = 0 Then
                        btnPrev.Enabled = False
                        btnRev.Enabled = False
                    End If
                End If
                frmMain.ThumbView(intSelectLine)
            End If

        Catch exp As Exception
        End Try
    End Sub

    Private Sub btnFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFast.Click
        Try
            If blnEbook = True Then
                btnRev.Enabled = True
                ' Jumps ten pages ahead. If that file is missing, it steps back one page at a time
                ' to the highest page that exists, or to page 0, shows it, and disables the fast
                ' button.
                intPage = intPage + 10
                ' Page 5 plus ten names 0015.jpg. If the book ends at 0008.jpg, the loop below
                ' tries 14 down to 8 and stops there.
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                If File.Exists(strTargetFile) Then
                    Web1.Navigate(strTargetFile)
                    Me.Text = intPage & "ﾍﾟｰｼﾞ"
                Else
                    Do
                        Try
                            intPage = intPage - 1
                            strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                            ' The intPage <= 0 test ends the loop even when no page file exists at
                            ' all, landing on page 0.
                            If File.Exists(strTargetFile) Or intPage <= 0 Then
                                Web1.Navigate(strTargetFile)
                                Me.Text = intPage & "ﾍﾟｰｼﾞ"
                                btnFast.Enabled = False
                                Exit Do
                            End If
                        Catch
                        End Try
                    Loop
                End If
            Else
                ' Jumps ten rows, clamped to the last row. On row 95 of 100 rows the target 105 is
                ' out of range, so row 99 is shown.
                intSelectLine = intSelectLine + 10
                If intSelectLine < frmMain.GView1.RowCount Then
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                Else
                    intSelectLine = frmMain.GView1.RowCount - 1
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                End If
                frmMain.ThumbView(intSelectLine)
            End If
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Jumps ten pages or ten rows back and re-enables Fast in e-book mode.
    ''' </summary>
    Private Sub btnRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRev.Click

        Try
            If blnEbook = True Then
                btnFast.Enabled = True
                intPage = intPage - 10
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"

                ' Any missing target resets to page 0 and disables Rev. From page 3, the target -7
                ' formats as -0007.jpg, which is missing, so page 0 is shown.
                If File.Exists(strTargetFile) Then
                    Web1.Navigate(strTargetFile)
                    Me.Text = intPage & "ﾍﾟｰｼﾞ"
                Else
                    intPage = 0
                    strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                    Web1.Navigate(strTargetFile)
                    Me.Text = intPage & "ﾍﾟｰｼﾞ"
                    btnRev.Enabled = False
                End If
            Else
                ' From row 4 the target is -6, so row 0 is shown instead.
                intSelectLine = intSelectLine - 10
                If intSelectLine >= 0 Then
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                Else
                    intSelectLine = 0
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows.Item(intSelectLine).Cells(1)
                    strTargetFile = frmMain.GView1.Rows(intSelectLine).Cells(3).Value
                    strTargetType = frmMain.GView1.Rows(intSelectLine).Cells(2).Value
                    strTargetTitle = frmMain.GView1.Rows(intSelectLine).Cells(1).Value
                    Call ShowContents()
                End If
                Call frmMain.ThumbView(intSelectLine)
            End If
        Catch exp As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Saves or clears the e-book favourites, stops whatever is loaded, and records the window
    ''' size. It then re-enables frmMain's groups, ends the form and resets the mode flags.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Dim intF As Integer
        Dim strBookMarkFile As String
        Dim strW As String = strEBookPath
        Dim objSW As StreamWriter
        Dim i As Integer
        Dim blnMPEXt As Boolean
        Dim j As Integer

        If blnEbook = True Then
            ' Item 0 is always the add entry, so a count of 1 means there are no favourite pages:
            ' nothing is asked, and the book's favourites file is cleared.
            If cmbBookMark.Items.Count > 1 Then
                intF = MsgBox("お気に入りページを保存しますか？" & vbCrLf & vbCrLf & "「はい」･･･お気に入りを保存します。" & vbCrLf & _
                        "「いいえ」･･･お気に入りをクリアします。", MsgBoxStyle.YesNo + MsgBoxStyle.Question, " Personal Contents Manager")
            End If

            '「ファイル名.mrk」
            strBookMarkFile = Application.StartupPath & "\" _
                    & Replace(Replace(strEBookPath, "\", "-"), ":", "") & ".mrk"

            ' The favourites file is named after the folder with backslashes turned into hyphens
            ' and the colon dropped, so D:\Book\A gives D-Book-A.mrk in the startup folder.
            If intF = MsgBoxResult.Yes Then
                ' Builds one line, the folder and then each page after item 0, joined by bars, for
                ' example D:\Book|12|40. SetBookMarkPage reads it back by matching the first
                ' field.
                For i = 1 To cmbBookMark.Items.Count - 1
                    strW &= "|" & cmbBookMark.Items(i)
                Next
                ' Overwrites the file in the system ANSI encoding, the same encoding
                ' SetBookMarkPage reads with.
                objSW = New StreamWriter(strBookMarkFile, False, System.Text.Encoding.Default)
                objSW.Write(strW)
                objSW.Close()
            Else
                ' File.Delete does nothing when the file does not exist.
                File.Delete(strBookMarkFile)
            End If

            Web1.Navigate("about:blank")
        Else
            blnMPEXt = False
            For j = 0 To intMPExtCnt - 1
                If strTargetType = strMPExt(j) Then blnMPEXt = True
            Next
            Select Case blnMPEXt
                Case True
                    WMP1.Ctlcontrols.stop()
                    WMP1.Visible = False
                    WMP1.close()
                Case Else
                    Web1.Navigate("about:blank")
            End Select
        End If

        ' The size is kept in the shared width and height, as frmWeb_ResizeEnd also does.
        intWebWidth = Me.Width
        intWebHeight = Me.Height

        frmMain.grpResist.Enabled = True
        frmMain.grpControl.Enabled = True

        ' In e-book mode this close goes through. Otherwise FormClosing cancels it and the Dispose
        ' calls below end the form, because blnEbook is cleared only after this line.
        Me.Close()
        Web1.Dispose()
        Me.Dispose()
        blnEbook = False
        blnClose = True
        blnPreview = False

        frmMain.Focus()
    End Sub

    ''' <summary>
    ''' Outside e-book mode, fits picture files to the browser and arms the repeat timer for
    ''' JPG/JPEG, or updates the back and forward arrows for web pages. It then re-enables close
    ''' once per load.
    ''' </summary>
    Private Sub Web1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Web1.DocumentCompleted

        Dim dScale As Single    'ディスプレイ　Ｙ/Ｘ
        Dim sScale As Single    'オリジナル画像　Ｙ/Ｘ

        Dim objBitMap As Bitmap

        Try
            If blnEbook = False Then

                Select Case strTargetType
                    Case "JPG", "JPEG", "BMP", "PNG", "GIF"
                        If blnImgFix = False Then
                            ' Reads the file itself to get its pixel size, so strTargetFile must
                            ' be a local path. Any failure falls to the empty Catch.
                            objBitMap = New Bitmap(strTargetFile)    '「オリジナル」
                            ' Fits by the tighter side, less 2 points. A browser 800 wide by 600
                            ' high (0.75) and a picture 1000 wide by 2000 high (2.0) fit by
                            ' height: 100*600/2000 = 30, giving 28. A 1600 by 1200 picture (0.75,
                            ' not less) fits by width: 50 - 2 = 48.
                            dScale = (Web1.Height / Web1.Width)
                            sScale = (objBitMap.Height / objBitMap.Width)
                            If dScale < sScale Then
                                UpDown1.Text = Int(100 * (Web1.Height / objBitMap.Height)) - 2
                            Else
                                UpDown1.Text = Int(100 * (Web1.Width / objBitMap.Width)) - 2
                            End If
                            If CInt(UpDown1.Text) > 100 Then UpDown1.Text = "100"
                            objBitMap.Dispose()

                            ' Applies the zoom as a CSS zoom style on the first image in the
                            ' loaded document.
                            Web1.Document.Images(0).Style = "zoom:" & UpDown1.Value & "%"
                        End If

                        If strTargetType = "JPG" Or strTargetType = "JPEG" Then
                            If frmMain.chkRepeat.Checked = True Then
                                ' The interval comes from frmMain's seconds box, so 5 gives 5000
                                ' ms; Timer3_Tick then moves on.
                                Timer3.Enabled = True
                                Timer3.Interval = (Convert.ToInt32(frmMain.UpDown1.Value * 1000))
                            End If
                        End If
                    Case "URL", "FAV"
                        ' The arrows are shown only when the browser history allows that
                        ' direction.
                        If Web1.CanGoBack = True Then
                            pbxBack.Visible = True
                        Else
                            pbxBack.Visible = False
                        End If
                        If Web1.CanGoForward = True Then
                            pbxForward.Visible = True
                        Else
                            pbxForward.Visible = False
                        End If

                End Select



            End If

            If blnFlag = True Then
                btnClose.Enabled = True
                blnFlag = False
            End If
            ' A completion that arrives after btnClose_Click set blnClose disposes the form.
            If blnClose = True Then Me.Dispose()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Like the ValueChanged handler, re-applies the current percent to the first image. Errors,
    ''' such as having no document yet, are ignored.
    ''' </summary>
    Private Sub UpDown1_CausesValidationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDown1.CausesValidationChanged
        Try
            Web1.Document.Images(0).Style = "zoom:" & UpDown1.Value & "%"

        Catch
        End Try
    End Sub
    Private Sub UpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDown1.ValueChanged
        Try
            Web1.Document.Images(0).Style = "zoom:" & UpDown1.Value & "%"

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds the current page only while the add entry is selected and skips duplicates. The
    ''' confirmation is shown even for a duplicate, and Timer1 clears it on its next tick.
    ''' </summary>
    Private Sub btnBookMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookMark.Click
        Dim blnNew As Boolean = True
        Dim intB As Integer
        If cmbBookMark.Text = "追加" Then
            For intB = 0 To cmbBookMark.Items.Count - 1
                ' Compared against CStr(intPage), so a page already listed, whether loaded from
                ' the file or added here, is not added twice.
                If cmbBookMark.Items(intB) = CStr(intPage) Then
                    blnNew = False
                End If
            Next
            If blnNew = True Then
                cmbBookMark.Items.Add(intPage)
            End If
            lblMsg.Text = intPage & "ﾍﾟｰｼﾞをお気に入りに追加しました。"
            Timer1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the combo with the add entry at index 0, followed by the pages stored for
    ''' strEBookPath. With no file only the add entry remains, and read errors are ignored.
    ''' </summary>
    Private Sub SetBookMarkPage()
        Dim strBookMarkFile As String = Application.StartupPath & "\" _
                      & Replace(Replace(strEBookPath, "\", "-"), ":", "") & ".mrk"
        Dim s1() As String
        Dim objSr As StreamReader
        Dim i As Integer

        Try
            cmbBookMark.Items.Clear()
            cmbBookMark.Items.Add("追加")
            '「ファイル名.mrk」
            If File.Exists(strBookMarkFile) Then
                objSr = New StreamReader(strBookMarkFile, System.Text.Encoding.Default)
                Do While objSr.Peek() > -1
                    ' A line such as D:\Book|12|40 adds 12 and 40 when its first field equals the
                    ' folder, compared without regard to case under Option Compare Text.
                    s1 = Split(objSr.ReadLine(), "|", , vbTextCompare)
                    If s1(0) = strEBookPath Then
                        For i = 1 To s1.Length - 1
                            cmbBookMark.Items.Add(s1(i))
                        Next
                    End If
                Loop
                objSr.Close()
            End If
            cmbBookMark.Text = "追加"
        Catch exp As Exception
        End Try

    End Sub
    ''' <summary>
    ''' In e-book mode, picking a page jumps to it. Picking the add entry enables the add button,
    ''' and its text fails CInt, so nothing loads. For audio, the index sends a speed key to the
    ''' player.
    ''' </summary>
    Private Sub cmbBookMark_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBookMark.SelectedIndexChanged
        If blnEbook = True Then
            If cmbBookMark.Text = "追加" Then
                btnBookMark.Enabled = True
                lblPercent.Visible = False
            Else
                btnBookMark.Enabled = False
                lblPercent.Visible = True
            End If

            Try
                intPage = CInt(cmbBookMark.Text)
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                Web1.Navigate(strTargetFile)
                Me.Text = intPage & "ﾍﾟｰｼﾞ"
            Catch
            End Try
        Else
            If cmbBookMark.SelectedIndex = 0 Then
                ' Index 0 sends Ctrl+Shift+G, index 2 Ctrl+Shift+S and index 1 Ctrl+Shift+N. Focus
                ' comes first because SendKeys goes to the focused control.
                WMP1.Focus()
                SendKeys.Send("^+G")
            Else
                If cmbBookMark.SelectedIndex = 2 Then
                    WMP1.Focus()
                    SendKeys.SendWait("^+S")
                Else
                    WMP1.Focus()
                    SendKeys.SendWait("^+N")
                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Clears the favourites message once, then stops itself.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        lblMsg.Text = ""
        Timer1.Stop()
        Timer1.Enabled = False

    End Sub

    Private Sub txtAddress_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.Enter
        ' Selecting the whole address lets a new one be typed straight over it.
        txtAddress.SelectAll()
    End Sub

    Private Sub txtAddress_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown
        ' Enter navigates to the typed address, as the go arrow does.
        If e.KeyCode = Keys.Enter Then Web1.Navigate(txtAddress.Text)
    End Sub

    Private Sub frmWeb_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
        frmMain.MinimizeBox = True
    End Sub

    Private Sub frmWeb_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Keeps the window at least 800 by 430 after a user resize and remembers the resulting
        ' size.
        If Me.Width < 800 Then Me.Width = 800
        If Me.Height < 430 Then Me.Height = 430
        intWebWidth = Me.Width
        intWebHeight = Me.Height

    End Sub

    ''' <summary>
    ''' This refits the image on every size change, as DocumentCompleted does: not with the 100%
    ''' fixed option on, and capped at 100 so small images are never enlarged.
    ''' </summary>
    Private Sub frmWeb_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        Dim dScale As Single    'ディスプレイ　Ｙ/Ｘ
        Dim sScale As Single    'オリジナル画像　Ｙ/Ｘ

        Dim objBitMap As Bitmap

        Try
            If blnEbook = False Then

                Select Case strTargetType
                    Case "JPG", "JPEG", "BMP", "PNG", "GIF"
                        ' With the fixed option on, the picture keeps its current zoom.
                        If blnImgFix = True Then Exit Select
                        ' The file is opened again on each size change to read its dimensions.
                        objBitMap = New Bitmap(strTargetFile)    '「オリジナル」

                        dScale = (Web1.Height / Web1.Width)
                        sScale = (objBitMap.Height / objBitMap.Width)
                        If dScale < sScale Then
                            UpDown1.Text = Int(100 * (Web1.Height / objBitMap.Height)) - 2
                        Else
                            UpDown1.Text = Int(100 * (Web1.Width / objBitMap.Width)) - 2
                        End If
                        If CInt(UpDown1.Text) > 100 Then UpDown1.Text = "100"

                        Web1.Document.Images(0).Style = "zoom:" & UpDown1.Value & "%"

                        objBitMap.Dispose()
                End Select
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Polls the player. When repeat is on and playback has stopped, it stops itself and steps to
    ''' the next entry, where ShowContents re-arms it for media types. With repeat off it keeps
    ''' polling.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If frmMain.chkRepeat.Checked = True And WMP1.playState = WMPLib.WMPPlayState.wmppsStopped Then
            Timer2.Enabled = False
            btnNext_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Shows the title the button would move to, as a preview; index errors are ignored.
    ''' </summary>
    Private Sub btnNext_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseMove
        Try
            If blnEbook = False Then
                If intSelectLine < frmMain.GView1.RowCount Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(intSelectLine + 1).Cells(1).Value
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub GroupBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
        ' Moving off the buttons onto the group box clears the preview.
        lblTitleName.Text = ""

    End Sub

    Private Sub btnPrev_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrev.MouseMove
        Try
            If blnEbook = False Then
                If intSelectLine > 0 Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(intSelectLine - 1).Cells(1).Value
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub btnFast_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFast.MouseMove
        Try
            If blnEbook = False Then
                ' The preview clamps to the last row, as the click does.
                If (intSelectLine + 10) < frmMain.GView1.RowCount Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(intSelectLine + 10).Cells(1).Value
                Else
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(frmMain.GView1.RowCount - 1).Cells(1).Value
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub btnRev_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRev.MouseMove
        Try
            If blnEbook = False Then
                ' The preview clamps to row 0, as the click does.
                If (intSelectLine - 10) >= 0 Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(intSelectLine - 10).Cells(1).Value
                Else
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows.Item(0).Cells(1).Value
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub pbxGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGo.Click

        Try
            ' Any navigation error is ignored.
            Web1.Navigate(txtAddress.Text)

        Catch exp As Exception

        End Try
    End Sub

    Private Sub pbxBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxBack.Click

        Try
            ' Errors from going back or forward are ignored.
            Web1.GoBack()

        Catch exp As Exception

        End Try
    End Sub

    Private Sub pbxForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxForward.Click

        Try
            Web1.GoForward()

        Catch exp As Exception

        End Try
    End Sub

    Private Sub txtAddress_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseDown
        txtAddress.SelectionStart = 0
        txtAddress.SelectionLength = Len(txtAddress.Text)
    End Sub

    Private Sub txtAddress_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseMove
        ' The tooltip shows the whole address when the box is too narrow for it.
        ToolTip1.SetToolTip(txtAddress, txtAddress.Text)
    End Sub

    ''' <summary>
    ''' The timer is stopped during the step so a slow load cannot queue another tick. It is enabled
    ''' again afterwards whatever the outcome, while repeat stays checked and the entry reached is a
    ''' JPG or JPEG picture, as in DocumentCompleted.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        'Timerを停止する
        Try
            Timer3.Enabled = False
            btnNext_Click(Nothing, Nothing)
        Catch

        End Try
        Timer3.Enabled = frmMain.chkRepeat.Checked And (strTargetType = "JPG" Or strTargetType = "JPEG")
    End Sub

    ''' <summary>
    ''' Copies the box into the shared blnImgFix, which DocumentCompleted, SizeChanged and the next
    ''' ShowContents read.
    ''' </summary>
    Private Sub ChkImgFix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkImgFix.CheckedChanged
        If ChkImgFix.Checked = True Then
            blnImgFix = True
        Else
            blnImgFix = False
        End If
    End Sub

    ''' <summary>
    ''' Saves what is on screen, not the file. It copies a rectangle of screen pixels at the
    ''' browser's position, sized to the displayed picture, and writes it as JPEG, so anything
    ''' covering that area is captured too.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim px As Integer
        Dim py As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim strFinishFile As String
        Dim objBitMap As Bitmap
        Dim objGraphic As Graphics

        ' The size is the first image's client size scaled by the zoom percent: 400 by 300 at 50
        ' gives 200 by 150.
        intWidth = Web1.Document.Images(0).ClientRectangle.Width * CInt(UpDown1.Text) * 0.01
        intHeight = Web1.Document.Images(0).ClientRectangle.Height * CInt(UpDown1.Text) * 0.01

        '左座標の取得
        px = Me.Left + 15 + Web1.Left
        '上座標の取得
        py = Me.Top + 45 + Web1.Top

        ' The source path is the default name; OverwritePrompt asks before replacing an existing
        ' file.
        SFD1.FileName = strTargetFile   '「ファイル名」
        SFD1.InitialDirectory = "C:\"
        SFD1.Filter = _
                    "JPEGファイル(*.jpg;*.jpeg)|*.jpg;*.jpeg|すべてのファイル(*.*)|*.*"
        SFD1.FilterIndex = 1
        SFD1.Title = "このサイズで保存します。" & vbCrLf & "保存先のファイルを選択してください。"
        SFD1.RestoreDirectory = True
        SFD1.OverwritePrompt = True
        SFD1.CheckPathExists = True

        If SFD1.ShowDialog() _
                = System.Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor
            '「フルネーム」
            strFinishFile = SFD1.FileName
            ' Both sizes must be positive for the Bitmap constructor.
            objBitMap = New Bitmap(intWidth, intHeight)
            objGraphic = Graphics.FromImage(objBitMap)

            '中断
            Application.DoEvents()
            ' Copies from the form's corner plus fixed offsets plus the browser's position, at the
            ' bitmap's size, into the bitmap's top left.
            objGraphic.CopyFromScreen(New Point(px, py), New Point(0, 0), objBitMap.Size)

            'オブジェクトの解放
            objGraphic.Dispose()

            'Bitmap オブジェクトの保存
            objBitMap.Save(strFinishFile, System.Drawing.Imaging.ImageFormat.Jpeg)
            objBitMap.Dispose()

            Cursor.Current = Cursors.Default

        End If

    End Sub


End Class
