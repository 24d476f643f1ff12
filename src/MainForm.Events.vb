Imports GrapeCity.Win.ElTabelleSheet

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Event procedures"

    ' aaa---------------------------------------------------------------------------------------------------------------------
    Private Sub aaa1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '[Memo]Designerではfalseであることが必須(buildしたとき中のコントロール全てのvisibleがtrueになるらしい)
        MainSheet.Visible = False
        ' XtaNav1 is hidden here for the same reason as MainSheet. Both stay hidden until Shown
        ' has run aAaa_SetCon and RunCommand("xxx1").
        XtaNav1.Visible = False
        ' a_FrmHid receives the form itself and runs first, before any control or child form is
        ' set up. Load changes no visibility after the four setup calls, so MainSheet and XtaNav1
        ' are still hidden when Load returns.
        a_FrmHid(Me)
        ' The three setup calls run in a fixed order on every load. Child forms are prepared after
        ' the controls, and ApplyFeatureVisibility comes last, once both earlier calls have
        ' returned.
        InitializeControls()
        InitChildForms()
        ' ApplyFeatureVisibility runs in Load, before Shown makes MainSheet and XtaNav1 visible
        ' again.
        ApplyFeatureVisibility()

    End Sub

    ''' <summary>
    ''' Startup runs in a fixed order: mode "aas" is set, the sheets are made visible, the window is
    ''' placed, and only then is the data file loaded. If the load fails, the form closes and the
    ''' DPI scaling and cursor reset at the end are skipped.
    ''' </summary>
    Private Sub aaa1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' bXlsLod holds the LoadDataFile result. It is read once, to choose between the success
        ' path and the close path.
        Dim bXlsLod As Boolean

        ' The mode is set to "aas" before aAaa_SetCon and RunCommand("xxx1") run.
        ChangeMode("aas")
        ' MainSheet and XtaNav1 are hidden in Load, but ListWindow.GridSheet is hidden here in
        ' Shown, right after the mode becomes "aas" and before aAaa_SetCon runs.
        ListWindow.GridSheet.Visible = False
        ' aAaa_SetCon takes no arguments and runs with the mode already "aas" and the list grid
        ' already hidden.
        aAaa_SetCon()
        ' The sheets are made visible only after aAaa_SetCon and before RunCommand("xxx1"). This
        ' undoes the hiding done in Load.
        XtaNav1.Visible = True
        ' MainSheet becomes visible right after XtaNav1. Both are visible before
        ' RunCommand("xxx1"), so that command runs with the sheets on screen.
        MainSheet.Visible = True
        ' RunCommand takes a command key and a second string. Every RunCommand call in this file
        ' passes "" as the second string, and startup uses the key "xxx1".
        RunCommand("xxx1", "")
        ' The state and the four bounds are read from o1App as they stand at this point in Shown,
        ' after the startup command has run.
        With Me
            ' Only an nMdiWin of 1 gives a normal window. Any other value, including 0, maximizes
            ' it.
            If (o1App.nMdiWin = 1) Then
                ' For example, an nMdiWin of 1 leaves the window Normal, so the stored Left, Top,
                ' Width and Height become its visible bounds.
                .WindowState = FormWindowState.Normal
            Else
                ' For example, an nMdiWin of 2, or of 0, maximizes the window. The bounds below
                ' are still assigned afterwards.
                .WindowState = FormWindowState.Maximized
            End If
            ' The stored position and size are applied after WindowState in both branches, so they
            ' are set even when the window is maximized.
            .Left = o1App.MdiLeft
            ' Top is read from o1App.nMdiTop, while Left, Width and Height come from the three Mdi
            ' members. All four are assigned in this same block.
            .Top = o1App.nMdiTop
            .Width = o1App.MdiWidth
            .Height = o1App.MdiHeight
        End With
        ' LoadDataFile runs only after the mode, the sheets, the startup command and the window
        ' state and bounds are all set. Its Boolean result alone decides how the rest of Shown
        ' goes.
        bXlsLod = LoadDataFile()
        ' ListWindow.GridSheet stays hidden from the start of Shown until the file has loaded.
        ' It is shown and focused only on success.
        If (bXlsLod = True) Then
            ' The grid is made visible before Focus is called, because a hidden Windows Forms
            ' control cannot take focus.
            With ListWindow.GridSheet
                .Visible = True
                .Focus()
            End With
            ' Startup calls aZzc_Skd with True. The menu and toolbar call it with False.
            aZzc_Skd(True)
        Else
            ' q1Flw is set before Close because Close raises FormClosing right away, so the
            ' closing code already sees "abt" when it runs.
            q1Flw = "abt"
            ' The Call keyword is optional here. Me.Close() in MnuAEnd does the same thing without
            ' it.
            Call Me.Close()
            ' Exit Sub is needed because Close does not stop this method. Without it, a_ScreenDpi
            ' and the cursor reset would still run on a form that is closing.
            Exit Sub
        End If
        ' s1DpiX is applied only after a successful load, once the window is placed and sized.
        a_ScreenDpi(Me, s1DpiX, 0)
        ' The cursor is set back to Cursors.Default as the very last step, after a_ScreenDpi, so
        ' startup ends with the default cursor on the form.
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Control event procedures"

    ' aaa.Mnu----------------------------------------------------------------------------------------------------------------
    ' aaa.Mnu.Aa
    Private Sub MnuAAab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisItemTwo.Click
        ' Switching to "aab" does not call ConfirmSaveChanges. Only the switch to "aas" does.
        ChangeMode("aab")
    End Sub
    Private Sub MnuAAah_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisItemThree.Click
        ' The three analysis items map One to "aas", Two to "aab" and Three to "aah". Only item
        ' One goes through ConfirmSaveChanges first.
        ChangeMode("aah")
    End Sub
    ''' <summary>
    ''' Mode "aas" is entered only when ConfirmSaveChanges returns True. If it returns False, the
    ''' current mode is kept.
    ''' </summary>
    Private Sub MnuAAas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisItemOne.Click
        ' bSve starts as False and is handed to ConfirmSaveChanges. This handler reads only the
        ' call's return value and never looks at bSve afterwards.
        Dim bSve As Boolean = False
        If (ConfirmSaveChanges(bSve) = True) Then
            ChangeMode("aas")
        End If
    End Sub

    ''' <summary>
    ''' q1Flw is not set here, unlike the failed-load path in Shown. The closing code therefore sees
    ''' whatever value q1Flw already holds when the user picks this item.
    ''' </summary>
    Private Sub MnuAEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAEnd.Click
        ' Close raises the form's closing events, just as the failed-load path in Shown does.
        Me.Close()
    End Sub

    ' aaa.Mnu.D
    '*** MainForm.MnuDBcf -----------------------------------------------------------------------------------------------------
    Private Sub MnuDBcf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBcfMenuItem.Click
        ' Most handlers in this region run one action and then call FocusActiveControl, so focus
        ' is set again once the action has returned. TolBcf does the same for the toolbar.
        SearchBarcodeRow()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDChg -----------------------------------------------------------------------------------------------------
    Private Sub MnuDChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DChangeMenuItem.Click
        ' ApplyRangeChange takes no arguments. TolChg makes the same call from the toolbar.
        ApplyRangeChange()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDIpf -----------------------------------------------------------------------------------------------------
    Private Sub MnuDIpf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DIpfMenuItem.Click
        ' QuickFind gets True from the Ipf item and False from the Ipg item. The toolbar Ipf and
        ' Ipg buttons pass the same values.
        QuickFind(True)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDIpg -----------------------------------------------------------------------------------------------------
    Private Sub MnuDIpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DIpgMenuItem.Click
        QuickFind(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDIpm -----------------------------------------------------------------------------------------------------
    Private Sub MnuDIpm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DIpmMenuItem.Click
        ' BuildMailRecipients is a separate call from SendMail, which MnuUMal runs. TolIpm also
        ' calls BuildMailRecipients.
        BuildMailRecipients()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDMyn -----------------------------------------------------------------------------------------------------
    Private Sub MnuDMyn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DMynMenuItem.Click
        ' The "myn1" command is also run by the side bar button BtnMyn1, which follows it with
        ' FocusActiveControl in the same way.
        RunCommand("myn1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDScc -----------------------------------------------------------------------------------------------------
    Private Sub MnuDScc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DSccMenuItem.Click
        ' aZzc_Scc takes no arguments. TolScc makes the same call.
        aZzc_Scc()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDSkd -----------------------------------------------------------------------------------------------------
    Private Sub MnuDSkd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DSkdMenuItem.Click
        ' The menu, and TolSkd on the toolbar, pass False to aZzc_Skd. Only the success path of
        ' Shown passes True.
        aZzc_Skd(False)
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.E
    '*** MainForm.MnuEAll -----------------------------------------------------------------------------------------------------
    Private Sub MnuEAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEAll.Click
        ' The Name of the focused control in the active MDI child selects the edit target. This
        ' needs an active MDI child, because ActiveMdiChild is Nothing when there is none. Unlike
        ' most handlers, no FocusActiveControl call follows.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "all")
    End Sub
    '*** MainForm.MnuECpy -----------------------------------------------------------------------------------------------------
    Private Sub MnuECpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyEditMenuItem.Click
        ' ApplyTextEdit takes one of six action codes: "all", "cpy", "cut", "del", "pst" or "udo".
        ' The toolbar offers only "cut", "cpy" and "pst".
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "cpy")
    End Sub
    '*** MainForm.MnuECut -----------------------------------------------------------------------------------------------------
    Private Sub MnuECut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutEditMenuItem.Click
        ' The same call, with the same control-name lookup, is made by TolCut.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "cut")
    End Sub
    '*** MainForm.MnuEDel -----------------------------------------------------------------------------------------------------
    Private Sub MnuEDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEDel.Click
        ' The "del" code has no toolbar counterpart, so this menu item is its only entry in this
        ' file.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "del")
    End Sub
    '*** MainForm.MnuEFnd -----------------------------------------------------------------------------------------------------
    Private Sub MnuEFnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditFindMenuItem.Click
        ' FindText gets True from Find and False from Find Next. TolFnd and TolFne pass the same
        ' two values.
        FindText(True)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuEFne -----------------------------------------------------------------------------------------------------
    Private Sub MnuEFne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditFindNextMenuItem.Click
        FindText(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuEPst -----------------------------------------------------------------------------------------------------
    Private Sub MnuEPst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteEditMenuItem.Click
        ' TolPst makes the same call. Like the other text-edit handlers, this one does not follow
        ' with FocusActiveControl.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "pst")
    End Sub
    '*** MainForm.MnuEUdo -----------------------------------------------------------------------------------------------------
    Private Sub MnuEUdo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoEditMenuItem.Click
        ' "udo" has no toolbar button and is reached only from UndoEditMenuItem.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "udo")
    End Sub

    ' aaa.Mnu.F
    '*** MainForm.MnuFAhe -----------------------------------------------------------------------------------------------------
    Private Sub MnuFAhe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileHideMenuItem.Click
        ' Code 22 passes nZzc_AahRowS(0, 0) as its count. Code 21 passes 0.
        TransferData(22, nZzc_AahRowS(0, 0))
        ' Focus is set again after the transfer, as it is for the other three TransferData items.
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFAhi -----------------------------------------------------------------------------------------------------
    Private Sub MnuFAhi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileHistoryMenuItem.Click
        ' No toolbar handler in this file calls TransferData, so codes 11, 12, 21 and 22 are
        ' reachable only from these four menu items.
        TransferData(21, 0)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFAse -----------------------------------------------------------------------------------------------------
    Private Sub MnuFAse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsFileMenuItem.Click
        ' Code 12 passes the row count of ListWindow.GridSheet. Code 11 passes 0.
        TransferData(12, ListWindow.GridSheet.MaxRows)
        ' For example, with 250 rows in ListWindow.GridSheet, TransferData receives code 12 and
        ' the count 250. The count is read at click time, not stored.
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFAsi -----------------------------------------------------------------------------------------------------
    Private Sub MnuFAsi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AssignFileMenuItem.Click
        ' Code 11, wired to AssignFileMenuItem, pairs with code 12 above in the same way that 21
        ' pairs with 22.
        TransferData(11, 0)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFFcp -----------------------------------------------------------------------------------------------------
    Private Sub MnuFFcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileCopyMenuItem.Click
        ' The Boolean result is only stored in DummyFlag and nothing is decided on it. The same
        ' holds for the other DummyFlag handlers.
        DummyFlag = CopyCustomerFile()
        ' TolFcp, wired to FormatCopyToolButton, also calls CopyCustomerFile and also stores the
        ' result in DummyFlag.
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFFcx2 ----------------------------------------------------------------------------------------------------
    Private Sub MnuFFcx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileCompactMenuItem.Click
        ' CopySelectedRows is reached from FileCompactMenuItem here and from ExportToolMenuItem
        ' through TolFcx2.
        DummyFlag = CopySelectedRows()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFFdl -----------------------------------------------------------------------------------------------------
    Private Sub MnuFFdl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileDownloadMenuItem.Click
        ' The DeleteSheetCheckBox setting is read at click time and passed through. The menu and
        ' toolbar delete both use it.
        DummyFlag = bZzc_FilDel(DeleteSheetCheckBox.Checked)
        ' If the check box changes between two clicks, each delete gets the value it holds at that
        ' moment, because nothing is cached.
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFFdx2 ----------------------------------------------------------------------------------------------------
    Private Sub MnuFFdx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileDuplicateMenuItem.Click
        ' bZzc_FlxDel takes no arguments, unlike bZzc_FilDel, so the DeleteSheetCheckBox setting
        ' does not reach it. TolFdx2 makes the same call.
        DummyFlag = bZzc_FlxDel()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFGrp -----------------------------------------------------------------------------------------------------
    Private Sub MnuFGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupMenuItem.Click
        ' Focus goes straight to ListWindow.GridSheet here instead of through
        ' FocusActiveControl.
        aZzc_SelGrp()
        ' No toolbar handler in this file calls aZzc_SelGrp, so GroupMenuItem is its only entry
        ' here.
        ListWindow.GridSheet.Focus()

    End Sub
    '*** MainForm.MnuFFmv -----------------------------------------------------------------------------------------------------
    Private Sub MnuFFmv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMoveMenuItem.Click
        ' MoveCustomerFile is also called by TolFmv on MoveToolButton, and its result is likewise
        ' discarded into DummyFlag.
        DummyFlag = MoveCustomerFile()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFFmx2 ----------------------------------------------------------------------------------------------------
    Private Sub MnuFFmx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileMergeMenuItem.Click
        ' MoveFiles is reached from FileMergeMenuItem here and from ImportToolMenuItem through
        ' TolFmx2.
        DummyFlag = MoveFiles()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFNew -----------------------------------------------------------------------------------------------------
    Private Sub MnuFNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFileMenuItem.Click
        ' When bZzc_FilNew returns False, the view falls back to mode "aas". TolFnw does the same.
        If (bZzc_FilNew() = False) Then ChangeMode("aas")
        ' FocusActiveControl runs whatever bZzc_FilNew returns, so on a False result it runs after
        ' the fallback switch to "aas".
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFPdf -----------------------------------------------------------------------------------------------------
    Private Sub MnuFPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPdfMenuItem.Click
        ' The PDF, print and preview handlers differ only in nKndFlw (13, 11 and 12). Both
        ' settings are written before RunCommand("pra1"). bScf is reset to False on every call, so
        ' an earlier value is not carried over.
        PrintPreviewHelper.Settings.FlowKind = 13
        PrintPreviewHelper.Settings.UseScannedData = False
        ' This handler gives "pra1" no other input than the empty second argument and the shared
        ' PrintPreviewHelper.Settings, so both settings must be written before this call.
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFPrt -----------------------------------------------------------------------------------------------------
    Private Sub MnuFPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintFileMenuItem.Click
        ' FlowKind 11 is the print flow. TolPrt on PrintToolButton2 sets the same values.
        PrintPreviewHelper.Settings.FlowKind = 11
        PrintPreviewHelper.Settings.UseScannedData = False
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuFPrv -----------------------------------------------------------------------------------------------------
    Private Sub MnuFPrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewFileMenuItem.Click
        ' FlowKind 12 is the preview flow. TolPrv sets the same two values before the same
        ' command.
        PrintPreviewHelper.Settings.FlowKind = 12
        PrintPreviewHelper.Settings.UseScannedData = False
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    ''' <summary>
    ''' Unlike MnuFAse, which hands TransferData code 12 and a row count, this save calls
    ''' SaveAaxFile with no arguments.
    ''' </summary>
    Private Sub MnuFSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveFileMenuItem.Click
        DummyFlag = SaveAaxFile()
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.H
    '*** MainForm.MnuHApn -----------------------------------------------------------------------------------------------------
    Private Sub MnuHApn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAboutMenuItem.Click
        ' "apn1" is run only from this help item.
        RunCommand("apn1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuHCpc -----------------------------------------------------------------------------------------------------
    Private Sub MnuHCpc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HCpcMenuItem.Click
        ' Unlike most menu handlers, this one does not call FocusActiveControl afterwards.
        ' MnuHExe, MnuHFol, MnuHNtf and MnuSIma are the same.
        aZzc_DatCapacity()
    End Sub
    '*** MainForm.MnuHExe -----------------------------------------------------------------------------------------------------
    Private Sub MnuHExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HExeMenuItem.Click
        ' OpenAppFolderSelected and OpenAppFolder, in MnuHFol, are separate calls, and neither is
        ' followed by FocusActiveControl.
        OpenAppFolderSelected()
    End Sub
    '*** MainForm.MnuHFol -----------------------------------------------------------------------------------------------------
    Private Sub MnuHFol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpFolderMenuItem.Click
        OpenAppFolder()
    End Sub
    '*** MainForm.MnuHHlp -----------------------------------------------------------------------------------------------------
    Private Sub MnuHHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpTopicsMenuItem.Click

        ' This stays "" for any mode other than "aas", "aab" or "aah", and the empty key is passed
        ' on to ShowHelpTopic.
        Dim q1AaaKnd_FocCtlNam As String = ""

        ' q1AaaKnd is read at click time. Each of the three known modes maps to its own key with
        ' "1" appended, so "aab" gives "aab1".
        Select Case q1AaaKnd
            Case "aas"
                q1AaaKnd_FocCtlNam = "aas1"
            Case "aab"
                q1AaaKnd_FocCtlNam = "aab1"
            Case "aah"
                q1AaaKnd_FocCtlNam = "aah1"
        End Select
        ' ShowHelpTopic is called in every case with the form and the key, including the "" key
        ' that an unmatched mode leaves.
        ShowHelpTopic(Me, q1AaaKnd_FocCtlNam)

    End Sub
    '*** MainForm.MnuHNtf -----------------------------------------------------------------------------------------------------
    Private Sub MnuHNtf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpNotifyMenuItem.Click
        ' OpenNetworkFolder takes no arguments and, like the two folder items above, is not
        ' followed by a focus call.
        OpenNetworkFolder()
    End Sub
    '*** MainForm.MnuHQsu -----------------------------------------------------------------------------------------------------
    Private Sub MnuHQsu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HQsuMenuItem.Click
        ' aZzc_Sit is always called with True by these three help items. Only the address differs.
        aZzc_Sit(True, "https://www.zenvovio.example/qfrm/SslUsr.html")
    End Sub
    '*** MainForm.MnuHSit -----------------------------------------------------------------------------------------------------
    Private Sub MnuHSit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpWebsiteMenuItem.Click
        ' This item passes the site root, while the other two pass a page under the same site.
        aZzc_Sit(True, "https://www.zenvovio.example/")
    End Sub
    '*** MainForm.MnuHUpd -----------------------------------------------------------------------------------------------------
    Private Sub MnuHUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HUpdMenuItem.Click
        aZzc_Sit(True, "https://www.zenvovio.example/kob5/Kob5Upd.html")
    End Sub
    '*** MainForm.MnuHVer -----------------------------------------------------------------------------------------------------
    Private Sub MnuHVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpVersionMenuItem.Click
        ' "ver1" is run only from HelpVersionMenuItem.
        RunCommand("ver1", "")
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.M
    '*** MainForm.MnuMFst -----------------------------------------------------------------------------------------------------
    Private Sub MnuMFst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstPageMenuItem.Click
        ' The aZzc_NavMov codes used here must stay the same as the column mapping in
        ' XtaNav1_CellNotify. Otherwise the menu and the nav sheet would move differently.
        aZzc_NavMov(11)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMJpb -----------------------------------------------------------------------------------------------------
    Private Sub MnuMJpb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JumpToPageMenuItem.Click
        ' The navigation codes come in three groups by tens: 11 to 13, 21 to 23, and 31 to 32. The
        ' nav sheet columns follow the same grouping, with columns 4 and 8 lying between the
        ' groups.
        aZzc_NavMov(12)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMPre -----------------------------------------------------------------------------------------------------
    Private Sub MnuMPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousPageMenuItem.Click
        aZzc_NavMov(13)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMNxt -----------------------------------------------------------------------------------------------------
    Private Sub MnuMNxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextPageMenuItem.Click
        ' Code 21 opens the second group. It is the code column 5 of XtaNav1 sends.
        aZzc_NavMov(21)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMJpa -----------------------------------------------------------------------------------------------------
    Private Sub MnuMJpa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JumpToAnchorMenuItem.Click
        aZzc_NavMov(22)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMLas -----------------------------------------------------------------------------------------------------
    Private Sub MnuMLas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastPageMenuItem.Click
        aZzc_NavMov(23)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMScm -----------------------------------------------------------------------------------------------------
    Private Sub MnuMScm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchCurrentMenuItem.Click
        ' Codes 31 and 32 form the last group. They match nav sheet columns 9 and 10.
        aZzc_NavMov(31)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuMScu -----------------------------------------------------------------------------------------------------
    Private Sub MnuMScu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchUpMenuItem.Click
        aZzc_NavMov(32)
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.R
    '*** MainForm.MnuRRcp -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RRcpMenuItem.Click
        ' The aZzc_AahRow codes are 1, 2, 3, 4, 5, 11, 12 and 13. The toolbar Rxx buttons pass the
        ' same codes and must be kept in step with them.
        aZzc_AahRow(12)
        ' For example, RRcp passes 12 and RRct passes 11. The codes in the tens are used only by
        ' the Rcp, Rct and Rps items, on both the menu and the toolbar.
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRct -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RRctMenuItem.Click
        aZzc_AahRow(11)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRdl -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRdl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentDeleteMenuItem.Click
        ' Code 2 is shared with TolRdl on ToolRowDeleteButton.
        aZzc_AahRow(2)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRdn -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRdn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentDownloadMenuItem.Click
        ' Code 4 is shared with TolRdn, which is wired to DownloadToolButton.
        aZzc_AahRow(4)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRin -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentInsertMenuItem.Click
        ' Code 1 is shared with TolRin on ToolRowInsertButton.
        aZzc_AahRow(1)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRls -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentListMenuItem.Click
        ' Code 5 is shared with TolRls on ListToolButton.
        aZzc_AahRow(5)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRps -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RRpsMenuItem.Click
        ' Code 13 completes the group in the tens. TolRps passes the same value.
        aZzc_AahRow(13)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuRRup -----------------------------------------------------------------------------------------------------
    Private Sub MnuRRup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecentUpdateMenuItem.Click
        ' 03 is the same value as 3, which TolRup passes.
        aZzc_AahRow(03)
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.U
    '*** MainForm.MnuUBrw -----------------------------------------------------------------------------------------------------
    Private Sub MnuUBrw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseFilesMenuItem.Click
        ' OpenUrlInBrowser is called with no address, unlike aZzc_Sit in the help items, which
        ' gets one explicitly.
        OpenUrlInBrowser()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUMal -----------------------------------------------------------------------------------------------------
    Private Sub MnuUMal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendMailMenuItem.Click
        ' SendMail has no toolbar counterpart in this file.
        SendMail()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUMsc -----------------------------------------------------------------------------------------------------
    Private Sub MnuUMsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMscMenuItem.Click
        ' The master codes are 1 for Msc, 2 for Msr and 3 for Mse. TolMsc, TolMsr and TolMse use
        ' the same numbers.
        LookupMaster(1)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUMse -----------------------------------------------------------------------------------------------------
    Private Sub MnuUMse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMseMenuItem.Click
        ' The menu handlers come in the order Msc, Mse, Msr, but the codes are 1, 3 and 2. The
        ' code follows the master, not the position in the menu.
        LookupMaster(3)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUMsr -----------------------------------------------------------------------------------------------------
    Private Sub MnuUMsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMsrMenuItem.Click
        ' Code 2 here matches TolMsr.
        LookupMaster(2)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUScf -----------------------------------------------------------------------------------------------------
    Private Sub MnuUScf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchFilterUpdateMenuItem.Click
        ' aZzc_Scf gets False from both the menu and the toolbar.
        aZzc_Scf(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUSch -----------------------------------------------------------------------------------------------------
    Private Sub MnuUSch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchUpdateMenuItem.Click
        ' aZzc_Sch takes no arguments. TolSch makes the same call.
        aZzc_Sch()
        FocusActiveControl()
    End Sub
    ''' <summary>
    ''' aZzc_ZipAdr gets 1 from ExportUpdatesMenuItem and 2 from ExportSettingsMenuItem. No toolbar
    ''' button calls it.
    ''' </summary>
    Private Sub MnuUZpa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportUpdatesMenuItem.Click
        aZzc_ZipAdr(1)
        FocusActiveControl()
    End Sub
    Private Sub MnuUZpz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSettingsMenuItem.Click
        ' Code 2 is the only other value passed to aZzc_ZipAdr in this file.
        aZzc_ZipAdr(2)
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.S
    '*** MainForm.MnuSHdm -----------------------------------------------------------------------------------------------------
    Private Sub MnuSHdm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SHdmMenuItem.Click
        ' "hdm1" has no toolbar counterpart, while "hed1", run below, is also run by TolHed.
        RunCommand("hdm1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSHed -----------------------------------------------------------------------------------------------------
    Private Sub MnuSHed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsHeaderMenuItem.Click
        RunCommand("hed1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSIma -----------------------------------------------------------------------------------------------------
    Private Sub MnuSIma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SImaMenuItem.Click
        CleanupImages()
    End Sub
    '*** MainForm.MnuSIni -----------------------------------------------------------------------------------------------------
    Private Sub MnuSIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsInitMenuItem.Click
        ' "ini1" is also run by TolIni on InitToolButton.
        RunCommand("ini1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSPrs -----------------------------------------------------------------------------------------------------
    Private Sub MnuSPrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsPrintMenuItem.Click
        ' "prs1" is also run by TolPrs on PrintToolButton. That button is separate from
        ' PrintToolButton2, which sets up the "pra1" print flow.
        RunCommand("prs1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSPwd -----------------------------------------------------------------------------------------------------
    Private Sub MnuSPwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordMenuItem.Click
        ' CheckPassword and CheckGroupPassword both get "sve". Their results are discarded.
        DummyFlag = CheckPassword("sve")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSPwg -----------------------------------------------------------------------------------------------------
    Private Sub MnuSPwg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SPwgMenuItem.Click
        ' CheckGroupPassword gets the same "sve" argument as CheckPassword above, and its result
        ' also goes only to DummyFlag.
        DummyFlag = CheckGroupPassword("sve")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuSUcl -----------------------------------------------------------------------------------------------------
    Private Sub MnuSUcl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnclassifiedMenuItem.Click
        ' nChkHdl is only there to receive the value from HandleUniqueUsage, and it is not read
        ' afterwards.
        Dim nChkHdl As Integer
        ' Code 4 is passed with an empty string.
        DummyFlag = HandleUniqueUsage(4, "", nChkHdl)
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.U
    '*** MainForm.MnuUImg -----------------------------------------------------------------------------------------------------
    Private Sub MnuUImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UImgMenuItem.Click
        ' "img1", "obo1" and "xpd1" are run only from these three menu items and have no toolbar
        ' buttons.
        RunCommand("img1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUObo -----------------------------------------------------------------------------------------------------
    Private Sub MnuUObo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UOboMenuItem.Click
        RunCommand("obo1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuUXpd -----------------------------------------------------------------------------------------------------
    Private Sub MnuUXpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UXpdMenuItem.Click
        RunCommand("xpd1", "")
        FocusActiveControl()
    End Sub

    ' aaa.Mnu.V
    '*** MainForm.MnuDBcd -----------------------------------------------------------------------------------------------------
    Private Sub MnuDBcd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBcdMenuItem.Click
        ' OpenBarcodeEntry is a separate call from SearchBarcodeRow, which the DBcf item and
        ' TolBcf run.
        OpenBarcodeEntry()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuVBis -----------------------------------------------------------------------------------------------------
    Private Sub MnuVBis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VbisMenuItem.Click
        ' MnuVBis passes 1 and MnuVBic passes -1 to the same routine.
        aZzc_AabImg(1)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuVBic -----------------------------------------------------------------------------------------------------
    Private Sub MnuVBic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VbicMenuItem.Click
        ' -1 is the only negative argument passed to aZzc_AabImg in this file, and the only other
        ' value passed is 1.
        aZzc_AabImg(-1)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuVGrj -----------------------------------------------------------------------------------------------------
    Private Sub MnuVGrj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewJournalMenuItem.Click
        ' "grj1" is also run by TolGrj on GridToolButton.
        RunCommand("grj1", "")
        FocusActiveControl()
    End Sub
    Private Sub MnuVMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuVMap.Click
        ' aZzc_Map is reached only from MnuVMap.
        aZzc_Map()
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuDPdf -----------------------------------------------------------------------------------------------------
    Private Sub MnuDPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DPdfMenuItem.Click
        ' "pdf1" is a separate command from the PDF export, which runs "pra1" with FlowKind 13.
        RunCommand("pdf1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuVRfl -----------------------------------------------------------------------------------------------------
    Private Sub MnuVRfl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewRefreshMenuItem.Click
        ' aZzc_Rfl is called only here, and always with True.
        aZzc_Rfl(True)
        FocusActiveControl()
    End Sub
    '*** MainForm.MnuVSrt -----------------------------------------------------------------------------------------------------
    Private Sub MnuVSrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewSortMenuItem.Click
        ' "srt1" has no toolbar counterpart.
        RunCommand("srt1", "")
        FocusActiveControl()
    End Sub
    '----------------------------------------------------------------------------------------------' ToolBar

    ' aaa.Tol.D
    '*** MainForm.TolBcf ------------------------------------------------------------------------------------------------------
    Private Sub TolBcf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarBcfButton.Click
        ' This is the same call as MnuDBcf. Every Tol handler repeats a menu handler and needs the
        ' same change when that handler changes.
        SearchBarcodeRow()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolChg ------------------------------------------------------------------------------------------------------
    Private Sub TolChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolChangeButton.Click
        ApplyRangeChange()
        FocusActiveControl()
    End Sub

    ' aaa.Tol.E
    '*** MainForm.TolCut ------------------------------------------------------------------------------------------------------
    Private Sub TolCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolButton.Click
        ' This matches MnuECut, including the lookup of the focused control's Name in the active
        ' MDI child.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "cut")
    End Sub
    '*** MainForm.TolCpy ------------------------------------------------------------------------------------------------------
    Private Sub TolCpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolButton.Click
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "cpy")
    End Sub

    ' aaa.Tol.F
    '*** MainForm.TolFcp ------------------------------------------------------------------------------------------------------
    Private Sub TolFcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatCopyToolButton.Click
        ' FormatCopyToolButton runs CopyCustomerFile, the same call as FileCopyMenuItem.
        DummyFlag = CopyCustomerFile()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFcx2 -----------------------------------------------------------------------------------------------------
    Private Sub TolFcx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolMenuItem.Click
        ' The result of CopySelectedRows is stored only in DummyFlag, as it is in MnuFFcx2.
        DummyFlag = CopySelectedRows()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFdl ------------------------------------------------------------------------------------------------------
    Private Sub TolFdl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolButton.Click
        ' This reads DeleteSheetCheckBox at click time, as MnuFFdl does, so the menu and the
        ' toolbar delete with the same setting.
        DummyFlag = bZzc_FilDel(DeleteSheetCheckBox.Checked)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFdx2 -----------------------------------------------------------------------------------------------------
    Private Sub TolFdx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportDataToolMenuItem.Click
        DummyFlag = bZzc_FlxDel()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFmv ------------------------------------------------------------------------------------------------------
    Private Sub TolFmv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToolButton.Click
        DummyFlag = MoveCustomerFile()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFmx2 -----------------------------------------------------------------------------------------------------
    Private Sub TolFmx2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolMenuItem.Click
        DummyFlag = MoveFiles()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFnd ------------------------------------------------------------------------------------------------------
    Private Sub TolFnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolButton.Click
        FindText(True)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFne ------------------------------------------------------------------------------------------------------
    Private Sub TolFne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNextToolButton.Click
        FindText(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolFnw ------------------------------------------------------------------------------------------------------
    Private Sub TolFnw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewWindowToolButton.Click
        ' This matches MnuFNew, so a False result from bZzc_FilNew falls back to "aas" here too.
        If (bZzc_FilNew() = False) Then ChangeMode("aas")
        FocusActiveControl()
    End Sub

    ' aaa.Tol.G
    '*** MainForm.TolGrj ------------------------------------------------------------------------------------------------------
    Private Sub TolGrj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridToolButton.Click
        ' GridToolButton runs the same "grj1" command as ViewJournalMenuItem.
        RunCommand("grj1", "")
        FocusActiveControl()
    End Sub

    ' aaa.Tol.H
    '*** MainForm.TolHed ------------------------------------------------------------------------------------------------------
    Private Sub TolHed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderToolButton.Click
        RunCommand("hed1", "")
        FocusActiveControl()
    End Sub

    ' aaa.Tol.I
    '*** MainForm.TolIni ------------------------------------------------------------------------------------------------------
    Private Sub TolIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitToolButton.Click
        ' "ini1" here matches MnuSIni.
        RunCommand("ini1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.TolIpf ------------------------------------------------------------------------------------------------------
    Private Sub TolIpf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarIpfButton.Click
        ' True here matches MnuDIpf, and TolIpg below passes False like MnuDIpg.
        QuickFind(True)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolIpg ------------------------------------------------------------------------------------------------------
    Private Sub TolIpg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarIpgButton.Click
        QuickFind(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolIpm ------------------------------------------------------------------------------------------------------
    Private Sub TolIpm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarIpmButton.Click
        BuildMailRecipients()
        FocusActiveControl()
    End Sub

    ' aaa.Tol.M
    '*** MainForm.TolMsc ------------------------------------------------------------------------------------------------------
    Private Sub TolMsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMscButton.Click
        ' The toolbar master codes match the menu ones: 1 for Msc, 3 for Mse and 2 for Msr.
        LookupMaster(1)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolMse ------------------------------------------------------------------------------------------------------
    Private Sub TolMse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMseButton.Click
        LookupMaster(3)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolMsr ------------------------------------------------------------------------------------------------------
    Private Sub TolMsr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolMsrButton.Click
        LookupMaster(2)
        FocusActiveControl()
    End Sub

    ' aaa.Tol.P
    '*** MainForm.TolPdf ------------------------------------------------------------------------------------------------------
    Private Sub TolPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TolPdf.Click
        ' This matches MnuFPdf, including the bScf reset.
        PrintPreviewHelper.Settings.FlowKind = 13
        PrintPreviewHelper.Settings.UseScannedData = False
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.TolPrs ------------------------------------------------------------------------------------------------------
    Private Sub TolPrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolButton.Click
        ' TolPrs runs "prs1" and sets no print settings, unlike TolPrt, which writes FlowKind 11
        ' and runs "pra1".
        RunCommand("prs1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.TolPrt ------------------------------------------------------------------------------------------------------
    Private Sub TolPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolButton2.Click
        ' The FlowKind and UseScannedData values here are the same as in MnuFPrt.
        PrintPreviewHelper.Settings.FlowKind = 11
        PrintPreviewHelper.Settings.UseScannedData = False
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.TolPrv ------------------------------------------------------------------------------------------------------
    Private Sub TolPrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolButton.Click
        ' The FlowKind and UseScannedData values here are the same as in MnuFPrv.
        PrintPreviewHelper.Settings.FlowKind = 12
        PrintPreviewHelper.Settings.UseScannedData = False
        RunCommand("pra1", "")
        FocusActiveControl()
    End Sub
    '*** MainForm.TolPst ------------------------------------------------------------------------------------------------------
    Private Sub TolPst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolButton.Click
        ' This matches MnuEPst, and it is likewise not followed by FocusActiveControl.
        ApplyTextEdit(ActiveMdiChild.ActiveControl.Name, "pst")
    End Sub

    ' aaa.Tol.R
    '*** MainForm.TolRcp ------------------------------------------------------------------------------------------------------
    Private Sub TolRcp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRcpButton.Click
        ' The toolbar R handlers pass the same aZzc_AahRow codes as the menu R handlers, one for
        ' one.
        aZzc_AahRow(12)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRct ------------------------------------------------------------------------------------------------------
    Private Sub TolRct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRctButton.Click
        aZzc_AahRow(11)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRdl ------------------------------------------------------------------------------------------------------
    Private Sub TolRdl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRowDeleteButton.Click
        aZzc_AahRow(2)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRdn ------------------------------------------------------------------------------------------------------
    Private Sub TolRdn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadToolButton.Click
        aZzc_AahRow(4)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRin ------------------------------------------------------------------------------------------------------
    Private Sub TolRin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRowInsertButton.Click
        aZzc_AahRow(1)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRls ------------------------------------------------------------------------------------------------------
    Private Sub TolRls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolButton.Click
        aZzc_AahRow(5)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRps ------------------------------------------------------------------------------------------------------
    Private Sub TolRps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarRpsButton.Click
        aZzc_AahRow(13)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolRup ------------------------------------------------------------------------------------------------------
    Private Sub TolRup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRowUpButton.Click
        ' This passes 3 as a plain literal. MnuRRup writes the same value as 03.
        aZzc_AahRow(3)
        FocusActiveControl()
    End Sub

    ' aaa.Tol.S
    '*** MainForm.TolScc ------------------------------------------------------------------------------------------------------
    Private Sub TolScc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolSaveCopyButton.Click
        aZzc_Scc()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolScf ------------------------------------------------------------------------------------------------------
    Private Sub TolScf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchFilterToolButton.Click
        ' False here matches MnuUScf.
        aZzc_Scf(False)
        FocusActiveControl()
    End Sub
    '*** MainForm.TolSch ------------------------------------------------------------------------------------------------------
    Private Sub TolSch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolButton.Click
        aZzc_Sch()
        FocusActiveControl()
    End Sub
    '*** MainForm.TolSkd ------------------------------------------------------------------------------------------------------
    Private Sub TolSkd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolSkipButton.Click
        ' False here matches the DSkd menu item. Only startup passes True.
        aZzc_Skd(False)
        FocusActiveControl()
    End Sub
    ''' <summary>
    ''' This matches MnuFSve. The SaveAaxFile result is only stored in DummyFlag.
    ''' </summary>
    Private Sub TolSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolButton.Click
        DummyFlag = SaveAaxFile()
        FocusActiveControl()
    End Sub
    '----------------------------------------------------------------------------------------------' SidBar

    '*** MainForm.BtnCst1 -----------------------------------------------------------------------------------------------------
    Private Sub BtnCst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCst1.Click
        ' Only one fixed q1Cst value triggers MergeIntoMibFile. For every other value, the button
        ' does nothing.
        Select Case q1Cst
            ' q1Cst is compared with a single literal at click time. Whether or not it matches, no
            ' FocusActiveControl call follows.
            Case "有限会社柴田工芸"
                MergeIntoMibFile()
        End Select
    End Sub
    '*** MainForm.BtnMyn1 -----------------------------------------------------------------------------------------------------
    Private Sub BtnMyn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MynButton.Click
        ' This runs the same "myn1" command as MnuDMyn, followed by the same focus call.
        RunCommand("myn1", "")
        FocusActiveControl()
    End Sub

    '****Xta ------------------------------------------------------------------------------------------------------------------
    Private Sub XtaAaa1_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles MainSheet.CellNotify

        ' zChgOk and zRc are passed to OnCellNotify but never read here. Only zFocBtn decides
        ' anything.
        Dim zChgOk As Boolean = False
        Dim zFocBtn As Boolean = False
        Dim zRc As Boolean = False

        ' OnCellNotify sets zFocBtn. The mode switch below runs only when zFocBtn comes back True.
        OnCellNotify(MainSheet, e, 1, zChgOk, zFocBtn, zRc)
        If zFocBtn = True Then
            With e.Position
                ' Position.Row is zero-based, so 1 is added. For example, a click on Row 1 becomes
                ' case 2 and switches to "aas". Rows 3 and 5 become cases 4 and 6.
                Select Case .Row + 1
                    Case 2
                        ' Only the switch to "aas" asks about saving first, just as MnuAAas does.
                        ' Switching to "aab" or "aah" happens with no prompt.
                        Dim zAahSveOk As Boolean = False
                        ' A fresh local starts as False on each notify and is passed to
                        ' ConfirmSaveChanges. Only the return value decides whether the mode
                        ' changes.
                        If ConfirmSaveChanges(zAahSveOk) Then ChangeMode("aas")
                    ' A notify on zero-based rows 0, 2 or 4, or on any row past 5, matches no
                    ' case, so nothing changes even when zFocBtn is True.
                    Case 4
                        ChangeMode("aab")
                    Case 6
                        ChangeMode("aah")
                End Select
            End With
        End If

    End Sub
    ''' <summary>
    ''' MainSheet column widths are passed to aXta_ColWid when they change. XtaNav1's handler is
    ''' empty.
    ''' </summary>
    Private Sub XtaAaa1_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles MainSheet.ColumnWidthChanged
        ' aXta_ColWid receives MainSheet itself, not the event's ResizedEventArgs.
        aXta_ColWid(MainSheet)
    End Sub

    Private Sub XtaAaa1_GotFocus(sender As Object, e As EventArgs) Handles MainSheet.GotFocus
        ' Both sheets route GotFocus to SheetHelper.OnGotFocus with their own sheet.
        SheetHelper.OnGotFocus(MainSheet)
    End Sub
    Private Sub XtaAaa1_KeyDown(sender As Object, e As KeyEventArgs) Handles MainSheet.KeyDown
        Dim zChgOk As Boolean
        Dim zFocBtn As Boolean
        ' MainSheet and XtaNav1 both pass 11 to aXta_KeyDwn and 1 to OnCellNotify. The returned
        ' flags are not used.
        aXta_KeyDwn(MainSheet, e, 11, zChgOk, zFocBtn)
    End Sub
    Private Sub XtaAaa1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MainSheet.KeyPress

        Dim bRc As Boolean = False
        ' bRc is returned by aXta_KeyPrs but is not read.
        aXta_KeyPrs(e, bRc)

    End Sub
    Private Sub MainSheetKeyUp(sender As Object, e As KeyEventArgs) Handles MainSheet.KeyUp
        ' The Handles clause wires this method to MainSheet.KeyUp, even though its name does not
        ' follow the XtaAaa1 pattern.
        aXta_KeyUpp(MainSheet, e)
    End Sub
    Private Sub XtaAaa1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles MainSheet.LeaveCell
        ' Both sheets pass themselves to aXta_LeaveCel on LeaveCell.
        aXta_LeaveCel(MainSheet)
    End Sub

    ''' <summary>
    ''' This handler does not check zFocBtn the way the MainSheet handler does. Every notify on a
    ''' mapped column moves the record.
    ''' </summary>
    Private Sub XtaNav1_CellNotify(sender As Object, e As CellNotifyEventArgs) Handles XtaNav1.CellNotify

        ' All three flags are passed to OnCellNotify, and none of them is read afterwards.
        Dim zChgOk As Boolean = False
        Dim zFocBtn As Boolean = False
        Dim zRc As Boolean = False

        ' OnCellNotify gets the same code, 1, as for MainSheet. Only the sheet argument differs.
        OnCellNotify(XtaNav1, e, 1, zChgOk, zFocBtn, zRc)
        ' For example, a notify on zero-based column 4 gives case 5 and moves with code 21, the
        ' same code as MnuMNxt.
        With e.Position
            ' Column is zero-based, so 1 is added. Columns 1-3, 5-7 and 9-10 map to the same
            ' aZzc_NavMov codes as the Mnu.M items (11, 12, 13, 21, 22, 23, 31, 32). Columns 4 and
            ' 8 have no action.
            Select Case .Column + 1
                Case 1
                    ' Column 1 sends 11, the same code as FirstPageMenuItem.
                    aZzc_NavMov(11)
                Case 2
                    aZzc_NavMov(12)
                Case 3
                    aZzc_NavMov(13)
                Case 5
                    aZzc_NavMov(21)
                Case 6
                    aZzc_NavMov(22)
                Case 7
                    aZzc_NavMov(23)
                Case 9
                    aZzc_NavMov(31)
                Case 10
                    ' Column 10 sends 32, the same code as SearchUpMenuItem. Columns past 10 match
                    ' no case.
                    aZzc_NavMov(32)
            End Select
            ' FocusActiveControl is called after every notify, including clicks on columns 4 and 8
            ' that move nothing.
            FocusActiveControl()
        End With

    End Sub
    Private Sub XtaNav1_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) Handles XtaNav1.ColumnWidthChanged
    End Sub
    Private Sub XtaNav1_GotFocus(sender As Object, e As EventArgs) Handles XtaNav1.GotFocus
        ' This mirrors XtaAaa1_GotFocus, with XtaNav1 as the sheet.
        SheetHelper.OnGotFocus(XtaNav1)
    End Sub
    Private Sub XtaNav1_KeyDown(sender As Object, e As KeyEventArgs) Handles XtaNav1.KeyDown
        Dim bChgOk As Boolean
        Dim bFocBtn As Boolean
        ' XtaNav1 passes the same code, 11, to aXta_KeyDwn as MainSheet, and its two flags are
        ' likewise left unread.
        aXta_KeyDwn(XtaNav1, e, 11, bChgOk, bFocBtn)
    End Sub
    Private Sub XtaNav1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles XtaNav1.KeyPress
        Dim bRc As Boolean = False
        ' This mirrors XtaAaa1_KeyPress. bRc is not read.
        aXta_KeyPrs(e, bRc)
    End Sub
    Private Sub XtaNav1_KeyUp(sender As Object, e As KeyEventArgs) Handles XtaNav1.KeyUp
        ' This mirrors MainSheetKeyUp, with XtaNav1 as the sheet.
        aXta_KeyUpp(XtaNav1, e)
    End Sub
    Private Sub XtaNav1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles XtaNav1.LeaveCell
        ' This mirrors XtaAaa1_LeaveCell, with XtaNav1 as the sheet.
        aXta_LeaveCel(XtaNav1)
    End Sub


#End Region

End Class
