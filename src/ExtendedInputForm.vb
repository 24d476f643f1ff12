' Lets the user edit up to four columns of extra data in a sheet, round-tripping it through text
' boxes on DialogLauncher.EntryWindow. Load styles the form and sheet while both are hidden. Shown
' fills the sheet from TxtXpd1 to TxtXpd4 and then makes it visible. FormClosing writes the four
' columns back, plus a row count in TxtXpd0. Key and cell events go to the shared SheetHelper
' routines, and one AppData.q1Cst value also gets F4 and Ctrl+M master commands on the first
' column.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class ExtendedInputForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Caption handed to ApplyFormStyle in aXpd_Prp.
    ''' </summary>
    Const z2FrmTtl As String = "拡張入力"  'フォームタイトル

    Private Sub ExtendedInputForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The sheet is copied back to the entry window before the column call, so edits survive
        ' however the form is closed.
        aXpd_SetDat()
        ' Same call and setting as in Load, but with mode 2 instead of 1.
        SheetHelper.aXta_ColFil(DataSheet, 2, DataLoader.LocalSettings.ClipboardXpdWidth)

    End Sub

    Private Sub ExtendedInputForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load

        ' The sheet stays hidden until aXpd_SetCon has filled it in Shown.
        DataSheet.Visible = False                 '表示のON/OFF(OFF)
        AppUtilities.a_FrmHid(Me)

        aXpd_Prp()
        SheetHelper.aXta_ColFil(DataSheet, 1, DataLoader.LocalSettings.ClipboardXpdWidth)

        ' Only for this one customer value of AppData.q1Cst is MasterLabel shown, matching the
        ' extra keys handled in DataSheet_KeyDown.
        Select Case AppData.q1Cst

            Case "みなと海洋クラブ"
                MasterLabel.Visible = True

        End Select

    End Sub

    Private Sub ExtendedInputForm_Shown(sender As Object, e As System.EventArgs) _
            Handles MyBase.Shown
        ' Data is loaded here rather than in Load, after the form has been styled and sized.
        aXpd_SetCon()
        DataSheet.Visible = True
        DataSheet.Focus()
        AppUtilities.a_FrmCtr(Me, False)           'フォームを中央移動
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub


    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        SheetHelpers.ShowHelpTopic(Me, "xpd1")
    End Sub

    Private Sub DataSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim b1Flg1 As Boolean = False
        Dim b1Flg2 As Boolean = False
        Dim b1Flg3 As Boolean = False

        ' Cell notifications go to the shared handler with sheet mode 1 and the global change flag
        ' AppData.b1Chg.
        SheetHelper.OnCellNotify(DataSheet, e, 1, AppData.b1Chg, b1Flg1, b1Flg3)
    End Sub

    Private Sub DataSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(DataSheet)          '列幅の変更
    End Sub

    Private Sub DataSheet_GotFocus(sender As Object, e As EventArgs) Handles DataSheet.GotFocus
        SheetHelper.OnGotFocus(DataSheet)          'フォーカス取得
    End Sub

    Private Sub DataSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles DataSheet.KeyDown
        '各キー入力（キーダウン）時の処理
        Dim b1Flg1 As Boolean = False
        Dim b1Flg2 As Boolean = False
        Dim n1Row As Integer = 0            '行

        ' The common key handling runs first, with mode 11, the same value aXpd_Prp puts in
        ' nOprMod.
        SheetHelper.aXta_KeyDwn(DataSheet, e, 11, b1Flg1, b1Flg2)

        Select Case AppData.q1Cst

            Case "みなと海洋クラブ"
                ' ActivePosition.Column is zero-based, so this matches only the first sheet
                ' column.
                If DataSheet.ActivePosition.Column + 1 = 1 Then
                    With e
                        Select Case .KeyCode
                            Case Keys.F4
                                If .Shift Then
                                    'マスタ登録
                                    n1Row = DataSheet.ActivePosition.Row + 1
                                    SheetHelper.aXta_DoEvents(DataSheet)
                                    DataLoader.MasterData.MasterPrice = 2
                                    ' The master dialog gets mode 2 and the current first-column
                                    ' text of that row.
                                    SheetHelpers.aZzc_Mas("xpd", 2, n1Row, SheetHelper.qXta_Get(DataSheet, 1, n1Row, 1, False))
                                    ' SendKeys sends Alt+Down to the focused control after the
                                    ' dialog returns.
                                    SendKeys.Send("%{DOWN}")
                                Else
                                    'マスタ呼出
                                    n1Row = DataSheet.ActivePosition.Row + 1
                                    DataLoader.MasterData.MasterPrice = 1
                                    SheetHelpers.aZzc_Mas("xpd", 1, n1Row, SheetHelper.qXta_Get(DataSheet, 1, n1Row, 1, False))
                                    ' The selection is written to column 1 and the change flag set
                                    ' only when the dialog reports an entry.
                                    If DataLoader.MasterData.MasterEntry Then
                                        SheetHelper.aXta_SetTxt(DataSheet, 1, n1Row, DataLoader.MasterData.MasterSelection, 1)
                                        AppData.b1Chg = True
                                    End If
                                    SendKeys.Send("%{DOWN}")
                                End If
                            Case Keys.M
                                If .Control Then
                                    'マスタ編集
                                    SheetHelper.aXta_DoEvents(DataSheet)
                                    DataLoader.MasterData.MasterPrice = 3
                                    ' Master editing passes an empty string instead of the cell
                                    ' text.
                                    SheetHelpers.aZzc_Mas("xpd", 2, DataSheet.ActivePosition.Row + 1, "")
                                End If
                        End Select
                    End With
                End If

        End Select

    End Sub
    Private Sub DataSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataSheet.KeyPress
        '各キー入力（キープレス）時の処理
        Dim b1Flg As Boolean = False

        ' Key presses only update the shared change flag through the common routine.
        SheetHelper.aXta_KeyPrs(e, AppData.b1Chg)
    End Sub

    Private Sub DataSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles DataSheet.KeyUp
        SheetHelper.aXta_KeyUpp(DataSheet, e)
    End Sub

    Private Sub DataSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(DataSheet)
    End Sub

    ''' <summary>
    ''' Sets form style, sheet settings, column formats, colours, headers, tooltip, footer text and
    ''' window size, in that order; InitializeSheet must follow the CurrentSettings block it reads.
    ''' </summary>
    Private Sub aXpd_Prp()

        'プロパティ設定
        'in  なし
        'ret なし

        Dim n1Cnt As Integer = 0            'カウンタ
        Dim n1Dsk As Integer = 0
        Dim n1ScW As Integer = 0

        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)                        'フォームの設定

        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))         '初期文字設定

        'Xta設定
        With SheetHelper.CurrentSettings
            .nOprMod = 11
            .CellEditEnabled = False
            .bResizeCol = True
            .nScrBar = 5
            .BorderStyleIndex = 2
            ' The sheet row count is MaxExports, the same limit aXpd_SetCon and aXpd_SetDat use as
            ' the last row.
            .nRowS = SheetHelpers.o1Max.MaxExports
        End With

        SheetHelper.InitializeSheet(DataSheet)                                             'Xta初期設定

        ' Column 1 is text, column 2 a date, column 3 a number; the fourth column gets a header
        ' but no format call here.
        SheetHelper.aXta_FmtTxt(DataSheet, _
                          1, _
                          -1, _
                          SheetHelpers.HeaderState.ExportImeEnabled, _
                          60, _
                          False)
        SheetHelper.FormatDateCells(DataSheet, _
                          2, _
                          -1, _
                          True, _
                          False, _
                          False)
        SheetHelper.aXta_FmtNum(DataSheet, _
                          3, _
                          -1, _
                          SheetHelpers.HeaderState.bNumZero, _
                          SheetHelpers.HeaderState.ExportCommaEnabled, _
                          AppData.n1KtaNum, _
                          SheetHelpers.HeaderState.ExportKeta, _
                          -AppData.j1KtaNum, _
                          AppData.j1KtaNum, _
                          False, _
                          True, _
                          False, _
                          1)

        '色設定
        SheetHelper.aXta_RowClr(DataSheet, _
                          AppData.o1ClrEdt1, _
                          AppData.o1ClrEdt2)

        'シート見出し設定
        With DataSheet
            ' ExportHeaderNames is indexed from 1 while ColumnHeaders is zero-based, hence n1Cnt -
            ' 1.
            For n1Cnt = 1 To 4
                .ColumnHeaders.Item(n1Cnt - 1).Caption = SheetHelpers.HeaderState.ExportHeaderNames(n1Cnt)
            Next
            .Dock = DockStyle.Fill
        End With

        'ボタンのヒント設定(全般)
        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        '下部メッセージ
        BottomLabel.Text = "補助的なデータを入力できます。"

        'フォームサイズ設定
        AppUtilities.a_ScreenSiz(1, n1ScW, n1Dsk)

        ' Size is 95 percent of the two values a_ScreenSiz returns through n1ScW and n1Dsk; with
        ' Option Strict Off the Double result is rounded to Integer, so a width of 1366 gives
        ' 1297.7, stored as 1298.
        With Me
            .MinimumSize = New Size(910, 600)
            .Width = n1ScW * 0.95
            .Height = n1Dsk * 0.95
        End With

    End Sub

    ''' <summary>
    ''' EventsEnabled is cleared while the four columns are loaded from the entry window and
    ''' restored afterwards.
    ''' </summary>
    Private Sub aXpd_SetCon()

        'データ設定
        'in  なし
        'ret なし

        AppUtilities.EventsEnabled = False

        With DialogLauncher.EntryWindow
            SheetHelper.aXta_SetClpFlx(DataSheet, 1, 1, 1, SheetHelpers.o1Max.MaxExports, .TxtXpd1.Text, 1, False) 'Xtaにデータ設定
            SheetHelper.aXta_SetClpFlx(DataSheet, 2, 1, 2, SheetHelpers.o1Max.MaxExports, .TxtXpd2.Text, 1, False) 'Xtaにデータ設定
            SheetHelper.aXta_SetClpFlx(DataSheet, 3, 1, 3, SheetHelpers.o1Max.MaxExports, .TxtXpd3.Text, 1, False) 'Xtaにデータ設定
            ' Column 4 is read with format 2, columns 1 to 3 with format 1, matching aXpd_SetDat.
            SheetHelper.aXta_SetClpFlx(DataSheet, 4, 1, 4, SheetHelpers.o1Max.MaxExports, .TxtXpd4.Text, 2, False) 'Xtaにデータ設定
        End With

        AppUtilities.EventsEnabled = True

    End Sub

    ''' <summary>
    ''' Mirrors aXpd_SetCon: each column goes back to the text box it came from, and TxtXpd0
    ''' receives the count from nXpd_RowS.
    ''' </summary>
    Private Sub aXpd_SetDat()

        'データ設定
        'in  なし
        'ret なし

        Dim n1RCn As Integer = 0            '行数

        n1RCn = nXpd_RowS()                 '現在の行数取得

        With DialogLauncher.EntryWindow
            '個数
            .TxtXpd0.Text = n1RCn.ToString
            '文字１
            .TxtXpd1.Text = SheetHelper.GetClipboardText(DataSheet, 1, 1, 1, SheetHelpers.o1Max.MaxExports, 1)
            '文字２
            .TxtXpd2.Text = SheetHelper.GetClipboardText(DataSheet, 2, 1, 2, SheetHelpers.o1Max.MaxExports, 1)
            '文字３
            .TxtXpd3.Text = SheetHelper.GetClipboardText(DataSheet, 3, 1, 3, SheetHelpers.o1Max.MaxExports, 1)
            '数値
            .TxtXpd4.Text = SheetHelper.GetClipboardText(DataSheet, 4, 1, 4, SheetHelpers.o1Max.MaxExports, 2)
        End With

    End Sub

    ''' <summary>
    ''' Returns the highest one-based row holding a value in any of the four columns, or 0 when none
    ''' does. Each column is scanned upward from the last data row, and the first hit only raises
    ''' the count. For example, text ending at row 3 and a date at row 5 give 5. The scans move
    ''' CellPosition as they go.
    ''' </summary>
    Private Function nXpd_RowS() As Integer

        '現在の行数取得
        'in  なし
        'ret 現在の行数

        Dim n1Row As Integer = 0
        Dim n1LRw As Integer = 0
        Dim ex As Exception

        SheetHelper.aXta_DoEvents(DataSheet)                        '終端行取得のため

        With DataSheet                                        '行数下から最大行数ループ
            For n1LRw = .LastDataPosition.Row + 1 To 1 Step -1
                .CellPosition = New Position(0, n1LRw - 1)  '1列目にセルカーソル移動
                If .CellText <> "" Then                     '1列目にデータが入っていれば
                    n1Row = n1LRw                           '行数確定
                    Exit For                                '抜ける
                End If
            Next

            For n1LRw = .LastDataPosition.Row + 1 To 1 Step -1
                .CellPosition = New Position(1, n1LRw - 1)  '2列目にセルカーソル移動
                Select Case .CellText
                    ' An empty date cell shows as this mask, so it counts as no data.
                    Case "", "____/__/__"                   '2列目にデータが無い場合
                    Case Else
                        ' A lower hit in this column must not reduce a count already found in
                        ' column 1.
                        If n1LRw > n1Row Then               '行数確定済み
                            n1Row = n1LRw                   '行数確定
                        End If
                        Exit For                            '抜ける
                End Select
            Next

            For n1LRw = .LastDataPosition.Row + 1 To 1 Step -1
                .CellPosition = New Position(2, n1LRw - 1)  '3列目にセルカーソル移動
                ' Column 3 counts only when d_Cchg of its text is non-zero, so a cell holding 0 is
                ' treated as empty.
                Select Case AppUtilities.d_Cchg(.CellText)
                    Case 0                                  '3列目にデータが無い場合
                    Case Else
                        If n1LRw > n1Row Then               '行数確定済み
                            n1Row = n1LRw                   '行数確定
                        End If
                        Exit For                            '抜ける
                End Select
            Next

            ' Rows at or below n1Row cannot raise the count, so this scan stops just above it.
            For n1LRw = .LastDataPosition.Row + 1 To n1Row + 1 Step -1
                .CellPosition = New Position(3, n1LRw - 1)  '4列目にセルカーソル移動
                ' A cell with no value makes ToString throw; the Catch skips that row and the scan
                ' continues.
                Try
                    ' Column 4 counts only when its value reads exactly "1".
                    If .CellValue.ToString = "1" Then
                        If n1LRw > n1Row Then               '行数確定済み
                            n1Row = n1LRw                   '行数確定
                        End If
                        Exit For                            '抜ける
                    End If
                Catch ex
                End Try
            Next

        End With

        nXpd_RowS = n1Row                               '現在の行数設定

    End Function

End Class
