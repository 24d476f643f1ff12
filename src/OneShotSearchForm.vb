' Shows a small search-term dialog. Load hides the form and configures two sheets: a read-only
' list and an editable input sheet. Shown then fills the list from HeaderState.HeaderNames, builds
' a combo box from up to eight past terms plus two checkboxes, and positions the form. The enter
' button, or a finishing key in SearchSheet, runs aIpf_Fnd, which either warns about empty input
' or updates the term history and LocalSettings and then closes. The form position goes to
' InputFormState on closing and is restored the next time the form is shown.
Option Explicit On
Option Strict On
Imports GrapeCity.Win.ElTabelleSheet '2012 elTa ShtVer5Up

Public Class OneShotSearchForm
    Const z2FrmTtl As String = "一発検索"

    ''' <summary>
    ''' Runs on every close (Esc button or after a search), so the next aIpf_FrmDsp call can put the
    ''' form back where the user left it.
    ''' </summary>
    Private Sub OneShotSearchForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With InputFormState
            .Left = Me.Left
            .nTop = Me.Top
        End With
    End Sub
    Private Sub OneShotSearchForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both sheets stay hidden until Shown has filled them, so the user does not see them half
        ' built.
        SelectionSheet.Visible = False : SearchSheet.Visible = False

        a_FrmHid(Me) '非表示でLoadする（見た目が悪いので）
        Call aIpf_Prp()

    End Sub
    ''' <summary>
    ''' Fills the sheets before making them visible, then focuses the input sheet so typing can
    ''' start at once.
    ''' </summary>
    Private Sub OneShotSearchForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        aIpf_SetCon()

        SelectionSheet.Visible = True : SearchSheet.Visible = True : SearchSheet.Focus()

        aZzc_Msg(False, "しばらくお待ちください…")

        Call aIpf_FrmDsp()

    End Sub

    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        aIpf_Fnd() '検索開始
    End Sub
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ShowHelpTopic(Me, "ipf1")
    End Sub

    Private Sub SearchSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles SearchSheet.CellNotify
        ' The three flags are set only for the call below; their results are not used afterwards.
        Dim bDat As Boolean = False, bCur As Boolean = False, bClc As Boolean = False

        SheetHelper.OnCellNotify(SearchSheet, e, 1, bCur, bDat, bClc)

    End Sub
    Private Sub SearchSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles SearchSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(SearchSheet)
    End Sub
    Private Sub SearchSheet_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles SearchSheet.GotFocus
        SheetHelper.OnGotFocus(SearchSheet)
    End Sub
    Private Sub SearchSheet_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SearchSheet.KeyDown
        Dim bFin As Boolean = False, bClc As Boolean = False
        SheetHelper.aXta_KeyDwn(SearchSheet, e, 11, bFin, bClc)
        ' The bFin flag from aXta_KeyDwn takes the same path as clicking BtnEnt1, so a key in the
        ' input sheet can start the search.
        If bFin = True Then BtnEnt1.PerformClick()
    End Sub
    Private Sub SearchSheet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles SearchSheet.KeyPress
        Dim bOK As Boolean = False : SheetHelper.aXta_KeyPrs(e, bOK)
    End Sub
    Private Sub SearchSheet_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SearchSheet.KeyUp
        SheetHelper.aXta_KeyUpp(SearchSheet, e)
    End Sub
    Private Sub SearchSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SearchSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(SearchSheet)
    End Sub
    '■一覧表
    Private Sub SelectionSheet_CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs) Handles SelectionSheet.CellNotify
        Dim bDat As Boolean = False, bCur As Boolean = False, bClc As Boolean = False

        SheetHelper.OnCellNotify(SelectionSheet, e, 1, bCur, bDat, bClc)

    End Sub
    Private Sub SelectionSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles SelectionSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(SelectionSheet)
    End Sub
    Private Sub SelectionSheet_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles SelectionSheet.GotFocus
        SheetHelper.OnGotFocus(SelectionSheet)
    End Sub
    Private Sub SelectionSheet_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SelectionSheet.KeyDown
        Dim bFin As Boolean = False, bClc As Boolean = False
        ' bFin is ignored here, so no key in the list sheet starts a search.
        SheetHelper.aXta_KeyDwn(SelectionSheet, e, 20, bFin, bClc)
    End Sub
    Private Sub SelectionSheet_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles SelectionSheet.KeyPress
        Dim bOK As Boolean = False : SheetHelper.aXta_KeyPrs(e, bOK)
    End Sub
    Private Sub SelectionSheet_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SelectionSheet.KeyUp
        SheetHelper.aXta_KeyUpp(SelectionSheet, e)
    End Sub
    Private Sub SelectionSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SelectionSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(SelectionSheet)
    End Sub


    ''' <summary>
    ''' Reads the input cell at column 1, row 1 and either cancels with a message or saves the
    ''' search state and closes the form.
    ''' </summary>
    Private Sub aIpf_Fnd()
        '検索開始か、中止かを取得する(検索開始の場合ipf情報(フォーカス位置・状態)を更新する)
        Dim q1Fnd As String = qXta_Get(SearchSheet, 1, 1, 1, False)

        ' An empty cell keeps the form open and puts focus back on the input cell so the user can
        ' retry.
        If q1Fnd = "" Then '***検索中止

            q0Msg = "検索する文字が入力されていません。"
            q0Ttl = "■ 一発検索 ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)

            MoveActive(SearchSheet, 1, 1)
            SearchSheet.Focus()

        Else '***検索開始---ipf情報(フォーカス位置・状態)を更新

            ' Entered is set only on this branch; closing by Esc or the title bar leaves it
            ' unchanged.
            InputFormState.Entered = True

            '最後に検索した文字列との違いを確認する
            If q1Fnd <> InputFormState.Term1 Then '検索文字が違えば最後に検索した文字リストを1つ下にずらして最終検索文字を登録する
                ' Shifts the history down one slot and drops Term8. Example: with Term1 "abc" and
                ' Term2 "xyz", searching "def" gives Term1 "def", Term2 "abc", Term3 "xyz".
                ' Repeating the current Term1 changes nothing, but a term that matches an older
                ' slot is inserted again.
                InputFormState.Term8 = InputFormState.Term7 : InputFormState.Term7 = InputFormState.Term6 : InputFormState.Term6 = InputFormState.Term5 : InputFormState.Term5 = InputFormState.Term4 : InputFormState.Term4 = InputFormState.Term3 : InputFormState.Term3 = InputFormState.Term2 : InputFormState.Term2 = InputFormState.Term1 : InputFormState.Term1 = q1Fnd '★最後に検索した文字列を更新
            End If
            With LocalSettings
                ' List row r (zero-based) shows HeaderNames(r + 1), so adding 1 stores the 1-based
                ' header index that aIpf_SetCon passes to MoveActive.
                .IpfHedIndex = SelectionSheet.ActivePosition.Row + 1 '現在の行の頭の行を記録
                ' Rows 2 and 3 of column 1 are the two checkboxes that aIpf_SetCon creates from
                ' these same settings.
                .IpfFuzzy = bXta_Get(SearchSheet, 1, 2)
                .IpfAabEnabled = bXta_Get(SearchSheet, 1, 3)
            End With

            Me.Close()

        End If

    End Sub

    Private Sub aIpf_FrmDsp()
        With Me
            '★フォームの位置・大きさ
            If InputFormState.IsFirst = True Then
                ' IsFirst is cleared here, so the form is centred only on its first showing; later
                ' showings use the coordinates saved in FormClosing.
                InputFormState.IsFirst = False
                a_FrmCtr(Me, False)
            Else
                With Me
                    .Left = InputFormState.Left : .Top = InputFormState.nTop
                End With
            End If
        End With
    End Sub
    Private Sub aIpf_Prp()
        With Me
            '★フォーム初期設定(背景色・戻るボタン)
            Call ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

            '★一覧表
            Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
            ' CurrentSettings is a shared template that InitializeSheet reads, so it must be set
            ' before each InitializeSheet call; it is overwritten again for SearchSheet below.
            With CurrentSettings : .nOprMod = 21 : .CellEditEnabled = False : .bResizeCol = False : .nScrBar = 2 : .BorderStyleIndex = 0 : End With
            Call InitializeSheet(SelectionSheet)
            Call aXta_RowClr(SelectionSheet, o1ClrSel1, o1ClrSel2) 'セルの偶数行（背景色）

            '★フォーマット
            Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
            ' Unlike the list sheet, this one allows cell editing and has no scroll bar setting of
            ' 2.
            With CurrentSettings : .nOprMod = 11 : .CellEditEnabled = True : .bResizeCol = False : .nScrBar = 0 : .BorderStyleIndex = 0 : End With
            Call InitializeSheet(SearchSheet)
            With SearchSheet
                ' Starts at column 0, row 0, the top-left input cell.
                .CellPosition = New Position(0, 0) '開始セルを規定 (基本的に天井)

                ' The input cell's IME mode follows the stored IpfImeChecked setting.
                If LocalSettings.IpfImeChecked = True Then .CellImeMode = Windows.Forms.ImeMode.On Else .CellImeMode = Windows.Forms.ImeMode.Off
            End With

            '★ステータスバー
            BottomLabel.Text = "検索する文字を入力し、検索開始してください。"

            ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        End With
    End Sub
    ''' <summary>
    ''' Fills the list sheet, scrolls it to the saved header, and builds the combo box and
    ''' checkboxes in SearchSheet.
    ''' </summary>
    Private Sub aIpf_SetCon()
        Dim nCou As Integer = 0, nRow As Integer = 0
        Dim sItm() As String, qFnd As String = ""
        Dim nColMax As Integer = 8 : ReDim sItm(nColMax + 1)

        '選択文字リスト（過去に入力した文字を新しい順に一覧表示）
        With SelectionSheet
            ' Writes HeaderNames(1) to (48) into rows 0 to 47 of the first column.
            For nRow = 1 To 48
                .CellPosition = New Position(0, nRow - 1) : .CellText = HeaderState.HeaderNames(nRow)
            Next
        End With
        '選択した文字リストのはいっているhpositionを中心に表示を行う
        Call MoveActive(SelectionSheet, 1, LocalSettings.IpfHedIndex)

        '選択文字・カウントをsItmに格納
        For nRow = 1 To nColMax
            ' Each iteration assigns qFnd, so no value carries over from the previous term.
            Select Case nRow
                Case 1 : qFnd = InputFormState.Term1
                Case 2 : qFnd = InputFormState.Term2
                Case 3 : qFnd = InputFormState.Term3
                Case 4 : qFnd = InputFormState.Term4
                Case 5 : qFnd = InputFormState.Term5
                Case 6 : qFnd = InputFormState.Term6
                Case 7 : qFnd = InputFormState.Term7
                Case 8 : qFnd = InputFormState.Term8
            End Select
            ' A non-empty term is stored at its own slot number, and nCou counts how many terms
            ' are filled.
            If qFnd <> "" Then
                nCou = nCou + 1
                sItm(nRow) = qFnd
            End If
        Next
        '選択が一つもない場合 → １つは表示するために
        If nCou < 1 Then
            ' With no history at all, one blank entry is added so the combo box still has an item.
            nCou = 1 : sItm(nCou) = ""
        End If

        ' Trims the array to indices 0 through nCou + 1. Example: three terms give sItm(0 To 4).
        ReDim Preserve sItm(nCou + 1)

        'コンボボックスを作成
        Call aXta_SetCboA(SearchSheet, 1, 1, 1, 1, sItm, nColMax, True)

        'チェックボックスの作成
        Call aXta_SetBol(SearchSheet, 1, 2, LocalSettings.IpfFuzzy)
        ' Checkbox rows 2 and 3 start from the stored settings, which aIpf_Fnd writes back when a
        ' search starts.
        Call aXta_SetBol(SearchSheet, 1, 3, LocalSettings.IpfAabEnabled)

    End Sub

End Class
