Imports System.Reflection
Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' The file / data jobs: save, new, copy, move and delete customer files (one or several), group change,
''' refresh, group info, data size, exclusive-use locks and exit. Each test removes the customers it adds
''' to the current group and ends on the list screen of group 1.
''' </summary>
<Collection("program")>
Public Class FileTests
    ''' <summary>
    ''' The fixture passed in by xUnit; each helper reaches the program through it. Tests in the
    ''' "program" collection run one at a time, so whatever one test leaves behind (the group, the
    ''' screen, settings, customers) is what the next test starts from. That is why every test
    ''' cleans up after itself.
    ''' </summary>
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

#Region "helpers"
    ''' <summary>A value typed into a cell (1-based column / row), stored as the grid stores what the user enters.</summary>
    Private Sub TypeInto(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qTxt As String)
        ' The grid's UserSetValue takes 0-based indexes, so column 2, row 1 becomes (1, 0). It
        ' goes through the user-entry path, which is why AppData.b1Chg is set afterwards (asserted
        ' in the save test).
        P.OnUi(Sub() oXta.UserSetValue(nCol - 1, nRow - 1, qTxt))
    End Sub

    ''' <summary>The customers of a group as its database holds them (0 = id, 1..36 = text fields).</summary>
    Private Function ReadGroup(ByVal nGrp As Integer) As List(Of String())
        Return P.OnUi(Function()
                          ' VB bounds are inclusive, so this holds fields 0..87 by rows
                          ' 0..nAasRowS+1. With a maximum of 100 that is 102 row slots, and row 0
                          ' is left unused because records start at row 1.
                          Dim qA(87, SheetHelpers.o1Max.nAasRowS + 1) As String
                          Dim nRecS = 0, nErr = 0, qErr = ""
                          ' A failed load fails the test with the program's own error text as the
                          ' message.
                          Assert.True(DataLoader.LoadAaxRecords(nGrp, nRecS, qA, nErr, qErr), qErr)
                          ' The field index comes first in qA, so record n is read as qA(0..36,
                          ' n). Only the first nRecS rows are taken, so stale rows past the count
                          ' never appear.
                          Return Enumerable.Range(1, nRecS).Select(Function(n) Enumerable.Range(0, 37).Select(Function(i) qA(i, n)).ToArray()).ToList()
                      End Function)
    End Function

    ''' <summary>Another PC's SQL on a group file, through the program's own OleDb classes.</summary>
    Private Sub OtherPc(ByVal nGrp As Integer, ByVal qSql As String)
        P.OnUi(Sub()
                   Dim oAsm = GetType(MainForm).Assembly
                   ' The connection and command are typed as Object and bound late. Their types
                   ' are looked up by name in the program's assembly rather than referenced
                   ' directly.
                   Dim oCnn As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbConnection"))
                   oCnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppData.q1FilA(nGrp)
                   oCnn.Open()
                   Dim oCmd As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbCommand"))
                   oCmd.Connection = oCnn
                   oCmd.CommandText = qSql
                   ' This is a second connection beside the program's own, so the change reaches
                   ' the file without touching the program's in-memory list. The refresh test
                   ' relies on the list still showing the old text until it is refreshed.
                   oCmd.ExecuteNonQuery()
                   oCnn.Close()
               End Sub)
    End Sub

    ''' <summary>The file of a customer's first image (img\&lt;id&gt;_0.png).</summary>
    Private Function ImageFile(ByVal qIdz As String) As String
        Return Path.Combine(P.DataFolder, "img", qIdz & "_0.png")
    End Function

    Private ReadOnly Property ListSheet As Sheet
        Get
            Return DialogLauncher.ListWindow.GridSheet
        End Get
    End Property

    Private Function ListRows() As Integer
        ' MaxRows is the number of customers shown in the list. The tests compare it before and
        ' after a job rather than against fixed numbers.
        Return P.OnUi(Function() ListSheet.MaxRows)
    End Function

    Private Function CurrentId() As String
        Return P.OnUi(Function() SheetHelpers.GetCurrentId())
    End Function

    ''' <summary>
    ''' Only the test thread increments nPosted. The UI thread increments nDone through Interlocked,
    ''' and Idle reads it with Volatile.Read.
    ''' </summary>
    Private nPosted As Integer
    Private nDone As Integer

    ''' <summary>Clicks a menu item as the user does; posted, because it may open dialogs.</summary>
    Private Sub Click(ByVal oItm As ToolStripItem)
        ' Waiting here first means a new click is never posted while an earlier job is still
        ' pumping messages. Otherwise the new click could run inside that job's loop, out of
        ' order.
        Idle()
        nPosted += 1
        P.Post(Sub()
                   Try
                       oItm.PerformClick()
                   Finally
                       ' This sits in Finally so a job that throws still counts as finished;
                       ' otherwise Idle would wait out its full 60 seconds.
                       Threading.Interlocked.Increment(nDone)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Clicks a menu item whose job opens no dialog, and waits until it has run.</summary>
    Private Sub Run(ByVal oItm As ToolStripItem)
        Click(oItm)
        ' If the job raises a dialog, nobody answers it, so Idle times out after 60 seconds. Jobs
        ' that ask a question must use Click followed by P.Answer instead.
        Idle()
    End Sub

    ''' <summary>Waits until every click posted before has run to its end (the jobs pump messages while they work).</summary>
    Private Sub Idle()
        ' Polls every 50 ms for at most 60 seconds.
        Dim dEnd = DateTime.Now.AddSeconds(60)
        Do While Threading.Volatile.Read(nDone) < nPosted
            If DateTime.Now > dEnd Then Throw New TimeoutException("a click has not finished")
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Moves the list's cursor to the customer with this id.</summary>
    Private Sub GoToCustomer(ByVal qIdz As String)
        P.OnUi(Sub()
                   For n = 1 To ListSheet.MaxRows
                       ' Column 86 of q1AasA holds the id of each list row. The loop does not stop
                       ' at the first match, so a duplicated id would leave the cursor on the last
                       ' one.
                       If AppData.q1AasA(86, n) = qIdz Then SheetHelper.MoveActive(ListSheet, 3, n)
                   Next
               End Sub)
        ' This also fails the test when the id is not in the current group's list.
        Assert.Equal(qIdz, CurrentId())
    End Sub

    ''' <summary>Makes a new customer file from the list and saves its first text field; returns its id.</summary>
    Private Function NewCustomer(ByVal qNme As String) As String
        ' This uses Click rather than Run because a new file can raise a message, such as the
        ' group-limit one. The Run that follows still waits for it to finish. The new row becomes
        ' the active one, so the entry screen opens on it.
        Click(P.MainWindow.NewFileMenuItem)
        Run(P.MainWindow.AnalysisItemTwo)
        TypeInto(DialogLauncher.EntryWindow.XtaAab1, 2, 1, qNme)
        Run(P.MainWindow.SaveFileMenuItem)
        Run(P.MainWindow.AnalysisItemOne)
        ' After the return to the list the cursor is still on the new row, so its id is the one
        ' returned.
        Return CurrentId()
    End Function

    ''' <summary>Deletes customers of the current group through the menu, without the confirmation.</summary>
    Private Sub DeleteCustomers(ByVal ParamArray qIdzA() As String)
        ' With the checkbox off, the delete item asks nothing, so Run cannot hang on a question.
        ' The checkbox is checked again once all the given customers are gone.
        P.OnUi(Sub() P.MainWindow.DeleteSheetCheckBox.Checked = False)
        For Each qIdz In qIdzA
            GoToCustomer(qIdz)
            ' FileDownloadMenuItem is the delete item, ファイル>顧客ファイル削除, as the delete test below
            ' shows.
            Run(P.MainWindow.FileDownloadMenuItem)
        Next
        P.OnUi(Sub() P.MainWindow.DeleteSheetCheckBox.Checked = True)
    End Sub

    ''' <summary>Picks a row of the open SelectionForm (kind grp: row = group number) and confirms.</summary>
    Private Sub PickGroup(ByVal nGrp As Integer)
        ' In this form, row n is group n, so PickGroup(2) moves the cursor to column 1, row 2
        ' before confirming.
        Dim oSel = P.WaitForm(Of SelectionForm)(Function(f) f.SelectionSheet.Visible)
        P.OnUi(Sub()
                   SheetHelper.MoveActive(oSel.SelectionSheet, 1, nGrp)
                   oSel.BtnEnt1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Selects the rows of these customers in the open MultiCustomerFileForm and confirms.</summary>
    Private Sub PickRows(ByVal ParamArray qIdzA() As String)
        Dim oFlx = P.WaitForm(Of MultiCustomerFileForm)(Function(f) f.CustomerSheet.Visible)
        P.OnUi(Sub()
                   oFlx.BtnAll2.PerformClick()
                   For n = 1 To oFlx.CustomerSheet.MaxRows
                       ' Range takes 0-based rows, so a customer on list row 3 is selected as
                       ' Range(2, 2, 85, 2), covering columns 2 to 85 of that row.
                       If qIdzA.Contains(AppData.q1AasA(86, n)) Then oFlx.CustomerSheet.UIAddSelection(New Range(2, n - 1, 85, n - 1))
                   Next
                   oFlx.BtnEnt1.PerformClick()
               End Sub)
    End Sub
#End Region

#Region "save"
    <Fact>
    Public Sub SaveWritesTheTypedFieldToTheDatabaseAndTheList()
        ' The customer is made with a placeholder name first, so the later save is an update of an
        ' existing record.
        Dim qIdz = NewCustomer("保存前")
        Run(P.MainWindow.AnalysisItemTwo)               ' 画面>基本入力
        ' "aab" is the state after 画面>基本入力 and "aas" the state after 画面>一覧選択. The tests use
        ' q1AaaKnd to tell which screen is current.
        Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
        TypeInto(DialogLauncher.EntryWindow.XtaAab1, 2, 1, "山田太郎")
        Assert.True(P.OnUi(Function() AppData.b1Chg))
        Run(P.MainWindow.SaveFileMenuItem)              ' ファイル>保存
        Assert.False(P.OnUi(Function() AppData.b1Chg))
        ' Field 1 of the stored record is the text typed into column 2, row 1 of the entry grid.
        Assert.Equal("山田太郎", ReadGroup(1).Single(Function(r) r(0) = qIdz)(1))
        Run(P.MainWindow.AnalysisItemOne)               ' 画面>一覧選択: nothing to ask
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
        ' ActivePosition.Row is 0-based, hence the +1 for the 1-based qXta_Get.
        Assert.Equal("山田太郎", P.OnUi(Function() SheetHelper.qXta_Get(ListSheet, 3, ListSheet.ActivePosition.Row + 1)))
        DeleteCustomers(qIdz)
    End Sub

    <Fact>
    Public Sub SaveRefusesADuplicateOfTheNoDuplicateField()
        Dim qIdz1 = NewCustomer("重複太郎")
        Dim qIdz2 = NewCustomer("別人")
        ' 項目設定: 文字１ is the no-duplicate field
        P.OnUi(Sub()
                   ' Field 1 becomes the no-duplicate field. The Finally below sets it back to 0,
                   ' so later tests in the shared program can save any value.
                   DataLoader.Headers(1).nHedNot = 1
                   SheetHelpers.aZzc_ClpDiv()
               End Sub)
        Try
            Run(P.MainWindow.AnalysisItemTwo)
            TypeInto(DialogLauncher.EntryWindow.XtaAab1, 2, 1, "重複太郎")
            ' This is a Click because the refused save raises a message; P.Answer reads that
            ' message and closes it.
            Click(P.MainWindow.SaveFileMenuItem)
            Dim qMsg = P.Answer()
            Assert.Contains("重複禁止項目に、すでに同一データがあります", qMsg)
            Assert.Contains("重複データ： 重複太郎", qMsg)
            Assert.True(P.OnUi(Function() AppData.b1Chg))
            ' The stored record of the second customer still holds its old name, so nothing was
            ' written.
            Assert.Equal("別人", ReadGroup(1).Single(Function(r) r(0) = qIdz2)(1))
            ' back to the list: the unsaved change is asked about and dropped
            Click(P.MainWindow.AnalysisItemOne)
            Assert.Contains("保存しますか", P.Answer(False))
            Idle()
            Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
            Assert.False(P.OnUi(Function() AppData.b1Chg))
        Finally
            P.OnUi(Sub()
                       DataLoader.Headers(1).nHedNot = 0
                       SheetHelpers.aZzc_ClpDiv()
                   End Sub)
        End Try
        DeleteCustomers(qIdz1, qIdz2)
    End Sub
#End Region

#Region "new / copy / move / delete"
    <Fact>
    Public Sub NewFileAddsARowAndARecord()
        ' Both counts are taken first because the groups already hold customers from the data and
        ' from earlier tests.
        Dim nRows = ListRows()
        Dim nRecs = ReadGroup(1).Count
        Click(P.MainWindow.NewFileMenuItem)               ' ファイル>顧客ファイル新規作成
        Idle()
        Assert.Equal(nRows + 1, ListRows())
        ' The new file is appended as the last row and made the active one.
        Assert.Equal(nRows + 1, P.OnUi(Function() ListSheet.ActivePosition.Row + 1))
        Dim qIdz = CurrentId()
        Dim oRecs = ReadGroup(1)
        Assert.Equal(nRecs + 1, oRecs.Count)
        Assert.Contains(oRecs, Function(r) r(0) = qIdz)
        DeleteCustomers(qIdz)
    End Sub

    <Fact>
    Public Sub CopyToAnotherGroupAddsTheCustomerThere()
        Dim qIdz = NewCustomer("複写元")
        ' The content is three arbitrary bytes; only the file's existence under each id is
        ' checked.
        File.WriteAllBytes(ImageFile(qIdz), {1, 2, 3})
        Dim nRows = ListRows()
        Dim nRecs2 = ReadGroup(2).Count
        Click(P.MainWindow.FileCopyMenuItem)              ' ファイル>顧客ファイルコピー
        PickGroup(2)
        Assert.Contains("グループにコピーします", P.Answer())
        Idle()
        Dim oRecs2 = ReadGroup(2)
        Assert.Equal(nRecs2 + 1, oRecs2.Count)
        ' The copy gets a fresh id in group 2, so it is found by its name instead.
        Dim qIdz2 = oRecs2.Single(Function(r) r(1) = "複写元")(0)
        Assert.NotEqual(qIdz, qIdz2)
        Assert.True(File.Exists(ImageFile(qIdz2)))
        ' A copy leaves the source customer in group 1, so the list keeps its row count.
        Assert.Equal(nRows, ListRows())
        Assert.Contains(ReadGroup(1), Function(r) r(0) = qIdz)
        DeleteCustomers(qIdz)
        Assert.False(File.Exists(ImageFile(qIdz)))       ' the delete takes the customer's images too
        ' Only the copy's image is removed here; its record stays in group 2. That is why other
        ' tests read group 2 counts before acting rather than assuming them.
        File.Delete(ImageFile(qIdz2))
    End Sub

    <Fact>
    Public Sub MoveToAnotherGroupTakesTheCustomerOutOfThisOne()
        Dim qIdz = NewCustomer("移動元")
        File.WriteAllBytes(ImageFile(qIdz), {1, 2, 3})
        Dim nRows = ListRows()
        Click(P.MainWindow.FileMoveMenuItem)              ' ファイル>顧客ファイル移動
        PickGroup(2)
        Assert.Contains("グループに移動します", P.Answer())
        Idle()
        Assert.Equal(nRows - 1, ListRows())
        Assert.DoesNotContain(ReadGroup(1), Function(r) r(0) = qIdz)
        Dim qIdz2 = ReadGroup(2).Single(Function(r) r(1) = "移動元")(0)
        ' The image file moves along with the record and is renamed to the new id.
        Assert.False(File.Exists(ImageFile(qIdz)))
        Assert.True(File.Exists(ImageFile(qIdz2)))
        File.Delete(ImageFile(qIdz2))
    End Sub

    <Fact>
    Public Sub DeleteAsksWhenTheCheckboxIsOnAndNotWhenOff()
        Dim qIdz = NewCustomer("削除１")
        Dim nRows = ListRows()
        P.OnUi(Sub() P.MainWindow.DeleteSheetCheckBox.Checked = True)
        Click(P.MainWindow.FileDownloadMenuItem)          ' ファイル>顧客ファイル削除
        ' Answering No keeps the customer, which the unchanged row count confirms.
        Assert.Contains("削除してよろしいですか", P.Answer(False))
        Idle()
        Assert.Equal(nRows, ListRows())
        Click(P.MainWindow.FileDownloadMenuItem)
        Assert.Contains("削除してよろしいですか", P.Answer())
        Idle()
        Assert.Equal(nRows - 1, ListRows())
        Assert.DoesNotContain(ReadGroup(1), Function(r) r(0) = qIdz)
        qIdz = NewCustomer("削除２")
        DeleteCustomers(qIdz)                              ' checkbox off: no question
        Assert.Equal(nRows - 1, ListRows())
        Assert.DoesNotContain(ReadGroup(1), Function(r) r(0) = qIdz)
    End Sub

    <Fact>
    Public Sub NewAndCopyAreRefusedAtTheGroupLimit()
        Dim nRows = ListRows()
        ' nAasRowS is the per-group maximum. Setting it to the current count makes the group full;
        ' with 5 rows, the messages quote (5).
        P.OnUi(Sub() SheetHelpers.o1Max.nAasRowS = nRows)      ' this group is full
        Try
            Click(P.MainWindow.NewFileMenuItem)
            Assert.Contains("１グループ保存数（" & nRows & "）をこえるため、これ以上新規作成できません", P.Answer())
            Click(P.MainWindow.FileCopyMenuItem)
            ' The copy target is group 1 itself, which is the full group.
            PickGroup(1)
            Assert.Contains("最大１グループ保存数（" & nRows & "）をこえるため、顧客ファイルをコピーできません", P.Answer())
            Idle()
            Assert.Equal(nRows, ListRows())
            Assert.Equal(nRows, ReadGroup(1).Count)
        Finally
            ' 100 is the value restored here, and it is also the limit the group-info test expects
            ' to see as ／100.
            P.OnUi(Sub() SheetHelpers.o1Max.nAasRowS = 100)
        End Try
    End Sub

    <Fact>
    Public Sub SeveralFilesAreCopiedMovedAndDeleted()
        Dim qIdzA = {NewCustomer("複数１"), NewCustomer("複数２"), NewCustomer("複数３")}
        Dim nRows = ListRows()
        Dim nRecs2 = ReadGroup(2).Count
        ' 複数顧客ファイルコピー: two rows to group 2
        Click(P.MainWindow.FileCompactMenuItem)
        PickRows(qIdzA(0), qIdzA(1))
        PickGroup(2)
        ' The question quotes the number of selected rows, which shows that PickRows selected
        ' exactly two.
        Assert.Contains("選択分（2行）", P.Answer())
        Idle()
        Assert.Equal(nRecs2 + 2, ReadGroup(2).Count)
        Assert.Equal(nRows, ListRows())
        ' 複数顧客ファイル移動: two rows to group 2
        Click(P.MainWindow.FileMergeMenuItem)
        PickRows(qIdzA(0), qIdzA(1))
        PickGroup(2)
        Assert.Contains("選択分（2行）", P.Answer())
        Idle()
        Assert.Equal(nRows - 2, ListRows())
        ' One of these records comes from the copy and the other from the move.
        Assert.Equal(2, ReadGroup(2).Where(Function(r) r(1) = "複数１").Count())
        ' 複数顧客ファイル削除: the last one
        Click(P.MainWindow.FileDuplicateMenuItem)
        PickRows(qIdzA(2))
        Assert.Contains("選択分（1行）、削除します", P.Answer())
        Idle()
        Assert.Equal(nRows - 3, ListRows())
        Assert.DoesNotContain(ReadGroup(1), Function(r) qIdzA.Contains(r(0)))
    End Sub
#End Region

#Region "group / refresh / info / size"
    <Fact>
    Public Sub GroupChangeShowsTheOtherGroupsCustomers()
        Dim nRecs2 = ReadGroup(2).Count
        Click(P.MainWindow.GroupMenuItem)                 ' ファイル>グループ変更
        PickGroup(2)
        ' An empty group first gets one customer file created after a question. That is why the
        ' row count below is at least 1.
        If nRecs2 = 0 Then Assert.Contains("顧客ファイルを一つ新規作成します", P.Answer())
        Idle()
        Assert.Equal(2, P.OnUi(Function() SheetHelpers.o1App.nGrpNow))
        Assert.Equal("＜グループ－２＞", P.OnUi(Function() P.MainWindow.GroupLabel.Text))
        Assert.Equal(Math.Max(nRecs2, 1), ListRows())
        ' Both id lists are sorted, so only the set of ids is compared, not the list order.
        Assert.Equal(ReadGroup(2).Select(Function(r) r(0)).OrderBy(Function(q) q), P.OnUi(Function() Enumerable.Range(1, ListSheet.MaxRows).Select(Function(n) AppData.q1AasA(86, n)).OrderBy(Function(q) q).ToList()))
        ' Switching back to group 1 restores the starting state that every test expects.
        Click(P.MainWindow.GroupMenuItem)
        PickGroup(1)
        Idle()
        Assert.Equal(1, P.OnUi(Function() SheetHelpers.o1App.nGrpNow))
        Assert.Equal(ReadGroup(1).Count, ListRows())
    End Sub

    <Fact>
    Public Sub RefreshShowsAnotherPcsChangeAndKeepsTheCustomer()
        Dim qIdz = NewCustomer("更新前")
        Dim nRow = P.OnUi(Function() ListSheet.ActivePosition.Row + 1)
        ' The id is placed inside the SQL text; qStr01 is the column that the list's column 3
        ' shows for this customer.
        OtherPc(1, "UPDATE TblAax SET [qStr01]='他ＰＣで変更' WHERE [qIdz]='" & qIdz & "';")
        ' Before the refresh, the list still shows what it loaded, not the other connection's
        ' change.
        Assert.Equal("更新前", P.OnUi(Function() SheetHelper.qXta_Get(ListSheet, 3, nRow)))
        Click(P.MainWindow.ViewRefreshMenuItem)           ' 表示>最新の情報に更新
        Idle()
        ' The refresh reloads the list but keeps the cursor on the same customer.
        Assert.Equal(qIdz, CurrentId())
        Assert.Equal("他ＰＣで変更", P.OnUi(Function() SheetHelper.qXta_Get(ListSheet, 3, ListSheet.ActivePosition.Row + 1)))
        DeleteCustomers(qIdz)
    End Sub

    <Fact>
    Public Sub GroupInfoShowsTheCountOfEachGroup()
        Dim n1 = ReadGroup(1).Count, n2 = ReadGroup(2).Count
        Click(P.MainWindow.ViewJournalMenuItem)           ' 表示>グループ情報表示
        Dim oGrj = P.WaitForm(Of GroupInfoForm)(Function(f) f.DataSheet.Visible)
        P.OnUi(Sub()
                   ' Row n of the info grid is group n: column 3 holds its record count and column
                   ' 4 the limit set at the end of the group-limit test.
                   Assert.Equal("＜グループ－１＞", SheetHelper.qXta_Get(oGrj.DataSheet, 2, 1))
                   Assert.Equal(n1.ToString, SheetHelper.qXta_Get(oGrj.DataSheet, 3, 1))
                   Assert.Equal(n2.ToString, SheetHelper.qXta_Get(oGrj.DataSheet, 3, 2))
                   Assert.Equal("／100", SheetHelper.qXta_Get(oGrj.DataSheet, 4, 2))
                   ' The header caption is compared with the sum of the two groups' counts read
                   ' from the database.
                   Assert.Equal((n1 + n2).ToString, oGrj.DataSheet.ColumnHeaders(2, 1).Caption)
                   oGrj.CloseButton.PerformClick()
               End Sub)
        Idle()
    End Sub

    <Fact>
    Public Sub DataSizeCountsTheDataFilesAndImages()
        Dim qImg = Path.Combine(P.DataFolder, "img", "size_test.png")
        ' This is 3,000,000 zero bytes. The rest of the data must stay small enough that the
        ' rounded size shown is still 3 MB.
        File.WriteAllBytes(qImg, New Byte(3000000 - 1) {})
        Try
            Click(P.MainWindow.HCpcMenuItem)              ' ヘルプ>データ容量表示
            Assert.Contains("データ容量は、約 3ＭＢ", P.Answer())
            Idle()
        Finally
            File.Delete(qImg)
        End Try
    End Sub
#End Region

#Region "exclusive use / exit"
    <Fact>
    Public Sub ALeftLockWarnsUntilTheWarningsAreCleared()
        Dim qIdz = NewCustomer("排他")
        ' The exclusive-use mode is switched on, so opening a customer records a lock.
        P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = True)   ' 初期値設定: 排他を使用する
        Try
            ' a lock left behind (as after a crash): set on leaving the list, not taken off on return
            Run(P.MainWindow.AnalysisItemTwo)
            ' The mode is turned off before returning, so the return does not take off the lock
            ' set on entry, leaving it behind as after a crash.
            P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = False)
            Run(P.MainWindow.AnalysisItemOne)
            P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = True)
            ' the customer now warns, and the answer No stays on the list
            Click(P.MainWindow.AnalysisItemTwo)
            Dim qMsg = P.Answer(False)
            Assert.Contains("選択した顧客は、他のクライアントＰＣで使用されています", qMsg)
            ' The lock was taken on this same machine, so the warning names it.
            Assert.Contains(Environment.MachineName, qMsg)
            Idle()
            Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
            ' 設定>排他警告全クリア: the answer No leaves the lock, Yes clears it
            Click(P.MainWindow.UnclassifiedMenuItem)
            ' Answering No keeps the lock, which the warning repeated just below proves.
            Assert.Contains("排他警告情報を、すべてクリアします", P.Answer(False))
            Click(P.MainWindow.AnalysisItemTwo)
            Assert.Contains("他のクライアントＰＣで使用されています", P.Answer(False))
            Click(P.MainWindow.UnclassifiedMenuItem)
            ' The first Answer confirms the clearing; the second returns the completion message.
            P.Answer()
            Assert.Contains("すべてクリアしました", P.Answer())
            ' no warning now: the customer opens, and the lock goes on return to the list
            Run(P.MainWindow.AnalysisItemTwo)
            Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
            Run(P.MainWindow.AnalysisItemOne)
            ' A second open without a warning shows that the previous return to the list took the
            ' lock off.
            Run(P.MainWindow.AnalysisItemTwo)
            Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
            Run(P.MainWindow.AnalysisItemOne)
        Finally
            ' The mode is switched off again so other tests open customers without locks.
            P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = False)
        End Try
        DeleteCustomers(qIdz)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveAndKeepsTheCheckboxesForTheNextStart()
        Dim qIdz = NewCustomer("終了")
        ' 画面>終了 with an unsaved change: Cancel keeps the program open
        Run(P.MainWindow.AnalysisItemTwo)
        TypeInto(DialogLauncher.EntryWindow.XtaAab1, 2, 1, "未保存")
        Click(P.MainWindow.MnuAEnd)
        ' Cancel is pressed on the MessageDialog itself, so the program must stay open with the
        ' edit still pending.
        Dim oMsg = P.WaitForm(Of MessageDialog)()
        Assert.Contains("保存しますか", P.OnUi(Function() oMsg.MessageLabel.Text))
        P.OnUi(Sub() oMsg.CancelCommandButton.PerformClick())
        Click(P.MainWindow.AnalysisItemOne)
        ' Answering No on leaving the entry screen drops the unsaved text.
        P.Answer(False)
        Idle()
        Assert.True(P.OnUi(Function() P.MainWindow.Visible))
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
        ' the closing stores the checkboxes; Main saves the local settings, the next start reads them all back
        P.OnUi(Sub()
                   Dim oOld = DataLoader.LocalSettings
                   Dim bDls = P.MainWindow.DeleteSheetCheckBox.Checked, bDlh = P.MainWindow.DeleteHeaderCheckBox.Checked
                   ' Both checkboxes are flipped, so the stored values can only match if the
                   ' closing code wrote them.
                   P.MainWindow.DeleteSheetCheckBox.Checked = Not bDls
                   P.MainWindow.DeleteHeaderCheckBox.Checked = Not bDlh
                   ' OnFormClosing is protected, so it is invoked through reflection. This runs
                   ' the form's closing handling with UserClosing while the window itself stays
                   ' open.
                   GetType(Form).GetMethod("OnFormClosing", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(P.MainWindow, New Object() {New FormClosingEventArgs(CloseReason.UserClosing, False)})
                   Dim oSvd = DataLoader.LocalSettings
                   Assert.Equal(Not bDls, oSvd.DlsChecked)
                   Assert.Equal(Not bDlh, oSvd.DlhChecked)
                   Try
                       Assert.True(DataLoader.SaveData("lcl"))
                       ' A fresh LclStr replaces the settings, so every value compared after the
                       ' load comes from the file.
                       DataLoader.LocalSettings = New DataLoader.LclStr
                       Assert.True(DataLoader.LoadData("lcl"))
                       ' (nCboMap: a 0, left by a first start without the file, is read back as 2)
                       For Each f In GetType(DataLoader.LclStr).GetFields().Where(Function(x) x.Name <> "nCboMap")
                           ' The field name is put in front of each value, so a failure shows
                           ' which setting differs.
                           Assert.Equal(f.Name & "=" & Convert.ToString(f.GetValue(oSvd)), f.Name & "=" & Convert.ToString(f.GetValue(DataLoader.LocalSettings)))
                       Next
                   Finally
                       P.MainWindow.DeleteSheetCheckBox.Checked = bDls
                       P.MainWindow.DeleteHeaderCheckBox.Checked = bDlh
                       ' The original settings object goes back, so later tests see the settings
                       ' they started with.
                       DataLoader.LocalSettings = oOld
                   End Try
               End Sub)
        DeleteCustomers(qIdz)
    End Sub
#End Region
End Class
