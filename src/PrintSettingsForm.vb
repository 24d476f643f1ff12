' Edits print settings across tabbed sheets: local options, up to twenty named print formats, a
' print list layout and print info, plus a selector sheet for picking a format slot and a small
' sheet holding the preview row range. Load hides the sheets and builds their layouts, Shown fills
' them from DataLoader and loads format slot 1, and saving copies everything back into DataLoader
' before two SaveData calls. Format slots live in two parallel arrays indexed by slot number, and
' FormatSheet shows one slot at a time. n2PrfCur records which slot must be written back before
' another is loaded or data is saved, and b2Chg, set by every edit path, drives the save prompt on
' close.
Imports GrapeCity.Win.ElTabelleSheet

Public Class PrintSettingsForm
  '
  ' 印刷
  '
  Private Const z2FrmTtl As String = "印刷値設定"
  '
  Private b2Chg As Boolean = False
  ''' <summary>
  ''' One-based column on the list, info and format sheets that holds a nine-digit colour code;
  ''' aPrs_ClrPaint reads it, and aPrs_TxtDrp sends its drop-down clicks to the colour dialog.
  ''' </summary>
  Private n2ColClr As Integer = 9
  ''' <summary>
  ''' One-based column holding a font name for the row; the font size sits in the next column
  ''' (n2ColFnt + 1 = 11), and drop-down clicks here open the font dialog.
  ''' </summary>
  Private n2ColFnt As Integer = 10
  ''' <summary>
  ''' Format slot currently shown in FormatSheet, from 1 to 20; 0 means no slot is loaded, so
  ''' aPrs_SelPrf and aPrs_SetDat skip writing the sheet back into the arrays.
  ''' </summary>
  Private n2PrfCur As Integer = 0
  ''' <summary>
  ''' Form-local copy buffer filled by the Copy button with the whole FormatSheet text; it lives
  ''' only as long as the form, and an empty or blank value makes Paste refuse.
  ''' </summary>
  Private q2CbClp As String = ""
  ''' <summary>
  ''' Registered name of the format that was copied, read from column 1, row 2 of FormatSheet, and
  ''' shown in the paste confirmation.
  ''' </summary>
  Private q2CbNme As String = ""
  ''' <summary>
  ''' Format names per slot, sized 0 to 21 by aPrs_SetCon; only slots 1 to 20 are filled and saved,
  ''' and slot 0 is never used.
  ''' </summary>
  Private q2PrfNmeA() As String
  ''' <summary>
  ''' Full sheet text for each format slot, kept parallel to q2PrfNmeA; these strings are what
  ''' FormatSheet is rebuilt from when a slot is selected.
  ''' </summary>
  Private q2PrfClpA() As String
  '
  Private Sub PrintSettingsForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    '
    '  終了処理と終了確認
    '
    Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
      ' -1 means the user asked to save first; closing goes on only if the save succeeds.
      Case -1
        If bPrs_Sve() = False Then
          e.Cancel = True
          Exit Sub
        End If
      ' 0 means the user cancelled; any other result falls through and closes without saving.
      Case 0
        e.Cancel = True
        Exit Sub
    End Select
    ' Cleared after the decision so that the dirty state no longer applies once the form is
    ' allowed to close.
    b2Chg = False
  End Sub
  Private Sub PrintSettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '
    ' 初期処理
    '
    LocalSheet.Visible = False
    ' The sheets stay hidden while their layouts and data are being built; Shown makes them
    ' visible again only after aPrs_SetCon and aPrs_SelPrf have filled them.
    SelectorSheet.Visible = False
    FormatSheet.Visible = False
    ListSheet.Visible = False
    InfoSheet.Visible = False
    Call AppUtilities.a_FrmHid(Me)
    ' Layout comes first and row hiding second, because aPrs_Edi hides rows that aPrs_Prp has just
    ' set up; data is loaded later, in Shown.
    Call aPrs_Prp()
    Call aPrs_Edi()
  End Sub
  Private Sub PrintSettingsForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    '
    ' Ｆｏｒｍ稼働可／ＯＫ後
    '  ・Ｆｏｒｍセンタリング
    '  ・接続設定
    '  ・印刷書式の選択と接続
    '  ・初期タブの表示
    '  ・メッセージ削除
    '
    Call aPrs_SetCon()
    ' aPrs_SetCon must run first: it sizes and fills the slot arrays that aPrs_SelPrf reads.
    ' n2PrfCur is still 0 here, so nothing is written back before slot 1 is loaded.
    Call aPrs_SelPrf(1)
    ' Tab number 2 matches SelectedIndex 1 set just below; tab numbers are SelectedIndex + 1, with
    ' 1 local, 2 format, 3 list and 4 info.
    Call aPrs_Ena(2)
    With PrintTabs
      ' Opens on the format tab rather than the local tab.
      .SelectedIndex = 1
      .Focus()
    End With
    ' Shown in reverse order of hiding, now that every sheet holds its data.
    InfoSheet.Visible = True
    ListSheet.Visible = True
    FormatSheet.Visible = True
    SelectorSheet.Visible = True
    LocalSheet.Visible = True
    ' Centring is done after the window has been sized by aPrs_Prp and shown.
    Call AppUtilities.a_FrmCtr(Me, False)
    Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
  End Sub
  Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
    '
    '  Ｆ／閉じる
    '
    Close()
  End Sub
  Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
    '
    '  Ｆ／コピー
    '
    Call aPrs_FmtCpy()
  End Sub
  Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
    '
    '  Ｆ／ヘルプ
    '
    Call SheetHelpers.ShowHelpTopic(Me, "prs1")
  End Sub
  Private Sub BtnInn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInn1.Click
    '
    '  Ｆ／入力
    '
    Call aPrs_DioI()
  End Sub
  Private Sub BtnOut1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOut1.Click
    '
    '  Ｆ／出力
    '
    Call aPrs_DioO()
  End Sub
  Private Sub PreviewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
    '
    '  Ｆ／プレビュー
    '
    Call aPrs_Prv()
  End Sub
  Private Sub BtnPst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPst1.Click
    '
    '  Ｆ／貼付
    '
    Call aPrs_FmtPst()
  End Sub
  Private Sub BtnRst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRst1.Click
    '
    '  Ｆ／リセット
    '
    Call aPrs_Reset()
  End Sub
  Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
    '
    '  Ｆ／保存
    '
    AppUtilities.DummyFlag = bPrs_Sve()
  End Sub
  Private Sub InfoSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles InfoSheet.CellNotify
    '
    '  印刷情報
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    ' The third argument is 2 for the info, list and format sheets and 1 for the local, selector
    ' and preview sheets. b2Chg is passed in so that a cell change can mark the form as edited,
    ' and bDrp reports a drop-down button press.
    Call SheetHelper.OnCellNotify(InfoSheet, e, 2, b2Chg, bBtn, bDrp)
    ' A drop-down press may open the colour or font dialog, depending on the column.
    If bDrp = True Then Call aPrs_TxtDrp(InfoSheet, e)
  End Sub
  Private Sub InfoSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles InfoSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(InfoSheet)
  End Sub
  Private Sub InfoSheet_GotFocus(sender As Object, e As EventArgs) Handles InfoSheet.GotFocus
    Call SheetHelper.OnGotFocus(InfoSheet)
  End Sub
  Private Sub InfoSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles InfoSheet.KeyDown
    '
    '  Ｅｎｔｅｒ←→Ｔａｂ
    '
    Dim bRet1 As Boolean = False
    Dim bRet2 As Boolean = False
    ' The flags returned by the helper are not used here; 11 is the same value every sheet passes.
    Call SheetHelper.aXta_KeyDwn(InfoSheet, e, 11, bRet1, bRet2)
  End Sub
  Private Sub InfoSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles InfoSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Call SheetHelper.aXta_KeyPrs(e, b2Chg)
  End Sub
  Private Sub InfoSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles InfoSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(InfoSheet, e)
  End Sub
  Private Sub InfoSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles InfoSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(InfoSheet)
  End Sub
  Private Sub LocalSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles LocalSheet.CellNotify
    '
    '  ローカル設定
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    Call SheetHelper.OnCellNotify(LocalSheet, e, 1, b2Chg, bBtn, bDrp)
  End Sub
  Private Sub LocalSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles LocalSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(LocalSheet)
  End Sub
  Private Sub LocalSheet_GotFocus(sender As Object, e As EventArgs) Handles LocalSheet.GotFocus
    Call SheetHelper.OnGotFocus(LocalSheet)
  End Sub
  Private Sub LocalSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles LocalSheet.KeyDown
    '
    '  Ｅｎｔｅｒ←→Ｔａｂ
    '
    Dim bRet1 As Boolean = False
    Dim bRet2 As Boolean = False
    Call SheetHelper.aXta_KeyDwn(LocalSheet, e, 11, bRet1, bRet2)
  End Sub
  Private Sub LocalSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LocalSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Call SheetHelper.aXta_KeyPrs(e, b2Chg)
  End Sub
  Private Sub LocalSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles LocalSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(LocalSheet, e)
  End Sub
  Private Sub LocalSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles LocalSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(LocalSheet)
  End Sub
  Private Sub ListSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles ListSheet.CellNotify
    '
    '  印刷一覧設定
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    Call SheetHelper.OnCellNotify(ListSheet, e, 2, b2Chg, bBtn, bDrp)
    ' Same dispatch as the info sheet; the colour and font columns are shared by all three
    ' editable layout sheets.
    If bDrp = True Then Call aPrs_TxtDrp(ListSheet, e)
  End Sub
  Private Sub ListSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles ListSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(ListSheet)
  End Sub
  Private Sub ListSheet_GotFocus(sender As Object, e As EventArgs) Handles ListSheet.GotFocus
    Call SheetHelper.OnGotFocus(ListSheet)
  End Sub
  Private Sub ListSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles ListSheet.KeyDown
    '
    '  Ｅｎｔｅｒ←→Ｔａｂ
    '
    Dim bRet1 As Boolean = False
    Dim bRet2 As Boolean = False
    Call SheetHelper.aXta_KeyDwn(ListSheet, e, 11, bRet1, bRet2)
  End Sub
  Private Sub ListSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Call SheetHelper.aXta_KeyPrs(e, b2Chg)
  End Sub
  Private Sub ListSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles ListSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(ListSheet, e)
  End Sub
  Private Sub ListSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles ListSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(ListSheet)
  End Sub
  Private Sub FormatSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles FormatSheet.CellNotify
    '
    '  印刷書式設定
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    Call SheetHelper.OnCellNotify(FormatSheet, e, 2, b2Chg, bBtn, bDrp)
    ' Format rows use the same colour and font columns, so the dialogs update FormatSheet cells
    ' that are later written into the current slot.
    If bDrp = True Then Call aPrs_TxtDrp(FormatSheet, e)
  End Sub
  Private Sub FormatSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles FormatSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(FormatSheet)
  End Sub
  Private Sub FormatSheet_GotFocus(sender As Object, e As EventArgs) Handles FormatSheet.GotFocus
    Call SheetHelper.OnGotFocus(FormatSheet)
  End Sub
  Private Sub FormatSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles FormatSheet.KeyDown
    '
    '  Ｅｎｔｅｒ←→Ｔａｂ
    '
    Dim bRet1 As Boolean = False
    Dim bRet2 As Boolean = False
    Call SheetHelper.aXta_KeyDwn(FormatSheet, e, 11, bRet1, bRet2)
  End Sub
  Private Sub FormatSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FormatSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Call SheetHelper.aXta_KeyPrs(e, b2Chg)
  End Sub
  Private Sub FormatSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles FormatSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(FormatSheet, e)
  End Sub
  Private Sub FormatSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles FormatSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(FormatSheet)
  End Sub
  Private Sub PreviewSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles PreviewSheet.CellNotify
    '
    '  プレビュー
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bChg As Boolean = False
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    ' A local flag is used instead of b2Chg, so changing the preview row range never marks the
    ' form as having unsaved changes.
    Call SheetHelper.OnCellNotify(PreviewSheet, e, 1, bChg, bBtn, bDrp)
  End Sub
  Private Sub PreviewSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles PreviewSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(PreviewSheet)
  End Sub
  Private Sub PreviewSheet_GotFocus(sender As Object, e As EventArgs) Handles PreviewSheet.GotFocus
    Call SheetHelper.OnGotFocus(PreviewSheet)
  End Sub
  Private Sub PreviewSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles PreviewSheet.KeyDown
    '
    '  Ｅｎｔｅｒ←→Ｔａｂ
    '
    Dim bRet1 As Boolean = False
    Dim bRet2 As Boolean = False
    Call SheetHelper.aXta_KeyDwn(PreviewSheet, e, 11, bRet1, bRet2)
  End Sub
  Private Sub PreviewSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PreviewSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Dim bChg As Boolean = False
    ' Uses a throwaway flag for the same reason as the preview CellNotify handler.
    Call SheetHelper.aXta_KeyPrs(e, bChg)
  End Sub
  Private Sub PreviewSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles PreviewSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(PreviewSheet, e)
  End Sub
  Private Sub PreviewSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles PreviewSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(PreviewSheet)
  End Sub
  Private Sub SelectorSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles SelectorSheet.CellNotify
    '
    '  印刷書式選択
    '   Ｃｅｌｌ通知変化後処理
    '
    Dim bBtn As Boolean = False
    Dim bDrp As Boolean = False
    ' The selector sheet holds one button cell per format slot; bBtn is set when one of those
    ' buttons is pressed.
    Call SheetHelper.OnCellNotify(SelectorSheet, e, 1, b2Chg, bBtn, bDrp)
    If bBtn = True Then Call aPrs_BtnSel(e)
  End Sub
  Private Sub SelectorSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles SelectorSheet.ColumnWidthChanged
    Call SheetHelper.aXta_ColWid(SelectorSheet)
  End Sub
  Private Sub SelectorSheet_GotFocus(sender As Object, e As EventArgs) Handles SelectorSheet.GotFocus
    Call SheetHelper.OnGotFocus(SelectorSheet)
  End Sub
  ''' <summary>
  ''' The handler is empty, so the selector sheet does not get the Enter/Tab swap the other sheets
  ''' use.
  ''' </summary>
  Private Sub SelectorSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles SelectorSheet.KeyDown

  End Sub
  Private Sub SelectorSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SelectorSheet.KeyPress
    '
    '  Ｅｓｃ＝取消・変更なし
    '
    Call SheetHelper.aXta_KeyPrs(e, b2Chg)
  End Sub
  Private Sub SelectorSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles SelectorSheet.KeyUp
    '
    '  Ａｐｐ＝セル内編集切替
    '
    Call SheetHelper.aXta_KeyUpp(SelectorSheet, e)
  End Sub
  Private Sub SelectorSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles SelectorSheet.LeaveCell
    '
    '  他Ｃｅｌｌ移動　→　編集終了
    '
    Call SheetHelper.aXta_LeaveCel(SelectorSheet)
  End Sub
  ''' <summary>
  ''' The Down arrow on the tab strip moves focus into the sheet of the current tab; other keys and
  ''' unknown indices do nothing.
  ''' </summary>
  Private Sub PrintTabs_KeyDown(sender As Object, e As KeyEventArgs) Handles PrintTabs.KeyDown
    Select Case e.KeyCode
      Case Keys.Down
        Select Case PrintTabs.SelectedIndex + 1
          Case 1
            LocalSheet.Focus()
          Case 2
            FormatSheet.Focus()
          Case 3
            ListSheet.Focus()
          Case 4
            InfoSheet.Focus()
        End Select
    End Select
  End Sub
  Private Sub PrintTabs_Selected(sender As Object, e As GrapeCity.Win.Containers.TabControlEventArgs) Handles PrintTabs.Selected
    ' Button availability follows the tab, so import, export, reset and preview always act on the
    ' sheet the user is viewing.
    Call aPrs_Ena(PrintTabs.SelectedIndex + 1)
  End Sub
  Private Sub aPrs_BtnSel(e As CellNotifyEventArgs)
    '
    '  印刷書式選択ボタンクリック
    '
    Dim nCol As Integer = 0
    Dim nRow As Integer = 0
    '
    With e.Position
      ' The column is not used; only the row matters, because the button sits in column 1.
      nCol = .Column + 1
      nRow = .Row + 1
    End With
    ' The one-based row number of the pressed button is the format slot number, so row 3 loads
    ' slot 3.
    Call aPrs_SelPrf(nRow)
  End Sub
  ''' <summary>
  ''' Repaints every colour-code cell in the sheet so that it shows its own colour, with background
  ''' and text set alike so the digits are hidden behind the colour swatch.
  ''' </summary>
  Private Sub aPrs_ClrPaint(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)
    '
    '  色ペイント
    '
    Dim nRet As Integer = 0
    Dim nRow As Integer = 0
    Dim q As String = ""
    Dim n3Rgb() As Integer = New Integer(4) {}
    Dim clr As System.Drawing.Color = New System.Drawing.Color()
    '
    ' ｺｰﾄﾞ変換
    '
    With oXta
      ' Redraw stays off for the whole loop so the sheet repaints once instead of once per row.
      .Redraw = False
      For nRow = 1 To .MaxRows
        ' Position takes zero-based column and row, so column 9 and row nRow become (8, nRow - 1).
        .CellPosition = New Position(n2ColClr - 1, nRow - 1)
        q = .CellText
        Select Case q
          ' Empty cells are left with whatever colours they already have.
          Case ""
          Case Else
            Try
              '
              '  カラーコードから色変換
              '
              n3Rgb(1) = AppUtilities.n_Cchg(AppUtilities.q_MidB(q, 1, 3))
              n3Rgb(2) = AppUtilities.n_Cchg(AppUtilities.q_MidB(q, 4, 3))
              n3Rgb(3) = AppUtilities.n_Cchg(AppUtilities.q_MidB(q, 7, 3))
              '
              '  色変換
              '
              nRet = RGB(n3Rgb(1), n3Rgb(2), n3Rgb(3))
              '
              '  コードセルを、その色で色付け
              '
              clr = ColorTranslator.FromOle(nRet)
              .CellBackColor = clr
              .CellForeColor = clr
            Catch ex As Exception
            End Try
        End Select
      Next nRow
      ' Restored even when every row was skipped, because exceptions are caught per row inside the
      ' loop.
      .Redraw = True
    End With
  End Sub
  ''' <summary>
  ''' Opens the colour picker on the colour-code cell of the given one-based row, seeded with the
  ''' cell's current background, and on OK writes both the colour and its nine-digit code back to
  ''' the cell.
  ''' </summary>
  Private Sub aPrs_DiaClr(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, nRow As Integer)
    '
    '  色選択ボタンクリック
    '
    Dim n3Rgb() As Integer = New Integer(4) {}
    Dim q As String = ""
    With PickColorDialog
      '
      ' 表示対象
      '
      oXta.CellPosition = New Position(n2ColClr - 1, nRow - 1)
      ' The dialog starts from the painted background, so a row painted earlier by aPrs_ClrPaint
      ' opens on its own colour.
      .Color = oXta.CellBackColor
      '
      ' 色ﾀﾞｲｱﾛｸﾞ表示
      '
      .AllowFullOpen = True
      .FullOpen = True
      .AnyColor = True
      .SolidColorOnly = False
      If .ShowDialog() = DialogResult.OK Then
        ' Foreground and background are made equal, matching aPrs_ClrPaint, so the code text stays
        ' hidden.
        oXta.CellBackColor = .Color
        oXta.CellForeColor = .Color
        '
        ' RGB → コード変換
        '
        Call AppUtilities.a_DivRGB(.Color, n3Rgb(1), n3Rgb(2), n3Rgb(3))
        ' Adding 1000 and taking three characters from position 2 pads each channel to three
        ' digits: red 255, green 128 and blue 5 become "1255", "1128" and "1005", which give
        ' "255128005".
        q = AppUtilities.q_Mid((n3Rgb(1) + 1000).ToString, 2, 3) + AppUtilities.q_Mid((n3Rgb(2) + 1000).ToString, 2, 3) + AppUtilities.q_Mid((n3Rgb(3) + 1000).ToString, 2, 3)
        oXta.CellText = q
        '
        ' 編集中
        '
        b2Chg = True
      End If
    End With
    ' The edit state is reset whether or not a colour was chosen, so the cell does not stay in
    ' edit mode after the dialog closes.
    oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset)
  End Sub
  ''' <summary>
  ''' Opens the font picker for a row and writes the chosen font back. Row 1 stores only a font
  ''' name, in column 1, and acts as the default font. Other rows store a name in column n2ColFnt
  ''' and a size in the column after it.
  ''' </summary>
  Private Sub aPrs_DiaFnt(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, nRow As Integer)
    '
    '  フォント選択ボタンクリック
    '
    Dim nSiz As Integer = 0
    Dim fnt As System.Drawing.Font
    Dim qFnt As String = ""
    '
    Dim wFntSiz As Single
    Dim wFntNme As String
    With PickFontDialog
      '
      ' ﾀﾞｲｱﾛｸﾞ初期設定
      '
      .AllowVerticalFonts = False
      .FontMustExist = True
      .ShowEffects = False
      .ShowHelp = False
      '
      ' データ設定
      '
      Select Case nRow
        Case 1
          qFnt = SheetHelper.qXta_Get(oXta, 1, 1, 1, False)
          If qFnt.TrimEnd = "" Then qFnt = "ＭＳ Ｐゴシック"
          wFntSiz = 10.0
          nSiz = AppUtilities.n_Cchg(wFntSiz.ToString)
        Case Else
          wFntNme = SheetHelper.qXta_Get(oXta, n2ColFnt, nRow, 1, False)
          ' When a row has no font name of its own, the dialog starts from the row-1 default font,
          ' and after that from the fixed fallback name.
          If wFntNme = "" Then
            qFnt = SheetHelper.qXta_Get(oXta, 1, 1, 1, False)
          Else
            qFnt = SheetHelper.qXta_Get(oXta, n2ColFnt, nRow, 1, False)
          End If
          If qFnt.TrimEnd = "" Then qFnt = "ＭＳ Ｐゴシック"
          ' Sizes from 8 to 72 are kept as they are; anything else, including 0 from an empty
          ' cell, is replaced by 10.
          nSiz = SheetHelper.nXta_Get(oXta, n2ColFnt + 1, nRow)
          Select Case nSiz
            Case 8 To 72
            Case Else
              wFntSiz = 10.0
              nSiz = AppUtilities.n_Cchg(wFntSiz.ToString)
          End Select
      End Select
      ' nSiz is an Integer, so a stored fractional size is not carried into the dialog.
      fnt = New System.Drawing.Font(qFnt, nSiz)
      .Font = fnt
      '
      ' ﾌｫﾝﾄﾀﾞｲｱﾛｸﾞ表示
      '
      If .ShowDialog <> DialogResult.OK Then Exit Sub
      '
      ' セル内容設定
      '
      Select Case nRow
        Case 1
          Call SheetHelper.aXta_SetTxt(oXta, 1, nRow, .Font.Name, 1)
        Case Else
          Call SheetHelper.aXta_SetTxt(oXta, n2ColFnt, nRow, .Font.Name, 1)
          ' The size is written from Font.Size, which can be fractional; it goes through the same
          ' sheet setter used for numeric cells.
          Call SheetHelper.aXta_SetNum(oXta, n2ColFnt + 1, nRow, .Font.Size.ToString)
      End Select
      '
      ' 変更の印
      '
      b2Chg = True
    End With
  End Sub
  ''' <summary>
  ''' Imports a tab-separated settings file into the sheet of the current tab after a confirmation,
  ''' a file pick, a read with retry and a row-count check, then repaints the colour cells and marks
  ''' the form changed.
  ''' </summary>
  Private Sub aPrs_DioI()
    '
    '  設定値を入力する
    '
    Dim nErr As Integer = 0
    Dim q As String = ""
    Dim qCap As String = ""
    Dim qFilI As String = ""
    Dim qFilO As String = ""
    '
    AppUtilities.q0Msg = "現在表示の設定値に対して、外部の設定値ファイルから設定値を入力します。" + vbCrLf +
      vbCrLf + "（既存設定値は上書きされますので、ご注意ください）" +
      vbCrLf + vbCrLf + "よろしいですか？"
    AppUtilities.q0Ttl = "■ 入力処理 ■"
    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> MsgBoxResult.Ok Then Exit Sub
    ' The suggested file name depends on the tab; on tab 1 the button is disabled by aPrs_Ena, so
    ' no name is set here.
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        qFilI = "form.tsv"
      Case 3
        qFilI = "list.tsv"
      Case 4
        qFilI = "info.tsv"
    End Select
    If AppUtilities.ShowOpenFileDialog(11, DataLoader.LocalSettings.FolderDio, qFilI, qFilO, False, "") = False Then Exit Sub
    '
    '  選択ファイルを、一時作業ファイルに入力する
    '
    Do
      If AppUtilities.TryReadTextFile(qFilO, q, nErr, qCap) = True Then
        Exit Do
      Else
        If My.Forms.RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qCap) = False Then Exit Sub
      End If
    Loop
    '
    '  入力された設定値の行数チェック
    '
    If bPrs_InnOk(q) = False Then Exit Sub
    '
    '  設定値ファイルデータを表示のシートに取込み
    '
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        ' The whole sheet, from column 1, row 1 to its full size, is overwritten from the file
        ' text, and colour cells are then repainted from their new codes.
        Call SheetHelper.aXta_SetClpFlx(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, q, 1, False)
        Call aPrs_ClrPaint(FormatSheet)
      Case 3
        Call SheetHelper.aXta_SetClpFlx(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, q, 1, False)
        Call aPrs_ClrPaint(ListSheet)
      Case 4
        Call SheetHelper.aXta_SetClpFlx(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, q, 1, False)
        Call aPrs_ClrPaint(InfoSheet)
    End Select
    '
    '  編集中
    '
    b2Chg = True
    '
    '  入力後処理
    '
    AppUtilities.q0Msg = "現在表示の設定値に対して、外部設定値を入力・反映しました。"
    AppUtilities.q0Ttl = "■ 入力処理 ■"
    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
  End Sub
  ''' <summary>
  ''' Exports the current tab's sheet as tab-separated text to a file chosen by the user, retrying
  ''' failed writes until they succeed or the user gives up.
  ''' </summary>
  Private Sub aPrs_DioO()
    '
    '  設定値を出力
    '
    Dim nErr As Integer = 0
    Dim q As String = ""
    Dim qCap As String = ""
    Dim qFilI As String = ""
    Dim qFilO As String = ""
    '
    AppUtilities.q0Msg = "現在表示の設定値を、設定値ファイルとして出力します。" + vbCrLf + vbCrLf + "よろしいですか？"
    AppUtilities.q0Ttl = "■ 出力処理 ■"
    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> MsgBoxResult.Ok Then Exit Sub
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        qFilI = "form.tsv"
        ' The text is built before the save dialog opens, so it is the sheet as it stood when the
        ' user confirmed.
        q = SheetHelper.GetClipboardText(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
      Case 3
        qFilI = "list.tsv"
        q = SheetHelper.GetClipboardText(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
      Case 4
        qFilI = "info.tsv"
        q = SheetHelper.GetClipboardText(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, 1)
    End Select
    '
    ' 出力ファイル選択
    '
    If AppUtilities.ShowSaveFileDialog(11, DataLoader.LocalSettings.FolderDio, qFilI, qFilO, "") = False Then Exit Sub
    '
    ' 出力
    '
    Do
      If AppUtilities.TryWriteTextFile(qFilO, q, nErr, qCap) = True Then
        Exit Do
      Else
        If My.Forms.RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qCap) = False Then Exit Sub
      End If
    Loop
    '
    '  出力後処理
    '
    AppUtilities.q0Msg = "現在表示の設定値を、設定値ファイルとして出力しました。" + vbCrLf + vbCrLf + "出力ファイル名： 「" + qFilO + "」"
    AppUtilities.q0Ttl = "■ 出力処理 ■"
    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
  End Sub
  ''' <summary>
  ''' Hides rows for features that are switched off. Rows(n) here is zero-based, so Rows(7) and
  ''' Rows(8) are the one-based rows 8 and 9 that aPrs_SetCon fills with the PDF detail flag and the
  ''' barcode combo.
  ''' </summary>
  Private Sub aPrs_Edi()
    '
    ' 編集
    '
    Dim n As Integer = 0
    With LocalSheet
      '
      ' 未対応 && 不要行を非表示
      '
      If SheetHelpers.Features.SirEnabled = False Then
        ' One-based rows 1 to 6 hold the six text values that aPrs_SetCon fills from
        ' LocalSettings.
        For n = 1 To 6
          .Rows(n - 1).Hidden = True
        Next
      End If
      .Rows(7).Hidden = Not SheetHelpers.Features.bPdf
      .Rows(8).Hidden = Not SheetHelpers.Features.BarcodeGenerate
    End With
    '
    ' 項目を利用するかしないか
    '
    With FormatSheet
      ' Zero-based row 90 is the format sheet's one-based row 91.
      .Rows(90).Hidden = Not SheetHelpers.Features.BarcodePrint
    End With
  End Sub
  ''' <summary>
  ''' Takes the one-based tab number. Reset, import, export and preview need one of the layout tabs,
  ''' so they are off only on tab 1.
  ''' </summary>
  Private Sub aPrs_Ena(ByVal nTab As Integer)
    '
    ' コントロールの使用可否
    '
    BtnRst1.Enabled = (nTab <> 1)
    BtnInn1.Enabled = (nTab <> 1)
    BtnOut1.Enabled = (nTab <> 1)
    ' Copy and paste apply only to the format tab. When there is only one format slot they are
    ' left in whatever state they already had.
    If SheetHelpers.o1Max.MaxPrefectures > 1 Then
      CopyButton.Enabled = (nTab = 2)
      BtnPst1.Enabled = (nTab = 2)
    End If
    PreviewButton.Enabled = (nTab <> 1)
  End Sub
  ''' <summary>
  ''' Copies the shown format into the form-local buffer, not into the system clipboard, so it can
  ''' be pasted over another slot after switching on the selector tab.
  ''' </summary>
  Private Sub aPrs_FmtCpy()
    '
    ' フォーマットコピー
    '
    q2CbNme = SheetHelper.qXta_Get(FormatSheet, 1, 2, 1, False)
    q2CbClp = SheetHelper.GetClipboardText(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
    AppUtilities.q0Msg = "現在表示の印刷書式を、書式クリップボードにコピーしました。" + vbCrLf + vbCrLf + "（他の書式で、その印刷書式を［貼付］できます）"
    AppUtilities.q0Ttl = "■ 書式コピー ■"
    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
  End Sub
  Private Sub aPrs_FmtPst()
    '
    ' フォーマット貼付
    '
    If q2CbClp.TrimEnd = "" Then
      AppUtilities.q0Msg = "貼り付ける印刷書式がありません。" + vbCrLf + vbCrLf + "（まず、貼り付けたい印刷書式を［コピー］してください）"
      AppUtilities.q0Ttl = "■ 書式貼付 ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
    Else
      AppUtilities.q0Msg = "書式クリップボードの印刷書式を、現在表示の印刷書式に貼り付けます。" + vbCrLf + vbCrLf + "（書式クリップボードコピー時の登録名： " + q2CbNme + "）" + vbCrLf + vbCrLf + "よろしいですか？"
      AppUtilities.q0Ttl = "■ 書式貼付 ■"
      If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> MsgBoxResult.Ok Then Exit Sub
      '
      ' クリップボード設定
      '
      Call SheetHelper.aXta_SetTxt(FormatSheet, 1, 2, q2CbNme, 1)
      Call SheetHelper.aXta_SetClpFlx(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, q2CbClp, 1, False)
      ' The colour codes from the copied format are repainted; b2Chg then ensures the pasted slot
      ' is saved or prompted for on close.
      Call aPrs_ClrPaint(FormatSheet)
      '
      ' 編集中
      '
      b2Chg = True
    End If
  End Sub
  ''' <summary>
  ''' Builds the layout of every sheet and sizes the form. For each sheet the shared
  ''' SheetHelper.CurrentSettings is filled first and InitializeSheet is called after, so the order
  ''' of these blocks matters.
  ''' </summary>
  Private Sub aPrs_Prp()
    '
    ' プロパティー設定
    '
    Dim nWid As Integer = 0
    Dim nHei As Integer = 0
    Dim nRow As Integer = 0
    Dim nMaxPrfS As Integer = 0
    '
    ' 変数設定
    '
    nMaxPrfS = DialogLauncher.ListWindow.GridSheet.MaxRows
    '
    ' Ｆｏｒｍ設定
    '
    Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
    PrintTabs.Dock = DockStyle.Fill
    '
    ' プレビューシート
    '
    With PreviewSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = False
      SheetHelper.CurrentSettings.bResizeCol = False
      SheetHelper.CurrentSettings.nScrBar = 0
      SheetHelper.CurrentSettings.BorderStyleIndex = 0
      ' Row-height and row-count settings are assigned only in the preview and selector blocks;
      ' the later blocks do not set them again.
      SheetHelper.CurrentSettings.nRowHei = -1
      Call SheetHelper.InitializeSheet(PreviewSheet)
      '
      ' 書式設定
      '
      Call SheetHelper.aXta_FmtNum(PreviewSheet, 1, 1, True, True, 5, 0, 1, nMaxPrfS, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(PreviewSheet, 3, 1, True, True, 5, 0, 1, nMaxPrfS, True, False, True, 1)
      Call SheetHelper.aXta_SetTxt(PreviewSheet, 4, 1, "（1～" + nMaxPrfS.ToString + "）", 1)
    End With
    '
    ' ローカル設定
    '
    With LocalSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = True
      SheetHelper.CurrentSettings.bResizeCol = True
      SheetHelper.CurrentSettings.nScrBar = 5
      SheetHelper.CurrentSettings.BorderStyleIndex = 2
      Call SheetHelper.InitializeSheet(LocalSheet)
      '
      '  表題設定
      '
      For nRow = 1 To 6
        Call SheetHelper.aXta_FmtTxt(LocalSheet, 1, nRow, True, 60, False)
      Next
      .Dock = DockStyle.Fill
    End With
    '
    '  印刷書式選択シート
    '
    With SelectorSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = False
      SheetHelper.CurrentSettings.bResizeCol = False
      SheetHelper.CurrentSettings.nScrBar = 2
      SheetHelper.CurrentSettings.BorderStyleIndex = 2
      SheetHelper.CurrentSettings.nRowHei = 30
      ' One selector row for each format slot.
      SheetHelper.CurrentSettings.nRowS = SheetHelpers.o1Max.MaxPrefectures
      Call SheetHelper.InitializeSheet(SelectorSheet)
      '
      ' フォント設定
      '
      Call SheetHelper.SetCellFont(SelectorSheet, 1, -1, 1, 10.0, "MS UI Gothic")
      '
      ' 選択色設定
      '
      Call SheetHelper.aXta_RowClr(SelectorSheet, AppData.o1ClrSel1, AppData.o1ClrSel2)
      '
      ' その他設定
      '
      .ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(System.Drawing.Color.Red, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.MediumDashDotDot)
      .HighlightColor = System.Drawing.Color.MistyRose
      .KeepHighlighted = True
      With .ShortCuts
        ' The default bindings for these keys are removed and each is bound to EditReset alone,
        ' replacing its normal action on the selector sheet.
        .Remove(Keys.Up)
        .Remove(Keys.Down)
        .Remove(Keys.Control Or Keys.Home)
        .Remove(Keys.Control Or Keys.End)
        .Remove(Keys.Control Or Keys.Up)
        .Remove(Keys.Control Or Keys.Down)
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Up, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Down, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Home, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.End, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
        .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down, New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.EditReset}))
      End With
      .Dock = DockStyle.Fill
    End With
    '
    '  印刷書式設定シート
    '
    With FormatSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = True
      SheetHelper.CurrentSettings.bResizeCol = True
      SheetHelper.CurrentSettings.nScrBar = 5
      SheetHelper.CurrentSettings.BorderStyleIndex = 2
      Call SheetHelper.InitializeSheet(FormatSheet)
      '
      ' 書式設定１
      '
      Call SheetHelper.aXta_FmtTxt(FormatSheet, 1, 2, True, 60, False)
      Call SheetHelper.aXta_FmtTxt(FormatSheet, 1, 3, True, 60, False)
      ' Rows 5 and 6 take numbers from 1 to 99 and rows 7 to 10 from 0 to 999; the other numeric
      ' arguments are passed through to the helper unchanged.
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 5, True, False, 2, 0, 1, 99, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 6, True, False, 2, 0, 1, 99, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 7, True, False, 3, 1, 0, 999, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 8, True, False, 3, 1, 0, 999, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 9, True, False, 3, 1, 0, 999, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(FormatSheet, 1, 10, True, False, 3, 1, 0, 999, True, False, True, 1)
      Call SheetHelper.ClearColors(FormatSheet, 1, 2, System.Drawing.Color.Black, System.Drawing.Color.Lavender, False)
      .Dock = DockStyle.Fill
    End With
    '
    ' 印刷一覧シート
    '
    With ListSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = True
      SheetHelper.CurrentSettings.bResizeCol = True
      SheetHelper.CurrentSettings.nScrBar = 5
      SheetHelper.CurrentSettings.BorderStyleIndex = 2
      Call SheetHelper.InitializeSheet(ListSheet)
      Call SheetHelper.aXta_FmtTxt(ListSheet, 1, 2, True, 60, False)
      Call SheetHelper.aXta_FmtTxt(ListSheet, 1, 3, True, 60, False)
      Call SheetHelper.aXta_FmtNum(ListSheet, 1, 5, True, False, 3, 0, 1, 999, True, False, True, 1)
      Call SheetHelper.ClearColors(ListSheet, 1, 2, System.Drawing.Color.Black, System.Drawing.Color.Lavender, False)
      ' Zero-based columns 5 and 6, the one-based columns 6 and 7, are hidden on the list sheet.
      .Columns(5).Hidden = True
      .Columns(6).Hidden = True
      .Dock = DockStyle.Fill
    End With
    '
    ' 印刷情報シート
    '
    With InfoSheet
      Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
      SheetHelper.CurrentSettings.nOprMod = 11
      SheetHelper.CurrentSettings.CellEditEnabled = True
      SheetHelper.CurrentSettings.bResizeCol = True
      SheetHelper.CurrentSettings.nScrBar = 5
      SheetHelper.CurrentSettings.BorderStyleIndex = 2
      Call SheetHelper.InitializeSheet(InfoSheet)
      Call SheetHelper.aXta_FmtTxt(InfoSheet, 1, 2, True, 60, False)
      Call SheetHelper.aXta_FmtTxt(InfoSheet, 1, 3, True, 60, False)
      Call SheetHelper.aXta_FmtNum(InfoSheet, 1, 5, True, False, 3, 0, 1, 999, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(InfoSheet, 1, 7, True, False, 3, 0, 1, 99, True, False, True, 1)
      Call SheetHelper.aXta_FmtNum(InfoSheet, 1, 8, True, False, 3, 0, 1, 999, True, False, True, 1)
      Call SheetHelper.ClearColors(InfoSheet, 1, 2, System.Drawing.Color.Black, System.Drawing.Color.Lavender, False)
      .Dock = DockStyle.Fill
    End With
    BottomLabel.Text = "印刷に使用する各種値を設定できます。"
    '
    ' 各ツールチップ設定
    '
    Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
    '
    ' 画面幅設定
    '
    Call AppUtilities.a_ScreenSiz(1, nWid, nHei)
    With Me
      .MinimumSize = New System.Drawing.Size(910, 600)
      ' The window takes 95 % of the width and height returned by the screen-size helper, e.g.
      ' 1920 × 1080 gives 1824 × 1026; MinimumSize keeps it at least 910 × 600.
      .Width = CInt(nWid * 0.95)
      .Height = CInt(nHei * 0.95)
    End With
  End Sub
  ''' <summary>
  ''' Sends the current local values, the clamped row range and the current tab's sheet text to the
  ''' preview helper, then runs the "prv1" command.
  ''' </summary>
  Private Sub aPrs_Prv()
    '
    ' Ｆ／プレビュー
    '
    Dim nPrfS As Integer = 0
    '
    ' 変数クリア
    '
    nPrfS = DialogLauncher.ListWindow.GridSheet.MaxRows
    '
    ' データ設定
    '
    Call aPrs_SetDatLcl(DataLoader.LocalWork)
    Call SheetHelpers.ResetPrintState()
    PrintPreviewHelper.Settings.FlowKind = 21
    With PrintPreviewHelper.Settings
      .StartRow = SheetHelper.nXta_Get(PreviewSheet, 1, 1)
      .nEnd = SheetHelper.nXta_Get(PreviewSheet, 3, 1)
      ' The two ends are passed together to the swap helper before clamping, so the order in which
      ' the user typed them is handled there.
      Call AppUtilities.a_SwapInt(True, .StartRow, .nEnd)
      ' Each end is clamped to 1..nPrfS, lower bound first; with 30 rows, 0 and 50 become 1 and
      ' 30. With 0 rows both ends end at 0, because the upper clamp runs last.
      If .StartRow < 1 Then .StartRow = 1
      If .nEnd < 1 Then .nEnd = 1
      If .StartRow > nPrfS Then .StartRow = nPrfS
      If .nEnd > nPrfS Then .nEnd = nPrfS
    End With
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        ' The output kind, 1, 2 or 3, follows the tab: format, list or info.
        PrintPreviewHelper.Settings.nKndOut = 1
        PrintPreviewHelper.Settings.ClipboardText = SheetHelper.GetClipboardText(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
      Case 3
        PrintPreviewHelper.Settings.nKndOut = 2
        PrintPreviewHelper.Settings.ClipboardText = SheetHelper.GetClipboardText(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
      Case 4
        PrintPreviewHelper.Settings.nKndOut = 3
        PrintPreviewHelper.Settings.ClipboardText = SheetHelper.GetClipboardText(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, 1)
    End Select
    Call DialogLauncher.RunCommand("prv1", "")
  End Sub
  ''' <summary>
  ''' Replaces the current tab's sheet with the defaults from AppData.aZza_IniPrs, after a
  ''' confirmation. The format tab resets only the slot being shown.
  ''' </summary>
  Private Sub aPrs_Reset()
    '
    ' Ｆ／リセット；デフォルト値に戻す
    '
    Dim nRow As Integer = 0
    Dim q As String = ""
    Dim qPrtNme As String = ""
    '
    AppUtilities.q0Msg = "現在表示の設定値を破棄（表示分だけ）し、既定の設定値にリセットします。" + vbCrLf +
        vbCrLf + "リセットしてよろしいですか？"
    AppUtilities.q0Ttl = "■ リセット処理 ■"
    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> MsgBoxResult.Ok Then Exit Sub
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        ' The current slot's name and text are replaced in the arrays by the defaults.
        nRow = n2PrfCur
        Call AppData.aZza_IniPrs(1, nRow, qPrtNme, q)
        q2PrfNmeA(nRow) = qPrtNme
        q2PrfClpA(nRow) = q
        ' n2PrfCur is set to 0 so that aPrs_SelPrf skips writing the old sheet contents back over
        ' the defaults just stored; it is then set back to the same slot.
        n2PrfCur = 0
        Call aPrs_SelPrf(nRow)
        n2PrfCur = nRow
      Case 3
        Call AppData.aZza_IniPrs(2, 0, "", q)
        Call SheetHelper.aXta_SetClpFlx(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, q, 1, False)
        Call aPrs_ClrPaint(ListSheet)
      Case 4
        Call AppData.aZza_IniPrs(3, 0, "", q)
        Call SheetHelper.aXta_SetClpFlx(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, q, 1, False)
        Call aPrs_ClrPaint(InfoSheet)
    End Select
    ' Set on every tab, including tab 1, where the button is disabled.
    b2Chg = True
    AppUtilities.q0Msg = "現在表示の設定値を、既定の設定値にリセットしました。"
    AppUtilities.q0Ttl = "■ リセット処理 ■"
    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
  End Sub
  ''' <summary>
  ''' Shows slot nSel in FormatSheet. The slot currently shown, if any, is first written back into
  ''' the arrays, so edits survive switching slots.
  ''' </summary>
  Private Sub aPrs_SelPrf(ByVal nSel As Integer)
    '
    ' 書式選択
    '
    AppUtilities.EventsEnabled = False
    '
    ' 書式クリップボード変化（変化前）
    '
    If n2PrfCur <> 0 Then
      q2PrfNmeA(n2PrfCur) = SheetHelper.qXta_Get(FormatSheet, 1, 2, 1, False)
      ' The text is read back before the sheet is overwritten; doing it later would lose the edits
      ' made to the outgoing slot.
      q2PrfClpA(n2PrfCur) = SheetHelper.GetClipboardText(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
    End If
    '
    ' 書式設定シートに書式クリップボード設定
    '
    With FormatSheet
      Call SheetHelper.aXta_SetClpFlx(FormatSheet, 1, 1, .MaxColumns, .MaxRows, q2PrfClpA(nSel), 1, False)
    End With
    ' Updated before repainting, so later saves write the sheet into the slot now shown.
    n2PrfCur = nSel
    Call aPrs_ClrPaint(FormatSheet)
    AppUtilities.EventsEnabled = True
  End Sub
  ''' <summary>
  ''' Fills every sheet from DataLoader and the list window: the preview range, the local options,
  ''' the selector buttons, the format row headers, the twenty slot arrays and the list and info
  ''' sheets.
  ''' </summary>
  Private Sub aPrs_SetCon()
    '
    ' 設定値シート表示
    '
    AppUtilities.EventsEnabled = False
    Dim col As Integer = 0
    Dim nRow As Integer = 0
    Dim nRow5 As Integer = 0
    Dim nMaxPrfS As Integer = 0
    ' Indices 0 to 21 are allocated; only 1 to 20 are filled below and read by aPrs_SetDat.
    ReDim q2PrfNmeA(21)
    ReDim q2PrfClpA(21)
    '
    ' 現在行（Big）と最大行数（Big）設定
    '
    With DialogLauncher.ListWindow.GridSheet
      ' Despite its name, col holds the one-based active row of the list grid; both preview ends
      ' start on that row, so the default preview covers that single row.
      col = .ActivePosition.Row + 1
      nMaxPrfS = .MaxRows
    End With
    Call SheetHelper.aXta_SetTxt(PreviewSheet, 1, 1, col.ToString, 1)
    Call SheetHelper.aXta_SetTxt(PreviewSheet, 3, 1, col.ToString, 1)
    '
    ' ローカル情報設定
    '
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 1, DataLoader.LocalSettings.SirCopText1, 1)
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 2, DataLoader.LocalSettings.SirCopText2, 1)
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 3, DataLoader.LocalSettings.SirCopText3, 1)
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 4, DataLoader.LocalSettings.SirPerText1, 1)
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 5, DataLoader.LocalSettings.SirPerText2, 1)
    Call SheetHelper.aXta_SetTxt(LocalSheet, 1, 6, DataLoader.LocalSettings.SirPerText3, 1)
    Call SheetHelper.aXta_SetBol(LocalSheet, 1, 7, DataLoader.LocalSettings.bChkPaper)
    Call SheetHelper.aXta_SetBol(LocalSheet, 1, 8, DataLoader.LocalSettings.bChkPdfDetail)
    ' The combo stores a zero-based index and the sheet helper a one-based one; aPrs_SetDatLcl
    ' subtracts 1 again when reading it back.
    Call SheetHelper.aXta_SetCbo(LocalSheet, 1, 9, DataLoader.LocalSettings.BcdComboIndex + 1)
    '
    ' セルエディタを設定
    '
    With SelectorSheet
      For nRow = 1 To .MaxRows
        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, nRow - 1)
        ' Each selector row gets a button captioned with its slot number in full-width digits,
        ' e.g. row 3 becomes "書式３".
        .CellEditor = New GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor("書式" + StrConv(nRow.ToString, VbStrConv.Wide))
      Next
    End With
    With FormatSheet
      nRow5 = 16
      For nRow = 1 To 72
        ' The 72 header names are placed on row headers 17 to 88, that is 16 + n.
        .RowHeaders(nRow5 + nRow).Caption = SheetHelpers.HeaderState.HeaderNames(nRow)
      Next
    End With
    '
    ' ローカルバックアップ
    '
    For nRow = 1 To SheetHelpers.o1Max.MaxPrefectures
      Select Case nRow
        Case 1
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name01
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName01
        Case 2
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name02
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName02
        Case 3
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name03
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName03
        Case 4
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name04
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName04
        Case 5
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name05
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName05
        Case 6
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name06
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName06
        Case 7
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name07
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName07
        Case 8
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name08
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName08
        Case 9
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name09
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName09
        Case 10
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name10
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName10
        Case 11
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name11
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName11
        Case 12
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name12
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName12
        Case 13
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name13
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName13
        Case 14
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name14
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName14
        Case 15
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name15
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName15
        Case 16
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name16
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName16
        Case 17
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name17
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName17
        Case 18
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name18
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName18
        Case 19
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name19
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName19
        Case 20
          q2PrfNmeA(nRow) = DataLoader.NameValues.Name20
          q2PrfClpA(nRow) = DataLoader.NameValues.ClipboardName20
      End Select
    Next
    '
    ' 印刷一覧設定、印刷情報設定
    '
    Call SheetHelper.aXta_SetClpFlx(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, DataLoader.NameValues.ClipboardItiName, 1, False)
    Call SheetHelper.aXta_SetClpFlx(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, DataLoader.NameValues.ClipboardJhoName, 1, False)
    ' Colour cells are repainted after loading; FormatSheet is repainted later, when aPrs_SelPrf
    ' loads slot 1.
    Call aPrs_ClrPaint(ListSheet)
    Call aPrs_ClrPaint(InfoSheet)
    AppUtilities.EventsEnabled = True
  End Sub
  ''' <summary>
  ''' Copies everything shown on the form into DataLoader: the local options into LocalTable1, and
  ''' the twenty slots plus the list and info sheet text into NameValues. The sheet itself is not
  ''' changed.
  ''' </summary>
  Private Sub aPrs_SetDat()
    '
    ' 印刷値データを変数に設定
    '
    '
    ' ローカルデータ設定
    '
    DataLoader.LocalTable1 = DataLoader.LocalSettings
    Call aPrs_SetDatLcl(DataLoader.LocalTable1)
    '
    ' 書式クリップボード変化（変化前）
    '
    If n2PrfCur <> 0 Then
      ' The slot being shown is written back first, because its arrays hold only what it contained
      ' when it was last loaded.
      q2PrfNmeA(n2PrfCur) = SheetHelper.qXta_Get(FormatSheet, 1, 2, 1, False)
      q2PrfClpA(n2PrfCur) = SheetHelper.GetClipboardText(FormatSheet, 1, 1, FormatSheet.MaxColumns, FormatSheet.MaxRows, 1)
    End If
    '
    ' Formデータ設定
    '
    DataLoader.NameValues.Name01 = q2PrfNmeA(1)
    DataLoader.NameValues.Name02 = q2PrfNmeA(2)
    DataLoader.NameValues.Name03 = q2PrfNmeA(3)
    DataLoader.NameValues.Name04 = q2PrfNmeA(4)
    DataLoader.NameValues.Name05 = q2PrfNmeA(5)
    DataLoader.NameValues.Name06 = q2PrfNmeA(6)
    DataLoader.NameValues.Name07 = q2PrfNmeA(7)
    DataLoader.NameValues.Name08 = q2PrfNmeA(8)
    DataLoader.NameValues.Name09 = q2PrfNmeA(9)
    DataLoader.NameValues.Name10 = q2PrfNmeA(10)
    DataLoader.NameValues.Name11 = q2PrfNmeA(11)
    DataLoader.NameValues.Name12 = q2PrfNmeA(12)
    DataLoader.NameValues.Name13 = q2PrfNmeA(13)
    DataLoader.NameValues.Name14 = q2PrfNmeA(14)
    DataLoader.NameValues.Name15 = q2PrfNmeA(15)
    DataLoader.NameValues.Name16 = q2PrfNmeA(16)
    DataLoader.NameValues.Name17 = q2PrfNmeA(17)
    DataLoader.NameValues.Name18 = q2PrfNmeA(18)
    DataLoader.NameValues.Name19 = q2PrfNmeA(19)
    DataLoader.NameValues.Name20 = q2PrfNmeA(20)
    DataLoader.NameValues.ClipboardName01 = q2PrfClpA(1)
    DataLoader.NameValues.ClipboardName02 = q2PrfClpA(2)
    DataLoader.NameValues.ClipboardName03 = q2PrfClpA(3)
    DataLoader.NameValues.ClipboardName04 = q2PrfClpA(4)
    DataLoader.NameValues.ClipboardName05 = q2PrfClpA(5)
    DataLoader.NameValues.ClipboardName06 = q2PrfClpA(6)
    DataLoader.NameValues.ClipboardName07 = q2PrfClpA(7)
    DataLoader.NameValues.ClipboardName08 = q2PrfClpA(8)
    DataLoader.NameValues.ClipboardName09 = q2PrfClpA(9)
    DataLoader.NameValues.ClipboardName10 = q2PrfClpA(10)
    DataLoader.NameValues.ClipboardName11 = q2PrfClpA(11)
    DataLoader.NameValues.ClipboardName12 = q2PrfClpA(12)
    DataLoader.NameValues.ClipboardName13 = q2PrfClpA(13)
    DataLoader.NameValues.ClipboardName14 = q2PrfClpA(14)
    DataLoader.NameValues.ClipboardName15 = q2PrfClpA(15)
    DataLoader.NameValues.ClipboardName16 = q2PrfClpA(16)
    DataLoader.NameValues.ClipboardName17 = q2PrfClpA(17)
    DataLoader.NameValues.ClipboardName18 = q2PrfClpA(18)
    DataLoader.NameValues.ClipboardName19 = q2PrfClpA(19)
    DataLoader.NameValues.ClipboardName20 = q2PrfClpA(20)
    ' The list and info sheets have no slots, so their text is read straight from the sheets.
    DataLoader.NameValues.ClipboardItiName = SheetHelper.GetClipboardText(ListSheet, 1, 1, ListSheet.MaxColumns, ListSheet.MaxRows, 1)
    DataLoader.NameValues.ClipboardJhoName = SheetHelper.GetClipboardText(InfoSheet, 1, 1, InfoSheet.MaxColumns, InfoSheet.MaxRows, 1)
  End Sub
  ''' <summary>
  ''' Reads the nine local rows from LocalSheet into the given structure; it is the read-back
  ''' counterpart of the local block in aPrs_SetCon, including the -1 on the combo index.
  ''' </summary>
  Private Sub aPrs_SetDatLcl(ByRef oRetLcl As DataLoader.LclStr)
    '
    ' ローカルデータ設定
    '
    With oRetLcl
      .SirCopText1 = SheetHelper.qXta_Get(LocalSheet, 1, 1, 1, False)
      .SirCopText2 = SheetHelper.qXta_Get(LocalSheet, 1, 2, 1, False)
      .SirCopText3 = SheetHelper.qXta_Get(LocalSheet, 1, 3, 1, False)
      .SirPerText1 = SheetHelper.qXta_Get(LocalSheet, 1, 4, 1, False)
      .SirPerText2 = SheetHelper.qXta_Get(LocalSheet, 1, 5, 1, False)
      .SirPerText3 = SheetHelper.qXta_Get(LocalSheet, 1, 6, 1, False)
      .bChkPaper = SheetHelper.bXta_Get(LocalSheet, 1, 7)
      .bChkPdfDetail = SheetHelper.bXta_Get(LocalSheet, 1, 8)
      .BcdComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 9) - 1
    End With
  End Sub
  ''' <summary>
  ''' Chooses a dialog from the one-based column of the pressed drop-down: colour column, font
  ''' column, or column 1 on row 1 for the default font. Other cells do nothing.
  ''' </summary>
  Private Sub aPrs_TxtDrp(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, e As CellNotifyEventArgs)
    '
    ' 内容ボタンクリック
    '
    Dim nCol As Integer = 0
    Dim nRow As Integer = 0
    With e.Position
      nCol = .Column + 1
      nRow = .Row + 1
    End With
    Select Case nCol
      Case n2ColClr
        ' The helper is called before each dialog opens; cells that lead to no dialog skip it.
        Call SheetHelper.CancelNonDropDown(oXta, e)
        Call aPrs_DiaClr(oXta, nRow)
      Case n2ColFnt
        Call SheetHelper.CancelNonDropDown(oXta, e)
        Call aPrs_DiaFnt(oXta, nRow)
      Case 1
        Select Case nRow
          Case 1
            Call SheetHelper.CancelNonDropDown(oXta, e)
            Call aPrs_DiaFnt(oXta, nRow)
        End Select
    End Select
  End Sub
  ''' <summary>
  ''' Checks that an imported text has exactly the row count of the current tab's sheet: 97 for the
  ''' format sheet, 18 for the list sheet and 29 for the info sheet. On a mismatch it shows a
  ''' warning naming the expected settings.
  ''' </summary>
  Private Function bPrs_InnOk(ByVal qClp As String) As Boolean
    '
    ' 入力されたファイル内容の行数が正しいか？
    '
    Dim b As Boolean = False
    Dim nRowS As Integer = 0
    Dim n As Integer = 0
    Dim qDsp As String = ""
    Select Case PrintTabs.SelectedIndex + 1
      Case 2
        qDsp = "印刷書式設定"
        n = 97
      Case 3
        qDsp = "印刷一覧設定"
        n = 18
      Case 4
        qDsp = "印刷情報設定"
        n = 29
    End Select
    ' The count comes from the text helper; with n left at 0 on any other tab, only a text with
    ' zero rows would pass.
    nRowS = AppUtilities.n_TxtRowS(qClp)
    If nRowS = n Then
      b = True
    Else
      AppUtilities.q0Msg = "入力ファイルが正しくありません。" + vbCrLf +
        vbCrLf + "正しい" + qDsp + "の設定値ファイルを指定してください。"
      AppUtilities.q0Ttl = "■ 入力不正 ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
    End If
    bPrs_InnOk = b
  End Function
  ''' <summary>
  ''' Returns True only when both the local and the print data were saved. The form closes on True
  ''' after the close prompt, and b2Chg is cleared only on that path.
  ''' </summary>
  Private Function bPrs_Sve() As Boolean
    '
    ' Ｆ／保存
    '
    bPrs_Sve = False
    '
    ' クリップボード変化後処理
    '
    Call aPrs_SetDat()
    ' The previous LocalSettings is kept in LocalTable2, so a failed "lcl" save can put it back.
    DataLoader.LocalTable2 = DataLoader.LocalSettings
    DataLoader.LocalSettings = DataLoader.LocalTable1
    If DataLoader.SaveData("lcl", "", "") = False Then
      DataLoader.LocalSettings = DataLoader.LocalTable2
      Exit Function
    End If
    ' If this second save fails, LocalSettings keeps the new values and b2Chg stays set.
    If DataLoader.SaveData("prs", "", "") = False Then Exit Function
    b2Chg = False
    ' The confirmation message appears only when this setting is on; the result is True either
    ' way.
    If DataLoader.LocalSettings.DiaFinishChecked = True Then
      AppUtilities.q0Msg = "保存しました。"
      AppUtilities.q0Ttl = "■ ファイル保存 ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
    End If
    bPrs_Sve = True
  End Function
End Class
