' Shows one content entry picked on the main form, either as media in the WMP1 player or as a page
' or picture in the Web1 browser. It can also page through an e-book stored as numbered JPEG
' files, whose bookmarks are kept in a per-book .mrk file. ShowContents is the hub: callers first
' set the shared strTargetFile, strTargetType and strTargetTitle, then call it to rebuild the
' toolbar and start playback or navigation. The navigation buttons take those values from rows of
' frmMain.GView1, and Timer2 takes them from frmReference.DView1. DocumentCompleted then fits
' pictures to the browser, and Timer3 chains JPEG pages into a timed slideshow. Option Compare
' Text makes every string = comparison here ignore case.
Option Compare Text

Imports WMPLib
Imports System.IO

Public Class frmWeb2

    Private blnMPStatus As Boolean
    ''' <summary>
    ''' Set True at the end of ShowContents; the next DocumentCompleted re-enables btnClose once and
    ''' clears it.
    ''' </summary>
    Private blnFlag As Boolean
    ''' <summary>
    ''' Set True only after btnClose_Click has run; a DocumentCompleted arriving later then disposes
    ''' the form. ShowContents resets it to False.
    ''' </summary>
    Private blnClose As Boolean
    ''' <summary>
    ''' Current e-book page; it becomes a four-digit zero-padded file name, so page 7 opens
    ''' "0007.jpg" in strEBookPath.
    ''' </summary>
    Private intPage As Integer
    ''' <summary>
    ''' Folder of the e-book without a trailing backslash; it is both the first field of a .mrk line
    ''' and the source of the .mrk file name.
    ''' </summary>
    Private strEBookPath As String
    Private intPageType As Integer

    ''' <summary>
    ''' Refuses every close outside e-book mode, so the form is left through btnClose_Click, which
    ''' disposes it after its own Close call.
    ''' </summary>
    Private Sub frmWeb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnEbook = False Then
            e.Cancel = True
        End If

        ' Runs whether or not the close was cancelled.
        frmMain.chkDisp.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads blnEbook and the shared target values, shows only the controls that suit the entry,
    ''' then either loads WMP1 or navigates Web1. Any exception shows its message and disposes the
    ''' form. It is called at load, after every move to another entry, from Timer2 and when
    ''' ChkImgFix changes.
    ''' </summary>
    Sub ShowContents()
        Try
            Me.Text = " " & ChrW(&H25A0) & "Contents Viewer/Player  " & strTargetTitle

            If blnEbook Then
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

                ' Only the counter is reset; the page shown first is whatever strTargetFile the
                ' caller set.
                intPage = 0
                Dim strPath As String
                strPath = frmMain.txtFilePath.Text
                ' Keeps everything before the last backslash, e.g. "C:\Books\A\0000.jpg" gives
                ' "C:\Books\A". A path with no backslash makes Left get -1, which throws and lands
                ' in the outer catch.
                strEBookPath = Microsoft.VisualBasic.Left(strPath, InStrRev(strPath, "\", , CompareMethod.Text) - 1)

                ' Must follow the line above, because the bookmark file name and the per-line key
                ' are both derived from strEBookPath.
                SetBookMarkPage()

                lblZoom.Visible = False
                UpDown1.Visible = False
                lblPercent.Visible = False

                UpDown1.Text = "100"
            Else
                ' Stops any earlier media and blanks the browser, so the previous entry does not
                ' keep playing or showing behind the new one.
                WMP1.Visible = False
                WMP1.Ctlcontrols.stop()
                WMP1.close()
                Web1.Navigate("about:blank")

                If blnDispMode Then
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

                ' Web addresses get the address box, seeded with the target, plus Go, Back and
                ' Forward pictures. DocumentCompleted later hides Back or Forward again when the
                ' history has no entry that way.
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

                    UpDown1.Text = "100"
                    UpDown1.Visible = False
                    btnBookMark.Visible = False
                    cmbBookMark.Visible = False
                    lblPercent.Text = "%"
                    lblMsg.Visible = False
                Else
                    Dim blnWeb As Boolean = False
                    Dim i As Integer

                    For i = 0 To intWebExtCnt - 1
                        If strTargetType = strWebExt(i) Then
                            blnWeb = True
                        End If
                    Next i

                    ' Only JPG, GIF and PNG get zoom and save controls here. JPEG and BMP fall to
                    ' Case Else, yet DocumentCompleted still fits them to the window.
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
                            ' Only ever ticks the box; an unticked box is left alone.
                            If blnImgFix Then
                                ChkImgFix.Checked = True
                            End If
                            ' Saving is offered only outside slideshow mode.
                            If blnSlideShow = False Then
                                btnSave.Visible = True
                            End If
                            UpDown1.Text = "100"
                            btnBookMark.Visible = False
                            cmbBookMark.Visible = False
                            lblPercent.Text = "%"
                            lblMsg.Visible = False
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

                ' Comes after the type-specific setup, so preview mode hides the step buttons
                ' whatever blnDispMode chose.
                If blnPreview Then
                    btnNext.Visible = False
                    btnPrev.Visible = False
                    btnFast.Visible = False
                    btnRev.Visible = False

                End If
            End If

            Dim blnMP As Boolean = False
            Dim j As Integer

            ' Compares case-insensitively because of Option Compare Text, so "jpg" matches "JPG".
            ' This check runs in e-book mode too.
            For j = 0 To intMPExtCnt - 1
                If strTargetType = strMPExt(j) Then
                    blnMP = True
                End If
            Next j

            Select Case blnMP
                Case True
                    ' Timer2 then polls for the end of playback to advance through
                    ' frmReference.DView1; ShowContents re-arms it for each media entry while
                    ' repeat stays ticked.
                    If frmReference.chkRepeat.Checked = True Then
                        Timer2.Enabled = True
                    End If
                    blnMPStatus = False

                    WMP1.BeginInit()
                    WMP1.Visible = True

                    ' Setting URL is what loads the file into the player; the browser is not
                    ' navigated for media entries.
                    WMP1.URL = strTargetFile
                Case Else
                    WMP1.Visible = False

                    ' A failed navigation disposes the form without any message, unlike the outer
                    ' catch.
                    Try
                        Web1.Navigate(strTargetFile)

                    Catch
                        Me.Dispose()

                    End Try
            End Select

            Me.Text = strTargetTitle

            btnClose.Enabled = True
            ' DocumentCompleted uses this flag to enable btnClose after the first load that
            ' follows.
            blnFlag = True
            blnClose = False

            Me.Focus()

        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Writes a fixed HTML page, SlideOpen.html, to the program folder. Its script preloads
    ''' pic1.gif to pic9.gif relative to that page and cross-fades to the next one every 3000 ms
    ''' using the blendTrans filter. The index wraps with i %= length, so after pic9 (index 8) it
    ''' returns to index 0, and each filter change schedules the next step.
    ''' </summary>
    Private Sub SlideShow()
        Dim strHTML As String
        Dim strFile As String

        strFile = Application.StartupPath & "\SlideOpen.html"

        strHTML = "<HTML>" & vbCrLf _
                & "<HEAD>" & vbCrLf _
                & "<TITLE>ｽﾗｲﾄﾞｼｮｰ</TITLE>" & vbCrLf _
                & "<SCRIPT>" & vbCrLf _
                & "<!--" & vbCrLf _
                & "var img = ""pic1.gif,pic2.gif,pic3.gif,pic4.gif,pic5.gif,pic6.gif,pic7.gif,pic8.gif,pic9.gif"";" & vbCrLf _
                & "var imgs = img.split("","");" & vbCrLf _
                & "var i=0;" & vbCrLf _
                & "var pic = new Array();" & vbCrLf _
                & "for(cnt=0; cnt<imgs.length; cnt++){" & vbCrLf _
                & "pic[cnt] = new Image();" & vbCrLf _
                & "pic[cnt].src = imgs[cnt];" & vbCrLf _
                & "}" & vbCrLf _
                & "function sulaidoImg1()" & vbCrLf _
                & "{" & vbCrLf _
                & "i++; i%=imgs.length;" & vbCrLf _
                & "imgFil1.filters.blendTrans.Apply();" & vbCrLf _
                & "imgFil1.src = pic[i].src;" & vbCrLf _
                & "imgFil1.filters.blendTrans.Play();" & vbCrLf _
                & "}" & vbCrLf _
                & "//-->" & vbCrLf _
                & "</SCRIPT>" & vbCrLf _
                & "</HEAD>" & vbCrLf _
                & "<BODY>" & vbCrLf _
                & "<TABLE border=1 width=200 height=150><TR><TD><CENTER>" & vbCrLf _
                & "<IMG id=""imgFil1"" style=""filter:blendTrans(duration=3)" & vbCrLf _
                & "onfilterchange=""setTimeout('sulaidoImg1()',3000)""><BR>" & vbCrLf _
                & "<SCRIPT>" & vbCrLf _
                & "<!--" & vbCrLf _
                & "imgFil1.src=pic[0].src;" & vbCrLf _
                & "setTimeout(""sulaidoImg1()"", 3000);" & vbCrLf _
                & "//-->" & vbCrLf _
                & "</SCRIPT>" & vbCrLf _
                & "</CENTER></TD></TR></TABLE>" & vbCrLf _
                & "</BODY>" & vbCrLf _
                & "</HTML> "

        ' The single-argument StreamWriter overwrites any existing file.
        Dim sw As New StreamWriter(strFile)
        sw.WriteLine(strHTML)
        sw.Close()
    End Sub

    Private Sub frmWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowContents()

    End Sub

    ''' <summary>
    ''' In e-book mode it opens the next page number with no upper bound, so a page past the end
    ''' shows whatever the browser does for a missing file. Otherwise it moves to the next GView1
    ''' row and wraps to row 0 after the last; with 5 rows, row 4 goes to 0. GView1 columns read
    ''' here are 1 for the title, 2 for the type and 3 for the path. Errors are swallowed.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            If blnEbook = True Then
                btnRev.Enabled = True
                intPage += 1
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                Web1.Navigate(strTargetFile)
                Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
            Else
                ' Also disables Next and Fast when the move lands on the last row.
                If intSelectLine < frmMain.GView1.RowCount - 1 Then
                    intSelectLine += 1
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)

                    ' Must follow the three assignments above, because ShowContents reads those
                    ' shared values.
                    ShowContents()
                    If intSelectLine >= (frmMain.GView1.RowCount - 1) Then
                        btnNext.Enabled = False
                        btnFast.Enabled = False
                    End If
                Else
                    intSelectLine = 0
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()

                End If
                ' Keeps the main form's thumbnail view on the same row.
                frmMain.ThumbView(intSelectLine)
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Steps back one page, stopping at 0 in e-book mode, or one GView1 row without wrapping,
    ''' disabling Prev and Rev on reaching row 0.
    ''' </summary>
    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Try
            If blnEbook = True Then
                btnFast.Enabled = True
                If intPage > 0 Then intPage -= 1
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                Web1.Navigate(strTargetFile)
                Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
            Else
                If intSelectLine > 0 Then
                    ' CBool gives False only for 0, so the current row is deselected only when the
                    ' move lands on row 0.
                    frmMain.GView1.CurrentRow.Selected = CBool(intSelectLine - 1)
                    intSelectLine -= 1
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()
                    If intSelectLine = 0 Then
                        btnPrev.Enabled = False
                        btnRev.Enabled = False
                    End If
                End If
                frmMain.ThumbView(intSelectLine)
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Jumps ahead 10 pages or 10 rows. A GView1 jump past the end clamps to the last row; with 25
    ''' rows, row 18 goes to 28, then clamps to 24.
    ''' </summary>
    Private Sub btnFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFast.Click
        Try
            If blnEbook = True Then
                btnRev.Enabled = True
                intPage += 10
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                If File.Exists(strTargetFile) Then
                    Web1.Navigate(strTargetFile)
                    Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
                Else
                    ' Steps back one page at a time until a file exists, or to page 0, then disables
                    ' btnFast. Example: at page 95 of a book ending at 98, 105 is missing, so 104
                    ' down to 99 are tried and 98 opens.
                    Do
                        ' An exception here is swallowed and the loop simply tries the next lower
                        ' page.
                        Try
                            intPage -= 1
                            strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                            ' The page-0 test guarantees the loop ends even when no page file
                            ' exists at all.
                            If File.Exists(strTargetFile) Or intPage <= 0 Then
                                Web1.Navigate(strTargetFile)
                                Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
                                btnFast.Enabled = False
                                Exit Do
                            End If
                        Catch

                        End Try
                    Loop
                End If
            Else

                intSelectLine += 10
                If intSelectLine < frmMain.GView1.RowCount Then
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()
                Else
                    intSelectLine = frmMain.GView1.RowCount - 1
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()

                End If
                frmMain.ThumbView(intSelectLine)
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Jumps back 10 pages or rows. If the page file is missing it goes to page 0 and disables Rev;
    ''' for example page 6 becomes -4, which formats as "-0004" and does not exist. Rows below 0
    ''' clamp to row 0.
    ''' </summary>
    Private Sub btnRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRev.Click
        Try
            If blnEbook = True Then
                btnFast.Enabled = True
                intPage -= 10
                strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                If File.Exists(strTargetFile) Then
                    Web1.Navigate(strTargetFile)
                    Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
                Else
                    intPage = 0
                    strTargetFile = strEBookPath & "\" & Format(intPage, "0000") & ".jpg"
                    Web1.Navigate(strTargetFile)
                    Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
                    btnRev.Enabled = False
                End If
            Else
                intSelectLine -= 10
                If intSelectLine >= 0 Then
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()
                Else
                    intSelectLine = 0
                    frmMain.GView1.CurrentCell = frmMain.GView1.Rows(intSelectLine).Cells(1)
                    strTargetFile = CStr(frmMain.GView1.Rows(intSelectLine).Cells(3).Value)
                    strTargetType = CStr(frmMain.GView1.Rows(intSelectLine).Cells(2).Value)
                    strTargetTitle = CStr(frmMain.GView1.Rows(intSelectLine).Cells(1).Value)
                    ShowContents()

                End If
                frmMain.ThumbView(intSelectLine)
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Saves or clears the e-book bookmarks, or stops the media or page. It stores the form size in
    ''' the shared values, re-enables the main form's groups and disposes the form, then resets the
    ''' e-book and preview flags.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim ans As Integer
        Dim strPath As String = strEBookPath
        Dim i As Integer
        Dim strFile As String
        Dim blnMP As Boolean
        Dim sw As StreamWriter
        Dim j As Integer

        If blnEbook = True Then
            ' With only the 追加 entry in the list, nothing is asked, and the book's file is cleared.
            If cmbBookMark.Items.Count > 1 Then
                ans = CInt(MsgBox("お気に入りページを保存しますか？" & vbCrLf & vbCrLf & _
                              "「はい」･･･お気に入りを保存します。" & vbCrLf & _
                              "「いいえ」･･･お気に入りをクリアします。", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, " Personal Contents Manager"))
            End If
            ' Must match the formula in SetBookMarkPage: "C:\Books\A" becomes "C:-Books-A", then
            ' "C-Books-A.mrk" in the program folder.
            strFile = Application.StartupPath & "\" & Replace(Replace(strEBookPath, "\", "-", 1, -1, CompareMethod.Text), ":", "", 1, -1, CompareMethod.Text) & ".mrk"
            ' ans stays 0 when no question was asked, so that case also takes the delete branch.
            If ans = vbYes Then
                ' Starts at 1 to skip the 追加 entry. The result is one line, folder|page|page,
                ' which SetBookMarkPage splits back apart.
                For i = 1 To cmbBookMark.Items.Count - 1
                    strPath = strPath & "|" & cmbBookMark.Items(i)
                Next i

                ' Overwrites the file in the system default encoding, the same encoding
                ' SetBookMarkPage reads with.
                sw = New StreamWriter(strFile, False, System.Text.Encoding.Default)
                sw.Write(strPath)
                sw.Close()
            Else
                ' File.Delete does not throw when the file is absent.
                File.Delete(strFile)
            End If

            Web1.Navigate("about:blank")
        Else
            blnMP = False
            For j = 0 To intMPExtCnt - 1
                If strTargetType = strMPExt(j) Then
                    blnMP = True
                End If
            Next j
            If blnMP = True Then
                WMP1.Ctlcontrols.stop()
                WMP1.Visible = False
                WMP1.close()
            Else

                Web1.Navigate("about:blank")
            End If
        End If

        ' Remembered before the form goes away; ResizeEnd also keeps these values up to date.
        intWebWidth = Me.Width
        intWebHeight = Me.Height

        frmMain.grpResist.Enabled = True
        frmMain.grpControl.Enabled = True
        ' In e-book mode blnEbook is still True here, so FormClosing lets this close through;
        ' otherwise it is cancelled and the Dispose calls below remove the form.
        Me.Close()

        Web1.Dispose()
        Me.Dispose()
        ' These resets run after Dispose because the method continues to the end.
        blnEbook = False
        blnClose = True

        blnPreview = False

        frmMain.Focus()

    End Sub

    ''' <summary>
    ''' For pictures outside e-book mode, fits the first image of the loaded document to the browser
    ''' unless blnImgFix is set. It then arms the JPEG slideshow timer and, for web addresses,
    ''' matches Back and Forward to the browser history. Errors are swallowed.
    ''' </summary>
    Private Sub Web1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Web1.DocumentCompleted
        Dim img As System.Drawing.Bitmap
        Dim wm, hm As Single

        Try

            If Not blnEbook Then
                Select Case strTargetType
                    Case "JPG", "JPEG", "BMP", "PNG", "GIF"
                        If Not blnImgFix Then
                            img = New Bitmap(strTargetFile)
                            hm = Web1.Height / Web1.Width
                            wm = img.Height / img.Width

                            ' Whichever side is relatively longer sets the scale. With an 800x600
                            ' browser (0.75) and a 1000x1000 picture (1.0), the height rule gives
                            ' Int(60) - 2 = 58%.
                            If hm < wm Then
                                UpDown1.Text = CStr(Int(100 * (Web1.Height / img.Height)) - 2)
                            Else
                                UpDown1.Text = CStr(Int(100 * (Web1.Width / img.Width)) - 2)

                            End If

                            ' Caps the fit at 100%, so small pictures are never enlarged here.
                            If CInt(UpDown1.Text) > 100 Then
                                UpDown1.Text = "100"
                            End If
                            img.Dispose()
                            Web1.Document.Images(0).Style = "zoom:" & CStr(UpDown1.Value) & "%"

                        End If

                        ' Timer3 then calls btnNext_Click after frmMain.UpDown1 seconds, e.g. 5
                        ' gives 5000 ms. This uses frmMain.chkRepeat, not the frmReference box
                        ' that drives media repeat.
                        If strTargetType = "JPG" Or strTargetType = "JPEG" Then
                            If frmMain.chkRepeat.Checked = True Then
                                Timer3.Enabled = True
                                Timer3.Interval = Convert.ToInt32(frmMain.UpDown1.Value * 1000)

                            End If
                        End If
                    Case Else
                        If strTargetType = "URL" OrElse strTargetType = "FAV" Then
                            If Web1.CanGoBack Then
                                pbxBack.Visible = True
                            Else
                                pbxBack.Visible = False
                            End If
                            If Web1.CanGoForward Then
                                pbxForward.Visible = True
                            Else
                                pbxForward.Visible = False
                            End If
                        End If
                End Select

            End If

            If blnFlag = True Then
                btnClose.Enabled = True
                blnFlag = False
            End If
            ' A load that finishes after btnClose_Click has run disposes the form.
            If blnClose = True Then
                Me.Dispose()
            End If

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the current zoom to the first image; the empty catch covers documents with no
    ''' image or no document yet.
    ''' </summary>
    Private Sub UpDown1_CausesValidationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDown1.CausesValidationChanged
        Try
            Web1.Document.Images(0).Style = "zoom:" & CStr(UpDown1.Value) & "%"
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Applies the zoom percentage as a CSS zoom style on the first image whenever the value
    ''' changes; errors are ignored as above.
    ''' </summary>
    Private Sub UpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDown1.ValueChanged
        Try
            Web1.Document.Images(0).Style = "zoom:" & CStr(UpDown1.Value) & "%"
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Adds the current page only while the combo shows 追加, and only if that page is not already
    ''' listed. Adding page 12 twice keeps one entry, but the message is shown both times. Timer1
    ''' clears the message on its first tick.
    ''' </summary>
    Private Sub btnBookMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookMark.Click
        Dim i As Integer
        Dim blnSame As Boolean = True

        If cmbBookMark.Text = "追加" Then
            For i = 0 To cmbBookMark.Items.Count - 1
                If cmbBookMark.Items.Item(i) = CStr(intPage) Then
                    blnSame = False
                End If
            Next i

            If blnSame = True Then
                cmbBookMark.Items.Add(intPage)

            End If
            lblMsg.Text = CStr(intPage) & "ﾍﾟｰｼﾞをお気に入りに追加しました。"
            Timer1.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the bookmark list with 追加 always at index 0. It then adds the page fields of every
    ''' .mrk line whose first field equals strEBookPath, case-insensitively. Read errors are kept in
    ''' errmsg and otherwise ignored, leaving whatever was loaded so far.
    ''' </summary>
    Private Sub SetBookMarkPage()
        Dim strFile As String = Application.StartupPath & "\" & Replace(Replace(strEBookPath, "\", "-", 1, -1, CompareMethod.Text), ":", "", 1, -1, CompareMethod.Text) & ".mrk"
        Dim strArray() As String
        Dim sr As StreamReader
        Dim i As Integer
        Dim errmsg As Exception

        Try
            cmbBookMark.Items.Clear()
            cmbBookMark.Items.Add("追加")

            If File.Exists(strFile) Then
                sr = New StreamReader(strFile, System.Text.Encoding.Default)

                While sr.Peek() > -1
                    strArray = Split(sr.ReadLine, "|")
                    If strArray(0) = strEBookPath Then
                        For i = 1 To strArray.Length - 1
                            cmbBookMark.Items.Add(strArray(i))
                        Next i
                    End If
                End While
                sr.Close()
            End If
            ' Leaves 追加 showing, so btnBookMark adds pages until a saved page is picked.
            cmbBookMark.Text = "追加"

        Catch ex As Exception
            errmsg = ex

        End Try

    End Sub

    ''' <summary>
    ''' In e-book mode, picking a saved page jumps to it and shows lblPercent, whose text there is
    ''' ﾍﾟｰｼﾞ. Picking 追加 makes CInt throw, so the catch skips navigation. Otherwise the selected
    ''' index chooses a Ctrl+Shift key chord, in SendKeys notation, that is sent to the focused
    ''' WMP1.
    ''' </summary>
    Private Sub cmbBookMark_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBookMark.SelectedIndexChanged
        If blnEbook Then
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
                Me.Text = CStr(intPage) & "ﾍﾟｰｼﾞ"
            Catch
            End Try
        Else
            Try
                If cmbBookMark.SelectedIndex = 0 Then
                    WMP1.Focus()
                    SendKeys.SendWait("^+G")
                ElseIf cmbBookMark.SelectedIndex = 2 Then
                    WMP1.Focus()
                    SendKeys.SendWait("^+S")
                Else
                    WMP1.Focus()
                    SendKeys.SendWait("^+N")
                End If
            Catch
            End Try

        End If
    End Sub

    ''' <summary>
    ''' One-shot: the first tick clears the bookmark message and turns the timer off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        lblMsg.Text = ""
        Timer1.Stop()
        Timer1.Enabled = False
    End Sub

    Private Sub txtAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddress.Enter
        Me.txtAddress.SelectAll()
    End Sub

    ''' <summary>
    ''' Return in the address box navigates like the Go picture.
    ''' </summary>
    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown
        If e.KeyCode = Keys.Return Then
            Web1.Navigate(txtAddress.Text)
        End If

    End Sub

    Private Sub frmWeb_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
        frmMain.MinimizeBox = True

    End Sub

    ''' <summary>
    ''' Enforces a minimum of 800 by 430 once a resize ends, then stores the final size for later
    ''' use.
    ''' </summary>
    Private Sub frmWeb_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If Me.Width < 800 Then
            Me.Width = 800
        End If
        If Me.Height < 430 Then
            Me.Height = 430

        End If

        intWebWidth = Me.Width
        intWebHeight = Me.Height

    End Sub

    ''' <summary>
    ''' Refits a picture on every size change using the same ratio rule as DocumentCompleted. The
    ''' result is replaced by 100 when ChkImgFix is ticked, but unlike DocumentCompleted it is not
    ''' capped at 100, so a small picture can be enlarged. The bitmap is reloaded from disk on each
    ''' event, and a target that is not a local file throws into the empty catch.
    ''' </summary>
    Private Sub frmWeb_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim img As System.Drawing.Bitmap
        Dim wm, hm As Single

        Try

            If Not blnEbook Then
                Select Case strTargetType
                    Case "JPG", "JPEG", "BMP", "PNG", "GIF"

                        img = New Bitmap(strTargetFile)
                        hm = Web1.Height / Web1.Width
                        wm = img.Height / img.Width

                        If hm < wm Then
                            UpDown1.Text = CStr(Int(100 * (Web1.Height / img.Height)) - 2)
                        Else
                            UpDown1.Text = CStr(Int(100 * (Web1.Width / img.Width)) - 2)

                        End If

                        If ChkImgFix.Checked Then
                            UpDown1.Text = "100"
                        End If
                        Web1.Document.Images(0).Style = "zoom:" & CStr(UpDown1.Value) & "%"
                        img.Dispose()
                End Select

            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Polls while media repeat is on. When playback has stopped, it disables itself and moves
    ''' frmReference.DView1 to the next row, wrapping to row 0, before calling ShowContents, which
    ''' re-enables the timer for a media entry. DView1 columns are 0 for the type, 1 for the title
    ''' and 2 for the path, unlike GView1.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim i As Integer

        Try
            If frmReference.chkRepeat.Checked And WMP1.playState = WMPLib.WMPPlayState.wmppsStopped Then
                Timer2.Enabled = False

                i = frmReference.DView1.CurrentRow.Index
                Select Case i

                    Case Is < frmReference.DView1.RowCount - 1
                        i += 1
                        frmReference.DView1.CurrentCell = frmReference.DView1.Rows(i).Cells(1)
                        strTargetFile = CStr(frmReference.DView1.Rows(i).Cells(2).Value)
                        strTargetType = CStr(frmReference.DView1.Rows(i).Cells(0).Value)
                        strTargetTitle = CStr(frmReference.DView1.Rows(i).Cells(1).Value)

                        ShowContents()

                        If i >= frmReference.DView1.RowCount - 1 Then
                            btnNext.Enabled = False
                            btnFast.Enabled = False

                        End If

                    Case Else
                        i = 0
                        frmReference.DView1.CurrentCell = frmReference.DView1.Rows(i).Cells(1)
                        strTargetFile = CStr(frmReference.DView1.Rows(i).Cells(2).Value)
                        strTargetType = CStr(frmReference.DView1.Rows(i).Cells(0).Value)
                        strTargetTitle = CStr(frmReference.DView1.Rows(i).Cells(1).Value)
                        ShowContents()

                End Select
            End If

        Catch
            ' Stops polling after any failure so the same error does not recur on every tick.
            Timer2.Enabled = False

        End Try

    End Sub

    ''' <summary>
    ''' Shows the title of the next GView1 row. On the last row the index is out of range, and the
    ''' catch leaves the label unchanged.
    ''' </summary>
    Private Sub btnNext_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseMove
        Try
            If Not blnEbook Then

                If intSelectLine < frmMain.GView1.RowCount Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(intSelectLine + 1).Cells(1).Value

                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Moving over the surrounding group clears the preview title.
    ''' </summary>
    Private Sub GroupBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseMove
        lblTitleName.Text = ""
    End Sub

    Private Sub btnPrev_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrev.MouseMove
        Try
            If Not blnEbook Then

                If intSelectLine > 0 Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(intSelectLine - 1).Cells(1).Value
                End If
            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the clamp in btnFast_Click, so the preview names the row that a click would open.
    ''' </summary>
    Private Sub btnFast_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFast.MouseMove
        Try
            If Not blnEbook Then
                If intSelectLine + 10 < frmMain.GView1.RowCount Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(intSelectLine + 10).Cells(1).Value
                Else
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(frmMain.GView1.RowCount - 1).Cells(1).Value

                End If

            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the clamp to row 0 in btnRev_Click.
    ''' </summary>
    Private Sub btnRev_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRev.MouseMove
        Try
            If Not blnEbook Then
                If intSelectLine - 10 >= 0 Then
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(intSelectLine - 10).Cells(1).Value
                Else
                    lblTitleName.Text = "--> " & frmMain.GView1.Rows(0).Cells(1).Value
                End If
            End If
        Catch

        End Try

    End Sub

    Private Sub pbxGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxGo.Click
        Try
            Web1.Navigate(txtAddress.Text)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub pbxBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxBack.Click
        Try
            Web1.GoBack()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub pbxForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxForward.Click
        Try
            Web1.GoForward()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Selects the whole address on click, as txtAddress_Enter does on focus.
    ''' </summary>
    Private Sub txtAddress_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseDown
        txtAddress.SelectionStart = 0
        txtAddress.SelectionLength = Len(txtAddress.Text)

    End Sub

    ''' <summary>
    ''' The tooltip shows the full address when the box is too narrow for it.
    ''' </summary>
    Private Sub txtAddress_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtAddress.MouseMove
        ToolTip1.SetToolTip(txtAddress, txtAddress.Text)

    End Sub

    ''' <summary>
    ''' Stopped during the step so a slow load cannot queue another tick, and restarted afterwards
    ''' even when the step fails, while repeat stays checked and the entry reached is a JPG or JPEG
    ''' picture, as in DocumentCompleted. btnNext_Click ignores its arguments, so Nothing is passed.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Try
            Timer3.Enabled = False

            btnNext_Click(Nothing, Nothing)

        Catch

        End Try

        Timer3.Enabled = frmMain.chkRepeat.Checked And (strTargetType = "JPG" Or strTargetType = "JPEG")
    End Sub

    ''' <summary>
    ''' Stores the choice in shared blnImgFix and reloads through ShowContents, so the following
    ''' DocumentCompleted either skips fitting or fits again.
    ''' </summary>
    Private Sub ChkImgFix_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkImgFix.CheckedChanged
        If ChkImgFix.Checked Then
            blnImgFix = True
            UpDown1.Text = "100"
        Else
            blnImgFix = False

        End If
        ShowContents()

    End Sub


    ''' <summary>
    ''' Saves the picture by capturing the screen area where it is shown, not by copying the file.
    ''' Size is the image's client size times the zoom, so 800x600 at 50% gives 400x300. The origin
    ''' is the form position plus Web1's offset plus fixed offsets of 15 and 45 pixels, so anything
    ''' covering that area ends up in the file.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim w, h As Integer
        Dim px, py As Integer

        w = CInt(Web1.Document.Images(0).ClientRectangle.Width * CInt(UpDown1.Text) * 0.01)
        h = CInt(Web1.Document.Images(0).ClientRectangle.Height * CInt(UpDown1.Text) * 0.01)

        px = Me.Left + 15 + Web1.Left
        py = Me.Top + 45 + Web1.Top

        SFD1.FileName = strTargetFile
        SFD1.InitialDirectory = "C:\"
        SFD1.Filter = "JPEGファイル(*.jpg;*.jpeg)|*.jpg;*.jpeg|すべてのファイル(*.*)|*.*"
        SFD1.FilterIndex = 1
        SFD1.Title = "■この比率(" & CStr(UpDown1.Value) & "%)で画像を保存します。" & vbCrLf & "保存時のファイル名を指定してください。"
        SFD1.RestoreDirectory = True
        SFD1.OverwritePrompt = True
        SFD1.CheckPathExists = True
        Dim saveName As String
        Dim bmp As System.Drawing.Bitmap
        Dim g As System.Drawing.Graphics

        If SFD1.ShowDialog() = DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            saveName = SFD1.FileName

            bmp = New System.Drawing.Bitmap(w, h)
            g = System.Drawing.Graphics.FromImage(bmp)

            ' Lets the form repaint where the dialog was before the screen is copied.
            Application.DoEvents()
            g.CopyFromScreen(New Point(px, py), New Point(0, 0), bmp.Size)
            g.Dispose()
            ' Always writes JPEG data, whatever extension the chosen name has.
            bmp.Save(saveName, System.Drawing.Imaging.ImageFormat.Jpeg)
            bmp.Dispose()

            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Hides the form, blanks the page, waits 3 seconds on the UI thread and disposes the form. It
    ''' then opens the target through StartShell and blocks until that process exits. Any failure is
    ''' swallowed.
    ''' </summary>
    Private Sub btnApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApp.Click

        Application.DoEvents()

        Try

            Cursor.Current = Cursors.Default

            Web1.Navigate("about:blank")

            Me.Visible = False
            frmMain.chkDisp.Enabled = True
            Application.DoEvents()
            System.Threading.Thread.Sleep(3000)
            frmMain.Focus()

            Me.Dispose()
            Dim myProcess As System.Diagnostics.Process

            Application.DoEvents()

            ' StartShell returns Nothing when no new process starts, as when an existing
            ' instance takes the file. WaitForExit then throws and the catch ends the handler.
            myProcess = StartShell(strTargetFile)
            myProcess.WaitForExit()

        Catch
        End Try

    End Sub

End Class
