' STAND-IN: the maker's licence check cannot be had here. This module only stands in for it
' so that the program builds and runs; it refuses every key, always.
Module KeyModule

    ''' <summary>ライセンスの確認。kind は確認の種類（"U" は利用者登録）。常に拒否します。</summary>
    Public Function KeyCheck(ByVal kind As String) As Boolean
        Return False
    End Function

End Module
