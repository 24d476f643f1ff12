' Shows a one-column sheet dialog that imports or exports data, with its mode and title chosen by
' SheetHelpers.DialogState.Kind. Load picks import or export and builds the sheet formats through
' aDio_Prp. Shown then fills the cells from DataLoader.LocalSettings and DialogState through
' aDio_SetCon, so formatting always comes before filling. Clicking the file-name row opens an open
' or save dialog, depending on the mode. The OK path, which Enter in the sheet also reaches,
' writes the values back and sets DialogState.Entered, while the Esc path closes without writing
' anything.
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' データ入出力
''' </summary>
Public Class DataIoForm

    '定数************************************************

    Const z2FrmTtl As String = "データ入出力"

    '変数************************************************

    Private n2Knd As Integer = 0     ' 1=Imp, 2=Exp

    '関数(イベント)**************************************

    ''' <summary>
    ''' フォーム読込時　（コンストラクタ処理みたいなもの）
    ''' </summary>
    Private Sub DataIoForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The sheet stays hidden through setup and is made visible only at the end of Shown, after
        ' its cells are filled.
        Me.DataSheet.Visible = False

        ' Kinds 12, 22, 62 and 72 are export. Every other kind is treated as import, including
        ' unlisted kinds that aDio_SetCon later closes on.
        Select Case SheetHelpers.DialogState.Kind
            Case 12, 22, 62, 72
                n2Knd = 2
            Case Else
                n2Knd = 1
        End Select

        Call AppUtilities.a_FrmHid(Me)

        Call aDio_Prp()      '各種項目の初期値を設定します

    End Sub

    ''' <summary>
    ''' フォーム表示時
    ''' </summary>
    Private Sub DataIoForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Call aDio_SetCon()   '画面設定をします
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        With Me.DataSheet
            .Visible = True
            .Focus()
        End With

        Call AppUtilities.a_FrmCtr(Me, False)

    End Sub

    Private Sub BtnEnt1_Click(sender As Object, e As System.EventArgs) Handles BtnEnt1.Click

        ' Settings are saved before closing. The Esc button skips this step, so that path never
        ' sets DialogState.Entered.
        Call aDio_SetDat()
        Me.Close()

    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub

    Private Sub HelpButton_Click(sender As Object, e As System.EventArgs) Handles HelpButton.Click
        Call SheetHelpers.ShowHelpTopic(Me, "dio1")
    End Sub

    Private Sub BtnSet1_Click(sender As Object, e As EventArgs) Handles BtnSet1.Click

        Call DialogLauncher.RunCommand("ioh1", "")

    End Sub

    Private Sub DataSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles DataSheet.CellNotify

        Dim o1StrClk As Boolean = False
        Dim bRowHdr As Boolean = False
        Dim bColHdr As Boolean = False

        ' The helper reports through these flags whether the notification counts as a button-style
        ' click, and only then is aDio_Btn run.
        Call SheetHelper.OnCellNotify(Me.DataSheet, e, 1, bRowHdr, o1StrClk, bColHdr)

        If o1StrClk = True Then Call aDio_Btn(e)

    End Sub

    Private Sub DataSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles DataSheet.ColumnWidthChanged

        Call SheetHelper.aXta_ColWid(Me.DataSheet)

    End Sub

    Private Sub DataSheet_GotFocus(sender As Object, e As System.EventArgs) Handles DataSheet.GotFocus

        Call SheetHelper.OnGotFocus(Me.DataSheet)

    End Sub

    Private Sub DataSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown

        Dim o1Ent As Boolean = False
        Dim o1Esc As Boolean = False

        ' Enter and Esc in the sheet are routed through PerformClick, so they take exactly the
        ' same path as the OK and cancel buttons.
        Call SheetHelper.aXta_KeyDwn(Me.DataSheet, e, 11, o1Ent, o1Esc)

        If o1Ent = True Then Me.BtnEnt1.PerformClick()
        If o1Esc = True Then Me.BtnEsc1.PerformClick()

    End Sub

    Private Sub DataSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress

        Dim o1Hnd As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, o1Hnd)

    End Sub

    Private Sub DataSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp

        Call SheetHelper.aXta_KeyUpp(Me.DataSheet, e)

    End Sub

    Private Sub DataSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles DataSheet.LeaveCell

        Call SheetHelper.aXta_LeaveCel(Me.DataSheet)

    End Sub

    '関数(プライベート)**********************************

    ''' <summary>
    ''' 各種ボタン処理
    ''' </summary>
    Private Sub aDio_Btn(e As CellNotifyEventArgs)

        Dim n2Row As Integer = 0
        Dim n2Col As Integer = 0
        Dim n4Row As Integer = 0
        Dim s4Fil As String = ""
        Dim s4Drv As String = ""
        Dim s4Pth As String = ""

        Dim s8Tmp As String = ""
        Dim s8Fil As String = ""

        With e.Position
            ' e.Position is zero-based. It is shifted to one-based for the helper calls and
            ' shifted back when indexing RowHeaders.
            n2Col = .Column + 1
            n4Row = .Row + 1
        End With

        ' Only the row captioned as the file name reacts, so a click on any other row does
        ' nothing.
        Select Case Me.DataSheet.RowHeaders(n4Row - 1).Caption
            Case "ファイル名"
                s8Fil = SheetHelper.qXta_Get(Me.DataSheet, 1, n4Row, 1, False)

                'ファイル名を設定する
                s8Tmp = s8Fil
                ' The current cell text is split so that its drive and path parts can be passed to
                ' the dialog below as a starting point. The returned flag is discarded.
                AppUtilities.DummyFlag = AppUtilities.b_FilDiv(s8Tmp, s4Drv, s4Pth, "", "", n2Row, s4Fil)

                'ファイルダイヤログを表示する
                Select Case n2Knd
                    ' Export uses a save dialog and import uses an open dialog. If the dialog
                    ' returns False, the method exits and the cell is left unchanged.
                    Case 2
                        If AppUtilities.ShowSaveFileDialog(11, s4Drv, s4Pth, s8Fil, "") = False Then Exit Sub
                    Case Else
                        If AppUtilities.ShowOpenFileDialog(11, s4Drv, s4Pth, s8Fil, False, "") = False Then Exit Sub
                End Select

                'ファイル名を設定する
                Call SheetHelper.aXta_SetTxt(Me.DataSheet, 1, n4Row, s8Fil, 1)
        End Select

    End Sub

    ''' <summary>
    ''' 各種項目の初期値を設定します
    ''' </summary>
    Private Sub aDio_Prp()

        Dim n4NumMin As Decimal = 0

        ' The current end row, converted to a decimal, is passed into the numeric formats of rows
        ' 4 and 5 below.
        n4NumMin = AppUtilities.ParseDecimal(SheetHelpers.DialogState.nRowEnd.ToString)

        Call SheetHelpers.ApplyFormStyle(Me, Me.MainContainer, True, z2FrmTtl)

        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        ' These helper settings are assigned right before InitializeSheet is called for this
        ' sheet.
        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = False
        SheetHelper.CurrentSettings.nScrBar = 0    '表示するスクロールバー=なし
        SheetHelper.CurrentSettings.BorderStyleIndex = 0

        Call SheetHelper.InitializeSheet(Me.DataSheet)
        Call SheetHelper.aXta_FmtTxt(Me.DataSheet, 1, 1, False, 480, False)

        ' Rows 4 and 5 hold the start and end row numbers that only export uses. They are
        ' formatted in both modes, but aDio_SetCon hides them for import.
        Call SheetHelper.aXta_FmtNum(Me.DataSheet, 1, 4, True, True, AppData.n1KtaNum, 0, 1, n4NumMin, True, False, True, 1)
        Call SheetHelper.aXta_FmtNum(Me.DataSheet, 1, 5, True, True, AppData.n1KtaNum, 0, 1, n4NumMin, True, False, True, 1)

        Me.BottomLabel.Text = "ファイル名を入力し、制御データを指定してください。"

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    End Sub

    ''' <summary>
    ''' 画面設定をします
    ''' </summary>
    Private Sub aDio_SetCon()

        Dim n4Row As Integer = 0
        Dim n4RowHgh As Integer = 0
        Dim s8Ttl As String = ""

        ' The settings button stays only for kinds 11, 12 and 72. Otherwise it is hidden, and the
        ' title label moves left and widens by the button's width to take its place.
        Select Case SheetHelpers.DialogState.Kind
            Case 11, 12, 72
            Case Else
                Me.BtnSet1.Visible = False
                With Me.LblTtl1
                    .Left = Me.BtnSet1.Left + 6
                    .Width = .Width + Me.BtnSet1.Width
                End With
        End Select

        Select Case SheetHelpers.DialogState.Kind
            Case 11
                s8Ttl = "「一覧選択」インポート"
            Case 12
                s8Ttl = "「一覧選択」エクスポート"
            Case 21
                s8Ttl = "「履歴入力」インポート"
            Case 22
                s8Ttl = "「履歴入力」エクスポート"
            Case 61
                s8Ttl = "マスタ インポート"
            Case 62
                s8Ttl = "マスタ エクスポート"
            Case 72
                s8Ttl = "条件抽出 エクスポート"
            ' An unlisted kind closes the form, but the code below still runs with an empty title.
            Case Else
                Me.Close()
        End Select

        Me.LblTtl1.Text = s8Ttl

        ' Rows 1 to 3 are restored from the last values that aDio_SetDat saved, so the dialog
        ' reopens with the previous file name and choices.
        Call SheetHelper.aXta_SetTxt(Me.DataSheet, 1, 1, DataLoader.LocalSettings.FileDio, 1)
        Call SheetHelper.aXta_SetCbo(Me.DataSheet, 1, 2, DataLoader.LocalSettings.MarkFieldComboIndex)
        Call SheetHelper.aXta_SetCbo(Me.DataSheet, 1, 3, DataLoader.LocalSettings.MarkDataComboIndex)

        Select Case n2Knd
            Case 2
                ' The second column shows the full range, for example nRowEnd 12345 gives
                ' "1～12,345", while column 1 holds the editable start and end.
                s8Ttl = "1～" + Format(SheetHelpers.DialogState.nRowEnd, "###,###,##0")
                Call SheetHelper.aXta_SetTxt(Me.DataSheet, 1, 4, SheetHelpers.DialogState.nRowStt.ToString, 1)
                Call SheetHelper.aXta_SetTxt(Me.DataSheet, 1, 5, SheetHelpers.DialogState.nRowEnd.ToString, 1)
                Call SheetHelper.aXta_SetTxt(Me.DataSheet, 2, 4, s8Ttl, 1)
                Call SheetHelper.aXta_SetTxt(Me.DataSheet, 2, 5, s8Ttl, 1)
            Case Else
                With Me.DataSheet
                    ' Import has no row range, so every row from the fourth onward is hidden, and
                    ' the sheet shrinks by 41 pixels and the form by 39.
                    For n4Row = 4 To .MaxRows
                        .Rows(n4Row - 1).Hidden = True
                    Next
                    n4RowHgh = 39
                    .Height -= (n4RowHgh + 2)
                    Me.Height -= n4RowHgh
                End With
        End Select

    End Sub

    ''' <summary>
    ''' フォームデータを設定する
    ''' </summary>
    Private Sub aDio_SetDat()

        DataLoader.LocalSettings.FileDio = SheetHelper.qXta_Get(Me.DataSheet, 1, 1, 1, False)
        DataLoader.LocalSettings.MarkFieldComboIndex = SheetHelper.GetComboIndex(Me.DataSheet, 1, 2)
        DataLoader.LocalSettings.MarkDataComboIndex = SheetHelper.GetComboIndex(Me.DataSheet, 1, 3)

        ' Entered tells the caller that the dialog was confirmed rather than cancelled.
        SheetHelpers.DialogState.Entered = True

        Select Case n2Knd
            Case 2  '値の再設定(実数に戻す)
                ' The range is read back as numbers from rows 4 and 5, which aDio_SetCon filled as
                ' text from these same fields.
                SheetHelpers.DialogState.nRowStt = SheetHelper.nXta_Get(Me.DataSheet, 1, 4)
                SheetHelpers.DialogState.nRowEnd = SheetHelper.nXta_Get(Me.DataSheet, 1, 5)
                AppUtilities.a_SwapInt(True, SheetHelpers.DialogState.nRowStt, SheetHelpers.DialogState.nRowEnd)
        End Select

    End Sub

End Class
