' Builds print and preview documents from the customer rows in one of three configurable layouts,
' or in a fixed test form. The layouts are a grid of labels or postcards per page, a paged list
' table, and per-customer information pages. PrintPages picks the builder from Settings. Each
' builder reads named layout entries through bXta_PrfGet, which leaves the entry in CurrentProfile
' for the following lines to read. It then draws text, tables, boxes and images on the
' C1PrintDocument between StartDoc and EndDoc. Module fields hold the fallback font, line widths,
' paper size and start offset; each builder sets these before its drawing helpers read them. Most
' tables go through bZzp_TblFraTxt. It takes column widths as a tab-separated list, and takes
' cells as CRLF-separated rows of tab-separated "n:text" items, where n picks the alignment.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports C1.Win.C1Preview

''' <summary>
''' Shared state lives in module fields and in Settings, so a value set by one print run stays until
''' the next run overwrites it. Runs therefore must not overlap.
''' </summary>
Module PrintPreviewHelper

    '========================================================================================
    '   Group  : プリント関連クラス
    '========================================================================================

    '========================================================================================
    ' ■□■ Structure ■□■
    '========================================================================================

    Public Structure PrnStr
        Public IsStandalone As Boolean          ' True=印刷／False=プレビュー
        ''' <summary>
        ''' When True, every builder reads row values from AppData.q1ScfA instead of AppData.q1AasA;
        ''' the layout and formatting are identical for both sources.
        ''' </summary>
        Public UseScannedData As Boolean        ' 印刷値設定スキャン(True=する／False=しない)
        ''' <summary>
        ''' 171 and 172 send PrintPages to the fixed test form in aZzp_zCst17; every other value
        ''' uses the configurable layouts selected by nKndOut.
        ''' </summary>
        Public FlowKind As Integer              ' フォーム種類
        ''' <summary>
        ''' Selects both the command code sent to DialogLauncher.RunCommand and the builder; values
        ''' other than 1, 2 or 3 draw nothing and send an empty code.
        ''' </summary>
        Public nKndOut As Integer               ' 出力種類(1=PRF／2=ITI／3=JHO)
        ''' <summary>
        ''' StartRow and nEnd form an inclusive range of data rows, so the row count used in every
        ''' page calculation is nEnd - StartRow + 1.
        ''' </summary>
        Public StartRow As Integer              ' 開始行
        Public nEnd As Integer                  ' 終了行
        Public CopySheets As Integer            ' コピー部数
        ''' <summary>
        ''' 1-based label slot on the first label page where printing begins, counted left to right
        ''' then top to bottom; aZzp_Prf ignores values of 1 or less.
        ''' </summary>
        Public nPos As Integer                  ' 印刷開始位置
        Public ClipboardText As String
    End Structure

    '** 印刷設定
    Public Settings As PrnStr

    '========================================================================================
    ' ■□■ Variable ■□■
    '========================================================================================

    Private s2LinInn As Single = 0.4            ' 内枠罫線
    ''' <summary>
    ''' Border widths passed to RenderBox and to the table grid lines; the 0.4 defaults are only
    ''' replaced when the "外枠罫線" or "内枠罫線" entry exists, and a replaced value persists into later
    ''' runs.
    ''' </summary>
    Private s2LinOut As Single = 0.4            ' 外枠罫線
    ''' <summary>
    ''' Fallback font for any entry whose FontName is empty; PrintPages resets it to the built-in
    ''' default and each builder may override it from the "共通フォント名" entry.
    ''' </summary>
    Private q2FntNme As String = ""
    ''' <summary>
    ''' Background of the first column when bZzp_TblFraTxt is called with bClrBak1 True, which marks
    ''' the row-number or header column of list tables.
    ''' </summary>
    Private z2ClrBak1 As System.Drawing.Color = System.Drawing.Color.Silver
    ''' <summary>
    ''' OLE color integer used as the header-row background of the history, extension and image-name
    ''' tables.
    ''' </summary>
    Private z2ClrBak As Integer = RGB(192, 192, 192)    ' ｼﾙﾊﾞｰ（帳票見出し用）

    ''' <summary>
    ''' Set by aZzp_PprSiz right after StartDoc; aZzp_OutTxt uses it as the width of plain text
    ''' boxes and nZzp_ItiXPgeS uses it to split list columns across pages.
    ''' </summary>
    Private s2PprWid As Single                          ' [用紙幅]   (mm)
    ''' <summary>
    ''' Filled by aZzp_PprSiz together with the width, with the same 999 fallback.
    ''' </summary>
    Private s2PprHei As Single                          ' [用紙高さ] (mm)
    ''' <summary>
    ''' Page origin = printable-area corner from aXpv_Margin + the "印刷開始座標" offset; almost every
    ''' drawn position adds these, and they keep their previous value when that entry is missing.
    ''' </summary>
    Private s2SttLft As Single                          ' 印刷開始 Left (mm)
    Private s2SttTop As Single                          ' 印刷開始 Top  (mm)

    '========================================================================================
    ' ■□■ Sub (Public) ■□■
    '========================================================================================

    Public Sub PrintPages(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument)

        ' Receives the number of pages the builder counted for itself, which is compared with the
        ' pages the document actually produced.
        Dim nPgeS As Integer = 0    ' ページカウント(書込)

        ' Short code passed to RunCommand; stays empty when nKndOut is outside 1 to 3.
        Dim qPgrPnt As String = ""      ' プログラムPrint
        Select Case Settings.nKndOut
            Case 1 : qPgrPnt = "prf"    ' 宛名
            Case 2 : qPgrPnt = "iti"    ' 一覧
            Case 3 : qPgrPnt = "jho"    ' 情報
        End Select
        ' Reset on every run because the builders only replace the font when "共通フォント名" is present
        ' and non-empty.
        q2FntNme = "ＭＳ Ｐゴシック"
        ' The test forms skip both the RunCommand call and the page-count check below.
        Select Case Settings.FlowKind
            Case 171, 172    ' 試験用A4用紙
                Call aZzp_zCst17(oXpv, oXpd)
            Case Else
                ' The command is issued with the layout code before any drawing for the layouts 1
                ' to 3.
                Call DialogLauncher.RunCommand("xxp1", qPgrPnt)

                ' 帳票準備
                Select Case Settings.nKndOut
                    Case 1 : Call aZzp_Prf(oXpv, oXpd, nPgeS)           ' 宛名
                    Case 2 : Call aZzp_Iti(oXpv, oXpd, nPgeS)           ' 一覧
                    Case 3 : Call aZzp_Jho(oXpv, oXpd, nPgeS)           ' 情報
                End Select
                ' A builder counts one page per NewPage it intended; if the document ends up with
                ' more pages, some content was placed beyond the page edge and spilled over. For
                ' example, aZzp_Iti returns 3 but Pages.Count is 4, so the user is warned to check
                ' the layout settings and printer driver.
                If oXpd.Pages.Count > nPgeS Then
                    q0Msg = "「印刷値設定」の座標設定値等がページの許容範囲より大きいため、複数ページにまたがっている可能性があります。" & vbCrLf _
                          & vbCrLf _
                          & "「印刷値設定」や「Windows」プリンタドライバの設定等をご確認ください。"
                    q0Ttl = "■ 印刷／プレビュ ■" : DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                End If
        End Select
    End Sub

    '========================================================================================
    ' ■□■ Sub (Private) ■□■
    '========================================================================================

    ' 体験版用
    Private Sub aZzp_Exp(ByRef oXpd As C1PrintDocument)
        ' Holds the banner text drawn on every page when o1App.nKndApp is 0; for other values
        ' nothing is drawn.
        Dim qOut As String = ""
        If o1App.nKndApp = 0 Then
            ' The profile is filled directly instead of loaded. Data is the text form of True so
            ' the ParseBoolText gate in aZzp_OutTxt passes.
            CurrentProfile.Data = True.ToString
            ' With ShowOnFirstPage False and page 0 passed below, the first-page-only suppression
            ' in aZzp_OutTxt can never apply.
            CurrentProfile.ShowOnFirstPage = False       '   1ページ目以外
            CurrentProfile.CoordLeft = 40            '   X座標(ミリ単位)
            CurrentProfile.CoordTop = 40            '   Y座標(ミリ単位)
            CurrentProfile.ColorCode = "255000255"   '   RGB
            CurrentProfile.FontSize = 20         '   フォントサイズ
            CurrentProfile.FontBold = True         '   フォント太字
            CurrentProfile.FontUnderline = True         '   フォント下線
            CurrentProfile.FontItalic = True         '   フォント斜め字
            qOut = "★ 『顧客番』体験版 印字サンプル ★ "
            ' bCtl True routes through the profile checks, and the last two False values draw it
            ' as ordinary left-anchored horizontal text.
            Call aZzp_OutTxt(oXpd, True, 0, False, False, qOut)
        End If
    End Sub

    '----------------------------------------------------------------------------------------
    ' タック関連取得処理
    '----------------------------------------------------------------------------------------
    Private Sub aZzp_GetTak(ByRef nRetTakXS As Integer, _
                            ByRef nRetTakYS As Integer, _
                            ByRef sRetTakWid As Single, _
                            ByRef sRetTakHei As Single, _
                            ByRef sRetGapX As Single, _
                            ByRef sRetGapY As Single)

        ' タック横数（枚）
        Dim bTmp As Boolean = bXta_PrfGet("タック横数（枚）")
        ' Each output is only assigned when its entry exists, so the caller's initial values, all
        ' zero in aZzp_Prf, remain otherwise; aZzp_Prf later clamps the two counts to at least 1,
        ' but widths and gaps may stay 0.
        If bTmp = True Then nRetTakXS = n_Cchg(CurrentProfile.Data)

        ' タック縦数（枚）
        bTmp = bXta_PrfGet("タック縦数（枚）")
        If bTmp = True Then nRetTakYS = n_Cchg(CurrentProfile.Data)

        ' タック１枚幅（mm）
        bTmp = bXta_PrfGet("タック１枚幅（mm）")
        If bTmp = True Then sRetTakWid = ParseFloatOrZero(CurrentProfile.Data)

        ' タック１枚高（mm）
        bTmp = bXta_PrfGet("タック１枚高（mm）")
        If bTmp = True Then sRetTakHei = ParseFloatOrZero(CurrentProfile.Data)

        ' タック間横隙間（mm）
        bTmp = bXta_PrfGet("タック間横隙間（mm）")
        If bTmp = True Then sRetGapX = ParseFloatOrZero(CurrentProfile.Data)

        ' タック間縦隙間（mm）
        bTmp = bXta_PrfGet("タック間縦隙間（mm）")
        If bTmp = True Then sRetGapY = ParseFloatOrZero(CurrentProfile.Data)
    End Sub

    '----------------------------------------------------------------------------------------
    ' イチランデータ準備
    '----------------------------------------------------------------------------------------
    Private Sub aZzp_Iti(ByRef oXpv As C1PrintPreviewControl, _
                         ByRef oXpd As C1PrintDocument, _
                         ByRef nRetPgeS As Integer)

        ' Passed as True to InitializeDocument; the variable is not otherwise read.
        Dim bPge1V As Boolean = False   ' 1ページ目以外

        '-- 印刷値設定＆スキャン
        Dim bColExiA(87) As Boolean     ' 列存在
        ' Index 1 holds the odd-row fill and index 2 the even-row fill; -1 means no fill, which
        ' bZzp_TblFraTxt turns into a transparent background.
        Dim nBakClrA(3) As Integer      ' 背景色（配列０は未使用）

        Dim nClrLin As Integer = 0      ' 線の色
        ' nPge counts pages written so far across both row blocks and column pages; nPgeM is the
        ' total expected and stops the loop.
        Dim nPge As Integer = 0         ' ページ
        Dim nPgeM As Integer = 0        ' ページ最大
        ' Data rows per page; defaults to 20 when the entry is missing or not positive, which also
        ' keeps the division in the page count from dividing by zero.
        Dim nRowS As Integer = 0        ' 行数（セット）
        Dim nRow As Integer = 0         ' 行
        ' Number of column pages needed to fit all visible columns across the paper width, as
        ' returned by nZzp_ItiXPgeS.
        Dim nXMaxS As Integer = 0       ' 列ページ数（最大）
        ' For column page p, nXSttA(p) is the first grid column index shown and nXPgeA(p) is the
        ' table column count, which includes the leading row-number column.
        Dim nXSttA(87) As Integer       ' 開始列番号
        Dim nXPgeA(87) As Integer       ' 列ページ毎の列数

        ' Per column page, the tab-separated width list and the header-row text ready for
        ' bZzp_TblFraTxt.
        Dim qClpColA(87) As String      ' クリップ列一式
        Dim qClpHedA(87) As String      ' クリップ見出し一式

        Dim qClp As String = ""

        ' Table origin relative to the page origin, taken from the "最初の行" entry; 0,0 when the
        ' entry is missing.
        Dim sCoL As Single = 0          ' 座標 左
        Dim sCoT As Single = 0          ' 座標 上
        ' Bottom of the header row, saved so the header box and the outer box can be drawn with
        ' different heights.
        Dim sCoB As Single = 0          ' 座標 下（見出し下端）
        Dim sPit As Single = 0          ' ピッチ
        Dim sX As Single = 0            ' 印刷可能 X座標
        Dim sY As Single = 0            ' 印刷可能 Y座標
        ' sFrmWid receives the table width from the header and data calls; sFrmHei is a running Y
        ' that grows by one row height per printed row.
        Dim sFrmWid As Single = 0       ' 枠幅
        Dim sFrmHei As Single = 0       ' 枠高

        '
        '---------------------------------------------------------------------------------------
        '　■　初期設定
        '---------------------------------------------------------------------------------------
        '
        Dim bTmp As Boolean = bXta_PrfGet("共通フォント名")
        ' An empty or missing entry falls back to the built-in default font.
        If bTmp = True Then q2FntNme = CurrentProfile.Data
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        ' 印字用紙のサイズ（縦と横をセット)
        qClp = qZzp_Ppr()

        ' １ページ顧客数
        bTmp = bXta_PrfGet("１ページ顧客数")
        ' A missing entry leaves 0, which the next line replaces with 20.
        If bTmp = True Then nRowS = n_Cchg(CurrentProfile.Data)
        If nRowS <= 0 Then nRowS = 20

        ' 外枠罫線
        bTmp = bXta_PrfGet("外枠罫線")
        ' sZzp_PenWid maps the entry's code to a width, defaulting to 0.4.
        If bTmp = True Then s2LinOut = sZzp_PenWid(CurrentProfile.Data)

        ' 内枠罫線
        bTmp = bXta_PrfGet("内枠罫線")
        If bTmp = True Then s2LinInn = sZzp_PenWid(CurrentProfile.Data)

        ' 印刷領域(マージン等を考慮して、印刷出来る左上X/Y座標を貰う）
        Call aXpv_Margin(oXpv, sX, sY)

        ' 印刷開始座標(X軸／Y軸)
        bTmp = bXta_PrfGet("印刷開始座標")
        ' When this entry is missing, s2SttLft and s2SttTop keep whatever the previous run left in
        ' them.
        If bTmp = True Then
            s2SttLft = sX + CurrentProfile.CoordLeft
            s2SttTop = sY + CurrentProfile.CoordTop
        End If

        '
        '---------------------------------------------------------------------------------------
        '　■　初期化
        '---------------------------------------------------------------------------------------
        '
        ' コントロールを初期化
        bPge1V = True
        ' The document is set up with the chosen paper before StartDoc; qClp is the paper name
        ' from qZzp_Ppr.
        Call InitializeDocument(oXpd, bPge1V, LocalWork.bChkPaper, qClp)

        ' 最初の行
        bTmp = bXta_PrfGet("最初の行")
        ' Line color is read from the same entry, so grid lines and boxes share it; it stays 0
        ' when the entry is missing.
        If bTmp = True Then
            sCoL = CurrentProfile.CoordLeft
            sCoT = CurrentProfile.CoordTop
            nClrLin = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        ' 行間
        bTmp = bXta_PrfGet("行間")
        ' Row height for both data rows and, times three, the header; 0 when the entry is missing.
        If bTmp = True Then sPit = CurrentProfile.Size

        ' Both stripes start as no fill and only get a color when the entry exists and its bNet
        ' flag is set.
        nBakClrA(1) = -1    ' 背景色 奇数行
        nBakClrA(2) = -1    ' 背景色 偶数行

        ' 奇数行の背景色
        bTmp = bXta_PrfGet("奇数行背景")
        If bTmp = True Then
            ' bNet acts as the on switch for the fill; the color alone has no effect.
            If CurrentProfile.bNet = True Then nBakClrA(1) = ParseRgbColor(CurrentProfile.ColorCode)
        End If
        ' 偶数行の背景色
        bTmp = bXta_PrfGet("偶数行背景")
        If bTmp = True Then
            If CurrentProfile.bNet = True Then nBakClrA(2) = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        '
        '---------------------------------------------------------------------------------------
        '　■　印刷データ書込　スタート
        '---------------------------------------------------------------------------------------
        '
        With oXpd
            ' The paper size is read right after StartDoc so that s2PprWid is current before
            ' nZzp_ItiXPgeS divides the columns by it.
            .StartDoc()
            Call aZzp_PprSiz(oXpd)

            ' 列ページ数
            nXMaxS = nZzp_ItiXPgeS(bColExiA, nXSttA, nXPgeA, qClpColA, qClpHedA)

            ' 最大ページ数
            nPgeM = (Settings.nEnd - Settings.StartRow + 1) \ nRowS
            ' Integer division plus one for a remainder gives the ceiling. For example, rows 1 to
            ' 45 at 20 per page give 45\20 = 2 plus 1 = 3 row blocks. Multiplied by 2 column
            ' pages, that makes 6 pages.
            If (Settings.nEnd - Settings.StartRow + 1) Mod nRowS > 0 Then nPgeM += 1
            ' 列分のページも掛ける
            nPgeM = nPgeM * nXMaxS

            ' 行NO
            nRow = Settings.StartRow
            ' The outer loop walks row blocks and the inner loop walks column pages, so each block
            ' of rows is printed across all its column pages before the next block starts.
            Do

                Dim nXPgeLp As Integer = 0      '　列ページ
                For nXPgeLp = 1 To nXMaxS
                    ' The page number shown in the title is this running count, so with 2 column
                    ' pages the first row block is pages 1 and 2.
                    nPge += 1

                    ' 印刷タイトル
                    sFrmHei = sCoT
                    ' Draws the title, page label and header row, advances sFrmHei past the
                    ' header, and returns the table width in sFrmWid.
                    Call aZzp_ItiTtl(oXpd, nClrLin, sCoL, sCoT, sPit, nPge, nPgeM, nXPgeLp, nXPgeA, qClpColA, qClpHedA, sFrmWid, sFrmHei)
                    ' Captured before the data rows push sFrmHei further down, so the header box
                    ' below spans only the header.
                    sCoB = sFrmHei

                    ' 印刷データ
                    If Settings.UseScannedData = True Then
                        ' Both branches lay out rows the same way; they differ only in the source
                        ' array they read.
                        Call aZzp_ItiDat2(oXpd, nRowS, nClrLin, sCoL, sPit, nRow, nXPgeLp, bColExiA, nXSttA, nXPgeA, qClpColA, nBakClrA, sFrmWid, sFrmHei)
                    Else
                        Call aZzp_ItiDat1(oXpd, nRowS, nClrLin, sCoL, sPit, nRow, nXPgeLp, bColExiA, nXSttA, nXPgeA, qClpColA, nBakClrA, sFrmWid, sFrmHei)
                    End If

                    ' 見出しのBox
                    DummyFlag = RenderBox(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sFrmWid, sCoB - sCoT, nClrLin, -1, s2LinOut)

                    ' 外枠のBox
                    DummyFlag = RenderBox(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sFrmWid, sFrmHei - sCoT, nClrLin, -1, s2LinOut)

                    Call aZzp_Exp(oXpd)         ' 体験版用（表の行の背景に隠れないよう、表の後に描く）
                    ' This check is the only way out of the Do loop; testing before NewPage avoids
                    ' a blank page after the last filled one.
                    If nPge >= nPgeM Then Exit Do
                    .NewPage()      ' 改ページ

                Next nXPgeLp
                ' The row block advances only after every column page for the current block has
                ' been written.
                nRow += nRowS
            Loop

            ' Reported so PrintPages can compare it with the document's real page count.
            nRetPgeS = nPge
            .EndDoc()
        End With
    End Sub

    '------------------------------------------------------------------------------------
    ' イチランデータ準備（データ）
    '------------------------------------------------------------------------------------
    Private Sub aZzp_ItiDat1(ByRef oXpd As C1PrintDocument, _
                             ByVal nFilS As Integer, _
                             ByVal nClrLin As Integer, _
                             ByVal sCoL As Single, _
                             ByVal sPit As Single, _
                             ByVal nAasRow As Integer, _
                             ByVal nXPge As Integer, _
                             ByVal bColExiA() As Boolean, _
                             ByVal nXSttA() As Integer, _
                             ByVal nXPgeA() As Integer, _
                             ByVal qClpColA() As String, _
                             ByVal nBakClrA() As Integer, _
                             ByRef sRetWid As Single, _
                             ByRef sRetY As Single)

        ' Writes up to nFilS data rows from nAasRow onward, each as a single-row table placed one
        ' row height below the previous. Each row starts with a centered row-number cell, then the
        ' visible columns of column page nXPge, formatted by column range. Nothing is drawn when
        ' the "データ" entry is missing, and sRetY then does not advance.
        Dim nBakClr As Integer = 0      ' 背景色
        Dim nPgeCol As Integer = 0      ' 列
        Dim nColLp As Integer = 0       ' 列カウント（ループ処理中用）
        Dim nRowLp As Integer = 0       ' 行カウント（ループ処理中用）
        Dim qClp As String = ""         ' クリップ行
        Dim qFntNme As String = ""      ' フォント名
        Dim qTxtTmp As String = ""      ' 一時テキスト
        Dim qTxtWrk As String = ""      ' ワークテキスト(該当列の内容)

        Dim nKbn As Integer             ' 内容判別(個別）
        Dim qDatTmp As String
        Dim bDatTmp As Boolean

        ' The font, size, color and style of every data cell come from this entry, with q2FntNme
        ' as fallback font.
        If bXta_PrfGet("データ") = True Then
            qFntNme = CurrentProfile.FontName
            If qFntNme = "" Then qFntNme = q2FntNme
            For nRowLp = nAasRow To nAasRow - 1 + nFilS

                ' The last row block is usually short: with nEnd 45 and a block starting at row 41
                ' with 20 rows, only rows 41 to 45 are printed.
                If nRowLp > Settings.nEnd Then Exit For

                ' nPgeCol counts visible columns placed so far on this column page and stops at
                ' the page's column count.
                nPgeCol = 0     ' ページ列初期化
                ' The first cell is the row number, centered by the "5:" prefix.
                qClp = "5:" & nRowLp.ToString
                ' Scanning starts at the first grid column assigned to this column page.
                nColLp = nXSttA(nXPge)
                Do
                    ' Hidden columns are skipped without using up a cell.
                    If bColExiA(nColLp) = True Then
                        nPgeCol += 1
                        ' bZzp_TblFraTxt also discards any cells beyond its column count, so the
                        ' table never gets more cells than widths.
                        If nPgeCol > nXPgeA(nXPge) Then Exit Do

                        nKbn = nColLp
                        ' The grid column index decides the format: 1 ID, 3-38 text, 39-50 dates,
                        ' 51-62 numbers, 63-74 checks, 77 and 78 counts, 80 a total, and
                        ' everything else, including column 2, is printed as stored.
                        Select Case nKbn

                            ' ＩＤ
                            Case 1
                                qTxtTmp = "5:"
                                qTxtWrk = AppData.q1AasA(nColLp, nRowLp)

                                ' 文字列
                            Case 3 To 38

                                qTxtTmp = "4:"
                                qDatTmp = AppData.q1AasA(nColLp, nRowLp)
                                ' The empty-date placeholder "____/__/__" and empty values print
                                ' as blank; the same test is applied to the text columns.
                                If qDatTmp = "____/__/__" Or qDatTmp = "" Then
                                    qTxtWrk = ""
                                Else
                                    qTxtWrk = AppData.q1AasA(nColLp, nRowLp)
                                End If

                                ' 日付
                            Case 39 To 50

                                qTxtTmp = "4:"
                                qDatTmp = AppData.q1AasA(nColLp, nRowLp)
                                If qDatTmp = "____/__/__" Or qDatTmp = "" Then
                                    qTxtWrk = ""
                                Else
                                    qTxtWrk = AppData.q1AasA(nColLp, nRowLp)
                                End If

                                ' 数値
                            Case 51 To 62

                                qTxtTmp = "6:"
                                ' Numbers use the per-column comma flag and digit count at index
                                ' column - 50, so column 51 uses setting 1 and column 62 uses
                                ' setting 12.
                                qTxtWrk = AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(nColLp - 50), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.NumberKetaCounts(nColLp - 50), ParseDecimal(AppData.q1AasA(nColLp, nRowLp)))

                                ' チェック
                            Case 63 To 74

                                qTxtTmp = "5:"
                                ' A true check value prints a circle mark and anything else prints
                                ' blank.
                                bDatTmp = ParseBoolText(AppData.q1AasA(nColLp, nRowLp))
                                If bDatTmp = True Then
                                    qTxtWrk = "○"
                                Else
                                    qTxtWrk = ""
                                End If

                            Case 77, 78         ' 履歴行数・履歴チェック数

                                qTxtTmp = "6:"
                                ' The two count columns always use the comma flag and zero flag
                                ' set to True, with no per-column digit count.
                                qTxtWrk = AppUtilities.FormatNumber(True, True, AppData.n1KtaNum, 0, ParseDecimal(AppData.q1AasA(nColLp, nRowLp)))

                            Case 80
                                qTxtTmp = "6:"
                                ' Column 80 is formatted with the history numeric setting at index
                                ' 8.
                                qTxtWrk = AppUtilities.FormatNumber(HeaderState.AahCommaEnabled(8), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.AahKetaCounts(8), ParseDecimal(AppData.q1AasA(nColLp, nRowLp)))

                            Case Else
                                qTxtTmp = "4:"
                                qTxtWrk = AppData.q1AasA(nColLp, nRowLp)
                        End Select
                        ' Cells are joined with tabs, each starting with its alignment code: "4:"
                        ' left, "5:" centered, "6:" right.
                        qClp &= vbTab & qTxtTmp & qTxtWrk

                    End If
                    ' The scan ends after column 86 even if the page's column count was not
                    ' reached.
                    nColLp += 1
                Loop Until nColLp > 86

                ' 奇数行背景のカラー
                If nRowLp Mod 2 = 1 Then
                    ' Stripe parity follows the absolute row number, not the position on the page,
                    ' so row 21 at the top of a new page is still an odd row.
                    nBakClr = nBakClrA(1)
                Else
                    nBakClr = nBakClrA(2)   ' 偶数行背景のカラー
                End If

                ' The row-number column gets the silver first-column fill, the other cells the
                ' stripe color. The table width is written back into sRetWid for the outer box.
                DummyFlag = bZzp_TblFraTxt(oXpd, True, nXPgeA(nXPge), 1, s2SttLft + sCoL, s2SttTop + sRetY, sPit, qClpColA(nXPge), qClp, qFntNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, nBakClr, nClrLin, s2LinInn, sRetWid)

                ' Y座標をセット
                sRetY = sRetY + sPit
            Next
        End If
    End Sub

    '------------------------------------------------------------------------------------
    ' イチランデータ準備（スキャン後データ）
    '------------------------------------------------------------------------------------
    Private Sub aZzp_ItiDat2(ByRef oXpd As C1PrintDocument, _
                             ByVal nFilS As Integer, _
                             ByVal nClrLin As Integer, _
                             ByVal sCoL As Single, _
                             ByVal sPit As Single, _
                             ByVal nAasRow As Integer, _
                             ByVal nXPge As Integer, _
                             ByVal bColExiA() As Boolean, _
                             ByVal nXSttA() As Integer, _
                             ByVal nXPgeA() As Integer, _
                             ByVal qClpColA() As String, _
                             ByVal nBakClrA() As Integer, _
                             ByRef sRetWid As Single, _
                             ByRef sRetY As Single)

        ' Mirror of aZzp_ItiDat1 that reads the scanned values in AppData.q1ScfA; any change to
        ' column ranges or formats must be made in both methods to keep the two outputs alike.
        Dim nBakClr As Integer = 0      ' 背景色
        Dim nPgeCol As Integer = 0      ' 列
        Dim nColLp As Integer = 0       ' 列カウント（ループ処理中用）
        Dim nRowLp As Integer = 0       ' 行カウント（ループ処理中用）
        Dim qClp As String = ""         ' クリップ行
        Dim qFntNme As String = ""      ' フォント名
        Dim qTxtTmp As String = ""      ' 一時テキスト
        Dim qTxtWrk As String = ""      ' ワークテキスト(該当列の内容)

        Dim nKbn As Integer             ' 内容判別(個別）
        Dim qDatTmp As String
        Dim bDatTmp As Boolean

        ' Without the "データ" entry no rows are written and sRetY stays at the header bottom.
        If bXta_PrfGet("データ") = True Then
            qFntNme = CurrentProfile.FontName
            If qFntNme = "" Then qFntNme = q2FntNme
            For nRowLp = nAasRow To nAasRow - 1 + nFilS

                ' Stops at nEnd so a short last block does not read rows outside the selected
                ' range.
                If nRowLp > Settings.nEnd Then Exit For

                nPgeCol = 0     ' ページ列初期化
                qClp = "5:" & nRowLp.ToString
                nColLp = nXSttA(nXPge)
                Do
                    ' Hidden grid columns, as marked by nZzp_ItiXPgeS, never produce a cell.
                    If bColExiA(nColLp) = True Then
                        nPgeCol += 1
                        If nPgeCol > nXPgeA(nXPge) Then Exit Do

                        nKbn = nColLp
                        ' Same column ranges as aZzp_ItiDat1: 1 ID, 3-38 text, 39-50 dates, 51-62
                        ' numbers, 63-74 checks, 77/78 counts, 80 total.
                        Select Case nKbn

                            ' ＩＤ
                            Case 1
                                qTxtTmp = "5:"
                                qTxtWrk = AppData.q1ScfA(nColLp, nRowLp)

                                ' 文字列
                            Case 3 To 38

                                qTxtTmp = "4:"
                                qDatTmp = AppData.q1ScfA(nColLp, nRowLp)
                                ' The empty-date placeholder and empty text both become a blank
                                ' cell.
                                If qDatTmp = "____/__/__" Or qDatTmp = "" Then
                                    qTxtWrk = ""
                                Else
                                    qTxtWrk = AppData.q1ScfA(nColLp, nRowLp)
                                End If

                                ' 日付
                            Case 39 To 50

                                qTxtTmp = "4:"
                                qDatTmp = AppData.q1ScfA(nColLp, nRowLp)
                                If qDatTmp = "____/__/__" Or qDatTmp = "" Then
                                    qTxtWrk = ""
                                Else
                                    qTxtWrk = AppData.q1ScfA(nColLp, nRowLp)
                                End If

                                ' 数値
                            Case 51 To 62

                                qTxtTmp = "6:"
                                ' Digit and comma settings are picked by column - 50, covering the
                                ' 12 number columns.
                                qTxtWrk = AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(nColLp - 50), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.NumberKetaCounts(nColLp - 50), ParseDecimal(AppData.q1ScfA(nColLp, nRowLp)))

                                ' チェック
                            Case 63 To 74

                                qTxtTmp = "5:"
                                ' A true value becomes a circle mark, otherwise the cell is blank.
                                bDatTmp = ParseBoolText(AppData.q1ScfA(nColLp, nRowLp))
                                If bDatTmp = True Then
                                    qTxtWrk = "○"
                                Else
                                    qTxtWrk = ""
                                End If

                            Case 77, 78         ' 履歴行数・履歴チェック数

                                qTxtTmp = "6:"
                                qTxtWrk = AppUtilities.FormatNumber(True, True, AppData.n1KtaNum, 0, ParseDecimal(AppData.q1ScfA(nColLp, nRowLp)))

                            Case 80
                                qTxtTmp = "6:"
                                qTxtWrk = AppUtilities.FormatNumber(HeaderState.AahCommaEnabled(8), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.AahKetaCounts(8), ParseDecimal(AppData.q1ScfA(nColLp, nRowLp)))

                            Case Else
                                qTxtTmp = "4:"
                                qTxtWrk = AppData.q1ScfA(nColLp, nRowLp)
                        End Select
                        ' The cell string keeps the "n:" prefix that bZzp_TblFraTxt strips and
                        ' uses for alignment.
                        qClp &= vbTab & qTxtTmp & qTxtWrk

                    End If
                    nColLp += 1
                Loop Until nColLp > 86

                ' 奇数行背景のカラー
                If nRowLp Mod 2 = 1 Then
                    ' Odd absolute row numbers get the index-1 fill and even ones the index-2
                    ' fill.
                    nBakClr = nBakClrA(1)
                Else
                    nBakClr = nBakClrA(2)   ' 偶数行背景のカラー
                End If

                ' The font settings come from the "データ" entry loaded at the top, since nothing in
                ' between loads another entry.
                DummyFlag = bZzp_TblFraTxt(oXpd, True, nXPgeA(nXPge), 1, s2SttLft + sCoL, s2SttTop + sRetY, sPit, qClpColA(nXPge), qClp, qFntNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, nBakClr, nClrLin, s2LinInn, sRetWid)

                ' Y座標をセット
                sRetY = sRetY + sPit
            Next
        End If
    End Sub

    '------------------------------------------------------------------------------------
    ' イチランタイトル書込
    '------------------------------------------------------------------------------------
    Private Sub aZzp_ItiTtl(ByRef oXpd As C1PrintDocument, ByVal nClrLin As Integer, ByVal sCoL As Single, ByVal sCoT As Single, ByVal sPit As Single, ByVal nPge As Integer, ByVal nPgeS As Integer, ByVal nXPge As Integer, ByVal nXPgeA() As Integer, ByVal qClpColA() As String, ByVal qClpHedA() As String, ByRef sRetWid As Single, ByRef sRetY As Single)

        ' Draws the list title and the page label, then the header row as a table three row
        ' heights tall. The header's width comes back in sRetWid and sRetY moves below it. The
        ' call order matters, because each bXta_PrfGet replaces CurrentProfile.
        Dim nClrBak As Integer = 0     ' 背景色

        Dim qFntNme As String = ""
        Dim qTxtTmp As String = ""

        ' 見出し枠の高さ
        Dim sHei As Single = sPit * 3
        Dim sWid As Single = 0

        ' The title names the current group number and its name from Groups, so o1App.nGrpNow must
        ' be a valid index into Groups.
        Dim bTmp As Boolean = bXta_PrfGet("タイトル")
        If bTmp = True Then
            qTxtTmp = "【 一 覧 （グループ(" & o1App.nGrpNow.ToString & ")：" & Groups(o1App.nGrpNow).GroupName & "） 】"
            ' The page number is passed so an entry marked for the first page only is suppressed
            ' on later pages.
            Call aZzp_OutTxt(oXpd, True, nPge, False, False, qTxtTmp)
        End If

        bTmp = bXta_PrfGet("ページ")
        If bTmp = True Then
            qTxtTmp = ""
            ' Mode 1 always prints "Page: n/total", and mode 2 only when the total exceeds one
            ' page. Any other mode outputs an empty string.
            Select Case n_Cchg(CurrentProfile.Data)
            Case 1
                qTxtTmp = "Page: " & nPge.ToString & "/" & nPgeS.ToString
            Case 2
                ' ２頁にわたる時のみ
                If nPgeS > 1 Then qTxtTmp = "Page: " & nPge.ToString & "/" & nPgeS.ToString
            End Select
            ' bCtl False skips the Data on/off check, because Data here holds the mode number
            ' rather than a flag.
            Call aZzp_OutTxt(oXpd, False, 0, False, False, qTxtTmp)
        End If

        ' -1 means no header background unless the next entry enables one.
        nClrBak = -1

        ' 見出しの背景色
        bTmp = bXta_PrfGet("見出し背景")
        If bTmp = True Then
            ' As with the row stripes, the color only applies when bNet is set.
            If CurrentProfile.bNet = True Then nClrBak = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        bTmp = bXta_PrfGet("見出し")
        If bTmp = True Then
            ' A "見出し" entry set to false ends the method before sRetY advances, so the data rows
            ' start at the table's top edge.
            If ParseBoolText(CurrentProfile.Data) = False Then Exit Sub
            qFntNme = CurrentProfile.FontName
            If qFntNme = "" Then qFntNme = q2FntNme
            ' The header row uses the same widths as the data rows of this column page, so its
            ' columns line up with them.
            DummyFlag = bZzp_TblFraTxt(oXpd, True, nXPgeA(nXPge), 1, s2SttLft + sCoL, s2SttTop + sRetY, sHei, qClpColA(nXPge), qClpHedA(nXPge), qFntNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, nClrBak, nClrLin, s2LinInn, sRetWid)
            DummyFlag = RenderBox(oXpd, s2SttLft + sCoL, s2SttTop + sRetY, sWid, sHei, nClrLin, -1, s2LinOut)

            ' Ｙ座標をセット
            sRetY = sRetY + sHei
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 情報
    '------------------------------------------------------------------------------------
    Private Sub aZzp_Jho(ByRef oXpv As C1PrintPreviewControl, _
                         ByRef oXpd As C1PrintDocument, _
                         ByRef nRetPgeS As Integer)

        ' Passed as True to InitializeDocument and not read again.
        Dim bPge1V As Boolean = False   ' 1ページ目以外
        ' Section switches read from their entries: basic input, extension input, image page and
        ' history input, each off unless its entry is true.
        Dim bKhnRow As Boolean = False  ' 「基本入力」
        Dim bSsiRow As Boolean = False  ' 「拡張入力」

        Dim bTmp As Boolean

        ' 1-based per-customer history line counts gathered in the pre-pass; sized by ReDim once
        ' the row count is known.
        Dim nRirLinIdx(0) As Integer    ' 履歴入力 行数
        ' Running customer index used to fill nRirLinIdx.
        Dim nAahLinTtl As Integer = 0   ' 履歴入力 件数
        ' Sum of history pages over all customers.
        Dim nAahPgeTtl As Integer = 0   ' 履歴入力 総ページ数
        ' 1-based per-customer extension line counts gathered in the pre-pass.
        Dim nSsiLinIdx(0) As Integer    ' 拡張入力 行数
        Dim nSsiLinTtl As Integer = 0   ' 拡張入力 件数
        Dim nSsiPgeTtl As Integer = 0   ' 拡張入力 総ページ数
        ' Fixed pages per customer: 1 for the basic page plus 1 for the image page, so 0 to 2.
        Dim nRirPgeTtl As Integer = 0   ' 顧客毎の固定ページ数
        ' Total page count across all customers, used as the denominator of "Page: n/total" and as
        ' the cap on pages written.
        Dim nKhnLinTtl As Integer = 0   ' 総ページ数

        Dim nPgeIdx As Integer = 0      ' 行
        Dim nPge As Integer = 0         ' ページ数(書込)
        Dim qClp As String = ""         ' 用紙

        ' Becomes True after the first page is written; NewPage is only called when it is True, so
        ' the document never starts with a blank page.
        Dim bTblP1 As Boolean = False   ' 書込済みページ有
        Dim bImgP1 As Boolean = False   ' 「画像管理」
        Dim bAahP1 As Boolean = False   ' 「履歴入力」

        Dim nPgeWrkN As Integer = 0     ' ページ数(仮)
        Dim nPgeRir As Integer = 0      ' ページ数(拡張入力用）
        Dim nPgeAah As Integer = 0      ' ページ数(履歴入力用）

        Dim sCoT As Single = 0          ' 印刷可能 Y座標
        Dim sCoL As Single = 0          ' 印刷可能 X座標

        Dim nImgRowS As Integer = 0     ' 画像 横数
        Dim nRirRowS As Integer = 0     ' １ページ「拡張入力」行数
        Dim nAahRowS As Integer = 0     ' １ページ「履歴入力」行数

        '
        '---------------------------------------------------------------------------------------
        '　■　初期設定
        '---------------------------------------------------------------------------------------
        '
        bTmp = bXta_PrfGet("共通フォント名")
        ' Falls back to the built-in default font when the entry is missing or empty.
        If bTmp = True Then q2FntNme = CurrentProfile.Data
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        ' 印字用紙のサイズ（縦と横をセット)
        qClp = qZzp_Ppr()

        ' 拡張入力の行数
        bTmp = bXta_PrfGet("１ページ「拡張入力」行数")
        If bTmp = True Then nRirRowS = n_Cchg(CurrentProfile.Data)
        ' Extension lines per page; 40 when the entry is missing or not positive, which also keeps
        ' the page divisions below from dividing by zero.
        If nRirRowS <= 0 Then nRirRowS = 40

        ' 画像の横数
        bTmp = bXta_PrfGet("「画像管理」横数")
        If bTmp = True Then nImgRowS = n_Cchg(CurrentProfile.Data)
        ' Image columns per row; 7 when the entry is missing or not positive.
        If nImgRowS <= 0 Then nImgRowS = 7

        ' 履歴入力の行数
        bTmp = bXta_PrfGet("１ページ「履歴入力」行数")
        If bTmp = True Then nAahRowS = n_Cchg(CurrentProfile.Data)
        ' History lines per page; 40 when the entry is missing or not positive.
        If nAahRowS <= 0 Then nAahRowS = 40

        ' 外枠罫線
        bTmp = bXta_PrfGet("外枠罫線")
        ' Outer border width code mapped through sZzp_PenWid.
        If bTmp = True Then s2LinOut = sZzp_PenWid(CurrentProfile.Data)

        ' 内枠罫線
        bTmp = bXta_PrfGet("内枠罫線")
        ' Inner grid line width code mapped through sZzp_PenWid.
        If bTmp = True Then s2LinInn = sZzp_PenWid(CurrentProfile.Data)

        ' 印刷領域(マージン等を考慮して、印刷出来る左上X/Y座標を貰う）
        Call aXpv_Margin(oXpv, sCoL, sCoT)

        ' 印刷開始座標(X軸／Y軸)
        bTmp = bXta_PrfGet("印刷開始座標")
        ' Without this entry the page origin keeps its value from an earlier run.
        If bTmp = True Then
            s2SttLft = sCoL + CurrentProfile.CoordLeft
            s2SttTop = sCoT + CurrentProfile.CoordTop
        End If

        '
        '---------------------------------------------------------------------------------------
        '　■　初期化
        '---------------------------------------------------------------------------------------
        '
        ' コントロールを初期化
        bPge1V = True
        ' Document setup with the paper from qZzp_Ppr happens before StartDoc.
        Call InitializeDocument(oXpd, bPge1V, LocalWork.bChkPaper, qClp)

        ' 基本入力（行間）
        bTmp = bXta_PrfGet("「基本入力」（行間）")
        If bTmp = True Then
            ' Each section flag is the entry's Data parsed as a boolean, so a missing entry leaves
            ' the section off.
            bKhnRow = ParseBoolText(CurrentProfile.Data)
        End If

        ' 拡張入力（行間）
        bTmp = bXta_PrfGet("「拡張入力」（行間）")
        If bTmp = True Then
            bSsiRow = ParseBoolText(CurrentProfile.Data)
        End If

        ' 画像管理
        bTmp = bXta_PrfGet("「画像管理」")
        If bTmp = True Then
            bImgP1 = ParseBoolText(CurrentProfile.Data)
        End If

        ' 履歴入力（行間）
        bTmp = bXta_PrfGet("「履歴入力」（行間）")
        If bTmp = True Then
            bAahP1 = ParseBoolText(CurrentProfile.Data)
        End If

        ' =============================================================================================================
        '   個別にあらかじめ総ページ数を取り出しておく
        ' =============================================================================================================

        '
        ' ★ 「拡張入力」
        '
        nSsiLinTtl = 0
        If bSsiRow = True Then
            ' Sized to row count + 2 so the 1-based index up to the row count always fits.
            ReDim nSsiLinIdx(Settings.nEnd - Settings.StartRow + 2)

            With Settings
                For nPgeWrkN = .StartRow To .nEnd

                    nSsiLinTtl += 1
                    If .UseScannedData = True Then
                        ' Column 85 holds the number of extension lines for that customer.
                        nSsiLinIdx(nSsiLinTtl) = n_Cchg(AppData.q1ScfA(85, nPgeWrkN))
                    Else
                        nSsiLinIdx(nSsiLinTtl) = n_Cchg(AppData.q1AasA(85, nPgeWrkN))
                    End If

                    ' Ceiling division by lines per page: 0 lines give 0 pages, and 41 lines at 40
                    ' per page give (41 + 39) \ 40 = 2 pages.
                    nSsiPgeTtl = nSsiPgeTtl + (nSsiLinIdx(nSsiLinTtl) + nRirRowS - 1) \ nRirRowS
                Next nPgeWrkN
            End With
        End If

        '
        ' ★ 「履歴入力」
        '
        nAahLinTtl = 0
        If bAahP1 = True Then
            ReDim nRirLinIdx(Settings.nEnd - Settings.StartRow + 2)

            With Settings
                For nPgeWrkN = .StartRow To .nEnd

                    nAahLinTtl += 1
                    If .UseScannedData = True Then
                        ' Column 77 holds the number of history lines for that customer.
                        nRirLinIdx(nAahLinTtl) = n_Cchg(AppData.q1ScfA(77, nPgeWrkN))
                    Else
                        nRirLinIdx(nAahLinTtl) = n_Cchg(AppData.q1AasA(77, nPgeWrkN))
                    End If

                    ' Same ceiling rule as for extension pages, with nAahRowS lines per page.
                    nAahPgeTtl = nAahPgeTtl + (nRirLinIdx(nAahLinTtl) + nAahRowS - 1) \ nAahRowS
                Next nPgeWrkN
            End With
        End If

        ' 「基本入力」「画像管理」は顧客毎に１ページずつ
        nRirPgeTtl = 0
        ' Example total: 3 customers with the basic and image pages on give 3 × 2 = 6 fixed pages.
        ' Adding extension pages 2 + 0 + 1 and history pages 1 + 1 + 1 gives 12.
        If bKhnRow = True Then nRirPgeTtl = nRirPgeTtl + 1
        If bImgP1 = True Then nRirPgeTtl = nRirPgeTtl + 1

        ' 固定ページ数を合計
        nKhnLinTtl = (Settings.nEnd - Settings.StartRow + 1) * nRirPgeTtl

        ' 拡張入力・履歴入力のページ数を加算
        nKhnLinTtl = nKhnLinTtl + (nSsiPgeTtl + nAahPgeTtl)

        '
        '---------------------------------------------------------------------------------------
        '　■　印刷データ書込　スタート
        '---------------------------------------------------------------------------------------
        '
        oXpd.StartDoc()
        ' Called after StartDoc so the paper size reflects the document's page settings before any
        ' text width is needed.
        Call aZzp_PprSiz(oXpd)

        ' Each customer's pages are written in a fixed order: basic, extension pages, image,
        ' history pages.
        For nPgeIdx = Settings.StartRow To Settings.nEnd

            ' The link array is reset to empty slots for every customer before RunDataOperation is
            ' run for the row. The section writers below read slots 1 and 2, 11 to 14, and 21 to
            ' 28.
            ReDim LinkStringArray(29)
            DummyFlag = RunDataOperation("jho", nPgeIdx)

            ' ----------------------------------------------------------------------------
            '   基本入力
            ' ----------------------------------------------------------------------------
            If bKhnRow = True Then
                ' Every page except the very first document page starts with NewPage.
                If bTblP1 = True Then
                    oXpd.NewPage()
                End If

                ' Counted before writing, so the number shown on the page is this page's own
                ' number.
                nPge += 1       ' 書込済みページ数

                ' ページ数がすでに最大に達した場合は終了
                If nPge > nKhnLinTtl Then Exit For

                ' 書込
                Call aZzp_JhoAab(oXpd, nKhnLinTtl, nPge, nPgeIdx)
                ' Marks that the next section must start on a new page.
                bTblP1 = True
            End If

            ' ----------------------------------------------------------------------------
            '   拡張入力
            ' ----------------------------------------------------------------------------
            If bSsiRow = True Then

                With Settings
                    ' 拡張入力用のページ数
                    If .UseScannedData = True Then
                        ' Same ceiling division as the pre-pass, so the per-customer pages add up
                        ' to the totals counted earlier.
                        nPgeRir = (n_Cchg(AppData.q1ScfA(85, nPgeIdx)) + nRirRowS - 1) \ nRirRowS
                    Else
                        nPgeRir = (n_Cchg(AppData.q1AasA(85, nPgeIdx)) + nRirRowS - 1) \ nRirRowS
                    End If
                End With

                ' Customers with no extension lines get no extension page at all.
                If nPgeRir >= 1 Then
                    ' The 1-based page index lets aZzp_JhoXpd pick the matching slice of lines.
                    For nPgeWrkN = 1 To nPgeRir
                        If bTblP1 = True Then
                            oXpd.NewPage()
                        End If

                        nPge += 1       ' 書込済みページ数

                        ' ページ数がすでに最大に達した場合は終了
                        If nPge > nKhnLinTtl Then Exit For

                        ' 書込
                        Call aZzp_JhoXpd(oXpd, nKhnLinTtl, nPge, nPgeIdx, nRirRowS, nPgeWrkN)
                        ' Marks that at least one page exists before the next section.
                        bTblP1 = True
                    Next nPgeWrkN
                End If
            End If

            ' ----------------------------------------------------------------------------
            '   画像
            ' ----------------------------------------------------------------------------
            If bImgP1 = True Then
                ' The image page always takes its own page.
                If bTblP1 = True Then
                    oXpd.NewPage()
                End If

                ' Counted before the cap check so the image page takes the next page number.
                nPge += 1       ' 書込済みページ数

                ' ページ数がすでに最大に達した場合は終了
                If nPge > nKhnLinTtl Then Exit For

                ' 書込
                Call aZzp_JhoImg(oXpd, nImgRowS, nKhnLinTtl, nPge, nPgeIdx)
                ' Marks that at least one page exists before the next section.
                bTblP1 = True
            End If

            ' ----------------------------------------------------------------------------
            '   履歴入力
            ' ----------------------------------------------------------------------------
            If bAahP1 = True Then

                With Settings
                    ' 履歴入力用のページ数
                    If .UseScannedData = True Then
                        ' Column 77 history count divided by lines per page, rounded up.
                        nPgeAah = (n_Cchg(AppData.q1ScfA(77, nPgeIdx)) + nAahRowS - 1) \ nAahRowS
                    Else
                        nPgeAah = (n_Cchg(AppData.q1AasA(77, nPgeIdx)) + nAahRowS - 1) \ nAahRowS
                    End If

                End With

                ' Customers with no history lines get no history page.
                If nPgeAah >= 1 Then
                    For nPgeWrkN = 1 To nPgeAah
                        If bTblP1 = True Then
                            oXpd.NewPage()
                        End If

                        nPge += 1       ' 書込済みページ数

                        ' ページ数がすでに最大に達した場合は終了
                        If nPge > nKhnLinTtl Then Exit For

                        ' 書込
                        Call aZzp_JhoAah(oXpd, nKhnLinTtl, nPge, nPgeIdx, nAahRowS, nPgeWrkN)
                        ' Marks that at least one page exists before the next customer's first
                        ' section.
                        bTblP1 = True
                    Next nPgeWrkN
                End If
            End If
        Next nPgeIdx

        ' The counted pages are reported so PrintPages can compare them with the document's actual
        ' page count.
        nRetPgeS = nPge
        oXpd.EndDoc()

    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 基本入力
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoAab(ByRef oXpd As C1PrintDocument, _
                            ByVal nPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByVal nAasRow As Integer)

        ' Set when the header columns are drawn; the data and side columns shift right by the
        ' header widths only in that case.
        Dim bHedOut As Boolean = False      ' 見出し出力済み
        Dim bNet As Boolean = False
        Dim nClrLin As Integer = 0          ' 線の色

        '
        '-----------------------------------作業用
        '
        Dim nPgeHor As Integer = 0   ' 作業用カウンタ
        Dim nPgeVrt As Integer = 0   ' 作業用カウンタ
        Dim nTmp1 As Integer = 0     ' 行数

        Dim sCoL As Single = 0   ' 座標
        Dim sCoT As Single = 0   ' 座標
        Dim sPit As Single = 0   ' 行間

        Dim sTmp As Single = 0      ' 座標テンポラリ(X座標)
        ' Width of the optional side column holding the image or the info box; added to the outer
        ' box width.
        Dim sTmp3 As Single = 0     ' 右側の追加幅
        Dim sWid1 As Single = 0
        Dim sWid2 As Single = 0

        Dim qDatBs1 As String = ""      ' 年齢
        Dim qDatBs2 As String = ""      ' 年数
        Dim qDatRir1 As String = ""     ' データ（文字列）
        Dim qDatRir2 As String = ""     ' データ（日付・数値・チェック）
        Dim qDatAah1 As String = ""     ' 見出し（左）
        Dim qDatAah2 As String = ""     ' 見出し（右）
        Dim qDatSs1 As String = ""      ' 覚書
        Dim qDatSs2 As String = ""      ' 画像ファイル名
        Dim qFrmNme As String = ""      ' フォント名
        Dim qNmbr As String = ""
        Dim bImgExi As Boolean = False

        ' 36 rows per half: header names 1 to 36 and data columns 3 to 38 on the left, header
        ' names 37 to 72 and data columns 39 to 74 on the right.
        Dim nTl1_Cnt As Integer = 36    ' 1書の項目数

        Dim qNextCnt As String

        Dim sHedWid1 As Single
        Dim sDatWid1 As Single
        Dim sHedWid2 As Single
        Dim sDatWid2 As Single
        Dim sDatWid3 As Single

        ' 1-based copy of the customer's 86 columns, so later lookups do not depend on the source
        ' array choice.
        Dim qAs(87) As String           ' データ
        Dim qA(0) As String

        ' 印刷値設定をスキャンするかしないかにより、入手するデータ取得先を選択する為。
        If Settings.UseScannedData = True Then
            ' Copies from the scanned array; the Else branch copies the same columns from the
            ' unscanned array.
            For nPgeHor = 1 To 86
                qAs(nPgeHor) = AppData.q1ScfA(nPgeHor, nAasRow)
            Next nPgeHor
        Else
            For nPgeHor = 1 To 86
                qAs(nPgeHor) = AppData.q1AasA(nPgeHor, nAasRow)
            Next nPgeHor
        End If

        ' 体験版用
        Call aZzp_Exp(oXpd)

        '   ■基本入力
        If bXta_PrfGet("「基本入力」（行間）") = True Then
            ' Row height, origin and line color for the whole basic page come from this entry; all
            ' are 0 when it is missing.
            sPit = CurrentProfile.Size
            sCoL = CurrentProfile.CoordLeft
            sCoT = CurrentProfile.CoordTop
            nClrLin = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        ' Kind 1 draws the title for the basic input page.
        Call aZzp_JhoTtlPge(oXpd, 1, nPgeS, nPge)

        ' All five widths come from the saved grid widths, so the printed page follows the
        ' on-screen column layout.
        Call aZzp_JhoAabSiz(sHedWid1, sDatWid1, sHedWid2, sDatWid2, sDatWid3)

        ' 基本入力／見出し
        If bXta_PrfGet("「基本入力」見出し") = True Then
            ' The header columns are drawn only when the entry's Data is true.
            If ParseBoolText(CurrentProfile.Data) = True Then

                bHedOut = True
                bNet = CurrentProfile.bNet  ' 枠
                qFrmNme = CurrentProfile.FontName

                If qFrmNme = "" Then qFrmNme = q2FntNme

                ' 項目の作成
                For nPgeVrt = 1 To nTl1_Cnt
                    ' Each name becomes one row of a one-column table. CRLF separates the rows,
                    ' and the "5:" prefix centers each name.
                    qDatAah1 &= "5:" & HeaderState.HeaderNames(nPgeVrt) & vbCrLf
                    qDatAah2 &= "5:" & HeaderState.HeaderNames(nTl1_Cnt + nPgeVrt) & vbCrLf
                Next nPgeVrt

                ' A one-column table of 36 rows; its height of 36 row heights makes each row one
                ' row height tall.
                DummyFlag = bZzp_TblFraTxt(oXpd, True, 1, nTl1_Cnt, s2SttLft + sCoL, s2SttTop + sCoT, sPit * nTl1_Cnt, sHedWid1.ToString _
                                , qDatAah1 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)

                ' The right header column sits after the left header and left data columns.
                DummyFlag = bZzp_TblFraTxt(oXpd, True, 1, nTl1_Cnt, s2SttLft + sCoL + sHedWid1 + sDatWid1, s2SttTop + sCoT, sPit * nTl1_Cnt, sHedWid2.ToString _
                                , qDatAah2 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
            End If
        End If
        '   ■データ
        If bXta_PrfGet("「基本入力」データ") = True Then

            qFrmNme = CurrentProfile.FontName
            If qFrmNme = "" Then qFrmNme = q2FntNme
            ' Columns 3 to 38 are 36 text fields for the left, and columns 39 to 74 are 12 dates,
            ' 12 numbers and 12 checks for the right. That gives 36 rows on each side, matching
            ' the header rows.
            For nPgeVrt = 3 To 74
                Select Case nPgeVrt
                    Case 3 To 38
                        ' Text values are copied as stored, including empty ones, so the rows stay
                        ' aligned with their headers.
                        qDatRir1 &= "4:" & qAs(nPgeVrt) & vbCrLf
                    Case 39 To 50
                        qNextCnt = qAs(nPgeVrt)
                        ' The empty-date placeholder prints as an empty row rather than being
                        ' dropped, keeping row alignment.
                        If qNextCnt = "____/__/__" Or qNextCnt = "" Then
                            qDatRir2 &= "4:" & vbCrLf
                        Else
                            qDatRir2 &= "4:" & qAs(nPgeVrt) & vbCrLf
                        End If
                    Case 51 To 62
                        ' Number columns use their own comma flag and digit count at index column
                        ' - 50.
                        qDatRir2 &= "6:" & AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(nPgeVrt - 50), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.NumberKetaCounts(nPgeVrt - 50), ParseDecimal(qAs(nPgeVrt))) & vbCrLf
                    Case 63 To 74
                        Dim bDatTmp As Boolean = ParseBoolText(qAs(nPgeVrt))
                        If bDatTmp = True Then
                            ' A true check value prints a centered circle mark, anything else an
                            ' empty centered row.
                            qDatRir2 &= "5:○" & vbCrLf
                        Else
                            qDatRir2 &= "5:" & vbCrLf
                        End If
                End Select
            Next nPgeVrt

            ' Without headers the left data column starts at the origin.
            If bHedOut = True Then
                sTmp = sHedWid1
            Else
                sTmp = 0
            End If
            ' The left data column is a 1 × 36 table of left-aligned values.
            DummyFlag = bXpv_TblFraTxt(oXpd, 1, nTl1_Cnt, s2SttLft + sCoL + sTmp, s2SttTop + sCoT, sPit * nTl1_Cnt, sDatWid1.ToString _
                                , qDatRir1 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
            ' With headers the right data column follows header 1, data 1 and header 2. Without
            ' headers it follows data 1 directly.
            If bHedOut = True Then
                sTmp = sHedWid1 + sDatWid1 + sHedWid2
            Else
                sTmp = sDatWid1
            End If

            DummyFlag = bXpv_TblFraTxt(oXpd, 1, nTl1_Cnt, s2SttLft + sCoL + sTmp, s2SttTop + sCoT, sPit * nTl1_Cnt, sDatWid2.ToString _
                                , qDatRir2 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
        End If
        ' sTmp becomes the X of the side column to the right of all four columns.
        If bHedOut = True Then
            sTmp = sHedWid1 + sDatWid1 + sHedWid2 + sDatWid2
        Else
            sTmp = sDatWid1 + sDatWid2
        End If

        ' 画像
        If bXta_PrfGet("「基本入力」画像") = True Then
            If ParseBoolText(CurrentProfile.Data) = True Then
                bImgExi = False
                ' The image file name is built from column 86.
                qDatSs2 = BuildImageFileName(0, qAs(86), ".png", bImgExi)

                ' The image is drawn square, sDatWid3 wide and high, four rows down so it sits
                ' below the four-row info box.
                DummyFlag = RenderImageFile(oXpd, s2SttLft + sCoL + sTmp, s2SttTop + sCoT + sPit * 4, sDatWid3, sDatWid3, qDatSs2, True)
                sTmp3 = sDatWid3
            End If
        End If

        ' 予備情報
        If bXta_PrfGet("「基本入力」予備情報") = True Then
            If ParseBoolText(CurrentProfile.Data) = True Then
                ' nHedAge selects which date column holds the birth date: 38 + n, so a setting of
                ' 2 reads column 40; 0 prints a dash.
                If HeaderState.nHedAge > 0 Then
                    Call aZzc_GetAgeYearS(qAs(38 + HeaderState.nHedAge), "", qDatBs1)
                    qDatBs1 = qDatBs1 & "歳"
                Else
                    qDatBs1 = "－"
                End If
                If HeaderState.nHedYearS > 0 Then
                    ' nHedYearS works the same way for the start date used to count years.
                    Call aZzc_GetAgeYearS("", qAs(38 + HeaderState.nHedYearS), qNmbr, qDatBs2)
                    qDatBs2 = qDatBs2 & "年"
                Else
                    qDatBs2 = "－"
                End If

                ' Four centered rows: a label, the update date from column 83, age and years.
                qDatBs1 = "5:更新日" & vbCrLf _
                        & "5:" & qAs(83) & vbCrLf _
                        & "5:年齢： " & qDatBs1 & vbCrLf _
                        & "5:年数： " & qDatBs2
                ' A four-row table in the side column at the page's top row.
                DummyFlag = bXpv_TblFraTxt(oXpd, 1, 4, s2SttLft + sCoL + sTmp, s2SttTop + sCoT, sPit * 4, sDatWid3.ToString _
                                , qDatBs1 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
                sTmp3 = sDatWid3
            End If
        End If
        ' The outer box covers both halves and includes the side column only if the image or the
        ' info box was drawn.
        DummyFlag = RenderBox(oXpd, s2SttLft + sCoL, s2SttTop + sCoT, sTmp + sTmp3, sPit * nTl1_Cnt, nClrLin, -1, s2LinOut)

        '   ■覚書
        If bXta_PrfGet("覚書入力") = True Then
            If ParseBoolText(CurrentProfile.Data) = True Then
                ' The memo text in slot 1 is split into lines; a count of -1 means there is
                ' nothing to list.
                Call a_ClpAryRow(LinkStringArray(1), nTmp1, qA)
                If nTmp1 <> -1 Then
                    For nPgeHor = 1 To nTmp1
                        ' The last line gets no CRLF, so the table does not gain an empty trailing
                        ' row.
                        If nPgeHor = nTmp1 Then
                            qDatSs1 &= "4:" & qA(nPgeHor)
                        Else
                            qDatSs1 &= "4:" & qA(nPgeHor) & vbCrLf
                        End If
                    Next nPgeHor
                End If
                qFrmNme = CurrentProfile.FontName
                If qFrmNme = "" Then qFrmNme = q2FntNme
                ' Absolute differences keep the size positive even if the right or bottom
                ' coordinate is smaller than the left or top.
                sWid1 = System.Math.Abs(CurrentProfile.CoordRight - CurrentProfile.CoordLeft)
                sWid2 = System.Math.Abs(CurrentProfile.CoordBottom - CurrentProfile.CoordTop)
                ' This table is placed by the entry's own coordinates, not by the basic page
                ' origin, and is drawn without grid lines.
                DummyFlag = bXpv_TblFraTxt(oXpd, 1, nTmp1 _
                                    , s2SttLft + CurrentProfile.CoordLeft _
                                    , s2SttTop + CurrentProfile.CoordTop _
                                    , CurrentProfile.Size * nTmp1 _
                                    , sWid1.ToString _
                                    , qDatSs1 _
                                    , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, 0)
                ' The box uses the entry's full rectangle, which can be taller than the memo
                ' lines.
                DummyFlag = RenderBox(oXpd, s2SttLft + CurrentProfile.CoordLeft, s2SttTop + CurrentProfile.CoordTop, sWid1, sWid2, nClrLin, -1, s2LinOut)
            End If
        End If
        ' Cleared so the spare memo below does not repeat the memo lines.
        qDatSs1 = ""

        '   ■予備
        If bXta_PrfGet("覚書予備") = True Then
            If ParseBoolText(CurrentProfile.Data) = True Then
                ' Same layout as the memo but from slot 2 and its own entry.
                Call a_ClpAryRow(LinkStringArray(2), nTmp1, qA)
                If nTmp1 <> -1 Then
                    For nPgeHor = 1 To nTmp1
                        If nPgeHor = nTmp1 Then
                            qDatSs1 &= "4:" & qA(nPgeHor)
                        Else
                            qDatSs1 &= "4:" & qA(nPgeHor) & vbCrLf
                        End If
                    Next nPgeHor
                End If
                qFrmNme = CurrentProfile.FontName
                If qFrmNme = "" Then qFrmNme = q2FntNme
                sWid1 = System.Math.Abs(CurrentProfile.CoordRight - CurrentProfile.CoordLeft)
                sWid2 = System.Math.Abs(CurrentProfile.CoordBottom - CurrentProfile.CoordTop)
                ' Grid line width 0 leaves only the outer box drawn below.
                DummyFlag = bXpv_TblFraTxt(oXpd, 1, nTmp1 _
                                    , s2SttLft + CurrentProfile.CoordLeft _
                                    , s2SttTop + CurrentProfile.CoordTop _
                                    , CurrentProfile.Size * nTmp1 _
                                    , sWid1.ToString _
                                    , qDatSs1 _
                                    , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, 0)
                DummyFlag = RenderBox(oXpd, s2SttLft + CurrentProfile.CoordLeft, s2SttTop + CurrentProfile.CoordTop, sWid1, sWid2, nClrLin, -1, s2LinOut)
            End If
        End If
    End Sub

    Private Sub aZzp_JhoAabSiz(ByRef sRetWidHed1 As Single, _
                               ByRef sRetWidDat1 As Single, _
                               ByRef sRetWidHed2 As Single, _
                               ByRef sRetWidDat2 As Single, _
                               ByRef sRetWidDat3 As Single)

        ' Reads the tab-separated pixel widths in LocalSettings.ClipboardAabWidth and converts the
        ' 1st, 2nd, 7th, 8th and 11th fields to millimetres at AppData.s1DpiX. Fields that are not
        ' present leave their output unchanged.
        Dim nCnt As Integer = 0
        Dim nTmp As Integer = 0
        Dim qA() As String

        qA = Split(LocalSettings.ClipboardAabWidth, vbTab)
        For Each qTmp As String In qA
            nCnt += 1
            Select Case nCnt
                Case 1
                    ' The field is first converted to an integer, then parsed as a float for the
                    ' pixel-to-millimetre conversion.
                    nTmp = n_Cchg(qTmp)
                    sRetWidHed1 = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString))
                Case 2
                    nTmp = n_Cchg(qTmp)
                    sRetWidDat1 = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString))
                Case 7
                    nTmp = n_Cchg(qTmp)
                    sRetWidHed2 = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString))
                Case 8
                    nTmp = n_Cchg(qTmp)
                    sRetWidDat2 = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString))
                Case 11
                    nTmp = n_Cchg(qTmp)
                    sRetWidDat3 = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString))
            End Select
        Next
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 履歴入力
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoAah(ByRef oXpd As C1PrintDocument, _
                            ByVal nPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByVal nAasRow As Integer, _
                            ByVal nAahS As Integer, _
                            ByVal nAahLp As Integer)

        ' Draws one history page for customer row nAasRow. It has a title, an optional header row
        ' of 9 columns (line number plus 8 fields), and the slice of history lines for page nAahLp
        ' at nAahS lines per page.
        Dim nClrLin As Integer = 0          ' 線の色

        '
        '-----------------------------------作業用
        '
        Dim nPgeVrt As Integer = 0   ' 作業用（列）カウンタ
        Dim nColHed As Integer = 0   ' 作業用（列）カウンタ

        Dim sCoL As Single = 0   ' 座標
        Dim sCoT As Single = 0   ' 座標
        Dim sPit As Single = 0   ' 行間

        Dim sTmp5 As Single = 0     ' 座標テンポラリ(Y座標)
        Dim sWid1 As Single = 0     ' 全体幅

        Dim qDatAah1 As String = ""     ' 列幅
        Dim qDatAah2 As String = ""     ' 内容
        Dim qFrmNme As String = ""      ' フォント名
        Dim qNextCnt As String

        Dim nPos As Integer

        ' Total history lines for the customer, from column 77.
        Dim nAahIdxS As Integer             ' 履歴入力行数
        ' Eight parallel 1-based arrays, one per history field, filled from link slots 21 to 28.
        Dim qAahA1(0) As String             ' チェック
        Dim qAahA2(0) As String             ' 日付
        Dim qAahA3(0) As String             ' 文字列
        Dim qAahA4(0) As String             ' 文字列
        Dim qAahA5(0) As String             ' 文字列
        Dim qAahA6(0) As String             ' 文字列
        Dim qAahA7(0) As String             ' 数値
        Dim qAahA8(0) As String             ' 数値

        Dim nAahIdx As Integer              ' 開始位置
        Dim nAahNow As Integer              ' 処理中カウント
        Dim nAahFrom As Integer             ' 終了位置

        ' Index 0 is the line-number column width and 1 to 8 are the field widths.
        Dim sWidA(9) As Single

        qDatAah1 = ""
        qDatAah2 = ""
        ' Drawn first on the page.
        Call aZzp_Exp(oXpd)     ' 体験版用

        '   ■履歴入力（行間）
        If bXta_PrfGet("「履歴入力」（行間）") = True Then
            ' Row height, origin and line color for the page; all 0 when the entry is missing.
            sPit = CurrentProfile.Size
            sCoL = CurrentProfile.CoordLeft
            sCoT = CurrentProfile.CoordTop
            nClrLin = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        ' タイトル
        sTmp5 = sCoT
        ' Kind 4 selects the history title.
        Call aZzp_JhoTtlPge(oXpd, 4, nPgeS, nPge)

        ' Widths are already scaled by the configured ratio.
        Call aZzp_JhoAahSiz(sWidA)

        ' The width list starts with the line-number column; the loop totals all nine widths into
        ' sWid1.
        sWid1 = sWidA(0)
        qDatAah1 = sWid1.ToString
        nColHed = 1
        Do
            sWid1 += sWidA(nColHed)
            nColHed += 1
        Loop Until nColHed > 8

        ' 履歴入力／見出し
        If bXta_PrfGet("「履歴入力」見出し") = True Then
            ' The header row is drawn only when the entry's Data is true.
            If ParseBoolText(CurrentProfile.Data) = True Then
                qFrmNme = CurrentProfile.FontName
                If qFrmNme = "" Then qFrmNme = q2FntNme

                ' 履歴入力の見出し
                qDatAah2 = "5:"
                ' The first header cell is an empty centered cell above the line numbers, followed
                ' by the 8 field names.
                For nPgeVrt = 1 To 8
                    qDatAah1 &= vbTab & sWidA(nPgeVrt).ToString
                    qDatAah2 &= vbTab & "5:" & HeaderState.AahHeaderNames(nPgeVrt)
                Next nPgeVrt

                ' One row of 9 columns, two row heights tall, with the header background color.
                DummyFlag = bXpv_TblFraTxt(oXpd, 9, 1, s2SttLft + sCoL, s2SttTop + sTmp5 _
                                    , sPit * 2 _
                                    , qDatAah1 _
                                    , qDatAah2 _
                                    , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, z2ClrBak, nClrLin, s2LinInn)

                ' Data rows start two row heights below the top, directly under the header.
                sTmp5 = sCoT + sPit * 2

                ' Cleared so the data rows do not include the header text.
                qDatAah2 = ""
            End If
        End If

        ' 履歴入力のデータ
        If bXta_PrfGet("「履歴入力」データ") = True Then

            qFrmNme = CurrentProfile.FontName
            If qFrmNme = "" Then qFrmNme = q2FntNme

            If Settings.UseScannedData = True Then
                ' The line count stored in the row decides how many lines exist, regardless of how
                ' many the link text holds.
                nAahIdxS = n_Cchg(AppData.q1ScfA(77, nAasRow))
            Else
                nAahIdxS = n_Cchg(AppData.q1AasA(77, nAasRow))
            End If

            ' 履歴行分をセット
            Call a_ClpAryRow(LinkStringArray(21), 0, qAahA1)
            Call a_ClpAryRow(LinkStringArray(22), 0, qAahA2)
            Call a_ClpAryRow(LinkStringArray(23), 0, qAahA3)
            Call a_ClpAryRow(LinkStringArray(24), 0, qAahA4)
            Call a_ClpAryRow(LinkStringArray(25), 0, qAahA5)
            Call a_ClpAryRow(LinkStringArray(26), 0, qAahA6)
            Call a_ClpAryRow(LinkStringArray(27), 0, qAahA7)
            Call a_ClpAryRow(LinkStringArray(28), 0, qAahA8)
            ' Padding each array to count + 2 keeps every index up to nAahIdxS valid even when the
            ' link text has fewer lines; the added elements are empty.
            ReDim Preserve qAahA1(nAahIdxS + 1)
            ReDim Preserve qAahA2(nAahIdxS + 1)
            ReDim Preserve qAahA3(nAahIdxS + 1)
            ReDim Preserve qAahA4(nAahIdxS + 1)
            ReDim Preserve qAahA5(nAahIdxS + 1)
            ReDim Preserve qAahA6(nAahIdxS + 1)
            ReDim Preserve qAahA7(nAahIdxS + 1)
            ReDim Preserve qAahA8(nAahIdxS + 1)

            ' 行数から開始行を調べる
            nAahIdx = nAahS * (nAahLp - 1) + 1
            nAahFrom = nAahIdx + nAahS - 1
            If nAahFrom > nAahIdxS Then nAahFrom = nAahIdxS

            For nAahNow = nAahIdx To nAahFrom
                ' Every data row starts with its 1-based line number.
                qDatAah2 &= "5:" & nAahNow.ToString & vbTab

                qDatAah2 &= "5:"
                ' The check field prints a circle mark when true.
                Dim bDatTmp As Boolean = ParseBoolText(qAahA1(nAahNow))
                If bDatTmp = True Then qDatAah2 &= "○"

                qDatAah2 &= vbTab
                qDatAah2 &= "4:"
                qNextCnt = qAahA2(nAahNow)
                ' The empty-date placeholder and empty values leave the date cell blank.
                If qNextCnt = "____/__/__" Or qNextCnt = "" Then
                Else
                    qDatAah2 &= qAahA2(nAahNow)
                End If
                qDatAah2 &= vbTab
                qDatAah2 &= "4:" & qAahA3(nAahNow) & vbTab
                qDatAah2 &= "4:" & qAahA4(nAahNow) & vbTab
                qDatAah2 &= "4:" & qAahA5(nAahNow) & vbTab
                qDatAah2 &= "4:" & qAahA6(nAahNow) & vbTab
                ' Fields 7 and 8 are numbers formatted with history settings 7 and 8.
                qDatAah2 &= "6:" & AppUtilities.FormatNumber(HeaderState.AahCommaEnabled(7), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.AahKetaCounts(7), ParseDecimal(qAahA7(nAahNow)))
                qDatAah2 &= vbTab
                qDatAah2 &= "6:" & AppUtilities.FormatNumber(HeaderState.AahCommaEnabled(8), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.AahKetaCounts(8), ParseDecimal(qAahA8(nAahNow)))
                qDatAah2 &= vbCrLf

            Next nAahNow
            ' Number of lines on this page; it sets both the table row count and its height.
            nPos = nAahFrom - nAahIdx + 1

            ' 履歴データをセット
            DummyFlag = bXpv_TblFraTxt(oXpd, 9, nPos, s2SttLft + sCoL, s2SttTop + sTmp5 _
                                , sPit * nPos _
                                , qDatAah1 _
                                , qDatAah2 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 履歴入力の列幅
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoAahSiz(ByRef sRetWidA() As Single)

        ' Returns the nine history column widths scaled by the ratio from "「履歴入力」幅拡大縮小率". Codes
        ' "1" to "9" give 0.1 to 0.9, "11" to "20" give 1.1 to 2.0, and any other code gives 1.
        Dim nCnt As Integer = 0
        Dim nTmp As Integer = 0
        Dim qA() As String
        Dim sRat As Single = 0
        Dim qRat As String

        ' 履歴入力
        If bXta_PrfGet("「履歴入力」幅拡大縮小率") = True Then
            qRat = CurrentProfile.Data
            If qRat = "1" Then
                sRat = 0.1
            ElseIf qRat = "2" Then
                sRat = 0.2
            ElseIf qRat = "3" Then
                sRat = 0.3
            ElseIf qRat = "4" Then
                sRat = 0.4
            ElseIf qRat = "5" Then
                sRat = 0.5
            ElseIf qRat = "6" Then
                sRat = 0.6
            ElseIf qRat = "7" Then
                sRat = 0.7
            ElseIf qRat = "8" Then
                sRat = 0.8
            ElseIf qRat = "9" Then
                sRat = 0.9
            ElseIf qRat = "11" Then
                sRat = 1.1
            ElseIf qRat = "12" Then
                sRat = 1.2
            ElseIf qRat = "13" Then
                sRat = 1.3
            ElseIf qRat = "14" Then
                sRat = 1.4
            ElseIf qRat = "15" Then
                sRat = 1.5
            ElseIf qRat = "16" Then
                sRat = 1.6
            ElseIf qRat = "17" Then
                sRat = 1.7
            ElseIf qRat = "18" Then
                sRat = 1.8
            ElseIf qRat = "19" Then
                sRat = 1.9
            ElseIf qRat = "20" Then
                sRat = 2
            Else
                sRat = 1
            End If
        End If

        ' The line-number column is 10 scaled by the ratio, so code "15" makes it 15.
        sRetWidA(0) = 10 * sRat
        qA = Split(LocalSettings.ClipboardAahWidth, vbTab)
        For Each qTmp As String In qA
            nCnt += 1
            ' Only the first 8 fields are used; fewer fields leave the remaining widths at their
            ' previous value.
            If nCnt > 8 Then Exit Sub
            nTmp = n_Cchg(qTmp)
            ' Each pixel width is converted at AppData.s1DpiX and then scaled by the same ratio.
            sRetWidA(nCnt) = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString)) * sRat
        Next
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 画像管理
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoImg(ByRef oXpd As C1PrintDocument, _
                            ByVal nImgXS As Integer, _
                            ByVal nPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByVal nAasRow As Integer)

        '
        '-----------------------------------作業用
        '
        Dim nCnt As Integer = 0   ' 作業用（列）カウンタ
        ' Draws the image page as a grid of o1Max.nImgXS by o1Max.nImgYS cells inside the "「画像管理」"
        ' rectangle. Each cell has a name strip of sTmp height with the image below. Names and
        ' files come from the image list for the customer.
        Dim nLst As Integer = 0   ' 作業用（行）カウンタ
        Dim nIdx As Integer = 0   ' 画像番号
        Dim nTmp1 As Integer = 0  ' 画像数

        Dim sCoL As Single = 0   ' 座標
        Dim sCoT As Single = 0   ' 座標
        Dim sCoR As Single = 0   ' 座標
        Dim sCoB As Single = 0   ' 座標

        Dim sImgWid As Single = 0
        Dim sImgHei As Single = 0
        Dim sTmp As Single = 0      ' 画像名欄の高さ
        Dim sRowTop As Single = 0   ' 行のY座標
        Dim sRowY As Single = 0     ' 画像のX座標

        Dim qTxtHed As String = ""       ' 列幅
        Dim qTxtRow As String = ""       ' 画像名
        Dim qFontNme As String = ""      ' フォント名

        Dim qImg As String = ""
        Dim qImgZps As String = ""
        Dim qImgA() As String
        Dim qFrmA() As String

        Dim bImg() As Boolean
        ' The arrays start with one empty element and are resized once the column count is known.
        ReDim qImgA(0)
        ReDim qFrmA(0)
        ReDim bImg(0)

        ' 画像名欄の高さ
        sTmp = 5

        ' 体験版用
        Call aZzp_Exp(oXpd)
        ' Kind 3 selects the image-page title.
        Call aZzp_JhoTtlPge(oXpd, 3, nPgeS, nPge)

        ' No.
        If Settings.UseScannedData = True Then
            ' Column 86 is both the key passed to LoadData and the base of the image file names.
            qImg = AppData.q1ScfA(86, nAasRow)
        Else
            qImg = AppData.q1AasA(86, nAasRow)
        End If

        ' 画像管理
        If bXta_PrfGet("「画像管理」") = True Then
            ' Nothing but the title is drawn when the entry is missing.
            qFontNme = CurrentProfile.FontName
            If qFontNme = "" Then qFontNme = q2FntNme

            sCoL = CurrentProfile.CoordLeft
            sCoT = CurrentProfile.CoordTop
            sCoR = CurrentProfile.CoordRight
            sCoB = CurrentProfile.CoordBottom

            ' A 180-wide rectangle with 6 columns gives 30 per cell. A height of 200 over 4 rows
            ' gives 50 per row, minus the 5 name strip, so 45 per image.
            sImgWid = (sCoR - sCoL) / o1Max.nImgXS
            sImgHei = (sCoB - sCoT) / o1Max.nImgYS - sTmp
            qTxtHed = sImgWid.ToString

            ' The width list gets one width more than the column count; bZzp_TblFraTxt ignores
            ' widths beyond its column count.
            For nCnt = 1 To o1Max.nImgXS
                qTxtHed &= vbTab & sImgWid.ToString
            Next

            ' 画像の出力準備を行う
            DummyFlag = LoadData("img", qImg, qImgZps)

            ' The loaded list is split into 1-based names; nTmp1 is how many there are.
            Call a_ClpAryRow(qImgZps, nTmp1, qImgA)

            ' Per-row buffers indexed by column.
            ReDim qFrmA(o1Max.nImgXS + 1)
            ReDim bImg(o1Max.nImgXS + 1)
            sRowTop = sCoT

            ' Each grid row is a name strip followed by a row of images.
            For nLst = 1 To o1Max.nImgYS
                qTxtRow = ""
                For nCnt = 1 To o1Max.nImgXS
                    ' The index runs across rows, so row 2 starts at nImgXS + 1.
                    nIdx += 1
                    ' Cells beyond the end of the list get an empty name.
                    If nIdx <= nTmp1 Then
                        qTxtRow &= "5:" & qImgA(nIdx) & vbTab
                    Else
                        qTxtRow &= "5:" & vbTab
                    End If
                    ' BuildImageFileName also sets bImg for the cell, which decides below whether
                    ' an image is drawn.
                    qFrmA(nCnt) = BuildImageFileName(nIdx, qImg, ".png", bImg(nCnt))
                Next nCnt

                ' 画像名の行
                DummyFlag = bXpv_TblFraTxt(oXpd, o1Max.nImgXS, 1, s2SttLft + sCoL, s2SttTop + sRowTop _
                                    , sTmp _
                                    , qTxtHed _
                                    , qTxtRow _
                                    , qFontNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, z2ClrBak, -1, s2LinInn)
                ' The images of this row start directly under the name strip.
                sRowTop += sTmp

                ' 画像を貼り付ける
                sRowY = sCoL
                For nCnt = 1 To o1Max.nImgXS
                    ' Cells without an image file leave an empty space of the same size.
                    If bImg(nCnt) = True Then
                        ' 作成した画像を印刷／ﾌﾟﾚﾋﾞｭｰ
                        DummyFlag = RenderImageFile(oXpd, s2SttLft + sRowY, s2SttTop + sRowTop, sImgWid, sImgHei, qFrmA(nCnt), True)
                    End If

                    ' The X position advances one cell width whether or not an image was drawn.
                    sRowY += sImgWid
                Next
                ' The next name strip starts below this row's images.
                sRowTop += sImgHei
            Next nLst
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : タイトル・ページ
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoTtlPge(ByRef oXpd As C1PrintDocument, _
                               ByVal nKnd As Integer, _
                               ByVal nPgeS As Integer, _
                               ByVal nPge As Integer)

        ' Kind 2 names the extension page, 3 the image page, 4 the history page, and any other
        ' value the basic page.
        Dim qFrmNmeTl As String = ""    ' フォーム名
        Dim qTxt As String = ""         ' テキスト

        Select Case nKnd
            Case 2
                qFrmNmeTl = "「拡張入力」"
            Case 3
                qFrmNmeTl = "「画像管理」"
            Case 4
                qFrmNmeTl = "「履歴入力」"
            Case Else
                qFrmNmeTl = "「基本入力」"
        End Select

        ' The title is skipped when the entry is off, and on later pages when it is marked for the
        ' first page only.
        If bXta_PrfGet("タイトル") = True Then
            qTxt = "【 情 報 " & qFrmNmeTl & "  】"
            Call aZzp_OutTxt(oXpd, True, nPge, False, False, qTxt)
        End If

        If bXta_PrfGet("ページ") = True Then
            qTxt = ""
            ' Mode 1 always prints "Page: n/total", mode 2 only when the total exceeds one page;
            ' other modes output empty text.
            Select Case n_Cchg(CurrentProfile.Data)
            Case 1
                qTxt = "Page: " & nPge.ToString & "/" & nPgeS.ToString
            Case 2
                ' ２頁にわたる時のみ
                If nPgeS > 1 Then qTxt = "Page: " & nPge.ToString & "/" & nPgeS.ToString
            End Select
            ' bCtl False bypasses the on/off check because Data holds the mode number.
            Call aZzp_OutTxt(oXpd, False, 0, False, False, qTxt)
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 拡張入力
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoXpd(ByRef oXpd As C1PrintDocument, _
                            ByVal nPgeS As Integer, _
                            ByVal nPge As Integer, _
                            ByVal nAasRow As Integer, _
                            ByVal nXpdS As Integer, _
                            ByVal nXpdLp As Integer)

        '
        '-----------------------------------作業用
        '
        Dim nIdxA As Integer = 0   ' 開始位置
        ' Draws one extension page for row nAasRow: title, an optional header of 5 columns (line
        ' number, code, content, number, check), then the slice of lines for page nXpdLp at nXpdS
        ' lines per page.
        Dim nIdxS As Integer = 0   ' 終了位置
        Dim nCnt As Integer = 0    ' 作業用カウンタ
        Dim nColHed As Integer = 0
        Dim nPgeVrt As Integer = 0
        ' Line color from the "「拡張入力」（行間）" entry; 0 when it is missing.
        Dim nClrLin As Integer = 0 ' 線の色

        Dim sCoL As Single = 0   ' 座標
        Dim sCoT As Single = 0   ' 座標
        Dim sTmp As Single = 0      ' 座標テンポラリ(Y座標)
        Dim sPit As Single = 0      ' 行間
        ' Total of the five column widths; the table itself uses the width list.
        Dim sWid1 As Single = 0     ' 全体幅

        Dim qDatAah1 As String = ""     ' 列幅
        Dim qDatAah2 As String = ""     ' 内容
        Dim qFrmNme As String = ""      ' フォント名
        Dim qNextCnt As String

        ' Four parallel 1-based arrays filled from link slots 11 to 14.
        Dim qXpdA(0) As String
        Dim qXpdClubA(0) As String
        Dim qXpdKtaA(0) As String
        Dim qXpdJnsA(0) As String

        ' Index 0 is the line-number column and 1 to 4 are the field columns.
        Dim sWidA(5) As Single

        Dim nTmp As Integer = 0     ' 一時領域
        ' Number of extension lines for the customer, from column 85.
        Dim nExpSar As Integer = 0

        ' Drawn first on the page.
        Call aZzp_Exp(oXpd)     ' 体験版用

        '   ■拡張入力（行間）
        If bXta_PrfGet("「拡張入力」（行間）") = True Then
            ' Row height, origin and line color for this page.
            sPit = CurrentProfile.Size
            sCoL = CurrentProfile.CoordLeft
            sCoT = CurrentProfile.CoordTop
            nClrLin = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        ' タイトル
        sTmp = sCoT
        ' Kind 2 selects the extension title.
        Call aZzp_JhoTtlPge(oXpd, 2, nPgeS, nPge)

        ' Widths are already scaled by the configured ratio.
        Call aZzp_JhoXpdSiz(sWidA)

        sWid1 = sWidA(0)
        ' The width list starts with the line-number column width.
        qDatAah1 = sWid1.ToString
        nColHed = 1
        Do
            sWid1 = sWid1 + sWidA(nColHed)
            nColHed += 1
        Loop Until nColHed > 4

        ' 拡張入力／見出し
        If bXta_PrfGet("「拡張入力」見出し") = True Then
            ' The header row is drawn only when the entry's Data is true.
            If ParseBoolText(CurrentProfile.Data) = True Then
                qFrmNme = CurrentProfile.FontName
                If qFrmNme = "" Then qFrmNme = q2FntNme

                ' 拡張入力の見出し
                qDatAah2 = "5:"
                ' Field widths are appended to the width list and field names to the header row,
                ' one tab-separated cell each.
                For nPgeVrt = 1 To 4
                    qDatAah1 = qDatAah1 & vbTab & sWidA(nPgeVrt).ToString
                    qDatAah2 = qDatAah2 & vbTab & "5:" & HeaderState.ExportHeaderNames(nPgeVrt)
                Next nPgeVrt

                ' One row of 5 columns, two row heights tall, with the header background color.
                DummyFlag = bXpv_TblFraTxt(oXpd, 5, 1, s2SttLft + sCoL, s2SttTop + sTmp _
                                    , sPit * 2 _
                                    , qDatAah1 _
                                    , qDatAah2 _
                                    , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, z2ClrBak, nClrLin, s2LinInn)

                ' Ｙ座標をセットし直し
                sTmp = sCoT + sPit * 2

                ' 内容クリア
                qDatAah2 = ""
            End If
        End If

        ' 拡張入力のデータ
        If bXta_PrfGet("「拡張入力」データ") = True Then
            ' Font and style for the data rows come from this entry.
            qFrmNme = CurrentProfile.FontName
            If qFrmNme = "" Then qFrmNme = q2FntNme

            If Settings.UseScannedData = True Then
                ' The line count stored in the row decides how many lines exist.
                nExpSar = n_Cchg(AppData.q1ScfA(85, nAasRow))
            Else
                nExpSar = n_Cchg(AppData.q1AasA(85, nAasRow))
            End If

            ' 拡張行分をセット
            Call a_ClpAryRow(LinkStringArray(11), 0, qXpdA)     ' コード
            Call a_ClpAryRow(LinkStringArray(12), 0, qXpdClubA) ' 内容
            Call a_ClpAryRow(LinkStringArray(13), 0, qXpdKtaA)  ' 数値
            Call a_ClpAryRow(LinkStringArray(14), 0, qXpdJnsA)  ' 判断
            ' Padding to count + 2 keeps every index up to nExpSar valid even if the link text has
            ' fewer lines.
            ReDim Preserve qXpdA(nExpSar + 1)
            ReDim Preserve qXpdClubA(nExpSar + 1)
            ReDim Preserve qXpdKtaA(nExpSar + 1)
            ReDim Preserve qXpdJnsA(nExpSar + 1)

            ' 行数から開始行を調べる
            nIdxA = nXpdS * (nXpdLp - 1) + 1
            nIdxS = nIdxA + nXpdS - 1
            If nIdxS > nExpSar Then nIdxS = nExpSar

            For nCnt = nIdxA To nIdxS
                ' Each data row starts with its 1-based line number.
                qDatAah2 = qDatAah2 & "5:" & nCnt.ToString & vbTab
                qDatAah2 = qDatAah2 & "4:" & qXpdA(nCnt) & vbTab
                qDatAah2 = qDatAah2 & "4:"
                qNextCnt = qXpdClubA(nCnt)
                ' The empty-date placeholder and empty values leave the content cell blank.
                If qNextCnt = "____/__/__" Or qNextCnt = "" Then
                Else
                    qDatAah2 = qDatAah2 & qXpdClubA(nCnt)
                End If
                qDatAah2 = qDatAah2 & vbTab
                ' The number field uses the single extension comma flag and digit count.
                qDatAah2 = qDatAah2 & "6:" & AppUtilities.FormatNumber(HeaderState.ExportCommaEnabled, HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.ExportKeta, ParseDecimal(qXpdKtaA(nCnt)))
                qDatAah2 = qDatAah2 & vbTab
                qDatAah2 = qDatAah2 & "5:"
                ' The judgment field prints a circle mark when true.
                Dim bDatTmp As Boolean = ParseBoolText(qXpdJnsA(nCnt))
                If bDatTmp = True Then qDatAah2 &= "○"
                qDatAah2 = qDatAah2 & vbCrLf

            Next nCnt

            ' 拡張データをセット
            nTmp = nIdxS - nIdxA + 1
            ' One table row per line on this page, with the table height set to match.
            DummyFlag = bXpv_TblFraTxt(oXpd, 5, nTmp, s2SttLft + sCoL, s2SttTop + sTmp _
                                , sPit * nTmp _
                                , qDatAah1 _
                                , qDatAah2 _
                                , qFrmNme, CurrentProfile.FontSize, ParseRgbColor(CurrentProfile.ColorCode), CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, nClrLin, s2LinInn)
        End If

    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : jho
    '       Desc    : 拡張入力の列幅
    '------------------------------------------------------------------------------------
    Private Sub aZzp_JhoXpdSiz(ByRef sRetWidA() As Single)

        ' Returns the five extension column widths scaled by the ratio from "「拡張入力」幅拡大縮小率". Codes
        ' "1" to "9" give 0.1 to 0.9, "11" to "20" give 1.1 to 2.0, and any other code gives 1.
        Dim nCnt As Integer = 0
        Dim nTmp As Integer = 0
        Dim qA() As String
        Dim sRat As Single = 0
        Dim qRat As String

        ' 拡張入力
        If bXta_PrfGet("「拡張入力」幅拡大縮小率") = True Then
            qRat = CurrentProfile.Data
            If qRat = "1" Then
                sRat = 0.1
            ElseIf qRat = "2" Then
                sRat = 0.2
            ElseIf qRat = "3" Then
                sRat = 0.3
            ElseIf qRat = "4" Then
                sRat = 0.4
            ElseIf qRat = "5" Then
                sRat = 0.5
            ElseIf qRat = "6" Then
                sRat = 0.6
            ElseIf qRat = "7" Then
                sRat = 0.7
            ElseIf qRat = "8" Then
                sRat = 0.8
            ElseIf qRat = "9" Then
                sRat = 0.9
            ElseIf qRat = "11" Then
                sRat = 1.1
            ElseIf qRat = "12" Then
                sRat = 1.2
            ElseIf qRat = "13" Then
                sRat = 1.3
            ElseIf qRat = "14" Then
                sRat = 1.4
            ElseIf qRat = "15" Then
                sRat = 1.5
            ElseIf qRat = "16" Then
                sRat = 1.6
            ElseIf qRat = "17" Then
                sRat = 1.7
            ElseIf qRat = "18" Then
                sRat = 1.8
            ElseIf qRat = "19" Then
                sRat = 1.9
            ElseIf qRat = "20" Then
                sRat = 2
            Else
                sRat = 1
            End If
        End If

        ' The line-number column is 10 scaled by the ratio.
        sRetWidA(0) = 10 * sRat
        qA = Split(LocalSettings.ClipboardXpdWidth, vbTab)
        For Each qTmp As String In qA
            nCnt += 1
            ' Only the first 4 fields of LocalSettings.ClipboardXpdWidth are used.
            If nCnt > 4 Then Exit Sub
            nTmp = n_Cchg(qTmp)
            ' Pixel widths are converted at AppData.s1DpiX and then scaled.
            sRetWidA(nCnt) = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTmp.ToString)) * sRat
        Next
    End Sub

    '------------------------------------------------------------------------------------
    '       Desc    : テキスト出力
    '------------------------------------------------------------------------------------
    '
    Private Sub aZzp_OutTxt(ByRef oXpd As C1PrintDocument, _
                            ByVal bCtl As Boolean, _
                            ByVal nPge As Integer, _
                            ByVal bRit As Boolean, _
                            ByVal bVtc As Boolean, _
                            ByVal qTxt As String)

        '' bCtl : 印刷値設定の出力有無を確認する = True
        '' nPge : 印刷ページ（1ページ目のみの設定時、2ページ目以降は出さない）
        '' bRit : 右寄せ = True
        '' bVtc : 縦書き = True
        Dim qTmp As String = ""

        ' Character count of the text, used for vertical layout.
        Dim nLen As Integer = Len(qTxt)

        ' Height of one character in vertical mode, derived from the font.
        Dim sLen As Single = 0   ' 一文字の高さ
        Dim sCoT As Single = 0   ' 座標
        Dim sCoL As Single = 0   ' 座標
        Dim qFntNme As String = ""   ' フォント名
        Dim sFntSiz As Single = 0   ' 文字サイズ
        Dim nFntClr As Integer = 0   ' 文字色
        ' Loop index for the characters in vertical mode.
        Dim c As Integer

        Dim oFnt As System.Drawing.Font
        Dim eFnt As System.Drawing.FontStyle

        Dim qWrk As String

        ' When bCtl is True, the current entry must have Data parsing to True. An entry marked for
        ' the first page only is also skipped when the page number is above 1; callers pass 0 to
        ' show it on every page.
        If bCtl = True Then
            If ParseBoolText(CurrentProfile.Data) = False Then Exit Sub
            If CurrentProfile.ShowOnFirstPage = True And nPge > 1 Then Exit Sub
        End If

        ' All positions are relative to the page origin in s2SttLft and s2SttTop.
        sCoT = s2SttTop + CurrentProfile.CoordTop

        ' Right-aligned text is anchored at the entry's right coordinate instead of its left.
        If bRit = True Then
            sCoL = s2SttLft + CurrentProfile.CoordRight
        Else
            sCoL = s2SttLft + CurrentProfile.CoordLeft
        End If

        If CurrentProfile.FontName <> "" Then
            qFntNme = CurrentProfile.FontName
        Else
            qFntNme = q2FntNme
        End If

        ' A size of 0 or less falls back to 10.
        If CurrentProfile.FontSize > 0 Then
            sFntSiz = CurrentProfile.FontSize
        Else
            sFntSiz = 10
        End If

        nFntClr = ParseRgbColor(CurrentProfile.ColorCode)

        ' Vertical text is drawn as a one-column table with one character per row.
        If bVtc = True Then
            '■　「縦書き」の場合

            Dim sPit2 As Single = 1.8

            ' フォントから一文字の高さを求める
            eFnt = Nothing
            ' Bold, underline and italic are combined into one style value.
            If CurrentProfile.FontBold = True Then eFnt = System.Drawing.FontStyle.Bold
            If CurrentProfile.FontUnderline = True Then eFnt = eFnt Or System.Drawing.FontStyle.Underline
            If CurrentProfile.FontItalic = True Then eFnt = eFnt Or System.Drawing.FontStyle.Italic
            oFnt = New System.Drawing.Font(qFntNme, sFntSiz, eFnt)
            ' The font's height is converted from pixels to millimetres at AppData.s1DpiX to give
            ' the row height.
            sLen = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(oFnt.GetHeight.ToString))

            For c = 1 To nLen

                ' 一文字取り出し
                qWrk = q_StrMid(qTxt, c, 1, 0)

                ' 横棒は縦棒に変える
                Select Case qWrk
                    ' Horizontal dash characters are turned into a vertical bar so they read
                    ' correctly in a vertical line.
                    Case "-", "－", "ー", "─"
                        qWrk = "｜"
                End Select

                ' "2:" centers each character at the top of its row.
                qTmp = qTmp & "2:" & qWrk & vbCrLf
            Next c

            ' Five characters of 4 mm height give a table 20 mm tall and 4 × 1.8 = 7.2 mm wide,
            ' with no grid lines.
            DummyFlag = bXpv_TblFraTxt(oXpd, 1, nLen _
                                , sCoL, sCoT _
                                , sLen * nLen _
                                , (sLen * sPit2).ToString _
                                , qTmp _
                                , qFntNme, sFntSiz, nFntClr, CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic, -1, 0, 0)

        Else
            '■　「縦書き」でない場合
            DummyFlag = DocumentRenderHelpers.RenderText(oXpd, bRit _
                          , sCoL, sCoT _
                          , s2PprWid _
                          , qTxt _
                          , qFntNme, sFntSiz, nFntClr, CurrentProfile.FontBold, CurrentProfile.FontUnderline, CurrentProfile.FontItalic)
        End If

    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : 用紙サイズ取得
    '------------------------------------------------------------------------------------

    Private Sub aZzp_PprSiz(ByRef oXpd As C1PrintDocument)

        ' Reads the page width and height from the document's page settings. Each is converted to
        ' text and the last two bytes, as counted by n_LenB, are dropped before parsing the rest
        ' as a number.
        Dim nIdx As Integer = 0
        Dim qTmp As String = ""

        With oXpd
            s2PprWid = 0
            ' s2PprWid is reset first so a failed parse cannot leave the previous run's width.
            qTmp = .PageLayout.PageSettings.Width.ToString
            nIdx = n_LenB(qTmp) - 2
            If nIdx > 0 Then
                qTmp = q_MidB(qTmp, 1, nIdx)
                s2PprWid = ParseFloatOrZero(qTmp)
            End If

            ' A result of 0 or less becomes 999 so width-dependent code still gets a large
            ' positive value.
            If s2PprWid <= 0 Then
                s2PprWid = 999
            End If


            ' The height goes through the same steps and fallback as the width.
            s2PprHei = 0
            qTmp = .PageLayout.PageSettings.Height.ToString
            nIdx = n_LenB(qTmp) - 2
            If nIdx > 0 Then
                qTmp = q_MidB(qTmp, 1, nIdx)
                s2PprHei = ParseFloatOrZero(qTmp)
            End If

            If s2PprHei <= 0 Then
                s2PprHei = 999
            End If
        End With

    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure : 宛名印刷準備処理
    '------------------------------------------------------------------------------------
    Private Sub aZzp_Prf(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument, ByRef nRetPgeS As Integer)

        ' Prints one data row per label on a grid of nTakXS × nTakYS labels per page, starting at
        ' slot Settings.nPos on the first page. A "葉書" paper forces one postcard per page with a
        ' stamp frame and postcode boxes.
        Dim bPge1V As Boolean = False   ' 1ページ目以外
        ' True when the paper name from qZzp_Ppr starts with "葉書".
        Dim bHagaki As Boolean = False  ' 葉書処理

        '
        '-----------------------------------作業用
        '
        Dim nR As Integer = 0   ' ページ数カウント（書込済み）
        ' Last data row printed; it starts at StartRow - 1 so the first increment gives StartRow.
        Dim nC As Integer = 0   ' 行カウンタ

        '
        '-----------------------------------行列別タック情報用
        '
        Dim nColTak As Integer = 0   ' 列（印刷済み）
        ' Current label row and column on the page, passed to the frame and content writers.
        Dim nRowTak As Integer = 0   ' 行（印刷済み）
        ' Label grid and geometry from aZzp_GetTak; counts below 1 are clamped later.
        Dim nTakXS As Integer = 0    ' タック横数（枚）
        Dim nTakYS As Integer = 0    ' タック縦数（枚）
        Dim sTakWid As Single = 0    ' タック１枚幅（mm）
        Dim sTakHei As Single = 0    ' タック１枚高（mm）
        Dim sGapX As Single = 0      ' タック間横隙間（mm）
        Dim sGapY As Single = 0      ' タック間縦隙間（mm）
        ' Corner of the printable area from aXpv_Margin, used with the start offset.
        Dim sX As Single = 0         ' 印刷可能 X座標
        Dim sY As Single = 0         ' 印刷可能 Y座標

        Dim qClp As String = ""

        ' 1-based copy of the row's columns, with numbers already formatted by aZzp_PrfAry.
        Dim qAs() As String          ' データ ※インデックス(0)は未使用

        '
        '---------------------------------------------------------------------------------------
        '　■　初期設定
        '---------------------------------------------------------------------------------------
        '
        Dim bTmp As Boolean = bXta_PrfGet("共通フォント名")
        ' Falls back to the built-in default font when the entry is missing or empty.
        If bTmp = True Then q2FntNme = CurrentProfile.Data
        If q2FntNme = "" Then q2FntNme = "ＭＳ Ｐゴシック"

        ' 印字用紙サイズの取得(縦と横をセット)
        qClp = qZzp_Ppr()

        ' 印字用紙が「葉書」の場合
        If q_StrLft(qClp, 2, 0) = "葉書" Then bHagaki = True

        ' 印刷領域(マージン等を考慮して、印刷出来る左上X/Y座標を貰う）
        Call aXpv_Margin(oXpv, sX, sY)

        ' 印刷開始座標(X軸／Y軸)
        bTmp = bXta_PrfGet("印刷開始座標")
        ' Without this entry the origin keeps the previous run's value.
        If bTmp = True Then
            s2SttLft = sX + CurrentProfile.CoordLeft
            s2SttTop = sY + CurrentProfile.CoordTop
        End If

        '
        '---------------------------------------------------------------------------------------
        '　■　初期化
        '---------------------------------------------------------------------------------------
        '
        ' コントロールを初期化
        bPge1V = True
        ' Document setup uses the paper name, including the postcard case.
        Call InitializeDocument(oXpd, bPge1V, LocalWork.bChkPaper, qClp)

        ' 印刷枚数の設定(横数と縦数） => 1枚帳票が複数枚綴りされているプリント用
        Call aZzp_GetTak(nTakXS, nTakYS, sTakWid, sTakHei, sGapX, sGapY)

        ' 葉書は１枚ずつ
        If bHagaki = True Then
            ' Postcards always use a 1 × 1 grid, whatever label counts are configured.
            nTakXS = 1
            nTakYS = 1
        Else
            ' Clamping to 1 keeps the loops running and keeps the Mod and division below from
            ' dividing by zero.
            If nTakXS < 1 Then nTakXS = 1
            If nTakYS < 1 Then nTakYS = 1
        End If

        ' １ページのタック数
        Dim nTak As Integer = nTakXS * nTakYS

        '
        '---------------------------------------------------------------------------------------
        '　■　印刷データ書込　スタート
        '---------------------------------------------------------------------------------------
        '

        With oXpd

            ' Drawing starts here; the paper size is read right after.
            .StartDoc()
            ' s2PprWid must be set before aZzp_OutTxt uses it as the text width.
            Call aZzp_PprSiz(oXpd)

            ' ページカウント
            Do
                ' The banner is drawn once per page before the labels.
                Call aZzp_Exp(oXpd)         ' 体験版用
                ' Counts pages; this is the value reported to PrintPages.
                nR += 1

                ' nRS is the first column and nRE the first row to fill on this page; both are 1
                ' except on the first page with a start position.
                Dim nRS As Integer = 1      ' 開始列
                Dim nRE As Integer = 1      ' 開始行

                ' Only the first page resets the row counter and applies the start slot.
                If nR = 1 Then
                    nC = Settings.StartRow - 1
                    ' 印刷開始位置
                    If Settings.nPos > 1 Then
                        ' A start slot becomes a column and row. With 3 columns, slot 5 gives 5
                        ' Mod 3 = 2 for column 2, and (5 + 2) \ 3 = 2 for row 2. Slot 6 gives Mod
                        ' 0, which becomes column 3, still in row 2.
                        nRS = Settings.nPos Mod nTakXS
                        If nRS = 0 Then nRS = nTakXS
                        nRE = (Settings.nPos + (nTakXS - 1)) \ nTakXS
                    End If
                End If

                ' 行カウント
                For nRowTak = nRE To nTakYS

                    ' 列カウント
                    For nColTak = nRS To nTakXS

                        ' Each label takes the next data row.
                        nC = nC + 1
                        ' Exit Do leaves both For loops and the page loop at once, so no NewPage
                        ' follows the last label.
                        If nC > Settings.nEnd Then Exit Do
                        ' After the first label, later label rows start again at column 1.
                        nRS = 1
                        ' The postcard frame and postcode boxes are drawn for each postcard before
                        ' its contents.
                        If bHagaki = True Then
                            Call aZzp_PrfStamp(oXpd)
                            Call aZzp_PrfZipFra(oXpd)
                        End If

                        ' A fresh array per label, so honorific text appended by aZzp_PrfDat does
                        ' not carry over.
                        ReDim qAs(87)
                        ' Copy and format the row, draw the label frame, then write the fields at
                        ' the label's offset.
                        Call aZzp_PrfAry(nC, qAs)
                        Call aZzp_PrfTak(oXpd, nTakXS, nTakYS, sTakHei, sTakWid, sGapX, sGapY, nColTak, nRowTak)
                        Call aZzp_PrfDat(oXpd, nC, nTakXS, nTakYS, sTakHei, sTakWid, sGapX, sGapY, nColTak, nRowTak, qAs)
                    Next nColTak

                Next nRowTak
                ' Also stops when the last row exactly fills the page, again without an extra
                ' NewPage.
                If nC >= Settings.nEnd Then Exit Do
                .NewPage()      ' 改ページ

            Loop

            ' Pages written, reported back to PrintPages.
            nRetPgeS = nR

            .EndDoc()
        End With


    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : prf
    '       Desc    : 該当行のデータ取得
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfAry(ByVal nAasRow As Integer, ByRef qRetAasA() As String)

        ' Copies columns 1 to 86 of the row from the chosen source, then replaces columns 51 to 62
        ' in place with their formatted number text.
        Dim nX1 As Integer = 0
        Dim nX9 As Integer = 0

        ' 行の選択
        If Settings.UseScannedData = True Then
            For nX1 = 1 To 86
                qRetAasA(nX1) = AppData.q1ScfA(nX1, nAasRow)    ' スキャン後情報
            Next nX1
        Else
            For nX1 = 1 To 86
                qRetAasA(nX1) = AppData.q1AasA(nX1, nAasRow)    ' データ
            Next nX1
        End If

        ' 数値書式を設定(51以降)
        nX1 = 50
        ' nX9 runs 1 to 12 while nX1 runs 51 to 62, so column 51 uses number setting 1.
        For nX9 = 1 To 12
            nX1 += 1
            qRetAasA(nX1) = AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(nX9), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.NumberKetaCounts(nX9), ParseDecimal(qRetAasA(nX1)))
        Next nX9

    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : prf
    '       Desc    : データ書込
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfDat(ByRef oXpd As C1PrintDocument, _
                       ByVal nAasRow As Integer, _
                       ByVal nTakXS As Integer, _
                       ByVal nTakYS As Integer, _
                       ByVal sTakHei As Single, _
                       ByVal sTakWid As Single, _
                       ByVal sGapX As Single, _
                       ByVal sGapY As Single, _
                       ByVal nColTak As Integer, _
                       ByVal nRowTak As Integer, _
                       ByVal qAasA() As String)

        '
        '-----------------------------------作業用
        '
        Dim bSizNmb As Boolean = False
        ' A per-field switch for printing the postcode in boxes, separate from the postcard flag
        ' in aZzp_Prf; it is reset after each use.
        Dim bHagaki As Boolean = False      ' 郵便番号単独出力
        Dim qKbn As String = ""
        Dim nX1 As Integer = 0
        Dim nX9 As Integer = 0
        Dim i_img As System.Drawing.Image
        Dim qPctZip As String = ""

        ' Range used to walk label columns when computing the X offset.
        Dim nX_S As Integer = 1             ' タック列位置用
        Dim nX_E As Integer = nTakXS

        ' Offset of this label from the first label, excluding the page origin.
        Dim sCoX As Single = 0              ' X軸（列位置）
        Dim sCoY As Single = 0              ' Y軸（行位置）

        ' タック位置のX座標
        For nX1 = nX_S To nX_E
            If nColTak = nX1 Then Exit For
            sCoX += (sTakWid + sGapX)
        Next nX1

        ' タック位置のY座標
        For nX1 = 1 To nTakYS
            If nRowTak = nX1 Then Exit For
            sCoY += (sTakHei + sGapY)
        Next nX1

        ' 敬称処理
        If Features.SirEnabled = True Then
            Try
                If HeaderState.SirCopy = True Then
                    If qAasA(2 + HeaderState.SirColumn1).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn1) &= LocalWork.SirCopText1
                    If qAasA(2 + HeaderState.SirColumn2).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn2) &= LocalWork.SirCopText2
                    If qAasA(2 + HeaderState.SirColumn3).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn3) &= LocalWork.SirCopText3
                Else
                    If qAasA(2 + HeaderState.SirColumn1).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn1) &= LocalWork.SirPerText1
                    If qAasA(2 + HeaderState.SirColumn2).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn2) &= LocalWork.SirPerText2
                    If qAasA(2 + HeaderState.SirColumn3).TrimEnd <> "" Then qAasA(2 + HeaderState.SirColumn3) &= LocalWork.SirPerText3
                End If
            Catch oErr As Exception
            End Try
        End If


        ' Walks 80 field kinds. qKbn is the name of the layout entry for the field, and nX1 is its
        ' data column, by default 2 + nX9, so text field 1 reads column 3.
        For nX9 = 0 To 79

            nX1 = 2 + nX9
            bSizNmb = False
            Select Case nX9

                ' ＩＤ
                Case 0
                    ' The row-number field reads no data column.
                    qKbn = "行"
                    nX1 = 0

                    ' 文字列
                Case 1 To 36
                    ' Entry names use full-width digits, so nX9 = 5 looks up "文字５" and prints
                    ' column 7.
                    qKbn = "文字" & StrConv(nX9.ToString, VbStrConv.Wide)

                    ' 日付
                Case 37 To 48
                    ' Date fields 1 to 12 map to columns 39 to 50.
                    qKbn = "日付" & StrConv((nX9 - 36).ToString, VbStrConv.Wide)

                    ' 数値
                Case 49 To 60
                    ' Number fields set bSizNmb, which is passed as the right-align flag of
                    ' aZzp_OutTxt.
                    qKbn = "数値" & StrConv((nX9 - 48).ToString, VbStrConv.Wide)
                    bSizNmb = True

                    ' チェック
                Case 61 To 72
                    ' Check fields 1 to 12 map to columns 63 to 74.
                    qKbn = "チェック" & StrConv((nX9 - 60).ToString, VbStrConv.Wide)

                Case 73
                    qKbn = "一般バーコード"
                    ' The barcode source column is configurable through HeaderState.BarcodeColumn.
                    nX1 = 2 + HeaderState.BarcodeColumn

                Case 74
                    qKbn = "郵便バーコード"
                    ' The postal barcode is built from several columns in qZzp_PostBcd, so no
                    ' single column applies.
                    nX1 = 0

                Case 75
                    qKbn = "履歴行数"
                    ' The history and update fields read fixed columns 77, 78, 79, 80 and 83; the
                    ' counts and the total print right-aligned.
                    nX1 = 77
                    bSizNmb = True

                Case 76
                    qKbn = "履歴チェック数"
                    nX1 = 78
                    bSizNmb = True

                Case 77
                    qKbn = "履歴最後日付"
                    nX1 = 79

                Case 78
                    qKbn = "履歴累計数値"
                    nX1 = 80
                    bSizNmb = True

                Case 79
                    qKbn = "更新日"
                    nX1 = 83

            End Select

            ' Barcodes are images; every other field goes through the text path.
            Select Case qKbn

                ' 一般バーコード
                Case "一般バーコード"
                    ' Needs the feature switch, a barcode type selected and a non-empty value.
                    If Features.BarcodeGenerate = True And LocalWork.BcdComboIndex <> 0 And qAasA(nX1) <> "" Then

                        i_img = Nothing
                        ' The result is Nothing when the selected type is not handled or the image
                        ' could not be created.
                        i_img = oZzp_PrfBcdGImg(qAasA(nX1))

                        ' バーコードの表示有無を調べる
                        If Not i_img Is Nothing Then

                            If bXta_PrfGet(qKbn) = True Then
                                If ParseBoolText(CurrentProfile.Data) = True Then
                                    ' The entry's rectangle is shifted by this label's offset
                                    ' before the image is placed.
                                    CurrentProfile.CoordLeft += sCoX
                                    CurrentProfile.CoordTop += sCoY
                                    CurrentProfile.CoordRight += sCoX
                                    CurrentProfile.CoordBottom += sCoY

                                    DummyFlag = RenderImageObject(oXpd, i_img, s2SttLft + CurrentProfile.CoordLeft, s2SttTop + CurrentProfile.CoordTop _
                                                  , Math.Abs(CurrentProfile.CoordRight - CurrentProfile.CoordLeft), Math.Abs(CurrentProfile.CoordBottom - CurrentProfile.CoordTop), True)
                                End If
                            End If
                        End If
                        ' The image is disposed after drawing whether or not it was used.
                        If Not i_img Is Nothing Then i_img.Dispose()
                    End If

                Case "郵便バーコード"
                    ' 郵便バーコード確認
                    If Features.BarcodePrint = True Then
                        ' An empty result means there is nothing to encode, and no image is made.
                        qPctZip = qZzp_PostBcd(qAasA)
                        If qPctZip.TrimEnd <> "" Then
                            i_img = Nothing
                            ' Always the fixed postal barcode type.
                            i_img = oZzp_PrfBcdPImg(qPctZip)

                            If Not i_img Is Nothing Then

                                If bXta_PrfGet(qKbn) = True Then
                                    If ParseBoolText(CurrentProfile.Data) = True Then
                                        ' The rectangle is shifted by the label offset like the
                                        ' other fields.
                                        CurrentProfile.CoordLeft += sCoX
                                        CurrentProfile.CoordTop += sCoY
                                        CurrentProfile.CoordRight += sCoX
                                        CurrentProfile.CoordBottom += sCoY

                                        DummyFlag = RenderImageObject(oXpd, i_img, s2SttLft + CurrentProfile.CoordLeft, s2SttTop + CurrentProfile.CoordTop _
                                         , Math.Abs(CurrentProfile.CoordRight - CurrentProfile.CoordLeft), Math.Abs(CurrentProfile.CoordBottom - CurrentProfile.CoordTop), True)
                                    End If
                                End If
                            End If

                            ' The image is disposed after drawing whether or not it was used.
                            If Not i_img Is Nothing Then i_img.Dispose()
                        End If
                    End If

                Case Else

                    ' 郵便番号枠を使う場合
                    If nX9 = HeaderState.nHedZip Then
                        ' When this is the configured postcode field and the "郵便番号" entry is true,
                        ' the postcode is split into boxes instead of printed as one string.
                        If bXta_PrfGet("郵便番号") = True Then bHagaki = ParseBoolText(CurrentProfile.Data)
                    End If

                    ' 郵便番号を枠に分けて表示
                    If bHagaki = True Then

                        ' The boxed postcode uses the coordinates of the front and back box
                        ' entries as they stand.
                        Call aZzp_PrfZipOut(oXpd, qKbn, qAasA(nX1))
                        ' Reset so the following fields print as normal text.
                        bHagaki = False
                    Else
                        ' The offset is added to the loaded entry, which aZzp_OutTxt reads just
                        ' below.
                        If bXta_PrfGet(qKbn) = True Then
                            ' X/Y座標にタック位置を付加する。
                            CurrentProfile.CoordLeft += sCoX
                            CurrentProfile.CoordTop += sCoY
                            CurrentProfile.CoordRight += sCoX
                            CurrentProfile.CoordBottom += sCoY
                        End If

                        ' 項目が行の指定なのか、その他なのかを判別
                        Select Case qKbn
                            Case "行"
                                ' The row field prints the data row number in brackets.
                                Call aZzp_OutTxt(oXpd, True, 0, bSizNmb, CurrentProfile.ShowOnFirstPage, "【 " & nAasRow.ToString & " 】")

                            Case Else           ' 行以外は中身を書き込み
                                ' Other fields print their column value; numbers are right-aligned
                                ' at the entry's right coordinate.
                                Call aZzp_OutTxt(oXpd, True, 0, bSizNmb, CurrentProfile.ShowOnFirstPage, qAasA(nX1))
                        End Select
                    End If
            End Select

        Next nX9
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : prf
    '       Desc    : 切手枠（葉書）
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfStamp(ByRef oXpd As C1PrintDocument)
        ' Fixed postcard decoration: an 18 × 22 mm stamp frame at 11 mm, 11 mm, with text inside
        ' and under it, and a heading line above. It is drawn at page coordinates, without the
        ' start offset.
        Dim sX As Single = 22       ' 22mm

        Dim sC1 As Single = 11      ' 11mm
        Dim sC2 As Single = 11      ' 11mm
        Dim sC3 As Single = 18      ' 18mm
        Dim sCP As Single = 44      ' 文字ｶｰｿﾙ
        Dim sCP2 As Single = 6      ' 文字ｶｰｿﾙ調整

        ' 郵便切手風枠
        If bXta_PrfGet("郵便切手等") = True Then
            ' An entry present but set to false skips the decoration; a missing entry still draws
            ' it.
            If ParseBoolText(CurrentProfile.Data) = True Then
            Else
                Exit Sub
            End If
        End If

        DummyFlag = RenderBox(oXpd, sC1, sC2, sC3, sX, RGB(&H80, &HC0, &H80), RGB(&HE0, &HFF, &HE0), 1)
        ' Labels inside and below the frame are placed relative to the frame corner.
        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sC1 + 4, sC2 + 8, -1, "葉書", "ＭＳ Ｐゴシック", 14, RGB(0, &HC0, 0), False, False, False)
        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sC1 + 3, sC2 + sX + 1, -1, "日本郵便", "ＭＳ Ｐゴシック", 9, RGB(0, &HC0, 0), False, False, False)
        ' The heading sits at a fixed position near the top.
        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sCP, sCP2, -1, "郵   便   は   が   き", "ＭＳ Ｐゴシック", 10, RGB(&HF0, 0, 0), False, False, False)
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : prf
    '       Desc    : タック枠
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfTak(ByRef oXpd As C1PrintDocument, _
                       ByVal nTakXS As Integer, _
                       ByVal nTakYS As Integer, _
                       ByVal sTakHei As Single, _
                       ByVal sTakWid As Single, _
                       ByVal sGapX As Single, _
                       ByVal sGapY As Single, _
                       ByVal nColTak As Integer, _
                       ByVal nRowTak As Integer)

        ' The frame color stays 0 when the "タック枠" entry is missing, and the frame is still drawn;
        ' a present entry set to false skips it.
        Dim nFrm As Integer = 0
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim sX As Single = 0
        Dim sY As Single = 0

        ' 枠の印刷有無（無い場合終了）
        If bXta_PrfGet("タック枠") = True Then
            If ParseBoolText(CurrentProfile.Data) = False Then
                Exit Sub
            End If
            ' The frame color comes from the entry.
            nFrm = ParseRgbColor(CurrentProfile.ColorCode)
        End If

        ' タック位置のX座標
        sX = s2SttLft
        ' Steps right one label width plus gap per column before this one, starting at the page
        ' origin.
        For nCol = 1 To nTakXS
            If nColTak = nCol Then Exit For
            sX += (sTakWid + sGapX)
        Next nCol

        ' タック位置のY座標
        sY = s2SttTop
        ' Steps down one label height plus gap per row before this one.
        For nRow = 1 To nTakYS
            If nRowTak = nRow Then Exit For
            sY += (sTakHei + sGapY)
        Next nRow

        ' 外枠のBox
        Call RenderBox(oXpd, sX, sY, sTakWid, sTakHei, nFrm, -1, 0.5)
    End Sub

    '------------------------------------------------------------------------------------
    '   Procedure   : prf
    '       Desc    : 郵便番号枠
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfZipFra(ByRef oXpd As C1PrintDocument)

        ' Draws the three-digit and four-digit postcode boxes inside the rectangles of their two
        ' entries. The boxes are separated by a 0.9 gap and drawn at the entries' coordinates
        ' without the page origin.
        Dim nFrm As Integer = 0
        Dim sY As Single = 0
        Dim sX As Single = 0
        Dim sBot As Single = 0
        Dim [sTop] As Single = 0
        Dim nSiz As Single = 0
        Dim sWid As Single = 0
        Dim sHei As Single = 0
        Dim sTab As Single = 0
        Dim sGap As Single = 0.9


        ' 郵便番号前３桁枠
        If bXta_PrfGet("郵便番号前３桁枠") = True Then
            ' A front-box entry set to false ends the method, so the back boxes are not drawn
            ' either.
            If ParseBoolText(CurrentProfile.Data) = False Then Exit Sub

            ' sBot is filled from CoordRight and sTop from CoordBottom; their difference from the
            ' left and top gives width and height.
            sX = CurrentProfile.CoordLeft
            sY = CurrentProfile.CoordTop
            sBot = CurrentProfile.CoordRight
            [sTop] = CurrentProfile.CoordBottom
            nSiz = CurrentProfile.Size
            nFrm = ParseRgbColor(CurrentProfile.ColorCode)

            sWid = sBot - sX
            ' Two gaps are taken from the width before dividing by 3. A width of 30 gives (30 -
            ' 1.8) / 3 = 9.4 per box, with boxes at x, x + 10.3 and x + 20.6.
            sWid = (sWid - sGap * 2) / 3

            sHei = [sTop] - sY
            sTab = sX
            ' Each box is drawn with the entry's Size as line width and its color as line color,
            ' with no fill.
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
            sTab += sWid + sGap
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
            sTab += sWid + sGap
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
        End If

        ' 郵便番号後４桁枠
        If bXta_PrfGet("郵便番号後４桁枠") = True Then
            ' The back boxes use their own entry's rectangle, line width and color.
            sX = CurrentProfile.CoordLeft
            sY = CurrentProfile.CoordTop
            sBot = CurrentProfile.CoordRight
            [sTop] = CurrentProfile.CoordBottom
            nSiz = CurrentProfile.Size
            nFrm = ParseRgbColor(CurrentProfile.ColorCode)

            sWid = sBot - sX
            ' Three gaps are taken from the width before dividing by 4.
            sWid = (sWid - sGap * 3) / 4

            sHei = [sTop] - sY
            sTab = sX
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
            sTab += sWid + sGap
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
            sTab += sWid + sGap
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
            sTab += sWid + sGap
            DummyFlag = RenderBox(oXpd, sTab, sY, sWid, sHei, nFrm, -1, nSiz)
        End If

    End Sub

    '------------------------------------------------------------------------------------
    ' Procedure : 郵便番号を枠に分けて印刷
    '------------------------------------------------------------------------------------
    Private Sub aZzp_PrfZipOut(ByRef oXpd As C1PrintDocument, ByVal qHed As String, ByVal qZip As String)

        '
        '-----------------------------------作業用
        '
        Dim sCoX As Single = 0              ' X軸（左）
        ' Writes a postcode into the two box rectangles, one digit per cell. It keeps up to 7
        ' half- or full-width digits from the text and skips everything else, so "123-4567"
        ' becomes 1, 2, 3, 4, 5, 6, 7.
        Dim sCoY As Single = 0              ' Y軸（上）
        Dim sCoR As Single = 0              ' 右
        Dim sCoB As Single = 0              ' 下
        Dim sZipWid As Single = 0           ' １桁の枠幅
        Dim sZipHei As Single = 0           ' 枠高
        ' The text size falls back to 10 when the field entry gives 0 or less.
        Dim sSiz As Single = 0              ' 文字サイズ
        Dim nColCur As Integer = 0          ' 文字色
        Dim qFrmFnt As String = ""          ' フォント名

        Dim bFnt_B As Boolean = False
        Dim bFnt_U As Boolean = False
        Dim bFnt_I As Boolean = False

        Dim qNxt As String = ""
        Dim qPctZip As String = ""          ' 列幅
        ' Cell texts for one table row, tab-separated, each centered.
        Dim qPctZip2 As String = ""         ' 郵便番号

        ' 郵便番号（１桁ずつ）
        Dim qPstDat() As String

        Dim nZipCnt As Integer = 0
        Dim nX1 As Integer = 0

        ' Slots 1 to 7 hold the digits; unfilled slots print as empty cells.
        ReDim qPstDat(8)
        For nX1 = 1 To Len(qZip)

            qNxt = q_StrMid(qZip, nX1, 1, 0)

            ' Only digit characters fall through; Continue For skips any other character without
            ' counting it.
            Select Case qNxt
                Case "1", "2"
                Case "3", "4", "5"
                Case "6", "7", "8"
                Case "9", "0"
                Case "１", "２", "３", "４", "５"
                Case "６", "７", "８", "９", "０"
                ' 郵便番号として利用する文字でない場合は、配列に入れない
                Case Else : Continue For
            End Select

            ' Only digits are counted.
            nZipCnt += 1

            ' ７桁を超えたら終了
            If nZipCnt > 7 Then Exit For
            ' The digit is kept in its original half- or full-width form.
            qPstDat(nZipCnt) = qNxt
        Next nX1

        ' フォント等をセット
        If bXta_PrfGet(qHed) = True Then

            ' The text style comes from the field's own entry, such as "文字３", with q2FntNme as
            ' fallback.
            If CurrentProfile.FontName <> "" Then
                qFrmFnt = CurrentProfile.FontName
            Else
                qFrmFnt = q2FntNme
            End If

            ' 文字サイズ
            If CurrentProfile.FontSize > 0 Then
                sSiz = CurrentProfile.FontSize
            Else
                sSiz = 10
            End If

            ' 文字色
            nColCur = ParseRgbColor(CurrentProfile.ColorCode)
            bFnt_B = CurrentProfile.FontBold
            bFnt_U = CurrentProfile.FontUnderline
            bFnt_I = CurrentProfile.FontItalic
        End If

        ' 前半３桁
        If bXta_PrfGet("郵便番号前３桁枠") = True Then
            sCoX = CurrentProfile.CoordLeft
            sCoY = CurrentProfile.CoordTop
            sCoR = CurrentProfile.CoordRight
            sCoB = CurrentProfile.CoordBottom

            ' Cells divide the rectangle evenly with no gaps, unlike the frames drawn by
            ' aZzp_PrfZipFra.
            sZipWid = sCoR - sCoX
            sZipWid = sZipWid / 3

            sZipHei = sCoB - sCoY

            qPctZip = sZipWid.ToString
            ' Digits 1 to 3 go into the front cells.
            qPctZip2 = "5:" & qPstDat(1)

            For nX1 = 2 To 3
                qPctZip &= vbTab & sZipWid.ToString
                qPctZip2 &= vbTab & "5:" & qPstDat(nX1)
            Next

            ' White grid lines of width 0 and no background, so only the digits show over the
            ' frames.
            DummyFlag = bXpv_TblFraTxt(oXpd, 3, 1, sCoX, sCoY _
                                , sZipHei _
                                , qPctZip _
                                , qPctZip2 _
                                , qFrmFnt, sSiz, nColCur, bFnt_B, bFnt_U, bFnt_I, -1, RGB(&HFF, &HFF, &HFF), 0)
        End If

        ' 後半４桁
        If bXta_PrfGet("郵便番号後４桁枠") = True Then
            sCoX = CurrentProfile.CoordLeft
            sCoY = CurrentProfile.CoordTop
            sCoR = CurrentProfile.CoordRight
            sCoB = CurrentProfile.CoordBottom

            sZipWid = sCoR - sCoX
            sZipWid = sZipWid / 4

            sZipHei = sCoB - sCoY

            qPctZip = sZipWid.ToString
            ' Digits 4 to 7 go into the back cells.
            qPctZip2 = "5:" & qPstDat(4)

            For nX1 = 5 To 7
                qPctZip &= vbTab & sZipWid.ToString
                qPctZip2 &= vbTab & "5:" & qPstDat(nX1)
            Next

            ' Four cells in one row over the back rectangle.
            DummyFlag = bXpv_TblFraTxt(oXpd, 4, 1, sCoX, sCoY _
                                , sZipHei _
                                , qPctZip _
                                , qPctZip2 _
                                , qFrmFnt, sSiz, nColCur, bFnt_B, bFnt_U, bFnt_I, -1, RGB(&HFF, &HFF, &HFF), 0)
        End If

    End Sub

    '------------------------------------------------------------------------------------
    ' 試験用帳票(A4)
    '------------------------------------------------------------------------------------
    Private Sub aZzp_zCst17(ByRef oXpv As C1PrintPreviewControl, ByRef oXpd As C1PrintDocument)

        ' Prints a fixed test form, one page per data row, on a custom 230 × 131 landscape page.
        ' Fonts and positions are fixed; FlowKind 171 and 172 select two layouts.
        Dim nRow As Integer = 0     ' 行数
        Dim qFormSiz As String = ""
        Dim qZipMrk As String = ""
        Dim qSir As String = ""
        Dim sX As Single = 0
        Dim sY As Single = 0


        ' フォーム用紙サイズ
        qFormSiz = "Ａ４縦"

        ' 印刷領域
        Call aXpv_Margin(oXpv, sX, sY)
        ' The margin values are fetched and then replaced by 0, so only the AppData offsets move
        ' the form.
        sX = 0
        sY = 0

        ' 帳票のタイプ別に座標をセット
        With Settings
            ' 171 uses the n1T17L/n1T17T offsets, 172 the n1Y17L/n1Y17T offsets.
            Select Case .FlowKind
                Case 171    ' 試験用A4用紙（横）
                    sX = sX + AppData.n1T17L
                    sY = sY + AppData.n1T17T
                Case 172    ' 試験用A4用紙（縦）
                    sX = sX + AppData.n1Y17L
                    sY = sY + AppData.n1Y17T
            End Select
        End With

        ' コントロールを初期化
        Call InitializeDocument(oXpd, False, LocalWork.bChkPaper, qFormSiz)

        ' 用紙を横にする
        Dim ps As C1.C1Preview.C1PageSettings = oXpd.PageLayout.PageSettings
        ' The page settings are overridden after InitializeDocument and before StartDoc, so the
        ' custom size applies to every page.
        ps.Landscape = True
        ps.PaperKind = System.Drawing.Printing.PaperKind.Custom
        ps.Width = 230
        ps.Height = 131

        With oXpd
            ' Drawing begins; the paper size is read right after.
            .StartDoc()
            Call aZzp_PprSiz(oXpd)

            ' Every row from StartRow to nEnd gets its own page.
            For nRow = Settings.StartRow To Settings.nEnd
                Dim sMgnL As Single = 0
                Dim sMgnT As Single = 0

                Select Case Settings.FlowKind
                    Case 171
                        ' Rows after the first are shifted 6 left and 9 down.
                        Select Case nRow
                            Case Settings.StartRow
                            Case Else
                                sMgnL = -6
                                sMgnT = 9
                        End Select

                        ' 郵便番号
                        qZipMrk = AppData.q1AasA(4, nRow)
                        ' Columns 4 and 10 are shown as first three and last four characters,
                        ' widened and joined by a space.
                        qZipMrk = StrConv(q_StrLft(qZipMrk, 3, 0), VbStrConv.Wide) & " " & StrConv(q_StrRit(qZipMrk, 4, 0), VbStrConv.Wide)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 8 + sMgnL, sY + 10 + sMgnT, -1, qZipMrk, "ＭＳ ゴシック", 23, 0, True, False, False)

                        ' 住所
                        qSir = StrConv(AppData.q1AasA(5, nRow), VbStrConv.Wide)
                        ' The address text is widened before printing.
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 10 + sMgnL, sY + 25 + sMgnT, -1, qSir, "ＭＳ ゴシック", 14, 0, True, False, False)

                        ' 電話
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 38 + sMgnT, -1, AppData.q1AasA(6, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' FAX
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 48 + sMgnT, -1, AppData.q1AasA(7, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' 携帯
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 58 + sMgnT, -1, AppData.q1AasA(8, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' 名称
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 70 + sMgnT, -1, AppData.q1AasA(3, nRow), "ＭＳ Ｐゴシック", 13, 0, True, False, False)

                        ' 郵便番号（下）
                        qZipMrk = AppData.q1AasA(10, nRow)
                        qZipMrk = StrConv(q_StrLft(qZipMrk, 3, 0), VbStrConv.Wide) & " " & StrConv(q_StrRit(qZipMrk, 4, 0), VbStrConv.Wide)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 81 + sMgnT, -1, qZipMrk, "ＭＳ ゴシック", 23, 0, True, False, False)

                        ' 住所
                        qSir = StrConv(AppData.q1AasA(11, nRow), VbStrConv.Wide)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 7 + sMgnL, sY + 92 + sMgnT, -1, qSir, "ＭＳ ゴシック", 14, 0, True, False, False)

                        ' 電話
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 104 + sMgnT, -1, AppData.q1AasA(12, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        ' FAX
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 110 + sMgnT, -1, AppData.q1AasA(13, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        ' 携帯
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 6 + sMgnL, sY + 116 + sMgnT, -1, AppData.q1AasA(9, nRow), "ＭＳ Ｐゴシック", 13, 0, True, False, False)
                    Case 172
                        ' 郵便番号（上）
                        qZipMrk = AppData.q1AasA(4, nRow)
                        ' The 172 layout joins the top postcode parts with a dash instead of a
                        ' space.
                        qZipMrk = StrConv(q_StrLft(qZipMrk, 3, 0), VbStrConv.Wide) & "−" & StrConv(q_StrRit(qZipMrk, 4, 0), VbStrConv.Wide)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 5, sY + 0, -1, qZipMrk, "ＭＳ ゴシック", 22, 0, True, False, False)

                        ' 住所(上)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 11, -1, AppData.q1AasA(6, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 19, -1, AppData.q1AasA(7, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 27, -1, AppData.q1AasA(8, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 37, -1, AppData.q1AasA(3, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' 名称(上)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 10, sY + 45, -1, AppData.q1AasA(5, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' 郵便番号（下）
                        qZipMrk = AppData.q1AasA(10, nRow)
                        qZipMrk = StrConv(q_StrLft(qZipMrk, 3, 0), VbStrConv.Wide) & " " & StrConv(q_StrRit(qZipMrk, 4, 0), VbStrConv.Wide)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 5, sY + 52, -1, qZipMrk, "ＭＳ ゴシック", 22, 0, True, False, False)

                        ' 住所(下)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 63, -1, AppData.q1AasA(12, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 71, -1, AppData.q1AasA(13, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 0, sY + 81, -1, AppData.q1AasA(9, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)

                        ' 名称(下)
                        DummyFlag = DocumentRenderHelpers.RenderText(oXpd, False, sX + 10, sY + 89, -1, AppData.q1AasA(11, nRow), "ＭＳ Ｐゴシック", 12, 0, True, False, False)
                End Select
                ' NewPage follows every row, including the last one.
                .NewPage()      ' 改ページ
            Next nRow
            .EndDoc()
        End With

    End Sub

    '------------------------------------------------------------------------------------
    ' 表形式テキスト出力
    '------------------------------------------------------------------------------------
    Private Function bZzp_TblFraTxt(ByRef oXpd As C1PrintDocument _
                                    , ByVal bClrBak1 As Boolean _
                                    , ByVal nColS As Integer _
                                    , ByVal nRowS As Integer _
                                    , ByVal sX As Single _
                                    , ByVal sY As Single _
                                    , ByVal sHei As Single _
                                    , ByVal qClpCol As String _
                                    , ByVal qClpTxt As String _
                                    , Optional ByVal qFntNme As String = "ＭＳ Ｐゴシック" _
                                    , Optional ByVal sFntSiz As Single = 10 _
                                    , Optional ByVal nFntClr As Integer = 0 _
                                    , Optional ByVal bFntB As Boolean = False _
                                    , Optional ByVal bFntU As Boolean = False _
                                    , Optional ByVal bFntI As Boolean = False _
                                    , Optional ByVal nClrBak As Integer = -1 _
                                    , Optional ByVal nLinClr As Integer = 0 _
                                    , Optional ByVal sLinWid As Single = 0.5 _
                                    , Optional ByRef sRetWid As Single = 0 _
                                    , Optional ByRef nRetErr As Integer = 0 _
                                    , Optional ByRef qRetErr As String = "") As Boolean

        ' Builds a table of nRowS × nColS cells and draws it at sX, sY. Widths come from qClpCol
        ' and cell text from qClpTxt, rows split by CRLF and cells by tab, each cell "n:text" with
        ' n choosing the alignment. It returns False and fills nRetErr and qRetErr when an
        ' exception occurs.
        Dim bErrNon As Boolean = True   ' 未エラー
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim nRowLp As Integer = 0
        Dim nCnt As Integer = 0
        Dim nNum As Integer = 0
        Dim qTS As String = ""

        ' 表のインスタンス化
        If nColS < 1 Then nColS = 1
        If nRowS < 1 Then nRowS = 1
        Dim oTbl As New RenderTable(nRowS, nColS)

        ' 関連インスタンス変数
        Dim oBrsClr As System.Drawing.Color = Nothing
        Dim oFntClr As System.Drawing.Color = Nothing
        Dim oLinClr As System.Drawing.Color = Nothing
        Dim oFntOTP As System.Drawing.FontStyle = Nothing

        ' 背景色を作らない場合
        If nClrBak = -1 Then
            ' -1 means a transparent background; any other value is an OLE color.
            oBrsClr = System.Drawing.Color.Transparent
        Else
            oBrsClr = System.Drawing.ColorTranslator.FromOle(nClrBak)
        End If

        ' 線の色を作る
        oLinClr = System.Drawing.ColorTranslator.FromOle(nLinClr)

        ' 文字の色を作る
        oFntClr = System.Drawing.ColorTranslator.FromOle(nFntClr)

        ' 文字のスタイル
        If bFntB = True Then oFntOTP = System.Drawing.FontStyle.Bold
        ' Style flags are combined, so bold and italic together give both.
        If bFntU = True Then oFntOTP = oFntOTP Or System.Drawing.FontStyle.Underline
        If bFntI = True Then oFntOTP = oFntOTP Or System.Drawing.FontStyle.Italic

        Try
            ' The coordinates are passed to RenderDirect as text; qYC holds the X value and qXC
            ' the Y value.
            Dim qYC As String = CStr(sX)
            Dim qXC As String = CStr(sY)
            ' The grid line width is also passed as text to LineDef.
            Dim qHei As String = CStr(sLinWid)

            ' ■　幅設定
            Dim qCS(0) As String
            Dim sWid As Single = 0
            Dim sTmp As Single = 0  ' 幅計算用テンポラリ
            With oTbl
                ' Widths are split into a 1-based array; widths beyond nColS are ignored.
                Call a_ClpAryCol(qClpCol, nCol, qCS)
                If nCol > nColS Then nCol = nColS
                For nCnt = 1 To nCol
                    Try
                        sTmp = ParseFloatOrZero(qCS(nCnt))
                        ' A width that cannot be set becomes 0. The sum becomes the table width,
                        ' so "20", "35", "35" gives 90.
                        .Cols(nCnt - 1).Width = sTmp
                        sWid += sTmp
                    Catch exWid As Exception
                        .Cols(nCnt - 1).Width = 0
                    End Try
                Next nCnt

                .Width = sWid
                .Height = sHei
                ' The total width is returned so callers can size outer boxes to the table.
                sRetWid = sWid

                With .Style
                    .BackColor = oBrsClr
                    ' A negative line width leaves the table without grid lines.
                    If sLinWid >= 0 Then
                        .GridLines.All = New LineDef(qHei, oLinClr)
                    End If
                End With

                ' ■　行処理
                Dim qCL(0) As String
                ' Rows beyond nRowS are dropped; missing rows leave empty cells.
                Call a_ClpAryRow(qClpTxt, nRow, qCL)
                If nRow > nRowS Then nRow = nRowS
                For nRowLp = 1 To nRow

                    ReDim qCS(0)
                    ' Cells beyond nColS in a row are dropped.
                    Call a_ClpAryCol(qCL(nRowLp), nCol, qCS)
                    If nCol > nColS Then nCol = nColS
                    For nCnt = 1 To nCol

                        Dim oTblTxt As New C1.C1Preview.RenderText(oXpd)
                        ' 対象テキスト・タイプ
                        qTS = qCS(nCnt)
                        Try
                            ' The first character picks the alignment; an exception falls back to
                            ' 1, top left.
                            nNum = n_Cchg(q_StrLft(qTS, 1, 0))
                        Catch exNum As Exception
                            nNum = 1
                        End Try
                        Try
                            ' The text starts at the third character, after the "n:" prefix, so
                            ' "6:1,200" prints "1,200".
                            oTblTxt.Text = q_StrMid(qTS, 3, qTS.Length, 0)
                        Catch exTxt As Exception
                            oTblTxt.Text = ""
                        End Try

                        With oTblTxt.Style
                            ' Code 5 and unknown codes fall to Case Else and are centered both
                            ' ways.
                            Select Case nNum
                                Case 1 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Top             '・"1:"  => 左上
                                Case 2 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Top           '・"2:"  => 中央上
                                Case 3 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Top            '・"3:"  => 右上
                                Case 4 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Center          '・"4:"  => 左（縦中央）
                                Case 6 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Center         '・"6:"  => 右（縦中央）
                                Case 7 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Bottom          '・"7:"  => 左下
                                Case 8 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Bottom        '・"8:"  => 中央下
                                Case 9 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Bottom         '・"9:"  => 右下
                                Case Else : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Center     '・初期値=中央
                            End Select

                            With .Padding
                                ' One unit of padding on each side keeps the text off the grid
                                ' lines.
                                .Left = 1 : .Right = 1
                            End With
                            .TextColor = oFntClr : .Font = New System.Drawing.Font(qFntNme, sFntSiz, oFntOTP)
                            ' With bClrBak1 the first column gets the silver fill and the others
                            ' the table background.
                            If bClrBak1 = True Then
                                Select Case nCnt
                                    Case 1
                                        .BackColor = z2ClrBak1
                                    Case Else
                                        .BackColor = oBrsClr
                                End Select
                            Else
                                .BackColor = oBrsClr
                            End If
                        End With
                        ' Cells are zero-based while the split arrays are 1-based.
                        .Cells(nRowLp - 1, nCnt - 1).RenderObject = oTblTxt
                    Next nCnt
                Next nRowLp
            End With

            ' ■　表の印字
            oXpd.RenderDirect(qYC, qXC, oTbl)

        Catch ex As Exception
            ' The VB error object supplies the number and description of the caught exception.
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            bErrNon = False
        End Try
        Return bErrNon

    End Function

    '------------------------------------------------------------------------------------
    ' イチラン用項目位置（列のページ分割）
    '------------------------------------------------------------------------------------

    Private Function nZzp_ItiXPgeS(ByRef bRetColExiA() As Boolean _
                                    , ByRef nRetXSttA() As Integer _
                                    , ByRef nRetXPgeA() As Integer _
                                    , ByRef qRetClpColA() As String _
                                    , ByRef qRetClpHedA() As String) As Integer

        ' Splits the visible columns of the list grid into column pages that fit the paper width.
        ' All widths are compared in pixels at AppData.s1DpiX, and each page starts with the
        ' row-header column. For each page it fills the first column index, the cell count
        ' including the row header, the width list and the header text, and it returns the number
        ' of pages.
        Dim nIdx As Integer = 0
        Dim nCnt As Integer = 0             ' 列数（ページ内）
        Dim nColS As Integer = 0            ' 表示列数
        Dim nStt(87) As Integer             ' 表示列の列番号
        Dim nWidA(87) As Integer            ' 表示列の幅（pixel)
        Dim qCapA(87) As String             ' 表示列の見出し
        Dim nNxtWid As Integer = 0          ' 列幅
        Dim nNxtWidSum As Integer = 0       ' 使用した幅
        Dim nXPge As Integer = 0            ' X座標ページ数
        Dim nX As Integer = 0

        Dim qClpCol As String = ""          ' 列
        Dim qClpHed As String = ""          ' 見出し
        Dim sNxtXW As Single = 0            ' 次の列幅（mm)

        Dim nMax As Integer = 0             ' 用紙幅（pixel)
        Dim nSttL As Integer = 0            ' 開始座標（pixel)
        Dim sTitW As Single = 0             ' タイトル幅（mm)
        Dim nTitW As Integer = 0            ' タイトル幅（pixel)

        '
        ' 初期化
        '
        ' ●Ｘ座標のページ分割計算
        nMax = n_Cchg(s_FromMmToPix(AppData.s1DpiX, s2PprWid).ToString)
        ' Paper width and start offset are converted to pixels so they can be compared with the
        ' grid's pixel column widths.
        nSttL = n_Cchg(s_FromMmToPix(AppData.s1DpiX, s2SttLft).ToString)


        ' Hidden grid columns are marked absent and visible ones collected with their width and
        ' caption in display order.
        With DialogLauncher.ListWindow.GridSheet

            ' タイトル（行ヘッダー）の幅
            nTitW = .RowHeaders.GetColumn(0).Width
            ' The row-header width starts every column page, in millimetres, as the first width.
            sTitW = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nTitW.ToString))

            For nIdx = 1 To 86
                ' Every column starts as present and is cleared only if hidden.
                bRetColExiA(nIdx) = True

                If .Columns(nIdx - 1).Hidden = True Then
                    bRetColExiA(nIdx) = False   ' 列非表示の場合
                Else
                    ' 表示の場合
                    nCnt += 1
                    ' nStt maps the n-th visible column back to its grid column index.
                    nStt(nCnt) = nIdx
                    nWidA(nCnt) = .Columns(nIdx - 1).Width
                    qCapA(nCnt) = .ColumnHeaders(nIdx - 1).Caption
                End If

            Next nIdx
        End With

        ' 先頭列
        nRetXSttA(1) = nStt(1)

        ' nCnt is reused as the count of columns on the page being built.
        nColS = nCnt
        nCnt = 0
        ' Example: paper 800, start 40, row header 60, three columns of 300. The first two fit
        ' with 700 used, but the third would reach 1000, so page 1 closes with 2 columns. nX is
        ' stepped back, and the third column starts page 2. The cell counts become 3 and 2.
        For nX = 1 To nColS

            ' 幅の調節
            nNxtWid = nWidA(nX)
            ' A column wider than the space after the start and row header is capped, so it can
            ' fit a page on its own.
            If nNxtWid > nMax - (nSttL + nTitW) Then nNxtWid = nMax - (nSttL + nTitW)
            sNxtXW = s_FromPixToMm(AppData.s1DpiX, ParseFloatOrZero(nNxtWid.ToString))

            ' 書き込み可能かチェック
            If nSttL + nTitW + nNxtWidSum + nNxtWid >= nMax Then
                ' 改ページ時の処理
                nXPge = nXPge + 1
                ' A page with no columns yet takes the capped column alone, so the split always
                ' moves forward.
                If nCnt = 0 Then
                    ' １列も入らない場合はその列だけで１ページとする
                    nCnt = 1
                    qClpCol &= vbTab & sNxtXW.ToString
                    qClpHed &= vbTab & "5:" & qCapA(nX)
                Else
                    ' 次のページで再処理する
                    nX = nX - 1
                End If

                ' 該当ページでの項目数をセット
                nRetXPgeA(nXPge) = 1 + nCnt
                ' The cell count is 1 + columns because the row header is the first cell.
                qRetClpColA(nXPge) = sTitW.ToString & qClpCol
                ' The header row starts with an empty centered cell above the row numbers.
                qRetClpHedA(nXPge) = "5:" & qClpHed

                nCnt = 0
                nNxtWidSum = 0
                qClpCol = ""
                qClpHed = ""
                ' The next page starts at the column just retried or just after the one placed.
                If nX < nColS Then nRetXSttA(nXPge + 1) = nStt(nX + 1)
            Else

                ' The column fits, so it is added to the current page.
                nCnt = nCnt + 1
                nNxtWidSum = nNxtWidSum + nNxtWid

                qClpCol &= vbTab & sNxtXW.ToString
                qClpHed &= vbTab & "5:" & qCapA(nX)

                ' The last visible column always closes the final page.
                If nX = nColS Then
                    ' 最終ページ
                    nXPge = nXPge + 1
                    nRetXPgeA(nXPge) = 1 + nCnt
                    qRetClpColA(nXPge) = sTitW.ToString & qClpCol
                    qRetClpHedA(nXPge) = "5:" & qClpHed
                End If
            End If
        Next nX

        ' 0 when no column is visible.
        Return nXPge
    End Function

    '**************************************************************************************************
    ' ■□■ Function (Private) ■□■
    '**************************************************************************************************

    '------------------------------------------------------------------------------------
    ' Procedure : 一般バーコード作成
    '------------------------------------------------------------------------------------
    Private Function oZzp_PrfBcdGImg(ByVal qDat As String) As System.Drawing.Image

        ' Builds a barcode image of the type selected by LocalWork.BcdComboIndex; index 0 or a
        ' value above 8 returns Nothing without building anything.
        Dim oRet As System.Drawing.Image = Nothing
        Dim oBcd As New GrapeCity.Win.ElTabelleSheet.Editors.BarCodeEditor

        Select Case LocalWork.BcdComboIndex
            Case 1
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.Code93Extended
            Case 2
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.Code128C
            Case 3
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.Code39
            Case 4
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.Code93
            Case 5
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.EAN8
            Case 6
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.EAN13
            Case 7
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.Interleaved2of5
            Case 8
                oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.NW7
            Case Else : Return oRet

        End Select

        ' The editor stretches to the value, uses the saved check-digit setting and shows no
        ' caption text.
        oBcd.AutoStretch = True
        oBcd.CheckDigit = LocalSettings.BcdCdChecked
        oBcd.Message = False
        oBcd.Value = qDat

        Try
            ' A failure while creating the bitmap is swallowed and Nothing is returned.
            oRet = oBcd.CreateBitmap(192)
        Catch oErr As Exception
        End Try

        Return oRet

    End Function

    '------------------------------------------------------------------------------------
    ' Procedure : 郵便バーコード作成
    '------------------------------------------------------------------------------------
    Private Function oZzp_PrfBcdPImg(ByVal qDat As String) As System.Drawing.Image

        ' Same as the general barcode but always the postal type with check digit on.
        Dim oRet As System.Drawing.Image = Nothing
        Dim oBcd As New GrapeCity.Win.ElTabelleSheet.Editors.BarCodeEditor

        oBcd.Type = GrapeCity.Win.ElTabelleSheet.Editors.BarType.JapanesePostal
        oBcd.AutoStretch = True
        oBcd.CheckDigit = True
        oBcd.Message = False
        oBcd.Value = qDat

        Try
            ' A failure is swallowed and Nothing is returned.
            oRet = oBcd.CreateBitmap(192)
        Catch oErr As Exception
        End Try

        Return oRet

    End Function

    '------------------------------------------------------------------------------------
    ' Function  : 郵便バーコード作成用の文字列を作成
    '------------------------------------------------------------------------------------
    Private Function qZzp_PostBcd(ByVal qAasA() As String) As String

        ' Takes the postcode column and up to three address columns, each at 2 + configured index.
        ' An index of 0 leaves that part empty. The address parts are joined with single spaces
        ' before q_PostBcd builds the barcode text.
        Dim qRet As String = ""
        Dim qSir1 As String = ""
        Dim qSir2 As String = ""
        Dim qSir3 As String = ""
        Dim qWrk As String = ""
        Dim qPst As String = ""

        With DialogLauncher.EntryWindow
            If HeaderState.nHedZip > 0 Then qPst = qAasA(2 + HeaderState.nHedZip)
            If HeaderState.AddressColumn1 > 0 Then qSir1 = qAasA(2 + HeaderState.AddressColumn1)
            If HeaderState.AddressColumn2 > 0 Then qSir2 = qAasA(2 + HeaderState.AddressColumn2)
            If HeaderState.AddressColumn3 > 0 Then qSir3 = qAasA(2 + HeaderState.AddressColumn3)
            ' 住所１＋住所２＋住所３
            qWrk = qSir1 & " " & qSir2 & " " & qSir3

        End With

        ' An empty result tells the caller not to draw a postal barcode.
        qRet = q_PostBcd(qPst, qWrk)
        Return qRet

    End Function

    '------------------------------------------------------------------------------------
    ' Function : 用紙の取得
    '------------------------------------------------------------------------------------
    Private Function qZzp_Ppr() As String

        ' 用紙
        Dim qRet As String = ""

        ' 選択状態の確認
        If bXta_PrfGet("用紙") = True Then
            ' Code 3, unknown codes and a missing entry all give "Ａ４縦"; 11 and 12 give the
            ' postcard papers, which aZzp_Prf detects by their leading "葉書".
            Select Case n_Cchg(CurrentProfile.Data)
                Case 1 : qRet = "Ａ５縦"
                Case 2 : qRet = "Ａ５横"
                Case 4 : qRet = "Ａ４横"
                Case 5 : qRet = "Ａ３縦"
                Case 6 : qRet = "Ａ３横"
                Case 7 : qRet = "Ｂ５縦"
                Case 8 : qRet = "Ｂ５横"
                Case 9 : qRet = "Ｂ４縦"
                Case 10 : qRet = "Ｂ４横"
                Case 11 : qRet = "葉書縦"
                Case 12 : qRet = "葉書横"
                Case Else : qRet = "Ａ４縦"
            End Select
        End If
        ' Covers the case where the "用紙" entry is missing.
        If qRet = "" Then qRet = "Ａ４縦"
        Return qRet

    End Function

    '------------------------------------------------------------------------------------
    '       Desc    : フレームの線の太さを返す
    '------------------------------------------------------------------------------------
    Private Function sZzp_PenWid(ByVal qKnd As String) As Single

        ' Codes "1" to "7" give widths of 0.1 to 0.7. Code "4" and any other code give 0.4, so "5"
        ' returns 0.5 and "x" returns 0.4.
        Dim sRet As Single = 0.4

        Select Case qKnd
            Case "1" : sRet = 0.1
            Case "2" : sRet = 0.2
            Case "3" : sRet = 0.3
            Case "5" : sRet = 0.5
            Case "6" : sRet = 0.6
            Case "7" : sRet = 0.7
            Case Else : sRet = 0.4
        End Select
        Return sRet
    End Function
End Module
