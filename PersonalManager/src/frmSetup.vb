Option Compare Text

''' <summary>
''' The settings that MCM.ini holds. OK keeps and saves them; Cancel changes nothing.
''' </summary>
Public Class frmSetup

    ''' <summary>
    ''' Copies the shared settings into the controls; String.Join with a count shows only the first
    ''' intWebExtCnt entries, so a count of 2 over {"htm","html","mht"} shows "htm,html".
    ''' </summary>
    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSkyFolder.Text = strSkyFolder
        chkNinsho.Checked = blnNinsho
        txtUserName.Text = strUserName
        txtPassword.Text = strPassword
        txtDBName.Text = strDBName
        txtWebExt.Text = String.Join(",", strWebExt, 0, intWebExtCnt)
        txtMPExt.Text = String.Join(",", strMPExt, 0, intMPExtCnt)
        rdoImportAll.Checked = blnImportMode
        rdoImportType.Checked = Not blnImportMode
        txtImportType.Text = strImportType
        chkReset.Checked = blnResetMode
        chkSvMode.Checked = blnSvMode
        chkFavorite.Checked = blnFavorite
    End Sub

    ''' <summary>
    ''' The shared settings are written only here, so closing through Cancel leaves every one of
    ''' them as it was.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strWeb() As String = Split(txtWebExt.Text, ",")
        Dim strMP() As String = Split(txtMPExt.Text, ",")
        Dim strError As String

        strSkyFolder = txtSkyFolder.Text
        blnNinsho = chkNinsho.Checked
        strUserName = txtUserName.Text
        strPassword = txtPassword.Text
        strDBName = txtDBName.Text
        intWebExtCnt = strWeb.Length
        ' CopyTo overwrites only the first Length slots; older entries past the new count stay in
        ' the 100-slot array, hidden by the count, and a list of more than 100 items throws here.
        strWeb.CopyTo(strWebExt, 0)
        intMPExtCnt = strMP.Length
        strMP.CopyTo(strMPExt, 0)
        blnImportMode = rdoImportAll.Checked
        strImportType = txtImportType.Text
        blnResetMode = chkReset.Checked
        blnSvMode = chkSvMode.Checked
        blnFavorite = chkFavorite.Checked
        ' The database path goes in quoted, and the data layer takes the file from this Data
        ' Source key.
        strConn = ("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""" & strDBName & """;")

        strError = frmMain.SaveDBInfo()
        ' A non-empty result from SaveDBInfo is an error message; the list is refreshed and the
        ' form closed whether or not saving failed.
        If strError <> "" Then
            MsgBox(strError, MsgBoxStyle.Exclamation, " Personal Contents Manager")
        End If
        frmMain.DispDBList()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
