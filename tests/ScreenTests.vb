Imports System.Reflection
Imports System.Threading
Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Screens and navigation, backup / restore and the 初期メニュ, the portable copy and its service code,
''' licence state, version information, help and vendor pages.
''' </summary>
<Collection("program")>
Public Class ScreenTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

    <Fact>
    Public Sub SwitchScreensByMenuSideBarAndListRow()
        ' 画面>基本入力 (F12)
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        Screen("aab")
        Assert.True(P.OnUi(Function() DialogLauncher.EntryWindow.Visible AndAlso Not DialogLauncher.ListWindow.Visible))
        Assert.True(P.OnUi(Function() P.MainWindow.SaveFileMenuItem.Enabled AndAlso Not P.MainWindow.GroupMenuItem.Enabled))
        Assert.EndsWith("「基本入力」", P.OnUi(Function() P.MainWindow.Text))
        ' 画面>履歴入力 (Shift+F12)
        P.Post(Sub() P.MainWindow.AnalysisItemThree.PerformClick())
        Screen("aah")
        Assert.True(P.OnUi(Function() DialogLauncher.HistoryWindow.Visible AndAlso P.MainWindow.ReportMenu.Enabled))
        ' the side bar: 一覧選択 / 基本入力 / 履歴入力 buttons (rows 2 / 4 / 6)
        P.Post(Sub() ClickCell(P.MainWindow.MainSheet, 0, 3))
        Screen("aab")
        P.Post(Sub() ClickCell(P.MainWindow.MainSheet, 0, 1))
        Screen("aas")
        Assert.True(P.OnUi(Function() P.MainWindow.GroupMenuItem.Enabled AndAlso Not P.MainWindow.SaveFileMenuItem.Enabled))
        ' Enter on a list row opens the screen set in 初期値設定 (一覧選択から開く画面: 基本入力)
        P.Post(Sub() KeyDown(DialogLauncher.ListWindow.GridSheet, Keys.Enter))
        Screen("aab")
        ' 画面>一覧選択 (F11)
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        Screen("aas")
        ' a double click on a list row does the same
        P.Post(Sub() DoubleClickCell(DialogLauncher.ListWindow.GridSheet, 2, 0))
        Screen("aab")
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        Screen("aas")
    End Sub

    <Fact>
    Public Sub ListCellShowsItsValueAfterALoadWithTextOnTheClipboard()
        P.OnUi(Sub() Clipboard.SetText("clipboard text"))
        Refresh()
        ' the load ends with SendKeys("^{Down}") to the active window: Xvfb without a window manager has none, so the list gets it here
        Dim oAas = DialogLauncher.ListWindow.GridSheet
        P.OnUi(Sub() GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oAas.Controls.OfType(Of DataGridView)().First(), {New KeyEventArgs(Keys.Down Or Keys.Control)}))
        Dim a = P.OnUi(Function() {oAas(oAas.ActivePosition.Column, oAas.ActivePosition.Row).Text, AppData.q1AasA(oAas.ActivePosition.Column + 1, oAas.ActivePosition.Row + 1)})
        Assert.Equal(a(1), a(0))
    End Sub

    <Fact>
    Public Sub NavigateCustomersByMenuAndNavBar()
        Dim nRowS = ListRows()
        AddCustomers(2)
        Try
            Dim oMw = P.MainWindow
            Dim nLst = nRowS + 2
            ' 移動 menu on the list: 最初 / 後 / 後にジャンプ / 前にジャンプ / 最後 / 前
            Move(Sub() oMw.FirstPageMenuItem.PerformClick(), 1)
            Assert.Equal("1 / " & nLst, P.OnUi(Function() SheetHelper.qXta_Get(oMw.XtaNav1, 4, 1, 1, False)))
            Move(Sub() oMw.NextPageMenuItem.PerformClick(), 2)
            Move(Sub() oMw.JumpToAnchorMenuItem.PerformClick(), nLst)
            Move(Sub() oMw.JumpToPageMenuItem.PerformClick(), 1)
            Move(Sub() oMw.LastPageMenuItem.PerformClick(), nLst)
            Move(Sub() oMw.PreviousPageMenuItem.PerformClick(), nLst - 1)
            ' the nav bar: ｜＜ and ＞｜
            Move(Sub() ClickCell(oMw.XtaNav1, 0, 0), 1)
            Move(Sub() ClickCell(oMw.XtaNav1, 6, 0), nLst)
            ' in 基本入力 a move also locks and loads the customer of the new row
            P.Post(Sub() oMw.AnalysisItemTwo.PerformClick())
            Screen("aab")
            Move(Sub() ClickCell(oMw.XtaNav1, 2, 0), nLst - 1)
            Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
            ' and in 履歴入力
            P.Post(Sub() oMw.AnalysisItemThree.PerformClick())
            Screen("aah")
            Move(Sub() oMw.NextPageMenuItem.PerformClick(), nLst)
            Assert.Equal("aah", P.OnUi(Function() AppData.q1AaaKnd))
            ' 前の条件検索に合致した顧客: no condition search is set
            P.Post(Sub() oMw.SearchCurrentMenuItem.PerformClick())
            Assert.Contains("条件検索が設定されていません", P.Answer())
            Assert.Equal(nLst, ActiveRow())
            P.Post(Sub() oMw.AnalysisItemOne.PerformClick())
            Screen("aas")
        Finally
            DeleteLastCustomers(ListRows() - nRowS)
        End Try
    End Sub

    <Fact>
    Public Sub AutoBackupAfterSaveAndAutoRestoreFromTheFirstMenu()
        Dim qBak = Path.Combine(P.DataFolder, "kob5x001.bak")
        Dim nRowS = ListRows()
        DeleteBackups()
        Try
            ' 初期メニュ>自動リストア with no backup yet
            RunFirstMenu(Sub(f) f.BtnRsa1.PerformClick(),
                         Sub() Assert.Contains("自動バックアップしたＤＢファイルが存在しません", P.Answer()))
            ' a start that has saved nothing leaves no backup behind (the end of Sub Main)
            P.OnUi(Sub() AppData.n1BakAuto = 0)
            P.OnUi(Sub() SheetHelpers.aZzc_BakResA("bak"))
            Assert.False(File.Exists(qBak))
            ' ファイル>保存 in 基本入力, then the end of the program backs up every group file
            P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
            Screen("aab")
            P.Post(Sub() P.MainWindow.SaveFileMenuItem.PerformClick())
            Until(Function() P.OnUi(Function() AppData.n1BakAuto) = 1, "saved")
            P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
            Screen("aas")
            P.OnUi(Sub() SheetHelpers.aZzc_BakResA("bak"))
            For Each q In {"kob5x000.bak", "kob5x001.bak", "kob5x002.bak"}
                Assert.True(File.Exists(Path.Combine(P.DataFolder, q)), q)
            Next
            Assert.Equal(CInt(Format(Now, "yyyyMMdd")), P.OnUi(Function() SheetHelpers.o1App.UpdateLevel))
            ' 自動バックアップの間隔 ３日以上: a backup made today is not made again
            File.Delete(qBak)
            P.OnUi(Sub() DataLoader.LocalSettings.nCboBakAuto = 2)
            P.OnUi(Sub() SheetHelpers.aZzc_BakResA("bak"))
            Assert.False(File.Exists(qBak))
            P.OnUi(Sub() DataLoader.LocalSettings.nCboBakAuto = 0)
            P.OnUi(Sub() SheetHelpers.aZzc_BakResA("bak"))
            ' a customer added after the backup is gone after 初期メニュ>自動リストア
            AddCustomers(1)
            RunFirstMenu(Sub(f) f.BtnRsa1.PerformClick(),
                         Sub()
                             Assert.Contains("自動リストア（復元）は", P.Answer())
                             Assert.Contains("本日に自動バックアップしたＤＢファイルがあります", P.Answer())
                             Assert.Contains("自動リストア（復元）を完了いたしました", P.Answer())
                         End Sub)
            Refresh()
            Assert.Equal(nRowS, ListRows())
        Finally
            P.OnUi(Sub() DataLoader.LocalSettings.nCboBakAuto = 0)
            DeleteLastCustomers(ListRows() - nRowS)
            DeleteBackups()
        End Try
    End Sub

    <Fact>
    Public Sub ManualBackupToAFolderAndRestoreFromIt()
        Dim qFol = Path.Combine(Path.GetTempPath(), "kob5bak-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qFol)
        Dim nRowS = ListRows()
        Try
            ' 初期メニュ>手動バックアップ to the chosen folder
            RunFirstMenu(Sub(f) f.BtnBak1.PerformClick(),
                         Sub()
                             Assert.Contains("手動バックアップを実行します", P.Answer())
                             PickFolder(qFol)
                             Assert.Contains("「" & qFol & "」", P.Answer())
                             Assert.Contains("手動バックアップを終了いたしました", P.Answer())
                         End Sub)
            For Each q In {"kob5x000.mdb", "kob5x001.mdb", "kob5x002.mdb"}
                Assert.True(File.Exists(Path.Combine(qFol, q)), q)
            Next
            Assert.True(Directory.Exists(Path.Combine(qFol, "img")))
            ' a customer added after the backup is gone after 手動リストア from that folder
            AddCustomers(1)
            RunFirstMenu(Sub(f) f.BtnRes1.PerformClick(),
                         Sub()
                             Assert.Contains("手動リストア（復元）は", P.Answer())
                             Assert.Contains("手動リストア（復元）を実行します", P.Answer())
                             PickFolder(qFol)
                             Assert.Contains("から、ＤＢファイルを手動リストア", P.Answer())
                             Assert.Contains("手動リストアを終了いたしました", P.Answer())
                         End Sub)
            Refresh()
            Assert.Equal(nRowS, ListRows())
        Finally
            DeleteLastCustomers(ListRows() - nRowS)
            Directory.Delete(qFol, True)
        End Try
    End Sub

    <Fact>
    Public Sub ConversionAsksForTheOldFilesAndCountsUnreadableOnesAsFailures()
        Dim qFol = Path.Combine(Path.GetTempPath(), "kob40-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qFol)
        Dim nRowS = ListRows()
        Dim qNames = P.OnUi(Function() AppData.q1ClaA(1) & "/" & SheetHelpers.Groups(1).GroupName)
        Try
            RunFirstMenu(Sub(f) f.BtnCnv1.PerformClick(),
                         Sub()
                             Dim oCnv = P.WaitForm(Of FirstRunStepTwoDialog)()
                             ' 『顧客番 4.0』 from a folder without its files
                             P.OnUi(Sub() oCnv.FolderTextBox.Text = qFol)
                             P.Post(Sub() oCnv.BtnEnt1.PerformClick())
                             Assert.Contains("旧バージョンのデータ（kob40x00.mdb）がありません", P.Answer())
                             ' files of that name that are no Jet data
                             For Each q In {"kob40x00.mdb", "kob40x01.mdb"}
                                 File.WriteAllText(Path.Combine(qFol, q), "not a database")
                             Next
                             P.Post(Sub() oCnv.BtnEnt1.PerformClick())
                             Assert.Contains("コンバージョンします", P.Answer())
                             Dim qEnd = P.Answer()
                             Assert.Contains("コンバージョンを完了しました", qEnd)
                             Assert.Contains("成功数： 0", qEnd)
                             Assert.Contains("失敗数： 6", qEnd)
                             Until(Function() P.OnUi(Function() oCnv.IsDisposed), "conversion closed")
                         End Sub)
            ' the data in use is left as it was
            Refresh()
            Assert.Equal(nRowS, ListRows())
            Assert.Equal(qNames, P.OnUi(Function() AppData.q1ClaA(1) & "/" & SheetHelpers.Groups(1).GroupName))
        Finally
            Directory.Delete(qFol, True)
        End Try
    End Sub

    <Fact>
    Public Sub PortableCopyToAFolderStandingForTheUsbDriveAndBack()
        Dim qDrv = Path.Combine(Path.GetTempPath(), "kob5usb-" & Guid.NewGuid().ToString("N"))
        Dim qDko = Path.Combine(qDrv, "DokoKob5")
        Directory.CreateDirectory(qDrv)
        Dim nRowS = ListRows()
        Dim oApp = P.OnUi(Function() SheetHelpers.o1App)
        Try
            ' 初期メニュ>どこでも『顧客番』 in the trial: the service code comes first
            RunFirstMenu(Sub(f) f.BtnDko1.PerformClick(),
                         Sub()
                             Dim oCod = P.WaitForm(Of ServiceCodeForm)()
                             P.OnUi(Sub() SheetHelper.aXta_SetTxt(oCod.CustomerSheet, 1, 1, "123", 1))
                             P.Post(Sub() oCod.BtnEnt1.PerformClick())
                             Assert.Contains("サービスコードが不正です", P.Answer())
                             P.OnUi(Sub() SheetHelper.aXta_SetTxt(oCod.CustomerSheet, 1, 1, "000", 1))
                             P.Post(Sub() oCod.BtnEnt1.PerformClick())
                             Dim oUsb = OpenUsbSync(qDrv)
                             Assert.Contains("（あと7日）", P.OnUi(Function() SheetHelper.qXta_Get(oUsb.XtaUse1, 3, 1)))
                             ' ＵＳＢへ更新 for both groups
                             P.OnUi(Sub() oUsb.BtnAll1.PerformClick())
                             P.Post(Sub() oUsb.BtnTou1.PerformClick())
                             Assert.Contains("ＵＳＢへ更新を実行してよろしいですか", P.Answer())
                             Assert.Contains("更新いたしました", P.Answer())
                             P.OnUi(Sub() oUsb.BtnClo1.PerformClick())
                         End Sub)
            For Each q In {"kob5x001.mdb", "kob5x002.mdb", "dko1.lic", "Deposits.exe"}
                Assert.True(File.Exists(Path.Combine(qDko, q)), q)
            Next
            ' the copy made under the trial does not start: its dko1.lic names no edition, 使用不可
            File.Copy(Path.Combine(qDko, "dko1.lic"), Path.Combine(P.DataFolder, "dko1.lic"))
            Dim bUse = True
            Dim bRet As Boolean? = Nothing
            P.Post(Sub() bRet = SheetHelpers.CheckDkoLicense(bUse))
            Assert.Contains("不正ファイルです", P.Answer())
            Until(Function() bRet.HasValue, "CheckDkoLicense")
            File.Delete(Path.Combine(P.DataFolder, "dko1.lic"))
            Assert.False(bUse)
            P.OnUi(Sub() SheetHelpers.o1App.nKndApp = oApp.nKndApp)
            ' group 1: a customer added here, the drive's file newer; group 2: the drive's file older
            AddCustomers(1)
            File.SetLastWriteTime(Path.Combine(qDko, "kob5x001.mdb"), Now.AddDays(1))
            File.Copy(Path.Combine(P.DataFolder, "kob5x000.mdb"), Path.Combine(qDko, "kob5x002.mdb"), True)
            File.SetLastWriteTime(Path.Combine(qDko, "kob5x002.mdb"), Now.AddDays(-2))
            ' the service period now runs: straight to the drive list
            RunFirstMenu(Sub(f) f.BtnDko1.PerformClick(),
                         Sub()
                             Dim oUsb = OpenUsbSync(qDrv)
                             Assert.Equal("●", P.OnUi(Function() SheetHelper.qXta_Get(oUsb.GroupSheet, 8, 1)))
                             Assert.Equal("●", P.OnUi(Function() SheetHelper.qXta_Get(oUsb.GroupSheet, 4, 2)))
                             ' 最新に更新 for group 2, ＵＳＢから更新 for group 1
                             P.OnUi(Sub() ClickCell(oUsb.GroupSheet, 0, 1))
                             P.Post(Sub() oUsb.BtnNew1.PerformClick())
                             Assert.Contains("最新に更新を実行してよろしいですか", P.Answer())
                             Assert.Contains("更新いたしました", P.Answer())
                             P.OnUi(Sub() ClickCell(oUsb.GroupSheet, 0, 1))
                             P.OnUi(Sub() ClickCell(oUsb.GroupSheet, 0, 0))
                             P.Post(Sub() oUsb.BtnFrm1.PerformClick())
                             Assert.Contains("ＵＳＢから更新を実行してよろしいですか", P.Answer())
                             Assert.Contains("更新いたしました", P.Answer())
                             ' サービス延長: the one-week code is taken only once
                             P.Post(Sub() oUsb.BtnUse1.PerformClick())
                             Dim oCod = P.WaitForm(Of ServiceCodeForm)()
                             Assert.False(P.OnUi(Function() oCod.XlbExp1.Visible))
                             P.OnUi(Sub() SheetHelper.aXta_SetTxt(oCod.CustomerSheet, 1, 1, "000", 1))
                             P.Post(Sub() oCod.BtnEnt1.PerformClick())
                             Assert.Contains("サービスコードが不正です", P.Answer())
                             P.OnUi(Sub() oCod.BtnEsc1.PerformClick())
                             Until(Function() P.OnUi(Function() oCod.IsDisposed), "service code closed")
                             P.OnUi(Sub() oUsb.BtnClo1.PerformClick())
                         End Sub)
            Assert.Equal(File.ReadAllBytes(Path.Combine(P.DataFolder, "kob5x002.mdb")), File.ReadAllBytes(Path.Combine(qDko, "kob5x002.mdb")))
            Refresh()
            Assert.Equal(nRowS, ListRows())
        Finally
            P.OnUi(Sub()
                       With SheetHelpers.o1App
                           .nDkoUse = oApp.nDkoUse : .DkoExpired = oApp.DkoExpired : .DkoUserCount = oApp.DkoUserCount
                           .ApnCode = oApp.ApnCode : .DkoPath = oApp.DkoPath
                           .nKndApp = oApp.nKndApp : .Edition = oApp.Edition : .UserCount = oApp.UserCount
                       End With
                   End Sub)
            P.ForgetPortableService()
            DeleteLastCustomers(ListRows() - nRowS)
            Directory.Delete(qDrv, True)
        End Try
    End Sub

    <Fact>
    Public Sub TrialStateAndVersionInformation()
        ' with no licence file the program runs as the trial: survey picture shown, 製品番号 greyed
        Assert.Equal(0, P.OnUi(Function() SheetHelpers.o1App.nKndApp))
        Assert.True(P.OnUi(Function() P.MainWindow.PicExp1.Visible))
        Assert.False(P.OnUi(Function() P.MainWindow.HelpAboutMenuItem.Enabled))
        ' ヘルプ>バージョン情報 shows the limits
        P.Post(Sub() P.MainWindow.HelpVersionMenuItem.PerformClick())
        Dim oVer = P.WaitForm(Of AboutForm)(Function(f) f.InfoSheet.Visible)
        P.OnUi(Sub()
                   Assert.True(oVer.PicExp1.Visible)
                   Assert.Equal("最大グループ数 ", SheetHelper.qXta_Get(oVer.InfoSheet, 1, 1))
                   Assert.Equal(SheetHelpers.o1Max.MaxGroups.ToString, SheetHelper.qXta_Get(oVer.InfoSheet, 2, 1))
                   Assert.Equal((SheetHelpers.o1Max.MaxGroups * SheetHelpers.o1Max.nAasRowS).ToString, SheetHelper.qXta_Get(oVer.InfoSheet, 2, 3))
                   Assert.Equal(SheetHelpers.o1Max.MaxClasses.ToString, SheetHelper.qXta_Get(oVer.InfoSheet, 2, 10))
                   oVer.BtnClo1.PerformClick()
               End Sub)
        Until(Function() P.OnUi(Function() oVer.IsDisposed), "about closed")
    End Sub

    <Fact>
    Public Sub LicenceFilesThatGiveNoLicence()
        Dim qWsl = Path.Combine(P.DataFolder, "wsl5.lic")
        Dim qDko = Path.Combine(P.DataFolder, "dko1.lic")
        Dim oApp = P.OnUi(Function() SheetHelpers.o1App)
        Try
            ' no file: the trial (LoadPackageLicense False, CheckDkoLicense False with bUse untouched)
            Dim bUse = True
            Assert.False(P.OnUi(Function() SheetHelpers.LoadPackageLicense()))
            Assert.False(P.OnUi(Function() SheetHelpers.CheckDkoLicense(bUse)))
            Assert.True(bUse)
            ' a wsl5.lic that is not a licence: still the trial
            File.WriteAllText(qWsl, "kob5,pro,5")
            Assert.False(P.OnUi(Function() SheetHelpers.LoadPackageLicense()))
            Assert.Equal(0, P.OnUi(Function() SheetHelpers.o1App.nKndApp))
            ' a dko1.lic past its date, and one with an unknown edition letter: 使用不可
            For Each oLic In {Tuple.Create("P", Now.AddDays(-1)), Tuple.Create("X", Now.AddDays(30))}
                Assert.True(P.OnUi(Function() AppUtilities.TrySaveEncoded(oLic.Item1, CInt(Format(oLic.Item2, "yyyyMMdd")), qDko)))
                Dim bRet As Boolean? = Nothing
                P.Post(Sub() bRet = SheetHelpers.CheckDkoLicense(bUse))
                Assert.Contains("の使用期限外", P.Answer())
                Until(Function() bRet.HasValue, "CheckDkoLicense")
                Assert.True(bRet.Value)
                Assert.False(bUse)
            Next
        Finally
            File.Delete(qWsl)
            File.Delete(qDko)
            P.OnUi(Sub() SheetHelpers.o1App = oApp)
        End Try
    End Sub

    <Fact>
    Public Sub HelpVendorPageAndProgramFolder()
        ' F1 hands kob5.chm and the screen's topic to Help.ShowHelp (Mono's does nothing): no error, same screen
        P.OnUi(Sub() P.MainWindow.HelpTopicsMenuItem.PerformClick())
        Assert.Empty(P.OnUi(Function() Application.OpenForms.OfType(Of MessageDialog)().Where(Function(f) f.Visible).ToList()))
        ' ヘルプ>エグザンプル社サイト表示: asked first; this machine has no browser to start
        P.Post(Sub() P.MainWindow.HelpWebsiteMenuItem.PerformClick())
        Assert.Contains("ブラウザを起動してよろしいですか", P.Answer())
        Assert.Contains("ブラウザ起動中にエラーがありました", P.Answer())
        ' ヘルプ>『顧客番』フォルダを開く closes the program after Explorer starts; declined, it stays
        P.Post(Sub() P.MainWindow.HelpFolderMenuItem.PerformClick())
        Assert.Contains("『顧客番』を終了して『顧客番』フォルダを開きます", P.Answer(False))
        Until(Function() P.OnUi(Function() Application.OpenForms.OfType(Of MessageDialog)().All(Function(f) Not f.Visible)), "asked")
        Assert.True(P.OnUi(Function() P.MainWindow.Visible AndAlso AppData.q1AaaKnd = "aas"))
    End Sub

#Region "helpers"
    ''' <summary>In the drive list (sel1 "drv") the first row is made to stand for qDrv; 決定, then the
    ''' どこでも『顧客番』 window opens with its note.</summary>
    Private Function OpenUsbSync(ByVal qDrv As String) As UsbSyncForm
        Dim oSel = P.WaitForm(Of SelectionForm)(Function(f) f.SelectionSheet.Visible)
        P.OnUi(Sub()
                   SheetHelper.aXta_SetTxt(oSel.SelectionSheet, 1, 1, qDrv, 1)
                   SheetHelper.MoveActive(oSel.SelectionSheet, 1, 1)
               End Sub)
        P.Post(Sub() oSel.BtnEnt1.PerformClick())
        Assert.Contains("必要最小限の更新をおすすめいたします", P.Answer())
        ' its Shown copies the program to the drive and then puts the cursor back
        Return P.WaitForm(Of UsbSyncForm)(Function(f) f.Cursor Is Cursors.Default)
    End Function

    ''' <summary>Chooses qFol in the folder dialog (Mono's FolderBrowserDialog) and clicks its OK.</summary>
    Private Sub PickFolder(ByVal qFol As String)
        Dim oFrm = P.WaitForm(Of Form)(Function(f) f.Controls.OfType(Of TreeView)().Any())
        P.OnUi(Sub()
                   Dim oTre = oFrm.Controls.OfType(Of TreeView)().First()
                   Dim oDlg = CType(oTre.GetType().GetField("parentDialog", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oTre), FolderBrowserDialog)
                   oDlg.SelectedPath = qFol
                   Dim oOk = CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oDlg), Button)
                   oOk.Enabled = True
                   oOk.PerformClick()
               End Sub)
    End Sub

    Private Sub DeleteBackups()
        For Each q In Directory.GetFiles(P.DataFolder, "kob5x*.bak")
            File.Delete(q)
        Next
    End Sub

    ''' <summary>表示>最新の情報に更新.</summary>
    Private Sub Refresh()
        P.OnUi(Sub() P.MainWindow.ViewRefreshMenuItem.PerformClick())
    End Sub

    ''' <summary>Opens the 初期メニュ (fst1, as a start with Shift held does), clicks one of its buttons, answers
    ''' what that asks (answers), and closes the menu.</summary>
    Private Sub RunFirstMenu(ByVal click As Action(Of FirstRunDialog), ByVal answers As Action)
        P.Post(Sub() DialogLauncher.RunCommand("fst1", ""))
        Dim oFst = P.WaitForm(Of FirstRunDialog)()
        P.Post(Sub() click(oFst))
        answers()
        Until(Function() P.OnUi(Function() oFst.BtnClo1.Enabled), "menu done")
        P.OnUi(Sub() oFst.BtnClo1.PerformClick())
        Until(Function() P.OnUi(Function() oFst.IsDisposed), "menu closed")
    End Sub

    Private Function ListRows() As Integer
        Return P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows)
    End Function

    Private Function ActiveRow() As Integer
        Return P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1)
    End Function

    ''' <summary>Runs a move on the program's thread and waits for the list's active row nRow (1-based).</summary>
    Private Sub Move(ByVal act As Action, ByVal nRow As Integer)
        P.Post(act)
        Until(Function() ActiveRow() = nRow, "row " & nRow)
    End Sub

    ''' <summary>ファイル>顧客ファイル新規作成, n times, on the list.</summary>
    Private Sub AddCustomers(ByVal n As Integer)
        For i = 1 To n
            Dim nRowS = ListRows()
            P.Post(Sub() P.MainWindow.NewFileMenuItem.PerformClick())
            Until(Function() ListRows() = nRowS + 1, "new customer")
        Next
    End Sub

    ''' <summary>ファイル>顧客ファイル削除 on the last n rows of the list.</summary>
    Private Sub DeleteLastCustomers(ByVal n As Integer)
        If P.OnUi(Function() AppData.q1AaaKnd) <> "aas" Then
            P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
            Screen("aas")
        End If
        P.OnUi(Sub() P.MainWindow.DeleteSheetCheckBox.Checked = False)
        For i = 1 To n
            Dim nRowS = ListRows()
            P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nRowS))
            P.Post(Sub() P.MainWindow.FileDownloadMenuItem.PerformClick())
            Until(Function() ListRows() = nRowS - 1, "delete customer")
        Next
    End Sub

    ''' <summary>Waits until the program shows the screen qKnd (aas / aab / aah).</summary>
    Private Sub Screen(ByVal qKnd As String)
        Until(Function() P.OnUi(Function() AppData.q1AaaKnd) = qKnd, "screen " & qKnd)
    End Sub

    Private Sub Until(ByVal fits As Func(Of Boolean), ByVal qWhat As String, Optional ByVal nSec As Integer = 20)
        Dim dEnd = DateTime.Now.AddSeconds(nSec)
        Do Until fits()
            If DateTime.Now > dEnd Then Throw New TimeoutException(qWhat)
            Thread.Sleep(100)
        Loop
    End Sub

    ' The grid stand-in's own entry points for a click on a button / check cell, a double click and a key.
    Private Shared Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        oXta.ActivateCell(nCol, nRow)
    End Sub

    Private Shared Sub DoubleClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        oXta.RaiseCellDoubleClick(nCol, nRow)
    End Sub

    Private Shared Sub KeyDown(ByVal oXta As Sheet, ByVal nKey As Keys)
        oXta.GridKeyDown(New KeyEventArgs(nKey))
    End Sub
#End Region
End Class
