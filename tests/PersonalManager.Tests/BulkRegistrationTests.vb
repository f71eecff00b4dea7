''' <summary>
''' Drives the main form's bulk registration end to end through its button, then reads the database
''' back with SQL to check what was stored. Each test wraps its steps in RunUI, starts the program,
''' seeds records with Insert, makes files under Home and points the folder dialog at them with "/"
''' between folders. Registration reads its settings from the module's globals (blnImportMode,
''' strImportType, blnResetMode, blnFavorite), which a test sets directly or through the setup
''' form's OK button, so each later click sees whatever earlier steps left. The cases cover reset
''' against add, one type given in any case, ID numbering after existing records, and Internet
''' Shortcuts from the profile's Favorites folder.
''' </summary>
Public Class BulkRegistrationTests

    <Fact>
    Public Sub AllTypesWithResetThenOneTypeAddedStoreEachFileOnce()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "old", "PDF", "\old\old.pdf")
                  Dim report As String = MakeFile("bulk\report.PDF")
                  Dim song As String = MakeFile("bulk\sub\song.MP3")
                  ' Captured before the click, because the registration date is compared with this
                  ' value.
                  Dim today As String = Format(Now, "yyyy/MM/dd")

                  ' All types, after a reset, of a folder picked as Mono gives it ("/" between folders).
                  Dialog = main.FBD1
                  main.FBD1.SelectedPath = Home & "/bulk"
                  main.btnFResist.PerformClick()
                  Assert.Contains("ﾌｧｲﾙ一括登録が完了しました。", Messages)
                  ' Only two rows: the reset removed the seeded PDF, and the MP3 in the nested
                  ' folder shows the search goes into sub-folders.
                  Assert.Equal({"MP3", "PDF"}, Query("SELECT タイプ FROM mypc_data ORDER BY タイプ"))
                  For Each registered As String In {report, song}
                      ' The stored path ends with the file's name, so LIKE with a leading "%"
                      ' finds exactly that record.
                      Dim stored As List(Of String) = Query("SELECT ファイル名 || '|' || タイトル || '|' || 作成日 || '|' || 登録日 FROM mypc_data WHERE ファイル名 LIKE '%" & Path.GetFileName(registered.Replace("\"c, "/"c)) & "'")
                      Assert.Single(stored)
                      Dim fields() As String = stored(0).Split("|"c)
                      ' The path has "\" between folders, and the title is the file's name without its type.
                      Assert.Equal(registered, fields(0))
                      Assert.Equal(Path.GetFileNameWithoutExtension(registered.Replace("\"c, "/"c)), fields(1))
                      Assert.Equal(Format(File.GetCreationTime(registered.Replace("\"c, "/"c)), "yyyy/MM/dd"), fields(2))
                      Assert.Equal(today, fields(3))
                  Next

                  ' One type added: only its files, the others stay.
                  MakeFile("more\new.MP3")
                  MakeFile("more\other.PDF")
                  ' These are the same globals that the setup form's OK button writes.
                  blnImportMode = False
                  strImportType = "MP3"
                  blnResetMode = False
                  main.FBD1.SelectedPath = Home & "/more"
                  main.btnFResist.PerformClick()
                  ' new.MP3 adds one MP3, other.PDF is skipped, and the earlier records remain:
                  ' two MP3 rows and one PDF row.
                  Assert.Equal({"MP3", "MP3", "PDF"}, Query("SELECT タイプ FROM mypc_data ORDER BY タイプ"))
                  Assert.Equal(1, Query("SELECT ID FROM mypc_data WHERE ファイル名 LIKE '%new.MP3'").Count)
                  ' The list shows the type added.
                  Assert.Equal(2, main.GView1.RowCount)
              End Sub)
    End Sub

    <Fact>
    Public Sub EveryCaseOfATypeIsFoundNumberedAfterTheOthersAndALowerCaseTypeIsReplaced()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' The seeded IDs 5 and 6 make the new records start at 7, one past the highest
                  ' ID rather than one past the row count.
                  Insert(5, "old", "PDF", "\old\old.pdf")
                  Insert(6, "older", "TXT", "\old\older.txt")
                  ' Extensions come in mixed case, and "twice.txt.TXT" must still yield the title
                  ' "twice", as the next assertion requires.
                  For Each name As String In {"a.TXT", "b.txt", "twice.txt.TXT", "c.jpg", "D.JPG", "sub\e.MP3", "sub\f.mp3", "g.Pdf"}
                      MakeFile("mixed\" & name)
                  Next
                  Dialog = main.FBD1
                  main.FBD1.SelectedPath = Home & "/mixed"

                  ' All types added: each file once, under an ID of its own after the existing ones.
                  blnResetMode = False
                  main.btnFResist.PerformClick()
                  Assert.Equal({"a", "b", "c", "D", "e", "f", "g", "twice"}, Query("SELECT タイトル FROM mypc_data WHERE ID > 6 ORDER BY タイトル"))
                  ' Ten IDs: the two seeded ones and 7 to 14 for the eight new files.
                  Assert.Equal({"5", "6", "7", "8", "9", "10", "11", "12", "13", "14"}, Query("SELECT ID FROM mypc_data ORDER BY ID"))

                  ' One type reset, written in lower case: that type's records are replaced.
                  blnImportMode = False
                  blnResetMode = True
                  ' The lower-case type matches the TXT records and the files .TXT and .txt, while
                  ' the records are stored under "TXT".
                  strImportType = "txt"
                  main.btnFResist.PerformClick()
                  Assert.Equal({"a", "b", "twice"}, Query("SELECT タイトル FROM mypc_data WHERE タイプ = 'TXT' ORDER BY タイトル"))
                  ' Nine rows: the four TXT records (older, a, b, twice) are deleted and three are
                  ' stored again, so 10 - 4 + 3 = 9.
                  Assert.Equal(9, Query("SELECT ID FROM mypc_data").Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub WithFavouritesOnTheProfilesFavoritesAreStoredBesideTheFolder()
        Dim favorites As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Favorites")
        Directory.CreateDirectory(Path.Combine(favorites, "sub"))
        ' The second shortcut sits in a sub-folder, so finding it shows favourites are searched in
        ' depth.
        File.WriteAllText(Path.Combine(favorites, "News.url"), "[InternetShortcut]" & vbCrLf & "URL=http://news.example.invalid/" & vbCrLf)
        File.WriteAllText(Path.Combine(favorites, "sub", "Docs.url"), "[InternetShortcut]" & vbCrLf & "URL=http://docs.example.invalid/" & vbCrLf)
        Try
            RunUI(Sub()
                      Dim main As frmMain = StartProgram()
                      ' Runs when the setup form is shown, so OK stores blnFavorite through the
                      ' form itself.
                      OnDialog = Sub(form)
                                     CType(form, frmSetup).chkFavorite.Checked = True
                                     CType(form, frmSetup).btnOK.PerformClick()
                                 End Sub
                      main.btnSetup.PerformClick()
                      MakeFile("files\report.PDF")
                      Dialog = main.FBD1
                      main.FBD1.SelectedPath = Home & "/files"
                      main.btnFResist.PerformClick()
                      ' The URL= line becomes the file name and the shortcut's name without ".url"
                      ' the title, under the type FAV.
                      Assert.Equal({"Docs|http://docs.example.invalid/", "News|http://news.example.invalid/"}, Query("SELECT タイトル || '|' || ファイル名 FROM mypc_data WHERE タイプ = 'FAV' ORDER BY タイトル"))
                      Assert.Equal({"report"}, Query("SELECT タイトル FROM mypc_data WHERE タイプ = 'PDF'"))
                      ' Again, after a reset: the favourites, deleted with the rest, are stored again.
                      blnResetMode = True
                      main.btnFResist.PerformClick()
                      ' Three rows, not five: the reset deleted the favourites and stored each
                      ' once again.
                      Assert.Equal({"Docs", "News", "report"}, Query("SELECT タイトル FROM mypc_data ORDER BY タイトル"))
                  End Sub)
        Finally
            ' Removes the folder and all it holds whether or not the assertions passed.
            Directory.Delete(favorites, True)
        End Try
    End Sub

End Class
