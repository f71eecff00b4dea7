''' <summary>
''' Drives the program's viewer windows through their buttons and checks both the visible state and
''' the shared target path. The main grid's current row follows the viewer's next and previous
''' buttons, and a record's type decides whether the media player is shown. Other tests cover
''' preview windows: closing one must re-enable the main window, and bookmarks saved in a folder of
''' numbered pages must be offered when that folder is opened again and removed when declined. The
''' remaining tests cover a picture row's thumbnail, which follows the current row, and handing a
''' record's path to the system opener. Dialogs are answered through the OnDialog handler and the
''' queued message box answers.
''' </summary>
Public Class ViewerTests

    <Fact>
    Public Sub NextAndPrevStepThroughTheListAndEachRecordGoesToItsViewer()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim page As String = MakeFile("v\a.txt")
                  Dim song As String = MakeFile("v\b.mp3")
                  Insert(1, "a", "TXT", page)
                  Insert(2, "b", "MP3", song)
                  Insert(3, "c", "TXT", MakeFile("v\c.txt"))
                  main.btnClear.PerformClick()
                  main.btnDisp.PerformClick()
                  Dim viewer As frmWeb = Global.PersonalManager.My.MyProject.Forms.frmWeb
                  Assert.Equal(page, strTargetFile)
                  ' The first row is a text file, so the media player stays hidden.
                  Assert.False(viewer.WMP1.Visible)
                  viewer.btnNext.PerformClick()
                  Assert.Equal(1, main.GView1.CurrentRow.Index)
                  Assert.True(viewer.WMP1.Visible)
                  ' Row 1 is the MP3, so the player is shown and loaded with that file.
                  Assert.Equal(song, viewer.WMP1.URL)
                  viewer.btnNext.PerformClick()
                  Assert.Equal(2, main.GView1.CurrentRow.Index)
                  Assert.False(viewer.WMP1.Visible)
                  ' Row 2 is the last row, so the next button is disabled.
                  Assert.False(viewer.btnNext.Enabled)
                  viewer.btnPrev.PerformClick()
                  Assert.Equal(1, main.GView1.CurrentRow.Index)
                  ' Stepping back to row 1 sets the target path to the song again.
                  Assert.Equal(song, strTargetFile)
              End Sub)
    End Sub

    <Fact>
    Public Sub ClosingThePreviewGivesTheMainWindowBack()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' The list is empty, as on a first start.
                  main.txtFilePath.Text = MakeFile("v\preview.txt")
                  ' Run twice, so a second preview after the first has closed must also give
                  ' control back.
                  For i As Integer = 1 To 2
                      OnDialog = Sub(form) CType(form, frmWeb).btnClose.PerformClick()
                      main.btnPreview.PerformClick()
                      Assert.True(main.Enabled)
                  Next
                  ' No message box came up while previewing with an empty list.
                  Assert.Empty(Messages)
                  Insert(1, "kept", "TXT", MakeFile("v\kept.txt"))
                  main.btnClear.PerformClick()
                  ' The main window still works afterwards: a new record appears after clearing.
                  Assert.Equal({"kept"}, ListedTitles(main))
              End Sub)
    End Sub

    <Fact>
    Public Sub ABookmarkSavedInABookIsOfferedWhenTheBookIsOpenedAgain()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' The picked file becomes the path in the main window, which the preview then
                  ' opens as the first page.
                  PickFile(main.FD1, MakeFile("book\0000.jpg"))
                  main.btnRef.PerformClick()
                  ' The second page is created after picking, and before the preview opens, so the
                  ' next button can find it.
                  MakeFile("book\0001.jpg")
                  OnDialog = Sub(form)
                                 Dim book As frmWeb = CType(form, frmWeb)
                                 Assert.Equal(main.txtFilePath.Text, strTargetFile)
                                 book.btnNext.PerformClick()
                                 ' Home may use forward slashes, so it is converted before it is
                                 ' compared with the backslashed target path.
                                 Assert.Equal(Home.Replace("/"c, "\"c) & "\book\0001.jpg", strTargetFile)
                                 book.btnBookMark.PerformClick()
                                 ' Answers the question asked on closing with Yes, so the bookmark
                                 ' is kept.
                                 Answers.Enqueue(MsgBoxResult.Yes)
                                 book.btnClose.PerformClick()
                             End Sub
                  main.btnPreview.PerformClick()
                  Dim pages As New List(Of String)
                  OnDialog = Sub(form)
                                 Dim book As frmWeb = CType(form, frmWeb)
                                 For Each item As Object In book.cmbBookMark.Items
                                     pages.Add(CStr(item))
                                 Next
                                 ' No clears the bookmarks, which removes the file again.
                                 Answers.Enqueue(MsgBoxResult.No)
                                 book.btnClose.PerformClick()
                             End Sub
                  main.btnPreview.PerformClick()
                  ' On reopening, the list holds a fixed first entry followed by the saved page
                  ' number 1.
                  Assert.Equal({"追加", "1"}, pages)
                  ' A book whose pages are numbered otherwise: ten pages ahead are missing, and the
                  ' step back stops at page 0. Closed with no bookmarks, it leaves no preview behind:
                  ' a record shown next has its step buttons.
                  main.txtFilePath.Text = MakeFile("pages\page0000.jpg")
                  OnDialog = Sub(form)
                                 Dim book As frmWeb = CType(form, frmWeb)
                                 book.btnFast.PerformClick()
                                 Assert.Equal("0ﾍﾟｰｼﾞ", book.Text)
                                 book.btnClose.PerformClick()
                             End Sub
                  main.btnPreview.PerformClick()
                  Insert(1, "page", "TXT", MakeFile("pages\page.txt"))
                  main.btnClear.PerformClick()
                  main.btnDisp.PerformClick()
                  Assert.True(Global.PersonalManager.My.MyProject.Forms.frmWeb.btnNext.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub APicturesRowShowsItsThumbnailAndADoubleClickOrAnotherTypeHidesIt()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim picture As String = MakeFile("p\pic.png")
                  ' Writes a real 20 × 10 image over the created file so that the thumbnail can
                  ' load it.
                  Using bitmap As New Drawing.Bitmap(20, 10)
                      bitmap.Save(Path.Combine(Home, "p", "pic.png"))
                  End Using
                  Insert(1, "pic", "PNG", picture)
                  Insert(2, "doc", "TXT", MakeFile("p\doc.txt"))
                  main.btnClear.PerformClick()
                  main.GView1.CurrentCell = main.GView1.Rows(0).Cells(1)
                  Assert.True(main.TV1.Visible)
                  ' Moving to the TXT row hides the thumbnail, and moving back to the PNG row
                  ' shows it again.
                  main.GView1.CurrentCell = main.GView1.Rows(1).Cells(1)
                  Assert.False(main.TV1.Visible)
                  main.GView1.CurrentCell = main.GView1.Rows(0).Cells(1)
                  Assert.True(main.TV1.Visible)
                  ' A left double-click on the thumbnail hides it.
                  Raise(main.TV1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                  Assert.False(main.TV1.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub AppOpensTheRecordWithTheProgramTheSystemGivesIt()
        RunUI(Sub()
                  RecordOpener()
                  Dim main As frmMain = StartProgram()
                  Dim document As String = MakeFile("d\letter.txt")
                  Insert(1, "letter", "TXT", document)
                  main.btnClear.PerformClick()
                  main.btnApp.PerformClick()
                  ' The opener gets the path with "/" between folders.
                  Assert.Equal(document.Replace("\"c, "/"c), Opened())
              End Sub)
    End Sub

End Class
