''' <summary>
''' 基本入力（顧客ファイル1件）の画面。MainForm にドッキングされる MDI 子フォーム（DialogLauncher.EntryWindow）。
''' XtaAab1 は行 = 項目で、2列の1～36行が文字項目1～36、8列の1～12行が日付、13～24行が数値、25～36行が
''' チェック、9列の1～12行が年号、11列の1行が画像、12行が更新日、13・14行が年齢・年数。1・7列の見出しと
''' 3・10列のマークは FormatHeaders("aab") が書く。読込み・保存は DataLoader（"aax"）が行い、TxtObo1～3、
''' TxtXpd0～4、TxtBcd1、TxtMyn1 は覚書・拡張入力・バーコード・マイナンバーの内容を保存まで預かる。
''' </summary>
Public Class Aab1Form
    ''' <summary>
    ''' Starts False and becomes True on the grid's first GotFocus. Disposed reads it, so a form
    ''' opened and closed without the grid ever getting focus leaves the saved width string
    ''' untouched.
    ''' </summary>
    Dim b2Use As Boolean = False

    Private Sub Aab1Form_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' 一度でもフォーカスを受けたときだけ列幅を書き戻す（印刷の基本入力も同じ列幅を使う）
        If b2Use Then
            SheetHelper.aXta_ColFil(XtaAab1, 2, DataLoader.LocalSettings.ClipboardAabWidth)
        End If
    End Sub

    Private Sub Aab1Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' EventsEnabled is set back to True only after setup completes.
        AppUtilities.EventsEnabled = False

        ' The grid stays hidden until all settings and headers are applied.
        XtaAab1.Visible = False
        ' Sheet setup (operation mode 11, date cells, row colours, protection) runs while events
        ' are off and the grid is hidden. The saved widths, headers and starting cell are applied
        ' after it, onto the already initialised grid.
        Call aAab_Prp()
        ' 列幅未保存（初回）のときはレイアウトの列幅のまま
        If DataLoader.LocalSettings.ClipboardAabWidth <> "" Then
            ' Mode 1 applies the saved tab-separated width string to the columns. Disposed passes
            ' the same string with mode 2.
            SheetHelper.aXta_ColFil(XtaAab1, 1, DataLoader.LocalSettings.ClipboardAabWidth)
        End If
        SheetHelpers.FormatHeaders("aab")
        SheetHelpers.aZzc_KeyCelMve(1)
        XtaAab1.Visible = True

        AppUtilities.EventsEnabled = True
    End Sub

    Private Sub XtaAab1_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles XtaAab1.CellDoubleClick
        Dim bImg As Boolean = False

        ' 画像セル（11列1行）：画像ファイルがあれば拡大表示
        If e.Position.Column + 1 = 11 AndAlso e.Position.Row + 1 = 1 Then
            ' bImg is read back as the result of this call. The viewer command "imm1" runs only
            ' when it comes back True, so double-clicking the image cell of a record without an
            ' image file does nothing.
            SheetHelpers.BuildImageFileName(0, SheetHelpers.GetCurrentId(), ".png", bImg)
            If bImg = True Then
                DialogLauncher.RunCommand("imm1", "")
            End If
        End If
    End Sub

    Private Sub XtaAab1_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaAab1.CellNotify
        Dim b2Rpt As Boolean = False
        Dim b2Rev As Boolean = False

        SheetHelper.OnCellNotify(XtaAab1, e, 1, AppData.b1Chg, b2Rpt, b2Rev)
    End Sub

    Private Sub XtaAab1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaAab1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaAab1)
    End Sub

    Private Sub XtaAab1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaAab1.GotFocus
        SheetHelper.OnGotFocus(XtaAab1)
        ' This marks the grid as used, so Disposed writes the column layout back.
        b2Use = True
    End Sub

    Private Sub XtaAab1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaAab1.KeyDown
        Dim b2Rpt As Boolean = False
        Dim b2Rev As Boolean = False

        ' The 11 passed here matches the nOprMod = 11 (update mode) set in aAab_Prp.
        SheetHelper.aXta_KeyDwn(XtaAab1, e, 11, b2Rpt, b2Rev)
    End Sub

    Private Sub XtaAab1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaAab1.KeyPress
        SheetHelper.aXta_KeyPrs(e, AppData.b1Chg)
    End Sub

    Private Sub XtaAab1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaAab1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaAab1, e)
    End Sub

    Private Sub XtaAab1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaAab1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaAab1)
    End Sub

    Private Sub aAab_Prp()
        Dim nRow As Integer = 0

        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        ' All CurrentSettings values are assigned before InitializeSheet(XtaAab1). Keep new ones
        ' ahead of that call.
        SheetHelper.CurrentSettings.nOprMod = 11            ' 更新モード(Update)
        ' 8列に日付・数値・チェック、11列に画像と文字が混在するので、セル毎に部品の色を付ける
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True       ' 列幅変更可
        SheetHelper.CurrentSettings.nScrBar = 3             ' ｽｸﾛｰﾙﾊﾞｰ設定（縦横）
        SheetHelper.CurrentSettings.BorderStyleIndex = 2    ' セル枠線
        ' nColS・nRowS は -1 のまま（11列×36行はレイアウトのまま）

        SheetHelper.InitializeSheet(XtaAab1)    ' シート初期設定

        '日付（8列1～12行）
        For nRow = 1 To 12
            ' Only rows 1 to 12 of column 8 get date formatting. Rows 13 to 36 of the same column
            ' keep their layout formats for numbers and checks.
            SheetHelper.FormatDateCells(XtaAab1, 8, nRow, True, False, False)
        Next

        '行塗り分け
        SheetHelper.aXta_RowClr(XtaAab1, AppData.o1ClrEdt1, AppData.o1ClrEdt2)

        ' Protection and docking come last, after every cell format has been applied. Fill docking
        ' makes the grid take the whole child window.
        With XtaAab1
            ' 見出し・マーク・画像・更新日の列はレイアウトでロック済み。保護をかけて入力不可にする
            .Protect = True
            .Dock = DockStyle.Fill
        End With
    End Sub
End Class
