' STAND-IN (Mono only): System.Diagnostics.Process.Start(fileName) for a document or web address,
' as LoadHelp (help page) and the memo's target icon (a file or folder) call it. Windows hands the
' name to the program registered for it; Mono 6 finds xdg-open for this but then fails ("Cannot
' find the specified file", "Access denied") without running it.
' This hands the name to xdg-open, the desktop's opener, itself. A missing xdg-open throws the
' same Win32Exception as before.
Class Process

    ''' <summary>fileName を既定のアプリケーション（ブラウザー等）で開きます。</summary>
    Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False})
    End Function

End Class
