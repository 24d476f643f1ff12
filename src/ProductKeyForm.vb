''' <summary>
''' A dialog for entering and registering a product number. On load it applies the shared form style
''' and title. When first shown it pre-fills the text box from the application object's ApnCode. If
''' a code is already stored, it also hides the instruction label and the site button and shrinks
''' itself. The enter button trims the input and validates it. On success it stores the input in
''' ApnCode, calls the registry setting routine with 61, shows a confirmation and closes. On failure
''' it shows an error and keeps the dialog open.
''' </summary>
Public Class ProductKeyForm
    Private Const z2FrmTtl As String = "製品番号"

    Private Sub ProductKeyForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        AppUtilities.a_FrmHid(Me)
        aApn_Prp()                                  '／フォーム・プロパティの設定
    End Sub
    Private Sub ProductKeyForm_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        aApn_SetCon()

        AppUtilities.a_FrmCtr(Me, False)            'フォームをセンタリング
        Cursor = Cursors.Default                    '通常の（マウス）カーソル
    End Sub

#Region "フォーム・コントロールのイベント処理"
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        Close()
    End Sub
    Private Sub BtnEnt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnt1.Click
        aApn_Reg()
    End Sub
    Private Sub BtnSit1_Click(sender As System.Object, e As System.EventArgs) Handles BtnSit1.Click
        SheetHelpers.aZzc_Sit(True, "https://www.vendor.example/qfrm/SslUsr.html")
    End Sub

    Private Sub TxtApn1_GotFocus(sender As Object, e As System.EventArgs) Handles TxtApn1.GotFocus
        AppUtilities.a_TxtRev(TxtApn1)
    End Sub
    Private Sub TxtApn1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtApn1.KeyDown
        AppUtilities.a_TxtF02(TxtApn1, e)           'コモンの共通処理を呼び出し
    End Sub
#End Region

#Region "製品番号関連の処理"
    Private Sub aApn_Prp()
        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
    End Sub
    Private Sub aApn_Reg()
        Dim qApn As String = ""                 '製品番号

        ' Surrounding spaces are removed before both the check and storage, so " 525A " is stored
        ' as "525A".
        qApn = TxtApn1.Text.Trim

        If bApn_ApnChk(qApn) = True Then
            SheetHelpers.o1App.ApnCode = qApn

            ' Runs only after ApnCode holds the new value.
            AppData.aZza_RegSet(61)             'レジストリの設定

            AppUtilities.q0Msg = "製品番号 [" & qApn & "] を登録いたしました。"
            AppUtilities.q0Ttl = "■ 製品番号登録 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        Else
            AppUtilities.q0Msg = "製品番号が不正です。" & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(13) & "再度正しい製品番号を入力してください。"
            AppUtilities.q0Ttl = "■ 製品番号不正 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            TxtApn1.Focus()
            ' Skipping the Close below leaves the dialog open for another attempt.
            Exit Sub
        End If

        Me.Close()
    End Sub
    Private Sub aApn_SetCon()
        With TxtApn1
            .Text = SheetHelpers.o1App.ApnCode
            ' Puts the caret after the last character of the pre-filled code.
            .SelectionStart = .TextLength
        End With

        If SheetHelpers.o1App.ApnCode <> "" Then
            InstructionLabel.Visible = False
            BtnSit1.Visible = False
            ' Reclaims the space of the hidden label plus a fixed 33 pixels.
            Me.Height = Me.Height - (InstructionLabel.Height + 33)   'フォームの高さを調整
        End If
    End Sub
    Private Function bApn_ApnChk(ByVal qApn As String) As Boolean
        Dim bAns As Boolean = False             '判定結果
        Dim qDat As String = ""

        ' The prefix length comes from the literal, so the value returned here is compared against
        ' "525" alone. Any other result, including one from empty input, fails.
        qDat = AppUtilities.q_StrLft(qApn, "525".Length, 0)

        Select Case qDat
            Case "525"
                bAns = True
            Case Else
                bAns = False
        End Select

        Return bAns
    End Function
#End Region

End Class
