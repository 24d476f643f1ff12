' Drives the main MDI window's switching between the list ("aas"), basic entry ("aab") and history
' entry ("aah") modes. ChangeMode does the switch: it enables menu items and toolbar buttons for
' the mode, marks the mode in MainSheet through aAaa_DspBar, shows one of the three child windows
' prepared by InitChildForms, and records the new mode in q1AaaKnd. ApplyFeatureVisibility decides
' from the Features settings which of those items appear at all, so ChangeMode's Enabled values
' only matter for visible items. InitializeControls sets up the sheets and the base title that
' ChangeMode extends, and aAaa_SetCon and aAaa_SetDat load and save checkbox and window settings.
' LookupMaster runs master lookups for the active grid cell, and MergeIntoMibFile, reached through
' the customer-specific button that UpdateCustomButton shows, puts the current entry at the top of
' an encrypted file.
Partial Public Class MainForm
    Inherits Form

#Region "ChangeMode"
    '*********************************************************************************
    '　処理名：メニューコントロールの設定
    '　関数名：ChangeMode(ByVal qKnd As String)
    '　　引数：qKnd：実行する機能の種類／aas：一覧表示　
    '　返　値：なし
    '
    '   メモ　：
    '*********************************************************************************
    Private Sub ChangeMode(ByVal qKnd As String)
        ' Static, so it keeps its value across calls: only the first call with "aas" skips
        ' HandleUniqueUsage(3, ...), and every later switch to the list makes that call.
        Static _isInitialized As Boolean = True
        Dim b1Edi_Fag As Boolean = False
        Dim b1Hed_Fag As Boolean = False
        Dim b1Lst_Fag As Boolean = False
        Dim nUsrD_Sta As Integer = 0
        '
        Select Case qKnd
            ' Entering the list mode. Any other requested mode takes the Case Else branch, which
            ' runs its checks only when the current mode in q1AaaKnd is the list.
            Case "aas"
                If (_isInitialized = True) Then
                    _isInitialized = False
                Else
                    DummyFlag = HandleUniqueUsage(3, "aax", 0)
                End If
            Case Else
                ' The checks run only when leaving the list, so a switch straight between "aab"
                ' and "aah" skips HandleUniqueUsage and LoadAaxFile entirely.
                Select Case q1AaaKnd
                    Case "aas"
                        ' A False result sets nUsrD_Sta to 1, and the Select below then forces
                        ' qKnd back to "aas", so the screen stays on the list.
                        If (Not HandleUniqueUsage(1, "aax", nUsrD_Sta)) Then
                            nUsrD_Sta = 1
                        End If
                        Select Case nUsrD_Sta
                            Case 1
                                qKnd = "aas"
                            Case Else
                                ' Any nUsrD_Sta other than 1 reaches here. If LoadAaxFile fails,
                                ' the request also falls back to the list: asking for "aab" ends
                                ' with the list shown and q1AaaKnd still "aas".
                                If (Not LoadAaxFile()) Then
                                    ' aAaa_DspBar and everything below use this final qKnd, so the
                                    ' bar and the menus show the fallback mode, not the requested
                                    ' one.
                                    qKnd = "aas"
                                End If
                        End Select
                End Select
        End Select
        '
        Call aAaa_DspBar(qKnd)
        '
        Select Case qKnd
            ' Each of the three known modes sets exactly one flag. Any other qKnd leaves all three
            ' False: every item driven by Not b1Lst_Fag is then enabled, the rest are disabled,
            ' and no child window is switched.
            Case "aas"
                b1Lst_Fag = True
            Case "aab"
                b1Edi_Fag = True
            Case "aah"
                b1Hed_Fag = True
        End Select
        '
        AnalysisItemOne.Enabled = Not b1Lst_Fag
        ' Each of the three analysis items is disabled only while its own flag is set; in "aab",
        ' for example, only AnalysisItemTwo is greyed.
        AnalysisItemTwo.Enabled = Not b1Edi_Fag
        AnalysisItemThree.Enabled = Not b1Hed_Fag
        '
        SaveFileMenuItem.Enabled = Not b1Lst_Fag
        ' These items are enabled only in the list, while FileHistoryMenuItem and FileHideMenuItem
        ' below need the history mode.
        GroupMenuItem.Enabled = b1Lst_Fag
        FileCopyMenuItem.Enabled = b1Lst_Fag
        FileMoveMenuItem.Enabled = b1Lst_Fag
        FileDownloadMenuItem.Enabled = b1Lst_Fag
        FileLoadMenuItem.Enabled = b1Lst_Fag
        AssignFileMenuItem.Enabled = b1Lst_Fag
        SaveAsFileMenuItem.Enabled = b1Lst_Fag
        FileHistoryMenuItem.Enabled = b1Hed_Fag
        FileHideMenuItem.Enabled = b1Hed_Fag
        '
        UndoEditMenuItem.Enabled = Not b1Lst_Fag
        CutEditMenuItem.Enabled = Not b1Lst_Fag
        CopyEditMenuItem.Enabled = Not b1Lst_Fag
        PasteEditMenuItem.Enabled = Not b1Lst_Fag
        MnuEDel.Enabled = Not b1Lst_Fag
        MnuEAll.Enabled = Not b1Lst_Fag
        ' Find, find-next and sort are enabled in the list and history modes but not in basic
        ' entry.
        EditFindMenuItem.Enabled = b1Lst_Fag Or b1Hed_Fag
        EditFindNextMenuItem.Enabled = b1Lst_Fag Or b1Hed_Fag
        ViewSortMenuItem.Enabled = b1Lst_Fag Or b1Hed_Fag
        '
        ViewRefreshMenuItem.Enabled = b1Lst_Fag
        ViewJournalMenuItem.Enabled = b1Lst_Fag
        '
        VbisMenuItem.Enabled = b1Edi_Fag
        VbicMenuItem.Enabled = b1Edi_Fag
        MnuVMap.Enabled = b1Edi_Fag
        '
        SearchUpdateMenuItem.Enabled = b1Lst_Fag
        SearchFilterUpdateMenuItem.Enabled = b1Lst_Fag
        ToolsMscMenuItem.Enabled = Not b1Lst_Fag
        ToolsMsrMenuItem.Enabled = Not b1Lst_Fag
        ToolsMseMenuItem.Enabled = Not b1Lst_Fag
        UOboMenuItem.Enabled = b1Edi_Fag
        UXpdMenuItem.Enabled = b1Edi_Fag
        UImgMenuItem.Enabled = b1Edi_Fag
        ExportUpdatesMenuItem.Enabled = b1Edi_Fag
        ExportSettingsMenuItem.Enabled = b1Edi_Fag
        SendMailMenuItem.Enabled = b1Edi_Fag
        BrowseFilesMenuItem.Enabled = b1Edi_Fag
        '
        DMenuItem.Enabled = b1Lst_Fag Or b1Edi_Fag
        DChangeMenuItem.Enabled = b1Lst_Fag
        DSccMenuItem.Enabled = b1Lst_Fag
        DSkdMenuItem.Enabled = b1Lst_Fag
        DIpfMenuItem.Enabled = b1Lst_Fag
        DIpgMenuItem.Enabled = b1Lst_Fag
        DIpmMenuItem.Enabled = b1Lst_Fag
        DBcfMenuItem.Enabled = b1Lst_Fag
        DPdfMenuItem.Enabled = b1Edi_Fag
        DBcdMenuItem.Enabled = b1Edi_Fag
        ' Needs both basic entry and a MynumberKind of 2 or more. ApplyFeatureVisibility hides the
        ' item when the kind is 0, so a kind of 1 shows it but keeps it disabled.
        DMynMenuItem.Enabled = b1Edi_Fag And Features.MynumberKind >= 2
        '
        ReportMenu.Enabled = b1Hed_Fag
        '
        SettingsHeaderMenuItem.Enabled = b1Lst_Fag
        SHdmMenuItem.Enabled = b1Lst_Fag
        PasswordMenuItem.Enabled = b1Lst_Fag
        SPwgMenuItem.Enabled = b1Lst_Fag
        UnclassifiedMenuItem.Enabled = b1Lst_Fag
        ' Does not depend on the mode: the item is enabled only when o1App.nKndApp is 1 or 2, and
        ' this is checked again on every mode change.
        Select Case o1App.nKndApp
            Case 1, 2
                HelpAboutMenuItem.Enabled = True
            Case Else
                HelpAboutMenuItem.Enabled = False
        End Select
        '
        SaveToolButton.Enabled = Not b1Lst_Fag
        ' The toolbar buttons repeat the menu rules. SaveToolButton follows SaveFileMenuItem, and
        ' FindToolButton follows EditFindMenuItem.
        FormatCopyToolButton.Enabled = b1Lst_Fag
        MoveToolButton.Enabled = b1Lst_Fag
        DeleteToolButton.Enabled = b1Lst_Fag
        SplitFlexToolButton.Enabled = b1Lst_Fag
        CutToolButton.Enabled = Not b1Lst_Fag
        CopyToolButton.Enabled = Not b1Lst_Fag
        PasteToolButton.Enabled = Not b1Lst_Fag
        FindToolButton.Enabled = b1Lst_Fag Or b1Hed_Fag
        FindNextToolButton.Enabled = b1Lst_Fag Or b1Hed_Fag
        GridToolButton.Enabled = b1Lst_Fag
        ToolMscButton.Enabled = Not b1Lst_Fag
        ToolMsrButton.Enabled = Not b1Lst_Fag
        ToolMseButton.Enabled = Not b1Lst_Fag
        SearchToolButton.Enabled = b1Lst_Fag
        SearchFilterToolButton.Enabled = b1Lst_Fag
        ToolChangeButton.Enabled = b1Lst_Fag
        ToolSaveCopyButton.Enabled = b1Lst_Fag
        ToolSkipButton.Enabled = b1Lst_Fag
        ToolbarIpfButton.Enabled = b1Lst_Fag
        ToolbarIpgButton.Enabled = b1Lst_Fag
        ToolbarIpmButton.Enabled = b1Lst_Fag
        ToolbarBcfButton.Enabled = b1Lst_Fag
        ToolRowInsertButton.Enabled = b1Hed_Fag
        ToolbarRctButton.Enabled = b1Hed_Fag
        ToolbarRcpButton.Enabled = b1Hed_Fag
        ToolbarRpsButton.Enabled = b1Hed_Fag
        ToolRowDeleteButton.Enabled = b1Hed_Fag
        ToolRowUpButton.Enabled = b1Hed_Fag
        DownloadToolButton.Enabled = b1Hed_Fag
        ListToolButton.Enabled = b1Hed_Fag
        HeaderToolButton.Enabled = b1Lst_Fag
        Select Case qKnd
            Case "aas"
                ' The title is rebuilt from q1TtlBar, which InitializeControls sets, so the new
                ' mode label replaces the old one instead of piling up.
                Me.Text = q1TtlBar & "－「一覧選択」"
                If (EntryWindow.Visible) Then
                    EntryWindow.Visible = False
                End If
                If (HistoryWindow.Visible) Then
                    HistoryWindow.Visible = False
                End If
                ListWindow.Visible = True
            Case "aab"
                Me.Text = q1TtlBar & "－「基本入力」"
                If (ListWindow.Visible) Then
                    ListWindow.Visible = False
                End If
                If (HistoryWindow.Visible) Then
                    HistoryWindow.Visible = False
                End If
                EntryWindow.Visible = True
            Case "aah"
                Me.Text = q1TtlBar & "－「履歴入力」"
                If (ListWindow.Visible) Then
                    ListWindow.Visible = False
                End If
                If (EntryWindow.Visible) Then
                    EntryWindow.Visible = False
                End If
                HistoryWindow.Visible = True
                Call aZzc_AahRow(5)
        End Select
        '
        Select Case qKnd
            Case "aab"
                ' When MynumberKind is below 2, the button keeps whatever state it had; every
                ' other mode disables it.
                If (Features.MynumberKind >= 2) Then
                    MynButton.Enabled = True
                End If
            Case Else
                MynButton.Enabled = False
        End Select
        '----------------------------------------------------------------------
        Select Case q1Cst
            ' UpdateCustomButton is called for just one q1Cst value; for any other value BtnCst1
            ' is not touched here.
            Case "有限会社柴田工芸"
                Call UpdateCustomButton(qKnd)
        End Select
        '----------------------------------------------------------------------
        q1AaaKnd = qKnd
        '
        ' 表示した子ウインドウの表にフォーカスを移す
        Select Case qKnd
            ' q1AaaKnd was set just above, so the next ChangeMode call treats this mode as
            ' current. Focus then goes to the grid of the window that was just shown.
            Case "aas" : ListWindow.GridSheet.Focus()
            Case "aab" : EntryWindow.XtaAab1.Focus()
            Case "aah" : HistoryWindow.Grid.Focus()
        End Select
        '
    End Sub
#End Region

#Region "InitChildForms"
    '*********************************************************************************
    '　処理名：プログラムの配置
    '　関数名：InitChildForms()
    '　　引数：なし
    '　処理説明：配置するフォームの名前や色、配置方法を定義する
    '　　戻値: なし
    '*********************************************************************************
    Private Sub InitChildForms()
        ' All three children are hidden and docked to fill the MDI client area, so the one that
        ' ChangeMode makes visible covers the whole workspace.
        With ListWindow
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.MintCream
            .Dock = DockStyle.Fill
        End With
        '
        With EntryWindow
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.MintCream
            .Dock = DockStyle.Fill
        End With
        '
        With HistoryWindow
            .MdiParent = Me
            .Visible = False
            .BackColor = Color.MintCream
            .Dock = DockStyle.Fill
        End With
    End Sub
#End Region

#Region "aAaa_DspBar"
    '*********************************************************************************
    '　処理名：ログインバーの表示
    '　関数名：aAaa_DspBar(ByVal qKnd As String)
    '　　引数：qKnd：実行する機能の種類／aas：一覧表示　
    '　返　値：なし
    '
    '　機　能：
    '
    '   メモ　：
    '*********************************************************************************
    Private Sub aAaa_DspBar(ByVal qKnd As String)
        ' Each pair of sheet rows stands for one mode: the first row of the pair is coloured and
        ' the second row is enabled or disabled.
        Dim i_Row As Integer = 0
        Dim q_Knd As String = ""
        Dim c_Ena As Color
        Dim c_Dis As Color

        c_Ena = Color.DarkKhaki
        c_Dis = Color.Yellow
        With MainSheet
            ' Steps by 2 from 1, so i_Row is 1, 3, 5 and so on, mapping to "aas", "aab" and "aah".
            ' Rows past 5 keep q_Knd as "aah" because the Select has no other case.
            For i_Row = 1 To .MaxRows Step 2
                Select Case i_Row
                    Case 1
                        q_Knd = "aas"
                    Case 3
                        q_Knd = "aab"
                    Case 5
                        q_Knd = "aah"
                End Select
                '
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, i_Row - 1)
                ' The current mode's first cell turns yellow and the others dark khaki. For qKnd
                ' "aab" the pair is at zero-based rows 2 and 3, so row 2 is yellow and row 3
                ' disabled, while rows 0–1 and 4–5 stay khaki and enabled.
                If (qKnd = q_Knd) Then
                    .CellBackColor = c_Dis
                Else
                    .CellBackColor = c_Ena
                End If
                '
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, i_Row + 1 - 1)
                ' Only the current mode's second cell is disabled. The other pairs are re-enabled
                ' on every call, so the previous mode's cell becomes usable again.
                If (qKnd = q_Knd) Then
                    .CellEnabled = False
                Else
                    .CellEnabled = True
                End If
            Next
        End With
    End Sub
#End Region

#Region "ApplyFeatureVisibility"
    '*********************************************************************************
    '　処理名：編集可能区分による制御
    '　関数名：ApplyFeatureVisibility()
    '　　引数：なし
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub ApplyFeatureVisibility()
        '
        ExportPdfMenuItem.Visible = Features.bPdf
        '
        MnuVMap.Visible = Features.bMap
        ' Visible only decides whether an item appears; ChangeMode still sets Enabled by mode, so
        ' a visible item can be greyed out.
        MnuSepMap.Visible = Features.bMap
        '
        ExportUpdatesMenuItem.Visible = Features.bZipAdr
        ExportSettingsMenuItem.Visible = Features.bZipAdr
        MnuSepZip.Visible = Features.bZipAdr
        '
        SendMailMenuItem.Visible = Features.MailEnabled
        BrowseFilesMenuItem.Visible = Features.Browse
        ' The separator is kept whenever at least one of the two items beside it is shown.
        FirstFileSeparator.Visible = Features.MailEnabled Or Features.Browse
        '
        DChangeMenuItem.Visible = Features.Changed
        DSccMenuItem.Visible = Features.SccEnabled
        DSkdMenuItem.Visible = Features.SkdEnabled
        SkdSeparator.Visible = Features.SkdEnabled
        '
        DIpfMenuItem.Visible = Features.ImportFind
        DIpgMenuItem.Visible = Features.ImportFind
        IpfSeparator.Visible = Features.ImportFind
        '
        DIpmMenuItem.Visible = Features.ImportMaster
        IpmSeparator.Visible = Features.ImportMaster
        '
        DBcfMenuItem.Visible = Features.BarcodeGenerate
        BcfSeparator.Visible = Features.BarcodeGenerate
        '
        DPdfMenuItem.Visible = (o1Max.nPdfS > 0)
        MnuSepPdf.Visible = (o1Max.nPdfS > 0)
        '
        DBcdMenuItem.Visible = Features.BarcodeGenerate
        BcdSeparator.Visible = Features.BarcodeGenerate
        '
        DMynMenuItem.Visible = (Features.MynumberKind <> 0)
        MynSeparator.Visible = (Features.MynumberKind <> 0)
        '
        SHdmMenuItem.Visible = Features.Hdm
        '
        PasswordMenuItem.Visible = Features.PasswordEnabled
        SPwgMenuItem.Visible = Features.PasswordGroupEnabled
        PasswordSeparator.Visible = Features.PasswordEnabled Or Features.PasswordGroupEnabled
        '
        UnclassifiedMenuItem.Visible = Features.UnicodeEnabled
        UnclassifiedSeparator.Visible = Features.UnicodeEnabled
        '
        HelpNotifyMenuItem.Visible = (o1App.UserCount > 1)
        '----------------------------------------------------------------------------
        TolPdf.Visible = Features.bPdf
        '
        ToolChangeButton.Visible = Features.Changed
        ToolSaveCopyButton.Visible = Features.SccEnabled
        ChangeSeparator.Visible = Features.Changed Or Features.SccEnabled
        '
        ToolSkipButton.Visible = Features.SkdEnabled
        ScheduleSeparator.Visible = Features.SkdEnabled
        '
        ToolbarIpfButton.Visible = Features.ImportFind
        ToolbarIpgButton.Visible = Features.ImportFind
        ToolbarIpfSeparator.Visible = Features.ImportFind Or Features.ImportFind
        '
        ToolbarIpmButton.Visible = Features.ImportMaster
        ToolbarIpmSeparator.Visible = Features.ImportMaster
        '
        ToolbarBcfButton.Visible = Features.BarcodeGenerate
        ToolbarBcfSeparator.Visible = Features.BarcodeGenerate
        '
        If (Features.MynumberKind <> 0) Then
            ' Makes room for MynPanel by shrinking GroupLabel by the panel's width plus 3 (400 and
            ' 120 give 277). It subtracts from the current width, so every call shrinks the label
            ' again.
            With MynPanel
                With GroupLabel
                    .Width = .Width - (MynPanel.Width + 3)
                End With
                .Top = 1
                .Visible = True
            End With
        End If
    End Sub
#End Region

#Region "FocusActiveControl"
    '*********************************************************************************
    '　処理名：アクティブコントロールへのフォーカス設定
    '　関数名：FocusActiveControl()
    '　　引数：なし
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub FocusActiveControl()
        ' Any exception is swallowed, including when MainWindow has no active MDI child or that
        ' child has no active control, so in those cases the call simply does nothing.
        Try
            With MainWindow
                .ActiveMdiChild.ActiveControl.Focus()
            End With
        Catch ex As Exception
            '何もしない
        End Try
    End Sub
#End Region

#Region "LookupMaster"
    '*********************************************************************************
    '　処理名：マスタドロップ／使用者から呼ばれる
    '　関数名：LookupMaster(ByVal nPrc As Integer)
    '　引  数：nPrc：処理   1:選択 2:追加 3:修正 4:削除 5:表示
    '　戻り値：なし
    '
    '　機　能：
    '
    '　履　歴：
    '          2010/10/21:作成
    '*********************************************************************************
    Private Sub LookupMaster(ByVal nPrc As Integer)
        ' Column and row are converted to 1-based values from the zero-based ActivePosition, and
        ' are passed to aZzc_Mas, qXta_Get and aXta_SetTxt in that form.
        Dim i_Col As Integer
        Dim i_Row As Integer

        '==========================================================================
        '  処理区分の設定
        '==========================================================================
        MasterData.MasterPrice = nPrc         '処理区分の設定
        '==========================================================================
        Select Case q1AaaKnd
            ' MasterPrice is set before this branch, so aZzc_Mas and the check after it see the
            ' requested action. Only action 1 (select) writes the chosen value back into the grid.
            Case "aab"
                With EntryWindow

                    ' Acts only when the grid itself has focus. Any other active control, and any
                    ' mode other than "aab" and "aah", does nothing beyond setting MasterPrice.
                    Select Case .ActiveControl.Name
                        Case "XtaAab1"
                            '----------------------------------------------------------
                            '  テーブルの初期化
                            '----------------------------------------------------------
                            Call aXta_DoEvents(.XtaAab1)
                            '
                            i_Col = .XtaAab1.ActivePosition.Column + 1
                            i_Row = .XtaAab1.ActivePosition.Row + 1
                            Select Case i_Col
                                Case 1, 2, 3, 4, 5, 6
                                    ' Columns 1 to 6 all look up the value in column 2 of the
                                    ' active row and write any selection back to column 2,
                                    ' whichever of those columns is active.
                                    Call aZzc_Mas("aab", 2, i_Row, qXta_Get(.XtaAab1, 2, i_Row, 1, False))
                                    ' The value is written back, and b1Chg marked, only when
                                    ' MasterEntry is True and the action is 1.
                                    If (MasterData.MasterEntry And MasterData.MasterPrice = 1) Then
                                        Call aXta_SetTxt(.XtaAab1, 2, i_Row, MasterData.MasterSelection, 1)
                                        b1Chg = True
                                    End If
                                    '
                                Case 8
                                    ' The two ranges together cover rows 1 to 24; other rows in
                                    ' column 8 do nothing. Alt+Down is sent to open the cell's
                                    ' drop-down list.
                                    Select Case i_Row
                                        Case 1 To 12, 13 To 24
                                            SendKeys.Send("%{DOWN}")
                                    End Select
                            End Select
                    End Select
                    '
                End With
                '
            Case "aah"
                '
                With HistoryWindow
                    Select Case .ActiveControl.Name
                        Case "XtaAah1"
                            '----------------------------------------------------------
                            '  テーブルの初期化
                            '----------------------------------------------------------
                            Call aXta_DoEvents(.Grid)
                            '
                            i_Col = .Grid.ActivePosition.Column + 1
                            i_Row = .Grid.ActivePosition.Row + 1
                            ' In history mode the lookup uses the active column itself, so each of
                            ' columns 3 to 6 reads and writes its own cell, unlike basic entry,
                            ' which always uses column 2.
                            Select Case i_Col
                                Case 3, 4, 5, 6
                                    Call aZzc_Mas("aah", i_Col, i_Row, qXta_Get(.Grid, i_Col, i_Row, 1, False))
                                    If (MasterData.MasterEntry And MasterData.MasterPrice = 1) Then
                                        Call aXta_SetTxt(.Grid, i_Col, i_Row, MasterData.MasterSelection, 1)
                                        b1Chg = True
                                    End If
                                    '
                                Case 2, 7
                                    ' Columns 2 and 7 open their drop-down with Alt+Down on any
                                    ' row.
                                    SendKeys.Send("%{DOWN}")
                            End Select
                    End Select
                    '
                End With
        End Select
    End Sub
#End Region

#Region "InitializeControls"
    '*********************************************************************************
    '　処理名：プロパティの設定
    '　関数名：InitializeControls()
    '　　引数：なし
    '　処理説明：画面サイズの取得と各種プロパティの設定をする
    '　　戻値：なし
    '*********************************************************************************
    Private Sub InitializeControls()
        ' i_Dmy receives the second value from a_ScreenSiz, which is never read.
        Dim i_WidScr As Integer
        Dim i_Dmy As Integer

        ' Sizes the top panel to end exactly at XpnTop1's bottom edge.
        PnlTop1.Height = XpnTop1.Top + XpnTop1.Height
        '----------------------------------------------------------------------
        ' ナビゲーションテーブルスタイルの設定
        '----------------------------------------------------------------------
        Call aXta_IniStr(Color.Transparent, Color.Transparent, Color.DarkGreen)
        '
        With CurrentSettings
            ' There are two passes of aXta_IniStr plus CurrentSettings, each followed by one
            ' InitializeSheet call. This first pass differs from the second only in
            ' CellEditEnabled, BorderStyleIndex and nRowHei.
            .nOprMod = 11
            .CellEditEnabled = False
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 0
            .nRowHei = 30
        End With
        '
        With XtaNav1
            Call InitializeSheet(XtaNav1)
            Call SetCellFont(XtaNav1, 4, 1, 1, 10.0F, "MS UI Gothic")
            Call ClearColors(XtaNav1, 4, 1, Color.Black, o1XtaClrA(3), False)
            Call ClearColors(XtaNav1, 8, 1, Color.Black, Color.DarkGreen, False)
            '
            XtaNav1.Columns.Item(7).Width = 8
        End With
        '
        '----------------------------------------------------------------------
        ' テーブルスタイルの設定
        '----------------------------------------------------------------------
        Call aXta_IniStr(Color.Transparent, Color.Transparent, Color.DarkGreen)
        With CurrentSettings
            .nOprMod = 11
            .CellEditEnabled = True
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 2
            .nRowHei = -1
        End With
        '
        With MainSheet
            Call InitializeSheet(MainSheet)
        End With
        '
        '----------------------------------------------------------------------
        ' アンケートボタンの表示
        '----------------------------------------------------------------------
        If o1App.nKndApp = 0 Then
            ' Shown only when nKndApp is 0.
            PicExp1.Visible = True

        Else
            PicExp1.Visible = False

        End If
        '----------------------------------------------------------------------
        ' スクリーン画素サイズの取得
        '----------------------------------------------------------------------
        Call a_ScreenSiz(1, i_WidScr, i_Dmy)
        ' Sizes the bottom label to the full screen width reported by a_ScreenSiz, not to the
        ' form's width.
        BottomLabel.Width = i_WidScr
        '
        '----------------------------------------------------------------------
        ' ウインドウ共通部品の設定
        '----------------------------------------------------------------------
        With Me
            .MinimumSize = New System.Drawing.Size(910, 600)
            ' The title is the application name, with the q1Cst value added in brackets when it is
            ' not empty. q1TtlBar keeps this base so that ChangeMode can append a mode label each
            ' time.
            .Text = o1App.qAppNme
            If q1Cst <> "" Then
                .Text &= " 【" & q1Cst & "様仕様】"
            End If
            q1TtlBar = .Text
        End With
    End Sub
#End Region

#Region "aAaa_SetCon"
    '*********************************************************************************
    '　処理名：スクリーンのコントロール情報の設定
    '　関数名：aAaa_SetCon()
    '　　引数：なし
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub aAaa_SetCon()
        ' Restores the two checkbox states from LocalSettings. aAaa_SetDat writes them back, so
        ' the two methods must stay in step whenever a checkbox is added.
        DeleteSheetCheckBox.Checked = LocalSettings.DlsChecked
        DeleteHeaderCheckBox.Checked = LocalSettings.DlhChecked
        '
    End Sub
#End Region

#Region "aAaa_SetDat"
    '*********************************************************************************
    '　処理名：スクリーンデータ設定
    '　関数名：aAaa_SetDat()
    '　　引数：なし
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub aAaa_SetDat()

        LocalSettings.DlsChecked = DeleteSheetCheckBox.Checked
        LocalSettings.DlhChecked = DeleteHeaderCheckBox.Checked
        '
        With Me
            ' nMdiWin records 2 for maximised and 1 for normal. Only the normal state updates the
            ' saved position and size, so a maximised window keeps the bounds from the last
            ' normal-size save.
            Select Case .WindowState
                Case FormWindowState.Maximized
                    o1App.nMdiWin = 2
                Case FormWindowState.Minimized
                    ' When minimized the window lies off the screen, so the stored state and
                    ' bounds all keep their last values.
                Case Else
                    '通常サイズ時のサイズを保存する
                    o1App.nMdiWin = 1
                    o1App.MdiLeft = .Left
                    o1App.nMdiTop = .Top
                    o1App.MdiWidth = .Width
                    o1App.MdiHeight = .Height
            End Select
        End With
    End Sub
#End Region

#Region "MergeIntoMibFile"
    '*********************************************************************************
    '　処理名：専用ルーチンマージ
    '　関数名：MergeIntoMibFile()
    '　　引数：なし
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub MergeIntoMibFile()
        '-----------------------------------------------------------------------
        Dim q_Fil As String = "C:\SoftMib6\mib6xm2000.msx"
        '
        Dim b_Exi As Boolean = False
        '
        Dim q_Dat As String = ""        'マージしたいデータ
        ' Holds the decrypted content of the existing file. It stays empty when the file does not
        ' exist, so the new line becomes the whole file.
        Dim q_Tmp As String = ""        '元データ
        Dim q_Err As String = ""
        ' Set by the decryption and encryption calls and by either catch; the error box at the end
        ' is shown only when it is True.
        Dim b_Err As Boolean = False    '暗号化エラーFLG
        '-----------------------------------------------------------------------
        '
        'メッセージの雛型の格納
        q0Msg = "表記の、郵便番号／住所／名前／電話番号／メールアドレスを、『見積番』顧客マスタの先頭行にマージします。" & vbCrLf & vbCrLf & "よろしいですか？"
        ' This message is shown next. Any result other than 1 from n_MsgBox leaves the method
        ' before the file is touched.
        q0Ttl = "■ 『見積番』へ ■"
        '
        'メッセージウインドウ表示：問い合わせ
        If (n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1) Then
            Exit Sub
        End If
        '
        DummyFlag = b_Dir1(q_Fil, b_Exi, 0, "")
        ' b_Dir1 reports through b_Exi whether the file exists. When it does not, the read is
        ' skipped and the write below creates the file.
        If (b_Exi) Then
            '暗号化された見積データの読込
            Dim sr As System.IO.StreamReader

            Try
                sr = New System.IO.StreamReader(q_Fil)
                With sr
                    ' The whole file is read and decrypted in one step. A decryption error jumps
                    ' to the label before any write, so the file stays unchanged.
                    q_Tmp = q_PwdDec(.ReadToEnd(), b_Err)
                    .Close()
                    .Dispose()
                End With
                If (b_Err) Then
                    q_Err = "独自セキュリティエラーが発生しました。"
                    GoTo sSkipLabel_MergeIntoMibFile
                End If

            Catch ex As Exception
                ' Read failures take the same path as decryption errors, using the description
                ' from Err as the message.
                b_Err = True
                q_Err = Err.Description
                GoTo sSkipLabel_MergeIntoMibFile

            End Try
        End If

        ' The new record is placed before q_Tmp, so it becomes the first line and the earlier
        ' lines follow it.
        With EntryWindow
            ' Builds one line from column 2 of rows 3 to 9, 12 and 15 of the entry grid. Each
            ' value is preceded by a tab, so the line has ten tab-separated fields with the first
            ' one empty, and it ends in CRLF.
            q_Dat = vbTab & qXta_Get(.XtaAab1, 2, 3, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 4, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 5, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 6, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 7, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 8, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 9, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 12, 1, False) _
                    & vbTab & qXta_Get(.XtaAab1, 2, 15, 1, False) _
                    & vbCrLf
            '
            q_Dat &= q_Tmp
            '
            ' マージした見積データの暗号化と書込
            Dim sw As System.IO.StreamWriter

            Try
                ' The text is encrypted before the file is opened, so an encryption error leaves
                ' the file as it was.
                q_Dat = EncryptPassword(q_Dat, b_Err)
                If (b_Err) Then
                    q_Err = "独自セキュリティエラーが発生しました。"
                    GoTo sSkipLabel_MergeIntoMibFile
                End If

                ' False means the file is overwritten, not appended to: it is replaced by the new
                ' line followed by the old content, and WriteLine adds one more line break at the
                ' end.
                sw = New System.IO.StreamWriter(q_Fil, False)
                With sw
                    .WriteLine(q_Dat)
                    .Close()
                    .Dispose()
                End With

            Catch ex As Exception
                b_Err = True
                q_Err = Err.Description
                GoTo sSkipLabel_MergeIntoMibFile

            End Try
            '
        End With
        '
        q0Msg = "『見積番』顧客マスタの先頭行に、正常にマージできました。"
        q0Ttl = "■ 『見積番』へ ■"
        '
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 30, True)      'メッセージボックス

' The success path also falls through to this label, but with b_Err False, so exactly one of the
' two message boxes is shown.
sSkipLabel_MergeIntoMibFile:
        '
        If (b_Err) Then
            ' The text from the decryption error, the encryption error or the caught exception is
            ' added after a blank line.
            q0Msg = "エラーが発生し、『見積番』顧客マスタにマージできませんでした。" & vbCrLf & vbCrLf & "エラー内容： " & q_Err
            q0Ttl = "■ 『見積番』へ ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)          'メッセージボックス
        End If
    End Sub
#End Region

#Region "UpdateCustomButton"
    '*********************************************************************************
    '　処理名：専用ルーチン
    '　関数名：UpdateCustomButton(ByVal qKnd As String)
    '　　引数：qKnd：実行する機能の種類／aab：2／基本入力 
    '　処理説明：
    '　　戻値：なし
    '*********************************************************************************
    Private Sub UpdateCustomButton(ByVal qKnd As String)
        '
        Select Case qKnd
            ' The button is shown and labelled only in basic entry, where EntryWindow holds the
            ' record that MergeIntoMibFile reads.
            Case "aab"
                With BtnCst1
                    .Text = "『見積番』へ"      'button
                    .Visible = True
                End With
            Case Else
                ' Every other mode hides BtnCst1, so leaving basic entry removes the button.
                BtnCst1.Visible = False         'button
        End Select
        '
    End Sub
#End Region

End Class
