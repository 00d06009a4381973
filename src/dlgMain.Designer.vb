Partial Class dlgMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRowInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRowDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMemoOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pbInfo = New System.Windows.Forms.ProgressBar()
        Me.cmsNotice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsDayCount = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsInfo2 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnUndo = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRedo = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnCut = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnClear = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnDayCount = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPreview = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnLog = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsInfo1 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnPrevYear = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPrevMonth = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPrevWeek = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnToday = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnNextWeek = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnNextMonth = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnNextYear = New System.Windows.Forms.ToolStripButton()
        Me.tstxtYear = New System.Windows.Forms.ToolStripTextBox()
        Me.tsSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnSetup = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPin = New System.Windows.Forms.ToolStripButton()
        Me.scView1 = New System.Windows.Forms.SplitContainer()
        Me.scView2 = New System.Windows.Forms.SplitContainer()
        Me.txtDiary = New System.Windows.Forms.TextBox()
        Me.tlpMemo = New System.Windows.Forms.TableLayoutPanel()
        Me.rbMemo = New System.Windows.Forms.RadioButton()
        Me.rbDiary = New System.Windows.Forms.RadioButton()
        Me.dgvDateSchedule = New DataGridViewEX()
        Me.dgvTimeSchedule = New DataGridViewEX()
        Me.dgvMemo = New DataGridViewEX()
        Me.cmsMenu.SuspendLayout()
        Me.cmsNotice.SuspendLayout()
        Me.tsInfo2.SuspendLayout()
        Me.tsInfo1.SuspendLayout()
        Me.scView1.Panel1.SuspendLayout()
        Me.scView1.Panel2.SuspendLayout()
        Me.scView1.SuspendLayout()
        Me.scView2.Panel1.SuspendLayout()
        Me.scView2.Panel2.SuspendLayout()
        Me.scView2.SuspendLayout()
        Me.tlpMemo.SuspendLayout()
        CType(Me.dgvDateSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTimeSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmsMenu
        '
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsCut, Me.cmsCopy, Me.cmsPaste, Me.cmsSeparator1, Me.cmsSearch, Me.cmsColor, Me.cmsSeparator2, Me.cmsClear, Me.cmsUp, Me.cmsDown, Me.cmsRowInsert, Me.cmsRowDelete, Me.cmsInsert, Me.cmsDelete, Me.cmsMemoOrder, Me.cmsEdit})
        Me.cmsMenu.Name = "cmsMemu"
        Me.cmsMenu.Size = New System.Drawing.Size(216, 324)
        '
        'cmsCut
        '
        Me.cmsCut.Image = My.Resources.Cut
        Me.cmsCut.Name = "cmsCut"
        Me.cmsCut.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X
        Me.cmsCut.Size = New System.Drawing.Size(215, 22)
        Me.cmsCut.Text = "切り取り(&T)"
        '
        'cmsCopy
        '
        Me.cmsCopy.Image = My.Resources.Copy
        Me.cmsCopy.Name = "cmsCopy"
        Me.cmsCopy.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C
        Me.cmsCopy.Size = New System.Drawing.Size(215, 22)
        Me.cmsCopy.Text = "コピー(&C)"
        '
        'cmsPaste
        '
        Me.cmsPaste.Image = My.Resources.Paste
        Me.cmsPaste.Name = "cmsPaste"
        Me.cmsPaste.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V
        Me.cmsPaste.Size = New System.Drawing.Size(215, 22)
        Me.cmsPaste.Text = "貼り付け(&P)"
        '
        'cmsSeparator1
        '
        Me.cmsSeparator1.Name = "cmsSeparator1"
        Me.cmsSeparator1.Size = New System.Drawing.Size(212, 6)
        '
        'cmsSearch
        '
        Me.cmsSearch.Name = "cmsSearch"
        Me.cmsSearch.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F
        Me.cmsSearch.Size = New System.Drawing.Size(215, 22)
        Me.cmsSearch.Text = "検索(&F)..."
        '
        'cmsColor
        '
        Me.cmsColor.Name = "cmsColor"
        Me.cmsColor.Size = New System.Drawing.Size(215, 22)
        Me.cmsColor.Text = "文字色(&S)"
        '
        'cmsSeparator2
        '
        Me.cmsSeparator2.Name = "cmsSeparator2"
        Me.cmsSeparator2.Size = New System.Drawing.Size(212, 6)
        '
        'cmsClear
        '
        Me.cmsClear.Image = My.Resources.Clear
        Me.cmsClear.Name = "cmsClear"
        Me.cmsClear.Size = New System.Drawing.Size(215, 22)
        Me.cmsClear.Text = "値のクリア(&N)"
        '
        'cmsUp
        '
        Me.cmsUp.Name = "cmsUp"
        Me.cmsUp.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up
        Me.cmsUp.Size = New System.Drawing.Size(215, 22)
        Me.cmsUp.Text = "１つ上へ(&U)"
        '
        'cmsDown
        '
        Me.cmsDown.Name = "cmsDown"
        Me.cmsDown.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down
        Me.cmsDown.Size = New System.Drawing.Size(215, 22)
        Me.cmsDown.Text = "１つ下へ(&D)"
        '
        'cmsRowInsert
        '
        Me.cmsRowInsert.Name = "cmsRowInsert"
        Me.cmsRowInsert.Size = New System.Drawing.Size(215, 22)
        Me.cmsRowInsert.Text = "行の挿入(&I)"
        '
        'cmsRowDelete
        '
        Me.cmsRowDelete.Name = "cmsRowDelete"
        Me.cmsRowDelete.Size = New System.Drawing.Size(215, 22)
        Me.cmsRowDelete.Text = "行の削除(&R)"
        '
        'cmsInsert
        '
        Me.cmsInsert.Name = "cmsInsert"
        Me.cmsInsert.Size = New System.Drawing.Size(215, 22)
        Me.cmsInsert.Text = "挿入(&I)"
        '
        'cmsDelete
        '
        Me.cmsDelete.Name = "cmsDelete"
        Me.cmsDelete.Size = New System.Drawing.Size(215, 22)
        Me.cmsDelete.Text = "削除(&R)"
        '
        'cmsMemoOrder
        '
        Me.cmsMemoOrder.Name = "cmsMemoOrder"
        Me.cmsMemoOrder.Size = New System.Drawing.Size(215, 22)
        Me.cmsMemoOrder.Text = "整頓(&O)"
        '
        'cmsEdit
        '
        Me.cmsEdit.Name = "cmsEdit"
        Me.cmsEdit.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E
        Me.cmsEdit.Size = New System.Drawing.Size(215, 22)
        Me.cmsEdit.Text = "編集(&E)"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(74, 179)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(0, 12)
        Me.lblInfo.TabIndex = 11
        Me.lblInfo.Visible = False
        '
        'pbInfo
        '
        Me.pbInfo.Location = New System.Drawing.Point(66, 235)
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.Size = New System.Drawing.Size(160, 16)
        Me.pbInfo.TabIndex = 10
        Me.pbInfo.Visible = False
        '
        'cmsNotice
        '
        Me.cmsNotice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsShow, Me.cmsSeparator3, Me.cmsSetup, Me.cmsSeparator4, Me.cmsDayCount, Me.cmsPreview, Me.cmsLog, Me.cmsSeparator5, Me.cmsHelp, Me.cmsSeparator6, Me.cmsExit})
        Me.cmsNotice.Name = "cmsNotice"
        Me.cmsNotice.Size = New System.Drawing.Size(191, 182)
        '
        'cmsShow
        '
        Me.cmsShow.Name = "cmsShow"
        Me.cmsShow.Size = New System.Drawing.Size(190, 22)
        Me.cmsShow.Text = "表示(&V)"
        '
        'cmsSeparator3
        '
        Me.cmsSeparator3.Name = "cmsSeparator3"
        Me.cmsSeparator3.Size = New System.Drawing.Size(187, 6)
        '
        'cmsSetup
        '
        Me.cmsSetup.Image = My.Resources.Setup
        Me.cmsSetup.Name = "cmsSetup"
        Me.cmsSetup.Size = New System.Drawing.Size(190, 22)
        Me.cmsSetup.Text = "設定(&S)..."
        '
        'cmsSeparator4
        '
        Me.cmsSeparator4.Name = "cmsSeparator4"
        Me.cmsSeparator4.Size = New System.Drawing.Size(187, 6)
        '
        'cmsDayCount
        '
        Me.cmsDayCount.Image = My.Resources.DayCount
        Me.cmsDayCount.Name = "cmsDayCount"
        Me.cmsDayCount.Size = New System.Drawing.Size(190, 22)
        Me.cmsDayCount.Text = "日数計算(&C)"
        '
        'cmsPreview
        '
        Me.cmsPreview.Image = My.Resources.Preview
        Me.cmsPreview.Name = "cmsPreview"
        Me.cmsPreview.Size = New System.Drawing.Size(190, 22)
        Me.cmsPreview.Text = "印刷プレビュー(&V)..."
        '
        'cmsLog
        '
        Me.cmsLog.Image = My.Resources.Log
        Me.cmsLog.Name = "cmsLog"
        Me.cmsLog.Size = New System.Drawing.Size(190, 22)
        Me.cmsLog.Text = "ログ(&L)..."
        '
        'cmsSeparator5
        '
        Me.cmsSeparator5.Name = "cmsSeparator5"
        Me.cmsSeparator5.Size = New System.Drawing.Size(187, 6)
        '
        'cmsHelp
        '
        Me.cmsHelp.Image = My.Resources.Help
        Me.cmsHelp.Name = "cmsHelp"
        Me.cmsHelp.Size = New System.Drawing.Size(190, 22)
        Me.cmsHelp.Text = "ヘルプ(&H)"
        '
        'cmsSeparator6
        '
        Me.cmsSeparator6.Name = "cmsSeparator6"
        Me.cmsSeparator6.Size = New System.Drawing.Size(187, 6)
        '
        'cmsExit
        '
        Me.cmsExit.Name = "cmsExit"
        Me.cmsExit.Size = New System.Drawing.Size(190, 22)
        Me.cmsExit.Text = "終了(&X)"
        '
        'tsInfo2
        '
        Me.tsInfo2.AllowMerge = False
        Me.tsInfo2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsInfo2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnUndo, Me.tsbtnRedo, Me.tsSeparator1, Me.tsbtnCut, Me.tsbtnCopy, Me.tsbtnPaste, Me.tsSeparator2, Me.tsbtnClear, Me.tsSeparator3, Me.tsbtnDayCount, Me.tsbtnPreview, Me.tsbtnLog, Me.tsSeparator4, Me.tsbtnHelp})
        Me.tsInfo2.Location = New System.Drawing.Point(0, 0)
        Me.tsInfo2.Name = "tsInfo2"
        Me.tsInfo2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsInfo2.ShowItemToolTips = False
        Me.tsInfo2.Size = New System.Drawing.Size(316, 25)
        Me.tsInfo2.TabIndex = 12
        '
        'tsbtnUndo
        '
        Me.tsbtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUndo.Image = My.Resources.Undo
        Me.tsbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUndo.Name = "tsbtnUndo"
        Me.tsbtnUndo.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnUndo.Text = "元に戻す"
        '
        'tsbtnRedo
        '
        Me.tsbtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRedo.Image = My.Resources.Redo
        Me.tsbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRedo.Name = "tsbtnRedo"
        Me.tsbtnRedo.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRedo.Text = "やり直し"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnCut
        '
        Me.tsbtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCut.Image = My.Resources.Cut
        Me.tsbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCut.Name = "tsbtnCut"
        Me.tsbtnCut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCut.Text = "切り取り"
        '
        'tsbtnCopy
        '
        Me.tsbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCopy.Image = My.Resources.Copy
        Me.tsbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCopy.Name = "tsbtnCopy"
        Me.tsbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCopy.Text = "コピー"
        '
        'tsbtnPaste
        '
        Me.tsbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPaste.Image = My.Resources.Paste
        Me.tsbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPaste.Name = "tsbtnPaste"
        Me.tsbtnPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPaste.Text = "貼り付け"
        '
        'tsSeparator2
        '
        Me.tsSeparator2.Name = "tsSeparator2"
        Me.tsSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnClear
        '
        Me.tsbtnClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnClear.Image = My.Resources.Clear
        Me.tsbtnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClear.Name = "tsbtnClear"
        Me.tsbtnClear.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnClear.Text = "値のクリア"
        '
        'tsSeparator3
        '
        Me.tsSeparator3.Name = "tsSeparator3"
        Me.tsSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnDayCount
        '
        Me.tsbtnDayCount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDayCount.Image = My.Resources.DayCount
        Me.tsbtnDayCount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDayCount.Name = "tsbtnDayCount"
        Me.tsbtnDayCount.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDayCount.Text = "日数計算"
        '
        'tsbtnPreview
        '
        Me.tsbtnPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPreview.Image = My.Resources.Preview
        Me.tsbtnPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPreview.Name = "tsbtnPreview"
        Me.tsbtnPreview.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPreview.Text = "印刷プレビュー"
        '
        'tsbtnLog
        '
        Me.tsbtnLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnLog.Image = My.Resources.Log
        Me.tsbtnLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnLog.Name = "tsbtnLog"
        Me.tsbtnLog.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnLog.Text = "ログ"
        '
        'tsSeparator4
        '
        Me.tsSeparator4.Name = "tsSeparator4"
        Me.tsSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnHelp.Image = My.Resources.Help
        Me.tsbtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnHelp.Text = "ヘルプ"
        '
        'tsInfo1
        '
        Me.tsInfo1.AllowMerge = False
        Me.tsInfo1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsInfo1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnPrevYear, Me.tsbtnPrevMonth, Me.tsbtnPrevWeek, Me.tsbtnToday, Me.tsbtnNextWeek, Me.tsbtnNextMonth, Me.tsbtnNextYear, Me.tstxtYear, Me.tsSeparator5, Me.tsbtnSetup, Me.tsbtnPin})
        Me.tsInfo1.Location = New System.Drawing.Point(0, 25)
        Me.tsInfo1.Name = "tsInfo1"
        Me.tsInfo1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsInfo1.Size = New System.Drawing.Size(316, 25)
        Me.tsInfo1.TabIndex = 14
        '
        'tsbtnPrevYear
        '
        Me.tsbtnPrevYear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrevYear.Image = My.Resources.PrevYear
        Me.tsbtnPrevYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrevYear.Name = "tsbtnPrevYear"
        Me.tsbtnPrevYear.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrevYear.Text = "１年前"
        '
        'tsbtnPrevMonth
        '
        Me.tsbtnPrevMonth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrevMonth.Image = My.Resources.PrevMonth
        Me.tsbtnPrevMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrevMonth.Name = "tsbtnPrevMonth"
        Me.tsbtnPrevMonth.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrevMonth.Text = "１ヶ月前"
        '
        'tsbtnPrevWeek
        '
        Me.tsbtnPrevWeek.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPrevWeek.Image = My.Resources.PrevWeek
        Me.tsbtnPrevWeek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrevWeek.Name = "tsbtnPrevWeek"
        Me.tsbtnPrevWeek.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPrevWeek.Text = "１週間前"
        '
        'tsbtnToday
        '
        Me.tsbtnToday.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnToday.Image = My.Resources.Today
        Me.tsbtnToday.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnToday.Name = "tsbtnToday"
        Me.tsbtnToday.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnToday.Text = "今日"
        '
        'tsbtnNextWeek
        '
        Me.tsbtnNextWeek.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNextWeek.Image = My.Resources.NextWeek
        Me.tsbtnNextWeek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNextWeek.Name = "tsbtnNextWeek"
        Me.tsbtnNextWeek.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNextWeek.Text = "１週間後"
        '
        'tsbtnNextMonth
        '
        Me.tsbtnNextMonth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNextMonth.Image = My.Resources.NextMonth
        Me.tsbtnNextMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNextMonth.Name = "tsbtnNextMonth"
        Me.tsbtnNextMonth.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNextMonth.Text = "１ヵ月後"
        '
        'tsbtnNextYear
        '
        Me.tsbtnNextYear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNextYear.Image = My.Resources.NextYear
        Me.tsbtnNextYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNextYear.Name = "tsbtnNextYear"
        Me.tsbtnNextYear.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNextYear.Text = "１年後"
        '
        'tstxtYear
        '
        Me.tstxtYear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tstxtYear.BackColor = System.Drawing.Color.White
        Me.tstxtYear.Name = "tstxtYear"
        Me.tstxtYear.ReadOnly = True
        Me.tstxtYear.Size = New System.Drawing.Size(60, 25)
        Me.tstxtYear.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tsSeparator5
        '
        Me.tsSeparator5.Name = "tsSeparator5"
        Me.tsSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnSetup
        '
        Me.tsbtnSetup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSetup.Image = My.Resources.Setup
        Me.tsbtnSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSetup.Name = "tsbtnSetup"
        Me.tsbtnSetup.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSetup.Text = "設定"
        '
        'tsbtnPin
        '
        Me.tsbtnPin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPin.Image = My.Resources.Pin1
        Me.tsbtnPin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPin.Name = "tsbtnPin"
        Me.tsbtnPin.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPin.Text = "常に表示"
        '
        'scView1
        '
        Me.scView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView1.Location = New System.Drawing.Point(0, 50)
        Me.scView1.Name = "scView1"
        Me.scView1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scView1.Panel1
        '
        Me.scView1.Panel1.Controls.Add(Me.dgvDateSchedule)
        '
        'scView1.Panel2
        '
        Me.scView1.Panel2.Controls.Add(Me.scView2)
        Me.scView1.Size = New System.Drawing.Size(316, 381)
        Me.scView1.SplitterDistance = 152
        Me.scView1.SplitterWidth = 2
        Me.scView1.TabIndex = 15
        '
        'scView2
        '
        Me.scView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView2.Location = New System.Drawing.Point(0, 0)
        Me.scView2.Name = "scView2"
        Me.scView2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scView2.Panel1
        '
        Me.scView2.Panel1.Controls.Add(Me.dgvTimeSchedule)
        '
        'scView2.Panel2
        '
        Me.scView2.Panel2.Controls.Add(Me.txtDiary)
        Me.scView2.Panel2.Controls.Add(Me.dgvMemo)
        Me.scView2.Panel2.Controls.Add(Me.tlpMemo)
        Me.scView2.Size = New System.Drawing.Size(316, 227)
        Me.scView2.SplitterDistance = 88
        Me.scView2.SplitterWidth = 2
        Me.scView2.TabIndex = 9
        '
        'txtDiary
        '
        Me.txtDiary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDiary.Location = New System.Drawing.Point(0, 0)
        Me.txtDiary.Multiline = True
        Me.txtDiary.Name = "txtDiary"
        Me.txtDiary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDiary.Size = New System.Drawing.Size(316, 111)
        Me.txtDiary.TabIndex = 12
        '
        'tlpMemo
        '
        Me.tlpMemo.ColumnCount = 2
        Me.tlpMemo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpMemo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpMemo.Controls.Add(Me.rbMemo, 0, 0)
        Me.tlpMemo.Controls.Add(Me.rbDiary, 1, 0)
        Me.tlpMemo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpMemo.Location = New System.Drawing.Point(0, 111)
        Me.tlpMemo.Name = "tlpMemo"
        Me.tlpMemo.RowCount = 1
        Me.tlpMemo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMemo.Size = New System.Drawing.Size(316, 26)
        Me.tlpMemo.TabIndex = 5
        '
        'rbMemo
        '
        Me.rbMemo.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rbMemo.Location = New System.Drawing.Point(3, 3)
        Me.rbMemo.Name = "rbMemo"
        Me.rbMemo.Size = New System.Drawing.Size(152, 20)
        Me.rbMemo.TabIndex = 1
        Me.rbMemo.TabStop = True
        Me.rbMemo.Text = "メモ"
        Me.rbMemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbMemo.UseVisualStyleBackColor = True
        '
        'rbDiary
        '
        Me.rbDiary.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbDiary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rbDiary.Location = New System.Drawing.Point(161, 3)
        Me.rbDiary.Name = "rbDiary"
        Me.rbDiary.Size = New System.Drawing.Size(152, 20)
        Me.rbDiary.TabIndex = 2
        Me.rbDiary.TabStop = True
        Me.rbDiary.Text = "日記"
        Me.rbDiary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbDiary.UseVisualStyleBackColor = True
        '
        'dgvDateSchedule
        '
        Me.dgvDateSchedule.AllowUserToAddRows = False
        Me.dgvDateSchedule.AllowUserToDeleteRows = False
        Me.dgvDateSchedule.AllowUserToResizeRows = False
        Me.dgvDateSchedule.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDateSchedule.CellMoveVertical = True
        Me.dgvDateSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDateSchedule.ColumnHeadersVisible = False
        Me.dgvDateSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDateSchedule.Location = New System.Drawing.Point(0, 0)
        Me.dgvDateSchedule.MultiSelect = False
        Me.dgvDateSchedule.Name = "dgvDateSchedule"
        Me.dgvDateSchedule.RowHeadersVisible = False
        Me.dgvDateSchedule.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDateSchedule.RowTemplate.Height = 21
        Me.dgvDateSchedule.ShowEditingIcon = False
        Me.dgvDateSchedule.Size = New System.Drawing.Size(316, 152)
        Me.dgvDateSchedule.TabIndex = 1
        '
        'dgvTimeSchedule
        '
        Me.dgvTimeSchedule.AllowUserToAddRows = False
        Me.dgvTimeSchedule.AllowUserToDeleteRows = False
        Me.dgvTimeSchedule.AllowUserToResizeRows = False
        Me.dgvTimeSchedule.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTimeSchedule.CellMoveVertical = True
        Me.dgvTimeSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTimeSchedule.ColumnHeadersVisible = False
        Me.dgvTimeSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTimeSchedule.Location = New System.Drawing.Point(0, 0)
        Me.dgvTimeSchedule.MultiSelect = False
        Me.dgvTimeSchedule.Name = "dgvTimeSchedule"
        Me.dgvTimeSchedule.RowHeadersVisible = False
        Me.dgvTimeSchedule.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTimeSchedule.RowTemplate.Height = 21
        Me.dgvTimeSchedule.ShowEditingIcon = False
        Me.dgvTimeSchedule.Size = New System.Drawing.Size(316, 88)
        Me.dgvTimeSchedule.TabIndex = 2
        '
        'dgvMemo
        '
        Me.dgvMemo.AllowUserToAddRows = False
        Me.dgvMemo.AllowUserToDeleteRows = False
        Me.dgvMemo.AllowUserToResizeRows = False
        Me.dgvMemo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvMemo.CellMoveVertical = True
        Me.dgvMemo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMemo.ColumnHeadersVisible = False
        Me.dgvMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMemo.Location = New System.Drawing.Point(0, 0)
        Me.dgvMemo.MultiSelect = False
        Me.dgvMemo.Name = "dgvMemo"
        Me.dgvMemo.RowHeadersVisible = False
        Me.dgvMemo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMemo.RowTemplate.Height = 21
        Me.dgvMemo.ShowEditingIcon = False
        Me.dgvMemo.Size = New System.Drawing.Size(316, 111)
        Me.dgvMemo.TabIndex = 6
        '
        'dlgMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(316, 431)
        Me.Controls.Add(Me.scView1)
        Me.Controls.Add(Me.tsInfo1)
        Me.Controls.Add(Me.tsInfo2)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pbInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgMain"
        Me.Opacity = 0.5R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "DESKTOP SCHEDULER"
        Me.cmsMenu.ResumeLayout(False)
        Me.cmsNotice.ResumeLayout(False)
        Me.tsInfo2.ResumeLayout(False)
        Me.tsInfo2.PerformLayout()
        Me.tsInfo1.ResumeLayout(False)
        Me.tsInfo1.PerformLayout()
        Me.scView1.Panel1.ResumeLayout(False)
        Me.scView1.Panel2.ResumeLayout(False)
        Me.scView1.ResumeLayout(False)
        Me.scView2.Panel1.ResumeLayout(False)
        Me.scView2.Panel2.ResumeLayout(False)
        Me.scView2.Panel2.PerformLayout()
        Me.scView2.ResumeLayout(False)
        Me.tlpMemo.ResumeLayout(False)
        CType(Me.dgvDateSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTimeSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMemo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRowInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRowDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMemoOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbInfo As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cmsNotice As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsDayCount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInfo2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnDayCount As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnLog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsInfo1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnPrevYear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPrevMonth As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPrevWeek As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnToday As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnNextWeek As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnNextMonth As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnNextYear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstxtYear As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents scView1 As System.Windows.Forms.SplitContainer
    Friend WithEvents scView2 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtDiary As System.Windows.Forms.TextBox
    Friend WithEvents tlpMemo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rbMemo As System.Windows.Forms.RadioButton
    Friend WithEvents rbDiary As System.Windows.Forms.RadioButton
    Friend WithEvents dgvDateSchedule As DataGridViewEX
    Friend WithEvents dgvTimeSchedule As DataGridViewEX
    Friend WithEvents dgvMemo As DataGridViewEX
    Friend WithEvents tsbtnPin As System.Windows.Forms.ToolStripButton
End Class
