' Presents a small range dialog where the user types a start and an end row number, checked
' against the current row count of ListWindow.GridSheet. On Load, the sheet is hidden, the form
' style is applied, and the CurrentSettings values are filled in before InitializeSheet reads
' them. On Shown, aRge_SetCon sets the number format and its limits, pre-fills the two entries
' from ChangeRange and writes the hint text, and only then is the sheet shown and focused. The
' confirm button, or the confirm key through aXta_KeyDwn, runs aRge_Ent: it sets
' ChangeRange.Entered, stores both numbers, passes them through a_SwapInt and closes the form.
' Cancel only closes the form, leaving ChangeRange as it was.
Imports System.Math
Imports Deposits.AppUtilities
Imports Deposits.SheetHelper
Imports Deposits.SheetHelpers
Imports Deposits.AppData
Imports Deposits.DialogLauncher

Public Class RangeSelectionForm
    ''' <summary>
    ''' Dialog title, passed to ApplyFormStyle in aRge_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "範囲指定"
    '/*============================================================================*/
    '/*  Form  Loadイベント処理                                                    */
    '/*============================================================================*/
    Private Sub rge1_Load(sender As Object, e As EventArgs) Handles Me.Load
        '   [Xta]
        RangeSheet.Visible = False
        '   ﾌｫｰﾑ非表示
        a_FrmHid(Me)
        '   ﾌｫｰﾑﾌﾟﾛﾊﾟﾃｨｰ設定
        aRge_Prp()
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Form  Shown()イベント処理                                                 */
    '/*----------------------------------------------------------------------------*/
    Private Sub rge1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '   入力範囲設定
        aRge_SetCon()
        '   [Xta]
        With RangeSheet
            ' The sheet is shown only here, after aRge_SetCon has filled it, so the user never
            ' sees it with the limits and values not yet set.
            .Visible = True
            ' Focus is given to the sheet so the user can type a row number right away.
            .Focus()
        End With
        '   ｱｯﾌﾟﾃﾞｰﾄ状態表示
        aZzc_Msg(False, "しばらくお待ちください…")
        ' Called last, after the sheet has been filled and focused.
        a_FrmCtr(Me, False)
    End Sub
    '/*============================================================================*/
    '/*               フォームEventイベント                                        */
    '/*============================================================================*/
    '/*----------------------------------------------------------------------------*/
    '/*  Form  ｶｲﾃｲﾎﾞﾀﾝEventイベント処理                                          */
    '/*----------------------------------------------------------------------------*/
    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click
        '   ﾃﾞｰﾀ設定
        aRge_Ent()
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Form  ｷｬﾝｾﾙﾎﾞﾀﾝEventイベント処理                                          */
    '/*----------------------------------------------------------------------------*/
    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click
        '   終了
        Me.Close()
    End Sub
    '/*============================================================================*/
    '/*               [Xta] 入力コントロールEventイベント                          */
    '/*============================================================================*/
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  CellNotifyイベント処理                                              */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles RangeSheet.CellNotify
        '   ｾﾙ確定
        Dim B_ChgVal As Boolean = False
        ' These flags are only passed to OnCellNotify and are not read afterwards, so this handler
        ' does nothing beyond that call.
        Dim B_ValChanged As Boolean = False
        Dim B_Canceled As Boolean = False

        ' The shared handler does the cell confirm work for this sheet.
        OnCellNotify(RangeSheet, e, 1, B_ValChanged, B_ChgVal, B_Canceled)
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  ColumnWidthChangedイベント処理                                      */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles RangeSheet.ColumnWidthChanged
        '   列幅対応
        aXta_ColWid(RangeSheet)
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  GotFocusイベント処理                                                */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_GotFocus(sender As Object, e As EventArgs) Handles RangeSheet.GotFocus
        ' Focus handling is delegated to the shared sheet helper.
        SheetHelper.OnGotFocus(RangeSheet)
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  KeyDownイベント処理                                                 */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_KeyDown(sender As Object, e As KeyEventArgs) Handles RangeSheet.KeyDown
        ' Set by aXta_KeyDwn when the key should act as confirm or as cancel.
        Dim B_Ent As Boolean = False
        Dim B_Esc As Boolean = False

        ' The mode value 11 matches the CurrentSettings.nOprMod set in aRge_Prp.
        aXta_KeyDwn(RangeSheet, e, 11, B_Ent, B_Esc)
        ' The confirm key goes through the button, so keyboard and mouse share the single aRge_Ent
        ' path.
        If B_Ent Then BtnEnt1.PerformClick()
        ' The cancel key likewise reuses the cancel button, so it also only closes the form.
        If B_Esc Then BtnEsc1.PerformClick()
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  KeyPressイベント処理                                                */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RangeSheet.KeyPress
        ' Filled by aXta_KeyPrs but not read here.
        Dim B_Jpn As Boolean = False

        ' Key filtering is left entirely to the shared helper.
        aXta_KeyPrs(e, B_Jpn)
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  KeyUpイベント処理                                                   */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_KeyUp(sender As Object, e As KeyEventArgs) Handles RangeSheet.KeyUp
        ' Key-up handling is delegated to the shared helper with this sheet.
        aXta_KeyUpp(RangeSheet, e)
    End Sub
    '/*----------------------------------------------------------------------------*/
    '/*  Xta1  LeaveCellイベント処理                                               */
    '/*----------------------------------------------------------------------------*/
    Private Sub XtaRge1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles RangeSheet.LeaveCell
        '   必須ﾁｪｯｸ
        aXta_LeaveCel(RangeSheet)
    End Sub
    '/*============================================================================*/
    '/* KEY   :  決定処理                                                          */
    '/*============================================================================*/
    Private Sub aRge_Ent()
        '   確定
        ChangeRange.Entered = True
        '   開始行№
        ChangeRange.nRowStt = nXta_Get(RangeSheet, 1, 1)
        '   終了行№
        ChangeRange.nRowEnd = nXta_Get(RangeSheet, 1, 2)

        '   逆順なら入れ替え
        Call a_SwapInt(True, ChangeRange.nRowStt, ChangeRange.nRowEnd)

        '   終了
        Me.Close()
    End Sub
    '/*============================================================================*/
    '/* KEY   :  ﾌｫｰﾑﾌﾟﾛﾊﾟﾃｨｰ設定                                               */
    '/*============================================================================*/
    Private Sub aRge_Prp()
        '   ﾌｫｰﾑｽﾀｲﾙ設定
        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        '   ｾﾙｽﾀｲﾙ定義                                      
        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        '   ｴﾃﾞｨｯﾄﾓｰﾄﾞ設定
        CurrentSettings.nOprMod = 11
        '   セル編集可否
        CurrentSettings.CellEditEnabled = True
        '   列幅変更の可否
        CurrentSettings.bResizeCol = False
        ' スクロールバー設定
        CurrentSettings.nScrBar = 0
        '   枠の表示
        CurrentSettings.BorderStyleIndex = 0
        '   ｼｰﾄ初期化                                     
        InitializeSheet(RangeSheet)
        '   ﾒｯｾｰｼﾞの表示
        BottomLabel.Text = "処理範囲を指定してください。"
    End Sub
    '/*============================================================================*/
    '/* KEY   :  入力範囲を設定                                                     */
    '/*============================================================================*/
    Private Sub aRge_SetCon()
        ' Digit count of the largest allowed row number, used as the input length.
        Dim N_len As Integer = 0
        ' Upper bound of the range, taken from the list window's sheet when the dialog is shown.
        Dim N_RowNum As Integer = 0
        ' Hint text that shows the allowed range.
        Dim S_Msg As String = ""

        ' The allowed range is 1 to the row count of ListWindow.XtaAas1, read each time the
        ' dialog is shown.
        N_RowNum = ListWindow.GridSheet.MaxRows
        ' For example, MaxRows 1234 gives N_len 4, so the entry accepts up to four digits and the
        ' largest row number still fits.
        N_len = N_RowNum.ToString.Length

        ' With MaxRows 1234 the format gives "（1～1,234）". With MaxRows 0 it gives "（1～0）".
        S_Msg = "（1～" & Format(N_RowNum, "###,###,##0") & "）"

        ' ｻｲｽﾞ/表示形式/書式
        aXta_FmtNum(RangeSheet, 1, -1, True, True, N_len, 0, 1D, CDec(N_RowNum), True, False, True, 1)

        '   現在の開始行、終了行
        aXta_SetNum(RangeSheet, 1, 1, ChangeRange.nRowStt.ToString)
        ' Both entries are pre-filled from ChangeRange, so reopening the dialog shows the range
        ' that was last stored by aRge_Ent.
        aXta_SetNum(RangeSheet, 1, 2, ChangeRange.nRowEnd.ToString)

        ' The same range hint goes beside the start entry.
        aXta_SetTxt(RangeSheet, 2, 1, S_Msg, 1)
        ' It also goes beside the end entry, since both entries share the limits of 1 to N_RowNum.
        aXta_SetTxt(RangeSheet, 2, 2, S_Msg, 1)
    End Sub

End Class
