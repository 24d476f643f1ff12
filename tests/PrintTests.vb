Imports System.Text
Imports System.Threading
Imports C1.C1Preview
Imports Deposits

''' <summary>
''' Print, preview, PDF output, print-format settings, per-customer PDF attachments and image print, driven from the
''' menus. No printer is installed (tests/run points CUPS at no server), so printing is followed up to the document
''' the print code builds and the program's message for the failed print.
''' </summary>
<Collection("program")>
Public Class PrintTests
    Private ReadOnly P As ProgramFixture
    Private Const Banner As String = "『顧客番』体験版 印字サンプル"
    ''' <summary>Where the file dialogs start and the files go (with a subfolder, so a dialog's listing is never empty).</summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "deposits_print")

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
        Directory.CreateDirectory(Path.Combine(Dir, "sub"))
        P.OnUi(Sub()
                   DataLoader.LocalSettings.FolderDio = Dir
                   DataLoader.LocalSettings.qFolImg = Dir
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintBuildsTheListWithTheBannerAndReportsTheMissingPrinter()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        P.Post(Sub() P.MainWindow.PrintFileMenuItem.PerformClick())
        Dim fPra = Opened(Of ShippingPrintForm)()
        P.OnUi(Sub()
                   ' 一覧 and 情報 show under the formats (rows 9-20 are hidden)
                   Assert.False(fPra.KindSheet.Rows(20).Hidden)
                   Assert.True(fPra.KindSheet.Rows(19).Hidden)
                   SheetHelper.MoveActive(fPra.KindSheet, 1, 21)
                   SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 3, "2")        ' 部数
                   SheetHelper.aXta_SetBol(fPra.XtaNum1, 1, 5, True)       ' 白黒印刷
               End Sub)
        P.Post(Sub() fPra.BtnPrt1.PerformClick())
        ' the failed print's message comes up while the progress window still holds the document
        P.WaitForm(Of MessageDialog)()
        Dim fPri = P.WaitForm(Of PrintProgressForm)()
        Dim aPge = P.OnUi(Function() ProgramFixture.PageTexts(fPri.ReportDocument))
        Dim oPrs = P.OnUi(Function() fPri.PreviewControl.PreviewPane.PrinterSettings)
        Try
            Assert.Equal(2, aPge.Count)                                  ' the list's columns run onto a second page
            Assert.All(aPge, Sub(q) Assert.Contains(Banner, q))
            Assert.Contains("田中一夫", aPge(0))
            Assert.Contains("Page: 2/2", aPge(1))
            Assert.Equal(2, P.OnUi(Function() CInt(oPrs.Copies)))
            Assert.True(P.OnUi(Function() DataLoader.LocalSettings.bPrnMono))
            Assert.Contains("印刷中にエラーがありました", P.Answer())
        Finally
            P.OnUi(Sub() DataLoader.LocalSettings.bPrnMono = False)
        End Try
        WaitClosed(Of PrintProgressForm)()
    End Sub

    ''' <summary>The courier slips of 印刷前 belong to one customer's build: its name in kob5.cst in the program folder,
    ''' which the start reads.</summary>
    <Fact>
    Public Sub CourierSlipButtonsComeWithTheirCustomersFileAndPrintTheSlip()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        Dim qCst = Path.Combine(P.DataFolder, "kob5.cst")
        File.WriteAllText(qCst, "prinodex" & vbCrLf, Encoding.GetEncoding("shift_jis"))
        Try
            P.OnUi(Sub() AppData.aZza_IniCst())
            P.Post(Sub() P.MainWindow.PrintFileMenuItem.PerformClick())
            Dim fPra = Opened(Of ShippingPrintForm)()
            Assert.True(P.OnUi(Function() fPra.ShippingGroup.Visible))
            P.Post(Sub() fPra.BtnX17T.PerformClick())                       ' 宅急便
            P.WaitForm(Of MessageDialog)()
            Dim fPri = P.WaitForm(Of PrintProgressForm)()
            Assert.Contains("田中一夫", P.OnUi(Function() ProgramFixture.PageTexts(fPri.ReportDocument))(0))
            Assert.Contains("印刷中にエラーがありました", P.Answer())
            WaitClosed(Of PrintProgressForm)()
        Finally
            File.Delete(qCst)
            P.OnUi(Sub() AppData.q1Cst = "")
        End Try
    End Sub

    <Fact>
    Public Sub ListPreviewDrawsTheBannerOverTheTable()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        P.Post(Sub() P.MainWindow.PrintPreviewFileMenuItem.PerformClick())
        Dim fPra = Opened(Of ShippingPrintForm)()
        P.OnUi(Sub() SheetHelper.MoveActive(fPra.KindSheet, 1, 21))
        P.Post(Sub() fPra.PreviewButton.PerformClick())
        Dim fPrv = Opened(Of PrintPreviewForm)()
        ' drawn after the table (items are drawn in order), the banner is not covered by its rows' fills
        Dim aPag = P.OnUi(Function() fPrv.PreviewDocument.Pages.Cast(Of Page)().Select(Function(g) g.Items).ToList())
        P.OnUi(Sub() fPrv.Close())
        WaitClosed(Of PrintPreviewForm)()
        Assert.All(aPag, Sub(a) Assert.True(a.FindLastIndex(Function(i) TypeOf i Is ObjectItem) < a.FindIndex(Function(i) TypeOf i Is TextItem AndAlso CType(i, TextItem).Text.Contains(Banner))))
    End Sub

    <Fact>
    Public Sub PreviewPutsTheRangeFromTheStartSlotAndItsPdfButtonWritesThePages()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        Dim nRow0 = P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows)
        Try
            For Each q In {"佐藤良子", "鈴木一郎", "小林次郎"}
                P.OnUi(Sub() P.MainWindow.NewFileMenuItem.PerformClick())
                NameCustomer(0, q, q & "の住所")
            Next
            P.Post(Sub() P.MainWindow.PrintPreviewFileMenuItem.PerformClick())
            Dim fPra = Opened(Of ShippingPrintForm)()
            P.OnUi(Sub()
                       SheetHelper.MoveActive(fPra.KindSheet, 1, 1)                 ' 書式１: 2 x 6 labels of 90 x 45 mm
                       SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 1, (nRow0 + 1).ToString)
                       SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 2, (nRow0 + 3).ToString)
                       SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 4, "4")             ' 開始位置: row 2, right
                   End Sub)
            P.Post(Sub() fPra.PreviewButton.PerformClick())
            Dim fPrv = Opened(Of PrintPreviewForm)()
            Dim aItm = P.OnUi(Function() fPrv.PreviewDocument.Pages(0).Items.OfType(Of TextItem)().ToList())
            Assert.Equal(1, P.OnUi(Function() fPrv.PreviewDocument.Pages.Count))
            Assert.DoesNotContain(aItm, Function(t) t.Text = "田中一夫")
            Dim oSat = aItm.Single(Function(t) t.Text = "佐藤良子")
            Dim oSuz = aItm.Single(Function(t) t.Text = "鈴木一郎")
            Dim oTak = aItm.Single(Function(t) t.Text = "小林次郎")
            Assert.Equal(oSat.X, oTak.X, 1)
            Assert.Equal(oSat.X - 90, oSuz.X, 1)
            Assert.Equal(oSat.Y + 45, oSuz.Y, 1)
            Assert.Equal(oSuz.Y, oTak.Y, 1)
            Assert.Contains(aItm, Function(t) t.Text.Contains(Banner))

            Dim qPdf = Path.Combine(Dir, "prv_labels.pdf")
            File.Delete(qPdf)
            P.Post(Sub() fPrv.PdfButton.PerformClick())
            FileDialog(qPdf)
            Dim aPdf = PdfPages(qPdf)
            Assert.Single(aPdf)
            Assert.Contains("佐藤良子の住所", aPdf(0))
            Assert.Contains(Banner, aPdf(0))
            P.OnUi(Sub() fPrv.Close())
        Finally
            RemoveCustomersFrom(nRow0 + 1)
        End Try
    End Sub

    <Fact>
    Public Sub LabelPostalBarcodeIsMadeFromThePostcodeAndAddressFields()
        NameCustomer(1, "田中一夫", "1000001")
        ' 項目設定 一般: 郵便番号 and 住所１ = 文字２; 書式１'s 郵便バーコード on, below the three texts
        Dim SetZipFields = Sub(n As Integer)
                               P.Post(Sub() P.MainWindow.SettingsHeaderMenuItem.PerformClick())
                               Dim h = Opened(Of ClassSettingsForm)()
                               P.OnUi(Sub()
                                          h.XtaGen1.UserSetValue(0, 8, n)
                                          h.XtaGen1.UserSetValue(0, 17, n)
                                          h.BtnSve1.PerformClick()
                                          h.Close()
                                      End Sub)
                           End Sub
        SetZipFields(2)
        Dim fPrs = OpenPrintSettings()
        P.OnUi(Sub()
                   SheetHelper.aXta_SetBol(fPrs.FormatSheet, 1, 91, True)
                   For Each c In {4, 5, 6, 7}
                       SheetHelper.aXta_SetNum(fPrs.FormatSheet, c, 91, {8, 35, 85, 40}(c - 4).ToString)
                   Next
                   fPrs.BtnSve1.PerformClick()
               End Sub)
        P.Post(Sub() P.MainWindow.PrintPreviewFileMenuItem.PerformClick())
        Dim fPra = Opened(Of ShippingPrintForm)()
        P.OnUi(Sub()
                   SheetHelper.MoveActive(fPra.KindSheet, 1, 1)
                   SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 1, "1")
                   SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 2, "1")
               End Sub)
        P.Post(Sub() fPra.PreviewButton.PerformClick())
        Dim fPrv = Opened(Of PrintPreviewForm)()
        Dim nImg = P.OnUi(Function() fPrv.PreviewDocument.Pages(0).Items.OfType(Of ImageItem)().Count())
        P.OnUi(Sub() fPrv.Close())
        WaitClosed(Of PrintPreviewForm)()
        ' the settings as they were
        SetZipFields(0)
        P.Post(Sub() fPrs.BtnRst1.PerformClick())
        P.Answer()
        P.Answer()
        P.Post(Sub() fPrs.BtnSve1.PerformClick())
        P.Post(Sub() fPrs.Close())
        WaitClosed(Of PrintSettingsForm)()
        Assert.Equal(1, nImg)
    End Sub

    <Fact>
    Public Sub PdfOutputWritesTheDetailSheetOfTheCustomer()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, 1))
        Dim qPdf = Path.Combine(Dir, "jho_out.pdf")
        File.Delete(qPdf)
        P.Post(Sub() P.MainWindow.ExportPdfMenuItem.PerformClick())
        Dim fPra = Opened(Of ShippingPrintForm)()
        P.OnUi(Sub()
                   SheetHelper.MoveActive(fPra.KindSheet, 1, 22)
                   SheetHelper.aXta_SetNum(fPra.XtaNum1, 1, 2, "1")
               End Sub)
        P.Post(Sub() fPra.PdfButton.PerformClick())
        FileDialog(qPdf)
        WaitClosed(Of PrintProgressForm)()
        Dim aPdf = PdfPages(qPdf)
        Assert.Contains("【 情 報 「基本入力」 】", aPdf(0))
        Assert.Contains("田中一夫", aPdf(0))
        Assert.Contains("東京都千代田区", aPdf(0))
        Assert.All(aPdf, Sub(q) Assert.Contains(Banner, q))
    End Sub

    <Fact>
    Public Sub PrintSettingsSaveRenamesTheFormatAndResetPutsTheDefaultBack()
        Dim fPrs = OpenPrintSettings()
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(fPrs.FormatSheet, 1, 2, "宛名ラベル"))
        P.Post(Sub() fPrs.BtnSve1.PerformClick())
        Assert.Equal("宛名ラベル", SavedFormatName())
        P.Post(Sub() fPrs.Close())
        WaitClosed(Of PrintSettingsForm)()

        P.Post(Sub() P.MainWindow.PrintFileMenuItem.PerformClick())
        Dim fPra = Opened(Of ShippingPrintForm)()
        Assert.Equal("宛名ラベル", P.OnUi(Function() SheetHelper.qXta_Get(fPra.KindSheet, 1, 1, 1, False)))
        P.OnUi(Sub() fPra.BtnEsc1.PerformClick())
        WaitClosed(Of ShippingPrintForm)()

        fPrs = OpenPrintSettings()
        Assert.Equal("宛名ラベル", P.OnUi(Function() SheetHelper.qXta_Get(fPrs.FormatSheet, 1, 2, 1, False)))
        P.Post(Sub() fPrs.BtnRst1.PerformClick())
        Assert.Contains("既定の設定値にリセットします", P.Answer())
        P.Answer()
        Assert.Equal("書式１", P.OnUi(Function() SheetHelper.qXta_Get(fPrs.FormatSheet, 1, 2, 1, False)))
        P.Post(Sub() fPrs.BtnSve1.PerformClick())
        Assert.Equal("書式１", SavedFormatName())
        P.Post(Sub() fPrs.Close())
        WaitClosed(Of PrintSettingsForm)()
    End Sub

    <Fact>
    Public Sub PrintSettingsPreviewShowsTheUnsavedFormatWithoutPrintOrPdf()
        NameCustomer(1, "田中一夫", "東京都千代田区")
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, 1))
        Dim fPrs = OpenPrintSettings()
        P.OnUi(Sub() SheetHelper.aXta_SetNum(fPrs.FormatSheet, 5, 18, "30"))      ' 文字１ 上: 8 -> 30 mm
        P.Post(Sub() fPrs.PreviewButton.PerformClick())
        Dim fPrv = Opened(Of PrintPreviewForm)()
        Dim aItm = P.OnUi(Function() fPrv.PreviewDocument.Pages(0).Items.OfType(Of TextItem)().ToList())
        Assert.False(P.OnUi(Function() fPrv.BtnPrt1.Enabled))
        Assert.False(P.OnUi(Function() fPrv.PdfButton.Enabled))
        ' 文字２ stays at 18 mm, 文字１ now lies 12 mm below it
        Dim oNme = aItm.Single(Function(t) t.Text = "田中一夫")
        Dim oAdr = aItm.Single(Function(t) t.Text = "東京都千代田区")
        Assert.Equal(oAdr.Y + 12, oNme.Y, 1)
        P.OnUi(Sub() fPrv.Close())
        WaitClosed(Of PrintPreviewForm)()
        P.Post(Sub() fPrs.Close())
        WaitClosed(Of PrintSettingsForm)()
        ' the saved 書式１ keeps 8 mm
        Assert.Contains(vbTab & "8" & vbTab & "8" & vbTab & "85" & vbTab, P.OnUi(Function() DataLoader.NameValues.ClipboardName01))
    End Sub

    <Fact>
    Public Sub PrintSettingsFileAndFormatClipboard()
        Dim qLst = Path.Combine(Dir, "prs_list.tsv")
        File.Delete(qLst)
        Dim fPrs = OpenPrintSettings()
        ' 出力 on 印刷一覧: the list settings as a Shift-JIS text file
        P.OnUi(Sub() fPrs.PrintTabs.SelectedIndex = 2)
        P.Post(Sub() fPrs.BtnOut1.PerformClick())
        P.Answer()
        FileDialog(qLst)
        Assert.Contains("出力しました", P.Answer())
        Dim qTxt = File.ReadAllText(qLst, Encoding.GetEncoding("shift_jis"))
        Assert.StartsWith("ＭＳ Ｐゴシック" & vbTab, qTxt)
        Assert.Equal(18, qTxt.Split({vbCrLf}, StringSplitOptions.None).Length)
        ' 入力 on 印刷書式 refuses a list file (its line count is not a format's)
        P.OnUi(Sub() fPrs.PrintTabs.SelectedIndex = 1)
        P.Post(Sub() fPrs.BtnInn1.PerformClick())
        P.Answer()
        FileDialog(qLst)
        Assert.Contains("入力ファイルが正しくありません", P.Answer())
        Assert.Equal("書式１", P.OnUi(Function() SheetHelper.qXta_Get(fPrs.FormatSheet, 1, 2, 1, False)))
        ' 入力 on 印刷一覧 takes it back
        P.OnUi(Sub()
                   fPrs.PrintTabs.SelectedIndex = 2
                   SheetHelper.aXta_SetTxt(fPrs.ListSheet, 1, 2, "変更した一覧")
               End Sub)
        P.Post(Sub() fPrs.BtnInn1.PerformClick())
        P.Answer()
        FileDialog(qLst)
        Assert.Contains("入力・反映しました", P.Answer())
        Assert.Equal("一覧", P.OnUi(Function() SheetHelper.qXta_Get(fPrs.ListSheet, 1, 2, 1, False)))
        ' コピー of 書式１, 貼付 onto 書式２
        P.OnUi(Sub() fPrs.PrintTabs.SelectedIndex = 1)
        P.Post(Sub() fPrs.CopyButton.PerformClick())
        P.Answer()
        P.OnUi(Sub() ClickCell(fPrs.SelectorSheet, 0, 1))
        Assert.Equal("書式２", P.OnUi(Function() SheetHelper.qXta_Get(fPrs.FormatSheet, 1, 2, 1, False)))
        P.Post(Sub() fPrs.BtnPst1.PerformClick())
        Assert.Contains("（書式クリップボードコピー時の登録名： 書式１）", P.Answer())
        WaitUntil(Function() P.OnUi(Function() SheetHelper.qXta_Get(fPrs.FormatSheet, 1, 2, 1, False)) = "書式１")
        ' closing asks to save the changes; No leaves the saved formats alone
        P.Post(Sub() fPrs.Close())
        P.Answer(False)
        WaitClosed(Of PrintSettingsForm)()
        Assert.Equal("書式２", P.OnUi(Function() DataLoader.NameValues.Name02))
    End Sub

    <Fact>
    Public Sub PrintSettingsInUseElsewhereWarnsBeforeOpening()
        P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = True)
        Try
            ' another session holds 印刷値設定 (its mark in TblUni)
            P.OnUi(Function() DataLoader.HandleUniqueUsage(1, "prs", 0))
            ' the command runs to its end before the next click (under Mono a click posted sooner runs inside the
            ' question's modal loop, and its answer becomes this one's)
            Dim bDone = False
            P.Post(Sub()
                       P.MainWindow.SettingsPrintMenuItem.PerformClick()
                       bDone = True
                   End Sub)
            Assert.Contains("「印刷値設定」は、他のクライアントＰＣで使用されています。", P.Answer(False))
            WaitUntil(Function() bDone)
            Assert.Empty(P.OnUi(Function() Application.OpenForms.OfType(Of PrintSettingsForm)().ToList()))
            ' 強制続行 opens it; closing it clears the marks of this PC
            P.Post(Sub() P.MainWindow.SettingsPrintMenuItem.PerformClick())
            P.Answer()
            Dim fPrs = Opened(Of PrintSettingsForm)()
            Assert.Equal(1, PrsMarks())
            P.Post(Sub() fPrs.Close())
            WaitUntil(Function() PrsMarks() = 0)
        Finally
            P.OnUi(Sub() DataLoader.LocalSettings.UniChecked = False)
        End Try
    End Sub

    <Fact>
    Public Sub PdfAttachmentIsSetOpenedAndCleared()
        Dim qSrc = Path.Combine(Dir, "attach_src.pdf")
        File.WriteAllText(qSrc, "%PDF-1.4" & vbLf & "%%EOF" & vbLf)
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, 1))
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        P.WaitForm(Of Aab1Form)(Function(f) AppData.q1AaaKnd = "aab")
        Try
            Dim qDst = Path.Combine(P.DataFolder, "img", P.OnUi(Function() SheetHelpers.GetCurrentId()) & "_2.pdf")
            P.Post(Sub() P.MainWindow.DPdfMenuItem.PerformClick())
            Dim fPdf = Opened(Of PdfForm)()
            ' 設定 on row 2 copies the chosen file to img\<id>_2.pdf
            P.Post(Sub() ClickCell(fPdf.XtaPdf1, 2, 1))
            FileDialog(qSrc)
            WaitUntil(Function() P.OnUi(Function() SheetHelper.bXta_Get(fPdf.XtaPdf1, 1, 2)))
            Assert.Equal(File.ReadAllText(qSrc), File.ReadAllText(qDst))
            ' 表示: no PDF viewer here, so the program's error message
            P.Post(Sub() ClickCell(fPdf.XtaPdf1, 4, 1))
            Assert.Contains("ＰＤＦファイルエラーです", P.Answer())
            ' 消去 asks, then deletes the file
            P.Post(Sub() ClickCell(fPdf.XtaPdf1, 3, 1))
            Assert.Contains("2行目のＰＤＦを消去します", P.Answer())
            WaitUntil(Function() Not File.Exists(qDst))
            Assert.False(P.OnUi(Function() SheetHelper.bXta_Get(fPdf.XtaPdf1, 1, 2)))
            P.Post(Sub() ClickCell(fPdf.XtaPdf1, 3, 1))
            Assert.Contains("2行目のＰＤＦは存在しません", P.Answer())
            P.OnUi(Sub() fPdf.Close())
        Finally
            P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub ImagePrintWithoutImagesSaysThereIsNothingToPrint()
        P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, 1))
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        P.WaitForm(Of Aab1Form)(Function(f) AppData.q1AaaKnd = "aab")
        Try
            P.Post(Sub() P.MainWindow.UImgMenuItem.PerformClick())
            Dim fImg = Opened(Of ImageManagerForm)()
            P.Post(Sub() fImg.BtnPrn1.PerformClick())
            Assert.Contains("印刷する画像がありません", P.Answer())
            P.OnUi(Sub() fImg.Close())
        Finally
            P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' helpers

    ''' <summary>Writes 文字１・文字２ of list row nRow (0 = the current row) in 基本入力 and saves, back on the list.</summary>
    Private Sub NameCustomer(ByVal nRow As Integer, ByVal qNme As String, ByVal qAdr As String)
        If nRow > 0 Then
            If P.OnUi(Function() AppData.q1AasA(3, nRow) = qNme AndAlso AppData.q1AasA(4, nRow) = qAdr) Then Exit Sub
            P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, nRow))
        End If
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        P.WaitForm(Of Aab1Form)(Function(f) AppData.q1AaaKnd = "aab")
        P.OnUi(Sub()
                   SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, 1, qNme)
                   SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, 2, qAdr)
                   AppData.b1Chg = True
                   P.MainWindow.SaveFileMenuItem.PerformClick()
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
    End Sub

    ''' <summary>Deletes the list rows from nFrom on (ファイル>顧客ファイル削除), answering its question if asked.</summary>
    Private Sub RemoveCustomersFrom(ByVal nFrom As Integer)
        Do While P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows) >= nFrom
            Dim nRows = P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows)
            P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 2, nRows))
            P.Post(Sub() P.MainWindow.FileDownloadMenuItem.PerformClick())
            Dim dEnd = DateTime.Now.AddSeconds(20)
            Do While P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows) = nRows AndAlso DateTime.Now < dEnd
                If P.OnUi(Function() Application.OpenForms.OfType(Of MessageDialog)().Any(Function(f) f.Visible)) Then P.Answer()
                Thread.Sleep(100)
            Loop
        Loop
    End Sub

    ''' <summary>The 印刷値設定 marks in TblUni (kob5x000.mdb), read through the program's database connection (its
    ''' OleDb classes, which the test project sees beside System.Data's, taken by name).</summary>
    Private Function PrsMarks() As Integer
        Return P.OnUi(Function()
                          Dim oAsm = GetType(MdbHelper).Assembly
                          Dim oCon As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbConnection"))
                          Assert.True(MdbHelper.bMdb_Open(oCon, AppData.q1FilA(0), MdbHelper.z2PwdKob5))
                          Dim oCmd As Object = Activator.CreateInstance(oAsm.GetType("System.Data.OleDb.OleDbCommand"))
                          oCmd.Connection = oCon
                          oCmd.CommandText = "SELECT COUNT(*) FROM TblUni WHERE [qKnd]='prs';"
                          Dim n = CInt(oCmd.ExecuteScalar())
                          oCon.Close()
                          Return n
                      End Function)
    End Function

    ''' <summary>The window a command opened, once its Shown (or the preview's first timer) has run to the end: the
    ''' "しばらくお待ちください…" that the command put on the main window is cleared last.</summary>
    Private Function Opened(Of T As Form)() As T
        Return P.WaitForm(Of T)(Function(f) DialogLauncher.MainWindow.BottomLabel.Text = "")
    End Function

    Private Function OpenPrintSettings() As PrintSettingsForm
        P.Post(Sub() P.MainWindow.SettingsPrintMenuItem.PerformClick())
        Return Opened(Of PrintSettingsForm)()
    End Function

    ''' <summary>書式１'s name as TblPrs holds it, read back through LoadData("prs").</summary>
    Private Function SavedFormatName() As String
        Return P.OnUi(Function()
                          DataLoader.NameValues.Name01 = ""
                          Assert.True(DataLoader.LoadData("prs"))
                          Return DataLoader.NameValues.Name01
                      End Function)
    End Function

    Private Shared Sub WaitUntil(ByVal fn As Func(Of Boolean))
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until fn()
            If DateTime.Now > dEnd Then Throw New TimeoutException()
            Thread.Sleep(100)
        Loop
    End Sub

    Private Sub WaitClosed(Of T As Form)()
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do While P.OnUi(Function() Application.OpenForms.OfType(Of T)().Any())
            If DateTime.Now > dEnd Then Throw New TimeoutException(GetType(T).Name & " still open")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Types the path into the open/save file dialog that comes up, and accepts it once the dialog has listed its
    ''' folder (Mono's listing thread fails on a dialog closed before it is done). The dialogs start in the folders of
    ''' the local settings (入出力・画像), set to Dir: left empty, Mono's dialog starts in the last folder any run used,
    ''' which may be gone.</summary>
    Private Sub FileDialog(ByVal qPth As String)
        Dim fDlg = P.WaitForm(Of Form)(Function(f) f.GetType().Name = "DialogForm" AndAlso
                                           f.Controls.OfType(Of ListView)().Any(Function(v) v.Items.Count > 0))
        P.OnUi(Sub()
                   fDlg.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = qPth
                   CType(fDlg.AcceptButton, Button).PerformClick()
               End Sub)
    End Sub

    ''' <summary>A click on a button cell of a grid, as the mouse gives it.</summary>
    Private Shared Sub ClickCell(ByVal oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        oXta.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol, nRow)
        oXta.ActivateCell(nCol, nRow)
    End Sub

    ''' <summary>The text of each page of a PDF file (pdftotext).</summary>
    Private Shared Function PdfPages(ByVal qPdf As String) As List(Of String)
        ' written to the end (a PDF ends with %%EOF)
        WaitUntil(Function()
                      Try
                          Return File.Exists(qPdf) AndAlso Encoding.ASCII.GetString(File.ReadAllBytes(qPdf)).TrimEnd().EndsWith("%%EOF")
                      Catch ex As IOException
                          Return False
                      End Try
                  End Function)
        Dim oPsi As New ProcessStartInfo("pdftotext", "-layout """ & qPdf & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Encoding.UTF8}
        Using oPrc = Process.Start(oPsi)
            Dim qOut = oPrc.StandardOutput.ReadToEnd()
            oPrc.WaitForExit()
            Return qOut.Split(ChrW(12)).Where(Function(q) q.Trim() <> "").Select(Function(q) Text.RegularExpressions.Regex.Replace(q, " +", " ")).ToList()
        End Using
    End Function
End Class
