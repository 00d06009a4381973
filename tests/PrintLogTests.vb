Imports System.Drawing.Printing
Imports System.Security.Cryptography

Public Class PrintLogTests

    ''' <summary>The sheets pdDocument gives while work runs, caught by a preview controller, as image hashes after 横 or 縦.</summary>
    Private Shared Function Sheets(ByVal work As Action(Of PrintController)) As List(Of String)
        ' The preview controller captures each page as an image instead of sending it to a
        ' printer.
        Dim c As New PreviewPrintController()
        pdDocument.PrintController = c
        ' A print that never ends is stopped after 10 sheets.
        Dim n As Integer = 0
        ' guard counts pages and sets HasMorePages False on the tenth. It is added last, so it
        ' runs after any handler already attached and its setting is the one that remains.
        Dim guard As PrintPageEventHandler = Sub(s, e)
                                                 n += 1
                                                 If n >= 10 Then e.HasMorePages = False
                                             End Sub
        AddHandler pdDocument.PrintPage, guard
        Try
            work(c)
        Finally
            ' The guard is removed in Finally so that it never stays attached to the shared
            ' document for a later print.
            RemoveHandler pdDocument.PrintPage, guard
        End Try
        Return c.GetPreviewPageInfo().Select(Function(p) Hash(p.Image)).ToList()
    End Function

    Private Shared Function Hash(ByVal img As Image) As String
        Using ms As New MemoryStream()
            img.Save(ms, Imaging.ImageFormat.Png)
            ' The 横 prefix marks a page wider than tall and 縦 any other page, so orientation can
            ' be read from the string. The SHA1 of the PNG bytes makes identical pages give equal
            ' strings.
            Return If(img.Width > img.Height, "横", "縦") & Convert.ToBase64String(SHA1.Create().ComputeHash(ms.ToArray()))
        End Using
    End Function

    ''' <summary>
    ''' Clicks the preview's print button with the range set and answers the print dialog with OK;
    ''' the sheets go to a preview controller instead of the printer, and no other dialog may open.
    ''' </summary>
    Private Shared Function Print(ByVal dlg As dlgPreview, ByVal range As PrintRange) As List(Of String)
        pdDocument.PrinterSettings.PrintRange = range
        pdDocument.PrinterSettings.FromPage = 2
        ' Pages 2 to 3 are the range used only when the range is SomePages.
        pdDocument.PrinterSettings.ToPage = 3
        Return Sheets(Sub(c) Assert.Single(AnswerDialogs(Sub() dlg.btnPrint.PerformClick(), DialogResult.OK,
                                           Sub(f)
                                               ' The print dialog's handler sets the captured
                                               ' controller before pressing its accept button, so
                                               ' the print started by OK draws into c.
                                               ' Assert.Single makes sure no other dialog opened.
                                               pdDocument.PrintController = c
                                               f.AcceptButton.PerformClick()
                                           End Sub)))
    End Function

    ''' <summary>
    ''' Clicks a toolbar button of the main window and runs work on the dialog it opens, then closes
    ''' it; returns the caption and text of each dialog that opened. An exception in work is thrown
    ''' here, after the dialog has closed.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(ByVal button As ToolStripItem, ByVal work As Action(Of T)) As List(Of String)
        ' The exception is kept, so f.Close always runs and the dialog does not stay open. It is
        ' thrown again after AnswerDialogs returns.
        Dim err As Exception = Nothing
        Dim seen As List(Of String) = AnswerDialogs(Sub() button.PerformClick(), DialogResult.Cancel,
                                                    Sub(f)
                                                        Try
                                                            work(DirectCast(f, T))
                                                        Catch ex As Exception
                                                            err = ex
                                                        End Try
                                                        f.Close()
                                                    End Sub)
        If err IsNot Nothing Then Throw err
        Return seen
    End Function

    <Fact>
    Public Sub Preview_ShowsMonthsPerPage_DrawnFromCalendarEntries()
        NewHome()
        StartProgram()
        ' Twelve months at four per page give the three preview pages checked through
        ' udPage.Maximum.
        Settings.Instance.PrintTerm = 12
        Settings.Instance.PrintViewMonth = 4
        Dim main As dlgMain = LoadMain()
        Dim cell As DataGridViewCell = main.dgvDateSchedule.CurrentRow.Cells("ScheduleColumn")
        cell.Value = "会議"
        Dim maxPage As Decimal
        Dim shown As List(Of String) = Nothing, cleared As List(Of String) = Nothing, page2 As List(Of String) = Nothing
        ' The calendar's last row, a year ahead less a day, is drawn in its month too.
        Dim lastDay As Date = Today.AddYears(1).AddDays(-1), lastShown As List(Of String) = Nothing, lastCleared As List(Of String) = Nothing
        Dim lastCell As DataGridViewCell = main.dgvDateSchedule.Rows(main.dgvDateSchedule.Rows.Count - 1).Cells("ScheduleColumn")
        Dim seen As List(Of String) = Open(Of dlgPreview)(main.tsbtnPreview, Sub(dlg)
                              maxPage = dlg.udPage.Maximum
                              ' Each preview print yields a single sheet. Clearing the entry or
                              ' turning to page 2 changes its hash.
                              shown = Sheets(Sub(c) pdDocument.Print())
                              dlg.udPage.Value = 2
                              page2 = Sheets(Sub(c) pdDocument.Print())
                              dlg.udPage.Value = 1
                              cell.Value = ""
                              cleared = Sheets(Sub(c) pdDocument.Print())
                              ' udTerm3 and udTerm4 move the range to the last row's year and
                              ' month. The last page must then change when that last cell's entry
                              ' changes.
                              dlg.udTerm3.Value = lastDay.Year
                              dlg.udTerm4.Value = lastDay.Month
                              dlg.udPage.Value = dlg.udPage.Maximum
                              lastCell.Value = "最終日"
                              lastShown = Sheets(Sub(c) pdDocument.Print())
                              lastCell.Value = ""
                              lastCleared = Sheets(Sub(c) pdDocument.Print())
                          End Sub)
        Assert.Single(seen)
        Assert.Equal(3D, maxPage)
        Assert.Single(shown)
        Assert.NotEqual(shown(0), cleared(0))
        Assert.NotEqual(shown(0), page2(0))
        Assert.NotEqual(lastShown(0), lastCleared(0))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Print_FromSecondPreview_AllPagesAndRange_GiveTheirPagesAndEnd()
        NewHome()
        StartProgram()
        Settings.Instance.PrintTerm = 12
        Settings.Instance.PrintViewMonth = 4
        Dim main As dlgMain = LoadMain()
        ' The first preview is left on page 2. The second preview and its prints must still start
        ' from page 1.
        Open(Of dlgPreview)(main.tsbtnPreview, Sub(dlg) dlg.udPage.Value = 2)
        Dim previewed As New List(Of String), all As List(Of String) = Nothing, range As List(Of String) = Nothing
        Open(Of dlgPreview)(main.tsbtnPreview, Sub(dlg)
                              For page As Integer = 1 To 3
                                  dlg.udPage.Value = page
                                  previewed.AddRange(Sheets(Sub(c) pdDocument.Print()))
                              Next
                              all = Print(dlg, PrintRange.AllPages)
                              range = Print(dlg, PrintRange.SomePages)
                          End Sub)
        ' The three previewed pages differ from each other and are all landscape. Printing all
        ' pages gives the same three, and the range 2 to 3 gives the last two.
        Assert.Equal(3, previewed.Distinct().Count())
        Assert.All(previewed, Sub(h) Assert.StartsWith("横", h))
        Assert.Equal(previewed, all)
        Assert.Equal(previewed.Skip(1), range)
        main.Dispose()
    End Sub

    ''' <summary>Runs a program and returns what it writes to its standard output.</summary>
    Private Shared Function Run(ByVal file As String, ByVal args As String) As String
        ' UseShellExecute must be False to redirect standard output. ReadToEnd waits until the
        ' program closes that output.
        Using p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' Runs work, which prints to the CUPS PDF printer, and once the print queue is empty returns pdfinfo's
    ''' page lines and pdftotext's text of the one PDF written to ~/PDF in the user's home of /etc/passwd
    ''' (HOME is the test's), then deletes the PDF.
    ''' </summary>
    Private Shared Function PrintedPdf(ByVal work As Action) As String
        ' The home folder is taken from field 5 of the current user's /etc/passwd line, because
        ' the test has changed HOME.
        Dim dir As String = Path.Combine(File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(f) f(0) = Environment.UserName)(5), "PDF")
        Directory.CreateDirectory(dir)
        ' The existing files are listed first, so only a PDF written by this print is counted.
        Dim before As String() = Directory.GetFiles(dir)
        work()
        ' 120 rounds of 500 ms allow 60 seconds. A round is skipped while no new PDF exists or
        ' lpstat -o still lists jobs.
        For i As Integer = 1 To 120
            Threading.Thread.Sleep(500)
            Dim pdfs As String() = Directory.GetFiles(dir, "*.pdf").Except(before).ToArray()
            If pdfs.Length = 0 Or Run("lpstat", "-o") <> "" Then Continue For
            ' pdfinfo with -f 1 -l 99 prints the size and rotation lines for each page.
            ' Assert.Single requires exactly one new PDF.
            Dim info As String = Run("pdfinfo", "-f 1 -l 99 """ & Assert.Single(pdfs) & """")
            info &= Run("pdftotext", "-layout """ & pdfs(0) & """ -")
            File.Delete(pdfs(0))
            Return info
        Next
        Throw New TimeoutException("no PDF in " & dir)
    End Function

    <Fact>
    Public Sub Print_ToPdfPrinter_OnPaperOfPageSetup_GivesLandscapePages_WithEveryEntryOnItsDay()
        NewHome()
        StartProgram()
        ' Six months at three per page give the two pages expected in the PDF.
        Settings.Instance.PrintTerm = 6
        Settings.Instance.PrintViewMonth = 3
        ' Day 28 exists in every month, so each of the six months gets one entry, with colour
        ' field 0.
        Dim day28 As New Date(Today.Year, Today.Month, 28)
        File.WriteAllLines(DataFile("Schedule.dat"), Enumerable.Range(0, 6).Select(Function(n) Format(day28.AddMonths(n), "yyyy年MM月dd日") & vbTab & "Entry" & n & vbTab & "0"))
        Dim main As dlgMain = LoadMain()
        Open(Of dlgPreview)(main.tsbtnPreview, Sub(dlg) AnswerDialogs(Sub() dlg.btnSetup.PerformClick(), DialogResult.OK,
                                                                    Sub(f)
                                                                        ' The page setup dialog's size combo box is found by
                                                                        ' name and set to A3, then accepted.
                                                                        Dim size As ComboBox = CType(f.Controls.Find("combobox_size", True)(0), ComboBox)
                                                                        size.SelectedIndex = size.FindStringExact("A3")
                                                                        f.AcceptButton.PerformClick()
                                                                    End Sub))
        ' The program starts again: a new document and the saved settings.
        pdDocument = New PrintDocument()
        Settings.LoadFromBinaryFile()
        ' After the print, the preview draws another page with no message and prints nothing more.
        Dim pdf As String = PrintedPdf(Sub() Open(Of dlgPreview)(main.tsbtnPreview, Sub(dlg) Assert.Single(AnswerDialogs(Sub()
                                  dlg.btnPrint.PerformClick()
                                  dlg.udPage.Value = 2
                                  dlg.ppcPreview.Refresh()
                              End Sub, DialogResult.OK, Sub(f) f.AcceptButton.PerformClick()))))
        Dim lines As String() = pdf.Split(CChar(vbLf))
        Assert.Contains("Pages:           2", pdf)
        ' Both pages are 1190 x 841 points, wider than tall, with rotation 0, so the landscape
        ' layout comes from the paper size itself.
        Assert.Equal(2, lines.Count(Function(l) l.EndsWith(" size:  1190 x 841 pts (A3)")))
        Assert.Equal(2, lines.Count(Function(l) l.EndsWith(" rot:   0")))
        For Each entry As String In Enumerable.Range(0, 6).Select(Function(n) "Entry" & n)
            ' Each entry must share a text line with 28, which places it on its day.
            Assert.Contains(lines, Function(l) l.Contains("28") And l.Contains(entry))
        Next
        Assert.Contains("1 / 2", pdf)
        Assert.Contains("2 / 2", pdf)
        main.Dispose()
    End Sub

    ''' <summary>The day before the main calendar's first row, the newest day the log viewer shows.</summary>
    Private Shared Function NewestLogDay() As Date
        ' The newest log day is ViewTerm1 years before today, less one day.
        Return Today.AddYears(-Settings.Instance.ViewTerm1).AddDays(-1)
    End Function

    <Fact>
    Public Sub LogViewer_ShowsEntriesUpToNewestDay_WithItsScheduleAndDiary_AndCopiesAnEntry()
        NewHome()
        StartProgram()
        Dim newest As Date = NewestLogDay()
        ' A log line holds date, text and colour. The line with an empty date adds a second entry
        ' to the day before it.
        File.WriteAllLines(DataFile("Log.dat"), {Format(newest.AddDays(-2), "yyyy/MM/dd") & vbTab & "古い予定" & vbTab & "0",
                                                 Format(newest, "yyyy/MM/dd") & vbTab & "最後の予定" & vbTab & "Red", vbTab & "二つ目"})
        Dim name As String = Format(newest, "yyyyMMdd") & ".dat"
        ' The time schedule has 24 lines, one per hour, with an entry only at hour 10.
        File.WriteAllLines(Path.Combine(DataFile("TimeSchedule"), name), Enumerable.Range(0, 24).Select(Function(h) If(h = 10, "打合せ" & vbTab & "0", "")))
        File.WriteAllText(Path.Combine(DataFile("Diary"), name), "日記の本文")
        Dim main As dlgMain = LoadMain()
        Dim rows As New List(Of String), color As Color, zero As Drawing.Color() = {}, time As String = "", diary As String = "", copied As String = ""
        Open(Of dlgLog)(main.tsbtnLog, Sub(dlg)
                    For Each r As DataGridViewRow In dlg.dgvDateSchedule.Rows
                        ' The first 6 characters of the date are its MM月dd日 part. A "*" marks rows
                        ' whose CheckColumn is true.
                        rows.Add(CStr(r.Cells("DateColumn").Value).Substring(0, 6) & CStr(r.Cells("ScheduleColumn").Value) & If(CBool(r.Cells("CheckColumn").Value), "*", ""))
                    Next
                    ' Row 2 is the newest day's first entry. Making it current fills the time grid
                    ' and the diary for that day.
                    Dim cell As DataGridViewCell = dlg.dgvDateSchedule.Rows(2).Cells("ScheduleColumn")
                    color = cell.Style.ForeColor
                    dlg.dgvDateSchedule.CurrentCell = cell
                    time = CStr(dlg.dgvTimeSchedule.Rows(10).Cells("ScheduleColumn").Value)
                    zero = {dlg.dgvDateSchedule.Rows(0).Cells("ScheduleColumn").Style.ForeColor, dlg.dgvTimeSchedule.Rows(10).Cells("ScheduleColumn").Style.ForeColor}
                    diary = dlg.txtDiary.Text
                    dlg.cmsCopy.PerformClick()
                    copied = Clipboard.GetText()
                End Sub)
        Dim day As Func(Of Integer, String) = Function(n) Format(newest.AddDays(n), "MM月dd日")
        ' The day between the two log dates appears as an empty row, and both entries of the
        ' newest day are checked.
        Assert.Equal({day(-2) & "古い予定", day(-1), day(0) & "最後の予定*", day(0) & "二つ目*"}, rows)
        Assert.Equal(Drawing.Color.Red, color)
        ' An unset colour, 0, reads as black.
        Assert.Equal({Drawing.Color.Black, Drawing.Color.Black}, zero)
        Assert.Equal("打合せ", time)
        Assert.Equal("日記の本文", diary)
        Assert.Equal("最後の予定", copied)
        ' An empty log has no rows: copy from the menu (on the time grid) copies nothing.
        File.WriteAllText(DataFile("Log.dat"), "")
        ' With an empty log, the copy on the time grid leaves the clipboard as it was.
        Open(Of dlgLog)(main.tsbtnLog, Sub(dlg) dlg.cmsCopy.PerformClick())
        Assert.Equal("最後の予定", Clipboard.GetText())
        main.Dispose()
    End Sub

    <Fact>
    Public Sub LogViewer_LogOfNewestDayOnly_ShowsOneRow_AndDoesNotCopyTheCheckMark()
        NewHome()
        StartProgram()
        Dim newest As Date = NewestLogDay()
        File.WriteAllText(DataFile("Log.dat"), Format(newest, "yyyy/MM/dd") & vbTab & "予定" & vbCrLf)
        File.WriteAllText(Path.Combine(DataFile("Diary"), Format(newest, "yyyyMMdd") & ".dat"), "日記")
        Dim main As dlgMain = LoadMain()
        Dim count As Integer, copied As String = ""
        Open(Of dlgLog)(main.tsbtnLog, Sub(dlg)
                    count = dlg.dgvDateSchedule.Rows.Count
                    ' The clipboard is preset so the test can tell that copying from the check
                    ' column did not overwrite it.
                    Clipboard.SetText("前")
                    dlg.dgvDateSchedule.CurrentCell = dlg.dgvDateSchedule.Rows(0).Cells("CheckColumn")
                    dlg.cmsCopy.PerformClick()
                    copied = Clipboard.GetText()
                End Sub)
        Assert.Equal(1, count)
        Assert.Equal("前", copied)
        main.Dispose()
    End Sub

End Class
