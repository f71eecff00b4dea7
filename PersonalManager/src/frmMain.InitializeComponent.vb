Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DTP2 = New System.Windows.Forms.DateTimePicker
        Me.grpResist = New System.Windows.Forms.GroupBox
        Me.lblID = New System.Windows.Forms.Label
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtUpTitle = New System.Windows.Forms.TextBox
        Me.DTP1 = New System.Windows.Forms.DateTimePicker
        Me.btnFResist = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCreateUser = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnResist = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRef = New System.Windows.Forms.Button
        Me.txtFilePath = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.txtItem1 = New System.Windows.Forms.TextBox
        Me.lblCnt = New System.Windows.Forms.Label
        Me.chkRepeat = New System.Windows.Forms.CheckBox
        Me.FBD1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtitem2 = New System.Windows.Forms.TextBox
        Me.cmbSmode = New System.Windows.Forms.ComboBox
        Me.cmbSearchKey = New System.Windows.Forms.ComboBox
        Me.btnDisp = New System.Windows.Forms.Button
        Me.btnEnd = New System.Windows.Forms.Button
        Me.btnApp = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnSetup = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.UpDown1 = New System.Windows.Forms.NumericUpDown
        Me.TV1 = New ThumbViewerControl.ThumbViewer
        Me.CMS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.txtMItem1 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmbMItem1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.txtMItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.txtMItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.lblSecond = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblEscape = New System.Windows.Forms.Label
        Me.lblSearchKey = New System.Windows.Forms.Label
        Me.lblSearchMode = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblFromTo = New System.Windows.Forms.Label
        Me.GView1 = New System.Windows.Forms.DataGridView
        Me.FD1 = New System.Windows.Forms.OpenFileDialog
        Me.grpControl = New System.Windows.Forms.GroupBox
        Me.lblConSky = New System.Windows.Forms.Label
        Me.chkDisp = New System.Windows.Forms.CheckBox
        Me.btnWait = New System.Windows.Forms.Button
        Me.pbar1 = New System.Windows.Forms.ProgressBar
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.txtFirstMSG = New System.Windows.Forms.TextBox
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog
        Me.grpResist.SuspendLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS1.SuspendLayout()
        Me.grpSearch.SuspendLayout()
        CType(Me.GView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'DTP2
        '
        Me.DTP2.CustomFormat = ""
        Me.DTP2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP2.Location = New System.Drawing.Point(375, 67)
        Me.DTP2.Name = "DTP2"
        Me.DTP2.Size = New System.Drawing.Size(92, 19)
        Me.DTP2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.DTP2, "PCMﾃﾞｰﾀﾍﾞｰｽへの登録日です")
        '
        'grpResist
        '
        Me.grpResist.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpResist.BackColor = System.Drawing.Color.Gray
        Me.grpResist.BackgroundImage = CType(resources.GetObject("grpResist.BackgroundImage"), System.Drawing.Image)
        Me.grpResist.Controls.Add(Me.lblID)
        Me.grpResist.Controls.Add(Me.btnUpdate)
        Me.grpResist.Controls.Add(Me.lblTitle)
        Me.grpResist.Controls.Add(Me.Label8)
        Me.grpResist.Controls.Add(Me.DTP2)
        Me.grpResist.Controls.Add(Me.txtUpTitle)
        Me.grpResist.Controls.Add(Me.DTP1)
        Me.grpResist.Controls.Add(Me.btnFResist)
        Me.grpResist.Controls.Add(Me.Label6)
        Me.grpResist.Controls.Add(Me.Label4)
        Me.grpResist.Controls.Add(Me.txtCreateUser)
        Me.grpResist.Controls.Add(Me.Label7)
        Me.grpResist.Controls.Add(Me.Label3)
        Me.grpResist.Controls.Add(Me.btnPreview)
        Me.grpResist.Controls.Add(Me.btnResist)
        Me.grpResist.Controls.Add(Me.Label2)
        Me.grpResist.Controls.Add(Me.txtTitle)
        Me.grpResist.Controls.Add(Me.Label1)
        Me.grpResist.Controls.Add(Me.btnRef)
        Me.grpResist.Controls.Add(Me.txtFilePath)
        Me.grpResist.ForeColor = System.Drawing.Color.White
        Me.grpResist.Location = New System.Drawing.Point(3, 1)
        Me.grpResist.Name = "grpResist"
        Me.grpResist.Size = New System.Drawing.Size(635, 110)
        Me.grpResist.TabIndex = 5
        Me.grpResist.TabStop = False
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.BackColor = System.Drawing.Color.Transparent
        Me.lblID.Location = New System.Drawing.Point(109, 50)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(16, 12)
        Me.lblID.TabIndex = 18
        Me.lblID.Text = "ID"
        Me.lblID.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.Color.White
        Me.btnUpdate.BackgroundImage = CType(resources.GetObject("btnUpdate.BackgroundImage"), System.Drawing.Image)
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.Color.White
        Me.btnUpdate.Location = New System.Drawing.Point(223, 65)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(72, 22)
        Me.btnUpdate.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnUpdate, "レコードの修正を確定します")
        Me.btnUpdate.UseVisualStyleBackColor = False
        Me.btnUpdate.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(9, 49)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(71, 13)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "タイトル修正"
        Me.lblTitle.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "[登 録]"
        '
        'txtUpTitle
        '
        Me.txtUpTitle.BackColor = System.Drawing.Color.White
        Me.txtUpTitle.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtUpTitle.Location = New System.Drawing.Point(11, 66)
        Me.txtUpTitle.Name = "txtUpTitle"
        Me.txtUpTitle.Size = New System.Drawing.Size(206, 19)
        Me.txtUpTitle.TabIndex = 8
        Me.txtUpTitle.Visible = False
        '
        'DTP1
        '
        Me.DTP1.CalendarMonthBackground = System.Drawing.Color.White
        Me.DTP1.CustomFormat = "yyyy/MM/dd"
        Me.DTP1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP1.Location = New System.Drawing.Point(375, 27)
        Me.DTP1.Name = "DTP1"
        Me.DTP1.Size = New System.Drawing.Size(92, 19)
        Me.DTP1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.DTP1, "ﾌｧｲﾙの作成日です")
        '
        'btnFResist
        '
        Me.btnFResist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFResist.BackColor = System.Drawing.Color.White
        Me.btnFResist.BackgroundImage = CType(resources.GetObject("btnFResist.BackgroundImage"), System.Drawing.Image)
        Me.btnFResist.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFResist.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFResist.ForeColor = System.Drawing.Color.White
        Me.btnFResist.Location = New System.Drawing.Point(565, 23)
        Me.btnFResist.Name = "btnFResist"
        Me.btnFResist.Size = New System.Drawing.Size(50, 68)
        Me.btnFResist.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnFResist, "指定ﾌｫﾙﾀﾞ内のﾌｧｲﾙ情報を一括登録します")
        Me.btnFResist.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(32, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 11)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "(ﾌﾙﾊﾟｽ/URL)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(332, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "作成日"
        '
        'txtCreateUser
        '
        Me.txtCreateUser.BackColor = System.Drawing.Color.White
        Me.txtCreateUser.Location = New System.Drawing.Point(251, 67)
        Me.txtCreateUser.Name = "txtCreateUser"
        Me.txtCreateUser.Size = New System.Drawing.Size(68, 19)
        Me.txtCreateUser.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCreateUser, "PCMﾃﾞｰﾀﾍﾞｰｽへの登録者です")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(208, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "登録者"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(30, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "ﾌｧｲﾙ名"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.BackColor = System.Drawing.Color.White
        Me.btnPreview.BackgroundImage = CType(resources.GetObject("btnPreview.BackgroundImage"), System.Drawing.Image)
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPreview.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPreview.ForeColor = System.Drawing.Color.White
        Me.btnPreview.Location = New System.Drawing.Point(484, 26)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(72, 22)
        Me.btnPreview.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnPreview, "選択したﾌｧｲﾙを表示／再生します")
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'btnResist
        '
        Me.btnResist.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResist.BackColor = System.Drawing.Color.White
        Me.btnResist.BackgroundImage = CType(resources.GetObject("btnResist.BackgroundImage"), System.Drawing.Image)
        Me.btnResist.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnResist.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnResist.ForeColor = System.Drawing.Color.White
        Me.btnResist.Location = New System.Drawing.Point(484, 66)
        Me.btnResist.Name = "btnResist"
        Me.btnResist.Size = New System.Drawing.Size(72, 22)
        Me.btnResist.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnResist, "ﾌｧｲﾙ情報をデータベースに登録します")
        Me.btnResist.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(332, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "登録日"
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.Location = New System.Drawing.Point(76, 67)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(109, 19)
        Me.txtTitle.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtTitle, "ﾌｧｲﾙのﾀｲﾄﾙです")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(29, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "タイトル"
        '
        'btnRef
        '
        Me.btnRef.BackColor = System.Drawing.Color.White
        Me.btnRef.BackgroundImage = CType(resources.GetObject("btnRef.BackgroundImage"), System.Drawing.Image)
        Me.btnRef.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRef.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnRef.Location = New System.Drawing.Point(270, 25)
        Me.btnRef.Name = "btnRef"
        Me.btnRef.Size = New System.Drawing.Size(50, 20)
        Me.btnRef.TabIndex = 1
        Me.btnRef.UseVisualStyleBackColor = False
        '
        'txtFilePath
        '
        Me.txtFilePath.BackColor = System.Drawing.Color.White
        Me.txtFilePath.Location = New System.Drawing.Point(76, 26)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(194, 19)
        Me.txtFilePath.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFilePath, "ﾌｧｲﾙ名(ﾌﾙﾊﾟｽ/URL)です")
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.Color.Transparent
        Me.lblNote.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.White
        Me.lblNote.Location = New System.Drawing.Point(251, 34)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(0, 13)
        Me.lblNote.TabIndex = 22
        '
        'txtItem1
        '
        Me.txtItem1.BackColor = System.Drawing.Color.White
        Me.txtItem1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItem1.Location = New System.Drawing.Point(151, 31)
        Me.txtItem1.Name = "txtItem1"
        Me.txtItem1.Size = New System.Drawing.Size(94, 19)
        Me.txtItem1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtItem1, "検索ｷｰﾜｰﾄﾞを入力します")
        '
        'lblCnt
        '
        Me.lblCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCnt.AutoSize = True
        Me.lblCnt.BackColor = System.Drawing.Color.Transparent
        Me.lblCnt.ForeColor = System.Drawing.Color.Khaki
        Me.lblCnt.Location = New System.Drawing.Point(561, 52)
        Me.lblCnt.Name = "lblCnt"
        Me.lblCnt.Size = New System.Drawing.Size(0, 12)
        Me.lblCnt.TabIndex = 8
        '
        'chkRepeat
        '
        Me.chkRepeat.AutoSize = True
        Me.chkRepeat.BackColor = System.Drawing.Color.Transparent
        Me.chkRepeat.ForeColor = System.Drawing.Color.White
        Me.chkRepeat.Location = New System.Drawing.Point(254, 33)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(109, 16)
        Me.chkRepeat.TabIndex = 23
        Me.chkRepeat.Text = "連続再生をします"
        Me.chkRepeat.UseVisualStyleBackColor = False
        Me.chkRepeat.Visible = False
        '
        'FBD1
        '
        Me.FBD1.Description = "対象となるフォルダを選択してください。（マイ ドキュメント等）"
        Me.FBD1.SelectedPath = "C:\"
        Me.FBD1.ShowNewFolderButton = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.White
        Me.btnClear.BackgroundImage = CType(resources.GetObject("btnClear.BackgroundImage"), System.Drawing.Image)
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(542, 27)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(72, 22)
        Me.btnClear.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnClear, "検索条件をクリアします")
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.White
        Me.btnSearch.BackgroundImage = CType(resources.GetObject("btnSearch.BackgroundImage"), System.Drawing.Image)
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(464, 27)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(72, 22)
        Me.btnSearch.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnSearch, "ﾌｧｲﾙ情報を検索します")
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtitem2
        '
        Me.txtitem2.BackColor = System.Drawing.Color.White
        Me.txtitem2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtitem2.Location = New System.Drawing.Point(301, 31)
        Me.txtitem2.Name = "txtitem2"
        Me.txtitem2.Size = New System.Drawing.Size(120, 19)
        Me.txtitem2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtitem2, "範囲指定の場合のMax値です")
        Me.txtitem2.Visible = False
        '
        'cmbSmode
        '
        Me.cmbSmode.BackColor = System.Drawing.Color.White
        Me.cmbSmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSmode.FormattingEnabled = True
        Me.cmbSmode.Items.AddRange(New Object() {"中間一致", "前方一致", "後方一致", "完全一致", "範囲指定"})
        Me.cmbSmode.Location = New System.Drawing.Point(151, 31)
        Me.cmbSmode.Name = "cmbSmode"
        Me.cmbSmode.Size = New System.Drawing.Size(92, 20)
        Me.cmbSmode.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbSmode, "検索ﾓｰﾄﾞあるいはﾌｧｲﾙﾀｲﾌﾟを設定します")
        '
        'cmbSearchKey
        '
        Me.cmbSearchKey.BackColor = System.Drawing.Color.White
        Me.cmbSearchKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchKey.FormattingEnabled = True
        Me.cmbSearchKey.Items.AddRange(New Object() {"タイトル", "ﾌｧｲﾙﾀｲﾌﾟ", "ファイル名", "登録者", "作成日", "登録日", "説　明", "GREP検索"})
        Me.cmbSearchKey.Location = New System.Drawing.Point(23, 31)
        Me.cmbSearchKey.Name = "cmbSearchKey"
        Me.cmbSearchKey.Size = New System.Drawing.Size(105, 20)
        Me.cmbSearchKey.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbSearchKey, "検索項目を設定します")
        '
        'btnDisp
        '
        Me.btnDisp.BackColor = System.Drawing.Color.White
        Me.btnDisp.BackgroundImage = CType(resources.GetObject("btnDisp.BackgroundImage"), System.Drawing.Image)
        Me.btnDisp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDisp.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDisp.ForeColor = System.Drawing.Color.White
        Me.btnDisp.Location = New System.Drawing.Point(19, 25)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(72, 22)
        Me.btnDisp.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnDisp, "選択したﾌｧｲﾙを表示／再生します")
        Me.btnDisp.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.White
        Me.btnEnd.BackgroundImage = CType(resources.GetObject("btnEnd.BackgroundImage"), System.Drawing.Image)
        Me.btnEnd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd.ForeColor = System.Drawing.Color.White
        Me.btnEnd.Location = New System.Drawing.Point(540, 25)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(72, 22)
        Me.btnEnd.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnEnd, "プログラムを終了します")
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnApp
        '
        Me.btnApp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApp.BackColor = System.Drawing.Color.White
        Me.btnApp.BackgroundImage = CType(resources.GetObject("btnApp.BackgroundImage"), System.Drawing.Image)
        Me.btnApp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnApp.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnApp.ForeColor = System.Drawing.Color.White
        Me.btnApp.Location = New System.Drawing.Point(359, 25)
        Me.btnApp.Name = "btnApp"
        Me.btnApp.Size = New System.Drawing.Size(72, 22)
        Me.btnApp.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnApp, "関連付けられたｱﾌﾟﾘを起動します")
        Me.btnApp.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.Color.White
        Me.btnEdit.BackgroundImage = CType(resources.GetObject("btnEdit.BackgroundImage"), System.Drawing.Image)
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEdit.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEdit.ForeColor = System.Drawing.Color.White
        Me.btnEdit.Location = New System.Drawing.Point(97, 25)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(72, 22)
        Me.btnEdit.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnEdit, "選択したﾌｧｲﾙの情報を修正します")
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btnSetup
        '
        Me.btnSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetup.BackColor = System.Drawing.Color.White
        Me.btnSetup.BackgroundImage = CType(resources.GetObject("btnSetup.BackgroundImage"), System.Drawing.Image)
        Me.btnSetup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSetup.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetup.ForeColor = System.Drawing.Color.White
        Me.btnSetup.Location = New System.Drawing.Point(437, 25)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(72, 22)
        Me.btnSetup.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnSetup, "PCM環境設定を行います")
        Me.btnSetup.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.White
        Me.btnDelete.BackgroundImage = CType(resources.GetObject("btnDelete.BackgroundImage"), System.Drawing.Image)
        Me.btnDelete.Enabled = False
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelete.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Location = New System.Drawing.Point(175, 25)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 22)
        Me.btnDelete.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnDelete, "選択したﾌｧｲﾙの情報を削除します")
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'UpDown1
        '
        Me.UpDown1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpDown1.Location = New System.Drawing.Point(375, 30)
        Me.UpDown1.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDown1.Name = "UpDown1"
        Me.UpDown1.Size = New System.Drawing.Size(40, 20)
        Me.UpDown1.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.UpDown1, "連続表示の時間間隔")
        Me.UpDown1.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.UpDown1.Visible = False
        '
        'TV1
        '
        Me.TV1.BackColor = System.Drawing.Color.Black
        Me.TV1.ForeColor = System.Drawing.Color.Black
        Me.TV1.Location = New System.Drawing.Point(273, 8)
        Me.TV1.Name = "TV1"
        Me.TV1.Size = New System.Drawing.Size(57, 57)
        Me.TV1.TabIndex = 6
        Me.TV1.ThumbnailSize = 53
        Me.ToolTip1.SetToolTip(Me.TV1, "ﾀﾞﾌﾞﾙｸﾘｯｸで表示・非表示します")
        Me.TV1.Visible = False
        '
        'CMS1
        '
        Me.CMS1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CMS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMItem1, Me.ToolStripSeparator1, Me.cmbMItem1, Me.ToolStripSeparator2, Me.txtMItem2, Me.ToolStripSeparator3, Me.txtMItem3})
        Me.CMS1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.CMS1.Name = "CMS1"
        Me.CMS1.Size = New System.Drawing.Size(182, 111)
        Me.CMS1.Text = "ノード検索"
        Me.ToolTip1.SetToolTip(Me.CMS1, "ノード検索します")
        '
        'txtMItem1
        '
        Me.txtMItem1.Name = "txtMItem1"
        Me.txtMItem1.Size = New System.Drawing.Size(100, 19)
        Me.txtMItem1.ToolTipText = "ツリー検索を行います"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(178, 6)
        '
        'cmbMItem1
        '
        Me.cmbMItem1.Items.AddRange(New Object() {"初期状態にする", "完全に折りたたむ", "全面展開する"})
        Me.cmbMItem1.Name = "cmbMItem1"
        Me.cmbMItem1.Size = New System.Drawing.Size(121, 20)
        Me.cmbMItem1.Text = "ツリー表示切替"
        Me.cmbMItem1.ToolTipText = "ツリー表示を切り替えます"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(178, 6)
        '
        'txtMItem2
        '
        Me.txtMItem2.Name = "txtMItem2"
        Me.txtMItem2.Size = New System.Drawing.Size(181, 22)
        Me.txtMItem2.Text = "メーラを起動"
        Me.txtMItem2.ToolTipText = "メーラを起動します"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(178, 6)
        '
        'txtMItem3
        '
        Me.txtMItem3.Name = "txtMItem3"
        Me.txtMItem3.Size = New System.Drawing.Size(181, 22)
        Me.txtMItem3.Text = "Explorerを起動"
        Me.txtMItem3.ToolTipText = "Explorerを起動します"
        '
        'grpSearch
        '
        Me.grpSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSearch.BackColor = System.Drawing.Color.DarkGray
        Me.grpSearch.BackgroundImage = CType(resources.GetObject("grpSearch.BackgroundImage"), System.Drawing.Image)
        Me.grpSearch.Controls.Add(Me.lblSecond)
        Me.grpSearch.Controls.Add(Me.UpDown1)
        Me.grpSearch.Controls.Add(Me.Label9)
        Me.grpSearch.Controls.Add(Me.lblEscape)
        Me.grpSearch.Controls.Add(Me.chkRepeat)
        Me.grpSearch.Controls.Add(Me.lblNote)
        Me.grpSearch.Controls.Add(Me.txtItem1)
        Me.grpSearch.Controls.Add(Me.lblCnt)
        Me.grpSearch.Controls.Add(Me.btnClear)
        Me.grpSearch.Controls.Add(Me.btnSearch)
        Me.grpSearch.Controls.Add(Me.lblSearchKey)
        Me.grpSearch.Controls.Add(Me.lblSearchMode)
        Me.grpSearch.Controls.Add(Me.Label5)
        Me.grpSearch.Controls.Add(Me.lblFromTo)
        Me.grpSearch.Controls.Add(Me.txtitem2)
        Me.grpSearch.Controls.Add(Me.cmbSmode)
        Me.grpSearch.Controls.Add(Me.cmbSearchKey)
        Me.grpSearch.ForeColor = System.Drawing.Color.White
        Me.grpSearch.Location = New System.Drawing.Point(3, 112)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(635, 75)
        Me.grpSearch.TabIndex = 6
        Me.grpSearch.TabStop = False
        '
        'lblSecond
        '
        Me.lblSecond.AutoSize = True
        Me.lblSecond.BackColor = System.Drawing.Color.Transparent
        Me.lblSecond.ForeColor = System.Drawing.Color.White
        Me.lblSecond.Location = New System.Drawing.Point(417, 34)
        Me.lblSecond.Name = "lblSecond"
        Me.lblSecond.Size = New System.Drawing.Size(29, 12)
        Me.lblSecond.TabIndex = 27
        Me.lblSecond.Text = "秒毎"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(7, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "[検 索]"
        '
        'lblEscape
        '
        Me.lblEscape.AutoSize = True
        Me.lblEscape.BackColor = System.Drawing.Color.Transparent
        Me.lblEscape.ForeColor = System.Drawing.Color.White
        Me.lblEscape.Location = New System.Drawing.Point(280, 34)
        Me.lblEscape.Name = "lblEscape"
        Me.lblEscape.Size = New System.Drawing.Size(159, 12)
        Me.lblEscape.TabIndex = 24
        Me.lblEscape.Text = "[ESC]キーで表示を元に戻します"
        Me.lblEscape.Visible = False
        '
        'lblSearchKey
        '
        Me.lblSearchKey.AutoSize = True
        Me.lblSearchKey.BackColor = System.Drawing.Color.Transparent
        Me.lblSearchKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSearchKey.ForeColor = System.Drawing.Color.White
        Me.lblSearchKey.Location = New System.Drawing.Point(151, 16)
        Me.lblSearchKey.Name = "lblSearchKey"
        Me.lblSearchKey.Size = New System.Drawing.Size(65, 12)
        Me.lblSearchKey.TabIndex = 7
        Me.lblSearchKey.Text = "[検索キー]"
        '
        'lblSearchMode
        '
        Me.lblSearchMode.AutoSize = True
        Me.lblSearchMode.BackColor = System.Drawing.Color.Transparent
        Me.lblSearchMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSearchMode.ForeColor = System.Drawing.Color.White
        Me.lblSearchMode.Location = New System.Drawing.Point(150, 16)
        Me.lblSearchMode.Name = "lblSearchMode"
        Me.lblSearchMode.Size = New System.Drawing.Size(65, 12)
        Me.lblSearchMode.TabIndex = 6
        Me.lblSearchMode.Text = "[検索ﾓｰﾄﾞ]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(21, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "[検索項目]"
        '
        'lblFromTo
        '
        Me.lblFromTo.AutoSize = True
        Me.lblFromTo.BackColor = System.Drawing.Color.Transparent
        Me.lblFromTo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFromTo.ForeColor = System.Drawing.Color.White
        Me.lblFromTo.Location = New System.Drawing.Point(277, 35)
        Me.lblFromTo.Name = "lblFromTo"
        Me.lblFromTo.Size = New System.Drawing.Size(18, 12)
        Me.lblFromTo.TabIndex = 4
        Me.lblFromTo.Text = "～"
        Me.lblFromTo.Visible = False
        '
        'GView1
        '
        Me.GView1.AllowUserToAddRows = False
        Me.GView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GView1.BackgroundColor = System.Drawing.Color.Black
        Me.GView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.GView1.Location = New System.Drawing.Point(3, 190)
        Me.GView1.MultiSelect = False
        Me.GView1.Name = "GView1"
        Me.GView1.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GView1.RowHeadersWidth = 20
        Me.GView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.DarkGreen
        Me.GView1.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.GView1.RowTemplate.Height = 21
        Me.GView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GView1.Size = New System.Drawing.Size(635, 416)
        Me.GView1.TabIndex = 7
        '
        'FD1
        '
        Me.FD1.FileName = "OpenFileDialog1"
        '
        'grpControl
        '
        Me.grpControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpControl.BackgroundImage = CType(resources.GetObject("grpControl.BackgroundImage"), System.Drawing.Image)
        Me.grpControl.Controls.Add(Me.lblConSky)
        Me.grpControl.Controls.Add(Me.chkDisp)
        Me.grpControl.Controls.Add(Me.TV1)
        Me.grpControl.Controls.Add(Me.btnApp)
        Me.grpControl.Controls.Add(Me.btnEdit)
        Me.grpControl.Controls.Add(Me.btnSetup)
        Me.grpControl.Controls.Add(Me.btnDelete)
        Me.grpControl.Controls.Add(Me.btnDisp)
        Me.grpControl.Controls.Add(Me.btnEnd)
        Me.grpControl.Location = New System.Drawing.Point(4, 608)
        Me.grpControl.Name = "grpControl"
        Me.grpControl.Size = New System.Drawing.Size(634, 72)
        Me.grpControl.TabIndex = 8
        Me.grpControl.TabStop = False
        '
        'lblConSky
        '
        Me.lblConSky.AutoSize = True
        Me.lblConSky.BackColor = System.Drawing.Color.Transparent
        Me.lblConSky.ForeColor = System.Drawing.Color.White
        Me.lblConSky.Location = New System.Drawing.Point(20, 31)
        Me.lblConSky.Name = "lblConSky"
        Me.lblConSky.Size = New System.Drawing.Size(138, 12)
        Me.lblConSky.TabIndex = 12
        Me.lblConSky.Text = "SkyDriveと接続しています...."
        Me.lblConSky.Visible = False
        '
        'chkDisp
        '
        Me.chkDisp.AutoSize = True
        Me.chkDisp.BackColor = System.Drawing.Color.Transparent
        Me.chkDisp.ForeColor = System.Drawing.Color.White
        Me.chkDisp.Location = New System.Drawing.Point(19, 49)
        Me.chkDisp.Name = "chkDisp"
        Me.chkDisp.Size = New System.Drawing.Size(74, 16)
        Me.chkDisp.TabIndex = 7
        Me.chkDisp.Text = "ツリー表示"
        Me.chkDisp.UseVisualStyleBackColor = False
        '
        'btnWait
        '
        Me.btnWait.BackgroundImage = CType(resources.GetObject("btnWait.BackgroundImage"), System.Drawing.Image)
        Me.btnWait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWait.Location = New System.Drawing.Point(204, 367)
        Me.btnWait.Name = "btnWait"
        Me.btnWait.Size = New System.Drawing.Size(230, 42)
        Me.btnWait.TabIndex = 9
        Me.btnWait.UseVisualStyleBackColor = True
        Me.btnWait.Visible = False
        '
        'pbar1
        '
        Me.pbar1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.pbar1.Location = New System.Drawing.Point(204, 415)
        Me.pbar1.Maximum = 100000
        Me.pbar1.Name = "pbar1"
        Me.pbar1.Size = New System.Drawing.Size(229, 15)
        Me.pbar1.TabIndex = 10
        Me.pbar1.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.Location = New System.Drawing.Point(3, 112)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(635, 494)
        Me.TreeView1.TabIndex = 10
        Me.TreeView1.Visible = False
        '
        'txtFirstMSG
        '
        Me.txtFirstMSG.BackColor = System.Drawing.Color.Yellow
        Me.txtFirstMSG.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFirstMSG.Location = New System.Drawing.Point(198, 358)
        Me.txtFirstMSG.Name = "txtFirstMSG"
        Me.txtFirstMSG.Size = New System.Drawing.Size(272, 23)
        Me.txtFirstMSG.TabIndex = 11
        Me.txtFirstMSG.Text = "「ファイル一括登録」を行ってください。"
        Me.txtFirstMSG.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFirstMSG.Visible = False
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(642, 681)
        Me.Controls.Add(Me.txtFirstMSG)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.pbar1)
        Me.Controls.Add(Me.btnWait)
        Me.Controls.Add(Me.grpResist)
        Me.Controls.Add(Me.grpSearch)
        Me.Controls.Add(Me.grpControl)
        Me.Controls.Add(Me.GView1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "　Personal Contents Manager 2.4"
        Me.grpResist.ResumeLayout(False)
        Me.grpResist.PerformLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS1.ResumeLayout(False)
        Me.CMS1.PerformLayout()
        Me.grpSearch.ResumeLayout(False)
        Me.grpSearch.PerformLayout()
        CType(Me.GView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpControl.ResumeLayout(False)
        Me.grpControl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
