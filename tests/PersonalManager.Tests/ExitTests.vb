Imports System.Diagnostics

Public Class ExitTests

    ' Runs the runner with the tests of trait Process=Own in a process of its own, My Documents
    ' being dataHome; the variable named, set to dataHome, is what makes one of them run.
    Private Shared Function RunOwnTest(ByVal variable As String, ByVal dataHome As String) As Boolean
        Dim start As New ProcessStartInfo("mono", "--debug xunit.console.exe PersonalManager.Tests.dll -noshadow -trait Process=Own") With {
            .UseShellExecute = False, .WorkingDirectory = GetAppPath()}
        start.EnvironmentVariables("HOME") = dataHome
        start.EnvironmentVariables(variable) = dataHome
        Using program As Process = Process.Start(start)
            Return program.WaitForExit(120000)
        End Using
    End Function

    <Fact>
    Public Sub ExitSavesTheWindowAndListRemovesContentsAndCompactsTheDatabase()
        ' btnEnd ends the process, so the program runs in a process of its own.
        Dim dataHome As String = NewHome()
        Assert.True(RunOwnTest("PM_EXIT_HOME", dataHome))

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

    <Fact>
    Public Sub ExitEndsTheProgramAlsoWhenItsSettingsFileIsGone()
        Dim dataHome As String = NewHome()
        Assert.True(RunOwnTest("PM_BARE_EXIT_HOME", dataHome))
        ' It started and lost its settings, and then ended in btnEnd, not returning from it.
        Assert.True(File.Exists(Path.Combine(dataHome, "PCmanager", "pcmanage.mdb")))
        Assert.False(File.Exists(Path.Combine(dataHome, "PCmanager", "MCM.ini")))
        Assert.False(File.Exists(Path.Combine(dataHome, "returned")))
    End Sub

    ' Started only by the test above: with MCM.ini deleted, the exit confirmed ends the process.
    <Fact, Trait("Process", "Own")>
    Public Sub ExitWithoutSettingsInAProcessOfItsOwn()
        Dim dataHome As String = Environment.GetEnvironmentVariable("PM_BARE_EXIT_HOME")
        If dataHome Is Nothing Then Return
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  File.Delete(Path.Combine(dataHome, "PCmanager", "MCM.ini"))
                  main.btnEnd.PerformClick()
                  File.WriteAllText(Path.Combine(dataHome, "returned"), "")
              End Sub, dataHome)
    End Sub

    <Fact>
    Public Sub ASecondCopyIsRefusedWhileTheFirstKeepsRunning()
        Dim dataHome As String = NewHome()
        ' The first copy, started as the README starts it.
        Dim start As New ProcessStartInfo("mono", "PersonalManager.exe") With {.UseShellExecute = False, .WorkingDirectory = GetAppPath()}
        start.EnvironmentVariables("HOME") = dataHome
        Using first As Process = Process.Start(start)
            Try
                For i As Integer = 1 To 300
                    If File.Exists(Path.Combine(dataHome, "PCmanager", "MCM.ini")) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.True(RunOwnTest("PM_SECOND_HOME", dataHome))
                Assert.Equal({"すでにプログラムが起動中です。"}, File.ReadAllLines(Path.Combine(dataHome, "messages")))
                Assert.False(first.HasExited)
            Finally
                first.Kill()
                first.WaitForExit()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AProcessThatOnlyNamesTheProgramsFileIsNoCopy()
        ' A wrapper (timeout, xvfb-run) names the program's file among its arguments, but is no Mono.
        Dim dataHome As String = NewHome()
        Using other As Process = Process.Start(New ProcessStartInfo("sh", "-c ""sleep 60"" PersonalManager.exe") With {.UseShellExecute = False})
            Try
                Assert.True(RunOwnTest("PM_SECOND_HOME", dataHome))
                ' It went on past the check to its settings; no message ended it.
                Assert.True(File.Exists(Path.Combine(dataHome, "PCmanager", "MCM.ini")))
                Assert.False(File.Exists(Path.Combine(dataHome, "messages")))
            Finally
                other.Kill()
                other.WaitForExit()
            End Try
        End Using
    End Sub

    ' Started only by the two tests above: a second start, which ends its process where refused.
    <Fact, Trait("Process", "Own")>
    Public Sub ASecondCopyInAProcessOfItsOwn()
        Dim dataHome As String = Environment.GetEnvironmentVariable("PM_SECOND_HOME")
        If dataHome Is Nothing Then Return
        ' The program ends the process with End: what it showed is written out as the process exits.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() File.WriteAllLines(Path.Combine(dataHome, "messages"), Messages)
        RunUI(Sub() StartProgram(), dataHome)
    End Sub

End Class
