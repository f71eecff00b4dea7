<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReference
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReference))
        Me.DView1 = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkRepeat = New System.Windows.Forms.CheckBox
        Me.btnReturn = New System.Windows.Forms.Button
        Me.btnDisp = New System.Windows.Forms.Button
        CType(Me.DView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DView1
        '
        Me.DView1.AllowUserToAddRows = False
        Me.DView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DView1.Location = New System.Drawing.Point(6, 9)
        Me.DView1.MultiSelect = False
        Me.DView1.Name = "DView1"
        Me.DView1.ReadOnly = True
        Me.DView1.RowTemplate.Height = 21
        Me.DView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DView1.Size = New System.Drawing.Size(391, 235)
        Me.DView1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox2.BackgroundImage = CType(resources.GetObject("GroupBox2.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox2.Controls.Add(Me.chkRepeat)
        Me.GroupBox2.Controls.Add(Me.btnReturn)
        Me.GroupBox2.Controls.Add(Me.btnDisp)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 244)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(396, 73)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'chkRepeat
        '
        Me.chkRepeat.AutoSize = True
        Me.chkRepeat.BackColor = System.Drawing.Color.Transparent
        Me.chkRepeat.ForeColor = System.Drawing.Color.White
        Me.chkRepeat.Location = New System.Drawing.Point(24, 31)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(72, 16)
        Me.chkRepeat.TabIndex = 8
        Me.chkRepeat.Text = "連続再生"
        Me.chkRepeat.UseVisualStyleBackColor = False
        Me.chkRepeat.Visible = False
        '
        'btnReturn
        '
        Me.btnReturn.BackColor = System.Drawing.Color.White
        Me.btnReturn.BackgroundImage = CType(resources.GetObject("btnReturn.BackgroundImage"), System.Drawing.Image)
        Me.btnReturn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReturn.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReturn.ForeColor = System.Drawing.Color.White
        Me.btnReturn.Location = New System.Drawing.Point(303, 28)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(70, 22)
        Me.btnReturn.TabIndex = 7
        Me.btnReturn.UseVisualStyleBackColor = False
        '
        'btnDisp
        '
        Me.btnDisp.BackColor = System.Drawing.Color.White
        Me.btnDisp.BackgroundImage = CType(resources.GetObject("btnDisp.BackgroundImage"), System.Drawing.Image)
        Me.btnDisp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDisp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDisp.ForeColor = System.Drawing.Color.White
        Me.btnDisp.Location = New System.Drawing.Point(220, 28)
        Me.btnDisp.Name = "btnDisp"
        Me.btnDisp.Size = New System.Drawing.Size(72, 22)
        Me.btnDisp.TabIndex = 6
        Me.btnDisp.UseVisualStyleBackColor = False
        '
        'frmReference
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(404, 317)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "frmReference"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " ■検索結果"
        CType(Me.DView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDisp As System.Windows.Forms.Button
    Friend WithEvents btnReturn As System.Windows.Forms.Button
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
End Class
