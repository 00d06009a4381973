Imports System.Drawing.Printing
Imports System.Security.Cryptography

Public Class PrintLogTests

    ''' <summary>The sheets pdDocument gives while work runs, caught by a preview controller, as image hashes.</summary>
    Private Shared Function Sheets(ByVal work As Action(Of PrintController)) As List(Of String)
        Dim c As New PreviewPrintController()
        pdDocument.PrintController = c
        ' A print that never ends is stopped after 10 sheets.
        Dim n As Integer = 0
        Dim guard As PrintPageEventHandler = Sub(s, e)
                                                 n += 1
                                                 If n >= 10 Then e.HasMorePages = False
                                             End Sub
        AddHandler pdDocument.PrintPage, guard
        Try
            work(c)
        Finally
            RemoveHandler pdDocument.PrintPage, guard
        End Try
        Return c.GetPreviewPageInfo().Select(Function(p) Hash(p.Image)).ToList()
    End Function

    Private Shared Function Hash(ByVal img As Image) As String
        Using ms As New MemoryStream()
            img.Save(ms, Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(SHA1.Create().ComputeHash(ms.ToArray()))
        End Using
    End Function

    ''' <summary>
    ''' Clicks the preview's print button with the range set and answers the print dialog with OK;
    ''' the sheets go to a preview controller instead of the printer.
    ''' </summary>
    Private Shared Function Print(ByVal dlg As dlgPreview, ByVal range As PrintRange) As List(Of String)
        pdDocument.PrinterSettings.PrintRange = range
        pdDocument.PrinterSettings.FromPage = 2
        pdDocument.PrinterSettings.ToPage = 3
        Return Sheets(Sub(c) AnswerDialogs(Sub() dlg.btnPrint.PerformClick(), DialogResult.OK,
                                           Sub(f)
                                               pdDocument.PrintController = c
                                               f.AcceptButton.PerformClick()
                                           End Sub))
    End Function

    Private Shared Function ShowPreview(ByVal main As dlgMain, ByVal work As Action(Of dlgPreview)) As List(Of String)
        Return AnswerDialogs(Sub() main.tsbtnPreview.PerformClick(), DialogResult.Cancel,
                             Sub(f)
                                 Try
                                     work(DirectCast(f, dlgPreview))
                                 Finally
                                     DirectCast(f, dlgPreview).btnExit.PerformClick()
                                 End Try
                             End Sub)
    End Function

    <Fact>
    Public Sub Preview_ShowsMonthsPerPage_DrawnFromCalendarEntries()
        NewHome()
        StartProgram()
        Settings.Instance.PrintTerm = 12
        Settings.Instance.PrintViewMonth = 4
        Dim main As dlgMain = LoadMain()
        Dim cell As DataGridViewCell = main.dgvDateSchedule.CurrentRow.Cells("ScheduleColumn")
        cell.Value = "会議"
        Dim maxPage As Decimal
        Dim shown As List(Of String) = Nothing, cleared As List(Of String) = Nothing, page2 As List(Of String) = Nothing
        Dim msgs = ShowPreview(main, Sub(dlg)
                              maxPage = dlg.udPage.Maximum
                              shown = Sheets(Sub(c) pdDocument.Print())
                              dlg.udPage.Value = 2
                              page2 = Sheets(Sub(c) pdDocument.Print())
                              dlg.udPage.Value = 1
                              cell.Value = ""
                              cleared = Sheets(Sub(c) pdDocument.Print())
                          End Sub)
        Assert.Single(msgs)
        Assert.Equal(3D, maxPage)
        Assert.Single(shown)
        Assert.NotEqual(shown(0), cleared(0))
        Assert.NotEqual(shown(0), page2(0))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub Print_FromSecondPreview_AllPagesAndRange_GiveTheirPagesAndEnd()
        NewHome()
        StartProgram()
        Settings.Instance.PrintTerm = 12
        Settings.Instance.PrintViewMonth = 4
        Settings.Instance.PrintLandscape = False
        Dim main As dlgMain = LoadMain()
        ShowPreview(main, Sub(dlg) dlg.udPage.Value = 2)
        Dim previewed As New List(Of String), all As List(Of String) = Nothing, range As List(Of String) = Nothing
        ShowPreview(main, Sub(dlg)
                              For page As Integer = 1 To 3
                                  dlg.udPage.Value = page
                                  previewed.AddRange(Sheets(Sub(c) pdDocument.Print()))
                              Next
                              all = Print(dlg, PrintRange.AllPages)
                              range = Print(dlg, PrintRange.SomePages)
                          End Sub)
        Assert.Equal(3, previewed.Distinct().Count())
        Assert.Equal(previewed, all)
        Assert.Equal(previewed.Skip(1), range)
        main.Dispose()
    End Sub

End Class
