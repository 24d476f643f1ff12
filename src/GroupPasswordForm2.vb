''' <summary>
''' Form for changing or deleting the group administrator password and for editing each group's user
''' password, shown on two ElTabelle sheets. Load hides the form and configures both sheets through
''' the shared SheetHelper.CurrentSettings. Shown then fills the user sheet from
''' DataLoader.LoadData("pwg") and displays the form. The save and delete buttons compare the
''' entered current password with the system password and with the saved one in
''' SheetHelpers.o1App.PasswordManagerValue, then persist through DataLoader.SaveData("pwg"). User
''' passwords move in both directions through AppUtilities.LinkStringArray, and every dialog text is
''' built in qPwg_Dsp.
''' </summary>
Public Class GroupPasswordForm2
    '  グループのパスワード管理

#Region " 宣言等 "
    '  定数
    Private Const z2FrmMinHei As Integer = 550                      ' 最小フォーム高さ
    ''' <summary>
    ''' Used with z2FrmMinHei as the width and height of MinimumSize at the end of aPwg_Prp.
    ''' </summary>
    Private Const z2FrmMinWid As Integer = 640                      ' 最小フォーム幅
    ''' <summary>
    ''' Title passed to ApplyFormStyle in aPwg_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "グループパスワード管理"       ' フォームタイトル
#End Region


#Region " フォームイベント "
    ''' <summary>
    ''' The form is hidden before aPwg_Prp configures the sheets, and it stays hidden until a_FrmCtr
    ''' runs at the end of the Shown handler.
    ''' </summary>
    Private Sub GroupPasswordForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '  フォームロードの処理

        ' でかいので最初消しておく
        AppUtilities.a_FrmHid(Me)

        '  プロパティの設定
        aPwg_Prp()

    End Sub
    ''' <summary>
    ''' Shown runs after Load, so aPwg_SetCon writes into sheets that aPwg_Prp has already
    ''' initialized, while the form is still hidden.
    ''' </summary>
    Private Sub GroupPasswordForm2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        '  フォーム表示後の処理

        ' 初期表示の設定
        aPwg_SetCon()

        '  初期設定
        With TabControl
            .SelectedIndex = 1
            .Focus()
        End With

        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        '  フォームを正常に表示
        AppUtilities.a_FrmCtr(Me, False)

    End Sub
#End Region

#Region " ボタンイベント "
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        '  ×ボタンクリック時の処理

        Me.Close()

    End Sub
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        '  ヘルプボタンクリック時の処理

        SheetHelpers.ShowHelpTopic(Me, "pwg2")

    End Sub
    ''' <summary>
    ''' Deletion returns nothing; aPwg_Pwx reports every outcome through its own dialogs.
    ''' </summary>
    Private Sub DeleteAdminPasswordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAdminPasswordButton.Click
        '  管理パスワード削除のボタン押下時処理（本体）

        aPwg_Pwx()

    End Sub
    ''' <summary>
    ''' The save result is stored in the shared DummyFlag and is not used by this form.
    ''' </summary>
    Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        '  管理パスワード保存のボタン押下時処理（本体）

        AppUtilities.DummyFlag = bPwg_Sve1()

    End Sub
    ''' <summary>
    ''' Same pattern as BtnSve1: the Boolean from bPwg_Sve2 goes only into DummyFlag.
    ''' </summary>
    Private Sub BtnSve2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve2.Click
        '  利用パスワード保存のボタン押下時処理

        AppUtilities.DummyFlag = bPwg_Sve2()

    End Sub
#End Region


#Region " シートイベント "

    ''' <summary>
    ''' Both sheets send their events to the same SheetHelper routines, passing the sheet itself.
    ''' The flag locals are never read after the call.
    ''' </summary>
    Private Sub AdminPasswordSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
              Handles AdminPasswordSheet.CellNotify
        '  ｾﾙのクリック、ダブルクリックの処理

        Dim zClk As Boolean = False , zDbl As Boolean = False , zRgh As Boolean = False 
        SheetHelper.OnCellNotify( AdminPasswordSheet, e, 1, zClk, zDbl, zRgh )

    End Sub
    Private Sub AdminPasswordSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
              Handles AdminPasswordSheet.ColumnWidthChanged
        '  列幅変更時の保存

        SheetHelper.aXta_ColWid( AdminPasswordSheet )
    End Sub
    Private Sub AdminPasswordSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
              Handles AdminPasswordSheet.GotFocus
        '  フォーカス取得時の処理

        SheetHelper.OnGotFocus( AdminPasswordSheet )

    End Sub
    Private Sub AdminPasswordSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
              Handles AdminPasswordSheet.KeyDown
        '  キー押下時の処理

        Dim zRet As Boolean = False , zCan As Boolean = False 
        ' The 11 matches the nOprMod value 11 (update) that aPwg_Prp gives this sheet.
        SheetHelper.aXta_KeyDwn( AdminPasswordSheet, e, 11, zRet, zCan )


    End Sub
    Private Sub AdminPasswordSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
              Handles AdminPasswordSheet.KeyPress
        '  キー押下時の処理

        Dim zCan As Boolean = False 
        SheetHelper.aXta_KeyPrs( e, zCan )

    End Sub
    Private Sub AdminPasswordSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
              Handles AdminPasswordSheet.KeyUp
        '  キー押上時の処理

        SheetHelper.aXta_KeyUpp( AdminPasswordSheet , e)

    End Sub
    Private Sub AdminPasswordSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
              Handles AdminPasswordSheet.LeaveCell
        '  フォーカス喪失時の処理

        SheetHelper.aXta_LeaveCel( AdminPasswordSheet )

    End Sub


    ''' <summary>
    ''' Mirrors the admin sheet handlers above, passing UserPasswordSheet instead.
    ''' </summary>
    Private Sub UserPasswordSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles UserPasswordSheet.CellNotify
        '  ｾﾙのクリック、ダブルクリックの処理

        Dim zClk As Boolean = False , zDbl As Boolean = False , zRgh As Boolean = False 
        SheetHelper.OnCellNotify( UserPasswordSheet, e, 1, zClk, zDbl, zRgh )

    End Sub
    Private Sub UserPasswordSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles UserPasswordSheet.ColumnWidthChanged
        '  列幅変更時の保存

        SheetHelper.aXta_ColWid( UserPasswordSheet )
    End Sub
    Private Sub UserPasswordSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserPasswordSheet.GotFocus
        '  フォーカス取得時の処理

        SheetHelper.OnGotFocus( UserPasswordSheet )

    End Sub
    Private Sub UserPasswordSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UserPasswordSheet.KeyDown
        '  キー押下時の処理

        Dim zRet As Boolean = False , zCan As Boolean = False 
        ' The 11 matches the nOprMod value 11 that aPwg_Prp gives the user sheet.
        SheetHelper.aXta_KeyDwn( UserPasswordSheet, e, 11, zRet, zCan )


    End Sub
    Private Sub UserPasswordSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UserPasswordSheet.KeyPress
        '  キー押下時の処理

        Dim zCan As Boolean = False 
        SheetHelper.aXta_KeyPrs( e, zCan )

    End Sub
    Private Sub UserPasswordSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UserPasswordSheet.KeyUp
        '  キー押上時の処理

        SheetHelper.aXta_KeyUpp( UserPasswordSheet , e)

    End Sub
    Private Sub UserPasswordSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles UserPasswordSheet.LeaveCell
        '  フォーカス喪失時の処理

        SheetHelper.aXta_LeaveCel( UserPasswordSheet )

    End Sub

#End Region


#Region " 関数 "
    ''' <summary>
    ''' Both sheets are configured in turn through one shared SheetHelper.CurrentSettings object.
    ''' Each block of assignments must come before its InitializeSheet call. Values set for the
    ''' admin sheet and not reassigned, such as nRowHei = -1, are still in place when the user sheet
    ''' is initialized.
    ''' </summary>
    Private Sub aPwg_Prp()
        '  プロパティの設定

        Dim i As Integer = 0

        '  フォームのスタイル設定
        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '  シートの設定処理
        '  管理パスワードシート

        ' 色設定
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3) )
        ' コーディネートの設定
        SheetHelper.CurrentSettings.nOprMod     = 11        ' 11:更新 21:照会
        SheetHelper.CurrentSettings.CellEditEnabled     = True      ' シート①～③：書式変更可能
        SheetHelper.CurrentSettings.bResizeCol  = False      ' 列幅変更不能
        ' スクロールバー
        SheetHelper.CurrentSettings.nScrBar     = 0   ' 0:なし 1:縦 2:横 3:両方
        ' 罫線
        SheetHelper.CurrentSettings.BorderStyleIndex     = 0         ' 0:初期設定に準拠 1:点線 2:実線
        SheetHelper.CurrentSettings.nRowHei     = -1     ' 行高さ
        ' 初期設定
        SheetHelper.InitializeSheet( AdminPasswordSheet )

        '  文字書式の設定 行高さ値
        For i = 1 To 3
            ' Rows 1 to 3 hold the current, new and confirmation passwords, in the order aPwg_Pwx
            ' and bPwg_Sve1 read them. The 60 is the same figure the note text below gives as the
            ' character limit.
            SheetHelper.aXta_FmtTxt( AdminPasswordSheet, 1, i, False, 60, True )
        Next

        ' 色の変更 種目情報入力
        SheetHelper.ClearColors(AdminPasswordSheet, 1, 1 , Color.Black, AppData.o1ClrEdt1, False)
        ' Row 1 (current password) uses o1ClrEdt1, while rows 2 and 3 (new and confirmation) share
        ' o1ClrEdt2.
        SheetHelper.ClearColors(AdminPasswordSheet, 1, 2 , Color.Black, AppData.o1ClrEdt2, False)
        SheetHelper.ClearColors(AdminPasswordSheet, 1, 3 , Color.Black, AppData.o1ClrEdt2, False)

        '  利用パスワードシート
        ' 色設定
        SheetHelper.aXta_IniStr( AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3) )
        ' コーディネートの設定
        SheetHelper.CurrentSettings.nOprMod     = 11          ' 11:更新 21:照会
        SheetHelper.CurrentSettings.CellEditEnabled     = False       ' シート①～③：書式変更可能
        SheetHelper.CurrentSettings.bResizeCol  = True       ' 列幅変更不能
        ' スクロールバー
        SheetHelper.CurrentSettings.nScrBar     = 5  ' 0:なし 1:縦 2:横 3:両方
        ' 罫線
        SheetHelper.CurrentSettings.BorderStyleIndex     = 2         ' 0:初期設定に準拠 1:点線 2:実線
        ' 行数
        SheetHelper.CurrentSettings.nRowS       = SheetHelpers.o1Max.MaxGroups
        ' 初期設定
        SheetHelper.InitializeSheet( UserPasswordSheet )

        ' 種目名称 【合計】
        SheetHelper.aXta_FmtTxt( UserPasswordSheet, 3,  -1 , False, 60, True )

        '  複行共通の設定
        ' 色の変更 複行共通項目
        SheetHelper.aXta_RowClr(UserPasswordSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)

        With UserPasswordSheet
            ' Filling the container lets the user sheet grow with the form.
            .Dock = DockStyle.Fill
        End With


        ' 文言の表示
        With AdminPasswordNoteLabel

            ' The 60 in this text is a separate literal from the 60 passed to aXta_FmtTxt above,
            ' so changing the limit means editing both.
            .Text = _
           "現在の管理パスワードがあれば入力し、なければ空欄にしてください。" & vbCrLf & _
           "新しい管理パスワードと確認用管理パスワードは同一にして、半角英数字（" & 60 & _
           "文字まで）で入力してください。" & vbcRlf & _
           vbcRlf & _
           "［管理パスワード削除］は、管理者用パスワードを削除します。" & vbCrLf & _
           "その後放置していれば、誰でも管理者になることができるようになりますので、運用には十分ご注意ください。"

        End With

        '   画面下部の表示
        BottomLabel.Text = "管理パスワードの変更と、利用パスワードを管理できます。"

        '  ヘルプの区切り
        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' 最小サイズを指定する
        With Me
            ' Stops the form from being resized below the constant size.
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
        End With

    End Sub
    ''' <summary>
    ''' The current-password entry in row 1 is read only when a saved password exists. Otherwise
    ''' q1KanyPas stays empty and goes straight into the Select.
    ''' </summary>
    Private Sub aPwg_Pwx()
        '  パスワードの削除

        ' DB項目
        Dim q1KanyPas As String = "" , q2Wk As String = ""


        '  管理パスワードシートのデータ取得
        q2Wk     = AppData.qZza_SysPwd()         ' システムパスワードの取得
        If SheetHelpers.o1App.PasswordManagerValue <> "" Then
            q1KanyPas  = SheetHelper.qXta_Get( AdminPasswordSheet, 1, 1, 1, False )   ' 現在の管理パスワード

            ' 管理者用パスワードが設定されていた場合には一致するかどうか確認
            If q1KanyPas = "" Then

                '  メッセージ表示
                qPwg_Dsp(11, "現在の管理")

                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()
                ' Exiting here keeps an empty entry out of the comparison whenever a password is
                ' saved.
                Exit Sub
            End If

        End If

        ' Select Case tests its cases in order. An entry equal to both the system password and the
        ' saved password therefore takes the disclosure branch, not deletion.
        Select Case q1KanyPas
            ' An entry equal to the system password from qZza_SysPwd shows the saved admin
            ' password in a dialog (kind 41) and deletes nothing.
            Case q2Wk
                '  メッセージ&ビープ
                qPwg_Dsp(41, SheetHelpers.o1App.PasswordManagerValue)
                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()

            ' Only an entry equal to the saved password reaches the confirmation and deletion
            ' steps.
            Case SheetHelpers.o1App.PasswordManagerValue

                ' 続行処理

                ' ちゃんとほんとに消す気があるのか
                AppUtilities.q0Msg = "管理パスワードを削除します。" & vbCrLf & _
                                vbCrLf & _
                                "削除後放置していれば、誰でも管理者になることができるようになりますので、" & _
                                "運用には十分ご注意ください。" & vbCrLf & vbCrLf & _
                                "削除してよろしいですか？"
                AppUtilities.q0Ttl = "■ 管理パスワード削除 ■"
                ' Any dialog result other than 1 leaves the password as it was.
                If AppUtilities.n_MsgBox( 2, AppUtilities.q0Msg , AppUtilities.q0Ttl, 30, True ) <> 1 Then Exit Sub

                '  管理者用パスワードの初期化
                SheetHelpers.o1App.PasswordManagerValue  = ""
                ' PasswordManagerValue is emptied before SaveData is called. If the save returns
                ' False, the method exits without the kind 91 message, and the in-memory value is
                ' already empty.
                If Not DataLoader.SaveData("pwg", "", "") Then Exit Sub
                qPwg_Dsp(91, "")  ' メッセージ&ビープ

            ' Any other entry is reported as wrong (kind 21), and focus returns to row 1 for
            ' another try.
            Case Else
                '  メッセージ&ビープ
                qPwg_Dsp(21, "管理")

                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()

                ' 中断
                Exit Sub

        End Select

    End Sub
    ''' <summary>
    ''' Builds one row per group showing its class name, group name and stored user password. q0Lnk
    ''' is used only at indexes 1 to MaxGroups. If LoadData fails, LblErr1 is shown and the password
    ''' cells get the unassigned array elements, while class and group names are still written.
    ''' </summary>
    Private Sub aPwg_SetCon()
        '  画面中央の内容を設定

        Dim i As Integer = 0

        ' 読み込んだパスワードを代入する
        '   L： リンク情報読み込み用変数
        Dim q0Lnk( SheetHelpers.o1Max.MaxGroups + 1 ) As String

        If DataLoader.LoadData("pwg", "", "", "") Then
            '  パスワードが読み込めた回数だけ繰り返し展開
            For i = 1 To SheetHelpers.o1Max.MaxGroups
                ' LinkStringArray is the same shared array that bPwg_Sve2 refills from the sheet
                ' before saving.
                q0Lnk(i)  = AppUtilities.LinkStringArray(i)
            Next

        Else
            LblErr1.Visible = True

        End If

        '  種目等の表示
        With UserPasswordSheet
            For i = 1 To SheetHelpers.o1Max.MaxGroups
                ' The second Position argument is i - 1, so group 1 lands at index 0 and group
                ' MaxGroups at MaxGroups - 1.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, i - 1)
                ' The group's ClassNumber picks its display name from the q1ClaA table.
                .CellText     = AppData.q1ClaA( SheetHelpers.Groups(i).ClassNumber )
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, i - 1)
                .CellText     = SheetHelpers.Groups(i).GroupName
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(2, i - 1)
                .CellText     = q0Lnk(i)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Returns True only after SaveData succeeds. The current-password check works as in aPwg_Pwx.
    ''' When the entry matches the saved password, rows 2 and 3 must be equal and not empty.
    ''' Example: new "abc" with confirmation "abd" gives kind 22 and focus on row 2. Two empty
    ''' entries give kind 31 and move focus to the delete button, since deletion is the way to have
    ''' no password.
    ''' </summary>
    Private Function bPwg_Sve1() As Boolean
        '  管理パスワードの保存

        bPwg_Sve1 = False

        ' DB項目
        Dim q1KanyPas As String = "" , q2KanyPas As String = "" , q3KanyPas As String = ""
        Dim q4Wk      As String = ""


        ' 現在の管理パスワード
        q4Wk = AppData.qZza_SysPwd()                    ' システムパスワードの取得

        ' SheetHelpers.o1App.qPwgMng は、保存済みのパスワード

        If SheetHelpers.o1App.PasswordManagerValue <> "" Then
            q1KanyPas  = SheetHelper.qXta_Get( AdminPasswordSheet, 1, 1, 1, False )   ' 現在の管理パスワード

            '  保存済みパスワードとの比較
            If q1KanyPas = "" Then

                '  メッセージ表示
                qPwg_Dsp(11, "現在の管理")

                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()
                Exit Function
            End If

        End if
        Select Case q1KanyPas
            ' The system password only reveals the saved password here, and the function returns
            ' False.
            Case q4Wk
                '  メッセージ&ビープ
                qPwg_Dsp(41, SheetHelpers.o1App.PasswordManagerValue)
                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()

            Case SheetHelpers.o1App.PasswordManagerValue

                '  入力データの取得
                q2KanyPas = SheetHelper.qXta_Get( AdminPasswordSheet, 1, 2, 1, False )

                ' The mismatch test comes before the empty test, so "abc" against an empty
                ' confirmation is reported as a mismatch (kind 22), not as a missing entry.
                q3KanyPas  = SheetHelper.qXta_Get( AdminPasswordSheet, 1, 3, 1, False )

                '  チェック
                If Not q2KanyPas = q3KanyPas Then
                    '  メッセージ&ビープ
                    qPwg_Dsp(22, "管理")

                    '  入力位置への移動
                    SheetHelper.MoveActive( AdminPasswordSheet, 1, 2 )
                    AdminPasswordSheet.Focus()

                ElseIf q2KanyPas = "" Then
                    qPwg_Dsp(31, "管理")

                    '  入力位置への移動
                    DeleteAdminPasswordButton.Focus()

                Else
                    ' 重複、データ空不在

                    SheetHelpers.o1App.PasswordManagerValue = q2KanyPas
                    '  保存
                    If Not DataLoader.SaveData("pwg", "", "") Then Exit Function
                    ' qAdd is empty, so the message starts directly with パスワード.
                    qPwg_Dsp(51, "")
                    bPwg_Sve1 = True

                End If

            Case Else
                '  メッセージ&ビープ
                qPwg_Dsp(21, "管理")

                '  入力位置への移動
                SheetHelper.MoveActive( AdminPasswordSheet, 1, 1 )
                AdminPasswordSheet.Focus()

                ' 中断
                Exit Function

        End Select

    End Function
    ''' <summary>
    ''' ReDim without Preserve discards the previous LinkStringArray contents, so every group's
    ''' entry, blank cells included, comes from the sheet. A failed SaveData returns False without
    ''' any message.
    ''' </summary>
    Private Function bPwg_Sve2() As Boolean
        '  利用パスワードの保存

        bPwg_Sve2 = False

        Dim i As Integer = 0

        ReDim AppUtilities.LinkStringArray( SheetHelpers.o1Max.MaxGroups + 1 )

        '  利用パスワードシートのデータ取得
        For i = 1 To SheetHelpers.o1Max.MaxGroups
            ' Column 3 is the same column number formatted with aXta_FmtTxt(UserPasswordSheet, 3,
            ' -1, ...) in aPwg_Prp.
            AppUtilities.LinkStringArray(i) = SheetHelper.qXta_Get( UserPasswordSheet, 3, i, 1, False )
        Next

        '  保存
        If Not DataLoader.SaveData("pwg", "", "") Then
            Return False
        End If

        ' qAdd "利用" makes the message read 利用パスワードを正常に保存しました。
        qPwg_Dsp(51, "利用")

        bPwg_Sve2 = True


    End Function

    ''' <summary>
    ''' Puts the text for message kind nKnd into the shared q0Msg and q0Ttl, then shows it with
    ''' n_MsgBox. qAdd is inserted as a prefix, for example kind 21 with "管理" gives 管理パスワードが違います。. A
    ''' kind not listed shows no dialog, and the dialog result goes into DummyCount and is ignored.
    ''' </summary>
    Private Sub qPwg_Dsp(ByVal nKnd As Integer, ByVal qAdd As String)
        '-----------------------------------------------------------------------

        Select Case nKnd

            ' Callers pass "現在の管理", which gives 現在の管理パスワードが入力されていません。
            Case 11     '  パスワード未入力（エラー）
                AppUtilities.q0Msg = qAdd & "パスワードが入力されていません。" & vbCrLf & _
                              vbCrLf & _
                              qAdd & "パスワードを入力してください。"
                AppUtilities.q0Ttl = "■ パスワード未入力 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            Case 21     '  パスワード相違（エラー）
                AppUtilities.q0Msg = qAdd & "パスワードが違います。" & vbCrLf & _
                              vbCrLf & _
                              "正しい" & qAdd & "パスワードを入力してください。"
                AppUtilities.q0Ttl = "■ パスワード相違 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            Case 22     '  新旧比較相異（エラー）
                ' qAdd appears twice, so "管理" yields 新しい管理パスワードと確認用管理パスワードが違います。
                AppUtilities.q0Msg = "新しい" & qAdd & "パスワードと確認用" & qAdd & "パスワードが違います。" & vbCrLf & _
                              vbCrLf & _
                              "同一の" & qAdd & "パスワードを入力してください。"
                AppUtilities.q0Ttl = "■ パスワード相違 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            Case 31     '  データ未入力（エラー）
                AppUtilities.q0Msg = "新しい" & qAdd & "パスワードが未入力です。" & vbCrLf & _
                              vbCrLf & _
                              qAdd & "パスワードが不要の場合は、［" & qAdd & "パスワード削除］をクリックしてください。"
                AppUtilities.q0Ttl = "■ パスワード管理 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            ' For this kind, qAdd is the saved administrator password itself, so the dialog shows
            ' it in plain text.
            Case 41     '  データ特別開示（メッセージ）
                AppUtilities.q0Msg = "★注意★ 管理パスワードは、「" + qAdd + "」です。" & vbCrLf & _
                              vbCrLf & _
                              "今後は、忘れないようにお願い申しあげます。"
                AppUtilities.q0Ttl = "■ パスワード特別開示 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            ' bPwg_Sve1 passes an empty qAdd and bPwg_Sve2 passes "利用", so one template serves
            ' both save paths.
            Case 51     '  データ保存完了（メッセージ）
                AppUtilities.q0Msg = qAdd & "パスワードを正常に保存しました。" & vbCrLf & _
                              vbCrLf & _
                              qAdd & "パスワードは、絶対忘れないようにしてください。"
                AppUtilities.q0Ttl = "■ パスワード管理 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

            ' qAdd is ignored here; aPwg_Pwx shows this only after SaveData succeeds.
            Case 91     ' パスワード削除（メッセージ）
                AppUtilities.q0Msg = "管理パスワードを削除しました。" & vbCrLf & _
                              vbCrLf & _
                              "今後の運用には十分ご注意ください。"
                AppUtilities.q0Ttl = "■ パスワード削除 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        End Select

    End Sub
#End Region

End Class
