<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPreview
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.pnlSetup = New System.Windows.Forms.Panel
        Me.tlpView1 = New System.Windows.Forms.TableLayoutPanel
        Me.pnlTerm = New System.Windows.Forms.Panel
        Me.lblViewMonth = New System.Windows.Forms.Label
        Me.udViewMonth = New System.Windows.Forms.NumericUpDown
        Me.lblTerm5 = New System.Windows.Forms.Label
        Me.udTerm4 = New System.Windows.Forms.NumericUpDown
        Me.lblTerm4 = New System.Windows.Forms.Label
        Me.udTerm3 = New System.Windows.Forms.NumericUpDown
        Me.lblTerm3 = New System.Windows.Forms.Label
        Me.udTerm2 = New System.Windows.Forms.NumericUpDown
        Me.lblTerm2 = New System.Windows.Forms.Label
        Me.udTerm1 = New System.Windows.Forms.NumericUpDown
        Me.pnlPage = New System.Windows.Forms.Panel
        Me.udPage = New System.Windows.Forms.NumericUpDown
        Me.lblPage = New System.Windows.Forms.Label
        Me.tlpView2 = New System.Windows.Forms.TableLayoutPanel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnSetup = New System.Windows.Forms.Button
        Me.ppcPreview = New System.Windows.Forms.PrintPreviewControl
        Me.pnlSetup.SuspendLayout()
        Me.tlpView1.SuspendLayout()
        Me.pnlTerm.SuspendLayout()
        CType(Me.udViewMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTerm4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTerm3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTerm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udTerm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPage.SuspendLayout()
        CType(Me.udPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpView2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSetup
        '
        Me.pnlSetup.Controls.Add(Me.tlpView1)
        Me.pnlSetup.Controls.Add(Me.tlpView2)
        Me.pnlSetup.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSetup.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetup.Name = "pnlSetup"
        Me.pnlSetup.Size = New System.Drawing.Size(690, 40)
        Me.pnlSetup.TabIndex = 4
        '
        'tlpView1
        '
        Me.tlpView1.ColumnCount = 2
        Me.tlpView1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpView1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpView1.Controls.Add(Me.pnlTerm, 0, 0)
        Me.tlpView1.Controls.Add(Me.pnlPage, 0, 0)
        Me.tlpView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpView1.Location = New System.Drawing.Point(0, 0)
        Me.tlpView1.Name = "tlpView1"
        Me.tlpView1.RowCount = 1
        Me.tlpView1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpView1.Size = New System.Drawing.Size(390, 40)
        Me.tlpView1.TabIndex = 8
        '
        'pnlTerm
        '
        Me.pnlTerm.Controls.Add(Me.lblViewMonth)
        Me.pnlTerm.Controls.Add(Me.udViewMonth)
        Me.pnlTerm.Controls.Add(Me.lblTerm5)
        Me.pnlTerm.Controls.Add(Me.udTerm4)
        Me.pnlTerm.Controls.Add(Me.lblTerm4)
        Me.pnlTerm.Controls.Add(Me.udTerm3)
        Me.pnlTerm.Controls.Add(Me.lblTerm3)
        Me.pnlTerm.Controls.Add(Me.udTerm2)
        Me.pnlTerm.Controls.Add(Me.lblTerm2)
        Me.pnlTerm.Controls.Add(Me.udTerm1)
        Me.pnlTerm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTerm.Location = New System.Drawing.Point(102, 3)
        Me.pnlTerm.Name = "pnlTerm"
        Me.pnlTerm.Padding = New System.Windows.Forms.Padding(8)
        Me.pnlTerm.Size = New System.Drawing.Size(488, 34)
        Me.pnlTerm.TabIndex = 3
        '
        'lblViewMonth
        '
        Me.lblViewMonth.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblViewMonth.Location = New System.Drawing.Point(344, 8)
        Me.lblViewMonth.Name = "lblViewMonth"
        Me.lblViewMonth.Size = New System.Drawing.Size(56, 18)
        Me.lblViewMonth.TabIndex = 53
        Me.lblViewMonth.Text = "ヶ月表示"
        Me.lblViewMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udViewMonth
        '
        Me.udViewMonth.Dock = System.Windows.Forms.DockStyle.Left
        Me.udViewMonth.Location = New System.Drawing.Point(304, 8)
        Me.udViewMonth.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udViewMonth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udViewMonth.Name = "udViewMonth"
        Me.udViewMonth.Size = New System.Drawing.Size(40, 19)
        Me.udViewMonth.TabIndex = 52
        Me.udViewMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udViewMonth.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'lblTerm5
        '
        Me.lblTerm5.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTerm5.Location = New System.Drawing.Point(273, 8)
        Me.lblTerm5.Name = "lblTerm5"
        Me.lblTerm5.Size = New System.Drawing.Size(31, 18)
        Me.lblTerm5.TabIndex = 51
        Me.lblTerm5.Text = "月"
        Me.lblTerm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udTerm4
        '
        Me.udTerm4.Dock = System.Windows.Forms.DockStyle.Left
        Me.udTerm4.Location = New System.Drawing.Point(233, 8)
        Me.udTerm4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udTerm4.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udTerm4.Name = "udTerm4"
        Me.udTerm4.Size = New System.Drawing.Size(40, 19)
        Me.udTerm4.TabIndex = 50
        Me.udTerm4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTerm4.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'lblTerm4
        '
        Me.lblTerm4.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTerm4.Location = New System.Drawing.Point(216, 8)
        Me.lblTerm4.Name = "lblTerm4"
        Me.lblTerm4.Size = New System.Drawing.Size(17, 18)
        Me.lblTerm4.TabIndex = 49
        Me.lblTerm4.Text = "年"
        Me.lblTerm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udTerm3
        '
        Me.udTerm3.Dock = System.Windows.Forms.DockStyle.Left
        Me.udTerm3.Location = New System.Drawing.Point(160, 8)
        Me.udTerm3.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.udTerm3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udTerm3.Name = "udTerm3"
        Me.udTerm3.Size = New System.Drawing.Size(56, 19)
        Me.udTerm3.TabIndex = 48
        Me.udTerm3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTerm3.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'lblTerm3
        '
        Me.lblTerm3.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTerm3.Location = New System.Drawing.Point(121, 8)
        Me.lblTerm3.Name = "lblTerm3"
        Me.lblTerm3.Size = New System.Drawing.Size(39, 18)
        Me.lblTerm3.TabIndex = 47
        Me.lblTerm3.Text = "月 ～"
        Me.lblTerm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udTerm2
        '
        Me.udTerm2.Dock = System.Windows.Forms.DockStyle.Left
        Me.udTerm2.Location = New System.Drawing.Point(81, 8)
        Me.udTerm2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udTerm2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udTerm2.Name = "udTerm2"
        Me.udTerm2.Size = New System.Drawing.Size(40, 19)
        Me.udTerm2.TabIndex = 46
        Me.udTerm2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTerm2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblTerm2
        '
        Me.lblTerm2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTerm2.Location = New System.Drawing.Point(64, 8)
        Me.lblTerm2.Name = "lblTerm2"
        Me.lblTerm2.Size = New System.Drawing.Size(17, 18)
        Me.lblTerm2.TabIndex = 45
        Me.lblTerm2.Text = "年"
        Me.lblTerm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udTerm1
        '
        Me.udTerm1.Dock = System.Windows.Forms.DockStyle.Left
        Me.udTerm1.Location = New System.Drawing.Point(8, 8)
        Me.udTerm1.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.udTerm1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udTerm1.Name = "udTerm1"
        Me.udTerm1.Size = New System.Drawing.Size(56, 19)
        Me.udTerm1.TabIndex = 44
        Me.udTerm1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udTerm1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'pnlPage
        '
        Me.pnlPage.Controls.Add(Me.udPage)
        Me.pnlPage.Controls.Add(Me.lblPage)
        Me.pnlPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPage.Location = New System.Drawing.Point(3, 3)
        Me.pnlPage.Name = "pnlPage"
        Me.pnlPage.Padding = New System.Windows.Forms.Padding(8)
        Me.pnlPage.Size = New System.Drawing.Size(93, 34)
        Me.pnlPage.TabIndex = 0
        '
        'udPage
        '
        Me.udPage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.udPage.Location = New System.Drawing.Point(48, 8)
        Me.udPage.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPage.Name = "udPage"
        Me.udPage.Size = New System.Drawing.Size(37, 19)
        Me.udPage.TabIndex = 3
        Me.udPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblPage
        '
        Me.lblPage.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPage.Location = New System.Drawing.Point(8, 8)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(40, 18)
        Me.lblPage.TabIndex = 2
        Me.lblPage.Text = "ページ"
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpView2
        '
        Me.tlpView2.ColumnCount = 3
        Me.tlpView2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpView2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpView2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpView2.Controls.Add(Me.btnExit, 0, 0)
        Me.tlpView2.Controls.Add(Me.btnPrint, 0, 0)
        Me.tlpView2.Controls.Add(Me.btnSetup, 0, 0)
        Me.tlpView2.Dock = System.Windows.Forms.DockStyle.Right
        Me.tlpView2.Location = New System.Drawing.Point(390, 0)
        Me.tlpView2.MaximumSize = New System.Drawing.Size(300, 0)
        Me.tlpView2.Name = "tlpView2"
        Me.tlpView2.RowCount = 1
        Me.tlpView2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpView2.Size = New System.Drawing.Size(300, 40)
        Me.tlpView2.TabIndex = 7
        '
        'btnExit
        '
        Me.btnExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExit.Location = New System.Drawing.Point(208, 8)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(8)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(84, 24)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "終了(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPrint.Location = New System.Drawing.Point(108, 8)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(8)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(84, 24)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "印刷(&P)..."
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnSetup
        '
        Me.btnSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSetup.Location = New System.Drawing.Point(8, 8)
        Me.btnSetup.Margin = New System.Windows.Forms.Padding(8)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(84, 24)
        Me.btnSetup.TabIndex = 5
        Me.btnSetup.Text = "印刷設定(&S)..."
        Me.btnSetup.UseVisualStyleBackColor = True
        '
        'ppcPreview
        '
        Me.ppcPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcPreview.Location = New System.Drawing.Point(0, 40)
        Me.ppcPreview.Name = "ppcPreview"
        Me.ppcPreview.Size = New System.Drawing.Size(690, 386)
        Me.ppcPreview.TabIndex = 5
        Me.ppcPreview.TabStop = False
        '
        'dlgPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 426)
        Me.Controls.Add(Me.ppcPreview)
        Me.Controls.Add(Me.pnlSetup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgPreview"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷プレビュー"
        Me.pnlSetup.ResumeLayout(False)
        Me.tlpView1.ResumeLayout(False)
        Me.pnlTerm.ResumeLayout(False)
        CType(Me.udViewMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTerm4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTerm3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTerm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udTerm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPage.ResumeLayout(False)
        CType(Me.udPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpView2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSetup As System.Windows.Forms.Panel
    Friend WithEvents ppcPreview As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents tlpView1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlTerm As System.Windows.Forms.Panel
    Friend WithEvents lblViewMonth As System.Windows.Forms.Label
    Friend WithEvents udViewMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTerm5 As System.Windows.Forms.Label
    Friend WithEvents udTerm4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTerm4 As System.Windows.Forms.Label
    Friend WithEvents udTerm3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTerm3 As System.Windows.Forms.Label
    Friend WithEvents udTerm2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTerm2 As System.Windows.Forms.Label
    Friend WithEvents udTerm1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlPage As System.Windows.Forms.Panel
    Friend WithEvents udPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents tlpView2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnSetup As System.Windows.Forms.Button

End Class
