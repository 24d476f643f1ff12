' Shows a map of the address entered in the entry window's sheet inside a browser control. Load
' applies the shared form styling and sizes the form to 95% of the screen. Shown then builds the
' map address with qMap_Url and navigates to it, so loading starts only after the form has
' appeared. qMap_Url is Public Shared and reads the entry window directly, so other code can call
' it without creating this form.
Option Strict Off
Option Explicit On
Imports System.Web

Public Class MapForm

    Private Const z2FrmTtl As String = "地図表示"

    Private Sub MapForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        '共通更新部品 フォームの表示・非表示を設定する
        AppUtilities.a_FrmHid(Me)

        Call aMap_Prp()

    End Sub

    Private Sub MapForm_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        Call aMap_SetCon()

        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        '共通更新部品 フォームの表示・非表示を設定する
        AppUtilities.a_FrmCtr(Me, False)

    End Sub

    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click

        Me.Close()

    End Sub

    Private Sub PreviewButton_Click(sender As System.Object, e As System.EventArgs) Handles PreviewButton.Click

        BrwMap1.ShowPrintPreviewDialog()

    End Sub

    ''************************************************************************************************
    ''機能      :アプリケーションを開始する時の該当フォームのプロパティ設定
    ''
    ''返り値    :なし
    ''************************************************************************************************
    Private Sub aMap_Prp()

        Dim x1ShpSvH As Integer = 0, x1ShpSvW As Integer = 0

        Call SheetHelpers.ApplyFormStyle(Me, GradientContainer, True, z2FrmTtl)

        BrwMap1.Dock = DockStyle.Fill

        BottomLabel.Text = "グーグル社の地図を、Ｗｅｂ表示しています。"

        '画面サイズを取得する
        AppUtilities.a_ScreenSiz(1, x1ShpSvW, x1ShpSvH)

        With Me
            .MinimumSize = New System.Drawing.Size(910, 600)
            ' Option Strict Off lets the Double product be converted to Integer with banker's
            ' rounding, e.g. 1920 * 0.95 = 1824. On screens where 95% falls below 910x600, the
            ' MinimumSize set just above keeps the form at that size.
            .Width = x1ShpSvW * 0.95
            .Height = x1ShpSvH * 0.95

            .CancelButton = BtnClo1
        End With

    End Sub

    ''************************************************************************************************
    ''機能      :画面にデータをセットする(データ有)
    ''
    ''返り値    :なし
    ''************************************************************************************************
    Private Sub aMap_SetCon()

        Dim xieUrl As String = qMap_Url()

        If xieUrl <> "" Then BrwMap1.Navigate(xieUrl)

    End Sub

    ''************************************************************************************************
    ''機能      :「基本入力」の住所項目から地図のアドレスを作る（地図ウインドウ／ブラウザ共通）
    ''
    ''返り値    :地図のアドレス（住所項目が未設定なら ""）
    ''************************************************************************************************
    Public Shared Function qMap_Url() As String

        Dim xieAdd As String = "", xieUrl As String = ""

        Dim xyhAab1 As Aab1Form = DialogLauncher.EntryWindow

        ' Each positive column number appends that column's value plus a space, in column 1, 2, 3
        ' order. A zero or negative column number skips that part.
        If SheetHelpers.HeaderState.AddressColumn1 > 0 Then xieAdd &= SheetHelper.qXta_Get(xyhAab1.XtaAab1, 2, SheetHelpers.HeaderState.AddressColumn1, 1, False) & " "
        If SheetHelpers.HeaderState.AddressColumn2 > 0 Then xieAdd &= SheetHelper.qXta_Get(xyhAab1.XtaAab1, 2, SheetHelpers.HeaderState.AddressColumn2, 1, False) & " "
        If SheetHelpers.HeaderState.AddressColumn3 > 0 Then xieAdd &= SheetHelper.qXta_Get(xyhAab1.XtaAab1, 2, SheetHelpers.HeaderState.AddressColumn3, 1, False) & " "

        xyhAab1 = Nothing

        ' Configured but blank cells still add a space, so this is empty only when none of the
        ' three column numbers is positive.
        If xieAdd = "" Then Return ""

        ' UrlEncode uses UTF-8 by default, which matches ie=UTF-8, and it turns the separating
        ' spaces into "+". The zoom is fixed at z=15.
        xieUrl = "http://maps.google.co.jp/maps?hl=ja&q=" & HttpUtility.UrlEncode(xieAdd) & "&lr=lang_ja&um=1&ie=UTF-8&sa=N&tab=wl&z=15"
        Return xieUrl

    End Function

End Class
