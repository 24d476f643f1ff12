' Shows the list window's rows in a multi-select sheet and returns the user's picked row numbers
' through the shared LinkIntArray and LinkCount. Load records the requested kind from LinkText,
' resets LinkCount and builds the sheet formats and form size. Shown then copies column
' visibility, widths and captions from the list window's grid, colours column 0 of each row, and
' only then reveals the sheet. Cell values are never stored in the sheet: virtual mode pulls each
' one from q1AasA on demand. The decide button, or Return, records selected rows and closes; the
' end button, or Esc, closes with LinkCount left at zero.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.Containers

''' <summary>
''' 複数の顧客ファイル選択
''' </summary>
Public Class MultiCustomerFileForm

    ''' <summary>
    ''' Enforced in aFlx_Prp as a floor under the 95%-of-screen size, so small screens still get a
    ''' 600 by 600 form.
    ''' </summary>
    Private Const z2FrmMinHei As Integer = 600  'フォームサイズ最小高さ
    Private Const z2FrmMinWid As Integer = 600  'フォームサイズ最小幅
    Private Const z2FrmTtl As String = "複数顧客ファイル"   'タイトル表示文字列

    '↓指定しない場合は""になります（Private q2Knd As String ）
    Private q2Knd As String = ""    'メインフォームに渡される処理種別

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　ロード
    '------------------------------------------------------------
    Private Sub MultiCustomerFileForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' Kept hidden until Shown has copied the columns and applied row colours, so the user
        ' never sees a half-built sheet.
        CustomerSheet.Visible = False
        ' Must be captured before aFlx_Prp runs, because that method picks the bottom label's verb
        ' from q2Knd.
        q2Knd = LinkText
        ' Reset here so that closing without deciding hands the caller zero selected rows.
        LinkCount = 0
        '
        '-----
        ' フォーム自動サイズ補正
        a_FrmHid(Me)

        ' Builds formats, colours, label text and form size before the form is first shown.
        Call aFlx_Prp()                 'プロパティメソッド
        ' Switched on after initialisation; from here on, displayed values come from
        ' CellValueNeeded.
        CustomerSheet.VirtualMode = True      '表示高速化

    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　表示直前
    '------------------------------------------------------------
    Private Sub MultiCustomerFileForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        ' Columns are copied first so the colouring below works on the final column layout.
        Call aFlx_SetCon()              ' 初期処理（setconメソッド）

        Call aFlx_ScrClr()              ' 1行おきに色設定(画面表示処理で最後に行う)

        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        ' Revealed and focused only after all setup, so keyboard handling starts on the sheet.
        With CustomerSheet
            .Visible = True
            .Focus()
        End With

        '
        '-----
        a_FrmCtr(Me, False)             '　フォームを中央に移動

    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　すべて選択(全選択)メニューボタン
    '   複数の顧客ファイル選択画面　すべて解除(全解除)メニューボタン
    '------------------------------------------------------------
    Private Sub BtnAll1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAll1.Click
        ' 1 means select all rows; 2 (next handler) means clear every selection.
        Call aFlx_All(1)
    End Sub
    Private Sub BtnAll2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAll2.Click
        Call aFlx_All(2)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　決定ボタン
    '------------------------------------------------------------
    Private Sub BtnEnt1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEnt1.Click
        ' aFlx_Ent closes the form itself after recording the selection.
        Call aFlx_Ent()
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　終了ボタン
    '------------------------------------------------------------
    Private Sub BtnEsc1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　ヘルプボタン
    '------------------------------------------------------------
    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpButton.Click
        Call ShowHelpTopic(Me, "flx1")
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　CellNotifyイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CustomerSheet.CellNotify
        Dim bLen_Flg As Boolean = 0
        Dim bKbn_Flg As Boolean = 0
        Dim bSix_Flg As Boolean = 0
        Call OnCellNotify(CustomerSheet, e, 1, bKbn_Flg, bLen_Flg, bSix_Flg)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　CellValueNeededイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_CellValueNeeded(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellValueEventArgs) Handles CustomerSheet.CellValueNeeded
        With e.Position
            ' Sheet positions are zero-based while q1AasA is indexed from 1, so the cell at column
            ' 0, row 0 shows q1AasA(1, 1).
            e.Value = q1AasA(.Column + 1, .Row + 1)
        End With
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　ColumnWidthChangedイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CustomerSheet.ColumnWidthChanged
        Call aXta_ColWid(CustomerSheet)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　GotFocusイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerSheet.GotFocus
        Call SheetHelper.OnGotFocus(CustomerSheet)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　KeyDownイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CustomerSheet.KeyDown
        Dim bReturn_Flg As Boolean = False
        Dim bReturn2_Flg As Boolean = False

        ' aXta_KeyDwn reports through the two flags whether Return or Esc was handled; the buttons
        ' are then clicked so keys and buttons share one code path.
        Call aXta_KeyDwn(CustomerSheet, e, 11, bReturn_Flg, bReturn2_Flg)

        '
        If bReturn_Flg = True Then
            ' リターンキーサブルーチン
            BtnEnt1.PerformClick()
        End If

        ' Checked independently of the Return flag, so each flag triggers its own button.
        If bReturn2_Flg = True Then
            ' Escキーサブルーチン
            BtnEsc1.PerformClick()
        End If
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　KeyPressイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CustomerSheet.KeyPress
        Dim bKeyPrs_Flg As Boolean = False
        Call aXta_KeyPrs(e, bKeyPrs_Flg)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　KeyUpイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CustomerSheet.KeyUp
        Call aXta_KeyUpp(CustomerSheet, e)
    End Sub

    '------------------------------------------------------------
    '   複数の顧客ファイル選択画面　LeaveCellイベント
    '------------------------------------------------------------
    Private Sub CustomerSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CustomerSheet.LeaveCell
        Call aXta_LeaveCel(CustomerSheet)
    End Sub

#Region "メソッド"

    ''' <summary>
    ''' 全てを選択　全てを解除
    ''' </summary>
    ''' <param name="nKnd">選択⇒1　解除⇒2</param>
    Private Sub aFlx_All(ByVal nKnd As Integer)
        With CustomerSheet
            Select Case nKnd
                'すべて選択
                Case 1
                    ' UIAddSelection adds to any existing selection; 86 - 1 and MaxRows - 1 are
                    ' zero-based last indexes, matching the 86 columns copied in aFlx_SetCon.
                    .UIAddSelection(New Range(2, 0, 86 - 1, .MaxRows - 1))

                    'すべて解除
                Case 2
                    .UIClearAllSelection()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' 配列ごとセットする
    ''' </summary>
    Private Sub aFlx_Ent()
        Dim nRow As Integer = 0

        With CustomerSheet
            ' Index 0 is unused; entries 1 to LinkCount hold 1-based row numbers, so MaxRows + 1
            ' leaves room even if every row is selected.
            ReDim LinkIntArray(.MaxRows + 1)
            LinkCount = 0

            For nRow = 1 To .MaxRows
                If .Rows(nRow - 1).Selected Then
                    LinkCount = LinkCount + 1
                    ' Example: if sheet rows 0 and 2 are selected, LinkCount ends at 2 with
                    ' LinkIntArray(1) = 1 and LinkIntArray(2) = 3.
                    LinkIntArray(LinkCount) = nRow
                End If
            Next nRow

        End With
        ' Closes even with nothing selected; the caller then sees LinkCount = 0.
        Me.Close()
    End Sub

    ''' <summary>
    ''' プロパティメソッド
    ''' </summary>
    Private Sub aFlx_Prp()
        Dim nCol As Integer = 0
        Dim nWid As Integer = 0
        Dim nHei As Integer = 0

        Call ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)   'フォームスタイル設定
        Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))   '配色の初期処理

        '環境変数の設定
        CurrentSettings.nOprMod = 23                        '操作モード
        CurrentSettings.CellEditEnabled = False                     'セル操作は入力モード
        CurrentSettings.bResizeCol = True                   '列幅変更True
        CurrentSettings.nScrBar = 5                         '垂直スクロールバーのみ
        CurrentSettings.BorderStyleIndex = 2                         'グレー細実線
        ' Row count follows the list window's grid so every row of q1AasA has a sheet row.
        CurrentSettings.nRowS = ListWindow.GridSheet.MaxRows   '行の状態（アサの行数に合わせる）

        '**********************************'
        '★フォーマットの初期処理
        '**********************************'
        Call InitializeSheet(CustomerSheet)                     '初期処理

        '書式設定（日付）
        For nCol = 39 To 50
            ' Columns 39 to 50, twelve in all, get the date format.
            Call FormatDateCells(CustomerSheet, nCol, -1, False, False, False)
        Next

        Call aZzc_HedFmtAasNum(CustomerSheet, HeaderState.bNumZero, False)

        'フォーマットの配置Cellに対して行う
        '書式設定（数値）
        Call aXta_FmtNum(CustomerSheet, 80, -1, HeaderState.bNumZero, HeaderState.AahCommaEnabled(8), n1KtaNum, HeaderState.AahKetaCounts(8), j1KtaNum * -1, j1KtaNum, False, True, False, 1)

        Call aXta_RowClr(CustomerSheet, o1ClrSel1, o1ClrSel2)    '行全体の色設定
        '
        Call aZzc_AasFixCol(CustomerSheet)

        ' フォーム自動フィット対応 20091130
        With CustomerSheet
            ' Fill docking lets the sheet grow and shrink with the form.
            .Dock = DockStyle.Fill  'フォーム自動フィット対応
        End With

        With BottomLabel
            ' Any kind other than these three leaves the label's existing text in place, and the
            ' fixed sentence is still appended to it.
            Select Case q2Knd
                Case "cpy"
                    .Text = "コピー"
                Case "mve"
                    .Text = "移動"
                Case "del"
                    .Text = "削除"
            End Select
            .Text = .Text & "する複数の顧客ファイルを選択してください。（拡張複数選択対応）"
        End With

        ' ヘルプボタン表示設定 20100203
        Call ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)


        ' フォームサイズ設定 20100319 +
        Call a_ScreenSiz(1, nWid, nHei)
        '
        With Me
            ' Set before Width and Height so a 95% size below 600 is raised to the minimum instead
            ' of shrinking the form.
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)   'フォームサイズ最小値設定
            ' Example: a width of 1920 from a_ScreenSiz gives 1920 × 0.95 = 1824.
            .Width = CType(nWid * 0.95, Integer)                'フォームサイズ設定
            .Height = CType(nHei * 0.95, Integer)               'フォームサイズ設定
        End With
        ' フォームサイズ設定 20100319 -

    End Sub

    ''' <summary>
    ''' 1行おきに色設定
    ''' </summary>
    Private Sub aFlx_ScrClr()
        Dim nGyo As Integer = 0
        Dim nMax As Integer = 0
        Dim oColA As Color = Nothing
        Dim oColB As Color = Nothing
        Dim z2AasAGyo As String = ""
        Dim z2AasBGyo As String = ""

        With CustomerSheet
            'nMax = 画面行数
            nMax = .MaxRows

            ' Screens(2) and Screens(3) each pair a colour with the column-1 value that selects
            ' it; Screens(1) supplies the fallback colour.
            oColA = Screens(2).HighlightColor
            z2AasAGyo = Screens(2).Result

            oColB = Screens(3).HighlightColor
            z2AasBGyo = Screens(3).Result

            For nGyo = 1 To nMax

                ' The cursor is moved to column 0 of each row so CellBackColor colours that single
                ' cell.
                .CellPosition = New Position(0, nGyo - 1)

                ' Case values are tried in order, so if both Result strings were equal, oColA
                ' would win.
                Select Case q1AasA(1, nGyo)
                    Case z2AasAGyo                       'アサ時間
                        .CellBackColor = oColA
                    Case z2AasBGyo                       '深夜時間
                        .CellBackColor = oColB
                    Case Else
                        .CellBackColor = Screens(1).HighlightColor
                End Select

            Next

            Try
                ' Dotted grey border around column 0 for every row; any exception, for example
                ' with zero rows, is discarded so the form still opens.
                .SetBorder(New Range(0, 0, 0, nMax - 1), New BorderLine(Color.DarkGray, BorderLineStyle.Dotted), Borders.All)
            Catch ex As Exception
            End Try
        End With
    End Sub

    ''' <summary>
    ''' フォームコントロール制御
    ''' </summary>
    Private Sub aFlx_SetCon()
        '▼コントロール制御(基本は非表示にしない)
        Dim nCol As Integer = 0

        ' Sized 87 so that 1-based indexes 1 to 86 fit; index 0 stays unused.
        Dim b0HidA(87) As Boolean
        Dim bwHidA(87) As Integer
        Dim u0TxtA(87) As String
        With DialogLauncher.ListWindow.GridSheet
            For nCol = 1 To 86
                ' Column nCol - 1 of the source grid feeds slot nCol, keeping both sheets aligned
                ' column by column.
                b0HidA(nCol) = .Columns(nCol - 1).Hidden
                bwHidA(nCol) = .Columns(nCol - 1).Width
                u0TxtA(nCol) = .ColumnHeaders(nCol - 1).Caption
            Next
        End With
        With CustomerSheet
            For nCol = 1 To 86
                ' Each of the 86 columns gets the source grid's hidden state, width and caption,
                ' so both sheets show the same layout.
                .Columns(nCol - 1).Hidden = b0HidA(nCol)
                .Columns(nCol - 1).Width = bwHidA(nCol)
                .ColumnHeaders(nCol - 1).Caption = u0TxtA(nCol)
            Next
        End With
    End Sub

#End Region

End Class
