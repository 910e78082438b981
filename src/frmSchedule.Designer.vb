<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchedule
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchedule))
        Me.lsvSchedule = New System.Windows.Forms.ListView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdPathDialog = New System.Windows.Forms.Button
        Me.chkSet = New System.Windows.Forms.CheckBox
        Me.txtExecPath = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtYear = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbDay = New System.Windows.Forms.ComboBox
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblDayWeek = New System.Windows.Forms.Label
        Me.cmbMinute = New System.Windows.Forms.ComboBox
        Me.cmbHour = New System.Windows.Forms.ComboBox
        Me.cmbWeek = New System.Windows.Forms.ComboBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdReg = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.grpDay = New System.Windows.Forms.GroupBox
        Me.rdbWeek = New System.Windows.Forms.RadioButton
        Me.rdbDay = New System.Windows.Forms.RadioButton
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdSetToday = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.grpDay.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsvSchedule
        '
        Me.lsvSchedule.HideSelection = False
        Me.lsvSchedule.Location = New System.Drawing.Point(13, 24)
        Me.lsvSchedule.Name = "lsvSchedule"
        Me.lsvSchedule.Size = New System.Drawing.Size(755, 180)
        Me.lsvSchedule.TabIndex = 1
        Me.lsvSchedule.UseCompatibleStateImageBehavior = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdSetToday)
        Me.GroupBox1.Controls.Add(Me.cmdPathDialog)
        Me.GroupBox1.Controls.Add(Me.chkSet)
        Me.GroupBox1.Controls.Add(Me.txtExecPath)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtYear)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbDay)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.cmbType)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblDayWeek)
        Me.GroupBox1.Controls.Add(Me.cmbMinute)
        Me.GroupBox1.Controls.Add(Me.cmbHour)
        Me.GroupBox1.Controls.Add(Me.cmbWeek)
        Me.GroupBox1.Controls.Add(Me.txtTitle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 288)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(755, 348)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "スケジュールを内容"
        '
        'cmdPathDialog
        '
        Me.cmdPathDialog.Location = New System.Drawing.Point(627, 216)
        Me.cmdPathDialog.Name = "cmdPathDialog"
        Me.cmdPathDialog.Size = New System.Drawing.Size(90, 36)
        Me.cmdPathDialog.TabIndex = 21
        Me.cmdPathDialog.Text = "参照"
        '
        'chkSet
        '
        Me.chkSet.Location = New System.Drawing.Point(13, 312)
        Me.chkSet.Name = "chkSet"
        Me.chkSet.Size = New System.Drawing.Size(166, 24)
        Me.chkSet.TabIndex = 17
        Me.chkSet.Text = "セット（On/Off）"
        '
        'txtExecPath
        '
        Me.txtExecPath.Location = New System.Drawing.Point(102, 216)
        Me.txtExecPath.Name = "txtExecPath"
        Me.txtExecPath.Size = New System.Drawing.Size(512, 25)
        Me.txtExecPath.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 24)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "実行"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 24)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "時間"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(205, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 30)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "年"
        '
        'txtYear
        '
        Me.txtYear.Location = New System.Drawing.Point(102, 72)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(90, 25)
        Me.txtYear.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(346, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 30)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "月"
        '
        'cmbDay
        '
        Me.cmbDay.Location = New System.Drawing.Point(384, 72)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Size = New System.Drawing.Size(90, 26)
        Me.cmbDay.TabIndex = 11
        '
        'cmbMonth
        '
        Me.cmbMonth.Location = New System.Drawing.Point(256, 72)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(90, 26)
        Me.cmbMonth.TabIndex = 10
        '
        'cmbType
        '
        Me.cmbType.Location = New System.Drawing.Point(102, 168)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(141, 26)
        Me.cmbType.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 24)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "タイプ"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(346, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 30)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "分"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(205, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 30)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "時"
        '
        'lblDayWeek
        '
        Me.lblDayWeek.Location = New System.Drawing.Point(486, 72)
        Me.lblDayWeek.Name = "lblDayWeek"
        Me.lblDayWeek.Size = New System.Drawing.Size(39, 30)
        Me.lblDayWeek.TabIndex = 9
        Me.lblDayWeek.Text = "日"
        '
        'cmbMinute
        '
        Me.cmbMinute.Location = New System.Drawing.Point(243, 120)
        Me.cmbMinute.Name = "cmbMinute"
        Me.cmbMinute.Size = New System.Drawing.Size(90, 26)
        Me.cmbMinute.TabIndex = 13
        '
        'cmbHour
        '
        Me.cmbHour.Location = New System.Drawing.Point(102, 120)
        Me.cmbHour.Name = "cmbHour"
        Me.cmbHour.Size = New System.Drawing.Size(90, 26)
        Me.cmbHour.TabIndex = 12
        '
        'cmbWeek
        '
        Me.cmbWeek.Location = New System.Drawing.Point(102, 24)
        Me.cmbWeek.Name = "cmbWeek"
        Me.cmbWeek.Size = New System.Drawing.Size(141, 26)
        Me.cmbWeek.TabIndex = 8
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(102, 264)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(359, 25)
        Me.txtTitle.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 264)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "件名"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "指定日"
        '
        'cmdReg
        '
        Me.cmdReg.Location = New System.Drawing.Point(550, 648)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.Size = New System.Drawing.Size(96, 38)
        Me.cmdReg.TabIndex = 18
        Me.cmdReg.Text = "適用"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(666, 648)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(96, 38)
        Me.cmdClose.TabIndex = 19
        Me.cmdClose.Text = "閉じる"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(666, 228)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(96, 38)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "削除"
        '
        'grpDay
        '
        Me.grpDay.Controls.Add(Me.rdbWeek)
        Me.grpDay.Controls.Add(Me.rdbDay)
        Me.grpDay.Location = New System.Drawing.Point(13, 216)
        Me.grpDay.Name = "grpDay"
        Me.grpDay.Size = New System.Drawing.Size(320, 60)
        Me.grpDay.TabIndex = 2
        Me.grpDay.TabStop = False
        Me.grpDay.Text = "表示設定"
        '
        'rdbWeek
        '
        Me.rdbWeek.Location = New System.Drawing.Point(141, 24)
        Me.rdbWeek.Name = "rdbWeek"
        Me.rdbWeek.Size = New System.Drawing.Size(166, 24)
        Me.rdbWeek.TabIndex = 4
        Me.rdbWeek.Text = "曜日・毎日指定"
        '
        'rdbDay
        '
        Me.rdbDay.Location = New System.Drawing.Point(13, 24)
        Me.rdbDay.Name = "rdbDay"
        Me.rdbDay.Size = New System.Drawing.Size(128, 24)
        Me.rdbDay.TabIndex = 3
        Me.rdbDay.Text = "日にち指定"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(550, 228)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(96, 38)
        Me.cmdAdd.TabIndex = 5
        Me.cmdAdd.Text = "新規"
        '
        'cmdSetToday
        '
        Me.cmdSetToday.Location = New System.Drawing.Point(531, 73)
        Me.cmdSetToday.Name = "cmdSetToday"
        Me.cmdSetToday.Size = New System.Drawing.Size(78, 29)
        Me.cmdSetToday.TabIndex = 20
        Me.cmdSetToday.Text = "本日"
        '
        'frmSchedule
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 18)
        Me.ClientSize = New System.Drawing.Size(838, 705)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.grpDay)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lsvSchedule)
        Me.Controls.Add(Me.cmdReg)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSchedule"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "スケジューラ設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmbHour As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMinute As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents grpDay As System.Windows.Forms.GroupBox
    Friend WithEvents rdbDay As System.Windows.Forms.RadioButton
    Friend WithEvents rdbWeek As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdReg As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lblDayWeek As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lsvSchedule As System.Windows.Forms.ListView
    Friend WithEvents cmbWeek As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtExecPath As System.Windows.Forms.TextBox
    Friend WithEvents chkSet As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmdPathDialog As System.Windows.Forms.Button
    Friend WithEvents cmdSetToday As System.Windows.Forms.Button
End Class
