' Loads clipboard-class, group and header settings from the INI data into AppData, the group table
' and HeaderState, then applies them to the list, entry and history sheets. The module also holds
' shared commands: data import and export, find, combo-box text edits, opening folders in
' Explorer, form styling and age calculation. aZzc_ClpDiv has to run before FormatHeaders, because
' FormatHeaders reads the HeaderState arrays that aZzc_ClpDiv sizes and fills. Dialogs started
' through DialogLauncher.RunCommand report back through the Entered flag of DialogState or
' FindState.
Imports GrapeCity.Win.ElTabelleSheet
Partial Friend Module SheetHelpers

#Region "変数一覧"

#End Region

#Region "汎用手続き"

    '--------
    '初期処理
    '--------
    Public Sub aZzc_ClpDiv()

        ' The current group's class number, read from the group table after that table is filled.
        ' It selects the DataLoader.Headers entry that every header field below is copied from.
        Dim nGrpCla As Integer = 0
        Dim nClaA As Integer = 0
        Dim iGrp As Integer = 0
        Dim nFld As Integer = 0
        Dim nX As Integer = 0
        ' Scratch array that a_ClpAryRow fills. The loops read it from index 1 to nFld, and it is
        ' shrunk back with ReDim before each new row.
        Dim qArg(0) As String

        'クリップ区分
        AppUtilities.a_ClpAryRow(DataLoader.IniData.ClipboardClass, nFld, qArg)
        ' An nFld of -1 skips the copy, so the existing AppData.q1ClaA entries stay as they were.
        If nFld <> -1 Then
            For iGrp = 1 To nFld
                ' Fields past o1Max.MaxClasses are ignored, so a longer INI row cannot index past
                ' the class array.
                If iGrp > o1Max.MaxClasses Then Exit For
                AppData.q1ClaA(iGrp) = qArg(iGrp)
            Next
        End If

        'グループ種別
        ReDim qArg(0)
        ' The group rows are parsed before the header block because nClaA is taken from
        ' Groups(o1App.nGrpNow).ClassNumber, which this loop sets.
        AppUtilities.a_ClpAryRow(DataLoader.IniData.ClipboardGroupClass, nFld, qArg)
        If nFld <> -1 Then
            For iGrp = 1 To nFld
                If iGrp > o1Max.MaxGroups Then Exit For
                nGrpCla = AppUtilities.n_Cchg(qArg(iGrp))
                ' Any class number outside 1 to MaxClasses falls back to class 1. For example,
                ' "0", or a value one above MaxClasses, stores 1, so Headers(nClaA) later always
                ' gets an index in range.
                If nGrpCla < 1 OrElse nGrpCla > o1Max.MaxClasses Then
                    nGrpCla = 1
                End If
                Groups(iGrp).ClassNumber = nGrpCla
            Next
        End If

        'グループ名
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.IniData.ClipboardGroupName, nFld, qArg)
        If nFld <> -1 Then
            For iGrp = 1 To nFld
                If iGrp > o1Max.MaxGroups Then Exit For
                Groups(iGrp).GroupName = qArg(iGrp)
            Next
        End If

        '見出し編集
        nClaA = Groups(o1App.nGrpNow).ClassNumber
        ' ReDim without Preserve discards the old contents, so every slot the INI rows below do
        ' not reach is reset to False, Nothing or 0.
        ReDim HeaderState.AasEnabled(73)                        'ＡＡＳ表示
        ReDim HeaderState.HeaderNames(73)                       '見出し文字列
        ReDim HeaderState.ImeEnabled(37)                        '見出しＩＭＥモード
        ReDim HeaderState.NumberKetaCounts(13)                  '数字欄小数点桁数
        ReDim HeaderState.NumberCommaEnabled(13)                '数字欄カンマ編集
        ReDim HeaderState.AahDisplayed(9)                       'ＡＡＨ表示
        ReDim HeaderState.AahHeaderNames(9)                     'ＡＡＨ見出し文字列
        ReDim HeaderState.AahImeEnabled(9)                      'ＡＡＨ見出しＩＭＥモード
        ReDim HeaderState.AahKetaCounts(9)                      'ＡＡＨ小数点桁数
        ReDim HeaderState.AahCommaEnabled(9)                    'ＡＡＨカンマ編集
        ReDim HeaderState.ExportHeaderNames(9)                  '見出し文字列
        ReDim qArg(0)
        ' The AAS flags come in two INI rows of up to 36 fields each.
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAas1, nFld, qArg) 'ＡＡＳ１行目
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 36 Then Exit For
                HeaderState.AasEnabled(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAas2, nFld, qArg) 'ＡＡＳ２行目
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 36 Then Exit For
                ' Row 2 is offset by 36, so its field 1 lands in slot 37 and field 36 in slot 72.
                ' FormatHeaders reads slots 1 to 72 as one run of columns.
                HeaderState.AasEnabled(36 + nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardHed1, nFld, qArg) '見出し文字列１行目
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 36 Then Exit For
                HeaderState.HeaderNames(nX) = qArg(nX)
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardHed2, nFld, qArg) '見出し文字列２行目
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 36 Then Exit For
                ' Heading names 37 to 72 are the ones FormatHeaders writes into the entry sheet's
                ' second name column.
                HeaderState.HeaderNames(36 + nX) = qArg(nX)
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardIme, nFld, qArg) 'ＩＭＥモード
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 36 Then Exit For
                HeaderState.ImeEnabled(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardNumKta, nFld, qArg) '数字編集欄小数点桁数
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 12 Then Exit For
                ' Only the four exact decimal-place labels map to 1 to 4. Any other text,
                ' including blank, gives 0 decimal places.
                Select Case qArg(nX)
                    Case "小数桁１"
                        HeaderState.NumberKetaCounts(nX) = 1
                    Case "小数桁２"
                        HeaderState.NumberKetaCounts(nX) = 2
                    Case "小数桁３"
                        HeaderState.NumberKetaCounts(nX) = 3
                    Case "小数桁４"
                        HeaderState.NumberKetaCounts(nX) = 4
                    Case Else
                        HeaderState.NumberKetaCounts(nX) = 0
                End Select
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardNumCma, nFld, qArg) '数字編集欄カンマ編集
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 12 Then Exit For
                HeaderState.NumberCommaEnabled(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAahDsp, nFld, qArg)  'ＡＡＨ表示
        If nFld <> -1 Then
            For nX = 1 To nFld
                ' History (AAH) rows are capped at 8 fields, matching the eight history columns
                ' FormatHeaders formats.
                If nX > 8 Then Exit For
                HeaderState.AahDisplayed(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAahHed, nFld, qArg)  'ＡＡＨ見出し文字列
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 8 Then Exit For
                HeaderState.AahHeaderNames(nX) = qArg(nX)
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAahIme, nFld, qArg)  'ＡＡＨ見出しＩＭＥモード
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 8 Then Exit For
                HeaderState.AahImeEnabled(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAahKta, nFld, qArg)  'ＡＡＨ小数点桁数
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 8 Then Exit For
                ' Uses the same label-to-places mapping as the number columns above; unknown text
                ' gives 0.
                Select Case qArg(nX)
                    Case "小数桁１"
                        HeaderState.AahKetaCounts(nX) = 1
                    Case "小数桁２"
                        HeaderState.AahKetaCounts(nX) = 2
                    Case "小数桁３"
                        HeaderState.AahKetaCounts(nX) = 3
                    Case "小数桁４"
                        HeaderState.AahKetaCounts(nX) = 4
                    Case Else
                        HeaderState.AahKetaCounts(nX) = 0
                End Select
            Next
        End If
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardAahCma, nFld, qArg)  'ＡＡＨカンマ編集
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 8 Then Exit For
                HeaderState.AahCommaEnabled(nX) = AppUtilities.ParseBoolText(qArg(nX))
            Next
        End If
        '添付用見出し文字列
        ReDim qArg(0)
        AppUtilities.a_ClpAryRow(DataLoader.Headers(nClaA).ClipboardXpdHed, nFld, qArg)  '添付用見出し文字列
        If nFld <> -1 Then
            For nX = 1 To nFld
                If nX > 8 Then Exit For
                HeaderState.ExportHeaderNames(nX) = qArg(nX)
            Next
        End If
        '添付用
        HeaderState.ExportImeEnabled = DataLoader.Headers(nClaA).XpdImeEnabled
        HeaderState.ExportKeta = DataLoader.Headers(nClaA).XpdKtaCount
        HeaderState.ExportCommaEnabled = DataLoader.Headers(nClaA).XpdCmaEnabled
        '数字共通
        HeaderState.bNumZero = DataLoader.Headers(nClaA).bNumZero
        HeaderState.SirCopy = DataLoader.Headers(nClaA).SirCopEnabled
        HeaderState.AahAasLinked = DataLoader.Headers(nClaA).AahAasEnabled
        '数字編集欄
        HeaderState.nHedNot = DataLoader.Headers(nClaA).nHedNot
        HeaderState.nHedNotX = DataLoader.Headers(nClaA).nHedNotX
        HeaderState.BarcodeColumn = DataLoader.Headers(nClaA).HedBcdCount
        HeaderState.BarcodeColumnExtra = DataLoader.Headers(nClaA).HedBcdXCount
        HeaderState.nHedZip = DataLoader.Headers(nClaA).nHedZip
        HeaderState.AddressColumn = DataLoader.Headers(nClaA).HedAdrCount
        HeaderState.SirColumn1 = DataLoader.Headers(nClaA).HedSir1Count
        HeaderState.SirColumn2 = DataLoader.Headers(nClaA).HedSir2Count
        HeaderState.SirColumn3 = DataLoader.Headers(nClaA).HedSir3Count
        HeaderState.CityColumn = DataLoader.Headers(nClaA).HedCtiCount
        HeaderState.MailColumn = DataLoader.Headers(nClaA).HedMalCount
        HeaderState.MailColumnExtra = DataLoader.Headers(nClaA).HedMalXCount
        HeaderState.nHedUrl = DataLoader.Headers(nClaA).nHedUrl
        HeaderState.AddressColumn1 = DataLoader.Headers(nClaA).HedAdr1Count
        HeaderState.AddressColumn2 = DataLoader.Headers(nClaA).HedAdr2Count
        HeaderState.AddressColumn3 = DataLoader.Headers(nClaA).HedAdr3Count
        '数字連動欄
        HeaderState.nHedAge = DataLoader.Headers(nClaA).nHedAge
        HeaderState.nHedYearS = DataLoader.Headers(nClaA).nHedYearS

    End Sub

    '--------------
    'データ容量表示
    '--------------
    Public Sub aZzc_DatCapacity()

        Dim nTmp As Long = 0
        Dim nRet As Integer = 0

        ' mZzc_DatCapacity's result is integer-divided by 1,000,000 and truncated. For example,
        ' 52,400,000 becomes 52 and is shown as 52 MB; anything under 1,000,000 shows 0.
        nTmp = mZzc_DatCapacity()
        nRet = AppUtilities.n_Cchg(CStr(nTmp \ 1000000))

        AppUtilities.q0Msg = "『顧客番』のデータ容量は、約 " & Format(nRet, "#,###,###,##0") & "ＭＢ（メガバイト）です。"
        AppUtilities.q0Ttl = "■ データ容量表示 ■"
        ' The n_MsgBox result is stored in DummyCount and not used; this is an information-only
        ' message.
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

    End Sub

    '----------------
    'データの入出力処理
    'Ｉ．処理名	：TransferData
    'Ｉ．引数	：nKnd --- 処理区分
    '			  nRowS --- 対象行数
    '------------------
    Public Sub TransferData(ByVal nKnd As Integer, ByVal nRowS As Integer)

        Dim qMrkDat As String = ""                              'データ記号
        Dim qMrkFld As String = ""                              '区切記号

        ' Clears DialogState before the dialog runs, so the kind and row count set next are the
        ' only carried-in values.
        ResetDialogState()                                      '処理前の初期化
        DialogState.Kind = nKnd                                 '処理区分
        DialogState.nRowEnd = nRowS                             '対象行数
        DialogLauncher.RunCommand("dio1", "")                   'ダイアログ表示
        ' The "dio1" dialog sets Entered only when the user confirms. On cancel, nothing is shown
        ' or transferred.
        If DialogState.Entered = False Then Exit Sub            '処理をキャンセル
        aZzc_Msg(True, "ファイル処理中です・・・")                          'メッセージ表示
        ' Combo indexes 2 to 5 choose comma, semicolon, half-width space or full-width space as
        ' the field separator. Every other index, including 1 and unset values, falls back to Tab.
        Select Case DataLoader.LocalSettings.MarkFieldComboIndex
            Case 2
                qMrkFld = ","                               'カンマ
            Case 3
                qMrkFld = ";"                               'セミコロン（；)
            Case 4
                qMrkFld = " "                               '半角スペース
            Case 5
                qMrkFld = "　"                              '全角スペース
            Case Else
                qMrkFld = Chr(9)                            'タブ文字
        End Select
        ' Index 2 wraps fields in double quotes and index 3 in apostrophes. Any other index uses
        ' no quote character.
        Select Case DataLoader.LocalSettings.MarkDataComboIndex
            Case 2
                qMrkDat = """"                              'ダブルクォーテーション
            Case 3
                qMrkDat = "'"                               'アポストロフィ
            Case Else
                qMrkDat = ""                                'なし
        End Select
        ' Only kinds 11, 12, 21 and 22 start a transfer. Any other kind still shows and then
        ' clears the busy message, but moves no data.
        Select Case nKnd
            Case 11                                         'ＡＡＳ入力
                ImportCustomers(qMrkFld, qMrkDat)
            Case 12                                         'ＡＡＳ出力
                ExportSettingsData(qMrkFld, qMrkDat)
            Case 21                                         'ＡＡＨ入力
                ImportHistoryData(qMrkFld, qMrkDat)
            Case 22                                         'ＡＡＨ出力
                ExportHistoryData(qMrkFld, qMrkDat)
        End Select
        ' Clears the busy message shown before the Select, whichever branch ran.
        aZzc_Msg(False, "しばらくお待ちください…")                  'メッセージ消去

    End Sub

    '-------------------
    'コンボボックス編集
    '-------------------
    Public Sub ApplyTextEdit(ByVal qNme As String, ByVal qKnd As String)

        Dim qNm3 As String = ""
        ' qNme needs at least three characters, because Substring(0, 3) throws otherwise.
        qNm3 = qNme.Substring(0, 3).ToLower
        ' The prefix test is case-insensitive, but the Select below matches exact names. Only the
        ' four listed controls are edited; any other "xta" or "txt" name falls through and does
        ' nothing.
        If Not (qNm3 = "xta" OrElse qNm3 = "txt") Then
            Return
        End If
        Dim oFrmAab1 As Aab1Form
        Dim oSheet As Sheet
        Dim oFrmAah1 As SheetForm
        Dim oTxt As TextBox
        Select Case qNme
            Case "XtaAab1"                                  'ＡＡＢ
                oFrmAab1 = DialogLauncher.EntryWindow       'フォームオブジェクト
                ' The sheet is taken from the form, edited by HandleEditCommand with the command
                ' kind qKnd, and then assigned back to the same form property.
                oSheet = oFrmAab1.XtaAab1                   'シートオブジェクト
                SheetHelper.HandleEditCommand(oSheet, qKnd) 'コンボボックス編集
                oFrmAab1.XtaAab1 = oSheet                   'シートオブジェクト
            Case "XtaAah1"                                  'ＡＡＨ
                oFrmAah1 = DialogLauncher.HistoryWindow        'フォームオブジェクト
                oSheet = oFrmAah1.Grid                      'シートオブジェクト
                SheetHelper.HandleEditCommand(oSheet, qKnd) 'コンボボックス編集
                oFrmAah1.Grid = oSheet                      'シートオブジェクト
            Case "TxtZ011"                                  'Ｚ０１１コメント
                oFrmAab1 = DialogLauncher.EntryWindow       'フォームオブジェクト
                ' Uses the same fetch, edit and store-back pattern as the sheets, but for a plain
                ' text box through aZzc_EdtCBTxt.
                oTxt = oFrmAab1.TxtZ011                     'テキストボックス
                aZzc_EdtCBTxt(oTxt, qKnd)                   'コンボボックス編集
                oFrmAab1.TxtZ011 = oTxt                     'テキストボックス
            Case "TxtZ012"                                  'Ｚ０１２コメント
                oFrmAab1 = DialogLauncher.EntryWindow       'フォームオブジェクト
                oTxt = oFrmAab1.TxtZ012                     'テキストボックス
                aZzc_EdtCBTxt(oTxt, qKnd)                   'コンボボックス編集
                oFrmAab1.TxtZ012 = oTxt                     'テキストボックス
        End Select

    End Sub

    '----------------------
    'フォームの検索処理
    '----------------------
    Public Sub FindText(ByVal bDia As Boolean)  'bDia ダイアログを描く・描かない

        Dim bEnt As Boolean = False

        ' Entered is cleared first, so a dialog closed without confirming leaves it False and the
        ' search is skipped.
        FindState.Entered = False                               '中止フラグクリア
        FindState.Kind = AppData.q1AaaKnd
        ' A blank search term forces the dialog even when the caller passed False, so a search
        ' never runs on an empty term.
        If FindState.Term1 = "" Then bDia = True                '検索欄が空の時は必ず表示
        If bDia = True Then                                     'ダイアログを表示
            DialogLauncher.RunCommand("fnd1", "")               'ダイアログを起動
            If FindState.Entered = False Then Exit Sub          '入力中止
        End If
        ' Kinds other than "aas" and "aah" leave bEnt False, which also produces the not-found
        ' message below.
        Select Case AppData.q1AaaKnd
            Case "aas"                                          'ＡＡＳを検索
                bEnt = FindInListSheet()
            Case "aah"                                          'ＡＡＨを検索
                bEnt = FindInFormSheet()
        End Select
        If bEnt = False Then
            AppUtilities.q0Msg = "検索文字が見つかりません。"
            AppUtilities.q0Ttl = "■ 検索不合致 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

    End Sub

    '-------------------
    'フォルダを開く（実行）
    '-------------------
    Public Sub OpenAppFolderSelected()

        Dim qFlNme As String = ""

        AppUtilities.q0Msg = "「Windows」でファイル管理するために、『顧客番』を終了して『顧客番』フォルダを開きます。" & vbCrLf & vbCrLf & _
                      "（『顧客番』を終了しますが）よろしいですか？"
        AppUtilities.q0Ttl = "■ 『顧客番』フォルダを開く ■"
        ' Continues only when n_MsgBox returns 1 for the confirm dialog. Any other answer, or the
        ' 30 given to n_MsgBox, leaves the application running.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
        qFlNme = AppUtilities.q_AppPth(True) & "kob5.exe"
        ' Explorer's "/select," switch opens the folder containing this path with the named file
        ' highlighted.
        Call Process.Start("EXPLORER.EXE", "/select, " & qFlNme)
        ' The main window is closed after Explorer is started, so the folder opens even as the
        ' application shuts down.
        DialogLauncher.MainWindow.Close()

    End Sub

    '-------------------
    'フォルダを開く（顧客番）
    '-------------------
    Public Sub OpenAppFolder()

        Dim qFlNme As String = ""

        AppUtilities.q0Msg = "「Windows」でファイル管理するために、『顧客番』を終了して『顧客番』フォルダを開きます。" & vbCrLf & vbCrLf & _
                      "（『顧客番』を終了しますが）よろしいですか？"
        AppUtilities.q0Ttl = "■ 『顧客番』フォルダを開く ■"
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
        qFlNme = AppUtilities.q_AppPth(False)
        ' "/e," opens the application path itself in an Explorer view, not the folder that
        ' contains it.
        Call Process.Start("EXPLORER.EXE", "/e, " & qFlNme)
        DialogLauncher.MainWindow.Close()

    End Sub

    '-------------------
    'ネットワークフォルダを開く
    '-------------------
    Public Sub OpenNetworkFolder()

        AppUtilities.q0Msg = "「Windows」でファイル管理するために、『顧客番』を終了してネットワークフォルダを開きます。" & vbCrLf & vbCrLf & _
                      "（『顧客番』を終了しますが）よろしいですか？"
        AppUtilities.q0Ttl = "■ ネットワークフォルダを開く ■"
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
        ' Opens whatever path is held in o1App.NotifyDatabase, with the same confirm-then-close
        ' sequence as the other folder commands.
        Call Process.Start("EXPLORER.EXE", "/e, " & o1App.NotifyDatabase)
        DialogLauncher.MainWindow.Close()

    End Sub

    '-----------------------------
    'フォームのスタイル
    'args: oFrm --- フォーム
    '		oXpn --- 展開コンテナ
    '		bSizAdj --- フォームのサイズを調整
    '		qFrmTtl --- フォームタイトル
    '-----------------------------
    Public Sub ApplyFormStyle(ByVal oFrm As Form, ByVal oXpn As GrapeCity.Win.Containers.GcContainer, ByVal bSizAdj As Boolean, ByVal qFrmTtl As String)

        Const nWdtAdj As Integer = 6
        Const nHgtAdj As Integer = 30

        Dim qCstBat As String = ""
        Dim cBakClr As Color = Nothing

        'タイトル表示
        If AppData.q1Cst <> "" Then
            ' The customer suffix is added only when AppData.q1Cst is non-empty.
            qCstBat = " 【" & AppData.q1Cst & "様仕様】"
        End If
        oFrm.Text = o1App.qAppNme & qCstBat & "－「" & qFrmTtl & "」"
        'フォーム・コンテナのスタイル
        With oXpn
            ' When resizing is requested, the form becomes the container size plus 6 in width and
            ' 30 in height. For example, an 800 by 600 container gives an 806 by 630 form.
            If CBool(bSizAdj) = True Then
                oFrm.Width = .Width + nWdtAdj           'フォームの幅
                oFrm.Height = .Height + nHgtAdj         'フォームの高さ
            End If
            ' The container is docked to fill the form whether or not the form was resized.
            .Dock = DockStyle.Fill                      'コンテナをドッキング
            ' When GetBackColor returns True, the gradient is removed and the returned solid
            ' colour is applied. Otherwise the container keeps its existing background.
            If GetBackColor(cBakClr) = True Then
                .GradientEffect = Nothing               'グラデーション効果なし
                .BackColor = cBakClr                    'コンテナのバックカラー
            End If
        End With

    End Sub

    '------------------------------
    '年齢と年少期処理
    'Ｉ．処理名	：aZzc_GetAgeYearS
    'Ｉ．引数	：qDteAge --- 年齢の基準とする値
    '			：qDteYearS --- 年少期の基準とする値
    '			：qRetAge --- 取得した年
    '			：qRetYearS --- 取得した年
    'Ｉ．返り値	：なし
    '------------------------------
    Public Sub aZzc_GetAgeYearS(
                            ByVal qDteAge As String,
                            ByVal qDteYearS As String,
                            ByRef qRetAge As String,
                            Optional ByRef qRetYearS As String = "")

        Dim qY As Long = 0
        ' Both results start as "－", so blank input, a placeholder mask or an unparsable date
        ' returns that dash.
        qRetAge = "－"
        qRetYearS = "－"
        With DialogLauncher.EntryWindow
            '年齢の計算
            Select Case AppUtilities.q_Trim(3, qDteAge)
                ' Both an empty value and the bare date mask "____/__/__" count as not entered, so
                ' no calculation is done.
                Case "", "____/__/__"
                Case Else
                    ' CDate or CLng failures are swallowed, so qRetAge stays "－" instead of
                    ' raising. When today's month-day is still below the birth month-day, the
                    ' subtraction borrows from the year digits; for example, a raw difference of
                    ' 299,950 divides to 29.
                    Try
                        ' yyyyMMdd の数の差を 10000 で割り、満了した年数を数える（誕生日の前は前の年数）
                        qY = (CLng(Format(Now, "yyyyMMdd")) - CLng(Format(CDate(qDteAge), "yyyyMMdd"))) \ 10000
                        qRetAge = CStr(qY)
                    Catch ex As Exception
                    End Try
            End Select
            '年少期の計算
            Select Case AppUtilities.q_Trim(3, qDteYearS)
                Case "", "____/__/__"
                Case Else
                    Try
                        ' Uses the same yyyyMMdd subtraction as the age, applied to the second
                        ' date. Failures again leave qRetYearS as "－".
                        qY = (CLng(Format(Now, "yyyyMMdd")) - CLng(Format(CDate(qDteYearS), "yyyyMMdd"))) \ 10000
                        qRetYearS = CStr(qY)
                    Catch ex As Exception
                    End Try
            End Select
        End With

    End Sub

    '-------------------
    '見出し・非表示設定
    '-------------------
    Public Sub FormatHeaders(ByVal qKnd As String)        '見出し行幅

        Dim nRow As Integer = 0
        Dim nClm As Integer = 0

        ' Each of the three Select blocks is tested on its own, so "all" runs the list, entry and
        ' history formatting in turn, while a single kind runs only its block.
        Select Case qKnd
            Case "all", "aas"                       'ＡＡＳ
                With DialogLauncher.ListWindow.GridSheet
                    ' Redraw stays off while columns are changed, and is switched back on at the
                    ' end of the block.
                    .Redraw = False
                    nClm = 2                            '見出し列は３列目から
                    nRow = 1
                    Do While nRow <= 72
                        ' With nClm = 2, slot 1 maps to column index 2 and slot 72 to column index
                        ' 73. Unticked AAS flags hide their columns.
                        .Columns(nClm + nRow - 1).Hidden = Not HeaderState.AasEnabled(nRow) '見出し行の設定
                        If HeaderState.HeaderNames(nRow) = "" Then
                            ' Blank names become a single space, both in HeaderState and on the
                            ' caption, so later readers of HeaderNames see the space too.
                            HeaderState.HeaderNames(nRow) = " " '見出し列の設定
                        End If
                        .ColumnHeaders(nClm + nRow - 1).Caption = HeaderState.HeaderNames(nRow)
                        nRow = nRow + 1
                    Loop
                    ' Slots 77 to 80 map to column indexes 76 to 79. That whole group is shown or
                    ' hidden together by the single AahAasLinked flag.
                    nRow = 77
                    Do While nRow <= 80
                        .Columns(nRow - 1).Hidden = Not HeaderState.AahAasLinked            '見出し行の設定
                        nRow = nRow + 1
                    Loop
                    'ＡＡＳ小数点表示
                    aZzc_HedFmtAasNum(DialogLauncher.ListWindow.GridSheet, HeaderState.bNumZero, False)
                    ' Column 80 gets the number format of history slot 8: its comma flag and
                    ' decimal places, bounded by ±AppData.j1KtaNum.
                    SheetHelper.aXta_FmtNum(DialogLauncher.ListWindow.GridSheet, 80, -1, HeaderState.bNumZero, HeaderState.AahCommaEnabled(8), AppData.n1KtaNum, HeaderState.AahKetaCounts(8), AppData.j1KtaNum * -1, AppData.j1KtaNum, False, True, False, 1)
                    .Redraw = True
                End With
        End Select
        Select Case qKnd
            Case "all", "aab"                       'ＡＡＢ
                With DialogLauncher.EntryWindow.XtaAab1
                    .Redraw = False
                    nRow = 1
                    Do While nRow <= 36
                        ' For each of the 36 rows, the heading name goes into cell column 0 and
                        ' the IME mode is set on column 1 of the same row.
                        .CellPosition = New Position(0, nRow - 1)
                        .CellText = HeaderState.HeaderNames(nRow)
                        .CellPosition = New Position(1, nRow - 1)
                        If CBool(HeaderState.ImeEnabled(nRow)) = True Then
                            .CellImeMode = ImeMode.On
                        Else
                            .CellImeMode = ImeMode.Off
                        End If
                        nRow = nRow + 1
                    Loop
                    nClm = 36
                    nRow = 1
                    Do While nRow <= 36
                        ' Column 6 holds the second set of names: row 0 shows name 37 and row 35
                        ' shows name 72.
                        .CellPosition = New Position(6, nRow - 1)
                        .CellText = HeaderState.HeaderNames(nClm + nRow)
                        nRow = nRow + 1
                    Loop
                    With DialogLauncher.EntryWindow
                        For nRow = 1 To 12
                            ' Each of the 12 number slots passes its comma flag and decimal places
                            ' to aXta_FmtNum, with 8 and 12 + nRow (13 to 24) as its second and
                            ' third arguments.
                            SheetHelper.aXta_FmtNum(.XtaAab1, 8, 12 + nRow, HeaderState.bNumZero, HeaderState.NumberCommaEnabled(nRow), AppData.n1KtaNum, HeaderState.NumberKetaCounts(nRow), AppData.j1KtaNum * -1, AppData.j1KtaNum, False, True, True, 1)
                        Next
                    End With
                    ' Runs after the per-slot number formats above, while Redraw is still off.
                    FormatNumberCells()                 'ＡＡＢ　数字欄の書式
                    aZzc_HedMark()
                    .Redraw = True
                End With
        End Select
        Select Case qKnd
            Case "all", "aah"                       'ＡＡＨ
                With DialogLauncher.HistoryWindow.Grid
                    .Redraw = False
                    nRow = 1
                    Do While nRow <= 8
                        ' History columns 0 to 7 take slots 1 to 8. Slots 1 and 2 get only
                        ' visibility and a caption, slots 3 to 6 a text format with their IME
                        ' flag, and slots 7 and 8 a number format.
                        .Columns(nRow - 1).Hidden = Not HeaderState.AahDisplayed(nRow) '見出し行の設定
                        If HeaderState.AahHeaderNames(nRow) = "" Then
                            HeaderState.AahHeaderNames(nRow) = " " '見出し列の設定
                        End If
                        .ColumnHeaders(nRow - 1).Caption = HeaderState.AahHeaderNames(nRow)
                        Select Case nRow
                            Case 3, 4, 5, 6
                                SheetHelper.aXta_FmtTxt(DialogLauncher.HistoryWindow.Grid, nRow, -1, HeaderState.AahImeEnabled(nRow), 60, False)
                            Case 7, 8
                                SheetHelper.aXta_FmtNum(DialogLauncher.HistoryWindow.Grid, nRow, -1, HeaderState.bNumZero, HeaderState.AahCommaEnabled(nRow), AppData.n1KtaNum, HeaderState.AahKetaCounts(nRow), AppData.j1KtaNum * -1, AppData.j1KtaNum, False, True, False, 1)
                        End Select
                        nRow = nRow + 1
                    Loop
                    ' Called after the column formats are set and before drawing resumes, with -1
                    ' as its argument.
                    UpdateHistoryHeaderTotal(-1)
                    .Redraw = True
                End With
        End Select

    End Sub

#End Region

End Module
