Partial Public Class dlgMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hit testing is rerouted so the window's own code, not the system, handles closing and
    ''' sideways resizing.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H201 Then
            ' A click closes the window only if the last hit test reported the close area, before
            ' it was remapped below.
            If Me.intMsg = &H14 Then
                Me.Close()
            End If
        ElseIf m.Msg = &H112 Then
            ' The low four bits of the system command are used by the system, so they are masked
            ' off before matching the move command.
            If (m.WParam.ToInt32() And &HFFF0) = &HF010 Then
                m.Result = System.IntPtr.Zero
                Return
            End If
        End If

        MyBase.WndProc(m)

        ' Only hit-test replies are remapped; every other message keeps its reply. The raw hit-test
        ' code is saved before the remapping below turns it into the client area.
        If m.Msg <> &H84 Then Return
        Me.intMsg = m.Result.ToInt32()

        Select Case m.Result.ToInt32()
            Case &H14
                m.Result = New System.IntPtr(1)
            Case &H1
                m.Result = New System.IntPtr(1)
            Case &H12
                m.Result = New System.IntPtr(1)
                ' The resize cursor shows while dragging, or while this form is active and the
                ' pointer is inside the resize area.
                If Not (Not Me.DragFlag AndAlso (System.Windows.Forms.Form.ActiveForm IsNot Me OrElse Not CheckSizeChangeAreaContain())) Then
                    Me.Cursor = Cursors.SizeWE
                End If
            ' The caption is treated as client area so the window cannot be dragged by it.
            Case &H2
                m.Result = New System.IntPtr(1)
                Me.Cursor = Cursors.Default
        End Select
    End Sub

End Class
