Imports System.Reflection

''' <summary>
''' Checks rules the program keeps on registering, through its buttons or, where none leads there, a
''' private method called by reflection.
''' </summary>
Public Class RulesTests

    <Fact>
    Public Sub AFileOverTheSizeLimitIsRefused()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' Link-only mode off, the mode in which the file's own bytes go into the
                  ' database.
                  blnSvMode = False
                  Dim huge As String = MakeFile("big\huge.bin", "")
                  Using stream As New FileStream(Path.Combine(Home, "big", "huge.bin"), FileMode.Open)
                      ' One byte over 100,000,000, grown with SetLength rather than written.
                      stream.SetLength(100000001)
                  End Using
                  main.txtFilePath.Text = huge
                  main.txtTitle.Text = "huge"
                  main.btnResist.PerformClick()
                  Assert.Contains(Messages, Function(text) text.StartsWith("ファイルサイズが大きすぎます。"))
                  Assert.Empty(Query("SELECT ID FROM mypc_data"))
              End Sub)
    End Sub

    <Fact>
    Public Sub AFavouriteAlreadyStoredIsNotStoredAgainButOtherTypesAre()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' What the bulk registration stores each favourite and file with.
                  Dim save As MethodInfo = GetType(frmMain).GetMethod("SaveFileDB_No", BindingFlags.NonPublic Or BindingFlags.Instance)
                  ' Ids 1 and 2 store the same address as FAV, ids 3 and 4 as URL.
                  For id As Long = 1 To 4
                      Dim type As String = If(id <= 2, "FAV", "URL")
                      ' The call reports True even for the second FAV, which is not stored.
                      Assert.True(CBool(save.Invoke(main, New Object() {id, "http://example.invalid/", type, "site", "2024/01/01", "2024/01/02", "me"})))
                  Next
                  Assert.Equal({"FAV", "URL", "URL"}, Query("SELECT タイプ FROM mypc_data ORDER BY ID"))
              End Sub)
    End Sub

End Class
