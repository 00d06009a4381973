' STAND-IN (Mono only): Microsoft.VisualBasic.Interaction.AppActivate(Title). Mono's run-time
' looks for a process of that name and throws when there is none, as for Windows' desktop
' window "Program Manager". This activates the program's own open form with that title;
' with no such form it does nothing, as the desktop would simply take the focus.
Module Interaction

    ''' <summary>タイトルが Title の開いているフォームをアクティブにします。</summary>
    Public Sub AppActivate(ByVal Title As String)
        For Each frm As Form In Application.OpenForms
            If String.Compare(frm.Text, Title, True) = 0 Then
                frm.Activate()
                Exit Sub
            End If
        Next
    End Sub

End Module
