Imports System.IO
Imports System.IO.Compression

''' <summary>
''' バックアップ用の ZIP 書庫（System.IO.Compression を使用）。
''' </summary>
Public Class ZipFile

    Private ReadOnly archive As ZipArchive
    Private ReadOnly compression As CompressionLevel

    ''' <summary>書庫を作成します。level は 0 で無圧縮、それ以外は圧縮します。</summary>
    Public Sub New(ByVal fileName As String, ByVal level As Integer, ByVal mode As FileMode)
        ' In Create mode entries can only be added. The caller's FileMode decides what happens to
        ' an existing file; FileMode.Create, for example, truncates it.
        archive = New ZipArchive(New FileStream(fileName, mode, FileAccess.ReadWrite), ZipArchiveMode.Create)
        ' A level of 0 stores entries without compression, and any other number, including a
        ' negative one, uses Optimal.
        compression = If(level = 0, CompressionLevel.NoCompression, CompressionLevel.Optimal)
    End Sub

    ''' <summary>既存の書庫を開きます。</summary>
    Public Sub New(ByVal fileName As String)
        Dim fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
        ' A file that is not an archive throws here; the file is closed before the error goes on.
        Try
            archive = New ZipArchive(fs, ZipArchiveMode.Read)
        Catch
            fs.Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>ファイルをそのファイル名で追加します。</summary>
    Public Sub Add(ByVal fileName As String)
        ' Entries are named by file name only, so two files with the same name in different
        ' folders give duplicate entry names.
        Dim entry As ZipArchiveEntry = archive.CreateEntry(Path.GetFileName(fileName), compression)
        ' FileShare.ReadWrite lets a file be read while another writer still has it open.
        Using src As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), dst As Stream = entry.Open()
            src.CopyTo(dst)
        End Using
    End Sub

    ''' <summary>すべての項目をフォルダに書き出します。既存のファイルは置き換えます。</summary>
    Public Sub ExtractAll(ByVal folder As String)
        Directory.CreateDirectory(folder)
        For Each entry As ZipArchiveEntry In archive.Entries
            ' entry.Name drops any folder part of the entry's path, and FileMode.Create overwrites
            ' a file that is already there.
            Using src As Stream = entry.Open(), dst As New FileStream(Path.Combine(folder, entry.Name), FileMode.Create, FileAccess.Write)
                src.CopyTo(dst)
            End Using
        Next
    End Sub

    ''' <summary>書庫を閉じ、ファイルを解放します。</summary>
    Public Sub Close()
        ' In Create mode, disposing the archive writes the central directory and closes the
        ' stream. Without this call the file is left incomplete.
        archive.Dispose()
    End Sub

End Class
