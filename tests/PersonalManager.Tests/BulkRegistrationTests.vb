Public Class BulkRegistrationTests

    <Fact>
    Public Sub AllTypesWithResetThenOneTypeAddedStoreEachFileOnce()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "old", "PDF", "\old\old.pdf")
                  Dim report As String = MakeFile("bulk\report.PDF")
                  Dim song As String = MakeFile("bulk\sub\song.MP3")
                  Dim today As String = Format(Now, "yyyy/MM/dd")

                  ' All types, after a reset.
                  Dialog = main.FBD1
                  main.FBD1.SelectedPath = Home.Replace("/"c, "\"c) & "\bulk"
                  main.btnFResist.PerformClick()
                  Assert.Contains("ﾌｧｲﾙ一括登録が完了しました。", Messages)
                  Assert.Equal({"MP3", "PDF"}, Query("SELECT タイプ FROM mypc_data ORDER BY タイプ"))
                  For Each registered As String In {report, song}
                      Dim stored As List(Of String) = Query("SELECT ファイル名 || '|' || タイトル || '|' || 作成日 || '|' || 登録日 FROM mypc_data WHERE ファイル名 LIKE '%" & Path.GetFileName(registered.Replace("\"c, "/"c)) & "'")
                      Assert.Single(stored)
                      Dim fields() As String = stored(0).Split("|"c)
                      ' The title is the file's name without its type.
                      Assert.EndsWith(Path.GetFileNameWithoutExtension(registered.Replace("\"c, "/"c)), fields(1))
                      Assert.Equal(Format(File.GetCreationTime(registered.Replace("\"c, "/"c)), "yyyy/MM/dd"), fields(2))
                      Assert.Equal(today, fields(3))
                  Next

                  ' One type added: only its files, the others stay.
                  MakeFile("more\new.MP3")
                  MakeFile("more\other.PDF")
                  blnImportMode = False
                  strImportType = "MP3"
                  blnResetMode = False
                  main.FBD1.SelectedPath = Home.Replace("/"c, "\"c) & "\more"
                  main.btnFResist.PerformClick()
                  Assert.Equal({"MP3", "MP3", "PDF"}, Query("SELECT タイプ FROM mypc_data ORDER BY タイプ"))
                  Assert.Equal(1, Query("SELECT ID FROM mypc_data WHERE ファイル名 LIKE '%new.MP3'").Count)
                  ' The list shows the type added.
                  Assert.Equal(2, main.GView1.RowCount)
              End Sub)
    End Sub

End Class
