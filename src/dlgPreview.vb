' Shows a schedule held in a DataGridView as pages of side-by-side months, both in the preview
' control on a full-screen dialog and on the printer. The constructors set paper, orientation and
' margins on the shared pdDocument from Settings and attach its PrintPage and QueryPageSettings
' handlers, which FormClosed detaches again. The four udTerm up-downs bound the start and end
' month, udViewMonth sets the months per page, and each change recomputes the page count and
' redraws the preview. PrintPage hands drawing to DrawData, and PreviewFlag and CurrentPage decide
' whether one preview page or a run of printed pages is drawn. Print clears PreviewFlag, saves and
' swaps the controller and page settings, and restores all of them when the job ends.
Imports System.Drawing.Printing

Public Class dlgPreview

    ''' <summary>
    ''' The grid whose DateColumn and ScheduleColumn rows, widths and colours DrawData copies onto
    ''' every page; only the constructor that takes a grid sets it.
    ''' </summary>
    Private dgv As DataGridView
    ''' <summary>
    ''' Kept as a field because DrawData reads its PrintRange and ToPage while printing, after Print
    ''' has shown it, to decide whether another page follows.
    ''' </summary>
    Private dlgPrint As New PrintDialog

    ' Print Preview - Set Print Layout
    ' --------------------------------------------------------
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H112 is WM_SYSCOMMAND and &HF010 is SC_MOVE. The low four bits of WParam are masked off
        ' because Windows uses them internally. Swallowing the move command keeps the dialog
        ' pinned where Load places it.
        If m.Msg = &H112 AndAlso (m.WParam.ToInt32() And &HFFF0) = &HF010 Then
            ' ウィンドウの移動を無効にする
            m.Result = IntPtr.Zero
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ' dlgPreviewインスタンスコンストラクタ
    ' --------------------------------------------------------
    Public Sub New()
        Me.InitializeComponent()

        ' This adds the PrintPage handler to the shared document. FormClosed removes it again.
        SetpdDocument()
    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor, but also keeps the grid that DrawData prints.
    ''' </summary>
    Public Sub New(ByVal dgvDateSchedule As DataGridView)
        Me.InitializeComponent()

        Me.dgv = dgvDateSchedule

        SetpdDocument()
    End Sub

    ' Load Event
    ' --------------------------------------------------------
    Private Sub dlgPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The dialog fills the working area of its screen from the top-left corner.
        Me.Top = 0
        Me.Left = 0
        Me.Height = Screen.GetWorkingArea(Me).Height
        Me.Width = Screen.GetWorkingArea(Me).Width

        ' Setting these values can fire the ValueChanged handlers, so the page count is recomputed
        ' while the defaults are filled in.
        udViewMonth.Value = Settings.Instance.PrintViewMonth

        Dim dtmWk As DateTime = Now

        ' The default term runs from the current month through PrintTerm months. For example, with
        ' month 11 and PrintTerm 3, AddMonths(2) ends the term at month 1 of the next year.
        udTerm1.Value = dtmWk.Year
        udTerm2.Value = dtmWk.Month
        udTerm3.Value = dtmWk.AddMonths(Settings.Instance.PrintTerm - 1).Year
        udTerm4.Value = dtmWk.AddMonths(Settings.Instance.PrintTerm - 1).Month

        udPage.Select()

        ' The preview control puts its own controller on the shared document and keeps it there, so
        ' each preview starts from the printer's.
        pdDocument.PrintController = New StandardPrintController
        ppcPreview.Document = pdDocument
        ppcPreview.AutoZoom = True
        ' Tag True means the next click on the preview doubles the zoom; ppcPreview_Click flips it
        ' each time.
        ppcPreview.Tag = True

        ' CurrentPage is set directly because assigning 1 to udPage fires no ValueChanged when
        ' udPage already holds 1.
        CurrentPage = 1
        udPage.Value = 1

        ppcPreview.InvalidatePreview()

    End Sub

    ' NumericUpDown - Enter Event
    ' --------------------------------------------------------
    Private Sub udPage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udPage.Enter
        ' Selecting the whole number lets typing replace it instead of inserting digits into it.
        udPage.Select(0, udPage.Value.ToString.Length)
    End Sub
    Private Sub udTerm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udTerm1.Enter, udTerm2.Enter, udTerm3.Enter, udTerm4.Enter
        Dim item As NumericUpDown = CType(sender, NumericUpDown)
        item.Select(0, item.Value.ToString.Length)
    End Sub
    Private Sub udViewMonth_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles udViewMonth.Enter
        udViewMonth.Select(0, udViewMonth.Value.ToString.Length)
    End Sub

    ' NumericUpDown - ValueChanged Event
    ' --------------------------------------------------------
    Private Sub udPage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udPage.ValueChanged
        ' DrawData reads CurrentPage to choose which months the preview page shows.
        CurrentPage = udPage.Value
        ppcPreview.InvalidatePreview()
    End Sub

    Private Sub udTerm12_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udTerm1.ValueChanged, udTerm2.ValueChanged

        ' The end year may never be earlier than the start year.
        udTerm3.Minimum = udTerm1.Value

        ' In a single year, a start month after the end month pulls the end month up. For example,
        ' start month 10 and end month 8 make the end month 10.
        If udTerm1.Value = udTerm3.Value And udTerm2.Value > udTerm4.Value Then
            udTerm4.Value = udTerm2.Value
        End If

        ' Before the end year, every start month can be chosen again.
        If udTerm1.Value = udTerm3.Value Then
            ' In one year the end month cannot go below the start month, so the range never turns
            ' backwards.
            udTerm4.Minimum = udTerm2.Value
        Else
            ' Across different years, any end month and any start month are valid again.
            udTerm4.Minimum = 1
            udTerm2.Maximum = 12
        End If

        SetPrintCount()
        ppcPreview.InvalidatePreview()

    End Sub

    Private Sub udTerm34_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udTerm3.ValueChanged, udTerm4.ValueChanged

        ' The start year cannot be moved past the end year.
        udTerm1.Maximum = udTerm3.Value

        If udTerm1.Value = udTerm3.Value And udTerm2.Value > udTerm4.Value Then
            udTerm4.Value = udTerm2.Value
        End If

        If udTerm1.Value = udTerm3.Value Then
            ' In one year the start month may not exceed the end month.
            udTerm2.Maximum = udTerm4.Value
        Else
            udTerm2.Maximum = 12
            udTerm4.Minimum = 1
        End If

        SetPrintCount()
        ppcPreview.InvalidatePreview()

    End Sub

    Private Sub udViewMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udViewMonth.ValueChanged
        SetPrintCount()
        ppcPreview.InvalidatePreview()
    End Sub

    ' MouseClick Event
    ' --------------------------------------------------------
    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click

        ' When PrintSetupDialogShow returns False, the zoom and the preview are left as they were.
        If PrintSetupDialogShow() = False Then
            Exit Sub
        End If

        ' New paper or margins reset the preview to fit the page, and the next click zooms in.
        ppcPreview.AutoZoom = True
        ppcPreview.Tag = True

        ppcPreview.InvalidatePreview()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Call Print()
    End Sub

    Private Sub dlgPreview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' SetpdDocument adds both handlers on each construction. Without removing them here, a
        ' later dialog's page events would also run this closed form's handlers.
        RemoveHandler pdDocument.PrintPage, AddressOf pdDocument_PrintPage
        RemoveHandler pdDocument.QueryPageSettings, AddressOf pdDocument_QueryPageSettings
    End Sub

    ' Mono はプレビューの画像と PageBounds を用紙の縦向きの寸法で作るので、横向きは用紙を回して渡す
    Private Sub pdDocument_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs)
        ' For example, a landscape A4 page of 827 × 1169 hundredths of an inch becomes a portrait
        ' page of 1169 × 827 with the same paper name.
        If e.PageSettings.Landscape And IsMono Then
            e.PageSettings.PaperSize = New PaperSize(e.PageSettings.PaperSize.PaperName, e.PageSettings.PaperSize.Height, e.PageSettings.PaperSize.Width)
            e.PageSettings.Landscape = False
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closing by this button always reports Cancel to the caller.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ppcPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppcPreview.Click
        ' While AutoZoom fits the page, Mono's Zoom keeps the value last set (0 at first), not the fitting zoom,
        ' so the zoom that fits the paper (turned when landscape) is set first.
        With pdDocument.DefaultPageSettings
            If ppcPreview.AutoZoom And IsMono Then
                ' The fitting zoom is the smaller of the width and height ratios. For example, an
                ' 800 × 600 control and a portrait 827 × 1169 paper give min(0.967, 0.513) =
                ' 0.513.
                ppcPreview.Zoom = Math.Min(ppcPreview.Width / If(.Landscape, .PaperSize.Height, .PaperSize.Width), ppcPreview.Height / If(.Landscape, .PaperSize.Width, .PaperSize.Height))
            End If
        End With

        ' Clicks alternate between doubling and halving, so a second click returns to the zoom
        ' before the first.
        If CBool(ppcPreview.Tag) Then
            ppcPreview.Zoom *= 2
        Else
            ppcPreview.Zoom /= 2
        End If

        ppcPreview.Tag = Not ppcPreview.Tag
    End Sub

    ' Print Page(Draw Data)
    ' --------------------------------------------------------
    Private Sub pdDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' The /0.254 scale below treats prtMargin as millimetres (0.254 mm per hundredth of an
        ' inch), so 10 becomes about 39, in the units of MarginBounds and PageBounds.
        Dim prtMargin As PrintMargin = GetPrtMargin(e)

        ' 印刷範囲外に余白が設定されているか
        If PreviewFlag = False And _
            (CInt(prtMargin.Left / 0.254) > e.MarginBounds.Left Or _
            CInt(prtMargin.Right / 0.254) > (e.PageBounds.Width - e.MarginBounds.Right) Or _
            CInt(prtMargin.Top / 0.254) > e.MarginBounds.Top Or _
            CInt(prtMargin.Bottom / 0.254) > (e.PageBounds.Height - e.MarginBounds.Bottom)) Then

            ' The check runs for every printed page. Answering No sets Cancel, which ends the
            ' whole print job, not just this page.
            If MsgBox("余白が印刷可能なページ範囲外に設定されています。印刷を継続しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "印刷確認") = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Mono's print graphics places text in points but lines in hundredths of an inch. In points scaled by
        ' 0.72 both are in hundredths of an inch. The preview's page image needs nothing.
        If IsMono And Not pdDocument.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        End If

        ' In the preview, DrawData draws only CurrentPage. When printing, it also advances
        ' CurrentPage and sets HasMorePages.
        DrawData(e)

        ' In the preview, each side whose prtMargin strip reaches past the margin is painted white
        ' from the page edge. Anything DrawData drew there is hidden.
        If PreviewFlag = True Then

            If CInt(prtMargin.Left / 0.254) > e.MarginBounds.Left Then
                e.Graphics.FillRectangle(Brushes.White, New RectangleF(0, 0, CSng(prtMargin.Left / 0.254), CSng(e.PageBounds.Height)))
            End If

            If CInt(prtMargin.Right / 0.254) > (e.PageBounds.Width - e.MarginBounds.Right) Then
                e.Graphics.FillRectangle(Brushes.White, New RectangleF(CSng(e.PageBounds.Width - prtMargin.Right / 0.254), 0, CSng(prtMargin.Right / 0.254), CSng(e.PageBounds.Height)))
            End If

            If CInt(prtMargin.Top / 0.254) > e.MarginBounds.Top Then
                e.Graphics.FillRectangle(Brushes.White, New RectangleF(0, 0, CSng(e.PageBounds.Width), CSng(prtMargin.Top / 0.254)))
            End If

            If CInt(prtMargin.Bottom / 0.254) > (e.PageBounds.Height - e.MarginBounds.Bottom) Then
                e.Graphics.FillRectangle(Brushes.White, New RectangleF(0, CSng(e.PageBounds.Height - prtMargin.Bottom / 0.254), CSng(e.PageBounds.Width), CSng(prtMargin.Bottom / 0.254)))
            End If

        End If

    End Sub

    ' Set Print Info
    ' --------------------------------------------------------
    Private Sub SetpdDocument()

        ' PrintKind holds a PaperKind as an integer. The first paper of the printer that matches
        ' by kind, or on Mono by name, is used.
        Dim PaperKind As Integer = Settings.Instance.PrintKind
        Dim ps As System.Drawing.Printing.PaperSize = Nothing

        ' Mono reports the papers of a CUPS printer it does not know by size (A4, A3) as Custom, so their
        ' name is matched to the kind's name too.
        For Each p As System.Drawing.Printing.PaperSize In pdDocument.PrinterSettings.PaperSizes
            If CInt(p.Kind) = PaperKind Or (IsMono And p.PaperName = CType(PaperKind, Printing.PaperKind).ToString) Then
                ps = p
                Exit For
            End If
        Next

        ' If no paper matched, ps is still Nothing when it is assigned here.
        pdDocument.DefaultPageSettings.PaperSize = ps
        pdDocument.DefaultPageSettings.Landscape = Settings.Instance.PrintLandscape
        pdDocument.DefaultPageSettings.Margins = New Printing.Margins(Settings.Instance.PrintLeftMargin, Settings.Instance.PrintRightMargin, Settings.Instance.PrintTopMargin, Settings.Instance.PrintBottomMargin)

        ' Each dialog adds its own handlers to the shared document; FormClosed takes them off.
        AddHandler pdDocument.PrintPage, AddressOf pdDocument_PrintPage
        AddHandler pdDocument.QueryPageSettings, AddressOf pdDocument_QueryPageSettings

    End Sub

    Private Sub DrawData(ByVal e As PrintPageEventArgs)

        ' Every page has room for at least 31 schedule rows, even when every month shown has fewer
        ' rows.
        Const ScheduleWidth As Integer = 31

        Dim X As Single = e.MarginBounds.Left
        Dim XR As Single = e.MarginBounds.Right
        Dim Y As Single = e.MarginBounds.Top
        Dim YB As Single = e.MarginBounds.Bottom

        ' The width of one month in grid pixels, times the months per page. For example, (60 +
        ' 200) × 3 = 780.
        Dim MonthWidth As Integer = (dgv.Columns("DateColumn").Width + dgv.Columns("ScheduleColumn").Width) * udViewMonth.Value

        ' The page is shrunk to fit the margin width but never enlarged. For example, 700 / 780
        ' gives a scale of 0.897, and 900 / 780 is capped at 1.
        Dim ScaleOld As Single = CSng((e.MarginBounds.Width / MonthWidth))
        If ScaleOld > 1 Then
            ScaleOld = 1
        End If

        Using baseFont As New Font(FontType, FontBaseSize * ScaleOld)

            ' DataGridView - Column Info
            ' --------------------------------------------------------
            Dim sf As New StringFormat

            Dim wkSchedule As Integer = ScheduleWidth

            ' The first month of the page is the term start plus (page − 1) × months per page. For
            ' example, page 3 with 2 months per page starts 4 months later.
            Dim dteStart As DateTime = New DateTime(CInt(udTerm1.Value), CInt(udTerm2.Value), 1)
            Dim dtePageStart As DateTime = dteStart.AddMonths(CInt((CurrentPage - 1) * udViewMonth.Value))

            Dim dgvRow As New DataGridViewRow
            ' The month is matched against the row's Tag joined with its date text, so either one
            ' may carry the year and month. The search stops at the first match.
            For Each dgvRow In dgv.Rows
                If (dgvRow.Tag & CStr(dgvRow.Cells("DateColumn").Value)).ToString.Contains(dtePageStart.ToString("yyyy年MM月")) Then
                    Exit For
                End If
            Next

            ' Kept so that the drawing pass below starts from the same row that the counting pass
            ' starts from.
            Dim dgvRowStart As DataGridViewRow = dgvRow

            ' 最大スケジュール数を算出
            For no As Integer = 0 To CInt(udViewMonth.Value - 1)

                ' Each month counts rows until it reaches a row whose date holds the 1st of the
                ' next month. dgvRow is not reset, so the next month continues from there.
                Dim dteTo As DateTime = dtePageStart.AddMonths(no + 1)
                Dim intRows As Integer = 0

                Do Until CStr(dgvRow.Cells("DateColumn").Value).Contains(dteTo.ToString("MM月dd日"))

                    intRows += 1

                    ' The grid's last row ends the count even if the next month's first day never
                    ' appears.
                    If dgv.Rows.Count = dgvRow.Index + 1 Then
                        Exit Do
                    End If

                    dgvRow = dgv.Rows(dgvRow.Index + 1)

                Loop

                ' wkSchedule ends as the larger of 31 and the longest month on this page.
                If wkSchedule < intRows Then
                    wkSchedule = intRows
                End If

            Next

            ' The margin height is shared among the schedule rows and InfoRowCount heading rows,
            ' capped at 2.5 font heights. For example, a height of 1000 over 31 + 2 rows gives
            ' 30.3.
            Dim RWidth As Single = CSng((e.MarginBounds.Height / (wkSchedule + InfoRowCount)))
            If RWidth > baseFont.Height * 2.5F Then
                RWidth = baseFont.Height * 2.5F
            End If

            ' 横罫線
            For no As Integer = InfoRowCount To wkSchedule + InfoRowCount
                ' The lines run from the top of the first schedule row to the bottom of the last,
                ' which is wkSchedule + 1 lines.
                e.Graphics.DrawLine(Pens.Black, New PointF(X, Y + no * RWidth), New PointF(X + MonthWidth * ScaleOld, Y + no * RWidth))
            Next

            ' 縦罫線
            e.Graphics.DrawLine(Pens.Black, New PointF(X, Y + InfoRowCount * RWidth), New PointF(X, Y + (wkSchedule + InfoRowCount) * RWidth))

            ' For each month, the first line is its right edge and the second separates its date
            ' column from its schedule column.
            For no As Integer = 1 To CInt(udViewMonth.Value)

                ' The right edge of month no in unscaled grid pixels.
                Dim wkscheduleno As Integer = (dgv.Columns("DateColumn").Width + dgv.Columns("ScheduleColumn").Width) * no

                e.Graphics.DrawLine(Pens.Black, New PointF(X + wkscheduleno * ScaleOld, Y + InfoRowCount * RWidth), New PointF(X + wkscheduleno * ScaleOld, Y + (wkSchedule + InfoRowCount) * RWidth))
                e.Graphics.DrawLine(Pens.Black, New PointF(X + (wkscheduleno - dgv.Columns("ScheduleColumn").Width) * ScaleOld, Y + InfoRowCount * RWidth), New PointF(X + (wkscheduleno - dgv.Columns("ScheduleColumn").Width) * ScaleOld, Y + (wkSchedule + InfoRowCount) * RWidth))

            Next

            ' 見出し
            Using titleFont As New Font(FontType, FontBaseSize * ScaleOld * TitlePower)
                ' The title shows the whole term on every page, not just this page's months.
                e.Graphics.DrawString("DESKTOP SCHEDULER - " + udTerm1.Value.ToString + "年" + udTerm2.Value.ToString + "月 ～ " + udTerm3.Value.ToString + "年" + udTerm4.Value.ToString + "月", titleFont, Brushes.Black, X, Y)

                sf.Alignment = StringAlignment.Far
                ' The page number is right-aligned at the right margin, and the total comes from
                ' udPage.Maximum as set by SetPrintCount.
                e.Graphics.DrawString(CurrentPage.ToString + " / " + udPage.Maximum.ToString + " ページ", titleFont, Brushes.Black, XR, Y, sf)
            End Using

            ' With centred line alignment, the y given for each cell is the middle of its row.
            sf.LineAlignment = StringAlignment.Center

            ' Date - Draw Data
            ' --------------------------------------------------------
            dgvRow = dgvRowStart

            For no As Integer = 0 To CInt(udViewMonth.Value - 1)

                ' The left edge of month no in unscaled grid pixels.
                Dim dtlX As Integer = (dgv.Columns("DateColumn").Width + dgv.Columns("ScheduleColumn").Width) * no
                ' Each month's rows start just below the heading rows.
                Dim dtlY As Integer = InfoRowCount

                Dim wkDate As DateTime = New DateTime(CInt(udTerm1.Value), CInt(udTerm2.Value), 1)
                ' The month drawn in column no of this page.
                Dim wkDate2 As DateTime = wkDate.AddMonths(CInt(no + (udViewMonth.Value * (CurrentPage - 1))))

                ' Months after the end month are left blank. For example, a 7-month term at 3
                ' months per page draws only one month on page 3.
                If wkDate2 > New DateTime(CInt(udTerm3.Value), CInt(udTerm4.Value), 1) Then
                    Exit For
                End If

                ' Draws rows until the next month's first day or through the grid's last row. The last row
                ' starts a month only when it is in that month, so a month past the grid draws none.
                Do Until CStr(dgvRow.Cells("DateColumn").Value).Contains(wkDate2.AddMonths(1).ToString("MM月dd日"))

                    If dgv.Rows.Count = dgvRow.Index + 1 And Not (dgvRow.Tag & CStr(dgvRow.Cells("DateColumn").Value)).Contains(wkDate2.ToString("yyyy年MM月")) Then
                        Exit Do
                    End If

                    ' Date 
                    Dim dgvc As DataGridViewCell = dgvRow.Cells("DateColumn")

                    Dim drawColor As Color = dgvc.Style.ForeColor

                    ' An unset style colour (Color.Empty) has the name "0" and is drawn in black.
                    If drawColor.Name = "0" Then
                        drawColor = Color.Black
                    End If

                    Dim wkFont As Font = GetFont(e, CStr(dgvc.Value), baseFont, (dgv.Columns("DateColumn").Width * ScaleOld))
                    sf.Alignment = StringAlignment.Center
                    Using textBrush As New SolidBrush(drawColor)
                        ' The date is centred in its column, shifted by CellInnerMargin, and
                        ' placed at the middle of its row.
                        e.Graphics.DrawString(CStr(dgvc.Value), wkFont, textBrush, X + dtlX * ScaleOld + dgv.Columns("DateColumn").Width * ScaleOld / 2 + CellInnerMargin, Y + dtlY * RWidth + RWidth / 2, sf)
                    End Using
                    ' A font that GetFont shrank is a new one.
                    If wkFont IsNot baseFont Then wkFont.Dispose()

                    ' Schedule
                    dgvc = dgvRow.Cells("ScheduleColumn")

                    drawColor = dgvc.Style.ForeColor

                    If drawColor.Name = "0" Then
                        drawColor = Color.Black
                    End If

                    wkFont = GetFont(e, CStr(dgvc.Value), baseFont, (dgv.Columns("ScheduleColumn").Width * ScaleOld))
                    sf.Alignment = StringAlignment.Near

                    Using textBrush As New SolidBrush(drawColor)
                        ' The schedule is left-aligned just after the date column, inset by
                        ' CellInnerMargin.
                        e.Graphics.DrawString(CStr(dgvc.Value), wkFont, textBrush, X + (dtlX + dgv.Columns("DateColumn").Width) * ScaleOld + CellInnerMargin, Y + dtlY * RWidth + RWidth / 2, sf)
                    End Using
                    If wkFont IsNot baseFont Then wkFont.Dispose()

                    ' Next
                    If dgv.Rows.Count = dgvRow.Index + 1 Then
                        Exit Do
                    End If
                    ' The next row goes one line down. dgvRow then carries into the next month's
                    ' column.
                    dgvRow = dgv.Rows(dgvRow.Index + 1)
                    dtlY += 1

                Loop

            Next

            ' The preview always gets exactly one page.
            e.HasMorePages = False

            If PreviewFlag = False Then

                ' The next PrintPage event draws the following page.
                CurrentPage += 1

                ' With all pages, printing stops once CurrentPage passes udPage.Maximum (for
                ' example, 5 after page 4 of 4). With a page range, it stops after ToPage.
                If (dlgPrint.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages And (udPage.Maximum + 1) <> CurrentPage) Or _
                   (dlgPrint.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.SomePages And CurrentPage <= dlgPrint.PrinterSettings.ToPage) Then

                    e.HasMorePages = True

                End If

            End If

        End Using

    End Sub

    Private Sub Print()
        ' The dialog edits the document's own PrinterSettings, so the printer, range and copies
        ' chosen apply to pdDocument.
        dlgPrint.Document = pdDocument
        dlgPrint.PrinterSettings = pdDocument.PrinterSettings
        dlgPrint.AllowSomePages = True
        dlgPrint.PrintToFile = False
        ' Pages go to the printer, not to the preview's controller, which is put back after: Mono's print
        ' dialog leaves the printer's wrapped in a status dialog controller, which Mono's preview keeps.
        Dim pc As PrintController = pdDocument.PrintController
        pdDocument.PrintController = New StandardPrintController

        If dlgPrint.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If

        ' Printing starts from page 1 unless a page range overrides it. A cancelled dialog leaves the
        ' preview's page as it was.
        CurrentPage = 1

        If dlgPrint.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.SomePages Then
            ' Printing from a page range starts at FromPage.
            CurrentPage = dlgPrint.PrinterSettings.FromPage
        End If

        ' With PreviewFlag False, PrintPage checks the margins and DrawData chains pages.
        PreviewFlag = False
        ' Mono draws a landscape job on a turned page from DefaultPageSettings and also asks CUPS for landscape,
        ' which turns the pages after the first. The job is handed the paper turned, as each page is.
        Dim ps As PageSettings = pdDocument.DefaultPageSettings
        If IsMono Then
            ' Only the clone is turned, so the preview's settings in ps stay unturned and are put
            ' back afterwards.
            pdDocument.DefaultPageSettings = CType(ps.Clone(), PageSettings)
            ' The handler is called directly so the job's default page is turned the same way each
            ' page is.
            pdDocument_QueryPageSettings(Nothing, New QueryPageSettingsEventArgs(pdDocument.DefaultPageSettings))
        End If
        ' The preview's state comes back even when printing fails, for example with no printer.
        Try
            pdDocument.Print()
        Finally
            pdDocument.DefaultPageSettings = ps
            pdDocument.PrintController = pc
            PreviewFlag = True

            ' Printing advanced CurrentPage, so it is set back to the page the preview shows.
            CurrentPage = udPage.Value
        End Try

    End Sub

    Private Sub SetPrintCount()
        ' If any step throws, for example dividing by zero when udViewMonth is 0, the page count
        ' is left unchanged.
        Try
            Dim dteStart As DateTime = New DateTime(CInt(udTerm1.Value), CInt(udTerm2.Value), 1)
            Dim dteEnd As DateTime = New DateTime(CInt(udTerm3.Value), CInt(udTerm4.Value), 1)

            ' The months in the term, counted inclusively, are divided by the months per page and
            ' rounded up. For example, 12 months at 3 per page give 11 \ 3 + 1 = 4 pages, and 13
            ' months give 5.
            udPage.Maximum = CDec((DateDiff(DateInterval.Month, dteStart, dteEnd) + 1 - 1) \ CLng(udViewMonth.Value) + 1)

        Catch ex As Exception

        End Try

    End Sub

End Class
