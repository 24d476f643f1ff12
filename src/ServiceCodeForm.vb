' Lets the user enter a service code in a one-cell sheet and, on confirm, either grants a
' seven-day trial for the fixed code or decodes and date-checks any other code. Load builds the
' layout and hides the trial hint when the feature is already active. Enter and Escape keys in the
' sheet are turned into clicks on the confirm and cancel buttons. A valid code writes its values
' into o1App, persists them with aZza_RegSet(71) and closes the form. An invalid code shows a
' message and returns focus to the sheet so the user can try again.
Imports GrapeCity.Win.ElTabelleSheet

Public Class ServiceCodeForm
    '
    '   どこでも「顧客番」サービスコード入力　[fst/ServiceCodeForm.vb]
    '
    Private Const z2FrmTtl = "どこでも『顧客番』サービスコード入力"
    Private Const z2CodExp = "000"
    ''' <summary>
    ''' Load only prepares the form, while centering and restoring the cursor wait for Shown, after
    ''' the form is displayed.
    ''' </summary>
    Private Sub fst4_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Load時処理
        a_FrmHid(Me)
        aDko_Prp()
    End Sub
    Private Sub fst4_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown時処理
        a_FrmCtr(Me, False)
        Cursor = Cursors.Default
    End Sub
    Private Sub BtnEnt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnt1.Click
        ' 【決定】click → 決定処理
        aFst_Ent()
    End Sub
    Private Sub BtnEsc1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEsc1.Click
        ' 【取消】click → 取消処理
        Close()
    End Sub
    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        ' 【ヘルプ】Click
        ShowHelpTopic(Me, "fst4")
    End Sub
    Private Sub BtnSit1_Click(sender As Object, e As EventArgs) Handles BtnSit1.Click
        ' 【どこでも『顧客番』ページ表示】押下
        aZzc_Sit(True, "https://www.softhouse.example/kob5/KobDko.html")
    End Sub
    ''' <summary>
    ''' The three flags start as False and are not read after the call, so only the sheet-side
    ''' effects of OnCellNotify for column 1 matter here.
    ''' </summary>
    Private Sub XtaDko1_CellNotify1(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CustomerSheet.CellNotify
        ' CustomerSheetセル状態変更時 → チェックON/OFF処理
        Dim bFlg2 As Boolean = False
        Dim bFlg1 As Boolean = False
        Dim bFlg3 As Boolean = False
        OnCellNotify(CustomerSheet, e, 1, bFlg1, bFlg2, bFlg3)
    End Sub
    Private Sub XtaDko1_ColumnWidthChanged1(sender As Object, e As ResizedEventArgs) Handles CustomerSheet.ColumnWidthChanged
        ' CustomerSheet列幅変更時 → 全体幅処理
        aXta_ColWid(CustomerSheet)
    End Sub
    Private Sub XtaDko1_GotFocus1(sender As System.Object, e As System.EventArgs) Handles CustomerSheet.GotFocus
        ' CustomerSheetフォーカス取得時
        SheetHelper.OnGotFocus(CustomerSheet)
    End Sub
    ''' <summary>
    ''' aXta_KeyDwn reports confirm or cancel keys through bEnt and bEsc; PerformClick sends
    ''' keyboard input down the same path as the mouse, so the checks in aFst_Ent are never skipped.
    ''' </summary>
    Private Sub XtaDko1_KeyDown1(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerSheet.KeyDown
        ' 【キーダウン】→ Tabキー（[決定],[取消]へ）
        Dim bEnt As Boolean = False
        Dim bEsc As Boolean = False
        aXta_KeyDwn(CustomerSheet, e, 11, bEnt, bEsc)
        If bEnt = True Then
            ' 決定キー（決定実行）
            BtnEnt1.PerformClick()
        End If
        If bEsc = True Then
            ' 取消キー（取消実行）
            BtnEsc1.PerformClick()
        End If
    End Sub
    Private Sub XtaDko1_KeyPress1(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CustomerSheet.KeyPress
        ' KeyPressイベント処理
        Dim bInp As Boolean = False
        aXta_KeyPrs(e, bInp)
    End Sub
    Private Sub XtaDko1_KeyUp1(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerSheet.KeyUp
        ' キーアップ処理
        aXta_KeyUpp(CustomerSheet, e)
    End Sub
    Private Sub XtaDko1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles CustomerSheet.LeaveCell
        ' セルロスト時、Active反転色解除処理
        aXta_LeaveCel(CustomerSheet)
    End Sub
    ''' <summary>
    ''' Chooses between the trial code and a real code, then either persists and closes or warns and
    ''' keeps the form open.
    ''' </summary>
    Private Sub aFst_Ent()
        ' [決定] → 初期処理
        Dim bExp As Boolean = False
        Dim qCod As String = ""
        ' 入力コード取得
        qCod = qXta_Get(CustomerSheet, 1, 1, 1, False)
        Select Case qCod
            Case z2CodExp
                ' 一週間無料コード
                If o1App.DkoExpired = False Then
                    ' ７日間無料コード　Edition　体験をセットしていない場合
                    Dim nExpD As Date = Nothing                                         ' 有効期限日付
                    ' 有効期限日付設定
                    nExpD = DateAdd(DateInterval.Day, 7, Now)
                    ' サービスコード　フラグＯｎ
                    o1App.DkoExpired = True
                    ' A trial has no ApnCode and is fixed at one user, unlike decoded codes, which
                    ' supply both values.
                    o1App.ApnCode = ""
                    o1App.nDkoUse = n_Dte(nExpD.Date.ToString)      ' 有効期限日付
                    o1App.DkoUserCount = 1                          ' User数
                    bExp = True
                End If
            Case Else
                ' サービスコード取得
                bExp = bDko_Cod(qCod)
        End Select
        ' On failure the form stays open and the sheet gets focus back for another attempt.
        If bExp = False Then
            q0Msg = "サービスコードが不正です。" & vbCrLf & vbCrLf & "正しいサービスコードを入力してください。"
            q0Ttl = "■ サービスコード不正 ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            CustomerSheet.Focus()
        Else
            ' 正常処理（どこでも『顧客番』の状態は、再起動後も覚えておく）
            Call aZza_RegSet(71)
            Close()
        End If
    End Sub
    Private Sub aDko_Prp()
        ' コントロールプロパティー設定
        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        ' データー入力タブレット　初期設定
        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        ' nOprMod 11 is the same value this form passes to aXta_KeyDwn; all settings are assigned
        ' before InitializeSheet(CustomerSheet).
        CurrentSettings.nOprMod = 11
        CurrentSettings.CellEditEnabled = True
        CurrentSettings.bResizeCol = False
        CurrentSettings.nScrBar = 0
        CurrentSettings.BorderStyleIndex = 0
        InitializeSheet(CustomerSheet)
        ' １列目タイトル
        Dim bFmt As Boolean = False
        aXta_FmtTxt(CustomerSheet, 1, -1, False, 60, bFmt)

        ' どこでも「顧客番」状態記憶されている場合、１週間無料サービスコード表示を省く
        Dim bDko As Boolean = IsLicenseValid()
        If bDko = True Then o1App.DkoExpired = True
        If o1App.DkoExpired = True Then
            XlbExp1.Visible = False
            ' The form shrinks by the label height plus 21 so that no empty gap is left where the
            ' hint was.
            Height -= (XlbExp1.Height + 21)
        Else
            XlbExp1.Text = "どこでも『顧客番』未体験のユーザ様は、一週間無料でご体験いただけます。" & vbCrLf & "【体験利用方法】 サービスコード入力欄で、""000""と入力し、［決定］クリック"
        End If

        ' Tooltip
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' 説明ラベル
        BottomLabel.Text = "サービスコードを入力してください。"
    End Sub
    Private Function bDko_Cod(ByVal qInpCod As String) As Boolean
        ' 決定時処理  サービスコード取得
        '
        '   入力               qInpCod     入力コード
        '
        '   返り値      Ｔｒｕｅ  -  正常  Ｆａｌｓｅ  -  異常  
        '
        Dim b As Boolean = False                ' 返り値
        Dim nV0 As Integer = 0                  ' 未使用
        Dim nVNo As Integer = 0                 ' サービスコード　使用期限日付(数値)

        Dim nUseL As Integer = 0                ' 使用上限日付(数値)
        Dim nUseS As Integer = 0                ' サービスコード　Ｕｓｅｒ数

        Dim nMaxD As Date = Nothing             ' 使用上限日付
        Dim q As String = ""
        Dim x As Integer
        ' Do ... Loop While False runs once, and each Exit Do is an early failure that leaves b
        ' False and o1App unchanged.
        Do
            ' サービスコード解読
            If b_Dko1Dec(qInpCod, nV0, q, nVNo, nUseS) = False Then
                Exit Do
            End If
            ' The decoded expiry must lie between today and 750 days from now, compared as n_Dte
            ' values; for example, a code that expired yesterday or expires in 800 days is
            ' rejected.
            nMaxD = DateAdd(DateInterval.Day, 750, Now)
            nUseL = n_Dte(nMaxD.Date.ToString)
            x = nVNo
            If x >= n_Dte("now") _
            And x <= nUseL Then
            Else
                Exit Do
            End If
            ' o1App is written only after decoding and the date window both succeed.
            o1App.DkoExpired = True
            o1App.ApnCode = q
            o1App.nDkoUse = nVNo                                ' サービスコード使用期限
            o1App.DkoUserCount = nUseS                          ' サービスコードユーザー数
            b = True
        Loop While False

        Return b
    End Function
End Class
