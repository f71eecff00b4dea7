Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Runs a test as the program runs: on a UI thread of its own (so My.Forms gives new forms), with
''' the program's folder of data in a new folder, and message boxes and file dialogs answered here.
''' </summary>
Friend Module Program

    Public Home As String
    ' What the next message boxes are answered; OK once it is empty.
    Public ReadOnly Answers As New Queue(Of MsgBoxResult)
    ' The file or folder dialog that the test expects next, and the file it picks in it.
    Public Dialog As CommonDialog
    Public DialogFile As String
    ' What the test does with the next other dialog that opens.
    Public OnDialog As Action(Of Form)
    ' The texts of the message boxes shown.
    Public ReadOnly Messages As New List(Of String)

    Public Sub RunUI(ByVal body As Action, Optional ByVal dataHome As String = Nothing)
        ' dataHome: the folder of an earlier start, whose data this start finds.
        Home = If(dataHome, NewHome())
        strMDBFolder = Home & "\PCmanager"
        strDBName = strMDBFolder & "\pcmanage.mdb"
        Answers.Clear()
        Dialog = Nothing
        OnDialog = Nothing
        DialogFailure = Nothing
        Messages.Clear()
        Dim failure As Exception = Nothing
        Dim thread As New Thread(
            Sub()
                Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick, AddressOf AnswerDialogs
                timer.Start()
                Try
                    body()
                Catch ex As Exception
                    failure = ex
                End Try
                timer.Stop()
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ' A dialog that never gives its owner back fails the test instead of holding the run.
        If Not thread.Join(TimeSpan.FromMinutes(1)) Then failure = New TimeoutException("The program did not return within a minute.")
        If failure Is Nothing Then failure = DialogFailure
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' A new folder for a start's My Documents.
    ''' </summary>
    Public Function NewHome() As String
        Dim dataHome As String = Path.Combine(Path.GetTempPath(), "pm-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dataHome)
        Return dataHome
    End Function

    ' A failure inside a dialog's action, which closes the dialog and fails the test.
    Private DialogFailure As Exception

    Private Sub RunAction(ByVal action As Action(Of Form), ByVal form As Form)
        Try
            action(form)
        Catch ex As Exception
            DialogFailure = ex
            form.Close()
        End Try
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    Dim field As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Messages.Add(CStr(field.GetValue(form)))
                    form.DialogResult = If(Answers.Count > 0, CType(Answers.Dequeue(), DialogResult), DialogResult.OK)
                    Exit For
                Case "DialogForm"
                    ' A file dialog gets the file in DialogFile, as if typed, and its open button; a
                    ' folder dialog keeps the folder the test gave it.
                    If TypeOf Dialog Is FileDialog Then
                        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(Dialog), ComboBox).Text = DialogFile
                        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(Dialog, New Object() {Nothing, EventArgs.Empty})
                    Else
                        form.DialogResult = DialogResult.OK
                    End If
                    Exit For
                Case Else
                    If form.Modal AndAlso OnDialog IsNot Nothing Then
                        Dim action As Action(Of Form) = OnDialog
                        OnDialog = Nothing
                        ' After this tick, so that the timer ticks on for the boxes the action opens.
                        form.BeginInvoke(New Action(Sub() RunAction(action, form)))
                        Exit For
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The file that the program's next file dialog picks, typed as Mono's dialog gives it ("/"
    ''' between folders). The dialog opens in the test's folder: in a folder of pictures (the
    ''' program's own holds Pcmanage.jpg) Mono's dialog draws thumbnails on a thread that holds a
    ''' lock while it waits for the form, and the dialog closing meanwhile waits for that lock.
    ''' </summary>
    Public Sub PickFile(ByVal fileDialog As FileDialog, ByVal file As String)
        Dialog = fileDialog
        DialogFile = file.Replace("\"c, "/"c)
        fileDialog.InitialDirectory = Home
    End Sub

    ''' <summary>
    ''' Starts the program: the main form, as My.Forms gives it, shown.
    ''' </summary>
    Public Function StartProgram() As frmMain
        Dim main As frmMain = Global.PersonalManager.My.MyProject.Forms.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' Runs a query on the program's database and gives the first column of each row.
    ''' </summary>
    Public Function Query(ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using cn As New SqliteConnection("Data Source=" & strDBName.Replace("\"c, "/"c))
            cn.Open()
            Using cm As New SqliteCommand(sql, cn), rd As SqliteDataReader = cm.ExecuteReader()
                While rd.Read()
                    rows.Add(Convert.ToString(rd(0)))
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' A file in the test's folder with the given text, named as Windows names it ("\" between
    ''' folders), which the program reads with MONO_IOMAP.
    ''' </summary>
    Public Function MakeFile(ByVal name As String, Optional ByVal text As String = "content") As String
        Dim file As String = Path.Combine(Home, name.Replace("\"c, "/"c))
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, text)
        Return Home.Replace("/"c, "\"c) & "\" & name
    End Function

    ''' <summary>
    ''' Stores a record in the program's database.
    ''' </summary>
    Public Sub Insert(ByVal id As Integer, ByVal title As String, ByVal type As String, ByVal file As String, Optional ByVal created As String = "2024/01/10")
        Using cn As New SqliteConnection("Data Source=" & strDBName.Replace("\"c, "/"c))
            cn.Open()
            Using cm As New SqliteCommand("INSERT INTO mypc_data (ID, タイトル, タイプ, ファイル名, 登録者, 作成日, 登録日, 説明) VALUES (?, ?, ?, ?, 'tester', ?, ?, '')", cn)
                cm.Parameters.Add(New SqliteParameter With {.Value = id})
                cm.Parameters.Add(New SqliteParameter With {.Value = title})
                cm.Parameters.Add(New SqliteParameter With {.Value = type})
                cm.Parameters.Add(New SqliteParameter With {.Value = file})
                cm.Parameters.Add(New SqliteParameter With {.Value = created})
                cm.Parameters.Add(New SqliteParameter With {.Value = created})
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Puts an xdg-open first on PATH that records what it was given, for Opened to read.
    ''' </summary>
    Public Sub RecordOpener()
        Dim tools As String = Path.Combine(Home, "tools")
        Directory.CreateDirectory(tools)
        File.WriteAllText(Path.Combine(tools, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & Home & "/opening' && mv '" & Home & "/opening' '" & Home & "/opened'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(tools, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", tools & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' What the opener of RecordOpener was last given, waiting for it a while; then forgotten.
    ''' </summary>
    Public Function Opened() As String
        Dim file As String = Path.Combine(Home, "opened")
        For i As Integer = 1 To 100
            If IO.File.Exists(file) Then Exit For
            Thread.Sleep(100)
        Next
        Dim text As String = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Return text
    End Function

    ''' <summary>
    ''' Calls a control's protected On... method, as the control does when the event comes.
    ''' </summary>
    Public Sub Raise(ByVal control As Object, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(control, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The titles that the main window's list shows.
    ''' </summary>
    Public Function ListedTitles(ByVal main As frmMain) As List(Of String)
        Dim titles As New List(Of String)
        For Each row As DataGridViewRow In main.GView1.Rows
            titles.Add(CStr(row.Cells(1).Value))
        Next
        Return titles
    End Function

End Module
