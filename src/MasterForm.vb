' Runs a master-list form with two ElTabelle sheets: XtaGen1 holds the master rows (a class column
' and data columns up to n2ColS), and MasterSheet is a control panel whose cells act as buttons,
' combo boxes and Boolean fields. Load sets the form and sheet properties, Shown fills both sheets
' from DataLoader.MasterData, and a one-shot timer then centers the form.
' DataLoader.MasterData.MasterPrice picks the mode: 3 shows Save and Close, uses edit row colors
' and asks to save on close, while other values show Enter and Escape, and a value of 1 lets a row
' be picked by double-click or key. Rows move between the grid and DataLoader.MasterData.qClpAll
' as clipboard-format text, and aMas_Sve writes them out through DataLoader.SaveData, with b2Chg
' tracking unsaved changes in between.
Option Explicit On
Option Strict Off

Imports GrapeCity.Win.ElTabelleSheet

Public Class MasterForm
    Const z2FrmTtl As String = "マスタ"             'タイトル名
    Const z2FrmMinHei As Integer = 600              '最小高さ
    Const z2FrmMinWid As Integer = 760              '最小幅

    ''' <summary>
    ''' Set when the grid helpers report an edit and by row buttons, tidy, import and mode-3 sorts;
    ''' cleared by a successful aMas_Sve and on close. In mode 3, FormClosing hands it to the save
    ''' prompt.
    ''' </summary>
    Private b2Chg As Boolean = False              'フォームデータ変更フラグ
    ''' <summary>
    ''' Number of grid columns that form one row. Row copies, saves and filters take columns 1 to
    ''' n2ColS. Column 1 holds the class number, so export, tidy, import and nMas_GenRowS look only
    ''' at columns 2 to n2ColS.
    ''' </summary>
    Private n2ColS As Integer = 3               'データ始まり先頭列

    ''' <summary>
    ''' Only mode 3 prompts. n_UnloadCnf receives b2Chg. A result of -1 saves without a completion
    ''' message and lets the form close. A result of 0 cancels the close and leaves b2Chg as it was.
    ''' Any other result closes without saving.
    ''' </summary>
    Private Sub MasterForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim nRes As Integer = 0             'メッセージボックス応答

        Select Case DataLoader.MasterData.MasterPrice
            Case 3
                nRes = My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
                Select Case nRes
                    Case -1
                        Call aMas_Sve(False)
                    Case 0
                        e.Cancel = True
                        Exit Sub
                End Select
        End Select

        ' Reached for every mode and every result except 0, so a form that does close never leaves
        ' b2Chg set.
        b2Chg = False
    End Sub

    ''' <summary>
    ''' Both sheets stay hidden while properties are applied and are shown only in Shown, after
    ''' aMas_SetCon has filled them. aMas_Edi runs after aMas_Prp because it adjusts the column
    ''' widths that aMas_Prp sets (column 0 at 40, column 1 at 500).
    ''' </summary>
    Private Sub MasterForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        MasterSheet.Visible = False
        XtaGen1.Visible = False

        'フォームの非表示
        Call AppUtilities.a_FrmHid(Me)

        Call aMas_Prp()     'フォームのプロパティの設定
        Call aMas_Edi()     'フォームのイベント編集
    End Sub
    ''' <summary>
    ''' Data is pasted here rather than in Load, after the form is first displayed. The grid then
    ''' takes focus, and StartupTimer moves the centering to a later tick.
    ''' </summary>
    Private Sub MasterForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Call aMas_SetCon()                  '一般データのセッティング

        MasterSheet.Visible = True
        With XtaGen1
            .Visible = True
            .Focus()
        End With
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        StartupTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' The timer disables itself before centering, so the form is positioned once, after it has
    ''' been shown and sized.
    ''' </summary>
    Private Sub StartupTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartupTimer.Tick

        StartupTimer.Enabled = False

        'フォームの位置（Center限定）
        Call AppUtilities.a_FrmCtr(Me, False)
    End Sub

    ''' <summary>
    ''' Closing goes through MasterForm_FormClosing, so in mode 3 the save prompt still applies.
    ''' </summary>
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()      'フォームのアンロード
    End Sub
    ''' <summary>
    ''' aMas_Ent records the selection and then closes the form.
    ''' </summary>
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        Call aMas_Ent()         '決定
    End Sub
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()              'フォームのアンロード
    End Sub
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Call SheetHelpers.ShowHelpTopic(Me, "mas1")
    End Sub
    ''' <summary>
    ''' Saves with the completion message enabled, unlike the saves run from closing and from
    ''' learning.
    ''' </summary>
    Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        Call aMas_Sve(True)         '保存
    End Sub

    ''' <summary>
    ''' Double-click picks the row only when MasterPrice is 1; other modes ignore it.
    ''' </summary>
    Private Sub XtaGen1_CellDoubleClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles XtaGen1.CellDoubleClick

        Select Case DataLoader.MasterData.MasterPrice
            Case 1
                Call aMas_Ent()         '決定
        End Select
    End Sub
    ''' <summary>
    ''' The form's b2Chg is the change-flag argument here, whereas MasterSheet_CellNotify passes a
    ''' local flag.
    ''' </summary>
    Private Sub XtaGen1_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaGen1.CellNotify

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ
        Dim bChgFlg As Boolean = False              'データ変更有りフラグ
        Dim bNxtFoc As Boolean = False              '次の入力項目へフォーカスを移す要求フラグ

        'セルの通知処理
        Call SheetHelper.OnCellNotify(XtaGen1, e, 1, b2Chg, bDlgFlg, bNxtFoc)
    End Sub
    Private Sub XtaGen1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaGen1.ColumnWidthChanged

        '活性時の列幅変更処理
        Call SheetHelper.aXta_ColWid(XtaGen1)
    End Sub
    Private Sub XtaGen1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XtaGen1.GotFocus

        'アクティブセルの設定
        Call SheetHelper.OnGotFocus(XtaGen1)
    End Sub
    ''' <summary>
    ''' aXta_KeyDwn reports through bDlgFlg and bClsFlg which key action it saw. In mode 1 these
    ''' press Enter or Escape programmatically, so the same paths as the buttons run. Other modes
    ''' ignore both flags.
    ''' </summary>
    Private Sub XtaGen1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyDown

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ
        Dim bClsFlg As Boolean = False               'フォーム終了フラグ

        'キーイベント（押下）処理
        Call SheetHelper.aXta_KeyDwn(XtaGen1, e, 11, bDlgFlg, bClsFlg)

        Select Case DataLoader.MasterData.MasterPrice
            Case 1
                If bDlgFlg = True Then BtnEnt1.PerformClick()  '決定
                If bClsFlg = True Then BtnEsc1.PerformClick()  '取消
        End Select
    End Sub
    Private Sub XtaGen1_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaGen1.LeaveCell

        'デアクティブセル対象化処理
        Call SheetHelper.aXta_LeaveCel(XtaGen1)
    End Sub
    ''' <summary>
    ''' Unlike MasterSheet_KeyPress, this passes the form's b2Chg rather than a local flag.
    ''' </summary>
    Private Sub XtaGen1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaGen1.KeyPress

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ

        'キーイベント（入力）処理
        Call SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub
    Private Sub XtaGen1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyUp

        'キーイベント（押上）処理
        Call SheetHelper.aXta_KeyUpp(XtaGen1, e)
    End Sub

    ''' <summary>
    ''' A panel cell reports through bDlgFlg when a button cell was activated, and only then does
    ''' aMas_Btn dispatch by the button's caption. The change flag here is local, so panel input
    ''' does not set b2Chg.
    ''' </summary>
    Private Sub MasterSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles MasterSheet.CellNotify

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ
        Dim bChgFlg As Boolean = False              'データ変更有りフラグ
        Dim bNxtFoc As Boolean = False              '次の入力項目へフォーカスを移す要求フラグ

        'セルの通知処理
        Call SheetHelper.OnCellNotify(MasterSheet, e, 1, bChgFlg, bDlgFlg, bNxtFoc)
        If bDlgFlg = True Then
            Call aMas_Btn(e)            'ボタン処理
        End If
    End Sub
    Private Sub MasterSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles MasterSheet.ColumnWidthChanged

        '活性時の列幅変更処理
        Call SheetHelper.aXta_ColWid(MasterSheet)
    End Sub
    Private Sub MasterSheet_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterSheet.GotFocus

        'アクティブセルの設定
        Call SheetHelper.OnGotFocus(MasterSheet)
    End Sub
    Private Sub MasterSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MasterSheet.KeyDown

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ
        Dim bClsFlg As Boolean = False               'フォーム終了フラグ

        'キーイベント（押下）処理
        Call SheetHelper.aXta_KeyDwn(MasterSheet, e, 11, bDlgFlg, bClsFlg)
    End Sub
    Private Sub MasterSheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MasterSheet.KeyPress

        Dim bDlgFlg As Boolean = False               'ダイアログ起動フラグ

        'キーイベント（入力）処理
        Call SheetHelper.aXta_KeyPrs(e, bDlgFlg)
    End Sub
    Private Sub MasterSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MasterSheet.KeyUp

        'キーイベント（押上）処理
        Call SheetHelper.aXta_KeyUpp(MasterSheet, e)
    End Sub
    Private Sub MasterSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles MasterSheet.LeaveCell

        'デアクティブセル対象化処理
        Call SheetHelper.aXta_LeaveCel(MasterSheet)
    End Sub

    ''' <summary>
    ''' e.Position is zero-based, while qXta_Btn takes a one-based column and row, hence the +1 on
    ''' each. The returned caption selects the action, and a caption not listed below does nothing.
    ''' </summary>
    Private Sub aMas_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        'ボタン処理

        Dim nActC As Integer = 0.0               'アクティブセル列
        Dim nActR As Integer = 0.0               'アクティブセル行
        Dim qBtn As String = ""                     '選択されたボタンの名称

        'アクティブセル位置の保存
        With e.Position
            nActC = .Column + 1
            nActR = .Row + 1
        End With

        'ボタンの種類
        qBtn = SheetHelper.qXta_Btn(MasterSheet, nActC, nActR)
        Select Case qBtn
            Case "昇順"
                Call aMas_Srt(1)            '昇順
            Case "降順"
                Call aMas_Srt(2)            '降順
            Case "抽出実行"
                Call aMas_Flt(1)            '抽出実行
            Case "抽出クリア"
                Call aMas_Flt(0)            '抽出クリア

            Case "整理", "インポート", "エクスポート"
                Call aMas_Utl(qBtn)         '整理、インポート、エクスポート

            Case "行挿入", "行削除", "行追加", "上移動", "下移動", "全行削除"
                Call aMas_Row(qBtn)         '行挿入、行削除、行追加、上移動、下移動、全行削除

        End Select

    End Sub

    ''' <summary>
    ''' Marks one-based rows nRow1 to nRow2 as class nCla: column 0 gets a gray background and the
    ''' class number as text, and thin borders are drawn over columns 0 to n2ColS-1. Example: nRow1
    ''' = nRow2 = 5 styles only grid row index 4. Every row this form creates passes through here so
    ''' that new rows match loaded ones.
    ''' </summary>
    Private Sub aMas_ClaBakClr(ByVal nCla As Integer, ByVal nRow1 As Integer, ByVal nRow2 As Integer)

        '分類の背景色処理

        With XtaGen1

            .CellRange = New Range(0, nRow1 - 1, 0, nRow2 - 1)
            .CellBackColor = Color.Gainsboro
            .CellText = nCla.ToString

            .SetBorder(New Range(0, nRow1 - 1, n2ColS - 1, nRow2 - 1), New BorderLine(Color.DarkGray, BorderLineStyle.Thin), Borders.All)
        End With

    End Sub
    ''' <summary>
    ''' With at most one class, the class column is hidden and its width is added to column 1, so
    ''' the grid keeps its overall width; for example, 40 plus 500 makes column 1 540 wide.
    ''' </summary>
    Private Sub aMas_Edi()
        'フォームのイベント編集

        With XtaGen1
            If SheetHelpers.o1Max.MaxClasses <= 1 Then
                .Columns(0).Hidden = True
                .Columns(1).Width += .Columns(0).Width
            End If
        End With
    End Sub
    ''' <summary>
    ''' aMas_SetDat stores the selection in DataLoader.MasterData and sets MasterEntry before the
    ''' form closes.
    ''' </summary>
    Private Sub aMas_Ent()
        '決定

        Call aMas_SetDat()      'データの編集

        Me.Close()              'フォームのアンロード

    End Sub
    ''' <summary>
    ''' An nKnd of 1 filters and any other value clears. The filter reads three panel cells
    ''' (one-based column, row): the field name at (1,2), the search text at (3,2) and the fuzzy
    ''' flag at (7,2).
    ''' </summary>
    Private Sub aMas_Flt(ByVal nKnd As Integer)
        '抽出

        Dim bFzy As Boolean = False               '曖昧検索フラグ
        Dim nFld As Integer = 0.0                '抽出列
        Dim nActR As Integer = 0.0               'アクティブセル行

        Dim qFld As String = ""                     '抽出項目
        Dim qFlt As String = ""                     '抽出内容

        Select Case nKnd
            Case 1
                '抽出実行

                '曖昧検索の取得
                qFld = SheetHelper.qXta_Get(MasterSheet, 1, 2, 1, False)
                qFlt = SheetHelper.qXta_Get(MasterSheet, 3, 2, 1, False)
                bFzy = SheetHelper.bXta_Get(MasterSheet, 7, 2)

                ' Search text that is empty or only trailing spaces does no filtering; focus just
                ' returns to the search cell.
                If qFlt.TrimEnd = "" Then
                    '未入力の場合（条件クリア、空白行削除のみ行う）

                    Call SheetHelper.MoveActive(MasterSheet, 3, 2)
                    Exit Sub
                End If

                '抽出列の設定
                nFld = nMas_Fld(XtaGen1, qFld)
                ' nMas_Fld returns 0 when no grid header matches the chosen name, and the filter
                ' stops there.
                If nFld = 0 Then Exit Sub
                Call aMas_FltExe(XtaGen1, nFld, qFlt, bFzy)
            Case Else '0（抽出クリア）
                '条件項目のクリア
                Call SheetHelper.aXta_SetTxt(MasterSheet, 3, 2, "", 1)

                With XtaGen1
                    .Redraw = False

                    ' Setting MaxRows to 0 before nRowS discards the filtered rows. The snapshot
                    ' in qClpAll, as last loaded or saved by aMas_Sve, is then pasted back.
                    .MaxRows = 0
                    .MaxRows = DataLoader.MasterData.nRowS
                    Call SheetHelper.aXta_SetClpSpd(XtaGen1, DataLoader.MasterData.qClpAll, False)

                    ' A filter with no matches disables the grid and the Enter button. They are
                    ' turned back on here only when the restored grid has rows.
                    If BtnEnt1.Enabled = False And .MaxRows > 0 Then
                        .Enabled = True
                        BtnEnt1.Enabled = True
                    End If

                    .Focus()
                    .Redraw = True
                End With

                '行アクティブセル移動
                Select Case DataLoader.MasterData.MasterClass
                    Case -1
                    Case Else
                        ' Clearing re-enables panel cell (0,2), which aMas_FltExe disabled, except
                        ' when MasterClass is -1, where aMas_Prp keeps it disabled from the start.
                        ' aMas_SetDat checks this cell before moving a row to the top.
                        With MasterSheet
                            .CellPosition = New Position(0, 2)
                            .CellEnabled = True
                        End With
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Tests the text of column nFld in every row with n_Instr against qFlt, fuzzily when bFzy is
    ''' set, and collects the clipboard text of columns 1 to n2ColS for each hit. The grid is then
    ''' rebuilt with only those rows, in their original order. Example: 5 rows with hits on rows 2
    ''' and 4 leave a 2-row grid holding those two. With no hit, the grid is emptied and both it and
    ''' Enter are disabled.
    ''' </summary>
    Private Sub aMas_FltExe(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nFld As Integer, ByVal qFlt As String, ByVal bFzy As Boolean)
        '漸次検索処理

        Dim nCnt As Integer = 0
        Dim nRow As Integer = 0
        Dim sbDat As System.Text.StringBuilder = New System.Text.StringBuilder   '検索データ


        With oXta
            .Redraw = False

            ' CellText reads the cell chosen by CellPosition, so each row is positioned before it
            ' is tested.
            For nRow = 1 To .MaxRows
                .CellPosition = New Position(nFld - 1, nRow - 1)

                ' A result of 0 means no match; any other value counts as a hit.
                Select Case AppUtilities.n_Instr(.CellText, qFlt, bFzy, 1)
                    Case 0
                    Case Else
                        nCnt += 1
                        sbDat.Append(SheetHelper.GetClipboardText(oXta, 1, nRow, n2ColS, nRow, 1))
                End Select
            Next nRow

            Select Case nCnt
                Case Is > 0
                    .MaxRows = 0
                    .MaxRows = nCnt
                    Call SheetHelper.aXta_SetClpSpd(oXta, sbDat.ToString, False)

                    If .Enabled = False Then .Enabled = True
                    If BtnEnt1.Enabled = False Then BtnEnt1.Enabled = True
                    .Focus()
                Case Else
                    .MaxRows = 0
                    .Enabled = False
                    BtnEnt1.Enabled = False
            End Select
            .Redraw = True
        End With

        '行アクティブセル移動
        With MasterSheet
            ' Panel cell (0,2) is disabled after every filter run, so aMas_SetDat does not reorder
            ' and save while the grid may hold only a subset. aMas_Flt(0) enables it again.
            .CellPosition = New Position(0, 2)
            .CellEnabled = False
        End With
    End Sub
    ''' <summary>
    ''' Builds both sheets through the shared SheetHelper.CurrentSettings: the values are set and
    ''' InitializeSheet applies them to MasterSheet, then the values are changed and InitializeSheet
    ''' applies them to XtaGen1. Each assignment must therefore come before the InitializeSheet call
    ''' it is meant for. The mode decides which buttons appear and which panel rows are hidden.
    ''' </summary>
    Private Sub aMas_Prp()
        'フォームのプロパティの設定

        Dim nScrHei As Integer = 0

        'フォームの基本プロパティ
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)               'フォームの基本プロパティ

        ' In mode 3, Save takes Enter's position and Close sits 18 pixels right of Escape's.
        Select Case DataLoader.MasterData.MasterPrice
            Case 3
                With BtnSve1
                    .Left = BtnEnt1.Left
                    .Visible = True
                End With
                With BtnClo1
                    .Left = BtnEsc1.Left + 18
                    .Visible = True
                End With
            Case Else
                BtnEnt1.Visible = True
                BtnEsc1.Visible = True
        End Select

        '基本色
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        'スプレッドシート基本プロパティ
        SheetHelper.CurrentSettings.nOprMod = 11  '動作モード
        SheetHelper.CurrentSettings.CellEditEnabled = True             'セル変更可能フラグ
        SheetHelper.CurrentSettings.bResizeCol = False         '幅変更
        SheetHelper.CurrentSettings.nScrBar = 0                'スクロール種類(0:非表示)
        SheetHelper.CurrentSettings.BorderStyleIndex = 2                '枠線種類
        SheetHelper.CurrentSettings.nRowHei = 25               '行の高さ
        Call SheetHelper.InitializeSheet(MasterSheet)            'シートの基本プロパティ
        Call SheetHelper.aXta_FmtTxt(MasterSheet, 2, 2, True, 0, False)     '書式の設定
        With MasterSheet
            .Dock = DockStyle.Fill

            Select Case DataLoader.MasterData.MasterPrice
                Case 3  '登録
                    ' Mode 3 hides the panel rows at indexes 1 and 2; other modes hide those at
                    ' indexes 3 and 4 instead.
                    .Rows(1).Hidden = True
                    .Rows(2).Hidden = True
                Case Else
                    Select Case DataLoader.MasterData.MasterClass
                        ' When MasterClass is -1, cell (0,2) starts disabled. This blocks learning
                        ' in aMas_SetDat, and a filter clear leaves it disabled.
                        Case -1     'マスタを呼び出した場合
                            With MasterSheet
                                .CellPosition = New Position(0, 2)
                                .CellEnabled = False
                            End With
                    End Select
                    .Rows(3).Hidden = True
                    .Rows(4).Hidden = True
            End Select

        End With


        '基本色
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        'スプレッドシート基本プロパティ
        Select Case DataLoader.MasterData.MasterPrice
            Case 3
                SheetHelper.CurrentSettings.nOprMod = 11  '動作モード
            Case Else
                SheetHelper.CurrentSettings.nOprMod = 21  '動作モード
        End Select
        SheetHelper.CurrentSettings.CellEditEnabled = False            'セル変更可能フラグ
        SheetHelper.CurrentSettings.bResizeCol = True          '幅変更
        SheetHelper.CurrentSettings.nScrBar = 5                'スクロール種類
        SheetHelper.CurrentSettings.BorderStyleIndex = 2                '枠線種類
        ' Only a specific class caps the row count at MaxMasters; with MasterClass -1 the full
        ' nRowS is kept. Example: nRowS 5000 with MaxMasters 3000 becomes 3000, and the capped
        ' value is written back to DataLoader.MasterData.
        If DataLoader.MasterData.MasterClass <> -1 Then       '分類が「すべて」以外の場合
            If DataLoader.MasterData.nRowS > SheetHelpers.o1Max.MaxMasters Then      '表示行を制限（パフォーマンス対策）
                DataLoader.MasterData.nRowS = SheetHelpers.o1Max.MaxMasters
            End If
        End If
        SheetHelper.CurrentSettings.nRowS = DataLoader.MasterData.nRowS   'データ行数
        Call SheetHelper.InitializeSheet(XtaGen1)            'シートの基本プロパティ
        ' Mode 3 uses the edit row colors; other modes use the selection row colors.
        Select Case DataLoader.MasterData.MasterPrice
            Case 3
                Call SheetHelper.aXta_RowClr(XtaGen1, AppData.o1ClrEdt1, AppData.o1ClrEdt2)     '行の背景色設定
            Case Else
                Call SheetHelper.aXta_RowClr(XtaGen1, AppData.o1ClrSel1, AppData.o1ClrSel2)     '行の背景色設定
        End Select
        With XtaGen1
            .Columns(0).Width = 40
            .Columns(1).Width = 500
            .Columns(2).Width = 100

            .Dock = DockStyle.Fill
        End With

        '基本コンポーネント
        Select Case DataLoader.MasterData.MasterPrice
            Case 3
                BottomLabel.Text = "マスタを編集してください。（データが多い場合、処理に長時間要する場合があります）"
            Case Else
                BottomLabel.Text = "呼び出すマスタを選択してください。（データが多い場合、処理に長時間要する場合があります）"
        End Select

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        '画面サイズ
        Call AppUtilities.a_ScreenSiz(1, 0, nScrHei)
        ' The height is 95% of nScrHei (1080 gives 1026), while the minimum size keeps the form at
        ' least 760 by 600.
        With Me
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
            .Height = nScrHei * 0.95
        End With
    End Sub
    ''' <summary>
    ''' Dispatches a row button by its caption and then sets b2Chg whatever the outcome, including a
    ''' refused move, a cancelled delete or a reached limit.
    ''' </summary>
    Private Sub aMas_Row(ByVal qKnd As String)
        '行処理

        '行処理呼び出し
        Select Case qKnd
            Case "行挿入"
                Call aMas_RowIns()          '行挿入
            Case "行削除"
                Call aMas_RowDelOne()       '行削除
            Case "行追加"
                Call aMas_RowAdd()          '行追加
            Case "上移動"
                Call aMas_RowMve(-1)        '上移動
            Case "下移動"
                Call aMas_RowMve(1)         '下移動
            Case "全行削除"
                Call aMas_RowDelAll()       '全行削除
        End Select

        '更新処理
        b2Chg = True

    End Sub
    ''' <summary>
    ''' Adds one row at the bottom while MaxRows is below MaxMasters and gives it the current class
    ''' styling. At the limit, a warning is shown once Redraw is back on. Example: with MaxMasters
    ''' 3000, 2999 rows become 3000, and at 3000 nothing is added.
    ''' </summary>
    Private Sub aMas_RowAdd()
        '行追加

        Dim bMsg As Boolean = False               'エラーメッセージの表示

        With XtaGen1
            .Redraw = False
            Select Case .MaxRows
                Case Is < SheetHelpers.o1Max.MaxMasters
                    .MaxRows += 1

                    Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, .MaxRows, .MaxRows)
                Case Else
                    '警告処理
                    bMsg = True
            End Select
            .Focus()
            .Redraw = True
        End With

        If bMsg = True Then
            AppUtilities.q0Msg = "すでに最大マスタ登録数（" & Format(SheetHelpers.o1Max.MaxMasters, "###,###,##0") & "）に達していますので、行追加できません。"
            AppUtilities.q0Ttl = "■ 行処理 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If
    End Sub
    ''' <summary>
    ''' The delete proceeds only when the confirmation returns 1. The grid is emptied and one blank
    ''' styled row is recreated, so the grid never sits at zero rows, as in aMas_RowDelOne and
    ''' aMas_UtlArg.
    ''' </summary>
    Private Sub aMas_RowDelAll()
        '全行削除

        '警告メッセージ
        AppUtilities.q0Msg = "マスタ全行（表示している全部のデータ）を削除します。" & vbCrLf & vbCrLf & "マスタ全行を削除してよろしいですか？"
        AppUtilities.q0Ttl = "■ 全行処理 ■"
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then

            Exit Sub
        End If

        With XtaGen1
            .Redraw = False
            .MaxRows = 0                    '全行削除
            .MaxRows = 1                    '追加行挿入

            Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, 1, 1)
            .Focus()
            .Redraw = True
        End With
    End Sub
    ''' <summary>
    ''' The confirmation is asked only when panel cell (3,5) is set; that cell is loaded from and
    ''' saved back to LocalSettings.bMasDel. The active row is removed and the count lowered by one.
    ''' If that leaves no rows, one blank styled row is recreated.
    ''' </summary>
    Private Sub aMas_RowDelOne()
        '行削除

        Dim bChk As Boolean = False               '行削除警告メッセージの確認
        Dim nRow As Integer = 0.0               'アクティブセル行

        '確認（警告）メッセージ
        bChk = SheetHelper.bXta_Get(MasterSheet, 3, 5)            '確認（警告）メッセージの確認
        If bChk = True Then
            '警告メッセージ表示
            AppUtilities.q0Msg = "現在のマスタ行を削除します。" & vbCrLf & vbCrLf & "マスタ行を削除してよろしいですか？"
            AppUtilities.q0Ttl = "■ 行処理 ■"
            If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
        End If

        With XtaGen1
            .Redraw = False

            'アクティブセル行
            With .ActivePosition
                nRow = .Row + 1
            End With

            .RemoveRow(nRow - 1)
            .MaxRows -= 1

            If .MaxRows <= 0 Then       '最低1行（データ無し）に設定
                .MaxRows = 1

                Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, 1, 1)
            End If
            .Focus()
            .Redraw = True
        End With
    End Sub
    ''' <summary>
    ''' Inserts a blank row at the active row's position and styles it; refused at MaxMasters.
    ''' Example: with 10 rows and the active row at index 2, the grid grows to 11 and row 3 is the
    ''' new blank row.
    ''' </summary>
    Private Sub aMas_RowIns()
        '行挿入

        Dim bMsg As Boolean = False               'エラーメッセージの表示
        Dim nRow As Integer = 0.0               'アクティブセル行

        With XtaGen1
            .Redraw = False
            Select Case .MaxRows
                Case Is < SheetHelpers.o1Max.MaxMasters
                    'アクティブセル行
                    With .ActivePosition
                        nRow = .Row + 1
                    End With
                    .MaxRows += 1
                    .InsertRow(nRow - 1)

                    Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, nRow, nRow)
                Case Else
                    '警告処理
                    bMsg = True
            End Select
            .Focus()
            .Redraw = True
        End With

        If bMsg = True Then
            AppUtilities.q0Msg = "すでに最大マスタ登録数（" & Format(SheetHelpers.o1Max.MaxMasters, "###,###,##0") & "）に達していますので、行挿入できません。"
            AppUtilities.q0Ttl = "■ 行処理 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If

    End Sub
    ''' <summary>
    ''' Swaps the active row with a neighbour: an nKnd of -1 targets the row above and 1 the row
    ''' below. Both rows are copied as clipboard text over columns 1 to n2ColS and pasted into each
    ''' other's place, and the active cell then follows to the destination in the same column.
    ''' Example: active row 3 with nKnd -1 gives nDes 2, so rows 2 and 3 trade contents. From row 1,
    ''' nDes 0 is out of range and a top-row message appears.
    ''' </summary>
    Private Sub aMas_RowMve(ByVal nKnd As Integer)
        '行移動

        Dim bMsg As Boolean = False               'エラーメッセージの表示
        Dim nSrc As Integer = 0.0               '移動元行（アクティブセル）
        Dim nDes As Integer = 0.0               '移動先行
        Dim qBuf As String = ""                     'クリップボードバファ
        Dim qDes As String = ""                     '移動先行クリップボードバファ

        With XtaGen1
            .Redraw = False

            'アクティブセル行
            nSrc = .ActivePosition.Row + 1

            nDes = nSrc + nKnd
            Select Case nDes
                Case Is < 1, Is > .MaxRows      '移動先が範囲外
                    bMsg = True
                Case Else
                    qBuf = SheetHelper.GetClipboardText(XtaGen1, 1, nSrc, n2ColS, nSrc, 1)       '移動元行のバックアップ（クリップボード）
                    qDes = SheetHelper.GetClipboardText(XtaGen1, 1, nDes, n2ColS, nDes, 1)       '移動先行のバックアップ（クリップボード）
                    Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, nSrc, n2ColS, nSrc, qDes, 1, False)        '行移動
                    Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, nDes, n2ColS, nDes, qBuf, 1, False)         '行移動
                    Call SheetHelper.MoveActive(XtaGen1, .ActivePosition.Column + 1, nDes) '移動行のアクティブセル処理
            End Select

            .Focus()
            .Redraw = True
        End With
        If bMsg = True Then
            Select Case nKnd
                Case -1
                    AppUtilities.q0Msg = "最上行"
                Case Else
                    AppUtilities.q0Msg = "最下行"
            End Select
            AppUtilities.q0Msg = "現在行が" & AppUtilities.q0Msg & "ですので、行移動できません。"
            AppUtilities.q0Ttl = "■ 行処理 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If

    End Sub
    ''' <summary>
    ''' Fills both sheets after Load. The three Boolean panel cells take their saved LocalSettings
    ''' values, the grid header and rows come from DataLoader.MasterData, and the header captions
    ''' feed the field combo used by sort and filter.
    ''' </summary>
    Private Sub aMas_SetCon()
        '一般データのセッティング

        Dim nFld As Integer = 0.0               '列
        Dim nCol As Integer = 0.0               '列
        Dim qFld(n2ColS + 1) As String              '項目

        'マスタアクセス関連
        Call SheetHelper.aXta_SetBol(MasterSheet, 7, 2, DataLoader.LocalSettings.MasterFuzzy)        '曖昧検索
        Call SheetHelper.aXta_SetBol(MasterSheet, 1, 3, DataLoader.LocalSettings.MasterLearn)        '学習
        Call SheetHelper.aXta_SetBol(MasterSheet, 3, 5, DataLoader.LocalSettings.bMasDel)        '行操作

        With XtaGen1
            .Redraw = False

            .ColumnHeaders(1).Caption = DataLoader.MasterData.MasterHeader                 'ヘッダー項目

            Select Case DataLoader.MasterData.MasterPrice
                Case 3  '登録
                    ' Mode 3 formats column 2 from MasterIme and nLen, and column 3 with a fixed
                    ' 60.
                    Call SheetHelper.aXta_FmtTxt(XtaGen1, 2, -1, DataLoader.MasterData.MasterIme, DataLoader.MasterData.nLen, False)    '書式の設定(桁数)
                    Call SheetHelper.aXta_FmtTxt(XtaGen1, 3, -1, True, 60, False)    '書式の設定(桁数)
            End Select

            Call SheetHelper.aXta_SetClpSpd(XtaGen1, DataLoader.MasterData.qClpAll, False)      'クリップボード

            Select Case DataLoader.MasterData.MasterPrice
                Case 3  '登録
                    ' A blank entry row is appended only while the loaded count is below
                    ' MaxMasters. The last row, blank or not, then gets class styling, and the
                    ' active cell moves to its column 2. Example: 10 rows loaded under the limit
                    ' become 11, with row 11 active.
                    If DataLoader.MasterData.nRowS < SheetHelpers.o1Max.MaxMasters Then
                        .MaxRows += 1       '追加行挿入
                    End If

                    Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, .MaxRows, .MaxRows)


                    Call SheetHelper.MoveActive(XtaGen1, 2, .MaxRows)       'アクティブセル移動
            End Select

            '列位置
            For nCol = 1 To n2ColS
                ' Stores the captions of columns 1 to n2ColS in qFld(1) to qFld(n2ColS), leaving
                ' index 0 unused. nMas_Fld later maps a chosen caption back to its column number.
                nFld += 1
                qFld(nFld) = .ColumnHeaders(nCol - 1).Caption
            Next

            .Redraw = True
        End With


        '項目コンボボックス（抽出、ソート関連）
        Call SheetHelper.aXta_FmtTxt(MasterSheet, 3, 2, True, 0, False)          '書式設定
        ReDim Preserve qFld(nFld + 1)
        Call SheetHelper.aXta_SetCboA(MasterSheet, 1, 1, 1, 2, qFld, nFld, False)      '項目の設定

        '区分（ソート関連）
        Call SheetHelper.aXta_SetCbo(MasterSheet, 1, 1, 2)            '項目の設定
        '区分（抽出関連）
        Call SheetHelper.aXta_SetCbo(MasterSheet, 1, 2, 2)            '項目の設定

    End Sub
    ''' <summary>
    ''' Reads the learn flag from panel cell (1,3), then stores column 2 of the active row as
    ''' MasterSelection. With learning on and panel cell (0,2) enabled, the chosen row is moved to
    ''' the top and the grid is saved without a message. Finally it sets MasterEntry and copies the
    ''' three panel flags back to LocalSettings.
    ''' </summary>
    Private Sub aMas_SetDat()
        '設定ボタン処理

        Dim bFzy As Boolean = False               '曖昧検索フラグ
        Dim nRow As Integer = 0.0               'アクティブセル行

        'マスタアクセス関連
        bFzy = SheetHelper.bXta_Get(MasterSheet, 1, 3)        '学習

        With XtaGen1
            .Redraw = False
            'マスタ登録用変数の設定
            With .ActivePosition
                nRow = .Row + 1
            End With
            DataLoader.MasterData.MasterSelection = SheetHelper.qXta_Get(XtaGen1, 2, nRow, 1, False)

            '学習の場合、行を先頭に移動
            If bFzy = True Then
                '行アクティブセル移動
                With MasterSheet
                    .CellPosition = New Position(0, 2)
                    ' Cell (0,2) is disabled when MasterClass is -1 or after a filter run, and
                    ' either case skips the move and save. Example: choosing row 4 copies its
                    ' columns 1 to n2ColS, removes it, inserts a blank first row and pastes the
                    ' copy there, so former rows 1 to 3 come after it.
                    If .CellEnabled = True Then     '登録処理中以外の場合のみ有効
                        Dim qBuf As String = SheetHelper.GetClipboardText(XtaGen1, 1, nRow, n2ColS, nRow, 1)     'クリップボード値の取得

                        XtaGen1.RemoveRow(nRow - 1)        '指定行の削除
                        XtaGen1.InsertRow(0)               '新規行
                        Call SheetHelper.aXta_SetClpFlx(XtaGen1, 1, 1, n2ColS, 1, qBuf, 1, False)

                        Call aMas_Sve(False)        '保存
                    End If
                End With
            End If
        End With

        DataLoader.MasterData.MasterEntry = True

        'マスタアクセス関連
        DataLoader.LocalSettings.MasterFuzzy = SheetHelper.bXta_Get(MasterSheet, 7, 2)       '曖昧検索
        DataLoader.LocalSettings.MasterLearn = SheetHelper.bXta_Get(MasterSheet, 1, 3)       '学習
        DataLoader.LocalSettings.bMasDel = SheetHelper.bXta_Get(MasterSheet, 3, 5)       '行操作

    End Sub
    ''' <summary>
    ''' An nOdr of 1 sorts ascending and 2 descending, using the column whose header matches the
    ''' field chosen at panel cell (1,1); an unmatched name does nothing. Only mode 3 marks the data
    ''' changed.
    ''' </summary>
    Private Sub aMas_Srt(ByVal nOdr As Integer)
        Dim nFld As Integer = 0.0                'ソート列
        Dim qFld As String = ""                     'ソート項目

        'ソート項目
        qFld = SheetHelper.qXta_Get(MasterSheet, 1, 1, 1, False)

        'ソート列の設定
        nFld = nMas_Fld(XtaGen1, qFld)
        If nFld = 0 Then Exit Sub

        'ソート処理
        Call SheetHelper.SortColumn(XtaGen1, nFld, nOdr)
        XtaGen1.Focus()
        '更新処理
        If DataLoader.MasterData.MasterPrice = 3 Then b2Chg = True

    End Sub
    ''' <summary>
    ''' Stores the grid back into DataLoader.MasterData and calls DataLoader.SaveData with "mas".
    ''' The row count is MaxRows, except in mode 3, where nMas_GenRowS drops trailing rows with no
    ''' text in columns 2 to n2ColS; 12 rows whose last two are blank save as 10, while a blank row
    ''' in the middle is kept. Rows 1 to nRowS over columns 1 to n2ColS become qClpAll. bMsg governs
    ''' only the completion message, which also needs DiaFinishChecked.
    ''' </summary>
    Private Sub aMas_Sve(ByVal bMsg As Boolean)
        '保存処理
        Dim qBakMsg As String = ""

        'ウェイト
        With BottomLabel
            qBakMsg = .Text
            .Text = "現在、保存（マスタ学習）中です… （データ量により、長時間になる場合があります）"
        End With
        With Me
            .Cursor = Cursors.WaitCursor
            ' Refresh paints the wait text and cursor before the save keeps the UI thread busy.
            .Refresh()  'ラベル再描画
        End With


        With DataLoader.MasterData
            .nRowS = XtaGen1.MaxRows
            If DataLoader.MasterData.MasterPrice = 3 Then
                .nRowS = nMas_GenRowS()     'マスタ登録（内容が空白の行は除く）の場合
            End If

            .qClpAll = SheetHelper.GetClipboardText(XtaGen1, 1, 1, n2ColS, DataLoader.MasterData.nRowS, 1)      'クリップボードデータの保存
        End With

        ' b2Chg is cleared only when SaveData reports success, so a failed save leaves it set and
        ' the close prompt still appears. The label and cursor are restored either way.
        If DataLoader.SaveData("mas", "", "") = True Then
            b2Chg = False

            If bMsg = True Then     '確認メッセージ（保存）
                If DataLoader.LocalSettings.DiaFinishChecked = True Then
                    AppUtilities.q0Msg = "マスタ保存いたしました。"
                    AppUtilities.q0Ttl = "■ マスタ保存 ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
                End If
            End If

        End If

        'ウェイト
        BottomLabel.Text = qBakMsg
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub aMas_Utl(ByVal qKnd As String)
        'ユーティリティ

        'ユーティリティ呼び出し
        Select Case qKnd
            Case "整理"
                Call aMas_UtlArg()      '整理
            Case "インポート"
                Call aMas_UtlImp()      'インポート
            Case "エクスポート"
                Call aMas_UtlExp()      'エクスポート
        End Select

    End Sub
    ''' <summary>
    ''' Tidies the grid in its current order. A row whose columns 2 to n2ColS match an empty row is
    ''' removed as blank, and a row equal to the last kept row is removed as a duplicate, so only
    ''' consecutive repeats collapse. Example: A, A, blank, A, B leaves A, B, with 2 duplicates and
    ''' 1 blank counted, because the blank between the A rows does not change the last kept value.
    ''' </summary>
    Private Sub aMas_UtlArg()
        '整理

        Dim bDel() As Boolean                       '同一行削除フラグ列
        Dim nDch As Integer = 0.0               '同一行数
        Dim nDel As Integer = 0.0               '削除行数
        Dim nMas As Integer = 0.0               'マスタ
        Dim nRow As Integer = 0.0               '行
        Dim qNow As String = ""                     '現在データ
        Dim qBef As String = ""                     '空白データ
        Dim qBef2 As String = ""                     '一つ前のデータ
        Dim qBakMsg As String = ""                     'メッセージ最終保存用

        '警告メッセージ
        AppUtilities.q0Msg = "現在の表示順で、連続する同一データを一つに整理し、空白データを削除します。" &
                              vbCrLf & vbCrLf & "整理を実行してよろしいですか？"
        AppUtilities.q0Ttl = "■ 整理 ■"
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        'ウェイト
        With BottomLabel
            qBakMsg = .Text
            .Text = "現在、整理処理中です…"
        End With
        With Me
            .Cursor = Cursors.WaitCursor
            .Refresh()  'ラベル再描画
        End With


        With XtaGen1

            'データ数
            .Redraw = False

            nMas = .MaxRows
            ReDim bDel(nMas + 1)

            ' A row is appended only to read the clipboard text of an empty row and is then
            ' removed again, so blank detection uses whatever text the helper produces for empty
            ' cells.
            .MaxRows += 1
            qBef = SheetHelper.GetClipboardText(XtaGen1, 2, nMas + 1, n2ColS, nMas + 1, 1)       '空白行のデータ
            .MaxRows -= 1


            For nRow = 1 To nMas
                qNow = SheetHelper.GetClipboardText(XtaGen1, 2, nRow, n2ColS, nRow, 1)       '現在データ

                ' The blank test comes first, so an empty row always counts as blank; qBef2
                ' changes only on kept rows.
                Select Case qNow
                    Case qBef
                        nDel += 1
                        bDel(nRow) = True
                    Case qBef2
                        nDch += 1
                        bDel(nRow) = True
                    Case Else
                        qBef2 = qNow
                End Select
            Next nRow

            ' Deleting from the bottom up keeps the indexes of rows still marked for deletion
            ' pointing at the right rows.
            For nRow = nMas To 1 Step -1
                If bDel(nRow) = True Then .RemoveRow(nRow - 1)
            Next nRow

            ' The count is trimmed by the total removed, keeping at least one row, and borders are
            ' redrawn over columns 0 to n2ColS-1 of the rows that remain.
            .MaxRows -= (nDch + nDel)
            If .MaxRows <= 0 Then .MaxRows = 1  '最低1行（データ無し）に設定

            .SetBorder(New Range(0, 0, n2ColS - 1, XtaGen1.MaxRows - 1), New BorderLine(Color.DarkGray, BorderLineStyle.Thin), Borders.All)

            .Focus()
            .Redraw = True
        End With

        'ウェイト
        BottomLabel.Text = qBakMsg
        Me.Cursor = Cursors.Default

        AppUtilities.q0Msg = "整理処理を完了しました。" & vbCrLf & vbCrLf &
                       "●同一データ数： " & nDch.ToString & vbCrLf &
                       "●空白データ数： " & nDel.ToString
        AppUtilities.q0Ttl = "■ 整理 ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        '更新処理
        b2Chg = True
    End Sub
    ''' <summary>
    ''' Runs the shared file dialog with Kind 62 and the full row count as the default end, and does
    ''' nothing unless it is confirmed. The chosen row range is written one line per row, with
    ''' columns 2 to n2ColS joined by the chosen separator and each value wrapped in the chosen
    ''' quote mark. The output goes to LocalSettings.FileDio in Shift JIS and replaces any existing
    ''' file.
    ''' </summary>
    Private Sub aMas_UtlExp()
        'エクスポート処理

        Dim bSep As Boolean = False               '区切り文字有りフラグ
        Dim nCol As Integer = 0.0               '列
        Dim nRow As Integer = 0.0               '行
        Dim sb As System.Text.StringBuilder      'テキストストリーム
        Dim qCel As String = ""                     'セル文字列
        Dim qMrkDat As String = ""                     'データの区切り文字
        Dim qSep As String = ""                     'フィールドの終端文字
        Dim qBakMsg As String = ""

        Call SheetHelpers.ResetDialogState()      '入出力コントロールの初期化

        With SheetHelpers.DialogState
            .Kind = 62      'エクスポート
            .nRowEnd = XtaGen1.MaxRows

            Call DialogLauncher.RunCommand("dio1", "")
        End With

        If SheetHelpers.DialogState.Entered = False Then Exit Sub

        'ウェイト
        With BottomLabel
            qBakMsg = .Text
            .Text = "現在、エクスポート処理中です…"
        End With
        With Me
            .Cursor = Cursors.WaitCursor
            .Refresh()  'ラベル再描画
        End With


        ' MarkFieldComboIndex picks the separator: 2 comma, 3 semicolon, 4 space, 5 full-width
        ' space, anything else tab. MarkDataComboIndex picks the quote: 2 double quote, 3 single
        ' quote, otherwise none. Example: cells abc and 10 with both indexes at 2 give "abc","10"
        ' followed by CRLF.
        Select Case DataLoader.LocalSettings.MarkFieldComboIndex

            Case 2
                qSep = ","
            Case 3
                qSep = ";"
            Case 4
                qSep = " "
            Case 5
                qSep = "　"
            Case Else
                qSep = vbTab
        End Select


        Select Case DataLoader.LocalSettings.MarkDataComboIndex

            Case 2
                qMrkDat = """"
            Case 3
                qMrkDat = "'"
            Case Else
                qMrkDat = ""
        End Select

        sb = New System.Text.StringBuilder()   '初期化処理

        With XtaGen1

            .Focus()
            Try
                ' Rows run from nRowStt to nRowEnd of DialogState, one-based, and each cell is
                ' read by moving CellPosition. A failure shows the error and jumps to Lbl_End
                ' without writing.
                For nRow = SheetHelpers.DialogState.nRowStt To SheetHelpers.DialogState.nRowEnd
                    bSep = True
                    qCel = ""

                    For nCol = 2 To n2ColS
                        If bSep = True Then
                            bSep = False
                        Else
                            qCel &= qSep
                        End If

                        .CellPosition = New Position(nCol - 1, nRow - 1)
                        qCel &= qMrkDat & .CellText & qMrkDat
                    Next nCol
                    qCel &= vbCrLf

                    sb.Append(qCel)  'フィールドの終端
                Next nRow
            Catch ex As Exception
                Call My.Forms.RetryDialog.a_ErrDsp(Err.Number, "エクスポートエラー", Err.Description)
                GoTo Lbl_End
            End Try
        End With

        'データの書き出し
        Do
            ' The write repeats until it succeeds or b_ErrRetry returns False. False skips the
            ' completion message, but Lbl_End still restores the label and cursor.
            Try
                Using srWr As New System.IO.StreamWriter(DataLoader.LocalSettings.FileDio, False, System.Text.Encoding.GetEncoding("shift_jis")) 'Shift JIS 
                    srWr.Write(sb.ToString())
                End Using
                Exit Do
            Catch ex As Exception

                '必要に応じて復旧処理
                If My.Forms.RetryDialog.b_ErrRetry(Err.Number, "ファイルエラー", Err.Description) = False Then GoTo Lbl_End
            End Try
        Loop

        AppUtilities.q0Msg = "エクスポート処理を完了しました。"
        AppUtilities.q0Ttl = "■ エクスポート ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)

Lbl_End:
        'ウェイト
        BottomLabel.Text = qBakMsg
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Runs the dialog with Kind 61 and reads the whole chosen file as Shift JIS, using the same
    ''' retry loop as export. The rows are appended below the existing ones in columns 2 to n2ColS,
    ''' and column 1 gets the current class styling. b2Chg is set and the completion message is
    ''' shown even when the file was empty.
    ''' </summary>
    Private Sub aMas_UtlImp()

        'インポート処理

        Dim nRow As Integer = 0.0               '行
        Dim nMas As Integer = 0.0               'マスタ
        Dim qDat As String = ""                     'データ
        Dim qBakMsg As String = ""                     'メッセージ最終保存用

        Call SheetHelpers.ResetDialogState()      '入出力コントロールの初期化

        With SheetHelpers.DialogState
            .Kind = 61      'インポート

            Call DialogLauncher.RunCommand("dio1", "")
        End With

        If SheetHelpers.DialogState.Entered = False Then Exit Sub

        'ウェイト
        With BottomLabel
            qBakMsg = .Text
            .Text = "現在、インポート処理中です… （書式調整等がありますので、長時間になる場合があります）"
        End With
        With Me
            .Cursor = Cursors.WaitCursor
            .Refresh()  'ラベル再描画
        End With

        'テキストファイルの読み込み
        Do
            Try
                Using sr As System.IO.StreamReader = New System.IO.StreamReader(DataLoader.LocalSettings.FileDio,
                                                                                System.Text.Encoding.GetEncoding("shift_jis"))
                    qDat = sr.ReadToEnd
                End Using
                Exit Do
            Catch ex As Exception
                If My.Forms.RetryDialog.b_ErrRetry(Err.Number, "ファイルエラー", Err.Description) = False Then GoTo Lbl_End
            End Try
        Loop

        With XtaGen1
            If qDat <> "" Then
                nMas = AppUtilities.n_ClpRowS(qDat)

                ' The grid grows by the row count from n_ClpRowS, the text is pasted into the new
                ' rows, and the count is then cut back to MaxMasters, dropping any excess imported
                ' rows. Example: 100 rows, a 30-row file and MaxMasters 120 give 130 pasted rows,
                ' of which 120 are kept; rows 101 to 120 are styled and row 120 becomes active.
                If nMas > 0 Then

                    .Redraw = False
                    nRow = .MaxRows
                    .MaxRows += nMas

                    Call SheetHelper.aXta_SetClpFlx(XtaGen1, 2, nRow + 1, n2ColS, .MaxRows, qDat, 1, False)       '行移動

                    If .MaxRows > SheetHelpers.o1Max.MaxMasters Then
                        .MaxRows = SheetHelpers.o1Max.MaxMasters
                    End If

                    Call aMas_ClaBakClr(DataLoader.MasterData.MasterClass, nRow + 1, .MaxRows)
                    Call SheetHelper.MoveActive(XtaGen1, 2, .MaxRows)
                    .Redraw = True
                End If
            End If

            .Focus()
        End With

        '更新処理
        b2Chg = True

        AppUtilities.q0Msg = "インポート処理を完了しました。"
        AppUtilities.q0Ttl = "■ インポート ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)

Lbl_End:
        'ウェイト
        BottomLabel.Text = qBakMsg
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the one-based column of the first header among columns 1 to n2ColS whose caption
    ''' exactly equals qFld, or 0 when none does. Sort and filter both stop on 0.
    ''' </summary>
    Private Function nMas_Fld(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qFld As String) As Integer
        'マスタのソート、抽出処理の項目の番号取得

        Dim nCol As Integer = 0.0               '列
        Dim nFld As Integer = 0.0               '項目

        With oXta
            For nCol = 1 To n2ColS
                If .ColumnHeaders(nCol - 1).Caption = qFld Then
                    nFld = nCol
                    Exit For
                End If
            Next nCol
        End With

        Return (nFld)  'マスタのソート、抽出処理の項目の番号(0:該当無し)

    End Function
    ''' <summary>
    ''' Scans upward from MaxRows and stops at the first row holding text in any of columns 2 to
    ''' n2ColS; that row number is the count. Column 1 is ignored. Example: data in rows 1 to 8 with
    ''' rows 9 and 10 empty returns 8, and a grid that is all empty returns 0.
    ''' </summary>
    Private Function nMas_GenRowS() As Integer
        'マスタの空白行を除いた総行数を返す

        Dim nCol As Integer = 0.0               '列
        Dim nFix As Integer = 0.0               '確定行
        Dim nRow As Integer = 0.0               '行
        Call SheetHelper.aXta_DoEvents(XtaGen1)                'DoEvents処理
        With XtaGen1
            For nRow = .MaxRows To 1 Step -1
                For nCol = 2 To n2ColS
                    .CellPosition = New Position(nCol - 1, nRow - 1)
                    If .CellText <> "" Then
                        nFix = nRow
                        Exit For
                    End If
                Next nCol
                If nFix <> 0 Then Exit For
            Next nRow
        End With

        If nFix < 1 Then nFix = 0

        Return (nFix)   '空白行を除いた総行数（0:データ行が存在しない）
    End Function
End Class
