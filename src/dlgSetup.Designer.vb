Partial Class dlgSetup
    Inherits System.Windows.Forms.Form

    'メモ：以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tcSetup = New System.Windows.Forms.TabControl
        Me.tpGeneral = New System.Windows.Forms.TabPage
        Me.btnVersion = New System.Windows.Forms.Button
        Me.btnRestore = New System.Windows.Forms.Button
        Me.lblBackup2 = New System.Windows.Forms.Label
        Me.udBackup = New System.Windows.Forms.NumericUpDown
        Me.lblBackup1 = New System.Windows.Forms.Label
        Me.btnReset = New System.Windows.Forms.Button
        Me.lblOpacity2 = New System.Windows.Forms.Label
        Me.udOpacity = New System.Windows.Forms.NumericUpDown
        Me.lblOpacity1 = New System.Windows.Forms.Label
        Me.cbToolbarDock = New System.Windows.Forms.ComboBox
        Me.lbltsInfo2Dock = New System.Windows.Forms.Label
        Me.cbSelectionColor = New System.Windows.Forms.ComboBox
        Me.lblSelectionColor = New System.Windows.Forms.Label
        Me.chkInputMode = New System.Windows.Forms.CheckBox
        Me.chkStartupFlag = New System.Windows.Forms.CheckBox
        Me.tpView = New System.Windows.Forms.TabPage
        Me.cbHideColor = New System.Windows.Forms.ComboBox
        Me.lblHideColor = New System.Windows.Forms.Label
        Me.lblHidePosition5 = New System.Windows.Forms.Label
        Me.lblHidePosition6 = New System.Windows.Forms.Label
        Me.cbAppHide = New System.Windows.Forms.ComboBox
        Me.lblAppHide = New System.Windows.Forms.Label
        Me.lblFormStickOut2 = New System.Windows.Forms.Label
        Me.udFormStickOut = New System.Windows.Forms.NumericUpDown
        Me.lblFormStickOut1 = New System.Windows.Forms.Label
        Me.udShowIdelTime = New System.Windows.Forms.NumericUpDown
        Me.lblShowIdelTime2 = New System.Windows.Forms.Label
        Me.lblShowIdelTime1 = New System.Windows.Forms.Label
        Me.lblHidePosition3 = New System.Windows.Forms.Label
        Me.lblHidePosition4 = New System.Windows.Forms.Label
        Me.lblHidePosition1 = New System.Windows.Forms.Label
        Me.lblHidePosition2 = New System.Windows.Forms.Label
        Me.rbShowWay2 = New System.Windows.Forms.RadioButton
        Me.rbShowWay1 = New System.Windows.Forms.RadioButton
        Me.cbAppPlace = New System.Windows.Forms.ComboBox
        Me.lblAppPlace = New System.Windows.Forms.Label
        Me.chkAppHide = New System.Windows.Forms.CheckBox
        Me.chkTopMost = New System.Windows.Forms.CheckBox
        Me.lblViewPosition2 = New System.Windows.Forms.Label
        Me.lblViewPosition1 = New System.Windows.Forms.Label
        Me.lblWindow = New System.Windows.Forms.Label
        Me.tpSchedule = New System.Windows.Forms.TabPage
        Me.chkMonthlyLine = New System.Windows.Forms.CheckBox
        Me.chkAutoSelect = New System.Windows.Forms.CheckBox
        Me.chkShowDialog = New System.Windows.Forms.CheckBox
        Me.lblViewTerm3 = New System.Windows.Forms.Label
        Me.udViewTerm2 = New System.Windows.Forms.NumericUpDown
        Me.lblViewTerm2 = New System.Windows.Forms.Label
        Me.udViewTerm1 = New System.Windows.Forms.NumericUpDown
        Me.lblViewTerm = New System.Windows.Forms.Label
        Me.cbColor = New System.Windows.Forms.ComboBox
        Me.cbWeekday = New System.Windows.Forms.ComboBox
        Me.lblColor = New System.Windows.Forms.Label
        Me.lblSchedule = New System.Windows.Forms.Label
        Me.rbAddStyle2 = New System.Windows.Forms.RadioButton
        Me.rbAddStyle1 = New System.Windows.Forms.RadioButton
        Me.tpTimeSchedule = New System.Windows.Forms.TabPage
        Me.chkTimeCheckVisible = New System.Windows.Forms.CheckBox
        Me.lblViewTime4 = New System.Windows.Forms.Label
        Me.lblViewTime1 = New System.Windows.Forms.Label
        Me.lblViewTime3 = New System.Windows.Forms.Label
        Me.udViewTime2 = New System.Windows.Forms.NumericUpDown
        Me.lblViewTime2 = New System.Windows.Forms.Label
        Me.udViewTime1 = New System.Windows.Forms.NumericUpDown
        Me.cbViewTime = New System.Windows.Forms.ComboBox
        Me.chkTimeScheduleVisible = New System.Windows.Forms.CheckBox
        Me.tpMemo = New System.Windows.Forms.TabPage
        Me.btnLimitDelete = New System.Windows.Forms.Button
        Me.btnLimitAdd = New System.Windows.Forms.Button
        Me.dgvLimit = New System.Windows.Forms.DataGridView
        Me.chkShowTarget = New System.Windows.Forms.CheckBox
        Me.chkTodoMode = New System.Windows.Forms.CheckBox
        Me.udMemoRows = New System.Windows.Forms.NumericUpDown
        Me.lblRows = New System.Windows.Forms.Label
        Me.chkMultiColumns = New System.Windows.Forms.CheckBox
        Me.chkMemoVisible = New System.Windows.Forms.CheckBox
        Me.tpDialy = New System.Windows.Forms.TabPage
        Me.chkDiaryCheckVisible = New System.Windows.Forms.CheckBox
        Me.chkDiary = New System.Windows.Forms.CheckBox
        Me.tpHoliday = New System.Windows.Forms.TabPage
        Me.lblHolidayInfo = New System.Windows.Forms.Label
        Me.btnHolidayInport = New System.Windows.Forms.Button
        Me.dgvHoliday = New System.Windows.Forms.DataGridView
        Me.tpJapaneseLunisolar = New System.Windows.Forms.TabPage
        Me.cbJapaneseLunisolarColor = New System.Windows.Forms.ComboBox
        Me.cbJapaneseLunisolar = New System.Windows.Forms.ComboBox
        Me.lblJapaneseLunisolarColor = New System.Windows.Forms.Label
        Me.rbJapaneseLunisolarVisible3 = New System.Windows.Forms.RadioButton
        Me.rbJapaneseLunisolarVisible2 = New System.Windows.Forms.RadioButton
        Me.rbJapaneseLunisolarVisible1 = New System.Windows.Forms.RadioButton
        Me.tpRegularSchedule = New System.Windows.Forms.TabPage
        Me.btnRegularScheduleDelete = New System.Windows.Forms.Button
        Me.btnRegularScheduleAdd = New System.Windows.Forms.Button
        Me.dgvRegularSchedule = New System.Windows.Forms.DataGridView
        Me.tpAlarm = New System.Windows.Forms.TabPage
        Me.btnAlarmDelete = New System.Windows.Forms.Button
        Me.btnAlarmAdd = New System.Windows.Forms.Button
        Me.dgvAlarm = New System.Windows.Forms.DataGridView
        Me.btnAlarmFile = New System.Windows.Forms.Button
        Me.txtAlarmFile = New System.Windows.Forms.TextBox
        Me.chkAlarmFile = New System.Windows.Forms.CheckBox
        Me.tpDayCount = New System.Windows.Forms.TabPage
        Me.chkStartupDayCount = New System.Windows.Forms.CheckBox
        Me.cbViewStyle = New System.Windows.Forms.ComboBox
        Me.lblViewStyle = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.txtWindowTitle = New System.Windows.Forms.TextBox
        Me.chkWindowTitle = New System.Windows.Forms.CheckBox
        Me.chkMinusCount = New System.Windows.Forms.CheckBox
        Me.chkFirstDayCount = New System.Windows.Forms.CheckBox
        Me.txtBack = New System.Windows.Forms.TextBox
        Me.lblBack = New System.Windows.Forms.Label
        Me.txtFront = New System.Windows.Forms.TextBox
        Me.lblFront = New System.Windows.Forms.Label
        Me.udDate3 = New System.Windows.Forms.NumericUpDown
        Me.udDate2 = New System.Windows.Forms.NumericUpDown
        Me.udDate1 = New System.Windows.Forms.NumericUpDown
        Me.lblDate4 = New System.Windows.Forms.Label
        Me.lblDate3 = New System.Windows.Forms.Label
        Me.lblDate2 = New System.Windows.Forms.Label
        Me.lblDate1 = New System.Windows.Forms.Label
        Me.tpStringColor = New System.Windows.Forms.TabPage
        Me.lblStringColor = New System.Windows.Forms.Label
        Me.lbStringColor = New System.Windows.Forms.ListBox
        Me.lbColor = New System.Windows.Forms.ListBox
        Me.tpPrint = New System.Windows.Forms.TabPage
        Me.lblPrint5 = New System.Windows.Forms.Label
        Me.udPrint2 = New System.Windows.Forms.NumericUpDown
        Me.lblPrint4 = New System.Windows.Forms.Label
        Me.lblPrint1 = New System.Windows.Forms.Label
        Me.lblPrint3 = New System.Windows.Forms.Label
        Me.udPrint1 = New System.Windows.Forms.NumericUpDown
        Me.lblPrint2 = New System.Windows.Forms.Label
        Me.btnPrinterSetup = New System.Windows.Forms.Button
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HolidayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tcSetup.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.udBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpView.SuspendLayout()
        CType(Me.udFormStickOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udShowIdelTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSchedule.SuspendLayout()
        CType(Me.udViewTerm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udViewTerm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTimeSchedule.SuspendLayout()
        CType(Me.udViewTime2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udViewTime1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMemo.SuspendLayout()
        CType(Me.dgvLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udMemoRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDialy.SuspendLayout()
        Me.tpHoliday.SuspendLayout()
        CType(Me.dgvHoliday, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpJapaneseLunisolar.SuspendLayout()
        Me.tpRegularSchedule.SuspendLayout()
        CType(Me.dgvRegularSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAlarm.SuspendLayout()
        CType(Me.dgvAlarm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDayCount.SuspendLayout()
        CType(Me.udDate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpStringColor.SuspendLayout()
        Me.tpPrint.SuspendLayout()
        CType(Me.udPrint2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udPrint1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(272, 328)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(368, 328)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        '
        'tcSetup
        '
        Me.tcSetup.Controls.Add(Me.tpGeneral)
        Me.tcSetup.Controls.Add(Me.tpView)
        Me.tcSetup.Controls.Add(Me.tpSchedule)
        Me.tcSetup.Controls.Add(Me.tpTimeSchedule)
        Me.tcSetup.Controls.Add(Me.tpMemo)
        Me.tcSetup.Controls.Add(Me.tpDialy)
        Me.tcSetup.Controls.Add(Me.tpHoliday)
        Me.tcSetup.Controls.Add(Me.tpJapaneseLunisolar)
        Me.tcSetup.Controls.Add(Me.tpRegularSchedule)
        Me.tcSetup.Controls.Add(Me.tpAlarm)
        Me.tcSetup.Controls.Add(Me.tpDayCount)
        Me.tcSetup.Controls.Add(Me.tpStringColor)
        Me.tcSetup.Controls.Add(Me.tpPrint)
        Me.tcSetup.Location = New System.Drawing.Point(8, 16)
        Me.tcSetup.Multiline = True
        Me.tcSetup.Name = "tcSetup"
        Me.tcSetup.SelectedIndex = 0
        Me.tcSetup.Size = New System.Drawing.Size(448, 304)
        Me.tcSetup.TabIndex = 1
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.btnVersion)
        Me.tpGeneral.Controls.Add(Me.btnRestore)
        Me.tpGeneral.Controls.Add(Me.lblBackup2)
        Me.tpGeneral.Controls.Add(Me.udBackup)
        Me.tpGeneral.Controls.Add(Me.lblBackup1)
        Me.tpGeneral.Controls.Add(Me.btnReset)
        Me.tpGeneral.Controls.Add(Me.lblOpacity2)
        Me.tpGeneral.Controls.Add(Me.udOpacity)
        Me.tpGeneral.Controls.Add(Me.lblOpacity1)
        Me.tpGeneral.Controls.Add(Me.cbToolbarDock)
        Me.tpGeneral.Controls.Add(Me.lbltsInfo2Dock)
        Me.tpGeneral.Controls.Add(Me.cbSelectionColor)
        Me.tpGeneral.Controls.Add(Me.lblSelectionColor)
        Me.tpGeneral.Controls.Add(Me.chkInputMode)
        Me.tpGeneral.Controls.Add(Me.chkStartupFlag)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 40)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(440, 260)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "全般"
        Me.tpGeneral.UseVisualStyleBackColor = True
        '
        'btnVersion
        '
        Me.btnVersion.Location = New System.Drawing.Point(304, 224)
        Me.btnVersion.Name = "btnVersion"
        Me.btnVersion.Size = New System.Drawing.Size(120, 24)
        Me.btnVersion.TabIndex = 17
        Me.btnVersion.Text = "バージョン情報"
        Me.btnVersion.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(48, 224)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(120, 24)
        Me.btnRestore.TabIndex = 13
        Me.btnRestore.Text = "リストア..."
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'lblBackup2
        '
        Me.lblBackup2.AutoSize = True
        Me.lblBackup2.Location = New System.Drawing.Point(136, 179)
        Me.lblBackup2.Name = "lblBackup2"
        Me.lblBackup2.Size = New System.Drawing.Size(29, 12)
        Me.lblBackup2.TabIndex = 16
        Me.lblBackup2.Text = "日毎"
        '
        'udBackup
        '
        Me.udBackup.Location = New System.Drawing.Point(80, 176)
        Me.udBackup.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.udBackup.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udBackup.Name = "udBackup"
        Me.udBackup.Size = New System.Drawing.Size(48, 19)
        Me.udBackup.TabIndex = 12
        Me.udBackup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udBackup.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblBackup1
        '
        Me.lblBackup1.AutoSize = True
        Me.lblBackup1.Location = New System.Drawing.Point(16, 179)
        Me.lblBackup1.Name = "lblBackup1"
        Me.lblBackup1.Size = New System.Drawing.Size(55, 12)
        Me.lblBackup1.TabIndex = 14
        Me.lblBackup1.Text = "バックアップ"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(176, 224)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(120, 24)
        Me.btnReset.TabIndex = 14
        Me.btnReset.Text = "設定のリセット"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'lblOpacity2
        '
        Me.lblOpacity2.AutoSize = True
        Me.lblOpacity2.Location = New System.Drawing.Point(176, 147)
        Me.lblOpacity2.Name = "lblOpacity2"
        Me.lblOpacity2.Size = New System.Drawing.Size(11, 12)
        Me.lblOpacity2.TabIndex = 12
        Me.lblOpacity2.Text = "%"
        '
        'udOpacity
        '
        Me.udOpacity.Location = New System.Drawing.Point(120, 144)
        Me.udOpacity.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.udOpacity.Name = "udOpacity"
        Me.udOpacity.Size = New System.Drawing.Size(48, 19)
        Me.udOpacity.TabIndex = 11
        Me.udOpacity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOpacity1
        '
        Me.lblOpacity1.AutoSize = True
        Me.lblOpacity1.Location = New System.Drawing.Point(16, 147)
        Me.lblOpacity1.Name = "lblOpacity1"
        Me.lblOpacity1.Size = New System.Drawing.Size(94, 12)
        Me.lblOpacity1.TabIndex = 10
        Me.lblOpacity1.Text = "ウィンドウの透明度"
        '
        'cbToolbarDock
        '
        Me.cbToolbarDock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbToolbarDock.Location = New System.Drawing.Point(208, 80)
        Me.cbToolbarDock.Name = "cbToolbarDock"
        Me.cbToolbarDock.Size = New System.Drawing.Size(104, 20)
        Me.cbToolbarDock.TabIndex = 4
        '
        'lbltsInfo2Dock
        '
        Me.lbltsInfo2Dock.AutoSize = True
        Me.lbltsInfo2Dock.Location = New System.Drawing.Point(16, 83)
        Me.lbltsInfo2Dock.Name = "lbltsInfo2Dock"
        Me.lbltsInfo2Dock.Size = New System.Drawing.Size(181, 12)
        Me.lbltsInfo2Dock.TabIndex = 9
        Me.lbltsInfo2Dock.Text = "ツールバー（切り取り～ヘルプ）の配置"
        '
        'cbSelectionColor
        '
        Me.cbSelectionColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbSelectionColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSelectionColor.FormattingEnabled = True
        Me.cbSelectionColor.Location = New System.Drawing.Point(96, 112)
        Me.cbSelectionColor.Name = "cbSelectionColor"
        Me.cbSelectionColor.Size = New System.Drawing.Size(160, 20)
        Me.cbSelectionColor.TabIndex = 5
        '
        'lblSelectionColor
        '
        Me.lblSelectionColor.AutoSize = True
        Me.lblSelectionColor.Location = New System.Drawing.Point(16, 115)
        Me.lblSelectionColor.Name = "lblSelectionColor"
        Me.lblSelectionColor.Size = New System.Drawing.Size(71, 12)
        Me.lblSelectionColor.TabIndex = 4
        Me.lblSelectionColor.Text = "セルの選択色"
        '
        'chkInputMode
        '
        Me.chkInputMode.AutoSize = True
        Me.chkInputMode.Location = New System.Drawing.Point(16, 48)
        Me.chkInputMode.Name = "chkInputMode"
        Me.chkInputMode.Size = New System.Drawing.Size(194, 16)
        Me.chkInputMode.TabIndex = 3
        Me.chkInputMode.Text = "日本語入力モードを常に ON にする"
        Me.chkInputMode.UseVisualStyleBackColor = True
        '
        'chkStartupFlag
        '
        Me.chkStartupFlag.AutoSize = True
        Me.chkStartupFlag.Location = New System.Drawing.Point(16, 16)
        Me.chkStartupFlag.Name = "chkStartupFlag"
        Me.chkStartupFlag.Size = New System.Drawing.Size(237, 16)
        Me.chkStartupFlag.TabIndex = 2
        Me.chkStartupFlag.Text = "スタートアップに登録し、PC起動時に表示する"
        Me.chkStartupFlag.UseVisualStyleBackColor = True
        '
        'tpView
        '
        Me.tpView.Controls.Add(Me.cbHideColor)
        Me.tpView.Controls.Add(Me.lblHideColor)
        Me.tpView.Controls.Add(Me.lblHidePosition5)
        Me.tpView.Controls.Add(Me.lblHidePosition6)
        Me.tpView.Controls.Add(Me.cbAppHide)
        Me.tpView.Controls.Add(Me.lblAppHide)
        Me.tpView.Controls.Add(Me.lblFormStickOut2)
        Me.tpView.Controls.Add(Me.udFormStickOut)
        Me.tpView.Controls.Add(Me.lblFormStickOut1)
        Me.tpView.Controls.Add(Me.udShowIdelTime)
        Me.tpView.Controls.Add(Me.lblShowIdelTime2)
        Me.tpView.Controls.Add(Me.lblShowIdelTime1)
        Me.tpView.Controls.Add(Me.lblHidePosition3)
        Me.tpView.Controls.Add(Me.lblHidePosition4)
        Me.tpView.Controls.Add(Me.lblHidePosition1)
        Me.tpView.Controls.Add(Me.lblHidePosition2)
        Me.tpView.Controls.Add(Me.rbShowWay2)
        Me.tpView.Controls.Add(Me.rbShowWay1)
        Me.tpView.Controls.Add(Me.cbAppPlace)
        Me.tpView.Controls.Add(Me.lblAppPlace)
        Me.tpView.Controls.Add(Me.chkAppHide)
        Me.tpView.Controls.Add(Me.chkTopMost)
        Me.tpView.Controls.Add(Me.lblViewPosition2)
        Me.tpView.Controls.Add(Me.lblViewPosition1)
        Me.tpView.Controls.Add(Me.lblWindow)
        Me.tpView.Location = New System.Drawing.Point(4, 40)
        Me.tpView.Name = "tpView"
        Me.tpView.Padding = New System.Windows.Forms.Padding(3)
        Me.tpView.Size = New System.Drawing.Size(440, 260)
        Me.tpView.TabIndex = 5
        Me.tpView.Text = "表示"
        Me.tpView.UseVisualStyleBackColor = True
        '
        'cbHideColor
        '
        Me.cbHideColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbHideColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHideColor.FormattingEnabled = True
        Me.cbHideColor.Location = New System.Drawing.Point(264, 152)
        Me.cbHideColor.Name = "cbHideColor"
        Me.cbHideColor.Size = New System.Drawing.Size(160, 20)
        Me.cbHideColor.TabIndex = 46
        Me.cbHideColor.Visible = False
        '
        'lblHideColor
        '
        Me.lblHideColor.AutoSize = True
        Me.lblHideColor.Location = New System.Drawing.Point(216, 156)
        Me.lblHideColor.Name = "lblHideColor"
        Me.lblHideColor.Size = New System.Drawing.Size(41, 12)
        Me.lblHideColor.TabIndex = 45
        Me.lblHideColor.Text = "格納色"
        Me.lblHideColor.Visible = False
        '
        'lblHidePosition5
        '
        Me.lblHidePosition5.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition5.Location = New System.Drawing.Point(416, 17)
        Me.lblHidePosition5.Name = "lblHidePosition5"
        Me.lblHidePosition5.Size = New System.Drawing.Size(6, 6)
        Me.lblHidePosition5.TabIndex = 29
        '
        'lblHidePosition6
        '
        Me.lblHidePosition6.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition6.Location = New System.Drawing.Point(296, 17)
        Me.lblHidePosition6.Name = "lblHidePosition6"
        Me.lblHidePosition6.Size = New System.Drawing.Size(6, 6)
        Me.lblHidePosition6.TabIndex = 28
        '
        'cbAppHide
        '
        Me.cbAppHide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAppHide.FormattingEnabled = True
        Me.cbAppHide.Location = New System.Drawing.Point(120, 116)
        Me.cbAppHide.Name = "cbAppHide"
        Me.cbAppHide.Size = New System.Drawing.Size(80, 20)
        Me.cbAppHide.TabIndex = 4
        '
        'lblAppHide
        '
        Me.lblAppHide.AutoSize = True
        Me.lblAppHide.Location = New System.Drawing.Point(24, 120)
        Me.lblAppHide.Name = "lblAppHide"
        Me.lblAppHide.Size = New System.Drawing.Size(87, 12)
        Me.lblAppHide.TabIndex = 39
        Me.lblAppHide.Text = "画面の格納位置"
        '
        'lblFormStickOut2
        '
        Me.lblFormStickOut2.AutoSize = True
        Me.lblFormStickOut2.Location = New System.Drawing.Point(128, 157)
        Me.lblFormStickOut2.Name = "lblFormStickOut2"
        Me.lblFormStickOut2.Size = New System.Drawing.Size(42, 12)
        Me.lblFormStickOut2.TabIndex = 38
        Me.lblFormStickOut2.Text = "ピクセル"
        '
        'udFormStickOut
        '
        Me.udFormStickOut.BackColor = System.Drawing.Color.White
        Me.udFormStickOut.Location = New System.Drawing.Point(92, 154)
        Me.udFormStickOut.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udFormStickOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udFormStickOut.Name = "udFormStickOut"
        Me.udFormStickOut.ReadOnly = True
        Me.udFormStickOut.Size = New System.Drawing.Size(32, 19)
        Me.udFormStickOut.TabIndex = 5
        Me.udFormStickOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udFormStickOut.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblFormStickOut1
        '
        Me.lblFormStickOut1.AutoSize = True
        Me.lblFormStickOut1.Location = New System.Drawing.Point(25, 157)
        Me.lblFormStickOut1.Name = "lblFormStickOut1"
        Me.lblFormStickOut1.Size = New System.Drawing.Size(63, 12)
        Me.lblFormStickOut1.TabIndex = 36
        Me.lblFormStickOut1.Text = "格納時の幅"
        '
        'udShowIdelTime
        '
        Me.udShowIdelTime.BackColor = System.Drawing.Color.White
        Me.udShowIdelTime.DecimalPlaces = 1
        Me.udShowIdelTime.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udShowIdelTime.Location = New System.Drawing.Point(341, 200)
        Me.udShowIdelTime.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udShowIdelTime.Name = "udShowIdelTime"
        Me.udShowIdelTime.ReadOnly = True
        Me.udShowIdelTime.Size = New System.Drawing.Size(43, 19)
        Me.udShowIdelTime.TabIndex = 8
        Me.udShowIdelTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblShowIdelTime2
        '
        Me.lblShowIdelTime2.AutoSize = True
        Me.lblShowIdelTime2.Location = New System.Drawing.Point(388, 203)
        Me.lblShowIdelTime2.Name = "lblShowIdelTime2"
        Me.lblShowIdelTime2.Size = New System.Drawing.Size(17, 12)
        Me.lblShowIdelTime2.TabIndex = 34
        Me.lblShowIdelTime2.Text = "秒"
        '
        'lblShowIdelTime1
        '
        Me.lblShowIdelTime1.AutoSize = True
        Me.lblShowIdelTime1.Location = New System.Drawing.Point(256, 203)
        Me.lblShowIdelTime1.Name = "lblShowIdelTime1"
        Me.lblShowIdelTime1.Size = New System.Drawing.Size(82, 12)
        Me.lblShowIdelTime1.TabIndex = 33
        Me.lblShowIdelTime1.Text = "表示までの時間"
        '
        'lblHidePosition3
        '
        Me.lblHidePosition3.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition3.Location = New System.Drawing.Point(392, 17)
        Me.lblHidePosition3.Name = "lblHidePosition3"
        Me.lblHidePosition3.Size = New System.Drawing.Size(30, 6)
        Me.lblHidePosition3.TabIndex = 31
        '
        'lblHidePosition4
        '
        Me.lblHidePosition4.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition4.Location = New System.Drawing.Point(296, 17)
        Me.lblHidePosition4.Name = "lblHidePosition4"
        Me.lblHidePosition4.Size = New System.Drawing.Size(30, 6)
        Me.lblHidePosition4.TabIndex = 30
        '
        'lblHidePosition1
        '
        Me.lblHidePosition1.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition1.Location = New System.Drawing.Point(416, 17)
        Me.lblHidePosition1.Name = "lblHidePosition1"
        Me.lblHidePosition1.Size = New System.Drawing.Size(6, 78)
        Me.lblHidePosition1.TabIndex = 27
        '
        'lblHidePosition2
        '
        Me.lblHidePosition2.BackColor = System.Drawing.Color.Red
        Me.lblHidePosition2.Location = New System.Drawing.Point(296, 17)
        Me.lblHidePosition2.Name = "lblHidePosition2"
        Me.lblHidePosition2.Size = New System.Drawing.Size(6, 78)
        Me.lblHidePosition2.TabIndex = 26
        '
        'rbShowWay2
        '
        Me.rbShowWay2.AutoSize = True
        Me.rbShowWay2.Location = New System.Drawing.Point(24, 225)
        Me.rbShowWay2.Name = "rbShowWay2"
        Me.rbShowWay2.Size = New System.Drawing.Size(157, 16)
        Me.rbShowWay2.TabIndex = 9
        Me.rbShowWay2.Text = "ウインドウをクリックしたら表示"
        Me.rbShowWay2.UseVisualStyleBackColor = True
        '
        'rbShowWay1
        '
        Me.rbShowWay1.AutoSize = True
        Me.rbShowWay1.Checked = True
        Me.rbShowWay1.Location = New System.Drawing.Point(24, 201)
        Me.rbShowWay1.Name = "rbShowWay1"
        Me.rbShowWay1.Size = New System.Drawing.Size(226, 16)
        Me.rbShowWay1.TabIndex = 7
        Me.rbShowWay1.TabStop = True
        Me.rbShowWay1.Text = "ウインドウにマウスカーソルが接触したら表示"
        Me.rbShowWay1.UseVisualStyleBackColor = True
        '
        'cbAppPlace
        '
        Me.cbAppPlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAppPlace.FormattingEnabled = True
        Me.cbAppPlace.Location = New System.Drawing.Point(120, 20)
        Me.cbAppPlace.Name = "cbAppPlace"
        Me.cbAppPlace.Size = New System.Drawing.Size(80, 20)
        Me.cbAppPlace.TabIndex = 1
        '
        'lblAppPlace
        '
        Me.lblAppPlace.AutoSize = True
        Me.lblAppPlace.Location = New System.Drawing.Point(24, 24)
        Me.lblAppPlace.Name = "lblAppPlace"
        Me.lblAppPlace.Size = New System.Drawing.Size(87, 12)
        Me.lblAppPlace.TabIndex = 21
        Me.lblAppPlace.Text = "画面の配置位置"
        '
        'chkAppHide
        '
        Me.chkAppHide.AutoSize = True
        Me.chkAppHide.Checked = True
        Me.chkAppHide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAppHide.Location = New System.Drawing.Point(24, 88)
        Me.chkAppHide.Name = "chkAppHide"
        Me.chkAppHide.Size = New System.Drawing.Size(206, 16)
        Me.chkAppHide.TabIndex = 3
        Me.chkAppHide.Text = "アクティブでない時は画面隅に格納する"
        Me.chkAppHide.UseVisualStyleBackColor = True
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(24, 56)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(133, 16)
        Me.chkTopMost.TabIndex = 2
        Me.chkTopMost.Text = "常に最前面に表示する"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'lblViewPosition2
        '
        Me.lblViewPosition2.BackColor = System.Drawing.Color.Yellow
        Me.lblViewPosition2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblViewPosition2.Location = New System.Drawing.Point(295, 16)
        Me.lblViewPosition2.Name = "lblViewPosition2"
        Me.lblViewPosition2.Size = New System.Drawing.Size(32, 80)
        Me.lblViewPosition2.TabIndex = 42
        '
        'lblViewPosition1
        '
        Me.lblViewPosition1.BackColor = System.Drawing.Color.Yellow
        Me.lblViewPosition1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblViewPosition1.Location = New System.Drawing.Point(391, 16)
        Me.lblViewPosition1.Name = "lblViewPosition1"
        Me.lblViewPosition1.Size = New System.Drawing.Size(32, 80)
        Me.lblViewPosition1.TabIndex = 43
        '
        'lblWindow
        '
        Me.lblWindow.BackColor = System.Drawing.Color.White
        Me.lblWindow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWindow.Location = New System.Drawing.Point(295, 16)
        Me.lblWindow.Name = "lblWindow"
        Me.lblWindow.Size = New System.Drawing.Size(128, 80)
        Me.lblWindow.TabIndex = 32
        Me.lblWindow.Text = "画面"
        Me.lblWindow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpSchedule
        '
        Me.tpSchedule.Controls.Add(Me.chkMonthlyLine)
        Me.tpSchedule.Controls.Add(Me.chkAutoSelect)
        Me.tpSchedule.Controls.Add(Me.chkShowDialog)
        Me.tpSchedule.Controls.Add(Me.lblViewTerm3)
        Me.tpSchedule.Controls.Add(Me.udViewTerm2)
        Me.tpSchedule.Controls.Add(Me.lblViewTerm2)
        Me.tpSchedule.Controls.Add(Me.udViewTerm1)
        Me.tpSchedule.Controls.Add(Me.lblViewTerm)
        Me.tpSchedule.Controls.Add(Me.cbColor)
        Me.tpSchedule.Controls.Add(Me.cbWeekday)
        Me.tpSchedule.Controls.Add(Me.lblColor)
        Me.tpSchedule.Controls.Add(Me.lblSchedule)
        Me.tpSchedule.Controls.Add(Me.rbAddStyle2)
        Me.tpSchedule.Controls.Add(Me.rbAddStyle1)
        Me.tpSchedule.Location = New System.Drawing.Point(4, 40)
        Me.tpSchedule.Name = "tpSchedule"
        Me.tpSchedule.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSchedule.Size = New System.Drawing.Size(440, 260)
        Me.tpSchedule.TabIndex = 1
        Me.tpSchedule.Text = "日付スケジュール"
        Me.tpSchedule.UseVisualStyleBackColor = True
        '
        'chkMonthlyLine
        '
        Me.chkMonthlyLine.AutoSize = True
        Me.chkMonthlyLine.Location = New System.Drawing.Point(16, 216)
        Me.chkMonthlyLine.Name = "chkMonthlyLine"
        Me.chkMonthlyLine.Size = New System.Drawing.Size(170, 16)
        Me.chkMonthlyLine.TabIndex = 14
        Me.chkMonthlyLine.Text = "月の変わり目に境界線をつける"
        Me.chkMonthlyLine.UseVisualStyleBackColor = True
        '
        'chkAutoSelect
        '
        Me.chkAutoSelect.AutoSize = True
        Me.chkAutoSelect.Location = New System.Drawing.Point(16, 192)
        Me.chkAutoSelect.Name = "chkAutoSelect"
        Me.chkAutoSelect.Size = New System.Drawing.Size(157, 16)
        Me.chkAutoSelect.TabIndex = 13
        Me.chkAutoSelect.Text = "選択候補機能を ON にする"
        Me.chkAutoSelect.UseVisualStyleBackColor = True
        '
        'chkShowDialog
        '
        Me.chkShowDialog.AutoSize = True
        Me.chkShowDialog.Location = New System.Drawing.Point(120, 80)
        Me.chkShowDialog.Name = "chkShowDialog"
        Me.chkShowDialog.Size = New System.Drawing.Size(237, 16)
        Me.chkShowDialog.TabIndex = 5
        Me.chkShowDialog.Text = "追加＆削除時の確認ダイアログを表示しない"
        Me.chkShowDialog.UseVisualStyleBackColor = True
        '
        'lblViewTerm3
        '
        Me.lblViewTerm3.AutoSize = True
        Me.lblViewTerm3.Location = New System.Drawing.Point(256, 160)
        Me.lblViewTerm3.Name = "lblViewTerm3"
        Me.lblViewTerm3.Size = New System.Drawing.Size(29, 12)
        Me.lblViewTerm3.TabIndex = 12
        Me.lblViewTerm3.Text = "年後"
        '
        'udViewTerm2
        '
        Me.udViewTerm2.BackColor = System.Drawing.Color.White
        Me.udViewTerm2.Location = New System.Drawing.Point(213, 156)
        Me.udViewTerm2.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udViewTerm2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udViewTerm2.Name = "udViewTerm2"
        Me.udViewTerm2.ReadOnly = True
        Me.udViewTerm2.Size = New System.Drawing.Size(40, 19)
        Me.udViewTerm2.TabIndex = 11
        Me.udViewTerm2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udViewTerm2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblViewTerm2
        '
        Me.lblViewTerm2.AutoSize = True
        Me.lblViewTerm2.Location = New System.Drawing.Point(160, 160)
        Me.lblViewTerm2.Name = "lblViewTerm2"
        Me.lblViewTerm2.Size = New System.Drawing.Size(49, 12)
        Me.lblViewTerm2.TabIndex = 10
        Me.lblViewTerm2.Text = "年前 ～ "
        '
        'udViewTerm1
        '
        Me.udViewTerm1.BackColor = System.Drawing.Color.White
        Me.udViewTerm1.Location = New System.Drawing.Point(117, 156)
        Me.udViewTerm1.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udViewTerm1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udViewTerm1.Name = "udViewTerm1"
        Me.udViewTerm1.ReadOnly = True
        Me.udViewTerm1.Size = New System.Drawing.Size(40, 19)
        Me.udViewTerm1.TabIndex = 9
        Me.udViewTerm1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udViewTerm1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblViewTerm
        '
        Me.lblViewTerm.AutoSize = True
        Me.lblViewTerm.Location = New System.Drawing.Point(16, 160)
        Me.lblViewTerm.Name = "lblViewTerm"
        Me.lblViewTerm.Size = New System.Drawing.Size(53, 12)
        Me.lblViewTerm.TabIndex = 8
        Me.lblViewTerm.Text = "表示期間"
        '
        'cbColor
        '
        Me.cbColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColor.FormattingEnabled = True
        Me.cbColor.Location = New System.Drawing.Point(205, 120)
        Me.cbColor.Name = "cbColor"
        Me.cbColor.Size = New System.Drawing.Size(160, 20)
        Me.cbColor.TabIndex = 7
        '
        'cbWeekday
        '
        Me.cbWeekday.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbWeekday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWeekday.FormattingEnabled = True
        Me.cbWeekday.Location = New System.Drawing.Point(117, 120)
        Me.cbWeekday.Name = "cbWeekday"
        Me.cbWeekday.Size = New System.Drawing.Size(80, 20)
        Me.cbWeekday.TabIndex = 6
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(16, 125)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(41, 12)
        Me.lblColor.TabIndex = 5
        Me.lblColor.Text = "表示色"
        '
        'lblSchedule
        '
        Me.lblSchedule.AutoSize = True
        Me.lblSchedule.Location = New System.Drawing.Point(16, 21)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(87, 12)
        Me.lblSchedule.TabIndex = 1
        Me.lblSchedule.Text = "行の追加＆削除"
        '
        'rbAddStyle2
        '
        Me.rbAddStyle2.AutoSize = True
        Me.rbAddStyle2.Location = New System.Drawing.Point(120, 48)
        Me.rbAddStyle2.Name = "rbAddStyle2"
        Me.rbAddStyle2.Size = New System.Drawing.Size(253, 16)
        Me.rbAddStyle2.TabIndex = 4
        Me.rbAddStyle2.Tag = ""
        Me.rbAddStyle2.Text = "右クリックメニューに加え、入力すると自動的に行う"
        Me.rbAddStyle2.UseVisualStyleBackColor = True
        '
        'rbAddStyle1
        '
        Me.rbAddStyle1.AutoSize = True
        Me.rbAddStyle1.Checked = True
        Me.rbAddStyle1.Location = New System.Drawing.Point(120, 21)
        Me.rbAddStyle1.Name = "rbAddStyle1"
        Me.rbAddStyle1.Size = New System.Drawing.Size(145, 16)
        Me.rbAddStyle1.TabIndex = 3
        Me.rbAddStyle1.TabStop = True
        Me.rbAddStyle1.Tag = ""
        Me.rbAddStyle1.Text = "右クリックメニューにより行う"
        Me.rbAddStyle1.UseVisualStyleBackColor = True
        '
        'tpTimeSchedule
        '
        Me.tpTimeSchedule.Controls.Add(Me.chkTimeCheckVisible)
        Me.tpTimeSchedule.Controls.Add(Me.lblViewTime4)
        Me.tpTimeSchedule.Controls.Add(Me.lblViewTime1)
        Me.tpTimeSchedule.Controls.Add(Me.lblViewTime3)
        Me.tpTimeSchedule.Controls.Add(Me.udViewTime2)
        Me.tpTimeSchedule.Controls.Add(Me.lblViewTime2)
        Me.tpTimeSchedule.Controls.Add(Me.udViewTime1)
        Me.tpTimeSchedule.Controls.Add(Me.cbViewTime)
        Me.tpTimeSchedule.Controls.Add(Me.chkTimeScheduleVisible)
        Me.tpTimeSchedule.Location = New System.Drawing.Point(4, 40)
        Me.tpTimeSchedule.Name = "tpTimeSchedule"
        Me.tpTimeSchedule.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTimeSchedule.Size = New System.Drawing.Size(440, 260)
        Me.tpTimeSchedule.TabIndex = 6
        Me.tpTimeSchedule.Text = "時間スケジュール"
        Me.tpTimeSchedule.UseVisualStyleBackColor = True
        '
        'chkTimeCheckVisible
        '
        Me.chkTimeCheckVisible.AutoSize = True
        Me.chkTimeCheckVisible.Checked = True
        Me.chkTimeCheckVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTimeCheckVisible.Location = New System.Drawing.Point(16, 98)
        Me.chkTimeCheckVisible.Name = "chkTimeCheckVisible"
        Me.chkTimeCheckVisible.Size = New System.Drawing.Size(298, 16)
        Me.chkTimeCheckVisible.TabIndex = 29
        Me.chkTimeCheckVisible.Text = "日付スケジュールに時間スケジュールのチェック列を表示する"
        Me.chkTimeCheckVisible.UseVisualStyleBackColor = True
        '
        'lblViewTime4
        '
        Me.lblViewTime4.AutoSize = True
        Me.lblViewTime4.Location = New System.Drawing.Point(336, 60)
        Me.lblViewTime4.Name = "lblViewTime4"
        Me.lblViewTime4.Size = New System.Drawing.Size(29, 12)
        Me.lblViewTime4.TabIndex = 28
        Me.lblViewTime4.Text = "単位"
        '
        'lblViewTime1
        '
        Me.lblViewTime1.AutoSize = True
        Me.lblViewTime1.Location = New System.Drawing.Point(16, 60)
        Me.lblViewTime1.Name = "lblViewTime1"
        Me.lblViewTime1.Size = New System.Drawing.Size(53, 12)
        Me.lblViewTime1.TabIndex = 27
        Me.lblViewTime1.Text = "表示時間"
        '
        'lblViewTime3
        '
        Me.lblViewTime3.AutoSize = True
        Me.lblViewTime3.Location = New System.Drawing.Point(224, 60)
        Me.lblViewTime3.Name = "lblViewTime3"
        Me.lblViewTime3.Size = New System.Drawing.Size(19, 12)
        Me.lblViewTime3.TabIndex = 26
        Me.lblViewTime3.Text = ":00"
        '
        'udViewTime2
        '
        Me.udViewTime2.BackColor = System.Drawing.Color.White
        Me.udViewTime2.Location = New System.Drawing.Point(181, 56)
        Me.udViewTime2.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.udViewTime2.Name = "udViewTime2"
        Me.udViewTime2.ReadOnly = True
        Me.udViewTime2.Size = New System.Drawing.Size(40, 19)
        Me.udViewTime2.TabIndex = 24
        Me.udViewTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblViewTime2
        '
        Me.lblViewTime2.AutoSize = True
        Me.lblViewTime2.Location = New System.Drawing.Point(136, 60)
        Me.lblViewTime2.Name = "lblViewTime2"
        Me.lblViewTime2.Size = New System.Drawing.Size(39, 12)
        Me.lblViewTime2.TabIndex = 23
        Me.lblViewTime2.Text = ":00 ～ "
        '
        'udViewTime1
        '
        Me.udViewTime1.BackColor = System.Drawing.Color.White
        Me.udViewTime1.Location = New System.Drawing.Point(93, 56)
        Me.udViewTime1.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.udViewTime1.Name = "udViewTime1"
        Me.udViewTime1.ReadOnly = True
        Me.udViewTime1.Size = New System.Drawing.Size(40, 19)
        Me.udViewTime1.TabIndex = 22
        Me.udViewTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbViewTime
        '
        Me.cbViewTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbViewTime.FormattingEnabled = True
        Me.cbViewTime.Location = New System.Drawing.Point(264, 56)
        Me.cbViewTime.Name = "cbViewTime"
        Me.cbViewTime.Size = New System.Drawing.Size(64, 20)
        Me.cbViewTime.TabIndex = 25
        '
        'chkTimeScheduleVisible
        '
        Me.chkTimeScheduleVisible.AutoSize = True
        Me.chkTimeScheduleVisible.Checked = True
        Me.chkTimeScheduleVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTimeScheduleVisible.Location = New System.Drawing.Point(16, 24)
        Me.chkTimeScheduleVisible.Name = "chkTimeScheduleVisible"
        Me.chkTimeScheduleVisible.Size = New System.Drawing.Size(156, 16)
        Me.chkTimeScheduleVisible.TabIndex = 21
        Me.chkTimeScheduleVisible.Text = "時間スケジュールを表示する"
        Me.chkTimeScheduleVisible.UseVisualStyleBackColor = True
        '
        'tpMemo
        '
        Me.tpMemo.Controls.Add(Me.btnLimitDelete)
        Me.tpMemo.Controls.Add(Me.btnLimitAdd)
        Me.tpMemo.Controls.Add(Me.dgvLimit)
        Me.tpMemo.Controls.Add(Me.chkShowTarget)
        Me.tpMemo.Controls.Add(Me.chkTodoMode)
        Me.tpMemo.Controls.Add(Me.udMemoRows)
        Me.tpMemo.Controls.Add(Me.lblRows)
        Me.tpMemo.Controls.Add(Me.chkMultiColumns)
        Me.tpMemo.Controls.Add(Me.chkMemoVisible)
        Me.tpMemo.Location = New System.Drawing.Point(4, 40)
        Me.tpMemo.Name = "tpMemo"
        Me.tpMemo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMemo.Size = New System.Drawing.Size(440, 260)
        Me.tpMemo.TabIndex = 4
        Me.tpMemo.Text = "メモ"
        Me.tpMemo.UseVisualStyleBackColor = True
        '
        'btnLimitDelete
        '
        Me.btnLimitDelete.Location = New System.Drawing.Point(312, 136)
        Me.btnLimitDelete.Name = "btnLimitDelete"
        Me.btnLimitDelete.Size = New System.Drawing.Size(112, 24)
        Me.btnLimitDelete.TabIndex = 10
        Me.btnLimitDelete.Text = "削除(&D)"
        Me.btnLimitDelete.UseVisualStyleBackColor = True
        '
        'btnLimitAdd
        '
        Me.btnLimitAdd.Location = New System.Drawing.Point(312, 104)
        Me.btnLimitAdd.Name = "btnLimitAdd"
        Me.btnLimitAdd.Size = New System.Drawing.Size(112, 24)
        Me.btnLimitAdd.TabIndex = 9
        Me.btnLimitAdd.Text = "追加(&A)..."
        Me.btnLimitAdd.UseVisualStyleBackColor = True
        '
        'dgvLimit
        '
        Me.dgvLimit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLimit.Location = New System.Drawing.Point(32, 104)
        Me.dgvLimit.Name = "dgvLimit"
        Me.dgvLimit.RowTemplate.Height = 21
        Me.dgvLimit.Size = New System.Drawing.Size(264, 112)
        Me.dgvLimit.TabIndex = 8
        '
        'chkShowTarget
        '
        Me.chkShowTarget.AutoSize = True
        Me.chkShowTarget.Checked = True
        Me.chkShowTarget.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTarget.Location = New System.Drawing.Point(16, 48)
        Me.chkShowTarget.Name = "chkShowTarget"
        Me.chkShowTarget.Size = New System.Drawing.Size(263, 16)
        Me.chkShowTarget.TabIndex = 6
        Me.chkShowTarget.Text = "ファイルおよびフォルダの関連付け機能を有効にする"
        Me.chkShowTarget.UseVisualStyleBackColor = True
        '
        'chkTodoMode
        '
        Me.chkTodoMode.AutoSize = True
        Me.chkTodoMode.Checked = True
        Me.chkTodoMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTodoMode.Location = New System.Drawing.Point(16, 72)
        Me.chkTodoMode.Name = "chkTodoMode"
        Me.chkTodoMode.Size = New System.Drawing.Size(249, 16)
        Me.chkTodoMode.TabIndex = 3
        Me.chkTodoMode.Text = "TODO機能を有効にする（チェックと期限の表示）"
        Me.chkTodoMode.UseVisualStyleBackColor = True
        '
        'udMemoRows
        '
        Me.udMemoRows.BackColor = System.Drawing.Color.White
        Me.udMemoRows.Location = New System.Drawing.Point(200, 21)
        Me.udMemoRows.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.udMemoRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udMemoRows.Name = "udMemoRows"
        Me.udMemoRows.ReadOnly = True
        Me.udMemoRows.Size = New System.Drawing.Size(40, 19)
        Me.udMemoRows.TabIndex = 5
        Me.udMemoRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udMemoRows.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'lblRows
        '
        Me.lblRows.AutoSize = True
        Me.lblRows.Location = New System.Drawing.Point(128, 24)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(56, 12)
        Me.lblRows.TabIndex = 4
        Me.lblRows.Text = "メモの行数"
        '
        'chkMultiColumns
        '
        Me.chkMultiColumns.AutoSize = True
        Me.chkMultiColumns.Location = New System.Drawing.Point(16, 232)
        Me.chkMultiColumns.Name = "chkMultiColumns"
        Me.chkMultiColumns.Size = New System.Drawing.Size(123, 16)
        Me.chkMultiColumns.TabIndex = 2
        Me.chkMultiColumns.Text = "２列でメモを表示する"
        Me.chkMultiColumns.UseVisualStyleBackColor = True
        '
        'chkMemoVisible
        '
        Me.chkMemoVisible.AutoSize = True
        Me.chkMemoVisible.Checked = True
        Me.chkMemoVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMemoVisible.Location = New System.Drawing.Point(16, 24)
        Me.chkMemoVisible.Name = "chkMemoVisible"
        Me.chkMemoVisible.Size = New System.Drawing.Size(93, 16)
        Me.chkMemoVisible.TabIndex = 1
        Me.chkMemoVisible.Text = "メモを表示する"
        Me.chkMemoVisible.UseVisualStyleBackColor = True
        '
        'tpDialy
        '
        Me.tpDialy.Controls.Add(Me.chkDiaryCheckVisible)
        Me.tpDialy.Controls.Add(Me.chkDiary)
        Me.tpDialy.Location = New System.Drawing.Point(4, 40)
        Me.tpDialy.Name = "tpDialy"
        Me.tpDialy.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDialy.Size = New System.Drawing.Size(440, 260)
        Me.tpDialy.TabIndex = 14
        Me.tpDialy.Text = "日記"
        Me.tpDialy.UseVisualStyleBackColor = True
        '
        'chkDiaryCheckVisible
        '
        Me.chkDiaryCheckVisible.AutoSize = True
        Me.chkDiaryCheckVisible.Location = New System.Drawing.Point(16, 56)
        Me.chkDiaryCheckVisible.Name = "chkDiaryCheckVisible"
        Me.chkDiaryCheckVisible.Size = New System.Drawing.Size(242, 16)
        Me.chkDiaryCheckVisible.TabIndex = 32
        Me.chkDiaryCheckVisible.Text = "日付スケジュールに日記のチェック列を表示する"
        Me.chkDiaryCheckVisible.UseVisualStyleBackColor = True
        '
        'chkDiary
        '
        Me.chkDiary.AutoSize = True
        Me.chkDiary.Checked = True
        Me.chkDiary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDiary.Location = New System.Drawing.Point(16, 24)
        Me.chkDiary.Name = "chkDiary"
        Me.chkDiary.Size = New System.Drawing.Size(100, 16)
        Me.chkDiary.TabIndex = 31
        Me.chkDiary.Text = "日記を表示する"
        Me.chkDiary.UseVisualStyleBackColor = True
        '
        'tpHoliday
        '
        Me.tpHoliday.Controls.Add(Me.lblHolidayInfo)
        Me.tpHoliday.Controls.Add(Me.btnHolidayInport)
        Me.tpHoliday.Controls.Add(Me.dgvHoliday)
        Me.tpHoliday.Location = New System.Drawing.Point(4, 40)
        Me.tpHoliday.Name = "tpHoliday"
        Me.tpHoliday.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHoliday.Size = New System.Drawing.Size(440, 260)
        Me.tpHoliday.TabIndex = 2
        Me.tpHoliday.Text = "祝日"
        Me.tpHoliday.UseVisualStyleBackColor = True
        '
        'lblHolidayInfo
        '
        Me.lblHolidayInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHolidayInfo.Location = New System.Drawing.Point(304, 56)
        Me.lblHolidayInfo.Name = "lblHolidayInfo"
        Me.lblHolidayInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.lblHolidayInfo.Size = New System.Drawing.Size(120, 192)
        Me.lblHolidayInfo.TabIndex = 5
        '
        'btnHolidayInport
        '
        Me.btnHolidayInport.Location = New System.Drawing.Point(304, 16)
        Me.btnHolidayInport.Name = "btnHolidayInport"
        Me.btnHolidayInport.Size = New System.Drawing.Size(120, 24)
        Me.btnHolidayInport.TabIndex = 4
        Me.btnHolidayInport.Text = "ファイルのインポート..."
        Me.btnHolidayInport.UseVisualStyleBackColor = True
        '
        'dgvHoliday
        '
        Me.dgvHoliday.AllowUserToAddRows = False
        Me.dgvHoliday.AllowUserToDeleteRows = False
        Me.dgvHoliday.AllowUserToResizeColumns = False
        Me.dgvHoliday.AllowUserToResizeRows = False
        Me.dgvHoliday.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHoliday.ColumnHeadersVisible = False
        Me.dgvHoliday.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DateColumn, Me.HolidayColumn})
        Me.dgvHoliday.Location = New System.Drawing.Point(16, 16)
        Me.dgvHoliday.Name = "dgvHoliday"
        Me.dgvHoliday.ReadOnly = True
        Me.dgvHoliday.RowHeadersVisible = False
        Me.dgvHoliday.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvHoliday.RowTemplate.Height = 21
        Me.dgvHoliday.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHoliday.Size = New System.Drawing.Size(272, 232)
        Me.dgvHoliday.TabIndex = 3
        '
        'tpJapaneseLunisolar
        '
        Me.tpJapaneseLunisolar.Controls.Add(Me.cbJapaneseLunisolarColor)
        Me.tpJapaneseLunisolar.Controls.Add(Me.cbJapaneseLunisolar)
        Me.tpJapaneseLunisolar.Controls.Add(Me.lblJapaneseLunisolarColor)
        Me.tpJapaneseLunisolar.Controls.Add(Me.rbJapaneseLunisolarVisible3)
        Me.tpJapaneseLunisolar.Controls.Add(Me.rbJapaneseLunisolarVisible2)
        Me.tpJapaneseLunisolar.Controls.Add(Me.rbJapaneseLunisolarVisible1)
        Me.tpJapaneseLunisolar.Location = New System.Drawing.Point(4, 40)
        Me.tpJapaneseLunisolar.Name = "tpJapaneseLunisolar"
        Me.tpJapaneseLunisolar.Padding = New System.Windows.Forms.Padding(3)
        Me.tpJapaneseLunisolar.Size = New System.Drawing.Size(440, 260)
        Me.tpJapaneseLunisolar.TabIndex = 12
        Me.tpJapaneseLunisolar.Text = "六曜"
        Me.tpJapaneseLunisolar.UseVisualStyleBackColor = True
        '
        'cbJapaneseLunisolarColor
        '
        Me.cbJapaneseLunisolarColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbJapaneseLunisolarColor.FormattingEnabled = True
        Me.cbJapaneseLunisolarColor.Location = New System.Drawing.Point(160, 107)
        Me.cbJapaneseLunisolarColor.Name = "cbJapaneseLunisolarColor"
        Me.cbJapaneseLunisolarColor.Size = New System.Drawing.Size(160, 20)
        Me.cbJapaneseLunisolarColor.TabIndex = 28
        '
        'cbJapaneseLunisolar
        '
        Me.cbJapaneseLunisolar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbJapaneseLunisolar.FormattingEnabled = True
        Me.cbJapaneseLunisolar.Location = New System.Drawing.Point(72, 107)
        Me.cbJapaneseLunisolar.Name = "cbJapaneseLunisolar"
        Me.cbJapaneseLunisolar.Size = New System.Drawing.Size(80, 20)
        Me.cbJapaneseLunisolar.TabIndex = 27
        '
        'lblJapaneseLunisolarColor
        '
        Me.lblJapaneseLunisolarColor.AutoSize = True
        Me.lblJapaneseLunisolarColor.Location = New System.Drawing.Point(16, 112)
        Me.lblJapaneseLunisolarColor.Name = "lblJapaneseLunisolarColor"
        Me.lblJapaneseLunisolarColor.Size = New System.Drawing.Size(41, 12)
        Me.lblJapaneseLunisolarColor.TabIndex = 26
        Me.lblJapaneseLunisolarColor.Text = "表示色"
        '
        'rbJapaneseLunisolarVisible3
        '
        Me.rbJapaneseLunisolarVisible3.AutoSize = True
        Me.rbJapaneseLunisolarVisible3.Checked = True
        Me.rbJapaneseLunisolarVisible3.Location = New System.Drawing.Point(16, 72)
        Me.rbJapaneseLunisolarVisible3.Name = "rbJapaneseLunisolarVisible3"
        Me.rbJapaneseLunisolarVisible3.Size = New System.Drawing.Size(128, 16)
        Me.rbJapaneseLunisolarVisible3.TabIndex = 25
        Me.rbJapaneseLunisolarVisible3.TabStop = True
        Me.rbJapaneseLunisolarVisible3.Text = "六曜をセルに表示する"
        Me.rbJapaneseLunisolarVisible3.UseVisualStyleBackColor = True
        '
        'rbJapaneseLunisolarVisible2
        '
        Me.rbJapaneseLunisolarVisible2.AutoSize = True
        Me.rbJapaneseLunisolarVisible2.Location = New System.Drawing.Point(16, 48)
        Me.rbJapaneseLunisolarVisible2.Name = "rbJapaneseLunisolarVisible2"
        Me.rbJapaneseLunisolarVisible2.Size = New System.Drawing.Size(162, 16)
        Me.rbJapaneseLunisolarVisible2.TabIndex = 24
        Me.rbJapaneseLunisolarVisible2.Text = "六曜をツールチップに表示する"
        Me.rbJapaneseLunisolarVisible2.UseVisualStyleBackColor = True
        '
        'rbJapaneseLunisolarVisible1
        '
        Me.rbJapaneseLunisolarVisible1.AutoSize = True
        Me.rbJapaneseLunisolarVisible1.Location = New System.Drawing.Point(16, 24)
        Me.rbJapaneseLunisolarVisible1.Name = "rbJapaneseLunisolarVisible1"
        Me.rbJapaneseLunisolarVisible1.Size = New System.Drawing.Size(109, 16)
        Me.rbJapaneseLunisolarVisible1.TabIndex = 23
        Me.rbJapaneseLunisolarVisible1.Text = "六曜を表示しない"
        Me.rbJapaneseLunisolarVisible1.UseVisualStyleBackColor = True
        '
        'tpRegularSchedule
        '
        Me.tpRegularSchedule.Controls.Add(Me.btnRegularScheduleDelete)
        Me.tpRegularSchedule.Controls.Add(Me.btnRegularScheduleAdd)
        Me.tpRegularSchedule.Controls.Add(Me.dgvRegularSchedule)
        Me.tpRegularSchedule.Location = New System.Drawing.Point(4, 40)
        Me.tpRegularSchedule.Name = "tpRegularSchedule"
        Me.tpRegularSchedule.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRegularSchedule.Size = New System.Drawing.Size(440, 260)
        Me.tpRegularSchedule.TabIndex = 7
        Me.tpRegularSchedule.Text = "定例スケジュール"
        Me.tpRegularSchedule.UseVisualStyleBackColor = True
        '
        'btnRegularScheduleDelete
        '
        Me.btnRegularScheduleDelete.Location = New System.Drawing.Point(312, 224)
        Me.btnRegularScheduleDelete.Name = "btnRegularScheduleDelete"
        Me.btnRegularScheduleDelete.Size = New System.Drawing.Size(112, 24)
        Me.btnRegularScheduleDelete.TabIndex = 7
        Me.btnRegularScheduleDelete.Text = "削除(&D)"
        Me.btnRegularScheduleDelete.UseVisualStyleBackColor = True
        '
        'btnRegularScheduleAdd
        '
        Me.btnRegularScheduleAdd.Location = New System.Drawing.Point(192, 224)
        Me.btnRegularScheduleAdd.Name = "btnRegularScheduleAdd"
        Me.btnRegularScheduleAdd.Size = New System.Drawing.Size(112, 24)
        Me.btnRegularScheduleAdd.TabIndex = 5
        Me.btnRegularScheduleAdd.Text = "追加(&A)..."
        Me.btnRegularScheduleAdd.UseVisualStyleBackColor = True
        '
        'dgvRegularSchedule
        '
        Me.dgvRegularSchedule.Location = New System.Drawing.Point(16, 16)
        Me.dgvRegularSchedule.Name = "dgvRegularSchedule"
        Me.dgvRegularSchedule.RowTemplate.Height = 21
        Me.dgvRegularSchedule.Size = New System.Drawing.Size(408, 200)
        Me.dgvRegularSchedule.TabIndex = 4
        '
        'tpAlarm
        '
        Me.tpAlarm.Controls.Add(Me.btnAlarmDelete)
        Me.tpAlarm.Controls.Add(Me.btnAlarmAdd)
        Me.tpAlarm.Controls.Add(Me.dgvAlarm)
        Me.tpAlarm.Controls.Add(Me.btnAlarmFile)
        Me.tpAlarm.Controls.Add(Me.txtAlarmFile)
        Me.tpAlarm.Controls.Add(Me.chkAlarmFile)
        Me.tpAlarm.Location = New System.Drawing.Point(4, 40)
        Me.tpAlarm.Name = "tpAlarm"
        Me.tpAlarm.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAlarm.Size = New System.Drawing.Size(440, 260)
        Me.tpAlarm.TabIndex = 13
        Me.tpAlarm.Text = "アラーム"
        Me.tpAlarm.UseVisualStyleBackColor = True
        '
        'btnAlarmDelete
        '
        Me.btnAlarmDelete.Location = New System.Drawing.Point(312, 160)
        Me.btnAlarmDelete.Name = "btnAlarmDelete"
        Me.btnAlarmDelete.Size = New System.Drawing.Size(112, 24)
        Me.btnAlarmDelete.TabIndex = 4
        Me.btnAlarmDelete.Text = "削除(&D)"
        Me.btnAlarmDelete.UseVisualStyleBackColor = True
        '
        'btnAlarmAdd
        '
        Me.btnAlarmAdd.Location = New System.Drawing.Point(192, 160)
        Me.btnAlarmAdd.Name = "btnAlarmAdd"
        Me.btnAlarmAdd.Size = New System.Drawing.Size(112, 24)
        Me.btnAlarmAdd.TabIndex = 2
        Me.btnAlarmAdd.Text = "追加(&A)..."
        Me.btnAlarmAdd.UseVisualStyleBackColor = True
        '
        'dgvAlarm
        '
        Me.dgvAlarm.Location = New System.Drawing.Point(16, 16)
        Me.dgvAlarm.Name = "dgvAlarm"
        Me.dgvAlarm.RowTemplate.Height = 21
        Me.dgvAlarm.Size = New System.Drawing.Size(408, 136)
        Me.dgvAlarm.TabIndex = 1
        '
        'btnAlarmFile
        '
        Me.btnAlarmFile.Location = New System.Drawing.Point(360, 222)
        Me.btnAlarmFile.Name = "btnAlarmFile"
        Me.btnAlarmFile.Size = New System.Drawing.Size(64, 24)
        Me.btnAlarmFile.TabIndex = 7
        Me.btnAlarmFile.Text = "参照..."
        Me.btnAlarmFile.UseVisualStyleBackColor = True
        '
        'txtAlarmFile
        '
        Me.txtAlarmFile.BackColor = System.Drawing.Color.White
        Me.txtAlarmFile.Location = New System.Drawing.Point(16, 224)
        Me.txtAlarmFile.Name = "txtAlarmFile"
        Me.txtAlarmFile.ReadOnly = True
        Me.txtAlarmFile.Size = New System.Drawing.Size(336, 19)
        Me.txtAlarmFile.TabIndex = 6
        '
        'chkAlarmFile
        '
        Me.chkAlarmFile.AutoSize = True
        Me.chkAlarmFile.Checked = True
        Me.chkAlarmFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlarmFile.Location = New System.Drawing.Point(16, 200)
        Me.chkAlarmFile.Name = "chkAlarmFile"
        Me.chkAlarmFile.Size = New System.Drawing.Size(287, 16)
        Me.chkAlarmFile.TabIndex = 5
        Me.chkAlarmFile.Text = "音楽ファイルを指定する（標準のアラーム音以外の利用）"
        Me.chkAlarmFile.UseVisualStyleBackColor = True
        '
        'tpDayCount
        '
        Me.tpDayCount.Controls.Add(Me.chkStartupDayCount)
        Me.tpDayCount.Controls.Add(Me.cbViewStyle)
        Me.tpDayCount.Controls.Add(Me.lblViewStyle)
        Me.tpDayCount.Controls.Add(Me.btnPreview)
        Me.tpDayCount.Controls.Add(Me.txtWindowTitle)
        Me.tpDayCount.Controls.Add(Me.chkWindowTitle)
        Me.tpDayCount.Controls.Add(Me.chkMinusCount)
        Me.tpDayCount.Controls.Add(Me.chkFirstDayCount)
        Me.tpDayCount.Controls.Add(Me.txtBack)
        Me.tpDayCount.Controls.Add(Me.lblBack)
        Me.tpDayCount.Controls.Add(Me.txtFront)
        Me.tpDayCount.Controls.Add(Me.lblFront)
        Me.tpDayCount.Controls.Add(Me.udDate3)
        Me.tpDayCount.Controls.Add(Me.udDate2)
        Me.tpDayCount.Controls.Add(Me.udDate1)
        Me.tpDayCount.Controls.Add(Me.lblDate4)
        Me.tpDayCount.Controls.Add(Me.lblDate3)
        Me.tpDayCount.Controls.Add(Me.lblDate2)
        Me.tpDayCount.Controls.Add(Me.lblDate1)
        Me.tpDayCount.Location = New System.Drawing.Point(4, 40)
        Me.tpDayCount.Name = "tpDayCount"
        Me.tpDayCount.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDayCount.Size = New System.Drawing.Size(440, 260)
        Me.tpDayCount.TabIndex = 8
        Me.tpDayCount.Text = "日数計算"
        Me.tpDayCount.UseVisualStyleBackColor = True
        '
        'chkStartupDayCount
        '
        Me.chkStartupDayCount.AutoSize = True
        Me.chkStartupDayCount.Location = New System.Drawing.Point(72, 48)
        Me.chkStartupDayCount.Name = "chkStartupDayCount"
        Me.chkStartupDayCount.Size = New System.Drawing.Size(112, 16)
        Me.chkStartupDayCount.TabIndex = 2
        Me.chkStartupDayCount.Text = "起動時に表示する"
        Me.chkStartupDayCount.UseVisualStyleBackColor = True
        '
        'cbViewStyle
        '
        Me.cbViewStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbViewStyle.FormattingEnabled = True
        Me.cbViewStyle.Location = New System.Drawing.Point(72, 16)
        Me.cbViewStyle.Name = "cbViewStyle"
        Me.cbViewStyle.Size = New System.Drawing.Size(200, 20)
        Me.cbViewStyle.TabIndex = 1
        '
        'lblViewStyle
        '
        Me.lblViewStyle.AutoSize = True
        Me.lblViewStyle.Location = New System.Drawing.Point(16, 19)
        Me.lblViewStyle.Name = "lblViewStyle"
        Me.lblViewStyle.Size = New System.Drawing.Size(29, 12)
        Me.lblViewStyle.TabIndex = 45
        Me.lblViewStyle.Text = "表示"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(328, 224)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(96, 24)
        Me.btnPreview.TabIndex = 12
        Me.btnPreview.Text = "プレビュー(&V)"
        '
        'txtWindowTitle
        '
        Me.txtWindowTitle.Enabled = False
        Me.txtWindowTitle.Location = New System.Drawing.Point(184, 184)
        Me.txtWindowTitle.Name = "txtWindowTitle"
        Me.txtWindowTitle.Size = New System.Drawing.Size(240, 19)
        Me.txtWindowTitle.TabIndex = 9
        '
        'chkWindowTitle
        '
        Me.chkWindowTitle.AutoSize = True
        Me.chkWindowTitle.Location = New System.Drawing.Point(16, 185)
        Me.chkWindowTitle.Name = "chkWindowTitle"
        Me.chkWindowTitle.Size = New System.Drawing.Size(154, 16)
        Me.chkWindowTitle.TabIndex = 8
        Me.chkWindowTitle.Text = "ウィンドウタイトルを編集する"
        Me.chkWindowTitle.UseVisualStyleBackColor = True
        '
        'chkMinusCount
        '
        Me.chkMinusCount.AutoSize = True
        Me.chkMinusCount.Location = New System.Drawing.Point(16, 233)
        Me.chkMinusCount.Name = "chkMinusCount"
        Me.chkMinusCount.Size = New System.Drawing.Size(151, 16)
        Me.chkMinusCount.TabIndex = 11
        Me.chkMinusCount.Text = "日数をマイナス表記(-)する"
        Me.chkMinusCount.UseVisualStyleBackColor = True
        '
        'chkFirstDayCount
        '
        Me.chkFirstDayCount.AutoSize = True
        Me.chkFirstDayCount.Location = New System.Drawing.Point(16, 210)
        Me.chkFirstDayCount.Name = "chkFirstDayCount"
        Me.chkFirstDayCount.Size = New System.Drawing.Size(123, 16)
        Me.chkFirstDayCount.TabIndex = 10
        Me.chkFirstDayCount.Text = "設定日をカウントする"
        Me.chkFirstDayCount.UseVisualStyleBackColor = True
        '
        'txtBack
        '
        Me.txtBack.Location = New System.Drawing.Point(72, 144)
        Me.txtBack.Name = "txtBack"
        Me.txtBack.Size = New System.Drawing.Size(352, 19)
        Me.txtBack.TabIndex = 7
        '
        'lblBack
        '
        Me.lblBack.AutoSize = True
        Me.lblBack.Location = New System.Drawing.Point(16, 147)
        Me.lblBack.Name = "lblBack"
        Me.lblBack.Size = New System.Drawing.Size(29, 12)
        Me.lblBack.TabIndex = 43
        Me.lblBack.Text = "後文"
        '
        'txtFront
        '
        Me.txtFront.Location = New System.Drawing.Point(72, 112)
        Me.txtFront.Name = "txtFront"
        Me.txtFront.Size = New System.Drawing.Size(352, 19)
        Me.txtFront.TabIndex = 6
        '
        'lblFront
        '
        Me.lblFront.AutoSize = True
        Me.lblFront.Location = New System.Drawing.Point(16, 115)
        Me.lblFront.Name = "lblFront"
        Me.lblFront.Size = New System.Drawing.Size(29, 12)
        Me.lblFront.TabIndex = 42
        Me.lblFront.Text = "前文"
        '
        'udDate3
        '
        Me.udDate3.Location = New System.Drawing.Point(232, 77)
        Me.udDate3.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udDate3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDate3.Name = "udDate3"
        Me.udDate3.Size = New System.Drawing.Size(40, 19)
        Me.udDate3.TabIndex = 5
        Me.udDate3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDate3.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'udDate2
        '
        Me.udDate2.Location = New System.Drawing.Point(160, 77)
        Me.udDate2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udDate2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDate2.Name = "udDate2"
        Me.udDate2.Size = New System.Drawing.Size(40, 19)
        Me.udDate2.TabIndex = 4
        Me.udDate2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDate2.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'udDate1
        '
        Me.udDate1.Location = New System.Drawing.Point(72, 77)
        Me.udDate1.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.udDate1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udDate1.Name = "udDate1"
        Me.udDate1.Size = New System.Drawing.Size(56, 19)
        Me.udDate1.TabIndex = 3
        Me.udDate1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udDate1.Value = New Decimal(New Integer() {2007, 0, 0, 0})
        '
        'lblDate4
        '
        Me.lblDate4.AutoSize = True
        Me.lblDate4.Location = New System.Drawing.Point(280, 80)
        Me.lblDate4.Name = "lblDate4"
        Me.lblDate4.Size = New System.Drawing.Size(17, 12)
        Me.lblDate4.TabIndex = 41
        Me.lblDate4.Text = "日"
        '
        'lblDate3
        '
        Me.lblDate3.AutoSize = True
        Me.lblDate3.Location = New System.Drawing.Point(208, 80)
        Me.lblDate3.Name = "lblDate3"
        Me.lblDate3.Size = New System.Drawing.Size(17, 12)
        Me.lblDate3.TabIndex = 39
        Me.lblDate3.Text = "月"
        '
        'lblDate2
        '
        Me.lblDate2.AutoSize = True
        Me.lblDate2.Location = New System.Drawing.Point(136, 80)
        Me.lblDate2.Name = "lblDate2"
        Me.lblDate2.Size = New System.Drawing.Size(17, 12)
        Me.lblDate2.TabIndex = 36
        Me.lblDate2.Text = "年"
        '
        'lblDate1
        '
        Me.lblDate1.AutoSize = True
        Me.lblDate1.Location = New System.Drawing.Point(16, 80)
        Me.lblDate1.Name = "lblDate1"
        Me.lblDate1.Size = New System.Drawing.Size(41, 12)
        Me.lblDate1.TabIndex = 34
        Me.lblDate1.Text = "設定日"
        '
        'tpStringColor
        '
        Me.tpStringColor.Controls.Add(Me.lblStringColor)
        Me.tpStringColor.Controls.Add(Me.lbStringColor)
        Me.tpStringColor.Controls.Add(Me.lbColor)
        Me.tpStringColor.Location = New System.Drawing.Point(4, 40)
        Me.tpStringColor.Name = "tpStringColor"
        Me.tpStringColor.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStringColor.Size = New System.Drawing.Size(440, 260)
        Me.tpStringColor.TabIndex = 9
        Me.tpStringColor.Text = "表示文字色"
        Me.tpStringColor.UseVisualStyleBackColor = True
        '
        'lblStringColor
        '
        Me.lblStringColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStringColor.Location = New System.Drawing.Point(240, 184)
        Me.lblStringColor.Name = "lblStringColor"
        Me.lblStringColor.Size = New System.Drawing.Size(184, 64)
        Me.lblStringColor.TabIndex = 2
        Me.lblStringColor.Text = "変更したい文字色を右の一覧より選択し、左の一覧より変更後の文字色をダブルクリックしてください。"
        '
        'lbStringColor
        '
        Me.lbStringColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbStringColor.FormattingEnabled = True
        Me.lbStringColor.ItemHeight = 15
        Me.lbStringColor.Location = New System.Drawing.Point(240, 16)
        Me.lbStringColor.Name = "lbStringColor"
        Me.lbStringColor.Size = New System.Drawing.Size(184, 154)
        Me.lbStringColor.TabIndex = 1
        '
        'lbColor
        '
        Me.lbColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbColor.FormattingEnabled = True
        Me.lbColor.ItemHeight = 15
        Me.lbColor.Location = New System.Drawing.Point(16, 16)
        Me.lbColor.Name = "lbColor"
        Me.lbColor.Size = New System.Drawing.Size(200, 229)
        Me.lbColor.TabIndex = 0
        '
        'tpPrint
        '
        Me.tpPrint.Controls.Add(Me.lblPrint5)
        Me.tpPrint.Controls.Add(Me.udPrint2)
        Me.tpPrint.Controls.Add(Me.lblPrint4)
        Me.tpPrint.Controls.Add(Me.lblPrint1)
        Me.tpPrint.Controls.Add(Me.lblPrint3)
        Me.tpPrint.Controls.Add(Me.udPrint1)
        Me.tpPrint.Controls.Add(Me.lblPrint2)
        Me.tpPrint.Controls.Add(Me.btnPrinterSetup)
        Me.tpPrint.Location = New System.Drawing.Point(4, 40)
        Me.tpPrint.Name = "tpPrint"
        Me.tpPrint.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPrint.Size = New System.Drawing.Size(440, 260)
        Me.tpPrint.TabIndex = 11
        Me.tpPrint.Text = "印刷＆プレビュー"
        Me.tpPrint.UseVisualStyleBackColor = True
        '
        'lblPrint5
        '
        Me.lblPrint5.AutoSize = True
        Me.lblPrint5.Location = New System.Drawing.Point(208, 80)
        Me.lblPrint5.Name = "lblPrint5"
        Me.lblPrint5.Size = New System.Drawing.Size(25, 12)
        Me.lblPrint5.TabIndex = 9
        Me.lblPrint5.Text = "ヶ月"
        '
        'udPrint2
        '
        Me.udPrint2.Location = New System.Drawing.Point(160, 77)
        Me.udPrint2.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.udPrint2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPrint2.Name = "udPrint2"
        Me.udPrint2.Size = New System.Drawing.Size(40, 19)
        Me.udPrint2.TabIndex = 8
        Me.udPrint2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udPrint2.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'lblPrint4
        '
        Me.lblPrint4.AutoSize = True
        Me.lblPrint4.Location = New System.Drawing.Point(24, 80)
        Me.lblPrint4.Name = "lblPrint4"
        Me.lblPrint4.Size = New System.Drawing.Size(126, 12)
        Me.lblPrint4.TabIndex = 7
        Me.lblPrint4.Text = "1ページあたりの印刷月数"
        '
        'lblPrint1
        '
        Me.lblPrint1.AutoSize = True
        Me.lblPrint1.Location = New System.Drawing.Point(16, 16)
        Me.lblPrint1.Name = "lblPrint1"
        Me.lblPrint1.Size = New System.Drawing.Size(204, 12)
        Me.lblPrint1.TabIndex = 6
        Me.lblPrint1.Text = "基本設定（プレビュー時に再変更できます）"
        '
        'lblPrint3
        '
        Me.lblPrint3.AutoSize = True
        Me.lblPrint3.Location = New System.Drawing.Point(216, 48)
        Me.lblPrint3.Name = "lblPrint3"
        Me.lblPrint3.Size = New System.Drawing.Size(125, 12)
        Me.lblPrint3.TabIndex = 5
        Me.lblPrint3.Text = "ヶ月を印刷する（月単位）"
        '
        'udPrint1
        '
        Me.udPrint1.Location = New System.Drawing.Point(168, 45)
        Me.udPrint1.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udPrint1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPrint1.Name = "udPrint1"
        Me.udPrint1.Size = New System.Drawing.Size(40, 19)
        Me.udPrint1.TabIndex = 4
        Me.udPrint1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udPrint1.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'lblPrint2
        '
        Me.lblPrint2.AutoSize = True
        Me.lblPrint2.Location = New System.Drawing.Point(24, 48)
        Me.lblPrint2.Name = "lblPrint2"
        Me.lblPrint2.Size = New System.Drawing.Size(136, 12)
        Me.lblPrint2.TabIndex = 1
        Me.lblPrint2.Text = "印刷期間　本日の日付より"
        '
        'btnPrinterSetup
        '
        Me.btnPrinterSetup.Location = New System.Drawing.Point(320, 112)
        Me.btnPrinterSetup.Name = "btnPrinterSetup"
        Me.btnPrinterSetup.Size = New System.Drawing.Size(104, 24)
        Me.btnPrinterSetup.TabIndex = 9
        Me.btnPrinterSetup.Text = "印刷設定..."
        Me.btnPrinterSetup.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "日付"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn2.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "祝日名"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 350
        '
        'DateColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DateColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.DateColumn.FillWeight = 50.0!
        Me.DateColumn.HeaderText = "日付"
        Me.DateColumn.Name = "DateColumn"
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.Width = 80
        '
        'HolidayColumn
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.HolidayColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.HolidayColumn.FillWeight = 50.0!
        Me.HolidayColumn.HeaderText = "祝日名"
        Me.HolidayColumn.Name = "HolidayColumn"
        Me.HolidayColumn.ReadOnly = True
        Me.HolidayColumn.Width = 350
        '
        'dlgSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(468, 366)
        Me.Controls.Add(Me.tcSetup)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定"
        Me.TopMost = True
        Me.tcSetup.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        CType(Me.udBackup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpView.ResumeLayout(False)
        Me.tpView.PerformLayout()
        CType(Me.udFormStickOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udShowIdelTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSchedule.ResumeLayout(False)
        Me.tpSchedule.PerformLayout()
        CType(Me.udViewTerm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udViewTerm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTimeSchedule.ResumeLayout(False)
        Me.tpTimeSchedule.PerformLayout()
        CType(Me.udViewTime2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udViewTime1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMemo.ResumeLayout(False)
        Me.tpMemo.PerformLayout()
        CType(Me.dgvLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udMemoRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDialy.ResumeLayout(False)
        Me.tpDialy.PerformLayout()
        Me.tpHoliday.ResumeLayout(False)
        CType(Me.dgvHoliday, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpJapaneseLunisolar.ResumeLayout(False)
        Me.tpJapaneseLunisolar.PerformLayout()
        Me.tpRegularSchedule.ResumeLayout(False)
        CType(Me.dgvRegularSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAlarm.ResumeLayout(False)
        Me.tpAlarm.PerformLayout()
        CType(Me.dgvAlarm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDayCount.ResumeLayout(False)
        Me.tpDayCount.PerformLayout()
        CType(Me.udDate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udDate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpStringColor.ResumeLayout(False)
        Me.tpPrint.ResumeLayout(False)
        Me.tpPrint.PerformLayout()
        CType(Me.udPrint2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udPrint1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
