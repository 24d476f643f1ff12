''' <summary>
''' A form that shows the ElTabelle sheet Grid read-only and hands most Grid events to SheetHelper
''' routines. On load, it turns off the shared AppUtilities.EventsEnabled flag and hides Grid. While
''' hidden, aAah_Prp fills SheetHelper.CurrentSettings and sets up the sheet, then aXta_ColFil runs
''' with mode 1 before Grid is shown again. Grid_GotFocus sets b2Use, so disposal repeats
''' aXta_ColFil with mode 2 only if Grid was ever focused. A value change while the active column is
''' seventh (1-based) triggers aZzc_AahSum.
''' </summary>
Public Class SheetForm
    ''' <summary>
    ''' Starts False and is set only in Grid_GotFocus; it gates the disposal-time column call.
    ''' </summary>
    Dim b2Use As Boolean = False

    Private Sub SheetForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If b2Use Then
            SheetHelper.aXta_ColFil(Grid, 2, DataLoader.LocalSettings.ClipboardAahWidth)
        End If
    End Sub

    Private Sub SheetForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' While this is False, Grid_ValueChanged exits at once, so filling and formatting the grid
        ' here never triggers aZzc_AahSum.
        AppUtilities.EventsEnabled = False

        Grid.Visible = False
        Call aAah_Prp()
        SheetHelper.aXta_ColFil(Grid, 1, DataLoader.LocalSettings.ClipboardAahWidth)
        SheetHelpers.FormatHeaders("aah")
        SheetHelpers.aZzc_KeyCelMve(2)
        Grid.Visible = True

        AppUtilities.EventsEnabled = True
    End Sub

    Private Sub Grid_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles Grid.CellNotify
        Dim b2Rpt As Boolean = False

        Dim b2Err As Boolean = False
        Dim b2Rev As Boolean = False

        ' b2Rpt and b2Rev are new False locals, and this handler never reads them after the call.
        SheetHelper.OnCellNotify(Grid, e, 1, AppData.b1Chg, b2Rpt, b2Rev)

        Select Case e.Name
            Case GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValidationError
                ' Runs only for a ValidationError notification, after the general SheetHelper
                ' handling above.
                Call SheetHelpers.UpdateHistoryHeaderTotal(-1)
        End Select
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles Grid.ColumnWidthChanged
        SheetHelper.aXta_ColWid(Grid)
    End Sub

    Private Sub Grid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.GotFocus
        SheetHelper.OnGotFocus(Grid)
        b2Use = True
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        '2008.05.07 帳票印刷時の処理追加（0tsys_aah.vbより移動）
        Dim b2Rpt As Boolean = False
        Dim b2Rev As Boolean = False

        ' Passes 11, the same value aAah_Prp assigns to nOprMod.
        SheetHelper.aXta_KeyDwn(Grid, e, 11, b2Rpt, b2Rev)
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        Dim b2Flg As Boolean = False

        SheetHelper.aXta_KeyPrs(e, AppData.b1Chg)
    End Sub

    Private Sub Grid_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyUp
        SheetHelper.aXta_KeyUpp(Grid, e)
    End Sub

    Private Sub Grid_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles Grid.LeaveCell
        SheetHelper.aXta_LeaveCel(Grid)
    End Sub

    Private Sub Grid_ValueChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles Grid.ValueChanged
        If AppUtilities.EventsEnabled = False Then Exit Sub

        Dim o1Pos As GrapeCity.Win.ElTabelleSheet.Position = Grid.ActivePosition
        ' Uses the active cell rather than the event arguments; for example, an active Column of 6
        ' gives n2Col 7 and runs the sum.
        Dim n2Col As Integer = o1Pos.Column + 1

        If n2Col = 7 Then
            Call SheetHelpers.aZzc_AahSum()
        End If
    End Sub

    Private Sub aAah_Prp()
        Dim x2Pos As Integer = 0
        Dim o1Sht As GrapeCity.Win.ElTabelleSheet.Sheet = Grid

        ' Passes entries 1 to 3 of o1XtaClrA.
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        SheetHelper.CurrentSettings.nOprMod = 11    ' 更新モード(Update) ※黄土色

        '2008.05.05[モードを閲覧（View）にしても選択される]
        SheetHelper.CurrentSettings.CellEditEnabled = False    ' 閲覧モード
        '2008.05.05[列幅はユーザー変更可]----------------------
        SheetHelper.CurrentSettings.bResizeCol = True     ' 列幅変更可
        '------------------------------------------------------

        SheetHelper.CurrentSettings.nScrBar = 2      ' ｽｸﾛｰﾙﾊﾞｰ設定
        SheetHelper.CurrentSettings.BorderStyleIndex = 2      ' セル枠線
        SheetHelper.CurrentSettings.CellBackColorMode = -1  ' ｾﾙ背景色(-1)※クリア-1

        ' Caps the row count at the value held in o1Max.nAahRowS.
        SheetHelper.CurrentSettings.nRowS = SheetHelpers.o1Max.nAahRowS   'システムの上限

        ' Comes after every CurrentSettings assignment above, so all of them are set when this
        ' call runs.
        SheetHelper.InitializeSheet(Grid)    ' シート初期設定
        SheetHelper.FormatDateCells(Grid, 2, -1, True, False, False)

        '行塗り分け
        SheetHelper.aXta_RowClr(Grid, AppData.o1ClrEdt1, AppData.o1ClrEdt2)

        With o1Sht
            ' Protection together with Lock makes Columns(7) read-only, and its Gainsboro colour
            ' marks it as such.
            .Protect = True
            With .Columns(7)
                .BackColor = Color.Gainsboro
                .Lock = True
            End With
            .Dock = DockStyle.Fill
        End With
        o1Sht = Nothing
    End Sub
End Class
