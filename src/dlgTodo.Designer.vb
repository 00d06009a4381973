<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgTodo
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblLimit = New System.Windows.Forms.Label
        Me.dtpLimit = New System.Windows.Forms.DateTimePicker
        Me.lblTodo = New System.Windows.Forms.Label
        Me.txtTodo = New System.Windows.Forms.TextBox
        Me.lblTarget = New System.Windows.Forms.Label
        Me.btnFolderAdd = New System.Windows.Forms.Button
        Me.btnFileAdd = New System.Windows.Forms.Button
        Me.chkLimit = New System.Windows.Forms.CheckBox
        Me.lvTarget = New System.Windows.Forms.ListBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 224)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 25)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(128, 224)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(104, 25)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'lblLimit
        '
        Me.lblLimit.AutoSize = True
        Me.lblLimit.Location = New System.Drawing.Point(16, 24)
        Me.lblLimit.Name = "lblLimit"
        Me.lblLimit.Size = New System.Drawing.Size(29, 12)
        Me.lblLimit.TabIndex = 1
        Me.lblLimit.Text = "期限"
        '
        'dtpLimit
        '
        Me.dtpLimit.Location = New System.Drawing.Point(64, 19)
        Me.dtpLimit.Name = "dtpLimit"
        Me.dtpLimit.Size = New System.Drawing.Size(112, 19)
        Me.dtpLimit.TabIndex = 2
        '
        'lblTodo
        '
        Me.lblTodo.AutoSize = True
        Me.lblTodo.Location = New System.Drawing.Point(16, 56)
        Me.lblTodo.Name = "lblTodo"
        Me.lblTodo.Size = New System.Drawing.Size(22, 12)
        Me.lblTodo.TabIndex = 3
        Me.lblTodo.Text = "メモ"
        '
        'txtTodo
        '
        Me.txtTodo.Location = New System.Drawing.Point(64, 51)
        Me.txtTodo.Name = "txtTodo"
        Me.txtTodo.Size = New System.Drawing.Size(280, 19)
        Me.txtTodo.TabIndex = 4
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Location = New System.Drawing.Point(16, 88)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Size = New System.Drawing.Size(29, 12)
        Me.lblTarget.TabIndex = 5
        Me.lblTarget.Text = "参照"
        '
        'btnFolderAdd
        '
        Me.btnFolderAdd.Location = New System.Drawing.Point(64, 176)
        Me.btnFolderAdd.Name = "btnFolderAdd"
        Me.btnFolderAdd.Size = New System.Drawing.Size(88, 25)
        Me.btnFolderAdd.TabIndex = 7
        Me.btnFolderAdd.Text = "フォルダ追加..."
        '
        'btnFileAdd
        '
        Me.btnFileAdd.Location = New System.Drawing.Point(160, 176)
        Me.btnFileAdd.Name = "btnFileAdd"
        Me.btnFileAdd.Size = New System.Drawing.Size(88, 25)
        Me.btnFileAdd.TabIndex = 8
        Me.btnFileAdd.Text = "ファイル追加..."
        '
        'chkLimit
        '
        Me.chkLimit.AutoSize = True
        Me.chkLimit.Location = New System.Drawing.Point(192, 21)
        Me.chkLimit.Name = "chkLimit"
        Me.chkLimit.Size = New System.Drawing.Size(67, 16)
        Me.chkLimit.TabIndex = 11
        Me.chkLimit.Text = "期限なし"
        Me.chkLimit.UseVisualStyleBackColor = True
        '
        'lvTarget
        '
        Me.lvTarget.FormattingEnabled = True
        Me.lvTarget.ItemHeight = 12
        Me.lvTarget.Location = New System.Drawing.Point(64, 80)
        Me.lvTarget.Name = "lvTarget"
        Me.lvTarget.Size = New System.Drawing.Size(280, 88)
        Me.lvTarget.TabIndex = 12
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(256, 176)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(88, 25)
        Me.btnDelete.TabIndex = 13
        Me.btnDelete.Text = "削除"
        '
        'dlgTodo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 270)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lvTarget)
        Me.Controls.Add(Me.chkLimit)
        Me.Controls.Add(Me.btnFolderAdd)
        Me.Controls.Add(Me.btnFileAdd)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.txtTodo)
        Me.Controls.Add(Me.lblTodo)
        Me.Controls.Add(Me.dtpLimit)
        Me.Controls.Add(Me.lblLimit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgTodo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblLimit As System.Windows.Forms.Label
    Friend WithEvents dtpLimit As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTodo As System.Windows.Forms.Label
    Friend WithEvents txtTodo As System.Windows.Forms.TextBox
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents btnFolderAdd As System.Windows.Forms.Button
    Friend WithEvents btnFileAdd As System.Windows.Forms.Button
    Friend WithEvents chkLimit As System.Windows.Forms.CheckBox
    Friend WithEvents lvTarget As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
