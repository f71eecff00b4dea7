<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWeb
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Mono ends a ShowDialog only on a close that goes through: a dialog disposed while shown
        ' keeps it running and its owner disabled. Shown as a dialog, the viewer is closed here
        ' and disposed by ShowDialog once that has returned.
        If disposing AndAlso Modal Then
            RemoveHandler FormClosing, AddressOf frmWeb_FormClosing
            Close()
            Return
        End If
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeb))
        Me.lblTitleName = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblMsg = New System.Windows.Forms.Label
        Me.cmbBookMark = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnBookMark = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnRev = New System.Windows.Forms.Button
        Me.btnFast = New System.Windows.Forms.Button
        Me.btnPrev = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.pbxBack = New System.Windows.Forms.PictureBox
        Me.pbxForward = New System.Windows.Forms.PictureBox
        Me.pbxGo = New System.Windows.Forms.PictureBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.Web1 = New System.Windows.Forms.WebBrowser
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkImgFix = New System.Windows.Forms.CheckBox
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblZoom = New System.Windows.Forms.Label
        Me.UpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.WMP1 = New AxWMPLib.AxWindowsMediaPlayer
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.pbxBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxForward, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxGo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WMP1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitleName
        '
        Me.lblTitleName.AutoSize = True
        Me.lblTitleName.BackColor = System.Drawing.Color.Transparent
        Me.lblTitleName.ForeColor = System.Drawing.Color.White
        Me.lblTitleName.Location = New System.Drawing.Point(16, 52)
        Me.lblTitleName.Name = "lblTitleName"
        Me.lblTitleName.Size = New System.Drawing.Size(0, 12)
        Me.lblTitleName.TabIndex = 17
        '
        'txtAddress
        '
        Me.txtAddress.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(84, 27)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(176, 20)
        Me.txtAddress.TabIndex = 3
        Me.txtAddress.Text = "http://"
        Me.txtAddress.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Blue
        Me.lblMsg.Location = New System.Drawing.Point(185, 21)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(0, 13)
        Me.lblMsg.TabIndex = 16
        '
        'cmbBookMark
        '
        Me.cmbBookMark.FormattingEnabled = True
        Me.cmbBookMark.Location = New System.Drawing.Point(84, 27)
        Me.cmbBookMark.Name = "cmbBookMark"
        Me.cmbBookMark.Size = New System.Drawing.Size(54, 20)
        Me.cmbBookMark.TabIndex = 2
        Me.cmbBookMark.Text = "追加"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'btnBookMark
        '
        Me.btnBookMark.BackColor = System.Drawing.Color.White
        Me.btnBookMark.BackgroundImage = CType(resources.GetObject("btnBookMark.BackgroundImage"), System.Drawing.Image)
        Me.btnBookMark.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBookMark.ForeColor = System.Drawing.Color.White
        Me.btnBookMark.Location = New System.Drawing.Point(9, 26)
        Me.btnBookMark.Name = "btnBookMark"
        Me.btnBookMark.Size = New System.Drawing.Size(69, 22)
        Me.btnBookMark.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnBookMark, "お気に入りページを保存します")
        Me.btnBookMark.UseVisualStyleBackColor = False
        Me.btnBookMark.Visible = False
        '
        'btnRev
        '
        Me.btnRev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRev.BackColor = System.Drawing.Color.White
        Me.btnRev.BackgroundImage = CType(resources.GetObject("btnRev.BackgroundImage"), System.Drawing.Image)
        Me.btnRev.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRev.ForeColor = System.Drawing.Color.White
        Me.btnRev.Location = New System.Drawing.Point(405, 26)
        Me.btnRev.Name = "btnRev"
        Me.btnRev.Size = New System.Drawing.Size(72, 22)
        Me.btnRev.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnRev, "１０行前に戻ります")
        Me.btnRev.UseVisualStyleBackColor = False
        Me.btnRev.Visible = False
        '
        'btnFast
        '
        Me.btnFast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFast.BackColor = System.Drawing.Color.White
        Me.btnFast.BackgroundImage = CType(resources.GetObject("btnFast.BackgroundImage"), System.Drawing.Image)
        Me.btnFast.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFast.ForeColor = System.Drawing.Color.White
        Me.btnFast.Location = New System.Drawing.Point(630, 26)
        Me.btnFast.Name = "btnFast"
        Me.btnFast.Size = New System.Drawing.Size(72, 22)
        Me.btnFast.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnFast, "１０行先にｼﾞｬﾝﾌﾟします")
        Me.btnFast.UseVisualStyleBackColor = False
        Me.btnFast.Visible = False
        '
        'btnPrev
        '
        Me.btnPrev.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrev.BackColor = System.Drawing.Color.White
        Me.btnPrev.BackgroundImage = CType(resources.GetObject("btnPrev.BackgroundImage"), System.Drawing.Image)
        Me.btnPrev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPrev.ForeColor = System.Drawing.Color.White
        Me.btnPrev.Location = New System.Drawing.Point(480, 26)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(72, 22)
        Me.btnPrev.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnPrev, "前の行へ戻ります")
        Me.btnPrev.UseVisualStyleBackColor = False
        Me.btnPrev.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.Color.White
        Me.btnNext.BackgroundImage = CType(resources.GetObject("btnNext.BackgroundImage"), System.Drawing.Image)
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Location = New System.Drawing.Point(555, 26)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(72, 22)
        Me.btnNext.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnNext, "次の行へ移ります")
        Me.btnNext.UseVisualStyleBackColor = False
        Me.btnNext.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.White
        Me.btnClose.BackgroundImage = CType(resources.GetObject("btnClose.BackgroundImage"), System.Drawing.Image)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Enabled = False
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(709, 26)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 22)
        Me.btnClose.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnClose, "画面を閉じます")
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbxBack
        '
        Me.pbxBack.BackColor = System.Drawing.Color.Transparent
        Me.pbxBack.Image = CType(resources.GetObject("pbxBack.Image"), System.Drawing.Image)
        Me.pbxBack.Location = New System.Drawing.Point(305, 17)
        Me.pbxBack.Name = "pbxBack"
        Me.pbxBack.Size = New System.Drawing.Size(35, 35)
        Me.pbxBack.TabIndex = 19
        Me.pbxBack.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxBack, "Webブラウザ（「戻る」）")
        '
        'pbxForward
        '
        Me.pbxForward.BackColor = System.Drawing.Color.Transparent
        Me.pbxForward.Image = CType(resources.GetObject("pbxForward.Image"), System.Drawing.Image)
        Me.pbxForward.Location = New System.Drawing.Point(340, 17)
        Me.pbxForward.Name = "pbxForward"
        Me.pbxForward.Size = New System.Drawing.Size(35, 35)
        Me.pbxForward.TabIndex = 20
        Me.pbxForward.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxForward, "Webブラウザ(「進む」)")
        '
        'pbxGo
        '
        Me.pbxGo.BackColor = System.Drawing.Color.Transparent
        Me.pbxGo.Image = CType(resources.GetObject("pbxGo.Image"), System.Drawing.Image)
        Me.pbxGo.Location = New System.Drawing.Point(271, 17)
        Me.pbxGo.Name = "pbxGo"
        Me.pbxGo.Size = New System.Drawing.Size(35, 35)
        Me.pbxGo.TabIndex = 21
        Me.pbxGo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbxGo, "Webブラウザ（「移動」）")
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.White
        Me.btnSave.BackgroundImage = CType(resources.GetObject("btnSave.BackgroundImage"), System.Drawing.Image)
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(262, 26)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 22)
        Me.btnSave.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnSave, "好きなサイズで画像を保存します")
        Me.btnSave.UseVisualStyleBackColor = False
        Me.btnSave.Visible = False
        '
        'Web1
        '
        Me.Web1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Web1.Location = New System.Drawing.Point(7, 10)
        Me.Web1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Web1.Name = "Web1"
        Me.Web1.Size = New System.Drawing.Size(800, 604)
        Me.Web1.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.btnSave)
        Me.GroupBox1.Controls.Add(Me.txtAddress)
        Me.GroupBox1.Controls.Add(Me.ChkImgFix)
        Me.GroupBox1.Controls.Add(Me.pbxGo)
        Me.GroupBox1.Controls.Add(Me.pbxForward)
        Me.GroupBox1.Controls.Add(Me.pbxBack)
        Me.GroupBox1.Controls.Add(Me.lblTitleName)
        Me.GroupBox1.Controls.Add(Me.lblMsg)
        Me.GroupBox1.Controls.Add(Me.cmbBookMark)
        Me.GroupBox1.Controls.Add(Me.btnBookMark)
        Me.GroupBox1.Controls.Add(Me.btnRev)
        Me.GroupBox1.Controls.Add(Me.btnFast)
        Me.GroupBox1.Controls.Add(Me.btnPrev)
        Me.GroupBox1.Controls.Add(Me.btnNext)
        Me.GroupBox1.Controls.Add(Me.lblPercent)
        Me.GroupBox1.Controls.Add(Me.lblZoom)
        Me.GroupBox1.Controls.Add(Me.UpDown1)
        Me.GroupBox1.Controls.Add(Me.btnClose)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 611)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(800, 70)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'ChkImgFix
        '
        Me.ChkImgFix.AutoSize = True
        Me.ChkImgFix.BackColor = System.Drawing.Color.Transparent
        Me.ChkImgFix.ForeColor = System.Drawing.Color.White
        Me.ChkImgFix.Location = New System.Drawing.Point(158, 29)
        Me.ChkImgFix.Name = "ChkImgFix"
        Me.ChkImgFix.Size = New System.Drawing.Size(100, 16)
        Me.ChkImgFix.TabIndex = 22
        Me.ChkImgFix.Text = "100% 固定表示"
        Me.ChkImgFix.UseVisualStyleBackColor = False
        Me.ChkImgFix.Visible = False
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.BackColor = System.Drawing.Color.Transparent
        Me.lblPercent.ForeColor = System.Drawing.Color.White
        Me.lblPercent.Location = New System.Drawing.Point(141, 31)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(11, 12)
        Me.lblPercent.TabIndex = 5
        Me.lblPercent.Text = "%"
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.BackColor = System.Drawing.Color.Transparent
        Me.lblZoom.ForeColor = System.Drawing.Color.White
        Me.lblZoom.Location = New System.Drawing.Point(19, 31)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(59, 12)
        Me.lblZoom.TabIndex = 1
        Me.lblZoom.Text = "拡大・縮小"
        '
        'UpDown1
        '
        Me.UpDown1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpDown1.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDown1.Location = New System.Drawing.Point(84, 27)
        Me.UpDown1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.UpDown1.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.UpDown1.Name = "UpDown1"
        Me.UpDown1.Size = New System.Drawing.Size(54, 20)
        Me.UpDown1.TabIndex = 3
        Me.UpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.UpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'WMP1
        '
        Me.WMP1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WMP1.Enabled = True
        Me.WMP1.Location = New System.Drawing.Point(7, 10)
        Me.WMP1.Name = "WMP1"
        Me.WMP1.OcxState = CType(resources.GetObject("WMP1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WMP1.Size = New System.Drawing.Size(800, 604)
        Me.WMP1.TabIndex = 4
        Me.WMP1.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 5000
        '
        'SFD1
        '
        Me.SFD1.DefaultExt = "JPG"
        Me.SFD1.Filter = "画像ファイル|*.JPG;*.JPEG;*.PNG|すべてのファイル|*.*"
        '
        'frmWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(815, 690)
        Me.Controls.Add(Me.WMP1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Web1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmWeb"
        Me.Text = "　Contents Viewer(表示/再生)"
        CType(Me.pbxBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxForward, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxGo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WMP1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitleName As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents cmbBookMark As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnBookMark As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnRev As System.Windows.Forms.Button
    Friend WithEvents btnFast As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Web1 As System.Windows.Forms.WebBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents WMP1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents pbxForward As System.Windows.Forms.PictureBox
    Friend WithEvents pbxBack As System.Windows.Forms.PictureBox
    Friend WithEvents pbxGo As System.Windows.Forms.PictureBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents ChkImgFix As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents SFD1 As System.Windows.Forms.SaveFileDialog
End Class
