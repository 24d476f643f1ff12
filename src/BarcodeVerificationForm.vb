''' <summary>
''' Takes a barcode that is scanned or typed, checks it against an expected length, may cut
''' characters off it according to a chosen option, and returns it to the caller through the shared
''' SheetHelpers.Barcode object before the form closes. A one-row sheet, XtaSet1, holds three
''' settings: the expected length in column 1, a flag in column 2 and a trimming choice in column 3.
''' These are loaded from DataLoader.LocalSettings when the form is shown and saved back only when a
''' code is accepted. Each change to BarcodeTextBox runs bBcf_Cod, and once the expected length is
''' reached aBcf_Ent trims the code and closes the form; the Enter button runs aBcf_Ent directly.
''' The window position is kept in SheetHelpers.Barcode between openings.
''' </summary>
Public Class BarcodeVerificationForm
    '**************************************************************************************************
    '*  名　称  :   金型管理システム
    '*  機能説明:   バーコード照合
    '*  備　考  :
    '*  作成日  :   2014.04.09  Wednesday   ADD 照合に対しチェックデジットをいれるかいれないかの管理項目を追加
    '**************************************************************************************************

    '------------------------------------------------------------------------------------------------------------------
    '   定    数    宣    言
    '------------------------------------------------------------------------------------------------------------------
    Private Const z2FrmTtl As String = "バーコード照合"


    '******************************************************************************
    '*  機能   :   ウィンドウの位置を保存する
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeVerificationForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs on every close, whether through Esc, the title bar or a successful entry, so the
        ' next opening can put the window back here through aBcf_FrmDsp.
        With Me
            SheetHelpers.Barcode.Left = .Left
            SheetHelpers.Barcode.nTop = .Top
        End With

    End Sub

    '******************************************************************************
    '*  機能   :   フォームロード
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeVerificationForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The sheet stays hidden until the Shown handler has filled it from the saved settings, so
        ' the user never sees it empty.
        XtaSet1.Visible = False
        'ＦＯＲＭの非表示設定
        Call AppUtilities.a_FrmHid(Me)
        'プロパティ設定
        Call aBcf_Prp()


    End Sub

    '******************************************************************************
    '*  機能   :   Form_Activate
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeVerificationForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        '初期表示
        Call aBcf_SetCon()
        ' Shown only after aBcf_SetCon has written the stored values into the cells.
        XtaSet1.Visible = True
        BarcodeTextBox.Focus()

        'しばらくお待ちくださいの表示 v4.2.4 ADD
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        'ウィンドウサイズ・位置取得
        Call aBcf_FrmDsp()

    End Sub

    '******************************************************************************
    '*  機能   :   機能実行動作
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click

        Call aBcf_Ent()

    End Sub

    '******************************************************************************
    '*  機能   :   ボタン関係動作
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    '******************************************************************************
    '*  機能   :   Got_Focus
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarcodeTextBox.GotFocus

        Call AppUtilities.a_TxtRev(BarcodeTextBox)

    End Sub

    '******************************************************************************
    '*  機能   :   KeyDown
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BarcodeTextBox.KeyDown

        Call AppUtilities.a_TxtF02(BarcodeTextBox, e)

    End Sub

    '******************************************************************************
    '*  機能   :   TexChange
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub BarcodeTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BarcodeTextBox.TextChanged
        ' bBcf_Cod turns this flag off while it shortens the text. That assignment raises
        ' TextChanged again, and this guard stops it from running the check a second time.
        If AppUtilities.EventsEnabled = False Then
            Return
        End If

        ' Each keystroke or paste lands here, and a scanner's input is processed as soon as enough
        ' characters have arrived, without the Enter button.
        If bBcf_Cod() Then
            Call aBcf_Ent()
        End If

    End Sub

    '******************************************************************************
    '*  機能   :   cell_Notify
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaSet1.CellNotify

        Call SheetHelper.OnCellNotify(XtaSet1, e, 1, False, False, False)

    End Sub

    '******************************************************************************
    '*  機能   :   Col_Width
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaSet1.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(XtaSet1)

    End Sub

    '******************************************************************************
    '*  機能   :   Got_Focus
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaSet1.GotFocus

        Call SheetHelper.OnGotFocus(XtaSet1)

    End Sub

    '******************************************************************************
    '*  機能   :   Press_Key
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaSet1.KeyDown

        ' The value 11 is the same one aBcf_Prp stores in CurrentSettings.nOprMod for this sheet.
        Call SheetHelper.aXta_KeyDwn(XtaSet1, e, 11, False, False)

    End Sub

    '******************************************************************************
    '*  機能   :   Press_Key
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaSet1.KeyPress

        Call SheetHelper.aXta_KeyPrs(e, False)

    End Sub

    '******************************************************************************
    '*  機能   :   Release_Key
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaSet1.KeyUp

        Call SheetHelper.aXta_KeyUpp(XtaSet1, e)

    End Sub

    '******************************************************************************
    '*  機能   :   Cell_Leave
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub XtaSet1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaSet1.LeaveCell

        Call SheetHelper.aXta_LeaveCel(XtaSet1)

    End Sub

    '******************************************************************************
    '*  機能   :   機能実行処理
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub aBcf_Ent()

        ' Cuts the raw code according to the option chosen in column 3, then either reports an
        ' empty result or stores the code and settings and closes the form. It is called by the
        ' Enter button and by TextChanged.
        Dim nCbo As Integer = 0
        Dim qCod As String = BarcodeTextBox.Text.Trim
        Dim ex As Exception

        ' Column 3's combo index is reduced by one here. aBcf_SetCon adds the one back when it
        ' restores the saved value, so the setting round-trips unchanged.
        nCbo = SheetHelper.GetComboIndex(XtaSet1, 1, 3) - 1

        Try
            ' Option 1 passes length minus one to q_StrLft. Options 2 and 3 start at character 2
            ' and pass length minus two and minus three. For a 10-character code these are 9, 8
            ' and 7 characters. Any other value keeps the trimmed text as it is.
            Select Case nCbo
                Case 1
                    qCod = AppUtilities.q_StrLft(qCod, qCod.Length - 1, 0)

                Case 2
                    qCod = AppUtilities.q_StrMid(qCod, 2, qCod.Length - 2, 0)

                Case 3
                    qCod = AppUtilities.q_StrMid(qCod, 2, qCod.Length - 3, 0)

            End Select
        Catch ex
            qCod = ""
        End Try

        ' An empty result leaves the form open with focus back in the text box. Barcode.Entered is
        ' not set, so callers can tell nothing was accepted.
        If qCod = "" Then
            AppUtilities.q0Msg = "読み取りコードが入力されていません。"
            AppUtilities.q0Ttl = "■ バーコード照合 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
            BarcodeTextBox.Focus()
        Else
            ' Entered and Code are the form's result for its caller and are set only on this path.
            SheetHelpers.Barcode.Entered = True
            SheetHelpers.Barcode.Code = qCod
            ' The sheet's three settings are saved only when a code is accepted. Edits made before
            ' cancelling with Esc are dropped.
            DataLoader.LocalSettings.nBcfLenS = SheetHelper.nXta_Get(XtaSet1, 1, 1)
            DataLoader.LocalSettings.BcfAabEnabled = SheetHelper.bXta_Get(XtaSet1, 1, 2)
            DataLoader.LocalSettings.BcfEditComboIndex = nCbo
            Me.Close()
        End If

    End Sub

    '******************************************************************************
    '*  機能   :   ウィンドウのサイズ・位置を取得する
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub aBcf_FrmDsp()

        ' On the first opening the window is placed by a_FrmCtr. Later openings reuse the position
        ' that FormClosing saved.
        If SheetHelpers.Barcode.IsFirst Then
            SheetHelpers.Barcode.IsFirst = False
            Call AppUtilities.a_FrmCtr(Me, False)
        Else
            With Me
                .Left = SheetHelpers.Barcode.Left
                .Top = SheetHelpers.Barcode.nTop
            End With
        End If

    End Sub

    '******************************************************************************
    '*  機能   :   ヘルプボタン動作
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click

        ' "bcf1" is the help topic key for this window.
        Call SheetHelpers.ShowHelpTopic(Me, "bcf1")

    End Sub

    '******************************************************************************
    '*  機能   :   プロパティ設定
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub aBcf_Prp()

        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        ' Passes entries 1 to 3 of AppData.o1XtaClrA as the sheet's initial style values.
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        '
        With SheetHelper.CurrentSettings
            ' These CurrentSettings values are set before InitializeSheet is called inside the
            ' same With block.
            .nOprMod = 11
            .CellEditEnabled = True
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 0
            Call SheetHelper.InitializeSheet(XtaSet1)
        End With
        '
        Call SheetHelper.aXta_FmtNum(XtaSet1, 1, 1, True, False, 3, 0, 1, 999, True, False, True, 1)
        '
        BottomLabel.Text = "読み取りコードにカーソルを移動させ、バーコード入力してください。"
        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    End Sub

    '******************************************************************************
    '*  機能   :   初期値設定
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Sub aBcf_SetCon()

        'ADD 照合に対しチェックデジットをいれるかいれないかの管理項目を追加 2014/04/09 ---BGN
        'バーコード桁数
        Call SheetHelper.aXta_SetNum(XtaSet1, 1, 1, DataLoader.LocalSettings.nBcfLenS.ToString())
        '見つけたら「基本入力」を表示
        Call SheetHelper.aXta_SetBol(XtaSet1, 1, 2, DataLoader.LocalSettings.BcfAabEnabled)
        '使用する桁区間
        Call SheetHelper.aXta_SetCbo(XtaSet1, 1, 3, (DataLoader.LocalSettings.BcfEditComboIndex + 1))
        'ADD 照合に対しチェックデジットをいれるかいれないかの管理項目を追加 2014/04/09 ---END

    End Sub

    '******************************************************************************
    '*  機能   :   バーコード読込
    '*  戻り   :
    '*  備考   :
    '******************************************************************************
    Private Function bBcf_Cod() As Boolean

        ' Returns True once the text box holds at least the expected number of characters, and
        ' cuts any extra. Events are turned off first because assigning BarcodeTextBox.Text would
        ' otherwise re-enter TextChanged.
        AppUtilities.EventsEnabled = False
        bBcf_Cod = False
        Dim Bcf As Integer
        Dim nLen As Integer = 0

        Bcf = SheetHelper.nXta_Get(XtaSet1, 1, 1)
        nLen = BarcodeTextBox.Text.Length
        ' With an expected length of 8: 7 characters return False and nothing happens, 8 return
        ' True, and a pasted 10 are cut to the first 8 and then return True. A length of zero
        ' would count even an empty box as complete.
        If nLen >= Bcf Then
            bBcf_Cod = True
            If nLen > Bcf Then
                BarcodeTextBox.Text = AppUtilities.q_StrLft(BarcodeTextBox.Text, Bcf, 0)
            End If
        End If
        ' Events are switched back on before returning, so that the next keystroke is checked
        ' again.
        AppUtilities.EventsEnabled = True

    End Function

End Class
