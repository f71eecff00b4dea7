Imports System.Diagnostics

Public Class ExitTests

    <Fact>
    Public Sub ExitSavesTheWindowAndListRemovesContentsAndCompactsTheDatabase()
        ' btnEnd ends the process, so the program runs in a process of its own: the runner with
        ' the test below, My Documents being a new folder.
        Dim dataHome As String = Path.Combine(Path.GetTempPath(), "pm-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dataHome)
        Dim start As New ProcessStartInfo("mono", "--debug xunit.console.exe PersonalManager.Tests.dll -noshadow -trait Process=Own") With {
            .UseShellExecute = False, .WorkingDirectory = GetAppPath()}
        start.EnvironmentVariables("HOME") = dataHome
        start.EnvironmentVariables("PM_EXIT_HOME") = dataHome
        Using program As Process = Process.Start(start)
            Assert.True(program.WaitForExit(120000))
        End Using

        Dim lines() As String = File.ReadAllLines(Path.Combine(dataHome, "PCmanager", "MCM.ini"))
        Assert.StartsWith("700,", lines(7))
        Assert.Equal("40,222,60,170,100,70,70,120", lines(13))
        Assert.False(Directory.Exists(Path.Combine(GetAppPath(), "Contents")))
        strDBName = dataHome & "\PCmanager\pcmanage.mdb"
        Assert.Equal({"kept", "kept too"}, Query("SELECT タイトル FROM mypc_data ORDER BY ID"))
        ' The 2 MB of the deleted record are gone from the file.
        Assert.True(New FileInfo(Path.Combine(dataHome, "PCmanager", "pcmanage.mdb")).Length < 500000)
        Assert.False(File.Exists(Path.Combine(dataHome, "PCmanager", "Compact.mdb")))
    End Sub

    ' Started only by the test above (tests/run leaves out this trait): it ends its process.
    <Fact, Trait("Process", "Own")>
    Public Sub ExitInAProcessOfItsOwn()
        If Environment.GetEnvironmentVariable("PM_EXIT_HOME") Is Nothing Then Return
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Insert(1, "kept", "TXT", "\x\kept.txt")
                  Insert(2, "kept too", "TXT", "\x\kept too.txt")
                  Query("INSERT INTO mypc_data (ID, Datum) VALUES (3, zeroblob(2000000))")
                  Query("DELETE FROM mypc_data WHERE ID = 3")
                  main.btnClear.PerformClick()
                  main.Width = 700
                  main.GView1.Columns(1).Width = 222
                  Directory.CreateDirectory(Path.Combine(GetAppPath(), "Contents"))
                  File.WriteAllText(Path.Combine(GetAppPath(), "Contents", "shown.txt"), "shown")
                  main.btnEnd.PerformClick()
              End Sub, Environment.GetEnvironmentVariable("PM_EXIT_HOME"))
    End Sub

End Class
