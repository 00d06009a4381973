' Declares the designer-managed part of a settings dialog form: its Dispose override, the
' component container, the tab pages, grids, buttons, check boxes and up-down control it shows,
' the example texts used as tooltips, and the flags and buffers the rest of the class shares.
' Controls are declared WithEvents so that Handles clauses can bind to their events.
Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgSetup
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing is True). During
        ' finalization they are skipped, and a form that never created the container has nothing
        ' to release.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own handle and child controls are still
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls' events. Assigning a new instance
    ''' to a field moves the handlers to that instance.
    ''' </summary>
    Friend WithEvents lblJapaneseLunisolarColor As System.Windows.Forms.Label
    Friend WithEvents tpAlarm As System.Windows.Forms.TabPage
    Friend WithEvents txtAlarmFile As System.Windows.Forms.TextBox
    Friend WithEvents chkAlarmFile As System.Windows.Forms.CheckBox
    Friend WithEvents btnAlarmFile As System.Windows.Forms.Button
    Friend WithEvents btnAlarmDelete As System.Windows.Forms.Button
    Friend WithEvents btnAlarmAdd As System.Windows.Forms.Button
    Friend WithEvents dgvAlarm As System.Windows.Forms.DataGridView
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents lblBackup2 As System.Windows.Forms.Label
    Friend WithEvents udBackup As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBackup1 As System.Windows.Forms.Label
    Friend WithEvents btnVersion As System.Windows.Forms.Button
    Friend WithEvents tpDialy As System.Windows.Forms.TabPage
    Friend WithEvents chkDiaryCheckVisible As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiary As System.Windows.Forms.CheckBox
    Friend WithEvents chkTodoMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTarget As System.Windows.Forms.CheckBox
    Friend WithEvents dgvLimit As System.Windows.Forms.DataGridView
    Friend WithEvents btnLimitDelete As System.Windows.Forms.Button
    Friend WithEvents btnLimitAdd As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "メンバー定数"

    ''' <summary>
    ''' Multi-line example text in which each line pairs an input form with its meaning.
    ''' ChrW(&amp;H3000), the full-width ideographic space, sits on both sides of the ellipsis.
    ''' Being Const, the string is joined at compile time.
    ''' </summary>
    Private Const REGULARSCHEDULE_TOOLTIP As String = _
        "(例)" & vbCrLf & "土曜日" & ChrW(&H3000) & "…" & ChrW(&H3000) & "毎週土曜日" & vbCrLf & _
        "第2火曜日" & ChrW(&H3000) & "…" & ChrW(&H3000) & "毎月第2火曜日" & vbCrLf & _
        "3日" & ChrW(&H3000) & "…" & ChrW(&H3000) & "毎月3日" & vbCrLf & _
        "12月6日" & ChrW(&H3000) & "…" & ChrW(&H3000) & "毎年12月6日"
    ''' <summary>
    ''' Same layout as the schedule example, but only the weekday and month-day forms are listed.
    ''' </summary>
    Private Const ALARM_TOOLTIP1 As String = _
        "(例)" & vbCrLf & "土曜日" & ChrW(&H3000) & " …" & ChrW(&H3000) & "毎週土曜日" & vbCrLf & _
        "12月6日" & ChrW(&H3000) & "…" & ChrW(&H3000) & "12月6日"
    ''' <summary>
    ''' Example for time entry: the 24-hour value 17:00 is shown with its 12-hour reading.
    ''' </summary>
    Private Const ALARM_TOOLTIP2 As String = _
    "(例)" & vbCrLf & "17:00" & ChrW(&H3000) & "…" & ChrW(&H3000) & "PM5時00分"

#End Region

#Region "メンバー変数"

    ' 祝日保管用
    Private strHoliday() As String
    ' 曜日色設定用
    Private WeekdayColor() As Color
    ' 和暦色設定用
    Private JapaneseLunisolarColor() As Color
    ' リストデータの件数
    Private RegularScheduleCount As Integer

    ' 祝日ファイルがインポートされたかどうかのフラグ
    Private ImportFlag As Boolean
    ' 表示期間が変更されたかどうかのフラグ
    Private TermFlag As Boolean
    ' リセットフラグ
    Private ResetFlag As Boolean
    ' リストアフラグ
    Private RestoreFlag As Boolean
    ' 初期処理済みフラグ
    Private InitializedFlag As Boolean
    ' Mono で CellParsing の代わりに求めた値
    Private MonoParsedValue As Object

#End Region

End Class
