<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRss
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents trvRss As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkSet As System.Windows.Forms.CheckBox
    Friend WithEvents cmdParse As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdReg As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEditing As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents rdbSortMode As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbGetInfo As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lsvRss As System.Windows.Forms.ListView
    Friend WithEvents rdbGroupMode As System.Windows.Forms.RadioButton
    Friend WithEvents cmdUpper As System.Windows.Forms.Button
    Friend WithEvents cmdUnder As System.Windows.Forms.Button
    Friend WithEvents lblCatName As System.Windows.Forms.Label

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRss))
        Me.trvRss = New System.Windows.Forms.TreeView
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUrl = New System.Windows.Forms.TextBox
        Me.cmdParse = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbCategory = New System.Windows.Forms.ComboBox
        Me.cmbGroup = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkSet = New System.Windows.Forms.CheckBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdReg = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbSortMode = New System.Windows.Forms.RadioButton
        Me.rdbGroupMode = New System.Windows.Forms.RadioButton
        Me.lblEditing = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblCatName = New System.Windows.Forms.Label
        Me.cmbGetInfo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lsvRss = New System.Windows.Forms.ListView
        Me.cmdUpper = New System.Windows.Forms.Button
        Me.cmdUnder = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'trvRss
        '
        Me.trvRss.ImageIndex = -1
        Me.trvRss.Location = New System.Drawing.Point(8, 32)
        Me.trvRss.Name = "trvRss"
        Me.trvRss.SelectedImageIndex = -1
        Me.trvRss.Size = New System.Drawing.Size(176, 408)
        Me.trvRss.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "登録されているＲＳＳ"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(248, 208)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(200, 19)
        Me.txtTitle.TabIndex = 14
        Me.txtTitle.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(200, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "タイトル"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(200, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "URL"
        '
        'txtUrl
        '
        Me.txtUrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUrl.Location = New System.Drawing.Point(248, 160)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(350, 19)
        Me.txtUrl.TabIndex = 12
        Me.txtUrl.Text = ""
        '
        'cmdParse
        '
        Me.cmdParse.Location = New System.Drawing.Point(536, 184)
        Me.cmdParse.Name = "cmdParse"
        Me.cmdParse.Size = New System.Drawing.Size(64, 24)
        Me.cmdParse.TabIndex = 13
        Me.cmdParse.Text = "解析"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "対象カテゴリ"
        '
        'cmbCategory
        '
        Me.cmbCategory.Location = New System.Drawing.Point(104, 56)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(150, 20)
        Me.cmbCategory.TabIndex = 22
        '
        'cmbGroup
        '
        Me.cmbGroup.Location = New System.Drawing.Point(248, 264)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(200, 20)
        Me.cmbGroup.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(200, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(376, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "グループ　（新規グループを作成したい場合はグループ名を入力してください）"
        '
        'chkSet
        '
        Me.chkSet.Location = New System.Drawing.Point(368, 400)
        Me.chkSet.Name = "chkSet"
        Me.chkSet.Size = New System.Drawing.Size(88, 16)
        Me.chkSet.TabIndex = 23
        Me.chkSet.Text = "On/Off"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(544, 432)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 24)
        Me.cmdClose.TabIndex = 51
        Me.cmdClose.Text = "閉じる"
        '
        'cmdReg
        '
        Me.cmdReg.Location = New System.Drawing.Point(464, 432)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.Size = New System.Drawing.Size(64, 24)
        Me.cmdReg.TabIndex = 50
        Me.cmdReg.Text = "適用"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(296, 112)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(64, 24)
        Me.cmdDelete.TabIndex = 10
        Me.cmdDelete.Text = "削除"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbSortMode)
        Me.GroupBox1.Controls.Add(Me.rdbGroupMode)
        Me.GroupBox1.Location = New System.Drawing.Point(256, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 64)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示モード"
        '
        'rdbSortMode
        '
        Me.rdbSortMode.Location = New System.Drawing.Point(8, 40)
        Me.rdbSortMode.Name = "rdbSortMode"
        Me.rdbSortMode.Size = New System.Drawing.Size(136, 16)
        Me.rdbSortMode.TabIndex = 7
        Me.rdbSortMode.Text = "順番表示モード"
        '
        'rdbGroupMode
        '
        Me.rdbGroupMode.Location = New System.Drawing.Point(8, 16)
        Me.rdbGroupMode.Name = "rdbGroupMode"
        Me.rdbGroupMode.Size = New System.Drawing.Size(136, 16)
        Me.rdbGroupMode.TabIndex = 6
        Me.rdbGroupMode.Text = "グループ表示モード"
        '
        'lblEditing
        '
        Me.lblEditing.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.lblEditing.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEditing.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEditing.Location = New System.Drawing.Point(200, 80)
        Me.lblEditing.Name = "lblEditing"
        Me.lblEditing.Size = New System.Drawing.Size(424, 20)
        Me.lblEditing.TabIndex = 8
        Me.lblEditing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(464, 400)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(144, 16)
        Me.lblStatus.TabIndex = 17
        Me.lblStatus.Text = "最終の状態："
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCatName)
        Me.GroupBox2.Controls.Add(Me.cmbGetInfo)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmbCategory)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(200, 304)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(416, 88)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "取得値と条件"
        '
        'lblCatName
        '
        Me.lblCatName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCatName.Location = New System.Drawing.Point(264, 56)
        Me.lblCatName.Name = "lblCatName"
        Me.lblCatName.Size = New System.Drawing.Size(136, 20)
        Me.lblCatName.TabIndex = 11
        '
        'cmbGetInfo
        '
        Me.cmbGetInfo.Location = New System.Drawing.Point(104, 24)
        Me.cmbGetInfo.Name = "cmbGetInfo"
        Me.cmbGetInfo.Size = New System.Drawing.Size(150, 20)
        Me.cmbGetInfo.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "取得する情報"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(208, 112)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(72, 24)
        Me.cmdAdd.TabIndex = 9
        Me.cmdAdd.Text = "新規追加"
        '
        'lsvRss
        '
        Me.lsvRss.Location = New System.Drawing.Point(8, 32)
        Me.lsvRss.Name = "lsvRss"
        Me.lsvRss.Size = New System.Drawing.Size(184, 408)
        Me.lsvRss.TabIndex = 1
        '
        'cmdUpper
        '
        Me.cmdUpper.Location = New System.Drawing.Point(208, 24)
        Me.cmdUpper.Name = "cmdUpper"
        Me.cmdUpper.Size = New System.Drawing.Size(30, 20)
        Me.cmdUpper.TabIndex = 2
        Me.cmdUpper.Text = "↑"
        '
        'cmdUnder
        '
        Me.cmdUnder.Location = New System.Drawing.Point(208, 48)
        Me.cmdUnder.Name = "cmdUnder"
        Me.cmdUnder.Size = New System.Drawing.Size(30, 20)
        Me.cmdUnder.TabIndex = 3
        Me.cmdUnder.Text = "↓"
        '
        'frmRss
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(632, 466)
        Me.Controls.Add(Me.cmdUnder)
        Me.Controls.Add(Me.cmdUpper)
        Me.Controls.Add(Me.lsvRss)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblEditing)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdReg)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.chkSet)
        Me.Controls.Add(Me.cmbGroup)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdParse)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUrl)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.trvRss)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRss"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RSS設定画面"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
