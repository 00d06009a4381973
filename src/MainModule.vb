' Shared helpers for the program: settings migration at startup, help and autostart shortcuts,
' zip-based backup and restore of the data folder, matching of schedule and holiday date strings,
' day counting and calendar lookups. Settings.Instance is the shared state most routines read and
' save, and strPath roots every backup and restore path. Backup nests two inner archives inside an
' outer one, and restore unpacks them in reverse order.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions

Module MainModule
	''' <summary>
	''' Data root under the user's Documents folder, named after the product; backup and restore
	''' work only beneath it.
	''' </summary>
	Public strPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), My.Application.Info.ProductName)
	Public Const WEEKDAY_STRING As String = "日月火水木金土祝"
	Public Const JAPANESE_LUNISOLAR As String = "大安 赤口 先勝 友引 先負 仏滅"
	Public Const MINIMIZED_WIDTH As Integer = 290
	Public Const DAYCOUNT_TITLE As String = "DAYカウンター"
	Public Const TIMER_INTERVAL As Integer = 1000
	Public Notice As NotifyIcon
	Public strDataPath As String
	' Running under Mono, where the program's Mono-only mends apply.
	Public ReadOnly IsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
	''' <summary>
	''' SoftwareID and MajorVersionNo are read before LoadFromBinaryFile, so they hold the values in
	''' place before the saved file replaces them. Nothing happens when the IDs match. When they
	''' differ and KeyCheck("U") passes, missing values are filled in and saved, and the settings
	''' are kept if the major version is unchanged; otherwise the file is deleted and fresh defaults
	''' are saved.
	''' </summary>
	Public Sub CheckApplicationVersion()
		Settings.FileMove()
		Dim softwareID As Integer = Settings.Instance.SoftwareID
		Dim majorNo As Integer
		majorNo = Settings.Instance.MajorVersionNo
		Settings.LoadFromBinaryFile()
		If (softwareID = Settings.Instance.SoftwareID) = False Then
			If KeyCheck("U") Then
				' Two rewrites run in sequence, so a value matched by the first is carried on
				' through the second.
				If Settings.Instance.URL = "http://www.sellanor.net/" Then
					Settings.Instance.URL = "http://sellanor.net/"
				End If
				If Settings.Instance.URL = "http://sellanor.net/" Then
					Settings.Instance.URL = "http://sellanor-plus.net/"
				End If
				If Settings.Instance.LimitColumnWidth = 0 Then
					Settings.Instance.LimitColumnWidth = 100
				End If
				If Settings.Instance.LimitDay Is Nothing Then
					Settings.Instance.LimitDay = {0, 3, 7}
				End If
				If Settings.Instance.LimitColor Is Nothing Then
					Settings.Instance.LimitColor = New Drawing.Color() {Color.Red, Color.Yellow, Color.GreenYellow}
				End If
				Settings.SaveToBinaryFile()
				If majorNo = Settings.Instance.MajorVersionNo Then
					Exit Sub
				End If
			End If
			IO.File.Delete(Settings.GetSettingPath)
			Settings.Instance = New Settings()
			Settings.SaveToBinaryFile()
		End If
	End Sub
	Public Sub LoadHelp()
		Try
			' The help address is built from the base URL, the software string and the major
			' version, and opened by Process.Start.
			Process.Start(Settings.Instance.URL & "windows/" & Settings.Instance.SoftwareString & "/Help" & _
			 Settings.Instance.MajorVersionNo.ToString & "/Help.html")
		Catch ex As Win32Exception When ex.ErrorCode = -2147467259
			MessageBox.Show(ex.Message)
		Catch ex As Win32Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub
	''' <summary>
	''' On Windows, a shortcut to the exe is created in the Startup folder through the late-bound
	''' WScript.Shell COM object; when the flag is off, any existing shortcut is removed.
	''' </summary>
	Public Sub SetStartup()
		Dim startup As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
		' Mono には Startup フォルダがないため、デスクトップの autostart フォルダを使う
		If startup = "" Then startup = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart")
		Dim lnkFile As String = My.Application.Info.ProductName & ".lnk"
		Dim exeFile As String = My.Application.Info.ProductName & ".exe"
		Dim objShortCut As Object
		Dim objWShell As Object
		If Settings.Instance.StartupFlag Then
			objWShell = CreateObject("WScript.Shell")
			objShortCut = objWShell.CreateShortcut(IO.Path.Combine(startup, lnkFile))
			objShortCut.targetpath = IO.Path.Combine(Application.StartupPath, exeFile)
			objShortCut.save()
		Else
			If IO.File.Exists(IO.Path.Combine(startup, lnkFile)) Then
				IO.File.Delete(IO.Path.Combine(startup, lnkFile))
			End If
		End If
	End Sub
	''' <summary>
	''' Only ASCII 0–9 pass, so "-1", "1.5" and full-width digits give False. Any length is
	''' accepted, even past Integer range.
	''' </summary>
	Public Function IsInteger(ByVal buf As String) As Boolean
		Dim tmp As String

		If buf = "" Then Return False
		For i As Integer = 0 To buf.Length - 1
			tmp = buf.Substring(i, 1)
			If Not Regex.IsMatch(tmp, "[0-9]") Then
				Return False
			End If
		Next

		Return True
	End Function
	''' <summary>
	''' Each inner archive must be written before the outer one. The outer zip takes only the
	''' top-level files of strPath, which include the two fresh .dat files. Those temporary files
	''' are deleted afterwards, and the time is recorded in the settings.
	''' </summary>
	Public Sub BackupProcess()
		Dim backupDate = Now.ToString("yyyyMMddHHmmss")
		CompressZipFile(IO.Path.Combine(strPath, "TimeSchedule.dat"), IO.Path.Combine(strPath, "TimeSchedule"))
		CompressZipFile(IO.Path.Combine(strPath, "Diary.dat"), IO.Path.Combine(strPath, "Diary"))
		CompressZipFile(IO.Path.Combine(IO.Path.Combine(strPath, "Backup"), backupDate & ".dat"), strPath)
		IO.File.Delete(IO.Path.Combine(strPath, "TimeSchedule.dat"))
		IO.File.Delete(IO.Path.Combine(strPath, "Diary.dat"))
		Settings.Instance.BackupDate = Now
		Settings.SaveToBinaryFile()
	End Sub
	''' <summary>
	''' The outer archive restores TimeSchedule.dat and Diary.dat into strPath. Each folder's old
	''' .dat files are cleared before its inner archive is unpacked, and then the temporary archive
	''' is deleted.
	''' </summary>
	Public Sub RestoreProcess(ByVal strFileName As String)
		Dim files() As String
		ExtractZipFile(strFileName, strPath)
		files = IO.Directory.GetFiles(IO.Path.Combine(strPath, "TimeSchedule"), "*.dat")
		For Each file In files
			IO.File.Delete(file)
		Next
		ExtractZipFile(IO.Path.Combine(strPath, "TimeSchedule.dat"), IO.Path.Combine(strPath, "TimeSchedule"))
		IO.File.Delete(IO.Path.Combine(strPath, "TimeSchedule.dat"))
		files = IO.Directory.GetFiles(IO.Path.Combine(strPath, "Diary"), "*.dat")
		For Each file In files
			IO.File.Delete(file)
		Next
		ExtractZipFile(IO.Path.Combine(strPath, "Diary.dat"), IO.Path.Combine(strPath, "Diary"))
		IO.File.Delete(IO.Path.Combine(strPath, "Diary.dat"))
	End Sub
	Private Sub CompressZipFile(ByVal strZipFile As String, ByVal strFilePath As String)
		Dim zip As ZipFile
		Dim files() As String
		' An existing archive is truncated and rewritten; otherwise a new one is created.
		Dim fileMode As FileMode = IO.FileMode.CreateNew

		If File.Exists(strZipFile) Then
			fileMode = IO.FileMode.Truncate
		End If
		zip = New ZipFile(strZipFile, 6, fileMode)
		' Directory.GetFiles is not recursive, so subfolders are left out of the archive.
		files = Directory.GetFiles(strFilePath)
		For Each file In files
			zip.Add(file)
		Next

		zip.Close()
	End Sub
	Private Sub ExtractZipFile(ByVal strZipFile As String, ByVal strFilePath As String)
		Dim zip As ZipFile

		zip = New ZipFile(strZipFile)
		' A damaged archive throws while extracting; the file is closed all the same.
		Try
			zip.ExtractAll(strFilePath)
		Finally
			zip.Close()
		End Try
	End Sub
	''' <summary>
	''' strSchedule(0) is a date string and strSchedule(1) a name; an empty name matches any
	''' strName. strDate may be "第n曜日", a weekday "x曜日", a month-and-day string or a day string, and
	''' these are tested in that order.
	''' </summary>
	Public Function CheckDateSchedule(strDate As String, strName As String, strSchedule As String()) As Boolean
		Dim scheduleWeekday As String
		Dim startWeekday As String

		If Regex.IsMatch(strDate, "第[1-5][日月火水木金土]曜日") Then
			scheduleWeekday = WEEKDAY_STRING.Substring(Weekday(CDate(strSchedule(0)), FirstDayOfWeek.Sunday) - 1, 1)
			' Characters 8–9 of the schedule date are read as the day of month. (day-1)\7 gives
			' the zero-based week; for example, day 15 gives 14\7 = 2, which matches "第3".
			If scheduleWeekday = strDate.Substring(2, 1) _
				AndAlso (((CInt(strSchedule(0).Substring(8, 2)) - 1) \ 7) = (CInt(strDate.Substring(1, 1)) - 1)) Then
				If strSchedule(1) = "" Or strSchedule(1) = strName Then
					Return True
				End If
			End If
		ElseIf Regex.IsMatch(strDate, "[日月火水木金土]曜日") Then
			startWeekday = WEEKDAY_STRING.Substring(Weekday(CDate(strSchedule(0)), FirstDayOfWeek.Sunday) - 1, 1)
			If startWeekday = strDate.Substring(0, 1) Then
				If strSchedule(1) = "" Or strSchedule(1) = strName Then
					Return True
				End If
			End If
		ElseIf strDate.Contains("月") And strDate.Contains("日") Then
			If strSchedule(0).Contains(strDate) _
				And (strSchedule(1) = "" Or strSchedule(1) = strName) Then
				Return True
			End If
		ElseIf strDate.Contains("日") Then
			If strSchedule(0).Contains(strDate) _
				And (strSchedule(1) = "" Or strSchedule(1) = strName) Then
				Return True
			End If
		End If
		Return False
	End Function
	''' <summary>
	''' The two dates are ordered first, so DateDiff is never negative. With MinusCount, a future
	''' date0 turns negative: three days ahead gives "-3". Otherwise FirstDaycount counts the start
	''' day, so three days ago gives "4".
	''' </summary>
	Public Function GetDayCount(date0 As Date, ByVal MinusCount As Boolean, ByVal FirstDaycount As Boolean) As String
		Dim dayCount As Integer
		Dim startDay, endDay As Date

		startDay = date0
		endDay = Now.Date
		If startDay > endDay Then
			startDay = endDay
			endDay = date0
		End If
		dayCount = DateDiff(DateInterval.Day, startDay, endDay)
		If MinusCount And (startDay <> endDay) And (endDay = date0) _
			Then
			dayCount = dayCount * -1
		ElseIf FirstDaycount Then
			dayCount = dayCount + 1
		End If
		Return dayCount.ToString
	End Function
	Public Sub ShowDayCount(ByVal strTitle As String, ByVal strText As String, ByVal ViewStyle As Integer)
		' Only styles 0 and 1 show anything; style 1 needs Notice to be set.
		If ViewStyle = 0 Then
			MessageBox.Show(strText, strTitle)
		ElseIf ViewStyle = 1 Then
			Notice.BalloonTipTitle = strTitle
			Notice.BalloonTipText = strText
			Notice.ShowBalloonTip(500)
		End If
	End Sub
	''' <summary>
	''' The colour name written to the data files. An unset colour has Name "0" and is saved as
	''' Black (Color.FromName("0") reads back transparent under Mono).
	''' </summary>
	Public Function GetColorName(ByVal col As Color) As String
		If col.Name = "0" Then Return "Black"
		Return col.Name
	End Function
	''' <summary>
	''' The colour read from the data files, the reverse of GetColorName: an unset colour "0" reads
	''' as Black.
	''' </summary>
	Public Function GetColor(ByVal strName As String) As Color
		If strName = "0" Then Return Color.Black
		Return Color.FromName(strName)
	End Function
	Public Function GetForeColor() As Color
		Dim forecolor As Color = Settings.Instance.SelectionColor
		' The sum runs from 0 to 765, and above 382 is more than half. Yellow gives 255+255+0 =
		' 510, so the text is Black.
		Dim scalar As Integer = CInt(forecolor.R) + CInt(forecolor.G) + CInt(forecolor.B)
		If scalar > 382 Then
			Return Color.Black
		Else
			Return Color.White
		End If
	End Function
	''' <summary>
	''' Each holiday line is tab-separated, and field 1 (the name) is returned. An exact date match
	''' wins; otherwise "第" lines match in their month only when intWeekday is 2.
	''' </summary>
	Public Function GetHolidayName(strHoliday() As String, strDate As String, intWeekday As Integer, intYear As Integer) As String
		Dim strField() As String
		Dim SpringDay, WeekNo, DayOfMonth As Integer
		Dim FallDay As Integer
		For i As Integer = 0 To strHoliday.Length - 1
			If strHoliday(i).Contains(strDate) Then
				strField = strHoliday(i).Split(Chr(Keys.Tab))
				Return strField(1)
			ElseIf strHoliday(i).Contains("第") And strHoliday(i).Contains(strDate.Substring(0, 3)) And intWeekday = 2 Then
				WeekNo = CInt(strHoliday(i).Substring(4, 1))
				DayOfMonth = CInt(strDate.Substring(3, 2))
				' Week n covers days 7(n-1)+1 to 7n. For week 2 and day 10, 14 >= 10 and 7 < 10,
				' so it matches.
				If ((WeekNo * 7) >= DayOfMonth And ((WeekNo - 1) * 7) < DayOfMonth) Then
					strField = strHoliday(i).Split(Chr(Keys.Tab))
					Return strField(1)
				End If
			ElseIf strHoliday(i).Contains("春分日") And strDate.Contains("03月") Then
				' The / is a floating-point division, later truncated. For 2024: 20.8431 +
				' 10.656536 - 11 = 20.4996, which truncates to the 20th.
				SpringDay = Fix(20.8431 + 0.242194 * (intYear - 1980) - Fix((intYear - 1980) / 4))
				If strDate = "03月" & Format(SpringDay, "00") & "日" Then
					strField = strHoliday(i).Split(Chr(Keys.Tab))
					Return strField(1)
				End If
			ElseIf strHoliday(i).Contains("秋分日") And strDate.Contains("09月") Then
				FallDay = Fix(23.2488 + 0.242194 * (intYear - 1980) - Fix((intYear - 1980) / 4))
				If strDate = "09月" & Format(FallDay, "00") & "日" Then
					strField = strHoliday(i).Split(Chr(Keys.Tab))
					Return strField(1)
				End If
			End If
		Next

		Return ""
	End Function
	''' <summary>
	''' The result runs from 0 to 5, matching the six space-separated entries of JAPANESE_LUNISOLAR.
	''' For example, month 1 day 1 gives 2 Mod 6 = 2.
	''' </summary>
	Public Function GetJapaneseLunisolarIndex(selectDay As Date) As Integer
		Dim month, day As Integer
		Dim leapMonth As Integer
		Dim Luni As New System.Globalization.JapaneseLunisolarCalendar

		month = Luni.GetMonth(selectDay)
		day = Luni.GetDayOfMonth(selectDay)
		leapMonth = Luni.GetLeapMonth(Luni.GetYear(selectDay), Luni.GetEra(selectDay))
		' In a leap year, months from the leap month onward are numbered one higher, so they are
		' moved back to their ordinary number.
		If leapMonth > 0 And (month - leapMonth) >= 0 Then
			month = month - 1
		End If
		Return (month + day) Mod 6
	End Function
	''' <summary>
	''' Walks up the parent chain until the parent is the desktop or 0, and returns the topmost
	''' window below the desktop.
	''' </summary>
	Public Function GetFrameWindow(ByVal hTarget As Integer) As Integer
		Dim hParentWindow As Integer
		Dim hDesktopWindow As Integer

		hDesktopWindow = WindowMessageClass.GetDesktopWindow
		hParentWindow = WindowMessageClass.GetParent(hTarget)
		Do Until hParentWindow = hDesktopWindow Or hParentWindow = 0
			hTarget = hParentWindow
			hParentWindow = WindowMessageClass.GetParent(hTarget)
		Loop

		Return hTarget
	End Function
End Module
