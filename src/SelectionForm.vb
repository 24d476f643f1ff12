''' <summary>
''' Shows one list of choices in a grid sheet and writes the user's pick back into
''' SheetHelpers.SelectionState, with the list chosen by SelectionState.Kind: classes, drives,
''' groups, search items or postal-code data. Load hides the sheet and form and applies the shared
''' sheet settings, Shown fills the list and starts LoadTimer, and the timer tick either reveals and
''' centers the form or shows an error and closes it. The Enter button, a double-click and the Enter
''' key all end in aSel_Ent, which records Entered, the 1-based row number and the column-0 text
''' before closing. The Esc button and the Escape key close the form without writing to
''' SelectionState. The field b2Suc carries the fill result from Shown to the timer tick.
''' </summary>
Public Class SelectionForm

    ' ======================================================
    '       定数（Ｃｏｎｓｔ）の定義
    ' ======================================================

    ' フォーム小計
    Private Const z2FrmMinHei As Integer = 600      '最低高さ
    ''' <summary>
    ''' Both size constants are used beyond the minimum form size: the 600 height value also sets
    ''' the width of the single list column in aSel_Prp and of the group column in the one-class
    ''' group layout.
    ''' </summary>
    Private Const z2FrmMinWid As Integer = 720      '最低幅

    ' 表題小計
    Private Const z2FrmTtl As String = "選択"

    ' ======================================================
    '       変数（Ｖａｒｉａｂｌｅ）の定義
    ' ======================================================

    Private b2Suc As Boolean = False    '設定成功？

    ' ======================================================
    '       フォームロード制御（ＳＴＡＲＴ）
    ' ======================================================


    Private Sub sel1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the success branch of the LoadTimer tick makes the sheet visible again; on failure
        ' the form closes without the sheet ever being shown.
        SelectionSheet.Visible = False          '選択領域一時的にＯＦＦ（画面ちらつき防止）
        AppUtilities.a_FrmHid(Me)               'フォーム一時的にＯＦＦ（画面ちらつき防止）

        ' Runs before Shown, so the shared sheet settings and default column width are in place
        ' before aSel_SetCon fills any rows.
        aSel_Prp()                              '諸々の設定

    End Sub


    Private Sub sel1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' A Kind value outside the five handled cases leaves b2Suc at False, which the timer tick
        ' turns into the error message.
        aSel_SetCon()                           '選択肢を設定
        ' Filling happens in Shown rather than Load, and the reveal is deferred again to the
        ' timer, so the sheet and the centered form appear only after the list is complete.
        LoadTimer.Enabled = True                '起動（初回描画のための遅延処理）


    End Sub


    Private Sub TmrFst1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadTimer.Tick

        ' The timer is stopped first so the tick body runs once per showing of the form.
        LoadTimer.Enabled = False               'タイマー停止
        Me.Cursor = Cursors.Default             '砂時計解除

        ' Every fill function returns True unconditionally, so this branch fails only when Kind
        ' matched none of them.
        If (b2Suc = True) Then                  '成功なら

            With SelectionSheet
                .Visible = True                     '選択エリア表示
                .Focus()                            'フォーカスセット
            End With

            AppUtilities.a_FrmCtr(Me, False)    'フォーム中央表示＋アクティベート

        Else

            AppUtilities.q0Msg = "エラーが発生して、選択データを取得できませんでした。"
            AppUtilities.q0Ttl = "■ 取得エラー ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            ' aSel_Ent is not reached on this path, so nothing is written to SelectionState.
            Me.Close()                              'フォームを閉じる

        End If

    End Sub


    ' ======================================================
    '       決定ボタンクリック制御
    ' ======================================================

    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click

        ' The button, a sheet double-click and the Enter key handled in KeyDown all share
        ' aSel_Ent, so the recorded result is the same whichever way the user confirms.
        aSel_Ent()                              '決定処理

    End Sub


    ' ======================================================
    '       ＥＳＣキー制御
    ' ======================================================

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click

        ' This path writes nothing to SelectionState; Entered, Selected and SelectedText keep the
        ' values they had before the form opened.
        Me.Close()                              'フォームを閉じる

    End Sub


    ' ======================================================
    '       選択領域ダブルクリック制御
    ' ======================================================

    Private Sub XtaSel1_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles SelectionSheet.CellDoubleClick

        aSel_Ent()                              '決定処理

    End Sub


    ' ======================================================
    '       選択領域セル状況通知制御
    ' ======================================================

    Private Sub XtaSel1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SelectionSheet.CellNotify

        Dim b1Rpt As Boolean = False        '再描画要求
        Dim b1Swe As Boolean = False        '処理スイッチ
        Dim b1Edt As Boolean = False        '編集外テキストセット

        SheetHelper.OnCellNotify(SelectionSheet, e, 1, b1Swe, b1Rpt, b1Edt)

    End Sub


    ' ======================================================
    '       選択領域列幅変更制御
    ' ======================================================

    Private Sub XtaSel1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SelectionSheet.ColumnWidthChanged

        SheetHelper.aXta_ColWid(SelectionSheet)     '列幅変更に伴う処理

    End Sub


    ' ======================================================
    '       選択領域フォーカス制御
    ' ======================================================

    Private Sub XtaSel1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectionSheet.GotFocus

        SheetHelper.OnGotFocus(SelectionSheet)      'フォーカス取得

    End Sub


    ' ======================================================
    '       選択領域キー押下中制御
    ' ======================================================

    Private Sub XtaSel1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectionSheet.KeyDown

        Dim b1Ent As Boolean = False    '決定ボタンクリック有り？
        Dim b1Esc As Boolean = False    'ＥＳＣボタンクリック有り？

        ' aXta_KeyDwn reads the key with mode 11 and reports Enter and Escape through the two
        ' flags; both are raised through PerformClick so the keys follow the same path as the
        ' buttons.
        SheetHelper.aXta_KeyDwn(SelectionSheet, e, 11, b1Ent, b1Esc)
        If (b1Ent = True) Then
            BtnEnt1.PerformClick()              '決定ボタンクリック
        End If
        If (b1Esc = True) Then
            BtnEsc1.PerformClick()              'ＥＳＣボタンクリック
        End If

    End Sub


    ' ======================================================
    '       選択領域キー押下完了制御
    ' ======================================================

    Private Sub XtaSel1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SelectionSheet.KeyPress

        Dim b1Key As Boolean = False        'キー操作セット

        SheetHelper.aXta_KeyPrs(e, b1Key)

    End Sub


    ' ======================================================
    '       選択領域キー押上制御
    ' ======================================================

    Private Sub XtaSel1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SelectionSheet.KeyUp

        SheetHelper.aXta_KeyUpp(SelectionSheet, e)

    End Sub


    ' ======================================================
    '       選択領域フォーカス喪失制御
    ' ======================================================

    Private Sub XtaSel1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SelectionSheet.LeaveCell

        SheetHelper.aXta_LeaveCel(SelectionSheet)   'フォーカス喪失時処理

    End Sub


    ' ======================================================
    '       決定処理
    ' ======================================================

    Private Sub aSel_Ent()

        ' If reading the sheet throws, these defaults are never stored, because the exception
        ' skips the whole SelectionState block.
        Dim n1Sel As Integer = 0            '選択番号
        Dim q1Sel As String = ""            '選択文言

        ' Any exception while reading the sheet or writing SelectionState is swallowed; if it
        ' happens before Entered is set, the form still closes with no pick recorded.
        Try

            With SelectionSheet
                .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.Select)
                ' ActivePosition.Row is 0-based and the stored number is 1-based: an active row
                ' index of 4 gives Selected = 5, the same numbering the fill functions pass to
                ' MoveActive and use for the search-item numbers.
                n1Sel = .ActivePosition.Row + 1
                ' Position takes the column first and the row second; moving to column 0 makes
                ' CellText read that column, which for drives is the drive column and for groups
                ' is the class-name column even when that column is hidden.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n1Sel - 1)
                q1Sel = .CellText
            End With

            ' These three writes are the form's only output and happen only after both the row
            ' number and the text have been read.
            With SheetHelpers.SelectionState
                .Entered = True                        '決定フラグセット
                .Selected = n1Sel                       '選択番号セット
                .SelectedText = q1Sel                       '選択文言セット
            End With

        Catch ex As Exception
        End Try

        ' Closing is outside the Try, so the form ends whether or not the pick was recorded.
        Me.Close()                                  'フォームを閉じる

    End Sub


    ' ======================================================
    '       諸々の設定
    ' ======================================================

    Private Sub aSel_Prp()

        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)    '共通フォームスタイル
        ' CurrentSettings is initialized with three colors from AppData.o1XtaClrA, and the fields
        ' below then set the values for this list.
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))    '構造体初期化

        ' These fields are set after aXta_IniStr and before InitializeSheet; CurrentSettings is
        ' shared SheetHelper state, not a property of this sheet.
        With SheetHelper.CurrentSettings
            .nOprMod = 21               '操作モード
            .CellEditEnabled = False            'セルの編集不可
            .bResizeCol = True          '列幅再調整実施有り
            .nScrBar = 5                'スクロールバー無し
            .BorderStyleIndex = 2                '罫線スタイルＢを使用
            .nColS = 1                  '選択可能列数
            .nRowHei = -1               '行高さ標準採用
        End With

        SheetHelper.InitializeSheet(SelectionSheet)     '初期設定
        SheetHelper.aXta_RowClr(SelectionSheet, AppData.o1ClrSel1, AppData.o1ClrSel2)    '行色（標準）
        SelectionSheet.Dock = DockStyle.Fill    'Ｄｏｃｋ

        With SelectionSheet
            ' Column 0 gets 600, the minimum-height value, which is narrower than the 720 minimum
            ' form width; the drive and group fills later replace this width.
            .Columns(0).Width = z2FrmMinHei
        End With

        With Me
            ' Size takes the width first, giving a minimum of 720 wide by 600 high.
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)   '最低サイズ
        End With

    End Sub


    ' ======================================================
    '       選択肢を設定
    ' ======================================================

    Private Sub aSel_SetCon()

        ' Kind is compared as exact lower-case strings; any other value matches no case and leaves
        ' b2Suc at its initial False.
        Select Case (SheetHelpers.SelectionState.Kind)

            Case "cla"                      'クラスの場合
                b2Suc = bSel_Cla()          '成功フラグセット

            Case "drv"                      'ドライブの場合
                b2Suc = bSel_Drv()          '成功フラグセット

            Case "grp"                      'グループの場合
                b2Suc = bSel_Grp()          '成功フラグセット

            Case "sch"                      '条件検索項目の場合
                b2Suc = bSel_Sch()          '成功フラグセット

            Case "zip"                      '郵便番号の場合
                b2Suc = bSel_Zip()          '成功フラグセット

        End Select

    End Sub


    ' ======================================================
    '       クラス設定処理
    ' ======================================================

    Private Function bSel_Cla() As Boolean

        Dim n1Add As Integer = 0        '追加番号

        With SelectionSheet

            ' Rows map one-to-one to AppData.q1ClaA(1..MaxClasses), plus an optional last row for
            ' all classes: with 3 classes and bAll set there are 4 rows, and picking the last one
            ' stores Selected = 4 and the text ＜全クラス＞.
            .MaxRows = SheetHelpers.o1Max.MaxClasses     '最大行数セット
            If (SheetHelpers.SelectionState.bAll = True) Then   '全選択有りなら
                .MaxRows += 1                           '最大行数＋１
            End If

            .Rows.SetAllRowsHeight(21)              '全行の高さを統一
            .ColumnHeaders(0).Caption = "クラス名"  'タイトル

            ' q1ClaA is indexed from 1 while sheet rows are 0-based, hence row n1Add - 1.
            For n1Add = 1 To SheetHelpers.o1Max.MaxClasses   'クラスの数だけ繰り返し
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n1Add - 1)   'セル座標セット
                .CellText = AppData.q1ClaA(n1Add)   'クラスセット
            Next


            If (SheetHelpers.SelectionState.bAll = True) Then   '全選択有りなら
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, .MaxRows - 1)   'セル座標セット
                .CellText = "＜全クラス＞"          '全クラスセット
            End If

            ' The Selected value already in SelectionState is passed back in, so the earlier
            ' choice is highlighted again; the column and row numbers here are 1-based.
            SheetHelper.MoveActive(SelectionSheet, 1, SheetHelpers.SelectionState.Selected)   '移動
            .Focus()                                'フォーカスセット

        End With

        BottomLabel.Text = "クラスを選択してください。"    'ボトム行セット

        Return (True)

    End Function


    ' ======================================================
    '       ドライブ設定処理
    ' ======================================================

    Private Function bSel_Drv() As Boolean

        Dim n1Spc As Long = 0           '空き容量
        Dim n1Add As Integer = 0        '追加番号
        Dim q1Spc As String = ""        '空き容量
        ' The value 0 means nothing has been chosen yet, and row 1 is then preselected when no
        ' removable drive is listed.
        Dim n1Sel As Integer = 0        '選択番号（ＵＳＢ） 

        Dim q1Usb As String             'ＵＳＢドライブレター
        Dim q1Typ2 As String = ""       'ドライブタイプ

        ' q1Usb is the root of the drive holding the running executable, upper-cased and ending
        ' with a backslash so it can be compared directly with DriveInfo.Name.
        q1Usb = AppUtilities.q_StrLft(Application.ExecutablePath, 2, 0).ToUpper() + "\"    '文字列左取り出し

        With SelectionSheet

            .MaxColumns = 4                             '最大列数セット
            ' 1000 is only an upper bound while filling; after the loop MaxRows is cut back to the
            ' number of drives actually listed.
            .MaxRows = 1000                             '最大行数セット
            .Rows.SetAllRowsHeight(21)                  '全行の高さを統一

            ' Four columns are laid out here, replacing the single-column width from aSel_Prp:
            ' drive 100, type 150, file system 150 and free space 200, the last right-aligned for
            ' the numbers.
            .Columns(0).Width = 100                     'ドライブ列幅セット
            .Columns(0).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Center 'セル水平位置セット
            .ColumnHeaders(0).Caption = "ドライブ"      'タイトル
            .Columns(1).Width = 150                     'タイプ列幅セット
            .Columns(1).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Center 'セル水平位置セット
            .ColumnHeaders(1).Caption = "タイプ"        'タイトル
            .Columns(2).Width = 150                     'ファイルシステム列幅セット
            .Columns(2).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Center 'セル水平位置セット
            .ColumnHeaders(2).Caption = "ファイルシステム"    'タイトル
            .Columns(3).Width = 200                     '空き容量列幅セット
            .Columns(3).AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Right  'セル水平位置セット
            .ColumnHeaders(3).Caption = "空き容量"      'タイトル

            For Each d1Drv As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()   '全データ分繰り返し

                With d1Drv

                    ' Drives that are not ready are skipped before DriveFormat and TotalFreeSpace
                    ' are read, and they use no row number.
                    If (.IsReady) Then                     'ドライブが使用可能な場合

                        ' The executable's own drive is left out of the list, so it cannot be
                        ' chosen.
                        If (d1Drv.Name <> q1Usb) Then           '起動中のドライブでないなら

                            ' n1Add counts only the listed drives and serves as the 1-based row
                            ' number for the texts written below.
                            n1Add += 1                          '追加番号インクリメント

                            ' Every branch sets q1Typ2, so no label carries over from the previous
                            ' drive.
                            Select Case (d1Drv.DriveType)
                                Case System.IO.DriveType.Fixed  '固定ディスク等
                                    q1Typ2 = "固定ディスク等"
                                Case System.IO.DriveType.CDRom  '光ディスク等
                                    q1Typ2 = "光ディスク等"
                                Case System.IO.DriveType.Removable  'USBメモリ等
                                    q1Typ2 = "★ＵＳＢメモリ等★"
                                    ' Only the first removable drive found is preselected: with
                                    ' removable drives on rows 2 and 4, n1Sel stays 2.
                                    If (n1Sel = 0) Then         '選択番号なしなら
                                        n1Sel = n1Add           '選択番号セット
                                    End If
                                Case Else                       'その他
                                    q1Typ2 = "その他"
                            End Select

                            ' TotalFreeSpace is in bytes and is shown in decimal kilobytes by
                            ' integer division: 1,234,567,890 bytes becomes 1,234,567KB, and a
                            ' nonzero amount under 1000 bytes is shown as 1KB, so 0KB appears only
                            ' for a drive with no free space.
                            n1Spc = d1Drv.TotalFreeSpace    '空き容量セット
                            Select Case (n1Spc)
                                Case 0                          '空き容量なし場合
                                    q1Spc = "0KB"               '空き容量セット
                                Case Else                       'それ以外の場合
                                    n1Spc = n1Spc \ 1000        'KB単位に変換
                                    If (n1Spc = 0) Then         'ＫＢ単位がゼロの場合
                                        n1Spc = 1               '最低１ＫＢに変更（1,000byte未満対策）
                                    End If
                                    q1Spc = Format(n1Spc, "###,###,##0") + "KB"    '空き容量セット
                            End Select

                            ' Column and row are 1-based here, so columns 1 to 4 are the four
                            ' sheet columns set up above.
                            SheetHelper.aXta_SetTxt(SelectionSheet, 1, n1Add, AppUtilities.q_StrLft(d1Drv.Name, 2, 0), 1)  '文字列セット（ドライブ文字）
                            SheetHelper.aXta_SetTxt(SelectionSheet, 2, n1Add, q1Typ2, 1)         '文字列セット（タイプ）
                            SheetHelper.aXta_SetTxt(SelectionSheet, 3, n1Add, d1Drv.DriveFormat, 1)   '文字列セット（ファイルシステム）
                            SheetHelper.aXta_SetTxt(SelectionSheet, 4, n1Add, q1Spc, 1)          '文字列セット（空き容量）

                        End If

                    End If

                End With

            Next

            ' Trims the grid to the rows actually filled; if no drive qualifies, this becomes 0.
            .MaxRows = n1Add                            '最大行数セット
            SheetHelper.MoveActive(SelectionSheet, 1, Math.Max(n1Sel, 1))    '移動
            .Focus()                                    'フォーカスセット

        End With

        BottomLabel.Text = "ＵＳＢメモリのドライブを選択してください。"       'ボトム行セット

        Return (True)

    End Function


    ' ======================================================
    '       グループ設定処理
    ' ======================================================

    Private Function bSel_Grp() As Boolean

        Dim n1Add As Integer = 0        '追加番号

        With SelectionSheet

            .MaxColumns = 2             '最大列数セット
            ' Row n shows group n, and its class name is looked up through Groups(n).ClassNumber
            ' in AppData.q1ClaA.
            .MaxRows = SheetHelpers.o1Max.MaxGroups     '最大行数セット
            .Rows.SetAllRowsHeight(21)  '全行の高さを統一
            .ColumnHeaders(0).Caption = "クラス名"      'タイトル
            .ColumnHeaders(1).Caption = "グループ名"    'タイトル

            For n1Add = 1 To SheetHelpers.o1Max.MaxGroups   'グループの数だけ繰り返し
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n1Add - 1)   'セル座標セット
                .CellText = AppData.q1ClaA(SheetHelpers.Groups(n1Add).ClassNumber)     'クラスセット
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, n1Add - 1)   'セル座標セット
                .CellText = SheetHelpers.Groups(n1Add).GroupName                     'グループセット
            Next

            ' With MaxClasses of 1 or less the class column is hidden and the group column takes
            ' the 600 width; with two or more classes each column gets 300.
            Select Case SheetHelpers.o1Max.MaxClasses        'クラス数で場合分け
                Case Is > 1                                 '２以上の場合
                    .Columns(0).Width = 300                     'クラス列幅セット
                    .Columns(1).Width = 300                     'グループ列幅セット
                Case Else                                   '１以下の場合
                    .Columns(0).Hidden = True                   'クラス列非表示セット
                    .Columns(1).Width = z2FrmMinHei             'グループ列幅セット
            End Select

            ' Column 2, the group-name column, is passed here, while the one-column lists pass 1.
            SheetHelper.MoveActive(SelectionSheet, 2, SheetHelpers.SelectionState.Selected)    '移動
            .Focus()                                    'フォーカスセット

        End With

        BottomLabel.Text = "グループを選択してください。"    'ボトム行セット

        Return (True)

    End Function


    ' ======================================================
    '       条件検索項目設定処理
    ' ======================================================

    Private Function bSel_Sch() As Boolean

        Dim n1Hed As Integer = 0        '項目配列番号
        Dim q1Sch As String = ""        '項目文字

        With SelectionSheet

            ' There are 79 rows by default (72 headers plus 7 fixed items ending at 覚書予備) and 86
            ' with SearchMagnify (adding five history bulk items and two extended items); a
            ' MynumberKind of 2 or more overrides both with 87, adding マイナンバー一括 as the last row.
            If (SheetHelpers.Features.SearchMagnify = True) Then
                .MaxRows = 73 + 13                  '最大行数セット(+13)
            Else
                .MaxRows = 73 + 6                   '最大行数セット(+6)
            End If

            If (SheetHelpers.Features.MynumberKind >= 2) Then   '２以上ならば
                .MaxRows = 73 + 14                  '最大行数セット(+14)
            End If


            .Rows.SetAllRowsHeight(21)              '全行の高さを統一
            .ColumnHeaders(0).Caption = "条件検索項目"  'タイトル

            ' Item n goes on row n - 1, so the Selected number stored by aSel_Ent equals the item
            ' number.
            For n1Hed = 1 To 72                     '全項目分繰り返し
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n1Hed - 1)   'セル座標セット
                .CellText = SheetHelpers.HeaderState.HeaderNames(n1Hed)  '項目セット
            Next

            ' The loop runs up to MaxRows inclusive, so with 79 rows it stops at case 73 + 6;
            ' MaxRows never exceeds 73 + 14, so every row matches a case and gets its own q1Sch.
            For n1Hed = 73 To .MaxRows              '残り項目分繰り返し
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n1Hed - 1)   'セル座標セット
                Select Case (n1Hed)
                    Case 73 + 0                     '２（履歴）行数
                        q1Sch = "履歴行数"
                    Case 73 + 1                     '２（履歴）チェック数
                        q1Sch = "履歴チェック数"
                    Case 73 + 2                     '２（履歴）最後日付
                        q1Sch = "履歴最後日付"
                    Case 73 + 3                     '２（履歴）累計数値
                        q1Sch = "履歴累計数値"
                    Case 73 + 4                     '更新日
                        q1Sch = "更新日"
                    Case 73 + 5                     '覚書入力
                        q1Sch = "覚書入力"
                    Case 73 + 6                     '覚書予備
                        q1Sch = "覚書予備"
                    Case 73 + 7                     '２（履歴）日付
                        ' The bulk history labels embed AahHeaderNames(2..6) and the extended ones
                        ' embed ExportHeaderNames(1..2), so these labels follow the current header
                        ' names.
                        q1Sch = "履歴日付（" + SheetHelpers.HeaderState.AahHeaderNames(2) + "）一括"
                    Case 73 + 8                     '２（履歴）文字１
                        q1Sch = "履歴文字１（" + SheetHelpers.HeaderState.AahHeaderNames(3) + "）一括"
                    Case 73 + 9                     '２（履歴）文字２
                        q1Sch = "履歴文字２（" + SheetHelpers.HeaderState.AahHeaderNames(4) + "）一括"
                    Case 73 + 10                     '２（履歴）文字３
                        q1Sch = "履歴文字３（" + SheetHelpers.HeaderState.AahHeaderNames(5) + "）一括"
                    Case 73 + 11                     '２（履歴）文字４
                        q1Sch = "履歴文字４（" + SheetHelpers.HeaderState.AahHeaderNames(6) + "）一括"
                    Case 73 + 12                    '拡張文字
                        q1Sch = "拡張文字（" + SheetHelpers.HeaderState.ExportHeaderNames(1) + "）一括"
                    Case 73 + 13                    '拡張日付
                        q1Sch = "拡張日付（" + SheetHelpers.HeaderState.ExportHeaderNames(2) + "）一括"
                    Case 73 + 14                    'マイナンバー
                        q1Sch = "マイナンバー一括"
                End Select
                .CellText = q1Sch                  '条件検索項目セット
            Next

            SheetHelper.MoveActive(SelectionSheet, 1, SheetHelpers.SelectionState.Selected)   '移動
            .Focus()                                'フォーカスセット

        End With

        BottomLabel.Text = "条件検索項目を選択してください。"    'ボトム行セット

        Return (True)

    End Function


    ' ======================================================
    '       郵便番号住所変換表設定処理
    ' ======================================================

    Private Function bSel_Zip() As Boolean

        With SelectionSheet

            ' The row count and the data come from SelectionState.SelectionCount and ClipText,
            ' which are set outside this form; unlike the other lists, MoveActive is not called,
            ' so no earlier choice is highlighted again.
            .MaxRows = SheetHelpers.SelectionState.SelectionCount    '最大行数セット
            .Rows.SetAllRowsHeight(21)              '全行の高さを統一
            .ColumnHeaders(0).Caption = "郵便番号住所変換データ"    'タイトル
            SheetHelper.aXta_SetClpFlx(SelectionSheet, 1, 1, 1, SheetHelpers.SelectionState.SelectionCount, SheetHelpers.SelectionState.ClipText, 1, False) '郵便番号住所変換データセット
            .Focus()                                'フォーカスセット

        End With

        BottomLabel.Text = "郵便番号住所変換データを選択してください。"    'ボトム行セット

        Return (True)

    End Function


End Class
