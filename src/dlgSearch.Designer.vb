<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSearch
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.btnNextSearch = New System.Windows.Forms.Button
        Me.lblSearch = New System.Windows.Forms.Label
        Me.btnLastSearch = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(48, 24)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(272, 19)
        Me.txtSearch.TabIndex = 1
        '
        'btnNextSearch
        '
        Me.btnNextSearch.Location = New System.Drawing.Point(232, 64)
        Me.btnNextSearch.Name = "btnNextSearch"
        Me.btnNextSearch.Size = New System.Drawing.Size(88, 25)
        Me.btnNextSearch.TabIndex = 3
        Me.btnNextSearch.Text = "次を検索(&N)"
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(8, 27)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(29, 12)
        Me.lblSearch.TabIndex = 30
        Me.lblSearch.Text = "検索"
        '
        'btnLastSearch
        '
        Me.btnLastSearch.Location = New System.Drawing.Point(136, 64)
        Me.btnLastSearch.Name = "btnLastSearch"
        Me.btnLastSearch.Size = New System.Drawing.Size(88, 25)
        Me.btnLastSearch.TabIndex = 2
        Me.btnLastSearch.Text = "前を検索(&P)"
        '
        'dlgSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 107)
        Me.Controls.Add(Me.btnLastSearch)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.btnNextSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "検索"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnNextSearch As System.Windows.Forms.Button
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents btnLastSearch As System.Windows.Forms.Button
End Class
