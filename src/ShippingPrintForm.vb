' Lets the user choose one of twenty print kinds, a row range, a copy count and options before a
' print, preview, PDF or label run, then stores the choice in shared settings and closes. Load
' hides both sheets, styles them through aPra_Prp and sets PDF visibility in aPra_Edi. Shown fills
' them through aPra_SetCon and only then reveals them. Every run button goes through aPra_Nxt with
' a flow code, which copies KindSheet's active row and XtaNum1's entries into
' PrintPreviewHelper.Settings, DataLoader.LocalSettings and b1PrnPrt. The form produces no output
' itself; it only leaves those values set when it closes.
Option Strict On
Option Explicit On

Public Class ShippingPrintForm
    '
    ' Content:  印刷前
    '

    Const z2FrmTtl As String = "印刷前"

    ''' <summary>
    ''' Both sheets stay hidden until Shown has filled them, so the user never sees them styled but
    ''' empty.
    ''' </summary>
    Private Sub ShippingPrintForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        KindSheet.Visible = False
        XtaNum1.Visible = False
        Call AppUtilities.a_FrmHid(Me)
        ' aPra_Prp must run before aPra_SetCon, because the sheets have to be initialized and
        ' formatted before values are written into them.
        Call aPra_Prp()
        Call aPra_Edi()
    End Sub
    Private Sub ShippingPrintForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The values go in first and the sheets are made visible afterwards; KindSheet takes
        ' focus, so the arrow keys move the print-kind selection at once.
        Call aPra_SetCon()
        XtaNum1.Visible = True
        With KindSheet
            .Visible = True
            .Focus()
        End With
        Call AppUtilities.a_FrmCtr(Me, False)
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click
        ' Closing here skips aPra_Nxt, so PrintKind, FlowKind, the range settings and the print
        ' options keep whatever they held before the form opened.
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        Call SheetHelpers.ShowHelpTopic(Me, "pra1")
    End Sub

    ''' <summary>
    ''' Flow codes are 13 for PDF, 11 for print and 12 for preview; aPra_SetCon checks the same
    ''' codes the next time the form opens, to pick which flow label stays visible.
    ''' </summary>
    Private Sub PdfButton_Click(sender As Object, e As EventArgs) Handles PdfButton.Click
        Call aPra_Nxt(13)
    End Sub
    Private Sub BtnPrt1_Click(sender As Object, e As EventArgs) Handles BtnPrt1.Click
        Call aPra_Nxt(11)
    End Sub
    Private Sub PreviewButton_Click(sender As Object, e As EventArgs) Handles PreviewButton.Click
        Call aPra_Nxt(12)
    End Sub

    ''' <summary>
    ''' The three Boolean locals start False on every event and are not read after the call, so
    ''' whatever the helper does with them is dropped; XtaNum1 is wired through the same helpers.
    ''' </summary>
    Private Sub KindSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
        Handles KindSheet.CellNotify
        Dim bKst As Boolean = False
        Dim bKen As Boolean = False
        Dim bKds As Boolean = False
        Call SheetHelper.OnCellNotify(KindSheet, e, 1, bKst, bKen, bKds)
    End Sub
    Private Sub KindSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
        Handles KindSheet.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(KindSheet)
    End Sub
    Private Sub KindSheet_GotFocus(sender As Object, e As EventArgs) _
        Handles KindSheet.GotFocus
        Call SheetHelper.OnGotFocus(KindSheet)
    End Sub
    Private Sub KindSheet_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles KindSheet.KeyDown
        Dim bShp As Boolean = False
        Dim bAlt As Boolean = False
        ' KindSheet passes 20 here while XtaNum1 passes 11; the other key handlers are identical
        ' for both sheets.
        Call SheetHelper.aXta_KeyDwn(KindSheet, e, 20, bShp, bAlt)
    End Sub
    Private Sub KindSheet_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles KindSheet.KeyPress
        Dim bJmp As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bJmp)
    End Sub
    Private Sub KindSheet_KeyUp(sender As Object, e As KeyEventArgs) _
        Handles KindSheet.KeyUp
        Call SheetHelper.aXta_KeyUpp(KindSheet, e)
    End Sub
    Private Sub KindSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
        Handles KindSheet.LeaveCell
        Call SheetHelper.aXta_LeaveCel(KindSheet)
    End Sub
    Private Sub XtaNum1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
        Handles XtaNum1.CellNotify
        Dim bKst As Boolean = False
        Dim bKen As Boolean = False
        Dim bKds As Boolean = False
        Call SheetHelper.OnCellNotify(XtaNum1, e, 1, bKst, bKen, bKds)
    End Sub
    Private Sub XtaNum1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
        Handles XtaNum1.ColumnWidthChanged
        Call SheetHelper.aXta_ColWid(XtaNum1)
    End Sub
    Private Sub XtaNum1_GotFocus(sender As Object, e As EventArgs) _
        Handles XtaNum1.GotFocus
        Call SheetHelper.OnGotFocus(XtaNum1)
    End Sub
    Private Sub XtaNum1_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles XtaNum1.KeyDown
        Dim bShp As Boolean = False
        Dim bAlt As Boolean = False
        Call SheetHelper.aXta_KeyDwn(XtaNum1, e, 11, bShp, bAlt)
    End Sub
    Private Sub XtaNum1_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles XtaNum1.KeyPress
        Dim bJmp As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bJmp)
    End Sub
    Private Sub XtaNum1_KeyUp(sender As Object, e As KeyEventArgs) _
        Handles XtaNum1.KeyUp
        Call SheetHelper.aXta_KeyUpp(XtaNum1, e)
    End Sub
    Private Sub XtaNum1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
        Handles XtaNum1.LeaveCell
        Call SheetHelper.aXta_LeaveCel(XtaNum1)
    End Sub
    ''' <summary>
    ''' The offsets from the T-side numeric boxes are stored in shared fields before flow 171
    ''' starts; aPra_SetCon writes them back into the same boxes when q1Cst is "prinodex", so they
    ''' persist from one opening to the next.
    ''' </summary>
    Private Sub BtnX17T_Click(sender As Object, e As EventArgs) Handles BtnX17T.Click
        n1T17L = AppUtilities.n_Cchg(NumLftT.Value.ToString)
        n1T17T = AppUtilities.n_Cchg(NumTopT.Value.ToString)
        Call aPra_Nxt(171)
    End Sub

    ''' <summary>
    ''' Same round trip as BtnX17T, but for the Y-side boxes and flow 172.
    ''' </summary>
    Private Sub BtnX17Y_Click(sender As Object, e As EventArgs) Handles BtnX17Y.Click
        n1Y17L = AppUtilities.n_Cchg(NumLftY.Value.ToString)
        n1Y17T = AppUtilities.n_Cchg(NumTopY.Value.ToString)
        Call aPra_Nxt(172)
    End Sub

    ''' <summary>
    ''' The PDF button and the third flow label follow Features.bPdf. aPra_SetCon can later hide
    ''' that label but never shows it, so with PDF off it stays hidden.
    ''' </summary>
    Private Sub aPra_Edi()

        PdfButton.Visible = SheetHelpers.Features.bPdf
        PrintFlowLabel3.Visible = SheetHelpers.Features.bPdf

    End Sub
    ''' <summary>
    ''' Converts the current form state into shared print settings for flow nKndFlw, then closes.
    ''' The caller's flow code is stored unchanged, including 171 and 172 from the label buttons.
    ''' </summary>
    Private Sub aPra_Nxt(ByVal nKndFlw As Integer)
        ' 出力種類表の行より印刷種類を設定する。
        SheetHelpers.o1App.PrintKind = CInt(KindSheet.ActivePosition.Row + 1)
        ' ActivePosition.Row is zero-based, so the top row gives PrintKind 1 and the row at index
        ' 20 gives PrintKind 21.
        PrintPreviewHelper.Settings.IsStandalone = True
        PrintPreviewHelper.Settings.FlowKind = nKndFlw
        ' Kinds 21 and 22 get output kinds 2 and 3 with their own clipboard texts. Every other
        ' kind gets output kind 1, with 2 to 20 mapped to the matching clipboard name and anything
        ' else, 1 included, falling back to ClipboardName01.
        Select Case SheetHelpers.o1App.PrintKind
            Case 21
                PrintPreviewHelper.Settings.nKndOut = 2
                PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardItiName
            Case 22
                PrintPreviewHelper.Settings.nKndOut = 3
                PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardJhoName
            Case Else
                PrintPreviewHelper.Settings.nKndOut = 1
                Select Case SheetHelpers.o1App.PrintKind
                    Case 2
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName02
                    Case 3
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName03
                    Case 4
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName04
                    Case 5
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName05
                    Case 6
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName06
                    Case 7
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName07
                    Case 8
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName08
                    Case 9
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName09
                    Case 10
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName10
                    Case 11
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName11
                    Case 12
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName12
                    Case 13
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName13
                    Case 14
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName14
                    Case 15
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName15
                    Case 16
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName16
                    Case 17
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName17
                    Case 18
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName18
                    Case 19
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName19
                    Case 20
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName20
                    Case Else
                        PrintPreviewHelper.Settings.ClipboardText = DataLoader.NameValues.ClipboardName01
                End Select
        End Select

        With PrintPreviewHelper.Settings
            ' The first four numeric entries hold start row, end row, copies and nPos, in the
            ' order aPra_SetCon seeds them.
            .StartRow = SheetHelper.nXta_Get(XtaNum1, 1, 1)
            .nEnd = SheetHelper.nXta_Get(XtaNum1, 1, 2)
            .CopySheets = SheetHelper.nXta_Get(XtaNum1, 1, 3)
            .nPos = SheetHelper.nXta_Get(XtaNum1, 1, 4)

            ' A start or end below 1 is raised to 1 before a_SwapInt sees the pair. For example,
            ' an entry of 0 for both gives the range 1 to 1.
            If .StartRow < 1 Then .StartRow = 1
            If .nEnd < 1 Then .nEnd = 1
            Call AppUtilities.a_SwapInt(True, .StartRow, .nEnd)
        End With

        ' Entries 5 to 7 are check values. b1PrnPrt is a form-level field, not a LocalSettings
        ' member, even though it is assigned inside this With block.
        With DataLoader.LocalSettings
            .bPrnMono = SheetHelper.bXta_Get(XtaNum1, 1, 5)
            .bPrvCustom = SheetHelper.bXta_Get(XtaNum1, 1, 6)
            b1PrnPrt = SheetHelper.bXta_Get(XtaNum1, 1, 7)
        End With

        ' Closing is the last step, so the settings are fully written before the form goes away.
        Me.Close()

    End Sub
    ''' <summary>
    ''' Builds the look and input rules of both sheets once per load; aPra_SetCon fills in the
    ''' values later.
    ''' </summary>
    Private Sub aPra_Prp()
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        ' 出力種類
        Call SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        ' CurrentSettings is one shared object that InitializeSheet reads. That is why each block
        ' sets all six fields again before its own InitializeSheet call, so KindSheet's choices
        ' never carry over to XtaNum1.
        SheetHelper.CurrentSettings.nOprMod = 21
        ' KindSheet is for selection only, so editing is off; the chosen kind is read from its
        ' active row.
        SheetHelper.CurrentSettings.CellEditEnabled = False
        SheetHelper.CurrentSettings.bResizeCol = False
        SheetHelper.CurrentSettings.nScrBar = 0
        SheetHelper.CurrentSettings.BorderStyleIndex = 0
        SheetHelper.CurrentSettings.nRowHei = 25
        Call SheetHelper.InitializeSheet(KindSheet)
        Call SheetHelper.aXta_RowClr(KindSheet, o1ClrSel1, o1ClrSel2)

        With KindSheet
            ' The second ClearColors call, with MaxRows instead of MaxRows - 1, runs after the
            ' first, so where the two cover the same cells the PeachPuff colours stand.
            Call SheetHelper.ClearColors(KindSheet, 1, .MaxRows - 1, Color.Black, Color.PaleGoldenrod, False)
            Call SheetHelper.ClearColors(KindSheet, 1, .MaxRows, Color.Black, Color.PeachPuff, False)

            ' The sheet is made 18 narrower only when MaxPrefectures is 8 or less.
            If SheetHelpers.o1Max.MaxPrefectures <= 8 Then
                .Width = .Width - 18
            End If
        End With
        KindSheet.ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.Red, CType(14, GrapeCity.Win.ElTabelleSheet.BorderLineStyle))
        Call SheetHelper.aXta_GridLin(KindSheet)

        ' 印刷範囲
        Call SheetHelper.aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        ' XtaNum1 is the editable one, with a slightly lower row height of 23.
        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = False
        SheetHelper.CurrentSettings.nScrBar = 0
        SheetHelper.CurrentSettings.BorderStyleIndex = 0
        SheetHelper.CurrentSettings.nRowHei = 23
        Call SheetHelper.InitializeSheet(XtaNum1)
        ' Entries 1 and 2 take five-digit values from 0 to 99999, and entries 3 and 4 take
        ' three-digit values from 1 to 999. aPra_SetCon later narrows the bounds of entries 1 and
        ' 2 to the real row count.
        Call SheetHelper.aXta_FmtNum(XtaNum1, 1, 1, True, True, 5, 0, Decimal.Zero, CDec(99999), True, False, True, 1)
        Call SheetHelper.aXta_FmtNum(XtaNum1, 1, 2, True, True, 5, 0, Decimal.Zero, CDec(99999), True, False, True, 1)
        Call SheetHelper.aXta_FmtNum(XtaNum1, 1, 3, True, True, 3, 0, Decimal.One, CDec(999), True, False, True, 1)
        Call SheetHelper.aXta_FmtNum(XtaNum1, 1, 4, True, True, 3, 0, Decimal.One, CDec(999), True, False, True, 1)

        BottomLabel.Text = "出力種類を選択し、印刷範囲を指定して、実行してください。"

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        Select Case q1Cst
            Case "prinodex"
                ' Label printing is offered only for "prinodex", and only while the search holds no
                ' SQL text.
                If SheetHelpers.SearchState.Sql = "" Then ShippingGroup.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Seeds both sheets from the list window's grid, the last print kind and the saved options.
    ''' Because it runs on every Shown, each opening starts again from the grid rather than from the
    ''' previous range entries.
    ''' </summary>
    Private Sub aPra_SetCon()
        Dim strPrnRng As String = ""
        Dim strPrnKnd As String

        ' 印刷範囲を設定する。
        Dim nSttRow, nEndRow, nCntRow, nAasRow As Integer
        nSttRow = 0 : nEndRow = 0 : nCntRow = 0 : nAasRow = 0
        strPrnKnd = ""
        ' In scanned-data mode, only grid rows whose first q1AasA value equals this result are
        ' counted.
        Dim qRsl As String = SheetHelpers.Screens(2).Result

        With DialogLauncher.ListWindow.GridSheet
            ' Scanned mode always starts at 1 and ends at the match count. For example, 3 matches
            ' among 10 grid rows give the range 1 to 3.
            If PrintPreviewHelper.Settings.UseScannedData Then
                For nAasRow = 1 To .MaxRows
                    If q1AasA(1, nAasRow) = qRsl Then
                        nCntRow = nCntRow + 1
                    End If
                Next nAasRow
                nSttRow = 1
                nEndRow = nCntRow
            Else
                ' Otherwise the range runs from the grid's active row, turned one-based, to the
                ' last row. For example, active index 4 with 50 rows gives 5 to 50.
                nSttRow = .ActivePosition.Row + 1
                nEndRow = .MaxRows
            End If
        End With

        ' 出力種類をセットする。
        Call SheetHelper.MoveActive(KindSheet, 1, SheetHelpers.o1App.PrintKind)

        ' The MoveActive call above reselects the row of the last PrintKind. The loop then writes
        ' the twenty kind names into the first column, row index 0 to 19.
        With KindSheet
            For nAasRow = 1 To 20
                Select Case nAasRow
                    Case 1 : strPrnKnd = DataLoader.NameValues.Name01
                    Case 2 : strPrnKnd = DataLoader.NameValues.Name02
                    Case 3 : strPrnKnd = DataLoader.NameValues.Name03
                    Case 4 : strPrnKnd = DataLoader.NameValues.Name04
                    Case 5 : strPrnKnd = DataLoader.NameValues.Name05
                    Case 6 : strPrnKnd = DataLoader.NameValues.Name06
                    Case 7 : strPrnKnd = DataLoader.NameValues.Name07
                    Case 8 : strPrnKnd = DataLoader.NameValues.Name08
                    Case 9 : strPrnKnd = DataLoader.NameValues.Name09
                    Case 10 : strPrnKnd = DataLoader.NameValues.Name10
                    Case 11 : strPrnKnd = DataLoader.NameValues.Name11
                    Case 12 : strPrnKnd = DataLoader.NameValues.Name12
                    Case 13 : strPrnKnd = DataLoader.NameValues.Name13
                    Case 14 : strPrnKnd = DataLoader.NameValues.Name14
                    Case 15 : strPrnKnd = DataLoader.NameValues.Name15
                    Case 16 : strPrnKnd = DataLoader.NameValues.Name16
                    Case 17 : strPrnKnd = DataLoader.NameValues.Name17
                    Case 18 : strPrnKnd = DataLoader.NameValues.Name18
                    Case 19 : strPrnKnd = DataLoader.NameValues.Name19
                    Case 20 : strPrnKnd = DataLoader.NameValues.Name20
                End Select
                ' Position is zero-based, so kind n goes to row index n - 1, matching the +1 that
                ' aPra_Nxt applies when reading the row back.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, nAasRow - 1)
                .CellText = strPrnKnd
            Next nAasRow
        End With

        ' Copies and nPos always restart at 1, while the three check values come back from their
        ' stored settings.
        Call SheetHelper.aXta_SetNum(XtaNum1, 1, 1, nSttRow.ToString)
        Call SheetHelper.aXta_SetNum(XtaNum1, 1, 2, nEndRow.ToString)
        Call SheetHelper.aXta_SetNum(XtaNum1, 1, 3, "1")
        Call SheetHelper.aXta_SetNum(XtaNum1, 1, 4, "1")
        Call SheetHelper.aXta_SetBol(XtaNum1, 1, 5, DataLoader.LocalSettings.bPrnMono)
        Call SheetHelper.aXta_SetBol(XtaNum1, 1, 6, DataLoader.LocalSettings.bPrvCustom)
        Call SheetHelper.aXta_SetBol(XtaNum1, 1, 7, b1PrnPrt)
        ' With nEndRow = 3 the hint reads "（1～3）" and is shown beside both the start and end
        ' entries.
        strPrnRng = "（1～" + nEndRow.ToString + "）"
        Call SheetHelper.aXta_SetTxt(XtaNum1, 2, 1, strPrnRng, 1)
        Call SheetHelper.aXta_SetTxt(XtaNum1, 2, 2, strPrnRng, 1)
        ' The start and end entries are reformatted to the bounds 1 to nEndRow, with n1KtaNum as
        ' the width, replacing the 0 to 99999 format set in aPra_Prp.
        Call SheetHelper.aXta_FmtNum _
            (XtaNum1, 1, 1, False, True, n1KtaNum, 0, Decimal.One, CDec(nEndRow), True, False, True, 1)
        Call SheetHelper.aXta_FmtNum _
            (XtaNum1, 1, 2, False, True, n1KtaNum, 0, Decimal.One, CDec(nEndRow), True, False, True, 1)

        ' FlowKind still holds the code from the previous aPra_Nxt call, so only that flow's label
        ' remains visible. Codes 171 and 172, or a value never set, change no labels here.
        Select Case PrintPreviewHelper.Settings.FlowKind
            Case 11
                PrintFlowLabel2.Visible = False
                PrintFlowLabel3.Visible = False
            Case 12
                PrintFlowLabel1.Visible = False
                PrintFlowLabel3.Visible = False
            Case 13
                PrintFlowLabel1.Visible = False
                PrintFlowLabel2.Visible = False
        End Select
        ' The label offsets saved by BtnX17T and BtnX17Y are loaded back into their numeric boxes.
        Select Case q1Cst
            Case "prinodex"
                NumLftT.Value = n1T17L
                NumTopT.Value = n1T17T
                NumLftY.Value = n1Y17L
                NumTopY.Value = n1Y17T
        End Select

    End Sub

End Class
