''' <summary>
''' Shows an enlarged view of the PNG image for the current ID in a resizable window. Load hides the
''' form, applies the style and footer text, and sizes the window to 95% of the current monitor with
''' a 400-by-400 floor. Shown then reads the current ID, points the picture box at the file name
''' built from it, centers the form and posts a wait message. Because the image path is resolved
''' only in Shown, it reflects the ID at the moment the form first appears. The Close button just
''' closes the form.
''' </summary>
Public Class ImageZoomForm

    '==============================================================================
    'コンスト宣言
    '------------------------------------------------------------------------------
    Private Const z2FrmMinHei As Integer = 400          'フォーム最小高さ
    ''' <summary>
    ''' These limits become MinimumSize in aImm_Prp, so the window cannot shrink below 400 by 400,
    ''' even on a monitor where 95% would be smaller.
    ''' </summary>
    Private Const z2FrmMinWid As Integer = 400          'フォーム最小幅
    Private Const z2FrmTtl As String = "画像拡大"       'フォームタイトル
    '==============================================================================

    Private Sub ImageZoomForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub ImageZoomForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' The form is hidden and fully sized here, before it is first painted, so it never appears at
    ''' its designer size.
    ''' </summary>
    Private Sub ImageZoomForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        '----------------------------------------------------------------------
        '　初期処理
        '----------------------------------------------------------------------
        Call AppUtilities.a_FrmHid(Me)                      'フォーム非表示
        Call aImm_Prp()

    End Sub

    ''' <summary>
    ''' Centering runs after aImm_SetCon, which sets the picture box to the image file for the
    ''' current ID.
    ''' </summary>
    Private Sub ImageZoomForm_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        '----------------------------------------------------------------------
        '　フォーム表示時
        '----------------------------------------------------------------------
        Call aImm_SetCon()
        Call AppUtilities.a_FrmCtr(Me, False)
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click
        '----------------------------------------------------------------------
        '　「閉じる」ボタンクリック時
        '----------------------------------------------------------------------
        Me.Close()
    End Sub
    Private Sub aImm_Prp()
        '----------------------------------------------------------------------
        '　初期処理（プロパティ）
        '----------------------------------------------------------------------
        Dim aWidGet As Integer      'モニタ横幅格納域
        Dim aHeiGet As Integer      'モニタ高さ格納域
        '----- <フォーム関連> -----
        '1.フォームタイトル
        '2.フォームコントロール
        '----- <画面解像度関連> -----
        '3.取得モード＝現在のモニタ横幅、高さ
        '4.フォームの横幅と高さを設定
        '------------------------------------------------------------------

        '----- <フォーム関連> -----
        Call SheetHelpers.ApplyFormStyle(Me, ImageHost, True, z2FrmTtl)     '"フォーム" & "フォームコントロール"のスタイル設定
        ' Filling the host lets the image area follow every resize of the form.
        PicImg1.Dock = DockStyle.Fill
        '　フッダーメッセージ設定
        BottomLabel.Text = "「基本入力」画像の拡大表示です。"

        '----- <画面解像度関連> -----
        Call AppUtilities.a_ScreenSiz(1, aWidGet, aHeiGet)              '画面解像度取得（取得モード＝現在のモニタ）

        '----- <フォーム最小サイズ拡大縮小防止> -----
        With Me
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)        '最小サイズ
            '----- <フォームのサイズ設定> -----
            .Width = aWidGet * 0.95                                     'フォームの横幅設定
            .Height = aHeiGet * 0.95                                    'フォームの高さ設定
        End With
    End Sub
    Private Sub aImm_SetCon()
        '----------------------------------------------------------------------
        '　初期処理（画像表示）
        '----------------------------------------------------------------------
        Dim aCmpIdeImg As String = ""
        Dim aIdzNow As String = ""
        ' The ID is read at display time, so it is not fixed when the form is created.
        aIdzNow = SheetHelpers.GetCurrentId()
        aCmpIdeImg = SheetHelpers.BuildImageFileName(0, aIdzNow, ".png", False)
        ' Assigning ImageLocation makes the PictureBox load the file from that path. If the file
        ' is missing or cannot be read, the control shows its error image instead of raising an
        ' error here.
        PicImg1.ImageLocation = aCmpIdeImg

    End Sub

End Class
