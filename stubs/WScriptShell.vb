Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Stand-in for the Windows Script Host COM object "WScript.Shell" under Mono (compiled for Mono
''' only). Mono's CreateObject makes the class whose ProgId fits. Only CreateShortcut is given.
''' </summary>
<ComVisible(True), ProgId("WScript.Shell")>
Public Class WScriptShell

    Public Function CreateShortcut(ByVal pathLink As String) As WshShortcut
        Return New WshShortcut(pathLink)
    End Function

End Class

''' <summary>
''' Stand-in for a shell link (.lnk). Save writes a plain text file at FullName that names the
''' target; it is not a Windows shell link.
''' </summary>
<ComVisible(True)>
Public Class WshShortcut

    Public ReadOnly Property FullName As String
    Public Property TargetPath As String = ""

    Public Sub New(ByVal pathLink As String)
        FullName = Path.GetFullPath(pathLink)
    End Sub

    Public Sub Save()
        Directory.CreateDirectory(Path.GetDirectoryName(FullName))
        File.WriteAllText(FullName, "# Stand-in for a Windows shortcut (WScript.Shell CreateShortcut)" & vbLf &
                          "TargetPath=" & TargetPath & vbLf)
    End Sub

End Class
