<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSkyFolder = New System.Windows.Forms.TextBox
        Me.chkNinsho = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtWebExt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMPExt = New System.Windows.Forms.TextBox
        Me.rdoImportAll = New System.Windows.Forms.RadioButton
        Me.rdoImportType = New System.Windows.Forms.RadioButton
        Me.txtImportType = New System.Windows.Forms.TextBox
        Me.chkReset = New System.Windows.Forms.CheckBox
        Me.chkSvMode = New System.Windows.Forms.CheckBox
        Me.chkFavorite = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SkyDriveフォルダ"
        '
        'txtSkyFolder
        '
        Me.txtSkyFolder.Location = New System.Drawing.Point(150, 12)
        Me.txtSkyFolder.Name = "txtSkyFolder"
        Me.txtSkyFolder.Size = New System.Drawing.Size(230, 19)
        Me.txtSkyFolder.TabIndex = 1
        '
        'chkNinsho
        '
        Me.chkNinsho.Location = New System.Drawing.Point(12, 38)
        Me.chkNinsho.Name = "chkNinsho"
        Me.chkNinsho.AutoSize = True
        Me.chkNinsho.TabIndex = 2
        Me.chkNinsho.Text = "フォルダを共有せず、認証して使用する"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ユーザー名"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(150, 64)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(230, 19)
        Me.txtUserName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.AutoSize = True
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "パスワード"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(150, 90)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(230, 19)
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.AutoSize = True
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "データベース"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(150, 116)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(230, 19)
        Me.txtDBName.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.AutoSize = True
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Webﾌｧｲﾙﾀｲﾌﾟ"
        '
        'txtWebExt
        '
        Me.txtWebExt.Location = New System.Drawing.Point(150, 142)
        Me.txtWebExt.Name = "txtWebExt"
        Me.txtWebExt.Size = New System.Drawing.Size(230, 19)
        Me.txtWebExt.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.AutoSize = True
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Media Playerﾌｧｲﾙﾀｲﾌﾟ"
        '
        'txtMPExt
        '
        Me.txtMPExt.Location = New System.Drawing.Point(150, 168)
        Me.txtMPExt.Name = "txtMPExt"
        Me.txtMPExt.Size = New System.Drawing.Size(230, 19)
        Me.txtMPExt.TabIndex = 12
        '
        'rdoImportAll
        '
        Me.rdoImportAll.Location = New System.Drawing.Point(12, 194)
        Me.rdoImportAll.Name = "rdoImportAll"
        Me.rdoImportAll.AutoSize = True
        Me.rdoImportAll.TabIndex = 13
        Me.rdoImportAll.Text = "全ﾌｧｲﾙﾀｲﾌﾟを一括登録する"
        '
        'rdoImportType
        '
        Me.rdoImportType.Location = New System.Drawing.Point(12, 220)
        Me.rdoImportType.Name = "rdoImportType"
        Me.rdoImportType.AutoSize = True
        Me.rdoImportType.TabIndex = 14
        Me.rdoImportType.Text = "次のﾌｧｲﾙﾀｲﾌﾟを一括登録する"
        '
        'txtImportType
        '
        Me.txtImportType.Location = New System.Drawing.Point(150, 246)
        Me.txtImportType.Name = "txtImportType"
        Me.txtImportType.Size = New System.Drawing.Size(230, 19)
        Me.txtImportType.TabIndex = 15
        '
        'chkReset
        '
        Me.chkReset.Location = New System.Drawing.Point(12, 272)
        Me.chkReset.Name = "chkReset"
        Me.chkReset.AutoSize = True
        Me.chkReset.TabIndex = 16
        Me.chkReset.Text = "一括登録の前にﾃﾞｰﾀを初期化する"
        '
        'chkSvMode
        '
        Me.chkSvMode.Location = New System.Drawing.Point(12, 298)
        Me.chkSvMode.Name = "chkSvMode"
        Me.chkSvMode.AutoSize = True
        Me.chkSvMode.TabIndex = 17
        Me.chkSvMode.Text = "ﾌｧｲﾙのﾘﾝｸ先（FullPath/URL)をDB登録する。"
        '
        'chkFavorite
        '
        Me.chkFavorite.Location = New System.Drawing.Point(12, 324)
        Me.chkFavorite.Name = "chkFavorite"
        Me.chkFavorite.AutoSize = True
        Me.chkFavorite.TabIndex = 18
        Me.chkFavorite.Text = "お気に入りを登録する"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(224, 356)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(305, 356)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetup
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(394, 391)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSkyFolder)
        Me.Controls.Add(Me.chkNinsho)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtWebExt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtMPExt)
        Me.Controls.Add(Me.rdoImportAll)
        Me.Controls.Add(Me.rdoImportType)
        Me.Controls.Add(Me.txtImportType)
        Me.Controls.Add(Me.chkReset)
        Me.Controls.Add(Me.chkSvMode)
        Me.Controls.Add(Me.chkFavorite)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " 　PCM環境設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSkyFolder As System.Windows.Forms.TextBox
    Friend WithEvents chkNinsho As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWebExt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMPExt As System.Windows.Forms.TextBox
    Friend WithEvents rdoImportAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdoImportType As System.Windows.Forms.RadioButton
    Friend WithEvents txtImportType As System.Windows.Forms.TextBox
    Friend WithEvents chkReset As System.Windows.Forms.CheckBox
    Friend WithEvents chkSvMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkFavorite As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
