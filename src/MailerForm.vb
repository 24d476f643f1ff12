''' <summary>
''' 独自メーラ（mlx1）。SheetHelpers.MailItems(1～AppUtilities.LinkCount) の宛先に、
''' 「初期値設定」独自メーラタブの設定（SMTPサーバ／ポート／ユーザー／パスワード／BCC、送信元、件名）と
''' 本文（AppData.q1MlxBody）で、System.Net.Mail によりメールを送信する。
''' 宛先は BuildMailRecipients（一発メール）、ExtractionForm.aScf_Mlx（条件抽出）、
''' SendMail（メーラ起動：LinkCount = 1）が設定してから開く。
''' </summary>
Public Class MailerForm

#Region "定数定義"
    '==========================================================================================
    '   定数定義
    '==========================================================================================
    Private Const z2FrmTtl As String = "独自メーラ"          'フォームタイトル
    ''' <summary>
    ''' Used when the port setting is blank, not a number, or outside 1 to 65535; nMlx_Prt falls
    ''' back to it.
    ''' </summary>
    Private Const z2PrtDef As Integer = 25                   'SMTPポート（未設定時）
    ''' <summary>
    ''' Column numbers are 1-based for aXta_SetTxt, while the ColumnHeaders and Columns collections
    ''' in aMlx_Prp are 0-based, hence the "- 1" there.
    ''' </summary>
    Private Const z2ColMal As Integer = 1                    '列：メールアドレス
    Private Const z2ColNme As Integer = 2                    '列：氏名
    Private Const z2ColRsl As Integer = 3                    '列：送信結果
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Load only builds the sheet and form style while the form is hidden; the addresses are filled
    ''' in later, in Shown.
    ''' </summary>
    Private Sub mlx1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AppUtilities.a_FrmHid(Me)          'フォーム非表示（メモリー上に体裁を整える）
        aMlx_Prp()                         'プロパティ設定
    End Sub

    Private Sub mlx1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        aMlx_SetCon()                      '宛先、件名、本文を表示

        AppUtilities.a_FrmCtr(Me, False)   'フォーム中央配置
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
        Cursor = Cursors.Default
        BtnSnd1.Focus()
    End Sub
#End Region

#Region "画面コントロールイベント"
    Private Sub BtnSnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSnd1.Click
        ' 【送信】click
        aMlx_Snd()
    End Sub

    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        ' 【閉じる】click
        Close()
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ' 【ヘルプ】click
        SheetHelpers.ShowHelpTopic(Me, "mlx1")
    End Sub
#End Region

#Region "独自メーラの処理"
    '******************************************************************************************
    '''<summary>
    '''    プロパティの設定</summary>
    '******************************************************************************************
    Private Sub aMlx_Prp()
        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '宛先一覧（読取専用）
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        With SheetHelper.CurrentSettings
            .nOprMod = 12                                           'ロック（表示のみ）
            .bResizeCol = True                                      '列サイズ可変
            .nScrBar = 2                                            '垂直スクロールバー表示
            .BorderStyleIndex = 2
            .nColS = 3                                              '列数
            ' One sheet row per recipient, so AppUtilities.LinkCount and SheetHelpers.MailItems
            ' must be set before the form is opened; with a count of 0 the list is empty.
            .nRowS = AppUtilities.LinkCount                         '行数（宛先数）
        End With
        ' InitializeSheet reads the CurrentSettings filled just above, so that block must stay
        ' before this call.
        Call SheetHelper.InitializeSheet(AddressSheet)
        With AddressSheet
            .ColumnHeaders(z2ColMal - 1).Caption = "メールアドレス"
            .Columns(z2ColMal - 1).Width = 280
            .ColumnHeaders(z2ColNme - 1).Caption = "氏名"
            .Columns(z2ColNme - 1).Width = 240
            .ColumnHeaders(z2ColRsl - 1).Caption = "送信結果"
            .Columns(z2ColRsl - 1).Width = 100
        End With

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        With Me
            .MinimumSize = New Size(640, 480)
        End With
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    宛先、件名、本文を表示</summary>
    '******************************************************************************************
    Private Sub aMlx_SetCon()
        Dim nIdx As Integer = 0

        With DataLoader.LocalSettings
            ' Appending "" turns a Nothing setting into an empty string so that Trim does not
            ' fail. The shown port is the effective one from nMlx_Prt, not the raw text.
            SenderLabel.Text = "送信元： " & (.MailName & "").Trim & " <" & (.MailAddress & "").Trim & ">" & vbCrLf _
                             & "SMTPサーバ： " & (.MailSmtpServer & "").Trim & "（ポート " & nMlx_Prt().ToString & "）" _
                             & "　　配信数： " & Format(AppUtilities.LinkCount, "#,##0") & "件"
            SubjectTextBox.Text = .MailTitle & ""
        End With
        BodyTextBox.Text = AppData.q1MlxBody & ""

        ' Row numbers and MailItems indexes share the same 1-based numbering, so row n always
        ' shows recipient n.
        For nIdx = 1 To AppUtilities.LinkCount
            SheetHelper.aXta_SetTxt(AddressSheet, z2ColMal, nIdx, SheetHelpers.MailItems(nIdx).MailAddress & "", 1)
            SheetHelper.aXta_SetTxt(AddressSheet, z2ColNme, nIdx, qMlx_Nme(nIdx), 1)
            ' The result column is cleared so that aMlx_Snd can later write "送信済" or "エラー" into
            ' it.
            SheetHelper.aXta_SetTxt(AddressSheet, z2ColRsl, nIdx, "", 1)
        Next nIdx

        BottomLabel.Text = "一覧の宛先に、メールを１通ずつ送信します。"
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    送信</summary>
    '******************************************************************************************
    Private Sub aMlx_Snd()
        Dim nIdx As Integer = 0
        Dim nCntO As Integer = 0                '送信数
        Dim nCntX As Integer = 0                '失敗数
        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim oSmtp As System.Net.Mail.SmtpClient = Nothing

        '設定の確認
        With DataLoader.LocalSettings
            ' Sending needs a non-blank server and a sender address containing "@"; anything else
            ' stops here before the confirmation prompt.
            If (.MailSmtpServer & "").Trim = "" Or InStr(.MailAddress & "", "@") = 0 Then
                AppUtilities.q0Msg = "独自メーラの送信設定（SMTPサーバ、送信元メールアドレス）がありません。" & vbCrLf & vbCrLf _
                            & "（まず「初期値設定」の独自メーラタブで、設定してください）"
                AppUtilities.q0Ttl = "■ 独自メーラ未設定 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                Exit Sub
            End If
        End With

        AppUtilities.q0Msg = Format(AppUtilities.LinkCount, "#,##0") & "件の宛先に、メールを送信します。" & vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
        ' Only a return value of 1 from the confirmation dialog continues; any other answer, or
        ' the timeout, cancels the whole send.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        '件名と本文を保存（次回の初期値、誤操作時の復元用）
        DataLoader.LocalSettings.MailTitle = SubjectTextBox.Text
        ' The edited subject and body are saved before sending, so they are kept even if the send
        ' fails partway.
        AppData.q1MlxBody = BodyTextBox.Text
        AppUtilities.DummyFlag = DataLoader.SaveData("mal", "", "")

        Cursor = Cursors.WaitCursor
        ' The button stays disabled during the loop, so a second click cannot start a parallel
        ' send. The Finally block enables it again.
        BtnSnd1.Enabled = False

        Try
            ' One client is created for the whole batch and reused for every message, then
            ' disposed in Finally.
            oSmtp = New System.Net.Mail.SmtpClient(DataLoader.LocalSettings.MailSmtpServer.Trim, nMlx_Prt())
            With oSmtp
                .DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
                ' Credentials are set only when a user name is given; otherwise the server is
                ' contacted without authentication.
                If (DataLoader.LocalSettings.MailUser & "").Trim <> "" Then
                    .Credentials = New System.Net.NetworkCredential(DataLoader.LocalSettings.MailUser.Trim, DataLoader.LocalSettings.MailPassword & "")
                End If
                ' 暗号化の設定項目はないので、サブミッションポート(587)のときだけ STARTTLS を使う
                .EnableSsl = (nMlx_Prt() = 587)
            End With

            For nIdx = 1 To AppUtilities.LinkCount
                BottomLabel.Text = "送信中です・・・（" & nIdx.ToString & "／" & AppUtilities.LinkCount.ToString & "）"
                ' Refresh repaints the label at once, because the send loop runs on the UI thread
                ' and would otherwise hide the progress.
                BottomLabel.Refresh()
' A retry jumps back here with the same nIdx, so the same recipient is sent again without
' advancing the counter.
Rtr:
                If bMlx_Snd1(oSmtp, nIdx, nErr, qErr) Then
                    nCntO += 1
                    SheetHelper.aXta_SetTxt(AddressSheet, z2ColRsl, nIdx, "送信済", 1)
                Else
                    ' When the user declines a retry, the rest of the batch is abandoned. For
                    ' example, with 10 recipients and 4 sent, a failure on the fifth gives nCntX =
                    ' 6: the failed one plus the 5 that were never tried.
                    If My.Forms.RetryDialog.b_ErrRetry(nErr, "メール送信エラー", qErr) Then GoTo Rtr
                    ' 再試行しない場合は、残りの宛先への送信を中止する
                    nCntX = AppUtilities.LinkCount - nCntO
                    SheetHelper.aXta_SetTxt(AddressSheet, z2ColRsl, nIdx, "エラー", 1)
                    Exit For
                End If
            Next nIdx
        Catch ex As Exception
            ' bMlx_Snd1 catches its own send errors, so this Catch receives only failures outside
            ' it, such as creating or configuring the client.
            With Err()
                My.Forms.RetryDialog.a_ErrDsp(.Number, "メール送信エラー", .Description)
            End With
            ' Every recipient not yet sent counts as unsent, computed the same way as in the loop.
            nCntX = AppUtilities.LinkCount - nCntO
        Finally
            If oSmtp IsNot Nothing Then oSmtp.Dispose()
            Cursor = Cursors.Default
            BtnSnd1.Enabled = True
            BottomLabel.Text = "一覧の宛先に、メールを１通ずつ送信します。"
        End Try

        AppUtilities.q0Msg = "メールの送信を終了しました。" & vbCrLf & vbCrLf _
                    & "　○ 送信数： " & Format(nCntO, "#,##0") & vbCrLf _
                    & "　× 未送信数： " & Format(nCntX, "#,##0")
        AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
        ' An information-style box (kind 1) is shown only when everything was sent; any unsent
        ' count uses kind 3 instead.
        If nCntX = 0 Then
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        Else
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    １通送信</summary>
    '''<param name="oSmtp">  (INP)SMTPクライアント</param>
    '''<param name="nIdx">   (INP)宛先番号（MailItems）</param>
    '''<param name="nRetErr">(RET)エラーコード</param>
    '''<param name="qRetErr">(RET)エラー内容</param>
    '''<returns>True:送信した, False:エラー</returns>
    '******************************************************************************************
    Private Function bMlx_Snd1(ByVal oSmtp As System.Net.Mail.SmtpClient, ByVal nIdx As Integer _
                               , ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        Dim qNme As String = ""
        Dim qBdy As String = ""
        Dim oEnc As System.Text.Encoding = System.Text.Encoding.UTF8

        ' The result stays False unless Send returns without throwing.
        bMlx_Snd1 = False

        ' The same name is used both for the salutation and as the display name of the To address.
        qNme = qMlx_Nme(nIdx)
        qBdy = BodyTextBox.Text
        ' 顧客名表示：本文の先頭に宛名を付ける
        If DataLoader.LocalSettings.MailNameChecked And qNme <> "" Then
            ' The salutation is added only to the outgoing message; BodyTextBox itself keeps the
            ' plain body for the next recipient.
            qBdy = qNme & " 様" & vbCrLf & vbCrLf & qBdy
        End If

        Try
            ' Using disposes the message after each recipient, so nothing carries over between
            ' sends.
            Using oMsg As New System.Net.Mail.MailMessage
                With oMsg
                    ' UTF-8 is also passed for the display names, so non-ASCII names in From and
                    ' To are encoded in the headers.
                    .From = New System.Net.Mail.MailAddress(DataLoader.LocalSettings.MailAddress.Trim, (DataLoader.LocalSettings.MailName & "").Trim, oEnc)
                    .To.Add(New System.Net.Mail.MailAddress((SheetHelpers.MailItems(nIdx).MailAddress & "").Trim, qNme, oEnc))
                    If (DataLoader.LocalSettings.MailBcc & "").Trim <> "" Then
                        ' MailAddressCollection.Add accepts a comma-separated list, so
                        ' semicolon-separated BCC entries are converted to commas first. Every
                        ' message goes to all of them.
                        .Bcc.Add(DataLoader.LocalSettings.MailBcc.Trim.Replace(";", ","))
                    End If
                    .Subject = SubjectTextBox.Text
                    .SubjectEncoding = oEnc
                    .Body = qBdy
                    .BodyEncoding = oEnc
                End With
                ' Send is synchronous and throws on any SMTP or address error, which the Catch
                ' below turns into the ByRef error values.
                oSmtp.Send(oMsg)
            End Using
            bMlx_Snd1 = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' SmtpException often carries the underlying socket or IO cause in InnerException, so
            ' its message is appended in parentheses.
            If ex.InnerException IsNot Nothing Then qRetErr &= "（" & ex.InnerException.Message & "）"
        End Try
    End Function

    '******************************************************************************************
    '''<summary>
    '''    宛名（氏名１～３）</summary>
    '******************************************************************************************
    Private Function qMlx_Nme(ByVal nIdx As Integer) As String
        With SheetHelpers.MailItems(nIdx)
            ' Each part is trimmed and joined with single spaces, then only the ends are trimmed.
            ' Name1 "A", Name2 empty and Name3 "B" give "A  B" with two inner spaces; all three
            ' empty give "".
            Return ((.Name1 & "").Trim & " " & (.Name2 & "").Trim & " " & (.Name3 & "").Trim).Trim
        End With
    End Function

    '******************************************************************************************
    '''<summary>
    '''    SMTPポート（未設定・不正は２５）</summary>
    '******************************************************************************************
    Private Function nMlx_Prt() As Integer
        Dim nPrt As Integer = 0
        ' A failed parse or a value outside 1 to 65535 returns 25. For example, "587" gives 587,
        ' while "0" or "abc" give 25.
        If Integer.TryParse((DataLoader.LocalSettings.qMlxPort & "").Trim, nPrt) Then
            If nPrt > 0 And nPrt <= 65535 Then Return nPrt
        End If
        Return z2PrtDef
    End Function
#End Region

End Class
