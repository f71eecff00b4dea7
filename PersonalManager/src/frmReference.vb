' Lists stored items in the DView1 grid and opens the selected one in frmWeb2, through the Display
' button or a double-click on a row. ShowContents reads title and file name from the current row
' into the shared strTarget* variables and then shows frmWeb2 or asks it to reload. Selecting a
' row of type WMA or MP3 shows chkRepeat and starts frmWeb2's Timer2, and any other row hides it
' and stops the timer. Every handler swallows its exceptions, so an empty grid or missing columns
' leave the form silently unchanged.
Option Strict On
Option Explicit On

Public Class frmReference

    Private Sub btnDisp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisp.Click
        ShowContents()
    End Sub
    ''' <summary>
    ''' Cell 1 holds the title and cell 2 the file name; if no row is current, the exception is
    ''' caught and nothing opens.
    ''' </summary>
    Private Sub ShowContents()
        Try
            Dim intCurrRowIdx As Integer
            intCurrRowIdx = DView1.CurrentRow.Index
            strTargetTitle = Trim(CType(DView1.Rows(intCurrRowIdx).Cells(1).Value, String))
            strTargetFile = CType(DView1.Rows(intCurrRowIdx).Cells(2).Value, String)
            ' Keeps the text after the last dot: for "song.mp3", Len is 8 and InStrRev gives 5, so
            ' Right takes 3 characters, "mp3". With no dot InStrRev gives 0 and the whole name is
            ' kept. This overwrites the upper-case type that SelectionChanged read from cell 0.
            strTargetType = Microsoft.VisualBasic.Right(strTargetFile, Len(strTargetFile) - InStrRev(strTargetFile, "."))

            ' A hidden frmWeb2 loads through Show; a visible one is told to reload from the new
            ' strTarget* values.
            If frmWeb2.Visible = False Then
                frmWeb2.Show()
            Else
                frmWeb2.ShowContents()
            End If
            If frmWeb2.WindowState = FormWindowState.Minimized Then
                frmWeb2.WindowState = FormWindowState.Normal
            End If
            ' Puts focus back on this list after frmWeb2 has been shown or restored.
            Me.Focus()
        Catch
        End Try
    End Sub
    Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
        ' Stops the timer that SelectionChanged starts for audio rows before this form closes.
        frmWeb2.Timer2.Enabled = False
        Me.Close()
    End Sub
    Private Sub DView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DView1.KeyDown
        '何もしない
    End Sub
    Private Sub DView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DView1.MouseDoubleClick
        ShowContents()
    End Sub
    Private Sub frmReference_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DView1.RowsDefaultCellStyle.BackColor = Color.Silver
            DView1.AlternatingRowsDefaultCellStyle.BackColor = Color.White
            DView1.AllowUserToResizeRows = False

            DView1.EnableHeadersVisualStyles = False
            DView1.ColumnHeadersDefaultCellStyle.BackColor = Color.Blue
            DView1.ColumnHeadersDefaultCellStyle.ForeColor = Color.White

            DView1.RowHeadersDefaultCellStyle.BackColor = Color.DimGray
            DView1.RowHeadersDefaultCellStyle.ForeColor = Color.White

            DView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Assumes at least six columns; with fewer, the exception stops the rest of the
            ' styling.
            DView1.Columns(0).Width = 60
            DView1.RowHeadersWidth = 50
            DView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers every row header from 1 on each row state change, so rows 0, 1 and 2 show "1", "2"
    ''' and "3".
    ''' </summary>
    Private Sub DView1_RowStateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowStateChangedEventArgs) Handles DView1.RowStateChanged
        Try
            Dim i As Integer
            For i = 0 To DView1.Rows.Count - 1
                DView1.Rows(i).HeaderCell.Value = (i + 1).ToString()
            Next i
        Catch
        End Try
    End Sub

    Private Sub DView1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DView1.SelectionChanged
        Try
            Dim intCurrRowIdx As Integer
            intCurrRowIdx = DView1.CurrentRow.Index
            ' Cell 0 holds the type, and the match is exact and case-sensitive, so "mp3" counts as
            ' non-audio.
            strTargetType = CType(DView1.Rows(intCurrRowIdx).Cells(0).Value, String)
            If strTargetType = "WMA" Or _
                strTargetType = "MP3" Then
                chkRepeat.Visible = True
                frmWeb2.Timer2.Enabled = True
            Else
                chkRepeat.Visible = False
                frmWeb2.Timer2.Enabled = False
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Only re-checks whether chkRepeat should be visible, and leaves Timer2 as it is.
    ''' </summary>
    Private Sub chkRepeat_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeat.CheckStateChanged
        Try
            Dim intCurrRowIdx As Integer
            intCurrRowIdx = DView1.CurrentRow.Index
            strTargetType = CType(DView1.Rows(intCurrRowIdx).Cells(0).Value, String)
            If strTargetType = "WMA" Or _
                strTargetType = "MP3" Then
                chkRepeat.Visible = True
            Else
                chkRepeat.Visible = False
            End If
        Catch
        End Try
    End Sub
End Class
