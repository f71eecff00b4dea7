Imports System.Reflection

Public Class TreeModeTests

    <Fact>
    Public Sub TheTreeModeCheckboxLiesInsideTheWindowInEitherMode()
        ' Each mode switch can move the checkbox, so its position is checked after every change,
        ' including the return to grid mode.
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' Started in grid mode, then switched to tree mode and back.
                  For Each treeMode As Boolean In {False, True, False}
                      main.chkDisp.Checked = treeMode
                      ' Lets pending layout and paint messages run so the checkbox has its final
                      ' position before it is measured.
                      Application.DoEvents()
                      ' The checkbox's own rectangle goes to screen coordinates and then into the
                      ' main window's client coordinates, so it compares directly with the client
                      ' area whatever containers it sits in.
                      Dim box As Drawing.Rectangle = main.RectangleToClient(main.chkDisp.RectangleToScreen(main.chkDisp.ClientRectangle))
                      Assert.True(main.ClientRectangle.Contains(box), treeMode & ": " & box.ToString() & " in " & main.ClientRectangle.ToString())
                  Next
              End Sub)
    End Sub

    <Fact>
    Public Sub TheTreeListsRenamesShowsAndFindsRecords()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim letter As String = MakeFile("t\letter.txt")
                  Dim paper As String = MakeFile("t\paper.pdf")
                  ' Two records of different types, so that each lands under its own type node in
                  ' the tree.
                  Insert(1, "letter", "TXT", letter)
                  Insert(2, "paper", "PDF", paper)
                  ' Clearing reloads the list so that the inserted rows are present before the
                  ' tree is built.
                  main.btnClear.PerformClick()
                  main.chkDisp.Checked = True

                  ' The records stand under their types.
                  Dim web As TreeNode = main.TreeView1.Nodes(0).Nodes(0)
                  ' The type nodes sit at fixed positions under the first branch; here "TXT" is
                  ' the eighth child, and the PDF record is read from the sixth.
                  Assert.Equal("TXT", web.Nodes(7).Text)
                  Dim record As TreeNode = web.Nodes(7).Nodes(0)
                  ' A record node's text starts with its ID in brackets, then "---;" and its
                  ' title.
                  Assert.StartsWith("[1]---;letter", record.Text)
                  Assert.StartsWith("[2]---;paper", web.Nodes(5).Nodes(0).Text)

                  ' Selecting a record shows it.
                  main.TreeView1.SelectedNode = record
                  ' The default form instance is the same viewer that the selection opened.
                  Dim viewer As frmWeb2 = Global.PersonalManager.My.MyProject.Forms.frmWeb2
                  Assert.True(viewer.Visible)
                  Assert.Equal(letter, strTargetFile)

                  ' The slideshow's step shows the list's next record, and after the last the first;
                  ' with repeat off, it takes no further step.
                  intSelectLine = 0
                  ' The timer handler is not public, so reflection fetches it and calls it
                  ' directly instead of waiting for the timer.
                  Dim slideshowStep As MethodInfo = GetType(frmWeb2).GetMethod("Timer3_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
                  slideshowStep.Invoke(viewer, New Object() {Nothing, EventArgs.Empty})
                  Assert.Equal(paper, strTargetFile)
                  slideshowStep.Invoke(viewer, New Object() {Nothing, EventArgs.Empty})
                  ' With two records, the second step wraps from "paper" back to "letter".
                  Assert.Equal(letter, strTargetFile)
                  Assert.False(viewer.Timer3.Enabled)
                  ' Selects the letter again so that the update applies to record 1.
                  main.TreeView1.SelectedNode = record

                  ' Renaming it.
                  main.txtUpTitle.Text = "renamed"
                  main.btnUpdate.PerformClick()
                  Assert.Equal({"renamed"}, Query("SELECT タイトル FROM mypc_data WHERE ID = 1"))
                  ' The rename shows up in both the database row and the existing node's text.
                  Assert.StartsWith("[1]---;renamed", record.Text)

                  ' The node search lists the matching records (not the type node "PDF"), and the
                  ' one chosen is shown.
                  Dim found As New List(Of String)
                  ' The handler runs against the search dialog: it collects the titles in the
                  ' second column, skipping the empty new row, then shows the first match and
                  ' closes.
                  OnDialog = Sub(form)
                                 Dim reference As frmReference = CType(form, frmReference)
                                 For Each row As DataGridViewRow In reference.DView1.Rows
                                     If Not row.IsNewRow Then found.Add(CStr(row.Cells(1).Value))
                                 Next
                                 reference.DView1.CurrentCell = reference.DView1.Rows(0).Cells(1)
                                 reference.btnDisp.PerformClick()
                                 reference.btnReturn.PerformClick()
                             End Sub
                  main.txtMItem1.Text = "pdf"
                  ' Pressing Enter in the search box starts the node search and opens the results
                  ' dialog.
                  Raise(main.txtMItem1, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                  Assert.Equal({"paper"}, found)
                  Assert.Equal(paper, strTargetFile)
              End Sub)
    End Sub

    <Fact>
    Public Sub RepeatPlaysTheFoundSongsInTurnAndAfterTheLastTheFirst()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  Dim first As String = MakeFile("s\song1.mp3")
                  Dim last As String = MakeFile("s\song2.mp3")
                  Insert(1, "song1", "MP3", first)
                  Insert(2, "song2", "MP3", last)
                  main.chkDisp.Checked = True
                  Dim viewer As frmWeb2 = Global.PersonalManager.My.MyProject.Forms.frmWeb2
                  Dim played As New List(Of String)
                  ' Starting from the first found song, repeat is switched on before stopping the
                  ' player so that each stop moves on to the next song.
                  OnDialog = Sub(form)
                                 Dim reference As frmReference = CType(form, frmReference)
                                 reference.DView1.CurrentCell = reference.DView1.Rows(0).Cells(1)
                                 reference.btnDisp.PerformClick()
                                 reference.chkRepeat.Checked = True
                                 ' Each song stopped, the player goes on to the next one.
                                 For i As Integer = 1 To 2
                                     viewer.WMP1.Ctlcontrols.stop()
                                     Dim playing As String = viewer.WMP1.URL
                                     ' Polls for up to 50 × 100 ms, about five seconds, until the
                                     ' player's URL changes, with message processing between
                                     ' polls.
                                     For wait As Integer = 1 To 50
                                         If viewer.WMP1.URL <> playing Then Exit For
                                         Threading.Thread.Sleep(100)
                                         Application.DoEvents()
                                     Next
                                     played.Add(viewer.WMP1.URL)
                                 Next
                                 reference.btnReturn.PerformClick()
                             End Sub
                  main.txtMItem1.Text = "song"
                  Raise(main.txtMItem1, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                  ' Song1 is playing first; stopping it moves to song2, and stopping song2 wraps
                  ' back to song1.
                  Assert.Equal({last, first}, played)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheMenuHandsTheMailAddressAndMyDocumentsToTheOpener()
        RunUI(Sub()
                  Dim main As frmMain = StartProgram()
                  ' Captures what the program hands to the system opener, so nothing is actually
                  ' launched.
                  RecordOpener()
                  main.chkDisp.Checked = True
                  ' The first menu item passes a mail address with a MAILTO prefix.
                  main.txtMItem2.PerformClick()
                  Assert.Equal("MAILTO:contact@mail.example", Opened())
                  main.txtMItem3.PerformClick()
                  ' The second menu item passes the path of the user's documents folder.
                  Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Opened())
              End Sub)
    End Sub

End Class
