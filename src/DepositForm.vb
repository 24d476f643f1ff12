' Dialog that reads the caller's request from the shared SheetHelpers.Z16State and writes the
' user's choice back into it. On Shown, aCst_SetCon reads Kind (11, 12 or 13) to fill the target
' label, and only afterwards is Kind overwritten with 20. Closing through BtnEsc1 therefore leaves
' 20. BtnEnt1 replaces Kind with a value derived from the selected tab and copies the four check
' boxes into the same state before closing.
Option Strict On
Option Explicit On
Public Class DepositForm
    '-------------------------------------------------------------------------------
    '　処理概要：入金処理
    '-------------------------------------------------------------------------------

    Const z2FrmTtl As String = "入金処理"

#Region " フォームロード・初期表示 "

    '----------------------------------------------------------------------------
    '　［フォームロード］
    '----------------------------------------------------------------------------
    Private Sub DepositForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '----- フォームを隠す -----------------------------------
        Call AppUtilities.a_FrmHid(Me)

        '----- プロパティをセット -------------------------------
        Call aCst_Prp()

    End Sub

    '----------------------------------------------------------------------------
    '　［フォームシェイン］
    '----------------------------------------------------------------------------
    Private Sub DepositForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown

        '----- コントロール使用可否制御 -------------------------
        Call aCst_SetCon()

        '----- 処理終了時の戻り値をセット -----------------------
        SheetHelpers.Z16State.Kind = 20

        '----- フォームを表示する -------------------------------
        Call AppUtilities.a_FrmCtr(Me, False)

        '----- メッセージ表示 -----------------------------------
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

#End Region

#Region " ボタン処理 "
    Private Sub BtnEnt1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEnt1.Click
        Call aCst_Ent()
    End Sub
    Private Sub BtnEsc1_Click(sender As System.Object, e As System.EventArgs) Handles BtnEsc1.Click
        ' Nothing is written to Z16State here, so the caller sees the 20 set in DepositForm_Shown.
        Me.Close()
    End Sub

#End Region

#Region " プロシージャー "

    '----------------------------------------------------------------------------
    '　［決定時の処理］
    '----------------------------------------------------------------------------
    Private Sub aCst_Ent()

        ' The result is derived from the tab index: index 0 gives 21 and index 1 gives 22.
        SheetHelpers.Z16State.Kind = 21 + Me.XtbCst1.SelectedIndex

        ' The normal and correction check box pairs are copied as they stand, whether or not the
        ' user changed them.
        SheetHelpers.Z16State.bNorNum = Me.ChkNor1.Checked
        SheetHelpers.Z16State.NormalMark = Me.ChkNor2.Checked

        SheetHelpers.Z16State.bCorNum = Me.ChkCor1.Checked
        SheetHelpers.Z16State.CorrectMark = Me.ChkCor2.Checked

        ' Closing only after every field is written means the caller never reads a half-filled
        ' state.
        Me.Close()

    End Sub

    '----------------------------------------------------------------------------
    '　［プロパティセット処理］
    '----------------------------------------------------------------------------
    Private Sub aCst_Prp()

        '----- フォームスタイルをセット -------------------------
        Call SheetHelpers.ApplyFormStyle(Me, Me.XplBak1, True, z2FrmTtl)

        With Me.XtbCst1

            ' This hides the second tab page (index 1) and takes the tab control out of the tab
            ' order.
            .TabPages(1).Visible = False
            .TabStop = False

        End With

    End Sub

    '----------------------------------------------------------------------------
    '　[コントロール使用可否制御]
    '----------------------------------------------------------------------------
    Private Sub aCst_SetCon()

        ' Wk stays empty for any Kind other than 11, 12 or 13, so the label then shows only its
        ' prefix.
        Dim Wk As String = ""

        '----- 対象表示 -----------------------------------------
        Select Case SheetHelpers.Z16State.Kind
            Case 11
                Wk = "全体"
            Case 12
                Wk = "選択分"
            Case 13
                Wk = "個別"
        End Select
        Me.LblTgt1.Text = "対象：" & Wk

        '----- チェックボックス制御 -----------------------------
        Me.ChkNor1.Checked = True
        ' Both normal-side boxes start checked, while the correction-side boxes keep their
        ' designer state.
        Me.ChkNor2.Checked = True

    End Sub

#End Region

End Class
