''' <summary>
''' Drives the main window through its buttons and controls inside RunUI, which gives each start a
''' UI thread and a new data folder unless handed an earlier one. Results are read back from the
''' database with Query, from the grid with ListedTitles and from the message boxes with Messages.
''' Most records are put in directly with Insert, after the window has started, and btnClear is
''' clicked before the list is checked. The first test starts the program twice on one folder, so
''' the second start must read what the first wrote and what was inserted between them.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub FirstStartCreatesTheDataAndASecondStartReadsThemBack()
        RunUI(Sub()
                  StartProgram()
                  Assert.True(File.Exists(Path.Combine(Home, "PCmanager", "pcmanage.mdb")))
                  Assert.True(File.Exists(Path.Combine(Home, "PCmanager", "MCM.ini")))
                  Assert.True(Global.PersonalManager.My.MyProject.Forms.frmMain.txtFirstMSG.Visible)
              End Sub)
        Dim ini As String = Path.Combine(Home, "PCmanager", "MCM.ini")
        Dim lines() As String = File.ReadAllLines(ini)
        ' The eighth line of MCM.ini holds the window's width and height, split at the comma; only
        ' the width is changed, so "640,480" would become "700,480".
        Dim height As Integer = CInt(lines(7).Split(","c)(1))
        lines(7) = "700," & height
        File.WriteAllLines(ini, lines)
        ' Inserted while no window runs, so the second start can only list it by reading the
        ' database.
        Insert(1, "memo", "TXT", "/tmp/memo.txt")
        ' Kept so the second RunUI is handed this start's folder and finds its database and
        ' settings there.
        Dim firstHome As String = Home
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Assert.Equal(700, main.Width)
                  ' The saved height comes back as it was, not larger.
                  Assert.Equal(height, main.Height)
                  Assert.Equal({"memo"}, ListedTitles(main))
                  ' The count is shown in brackets; with one record it reads "[1件]".
                  Assert.Equal("[1件]", main.lblCnt.Text)
              End Sub, firstHome)
    End Sub

    <Fact>
    Public Sub AFilePickedAndRegisteredIsStoredAndListed()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' MakeFile gives the path with backslashes, as the program stores it; PickFile
                  ' has the dialog answer with the slash form when btnRef opens FD1.
                  Dim file As String = MakeFile("docs\notes.txt")
                  PickFile(main.FD1, file)
                  main.btnRef.PerformClick()
                  ' The title is the picked file's name without its extension: "notes.txt" gives
                  ' "notes".
                  Assert.Equal("notes", main.txtTitle.Text)
                  main.btnResist.PerformClick()
                  Assert.Contains("登録を完了しました。", Messages)
                  ' Both the stored name, the backslash path MakeFile returned, and the type TXT,
                  ' taken from the extension, are checked.
                  Assert.Equal({file}, Query("SELECT ファイル名 FROM mypc_data WHERE タイトル = 'notes' AND タイプ = 'TXT'"))
                  Assert.Equal({"notes"}, ListedTitles(main))
              End Sub)
    End Sub

    <Fact>
    Public Sub AnAddressRegisteredIsStoredAsAURLOfToday()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' Typed in rather than picked, so no file stands behind it; the record is stored
                  ' with type URL and today's date as 作成日 in yyyy/MM/dd form.
                  main.txtFilePath.Text = "https://example.invalid/page"
                  main.txtTitle.Text = "page"
                  main.btnResist.PerformClick()
                  Assert.Contains("登録を完了しました。", Messages)
                  Assert.Equal({"URL|" & Format(Now, "yyyy/MM/dd")}, Query("SELECT タイプ || '|' || 作成日 FROM mypc_data WHERE ファイル名 = 'https://example.invalid/page'"))
              End Sub)
    End Sub

    <Fact>
    Public Sub ShowingAMediaRecordPlaysItsFile()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim song As String = MakeFile("music\song.mp3")
                  Insert(1, "song", "MP3", song)
                  ' Reloads the list so the record just inserted is the one selected for btnDisp.
                  main.btnClear.PerformClick()
                  main.btnDisp.PerformClick()
                  Dim viewer As frmWeb = Global.PersonalManager.My.MyProject.Forms.frmWeb
                  Assert.True(viewer.Visible)
                  Assert.True(viewer.WMP1.Visible)
                  Assert.Equal(song, viewer.WMP1.URL)
                  ' The viewer is given the stored path and is already playing it.
                  Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, viewer.WMP1.playState)
              End Sub)
    End Sub

    <Fact>
    Public Sub DeletingARecordRemovesItAndLeavesTheOthers()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "one", "TXT", "/tmp/one.txt")
                  Insert(2, "two", "TXT", "/tmp/two.txt")
                  main.btnClear.PerformClick()
                  ' The second row holds "two", so that is the record btnDelete removes.
                  main.GView1.CurrentCell = main.GView1.Rows(1).Cells(1)
                  main.btnDelete.PerformClick()
                  Assert.Equal({"one"}, Query("SELECT タイトル FROM mypc_data"))
                  Assert.Equal({"one"}, ListedTitles(main))
              End Sub)
    End Sub

    <Fact>
    Public Sub SearchByTitleAndEscapeBringsTheEarlierListBack()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "alpha", "TXT", "/tmp/a.txt")
                  Insert(2, "beta", "PDF", "/tmp/b.pdf")
                  main.btnClear.PerformClick()
                  ' "LPH" matches "alpha" only as a part of the title and regardless of case.
                  main.txtItem1.Text = "LPH"
                  main.btnSearch.PerformClick()
                  Assert.Equal({"alpha"}, ListedTitles(main))
                  ' The label shows while a search result is listed; Escape, raised through
                  ' OnKeyDown, lists every record again.
                  Assert.True(main.lblEscape.Visible)
                  Raise(main, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                  Assert.Equal({"alpha", "beta"}, ListedTitles(main))
              End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingATypeListsThatTypeOnly()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "photo", "JPG", "/tmp/p.jpg")
                  Insert(2, "paper", "PDF", "/tmp/p.pdf")
                  main.btnClear.PerformClick()
                  ' This key swaps the text box for the list of types, and picking a type lists
                  ' its records at once, without btnSearch.
                  main.cmbSearchKey.Text = "ﾌｧｲﾙﾀｲﾌﾟ"
                  Assert.True(main.cmbSmode.Visible)
                  Assert.False(main.txtItem1.Visible)
                  main.cmbSmode.Text = "JPG"
                  Assert.Equal({"photo"}, ListedTitles(main))
                  ' chkRepeat is offered for the JPG list but not for the PDF list.
                  Assert.True(main.chkRepeat.Visible)
                  main.cmbSmode.Text = "PDF"
                  Assert.Equal({"paper"}, ListedTitles(main))
                  Assert.False(main.chkRepeat.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub ADateRangeListsTheRecordsCreatedInIt()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' The fifth argument sets both 作成日 and 登録日.
                  Insert(1, "january", "TXT", "/tmp/1.txt", "2024/01/05")
                  Insert(2, "february", "TXT", "/tmp/2.txt", "2024/02/10")
                  Insert(3, "march", "TXT", "/tmp/3.txt", "2024/03/15")
                  main.btnClear.PerformClick()
                  main.cmbSearchKey.Text = "作成日"
                  Assert.True(main.txtitem2.Visible)
                  ' Bounds without leading zeros still compare as dates: 2024/2/1 leaves out
                  ' january, and the upper bound 2024/3/15 keeps march.
                  main.txtItem1.Text = "2024/2/1"
                  main.txtitem2.Text = "2024/3/15"
                  main.btnSearch.PerformClick()
                  Assert.Equal({"february", "march"}, ListedTitles(main))
              End Sub)
    End Sub

    <Fact>
    Public Sub ATitleChangedInTheGridAndConfirmedIsStored()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "old title", "TXT", "/tmp/1.txt")
                  Insert(2, "other", "TXT", "/tmp/2.txt")
                  main.btnClear.PerformClick()
                  ' The first click makes the grid editable; the second stores the edits and makes
                  ' it read-only again.
                  main.btnEdit.PerformClick()
                  Assert.False(main.GView1.ReadOnly)
                  main.GView1.Rows(0).Cells(1).Value = "new title"
                  main.btnEdit.PerformClick()
                  ' The edited record is dated today; the other keeps its date.
                  Assert.Equal({"new title|" & Format(Now, "yyyy/MM/dd"), "other|2024/01/10"}, Query("SELECT タイトル || '|' || 登録日 FROM mypc_data ORDER BY ID"))
                  Assert.True(main.GView1.ReadOnly)
              End Sub)
    End Sub

    <Fact>
    Public Sub ADoubleClickOnTheRegistrationGroupEmptiesItsFields()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  main.txtFilePath.Text = "/tmp/a.txt"
                  main.txtTitle.Text = "a"
                  ' Calls the protected handler as a real double click with the left button would.
                  Raise(main.grpResist, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                  Assert.Equal("", main.txtFilePath.Text)
                  Assert.Equal("", main.txtTitle.Text)
                  ' Emptied too, though the test left it as the start set it.
                  Assert.Equal("", main.txtCreateUser.Text)
              End Sub)
    End Sub

End Class
