''' <summary>
''' Opens one modal form per menu key and disposes it once the user closes it. RunCommand maps each
''' key to a private launcher. Most launchers build a form, show a wait message or wait cursor, call
''' ShowDialog and then Dispose. The keys hdm1, hed1, ini1 and prs1 are bracketed by
''' DataLoader.HandleUniqueUsage, with mode 1 before the form and mode 3 after it. Launchers pass
''' data through shared state: AppUtilities.LinkText, SheetHelpers.SelectionState,
''' SheetHelpers.PasswordState and PrintPreviewHelper.Settings. Two launchers re-enter RunCommand:
''' fst5 first runs sel1, and pra1 may afterwards run prv1 or pri1.
''' </summary>
Module DialogLauncher
    ''' <summary>
    ''' These four forms are module-level instances, created when the module is first used and
    ''' visible to other code. Only aZzb_Aaa1 disposes them, after the main window's dialog returns.
    ''' </summary>
    Public MainWindow As New MainForm
    Public ListWindow As New DepositSelectionForm
    Public EntryWindow As New Aab1Form
    Public HistoryWindow As New SheetForm
    ' *********************************************************************************
    '　処理概要：メニュー起動処理(1)
    '　関 数 名：Public Sub RunCommand(String, Optional String)
    '　戻    値：なし
    '　Ｐ    ／Ｒ：メニューキー, 可変処理ーキー
    '　機能説明：メニューキーにより各処理モジュールを起動する。
    '*********************************************************************************
    Public Sub RunCommand(ByVal qKnd As String, Optional ByVal qSub As String = "")
        ' Holds the value checked after each mode-1 HandleUniqueUsage call. If it is 1, the
        ' guarded key returns without opening its form. It starts at 0 so that it reads 0 unless
        ' the call changes it.
        Dim l0CtlBgn As Integer = 0

        ' Keys are compared as exact strings. There is no Case Else, so an unknown or empty key
        ' does nothing. Only flx1 and xxp1 use qSub.
        Select Case qKnd
            Case "aaa1"
                aZzb_Aaa1()
            Case "apn1"
                aZzb_Apn1()
            Case "bcd1"
                aZzb_Bcd1()
            Case "bcf1"
                aZzb_Bcf1()
            Case "chg1"
                aZzb_Chg1()
            Case "dio1"
                aZzb_Dio1()
            Case "flx1"
                ' qSub is forwarded and stored in AppUtilities.LinkText before the form is shown.
                aZzb_Flx1(qSub)
            Case "fnd1"
                aZzb_Fnd1()
            Case "fst1"
                aZzb_Fst1()
            Case "fst2"
                aZzb_Fst2()
            Case "fst4"
                aZzb_Fst4()
            Case "fst5"
                aZzb_Fst5()
            Case "grj1"
                aZzb_Grj1()
            Case "hdm1"
                ' Mode 1 is called before the form opens. If it returns False, or leaves l0CtlBgn
                ' at 1, the sub exits before the form opens and before the mode-3 call, so mode 3
                ' runs only for a form that was actually shown.
                If Not DataLoader.HandleUniqueUsage(1, "hdm", l0CtlBgn) Then
                    Exit Sub
                End If
                If l0CtlBgn = 1 Then
                    Exit Sub
                End If
                aZzb_Hdm1()
                ' Mode 3 runs after the dialog has closed and been disposed. Its return value goes
                ' into AppUtilities.DummyFlag and is not checked here. If the form throws, this
                ' line is not reached.
                AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "hdm", 0)
            Case "hed1"
                ' Same guard as hdm1, with the name "hed".
                If DataLoader.HandleUniqueUsage(1, "hed", l0CtlBgn) = False Then Exit Sub
                If l0CtlBgn = 1 Then Exit Sub
                aZzb_Hed1()
                AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "hed", 0)
            Case "img1"
                aZzb_Img1()
            Case "imm1"
                aZzb_Imm1()
            Case "ioh1"
                aZzb_Ioh1()
            Case "ipf1"
                aZzb_Ipf1()
            Case "ini1"
                ' Same guard as hdm1, with the name "ini".
                If DataLoader.HandleUniqueUsage(1, "ini", l0CtlBgn) = False Then Exit Sub
                If l0CtlBgn = 1 Then Exit Sub
                aZzb_Ini1()
                AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "ini", 0)
            Case "map1"
                aZzb_Map1()
            Case "mas1"
                aZzb_Mas1()
            Case "mlx1"
                aZzb_Mlx1()
            Case "myn1"
                aZzb_Myn1()
            Case "obo1"
                aZzb_Obo1()
            Case "pdf1"
                aZzb_Pdf1()
            Case "pra1"
                aZzb_Pra1()
            Case "pri1"
                aZzb_Pri1()
            Case "prs1"
                ' Same guard as hdm1, with the name "prs".
                If DataLoader.HandleUniqueUsage(1, "prs", l0CtlBgn) = False Then Exit Sub
                If l0CtlBgn = 1 Then Exit Sub
                aZzb_Prs1()
                AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "prs", 0)
            Case "prv1"
                aZzb_Prv1()
            Case "pwd1"
                aZzb_Pwd1()
            Case "pwg1"
                aZzb_Pwg1()
            Case "pwg2"
                aZzb_Pwg2()
            Case "rge1"
                aZzb_Rge1()
            Case "scc1"
                aZzb_Scc1()
            Case "scf1"
                aZzb_Scf1()
            Case "sch1"
                aZzb_Sch1()
            Case "sci1"
                aZzb_Sci1()
            Case "sel1"
                aZzb_Sel1()
            Case "skd1"
                aZzb_Skd1()
            Case "srt1"
                aZzb_Srt1()
            Case "ver1"
                aZzb_Ver1()
            Case "xpd1"
                aZzb_Xpd1()
            Case "xxp1"
                ' As with flx1, qSub reaches the form only through AppUtilities.LinkText.
                aZzb_Xxp1(qSub)
            Case "xxx1"
                aZzb_Xxx1()
            Case "z161"
                aZzb_Z161()
            Case "z162"
                aZzb_Z162()
            Case "z163"
                aZzb_Z163()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the shared MainWindow modally. When it closes, all four shared forms are disposed in
    ''' the order History, Entry, List, Main.
    ''' </summary>
    Private Sub aZzb_Aaa1()

        ' 起動処理
        MainWindow.ShowDialog()

        ' ウインドウ破棄
        HistoryWindow.Dispose()
        EntryWindow.Dispose()
        ListWindow.Dispose()
        MainWindow.Dispose()
    End Sub

    Private Sub aZzb_Apn1()
        Dim l2apn1 As New ProductKeyForm

        ' Launchers signal waiting in one of two ways: a wait cursor on the new form, or the
        ' aZzc_Msg wait message. Either is set after the form is constructed and before
        ' ShowDialog, so it covers the form's load work.
        l2apn1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2apn1.ShowDialog()

        ' ウインドウ破棄
        l2apn1.Dispose()
    End Sub

    Private Sub aZzb_Bcd1()
        Dim l2bcd1 As New BulkCopyDialog

        ' The form already exists at this point because of the Dim As New above. The message
        ' therefore covers ShowDialog's loading, not construction.
        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2bcd1.ShowDialog()

        ' ウインドウ破棄
        l2bcd1.Dispose()
    End Sub

    Private Sub aZzb_Bcf1()
        Dim l2bcf1 As New BarcodeVerificationForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2bcf1.ShowDialog()

        ' ウインドウ破棄
        l2bcf1.Dispose()
    End Sub

    Private Sub aZzb_Chg1()
        Dim l2chg1 As New ListEditForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2chg1.ShowDialog()

        ' ウインドウ破棄
        l2chg1.Dispose()
    End Sub

    Private Sub aZzb_Dio1()
        Dim l2dio1 As New DataIoForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2dio1.ShowDialog()

        ' ウインドウ破棄
        l2dio1.Dispose()
    End Sub

    ''' <summary>
    ''' qKnd here is the qSub value that RunCommand passed through.
    ''' </summary>
    Private Sub aZzb_Flx1(ByVal qKnd As String)
        Dim l2flx1 As New MultiCustomerFileForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' Set before ShowDialog so the form can read LinkText while it loads.
        AppUtilities.LinkText = qKnd

        ' 起動処理
        l2flx1.ShowDialog()

        ' ウインドウ破棄
        l2flx1.Dispose()
    End Sub

    Private Sub aZzb_Fnd1()
        Dim l2fnd1 As New FindDialog

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2fnd1.ShowDialog()

        ' ウインドウ破棄
        l2fnd1.Dispose()
    End Sub

    Private Sub aZzb_Fst1()
        Dim l2fst1 As New FirstRunDialog

        l2fst1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2fst1.ShowDialog()

        ' ウインドウ破棄
        l2fst1.Dispose()
    End Sub

    Private Sub aZzb_Fst2()
        Dim l2fst2 As New FirstRunStepTwoDialog

        l2fst2.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2fst2.ShowDialog()

        ' ウインドウ破棄
        l2fst2.Dispose()
    End Sub

    Private Sub aZzb_Fst4()
        Dim l2fst4 As New ServiceCodeForm

        l2fst4.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2fst4.ShowDialog()

        ' ウインドウ破棄
        l2fst4.Dispose()
    End Sub

    ''' <summary>
    ''' Asks for a drive through the selection form first, and opens the USB form only if a choice
    ''' was entered.
    ''' </summary>
    Private Sub aZzb_Fst5()
        Dim l2fst5 As New UsbSyncForm

        l2fst5.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする
        ' Clears the previous selection so that a stale Entered or SelectedText from an earlier
        ' call cannot be read as this call's answer.
        SheetHelpers.ResetSelectionState()
        SheetHelpers.SelectionState.Kind = "drv"
        ' Re-enters RunCommand, which opens SelectionForm through aZzb_Sel1 and returns once it
        ' closes.
        RunCommand("sel1")
        ' If the user made no selection, the sub returns without showing the USB form.
        If SheetHelpers.SelectionState.Entered = False Then
            Exit Sub
        End If
        ' Appends a fixed folder to the chosen text. For example, if SelectedText is "E:", DkoPath
        ' becomes "E:\DokoKob5\". The form reads this path, so it must be set before ShowDialog.
        SheetHelpers.o1App.DkoPath = SheetHelpers.SelectionState.SelectedText & "\DokoKob5\"
        l2fst5.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする
        ' 起動処理
        l2fst5.ShowDialog()

        ' ウインドウ破棄
        l2fst5.Dispose()
    End Sub

    Private Sub aZzb_Grj1()
        Dim l2grj1 As New GroupInfoForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2grj1.ShowDialog()

        ' ウインドウ破棄
        l2grj1.Dispose()
    End Sub

    Private Sub aZzb_Hdm1()
        Dim l2hdm1 As New ItemMoveForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2hdm1.ShowDialog()

        ' ウインドウ破棄
        l2hdm1.Dispose()
    End Sub

    Private Sub aZzb_Hed1()
        Dim l2hed1 As New ClassSettingsForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2hed1.ShowDialog()

        ' ウインドウ破棄
        l2hed1.Dispose()
    End Sub

    Private Sub aZzb_Img1()
        Dim l2img1 As New ImageManagerForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2img1.ShowDialog()

        ' ウインドウ破棄
        l2img1.Dispose()
    End Sub

    Private Sub aZzb_Imm1()
        Dim l2imm1 As New ImageZoomForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2imm1.ShowDialog()

        ' ウインドウ破棄
        l2imm1.Dispose()
    End Sub

    Private Sub aZzb_Ioh1()
        Dim l2ioh1 As New ImportExportForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2ioh1.ShowDialog()

        ' ウインドウ破棄
        l2ioh1.Dispose()
    End Sub

    Private Sub aZzb_Ipf1()
        Dim l2ipf1 As New OneShotSearchForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2ipf1.ShowDialog()

        ' ウインドウ破棄
        l2ipf1.Dispose()
    End Sub

    Private Sub aZzb_Ini1()
        Dim l2ini1 As New InitialSettingsForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2ini1.ShowDialog()

        ' ウインドウ破棄
        l2ini1.Dispose()
    End Sub

    Private Sub aZzb_Map1()
        Dim l2map1 As New MapForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2map1.ShowDialog()

        ' ウインドウ破棄
        l2map1.Dispose()
    End Sub

    Private Sub aZzb_Mas1()
        Dim l2mas1 As New MasterForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2mas1.ShowDialog()

        ' ウインドウ破棄
        l2mas1.Dispose()
    End Sub

    Private Sub aZzb_Mlx1()
        Dim l2mlx1 As New MailerForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2mlx1.ShowDialog()

        ' ウインドウ破棄
        l2mlx1.Dispose()
    End Sub

    ''' <summary>
    ''' Gates MyNumberForm behind PasswordState.SameAsSaved.
    ''' </summary>
    Private Sub aZzb_Myn1()
        Dim l2pwd1 As PasswordForm
        Dim l2myn1 As MyNumberForm
        ' The password form is shown only when MynumberKind is 3. For any other kind, SameAsSaved
        ' keeps the value it already had, and the check below still requires it to be True.
        Select Case SheetHelpers.Features.MynumberKind
            Case 3
                SheetHelpers.PasswordState.Kind = "chk"
                ' Reset to False so that, for kind 3, only a successful check made by this
                ' password dialog can let MyNumberForm open.
                SheetHelpers.PasswordState.SameAsSaved = False
                l2pwd1 = New PasswordForm
                With l2pwd1
                    .Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

                    ' 起動処理
                    .ShowDialog()

                    ' ウインドウ破棄
                    .Dispose()
                End With
        End Select
        ' Read after the password form is disposed, so the form must have written the result into
        ' shared state.
        If SheetHelpers.PasswordState.SameAsSaved = False Then
            Exit Sub
        End If

        ' Created only after the gate passes, so a failed check never constructs MyNumberForm.
        l2myn1 = New MyNumberForm
        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        With l2myn1
            ' 起動処理
            .ShowDialog()

            ' ウインドウ破棄
            .Dispose()
        End With


    End Sub

    Private Sub aZzb_Obo1()
        Dim l2obo1 As New MemoInputForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2obo1.ShowDialog()

        ' ウインドウ破棄
        l2obo1.Dispose()
    End Sub

    Private Sub aZzb_Pdf1()
        Dim l2pdf1 As New PdfForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2pdf1.ShowDialog()

        ' ウインドウ破棄
        l2pdf1.Dispose()
    End Sub

    ''' <summary>
    ''' Confirms saving, shows the shipping print form, and then, if the form asked for it,
    ''' continues to preview or print.
    ''' </summary>
    Private Sub aZzb_Pra1()
        Dim l1Chg As Boolean = False

        ' If ConfirmSaveChanges returns False, nothing opens. l1Chg is read after the call and can
        ' only raise AppData.b1Chg, never clear it.
        If SheetHelpers.ConfirmSaveChanges(l1Chg) = False Then
            Exit Sub
        End If
        If l1Chg = True Then
            AppData.b1Chg = True
        End If
        Dim l2pra1 As New ShippingPrintForm


        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")


        ' 起動処理
        PrintPreviewHelper.Settings.IsStandalone = False
        ' IsStandalone is set to False just before this call, so after the form closes a True
        ' value can only have come from the form.
        l2pra1.ShowDialog()

        ' ウインドウ破棄
        l2pra1.Dispose()
        ' Read after Dispose. The form has closed but its choice remains in
        ' PrintPreviewHelper.Settings.
        If PrintPreviewHelper.Settings.IsStandalone = True Then
            ' Loads LocalSettings into LocalWork before the chained print step runs.
            DataLoader.LocalWork = DataLoader.LocalSettings

            ' FlowKind picks the next step. For example, 12 opens the preview (prv1), while 11, 0
            ' or any other value opens print progress (pri1).
            Select Case PrintPreviewHelper.Settings.FlowKind
                Case 12
                    RunCommand("prv1")
                Case Else
                    RunCommand("pri1")
            End Select
        End If

    End Sub

    Private Sub aZzb_Pri1()
        Dim l2pri1 As New PrintProgressForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2pri1.ShowDialog()

        ' ウインドウ破棄
        l2pri1.Dispose()
    End Sub

    ''' <summary>
    ''' Reached only through the prs1 guard in RunCommand, between the mode-1 and mode-3
    ''' HandleUniqueUsage calls.
    ''' </summary>
    Private Sub aZzb_Prs1()
        Dim l2prs1 As New PrintSettingsForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2prs1.ShowDialog()

        ' ウインドウ破棄
        l2prs1.Dispose()
    End Sub

    Private Sub aZzb_Prv1()
        Dim l2prv1 As New PrintPreviewForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2prv1.ShowDialog()

        ' ウインドウ破棄
        l2prv1.Dispose()
    End Sub

    Private Sub aZzb_Pwd1()
        Dim l2pwd1 As New PasswordForm

        l2pwd1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2pwd1.ShowDialog()

        ' ウインドウ破棄
        l2pwd1.Dispose()
    End Sub

    Private Sub aZzb_Pwg1()
        Dim l2pwg1 As New GroupPasswordForm

        l2pwg1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2pwg1.ShowDialog()

        ' ウインドウ破棄
        l2pwg1.Dispose()
    End Sub

    Private Sub aZzb_Pwg2()
        Dim l2pwg2 As New GroupPasswordForm2

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2pwg2.ShowDialog()

        ' ウインドウ破棄
        l2pwg2.Dispose()
    End Sub

    Private Sub aZzb_Rge1()
        Dim l2rge1 As New RangeSelectionForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2rge1.ShowDialog()

        ' ウインドウ破棄
        l2rge1.Dispose()
    End Sub

    Private Sub aZzb_Scc1()
        Dim l2scc1 As New ConditionListForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2scc1.ShowDialog()

        ' ウインドウ破棄
        l2scc1.Dispose()
    End Sub

    Private Sub aZzb_Scf1()
        Dim l2scf1 As New ExtractionForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2scf1.ShowDialog()

        ' ウインドウ破棄
        l2scf1.Dispose()
    End Sub

    Private Sub aZzb_Sch1()
        Dim l2sch1 As New ConditionSearchForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2sch1.ShowDialog()

        ' ウインドウ破棄
        l2sch1.Dispose()
    End Sub

    Private Sub aZzb_Sci1()
        Dim l2sci1 As New ConditionSearchForm2

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2sci1.ShowDialog()

        ' ウインドウ破棄
        l2sci1.Dispose()
    End Sub

    ''' <summary>
    ''' The caller reads SelectionState after this returns. fst5 sets SelectionState.Kind to "drv"
    ''' before calling it.
    ''' </summary>
    Private Sub aZzb_Sel1()
        Dim l2sel1 As New SelectionForm

        l2sel1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2sel1.ShowDialog()

        ' ウインドウ破棄
        l2sel1.Dispose()
    End Sub

    Private Sub aZzb_Skd1()
        Dim l2skd1 As New AdvanceNoticeForm

        ' Uses a longer wait message than the others, warning that the advance-notice work may
        ' take a long time.
        SheetHelpers.aZzc_Msg(True, "事前お知らせ処理中です。長時間にある可能性がありますので、しばらくお待ちください・・・")

        ' 起動処理
        l2skd1.ShowDialog()

        ' ウインドウ破棄
        l2skd1.Dispose()
    End Sub

    Private Sub aZzb_Srt1()
        Dim l2srt1 As New SortForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2srt1.ShowDialog()

        ' ウインドウ破棄
        l2srt1.Dispose()
    End Sub

    Private Sub aZzb_Ver1()
        Dim l2ver1 As New AboutForm

        l2ver1.Cursor = Cursors.WaitCursor  ' カーソルを砂時計にする

        ' 起動処理
        l2ver1.ShowDialog()

        ' ウインドウ破棄
        l2ver1.Dispose()
    End Sub

    Private Sub aZzb_Xpd1()
        Dim l2xpd1 As New ExtendedInputForm

        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")

        ' 起動処理
        l2xpd1.ShowDialog()

        ' ウインドウ破棄
        l2xpd1.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike flx1, shows no wait message or cursor. It still puts the sub key in
    ''' AppUtilities.LinkText before the form opens.
    ''' </summary>
    Private Sub aZzb_Xxp1(ByVal qKnd As String)
        Dim l2xxp1 As New SheetPrintForm

        AppUtilities.LinkText = qKnd

        ' 起動処理
        l2xxp1.ShowDialog()

        ' ウインドウ破棄
        l2xxp1.Dispose()
    End Sub

    ''' <summary>
    ''' Shows no wait message or cursor, like the three deposit launchers that follow.
    ''' </summary>
    Private Sub aZzb_Xxx1()
        Dim l2xxx1 As New HiddenHostForm

        ' 起動処理
        l2xxx1.ShowDialog()

        ' ウインドウ破棄
        l2xxx1.Dispose()
    End Sub

    ''' <summary>
    ''' Creates its own DepositListForm each time and does not use the shared module-level forms.
    ''' </summary>
    Private Sub aZzb_Z161()
        Dim l2z161 As New DepositListForm

        ' 起動処理
        l2z161.ShowDialog()

        ' ウインドウ破棄
        l2z161.Dispose()
    End Sub

    Private Sub aZzb_Z162()
        Dim l2z162 As New DepositForm

        ' 起動処理
        l2z162.ShowDialog()

        ' ウインドウ破棄
        l2z162.Dispose()
    End Sub

    Private Sub aZzb_Z163()
        Dim l2z163 As New DepositSheetForm

        ' 起動処理
        l2z163.ShowDialog()

        ' ウインドウ破棄
        l2z163.Dispose()
    End Sub
End Module
