' Designer-generated partial form that releases its components on disposal, imports winmm's MCI
' command-string function, and holds private fields for alarm, file, drag and undo state.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgMain
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			' Sits in Finally so the base form is still disposed even if releasing the components
			' throws.
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Windows フォーム デザイナーで必要です。

#Region "region API"

	''' <summary>
	''' Any reply text is written into buffer, up to bufferSize characters; the result is an MCI
	''' error code, zero on success.
	''' </summary>
	Private Declare Auto Function mciSendString Lib "winmm.dll" (ByVal command As String, _
				ByVal buffer As System.Text.StringBuilder, ByVal bufferSize As Integer, _
				ByVal hwndCallback As IntPtr) As Integer

#End Region
#Region "region 宣言"

	Private dtAlarm As Date														'アラーム時刻
	Private strAlarmInfo As String											'アラーム内容

	Private strFileName As String												'ファイル名
	Private DragFlag As Boolean												'現在ドラッグ中であるフラグ

	Private UndoData() As UndoRedoEX									'Undo/Redo情報
	Private UndoLength As Integer											'Undoの長さ
	Private UndoIndex As Integer											'Redo用インデックス

	Private tt As ToolTip																	'ツールチップ

	'追加予定地
	Private strAddPath As String
	'ポップアップする情報
	Private intMsg As Integer

#End Region

End Class
