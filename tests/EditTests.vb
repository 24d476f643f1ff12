Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Editing on the grids: the 編集 commands inside a cell, the 履歴 row commands, the check count and
''' the running total, masters (lookup, register, edit, maintenance), postcode, memo, extended input,
''' list change, extracted-list change, My Number, update date, deposit marks, age and barcode
''' management. Each test starts and ends on the list screen and puts back the customer data it changed.
''' </summary>
<Collection("program")>
Public Class EditTests
    ''' <summary>
    ''' The fixture is shared by every class in the "program" collection, so each test sees what the
    ''' previous one left; that is why each test ends on the list and undoes its data.
    ''' </summary>
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

#Region "helpers"
    Private ReadOnly Property W As MainForm
        Get
            Return P.MainWindow
        End Get
    End Property

    ''' <summary>
    ''' Read again on each use, so the sheet always comes from the entry window DialogLauncher holds
    ''' at that moment.
    ''' </summary>
    Private Shared ReadOnly Property Aab As Sheet
        Get
            Return DialogLauncher.EntryWindow.XtaAab1
        End Get
    End Property

    Private Shared ReadOnly Property Aah As Sheet
        Get
            Return DialogLauncher.HistoryWindow.Grid
        End Get
    End Property

    ''' <summary>
    ''' The keyboard helpers and EditBox all go through this, and First throws if the sheet holds no
    ''' DataGridView.
    ''' </summary>
    Private Shared Function GridOf(ByVal oXta As Sheet) As DataGridView
        Return oXta.Controls.OfType(Of DataGridView)().First()
    End Function

    ''' <summary>A key as the keyboard gives it to a control (its KeyDown, or KeyPress for a character).</summary>
    Private Shared Sub Key(ByVal oCtl As Control, ByVal k As Keys)
        ' OnKeyDown is protected, so it is reached by reflection; invoking the base method still
        ' runs any override, but the key skips the message loop, and with it the form's key
        ' preview.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oCtl, {New KeyEventArgs(k)})
    End Sub

    Private Shared Sub KeyChar(ByVal oCtl As Control, ByVal ch As Char)
        ' Same route for a character; the grid sees a KeyPress with no KeyDown before it.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oCtl, {New KeyPressEventArgs(ch)})
    End Sub

    ''' <summary>The open in-cell edit box of a sheet, or Nothing.</summary>
    Private Shared Function EditBox(ByVal oXta As Sheet) As TextBox
        ' Hidden text boxes are passed over, so only an edit in progress counts; with none,
        ' FirstOrDefault gives Nothing and a caller that uses the result at once fails on it.
        Return GridOf(oXta).Controls.OfType(Of TextBox)().FirstOrDefault(Function(t) t.Visible)
    End Function

    ''' <summary>Clicks a cell and types: the first key opens the in-cell edit, the rest go into it.</summary>
    Private Shared Sub Type(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal q As String)
        ' The first character must open the in-cell edit, or EditBox gives Nothing on the next
        ' line; q needs at least one character, since q(0) throws on an empty string.
        oXta.ActivePosition = New Position(nCol, nRow)
        KeyChar(GridOf(oXta), q(0))
        ' SelectedText puts the rest in at the caret in one step, after the character the key
        ' press typed.
        EditBox(oXta).SelectedText = q.Substring(1)
    End Sub

    ''' <summary>Space on a check box or button cell (a click on it).</summary>
    Private Shared Sub Press(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        oXta.ActivePosition = New Position(nCol, nRow)
        Key(GridOf(oXta), Keys.Space)
    End Sub

    Private Shared Function Col(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRows As Integer) As String
        ' Joins each row's shown Text with |, so empty cells remain as empty fields: rows "a", ""
        ' and "b" give "a||b", the form the expected strings below are written in.
        Return String.Join("|", Enumerable.Range(0, nRows).Select(Function(r) oXta(nCol, r).Text))
    End Function

    ''' <summary>Back to the list (画面>一覧選択), dropping unsaved changes.</summary>
    Private Sub ToList()
        ' "aas" in q1AaaKnd is taken as the list screen, so calling this while already on the list
        ' does nothing.
        If P.OnUi(Function() AppData.q1AaaKnd) = "aas" Then Return
        ' With unsaved changes the switch asks whether to save, so the click runs through Begin
        ' and the answer False drops the changes.
        If P.OnUi(Function() AppData.b1Chg) Then
            Dim t = Begin(Sub() W.AnalysisItemOne.PerformClick())
            Assert.Contains("保存しますか", P.Answer(False))
            Finish(t)
        Else
            P.OnUi(Sub() W.AnalysisItemOne.PerformClick())
        End If
        ' Checks that the switch really happened, so the next test starts from the list.
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
    End Sub

    ''' <summary>ファイル>保存, then back to the list and into the screen again, which reloads the record.</summary>
    Private Sub SaveAndReload(ByVal oScreen As ToolStripMenuItem)
        ' The assert stops the test before the plain click below, which is not run through Begin
        ' and so leaves no one to answer a save question.
        P.OnUi(Sub() W.SaveFileMenuItem.PerformClick())
        Assert.False(P.OnUi(Function() AppData.b1Chg))
        P.OnUi(Sub() W.AnalysisItemOne.PerformClick())
        P.OnUi(Sub() oScreen.PerformClick())
    End Sub

    ''' <summary>
    ''' Set by the posted action once it returns or throws; Finish polls it from the test thread.
    ''' </summary>
    Private Class Pending
        Public Done As Boolean
    End Class

    ''' <summary>Starts a user action that opens dialogs (it runs on the program's thread); Finish waits until it has returned.</summary>
    Private Function Begin(ByVal act As Action) As Pending
        ' The action is posted rather than waited on, so this thread stays free to answer the
        ' dialogs it opens; Done is set in Finally, so Finish returns whether the action ended
        ' normally or with an exception.
        Dim o As New Pending
        P.Post(Sub()
                   Try
                       act()
                   Finally
                       o.Done = True
                   End Try
               End Sub)
        Return o
    End Function

    Private Shared Sub Finish(ByVal o As Pending)
        ' Polls every 50 ms for up to 30 s; a dialog left unanswered keeps the action from
        ' returning and shows up here as TimeoutException.
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until o.Done
            If DateTime.Now > dEnd Then Throw New TimeoutException("the action did not return")
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Picks a row of the class selection (sel1 "cla") and confirms it.</summary>
    Private Sub PickClass(ByVal nRow As Integer)
        ' Only picks and confirms; the caller must Finish the action that opened the selection
        ' window.
        Dim f = P.WaitForm(Of SelectionForm)()
        P.OnUi(Sub()
                   f.SelectionSheet.ActivePosition = New Position(0, nRow)
                   f.BtnEnt1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>設定>項目設定, 一般: sets one 項目の割り当て row (its list index, 0 = なし), saves and closes.</summary>
    Private Sub AssignItem(ByVal nRow As Integer, ByVal nItem As Integer)
        ' The value goes into column 0 of row nRow on the general sheet; save comes before close,
        ' and Begin lets the menu click return once the window is closed.
        Dim t = Begin(Sub() W.SettingsHeaderMenuItem.PerformClick())
        Dim f = P.WaitForm(Of ClassSettingsForm)()
        P.OnUi(Sub()
                   f.XtaGen1(0, nRow).Value = nItem
                   f.BtnSve1.PerformClick()
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(t)
    End Sub

    ''' <summary>The list screen's cell in the current customer's row.</summary>
    Private Function ListCell(ByVal nCol As Integer) As String
        ' Reads the row under the list's cursor, so it holds the edited customer only while the
        ' list's ActivePosition stays on that customer.
        Return P.OnUi(Function() DialogLauncher.ListWindow.GridSheet(nCol, DialogLauncher.ListWindow.GridSheet.ActivePosition.Row).Text)
    End Function

    ''' <summary>拡張>一覧変更 from the current customer (or every customer) to the last: writes one list column and saves.</summary>
    Private Sub ChangeList(ByVal nCol As Integer, ByVal q As String, Optional ByVal bAll As Boolean = False)
        ' The range window comes first; its cell (0,0) set to 1 takes in every customer, otherwise
        ' the enter keeps the range from the current customer.
        Dim t = Begin(Sub() W.DChangeMenuItem.PerformClick())
        Dim r = P.WaitForm(Of RangeSelectionForm)()
        P.OnUi(Sub()
                   If bAll Then r.RangeSheet(0, 0).Value = 1
                   r.BtnEnt1.PerformClick()
               End Sub)
        Dim f = P.WaitForm(Of ListEditForm)()
        P.OnUi(Sub()
                   ' With bAll every row of the edit sheet gets q; without it only row 0, the
                   ' current customer's row.
                   For n = 0 To If(bAll, f.DataSheet.MaxRows - 1, 0)
                       f.DataSheet(nCol, n).Text = q
                   Next
                   f.BtnSve1.PerformClick()
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(t)
    End Sub

    Private Function MasterFile() As String
        ' The master tests delete this file when they end, so each one starts with no master list
        ' for item 1.
        Return Path.Combine(P.DataFolder, "kob5xm100101.msx")      'class 1, basic-entry text item 1
    End Function
#End Region

#Region "編集 (in-cell commands)"
    <Fact>
    Public Sub EditCommandsCutCopyPasteAndUndoInsideTheCell()
        ' Nothing here is saved; ToList at the end drops the edits.
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        P.OnUi(Sub()
                   Type(Aab, 1, 0, "abcdef")
                   ' Select(3, 2) picks "de" in "abcdef" (start 3, length 2), so the cut leaves
                   ' "abcf" and puts "de" on the clipboard.
                   EditBox(Aab).Select(3, 2)
                   W.CutEditMenuItem.PerformClick()
               End Sub)
        ' the cut leaves the cell in edit, so End and the next command act on the same text
        Assert.Equal("abcf", P.OnUi(Function() EditBox(Aab).Text))
        Assert.Equal("de", P.OnUi(Function() Clipboard.GetText()))
        P.OnUi(Sub()
                   ' End moves the caret after "abcf", so the paste appends and gives "abcf" +
                   ' "de" = "abcfde".
                   Key(EditBox(Aab), Keys.End)
                   W.PasteToolButton.PerformClick()
               End Sub)
        Assert.Equal("abcfde", P.OnUi(Function() EditBox(Aab).Text))
        ' text the commands put in is not undone (the typing before it stays as it is)
        P.OnUi(Sub() W.UndoEditMenuItem.PerformClick())
        Assert.Equal("abcfde", P.OnUi(Function() EditBox(Aab).Text))
        P.OnUi(Sub()
                   ' Select all, copy, then delete: the clipboard keeps "abcfde" while the box is
                   ' emptied.
                   W.MnuEAll.PerformClick()
                   W.CopyToolButton.PerformClick()
                   W.MnuEDel.PerformClick()
               End Sub)
        Assert.Equal("abcfde", P.OnUi(Function() Clipboard.GetText()))
        Assert.Equal("", P.OnUi(Function() EditBox(Aab).Text))
        ' undo takes back typing
        P.OnUi(Sub()
                   EditBox(Aab).SelectedText = "xyz"
                   W.UndoEditMenuItem.PerformClick()
               End Sub)
        Assert.Equal("", P.OnUi(Function() EditBox(Aab).Text))
        ToList()
    End Sub

    <Fact>
    Public Sub EditCommandsWorkInAHistoryAmountCell()
        P.OnUi(Sub() W.AnalysisItemThree.PerformClick())
        P.OnUi(Sub()
                   ' Column 6 takes the amount and column 7 shows the running total; row 1 gets
                   ' "9" followed by the pasted "1200", so 91,200, and its total is 1,200 + 91,200
                   ' = 92,400.
                   Type(Aah, 6, 0, "1200")
                   W.MnuEAll.PerformClick()
                   W.CopyEditMenuItem.PerformClick()
                   Type(Aah, 6, 1, "9")
                   Key(EditBox(Aah), Keys.End)
                   W.PasteEditMenuItem.PerformClick()
                   ' Moving the cursor off row 1 ends its edit, so Col reads the committed,
                   ' formatted values.
                   Aah.ActivePosition = New Position(2, 2)
               End Sub)
        Assert.Equal("1,200|91,200", P.OnUi(Function() Col(Aah, 6, 2)))
        Assert.Equal("1,200|92,400", P.OnUi(Function() Col(Aah, 7, 2)))
        ToList()
    End Sub
#End Region

#Region "履歴 (history rows)"
    <Fact>
    Public Sub HistoryRowCommandsMoveCopyAndDeleteRows()
        P.OnUi(Sub() W.AnalysisItemThree.PerformClick())
        P.OnUi(Sub()
                   Type(Aah, 2, 0, "one") : Type(Aah, 6, 0, "1000")
                   Type(Aah, 2, 1, "two") : Type(Aah, 6, 1, "250")
                   Type(Aah, 2, 2, "three") : Type(Aah, 6, 2, "5")
               End Sub)
        ' Each row command acts on the cursor's row, so the cursor is put on column 2 of that row
        ' before the click.
        Dim RowCmd = Sub(m As ToolStripItem, nRow As Integer)
                         P.OnUi(Sub()
                                    Aah.ActivePosition = New Position(2, nRow)
                                    m.PerformClick()
                                End Sub)
                     End Sub
        RowCmd(W.RecentInsertMenuItem, 1)                   'one, -, two, three
        RowCmd(W.RecentUpdateMenuItem, 2)                   'one, two, -, three
        RowCmd(W.DownloadToolButton, 0)                      'two, one, -, three
        ' Copies row 1 ("one") for the paste into row 3 on the next line; the copy itself leaves
        ' the rows as they are.
        RowCmd(W.RRcpMenuItem, 1)
        RowCmd(W.RRpsMenuItem, 3)                           'two, one, -, one, three
        RowCmd(W.RRctMenuItem, 2)                           'two, one, one, three
        Assert.Equal("two|one|one|three|", P.OnUi(Function() Col(Aah, 2, 5)))
        ' Amounts 250, 1000, 1000 and 5 add up row by row to 250, 1,250, 2,250 and 2,255; the
        ' empty fifth row shows nothing.
        Assert.Equal("250|1,250|2,250|2,255|", P.OnUi(Function() Col(Aah, 7, 5)))
        RowCmd(W.RecentListMenuItem, 0)
        ' The command leaves the cursor on row 4, just below the four written rows.
        Assert.Equal(4, P.OnUi(Function() Aah.ActivePosition.Row))
        ' with 履歴行削除確認 on, the delete asks first
        P.OnUi(Sub() W.DeleteHeaderCheckBox.Checked = True)
        ' With the question on, the delete runs under Begin; answering False keeps every row.
        Dim t = Begin(Sub()
                          Aah.ActivePosition = New Position(2, 1)
                          W.RecentDeleteMenuItem.PerformClick()
                      End Sub)
        Assert.Contains("現在の履歴行（2行目）を削除します。", P.Answer(False))
        Finish(t)
        Assert.Equal("two|one|one|three|", P.OnUi(Function() Col(Aah, 2, 5)))
        ' No position is set, so the cursor is still on row 1 from the refused delete; answering
        ' True removes that "one".
        t = Begin(Sub() W.RecentDeleteMenuItem.PerformClick())
        P.Answer(True)
        Finish(t)
        ' Turned off before the asserts, so a failing assert does not leave the question on for
        ' later tests.
        P.OnUi(Sub() W.DeleteHeaderCheckBox.Checked = False)
        Assert.Equal("two|one|three||", P.OnUi(Function() Col(Aah, 2, 5)))
        ' Totals after the delete: 250, 250 + 1,000 = 1,250, then 1,250 + 5 = 1,255.
        Assert.Equal("250|1,250|1,255||", P.OnUi(Function() Col(Aah, 7, 5)))
        ToList()
    End Sub

    <Fact>
    Public Sub HistoryCheckMarksAreCountedAndKeptWhenSaved()
        P.OnUi(Sub() W.AnalysisItemThree.PerformClick())
        P.OnUi(Sub()
                   Type(Aah, 2, 0, "one")
                   Press(Aah, 0, 0)
                   ' a row with only its check mark, below the last written row
                   Press(Aah, 0, 3)
               End Sub)
        SaveAndReload(W.AnalysisItemThree)
        ' The header of column 0 counts checked rows: rows 0 and 3 give 2.
        Assert.Contains("（計：2）", P.OnUi(Function() Aah.ColumnHeaders(0).Caption))
        ' Check cells give 1 when checked and 0 when not, so 1|0|0|1 shows the lone mark on row 3
        ' survived the save.
        Assert.Equal("1|0|0|1", P.OnUi(Function() String.Join("|", Enumerable.Range(0, 4).Select(Function(r) Aah(0, r).Value))))
        ' put the record back: delete the rows and save
        P.OnUi(Sub()
                   ' Four deletes on row 0 clear rows 0 to 3, since each delete moves the rows
                   ' below it up.
                   For n = 1 To 4
                       Aah.ActivePosition = New Position(2, 0)
                       W.RecentDeleteMenuItem.PerformClick()
                   Next
               End Sub)
        SaveAndReload(W.AnalysisItemThree)
        Assert.Contains("（計：0）", P.OnUi(Function() Aah.ColumnHeaders(0).Caption))
        ToList()
    End Sub

    <Fact>
    Public Sub HistoryRunningTotalIsSavedForTheList()
        P.OnUi(Sub() W.AnalysisItemThree.PerformClick())
        P.OnUi(Sub()
                   Type(Aah, 2, 0, "one") : Type(Aah, 6, 0, "900")
                   Type(Aah, 2, 1, "two") : Type(Aah, 6, 1, "5000")
                   W.SaveFileMenuItem.PerformClick()
               End Sub)
        ' ListCell reads the list, so the test goes back to it before the check.
        ToList()
        ' 履歴累計数値 (dAahNum2): the last running total, not the last 数値1
        Assert.Equal(5900.0, AppUtilities.d_Cchg(ListCell(79)))
        ' The two rows are deleted again and the record saved, so the customer's history is empty
        ' once more.
        P.OnUi(Sub()
                   W.AnalysisItemThree.PerformClick()
                   For n = 1 To 2
                       Aah.ActivePosition = New Position(2, 0)
                       W.RecentDeleteMenuItem.PerformClick()
                   Next
                   W.SaveFileMenuItem.PerformClick()
               End Sub)
        ToList()
    End Sub
#End Region

#Region "マスタ"
    <Fact>
    Public Sub MasterRegisterThenCallFillsTheItem()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        ' Registers "Tokyo" and then "Osaka" from cell (1,0) into the master of class row 0.
        For Each q In {"Tokyo", "Osaka"}
            P.OnUi(Sub() Type(Aab, 1, 0, q))
            Dim t = Begin(Sub() W.ToolsMsrMenuItem.PerformClick())
            PickClass(0)
            Finish(t)
        Next
        ' The first registration creates item 1's master file.
        Assert.True(File.Exists(MasterFile()))
        ' item 2 has no master yet: its first entry starts a list of its own
        P.OnUi(Sub() Type(Aab, 1, 1, "Blue"))
        Dim tReg = Begin(Sub() W.ToolsMsrMenuItem.PerformClick())
        PickClass(0)
        Finish(tReg)
        ' Calling item 2's master shows only "Blue", so the two items keep separate lists.
        tReg = Begin(Sub() W.ToolsMscMenuItem.PerformClick())
        PickClass(0)
        Dim m2 = P.WaitForm(Of MasterForm)()
        Assert.Equal("Blue", P.OnUi(Function() Col(m2.XtaGen1, 1, m2.XtaGen1.MaxRows)))
        P.OnUi(Sub() m2.BtnEsc1.PerformClick())
        Finish(tReg)
        ' Typing into (1,0) puts the cursor back on item 1, so the call opens item 1's list; the
        ' pick below replaces the "x".
        P.OnUi(Sub() Type(Aab, 1, 0, "x"))
        Dim tCall = Begin(Sub() W.ToolsMscMenuItem.PerformClick())
        PickClass(0)
        Dim m = P.WaitForm(Of MasterForm)()
        ' The list shows Osaka before Tokyo, the reverse of the order they were registered in.
        Assert.Equal("Osaka|Tokyo", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        ' 抽出 keeps the rows that hold the text; 抽出クリア brings the list back
        P.OnUi(Sub()
                   ' "ky" is in Tokyo and not in Osaka; (3,1) on the master sheet runs 抽出 and
                   ' (4,1) runs 抽出クリア.
                   Type(m.MasterSheet, 2, 1, "ky")
                   Press(m.MasterSheet, 3, 1)
               End Sub)
        Assert.Equal("Tokyo", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        P.OnUi(Sub() Press(m.MasterSheet, 4, 1))
        Assert.Equal("Osaka|Tokyo", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        P.OnUi(Sub()
                   ' Row 1 of the restored list is Tokyo; confirming writes it into (1,0) and
                   ' marks the record changed.
                   m.XtaGen1.ActivePosition = New Position(1, 1)
                   m.BtnEnt1.PerformClick()
               End Sub)
        Finish(tCall)
        Assert.Equal("Tokyo", P.OnUi(Function() Aab(1, 0).Text))
        Assert.True(P.OnUi(Function() AppData.b1Chg))
        ToList()
        ' Both files are removed, item 1's and item 2's (100201 in place of 100101), so the next
        ' test starts without them.
        File.Delete(MasterFile())
        File.Delete(MasterFile().Replace("100101", "100201"))
    End Sub

    <Fact>
    Public Sub MasterEditTidiesSortsMovesAndSavesTheList()
        P.OnUi(Sub()
                   W.AnalysisItemTwo.PerformClick()
                   ' The cursor on item 1's cell makes the edit open item 1's master.
                   Aab.ActivePosition = New Position(1, 0)
               End Sub)
        Dim tEdit = Begin(Sub() W.ToolsMseMenuItem.PerformClick())
        PickClass(0)
        Dim m = P.WaitForm(Of MasterForm)()
        P.OnUi(Sub()
                   Dim n = 0
                   ' Row 0 is there already, so 行追加 at (2,3) runs before each later entry, giving
                   ' five rows with a repeated "Osaka" and one left empty.
                   For Each q In {"Tokyo", "Osaka", "Osaka", "", "Nagoya"}
                       If n > 0 Then Press(m.MasterSheet, 2, 3)                       '行追加
                       If q <> "" Then Type(m.XtaGen1, 1, n, q)
                       n += 1
                   Next
               End Sub)
        ' 整理 asks first and then reports, so it takes two answers; one repeat and one blank go,
        ' and Tokyo|Osaka|Nagoya stays in first-seen order.
        Dim t = Begin(Sub() Press(m.MasterSheet, 0, 4))                                '整理
        P.Answer(True)
        Dim q1Msg = P.Answer(True)
        Finish(t)
        Assert.Contains("同一データ数： 1", q1Msg)
        Assert.Contains("空白データ数： 1", q1Msg)
        Assert.Equal("Tokyo|Osaka|Nagoya", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        P.OnUi(Sub() Press(m.MasterSheet, 1, 0))                                       '昇順
        Assert.Equal("Nagoya|Osaka|Tokyo", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        P.OnUi(Sub() m.XtaGen1.ActivePosition = New Position(1, 0))
        ' Moving row 0 up is refused with a message, and the list stays as it was.
        t = Begin(Sub() Press(m.MasterSheet, 3, 3))                                    '上移動
        Assert.Contains("現在行が最上行ですので、行移動できません。", P.Answer())
        Finish(t)
        ' Down on row 0 gives Osaka|Nagoya|Tokyo; inserting at row 2 leaves an empty row there,
        ' which "Kobe" fills, before Tokyo.
        P.OnUi(Sub()
                   m.XtaGen1.ActivePosition = New Position(1, 0)
                   Press(m.MasterSheet, 4, 3)                                          '下移動
                   m.XtaGen1.ActivePosition = New Position(1, 2)
                   Press(m.MasterSheet, 0, 3)                                          '行挿入
                   Type(m.XtaGen1, 1, 2, "Kobe")
               End Sub)
        Assert.Equal("Osaka|Nagoya|Kobe|Tokyo", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        P.OnUi(Sub()
                   ' Deleting row 1 drops Nagoya, so Osaka|Kobe|Tokyo is what gets saved.
                   m.XtaGen1.ActivePosition = New Position(1, 1)
                   Press(m.MasterSheet, 1, 3)                                          '行削除
                   m.BtnSve1.PerformClick()
                   m.BtnClo1.PerformClick()
               End Sub)
        Finish(tEdit)
        ' edit again: the saved list, with the empty input row below it
        tEdit = Begin(Sub() W.ToolsMseMenuItem.PerformClick())
        PickClass(0)
        m = P.WaitForm(Of MasterForm)()
        Assert.Equal("Osaka|Kobe|Tokyo|", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        ' 全行削除 leaves one empty row; closing then asks whether to save
        t = Begin(Sub() Press(m.MasterSheet, 5, 3))
        ' The first answer confirms the delete of every row.
        P.Answer(True)
        Finish(t)
        Assert.Equal("", P.OnUi(Function() Col(m.XtaGen1, 1, m.XtaGen1.MaxRows)))
        t = Begin(Sub() m.BtnClo1.PerformClick())
        ' Answering False leaves the saved three-row list on disk; the file is deleted below
        ' anyway.
        Assert.Contains("保存しますか", P.Answer(False))
        Finish(t)
        Finish(tEdit)
        ToList()
        File.Delete(MasterFile())
    End Sub

    <Fact>
    Public Sub MasterEditGoesOnAfterTidying()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Dim tEdit = Begin(Sub() W.ToolsMseMenuItem.PerformClick())
        PickClass(0)
        Dim m = P.WaitForm(Of MasterForm)()
        P.OnUi(Sub()
                   ' Two equal entries give 整理 one repeat to remove.
                   Type(m.XtaGen1, 1, 0, "Tokyo")
                   Press(m.MasterSheet, 2, 3)                                          '行追加
                   Type(m.XtaGen1, 1, 1, "Tokyo")
               End Sub)
        Dim t = Begin(Sub() Press(m.MasterSheet, 0, 4))                                '整理
        P.Answer(True)
        P.Answer(True)
        Finish(t)
        P.OnUi(Sub() Type(m.XtaGen1, 1, 0, "Kyoto"))
        ' After tidying, typing into a cell must still open the edit box with the typed text.
        Assert.Equal("Kyoto", P.OnUi(Function() EditBox(m.XtaGen1).Text))
        t = Begin(Sub() m.BtnClo1.PerformClick())
        ' Nothing is saved, so this test leaves no master file behind.
        Assert.Contains("保存しますか", P.Answer(False))
        Finish(t)
        Finish(tEdit)
        ToList()
    End Sub
#End Region

#Region "機能・拡張"
    <Fact>
    Public Sub PostcodeAndAddressConvertThroughTheShippedDictionary()
        AssignItem(8, 1)                                    '郵便番号の項目 = 文字１
        AssignItem(9, 2)                                    '住所の項目 = 文字２
        P.OnUi(Sub()
                   W.AnalysisItemTwo.PerformClick()
                   Type(Aab, 1, 0, "100-0001")
               End Sub)
        ' The conversion shows its message first; after the answer, item 2 holds the address for
        ' 100-0001.
        Dim t = Begin(Sub() W.ExportUpdatesMenuItem.PerformClick())
        Assert.Contains("郵便番号（100-0001）より住所を変換します。", P.Answer())
        Finish(t)
        ' 都道府県を含めない (the local setting's start): the dictionary's 4-character prefecture is dropped
        Assert.Equal("千代田区千代田", P.OnUi(Function() Aab(1, 1).Text))
        ' The reverse run below reads this address from item 2 and writes its postcode into item
        ' 1.
        P.OnUi(Sub() Type(Aab, 1, 1, "大阪府大阪市北区梅田３丁目１－１"))
        t = Begin(Sub() W.ExportSettingsMenuItem.PerformClick())
        P.Answer()
        Finish(t)
        Assert.Equal("530-0001", P.OnUi(Function() Aab(1, 0).Text))
        ToList()
        ' Both rows go back to 0 (なし), so later tests see the items unassigned.
        AssignItem(8, 0)
        AssignItem(9, 0)
    End Sub

    <Fact>
    Public Sub MemoIsKeptWithTheCustomer()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        ' Opens the memo window, sets its text and closes it; the close keeps the text, as the
        ' reopened memo shows after the reload.
        Dim WriteMemo = Sub(q As String)
                            Dim t = Begin(Sub() W.UOboMenuItem.PerformClick())
                            Dim f = P.WaitForm(Of MemoInputForm)()
                            P.OnUi(Sub()
                                       f.TxtObo1.Text = q
                                       Key(f.TxtObo1, Keys.End)
                                       f.BtnClo1.PerformClick()
                                   End Sub)
                            Finish(t)
                        End Sub
        WriteMemo("call back on Monday")
        SaveAndReload(W.AnalysisItemTwo)
        Dim tMemo = Begin(Sub() W.UOboMenuItem.PerformClick())
        Dim m = P.WaitForm(Of MemoInputForm)()
        Assert.Equal("call back on Monday", P.OnUi(Function() m.TxtObo1.Text))
        P.OnUi(Sub() m.BtnClo1.PerformClick())
        Finish(tMemo)
        ' An empty memo followed by a save puts the customer back.
        WriteMemo("")
        P.OnUi(Sub() W.SaveFileMenuItem.PerformClick())
        ToList()
    End Sub

    <Fact>
    Public Sub ExtendedInputCountsRowsUpToTheLastCheckedOne()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Dim t = Begin(Sub() W.UXpdMenuItem.PerformClick())
        Dim f = P.WaitForm(Of ExtendedInputForm)()
        P.OnUi(Sub()
                   Type(f.DataSheet, 0, 0, "spare key")
                   ' Checking column 3 on row 2 makes rows 0 to 2 count, so TxtXpd0 shows 3
                   ' although only row 0 has text.
                   Press(f.DataSheet, 3, 2)
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(t)
        Assert.Equal("3", P.OnUi(Function() DialogLauncher.EntryWindow.TxtXpd0.Text))
        ' The text starts with row 0's entry followed by CRLF.
        Assert.StartsWith("spare key" & vbCrLf, P.OnUi(Function() DialogLauncher.EntryWindow.TxtXpd1.Text))
        ToList()
    End Sub

    <Fact>
    Public Sub ListChangeWritesTheItemToTheCustomer()
        ' The list's column 2 is item 1 of the entry screen, cell (1,0).
        ChangeList(2, "Sapporo")
        Assert.Equal("Sapporo", ListCell(2))
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Assert.Equal("Sapporo", P.OnUi(Function() Aab(1, 0).Text))
        ToList()
        ' Emptied again, so the customer is back as before.
        ChangeList(2, "")
        Assert.Equal("", ListCell(2))
    End Sub

    <Fact>
    Public Sub EnterInTheRangeWindowConfirmsTheTypedRow()
        Dim t = Begin(Sub() W.DChangeMenuItem.PerformClick())
        Dim r = P.WaitForm(Of RangeSelectionForm)()
        P.OnUi(Sub()
                   Type(r.RangeSheet, 0, 0, "1")
                   ' Enter in the open edit box, with no button pressed, has to lead on to the
                   ' list edit window, or WaitForm finds none.
                   Key(EditBox(r.RangeSheet), Keys.Enter)
               End Sub)
        Dim f = P.WaitForm(Of ListEditForm)()
        P.OnUi(Sub() f.BtnClo1.PerformClick())
        Finish(t)
    End Sub

    <Fact>
    Public Sub ListChangeShowsInTheCellTheListCursorLeft()
        ChangeList(2, "Sapporo")
        Dim oAas = DialogLauncher.ListWindow.GridSheet
        P.OnUi(Sub()
                   ' The list cursor goes onto column 2 and then moves away; the next change must
                   ' still show its text in the cell the cursor left.
                   oAas.ActivePosition = New Position(2, oAas.ActivePosition.Row)
                   oAas.ActivePosition = New Position(3, oAas.ActivePosition.Row)
               End Sub)
        ChangeList(2, "Obihiro")
        Assert.Equal("Obihiro", ListCell(2))
        ChangeList(2, "")
        Assert.Equal("", ListCell(2))
    End Sub

    <Fact>
    Public Sub ExtractedListChangeEditsTheMatchingCustomers()
        ' 条件検索: text item 1 holds "Kushiro"
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        P.OnUi(Sub() Type(Aab, 1, 0, "Kushiro"))
        P.OnUi(Sub() W.SaveFileMenuItem.PerformClick())
        ToList()
        Dim tSch = Begin(Sub() W.SearchUpdateMenuItem.PerformClick())
        Dim s = P.WaitForm(Of ConditionSearchForm)()
        ' Condition row 0: item 文字１ containing "Kushiro", with "1" in cells 5 and 8; running it
        ' asks a question, answered True.
        Dim t = Begin(Sub()
                   s.DataSheet(1, 0).Text = "文字１"
                   s.DataSheet(3, 0).Text = "を含む"
                   s.DataSheet(5, 0).Text = "1"
                   s.DataSheet(6, 0).Text = "Kushiro"
                   s.DataSheet(8, 0).Text = "1"
                   s.BtnExe1.PerformClick()
               End Sub)
        P.Answer(True)
        Finish(t)
        Finish(tSch)
        Dim tScc = Begin(Sub() W.DSccMenuItem.PerformClick())
        Dim f = P.WaitForm(Of ConditionListForm)()
        ' The found customer is row 0, and column 2 holds item 1.
        Assert.Equal("Kushiro", P.OnUi(Function() f.DataSheet(2, 0).Text))
        P.OnUi(Sub()
                   f.DataSheet(2, 0).Text = "Kushiro East"
                   f.BtnSve1.PerformClick()
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(tScc)
        ' The saved text reaches the list's column 2 for that customer.
        Assert.Equal("Kushiro East", ListCell(2))
        ' release the search and put the item back
        tSch = Begin(Sub() W.SearchUpdateMenuItem.PerformClick())
        s = P.WaitForm(Of ConditionSearchForm)()
        ' The search is released first, so the list shows every customer again before item 1 is
        ' emptied.
        t = Begin(Sub() s.ReleaseButton.PerformClick())
        P.Answer(True)
        Finish(t)
        Finish(tSch)
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Assert.Equal("Kushiro East", P.OnUi(Function() Aab(1, 0).Text))
        P.OnUi(Sub()
                   Aab(1, 0).Text = ""
                   W.SaveFileMenuItem.PerformClick()
               End Sub)
        ToList()
    End Sub

    <Fact>
    Public Sub MyNumberRecordsAreKeptWithTheCustomer()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Dim t = Begin(Sub() W.DMynMenuItem.PerformClick())
        Dim f = P.WaitForm(Of MyNumberForm)()
        P.OnUi(Sub()
                   Type(f.EditSheet, 0, 0, "123456789012")
                   Type(f.EditSheet, 1, 0, "Hanako")
                   ' Typed into the last row shown as well, to check that row is saved with the
                   ' rest.
                   Type(f.EditSheet, 1, f.EditSheet.MaxRows - 1, "Taro")     'the last row shown is kept too
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(t)
        SaveAndReload(W.AnalysisItemTwo)
        t = Begin(Sub() W.DMynMenuItem.PerformClick())
        f = P.WaitForm(Of MyNumberForm)()
        Assert.Equal("123456789012 Hanako Taro", P.OnUi(Function() f.EditSheet(0, 0).Text & " " & f.EditSheet(1, 0).Text & " " & f.EditSheet(1, f.EditSheet.MaxRows - 1).Text))
        P.OnUi(Sub()
                   ' The three cells are cleared and the record saved, so no number stays with the
                   ' customer.
                   f.EditSheet(0, 0).Text = ""
                   f.EditSheet(1, 0).Text = ""
                   f.EditSheet(1, f.EditSheet.MaxRows - 1).Text = ""
                   f.BtnClo1.PerformClick()
               End Sub)
        Finish(t)
        P.OnUi(Sub() W.SaveFileMenuItem.PerformClick())
        ' with 使用（パスワード確認）, the password comes first; cancelling it opens nothing
        P.OnUi(Sub() SheetHelpers.Features.MynumberKind = 3)
        t = Begin(Sub() W.DMynMenuItem.PerformClick())
        Dim pw = P.WaitForm(Of PasswordForm)()
        P.OnUi(Sub() pw.BtnEsc1.PerformClick())
        Finish(t)
        ' Put back to 2 before the assert, so a failing assert does not leave the password step
        ' on.
        P.OnUi(Sub() SheetHelpers.Features.MynumberKind = 2)
        ' After the cancelled password no MyNumberForm may be open.
        Assert.False(P.OnUi(Function() Application.OpenForms.OfType(Of MyNumberForm)().Any()))
        ToList()
    End Sub

    <Fact>
    Public Sub UpdateDateAndTimeStayWhenSavedWithoutUpdating()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        SaveAndReload(W.AnalysisItemTwo)
        ' The time shown after a normal save; the save with the box off must leave it the same.
        Dim qUpd = P.OnUi(Function() DialogLauncher.EntryWindow.LblDtx1.Text)
        P.OnUi(Sub() DialogLauncher.EntryWindow.ChkUpd1.Checked = False)    '保存時に更新日時を更新する: off
        SaveAndReload(W.AnalysisItemTwo)
        ' Turned back on before the assert, so later saves update the time again.
        P.OnUi(Sub() DialogLauncher.EntryWindow.ChkUpd1.Checked = True)
        Assert.Equal(qUpd, P.OnUi(Function() DialogLauncher.EntryWindow.LblDtx1.Text))
        ToList()
    End Sub

    <Fact>
    Public Sub DepositInfoShowsEachYearsMarkInItsRow()
        ' the 入金 windows belong to this customer build
        Dim qCst = P.OnUi(Function() AppData.q1Cst)
        ' q1Cst is changed for this test and put back at the end.
        P.OnUi(Sub() AppData.q1Cst = "サンプル商事-1代理店")
        ' The list's last column identifies the customer, and the deposit list is searched for it
        ' in column 20.
        Dim qIdz = ListCell(P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxColumns) - 1)
        Dim nYer = Now.Year - 2016                          'mark columns and rows start at 2016
        ' With nYer 9, for example, the current year's mark goes in column 25 + 9 = 34 of the
        ' deposit list and shows in row 10 + 9 = 19 of the info sheet.
        Dim Marks = Sub(q2016 As String, qNow As String)
                        Dim t = Begin(Sub() DialogLauncher.RunCommand("z161", ""))      '入金一覧
                        Dim l = P.WaitForm(Of DepositListForm)(Function(x) x.GridSheet.Visible)
                        P.OnUi(Sub()
                                   ' First throws if no row holds the customer's value in column
                                   ' 20.
                                   Dim r = Enumerable.Range(0, l.GridSheet.MaxRows).First(Function(n) l.GridSheet(20, n).Text = qIdz)
                                   l.GridSheet(25, r).Text = q2016
                                   l.GridSheet(25 + nYer, r).Text = qNow
                                   l.BtnSve1.PerformClick()
                                   l.BtnClo1.PerformClick()
                               End Sub)
                        Finish(t)
                    End Sub
        Marks("○○", "○×")
        Dim tInf = Begin(Sub() DialogLauncher.RunCommand("z163", ""))          '入金情報
        Dim f = P.WaitForm(Of DepositSheetForm)(Function(x) x.DataSheet.Visible)
        Assert.Equal("○○|○×", P.OnUi(Function() f.DataSheet(0, 10).Text & "|" & f.DataSheet(0, 10 + nYer).Text))
        P.OnUi(Sub() f.BtnClo1.PerformClick())
        Finish(tInf)
        ' Empty marks put the deposit list back.
        Marks("", "")
        P.OnUi(Sub() AppData.q1Cst = qCst)
    End Sub

    <Fact>
    Public Sub DepositListSimplePrintShowsEachRowsText()
        Dim qCst = P.OnUi(Function() AppData.q1Cst)
        P.OnUi(Sub() AppData.q1Cst = "サンプル商事-1代理店")
        Dim t = Begin(Sub() DialogLauncher.RunCommand("z161", ""))             '入金一覧
        Dim l = P.WaitForm(Of DepositListForm)(Function(x) x.GridSheet.Visible)
        ' 簡易印刷: with no printer (tests/run) Mono refuses the page settings it sets first
        Dim tPrn = Begin(Sub()
                             Try
                                 l.BtnPrn1.PerformClick()
                             Catch ex As Drawing.Printing.InvalidPrinterException
                             End Try
                         End Sub)
        Assert.Contains("表左部の印刷を実行します。", P.Answer())
        Finish(tPrn)
        ' so the list's print document draws page 1 into an A4 landscape page at 72 dpi (a printed page's unit, the
        ' point), with the job's margins (15)
        Dim oBmp As New Drawing.Bitmap(842, 595)
        oBmp.SetResolution(72, 72)
        Dim nRow = P.OnUi(Function()
                              Dim oDoc = l.GridSheet.Document
                              Using g = Drawing.Graphics.FromImage(oBmp)
                                  g.Clear(Drawing.Color.White)
                                  ' Page bounds are in hundredths of an inch: A4 landscape, 11.69
                                  ' x 8.27 in, gives 1169 x 827, and margins of 15 on each side
                                  ' leave 1169 - 30 = 1139 by 827 - 30 = 797.
                                  Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(15, 15, 1139, 797), New Drawing.Rectangle(0, 0, 1169, 827), Nothing)
                                  ' OnPrintPage is protected, so reflection calls it on the
                                  ' sheet's document, drawing page 1 into the bitmap.
                                  GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oDoc, {e})
                              End Using
                              l.BtnClo1.PerformClick()
                              ' MaxRows, the number of customer rows, is what the bands are
                              ' checked against.
                              Return l.GridSheet.MaxRows
                          End Function)
        Finish(t)
        P.OnUi(Sub() AppData.q1Cst = qCst)
        ' the table's lines (dark across most of the width) bound the caption row and each customer's row; in each,
        ' ink off the columns' lines (dark all the way down the row) is its text
        Dim aDrk = Enumerable.Range(0, 595).Select(Function(y) Enumerable.Range(0, 842).Select(Function(x) oBmp.GetPixel(x, y).GetBrightness() < 0.5F).ToArray()).ToArray()
        ' A pixel row with more than 600 of its 842 pixels dark is taken as a table line.
        Dim aLin = Enumerable.Range(0, 595).Where(Function(y) aDrk(y).Count(Function(b) b) > 600).ToList()
        ' Each line is paired with the next; the band between runs from y0 + 1 to y1, and gaps of
        ' 2 or less are dropped, so lines at 100, 101 and 120 give the single band (102, 120).
        Dim aBnd = aLin.Zip(aLin.Skip(1), Function(y0, y1) Tuple.Create(y0 + 1, y1)).Where(Function(b) b.Item2 - b.Item1 > 2).ToList()
        ' One band for the caption row plus one for each customer row.
        Assert.Equal(nRow + 1, aBnd.Count)
        For Each b In aBnd
            Dim aY = Enumerable.Range(b.Item1, b.Item2 - b.Item1).ToArray()
            ' Pixel columns dark all the way down the band are column lines and are skipped; the
            ' dark pixels in the rest count as ink.
            Dim nInk = Enumerable.Range(0, 842).Where(Function(x) Not aY.All(Function(y) aDrk(y)(x))).Sum(Function(x) aY.Count(Function(y) aDrk(y)(x)))
            Assert.True(nInk > 20, "row at " & b.Item1 & ": " & nInk)
        Next
    End Sub

    <Fact>
    Public Sub AgeAndYearsAreWorkedOutFromTheDateItems()
        AssignItem(20, 1)                                   '年齢を計算する日付項目 = 日付１
        AssignItem(21, 2)                                   '年数を計算する日付項目 = 日付２
        P.OnUi(Sub()
                   W.AnalysisItemTwo.PerformClick()
                   ' completed years: the 36th birthday and the first full year are tomorrow
                   Type(Aab, 7, 0, Today.AddYears(-36).AddDays(1).ToString("yyyy\/MM\/dd"))
                   Type(Aab, 7, 1, Today.AddYears(-1).AddDays(1).ToString("yyyy\/MM\/dd"))
               End Sub)
        SaveAndReload(W.AnalysisItemTwo)
        ' The birthday and the full year fall tomorrow, so the results are 35 and 0.
        Assert.Equal("年齢： 35歳", P.OnUi(Function() Aab(10, 12).Text))
        Assert.Equal("年数： 0年", P.OnUi(Function() Aab(10, 13).Text))
        P.OnUi(Sub()
                   ' With both dates cleared, the age shows －.
                   Aab(7, 0).Value = Nothing
                   Aab(7, 1).Value = Nothing
               End Sub)
        SaveAndReload(W.AnalysisItemTwo)
        Assert.Equal("年齢： －歳", P.OnUi(Function() Aab(10, 12).Text))
        ToList()
        AssignItem(20, 0)
        AssignItem(21, 0)
    End Sub

    <Fact>
    Public Sub BarcodeManagementNumbersTheCustomers()
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        ' With no barcode item set, the command only shows a message.
        Dim t = Begin(Sub() W.DBcdMenuItem.PerformClick())
        Assert.Contains("バーコード項目が設定されていません。", P.Answer())
        Finish(t)
        ToList()
        AssignItem(6, 2)                                    'バーコードにする項目１ = 文字２
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        t = Begin(Sub() W.DBcdMenuItem.PerformClick())
        Dim f = P.WaitForm(Of BulkCopyDialog)()
        ' Posted as in Begin, so this thread can answer the two messages that pressing enter
        ' brings.
        P.Post(Sub()
                   f.NumberRadioButton.Checked = True
                   f.StartNumeric.Value = 7
                   f.DigitsNumeric.Value = 4
                   f.BtnEnt1.PerformClick()
               End Sub)
        ' A start of 7 with 4 digits gives 0007.
        Assert.Contains("0007 からの連番を発行して設定します。", P.Answer())
        Assert.Contains("件の顧客に、バーコードを設定しました。", P.Answer())
        Finish(t)
        ToList()
        ' the customers are numbered in list order
        Dim qBcd = Format(7 + P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row), "0000")
        Assert.Equal(qBcd, ListCell(3))
        P.OnUi(Sub() W.AnalysisItemTwo.PerformClick())
        Assert.Equal(qBcd, P.OnUi(Function() Aab(1, 1).Text))
        ToList()
        ' Empties every customer's code in list column 3 and then removes the item assignment.
        ChangeList(3, "", True)
        AssignItem(6, 0)
    End Sub

    <Fact>
    Public Sub BarcodeManagementLeavesTheSavedCodeInTheOpenCustomer()
        AssignItem(6, 2)                                    'バーコードにする項目１ = 文字２
        P.OnUi(Sub()
                   W.AnalysisItemTwo.PerformClick()
                   Type(Aab, 1, 7, "unsaved")               '文字８
               End Sub)
        ' the open customer is saved first; then it shows the code it was given, and its next save keeps it
        Dim t = Begin(Sub() W.DBcdMenuItem.PerformClick())
        Assert.Contains("保存しますか", P.Answer())
        Dim f = P.WaitForm(Of BulkCopyDialog)()
        P.Post(Sub()
                   f.EmptyOnlyCheckBox.Checked = False
                   f.StartNumeric.Value = 501
                   f.DigitsNumeric.Value = 4
                   f.BtnEnt1.PerformClick()
               End Sub)
        ' Two messages follow the enter, as in the test above.
        P.Answer()
        P.Answer()
        Finish(t)
        Dim qBcd = Format(501 + P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row), "0000")
        ' The open customer shows its new code and still holds "unsaved", which the save at the
        ' start kept.
        Assert.Equal(qBcd & " unsaved", P.OnUi(Function() Aab(1, 1).Text & " " & Aab(1, 7).Text))
        P.OnUi(Sub()
                   ' Clears 文字８ and saves; the list check below shows the save kept the code.
                   Aab(1, 7).Text = ""
                   W.SaveFileMenuItem.PerformClick()
               End Sub)
        ToList()
        Assert.Equal(qBcd, ListCell(3))
        ChangeList(3, "", True)
        AssignItem(6, 0)
    End Sub
#End Region

End Class
