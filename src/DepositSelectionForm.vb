''' <summary>
''' A form whose grid runs in virtual mode and reads each cell from the two-dimensional
''' AppData.q1AasA. Load sets up the sheet, column widths and headers, then turns virtual mode on.
''' Activated starts ConfigTimer, and its tick runs once: either quick find or barcode row search,
''' depending on a local setting. Most grid events are passed on to SheetHelper or SheetHelpers
''' routines. Enter and double-click both call ResolveCategory. The deposit list button clears a
''' change flag, runs command z161, and refreshes the grid if the flag is True afterwards.
''' </summary>
Public Class DepositSelectionForm

    ''' <summary>
    ''' Activatedイベント
    ''' </summary>
    Private Sub DepositSelectionForm_Activated(sender As Object, e As EventArgs) _
                    Handles MyBase.Activated
        '
        ' 初期処理
        '
        ConfigTimer.Enabled = True ' 設定タイマー有効
    End Sub
    ''' <summary>
    ''' Disposedイベント
    ''' </summary>
    Private Sub DepositSelectionForm_Disposed(sender As Object, e As EventArgs) _
                    Handles MyBase.Disposed
        '
        ' 終了処理
        '
        SheetHelper.aXta_ColFil(GridSheet, 2, DataLoader.o1ColA(SheetHelpers.Groups(SheetHelpers.o1App.nGrpNow).ClassNumber).AasClipboardWidth)
        '
    End Sub
    ''' <summary>
    ''' Loadイベント
    ''' </summary>
    Private Sub DepositSelectionForm_Load(sender As Object, e As EventArgs) _
                    Handles MyBase.Load
        ' 共通初期処理
        '
        SetProperties()
        '
        SheetHelper.aXta_ColFil(GridSheet, 1, DataLoader.o1ColA(SheetHelpers.Groups(SheetHelpers.o1App.nGrpNow).ClassNumber).AasClipboardWidth)
        SheetHelpers.FormatHeaders("aas")
        SheetHelpers.aZzc_AasFixCol(GridSheet)
        ' カスタマイズ
        Select Case AppData.q1Cst
            ' Only this value of AppData.q1Cst makes the two deposit buttons visible here; any
            ' other value leaves their visibility as it was.
            Case "サンプル商事-1代理店"
                DepositListButton.Visible = True
                DepositInfoButton.Visible = True
        End Select
        ' Virtual mode is switched on after columns and headers are set up; from here on, cell
        ' contents come through GridSheet_CellValueNeeded.
        GridSheet.VirtualMode = True
    End Sub
    ''' <summary>
    ''' グループ変更
    ''' </summary>
    Private Sub GroupButton_Click(sender As Object, e As EventArgs) _
                    Handles GroupButton.Click
        SheetHelpers.aZzc_SelGrp()
        ' Focus goes back to the grid after the group selection, so keyboard work continues there.
        GridSheet.Focus()
    End Sub

    ''' <summary>
    ''' 「入金一覧」画面
    ''' </summary>
    Private Sub DepositListButton_Click(sender As Object, e As EventArgs) _
                    Handles DepositListButton.Click
        ' Unlike the info button, this path checks for changed data afterwards and may refresh the
        ' grid.
        OpenDepositList()
    End Sub

    ''' <summary>
    ''' 「入金情報」画面
    ''' </summary>
    Private Sub DepositInfoButton_Click(sender As Object, e As EventArgs) _
                    Handles DepositInfoButton.Click
        ' Command z163 is launched with an empty argument, and no change check or refresh follows.
        DialogLauncher.RunCommand("z163", "") ' 画面起動
    End Sub
    ''' <summary>
    ''' 設定タイマーイベント
    ''' </summary>
    Private Sub ConfigTimer_Tick(sender As Object, e As EventArgs) _
                    Handles ConfigTimer.Tick
        ' The timer is disabled first so its work runs once per activation; the Activated handler
        ' turns it on again each time the form is activated.
        ConfigTimer.Enabled = False
        ' Index 1 runs quick find and index 2 runs barcode row search, each only when its feature
        ' flag is on; any other index does nothing.
        Select Case DataLoader.LocalSettings.IpfBcfComboIndex
            Case 1
                If SheetHelpers.Features.ImportFind Then
                    SheetHelpers.QuickFind(True)
                End If
            Case 2
                If SheetHelpers.Features.BarcodeGenerate Then
                    SheetHelpers.SearchBarcodeRow()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' CellClickイベント
    ''' </summary>
    Private Sub GridSheet_CellClick(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) _
                    Handles GridSheet.CellClick

        SheetHelpers.aZzc_NavDsp()
    End Sub
    ''' <summary>
    ''' CellDoubleClickイベント
    ''' </summary>
    Private Sub GridSheet_CellDoubleClick(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) _
                    Handles GridSheet.CellDoubleClick
        '
        DialogLauncher.MainWindow.ResolveCategory("")
    End Sub
    ''' <summary>
    ''' CellNotifyイベント
    ''' </summary>
    Private Sub GridSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
                    Handles GridSheet.CellNotify
        ' The three flags start False and go to OnCellNotify; nothing here reads them afterwards.
        Dim lbFlg1 As Boolean = False
        Dim lbFlg2 As Boolean = False
        Dim lbFlg3 As Boolean = False
        '
        SheetHelper.OnCellNotify(GridSheet, e, 1, lbFlg1, lbFlg2, lbFlg3)
    End Sub
    ''' <summary>
    ''' Clickイベント
    ''' </summary>
    Private Sub GridSheet_Click(sender As Object, e As EventArgs) _
                    Handles GridSheet.Click
        '
        SheetHelpers.aZzc_NavDsp()
    End Sub
    ''' <summary>
    ''' CellValueNeededイベント
    ''' </summary>
    Private Sub GridSheet_CellValueNeeded(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellValueEventArgs) _
                    Handles GridSheet.CellValueNeeded
        ' Any exception during the lookup is swallowed, so that cell simply gets no value instead
        ' of breaking the grid's painting.
        Try
            Dim loPt1 As GrapeCity.Win.ElTabelleSheet.Position
            '
            loPt1 = e.Position
            ' Grid positions are zero-based but q1AasA is read one-based with the column index
            ' first: grid row 0, column 2 reads q1AasA(3, 1).
            e.Value = AppData.q1AasA(loPt1.Column + 1, loPt1.Row + 1)
            '
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' ColumnWidthChangedイベント
    ''' </summary>
    Private Sub GridSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
                    Handles GridSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(GridSheet)
    End Sub
    ''' <summary>
    ''' GotFocusイベント
    ''' </summary>
    Private Sub GridSheet_GotFocus(sender As Object, e As EventArgs) _
                    Handles GridSheet.GotFocus
        '
        SheetHelper.OnGotFocus(GridSheet)
    End Sub
    ''' <summary>
    ''' KeyDownイベント
    ''' </summary>
    Private Sub GridSheet_KeyDown(sender As Object, e As KeyEventArgs) _
                    Handles GridSheet.KeyDown
        '
        Dim lbEnb As Boolean
        Dim lbVis As Boolean
        '
        If e.KeyCode = Keys.Enter Then
            ' Enter acts like a double-click, calling ResolveCategory with an empty string, and
            ' skips aXta_KeyDwn entirely.
            DialogLauncher.MainWindow.ResolveCategory("")
        Else
            ' lbEnb and lbVis start False and are not read after this call.
            SheetHelper.aXta_KeyDwn(GridSheet, e, 20, lbEnb, lbVis)
        End If
        '
    End Sub

    ''' <summary>
    ''' KeyPressイベント
    ''' </summary>
    Private Sub GridSheet_KeyPress(sender As Object, e As KeyPressEventArgs) _
                    Handles GridSheet.KeyPress
        Dim lbEnb As Boolean
        '
        SheetHelper.aXta_KeyPrs(e, lbEnb)
    End Sub
    ''' <summary>
    ''' KeyUpイベント
    ''' </summary>
    Private Sub GridSheet_KeyUp(sender As Object, e As KeyEventArgs) _
                    Handles GridSheet.KeyUp
        '
        SheetHelper.aXta_KeyUpp(GridSheet, e)
        ' After a key is released the navigation display is refreshed, as after a click, so it
        ' follows keyboard moves.
        SheetHelpers.aZzc_NavDsp()
    End Sub
    ''' <summary>
    ''' LeaveCellイベント
    ''' </summary>
    Private Sub GridSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
                    Handles GridSheet.LeaveCell
        '
        SheetHelper.aXta_LeaveCel(GridSheet)
    End Sub
    ''' <summary>
    ''' プロパティを設定する
    ''' </summary>
    Private Sub SetProperties()
        ' 変数
        Dim lnI1 As Integer = 0
        '
        '１．プロパティを設定する
        BottomPanel.Height = ProgressBar.Height
        '画面のフォントの色グレーを取得
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        ' These CurrentSettings values are all assigned before InitializeSheet(GridSheet) runs
        ' below.
        SheetHelper.CurrentSettings.nOprMod = 21
        SheetHelper.CurrentSettings.CellEditEnabled = False 'TRUEの場合、ダブルクリックで入力開始できる
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 5
        SheetHelper.CurrentSettings.BorderStyleIndex = 2
        SheetHelper.InitializeSheet(GridSheet)
        '
        For lnI1 = 39 To 50 'セル３９～を作業用として初期表示する
            ' The loop covers columns 39 through 50 inclusive, twelve in all, each formatted with
            ' -1 and three False flags.
            SheetHelper.FormatDateCells(GridSheet, lnI1, -1, False, False, False)
        Next lnI1

        '画面の１行目にセットする
        SheetHelper.aXta_RowClr(GridSheet, AppData.o1ClrSel1, AppData.o1ClrSel2)
        '
        With GridSheet
            .Dock = DockStyle.Fill
            '開発用
            If AppUtilities.b_Dev() Then
                ' Only in a development environment are columns 84 and 85 unhidden; otherwise they
                ' keep whatever hidden state they already have.
                .Columns(84).Hidden = False
                .Columns(85).Hidden = False
            End If
        End With
        '
        With ProgressBar
            ' The bar is reset to zero and redrawn at once, not at the next paint.
            .Value = 0
            .Refresh()
        End With
        '
        AppUtilities.ShowToolTip(GroupButton, "グループを変更します", 500, 5000)
        '
    End Sub
    ''' <summary>
    ''' 「入金一覧」画面を起動する
    ''' </summary>
    Private Sub OpenDepositList()
        ' 入金データに対して更新ありのフラグ
        SheetHelpers.Z16State.Changed = False
        ' 「入金一覧」画面を起動する
        DialogLauncher.RunCommand("z161", "")
        '
        ' 再表示処理
        If SheetHelpers.Z16State.Changed = True Then
            ' The message and title are set on AppUtilities first, then passed to n_MsgBox.
            AppUtilities.q0Msg = "「入金一覧」でデータが変更されましたので、「一覧選択」画面の表示を更新します。"
            AppUtilities.q0Ttl = "■ 表示更新 ■"
            ' The box's return value is stored in DummyCount and not used; the refresh below runs
            ' whatever the user answers.
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, _
                AppUtilities.q0Msg, _
                AppUtilities.q0Ttl, _
                10, _
                True)
            ' データの再表示
            SheetHelpers.aZzc_Rfl(False)
            '
            'フォーカス設定
            Try
                ' A failure to focus is ignored, since the data refresh above has already
                ' finished.
                GridSheet.Focus()
            Catch ex As Exception
            End Try
            '
        End If
        '
    End Sub

End Class
