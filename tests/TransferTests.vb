Imports Deposits
Imports System.Text
Imports System.Threading
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Import / export (Shift-JIS text files): the customer list, history rows, a master, an extraction
''' result and the print settings, each driven from its menu or button through the データ入出力 dialog.
''' </summary>
<Collection("program")>
Public Class TransferTests
    Implements IDisposable

    ''' <summary>
    ''' Fixture shared by the whole collection. Work on the program's forms runs through P.OnUi.
    ''' Clicks that open a dialog go through P.Post, and the test thread then waits for that dialog
    ''' with P.WaitForm.
    ''' </summary>
    Private ReadOnly P As ProgramFixture
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty folder for the
    ''' files it writes and reads.
    ''' </summary>
    Private ReadOnly qDir As String = Path.Combine(Path.GetTempPath(), "kob5io_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Every input file is written and every output file is read with this one encoding. That is
    ''' why the byte and text comparisons below can expect an exact match.
    ''' </summary>
    Private Shared ReadOnly oSjis As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' Only creates the per-test folder; the program itself is already running under the fixture.
    ''' </summary>
    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
        Directory.CreateDirectory(qDir)
    End Sub

    ''' <summary>
    ''' Removes the per-test folder and all its files after each test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Any failure to delete is ignored, so cleanup cannot turn a finished test into a
            ' failure.
            Directory.Delete(qDir, True)
        Catch ex As Exception
        End Try
    End Sub

    ' 72 items of one customer: text 1-36 (ソ and 表 carry a 0x5C byte in Shift-JIS), date 1-12,
    ' number 1-12, check 1-12, as the export writes them.
    Private Shared Function Items(ByVal qNme As String) As String()
        ' The first three are text items 1 to 3. The third holds the two characters the 0x5C note
        ' is about.
        Dim a As New List(Of String) From {qNme, "東京都港区芝公園４－２－８", "ソフト表示"}
        ' Adds text items 4 to 36, so there are 36 text values.
        For n = 4 To 36 : a.Add("項目" & n) : Next
        ' Twelve dates of the same month, 2024/02/01 to 2024/02/12.
        For n = 1 To 12 : a.Add("2024/02/" & n.ToString("00")) : Next
        ' Numbers 1 to 3 mix an integer, a negative value and a decimal. For example, number 1 is
        ' "1200", which the extraction test later expects in its output.
        a.AddRange({"1200", "-5", "3.5"})
        ' Numbers 4 to 12 are just their own index, which brings the number items to 12.
        For n = 4 To 12 : a.Add(n.ToString()) : Next
        ' Check n is "1" when n Mod 3 = 1, so checks 1, 4, 7 and 10 are on and the other eight are
        ' off.
        For n = 1 To 12 : a.Add(If(n Mod 3 = 1, "1", "0")) : Next
        Return a.ToArray()
    End Function

    ''' <summary>
    ''' Wraps each value in qDat, joins them with qFld and ends the line with CRLF. For example,
    ''' {"a","b"} with "," and a double quote gives "a","b" followed by CRLF.
    ''' </summary>
    Private Shared Function Line(ByVal a As IEnumerable(Of String), ByVal qFld As String, ByVal qDat As String) As String
        Return String.Join(qFld, a.Select(Function(q) qDat & q & qDat)) & vbCrLf
    End Function

    ''' <summary>
    ''' Each row pairs a delimiter combo number and a quote combo number with the characters the
    ''' test writes. The round trip only matches when the dialog's combo numbers stand for exactly
    ''' those characters.
    ''' </summary>
    <Theory>
    <InlineData(1, 1, vbTab, "")>
    <InlineData(2, 2, ",", """")>
    <InlineData(3, 3, ";", "'")>
    <InlineData(4, 1, " ", "")>
    <InlineData(5, 2, "　", """")>
    Public Sub ListExportComesBackTheSameWhenImported(ByVal nFld As Integer, ByVal nDat As Integer, ByVal qFld As String, ByVal qDat As String)
        ' The input file holds two customers, one line each.
        Dim qIn = Path.Combine(qDir, "in.txt")
        File.WriteAllText(qIn, Line(Items("山田太郎"), qFld, qDat) & Line(Items("鈴木花子"), qFld, qDat), oSjis)
        ' The 項目指定 action presses BtnAll1 before 決定, so all 72 items are mapped.
        Dim qIdz = ImportList(qIn, nFld, nDat, Sub(f) f.BtnAll1.PerformClick())
        Try
            ' Rows are found by key rather than by position, because the list may already hold
            ' customers from other tests.
            Dim nRow = RowOf(qIdz(0))
            ' ListText takes q1AasA columns, and text item n sits in column n + 2: the name (item
            ' 1) is column 3 and item 3 is column 5.
            Assert.Equal("山田太郎", ListText(3, nRow))
            ' This is where the Shift-JIS text with the 0x5C bytes is checked after import.
            Assert.Equal("ソフト表示", ListText(5, nRow))
            Assert.Equal("鈴木花子", ListText(3, RowOf(qIdz(1))))

            ' 「一覧選択」エクスポート of the two rows, the file name chosen through 参照
            Dim qOut = Path.Combine(qDir, "out.txt")
            ' Posted because the menu opens the modal データ入出力 dialog.
            P.Post(Sub() P.MainWindow.SaveAsFileMenuItem.PerformClick())
            Dim oDio = P.WaitForm(Of DataIoForm)()
            ' Clicking cell (1,0) opens the file dialog, which is then answered with the output
            ' path.
            ClickCell(oDio.DataSheet, 1, 0)
            AnswerFileDialog(qOut)
            ' Waits until the chosen path shows in the file-name cell (1,1) before filling the
            ' rest.
            WaitFor(Function() SheetHelper.qXta_Get(oDio.DataSheet, 1, 1) = qOut)
            ' Nothing keeps the path chosen through 参照. Headings, history totals and update date
            ' are switched off so only the 72 items are written, the same shape as the input file.
            FillDio(oDio, Nothing, nFld, nDat, Sub(f)
                                                    f.BtnOnn2.PerformClick()
                                                    f.ExportHeaderCheck.Checked = False
                                                    f.ExportHistoryCheck.Checked = False
                                                    f.ExportUpdateCheck.Checked = False
                                                End Sub, nRow, RowOf(qIdz(1)))
            ' The chosen export file is kept in the local settings.
            Assert.Equal(qOut, P.OnUi(Function() DataLoader.LocalSettings.FileDio))
            Assert.Equal("エクスポート処理を完了しました。", P.Answer())
            ' Byte equality proves both the delimiter and quote handling and the Shift-JIS round
            ' trip.
            Assert.Equal(File.ReadAllBytes(qIn), File.ReadAllBytes(qOut))
        Finally
            ' Runs even when an assertion fails, so imported customers do not leak into later
            ' tests.
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub ImportByTextOrderLeavesTheOtherItemsAndTheChoiceIsKept()
        ' Comma-separated and unquoted, matching combo numbers 2 and 1.
        Dim qIn = Path.Combine(qDir, "in.csv")
        File.WriteAllText(qIn, Line(Items("佐藤一郎"), ",", ""), oSjis)
        ' BtnStr1 maps the fields by text order. The test checks that only the 36 text items are
        ' filled from the 72-field line.
        Dim qIdz = ImportList(qIn, 2, 1, Sub(f) f.BtnStr1.PerformClick())
        Try
            Dim nRow = RowOf(qIdz(0))
            ' Column 38 is text item 36, the last text field taken from the file.
            Assert.Equal("項目36", P.OnUi(Function() AppData.q1AasA(38, nRow)))
            ' Item 37 (date 1, column 39) stays empty even though the file holds a date there.
            Assert.Equal("", P.OnUi(Function() AppData.q1AasA(39, nRow)))          '日付１
            ' Number and check items keep their defaults of "0" and "False".
            Assert.Equal("0", P.OnUi(Function() AppData.q1AasA(51, nRow)))         '数値１
            Assert.Equal("False", P.OnUi(Function() AppData.q1AasA(63, nRow)))     'チェック１
            ' 項目指定 opens again on the choice it saved
            P.Post(Sub() P.MainWindow.AssignFileMenuItem.PerformClick())
            ' Reopens the dialog through the same menu to see whether the mapping was stored.
            Dim oDio = P.WaitForm(Of DataIoForm)()
            ' Posted because 項目指定 is modal.
            P.Post(Sub() oDio.BtnSet1.PerformClick())
            Dim oIoh = P.WaitForm(Of ImportExportForm)()
            ' Sheet rows 0 to 35 carry the 36 text mappings.
            Assert.StartsWith("≪文字－３６≫", CellText(oIoh.ImportSheet, 1, 35))
            ' Row 36, the first item after the text items, is marked as not imported.
            Assert.Equal("◆インポートしない◆", CellText(oIoh.ImportSheet, 1, 36))
            ' Both forms are left with Esc, so nothing is imported or saved here.
            P.OnUi(Sub() oIoh.BtnEsc1.PerformClick())
            P.OnUi(Sub() oDio.BtnEsc1.PerformClick())
        Finally
            ' Deletes the imported customer even when an assertion above fails.
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub ExportOfHalfTheItemsWithHeadingsHistoryAndUpdateDate()
        ' A single tab-separated customer is imported with the full mapping.
        Dim qIn = Path.Combine(qDir, "in.txt")
        File.WriteAllText(qIn, Line(Items("高橋次郎"), vbTab, ""), oSjis)
        ' Import uses tab delimiter (combo 1) and no quotes.
        Dim qIdz = ImportList(qIn, 1, 1, Sub(f) f.BtnAll1.PerformClick())
        Try
            ' Row of the imported customer, used both as the export range and to read its update
            ' date.
            Dim nRow = RowOf(qIdz(0))
            Dim qOut = Path.Combine(qDir, "half.txt")
            P.Post(Sub() P.MainWindow.SaveAsFileMenuItem.PerformClick())
            ' Exports comma-separated and unquoted, with the half-items button and all three
            ' extras switched on, for the single row nRow to nRow.
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 2, 1, Sub(f)
                                                                  f.ExportHalfButton.PerformClick()
                                                                  f.ExportHeaderCheck.Checked = True
                                                                  f.ExportHistoryCheck.Checked = True
                                                                  f.ExportUpdateCheck.Checked = True
                                                              End Sub, nRow, nRow)
            ' Takes the completion message; the file content is what the test checks.
            P.Answer()
            ' text 1-18, date / number / check 1-6, the four history totals and the update date
            Dim nPos = Enumerable.Range(1, 18).Concat(Enumerable.Range(37, 6)).Concat(Enumerable.Range(49, 6)).Concat(Enumerable.Range(61, 6)).ToArray()
            ' HeaderNames is indexed by item number, so the headings come out in the same order as
            ' the values.
            Dim qHed = P.OnUi(Function() nPos.Select(Function(n) SheetHelpers.HeaderState.HeaderNames(n)).ToList())
            ' The four history headings and the update date follow the items.
            qHed.AddRange({"履歴行数", "履歴チェック数", "履歴最後日付", "履歴累計数値", "更新日"})
            Dim aItm = Items("高橋次郎")
            ' Items is zero-based while item numbers start at 1, hence n - 1.
            Dim qDat = nPos.Select(Function(n) aItm(n - 1)).ToList()
            ' A new customer has no history, giving totals of 0, 0, an empty last date and 0. The
            ' update date is taken from column 83 of that row.
            qDat.AddRange({"0", "0", "", "0", P.OnUi(Function() AppData.q1AasA(83, nRow))})
            ' The whole file must be exactly one heading line followed by one data line.
            Assert.Equal(Line(qHed, ",", "") & Line(qDat, ",", ""), File.ReadAllText(qOut, oSjis))
        Finally
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub ExportWithNoItemCheckedWritesNothing()
        ' No customer is set up; the path must still be missing after the export.
        Dim qOut = Path.Combine(qDir, "none.txt")
        P.Post(Sub() P.MainWindow.SaveAsFileMenuItem.PerformClick())
        ' BtnOff2 switches every item off before 決定.
        FillDio(P.WaitForm(Of DataIoForm)(), qOut, 1, 1, Sub(f) f.BtnOff2.PerformClick())
        ' StartsWith is used because the message may carry more text after this sentence.
        Assert.StartsWith("出力するデータがありません。", P.Answer())
        ' Nothing is written when there is nothing to export.
        Assert.False(File.Exists(qOut))
    End Sub

    <Fact>
    Public Sub ImportOfAMissingFileOffersARetryAndChangesNothing()
        ' Row count before the import, to prove the failed import adds nothing.
        Dim nRows = P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows)
        P.Post(Sub() P.MainWindow.AssignFileMenuItem.PerformClick())
        ' No 項目指定 action, so the stored mapping is used unchanged.
        FillDio(P.WaitForm(Of DataIoForm)(), Path.Combine(qDir, "missing.txt"), 1, 1)
        ' The first answer confirms the import.
        Assert.Contains("顧客データをインポートします", P.Answer())
        ' The default answer to the file-error prompt is retry, and the error comes again because
        ' the file is still missing.
        Assert.Contains("再試行しますか？", P.Answer())                 'ファイルエラー: retry
        ' Answering False gives up.
        Assert.Contains("再試行しますか？", P.Answer(False))            'and give up
        ' The customer list has the same number of rows as before.
        Assert.Equal(nRows, P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows))
        ' No message dialog is left visible after giving up.
        Assert.Equal(0, P.OnUi(Function() Application.OpenForms.OfType(Of MessageDialog)().Count(Function(f) f.Visible)))
    End Sub

    <Fact>
    Public Sub HistoryRowsExportedComeBackWhenImported()
        ' Each line has seven tab-separated history fields: a check flag, a date, four texts and a
        ' number. The second line leaves its date and three of its texts empty.
        Dim qIn = Path.Combine(qDir, "aah.txt")
        File.WriteAllText(qIn, "1	2024/03/01	電話連絡	担当ソ田	見積	済	1200" & vbCrLf &
                               "0		訪問				-30" & vbCrLf, oSjis)
        ' History import and export act on the customer whose history screen is open.
        Dim qIdz = OpenHistoryOfNewCustomer()
        Try
            ' This menu item runs the history import.
            P.Post(Sub() P.MainWindow.FileHistoryMenuItem.PerformClick())
            FillDio(P.WaitForm(Of DataIoForm)(), qIn, 1, 1)
            Assert.Contains("履歴データをインポートします", P.Answer())
            ' Waits until the history row count reaches 2.
            WaitFor(Function() SheetHelpers.nZzc_AahRowS(0, 0) = 2)
            ' The grid shows the seven fields plus a running total. Numbers display with thousands
            ' separators, 1200 as "1,200".
            Assert.Equal({"True", "2024/03/01", "電話連絡", "担当ソ田", "見積", "済", "1,200", "1,200"}, HistoryRow(1))
            ' Running total example: 1200 + (-30) = 1170.
            Assert.Equal({"False", "", "訪問", "", "", "", "-30", "1,170"}, HistoryRow(2))

            Dim qOut = Path.Combine(qDir, "aahx.txt")
            ' This menu item runs the history export.
            P.Post(Sub() P.MainWindow.FileHideMenuItem.PerformClick())
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 1, 1)
            Assert.Equal("エクスポート処理を完了しました。", P.Answer())
            ' The export appends the running total as an eighth field, written without separators.
            Assert.Equal("1	2024/03/01	電話連絡	担当ソ田	見積	済	1200	1200" & vbCrLf &
                         "0		訪問				-30	1170" & vbCrLf, File.ReadAllText(qOut, oSjis))

            ' the exported file goes back in below the rows (its running total is not read)
            P.Post(Sub() P.MainWindow.FileHistoryMenuItem.PerformClick())
            ' Importing the eight-field file appends two rows after the existing two.
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 1, 1)
            P.Answer()
            ' The row count goes from 2 to 4.
            WaitFor(Function() SheetHelpers.nZzc_AahRowS(0, 0) = 4)
            ' The total carries on from the existing rows: 1170 + 1200 = 2370.
            Assert.Equal({"True", "2024/03/01", "電話連絡", "担当ソ田", "見積", "済", "1,200", "2,370"}, HistoryRow(3))
            ' Then 2370 - 30 = 2340, which shows the file's own 1170 is not used.
            Assert.Equal({"False", "", "訪問", "", "", "", "-30", "2,340"}, HistoryRow(4))
        Finally
            ' The history screen is left first, declining to save, before its customer is deleted.
            LeaveHistory()
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub HistoryExportOfNoRowsAndImportOfTooManyFieldsGiveTheirMessages()
        ' Ten comma-separated fields in one line, imported with combo 2.
        Dim qIn = Path.Combine(qDir, "aah10.txt")
        File.WriteAllText(qIn, "1,2024/03/01,a,b,c,d,1,2,3,4" & vbCrLf, oSjis)
        ' Opens an empty history for a new customer, which the export step relies on.
        Dim qIdz = OpenHistoryOfNewCustomer()
        Try
            Dim qOut = Path.Combine(qDir, "empty.txt")
            P.Post(Sub() P.MainWindow.FileHideMenuItem.PerformClick())
            ' Exporting an empty history is tried first.
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 1, 1)
            ' The exact message is compared, with nothing after it.
            Assert.Equal("出力するデータがありません。", P.Answer())
            ' No file is created.
            Assert.False(File.Exists(qOut))
            ' a line of ten fields (the history has nine at most)
            P.Post(Sub() P.MainWindow.FileHistoryMenuItem.PerformClick())
            FillDio(P.WaitForm(Of DataIoForm)(), qIn, 2, 1)
            ' Confirms the import; the next answer is the error.
            P.Answer()
            ' The error message is all that comes back for the ten-field line.
            Assert.StartsWith("エラーのため、インポート処理ができませんでした。", P.Answer())
            ' The failed import adds no history rows.
            Assert.Equal(0, P.OnUi(Function() SheetHelpers.nZzc_AahRowS(0, 0)))
        Finally
            LeaveHistory()
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub MasterExportComesBackWhenImported()
        ' Two lines of two tab-separated fields. The first line carries ソ to test its Shift-JIS
        ' bytes.
        Dim qIn = Path.Combine(qDir, "mas.txt")
        File.WriteAllText(qIn, "東京都ソ区	本社" & vbCrLf & "大阪府	支店" & vbCrLf, oSjis)
        Dim qIdz = OpenHistoryOfNewCustomer()
        Try
            ' マスタ編集 on the history screen's text column 1, all classes
            P.OnUi(Sub()
                       ' The history grid is focused before its active cell is set.
                       DialogLauncher.HistoryWindow.Grid.Focus()
                       DialogLauncher.HistoryWindow.Grid.ActivePosition = New Position(2, 0)
                   End Sub)
            P.Post(Sub() P.MainWindow.ToolsMseMenuItem.PerformClick())
            Dim oSel = P.WaitForm(Of SelectionForm)()
            ' The selection form is accepted as it opens.
            P.OnUi(Sub() oSel.BtnEnt1.PerformClick())
            ' Waits for the master editor that the selection opens.
            Dim oMas = P.WaitForm(Of MasterForm)()
            ' Row count before the import. The two file lines are expected at zero-based rows
            ' nRows and nRows + 1.
            Dim nRows = P.OnUi(Function() oMas.XtaGen1.MaxRows)

            ' Clicking cell (3,4) of the master sheet opens the import dialog.
            ClickCell(oMas.MasterSheet, 3, 4)                                  'インポート
            FillDio(P.WaitForm(Of DataIoForm)(), qIn, 1, 1)
            Assert.Equal("インポート処理を完了しました。", P.Answer())
            ' The import appends two rows.
            Assert.Equal(nRows + 2, P.OnUi(Function() oMas.XtaGen1.MaxRows))
            ' Checks the first field of the first new row, the one with ソ.
            Assert.Equal("東京都ソ区", CellText(oMas.XtaGen1, 1, nRows))
            ' Checks the second field of the second new row.
            Assert.Equal("支店", CellText(oMas.XtaGen1, 2, nRows + 1))

            ' The export file goes in the same per-test folder.
            Dim qOut = Path.Combine(qDir, "masx.txt")
            ' Clicking cell (4,4) opens the export dialog.
            ClickCell(oMas.MasterSheet, 4, 4)                                  'エクスポート
            ' The row range is one-based, so nRows + 1 to nRows + 2 are exactly the two appended
            ' rows.
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 1, 1, Nothing, nRows + 1, nRows + 2)
            ' Completion message of the master export.
            Assert.Equal("エクスポート処理を完了しました。", P.Answer())
            ' Byte equality with the input file proves both fields and the line ends come back.
            Assert.Equal(File.ReadAllBytes(qIn), File.ReadAllBytes(qOut))

            ' Closes the master editor; the imported rows leave it changed.
            P.Post(Sub() oMas.BtnClo1.PerformClick())
            ' Declines the save prompt so the master is left as it was.
            Assert.StartsWith("データが変更されています。", P.Answer(False))  '保存しない
            ' Waits until the master editor is hidden before going on.
            WaitFor(Function() Not oMas.Visible)
        Finally
            LeaveHistory()
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub ExtractionResultExportsOnlyTheMatchedCustomers()
        ' Two customers, one of which the search will match.
        Dim qIn = Path.Combine(qDir, "in.txt")
        File.WriteAllText(qIn, Line(Items("伊藤三郎"), vbTab, "") & Line(Items("渡辺四郎"), vbTab, ""), oSjis)
        ' Import uses tab delimiter and no quotes, with the full mapping.
        Dim qIdz = ImportList(qIn, 1, 1, Sub(f) f.BtnAll1.PerformClick())
        Try
            ' a condition search on 文字１ = 渡辺四郎 (set as its window sets it), then 条件抽出 > 出力
            P.OnUi(Sub()
                       ' The search condition is set directly and then run.
                       SheetHelpers.SearchState.Sql = " WHERE [qStr01]='渡辺四郎'"
                       ' FollowMode is set to 1 before the search runs.
                       SheetHelpers.SearchState.FollowMode = 1
                       ' Runs the search set above.
                       SheetHelpers.aZzc_SchExe()
                   End Sub)
            ' Opens the extraction result window.
            P.Post(Sub() P.MainWindow.SearchFilterUpdateMenuItem.PerformClick())
            Dim oScf = P.WaitForm(Of ExtractionForm)()
            ' Only the matching customer is in the result.
            Assert.Equal(1, P.OnUi(Function() oScf.DataSheet.MaxRows))
            Dim qOut = Path.Combine(qDir, "scf.txt")
            ' Posted because 出力 opens the modal data dialog.
            P.Post(Sub() oScf.BtnOut1.PerformClick())
            ' Combo 3 for both means semicolon and single quote, as in the theory row pairing 3
            ' with ";" and "'". Switching all items off and then clicking two cells leaves just
            ' text 1 and number 1.
            FillDio(P.WaitForm(Of DataIoForm)(), qOut, 3, 3, Sub(f)
                                                                  f.BtnOff2.PerformClick()
                                                                  Click(f.XtaExp1, 2, 0)               '文字１
                                                                  Click(f.XtaExp1, 6, 12)              '数値１
                                                                  f.ExportHeaderCheck.Checked = True
                                                                  f.ExportHistoryCheck.Checked = False
                                                                  f.ExportUpdateCheck.Checked = False
                                                              End Sub)
            ' The completion message of this export differs from the one in the list exports.
            Assert.Equal("出力（エクスポート）処理を完了しました。", P.Answer())
            ' Headings of item 1 and item 49, joined the same way the file joins its fields.
            Dim qHed = P.OnUi(Function() SheetHelpers.HeaderState.HeaderNames(1) & "';'" & SheetHelpers.HeaderState.HeaderNames(49))
            ' The whole file is a quoted heading line and one data line; number 1 of Items is
            ' "1200".
            Assert.Equal("'" & qHed & "'" & vbCrLf & "'渡辺四郎';'1200'" & vbCrLf, File.ReadAllText(qOut, oSjis))
            ' Closes the extraction window before the search state is reset.
            P.OnUi(Sub() oScf.BtnClo1.PerformClick())
        Finally
            ' Resets and releases the search even when an assertion fails, so later tests see the
            ' full list.
            P.OnUi(Sub()
                       SheetHelpers.ResetSearchState(True)
                       SheetHelpers.aZzc_SchRls()
                   End Sub)
            DeleteCustomers(qIdz)
        End Try
    End Sub

    <Fact>
    Public Sub PrintSettingsWrittenToAFileAreReadBack()
        ' the file dialogs open in the 入出力ファイル基本フォルダ (初期値設定)
        Dim qFol = P.OnUi(Function() DataLoader.LocalSettings.FolderDio)
        ' Pointing the folder at the per-test folder keeps the file dialogs there.
        P.OnUi(Sub() DataLoader.LocalSettings.FolderDio = qDir)
        ' Posted because the settings window is modal.
        P.Post(Sub() P.MainWindow.SettingsPrintMenuItem.PerformClick())
        ' Waits for the print settings window.
        Dim oPrs = P.WaitForm(Of PrintSettingsForm)()
        ' Reads the whole format sheet as clipboard text, so the sheet and the file can be
        ' compared as strings.
        Dim fnSheet = Function() SheetHelper.GetClipboardText(oPrs.FormatSheet, 1, 1, oPrs.FormatSheet.MaxColumns, oPrs.FormatSheet.MaxRows, 1)
        Dim qShown = P.OnUi(fnSheet)
        ' Path used for both the output and the later input.
        Dim qFil = Path.Combine(qDir, "form.tsv")

        ' 出力 first asks for confirmation, then opens the save dialog.
        P.Post(Sub() oPrs.BtnOut1.PerformClick())                                '出力
        Assert.Contains("設定値ファイルとして出力します", P.Answer())
        AnswerFileDialog(qFil)
        ' The message names the written file.
        Assert.Contains(qFil, P.Answer())
        ' The written file equals the sheet's clipboard text.
        Assert.Equal(qShown, File.ReadAllText(qFil, oSjis))

        ' Changes one cell so that reading the file has something to restore.
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(oPrs.FormatSheet, 1, 1, "書式変更", 1))
        ' 入力 asks for confirmation, then opens the open dialog.
        P.Post(Sub() oPrs.BtnInn1.PerformClick())                                '入力
        Assert.Contains("設定値ファイルから設定値を入力します", P.Answer())
        AnswerFileDialog(qFil)
        Assert.Contains("外部設定値を入力・反映しました", P.Answer())
        ' Reading the file brings the sheet back to what was written.
        Assert.Equal(qShown, P.OnUi(fnSheet))

        ' Closes the window, which now counts as changed.
        P.Post(Sub() oPrs.BtnClo1.PerformClick())
        ' Declines saving so the stored settings stay unchanged.
        Assert.StartsWith("データが変更されています。", P.Answer(False))      '保存しない
        ' Waits until the window is hidden.
        WaitFor(Function() Not oPrs.Visible)
        ' Restores the saved folder.
        P.OnUi(Sub() DataLoader.LocalSettings.FolderDio = qFol)
    End Sub

    '----------------------------------------------------------------------------------------
    ' helpers
    '----------------------------------------------------------------------------------------

    ''' <summary>Fills the open データ入出力 dialog (file name unless Nothing, delimiter and quote combo
    ''' numbers, optionally 項目指定 and the row range) and presses 決定.</summary>
    Private Sub FillDio(ByVal oDio As DataIoForm, ByVal qFil As String, ByVal nFld As Integer, ByVal nDat As Integer,
                        Optional ByVal aIoh As Action(Of ImportExportForm) = Nothing,
                        Optional ByVal nStt As Integer = 0, Optional ByVal nEnd As Integer = 0)
        ' Sheet rows 1 to 5 of column 1 hold the file name, delimiter combo, quote combo, start
        ' row and end row.
        P.OnUi(Sub()
                   ' Nothing leaves the file name already in the cell, such as one chosen through
                   ' 参照.
                   If qFil IsNot Nothing Then SheetHelper.aXta_SetTxt(oDio.DataSheet, 1, 1, qFil, 1)
                   SheetHelper.aXta_SetCbo(oDio.DataSheet, 1, 2, nFld)
                   SheetHelper.aXta_SetCbo(oDio.DataSheet, 1, 3, nDat)
                   ' A start or end of 0 leaves that cell as it is.
                   If nStt > 0 Then SheetHelper.aXta_SetTxt(oDio.DataSheet, 1, 4, nStt.ToString(), 1)
                   If nEnd > 0 Then SheetHelper.aXta_SetTxt(oDio.DataSheet, 1, 5, nEnd.ToString(), 1)
               End Sub)
        ' 項目指定 runs only when an action is given; otherwise the stored mapping is used.
        If aIoh IsNot Nothing Then
            ' Posted because 項目指定 is modal.
            P.Post(Sub() oDio.BtnSet1.PerformClick())
            Dim oIoh = P.WaitForm(Of ImportExportForm)()
            ' The action and 決定 run in one call on the UI thread, so nothing else runs between
            ' them.
            P.OnUi(Sub()
                       aIoh(oIoh)
                       oIoh.BtnEnt1.PerformClick()
                   End Sub)
            ' Waits for 項目指定 to hide before the data dialog's 決定.
            WaitFor(Function() Not oIoh.Visible)
        End If
        ' Any messages that follow are answered by the caller through P.Answer.
        P.OnUi(Sub() oDio.BtnEnt1.PerformClick())
    End Sub

    ''' <summary>ファイル>「一覧選択」インポート of a file; returns the keys of the customers it added.</summary>
    Private Function ImportList(ByVal qFil As String, ByVal nFld As Integer, ByVal nDat As Integer, ByVal aIoh As Action(Of ImportExportForm)) As String()
        ' Snapshot of the keys before the import, to pick out the new ones afterwards.
        Dim oOld = New HashSet(Of String)(ListKeys())
        ' Counts the non-empty lines, one per customer.
        Dim nLin = File.ReadAllText(qFil, oSjis).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length
        P.Post(Sub() P.MainWindow.AssignFileMenuItem.PerformClick())
        FillDio(P.WaitForm(Of DataIoForm)(), qFil, nFld, nDat, aIoh)
        Assert.Contains("顧客データをインポートします", P.Answer())
        ' Waits for the list to show old + new rows. For example, 5 existing rows and a 2-line
        ' file wait for 7.
        WaitFor(Function() DialogLauncher.ListWindow.GridSheet.Visible AndAlso DialogLauncher.ListWindow.GridSheet.MaxRows = oOld.Count + nLin)
        ' Keys are sorted by their numeric value. Callers take element 0 as the file's first line.
        Return ListKeys().Where(Function(q) Not oOld.Contains(q)).OrderBy(Function(q) Decimal.Parse(q)).ToArray()
    End Function

    Private Function ListKeys() As String()
        ' Column 86 of each list row holds the key.
        Return P.OnUi(Function() Enumerable.Range(1, DialogLauncher.ListWindow.GridSheet.MaxRows).Select(Function(n) AppData.q1AasA(86, n)).ToArray())
    End Function

    Private Function RowOf(ByVal qIdz As String) As Integer
        ' One-based row. A key that is not found gives 0, because IndexOf returns -1.
        Return Array.IndexOf(ListKeys(), qIdz) + 1
    End Function

    ''' <summary>The text the customer list shows in q1AasA column nCol of row nRow.</summary>
    Private Function ListText(ByVal nCol As Integer, ByVal nRow As Integer) As String
        ' Both values are shifted to the zero-based sheet: q1AasA column 3, row 1 is cell (2,0).
        Return CellText(DialogLauncher.ListWindow.GridSheet, nCol - 1, nRow - 1)
    End Function

    Private Function CellText(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer) As String
        ' Moving the cell and reading its text happen in one UI call, so nothing changes in
        ' between.
        Return P.OnUi(Function()
                          oXta.CellPosition = New Position(nCol, nRow)
                          Return oXta.CellText
                      End Function)
    End Function

    Private Function HistoryRow(ByVal nRow As Integer) As String()
        ' Eight columns: the seven history fields and the running total.
        Return Enumerable.Range(0, 8).Select(Function(c) CellText(DialogLauncher.HistoryWindow.Grid, c, nRow - 1)).ToArray()
    End Function

    ''' <summary>Removes the customers a test imported (as 顧客ファイル削除 does); the list reloads.</summary>
    Private Sub DeleteCustomers(ByVal qIdz() As String)
        ' Nothing to delete when there are no keys.
        If qIdz.Length = 0 Then Return
        P.OnUi(Sub()
                   ' An empty first element makes the keys sit at indexes 1 to n.
                   Dim qKey = New String() {""}.Concat(qIdz).ToArray()
                   ' New Integer(n) {} has n + 1 elements, because VB takes the bound as the upper
                   ' index.
                   DataLoader.RunFileOperation("del", SheetHelpers.o1App.nGrpNow, 0, qIdz.Length, New Integer(qIdz.Length) {}, qKey)
               End Sub)
    End Sub

    ''' <summary>Imports one customer, picks its row in the list and opens 画面>履歴入力 (empty history).</summary>
    Private Function OpenHistoryOfNewCustomer() As String()
        ' One line with only a name; the other items import empty.
        Dim qFil = Path.Combine(qDir, "one.txt")
        File.WriteAllText(qFil, "履歴太郎" & vbCrLf, oSjis)
        Dim qIdz = ImportList(qFil, 1, 1, Sub(f) f.BtnAll1.PerformClick())
        Dim nRow = RowOf(qIdz(0))
        ' Selecting the row makes the history screen open for that customer.
        P.OnUi(Sub() DialogLauncher.ListWindow.GridSheet.ActivePosition = New Position(2, nRow - 1))
        ' Posted because opening the history screen may not return right away.
        P.Post(Sub() P.MainWindow.AnalysisItemThree.PerformClick())
        ' Waits until the history screen is the active kind and its window is visible.
        WaitFor(Function() AppData.q1AaaKnd = "aah" AndAlso DialogLauncher.HistoryWindow.Visible)
        ' Starts from an empty history.
        Assert.Equal(0, P.OnUi(Function() SheetHelpers.nZzc_AahRowS(0, 0)))
        Return qIdz
    End Function

    ''' <summary>画面>一覧選択 without saving what the test changed.</summary>
    Private Sub LeaveHistory()
        ' Read before switching, because a save prompt is expected only when there are changes.
        Dim bChg = P.OnUi(Function() AppData.b1Chg)
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        ' Declines saving the changes.
        If bChg Then Assert.Contains("保存しますか？", P.Answer(False))
        ' Waits until the list screen is the active kind again.
        WaitFor(Function() AppData.q1AaaKnd = "aas")
    End Sub

    ''' <summary>Clicks a button or check box cell the way the mouse does (the cell becomes the active one).</summary>
    Private Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        ' Posted because the click may open a modal dialog.
        P.Post(Sub() Click(oXta, nCol, nRow))
    End Sub

    Private Shared Sub Click(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        ' Sets the active position and activates the cell, so the cell both becomes the active one
        ' and gets its click action.
        oXta.ActivePosition = New Position(nCol, nRow)
        oXta.ActivateCell(nCol, nRow)
    End Sub

    ''' <summary>Types a full path into Mono's open / save file dialog and presses its Open / Save button.</summary>
    Private Sub AnswerFileDialog(ByVal qFil As String)
        ' Mono's file dialog is found by its nested type name.
        Dim oDlg = P.WaitForm(Of Form)(Function(f) f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")
        P.OnUi(Sub()
                   ' The exact type check skips ComboBox subclasses; the editable DropDown box is
                   ' the file-name box.
                   oDlg.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = qFil
                   ' The accept button is the dialog's Open or Save button.
                   CType(oDlg.AcceptButton, Button).PerformClick()
               End Sub)
        ' Waits until the file dialog has closed.
        WaitFor(Function() Not oDlg.Visible)
    End Sub

    Private Sub WaitFor(ByVal fn As Func(Of Boolean))
        ' Gives up after 30 seconds with a TimeoutException.
        Dim dEnd = DateTime.Now.AddSeconds(30)
        ' The condition is evaluated on the UI thread, every 100 ms.
        Do Until P.OnUi(fn)
            If DateTime.Now > dEnd Then Throw New TimeoutException()
            Thread.Sleep(100)
        Loop
    End Sub
End Class
