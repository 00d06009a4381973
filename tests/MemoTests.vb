Public Class MemoTests

    ''' <summary>dlgMain loaded with the memo set up as given (Settings are kept for a restart).</summary>
    Private Shared Function Open(ByVal todo As Boolean, ByVal target As Boolean) As dlgMain
        Settings.Instance.TodoMode = todo
        Settings.Instance.ShowTarget = target
        ' Five memo rows means the tests can use rows 0 to 4.
        Settings.Instance.MemoRows = 5
        Return LoadMain()
    End Function

    ''' <summary>Picks a due date in the grid's date picker.</summary>
    Private Shared Sub Pick(ByVal dlg As dlgMain, ByVal row As Integer, ByVal d As Date)
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(row).Cells("LimitColumn")
        ' BeginEdit makes the DateTimePicker the editing control. Its value is set there and
        ' EndEdit commits it, as a user's pick would.
        dlg.dgvMemo.BeginEdit(True)
        CType(dlg.dgvMemo.EditingControl, DateTimePicker).Value = d
        dlg.dgvMemo.EndEdit()
    End Sub

    ''' <summary>Clicks a cell's content (check box, icon).</summary>
    Private Shared Sub Click(ByVal dlg As dlgMain, ByVal row As Integer, ByVal col As String)
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(row).Cells(col)
        ' The content click is raised with the column's index and the row, so check box and icon
        ' handling run for that exact cell.
        Raise(dlg.dgvMemo, "OnCellContentClick", New DataGridViewCellEventArgs(dlg.dgvMemo.Columns(col).Index, row))
    End Sub

    Private Shared Function Cell(ByVal dlg As dlgMain, ByVal row As Integer, ByVal col As String) As String
        ' FormattedValue is used, so an empty cell reads as "" and a date reads as its shown text.
        Return Convert.ToString(dlg.dgvMemo.Rows(row).Cells(col).FormattedValue)
    End Function

    ''' <summary>The check as the check box shows it: only a Boolean True is drawn ticked.</summary>
    Private Shared Function Ticked(ByVal dlg As dlgMain, ByVal row As Integer) As Boolean
        ' Equals against True makes Nothing or any non-Boolean value read as unticked.
        Return Equals(dlg.dgvMemo.Rows(row).Cells("TodoCheckColumn").Value, True)
    End Function

    Private Shared Function Line(ByVal row As Integer) As String()
        ' The row-th line of Memo.dat is split on tabs. Each saved row is one line.
        Return File.ReadAllLines(DataFile("Memo.dat"))(row).Split(vbTab)
    End Function

    <Fact>
    Public Sub Memo_TextAndColour_ShownAgainAfterRestart()
        NewHome()
        StartProgram()
        ' MultiColumns enables MemoColumn2, the second column typed into below.
        Settings.Instance.MultiColumns = True
        Dim dlg As dlgMain = Open(False, False)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "買い物")
        TypeIn(dlg.dgvMemo, 1, "MemoColumn2", "電話")
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(0).Cells("MemoColumn1")
        ' Red is applied only to the current cell. After the restart the other cell is still
        ' Black.
        dlg.cmsColor.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text = "Red").PerformClick()
        dlg.Dispose()
        dlg = Open(False, False)
        Assert.Equal("買い物", dlg.dgvMemo.Rows(0).Cells("MemoColumn1").Value)
        Assert.Equal(Color.Red, dlg.dgvMemo.Rows(0).Cells("MemoColumn1").Style.ForeColor)
        Assert.Equal("電話", dlg.dgvMemo.Rows(1).Cells("MemoColumn2").Value)
        Assert.Equal(Color.Black, dlg.dgvMemo.Rows(1).Cells("MemoColumn2").Style.ForeColor)
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Todo_TickSetsFinishDate_FinishedBeforeTodayCleared()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(True, False)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "報告書")
        TypeIn(dlg.dgvMemo, 1, "MemoColumn1", "会議")
        Click(dlg, 1, "TodoCheckColumn")
        ' The second click unticks the row again, and unticking leaves no finish date.
        Click(dlg, 1, "TodoCheckColumn")
        Assert.False(Ticked(dlg, 1))
        Assert.Equal("", Cell(dlg, 1, "FinishColumn"))
        Click(dlg, 0, "TodoCheckColumn")
        Assert.True(Ticked(dlg, 0))
        ' Ticking sets the finish date to today, both in the grid and as field 7 of the saved
        ' line.
        Assert.Equal(Date.Today, CDate(dlg.dgvMemo.Rows(0).Cells("FinishColumn").Value))
        Assert.Equal({"True", "報告書"}, {Line(0)(0), Line(0)(2)})
        Assert.Equal(Date.Today, Date.Parse(Line(0)(7)))
        dlg.Dispose()
        ' Finished today: still there after a restart.
        dlg = Open(True, False)
        Assert.Equal("報告書", Cell(dlg, 0, "MemoColumn1"))
        Assert.True(Ticked(dlg, 0))
        ' Finished yesterday: cleared when the panel is shown and at the next start.
        dlg.dgvMemo.Rows(0).Cells("FinishColumn").Value = Date.Today.AddDays(-1)
        dlg.cmsShow.PerformClick()
        Assert.Equal("", Cell(dlg, 0, "MemoColumn1"))
        Assert.Equal("会議", Cell(dlg, 1, "MemoColumn1"))
        dlg.Dispose()
        ' This hand-written line has eight fields with yesterday's finish date in field 7. Loading
        ' it must clear the row at start.
        File.WriteAllText(DataFile("Memo.dat"), "True" & vbTab & vbTab & "古い" & vbTab & "Black" & vbTab & vbTab & "Black" & vbTab & vbTab & Date.Today.AddDays(-1).ToString() & vbCrLf)
        dlg = Open(True, False)
        Assert.Equal("", Cell(dlg, 0, "MemoColumn1"))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub DueDate_ColoursRowsAndOrderSortsByDate()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(True, False)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "遠い")
        Pick(dlg, 0, Date.Today.AddDays(10))
        TypeIn(dlg.dgvMemo, 2, "MemoColumn1", "期限なし")
        TypeIn(dlg.dgvMemo, 3, "MemoColumn1", "近い")
        Pick(dlg, 3, Date.Today.AddDays(2))
        TypeIn(dlg.dgvMemo, 4, "MemoColumn1", "過ぎた")
        ' Backspace puts now in the due date.
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(4).Cells("LimitColumn")
        ' A Backspace key press on the due date cell puts the current time in it. Only its date
        ' part is compared.
        Raise(dlg.dgvMemo, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Back)))
        dlg.dgvMemo.EndEdit()
        Assert.Equal(Date.Today, CDate(dlg.dgvMemo.Rows(4).Cells("LimitColumn").Value).Date)
        Pick(dlg, 4, Date.Today.AddDays(-1))
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(0).Cells("MemoColumn1")
        ' Ordering puts the past due date first, then the nearer and farther dates, then the
        ' undated row, then the empty row.
        dlg.cmsMemoOrder.PerformClick()
        ' The grid is drawn again after the order, as on screen, without failing.
        dlg.dgvMemo.DrawToBitmap(New Bitmap(300, 200), New Rectangle(0, 0, 300, 200))
        Dim texts = Enumerable.Range(0, 5).Select(Function(r) Cell(dlg, r, "MemoColumn1")).ToArray()
        Assert.Equal({"過ぎた", "近い", "遠い", "期限なし", ""}, texts)
        ' Colour by how near the due date is (LimitDay 0, 3, 7 → Red, Yellow, GreenYellow).
        Dim back = Function(r As Integer) As Color
                       ' The formatted value is fetched and discarded before the colour is read,
                       ' so any formatting done on that read has already run.
                       Cell(dlg, r, "MemoColumn1")
                       Return dlg.dgvMemo.Rows(r).Cells("IconColumn").Style.BackColor
                   End Function
        Assert.Equal({Color.Red, Color.Yellow, Color.White}, {back(0), back(1), back(2)})
        dlg.Dispose()
        dlg = Open(True, False)
        ' After the restart the first row's due date is yesterday, so the order was saved.
        Assert.Equal(Date.Today.AddDays(-1), CDate(dlg.dgvMemo.Rows(0).Cells("LimitColumn").Value))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Order_WithTargets_PacksRowsUp()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(False, True)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "一")
        TypeIn(dlg.dgvMemo, 2, "MemoColumn1", "三")
        ' With targets shown, ordering still moves the empty row between the two entries to the
        ' end. The saved second line carries the second text.
        dlg.cmsMemoOrder.PerformClick()
        Assert.Equal({"一", "三", ""}, Enumerable.Range(0, 3).Select(Function(r) Cell(dlg, r, "MemoColumn1")).ToArray())
        Assert.Equal("三", Line(1)(2))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Todo_RightClickOnCheckBox_DoesNotTick()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(True, False)
        Dim rc As Rectangle = dlg.dgvMemo.GetCellDisplayRectangle(dlg.dgvMemo.Columns("TodoCheckColumn").Index, 0, False)
        Dim mouse = Sub(b As MouseButtons)
                        ' Down, up and click are all raised at the centre of row 0's check box
                        ' cell, as a full mouse click would produce them.
                        Dim e As New MouseEventArgs(b, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0)
                        For Each m As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                            Raise(dlg.dgvMemo, m, e)
                        Next
                    End Sub
        mouse(MouseButtons.Right)
        ' EndEdit commits any pending edit, so a tick caused by the right click would show up
        ' here.
        dlg.dgvMemo.EndEdit()
        Assert.False(Ticked(dlg, 0))
        Assert.Equal("", Cell(dlg, 0, "FinishColumn"))
        mouse(MouseButtons.Left)
        Assert.True(Ticked(dlg, 0))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub RowMoves_KeepCheckAndAreUndone()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(True, False)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "A")
        TypeIn(dlg.dgvMemo, 1, "MemoColumn1", "B")
        Click(dlg, 0, "TodoCheckColumn")
        dlg.dgvMemo.CurrentCell = dlg.dgvMemo.Rows(0).Cells("MemoColumn1")
        ' Moving down carries the tick with A, so B below it is unticked after the swap.
        dlg.cmsDown.PerformClick()
        Assert.Equal({"B", "A"}, {Cell(dlg, 0, "MemoColumn1"), Cell(dlg, 1, "MemoColumn1")})
        Assert.Equal({False, True}, {Ticked(dlg, 0), Ticked(dlg, 1)})
        dlg.cmsUp.PerformClick()
        Assert.Equal({"A", "B"}, {Cell(dlg, 0, "MemoColumn1"), Cell(dlg, 1, "MemoColumn1")})
        Assert.True(Ticked(dlg, 0))
        ' Inserting at A's row pushes A and its tick down one row. Deleting that empty row brings
        ' them back up.
        dlg.cmsRowInsert.PerformClick()
        Assert.Equal({"", "A", "B"}, {Cell(dlg, 0, "MemoColumn1"), Cell(dlg, 1, "MemoColumn1"), Cell(dlg, 2, "MemoColumn1")})
        Assert.True(Ticked(dlg, 1))
        dlg.cmsRowDelete.PerformClick()
        Assert.Equal("A", Cell(dlg, 0, "MemoColumn1"))
        Assert.True(Ticked(dlg, 0))
        ' Three undos reverse the delete, the insert and the move up. This leaves the state after
        ' the move down in both the grid and Memo.dat.
        dlg.tsbtnUndo.PerformClick()
        dlg.tsbtnUndo.PerformClick()
        dlg.tsbtnUndo.PerformClick()
        Assert.Equal({"B", "A"}, {Cell(dlg, 0, "MemoColumn1"), Cell(dlg, 1, "MemoColumn1")})
        Assert.Equal({False, True}, {Ticked(dlg, 0), Ticked(dlg, 1)})
        Assert.Equal({"True", "A"}, {Line(1)(0), Line(1)(2)})
        dlg.Dispose()
        ' Plain memo: one cell moves, the cell beside it stays.
        Settings.Instance.MultiColumns = True
        dlg = Open(False, False)
        TypeIn(dlg.dgvMemo, 1, "MemoColumn2", "C")
        dlg.cmsUp.PerformClick()
        Assert.Equal({"C", "B", "A"}, {Cell(dlg, 0, "MemoColumn2"), Cell(dlg, 0, "MemoColumn1"), Cell(dlg, 1, "MemoColumn1")})
        dlg.tsbtnUndo.PerformClick()
        Assert.Equal({"", "C"}, {Cell(dlg, 0, "MemoColumn2"), Cell(dlg, 1, "MemoColumn2")})
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub Target_EditThroughDialog_RoundTrip()
        Dim home As String = NewHome()
        StartProgram()
        Dim doc As String = Path.Combine(home, "doc.txt")
        File.WriteAllText(doc, "x")
        Dim folder As String = Path.Combine(home, "work")
        Directory.CreateDirectory(folder)
        Dim dlg As dlgMain = Open(True, True)
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "資料")
        Pick(dlg, 0, Date.Today.AddDays(5))
        Dim dropped As Boolean = False
        ' dropped makes the drop and delete run on the first call only. A later call that finds
        ' two targets left renames the entry, ticks chkLimit and presses OK.
        Dim answer = Sub(f As Form)
                         Dim todo As dlgTodo = CType(f, dlgTodo)
                         If Not dropped Then
                             dropped = True
                             Assert.Equal("資料", todo.txtTodo.Text)
                             Assert.Equal(Date.Today.AddDays(5), todo.dtpLimit.Value.Date)
                             ' Three paths are dropped: a file, the folder with a trailing
                             ' backslash, and a path that does not exist. The third one, at index
                             ' 2, is then selected for deletion.
                             Dim data As New DataObject(DataFormats.FileDrop, New String() {doc, folder & "\", "/gone"})
                             Raise(todo.lvTarget, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                             todo.lvTarget.SelectedIndex = 2
                             ' Delete asks first; the question is answered by the next tick.
                             todo.BeginInvoke(New Action(Sub() todo.btnDelete.PerformClick()))
                         ElseIf todo.lvTarget.Items.Count = 2 Then
                             todo.txtTodo.Text = "資料作成"
                             todo.chkLimit.Checked = True
                             todo.btnOK.PerformClick()
                         End If
                     End Sub
        ' The empty icon cell opens the edit.
        Dim seen = AnswerDialogs(Sub() Click(dlg, 0, "IconColumn"), DialogResult.OK, answer)
        ' Exactly one confirmation names the missing path. Ticking chkLimit leaves the due date
        ' empty after OK.
        Assert.Single(seen, Function(m) m.StartsWith("削除確認:/gone"))
        Assert.Equal("資料作成", Cell(dlg, 0, "MemoColumn1"))
        Assert.Null(dlg.dgvMemo.Rows(0).Cells("LimitColumn").Value)
        dlg.Dispose()
        dlg = Open(True, True)
        ' The two remaining targets are saved in the icon cell joined by "|".
        Assert.Equal(doc & "|" & folder & "\", dlg.dgvMemo.Rows(0).Cells("IconColumn").Value)
        ' shell32 is not here: the icon cell falls back to its error image instead of failing.
        Assert.IsAssignableFrom(Of Image)(dlg.dgvMemo.Rows(0).Cells("IconColumn").FormattedValue)
        ' Targets that are gone are reported, each on its own.
        File.Delete(doc)
        Directory.Delete(folder)
        ' With both targets removed from disk, clicking the icon shows two messages: the file
        ' first, then the folder.
        seen = AnswerDialogs(Sub() Click(dlg, 0, "IconColumn"))
        Assert.Equal(2, seen.Count)
        Assert.Contains(doc, seen(0))
        Assert.Contains(folder, seen(1))
        dlg.Dispose()
    End Sub

    <Fact>
    Public Sub LimitComparer_DatedFirstByDate_ThenFilledByIndex_EmptyLast()
        NewHome()
        StartProgram()
        Dim dlg As dlgMain = Open(True, False)
        Dim rows = dlg.dgvMemo.Rows
        TypeIn(dlg.dgvMemo, 0, "MemoColumn1", "a")
        TypeIn(dlg.dgvMemo, 1, "MemoColumn1", "b")
        ' Rows 0 and 1 have text with no date, row 2 is due in three days, row 3 is due today, and
        ' row 4 is empty.
        Pick(dlg, 2, Date.Today.AddDays(3))
        Pick(dlg, 3, Date.Today)
        Dim asc As New LimitComparer(SortOrder.Ascending)
        ' Ascending order is: dated rows earliest first, then filled undated rows by index, then
        ' the empty row. A row compared with itself gives 0. Descending reverses the order of the
        ' dated rows.
        Assert.True(asc.Compare(rows(3), rows(2)) < 0)
        Assert.True(asc.Compare(rows(2), rows(0)) < 0)
        Assert.True(asc.Compare(rows(0), rows(1)) < 0)
        Assert.True(asc.Compare(rows(1), rows(4)) < 0)
        Assert.True(asc.Compare(rows(4), rows(0)) > 0)
        Assert.Equal(0, asc.Compare(rows(4), rows(4)))
        Assert.True(New LimitComparer(SortOrder.Descending).Compare(rows(3), rows(2)) > 0)
        dlg.Dispose()
    End Sub

End Class
