''' <summary>
''' 共通メッセージ窓口。呼出側は My.Forms.RetryDialog（既定インスタンス）の各ルーチンを呼ぶ。
''' このフォーム自体は表示しない。メッセージの組み立てと表示は MessageDialog の同名ルーチンが行い、
''' ここはそれを呼び出すだけの窓口である。
''' </summary>
Public Class RetryDialog

    ''' ============================================================================
    ''' <summary>
    ''' エラーメッセージ表示(MsgBox)
    ''' </summary>
    ''' <param name="nErr">(INP)エラーコード</param>
    ''' <param name="qDsp">(INP)メッセージ前段</param>
    ''' <param name="qErr">(INP)エラー詳細</param>
    ''' ============================================================================
    Public Sub a_ErrDsp(ByVal nErr As Integer, ByVal qDsp As String, ByVal qErr As String)
        ' My.Forms supplies the default MessageDialog instance, creating it on first access. Calls
        ' from anywhere therefore share one instance.
        My.Forms.MessageDialog.a_ErrDsp(nErr, qDsp, qErr)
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
        ' Any exception raised by the mail routine ends here, not only a missing mail association.
        ' The caller receives no indication that sending failed.
        Try
            My.Forms.MessageDialog.a_MailExe(qAdrTo, qAdrCc, qAdrBcc, qSubject, qBody, qMsg)
        Catch ex As Exception
            ' メールソフトが起動できない（関連付けがない等）場合はエラー表示のみ
            With Err()
                ' Calls this class's own a_ErrDsp, so the failure is reported through the same
                ' MessageDialog error display.
                a_ErrDsp(.Number, "メーラ起動エラー", .Description)
            End With
        End Try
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
        ' MessageDialog's answer is returned unchanged: True asks the caller to retry.
        Return My.Forms.MessageDialog.b_ErrRetry(nErr, qDsp, qErr)
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' フォームアンロード時確認処理
    ''' </summary>
    ''' <param name="bChg">(INP)変更があるか？</param>
    ''' <param name="qDsp">(INP/OPT)確認メッセージ</param>
    ''' <returns>True: 終了, False:継続</returns>
    ''' ============================================================================
    Public Function b_UnloadCnf(ByVal bChg As Boolean _
                                , Optional ByRef qDsp As String = "終了してよろしいですか？") As Boolean
        ' The default confirmation text applies only when the caller omits qDsp. bChg and qDsp are
        ' passed straight to MessageDialog, which decides the answer.
        Return My.Forms.MessageDialog.b_UnloadCnf(bChg, qDsp)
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
        ' ブラウザが起動できない場合は False とエラー内容が返る（表示は呼出側）
        Return My.Forms.MessageDialog.b_UrlExe(qUrl, qMsg, nRetErr, qRetErr)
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
    ''' <returns>1:はい/OK 2:いいえ 3:キャンセル 4:時間切れ</returns>
    ''' ============================================================================
    Public Function n_MsgBox(ByVal nKnd As Integer _
                             , ByVal qMsg As String _
                             , ByVal qTtl As String _
                             , Optional ByVal nTme As Integer = 30 _
                             , Optional ByVal bFocYes As Boolean = True) As Integer
        ' Optional defaults are fixed by this signature. Callers that omit nTme or bFocYes always
        ' pass 30 and True, whatever MessageDialog itself declares.
        Return My.Forms.MessageDialog.n_MsgBox(nKnd, qMsg, qTtl, nTme, bFocYes)
    End Function

    ''' ============================================================================
    ''' <summary>
    ''' フォームアンロード時確認処理
    ''' </summary>
    ''' <param name="bChg">(INP)変更があるか？</param>
    ''' <param name="qDsp">(INP/OPT)処理名</param>
    ''' <returns>-1:はい(処理して終了) -2:いいえ(そのまま終了) 0:キャンセル(継続)</returns>
    ''' ============================================================================
    Public Function n_UnloadCnf(ByVal bChg As Boolean _
                                , Optional ByRef qDsp As String = "保存") As Integer
        ' The caller's default label "保存" is supplied here. The -1, -2 and 0 result codes come
        ' back exactly as MessageDialog returns them.
        Return My.Forms.MessageDialog.n_UnloadCnf(bChg, qDsp)
    End Function

End Class
