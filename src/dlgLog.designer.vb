<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLog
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlView1 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.tsInfo = New System.Windows.Forms.ToolStrip
        Me.tstxtYear = New System.Windows.Forms.ToolStripTextBox
        Me.scView1 = New System.Windows.Forms.SplitContainer
        Me.dgvDateSchedule = New DESKTOP_SCHEDULER.DataGridViewEX
        Me.scView2 = New System.Windows.Forms.SplitContainer
        Me.dgvTimeSchedule = New DESKTOP_SCHEDULER.DataGridViewEX
        Me.txtDiary = New System.Windows.Forms.TextBox
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlView1.SuspendLayout()
        Me.tsInfo.SuspendLayout()
        Me.scView1.Panel1.SuspendLayout()
        Me.scView1.Panel2.SuspendLayout()
        Me.scView1.SuspendLayout()
        CType(Me.dgvDateSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scView2.Panel1.SuspendLayout()
        Me.scView2.Panel2.SuspendLayout()
        Me.scView2.SuspendLayout()
        CType(Me.dgvTimeSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlView1
        '
        Me.pnlView1.Controls.Add(Me.btnExit)
        Me.pnlView1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlView1.Location = New System.Drawing.Point(0, 338)
        Me.pnlView1.Name = "pnlView1"
        Me.pnlView1.Size = New System.Drawing.Size(514, 40)
        Me.pnlView1.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(400, 8)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(104, 24)
        Me.btnExit.TabIndex = 0
        Me.btnExit.Text = "終了(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'tsInfo
        '
        Me.tsInfo.AllowMerge = False
        Me.tsInfo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstxtYear})
        Me.tsInfo.Location = New System.Drawing.Point(0, 0)
        Me.tsInfo.Name = "tsInfo"
        Me.tsInfo.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsInfo.Size = New System.Drawing.Size(514, 25)
        Me.tsInfo.TabIndex = 6
        Me.tsInfo.Text = "ToolStrip1"
        '
        'tstxtYear
        '
        Me.tstxtYear.BackColor = System.Drawing.Color.White
        Me.tstxtYear.Name = "tstxtYear"
        Me.tstxtYear.ReadOnly = True
        Me.tstxtYear.Size = New System.Drawing.Size(60, 25)
        Me.tstxtYear.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'scView1
        '
        Me.scView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView1.Location = New System.Drawing.Point(0, 25)
        Me.scView1.Name = "scView1"
        '
        'scView1.Panel1
        '
        Me.scView1.Panel1.Controls.Add(Me.dgvDateSchedule)
        '
        'scView1.Panel2
        '
        Me.scView1.Panel2.Controls.Add(Me.scView2)
        Me.scView1.Size = New System.Drawing.Size(514, 313)
        Me.scView1.SplitterDistance = 255
        Me.scView1.TabIndex = 7
        '
        'dgvDateSchedule
        '
        Me.dgvDateSchedule.AllowUserToAddRows = False
        Me.dgvDateSchedule.AllowUserToDeleteRows = False
        Me.dgvDateSchedule.AllowUserToResizeRows = False
        Me.dgvDateSchedule.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDateSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDateSchedule.ColumnHeadersVisible = False
        Me.dgvDateSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDateSchedule.Location = New System.Drawing.Point(0, 0)
        Me.dgvDateSchedule.MultiSelect = False
        Me.dgvDateSchedule.Name = "dgvDateSchedule"
        Me.dgvDateSchedule.RowHeadersVisible = False
        Me.dgvDateSchedule.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDateSchedule.RowTemplate.Height = 21
        Me.dgvDateSchedule.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDateSchedule.ShowEditingIcon = False
        Me.dgvDateSchedule.Size = New System.Drawing.Size(255, 313)
        Me.dgvDateSchedule.TabIndex = 4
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
        Me.scView2.Size = New System.Drawing.Size(255, 313)
        Me.scView2.SplitterDistance = 162
        Me.scView2.TabIndex = 1
        '
        'dgvTimeSchedule
        '
        Me.dgvTimeSchedule.AllowUserToAddRows = False
        Me.dgvTimeSchedule.AllowUserToDeleteRows = False
        Me.dgvTimeSchedule.AllowUserToResizeRows = False
        Me.dgvTimeSchedule.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTimeSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTimeSchedule.ColumnHeadersVisible = False
        Me.dgvTimeSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTimeSchedule.Location = New System.Drawing.Point(0, 0)
        Me.dgvTimeSchedule.MultiSelect = False
        Me.dgvTimeSchedule.Name = "dgvTimeSchedule"
        Me.dgvTimeSchedule.RowHeadersVisible = False
        Me.dgvTimeSchedule.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTimeSchedule.RowTemplate.Height = 21
        Me.dgvTimeSchedule.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTimeSchedule.ShowEditingIcon = False
        Me.dgvTimeSchedule.Size = New System.Drawing.Size(255, 162)
        Me.dgvTimeSchedule.TabIndex = 3
        '
        'txtDiary
        '
        Me.txtDiary.BackColor = System.Drawing.Color.White
        Me.txtDiary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDiary.Location = New System.Drawing.Point(0, 0)
        Me.txtDiary.Multiline = True
        Me.txtDiary.Name = "txtDiary"
        Me.txtDiary.ReadOnly = True
        Me.txtDiary.Size = New System.Drawing.Size(255, 147)
        Me.txtDiary.TabIndex = 11
        '
        'cmsMenu
        '
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsCopy, Me.cmsSeparator1, Me.cmsSearch})
        Me.cmsMenu.Name = "cmsMemu"
        Me.cmsMenu.Size = New System.Drawing.Size(153, 54)
        '
        'cmsCopy
        '
        Me.cmsCopy.Image = My.Resources.Resources.Copy
        Me.cmsCopy.Name = "cmsCopy"
        Me.cmsCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.cmsCopy.Size = New System.Drawing.Size(152, 22)
        Me.cmsCopy.Text = "コピー(&C)"
        '
        'cmsSeparator1
        '
        Me.cmsSeparator1.Name = "cmsSeparator1"
        Me.cmsSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'cmsSearch
        '
        Me.cmsSearch.Name = "cmsSearch"
        Me.cmsSearch.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.cmsSearch.Size = New System.Drawing.Size(152, 22)
        Me.cmsSearch.Text = "検索(&F)..."
        '
        'dlgLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(514, 378)
        Me.Controls.Add(Me.scView1)
        Me.Controls.Add(Me.tsInfo)
        Me.Controls.Add(Me.pnlView1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ログ"
        Me.TopMost = True
        Me.pnlView1.ResumeLayout(False)
        Me.tsInfo.ResumeLayout(False)
        Me.tsInfo.PerformLayout()
        Me.scView1.Panel1.ResumeLayout(False)
        Me.scView1.Panel2.ResumeLayout(False)
        Me.scView1.ResumeLayout(False)
        CType(Me.dgvDateSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scView2.Panel1.ResumeLayout(False)
        Me.scView2.Panel2.ResumeLayout(False)
        Me.scView2.Panel2.PerformLayout()
        Me.scView2.ResumeLayout(False)
        CType(Me.dgvTimeSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlView1 As System.Windows.Forms.Panel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tsInfo As System.Windows.Forms.ToolStrip
    Friend WithEvents scView1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvDateSchedule As DESKTOP_SCHEDULER.DataGridViewEX
    Friend WithEvents scView2 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvTimeSchedule As DESKTOP_SCHEDULER.DataGridViewEX
    Friend WithEvents txtDiary As System.Windows.Forms.TextBox
    Friend WithEvents tstxtYear As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSearch As System.Windows.Forms.ToolStripMenuItem
End Class
