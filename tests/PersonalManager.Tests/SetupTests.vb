''' <summary>
''' Opens the setup dialog with btnSetup and fills it through OnDialog, which RunUI's answering
''' timer runs once the modal frmSetup is open. The program's shared settings and MCM.ini are then
''' checked against what was entered. The first test starts twice on one folder, so the second start
''' must take the settings back from MCM.ini alone.
''' </summary>
Public Class SetupTests

    Private Shared Function Setup(ByVal form As Form) As frmSetup
        Return CType(form, frmSetup)
    End Function

    <Fact>
    Public Sub ASettingChangedWithOKIsSavedAndReadBackByANewStart()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' Set before the click, because btnSetup does not return while the dialog is
                  ' open.
                  OnDialog = Sub(form)
                                 Assert.Equal("PCManager", Setup(form).txtSkyFolder.Text)
                                 Setup(form).txtSkyFolder.Text = "MyDrive"
                                 Setup(form).txtWebExt.Text = "PDF,TXT"
                                 Setup(form).txtPassword.Text = "secret"
                                 Setup(form).btnOK.PerformClick()
                             End Sub
                  main.btnSetup.PerformClick()
              End Sub)
        Dim lines() As String = File.ReadAllLines(Path.Combine(Home, "PCmanager", "MCM.ini"))
        Assert.Equal("MyDrive", lines(0))
        Assert.NotEqual("secret", lines(4))
        Assert.Equal("PDF,TXT", lines(5))
        ' Emptied so the second start can only get them back by reading MCM.ini.
        strSkyFolder = ""
        strPassword = ""
        Dim firstHome As String = Home
        RunUI(Sub()
                  StartProgram()
                  Assert.Equal("MyDrive", strSkyFolder)
                  Assert.Equal("secret", strPassword)
                  ' "PDF,TXT" counts as 2 extensions.
                  Assert.Equal(2, intWebExtCnt)
              End Sub, firstHome)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheSettingsAsTheyWere()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim ini As String = Path.Combine(Home, "PCmanager", "MCM.ini")
                  Dim before As String = File.ReadAllText(ini)
                  OnDialog = Sub(form)
                                 Setup(form).txtSkyFolder.Text = "Other"
                                 Setup(form).chkSvMode.Checked = False
                                 Setup(form).btnCancel.PerformClick()
                             End Sub
                  main.btnSetup.PerformClick()
                  Assert.Equal(before, File.ReadAllText(ini))
                  ' The values the start gave are unchanged: folder "PCManager" and link-only mode
                  ' on.
                  Assert.Equal("PCManager", strSkyFolder)
                  Assert.True(blnSvMode)
              End Sub)
    End Sub

    <Fact>
    Public Sub WithLinkOnlyModeOffAFileIsStoredAndShownFromTheContentsFolder()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  OnDialog = Sub(form)
                                 Setup(form).chkSvMode.Checked = False
                                 Setup(form).btnOK.PerformClick()
                             End Sub
                  main.btnSetup.PerformClick()
                  Dim file As String = MakeFile("pics\stored.txt", "stored bytes")
                  PickFile(main.FD1, file)
                  main.btnRef.PerformClick()
                  main.btnResist.PerformClick()
                  ' Only the name is stored as ファイル名; the file's bytes go into Datum.
                  Assert.Equal({"stored.txt"}, Query("SELECT ファイル名 FROM mypc_data"))
                  Assert.Equal({"stored bytes"}, Query("SELECT CAST(Datum AS TEXT) FROM mypc_data"))
                  ' With the source gone, btnDisp can only show the bytes stored in the database.
                  IO.File.Delete(Path.Combine(Home, "pics", "stored.txt"))
                  main.btnDisp.PerformClick()
                  Dim extracted As String = Path.Combine(GetAppPath(), "Contents", "stored.txt")
                  Assert.Equal("stored bytes", IO.File.ReadAllText(extracted))
                  ' The shown file is named in backslash form, under Contents in the program's
                  ' folder.
                  Assert.Equal(GetAppPath() & "\Contents\stored.txt", strTargetFile)
                  Assert.True(Global.PersonalManager.My.MyProject.Forms.frmWeb.Visible)
                  ' Contents sits in the program's folder, which every test shares, so the copy is
                  ' removed.
                  IO.File.Delete(extracted)
              End Sub)
    End Sub

End Class
