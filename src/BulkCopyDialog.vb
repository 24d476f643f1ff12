''' <summary>
''' バーコード管理（bcd1）。一覧の全顧客のバーコード項目（HeaderState.BarcodeColumn）に、
''' 連番、または他の項目の値を一括で設定し、AppData.q1AasA と DB（SaveData "chg"）に保存する。
''' 呼出元（OpenBarcodeEntry）がバーコード項目の設定済みを確認してから開く。
''' </summary>
Public Class BulkCopyDialog

#Region "定数定義"
    '==========================================================================================
    '   定数定義
    '==========================================================================================
    Private Const z2FrmTtl As String = "バーコード管理"        'フォームタイトル
#End Region

#Region "フォームレベル変数定義"
    '==========================================================================================
    '   フォームレベル変数定義
    '==========================================================================================
    ' SourceComboBox の項目順の見出し番号（1～36）
    Private n2SrcA() As Integer = New Integer() {0}
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' The form is hidden while its style and texts are applied, so the user does not see it being
    ''' built; the data-dependent contents are filled later, in Shown.
    ''' </summary>
    Private Sub bcd1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AppUtilities.a_FrmHid(Me)          'フォーム非表示（メモリー上に体裁を整える）
        aBcd_Prp()                         'プロパティ設定
    End Sub

    Private Sub bcd1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' This runs before the form is centred and the wait cursor is reset, so the label, start
        ' number and source list are already filled when the form is shown.
        aBcd_SetCon()                      '現在値を表示

        AppUtilities.a_FrmCtr(Me, False)   'フォーム中央配置
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
        Cursor = Cursors.Default
        BtnEnt1.Focus()
    End Sub
#End Region

#Region "画面コントロールイベント"
    ''' <summary>
    ''' The dialog closes only when bBcd_Ent returns True, which happens only after the save
    ''' succeeds. A cancelled confirmation, an input error, no changes or a failed save all leave
    ''' the dialog open.
    ''' </summary>
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        ' 【決定】click → 一括設定
        If bBcd_Ent() Then Close()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        ' 【取消】click
        Close()
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ' 【ヘルプ】click
        SheetHelpers.ShowHelpTopic(Me, "bcd1")
    End Sub

    ''' <summary>
    ''' Switching between the two radio buttons raises CheckedChanged on both, so aBcd_Edi runs
    ''' twice. This does no harm because it reads both states each time.
    ''' </summary>
    Private Sub RdoBcd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumberRadioButton.CheckedChanged, CopyRadioButton.CheckedChanged
        aBcd_Edi()                         '選択に合わせて入力欄を切り替える
    End Sub
#End Region

#Region "バーコード管理の処理"
    '******************************************************************************************
    '''<summary>
    '''    プロパティの設定</summary>
    '******************************************************************************************
    Private Sub aBcd_Prp()
        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = "一覧の顧客のバーコードを、一括で設定します。"
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    現在値を表示</summary>
    '''<remarks>コピー元の項目一覧と、連番の開始番号（既存の数字バーコードの最大値＋１）を設定する</remarks>
    '******************************************************************************************
    Private Sub aBcd_SetCon()
        Dim nHed As Integer = 0             '見出し番号
        Dim nCnt As Integer = 0             'コンボ項目数
        Dim nRow As Integer = 0             '行
        Dim nMaxRow As Integer = 0          '一覧行数
        Dim nSet As Integer = 0             'バーコード入力済み数
        Dim lNum As Long = 0                '数字バーコード
        Dim lMax As Long = 0                '数字バーコードの最大値
        Dim qBcd As String = ""             'バーコード

        ' The number of list rows limits the loop over q1AasA. Row indexes start at 1.
        nMaxRow = DialogLauncher.ListWindow.GridSheet.MaxRows

        'バーコード入力済み数、数字バーコードの最大値
        For nRow = 1 To nMaxRow
            ' The barcode value is read from column BarcodeColumn + 2 of q1AasA, which is the same
            ' column mapping bBcd_Ent uses. Appending "" lets an empty cell be trimmed and
            ' compared as a string.
            qBcd = AppData.q1AasA(SheetHelpers.HeaderState.BarcodeColumn + 2, nRow) & ""
            qBcd = qBcd.Trim
            If qBcd <> "" Then
                nSet += 1
                ' Only values that parse fully as Long set the maximum; other values still count
                ' as entered. For example, "0012", "ABC" and "7" give nSet = 3 and lMax = 12, so
                ' the start number is 13.
                If Long.TryParse(qBcd, lNum) Then
                    If lNum > lMax Then lMax = lNum
                End If
            End If
        Next nRow

        With BarcodeLabel
            .Text = "バーコード項目：「" & SheetHelpers.HeaderState.HeaderNames(SheetHelpers.HeaderState.BarcodeColumn).Trim & "」" & vbCrLf _
                  & "顧客数： " & Format(nMaxRow, "#,##0") & "件（うちバーコード入力済み： " & Format(nSet, "#,##0") & "件）"
        End With

        '連番の開始番号
        With StartNumeric
            ' If lMax + 1 is more than the control's Maximum, the start number keeps its existing
            ' value instead of throwing.
            If lMax + 1 <= .Maximum Then .Value = lMax + 1
        End With

        'コピー元の項目（バーコード項目以外の見出し１～３６）
        ReDim n2SrcA(36)
        SourceComboBox.Items.Clear()
        ' n2SrcA is filled in the same loop and the same order as SourceComboBox, so a combo index
        ' maps straight to a header number. For example, with barcode header 5 and names in
        ' headers 1, 3 and 7, index 2 gives header 7.
        For nHed = 1 To 36
            If nHed <> SheetHelpers.HeaderState.BarcodeColumn Then
                If (SheetHelpers.HeaderState.HeaderNames(nHed) & "").Trim <> "" Then
                    n2SrcA(nCnt) = nHed
                    nCnt += 1
                    SourceComboBox.Items.Add(nHed.ToString & "：" & SheetHelpers.HeaderState.HeaderNames(nHed).Trim)
                End If
            End If
        Next nHed
        ' If no other header has a name, the combo stays empty. In that case copy mode is stopped
        ' later by the selection check in bBcd_Ent.
        If SourceComboBox.Items.Count > 0 Then SourceComboBox.SelectedIndex = 0

        ' This sets the first enabled state of the inputs to match whichever radio button is
        ' checked on open.
        aBcd_Edi()
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    入力欄の切り替え</summary>
    '******************************************************************************************
    Private Sub aBcd_Edi()
        StartNumeric.Enabled = NumberRadioButton.Checked
        DigitsNumeric.Enabled = NumberRadioButton.Checked
        SourceComboBox.Enabled = CopyRadioButton.Checked
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    一括設定</summary>
    '''<returns>True:設定して保存した, False:未実行</returns>
    '******************************************************************************************
    Private Function bBcd_Ent() As Boolean
        Dim bSet As Boolean = False             '設定対象
        Dim nColBcd As Integer = 0              'バーコードの列（q1AasA）
        Dim nColSrc As Integer = 0              'コピー元の列（q1AasA）
        Dim nRow As Integer = 0                 '行
        Dim nMaxRow As Integer = 0              '一覧行数
        Dim nRowStt As Integer = 0              '変更した最初の行
        Dim nRowEnd As Integer = 0              '変更した最後の行
        Dim nCnt As Integer = 0                 '設定件数
        Dim lNum As Long = 0                    '連番
        Dim qFmt As String = ""                 '連番の書式
        Dim qVal As String = ""                 '設定値
        Dim qAttr As String = ""                '設定方法（メッセージ用）
        Dim sMemDte As String = AppUtilities.FormatDate(-1, False, 11)   '更新日付

        bBcd_Ent = False

        nColBcd = SheetHelpers.HeaderState.BarcodeColumn + 2
        nMaxRow = DialogLauncher.ListWindow.GridSheet.MaxRows

        ' With an empty list there is nothing to change, so the method returns False before any
        ' confirmation is shown.
        If nMaxRow < 1 Then
            AppUtilities.q0Msg = "バーコードを設定する顧客データがありません。"
            AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Function
        End If

        If CopyRadioButton.Checked Then
            If SourceComboBox.SelectedIndex < 0 Then
                AppUtilities.q0Msg = "コピー元の項目を選択してください。"
                AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                SourceComboBox.Focus()
                Exit Function
            End If
            ' Adding 2 turns the header number into a q1AasA column, using the same offset as the
            ' barcode column.
            nColSrc = n2SrcA(SourceComboBox.SelectedIndex) + 2
            qAttr = "「" & SheetHelpers.HeaderState.HeaderNames(n2SrcA(SourceComboBox.SelectedIndex)).Trim & "」の値をコピー"
        Else
            lNum = CLng(StartNumeric.Value)
            ' The digit count becomes a zero-padded format. With 4 digits and a start of 13,
            ' values come out as "0013", "0014" and so on. A number longer than the pad is not
            ' cut, so 12345 stays "12345".
            qFmt = New String("0"c, CInt(DigitsNumeric.Value))
            qAttr = Format(lNum, qFmt) & " からの連番を発行"
        End If

        '確認メッセージ
        AppUtilities.q0Msg = "バーコード項目「" & SheetHelpers.HeaderState.HeaderNames(SheetHelpers.HeaderState.BarcodeColumn).Trim & "」に、" & vbCrLf _
                    & qAttr & "して設定します。" & vbCrLf & vbCrLf
        If EmptyOnlyCheckBox.Checked Then
            AppUtilities.q0Msg &= "（バーコード未入力の顧客だけに設定します）"
        Else
            AppUtilities.q0Msg &= "（入力済みのバーコードは上書きされます）"
        End If
        AppUtilities.q0Msg &= vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
        ' The work goes ahead only when n_MsgBox returns 1. Any other result leaves the data
        ' untouched.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Function

        Cursor = Cursors.WaitCursor
        BottomLabel.Text = "バーコードを設定中です・・・"
        ' Refresh paints the status text at once, because the loop below runs on the UI thread.
        BottomLabel.Refresh()

        '画面メモリー「q1AasA」を変更
        For nRow = 1 To nMaxRow
            bSet = True
            ' With the empty-only option, rows that already have a non-blank barcode are skipped.
            ' In number mode those rows also use up no numbers.
            If EmptyOnlyCheckBox.Checked Then
                If (AppData.q1AasA(nColBcd, nRow) & "").Trim <> "" Then bSet = False
            End If
            If bSet Then
                If CopyRadioButton.Checked Then
                    ' In copy mode a blank source value is copied as an empty string. When
                    ' overwriting is allowed, this clears an existing barcode.
                    qVal = (AppData.q1AasA(nColSrc, nRow) & "").Trim
                Else
                    qVal = Format(lNum, qFmt)
                    ' The counter moves on for every targeted row, even when the new value equals
                    ' the old one. Because of that, numbering follows row order and not the count
                    ' of changes.
                    lNum += 1
                End If
                ' Only real changes are written and counted. Each changed row also gets its update
                ' date stamped, and the first and last changed rows are recorded.
                If qVal <> (AppData.q1AasA(nColBcd, nRow) & "") Then
                    AppData.q1AasA(nColBcd, nRow) = qVal
                    AppData.q1AasA(83, nRow) = sMemDte                      '更新日時
                    If nRowStt = 0 Then nRowStt = nRow
                    nRowEnd = nRow
                    nCnt += 1
                End If
            End If
        Next nRow

        ' When no row changed, nothing is saved and the function stays False, so the dialog
        ' remains open.
        If nCnt = 0 Then
            Cursor = Cursors.Default
            BottomLabel.Text = "一覧の顧客のバーコードを、一括で設定します。"
            AppUtilities.q0Msg = "バーコードを設定する顧客がありませんでした。"
            AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Function
        End If

        'データを保存（変更した行の範囲）
        SheetHelpers.ChangeRange.nRowStt = nRowStt
        ' The save range runs from the first changed row to the last. Unchanged rows between them
        ' fall inside this range too.
        SheetHelpers.ChangeRange.nRowEnd = nRowEnd
        ' The save result becomes the return value. The in-memory q1AasA changes stay in place
        ' even if this returns False.
        bBcd_Ent = DataLoader.SaveData("chg", "", "")

        '一覧を再表示
        DialogLauncher.ListWindow.GridSheet.Refresh()

        Cursor = Cursors.Default
        BottomLabel.Text = "一覧の顧客のバーコードを、一括で設定します。"

        ' A count message is shown only after a successful save. A failed save shows nothing here.
        If bBcd_Ent Then
            AppUtilities.q0Msg = Format(nCnt, "#,##0") & "件の顧客に、バーコードを設定しました。"
            AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If
    End Function
#End Region

End Class
