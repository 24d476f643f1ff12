' Shows an about dialog with application labels and a read-only grid of ten capacity limits, each
' row holding a caption, a formatted value and an explanation. Load hides the grid and the form,
' then applies the form style and the grid settings; Shown fills the labels and every cell, greys
' out rows whose limit is absent, and only then reveals the grid and centers the form. Grid events
' are forwarded to SheetHelper routines, with Esc or Enter on the grid closing the dialog through
' the close button.
Option Strict Off
Option Explicit On

Partial Public Class AboutForm
    Inherits System.Windows.Forms.Form

#Region "フィールド定数"
    '****************************************************************
    '*  機能      : フィールド定数の宣言
    '****************************************************************

    Const z2FrmTtl As String = "バージョン情報"         ' フォームタイトル

#End Region

#Region "イベント処理"

    '========================================================================================
    '   Form_Load           : ロードイベント
    '========================================================================================
    Private Sub AboutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The grid stays hidden until AboutForm_Shown has written all its cells, so the user never
        ' sees it half filled.
        InfoSheet.Visible = False

        Call AppUtilities.a_FrmHid(Me)                         'フォームの非表示
        ' Runs after the form is hidden, so the style, fonts and colors are in place before
        ' anything is drawn.
        Call aVer_Prp()                                 '各種プロパティ設定

    End Sub

    '========================================================================================
    '   Form_Shown           : Shown イベント
    '========================================================================================
    Private Sub AboutForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' aVer_SetCon must come before aVer_Edi: it writes a value into every row, and aVer_Edi
        ' then overwrites rows 7 and 10. In the reverse order the numbers would replace the "-"
        ' placeholders.
        Call aVer_SetCon()                              ' インターフェース作成 
        Call aVer_Edi()                                 ' 初期値設定　

        InfoSheet.Visible = True
        ' Centering happens after the grid is visible and the labels are filled, so the form is
        ' placed with its final content.
        Call AppUtilities.a_FrmCtr(Me, False)                         'フォームの中央表示
        Me.Cursor = Windows.Forms.Cursors.Default

    End Sub

    '========================================================================================
    '   BtnClo1_Click           : 閉じるボタンクリック処理
    '========================================================================================
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    '========================================================================================
    '   PicIco1_Click           : アイコンクリック処理
    '========================================================================================
    Private Sub PicIco1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicIco1.Click
        ' Passes the same literal detailed version string that aVer_SetCon puts into BottomLabel.
        Call AppUtilities.a_HidVer("『顧客番 5.0』", "5.0.5.01.a")
    End Sub

    '========================================================================================
    '   InfoSheet_CellNotify           : sheet のCellNotifyイベント（編集開始・終了）
    '========================================================================================
    Private Sub InfoSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles InfoSheet.CellNotify
        Dim bBigChk As Boolean = False
        Dim bTrkChk As Boolean = False
        Dim bPstChk As Boolean = False
        ' The three flags are new False locals on every notification, so nothing carries over from
        ' one call to the next.
        Call SheetHelper.OnCellNotify(InfoSheet, e, 1, bTrkChk, bBigChk, bPstChk)
    End Sub

    '========================================================================================
    '   InfoSheet_GotFocus           : sheet フォーカス変更時
    '========================================================================================
    Private Sub InfoSheet_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoSheet.GotFocus
        Call SheetHelper.OnGotFocus(InfoSheet)
    End Sub

    '========================================================================================
    '   InfoSheet_KeyDown           : sheet キーダウン処理
    '========================================================================================
    Private Sub InfoSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InfoSheet.KeyDown
        Dim bEscKey As Boolean = False
        Dim bReturn As Boolean = False
        ' The 12 matches the nOprMod value set in aVer_Prp. The helper reports Esc and Return
        ' through the two flags.
        Call SheetHelper.aXta_KeyDwn(InfoSheet, e, 12, bEscKey, bReturn)
        ' Both keys go through BtnClo1.PerformClick, so keyboard dismissal follows the same Click
        ' path as the button.
        If bEscKey = True Then Call BtnClo1.PerformClick()
        If bReturn = True Then Call BtnClo1.PerformClick()
    End Sub

    '========================================================================================
    '   InfoSheet_KeyPress           : sheet キープレス処理
    '========================================================================================
    Private Sub InfoSheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoSheet.KeyPress
        Dim bRet As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bRet)
    End Sub

    '========================================================================================
    '   InfoSheet_KeyUp           : sheet キーアップ処理
    '========================================================================================
    Private Sub InfoSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles InfoSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(InfoSheet, e)
    End Sub

    '========================================================================================
    '   InfoSheet_LeaveCell           : sheet セル移動時
    '========================================================================================
    Private Sub InfoSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles InfoSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(InfoSheet)
    End Sub

    '========================================================================================
    '   InfoSheet_ColumnWidthChanged           : sheet 列幅変更時処理
    '========================================================================================
    Private Sub InfoSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles InfoSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(InfoSheet)
    End Sub
#End Region

#Region "メソッド定義"
    '========================================================================================
    '   aVer_Edi            : 初期値設定
    '========================================================================================
    Private Sub aVer_Edi()
        ' A per-customer PDF limit of zero or less marks row 7 as unavailable. For example, with
        ' nPdfS = 0 the value cell shows "-" instead of "0", the caption turns forest green and
        ' the description is greyed.
        If SheetHelpers.o1Max.nPdfS <= 0 Then
            Call SheetHelper.ClearColors(InfoSheet, 1, 7, Color.ForestGreen, Color.DarkGreen, False)
            Call SheetHelper.aXta_SetTxt(InfoSheet, 2, 7, "-", 1)
            Call SheetHelper.ClearColors(InfoSheet, 3, 7, Color.Gray, Color.Gainsboro, False)
        End If

        ' A class limit of 1 or less is treated as unavailable in the same way and applied to row
        ' 10. For example, MaxClasses = 1 shows "-" rather than "1".
        If SheetHelpers.o1Max.MaxClasses <= 1 Then
            Call SheetHelper.ClearColors(InfoSheet, 1, 10, Color.ForestGreen, Color.DarkGreen, False)
            Call SheetHelper.aXta_SetTxt(InfoSheet, 2, 10, "-", 1)
            Call SheetHelper.ClearColors(InfoSheet, 3, 10, Color.Gray, Color.Gainsboro, False)

        End If


    End Sub

    '========================================================================================
    '   aVer_Prp            : 各種プロパティ設定
    '========================================================================================
    Private Sub aVer_Prp()
        ' The window title comes from the z2FrmTtl constant.
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)         ' フォームのスタイル設定
        ' The three color entries are read from AppData.o1XtaClrA at indexes 1 to 3.
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        ' All CurrentSettings values are assigned before InitializeSheet runs on this form's grid.
        ' Editing and column resizing are switched off, so the grid is display-only.
        SheetHelper.CurrentSettings.nOprMod = 12
        SheetHelper.CurrentSettings.CellEditEnabled = False
        SheetHelper.CurrentSettings.bResizeCol = False
        SheetHelper.CurrentSettings.nScrBar = 0
        SheetHelper.CurrentSettings.BorderStyleIndex = 0                         ''枠線設定
        Call SheetHelper.InitializeSheet(Me.InfoSheet)                    ' シート１（バージョン）
        ' The first number selects one of the three columns. Columns 1 and 2 get size 11 and
        ' column 3 gets size 9.
        Call SheetHelper.SetCellFont(Me.InfoSheet, 1, -1, 1, 11, "ＭＳ Ｐゴシック")
        Call SheetHelper.SetCellFont(Me.InfoSheet, 2, -1, 1, 11, "ＭＳ Ｐゴシック")
        Call SheetHelper.SetCellFont(Me.InfoSheet, 3, -1, 0, 9, "ＭＳ Ｐゴシック")
        ' These are the base colors: captions are white on dark green, values black on mint cream
        ' and descriptions black on gainsboro. aVer_Edi later recolors only rows 7 and 10.
        Call SheetHelper.ClearColors(Me.InfoSheet, 1, -1, Color.White, Color.DarkGreen, False)
        Call SheetHelper.ClearColors(Me.InfoSheet, 2, -1, Color.Black, Color.MintCream, False)
        Call SheetHelper.ClearColors(Me.InfoSheet, 3, -1, Color.Black, Color.Gainsboro, False)
        Call SheetHelper.aXta_GridLin(Me.InfoSheet)

        ' The PicExp1 picture is shown only when o1App.nKndApp is 0.
        PicExp1.Visible = (SheetHelpers.o1App.nKndApp = 0)
    End Sub

    '========================================================================================
    '   aVer_SetCon           : インターフェース作成
    '========================================================================================
    Private Sub aVer_SetCon()
        ProductNameLabel.Text = SheetHelpers.o1App.qAppNme
        TitleLabel.Text = "自由自在！顧客管理ソフト"
        CopyrightLabel.Text = "Copyright(C) 1998-2022 Contoso Works."
        MicrosoftCopyrightLabel.Text = "Portion Copy-right＆Copy; 1987-2018 Microsoft Corporation."
        ' The OS text is padded with two spaces on each side.
        OsLabel.Text = "  稼働対象ＯＳ： " & AppData.q1WinOsx & "  "
        ' The literal version string is passed through AppUtilities.q_StrLft with 8 and 0 before
        ' it is wrapped in brackets.
        BottomLabel.Text = "詳細バージョン番号： [" & AppUtilities.q_StrLft("5.0.5.01.a", 8, 0) & "]"

        With InfoSheet
            ' Redraw is off while the thirty cell writes run and is switched back on below, so the
            ' grid repaints once instead of after every cell.
            .Redraw = False
            ' Cells are addressed as column then row: column 1 holds the caption, column 2 the
            ' value and column 3 the explanation, for rows 1 to 10.
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 1, "最大グループ数 ", 1)
            ' The "###,###,##0" format groups thousands and always keeps at least one digit, so
            ' 1500 becomes "1,500" and 0 becomes "0".
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 1, Format(SheetHelpers.o1Max.MaxGroups, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 1, "（グループを任意に決めて自由に管理できます）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 2, "最大１グループ保存数 ", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 2, Format(SheetHelpers.o1Max.nAasRowS, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 2, "（１グループ内での保存数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 3, "最大保存数 ", 1)
            ' The total is derived from the two values above it rather than stored. For example,
            ' 100 groups × 5,000 entries per group displays "500,000".
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 3, Format(SheetHelpers.o1Max.MaxGroups * SheetHelpers.o1Max.nAasRowS, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 3, "（最大グループ数×その保存数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 4, "最大履歴行数", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 4, Format(SheetHelpers.o1Max.nAahRowS, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 4, "（「履歴入力」での入力行数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 5, "最大拡張行数", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 5, Format(SheetHelpers.o1Max.MaxExports, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 5, "（１顧客あたりの拡張入力行数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 6, "最大画像表示数", 1)
            ' The image count is the product of the two image dimensions. For example, nImgXS = 3
            ' and nImgYS = 4 displays "12".
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 6, Format(SheetHelpers.o1Max.nImgXS * SheetHelpers.o1Max.nImgYS, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 6, "（１顧客あたりの画像の管理数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 7, "最大ＰＤＦ管理数", 1)
            ' aVer_Edi may later replace this value with "-" when nPdfS is zero or less.
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 7, Format(SheetHelpers.o1Max.nPdfS, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 7, "（１顧客あたりのＰＤＦの管理数です）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 8, "最大マスタ登録数", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 8, Format(SheetHelpers.o1Max.MaxMasters, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 8, "（各項目ごとで、各々の登録数まで管理できます）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 9, "最大印刷書式数", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 9, Format(SheetHelpers.o1Max.MaxPrefectures, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 9, "（複数の印刷パターンを使用できます）", 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 1, 10, "最大クラス数", 1)
            ' aVer_Edi may later replace this value with "-" when MaxClasses is 1 or less.
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 2, 10, Format(SheetHelpers.o1Max.MaxClasses, "###,###,##0"), 1)
            Call SheetHelper.aXta_SetTxt(Me.InfoSheet, 3, 10, "（複数の異なる項目で管理できます）", 1)

            ' Turning Redraw back on shows all rows at once, before aVer_Edi makes its row 7 and
            ' 10 changes.
            .Redraw = True
        End With
    End Sub

#End Region

End Class
