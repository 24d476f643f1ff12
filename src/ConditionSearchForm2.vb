''' <summary>
''' Lets the user build one search condition for a single column, chosen by
''' SearchState.ScienceHeader, and writes the result back into SearchState. Load maps the header to
''' a category in n2Tab (2 date range, 3 number, 4 check, 5 single date, anything else text), keeps
''' only the matching tab page and formats that category's sheet. Shown then refills that sheet from
''' the previous SearchState values and makes it the only visible input. Cell changes on a sheet go
''' through aSci_Btn to clear cells or fetch a master value. The option buttons call aSci_Ent, which
''' validates the entry, fills ScienceCondition, qSciVal1, qSciVal2, nSciVal3 and bSciSet, and
''' closes the form, or keeps it open with focus on the faulty input.
''' </summary>
Public Class ConditionSearchForm2

    ''' <summary>
    ''' Title passed to ApplyFormStyle in aSci_Prp.
    ''' </summary>
    Private Const z2FrmTtl = "条件検索指定"

    ''' <summary>
    ''' Category of the current header, set from GetHeaderCategory in Load. Every Select Case in the
    ''' form branches on it, and aSci_Prp also treats it as the 1-based number of the tab page to
    ''' keep.
    ''' </summary>
    Private n2Tab As Integer = 0                                ' 選択されている条件項目Idx[00 - ]

    ')))))))))))))))))))))))))))))))))))))))))))))))))
    ' フォームイベント処理
    ')))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub sci1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' All five input sheets start hidden. aSci_SetCon later shows only the one for the current
        ' category, so the other four stay hidden for the life of the form.
        XtaStr1.Visible = False
        DateRangeSheet.Visible = False
        XtaNum1.Visible = False
        CheckSheet.Visible = False
        SingleDateSheet.Visible = False

        a_FrmHid(Me)                                ' フォーム非表示

        ' 前回値設定
        n2Tab = GetHeaderCategory(SearchState.ScienceHeader)

        ' Must run after n2Tab is set, because both the tab page filtering and the choice of sheet
        ' setup branch on it.
        aSci_Prp()                                          ' プロパティ設定

    End Sub

    Private Sub sci1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Runs on Shown rather than Load, after aSci_Prp has formatted the sheets, so the restored
        ' values go into cells that are already formatted and the focus calls act on a displayed
        ' form.
        aSci_SetCon()                                       ' 入力値設定 

        aZzc_Msg(False, "しばらくお待ちください…")
        a_FrmCtr(Me, False)

    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' ボタンイベント処理 
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub BtnChk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk1.Click
        ' Each option button passes its option number to aSci_Ent. The same number is later stored
        ' in SearchState.nSciVal3, and its meaning depends on the category: for the check sheet, 1
        ' is checked and 2 is unchecked.
        aSci_Ent(1)                                         ' 入力
    End Sub

    Private Sub BtnChk2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk2.Click
        aSci_Ent(2)                                         ' 入力
    End Sub

    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        ' Closes without touching SearchState, so this path never sets bSciSet.
        Me.Close()                                          ' 画面を閉じる
    End Sub

    ''' <summary>
    ''' Date range buttons pass 1 to 5: 1 inside the range, 2 outside it, 3 blank, 4 not blank, and
    ''' 5 the month chosen in MonthComboBox.
    ''' </summary>
    Private Sub BtnDte1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDte1.Click
        aSci_Ent(1)                                         ' 入力
    End Sub

    Private Sub BtnDte2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDte2.Click
        aSci_Ent(2)                                         ' 入力
    End Sub

    Private Sub BtnDte3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDte3.Click
        aSci_Ent(3)                                         ' 入力
    End Sub

    Private Sub BtnDte4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDte4.Click
        aSci_Ent(4)                                         ' 入力
    End Sub

    Private Sub BtnDte5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDte5.Click
        aSci_Ent(5)                                         ' 入力
    End Sub

    ''' <summary>
    ''' Single date buttons pass 1 for dates that contain the entered date and 2 for those that do
    ''' not.
    ''' </summary>
    Private Sub BtnDtx1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleDateIncludeButton.Click
        aSci_Ent(1)                                         ' 入力
    End Sub

    Private Sub BtnDtx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleDateExcludeButton.Click
        aSci_Ent(2)                                         ' 入力
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ShowHelpTopic(Me, "sci1")                           ' ヘルプ
    End Sub

    ''' <summary>
    ''' Numeric buttons pass 1 for within the bounds, 2 for outside them, 3 for zero or blank, and 4
    ''' for neither.
    ''' </summary>
    Private Sub BtnNum1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum1.Click
        aSci_Ent(1)                                         ' 入力
    End Sub

    Private Sub BtnNum2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum2.Click
        aSci_Ent(2)                                         ' 入力
    End Sub

    Private Sub BtnNum3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum3.Click
        aSci_Ent(3)                                         ' 入力
    End Sub

    Private Sub BtnNum4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNum4.Click
        aSci_Ent(4)                                         ' 入力
    End Sub

    ''' <summary>
    ''' Text buttons pass 1 for contains, 2 for does not contain, 3 for blank and 4 for not blank.
    ''' </summary>
    Private Sub BtnStr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStr1.Click
        aSci_Ent(1)                                         ' 入力
    End Sub

    Private Sub BtnStr2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStr2.Click
        aSci_Ent(2)                                         ' 入力
    End Sub

    Private Sub BtnStr3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStr3.Click
        aSci_Ent(3)                                         ' 入力
    End Sub

    Private Sub BtnStr4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStr4.Click
        aSci_Ent(4)                                         ' 入力
    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' シート処理 
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub XtaChk1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CheckSheet.CellNotify
        ' The flags are outputs of OnCellNotify. For the check sheet none of them is read, so a
        ' check cell change never reaches aSci_Btn.
        Dim bModify As Boolean = False : Dim bCelDwn As Boolean = False : Dim bCanCel As Boolean = False
        SheetHelper.OnCellNotify(CheckSheet, e, 1, bCelDwn, bModify, bCanCel)              ' セル　通知
    End Sub

    Private Sub XtaChk1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CheckSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(CheckSheet)                                             ' 列幅変更
    End Sub

    Private Sub XtaChk1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckSheet.GotFocus
        SheetHelper.OnGotFocus(CheckSheet)                                              ' フォーカス取得
    End Sub

    Private Sub XtaChk1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckSheet.KeyDown
        Dim bCrsUpd As Boolean = False : Dim bCrsMov As Boolean = False
        ' Mode 11 matches the nOprMod value that every sheet setup routine writes into
        ' CurrentSettings. The cursor flags returned here are not read afterwards.
        SheetHelper.aXta_KeyDwn(CheckSheet, e, 11, bCrsUpd, bCrsMov)                    ' キー押下(11:ワーク)
    End Sub

    Private Sub XtaChk1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckSheet.KeyPress
        Dim bReadOnly As Boolean = False
        ' bReadOnly is passed as False for every sheet in this form.
        SheetHelper.aXta_KeyPrs(e, bReadOnly)                                           ' キー入力
    End Sub

    Private Sub XtaChk1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckSheet.KeyUp
        SheetHelper.aXta_KeyUpp(CheckSheet, e)                                          ' キーアップ
    End Sub

    Private Sub XtaChk1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CheckSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(CheckSheet)                                           ' カーソル退避
    End Sub

    Private Sub XtaDte1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DateRangeSheet.CellNotify
        Dim bModify As Boolean = False : Dim bCelDwn As Boolean = False : Dim bCanCel As Boolean = False
        SheetHelper.OnCellNotify(DateRangeSheet, e, 1, bCelDwn, bModify, bCanCel)          ' セル　通知
        ' Only a change reported as a modification is forwarded. The event args go with it so that
        ' aSci_Btn can read which column was hit.
        If (bModify) Then aSci_Btn(e)
    End Sub

    Private Sub XtaDte1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DateRangeSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(DateRangeSheet)                                         ' 列幅変更
    End Sub

    Private Sub XtaDte1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateRangeSheet.GotFocus
        SheetHelper.OnGotFocus(DateRangeSheet)                                          ' フォーカス取得
    End Sub

    Private Sub XtaDte1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DateRangeSheet.KeyDown
        Dim bCrsUpd As Boolean = False : Dim bCrsMov As Boolean = False
        SheetHelper.aXta_KeyDwn(DateRangeSheet, e, 11, bCrsUpd, bCrsMov)                ' キー押下(11:ワーク)
    End Sub

    Private Sub XtaDte1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateRangeSheet.KeyPress
        Dim bReadOnly As Boolean = False
        SheetHelper.aXta_KeyPrs(e, bReadOnly)                                           ' キー入力
    End Sub

    Private Sub XtaDte1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DateRangeSheet.KeyUp
        SheetHelper.aXta_KeyUpp(DateRangeSheet, e)                                      ' キーアップ
    End Sub

    Private Sub XtaDte1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DateRangeSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(DateRangeSheet)                                       ' カーソル退避
    End Sub

    Private Sub XtaDtx1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SingleDateSheet.CellNotify
        Dim bModify As Boolean = False : Dim bCelDwn As Boolean = False : Dim bCanCel As Boolean = False
        SheetHelper.OnCellNotify(SingleDateSheet, e, 1, bCelDwn, bModify, bCanCel)         ' セル　通知
        ' Same forwarding as on the date range sheet. For this sheet, aSci_Btn only reacts to
        ' zero-based column 1, which clears the date.
        If (bModify) Then aSci_Btn(e)
    End Sub

    Private Sub XtaDtx1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SingleDateSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(SingleDateSheet)                                        ' 列幅変更
    End Sub

    Private Sub XtaDtx1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SingleDateSheet.GotFocus
        SheetHelper.OnGotFocus(SingleDateSheet)                                         ' フォーカス取得
    End Sub

    Private Sub XtaDtx1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SingleDateSheet.KeyDown
        Dim bCrsUpd As Boolean = False : Dim bCrsMov As Boolean = False
        SheetHelper.aXta_KeyDwn(SingleDateSheet, e, 11, bCrsUpd, bCrsMov)               ' キー押下(11:ワーク)
    End Sub

    Private Sub XtaDtx1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SingleDateSheet.KeyPress
        Dim bReadOnly As Boolean = False
        SheetHelper.aXta_KeyPrs(e, bReadOnly)                                           ' キー入力
    End Sub

    Private Sub XtaDtx1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SingleDateSheet.KeyUp
        SheetHelper.aXta_KeyUpp(SingleDateSheet, e)                                     ' キーアップ
    End Sub

    Private Sub XtaDtx1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SingleDateSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(SingleDateSheet)                                      ' カーソル退避
    End Sub

    Private Sub XtaNum1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaNum1.CellNotify
        Dim bModify As Boolean = False : Dim bCelDwn As Boolean = False : Dim bCanCel As Boolean = False
        SheetHelper.OnCellNotify(XtaNum1, e, 1, bCelDwn, bModify, bCanCel)                 ' セル　通知
        ' Same forwarding. For the numeric sheet, aSci_Btn only reacts to zero-based column 4,
        ' which clears both bounds.
        If (bModify) Then aSci_Btn(e)
    End Sub

    Private Sub XtaNum1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaNum1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaNum1)                                                ' 列幅変更
    End Sub

    Private Sub XtaNum1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaNum1.GotFocus
        SheetHelper.OnGotFocus(XtaNum1)                                                 ' フォーカス取得
    End Sub

    Private Sub XtaNum1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaNum1.KeyDown
        Dim bCrsUpd As Boolean = False : Dim bCrsMov As Boolean = False
        SheetHelper.aXta_KeyDwn(XtaNum1, e, 11, bCrsUpd, bCrsMov)                       ' キー押下(11:ワーク)
    End Sub

    Private Sub XtaNum1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaNum1.KeyPress
        Dim bReadOnly As Boolean = False
        SheetHelper.aXta_KeyPrs(e, bReadOnly)                                           ' キー入力
    End Sub

    Private Sub XtaNum1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaNum1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaNum1, e)                                             ' キーアップ
    End Sub

    Private Sub XtaNum1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaNum1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaNum1)                                              ' カーソル退避
    End Sub

    Private Sub XtaStr1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaStr1.CellNotify
        Dim bModify As Boolean = False : Dim bCelDwn As Boolean = False : Dim bCanCel As Boolean = False
        SheetHelper.OnCellNotify(XtaStr1, e, 1, bCelDwn, bModify, bCanCel)                 ' セル　通知
        ' Same forwarding. For the text sheet, zero-based column 1 starts a master lookup and
        ' column 2 clears the text.
        If (bModify) Then aSci_Btn(e)
    End Sub

    Private Sub XtaStr1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaStr1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaStr1)                                                ' 列幅変更
    End Sub
   
    Private Sub XtaStr1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaStr1.GotFocus
        SheetHelper.OnGotFocus(XtaStr1)                                                 ' フォーカス取得
    End Sub

    Private Sub XtaStr1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaStr1.KeyDown
        Dim bCrsUpd As Boolean = False : Dim bCrsMov As Boolean = False
        SheetHelper.aXta_KeyDwn(XtaStr1, e, 11, bCrsUpd, bCrsMov)                       ' キー押下(11:ワーク)
    End Sub

    Private Sub XtaStr1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaStr1.KeyPress
        Dim bReadOnly As Boolean = False
        SheetHelper.aXta_KeyPrs(e, bReadOnly)                                           ' キー入力
    End Sub

    Private Sub XtaStr1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaStr1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaStr1, e)                                             ' キーアップ
    End Sub

    Private Sub XtaStr1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaStr1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaStr1)                                              ' カーソル退避
    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' ボタンを介した、チェンジイベント
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)

        Dim nVal3 As Integer = 0                        ' 入力(上記範囲内 セル ラジオボタン値)[1-3]
        ' Converts the zero-based column into the 1-based number the cases below test. For
        ' example, a hit in column 3 of the date range sheet gives 4, which clears that sheet's
        ' bounds.
        nVal3 = e.Position.Column + 1                   ' 〃
        Select Case n2Tab
            Case 2          ' 日付
                Select Case nVal3
                    Case 4      ' 空欄
                        With DateRangeSheet
                            ' Clears cells (1,1) and (3,1), the same pair that aSci_Ent reads as
                            ' the range and aSci_SetCon fills.
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 1, 1, "", 1)          ' 範囲から日
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 3, 1, "", 1)          ' 範囲まで日
                        End With
                End Select
            Case 3          ' 数値
                Select Case nVal3
                    Case 5      ' 空欄
                        With XtaNum1
                            ' Clears the same pair of bound cells on the numeric sheet.
                            SheetHelper.aXta_SetTxt(XtaNum1, 1, 1, "", 1)          ' 範囲から
                            SheetHelper.aXta_SetTxt(XtaNum1, 3, 1, "", 1)          ' 範囲まで
                        End With
                End Select
            Case 5          ' 日付単一
                Select Case nVal3
                    Case 2      ' 空欄
                        With SingleDateSheet
                            ' The single date sheet has only the one value cell to clear.
                            SheetHelper.aXta_SetTxt(SingleDateSheet, 1, 1, "", 1)          ' 範囲から
                        End With
                End Select
            Case Else       ' 文字
                Select Case nVal3
                    Case 2      ' マスタ参照
                        ' MasterPrice is set to 1 before aZzc_Mas runs. The lookup is called with
                        ' the current header.
                        MasterData.MasterPrice = 1                             ' マスタ参照パラメータ
                        aZzc_Mas("sci", SearchState.ScienceHeader, 0, "")   ' タグ=コントロール
                        ' If the lookup ends without an entry, the cell keeps its old text.
                        ' Otherwise MasterData.MasterSelection replaces it.
                        If Not MasterData.MasterEntry Then Exit Sub    ' 入力された？
                        SheetHelper.aXta_SetTxt(XtaStr1, 1, 1, MasterData.MasterSelection, 1)
                    Case 3      ' クリア
                        SheetHelper.aXta_SetTxt(XtaStr1, 1, 1, "", 1)
                End Select
        End Select
    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' ボタンイベント(入力)処理
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_Ent(ByVal nVal3 As Integer)            ' [in] 入力(上記範囲内 セル ラジオボタン値)[1-3]

        ' Holds the validation failure of the chosen option. When it is set, each category shows
        ' its own message, focuses its input and returns before bSciSet is set and the form
        ' closes.
        Dim bErr As Boolean = False                         ' エラー [true/false]

        Dim jVal1 As Decimal = 0                            ' 入力(上記範囲内 日からセル 数値)
        Dim jVal2 As Decimal = 0                            ' 入力(上記範囲内 日までセル 数値)
        Dim nVal1 As Integer = 0                            ' 入力(上記範囲内 日からセル 整数値)
        Dim qVal1 As String = ""                            ' 入力(上記範囲内 日からセル)
        Dim qVal2 As String = ""                            ' 入力(上記範囲内 日までセル)
        Dim qCon As String = ""                             ' 検索条件

        Select Case n2Tab
            Case 2          ' 日付
                Select Case nVal3
                    Case 5      ' 月
                        ' Index 0 is the default set in aSci_PrpDte and counts as no month chosen.
                        ' Any other index is stored as its number in qSciVal1 (for example, index
                        ' 3 gives "3"), and qSciVal2 is cleared.
                        nVal1 = MonthComboBox.SelectedIndex
                        If (nVal1 = 0) Then
                            bErr = True
                        Else
                            SearchState.ScienceCondition = "「" & MonthComboBox.Text & "」"
                            SearchState.qSciVal1 = nVal1.ToString
                            SearchState.qSciVal2 = ""
                        End If
                        ' The month error returns focus to the combo box rather than to a sheet
                        ' cell.
                        If (bErr) Then
                            q0Msg = "月指定を選択してください。"
                            q0Ttl = "■ 条件検索指定 ■"
                            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                            MonthComboBox.Focus()
                            Exit Sub
                        End If
                    Case Else
                        ' Both bounds are read as text from cells (1,1) and (3,1), the cells that
                        ' aSci_PrpDte formats as dates.
                        qVal1 = SheetHelper.qXta_Get(DateRangeSheet, 1, 1, 1, False)         ' 入力(上記範囲内 日からセル 文字列)
                        qVal2 = SheetHelper.qXta_Get(DateRangeSheet, 3, 1, 1, False)         ' 入力(上記範囲内 日までセル 文字列)
                        ' The empty mask text counts as no value, so it fails the length check
                        ' below instead of being converted.
                        If qVal1 = "____/__/__" Then qVal1 = ""         ' 未入力説明の場合、値無しとする
                        If qVal2 = "____/__/__" Then qVal2 = ""         ' 未入力説明の場合、値無しとする
                        ' The swap runs before validation and before the display text is built.
                        ' The from and to strings used below may therefore be in the reverse order
                        ' of how they were typed.
                        a_SwapStr(True, qVal1, qVal2)  ' から・までに入力された文字列を入れ替える
                        Select Case nVal3
                            Case 1          ' 上記範囲内 
                                ' Only strings of exactly 10 characters, the length of the
                                ' ____/__/__ mask, pass. Both bounds are then converted by n_Dte
                                ' and stored as text.
                                If (qVal1.Length <> 10) _
                                    Or (qVal2.Length <> 10) Then
                                    bErr = True
                                Else
                                    SearchState.ScienceCondition = "「" & qVal1 & "」～「" & qVal2 & "」"
                                    SearchState.qSciVal1 = n_Dte(qVal1).ToString
                                    SearchState.qSciVal2 = n_Dte(qVal2).ToString
                                End If
                            Case 2          ' 範囲外
                                If (qVal1.Length <> 10) _
                                    Or (qVal2.Length <> 10) Then
                                    bErr = True
                                Else
                                    SearchState.ScienceCondition = "「" & qVal1 & "」以前及び「" & qVal2 & "」以降"
                                    SearchState.qSciVal1 = n_Dte(qVal1).ToString
                                    SearchState.qSciVal2 = n_Dte(qVal2).ToString
                                End If
                            ' Blank and not blank need no input. qSciVal1 and qSciVal2 therefore
                            ' keep whatever they held before.
                            Case 3          ' 空欄
                                SearchState.ScienceCondition = "空欄"
                            Case 4          ' 空欄以外
                                SearchState.ScienceCondition = "空欄以外"
                        End Select
                        If (bErr) Then
                            q0Msg = "日付データの範囲を入力してください。"
                            q0Ttl = "■ 条件検索指定 ■"
                            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                            SheetHelper.MoveActive(DateRangeSheet, 1, 1)
                            DateRangeSheet.Focus()
                            Exit Sub
                        End If
                End Select
                ' Also reached by the month option. A stored 5 is what tells aSci_SetCon to
                ' restore the month combo rather than the range cells.
                SearchState.nSciVal3 = nVal3
            Case 3          ' 数値
                ' Numbers are read from the same cell pair as the date range and swapped the same
                ' way before parsing.
                qVal1 = SheetHelper.qXta_Get(XtaNum1, 1, 1, 1, False)         ' 入力(上記範囲内 日からセル 文字列)
                qVal2 = SheetHelper.qXta_Get(XtaNum1, 3, 1, 1, False)         ' 入力(上記範囲内 日までセル 文字列)
                a_SwapStr(True, qVal1, qVal2)        ' から・までに入力された文字列を入れ替える
                ' The parsed values drive the equality check and are what gets stored. The display
                ' text uses the raw strings.
                jVal1 = ParseDecimal(qVal1)                                         ' 数値へ 入力(上記範囲内 日からセル)
                jVal2 = ParseDecimal(qVal2)                                         ' 数値へ 入力(上記範囲内 日までセル)
                Select Case nVal3
                    Case 1          ' 上記範囲内
                        ' Equal bounds are rejected for both range options. For example, inputs
                        ' 100 and 100 fail, while 100 and 500 store "100" and "500" and show
                        ' 「100」以上「500」以下.
                        If (jVal1 = jVal2) Then
                            bErr = True
                        Else
                            SearchState.ScienceCondition = "「" & qVal1 & "」以上「" & qVal2 & "」以下"
                            SearchState.qSciVal1 = jVal1.ToString
                            SearchState.qSciVal2 = jVal2.ToString
                        End If
                    Case 2          ' 範囲外
                        If (jVal1 = jVal2) Then
                            bErr = True
                        Else
                            ' Option 2 stores the same two bounds as option 1. Only the display
                            ' text, below and above the range, tells them apart.
                            SearchState.ScienceCondition = "「" & qVal1 & "」未満及び「" & qVal2 & "」より大きい数値"
                            SearchState.qSciVal1 = jVal1.ToString
                            SearchState.qSciVal2 = jVal2.ToString
                        End If
                    ' Options 3 and 4 ignore the bounds, so qSciVal1 and qSciVal2 are left
                    ' unchanged.
                    Case 3          ' 空欄
                        SearchState.ScienceCondition = "ゼロ／空欄"
                    Case 4          ' 空欄以外
                        SearchState.ScienceCondition = "ゼロ／空欄以外"
                End Select
                If (bErr) Then
                    q0Msg = "数値データの範囲を入力してください。"
                    q0Ttl = "■ 条件検索指定 ■"
                    DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                    SheetHelper.MoveActive(XtaNum1, 1, 1)
                    XtaNum1.Focus()
                    Exit Sub
                End If
                SearchState.nSciVal3 = nVal3
            ' Check conditions take no input and cannot fail. Only the option number and its
            ' display text are recorded.
            Case 4          ' チェックボックス
                Select Case nVal3
                    Case 1          ' チェックあり 
                        SearchState.ScienceCondition = "チェックあり"
                    Case 2          ' チェックなし
                        SearchState.ScienceCondition = "チェックなし"
                End Select
                SearchState.nSciVal3 = nVal3
            Case 5          ' 日付単一
                ' Single date uses only qSciVal1. qSciVal2 is not touched in this category.
                qVal1 = SheetHelper.qXta_Get(SingleDateSheet, 1, 1, 1, False)         ' 入力(上記範囲内 日からセル 文字列)
                qCon = qVal1
                ' As with the range dates, the mask text is treated as empty, so it fails the 10
                ' character check.
                If qCon = "____/__/__" Then qCon = ""         ' 未入力説明の場合、値無しとする
                Select Case nVal3
                    Case 1          ' 上記を含む
                        If Not (qCon.Length = 10) Then bErr = True _
                        Else SearchState.ScienceCondition = "「" & qCon & "」を含む日付" : SearchState.qSciVal1 = n_Dte(qCon).ToString
                    Case 2          ' 上記を含まない
                        If Not (qCon.Length = 10) Then bErr = True _
                        Else SearchState.ScienceCondition = "「" & qCon & "」を含まない日付" : SearchState.qSciVal1 = n_Dte(qCon).ToString
                End Select
                If (bErr) Then
                    q0Msg = "日付データを入力してください。"
                    q0Ttl = "■ 条件検索指定 ■"
                    DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                    SheetHelper.MoveActive(SingleDateSheet, 1, 1)
                    SingleDateSheet.Focus()
                    Exit Sub
                End If
                SearchState.nSciVal3 = nVal3
            Case Else       ' 文字
                ' The text is trimmed, so input made only of spaces counts as empty and fails
                ' options 1 and 2.
                qCon = SheetHelper.qXta_Get(XtaStr1, 1, 1, 1, False).Trim
                Select Case nVal3
                    Case 1          ' 上記を含む
                        ' For contains and does not contain, qSciVal1 holds the trimmed text
                        ' itself, with no conversion.
                        If Not (qCon = "") Then SearchState.ScienceCondition = "「" & qCon & "」を含む文字" : SearchState.qSciVal1 = qCon Else bErr = True
                    Case 2          ' 上記を含まない
                        If Not (qCon = "") Then SearchState.ScienceCondition = "「" & qCon & "」を含まない文字" : SearchState.qSciVal1 = qCon Else bErr = True
                    Case 3          ' 空欄
                        SearchState.ScienceCondition = "空欄"
                    Case 4          ' 空欄以外
                        SearchState.ScienceCondition = "空欄以外"
                End Select
                If (bErr) Then
                    q0Msg = "文字データがありません。"
                    q0Ttl = "■ 条件検索指定 ■"
                    DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                    SheetHelper.MoveActive(XtaStr1, 1, 1)
                    XtaStr1.Focus()
                    Exit Sub
                End If
                SearchState.nSciVal3 = nVal3
        End Select

        ' Reached only on the success path, because every error branch above exits first.
        SearchState.bSciSet = True                                      ' 万が一のための確定済み(呼び出し後チェック用)

        ' The form closes only after SearchState has been filled. Closing with BtnClo1 leaves
        ' bSciSet as the caller had it.
        Me.Close()                                                      ' 画面を閉じる

    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' プロパティ設定 
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_Prp()
        Dim i2Pag As Integer = 0                           ' タブページインデックス

        ' フォーム
        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)   ' フォーム

        ' コンテナー
        With ConditionTabs
            ' Tab pages are counted 1 to TabCount and compared with n2Tab, so page index n2Tab - 1
            ' is the only one left visible. For n2Tab = 3 on five pages, pages 0, 1, 3 and 4 are
            ' hidden and page 2 stays. A category outside 1 to TabCount hides every page.
            .Dock = DockStyle.Fill
            For i2Pag = 1 To .TabCount                  ' ページ 
                If i2Pag = n2Tab Then                   ' 前回処理値？
                    Continue For
                Else
                    .TabPages(i2Pag - 1).Visible = False
                End If
            Next
        End With
        '■■■■■■■■■■■■■■■■■■■■■■■

        ' ラベル
        Select Case n2Tab
            ' Exactly one sheet setup runs, the one matching the category. The other sheets are
            ' never initialized, and they also stay hidden.
            Case 2          ' 日付
                aSci_PrpDte()
            Case 3          ' 数値
                aSci_PrpNum()
            Case 4          ' チェック
                aSci_PrpChk()
            Case 5          ' 日付単一
                aSci_PrpDtx()
            Case Else        ' 文字
                aSci_PrpStr()
        End Select

        BottomLabel.Text = "条件検索で検索したい内容を指定してください。"

        ' メニュ・コンテキストメニュー
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)           ' ツールチップ

    End Sub

    ')))))))))))))))))))))))))))))))))))))))))
    ' シート(チェック)プロパティ設定
    ')))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_PrpChk()

        ' シート
        SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        ' All five setup routines assign the same values here before their InitializeSheet call.
        With CurrentSettings
            .nOprMod = 11               ' 操作モード(11：ワーク)
            .CellEditEnabled = False            ' [再設定 True/False]
            .bResizeCol = False         ' 列幅調整 [True/False]
            .nScrBar = 0                ' スクロールバー無し
            .BorderStyleIndex = 0                ' 境界線
            .nRowHei = -1               ' 行高さ自動
        End With
        SheetHelper.InitializeSheet(CheckSheet)
        With CheckSheet
            ' The check sheet's caption comes straight from HeaderNames, with no special headers.
            .RowHeaders(0).Caption = HeaderState.HeaderNames(SearchState.ScienceHeader)  ' 行ヘッダー   
            ' Protection and cell lock are applied after initialization. The check value itself is
            ' written in code by aSci_SetCon through aXta_SetBol.
            .Protect = True                                             ' シート保護   
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)         ' カーソル左上
            .CellLock = True                                                        ' セルロック
        End With
        SheetHelper.ClearColors(CheckSheet, 1, 1, Color.Black, Color.Silver, False)    ' 色

    End Sub

    ')))))))))))))))))))))))))))))))))))))))))
    ' シート(日付)プロパティ設定
    ')))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_PrpDte()

        ' シート
        SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 11
            .CellEditEnabled = False
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 0
            .nRowHei = -1
        End With
        SheetHelper.InitializeSheet(DateRangeSheet)
        With DateRangeSheet
            ' Only cells (1,1) and (3,1) get the date format. These are the two cells that
            ' aSci_Ent reads as the range.
            SheetHelper.FormatDateCells(DateRangeSheet, 1, 1, True, True, False)            ' 書式設定(日付)
            SheetHelper.FormatDateCells(DateRangeSheet, 3, 1, True, True, False)            ' 〃
            ' Headers 75 and 77 use fixed captions. Every other header takes its name from
            ' HeaderNames.
            Select Case SearchState.ScienceHeader
                Case 75
                    .RowHeaders(0).Caption = "履歴最後日付"         ' 行ヘッダー   
                Case 77
                    .RowHeaders(0).Caption = "更新日"               ' 行ヘッダー   
                Case Else
                    .RowHeaders(0).Caption = HeaderState.HeaderNames(SearchState.ScienceHeader)  ' 行ヘッダー   
            End Select
        End With

        ' Index 0 is the no-selection state that aSci_Ent rejects for the month option.
        ' aSci_SetCon overwrites it when the previous condition was a month.
        MonthComboBox.SelectedIndex = 0

    End Sub

    Private Sub aSci_PrpDtx()

        ' シート
        SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 11
            .CellEditEnabled = False
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 0
            .nRowHei = -1
        End With
        SheetHelper.InitializeSheet(SingleDateSheet)
        With SingleDateSheet
            ' This single formatted cell is the one that aSci_Ent reads and aSci_Btn clears.
            SheetHelper.FormatDateCells(SingleDateSheet, 1, 1, True, True, False)            ' 書式設定(日付)
            ' Captions are set only for headers 80 and 86, each from index 2 of its name array.
            ' Any other header gets no caption here.
            Select Case SearchState.ScienceHeader
                Case 80
                    .RowHeaders(0).Caption = HeaderState.AahHeaderNames(2)         ' 行ヘッダ
                Case 86
                    .RowHeaders(0).Caption = HeaderState.ExportHeaderNames(2)         ' 行ヘッダ
            End Select
        End With

    End Sub

    ')))))))))))))))))))))))))))))))))))))))))
    ' シート(数値)プロパティ設定
    ')))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_PrpNum()

        Dim i2Hed As Integer = 0                        ' 計上金額指定Idx[00 - ]

        ' シート
        SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 11               ' 操作モード(11：ワーク)
            .CellEditEnabled = False            ' [再設定 True/False]
            .bResizeCol = False         ' 列幅調整 [True/False]
            .nScrBar = 0                ' スクロールバー無し
            .BorderStyleIndex = 0                ' 境界線
            .nRowHei = -1               ' 行高さ自動
        End With
        SheetHelper.InitializeSheet(XtaNum1)
        ' Headers 73 and 74 pass 0, and header 76 passes 4, in the argument that the Else branch
        ' takes from NumberKetaCounts. All three pass True where the Else branch passes
        ' NumberCommaEnabled. Both bounds always get the range -j1KtaNum to j1KtaNum.
        Select Case SearchState.ScienceHeader             ' 計上金額指定Idx[00 - ]
            Case 73, 74
                SheetHelper.aXta_FmtNum(XtaNum1, 1, 1, HeaderState.bNumZero, True, n1KtaNum, 0, -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 1
                SheetHelper.aXta_FmtNum(XtaNum1, 3, 1, HeaderState.bNumZero, True, n1KtaNum, 0, -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 2
            Case 76
                SheetHelper.aXta_FmtNum(XtaNum1, 1, 1, HeaderState.bNumZero, True, n1KtaNum, 4, -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 1
                SheetHelper.aXta_FmtNum(XtaNum1, 3, 1, HeaderState.bNumZero, True, n1KtaNum, 4, -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 2
            Case Else
                ' The header number is offset by 48 to index the per-column number settings. For
                ' example, header 50 reads NumberCommaEnabled(2) and NumberKetaCounts(2).
                i2Hed = SearchState.ScienceHeader - 36 - 12     ' 計上金額指定Idx[00 - ]
                SheetHelper.aXta_FmtNum(XtaNum1, 1, 1, HeaderState.bNumZero, HeaderState.NumberCommaEnabled(i2Hed), n1KtaNum, HeaderState.NumberKetaCounts(i2Hed), -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 1
                SheetHelper.aXta_FmtNum(XtaNum1, 3, 1, HeaderState.bNumZero, HeaderState.NumberCommaEnabled(i2Hed), n1KtaNum, HeaderState.NumberKetaCounts(i2Hed), -j1KtaNum, j1KtaNum, False, True, True, 1)              ' 2
        End Select
        With XtaNum1
            ' Headers 73, 74 and 76, which get the fixed formatting above, also get fixed
            ' captions. Other headers use HeaderNames.
            Select Case SearchState.ScienceHeader
                Case 73
                    .RowHeaders(0).Caption = "履歴行数"         ' 行ヘッダー
                Case 74
                    .RowHeaders(0).Caption = "履歴チェック数"         ' 行ヘッダー
                Case 76
                    .RowHeaders(0).Caption = "履歴累計数値"         ' 行ヘッダー
                Case Else
                    .RowHeaders(0).Caption = HeaderState.HeaderNames(SearchState.ScienceHeader)  ' 行ヘッダー   
            End Select

        End With

    End Sub

    ')))))))))))))))))))))))))))))))))))))))))
    ' シート(文字)プロパティ設定
    ')))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_PrpStr()

        Dim bIme As Boolean = False                     ' IME
        Dim bKnj As Boolean = False                     ' 漢字考慮有りフラグ
        Dim iHed As Integer = 0                         ' ヘッダーidx
        Dim qHed As String = ""                         ' ヘッダー

        ' シート
        iHed = SearchState.ScienceHeader                            ' ヘッダーidx
        SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 11               ' 操作モード(11：ワーク)
            .CellEditEnabled = False            ' [再設定 True/False]
            .bResizeCol = False         ' 列幅調整 [True/False]
            .nScrBar = 0                ' スクロールバー無し
            .BorderStyleIndex = 0                ' 境界線
            .nRowHei = -1               ' 行高さ自動
        End With
        SheetHelper.InitializeSheet(XtaStr1)

        ' Header ranges choose the caption and IME flag. Headers 1 to 36 use HeaderNames and
        ' ImeEnabled, 78 and 79 use fixed captions with IME on, 81 to 84 use the Aah arrays at
        ' iHed - 78 (so 81 reads index 3), and 85 uses export index 1. Any other header keeps an
        ' empty caption with IME off.
        Select Case iHed
            Case 1 To 36
                qHed = HeaderState.HeaderNames(iHed)                      ' ヘッダー
                bIme = HeaderState.ImeEnabled(iHed)                      ' IME
                ' Only this range sets bKnj, which decides whether the cell is disabled below.
                bKnj = True                                         ' 漢字考慮あり
            Case 78
                qHed = "覚書"                                       ' ヘッダー
                bIme = True                                         ' IME
            Case 79
                qHed = "クラウド覚書"                                       ' ヘッダー
                bIme = True                                         ' IME
            Case 81 To 84       ' 自由アドレス帳
                qHed = HeaderState.AahHeaderNames(iHed - 78)                      ' ヘッダー
                bIme = HeaderState.AahImeEnabled(iHed - 78)                      ' IME
            Case 85       ' 年末調整
                qHed = HeaderState.ExportHeaderNames(1)                      ' ヘッダー
                bIme = HeaderState.ExportImeEnabled                          ' IME
        End Select
        With XtaStr1
            ' The cell format takes its IME flag from the case above. The 60 is passed unchanged
            ' for every header.
            SheetHelper.aXta_FmtTxt(XtaStr1, 1, 1, bIme, 60, False)
            .RowHeaders(0).Caption = qHed                       ' 行ヘッダー
            ' Every header outside 1 to 36, including 78 to 85, takes this branch, because only
            ' that range sets bKnj.
            If Not bKnj Then                                    ' 漢字考慮なし？
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, 0)
                .CellEnabled = False                            ' セル使用可能[True/False]
            End If
        End With

    End Sub

    '))))))))))))))))))))))))))))))))))))))))))))))))
    ' 入力項目欄設定
    '))))))))))))))))))))))))))))))))))))))))))))))))

    Private Sub aSci_SetCon()

        ' Stays 0, the no-month index, if the stored value fails to convert.
        Dim i2Val As Integer = 0                            ' 入力値[0 - ]

        Select Case n2Tab
            Case 2          ' 日付
                ' A stored option 5 marks a previous month condition. The range cells are cleared
                ' and the month combo is restored instead.
                Select Case SearchState.nSciVal3
                    Case 5          ' 月指定
                        With DateRangeSheet
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 1, 1, "", 1)          ' 範囲から日
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 3, 1, "", 1)          ' 範囲まで日
                            .Visible = True
                            ' Any exception from the conversion is caught and ignored. i2Val then
                            ' stays 0, and the combo shows no selection.
                            Try
                                i2Val = n_Cchg(SearchState.qSciVal1)
                            Catch ex As Exception
                            End Try
                            With MonthComboBox
                                .SelectedIndex = i2Val                         ' 指定日
                                .Focus()
                            End With
                        End With
                    Case Else
                        With DateRangeSheet
                            ' qSciVal1 and qSciVal2 hold the n_Dte results saved by aSci_Ent. They
                            ' are converted with n_Cchg and formatted back to text for the cells.
                            ' After a blank or not blank condition they still hold older values.
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 1, 1, FormatDate(n_Cchg(SearchState.qSciVal1), False, 11), 1)
                            SheetHelper.aXta_SetTxt(DateRangeSheet, 3, 1, FormatDate(n_Cchg(SearchState.qSciVal2), False, 11), 1)
                            .Visible = True
                            .Focus()
                        End With
                End Select
            Case 3          ' 数値
                With XtaNum1
                    ' Numbers are restored as the stored strings, the Decimal text that aSci_Ent
                    ' saved.
                    SheetHelper.aXta_SetTxt(XtaNum1, 1, 1, SearchState.qSciVal1, 1)
                    SheetHelper.aXta_SetTxt(XtaNum1, 3, 1, SearchState.qSciVal2, 1)
                    .Visible = True
                    .Focus()
                End With
            Case 4          ' チェックボックス
                With CheckSheet
                    ' Only a stored option 1 checks the box. Any other stored value leaves it
                    ' unchecked.
                    Select Case SearchState.nSciVal3
                        Case 1          ' チェックあり
                            SheetHelper.aXta_SetBol(CheckSheet, 1, 1, True)
                        Case Else       ' チェックなし
                            SheetHelper.aXta_SetBol(CheckSheet, 1, 1, False)
                    End Select
                    .Visible = True
                    .Focus()
                End With
            Case 5          ' 日付単一
                With SingleDateSheet
                    ' Restores the single stored date the same way as the range bounds.
                    SheetHelper.aXta_SetTxt(SingleDateSheet, 1, 1, FormatDate(n_Cchg(SearchState.qSciVal1), False, 11), 1)
                    .Visible = True
                    .Focus()
                End With
            Case Else       ' 文字
                With XtaStr1
                    ' Text is restored as stored. After a blank or not blank condition, this is
                    ' whatever qSciVal1 held from before.
                    SheetHelper.aXta_SetTxt(XtaStr1, 1, 1, SearchState.qSciVal1, 1)
                    .Visible = True
                    .Focus()
                End With
        End Select

    End Sub

End Class
