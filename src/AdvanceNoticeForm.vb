' Shows the customers returned by the "skd" data operation in a sheet with cell editing off, using
' the column layout of ListWindow's grid. Load styles the form and sheet, sets the footer label
' and sizes the window while the form and sheet are hidden. Shown fetches the rows and fills the
' sheet, storing the outcome in b2Suc and n2RowS. A one-shot LoadTimer tick then reads those two
' fields: it closes the form with an error or no-data message, or it reveals the sheet. The tick
' depends on Shown having run first, since it only reads the fields that Shown sets.
Option Strict Off
Option Explicit On


Public Class AdvanceNoticeForm

    Const z2FrmTtl As String = "事前お知らせ"
    Const z2FrmMinHei As Integer = 600
    Const z2FrmMinWid As Integer = 650

    ''' <summary>
    ''' Set by aSkd_SetCon from RunDataOperation and read by LoadTimer_Tick. If the operation fails,
    ''' n2RowS is not used.
    ''' </summary>
    Dim b2Suc As Boolean = False
    Dim n2RowS As Integer = 0

    Private Sub AdvanceNoticeForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The sheet stays hidden until LoadTimer_Tick has confirmed that there are rows to show.
        CustomerSheet.Visible = False
        a_FrmHid(Me)

        Call aSkd_Prp()

    End Sub

    Private Sub AdvanceNoticeForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Call aSkd_SetCon()
        ' Filling happens in Shown, and the result is only reported once the timer ticks.
        LoadTimer.Enabled = True

    End Sub

    Private Sub LoadTimer_Tick(sender As System.Object, e As System.EventArgs) Handles LoadTimer.Tick

        ' Disabled first so the tick runs just once per Shown.
        LoadTimer.Enabled = False

        aZzc_Msg(False, "しばらくお待ちください…")

        If b2Suc Then
            Select Case (n2RowS)
                Case 0

                    q0Msg = "事前お知らせに該当するデータはありませんでした。"
                    q0Ttl = "■ 事前お知らせデータなし ■"
                    ' The return value goes into DummyCount and is not used. The form closes
                    ' either way.
                    DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                    Me.Close()

                Case Else

                    With CustomerSheet
                        .Visible = True
                        .Focus()
                    End With

                    a_FrmCtr(Me, False)

            End Select

        Else

            q0Msg = "エラーが発生して、事前お知らせデータを取得できませんでした。"
            q0Ttl = "■ 取得エラー ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            Me.Close()

        End If

    End Sub

    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click

        Me.Close()

    End Sub

    Private Sub HelpButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpButton.Click

        ShowHelpTopic(Me, "skd1")

    End Sub

    Private Sub CustomerSheet_CellNotify(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CustomerSheet.CellNotify

        Dim b2Dmy1 As Boolean = False
        Dim b2Dmy2 As Boolean = False
        Dim b2Dmy3 As Boolean = False

        ' The three flags are filled by the call but then discarded.
        Call SheetHelper.OnCellNotify(CustomerSheet, e, 1, b2Dmy1, b2Dmy2, b2Dmy3)

    End Sub

    Private Sub CustomerSheet_ColumnWidthChanged(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CustomerSheet.ColumnWidthChanged

        Call aXta_ColWid(CustomerSheet)

    End Sub

    Private Sub CustomerSheet_GotFocus(sender As System.Object, e As System.EventArgs) Handles CustomerSheet.GotFocus

        Call SheetHelper.OnGotFocus(CustomerSheet)

    End Sub

    Private Sub CustomerSheet_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerSheet.KeyDown

        Dim b2Dmy1 As Boolean = False
        Dim b2Dmy2 As Boolean = False

        Call aXta_KeyDwn(CustomerSheet, e, 12, b2Dmy1, b2Dmy2)

        ' When aXta_KeyDwn sets the second flag, the key acts as the Close button.
        If b2Dmy2 Then

            BtnClo1.PerformClick()

        End If

    End Sub

    Private Sub CustomerSheet_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CustomerSheet.KeyPress

        Dim b2Dmy As Boolean = False

        Call aXta_KeyPrs(e, b2Dmy)

    End Sub

    Private Sub CustomerSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles CustomerSheet.KeyUp

        Call aXta_KeyUpp(CustomerSheet, e)

    End Sub

    Private Sub CustomerSheet_LeaveCell(sender As System.Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CustomerSheet.LeaveCell

        Call aXta_LeaveCel(CustomerSheet)

    End Sub

    Private Sub aSkd_Prp()

        Dim n2Ctr As Integer = 0
        Dim n2Hei As Integer = 0
        Dim n2Wid As Integer = 0
        Dim q2Tmp As String = ""

        ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))

        With CurrentSettings

            .nOprMod = 12
            .CellEditEnabled = False
            .bResizeCol = True
            .nScrBar = 5
            .BorderStyleIndex = 2

        End With

        InitializeSheet(CustomerSheet)

        ' Each of columns 39 through 50 is passed to FormatDateCells with the same options.
        For n2Ctr = 39 To 50

            FormatDateCells(CustomerSheet, n2Ctr, -1, False, False, False)

        Next n2Ctr

        aZzc_HedFmtAasNum(CustomerSheet, HeaderState.bNumZero, False)

        With HeaderState

            ' Column 80 takes its number formatting from HeaderState, using entry 8 of the comma
            ' and digit-count settings.
            aXta_FmtNum(CustomerSheet, 80, -1, .bNumZero, .AahCommaEnabled(8), n1KtaNum, .AahKetaCounts(8), j1KtaNum * -1, j1KtaNum, False, True, False, 1)

        End With

        aZzc_AasFixCol(CustomerSheet)

        With CustomerSheet

            .Dock = DockStyle.Fill

        End With

        ' Builds the label text. For example, with group index 2 and nSkdDayS = 3, the result is
        ' "すべてのグループ／当日～3日前". With nSkdDayS = 0, the day part is just "当日".
        Select Case (LocalSettings.ScheduleGroupComboIndex)

            Case 2

                q2Tmp = "すべてのグループ"

            Case Else

                q2Tmp = "現在のグループ"

        End Select

        Select Case (LocalSettings.nSkdDayS)

            Case Is = 0

                q2Tmp &= "／当日"

            Case Else

                q2Tmp &= "／当日～" & LocalSettings.nSkdDayS.ToString & "日前"

        End Select

        BottomLabel.Text = "事前お知らせに合致（" & q2Tmp & "）する顧客を表示しています。"

        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' a_ScreenSiz fills n2Wid and n2Hei, and the form is set to 95% of each. For example,
        ' 1920×1080 gives 1824×1026. The minimum size of 650×600 still applies.
        a_ScreenSiz(1, n2Wid, n2Hei)

        With Me

            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
            .Width = CInt(n2Wid * 0.95)
            .Height = CInt(n2Hei * 0.95)

        End With

    End Sub

    Private Sub aSkd_SetCon()

        ' -----------------------------------------------------------------------
        ' 機　能　事前お知らせに該当する顧客を表示する
        ' -----------------------------------------------------------------------

        Dim n2Ctr As Integer = 0
        Dim n2Col As Integer = 0

        Dim s_FakClrHdt As Color = Color.Orange
        Dim s_FakClrCel As Color = Color.Khaki

        Dim b_HedHid As Boolean() = Nothing
        Dim n_HedWid As Integer() = Nothing
        Dim q_HedTtl As String() = Nothing

        Dim q_UsrCon As New System.Text.StringBuilder

        ' Slots 0, 1 and 87 stay unused. Slot n2Ctr maps to sheet column n2Ctr - 1, so sheet
        ' columns 1 to 85 are copied from ListWindow.XtaAas1.
        ReDim b_HedHid(87)
        ReDim n_HedWid(87)
        ReDim q_HedTtl(87)

        ' n2Col is one-based, and the highlighted sheet column is n2Col − 1. For example, combo
        ' index 2 gives n2Col 40, which is sheet column 39.
        n2Col = 38 + LocalSettings.HedScheduleComboIndex

        ' n2RowS is passed in and its value after the call is used as the row count. The result is
        ' kept in the fields so that LoadTimer_Tick can report it.
        b2Suc = RunDataOperation("skd", 0, n2RowS)

        ' Exits on failure or when there are no rows. In both cases the sheet is left untouched,
        ' and the timer tick shows the matching message.
        If Not b2Suc Then

            Exit Sub

        End If

        If n2RowS = 0 Then

            ' 該当なし

            Exit Sub

        End If

        ' Reads the hidden flag, width and caption of each copied column first, so that
        ' CustomerSheet can then mirror ListWindow's layout.
        With ListWindow.GridSheet

            ' ヘッダーエリア

            For n2Ctr = 2 To 86

                b_HedHid(n2Ctr) = .Columns(n2Ctr - 1).Hidden
                n_HedWid(n2Ctr) = .Columns(n2Ctr - 1).Width
                q_HedTtl(n2Ctr) = .ColumnHeaders(n2Ctr - 1).Caption

            Next n2Ctr

        End With

        With CustomerSheet

            .Redraw = False

            ' ヘッダーエリア

            For n2Ctr = 2 To 86

                .Columns(n2Ctr - 1).Hidden = b_HedHid(n2Ctr)
                .Columns(n2Ctr - 1).Width = n_HedWid(n2Ctr)
                .ColumnHeaders(n2Ctr - 1).Caption = q_HedTtl(n2Ctr)

            Next n2Ctr

            ' 初期幅

            .Columns(0).Width = 150

            ' 行数の設定

            .MaxRows = n2RowS

            For n2Ctr = 1 To n2RowS

                ' LinkStringArray is read from index 1 to n2RowS. Each row is followed by CRLF,
                ' including the last one, so the block is passed in a single call.
                q_UsrCon.Append(LinkStringArray(n2Ctr) & vbCrLf)

            Next n2Ctr

            Call aXta_SetClpSpd(CustomerSheet, q_UsrCon.ToString(), False)

            For n2Ctr = 1 To n2RowS

                ' Position takes (column, row), both zero-based. Data row n2Ctr is sheet row n2Ctr
                ' − 1.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(n2Col - 1, n2Ctr - 1)

                ' A LinkIntArray value of exactly 1 makes the cell orange. Any other value,
                ' including 0, makes it khaki.
                If LinkIntArray(n2Ctr) = 1 Then

                    .CellBackColor = s_FakClrHdt

                Else

                    .CellBackColor = s_FakClrCel

                End If

            Next

            ' Any exception from SetBorder is ignored, so execution still reaches the line that
            ' turns Redraw back on.
            Try

                ' The range covers the highlighted column from the first row to the last row,
                ' n2RowS − 1.
                .SetBorder(New GrapeCity.Win.ElTabelleSheet.Range(n2Col - 1, 0, n2Col - 1, n2RowS - 1), New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.DarkGray, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.DashDot), GrapeCity.Win.ElTabelleSheet.Borders.ControlOuter)

            Catch ex As Exception

            End Try

            .Redraw = True

        End With

    End Sub

End Class
