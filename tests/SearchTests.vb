Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Find, condition search and extraction, quick search, barcode match, sort and advance notice (jobs section C),
''' on two customers made through 顧新 and basic entry: 山田太郎 (日付1 in 3 days, 数値1 100, チェック1 on) and
''' 鈴木花子 (日付1 in 30 days, 数値1 500, チェック1 off).
''' </summary>
<Collection("program")>
Public Class SearchTests
    Private ReadOnly P As ProgramFixture
    Private Shared bMade As Boolean

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
        If Not bMade Then
            AddCustomer("山田太郎", Today.AddDays(3).ToString("yyyy/MM/dd"), "100", True)
            AddCustomer("鈴木花子", Today.AddDays(30).ToString("yyyy/MM/dd"), "500", False)
            bMade = True
        End If
    End Sub

    <Fact>
    Public Sub ConditionSearchMarksTheMatchingRowsInTheListAndReleaseClearsThem()
        RunSearch(TextCondition(1, "山田"))
        Assert.Equal(" WHERE [qStr01] LIKE'%山田%'", P.OnUi(Function() SheetHelpers.SearchState.Sql))
        Assert.Equal("○", ListCell(1, RowOf("山田太郎")))
        Assert.Equal("×", ListCell(1, RowOf("鈴木花子")))
        Assert.True(P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.Columns(0).Width > 0 AndAlso Not DialogLauncher.ListWindow.GridSheet.Columns(0).Hidden))
        ' the conditions come back when the window opens again while the search is on
        Dim oSch = Open(Of ConditionSearchForm)(Sub() P.MainWindow.SearchUpdateMenuItem.PerformClick())
        Assert.Equal("「山田」を含む文字", P.OnUi(Function() SheetHelper.qXta_Get(oSch.DataSheet, 4, 1, 1, False)))
        P.Post(Sub() oSch.ReleaseButton.PerformClick())
        Assert.Contains("条件検索を解除", P.Answer())
        WaitGone(oSch)
        Assert.Equal("", ListCell(1, RowOf("山田太郎")))
        Assert.Equal("", ListCell(1, RowOf("鈴木花子")))
        Assert.Equal("", P.OnUi(Function() SheetHelpers.SearchState.Sql))
    End Sub

    ''' <summary>A customer saved while a search is on gets its mark again from the search.</summary>
    <Fact>
    Public Sub SavingACustomerWhileASearchIsOnMarksItAgain()
        RunSearch(NumberCondition(49, "200", "900"))
        Assert.Equal("×", ListCell(1, RowOf("山田太郎")))
        EditCustomer("山田太郎", Sub(x) SheetHelper.aXta_SetNum(x, 8, 13, "300"))
        Assert.Equal("○", ListCell(1, RowOf("山田太郎")))
        EditCustomer("山田太郎", Sub(x) SheetHelper.aXta_SetNum(x, 8, 13, "100"))
        Assert.Equal("×", ListCell(1, RowOf("山田太郎")))
        Release()
    End Sub

    ''' <summary>Jobs that reload the list first ask to release a search that is on (ReleaseSearch).</summary>
    <Fact>
    Public Sub RefreshAsksToReleaseTheSearchFirst()
        RunSearch(TextCondition(1, "山田"))
        ' No: the search and its marks stay
        P.Post(Sub() P.MainWindow.ViewRefreshMenuItem.PerformClick())
        Assert.Contains("最新の情報に更新には、条件検索を解除する必要があります。", P.Answer(False))
        WaitFor(Function() Not Application.OpenForms.OfType(Of MessageDialog).Any())
        Assert.Equal("○", ListCell(1, RowOf("山田太郎")))
        ' Yes: released, then reloaded
        P.Post(Sub() P.MainWindow.ViewRefreshMenuItem.PerformClick())
        Assert.Contains("条件検索を解除してよろしいですか？", P.Answer())
        WaitFor(Function() SheetHelpers.SearchState.Sql = "" AndAlso DialogLauncher.ListWindow.GridSheet.Visible)
        Assert.Equal("", ListCell(1, RowOf("山田太郎")))
        Assert.Equal("", ListCell(1, RowOf("鈴木花子")))
    End Sub

    ''' <summary>The 条件 window shows the tab of the field's kind; its buttons must work there (the tab stand-in hid the page).</summary>
    <Fact>
    Public Sub ConditionSearchOnDateNumberAndCheckFieldsAndWithOr()
        Dim oDte As New Condition With {.nField = 37, .Fill = Sub(f)
                                                                  SheetHelper.aXta_SetTxt(f.DateRangeSheet, 1, 1, Today.ToString("yyyy/MM/dd"), 1)
                                                                  SheetHelper.aXta_SetTxt(f.DateRangeSheet, 3, 1, Today.AddDays(7).ToString("yyyy/MM/dd"), 1)
                                                                  f.BtnDte1.PerformClick()
                                                              End Sub}
        Dim oNum = NumberCondition(49, "200", "900")
        Dim oChk As New Condition With {.nField = 61, .Fill = Sub(f) f.BtnChk1.PerformClick()}
        For Each c In {Tuple.Create(oDte, "○", "×"), Tuple.Create(oNum, "×", "○"), Tuple.Create(oChk, "○", "×")}
            RunSearch(c.Item1)
            Assert.Equal(c.Item2, ListCell(1, RowOf("山田太郎")))
            Assert.Equal(c.Item3, ListCell(1, RowOf("鈴木花子")))
            Release()
        Next
        ' two rows joined with OR (row 17's combo)
        Dim oSch = Open(Of ConditionSearchForm)(Sub() P.MainWindow.SearchUpdateMenuItem.PerformClick())
        SetCondition(oSch, 1, oDte)
        SetCondition(oSch, 2, oNum)
        P.OnUi(Sub() SheetHelper.aXta_SetCbo(oSch.DataSheet, 1, 17, 2))
        P.Post(Sub() oSch.BtnExe1.PerformClick())
        P.Answer()
        WaitGone(oSch)
        Assert.Equal(" WHERE [nDte01] BETWEEN " & Today.ToString("yyyyMMdd") & " AND " & Today.AddDays(7).ToString("yyyyMMdd") & " OR [dNum01] BETWEEN 200 AND 900", P.OnUi(Function() SheetHelpers.SearchState.Sql))
        Assert.Equal("○", ListCell(1, RowOf("山田太郎")))
        Assert.Equal("○", ListCell(1, RowOf("鈴木花子")))
        Release()
    End Sub

    ''' <summary>履歴日付一括: history dates are kept as their text (yyyy/MM/dd), and the search looked for yyyymmdd.</summary>
    <Fact>
    Public Sub ConditionSearchOnTheHistoryDateFindsTheCustomerWithThatHistoryRow()
        OpenHistory("山田太郎")
        P.OnUi(Sub()
                   SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 2, 1, Today.ToString("yyyy/MM/dd"), 1)
                   SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 3, 1, "来店", 1)
                   AppData.b1Chg = True
                   P.MainWindow.SaveFileMenuItem.PerformClick()
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
        RunSearch(New Condition With {.nField = 80, .Fill = Sub(f)
                                                                SheetHelper.aXta_SetTxt(f.SingleDateSheet, 1, 1, Today.ToString("yyyy/MM/dd"), 1)
                                                                f.SingleDateIncludeButton.PerformClick()
                                                            End Sub})
        Assert.Equal("○", ListCell(1, RowOf("山田太郎")))
        Assert.Equal("×", ListCell(1, RowOf("鈴木花子")))
        Release()
    End Sub

    <Fact>
    Public Sub ConditionSearchAndExtractionRefuseWhatIsMissing()
        ' 条件抽出 with no search on
        P.Post(Sub() P.MainWindow.SearchFilterUpdateMenuItem.PerformClick())
        Assert.Contains("条件検索が設定されていません。", P.Answer())
        Dim oSch = Open(Of ConditionSearchForm)(Sub() P.MainWindow.SearchUpdateMenuItem.PerformClick())
        ' 条件 before 選択
        P.Post(Sub() ClickCell(oSch.DataSheet, 4, 0))
        Assert.Contains("条件検索の項目が選択されていません。", P.Answer())
        ' 実行 with no condition
        P.Post(Sub() oSch.BtnExe1.PerformClick())
        Assert.Contains("条件検索する条件が設定されていません。", P.Answer())
        P.OnUi(Sub() oSch.BtnClo1.PerformClick())
        WaitGone(oSch)
        Assert.Equal("", P.OnUi(Function() SheetHelpers.SearchState.Sql))
    End Sub

    <Fact>
    Public Sub ExtractionListsTheMatchedCustomersAndExportsThem()
        RunSearch(TextCondition(1, "山田"))
        Dim oScf = Open(Of ExtractionForm)(Sub() P.MainWindow.SearchFilterUpdateMenuItem.PerformClick())
        Assert.Equal(1, P.OnUi(Function() oScf.DataSheet.MaxRows))
        Assert.Equal("山田太郎", P.OnUi(Function() SheetHelper.qXta_Get(oScf.DataSheet, 3, 1, 1, False)))
        ' 出力: 項目指定 (all export items on), then the file
        Dim qFil = Path.Combine(P.DataFolder, "jc_scf.txt")
        If File.Exists(qFil) Then File.Delete(qFil)
        Dim oDio = Open(Of DataIoForm)(Sub() oScf.BtnOut1.PerformClick())
        Dim oIoh = Open(Of ImportExportForm)(Sub() oDio.BtnSet1.PerformClick())
        CloseWith(oIoh, Sub()
                            oIoh.BtnOnn2.PerformClick()
                            oIoh.BtnEnt1.PerformClick()
                        End Sub)
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(oDio.DataSheet, 1, 1, qFil, 1))
        P.Post(Sub() oDio.BtnEnt1.PerformClick())
        Assert.Contains("出力（エクスポート）処理を完了しました。", P.Answer())
        Dim qOut = File.ReadAllText(qFil, Text.Encoding.GetEncoding("shift_jis"))
        Assert.Contains("山田太郎", qOut)
        Assert.DoesNotContain("鈴木花子", qOut)
        File.Delete(qFil)
        ' プレビュ (一覧): the pages hold the matched customer only
        Dim oPra = Open(Of ShippingPrintForm)(Sub() oScf.PreviewButton.PerformClick())
        Assert.Equal("1", P.OnUi(Function() SheetHelper.qXta_Get(oPra.XtaNum1, 1, 2, 1, False)))
        P.OnUi(Sub() SheetHelper.MoveActive(oPra.KindSheet, 1, 21))
        Dim oPrv = Open(Of PrintPreviewForm)(Sub() oPra.PreviewButton.PerformClick())
        WaitFor(Function() oPrv.PreviewDocument.Pages.Count > 0)
        Dim qPge = P.OnUi(Function() String.Concat(ProgramFixture.PageTexts(oPrv.PreviewDocument)))
        Assert.Contains("山田太郎", qPge)
        Assert.DoesNotContain("鈴木花子", qPge)
        P.OnUi(Sub() oPrv.BtnClo1.PerformClick())
        WaitGone(oPrv)
        P.OnUi(Sub() oScf.BtnClo1.PerformClick())
        WaitGone(oScf)
        Release()
    End Sub

    <Fact>
    Public Sub ExtractionCopyCopiesTheMatchedCustomersIntoTheChosenGroup()
        AddCustomer("複写元商店", "", "0", False)
        RunSearch(TextCondition(1, "複写元"))
        Dim oScf = Open(Of ExtractionForm)(Sub() P.MainWindow.SearchFilterUpdateMenuItem.PerformClick())
        Dim oSel = Open(Of SelectionForm)(Sub() oScf.CopyButton.PerformClick())
        P.OnUi(Sub()
                   SheetHelper.MoveActive(oSel.SelectionSheet, 1, 1)
                   oSel.BtnEnt1.PerformClick()
               End Sub)
        Assert.Contains("同一グループにコピーします", P.Answer())
        Assert.Contains("コピーしました", P.Answer())
        P.OnUi(Sub() oScf.BtnClo1.PerformClick())
        WaitGone(oScf)
        Assert.Equal(2, P.OnUi(Function() Enumerable.Range(1, DialogLauncher.ListWindow.GridSheet.MaxRows).Count(Function(n) AppData.q1AasA(3, n) = "複写元商店")))
        Release()
    End Sub

    <Fact>
    Public Sub ExtractionMailerGetsTheAddressesOfTheMatchedCustomers()
        SetHeaderItems(0, 3)
        EditCustomer("山田太郎", Sub(x) SheetHelper.aXta_SetTxt(x, 2, 3, "taro@example.jp", 1))
        EditCustomer("鈴木花子", Sub(x) SheetHelper.aXta_SetTxt(x, 2, 3, "hanako@example.jp", 1))
        RunSearch(TextCondition(1, "山田"))
        Dim oScf = Open(Of ExtractionForm)(Sub() P.MainWindow.SearchFilterUpdateMenuItem.PerformClick())
        Dim oMlx = Open(Of MailerForm)(Sub() oScf.MailButton.PerformClick())
        Assert.Equal(1, P.OnUi(Function() oMlx.AddressSheet.MaxRows))
        Assert.Equal("taro@example.jp", P.OnUi(Function() SheetHelper.qXta_Get(oMlx.AddressSheet, 1, 1, 1, False)))
        P.OnUi(Sub() oMlx.BtnClo1.PerformClick())
        WaitGone(oMlx)
        P.OnUi(Sub() oScf.BtnClo1.PerformClick())
        WaitGone(oScf)
        Release()
        SetHeaderItems(0, 0)
    End Sub

    <Fact>
    Public Sub FindAndFindNextMoveToTheRowsHoldingTheText()
        Dim nYmd = RowOf("山田太郎"), nSzk = RowOf("鈴木花子")
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nYmd))
        Dim oFnd = Open(Of FindDialog)(Sub() P.MainWindow.EditFindMenuItem.PerformClick())
        CloseWith(oFnd, Sub()
                            SheetHelper.aXta_SetTxt(oFnd.DataSheet, 1, 1, "花子", 1)
                            oFnd.BtnEnt1.PerformClick()
                        End Sub)
        Assert.Equal(nSzk, P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
        ' 次を検索 (F3) goes on with the same text without the dialog: the only other hit is itself, so it stays
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nYmd))
        P.OnUi(Sub() P.MainWindow.EditFindNextMenuItem.PerformClick())
        Assert.Equal(nSzk, P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
        ' no hit
        Dim FindNothing = Sub(qTxt As String)
                              Dim oNon = Open(Of FindDialog)(Sub() P.MainWindow.EditFindMenuItem.PerformClick())
                              P.Post(Sub()
                                         SheetHelper.aXta_SetTxt(oNon.DataSheet, 1, 1, qTxt, 1)
                                         oNon.BtnEnt1.PerformClick()
                                     End Sub)
                              Assert.Contains("検索文字が見つかりません。", P.Answer())
                              WaitGone(oNon)
                          End Sub
        FindNothing("該当なし文字")
        ' in 履歴入力 the find runs over the history rows
        OpenHistory("山田太郎")
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 4, 2, "電話連絡", 1))
        oFnd = Open(Of FindDialog)(Sub() P.MainWindow.EditFindMenuItem.PerformClick())
        CloseWith(oFnd, Sub()
                            SheetHelper.aXta_SetTxt(oFnd.DataSheet, 1, 1, "電話", 1)
                            oFnd.BtnEnt1.PerformClick()
                        End Sub)
        Assert.Equal(New Drawing.Point(3, 1), P.OnUi(Function() New Drawing.Point(DialogLauncher.HistoryWindow.Grid.ActivePosition.Column, DialogLauncher.HistoryWindow.Grid.ActivePosition.Row)))
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 4, 2, "", 1))
        ToList()
        ' a customer without history rows: no hit, the find ends
        OpenHistory("鈴木花子")
        FindNothing("電話")
        ToList()
    End Sub

    <Fact>
    Public Sub QuickSearchMovesToTheHitAndOpensBasicEntryWhenAsked()
        Dim nYmd = RowOf("山田太郎")
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, RowOf("鈴木花子")))
        Dim oIpf = Open(Of OneShotSearchForm)(Sub() P.MainWindow.DIpfMenuItem.PerformClick())
        CloseWith(oIpf, Sub()
                            SheetHelper.MoveActive(oIpf.SelectionSheet, 1, 1)
                            SheetHelper.aXta_SetTxt(oIpf.SearchSheet, 1, 1, "太郎", 1)
                            SheetHelper.aXta_SetBol(oIpf.SearchSheet, 1, 3, True)
                            oIpf.BtnEnt1.PerformClick()
                        End Sub)
        Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
        Assert.Equal("山田太郎", P.OnUi(Function() SheetHelper.qXta_Get(DialogLauncher.EntryWindow.XtaAab1, 2, 1, 1, False)))
        ToList()
        Assert.Equal(nYmd, P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
        ' the basic-entry choice is kept; turn it off again
        oIpf = Open(Of OneShotSearchForm)(Sub() P.MainWindow.DIpfMenuItem.PerformClick())
        Assert.True(P.OnUi(Function() SheetHelper.bXta_Get(oIpf.SearchSheet, 1, 3)))
        CloseWith(oIpf, Sub()
                            SheetHelper.aXta_SetBol(oIpf.SearchSheet, 1, 3, False)
                            oIpf.BtnEnt1.PerformClick()
                        End Sub)
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
        ' 次を一発検索 goes on with the same text, without the window
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, RowOf("鈴木花子")))
        P.OnUi(Sub() P.MainWindow.DIpgMenuItem.PerformClick())
        Assert.Equal(nYmd, P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
    End Sub

    <Fact>
    Public Sub BarcodeMatchMovesToTheCustomerWithTheCode()
        SetHeaderItems(2, 0)
        EditCustomer("鈴木花子", Sub(x) SheetHelper.aXta_SetTxt(x, 2, 2, "4901234567894", 1))
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, RowOf("山田太郎")))
        Dim oBcf = Open(Of BarcodeVerificationForm)(Sub() P.MainWindow.DBcfMenuItem.PerformClick())
        ' the code is taken as soon as the set length (a JAN code's, from the start) is read
        CloseWith(oBcf, Sub() oBcf.BarcodeTextBox.Text = "4901234567894")
        Assert.Equal(RowOf("鈴木花子"), P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
        ' a code no customer has: the message, then the window again
        oBcf = Open(Of BarcodeVerificationForm)(Sub() P.MainWindow.DBcfMenuItem.PerformClick())
        P.Post(Sub() oBcf.BarcodeTextBox.Text = "4900000000000")
        Assert.Contains("バーコード照合できませんでした。", P.Answer())
        oBcf = P.WaitForm(Of BarcodeVerificationForm)(Function(f) f IsNot oBcf)
        P.OnUi(Sub() oBcf.BtnEsc1.PerformClick())
        WaitGone(oBcf)
        SetHeaderItems(0, 0)
    End Sub

    <Fact>
    Public Sub SortReloadsTheListInTheChosenOrderAndKeepsTheKeys()
        ' 文字1 (the third entry, after 新規作成順 and 指定なし), descending
        Sort(Sub(x)
                 SheetHelper.aXta_SetCbo(x, 1, 1, 3)
                 SheetHelper.aXta_SetCbo(x, 2, 1, 2)
             End Sub)
        Assert.True(RowOf("鈴木花子") < RowOf("山田太郎"))
        Assert.Equal({3, 2}, P.OnUi(Function() {DataLoader.LocalSettings.AasField1Index, DataLoader.LocalSettings.AasOrder1}))
        ' ascending, and the window shows the kept key
        Dim oSrt = Open(Of SortForm)(Sub() P.MainWindow.ViewSortMenuItem.PerformClick())
        Assert.Equal("文字１", P.OnUi(Function() SheetHelper.qXta_Get(oSrt.DataSheet, 1, 1, 1, False)))
        CloseWith(oSrt, Sub()
                            SheetHelper.aXta_SetCbo(oSrt.DataSheet, 2, 1, 1)
                            oSrt.BtnEnt1.PerformClick()
                        End Sub)
        Assert.True(RowOf("山田太郎") < RowOf("鈴木花子"))
        ' back to 新規作成順
        Sort(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 1, 1))
        Assert.Equal(1, P.OnUi(Function() DataLoader.LocalSettings.AasField1Index))
    End Sub

    <Fact>
    Public Sub SortInHistorySortsTheRowsInPlace()
        OpenHistory("鈴木花子")
        P.OnUi(Sub()
                   SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 3, 1, "あ", 1)
                   SheetHelper.aXta_SetTxt(DialogLauncher.HistoryWindow.Grid, 3, 2, "い", 1)
               End Sub)
        ' 文字１ of the history columns (after チェック and 日付), descending
        Sort(Sub(x)
                 SheetHelper.aXta_SetCbo(x, 1, 1, 3)
                 SheetHelper.aXta_SetCbo(x, 2, 1, 2)
             End Sub)
        Assert.Equal("い", P.OnUi(Function() SheetHelper.qXta_Get(DialogLauncher.HistoryWindow.Grid, 3, 1, 1, False)))
        Assert.Equal("あ", P.OnUi(Function() SheetHelper.qXta_Get(DialogLauncher.HistoryWindow.Grid, 3, 2, 1, False)))
        Assert.True(P.OnUi(Function() AppData.b1Chg))
        ' leave without saving
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        Assert.Contains("保存しますか？", P.Answer(False))
        WaitFor(Function() AppData.q1AaaKnd = "aas")
        Sort(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 1, 1))
    End Sub

    ''' <summary>表示>並べ替え: fill sets the key rows, 決定.</summary>
    Private Sub Sort(ByVal fill As Action(Of Sheet))
        Dim oSrt = Open(Of SortForm)(Sub() P.MainWindow.ViewSortMenuItem.PerformClick())
        CloseWith(oSrt, Sub()
                            fill(oSrt.DataSheet)
                            oSrt.BtnEnt1.PerformClick()
                        End Sub)
    End Sub

    <Fact>
    Public Sub AdvanceNoticeListsTheCustomersWithADateWithinTheDays()
        ' 初期値設定: 日付1, current group, 7 days, at start
        SetLocal(Sub(x)
                     SheetHelper.aXta_SetCbo(x, 1, 21, 2)
                     SheetHelper.aXta_SetCbo(x, 1, 22, 1)
                     SheetHelper.aXta_SetNum(x, 1, 23, "7")
                     SheetHelper.aXta_SetBol(x, 1, 24, True)
                 End Sub)
        Dim oSkd = Open(Of AdvanceNoticeForm)(Sub() P.MainWindow.DSkdMenuItem.PerformClick())
        WaitFor(Function() oSkd.CustomerSheet.Visible)
        Dim aNme = P.OnUi(Function() Enumerable.Range(1, oSkd.CustomerSheet.MaxRows).Select(Function(n) SheetHelper.qXta_Get(oSkd.CustomerSheet, 3, n, 1, False)).ToList())
        Assert.Contains("山田太郎", aNme)
        Assert.DoesNotContain("鈴木花子", aNme)
        P.OnUi(Sub() oSkd.BtnClo1.PerformClick())
        WaitGone(oSkd)
        ' the start runs it the same way when switched on
        oSkd = Open(Of AdvanceNoticeForm)(Sub() SheetHelpers.aZzc_Skd(True))
        P.OnUi(Sub() oSkd.BtnClo1.PerformClick())
        WaitGone(oSkd)
        ' 日付2 is empty everywhere
        SetLocal(Sub(x)
                     SheetHelper.aXta_SetCbo(x, 1, 21, 3)
                     SheetHelper.aXta_SetBol(x, 1, 24, False)
                 End Sub)
        P.Post(Sub() P.MainWindow.DSkdMenuItem.PerformClick())
        Assert.Contains("事前お知らせに該当するデータはありませんでした。", P.Answer())
        SetLocal(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 21, 1))
    End Sub

    <Fact>
    Public Sub AdvanceNoticeWithoutADateItemSaysSo()
        ' 初期値設定: 事前お知らせの日付項目 ＜指定なし＞
        SetLocal(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 21, 1))
        P.Post(Sub() P.MainWindow.ToolSkipButton.PerformClick())
        Assert.Contains("事前お知らせの日付項目が設定されていません。", P.Answer())
    End Sub

    ''' <summary>初期値設定 ローカル row 7: 1 = quick search, 2 = barcode match each time the list comes up.</summary>
    <Fact>
    Public Sub QuickSearchOrBarcodeMatchStartsWhenTheListComesUp()
        ' the list's last coming up (its timer) is over before the setting changes
        WaitFor(Function() P.MainWindow.ActiveMdiChild Is DialogLauncher.ListWindow AndAlso Not CType(GetType(DepositSelectionForm).GetProperty("ConfigTimer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(DialogLauncher.ListWindow), Timer).Enabled)
        SetLocal(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 7, 2))
        OpenHistory("山田太郎")
        ToList()
        Dim oIpf = P.WaitForm(Of OneShotSearchForm)()
        P.OnUi(Sub() oIpf.BtnEsc1.PerformClick())
        WaitGone(oIpf)
        SetLocal(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 7, 3))
        OpenHistory("山田太郎")
        ToList()
        Dim oBcf = P.WaitForm(Of BarcodeVerificationForm)()
        P.OnUi(Sub() oBcf.BtnEsc1.PerformClick())
        WaitGone(oBcf)
        SetLocal(Sub(x) SheetHelper.aXta_SetCbo(x, 1, 7, 1))
    End Sub

    ''' <summary>設定>初期値設定, ローカル tab: fill changes its grid, 保存, 閉じる.</summary>
    Private Sub SetLocal(ByVal fill As Action(Of Sheet))
        Dim oIni = Open(Of InitialSettingsForm)(Sub() P.MainWindow.SettingsInitMenuItem.PerformClick())
        P.OnUi(Sub()
                   fill(oIni.LocalSheet)
                   oIni.BtnSve1.PerformClick()
               End Sub)
        CloseWith(oIni, Sub() oIni.BtnClo1.PerformClick())
    End Sub

    ''' <summary>画面>一覧選択 (the change is not saved).</summary>
    Private Sub ToList()
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        WaitFor(Function() AppData.q1AaaKnd = "aas")
    End Sub

    ''' <summary>設定>項目設定, 一般 tab: the barcode item and the mail item (文字 field numbers, 0 = none), 保存.</summary>
    Private Sub SetHeaderItems(ByVal nBcd As Integer, ByVal nMal As Integer)
        Dim oHed = Open(Of ClassSettingsForm)(Sub() P.MainWindow.SettingsHeaderMenuItem.PerformClick())
        P.OnUi(Sub()
                   SheetHelper.aXta_SetCbo(oHed.XtaGen1, 1, 7, nBcd + 1)
                   SheetHelper.aXta_SetCbo(oHed.XtaGen1, 1, 15, nMal + 1)
                   oHed.BtnSve1.PerformClick()
               End Sub)
        CloseWith(oHed, Sub() oHed.BtnClo1.PerformClick())
    End Sub

    ''' <summary>Opens basic entry for a customer, lets fill change its grid, 保存, back to the list.</summary>
    Private Sub EditCustomer(ByVal qStr1 As String, ByVal fill As Action(Of Sheet))
        Dim nRow = RowOf(qStr1)
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nRow))
        EnterBasic(fill)
    End Sub

    ''' <summary>画面>基本入力 for the list's current row, fill, 保存, 画面>一覧選択.</summary>
    Private Sub EnterBasic(ByVal fill As Action(Of Sheet))
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        WaitFor(Function() AppData.q1AaaKnd = "aab")
        P.OnUi(Sub()
                   fill(DialogLauncher.EntryWindow.XtaAab1)
                   AppData.b1Chg = True
                   P.MainWindow.SaveFileMenuItem.PerformClick()
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Opens 履歴入力 for the customer whose 文字1 is qStr1.</summary>
    Private Sub OpenHistory(ByVal qStr1 As String)
        Dim nRow = RowOf(qStr1)
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nRow))
        P.Post(Sub() P.MainWindow.AnalysisItemThree.PerformClick())
        WaitFor(Function() AppData.q1AaaKnd = "aah")
    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' helpers
    ' ---------------------------------------------------------------------------------------------

    ''' <summary>Makes a customer the way the user does: 顧新, then basic entry (文字1, 日付1, 数値1, チェック1), 保存, back to the list.</summary>
    Private Sub AddCustomer(ByVal qStr1 As String, ByVal qDte1 As String, ByVal qNum1 As String, ByVal bChk1 As Boolean)
        P.OnUi(Sub() P.MainWindow.NewFileMenuItem.PerformClick())
        EnterBasic(Sub(x)
                       SheetHelper.aXta_SetTxt(x, 2, 1, qStr1, 1)
                       SheetHelper.aXta_SetTxt(x, 8, 1, qDte1, 1)
                       SheetHelper.aXta_SetNum(x, 8, 13, qNum1)
                       SheetHelper.aXta_SetBol(x, 8, 25, bChk1)
                   End Sub)
    End Sub

    ''' <summary>The list row (1-based) of the last customer whose 文字1 is qStr1.</summary>
    Private Function RowOf(ByVal qStr1 As String) As Integer
        Return P.OnUi(Function()
                          Dim nRow = 0
                          For n = 1 To DialogLauncher.ListWindow.GridSheet.MaxRows
                              If AppData.q1AasA(3, n) = qStr1 Then nRow = n
                          Next
                          Return nRow
                      End Function)
    End Function

    ''' <summary>The text the list shows in a cell (1-based column and row).</summary>
    Private Function ListCell(ByVal nCol As Integer, ByVal nRow As Integer) As String
        Return P.OnUi(Function() SheetHelper.qXta_Get(DialogLauncher.ListWindow.GridSheet, nCol, nRow, 1, False))
    End Function

    Private Sub WaitFor(ByVal fits As Func(Of Boolean))
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until P.OnUi(fits)
            If DateTime.Now > dEnd Then Throw New TimeoutException()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Starts an action that opens a modal form, and waits for that form.</summary>
    Private Function Open(Of T As Form)(ByVal act As Action) As T
        P.Post(act)
        Return P.WaitForm(Of T)()
    End Function

    ''' <summary>Waits until the code that opened a modal form has gone on (the form is disposed).</summary>
    Private Sub WaitGone(ByVal oFrm As Form)
        WaitFor(Function() oFrm.IsDisposed)
    End Sub

    ''' <summary>Runs an action that closes a modal form and waits for it to go; a message box on the way fails with its text.</summary>
    Private Sub CloseWith(ByVal oFrm As Form, ByVal act As Action)
        P.Post(act)
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until P.OnUi(Function() oFrm.IsDisposed)
            If P.OnUi(Function() Application.OpenForms.OfType(Of MessageDialog).Any(Function(m) m.Visible)) Then Throw New InvalidOperationException(P.Answer())
            If DateTime.Now > dEnd Then Throw New TimeoutException(oFrm.GetType().Name & " stays open; " & P.OnUi(Function() String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & ":" & f.Visible & ":" & f.Enabled))))
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>A click on a button or check cell (0-based column and row), through the grid stand-in's own entry point.</summary>
    Private Shared Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        oXta.ActivateCell(nCol, nRow)
    End Sub

    ''' <summary>A condition: the field's row in the 選択 list and what to do in the 条件 window.</summary>
    Private Class Condition
        Public nField As Integer
        Public Fill As Action(Of ConditionSearchForm2)
    End Class

    Private Shared Function TextCondition(ByVal nField As Integer, ByVal qTxt As String) As Condition
        Return New Condition With {.nField = nField, .Fill = Sub(f)
                                                                 SheetHelper.aXta_SetTxt(f.XtaStr1, 1, 1, qTxt, 1)
                                                                 f.BtnStr1.PerformClick()
                                                             End Sub}
    End Function

    Private Shared Function NumberCondition(ByVal nField As Integer, ByVal qFrom As String, ByVal qTo As String) As Condition
        Return New Condition With {.nField = nField, .Fill = Sub(f)
                                                                 SheetHelper.aXta_SetNum(f.XtaNum1, 1, 1, qFrom)
                                                                 SheetHelper.aXta_SetNum(f.XtaNum1, 3, 1, qTo)
                                                                 f.BtnNum1.PerformClick()
                                                             End Sub}
    End Function

    ''' <summary>Condition row nRow of the 条件検索 window: 選択 picks the field, 条件 opens the condition window.</summary>
    Private Sub SetCondition(ByVal oSch As ConditionSearchForm, ByVal nRow As Integer, ByVal oCon As Condition)
        Dim oSel = Open(Of SelectionForm)(Sub() ClickCell(oSch.DataSheet, 2, nRow - 1))
        CloseWith(oSel, Sub()
                            SheetHelper.MoveActive(oSel.SelectionSheet, 1, oCon.nField)
                            oSel.BtnEnt1.PerformClick()
                        End Sub)
        Dim oSci = Open(Of ConditionSearchForm2)(Sub() ClickCell(oSch.DataSheet, 4, nRow - 1))
        CloseWith(oSci, Sub() oCon.Fill(oSci))
    End Sub

    ''' <summary>機能>条件検索: the conditions in rows 1, 2, ..., then 条件検索実行.</summary>
    Private Sub RunSearch(ByVal ParamArray aCon() As Condition)
        Dim oSch = Open(Of ConditionSearchForm)(Sub() P.MainWindow.SearchUpdateMenuItem.PerformClick())
        For n = 0 To aCon.Length - 1
            SetCondition(oSch, n + 1, aCon(n))
        Next
        P.Post(Sub() oSch.BtnExe1.PerformClick())
        Assert.Contains("条件検索を実行", P.Answer())
        WaitGone(oSch)
    End Sub

    ''' <summary>機能>条件検索 → 条件検索解除.</summary>
    Private Sub Release()
        Dim oSch = Open(Of ConditionSearchForm)(Sub() P.MainWindow.SearchUpdateMenuItem.PerformClick())
        P.Post(Sub() oSch.ReleaseButton.PerformClick())
        P.Answer()
        WaitGone(oSch)
    End Sub
End Class
