''' <summary>
''' Shows modal message boxes and confirmation prompts, and launches the mail client or a URL after
''' an optional confirmation. Every prompt goes through n_MsgBox, which writes kind, text, title,
''' timeout and focus choice into the shared AppUtilities._messageBoxText. It then shows a new
''' instance of this form modally and reads back the Result that the form's Load, button and timer
''' handlers leave there. The form builds its layout only in Shown, sizing itself from the message's
''' lines and choosing icon, colour, sound and buttons by kind. Results are 1 for Yes or OK, 2 for
''' No, 3 for Cancel, and 4 when the form closes any other way, such as the timeout.
''' </summary>
Public Class MessageDialog
    ''' ============================================================================
    ''' <summary>
    ''' エラーメッセージ表示(MsgBox)
    ''' </summary>
    ''' <param name="nErr">(INP)エラーコード</param>
    ''' <param name="qDsp">(INP)メッセージ前段</param>
    ''' <param name="qErr">(INP)エラー詳細</param>
    ''' ============================================================================
    Public Sub a_ErrDsp(ByVal nErr As Integer, ByVal qDsp As String, ByVal qErr As String)

        ' The error text goes into the shared AppUtilities.q0Msg and the title into q0Ttl, and
        ' both are then passed on to n_MsgBox.
        AppUtilities.q0Msg = vbTab & qDsp & "です。" & vbCrLf _
                                              & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" _
                                              & vbCrLf _
                                              & vbCrLf & "エラー内容(" & nErr & ")： " & qErr _
                                              & vbCrLf _
                                              & vbCrLf & "　お手数ですが、エラー原因の除去をお願いいたします。"
        AppUtilities.q0Ttl = "■ " & qDsp & " ■"
        ' Kind 4 is the error style with only an OK button and the default 30-second auto-close;
        ' the returned code is stored in DummyCount and not used here.
        AppUtilities.DummyCount = n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl)
    End Sub

    ''' ============================================================================
    ''' <summary>
    ''' メーラー呼び出し
    ''' </summary>
    ''' <param name="qAdrTo">(INP)宛先アドレス</param>
    ''' <param name="qAdrCc">(INP)CCアドレス</param>
    ''' <param name="qAdrBcc">(INP)BCCアドレス</param>
    ''' <param name="qSubject">(INP)件名</param>
    ''' <param name="qBody">(INP)本文</param>
    ''' <param name="qMsg">(INP)確認ダイアログメッセージ</param>
    ''' ============================================================================
    Public Sub a_MailExe(ByVal qAdrTo As String _
                        , ByVal qAdrCc As String _
                        , ByVal qAdrBcc As String _
                        , ByVal qSubject As String _
                        , ByVal qBody As String _
                        , ByVal qMsg As String)
        '一応エンコーディングも指定する必要あり
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        ' UrlEncode turns spaces into '+', which a mailto handler would show literally, so each
        ' '+' is rewritten as %20; a literal '+' in the input is already encoded as %2B and is not
        ' affected.
        qSubject = System.Web.HttpUtility.UrlEncode(qSubject, sjis).Replace("+", "%20")
        qBody = System.Web.HttpUtility.UrlEncode(qBody, sjis).Replace("+", "%20")
        ' An empty qMsg skips the confirmation; otherwise only Yes (result 1) continues, and No or
        ' the 30-second auto-close returns without launching.
        If qMsg <> "" Then
            AppUtilities.q0Msg = qMsg
            AppUtilities.q0Ttl = "■ メーラ起動 ■"
            If n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl) <> 1 Then Exit Sub
        End If
        ' Addresses go into the mailto URI unencoded, while subject and body use the encoded forms
        ' from above; an empty cc or bcc still yields its key with an empty value.
        System.Diagnostics.Process.Start(String.Format("mailto:{0}?subject={1}&body={2}&cc={3}&bcc={4}", qAdrTo, qSubject, qBody, qAdrCc, qAdrBcc))
    End Sub
    ''' ============================================================================
    ''' <summary>
    ''' リトライエラーメッセージ表示(MsgBox)
    ''' </summary>
    ''' <param name="nErr">(INP)エラーコード</param>
    ''' <param name="qDsp">(INP)メッセージ前段</param>
    ''' <param name="qErr">(INP)エラー詳細</param>
    ''' <returns>True:再試行/False:中止or失敗</returns>
    ''' ============================================================================
    Public Function b_ErrRetry(ByVal nErr As Integer, ByVal qDsp As String, ByVal qErr As String) As Boolean
        ' Stays False unless the user explicitly answers Yes.
        b_ErrRetry = False

        AppUtilities.q0Msg = vbTab & qDsp & "です。" & vbCrLf _
                                              & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" _
                                              & vbCrLf _
                                              & vbCrLf & "エラー内容(" & nErr & ")： " & qErr _
                                              & vbCrLf _
                                              & vbCrLf & "再試行しますか？"
        AppUtilities.q0Ttl = "■ " & qDsp & " ■"
        ' Only Yes gives 1; No (2) or the auto-close after 30 seconds (4) leaves the result False.
        If n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl) = 1 Then
            b_ErrRetry = True
        End If
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' フォームアンロード時確認処理
    ''' </summary>
    ''' <param name="bChg">(INP)変更があるか？</param>
    ''' <returns>True: 終了, False:継続</returns>
    ''' ============================================================================
    Public Function b_UnloadCnf(ByVal bChg As Boolean _
                                , Optional ByRef qDsp As String = "終了してよろしいですか？") As Boolean
        ' Stays True when bChg is False, so no prompt is shown for unchanged data.
        b_UnloadCnf = True
        ' qDsp is appended after a blank line; it is ByRef but never assigned, so the caller's
        ' string is left as is.
        Dim qMsg As String = "データが変更されています。" & vbCrLf _
                                                   & vbCrLf & qDsp
        Dim qTtl As String = "■ 確認 ■"

        If bChg Then
            AppUtilities.q0Msg = qMsg
            AppUtilities.q0Ttl = qTtl
            ' Yes returns True; No or the 30-second auto-close returns False, keeping the form
            ' open.
            Select Case n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl)
                Case 1
                    b_UnloadCnf = True
                Case Else
                    b_UnloadCnf = False
            End Select
        End If
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' 外部URL呼び出し
    ''' </summary>
    ''' <param name="qUrl">(INP)URL</param>
    ''' <param name="qMsg">(INP)確認ダイアログメッセージ</param>
    ''' <param name="nRetErr">(RET)エラーコード</param>
    ''' <param name="qRetErr">(RET)エラー内容</param>
    ''' <returns>True:正常終了, False:異常終了</returns>
    ''' ============================================================================
    Public Function b_UrlExe(ByVal qUrl As String _
                             , ByVal qMsg As String _
                             , Optional ByRef nRetErr As Integer = 0 _
                             , Optional ByRef qRetErr As String = "") As Boolean
        ' Starts True, so declining the confirmation also returns True; False only reports a
        ' launch that threw.
        b_UrlExe = True
        If qMsg <> "" Then
            AppUtilities.q0Msg = qMsg
            AppUtilities.q0Ttl = "■ ブラウザ起動 ■"
            If n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl) <> 1 Then Exit Function
        End If
        Try
            System.Diagnostics.Process.Start(qUrl)
        Catch ex As Exception
            ' Err is the VB error object, which the runtime fills from the caught exception, so
            ' its number and description go back through the ByRef parameters.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_UrlExe = False
        End Try
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' ボタンメッセージ表示(MsgBox)
    ''' </summary>
    ''' <param name="nKnd">(INP)区分</param>
    ''' <param name="qMsg">(INP)メッセージ</param>
    ''' <param name="qTtl">(INP)タイトル</param>
    ''' <param name="nTme">(INP/OPT)起動時間(0の場合，無限)</param>
    ''' <param name="bFocYes">(INP/OPT)フォーカスボタン(True:Yes,No:No)</param>
    ''' <returns>nRet </returns>
    ''' ============================================================================
    Public Function n_MsgBox(ByVal nKnd As Integer _
                             , ByVal qMsg As String _
                             , ByVal qTtl As String _
                             , Optional ByVal nTme As Integer = 30 _
                             , Optional ByVal bFocYes As Boolean = True) As Integer
        n_MsgBox = 0
        ' Parameters travel through the shared AppUtilities._messageBoxText rather than the form
        ' itself, because the new form reads them back in aMsb_SetCon and its handlers.
        AppUtilities._messageBoxText.Kind = nKnd
        AppUtilities._messageBoxText.qMsg = qMsg
        AppUtilities._messageBoxText.qTtl = qTtl
        AppUtilities._messageBoxText.Time = nTme
        AppUtilities._messageBoxText.bFocYes = bFocYes
        ' Result is reset before the dialog so a value from an earlier prompt cannot carry into
        ' this one; zMsb_Load then sets it to 4.
        AppUtilities._messageBoxText.Result = 0
        With New MessageDialog
            ' The wait cursor stays until zMsb_Shown restores the default after layout.
            .Cursor = Cursors.WaitCursor
            ' ShowDialog blocks until a button or the timer calls Close; Dispose then frees the
            ' form, so each call uses a fresh instance.
            .ShowDialog()
            .Dispose()
        End With
        n_MsgBox = AppUtilities._messageBoxText.Result
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' フォームアンロード時確認処理
    ''' </summary>
    ''' <param name="bChg">(INP)変更があるか？</param>
    ''' <returns>mcsKnd</returns>
    ''' ============================================================================
    Public Function n_UnloadCnf(ByVal bChg As Boolean _
                                , Optional ByRef qDsp As String = "保存") As Integer
        ' -2 is also the result when bChg is False, so unchanged data is reported the same way as
        ' a No answer.
        n_UnloadCnf = -2
        Dim qMsg As String = "データが変更されています。" & vbCrLf _
                                                   & vbCrLf & qDsp & "しますか？" _
                                                   & vbCrLf _
                                                   & vbCrLf & "（現在の処理に戻る場合は ［キャンセル］をクリックしてください）"
        Dim qTtl As String = "■ " & qDsp & "確認 ■"

        If bChg Then
            AppUtilities.q0Msg = qMsg
            AppUtilities.q0Ttl = qTtl
            ' Kind -2 shows Yes, No and Cancel: Yes (1) maps to -1, No (2) to -2, and Cancel (3)
            ' or the auto-close (4) to 0.
            Select Case n_MsgBox(-2, AppUtilities.q0Msg, AppUtilities.q0Ttl)
                Case 1
                    n_UnloadCnf = -1
                Case 2
                    n_UnloadCnf = -2
                Case Else
                    n_UnloadCnf = 0
            End Select
        End If
    End Function

    '''========================================================================
    ''' <summary>
    ''' ロード
    ''' </summary>
    '''========================================================================
    Private Sub zMsb_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' 4 is the result for any close that skips the button handlers, such as the CloseTimer
        ' tick or the title-bar close box.
        AppUtilities._messageBoxText.Result = 4
        AppUtilities.a_FrmHid(Me)
    End Sub

    '''========================================================================
    ''' <summary>
    ''' フォーム表示後処理
    ''' </summary>
    '''========================================================================
    Private Sub zMsb_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Layout runs in Shown, after the form is displayed, so the Focus calls in aMsb_SetCon act
        ' on visible buttons.
        aMsb_SetCon()
        ' a_FrmCtr runs after aMsb_SetCon has set the final width and height.
        AppUtilities.a_FrmCtr(Me, False)

        Cursor = Cursors.Default
    End Sub

    '''========================================================================
    ''' <summary>
    ''' キャンセルボタンクリック時処理
    ''' </summary>
    '''========================================================================
    Private Sub CancelCommandButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelCommandButton.Click
        ' 3 maps to 0 in n_UnloadCnf, the stay-in-current-work answer.
        AppUtilities._messageBoxText.Result = 3
        Close()
    End Sub

    '''========================================================================
    ''' <summary>
    ''' いいえボタンクリック時処理
    ''' </summary>
    '''========================================================================
    Private Sub NoButton_Click(sender As System.Object, e As System.EventArgs) Handles NoButton.Click
        AppUtilities._messageBoxText.Result = 2
        Close()
    End Sub

    '''========================================================================
    ''' <summary>
    ''' OKボタンクリック時処理
    ''' </summary>
    '''========================================================================
    Private Sub OkButton_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        ' OK and Yes both give 1, so callers test a single value for acceptance whatever buttons
        ' were shown.
        AppUtilities._messageBoxText.Result = 1
        Close()
    End Sub

    '''========================================================================
    ''' <summary>
    ''' はいボタンクリック時処理
    ''' </summary>
    '''========================================================================
    Private Sub YesButton_Click(sender As System.Object, e As System.EventArgs) Handles YesButton.Click
        AppUtilities._messageBoxText.Result = 1
        Close()
    End Sub

    '''========================================================================
    ''' <summary>
    ''' タイマー処理
    ''' </summary>
    '''========================================================================
    Private Sub CloseTimer_Tick(sender As System.Object, e As System.EventArgs) Handles CloseTimer.Tick
        ' Closing here leaves Result at the 4 set in zMsb_Load.
        Close()
    End Sub

    '''========================================================================
    ''' <summary>
    ''' フォームサイズ設定
    ''' </summary>
    ''' <param name="nRetWid">(RET)フォーム幅</param>
    ''' <param name="nRetHei">(RET)フォーム高さ</param>
    '''========================================================================
    Private Sub aMsb_FrmSiz(ByRef nRetWid As Integer, ByRef nRetHei As Integer)
        ' Long lines add one extra row for every 90 units of length.
        Const mcnHaba As Integer = 90

        Dim aFlg As Boolean = False
        Dim aLin As Integer = 0
        Dim aLen As Integer = 0
        Dim aCnt As Integer = 0
        Dim aRow As Integer = 0
        Dim aAry() As String

        ' The three-button kind always uses the wide form.
        If AppUtilities._messageBoxText.Kind = -2 Then aFlg = True

        '総行数取得
        ReDim aAry(0)
        ' a_ClpAryRow fills aLin with the line count and aAry with the lines, which the loop below
        ' reads from index 1.
        AppUtilities.a_ClpAryRow(AppUtilities._messageBoxText.qMsg, aLin, aAry)
        aRow = aLin
        'フォームの幅を大きめの値で求める
        For aCnt = 1 To aLin
            aLen = AppUtilities.n_LenB(aAry(aCnt))
            '20150519 mod フォーム幅を大きめに確保
            If aLen > 25 * 2 Then
                aFlg = True
                aRow = aRow + aLen \ mcnHaba
            End If
        Next

        If aFlg Then
            nRetWid = 450 + 200
        Else
            nRetWid = 450
        End If

        '１行の Max 25(1行 Max 50 Byte)
        Select Case aRow
            ' Heights by row count: up to 4 rows (including 0) 200, 5–6 250, 7–9 300, 10–12 350,
            ' 13–15 400, 16–18 450, 19–21 600, and 22 or more 650.
            Case 5 To 6
                nRetHei = 25 * 10
            Case 7 To 9
                nRetHei = 25 * 12
            Case 10 To 12
                nRetHei = 25 * 14
            Case 13 To 15
                nRetHei = 25 * 16
            Case 16 To 18
                nRetHei = 25 * 18
            Case 19 To 21
                nRetHei = 25 * 24
            Case Is >= 21
                nRetHei = 650
            Case Else
                nRetHei = 200
        End Select
    End Sub

    '''========================================================================
    ''' <summary>
    ''' フォーム設定
    ''' </summary>
    '''========================================================================
    Private Sub aMsb_SetCon()
        Dim nWidDsp As Integer = 0
        Dim nHeiDsp As Integer = 0

        ' The size is computed first but applied only at the end of this method.
        aMsb_FrmSiz(nWidDsp, nHeiDsp)
        '区分
        Select Case AppUtilities._messageBoxText.Kind
            ' Kinds -2 and 2 share the question style; 3 is alert, 4 error, and any other kind,
            ' including 0 or 1, the info style.
            Case -2, 2
                BackColor = Color.Honeydew
                With QuestionPicture
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                System.Media.SystemSounds.Question.Play()
            Case 3
                BackColor = Color.OldLace
                With AlertPicture
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                System.Media.SystemSounds.Exclamation.Play()
            Case 4
                BackColor = Color.MistyRose
                With ErrorPicture
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                System.Media.SystemSounds.Hand.Play()
            Case Else
                BackColor = Color.AliceBlue
                With InfoPicture
                    .Dock = DockStyle.Fill
                    .Visible = True
                End With
                System.Media.SystemSounds.Asterisk.Play()
        End Select

        'メッセージ
        With MessageLabel
            .Dock = DockStyle.Fill
            .Text = AppUtilities._messageBoxText.qMsg
        End With

        'はい/Yes,いいえ/No
        Select Case AppUtilities._messageBoxText.Kind
            ' Kind 2 puts Yes and No on OK's row, focusing Yes unless bFocYes is False.
            Case 2
                With YesButton
                    .Top = OkButton.Top
                    .Visible = True
                    If AppUtilities._messageBoxText.bFocYes Then .Focus()
                End With
                With NoButton
                    .Top = OkButton.Top
                    .Visible = True
                    If Not AppUtilities._messageBoxText.bFocYes Then .Focus()
                End With
            Case -2
                '再試行/Retry,いいえ/No,キャンセル/Cancel
                With YesButton
                    ' Yes and No read CancelCommandButton.Left before Cancel is moved below, so
                    ' they take its designer position and sit Yes.Width + 6 apart; moving Cancel
                    ' first would shift them.
                    .Top = OkButton.Top
                    .Left = CancelCommandButton.Left
                    .Visible = True
                    If AppUtilities._messageBoxText.bFocYes Then .Focus()
                End With
                With NoButton
                    .Top = OkButton.Top
                    .Left = CancelCommandButton.Left + (YesButton.Width + 6)
                    .Visible = True
                    If Not AppUtilities._messageBoxText.bFocYes Then .Focus()
                End With
                With CancelCommandButton
                    ' Cancel is then placed 21 units left of OK's position.
                    .Left = OkButton.Left - 21
                    .Visible = True
                End With
            Case Else
                'OKのみ
                With OkButton
                    ' All other kinds, including 3 and 4, get only OK, which takes the focus.
                    .Visible = True
                    .Focus()
                End With
        End Select

        'タイムスケール(sec)
        If AppUtilities._messageBoxText.Time > 0 Then
            ' A Time of 0 or less shows no countdown text and never starts the timer, so the form
            ' waits for a button.
            With TimeLabel
                .Text = "ボタンをクリックしない場合、" & vbCrLf & _
                        AppUtilities._messageBoxText.Time.ToString & "秒後に自動的に閉じます。"
                .Visible = True
            End With
            With CloseTimer
                ' Interval is in milliseconds: the default 30 seconds gives 30000, and the first
                ' tick closes the form.
                If AppUtilities._messageBoxText.Time > 0 Then .Interval = 1000 * AppUtilities._messageBoxText.Time
                .Enabled = True
            End With
        End If

        With Me
            ' Width 450 or 650 and the height from aMsb_FrmSiz are applied only after all controls
            ' are set up.
            .Width = nWidDsp
            .Height = nHeiDsp
            .Text = AppUtilities._messageBoxText.qTtl
            ' TopMost keeps the box above other windows while it waits for an answer.
            .TopMost = True
        End With
    End Sub
End Class
