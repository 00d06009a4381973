Imports System.Drawing.Printing

Module PrintModule
    Public Structure PrintMargin
        Public Top As Int32
        Public Left As Int32
        Public Right As Int32
        Public Bottom As Int32
        Public PaperWidth As Int32
        Public PaperHeight As Int32
    End Structure
    Public Const FontType As String = "Arial"           '印刷表のフォントの種類
    Public Const FontBaseSize As Single = 10.0F         '基準のフォントサイズ（ポイント数）
    Public Const CellHeightPer As Single = 1.5F         '基準のセル1つの高さに対するセルの本文の高さの割合
    Public Const CellInnerMargin As Single = 3.0F       'セルの内側の余白の大きさ
    Public Const InfoRowCount As Integer = 1            '情報行の高さ(行数表示)
    Public Const TitlePower = 1.2F                      'タイトルのフォントサイズの拡大率

    Public pdDocument As New PrintDocument              'プリンタードキュメント
    Public CurrentPage As Int32                         '現在の出力しているページ()
    Public PreviewFlag As Boolean = True                'プレビューか否かのフラグ

    ''' <summary>
    ''' GDI call. HORZSIZE and VERTSIZE return millimetres, HORZRES and VERTRES return pixels of the
    ''' printable area, and the PHYSICAL indexes return device units.
    ''' </summary>
    Declare Auto Function GetDeviceCaps Lib "gdi32.dll" (ByVal Phdc As IntPtr, ByVal cIndex As Int32) As Int32

    Public Const PHYSICALOFFSETX As Int32 = 112
    Public Const PHYSICALOFFSETY As Int32 = 113
    Public Const PHYSICALWIDTH As Int32 = 110
    Public Const PHYSICALHEIGHT As Int32 = 111
    Public Const HORZRES As Int32 = 8
    Public Const VERTRES As Int32 = 10
    Public Const HORZSIZE As Int32 = 4
    Public Const VERTSIZE As Int32 = 6


    '印刷できる横幅を取得する関数'
    Public Function GetPrtMargin(ByVal pe As PrintPageEventArgs) As PrintMargin
        ' The HDC locks the Graphics until ReleaseHdc, so nothing may draw on pe.Graphics before
        ' the release below.
        Dim handle As IntPtr = pe.Graphics.GetHdc
        Dim w As Int32
        Dim h As Int32
        Dim Ret As New PrintMargin
        Dim wmm As Int32
        Dim hmm As Int32
        Dim wdpmm As Single
        Dim hdpmm As Single
        Dim wd As Int32
        Dim hd As Int32

        ' ページの縦・横サイズ、解像度
        wmm = GetDeviceCaps(handle, HORZSIZE)
        hmm = GetDeviceCaps(handle, VERTSIZE)
        w = GetDeviceCaps(handle, HORZRES)
        h = GetDeviceCaps(handle, VERTRES)
        ' Pixels per millimetre: for example, 4800 px over 203 mm gives about 23.6, so every later
        ' division yields millimetres.
        wdpmm = CSng(w / wmm)
        hdpmm = CSng(h / hmm)

        ' ページの左・上の余白
        Ret.Left = GetDeviceCaps(handle, PHYSICALOFFSETX)
        Ret.Top = GetDeviceCaps(handle, PHYSICALOFFSETY)
        Ret.Left = CInt(Ret.Left / wdpmm)
        Ret.Top = CInt(Ret.Top / hdpmm)

        ' ページの縦・横サイズ
        wd = GetDeviceCaps(handle, PHYSICALWIDTH)
        hd = GetDeviceCaps(handle, PHYSICALHEIGHT)
        Ret.PaperWidth = CInt(wd / wdpmm)
        Ret.PaperHeight = CInt(hd / hdpmm)

        ' ページの右・下の余白
        Ret.Right = Ret.PaperWidth - Ret.Left - wmm
        Ret.Bottom = Ret.PaperHeight - Ret.Top - hmm

        pe.Graphics.ReleaseHdc(handle)

        Return Ret
    End Function

    ''' <summary>
    ''' ページ設定を行う。
    ''' </summary>
    Public Function PrintSetupDialogShow() As Boolean
        ' Returns False, the default, when no printer is found or the dialog is cancelled. Saved
        ' settings and pdDocument are then left untouched.
        If CheckPrinter() = False Then Exit Function

        ' ダイアログを生成
        Dim dlg As New System.Windows.Forms.PageSetupDialog()

        ' プロパティの設定
        dlg.PrinterSettings = pdDocument.PrinterSettings
        dlg.PageSettings = pdDocument.DefaultPageSettings
        dlg.AllowMargins = True
        dlg.AllowOrientation = True
        dlg.AllowPaper = True
        dlg.AllowPrinter = True
        dlg.EnableMetric = System.Globalization.RegionInfo.CurrentRegion.IsMetric()
        dlg.MinMargins = New Printing.Margins(0, 0, 0, 0)
        dlg.ShowNetwork = True

        'ダイアログの表示：キャンセルなら終了
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Function

        ' Saved first, then applied to pdDocument, so the stored file matches what the next print
        ' uses.
        ' Mono reports a CUPS paper it does not know by size (A4, A3) as Custom: its name gives the kind.
        Dim kind As PaperKind = dlg.PageSettings.PaperSize.Kind
        If kind = PaperKind.Custom And IsMono Then [Enum].TryParse(dlg.PageSettings.PaperSize.PaperName, kind)
        Settings.Instance.PrintKind = kind
        Settings.Instance.PrintLandscape = dlg.PageSettings.Landscape
        Settings.Instance.PrintLeftMargin = dlg.PageSettings.Margins.Left
        Settings.Instance.PrintRightMargin = dlg.PageSettings.Margins.Right
        Settings.Instance.PrintTopMargin = dlg.PageSettings.Margins.Top
        Settings.Instance.PrintBottomMargin = dlg.PageSettings.Margins.Bottom
        Settings.SaveToBinaryFile()

        pdDocument.DefaultPageSettings = dlg.PageSettings
        pdDocument.PrinterSettings = dlg.PrinterSettings

        Return True
    End Function

    Public Function CheckPrinter() As Boolean
        ' This exact printer name is taken to mean that no default printer is set.
        If pdDocument.PrinterSettings.PrinterName = "既定のプリンタが設定されていません。" Then
            MessageBox.Show("プリンタがインストールされていません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return False
        Else
            Return True
        End If
    End Function

    '文字数に会わせてフォントサイズを小さくする'
    Public Function GetFont(ByVal e As PrintPageEventArgs, ByVal pString As String, ByVal baseFont As Font, ByVal Width As Single) As Font
        Dim fitFont As Font = baseFont

        ' Shrinks by 0.1 pt until the text plus the inner margin on both sides fits. For example,
        ' a 100-wide cell holds text measuring up to 94. Returns baseFont itself when it already
        ' fits.
        Do While Width < e.Graphics.MeasureString(pString, fitFont).Width + (CellInnerMargin * 2)
            ' Stops before the size would drop below zero, returning the last font even if the
            ' text still overflows.
            If fitFont.Size - 0.1 < 0 Then
                Exit Do
            End If

            ' Every shrunk font uses FontType in regular style, whatever baseFont's family and
            ' style were. Each font shrunk here is disposed when the next replaces it.
            Dim wkFont As Font = New Font(FontType, fitFont.Size - 0.1)
            If fitFont IsNot baseFont Then fitFont.Dispose()
            fitFont = wkFont
        Loop

        GetFont = fitFont
    End Function
End Module
