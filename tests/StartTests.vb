''' <summary>
''' Checks start-up and related paths: the files and folders the program creates, the XML round trip
''' of settings with colours, the main window's position on today's row, and the licence dialog
''' refusing a key. Each test gets a fresh data folder from NewHome.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_MakesDataFolderFilesAndSettings()
        NewHome()
        StartProgram()
        For Each name As String In {"Schedule.dat", "Memo.dat", "RegularSchedule.dat", "Alarm.dat", "Log.dat", "Holiday.dat"}
            Assert.True(File.Exists(DataFile(name)), name)
        Next
        For Each name As String In {"TimeSchedule", "Diary", "Backup"}
            Assert.True(Directory.Exists(DataFile(name)), name)
        Next
        Assert.True(File.Exists(Settings.GetSettingPath()))
        ' The copied holiday list must contain New Year's Day.
        Assert.Contains("元日", File.ReadAllText(DataFile("Holiday.dat")))
    End Sub

    <Fact>
    Public Sub Settings_SavedAsXml_ReadBackWithColours()
        NewHome()
        Settings.Instance.SelectionColor = Color.Gold
        Settings.Instance.HideColor = Color.FromArgb(10, 20, 30)
        ' Only the last string-colour entry is changed, so the round trip must keep the untouched
        ' defaults too.
        Settings.Instance.StringColor(7) = Color.Navy
        Settings.Instance.FormOpacity = 40
        Settings.SaveToXmlFile()
        Settings.LoadFromXmlFile()
        With Settings.Instance
            Assert.Equal(Color.Gold, .SelectionColor)
            Assert.Equal(Color.FromArgb(10, 20, 30), .HideColor)
            Assert.Equal({Color.Black, Color.Red, Color.Blue, Color.Green, Color.Yellow, Color.Purple, Color.Pink, Color.Navy}, .StringColor)
            ' The weekday colours were never set, so this checks that the defaults survive the
            ' round trip.
            Assert.Equal({Color.Red, Color.Black, Color.Black, Color.Black, Color.Black, Color.Black, Color.Blue, Color.Red}, .WeekdayColor)
            Assert.Equal(Color.Red, .JapaneseLunisolarColor(0))
            Assert.Equal(Color.GreenYellow, .LimitColor(2))
            Assert.Equal(40, .FormOpacity)
        End With
    End Sub

    <Fact>
    Public Sub MainWindow_LoadedBehindLicence_ShowsTodayRow()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = LoadMain()
        ' The month and day are formatted the same way as the grid's date column.
        Dim today As String = Format(Now, "MM月dd日")
        Assert.Contains(dlg.dgvDateSchedule.Rows.Cast(Of DataGridViewRow),
                        Function(r) Convert.ToString(r.Cells("DateColumn").Value).StartsWith(today))
        ' Loading also makes today's row the current row.
        Assert.StartsWith(today, Convert.ToString(dlg.dgvDateSchedule.CurrentRow.Cells("DateColumn").Value))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub LicenceDialog_RefusesKeyAndStaysOpen()
        NewHome()
        Dim dlg As New dlgLicenceKey()
        Dim stayedOpen As Boolean = False
        Dim result As DialogResult
        ' ShowDialog blocks, so the timer fills in and clicks the dialog from inside its modal
        ' loop, and stops itself so that this happens only once.
        Dim t As New Timer() With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               dlg.txtUserID.Text = "user"
                               dlg.txtUserKey.Text = "KEY-1234"
                               ' The refusal arrives as exactly one message, answered OK.
                               Dim messages = AnswerDialogs(Sub() dlg.btnOK.PerformClick())
                               Assert.Single(messages)
                               stayedOpen = dlg.Visible
                               dlg.btnCancel.PerformClick()
                           End Sub
        t.Start()
        result = dlg.ShowDialog()
        Assert.True(stayedOpen)
        Assert.Equal(DialogResult.Cancel, result)
        ' The typed user ID is in Settings even after the key was refused and the dialog
        ' cancelled.
        Assert.Equal("user", Settings.Instance.UserID)
    End Sub

End Class
