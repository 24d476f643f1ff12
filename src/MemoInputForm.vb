' Lets the user edit two memo texts taken from EntryWindow's TxtObo1 and TxtObo2, then copies them
' back when the form closes. Load styles and sizes the form and caps both boxes at
' o1Max.MaxOboInputs. Shown then copies the texts in and focuses the first box. FormClosing writes
' both texts back.
Option Strict On
Option Explicit On

Public Class MemoInputForm
    Const z2FrmTtl As String = "覚書入力"

#Region "フォーム系のイベント"
    ''' <summary>
    ''' Runs on every close, including the title-bar button as well as BtnClo1, and copies back
    ''' whether or not b1Chg was set.
    ''' </summary>
    Private Sub MemoInputForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '終了
        Call aObo_SetDat()
    End Sub

    Private Sub MemoInputForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        '起動 (表示される前)

        Call a_FrmHid(Me)

        Call aObo_Prp()

    End Sub

    Private Sub MemoInputForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The texts are copied in only after Load has applied the style, size and MaxLength
        ' settings.
        Call aObo_SetCon()

        TxtObo1.Focus()
        Call a_FrmCtr(Me, False)       'フォームの中央表示
        Call aZzc_Msg(False, "しばらくお待ちください…")
    End Sub
#End Region

#Region "ボタンイベント"
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        '閉じる
        Me.Close()
    End Sub
#End Region

#Region "覚書入力・覚書予備イベント"
    Private Sub TxtObo1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtObo1.GotFocus
        a_TxtRev(TxtObo1)
    End Sub
    Private Sub TxtObo1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtObo1.KeyDown
        a_TxtF02(TxtObo1, e)

        ' Any key press counts as a change, even one that leaves the text as it was.
        b1Chg = True

    End Sub
    Private Sub TxtObo2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtObo2.GotFocus
        a_TxtRev(TxtObo2)
    End Sub
    Private Sub TxtObo2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtObo2.KeyDown
        a_TxtF02(TxtObo2, e)

        b1Chg = True

    End Sub
#End Region

#Region "private Sub"
    Private Sub aObo_Prp()
        'プロパティ設定

        Dim ln1Wdh As Integer = 0
        Dim ln1Hgh As Integer = 0

        Call ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        MemoSplitContainer.Dock = DockStyle.Fill

        TxtObo1.MaxLength = o1Max.MaxOboInputs
        TxtObo2.MaxLength = o1Max.MaxOboInputs

        'フレームバック
        BottomLabel.Text = "顧客に関する覚書を入力できます。"

        'フォームの大きさ
        Call a_ScreenSiz(1, ln1Wdh, ln1Hgh)
        With Me
            .MinimumSize = New Size(910, 600)
            ' With ln1Wdh 1920 and ln1Hgh 1080, the form becomes 1824 by 1026. MinimumSize keeps
            ' it at least 910 by 600 on smaller screens.
            .Width  = CInt(ln1Wdh * 0.95)
            .Height = CInt(ln1Hgh * 0.95)
        End With


    End Sub

    Private Sub aObo_SetCon()
        'コントロールに値を設定
        EventsEnabled = False

        ' EntryWindow must already hold both memo boxes when this runs.
        With EntryWindow
            TxtObo1.Text = .TxtObo1.Text
            TxtObo2.Text = .TxtObo2.Text
        End With

        EventsEnabled = True
    End Sub

    Private Sub aObo_SetDat()
        '値をオブジェクトに設定
        With EntryWindow
            .TxtObo1.Text = TxtObo1.Text
            .TxtObo2.Text = TxtObo2.Text
        End With
    End Sub
#End Region


End Class
