''' <summary>
''' ウィンドウハンドルの取得。このプログラム自身のフォームとドロップダウンから答えます。
''' デスクトップは 0 です。
''' </summary>
Public Class WindowMessageClass

    ''' <summary>デスクトップウィンドウのハンドル。</summary>
    Public Shared Function GetDesktopWindow() As Integer
        ' The desktop is reported as 0, the same value GetParent and WindowFromPoint return when
        ' nothing is found.
        Return 0
    End Function

    ''' <summary>コントロールの親、ドロップダウンの所有者のハンドル。フォームは 0 を返します。</summary>
    Public Shared Function GetParent(ByVal hWnd As Integer) As Integer
        ' Control.FromHandle gives Nothing for a handle that is not one of this program's
        ' controls, and that case falls through to 0.
        Dim ctl As Control = Control.FromHandle(New IntPtr(hWnd))
        ' A drop-down's parent is the ToolStrip that owns the item that opened it. A context menu
        ' with no owner item falls back to its SourceControl, and otherwise the result is 0.
        If TypeOf ctl Is ToolStripDropDown Then
            Dim owner As ToolStripItem = CType(ctl, ToolStripDropDown).OwnerItem
            If owner IsNot Nothing AndAlso owner.Owner IsNot Nothing Then Return owner.Owner.Handle.ToInt32
            Dim source As Control = TryCast(ctl, ContextMenuStrip)?.SourceControl
            If source IsNot Nothing Then Return source.Handle.ToInt32
        ElseIf ctl IsNot Nothing AndAlso ctl.Parent IsNot Nothing Then
            Return ctl.Parent.Handle.ToInt32
        End If
        Return 0
    End Function

    ''' <summary>画面上の点にあるウィンドウのハンドル。何もなければデスクトップ (0)。</summary>
    Public Shared Function WindowFromPoint(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim pt As New Point(x, y)
        Dim windows As New List(Of Control)
        ' Open drop-downs are collected first, then the forms from the last opened to the first,
        ' so menus are tested before any form and newer forms before older ones.
        For Each frm As Form In Application.OpenForms
            AddDropDowns(frm, windows)
        Next
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            windows.Add(Application.OpenForms(i))
        Next
        For Each wnd As Control In windows
            ' The Region test skips a point that lies inside a shaped window's bounds but outside
            ' its visible area.
            If wnd.Visible AndAlso wnd.Bounds.Contains(pt) AndAlso (wnd.Region Is Nothing OrElse wnd.Region.IsVisible(wnd.PointToClient(pt))) Then
                Dim child As Control = wnd
                ' The search descends through GetChildAtPoint until there is no deeper child, so
                ' the handle returned belongs to the innermost control under the point.
                Do
                    Dim inner As Control = child.GetChildAtPoint(child.PointToClient(pt))
                    If inner Is Nothing Then Exit Do
                    child = inner
                Loop
                Return child.Handle.ToInt32
            End If
        Next
        Return 0
    End Function

    ' 開いているドロップダウン（コンテキストメニューとそのサブメニュー）を集めます。
    Private Shared Sub AddDropDowns(ByVal ctl As Control, ByVal windows As List(Of Control))
        If ctl.ContextMenuStrip IsNot Nothing Then AddDropDown(ctl.ContextMenuStrip, windows)
        If TypeOf ctl Is ToolStrip Then
            For Each item As ToolStripItem In CType(ctl, ToolStrip).Items
                If TypeOf item Is ToolStripDropDownItem AndAlso CType(item, ToolStripDropDownItem).HasDropDownItems Then AddDropDown(CType(item, ToolStripDropDownItem).DropDown, windows)
            Next
        End If
        For Each child As Control In ctl.Controls
            AddDropDowns(child, windows)
        Next
    End Sub

    Private Shared Sub AddDropDown(ByVal dropDown As ToolStripDropDown, ByVal windows As List(Of Control))
        ' Hidden drop-downs are skipped. The Contains guard stops a ContextMenuStrip that is
        ' shared by several controls from being added twice.
        If Not dropDown.Visible OrElse windows.Contains(dropDown) Then Exit Sub
        ' Each drop-down is inserted at the front, so a submenu found after its parent ends up
        ' ahead of it and is tested first.
        windows.Insert(0, dropDown)
        For Each item As ToolStripItem In dropDown.Items
            If TypeOf item Is ToolStripDropDownItem AndAlso CType(item, ToolStripDropDownItem).HasDropDownItems Then AddDropDown(CType(item, ToolStripDropDownItem).DropDown, windows)
        Next
    End Sub

End Class
