Imports System.IO

''' <summary>
''' メインクラス
''' </summary>
Partial Public Class frmMain

	''' <summary>
	''' CreateParams
	''' </summary>
	Protected Overrides ReadOnly Property CreateParams() As CreateParams
		<Security.Permissions.SecurityPermissionAttribute(Security.Permissions.SecurityAction.LinkDemand, Flags:=Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
		Get
			Dim cp As CreateParams = MyBase.CreateParams
			'ToolWindowスタイルにする
			cp.ExStyle = &H80

			'WindowsXPのバグ
			'(ToolWindowスタイルのFormは、タイトルバーにアイコンがないとタイトルの右に表示されないバグ)
			'を避けるため、タイトルバーのないウィンドウとする
			cp.Style = &H90080000

			'Formが表示されるまでは、大きさを0にする。
			cp.Height = 0
			cp.Width = 0
			Return cp
		End Get
	End Property

	''' <summary>コンストラクタ</summary>
	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'タスクバーには表示しません。
		Me.WindowState = FormWindowState.Minimized
		' The form starts minimized, hidden and out of the taskbar. It is only the owner of
		' dlgMain.
		Me.ShowInTaskbar = False

		Me.Hide()
		Me.Visible = False
	End Sub

	''' <summary>
	''' ロード
	''' </summary>
	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Try
			'データフォルダのパスを設定
			strDataPath = Path.Combine( _
				System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), _
				Path.Combine(Application.CompanyName, Application.ProductName))

			'データフォルダ
			If Not Directory.Exists(strDataPath) Then
				' CreateDirectory also makes any missing parent folders under the application data
				' folder.
				Directory.CreateDirectory(strDataPath)
			End If

			'設定ファイル
			If Not File.Exists(Settings.GetSettingPath) Then
				Settings.SaveToBinaryFile()
			End If

			'登録場所
			If Not Directory.Exists(strPath) Then
				Directory.CreateDirectory(strPath)
			End If

			'予定
			If Not File.Exists(Path.Combine(strPath, "Schedule.dat")) Then
				' Empty files are made so that the later reads in dlgMain find a file. An empty
				' file reads as no lines.
				File.WriteAllText(Path.Combine(strPath, "Schedule.dat"), "")
			End If

			'メモ
			If Not File.Exists(Path.Combine(strPath, "Memo.dat")) Then
				File.WriteAllText(Path.Combine(strPath, "Memo.dat"), "")
			End If

			'定期予定
			If Not File.Exists(Path.Combine(strPath, "RegularSchedule.dat")) Then
				File.WriteAllText(Path.Combine(strPath, "RegularSchedule.dat"), "")
			End If

			'時間指定予定
			If Not Directory.Exists(Path.Combine(strPath, "TimeSchedule")) Then
				Directory.CreateDirectory(Path.Combine(strPath, "TimeSchedule"))
			End If

			'日記
			If Not Directory.Exists(Path.Combine(strPath, "Diary")) Then
				Directory.CreateDirectory(Path.Combine(strPath, "Diary"))
			End If

			'祝日
			If Not File.Exists(Path.Combine(strPath, "Holiday.dat")) Then
				' Holiday data is copied from the program folder, not created empty. If that copy
				' source is missing, the error ends the application.
				File.Copy( _
					Path.Combine(Application.StartupPath, "Holiday.dat"), _
					Path.Combine(strPath, "Holiday.dat"))
			End If

			'アラーム
			If Not File.Exists(Path.Combine(strPath, "Alarm.dat")) Then
				File.WriteAllText(Path.Combine(strPath, "Alarm.dat"), "")
			End If

			'ログファイル
			If Not File.Exists(Path.Combine(strPath, "Log.dat")) Then
				File.WriteAllText(Path.Combine(strPath, "Log.dat"), "")
			End If

			'バックアップフォルダ
			If Not Directory.Exists(Path.Combine(strPath, "Backup")) Then
				Directory.CreateDirectory(Path.Combine(strPath, "Backup"))
			End If

			'アップデートの確認。
			CheckApplicationVersion()

		Catch ex As Exception
			' Any failure while preparing folders or files shows its message and exits.
			MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Application.Exit()
		End Try
	End Sub

	''' <summary>
	''' メインとなるダイアログを表示
	''' </summary>
	Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		Dim dlg As New dlgMain()
		' ShowDialog blocks until the main dialog closes.
		dlg.ShowDialog(Me)
		' dlgMain is disposed here, after its modal loop, and closes this form on its way out;
		' Mono ignores that close while this form is still the disabled owner of the dialog, so it
		' is closed again here.
		dlg.Dispose()
		Me.Close()
	End Sub

	''' <summary>
	''' フォームが閉じられたとき
	''' </summary>
	Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		'通知領域アイコンを削除。
		If Notice IsNot Nothing Then
			Notice.Dispose()
		End If
	End Sub

End Class
