' Lets the user edit, in a grid, the rows of the shared table AppData.q1AasA whose first field
' equals the key in SheetHelpers.Screens(2).Result, limited to the matches numbered
' ChangeRange.nRowStt through nRowEnd. Load builds and formats the empty sheet with aScc_Prp, and
' Shown fills it with aScc_SetCon, copying the column layout from the list window's GridSheet.
' Saving runs aScc_SetDat to write the sheet back into the same table slots before
' DataLoader.SaveData. The b2Chg flag is raised by edits and master lookups and cleared by a
' successful save, and closing consults it to offer a save.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Public Class ConditionListForm

    Private Const z2FrmTtl As String = "条件抽出一覧変更"           'フォームタイトル

    ''' <summary>
    ''' Set through keyboard and cell notifications and by a confirmed master selection; FormClosing
    ''' passes it to n_UnloadCnf to decide whether to ask about saving.
    ''' </summary>
    Private b2Chg As Boolean = False            'シートの内容変更があったか（True:あり False:なし）

    Private Sub ConditionListForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A return of -1 means save first and keep the form open if saving fails; 0 cancels the
        ' close; any other value lets the form close without saving.
        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
            Case -1
                If bScc_Sve() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Case 0
                e.Cancel = True
                Exit Sub
        End Select

        b2Chg = False
    End Sub

    Private Sub ConditionListForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Kept hidden until Shown has loaded the data and placed the active cell.
        DataSheet.Visible = False

        AppUtilities.a_FrmHid(Me)
        aScc_Prp()
    End Sub

    Private Sub ConditionListForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Runs after Load's aScc_Prp, which has already created and formatted the sheet that
        ' aScc_SetCon fills.
        aScc_SetCon()

        With DataSheet
            SheetHelper.MoveActive(DataSheet, 3, 1)
            .Visible = True
            .Focus()
        End With

        AppUtilities.a_FrmCtr(Me, False)
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    Private Sub BtnClo1_Click(sender As Object, e As EventArgs) Handles BtnClo1.Click
        Close()
    End Sub

    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        SheetHelpers.ShowHelpTopic(Me, "scc1")
    End Sub

    Private Sub BtnSve1_Click(sender As Object, e As EventArgs) Handles BtnSve1.Click
        AppUtilities.DummyFlag = bScc_Sve()
    End Sub

    Private Sub DataSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim b2Chg_Dmy As Boolean = False
        Dim b2EndEdt_Dmy As Boolean = False
        Dim bDbl_Dmy As Boolean = False
        ' bDbl_Dmy starts False, so only the helper can turn it True; when it does, the notified
        ' cell gets a master lookup.
        SheetHelper.OnCellNotify(DataSheet, e, 2, b2Chg, b2Chg_Dmy, bDbl_Dmy)

        If bDbl_Dmy Then
            'マスタ検索
            aScc_MasCll(e)
        End If
    End Sub

    Private Sub DataSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(DataSheet)
    End Sub

    Private Sub DataSheet_GotFocus(sender As Object, e As EventArgs) Handles DataSheet.GotFocus
        SheetHelper.OnGotFocus(DataSheet)
    End Sub

    Private Sub DataSheet_KeyDown(sender As Object, e As KeyEventArgs) Handles DataSheet.KeyDown
        Dim b2Chg_Dmy As Boolean = False
        Dim bEndEdt_Dmy As Boolean = False
        ' 11 matches the nOprMod value set in aScc_Prp.
        SheetHelper.aXta_KeyDwn(DataSheet, e, 11, b2Chg_Dmy, bEndEdt_Dmy)
    End Sub

    Private Sub DataSheet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim bEndEdt_Dmy As Boolean = False

        SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    Private Sub DataSheet_KeyUp(sender As Object, e As KeyEventArgs) Handles DataSheet.KeyUp
        SheetHelper.aXta_KeyUpp(DataSheet, e)
    End Sub

    Private Sub DataSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles DataSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(DataSheet)
    End Sub

    Private Sub aScc_MasCll(e As CellNotifyEventArgs)
        Dim nXX As Integer = 0
        Dim nYY As Integer = 0

        With e.Position
            ' The event position is zero-based while the helpers here take one-based column and
            ' row, so cell (4, 0) becomes nXX 5, nYY 1.
            nXX = .Column + 1
            nYY = .Row + 1
        End With

        SheetHelper.aXta_DoEvents(DataSheet)

        ' MasterPrice is set to 1 before each lookup call.
        DataLoader.MasterData.MasterPrice = 1

        SheetHelpers.aZzc_Mas("scc", nXX, nYY, SheetHelper.qXta_Get(DataSheet, nXX, nYY, 1, False))

        ' Only a confirmed selection is written into the cell and marks the sheet as changed;
        ' otherwise the cell and b2Chg stay as they were.
        If DataLoader.MasterData.MasterEntry Then
            SheetHelper.aXta_SetTxt(DataSheet, nXX, nYY, DataLoader.MasterData.MasterSelection, 1)
            b2Chg = True
        End If
    End Sub

    Private Sub aScc_Prp()

        Dim nX As Integer = 0
        Dim nW1 As Integer = 0
        Dim nW2 As Integer = 0
        Dim nRowMax As Integer = 0

        SheetHelpers.ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        SheetHelper.CurrentSettings.nOprMod = 11

        SheetHelper.CurrentSettings.CellEditEnabled = False

        SheetHelper.CurrentSettings.bResizeCol = True

        SheetHelper.CurrentSettings.nScrBar = 5

        SheetHelper.CurrentSettings.BorderStyleIndex = 2

        ' Row count of the editable range; for nRowStt 3 and nRowEnd 5 the sheet gets 3 rows.
        SheetHelper.CurrentSettings.nRowS = (SheetHelpers.ChangeRange.nRowEnd - SheetHelpers.ChangeRange.nRowStt) + 1

        SheetHelper.CurrentSettings.CellBackColorMode = -1

        SheetHelper.InitializeSheet(DataSheet)

        With DataSheet
            ' nRowMax is a running index: the first loop formats indices 3 to 38 as text, with IME
            ' flags from HeaderState.ImeEnabled, and the second formats 39 to 50 as dates.
            nRowMax = 2
            nX = 1

            For nX = 1 To 36
                nRowMax += 1
                SheetHelper.aXta_FmtTxt(DataSheet, nRowMax, -1, SheetHelpers.HeaderState.ImeEnabled(nX), 60, False)
            Next

            For nX = 1 To 12
                nRowMax += 1
                SheetHelper.FormatDateCells(DataSheet, nRowMax, -1, True, False, False)
            Next

            SheetHelper.aXta_RowClr(DataSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)

            SheetHelpers.aZzc_AasFixCol(DataSheet)

            With .Columns(0)
                .Hidden = True
            End With

            ' nRowMax is reused here; indices 75 to 86 hide zero-based columns 74 to 85, the ones
            ' whose layout aScc_SetCon does not copy.
            For nRowMax = 75 To 86
                .Columns(nRowMax - 1).Hidden = True
            Next

            .Dock = DockStyle.Fill
        End With

        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = "一覧表形式で、条件抽出した「基本入力」顧客データを変更できます。"

        AppUtilities.a_ScreenSiz(1, nW1, nW2)
        With Me
            .MinimumSize = New Size(910, 600)
            ' The window takes 95% of each size from a_ScreenSiz, so a width of 1920 gives 1824,
            ' while MinimumSize keeps it at least 910 by 600.
            .Width = CInt(nW1 * 0.95)
            .Height = CInt(nW2 * 0.95)
        End With
    End Sub

    Private Sub aScc_SetCon()
        Dim bColHidA(75) As Boolean
        Dim nColWidA(75) As Integer
        Dim qColCttA(75) As String

        Dim nX As Integer = 0
        Dim nY As Integer = 0
        Dim nXta As Integer = 0
        Dim nRow As Integer = 0

        Dim qSvrNo_Key As String = SheetHelpers.Screens(2).Result

        ' First index is the one-based field number (3 to 86 are used), second the position within
        ' the range, from 1 to the range row count.
        Dim qCttA(87, (SheetHelpers.ChangeRange.nRowEnd - SheetHelpers.ChangeRange.nRowStt + 1) + 1) As String

        Dim n0XtaSvr As Integer = DialogLauncher.ListWindow.GridSheet.MaxRows

        'キー SvrNo の Row を抽出する

        For nY = 1 To n0XtaSvr

            '抽出条件. キー SvrNo の Row を抽出する

            If AppData.q1AasA(1, nY) = qSvrNo_Key Then
                ' nRow counts every matching row in table order, and only matches numbered nRowStt
                ' to nRowEnd are kept; with range 3 to 5, the 3rd, 4th and 5th matches go to
                ' positions 1, 2 and 3.
                nRow += 1

                If nRow >= SheetHelpers.ChangeRange.nRowStt AndAlso nRow <= SheetHelpers.ChangeRange.nRowEnd Then
                    nXta += 1

                    For nX = 3 To 86
                        qCttA(nX, nXta) = AppData.q1AasA(nX, nY)  'ジャンプに設定する Xta の内容をセットします
                    Next
                End If
            End If

        Next

        'Xtaの列幅・列非表示などを設定します

        With DialogLauncher.ListWindow.GridSheet
            ' Fields 3 to 74 take hidden state, width and caption from the same zero-based column
            ' (nX - 1) of the list window, so both grids show the same layout.
            For nX = 3 To 74
                bColHidA(nX) = .Columns(nX - 1).Hidden
                nColWidA(nX) = .Columns(nX - 1).Width
                qColCttA(nX) = .ColumnHeaders(nX - 1).Caption
            Next
        End With

        With DataSheet
            For nX = 3 To 74
                .Columns(nX - 1).Hidden = bColHidA(nX)
                .Columns(nX - 1).Width = nColWidA(nX)
                .ColumnHeaders(nX - 1).Caption = qColCttA(nX)
            Next
        End With

        'データセット

        nRow = 0

        ' Every range position is written, field nX going to zero-based column nX - 1 and position
        ' nY to row nY - 1; positions that no matching row filled write unset entries.
        For nY = 1 To SheetHelpers.ChangeRange.nRowEnd - SheetHelpers.ChangeRange.nRowStt + 1
            nRow += 1

            For nX = 3 To 86
                DataSheet.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nX - 1, nRow - 1)
                DataSheet.CellText = qCttA(nX, nY)
            Next
        Next

        'Xtaの数字フォーマットを設定します

        SheetHelpers.aZzc_HedFmtAasNum(DataSheet, SheetHelpers.HeaderState.bNumZero, True)

    End Sub

    Private Sub aScc_SetDat()          'データセット
        Dim nX As Integer = 0
        Dim nY As Integer = 0
        Dim nXta As Integer = 0
        Dim nRow As Integer = 0

        Dim qSvrNo_Key As String = SheetHelpers.Screens(2).Result

        Dim qNow As String = AppUtilities.FormatDate(-1, False, 11)

        ReDim AppUtilities.LinkIntArray((SheetHelpers.ChangeRange.nRowEnd - SheetHelpers.ChangeRange.nRowStt + 1) + 1)

        With DataSheet
            ' Walks the table with the same key test and range counting as aScc_SetCon, so sheet
            ' row nXta maps back to the table row it was filled from, as long as the table and
            ' range have not changed in between.
            For nY = 1 To DialogLauncher.ListWindow.GridSheet.MaxRows

                '抽出条件. キー SvrNo の Row を抽出する

                If AppData.q1AasA(1, nY) = qSvrNo_Key Then
                    nRow += 1

                    If nRow >= SheetHelpers.ChangeRange.nRowStt AndAlso nRow <= SheetHelpers.ChangeRange.nRowEnd Then
                        nXta += 1

                        ' Records which table row each sheet row came from.
                        AppUtilities.LinkIntArray(nXta) = nY

                        For nX = 3 To 86
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nX - 1, nXta - 1)
                            AppData.q1AasA(nX, nY) = .CellText  'ジャンプに設定する Xta の内容をセットします
                        Next

                        ' Written after the copy loop, so field 83 holds the save timestamp
                        ' instead of the sheet's text.
                        AppData.q1AasA(83, nY) = qNow
                    End If
                End If

            Next
        End With
    End Sub

    Private Function bScc_Sve() As Boolean
        bScc_Sve = False

        ' Sheet content is copied into the table before DataLoader.SaveData runs.
        aScc_SetDat()

        If DataLoader.SaveData("scc", "", "") = False Then
            ' On failure the function returns False with b2Chg still set, so FormClosing keeps the
            ' form open.
            Exit Function
        End If

        ' Set only after a successful save.
        SheetHelpers.ChangeRange.Entered = True

        b2Chg = False

        ' The confirmation message is shown only when DiaFinishChecked is set.
        If DataLoader.LocalSettings.DiaFinishChecked Then
            AppUtilities.q0Msg = "保存しました。"
            AppUtilities.q0Ttl = "■ 条件抽出一覧変更ファイル保存 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

        bScc_Sve = True
    End Function

End Class
