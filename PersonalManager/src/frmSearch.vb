' Builds a search condition for one grid column and passes it to frmMain.SearchRecords, then
' closes. The shared intSelectedColumn chooses the column, both for the SQL fragment in
' btnOK_Click and for the IME mode set on load. Pressing Enter in the text box runs the same path
' as the OK button.
Option Strict On
Option Explicit On

Public Class frmSearch

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strSearchSelection As String
        Dim strSearchText As String
        strSearchSelection = ""
        ' Doubles single quotes so the text stays inside the LIKE literal.
        strSearchText = Replace(txtSearch.Text, "'", "''")
        Select Case intSelectedColumn
            Case 0
                ' ID is compared as a number through Val, so "12abc" becomes 12 and "abc" becomes
                ' 0.
                strSearchSelection = " AND (ID =" & CStr(Val(txtSearch.Text)) & ")"
            Case 1
                strSearchSelection = " AND (タイトル LIKE '%" & strSearchText & "%')"
            Case 2
                strSearchSelection = " AND (タイプ LIKE '%" & strSearchText & "%')"
            Case 3
                strSearchSelection = " AND (ファイル名 LIKE '%" & strSearchText & "%')"
            Case 4
                strSearchSelection = " AND (登録者 LIKE '%" & strSearchText & "%')"
            Case 5
                strSearchSelection = " AND (作成日 LIKE '%" & strSearchText & "%')"
            Case 6
                strSearchSelection = " AND (登録日 LIKE '%" & strSearchText & "%')"
            Case 7
                strSearchSelection = " AND (説明 LIKE '%" & strSearchText & "%')"
        End Select
        frmMain.SearchRecords(strSearchSelection)
        Me.Close()
    End Sub

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Columns 1, 4 and 7 switch the IME on; the other columns switch it off.
        Select Case intSelectedColumn
            Case 0
                txtSearch.ImeMode = Windows.Forms.ImeMode.Off
            Case 1
                txtSearch.ImeMode = Windows.Forms.ImeMode.On
            Case 2
                txtSearch.ImeMode = Windows.Forms.ImeMode.Off
            Case 3
                txtSearch.ImeMode = Windows.Forms.ImeMode.Off
            Case 4
                txtSearch.ImeMode = Windows.Forms.ImeMode.On
            Case 5
                txtSearch.ImeMode = Windows.Forms.ImeMode.Off
            Case 6
                txtSearch.ImeMode = Windows.Forms.ImeMode.Off
            Case 7
                txtSearch.ImeMode = Windows.Forms.ImeMode.On
        End Select
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The OK handler ignores its arguments, so passing Nothing is enough.
            btnOK_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmSearch_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Runs on every repaint, so the text box takes focus back each time the form redraws.
        txtSearch.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("OK")
    End Sub
End Class
