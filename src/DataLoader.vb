' Wraps the program's file and database routines behind dispatcher functions that pick a routine
' from a short string or integer code. Each dispatcher retries the chosen routine until it
' succeeds or the user declines the RetryDialog.b_ErrRetry prompt, which is shown with the error
' number and text from the failed call. PrepareDatabases must run first: it walks the group
' database files, creating and populating missing ones and loading the ini, hed and prs data from
' the first. The public fields are module-level state that persists between calls. SaveData and
' RunFileOperation pass their final result to SheetHelpers.aZzc_BakSetA, and GetFieldName turns a
' header number into a bracketed column name.
Partial Module DataLoader
    ''' <summary>
    ''' Module-level records and arrays live for the whole run, so data put here by one call is
    ''' still there for later calls anywhere in the program.
    ''' </summary>
    Public IniData As IniStr
    Public LocalSettings As LclStr
    Public NameValues As PrsStr
    Public LocalTable1 As LclStr
    Public LocalTable2 As LclStr
    Public MasterData As MasStr
    Public HeaderWork As HdaStr
    Public LocalWork As LclStr
    Public o1ColA() As ColStr
    Public Headers() As HdaStr
    Public HeaderTable() As HdaStr

    '---------------------------------------------------------------------------
    ' ＤＢ初期宣言
    ' 返り値    : True:正常終了  False:エラー発生
    Public Function PrepareDatabases(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel) As Boolean
        ' The result stays False if the user declines a retry, because Exit Function inside the
        ' loop leaves before the True assignment is reached.
        PrepareDatabases = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        ' aZzc_SetMdb is called once, before the retry loop, so retries do not repeat it.
        SheetHelpers.aZzc_SetMdb()

        ' There is no retry limit: the loop repeats PrepareDatabaseFile for as long as the user
        ' keeps choosing to retry.
        Do
            If PrepareDatabaseFile(oXlb, nErr, qErr) = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Function
        Loop
        PrepareDatabases = True
    End Function
    '***************************************************************************
    '                 ＣＳＶ・ローカルファイル作成関数                         
    '***************************************************************************
    ' 機能      : 出力用データファイルの作成
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : CountAasRows()  : 集合住宅ファイルの作成
    '             LoadGroupLinkCounts()  : 受信グリッドの作成
    '             ExportClassRecords(): ヘッダーファイルの作成(集合住宅)
    '             ExportMasterFiles(): ヘッダーファイルの作成(マスターファイル)
    '             LoadRecordIds()  : 住民票名ファイルの作成
    '             ImportRows()  : インポート明細ファイルの作成
    '             LoadLinks()  : 情報グリッドの作成
    '             ExistsMatch()  : 資格１グリッドの作成
    '             LoadSearchResults()  : 資格ヘッダーファイルの作成
    '             LoadSchedule()  : 資格データファイルの作成
    Public Function RunDataOperation(ByVal qKnd As String, ByVal nCtl As Integer, Optional ByRef nRetNum As Integer = 0) As Boolean
        ' If qKnd matches no Case, the result stays False, and the retry prompt is shown with
        ' error number 0 and empty text; retrying then repeats the same empty pass.
        RunDataOperation = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        ' nRetNum is passed only to the aas, idz, sc1, sch and skd routines and nCtl only to aas,
        ' hd1, hd2, idz, imp and jho; the other codes leave those arguments unused.
        Do
            Select Case qKnd
                Case "aas"
                    RunDataOperation = CountAasRows(nCtl, nRetNum, nErr, qErr)
                Case "grj"
                    RunDataOperation = LoadGroupLinkCounts(nErr, qErr)
                Case "hd1"
                    RunDataOperation = ExportClassRecords(nCtl, nErr, qErr)
                Case "hd2"
                    RunDataOperation = ExportMasterFiles(nCtl, nErr, qErr)
                Case "idz"
                    RunDataOperation = LoadRecordIds(nCtl, nRetNum, nErr, qErr)
                Case "imp"
                    RunDataOperation = ImportRows(nCtl, nErr, qErr)
                Case "jho"
                    RunDataOperation = LoadLinks(nCtl, nErr, qErr)
                Case "sc1"
                    RunDataOperation = ExistsMatch(nRetNum, nErr, qErr)
                Case "sch"
                    RunDataOperation = LoadSearchResults(nRetNum, nErr, qErr)
                Case "skd"
                    RunDataOperation = LoadSchedule(nRetNum, nErr, qErr)
            End Select
            If RunDataOperation = True Then Exit Do
            ' Declining the retry leaves the loop with the routine's False result, which becomes
            ' this function's return value.
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
    End Function
    '***************************************************************************
    '            各データファイルユーティリティー関数                          
    '***************************************************************************
    ' 機能      : 各ファイルのユーティリティー処理
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : TryCopyOrMoveRecords(), TryCopyOrMoveRecordsBetweenDbs(): ファイル複写／移動
    Public Function RunFileOperation(ByVal qKnd As String _
                            , ByVal nGrpNow As Integer _
                            , ByVal nGrpPrc As Integer _
                            , ByVal nIdzS As Integer _
                            , ByVal nRowA() As Integer _
                            , ByVal qIdzA() As String _
                            ) As Boolean
        ' For cpy and mve the routine is chosen by comparing groups. Equal groups use the row
        ' array nRowA, while different groups use the between-database routine, which takes
        ' nGrpPrc instead. For example, mve with nGrpNow 2 and nGrpPrc 2 calls
        ' TryCopyOrMoveRecords(True, 2, ...), and cpy with 1 and 3 calls
        ' TryCopyOrMoveRecordsBetweenDbs(False, 1, 3, ...).
        RunFileOperation = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Do
            Select Case qKnd
                Case "cpy"
                    If nGrpNow = nGrpPrc Then
                        ' The leading False selects copying; the mve branch passes True to the
                        ' same routines to move instead.
                        RunFileOperation = TryCopyOrMoveRecords(False _
                                                  , nGrpNow _
                                                  , nIdzS _
                                                  , nRowA _
                                                  , qIdzA _
                                                  , nErr _
                                                  , qErr _
                                                  )
                    Else
                        RunFileOperation = TryCopyOrMoveRecordsBetweenDbs(False _
                                                  , nGrpNow _
                                                  , nGrpPrc _
                                                  , nIdzS _
                                                  , qIdzA _
                                                  , nErr _
                                                  , qErr _
                                                  )
                    End If
                Case "del"
                    ' Deletion uses only the current group, the start index and the id array;
                    ' nGrpPrc and nRowA are ignored for del.
                    RunFileOperation = bZzf_FilDel(nGrpNow _
                                          , nIdzS _
                                          , qIdzA _
                                          , nErr _
                                          , qErr _
                                          )
                Case "mve"
                    If nGrpNow = nGrpPrc Then
                        RunFileOperation = TryCopyOrMoveRecords(True _
                                                  , nGrpNow _
                                                  , nIdzS _
                                                  , nRowA _
                                                  , qIdzA _
                                                  , nErr _
                                                  , qErr _
                                                  )
                    Else
                        RunFileOperation = TryCopyOrMoveRecordsBetweenDbs(True _
                                                  , nGrpNow _
                                                  , nGrpPrc _
                                                  , nIdzS _
                                                  , qIdzA _
                                                  , nErr _
                                                  , qErr _
                                                  )
                    End If
            End Select
            If RunFileOperation = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
        ' aZzc_BakSetA runs after every exit from the loop, on success or after a declined retry,
        ' and receives the final Boolean result.
        Call SheetHelpers.aZzc_BakSetA(RunFileOperation)
    End Function
    '***************************************************************************
    '                 ＣＳＶ・ローカルファイル読込関数                         
    '***************************************************************************
    ' 機能      : 入力用データファイルの読込
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : LoadSortedRows():集合住宅ファイルの読込
    '             LoadRecordDetail(): 〃      (共通)ファイルの読込
    '             bZzf_LodCol(): 項目定義ファイルの読込
    '             LoadHeaders(): ヘッダーファイルの読込
    '             bZzf_LodImg():ランダムイメージファイルの読込
    '             LoadIniSettings(): イニシャルファイルの読込
    '             LoadLocalSettings(): ローカルファイルの読込
    '             LoadMail(): メールアドレス帳ファイルの読込
    '             LoadMaster(): マスターファイルの読込
    '             LoadPdfText():pdfバックアップファイルの読込
    '             LoadParseRecord(): 利用者情報ファイルの読込
    '             LoadPassword(): パスワードファイルの読込
    '             LoadGroupPasswords(): ワーキングパスワードファイルの読込
    Public Function LoadData(ByVal qKnd As String _
                            , Optional ByVal qSub As String = "" _
                            , Optional ByRef qRetDat1 As String = "" _
                            , Optional ByRef qRetDat2 As String = "" _
                            ) As Boolean
        ' Only img uses qSub. qRetDat1 is filled only by img and pdf, and qRetDat2 only by pdf.
        ' Every other code returns its data through the module's shared fields instead.
        LoadData = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Do
            Select Case qKnd
                Case "aas"
                    LoadData = LoadSortedRows(nErr, qErr)
                Case "aax"
                    LoadData = LoadRecordDetail(nErr, qErr)
                Case "col"
                    LoadData = bZzf_LodCol(nErr, qErr)
                Case "hed"
                    LoadData = LoadHeaders(nErr, qErr)
                Case "img"
                    LoadData = bZzf_LodImg(qSub, qRetDat1, nErr, qErr)
                Case "ini"
                    LoadData = LoadIniSettings(nErr, qErr)
                Case "lcl"
                    LoadData = LoadLocalSettings(nErr, qErr)
                Case "mal"
                    LoadData = LoadMail(nErr, qErr)
                Case "mas"
                    LoadData = LoadMaster(nErr, qErr)
                Case "pdf"
                    LoadData = LoadPdfText(qRetDat1, qRetDat2, nErr, qErr)
                Case "prs"
                    LoadData = LoadParseRecord(nErr, qErr)
                Case "pwd"
                    LoadData = LoadPassword(nErr, qErr)
                Case "pwg"
                    LoadData = LoadGroupPasswords(nErr, qErr)
            End Select
            If LoadData = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
    End Function
    '***************************************************************************
    '                     新規時データセット関数                    
    '***************************************************************************
    ' 機能      : 複数項目をもとに、すでに同一のデータがあるかを検査する
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : bZzf_NewAax():重複禁止項目のチェック(共通項目)
    Public Function bZzf_New(ByVal qKnd As String _
                            , ByRef qRetDat As String _
                            ) As Boolean
        ' Only aax is dispatched; any other code leaves the result False and leads to the retry
        ' prompt with error number 0.
        bZzf_New = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Do
            Select Case qKnd
                Case "aax"
                    ' CreateNewRecord receives qRetDat by reference, so whatever it writes there
                    ' reaches this function's caller.
                    bZzf_New = CreateNewRecord(qRetDat, nErr, qErr)
            End Select
            If bZzf_New = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
    End Function
    '***************************************************************************
    '                  指定項目の重複をチェックする関数                         
    '***************************************************************************
    ' 機能      : 指定項目がすでに存在しているかチェックする
    ' 返り値    : True:該当なし  False:該当あり
    Public Function bZzf_Not() As Boolean
        ' The return value is inverted compared with the other functions in this module. True
        ' means no duplicate was found or the check was skipped. False means a duplicate was found
        ' or the user declined a retry.
        bZzf_Not = False

        Dim bNot As Boolean = True
        Dim bRet As Boolean = False
        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim qGet As String = ""

        ' The check is skipped, and True is returned, when the bNot feature is off or no header is
        ' marked in nHedNot; a value of 0 in nHedNot means no header is marked.
        If SheetHelpers.Features.bNot = False Then bNot = False
        If SheetHelpers.HeaderState.nHedNot = 0 Then bNot = False
        If bNot = True Then
            Do
                ' CheckDuplicateValue reports a match through bRet and the duplicated value
                ' through qGet; its own return value only signals whether the lookup ran without a
                ' file error.
                If CheckDuplicateValue(bRet, qGet, nErr, qErr) = True Then Exit Do
                ' Declining the retry returns False with no duplicate message, so callers cannot
                ' tell a file failure apart from a duplicate.
                If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Function
            Loop
            If bRet Then
                ' The warning names the column through HeaderNames indexed by nHedNot and shows
                ' the duplicated value qGet, so that the user can re-enter a different value.
                AppUtilities.q0Msg = "重複禁止項目に、すでに同一データがあります。" _
                            & vbCrLf & vbCrLf & vbCrLf _
                            & "　　重複禁止項目： " _
                            & SheetHelpers.HeaderState.HeaderNames(SheetHelpers.HeaderState.nHedNot) _
                            & vbCrLf & vbCrLf _
                            & "　　重複データ： " _
                            & qGet _
                            & vbCrLf & vbCrLf & vbCrLf _
                            & "別のデータを入力し直してください。"
                AppUtilities.q0Ttl = "■ 重複禁止 ■"
                ' The dialog's result is stored in DummyCount and not used; the function returns
                ' False whatever button the user picks.
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                Exit Function
            End If
        End If
        bZzf_Not = True
    End Function
    '***************************************************************************
    '                    各データファイルセーブ関数                     
    '***************************************************************************
    ' 機能      : 各ファイルのラインセーブ
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : SaveAaxRecord(): 集合住宅ファイルのセーブ
    '             bZzf_SveCol(): 項目定義ファイルのセーブ
    '             SaveHeaderTable(): ヘッダーファイルのセーブ
    '             bZzf_SveImg():ランダムイメージファイルのセーブ
    '             SaveIniTable(): イニシャルファイルのセーブ
    '             SaveLocalSettings(): ローカルファイルのセーブ
    '             SaveMailBody(): メールアドレス帳ファイルのセーブ
    '             SaveMasterFile(): マスターファイルのセーブ
    '             bZzf_SvePdf():pdfバックアップファイルのセーブ
    '             SavePresetTable(): 利用者情報ファイルのセーブ
    '             SavePasswordTable(): パスワードファイルのセーブ
    '             SavePasswordGroups(): ワーキングパスワードファイルのセーブ
    '             SaveSheetChanges(): 資格登録ファイルのセーブ
    Public Function SaveData(ByVal qKnd As String _
                            , Optional ByVal qSub1 As String = "" _
                            , Optional ByVal qSub2 As String = "" _
                            ) As Boolean
        ' qSub1 is used only by img and pdf, and qSub2 only by pdf. The chg and scc codes call
        ' different routines, SaveChangedRows and SaveSheetChanges.
        SaveData = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Do
            Select Case qKnd
                Case "aax"
                    SaveData = SaveAaxRecord(nErr, qErr)
                Case "chg"
                    SaveData = SaveChangedRows(nErr, qErr)
                Case "col"
                    SaveData = bZzf_SveCol(nErr, qErr)
                Case "hed"
                    SaveData = SaveHeaderTable(nErr, qErr)
                Case "img"
                    SaveData = bZzf_SveImg(qSub1, nErr, qErr)
                Case "ini"
                    SaveData = SaveIniTable(nErr, qErr)
                Case "lcl"
                    SaveData = SaveLocalSettings(nErr, qErr)
                Case "mal"
                    SaveData = SaveMailBody(nErr, qErr)
                Case "mas"
                    SaveData = SaveMasterFile(nErr, qErr)
                Case "pdf"
                    SaveData = bZzf_SvePdf(qSub1, qSub2, nErr, qErr)
                Case "prs"
                    SaveData = SavePresetTable(nErr, qErr)
                Case "pwd"
                    SaveData = SavePasswordTable(nErr, qErr)
                Case "pwg"
                    SaveData = SavePasswordGroups(nErr, qErr)
                Case "scc"
                    SaveData = SaveSheetChanges(nErr, qErr)
            End Select
            If SaveData = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
        ' As in RunFileOperation, the final result is always passed to aZzc_BakSetA, including the
        ' False left by a declined retry.
        Call SheetHelpers.aZzc_BakSetA(SaveData)
    End Function
    '***************************************************************************
    '                   各データのユニーク制御関数                       
    '***************************************************************************
    ' 機能      : マルチ運用結合時使用中のデータか否かを制御する
    ' 返り値    : True:制御実行  False:エラー発生
    Public Function HandleUniqueUsage(ByVal nKnd As Integer _
                            , ByVal qKnd As String _
                            , ByRef nRetUse As Integer _
                            ) As Boolean
        ' nKnd chooses the action. 4 clears warnings, 3 calls bZzf_UniDel, and any other value
        ' checks for an exclusive lock and takes it if the record is free. nRetUse returns the
        ' lock check's result to the caller.
        HandleUniqueUsage = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim qIdz As String = ""
        Dim qMyn As String = ""

        ' nKnd 4 returns True even when the feature is off, and ClearExclusiveWarnings' own result
        ' is discarded.
        If nKnd = 4 Then
            AppUtilities.DummyFlag = ClearExclusiveWarnings()
            Return True
        End If

        ' When the feature flag or the local UniChecked setting is off, nothing is locked or
        ' checked and True is returned; nRetUse is then left as the caller passed it.
        If SheetHelpers.Features.UnicodeEnabled = False Or LocalSettings.UniChecked = False Then
            HandleUniqueUsage = True
            Exit Function
        End If

        ' The machine name serves as the owner value written with a lock and passed when removing
        ' entries.
        qMyn = System.Environment.MachineName

        ' Only aax works per record. An empty current id returns False at once, without a retry
        ' prompt. Other kinds keep qIdz as an empty string.
        If qKnd = "aax" Then
            qIdz = SheetHelpers.GetCurrentId()
            If qIdz = "" Then Exit Function
        End If

        Do
            Select Case nKnd
                Case 3
                    ' bZzf_UniDel is called with False as its first argument together with the
                    ' kind and machine name; only a True result ends the loop.
                    If bZzf_UniDel(False, qKnd, qMyn, nErr, qErr) = True Then Exit Do
                Case Else
                    ' Once the check succeeds the loop ends whatever nRetUse holds. A value of 0
                    ' makes this machine take the lock, and the outcome of SetExclusiveLock is
                    ' discarded. Any other value is left in nRetUse for the caller to act on.
                    If CheckExclusiveLock(qKnd, qIdz, nRetUse, nErr, qErr) = True Then
                        If nRetUse = 0 Then
                            AppUtilities.DummyFlag = SetExclusiveLock(qKnd, qIdz, qMyn, nErr, qErr)
                        End If
                        Exit Do
                    End If
            End Select
            ' Declining the retry returns False; a successful pass through any branch reaches the
            ' True assignment below.
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Function
        Loop

        HandleUniqueUsage = True
    End Function
    '***************************************************************************
    '                   Ｚ－１６機能ファイル作成関数                        
    '***************************************************************************
    ' 機能      : Ｚ-16専用ィァイルの制御
    ' 返り値    : True:正常終了  False:エラー発生
    ' 機能説明  : LoadListToSheet(): 選択ファイルリスト読込
    '             SaveSheetToList(): 選択ファイルリスト保存
    '             LoadClipboardText(): 制御情報の読込
    Public Function ProcessClipboard(ByVal nKnd As Integer _
                            , ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet _
                            , ByVal nColIdz As Integer _
                            , ByVal qIdz As String _
                            , ByRef qRetClp As String _
                            ) As Boolean
        ' nKnd 11 fills the sheet from the saved list, 12 writes the sheet back using column
        ' nColIdz, and 21 reads control text for id qIdz into qRetClp; other values leave False
        ' and lead to the retry prompt.
        ProcessClipboard = False

        Dim nErr As Integer = 0
        Dim qErr As String = ""

        Do
            Select Case nKnd
                Case 11
                    ProcessClipboard = LoadListToSheet(oXta, nErr, qErr)
                Case 12
                    ProcessClipboard = SaveSheetToList(oXta, nColIdz, nErr, qErr)
                Case 21
                    ProcessClipboard = LoadClipboardText(qIdz, qRetClp, nErr, qErr)
            End Select
            If ProcessClipboard = True Then Exit Do
            If RetryDialog.b_ErrRetry(nErr, "ファイルエラー", qErr) = False Then Exit Do
        Loop
    End Function
    '***************************************************************************
    '                   共通データフィールド関数                        
    '***************************************************************************
    ' 返り値    : フィールド名
    Public Function GetFieldName(ByVal nHed As Integer) As String
        ' The number ranges map to column groups. 1–36 give qStr01–qStr36, 37–48 give
        ' nDte01–nDte12, 49–60 give dNum01–dNum12, 61–72 give bChk01–bChk12, and 73–87 give single
        ' named columns. For example, 40 gives "[nDte04]" (40−36=4) and 55 gives "[dNum07]"
        ' (55−48=7). Numbers outside 1–87 return an empty string.
        GetFieldName = ""

        Select Case nHed
            Case 1
                GetFieldName = "[qStr01]"
            Case 2
                GetFieldName = "[qStr02]"
            Case 3
                GetFieldName = "[qStr03]"
            Case 4
                GetFieldName = "[qStr04]"
            Case 5
                GetFieldName = "[qStr05]"
            Case 6
                GetFieldName = "[qStr06]"
            Case 7
                GetFieldName = "[qStr07]"
            Case 8
                GetFieldName = "[qStr08]"
            Case 9
                GetFieldName = "[qStr09]"
            Case 10
                GetFieldName = "[qStr10]"
            Case 11
                GetFieldName = "[qStr11]"
            Case 12
                GetFieldName = "[qStr12]"
            Case 13
                GetFieldName = "[qStr13]"
            Case 14
                GetFieldName = "[qStr14]"
            Case 15
                GetFieldName = "[qStr15]"
            Case 16
                GetFieldName = "[qStr16]"
            Case 17
                GetFieldName = "[qStr17]"
            Case 18
                GetFieldName = "[qStr18]"
            Case 19
                GetFieldName = "[qStr19]"
            Case 20
                GetFieldName = "[qStr20]"
            Case 21
                GetFieldName = "[qStr21]"
            Case 22
                GetFieldName = "[qStr22]"
            Case 23
                GetFieldName = "[qStr23]"
            Case 24
                GetFieldName = "[qStr24]"
            Case 25
                GetFieldName = "[qStr25]"
            Case 26
                GetFieldName = "[qStr26]"
            Case 27
                GetFieldName = "[qStr27]"
            Case 28
                GetFieldName = "[qStr28]"
            Case 29
                GetFieldName = "[qStr29]"
            Case 30
                GetFieldName = "[qStr30]"
            Case 31
                GetFieldName = "[qStr31]"
            Case 32
                GetFieldName = "[qStr32]"
            Case 33
                GetFieldName = "[qStr33]"
            Case 34
                GetFieldName = "[qStr34]"
            Case 35
                GetFieldName = "[qStr35]"
            Case 36
                GetFieldName = "[qStr36]"
            Case 37
                GetFieldName = "[nDte01]"
            Case 38
                GetFieldName = "[nDte02]"
            Case 39
                GetFieldName = "[nDte03]"
            Case 40
                GetFieldName = "[nDte04]"
            Case 41
                GetFieldName = "[nDte05]"
            Case 42
                GetFieldName = "[nDte06]"
            Case 43
                GetFieldName = "[nDte07]"
            Case 44
                GetFieldName = "[nDte08]"
            Case 45
                GetFieldName = "[nDte09]"
            Case 46
                GetFieldName = "[nDte10]"
            Case 47
                GetFieldName = "[nDte11]"
            Case 48
                GetFieldName = "[nDte12]"
            Case 49
                GetFieldName = "[dNum01]"
            Case 50
                GetFieldName = "[dNum02]"
            Case 51
                GetFieldName = "[dNum03]"
            Case 52
                GetFieldName = "[dNum04]"
            Case 53
                GetFieldName = "[dNum05]"
            Case 54
                GetFieldName = "[dNum06]"
            Case 55
                GetFieldName = "[dNum07]"
            Case 56
                GetFieldName = "[dNum08]"
            Case 57
                GetFieldName = "[dNum09]"
            Case 58
                GetFieldName = "[dNum10]"
            Case 59
                GetFieldName = "[dNum11]"
            Case 60
                GetFieldName = "[dNum12]"
            Case 61
                GetFieldName = "[bChk01]"
            Case 62
                GetFieldName = "[bChk02]"
            Case 63
                GetFieldName = "[bChk03]"
            Case 64
                GetFieldName = "[bChk04]"
            Case 65
                GetFieldName = "[bChk05]"
            Case 66
                GetFieldName = "[bChk06]"
            Case 67
                GetFieldName = "[bChk07]"
            Case 68
                GetFieldName = "[bChk08]"
            Case 69
                GetFieldName = "[bChk09]"
            Case 70
                GetFieldName = "[bChk10]"
            Case 71
                GetFieldName = "[bChk11]"
            Case 72
                GetFieldName = "[bChk12]"

            ' Numbers 73–77 are single named columns outside the four numbered series.
            Case 73
                GetFieldName = "[nAahRowS]"
            Case 74
                GetFieldName = "[nAahChkS]"
            Case 75
                GetFieldName = "[nAahDteLast]"
            Case 76
                GetFieldName = "[dAahNum2]"
            Case 77
                GetFieldName = "[nUpdDte]"

            ' Numbers 78–86 map to qClp-prefixed columns, and 87 is the last mapped number.
            Case 78
                GetFieldName = "[qClpOboNor]"
            Case 79
                GetFieldName = "[qClpOboCld]"
            Case 80
                GetFieldName = "[qClpAahDte]"
            Case 81
                GetFieldName = "[qClpAahStr1]"
            Case 82
                GetFieldName = "[qClpAahStr2]"
            Case 83
                GetFieldName = "[qClpAahStr3]"
            Case 84
                GetFieldName = "[qClpAahStr4]"
            Case 85
                GetFieldName = "[qClpXpdStr]"
            Case 86
                GetFieldName = "[qClpXpdDte]"
            Case 87
                GetFieldName = "[qAasX]"

        End Select
    End Function


    ''' <summary>
    ''' Handles one pass over all group files, from index 0 to MaxGroups inclusive. Each file found
    ''' is left in place, except that index 0 has its data loaded. Each missing file is created with
    ''' its tables. The first failure returns False, with the error in nRetErr and qRetErr, for the
    ''' retry loop in PrepareDatabases.
    ''' </summary>
    Private Function PrepareDatabaseFile(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel _
                                , ByRef nRetErr As Integer _
                                , ByRef qRetErr As String _
                                ) As Boolean
        PrepareDatabaseFile = False

        Dim bFil As Boolean = False
        Dim nMyn As Integer = 0
        ' The total shown is MaxGroups + 1 because the loop includes index 0. For example,
        ' MaxGroups 4 gives labels 1/5 through 5/5.
        Dim qDsp2 As String = "/" & (SheetHelpers.o1Max.MaxGroups + 1).ToString

        Try

            For nMyn = 0 To SheetHelpers.o1Max.MaxGroups
                ' b_Dir1 sets bFil for the path in q1FilA(nMyn), and that flag decides whether the
                ' file is used as it is or built with CreateDatabase.
                If AppUtilities.b_Dir1(AppData.q1FilA(nMyn), bFil, nRetErr, qRetErr) = False Then Exit Function
                With oXlb
                    .Text = "ファイル処理中です・・・ " _
                                   & (nMyn + 1).ToString _
                                   & qDsp2
                    ' Refresh repaints the label at once so the running count is visible while
                    ' this loop keeps working.
                    .Refresh()
                End With
                If bFil = True Then
                    ' Only the first file holds the ini, hed and prs tables, so only index 0 is
                    ' loaded. Each LoadData call has its own retry prompt, and its result is
                    ' discarded, so the pass goes on even if a load fails.
                    If nMyn = 0 Then
                        AppUtilities.DummyFlag = LoadData("ini")
                        AppUtilities.DummyFlag = LoadData("hed")
                        AppUtilities.DummyFlag = LoadData("prs")
                        Call SheetHelpers.aZzc_ClpDiv()
                    End If
                Else
                    ' A new file gets the same password field for every group, passed through
                    ' MdbHelper.z2PwdKob5.
                    If MdbHelper.CreateDatabase(AppData.q1FilA(nMyn), MdbHelper.z2PwdKob5, False, nRetErr, qRetErr) = False Then Exit Function
                    Select Case nMyn
                        Case 0
                            ' If table creation fails, the half-built file is deleted, so that a
                            ' retry finds it missing and rebuilds it from scratch instead of
                            ' treating it as complete.
                            If CreateDatabaseTables(nRetErr, qRetErr) = False Then
                                AppUtilities.DummyFlag = AppUtilities.b_FilDel(AppData.q1FilA(nMyn))
                                Exit Function
                            End If
                            ' The new first file is filled from whatever ini, hed and prs data is
                            ' in memory at this point; each save result is discarded.
                            AppUtilities.DummyFlag = SaveData("ini")
                            AppUtilities.DummyFlag = SaveData("hed")
                            AppUtilities.DummyFlag = SaveData("prs")
                        Case Else
                            ' The other group files get their tables from EnsureDatabaseTables,
                            ' which is given the group index; a failure again removes the file so
                            ' a retry rebuilds it.
                            If EnsureDatabaseTables(nMyn, nRetErr, qRetErr) = False Then
                                AppUtilities.DummyFlag = AppUtilities.b_FilDel(AppData.q1FilA(nMyn))
                                Exit Function
                            End If
                    End Select
                End If
            Next

        Catch ex As Exception
            ' Inside a Catch block the VB Err object is filled from the caught exception, so its
            ' Number and Description report the failure back to the caller.
            With Err
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try
        PrepareDatabaseFile = True
    End Function
    Private Function CreateDatabaseTables(ByRef nRetErr As Integer _
                                 , ByRef qRetErr As String _
                                 ) As Boolean
        ' The five tables are created in order: TblHed, TblIni, TblPrs, TblPwd, TblUni. The SQL
        ' for each comes from qZzf_Sql. The first failure jumps to EndRtn with the result still
        ' False.
        CreateDatabaseTables = False

        Dim cDbx As New System.Data.OleDb.OleDbConnection
        Dim qSql As String = ""
        Dim nDmy As Integer = 0
        Dim qDmy As String = ""

        ' If the open fails, the empty Then branch falls through to EndRtn, where Close still runs
        ' and False is returned with the open error.
        If MdbHelper.bMdb_Open(cDbx, AppData.q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then
        Else
            qSql = qZzf_Sql("hed")
            If MdbHelper.CreateTable(cDbx, "TblHed", qSql, nRetErr, qRetErr) = False Then GoTo EndRtn

            qSql = qZzf_Sql("ini")
            If MdbHelper.CreateTable(cDbx, "TblIni", qSql, nRetErr, qRetErr) = False Then GoTo EndRtn

            qSql = qZzf_Sql("prs")
            If MdbHelper.CreateTable(cDbx, "TblPrs", qSql, nRetErr, qRetErr) = False Then GoTo EndRtn

            qSql = qZzf_Sql("pwd")
            If MdbHelper.CreateTable(cDbx, "TblPwd", qSql, nRetErr, qRetErr) = False Then GoTo EndRtn

            qSql = qZzf_Sql("uni")
            If MdbHelper.CreateTable(cDbx, "TblUni", qSql, nRetErr, qRetErr) = False Then GoTo EndRtn

            ' This point is reached only after all five CreateTable calls succeed.
            CreateDatabaseTables = True
        End If
EndRtn:
        ' The connection is closed on every path. Close reports into its own throwaway variables,
        ' so a failure while closing cannot overwrite the error already in nRetErr and qRetErr.
        AppUtilities.DummyFlag = MdbHelper.bMdb_Close(cDbx, nDmy, qDmy)
    End Function

End Module
