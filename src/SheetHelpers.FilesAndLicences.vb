' Runs the customer-file grid's user-driven operations: moving cut rows or copying rows that match
' a search result into a chosen group, checking three kinds of licence that each set
' o1App.nKndApp, Edition and UserCount, loading the main and auxiliary data behind a password
' gate, and releasing an active search. Most routines follow one shape: the result starts False,
' every failure jumps to EndSection, and user cancellations set True before jumping, so True means
' "no error" rather than "done". Where a routine shows the wait message first, EndSection hides it
' again on every path. Dialogs run through RunCommand and report back through shared state objects
' (SelectionState, PasswordState, GroupPasswordTemp), which the caller resets before the call and
' reads afterwards.
Imports System.IO
Imports GrapeCity.Win.ElTabelleSheet

Partial Friend Module SheetHelpers
    ''' <summary>
    ''' Returns False only when the capacity check or the file operation fails; an empty clipboard,
    ''' a cancelled dialog or an over-limit target group all return True without moving anything.
    ''' </summary>
    Public Function MoveFiles() As Boolean
        '機能：クリップボードのカットした顧客ファイル行を貼付する
        '引数：なし
        'RtnG：True=正常処理, False=エラー    True True False True False A2(D2)
        Dim bRet, bCan As Boolean
        Dim nRet As Integer
        Dim nRowS_Aas As Integer
        Dim nSelGrp As Integer
        Dim nRow() As Integer
        Dim qRow() As String
        Dim qStt, qStt2 As String
        Dim XtaAas1 As Sheet
        Dim lRow As Integer

        MoveFiles = False

        qStt = ""
        qStt2 = ""

        ' This must run before LinkCount is read, because the number of cut rows comes from the
        ' shared state this command fills.
        Call RunCommand("flx1", "mve")  'Ret=0:何もしない 1:顧客ファイル一覧へのカット貼付実行

        nRowS_Aas = LinkCount  'クリップボードのカットデータ数のカウント

        If nRowS_Aas = 0 Then
            MoveFiles = True
            GoTo EndSection
        End If

        ' The arrays are used from index 1 with a spare slot, so for 3 cut rows the upper bound is
        ' 4 and the loop at PostSection fills slots 1 to 3.
        ReDim nRow(nRowS_Aas + 1)
        ReDim qRow(nRowS_Aas + 1)

        ' With only one group there is nothing to choose, so the group dialog, the capacity check
        ' and the confirmation are all skipped and the rows stay in the current group.
        If o1Max.MaxGroups = 1 Then
            nSelGrp = o1App.nGrpNow
            GoTo PostSection
        End If

        ' The selection state is reset and seeded with the current group so the "sel1" dialog
        ' opens with it preselected; a cancelled dialog leaves Entered False.
        Call ResetSelectionState()

        SelectionState.Kind = "grp"
        SelectionState.Selected = o1App.nGrpNow

        Call RunCommand("sel1", "")  'Ret=0:キャンセル 1:処理実行

        If SelectionState.Entered = False Then
            MoveFiles = True
            GoTo EndSection
        Else
            nSelGrp = SelectionState.Selected
        End If

        ' Capacity is only checked for another group, because a move within the same group does
        ' not change its row count.
        Select Case nSelGrp
            Case o1App.nGrpNow
                qStt = "同一グループ"
                qStt2 = ""
            Case Else
                qStt = "「" & Groups(nSelGrp).GroupName & "」" & "グループ"
                qStt2 = qStt & "に"
                ' bCan comes back False when adding nRowS_Aas rows would exceed o1Max.nAasRowS for
                ' the target group.
                bRet = bZzc_AasRowPls(nSelGrp, nRowS_Aas, bCan)

                If bRet = False Then
                    GoTo EndSection
                ElseIf bCan = False Then
                    q0Msg = qStt2 & "顧客ファイルを移動すると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルを移動できません。"
                    q0Ttl = "■ 最大１グループ保存数オーバー ■"
                    DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                    MoveFiles = True
                    GoTo EndSection
                End If
        End Select

        ' When the two groups belong to different classes, the confirmation names both classes
        ' through AppData.q1ClaA; any n_MsgBox result other than 1 counts as a cancel.
        If Groups(o1App.nGrpNow).ClassNumber <> Groups(nSelGrp).ClassNumber Then
            q0Msg = "顧客ファイルを選択分（" & Format(nRowS_Aas, "###,###,##0") & "行）、" & qStt & "に移動してよろしいですか？" & vbCrLf & vbCrLf & _
                    "◆注意： 現在と違うクラスへの移動となります◆" & vbCrLf & _
                    "　　　　　　" & "○現在のクラス： " & AppData.q1ClaA(Groups(o1App.nGrpNow).ClassNumber) & vbCrLf & _
                    "　　　　　　" & "●コピー先クラス： " & AppData.q1ClaA(Groups(nSelGrp).ClassNumber)
            q0Ttl = "■ 顧客ファイル移動 ■"
            nRet = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If nRet <> 1 Then
                MoveFiles = True
                GoTo EndSection
            End If
        Else
            q0Msg = "顧客ファイルを選択分（" & Format(nRowS_Aas, "###,###,##0") & "行）、" & qStt & "に移動します。" & vbCrLf & vbCrLf & "顧客ファイルを移動してよろしいですか？"
            q0Ttl = "■ 顧客ファイル移動 ■"
            nRet = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If nRet <> 1 Then
                MoveFiles = True
                GoTo EndSection
            End If
        End If

PostSection:
        Call aZzc_Msg(True, "しばらくお待ちください…")

        XtaAas1 = ListWindow.GridSheet

        ' LinkIntArray holds 1-based grid rows while CellPosition is 0-based, so cut row 5 reads
        ' cell (85, 4); the text from column 85 goes into qRow beside the row number.
        For lRow = 1 To nRowS_Aas
            nRow(lRow) = LinkIntArray(lRow)
            XtaAas1.CellPosition = New Position(85, nRow(lRow) - 1)
            qRow(lRow) = XtaAas1.CellText
        Next lRow

        XtaAas1 = Nothing

        ' Both arrays go to RunFileOperation together with the source and target groups and the
        ' row count; the list is refreshed by aZzc_SchExe only when the operation succeeds.
        bRet = RunFileOperation("mve", o1App.nGrpNow, nSelGrp, nRowS_Aas, nRow, qRow)

        If bRet = False Then
            GoTo EndSection
        End If

        Call aZzc_SchExe()

        MoveFiles = True
' Early exits also land here, so the wait message is hidden even on paths that never showed it.
EndSection:
        Call aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' Returns False only when the existence check or the decode of dko1.lic fails, including when
    ''' the file is missing, and in those cases bRetUse is left as the caller passed it; otherwise
    ''' bRetUse reports whether the licence is usable.
    ''' </summary>
    Public Function CheckDkoLicense(ByRef bRetUse As Boolean) As Boolean
        'RtnG：True=正常処理, False=エラー     True False A2(E2)
        Dim bRet, bCan As Boolean
        Dim bUse As Boolean
        Dim qLicFil As String
        Dim nUse As Integer
        Dim qStt, qKndLic As String
        Dim ex As Exception

        CheckDkoLicense = False

        bUse = True
        nUse = 0
        qStt = ""
        qKndLic = ""

        qLicFil = q_AppPth(True) & "dko1.lic"
        bRet = b_Dir1(qLicFil, bCan, 0, "")

        If bRet = False Then
            GoTo EndSection
        ElseIf bCan = False Then
            GoTo EndSection
        End If

        ' TryLoadEncoded fills qKndLic with an edition letter and nUse with a date value; nUse is
        ' compared with n_Dte("now") below, so both use the same date encoding.
        bRet = TryLoadEncoded(qLicFil, qKndLic, nUse, 0, "")

        If bRet = False Then
            GoTo EndSection
        End If

        ' The letter is matched in either case and mapped to an edition code; any other letter
        ' marks the licence unusable, but the date check still runs.
        Select Case qKndLic
            Case "P", "p"
                qKndLic = "pro"
            Case "H", "h"
                qKndLic = "hyp"
            Case "A", "a"
                qKndLic = "ace"
            Case "L", "l"
                qKndLic = "lit"
            Case Else
                bUse = False
        End Select

        ' The licence is accepted while nUse is on or after today; nKndApp 3 marks this licence
        ' type, and the user count is fixed at 1.
        Select Case nUse
            Case Is >= n_Dte("now")
                o1App.nKndApp = 3
                o1App.Edition = qKndLic
                o1App.UserCount = 1
                o1App.nDkoUse = nUse
            Case Else
                bUse = False
        End Select

        If bUse = False Then
            ' FormatDate may throw on a malformed nUse, so the "until" text is dropped instead of
            ' failing the whole check.
            Try
                qStt = "（" & FormatDate(nUse, False, 11) & "まで）"
            Catch ex
                qStt = ""
            End Try
            q0Msg = "どこでも『顧客番』の使用期限外" & qStt & "か、不正ファイルです。" & vbCrLf & vbCrLf & _
                    "『顧客番』の「初期メニュ」で、［どこでも『顧客番』］処理を実行してください。"
            q0Ttl = "■ 使用不可 ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

            bRetUse = False
        End If

        ' Once the file has been read, the function returns True even when the licence turns out
        ' to be unusable; the message has already been shown by then.
        bRetUse = bUse
        CheckDkoLicense = True
EndSection:
    End Function
    ''' <summary>
    ''' The key is compared with four 36-character slices, each starting at character 21 of a fixed
    ''' string, and the first match selects the edition; with no match, the function returns False
    ''' and leaves o1App untouched.
    ''' </summary>
    Public Function ActivateLicenseKey(ByVal qLicKey As String) As Boolean
        'Arg：qLicKey=認証キー
        'RtnC：True=認証キー一致している, False=一致していない     True(90E5看板)
        'RtnG：True=正常処理, False=エラー                         True False True(90E5)
        Dim Lic1, Lic2, Lic3, Lic4 As String
        Dim qKnd As String

        ActivateLicenseKey = False

        qKnd = ""

        Lic1 = Mid("cjpxo5wjcp7qiuhopj2kpsy0crnp6iaijv4gw3mnk9ptp1kcqtuqm8nks5qz2lbwc6jipmhm8ljpoe2qk3dpcjmy7ijrwqj6qmfu", 21, 36)
        Lic2 = Mid("uqm8nks5qz2lbwc6jipmhm8ljpoe2qk3dpcjmy7ijrwqj6qmfumkn1x9qlaid5wqlywa6caxbpdi3quvneq4dye7nefo6rctwngz", 21, 36)
        Lic3 = Mid("mkn1x9qlaid5wqlywa6caxbpdi3quvneq4dye7nefo6rctwngzn5mcr8hbcl6reehke8wklmupc8h0hs2aqakj5ocuk0f5qhj2xi", 21, 36)
        Lic4 = Mid("n5mcr8hbcl6reehke8wklmupc8h0hs2aqakj5ocuk0f5qhj2xiqce6wcx5ju0rgp2jfjpq5jfqw6jcidl7qxjptznqpe6zmbs8dx", 21, 36)

        Select Case qLicKey
            Case Lic1
                qKnd = "pro"
            Case Lic2
                qKnd = "hyp"
            Case Lic3
                qKnd = "ace"
            Case Lic4
                qKnd = "lit"
            Case Else
                GoTo EndSection
        End Select

        ' nKndApp 1 marks a key-activated licence, always for one user.
        o1App.nKndApp = 1
        o1App.Edition = qKnd
        o1App.UserCount = 1

        ActivateLicenseKey = True

EndSection:
    End Function
    ''' <summary>
    ''' Reads wsl5.lic as text and decodes it with a_Lic5Dec into a user count, a product name and
    ''' an edition; the settings are applied only when every check below passes, otherwise o1App is
    ''' unchanged and the result is False.
    ''' </summary>
    Public Function LoadPackageLicense() As Boolean
        'RtnC：True=パック認証製品, False=パック体験製品       True False
        'RtnG：True=正常処理, False=エラー                    True False
        Dim bRet, bCan As Boolean
        Dim nUser As Integer
        Dim qProductName, qKnd, qFil As String
        Dim qLicTxt As String

        LoadPackageLicense = False

        nUser = 0

        qProductName = ""
        qKnd = ""
        qLicTxt = ""

        qFil = q_AppPth(True) & "wsl5.lic"
        bRet = b_Dir1(qFil, bCan, 0, "")

        If bRet = False Then
            GoTo EndSection
        ElseIf bCan = False Then
            GoTo EndSection
        End If

        bRet = b_FilTxtI(qFil, 0, qLicTxt, 0, "")

        If bRet = False Then
            GoTo EndSection
        End If

        Call a_Lic5Dec(qLicTxt, nUser, qProductName, qKnd, "", "")

        ' The product name must be "kob5" and the user count must lie in 1..999, so a count of 0
        ' or 1000 is rejected and 5 is accepted.
        If qProductName <> "kob5" Then
            GoTo EndSection
        ElseIf nUser < 1 OrElse nUser > 999 Then
            GoTo EndSection
        End If

        ' The empty Case lets the four known edition codes fall through to the assignments; any
        ' other code ends the routine.
        Select Case qKnd
            Case "pro", "hyp", "ace", "lit"
            Case Else
                GoTo EndSection
        End Select

        ' nKndApp 2 marks a package licence, and here the user count comes from the file instead
        ' of being fixed at 1.
        o1App.nKndApp = 2
        o1App.Edition = qKnd
        o1App.UserCount = nUser
        LoadPackageLicense = True
EndSection:
    End Function
    ''' <summary>
    ''' The group password is checked before any data loads; a refused password returns False with
    ''' its own message, and bMsg stops the generic file-error message from following it.
    ''' </summary>
    Public Function LoadDataFile() As Boolean
        '機能：アプリファイル読込後の処理
        '引数：なし
        'RtnG：True=正常処理, False=エラー    True True True True False A3(C4翔)
        Dim bRet, bMsg As Boolean
        Dim qFnc, qFld, qStt, qSme As String
        Dim XtaAas1 As Sheet

        LoadDataFile = False

        bMsg = True

        Call aZzc_Msg(True, "しばらくお待ちください…")

        ' The label is set before the password prompt, so the user can see which group is being
        ' opened.
        MainWindow.GroupLabel.Text = Groups(o1App.nGrpNow).GroupName

        bRet = CheckGroupPassword("chk")  'rtn:bRet=False(ファイルエラーか、パスワードエラー続き)
        'アカウントパスワードの確認してグリッドを表示

        If bRet = False Then
            q0Msg = "パスワード入力されませんでした。" & vbCrLf & vbCrLf & _
                    "安全のために、一度『顧客番 5.0』を強制終了します。"
            q0Ttl = "■ パスワード未入力 ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            bMsg = False
            GoTo EndSection
        End If

        With ListWindow
            ' The grid stays hidden while "aas" data loads and is shown again only when LoadData
            ' succeeds.
            .GridSheet.Visible = False

            qFnc = "aas"
            qFld = ""
            qStt = ""
            qSme = ""

            bRet = LoadData(qFnc, qFld, qStt, qSme)
            If bRet = False Then
                GoTo EndSection
            End If

            .GridSheet.Visible = True

            ' An empty group gets one new file from CreateFirstFile, so the cursor move below
            ' always has at least one row.
            If .GridSheet.MaxRows = 0 Then
                bRet = CreateFirstFile()
                If bRet = False Then
                    GoTo EndSection
                End If
            End If

            ' The sheet goes to MoveActive through a local variable and is then assigned back; it
            ' is passed 3 and the last row number.
            XtaAas1 = .GridSheet
            Call MoveActive(XtaAas1, 3, .GridSheet.MaxRows)
            .GridSheet = XtaAas1

        End With

        Call aZzc_ClpDiv()
        Call FormatHeaders("all")
        Call aZzc_NavDsp()

        LoadDataFile = True
EndSection:
        Call aZzc_Msg(False, "しばらくお待ちください…")

        ' LoadDataFile is still False on every jump to EndSection, so this test after the label
        ' separates failures from the success path.
        If LoadDataFile = False Then
            If bMsg = True Then
                q0Msg = "ファイルエラーのため処理できません。" & vbCrLf & vbCrLf & _
                        "ファイルの安全のために、一度『顧客番 5.0』を強制終了します。" & vbCrLf & vbCrLf & _
                        "少し時間をおいてから、『顧客番 5.0』を再起動してください。"
                q0Ttl = "■ ファイルエラー ■"
                DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            End If
        End If
    End Function
    ''' <summary>
    ''' Loads "aax" data and redisplays the customer file list; on failure, when the current
    ''' category is not "aas", it switches back to "aas" before showing the error.
    ''' </summary>
    Public Function LoadAaxFile() As Boolean
        '機能：アプリファイル読込後の処理
        '引数：なし
        'RtnG：True=正常処理, False=エラー    True False A3(C5餐)
        Dim bRet As Boolean
        Dim qFnc, qFld, qStt, qSme As String

        LoadAaxFile = False

        Call aZzc_Msg(True, "しばらくお待ちください…")

        qFnc = "aax"
        qFld = ""
        qStt = ""
        qSme = ""

        bRet = LoadData(qFnc, qFld, qStt, qSme)

        If bRet = False Then
            GoTo EndSection
        End If

        Call aZzc_SchAab()  '顧客ファイル再表示

        LoadAaxFile = True
EndSection:
        Call aZzc_Msg(False, "しばらくお待ちください…")

        If LoadAaxFile = False Then
            If AppData.q1AaaKnd <> "aas" Then
                Call MainWindow.ResolveCategory("aas")

                q0Msg = "ファイルエラーのため処理できません。" & vbCrLf & vbCrLf & _
                        "安全のために「一覧選択」画面に移ります。" & vbCrLf & vbCrLf & _
                        "その後「最新の情報に更新」機能を実行するか、" & vbCrLf & _
                        "『顧客番 5.0』を一度終了してから再起動してください。"
                q0Ttl = "■ ファイルエラー ■"
                DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            End If
        End If
    End Function
    ''' <summary>
    ''' Tells the user that the current group is empty, then returns whatever bZzf_FilNew returns.
    ''' </summary>
    Public Function CreateFirstFile() As Boolean
        '機能：顧客ファイルデータがない場合の処理
        '引数：なし
        'RtnG：True=正常処理, False=エラー    True True False A4(B9餐)
        Dim bRet As Boolean

        CreateFirstFile = False

        q0Msg = "現在のグループ「" & Groups(o1App.nGrpNow).GroupName & "」に顧客ファイルが登録されていませんので、" & _
                                "顧客ファイルを一つ新規作成します。"
        q0Ttl = "■ 顧客ファイル新規作成 ■"
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        bRet = bZzc_FilNew()

        CreateFirstFile = bRet
    End Function
    ''' <summary>
    ''' LoadData "pwd" fills PasswordState.SavedPassword; for any kind except "sve", an empty saved
    ''' password means none is set, and the function returns True without a prompt. The result is
    ''' True only when the "pwd1" dialog sets SameAsSaved.
    ''' </summary>
    Public Function CheckPassword(ByVal qKnd As String) As Boolean
        '機能：アカウントパスワード処理 POW0
        '引数：qKnd= 処理区分
        '          chk=アカウントパスワード認証, sti=システム管理者パスワード設定（属性：NomSme-確認）,
        '          sve=アカウントパスワード登録（属性：NomSme-確認または変更）
        'RtnG：True=正常処理, False=エラー    True True False A5(B5翔)
        Dim bRet As Boolean
        Dim qFnc, qFld, qStt, qSme As String

        CheckPassword = False

        PasswordState.Kind = qKnd
        PasswordState.SavedPassword = ""
        PasswordState.SameAsSaved = False

        qFnc = "pwd"
        qFld = ""
        qStt = ""
        qSme = ""
        bRet = LoadData(qFnc, qFld, qStt, qSme)

        If bRet = False Then
            ' The error text depends on the kind: "sve" only reports the failure, while the other
            ' kinds tell the user the application will close.
            Select Case qKnd
                Case "sve"
                    q0Msg = "ファイルエラーのため、パスワード処理できませんでした。"
                    q0Ttl = "■ ファイルエラー ■"
                    DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
                Case Else
                    q0Msg = "ファイルエラーのため処理できませんので、一度『顧客番 5.0』を強制終了します。" & vbCrLf & vbCrLf & _
                            "考えられる対策を施してから、『顧客番 5.0』を再起動してください。"
                    q0Ttl = "■ ファイルエラー ■"
                    DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            End Select
            GoTo EndSection
        Else
            Select Case qKnd
                Case "sve"
                Case Else
                    If PasswordState.SavedPassword = "" Then
                        CheckPassword = True
                        GoTo EndSection
                    End If
            End Select
        End If

        Call RunCommand("pwd1", "")

        If PasswordState.SameAsSaved = False Then
            GoTo EndSection
        End If

        CheckPassword = True
EndSection:

    End Function
    ''' <summary>
    ''' In "sve" mode, "pwg1" must confirm the current password before "pwg2" sets the new one.
    ''' Other modes load "pwg" data and look up the current group's password in LinkStringArray by
    ''' group number, skipping the prompt when it is empty.
    ''' </summary>
    Public Function CheckGroupPassword(ByVal qKnd As String) As Boolean
        '機能：グループパスワード処理 POW2P44 POW2
        '引数：ｇKnd=処理区分
        '          chk=アカウントパスワード認証,
        '          sve=グループパスワード設定/変更（属性：Mng-設定）
        'RtnG：True=正常処理, False=エラー    True True False A5(B5翔)
        Dim bRet As Boolean
        Dim qFnc, qFld, qStt, qSme As String

        CheckGroupPassword = False

        ' The shared state is reset on every call, so a SameAsSaved value left from an earlier
        ' check cannot pass this one.
        GroupPasswordTemp.Managed = False
        GroupPasswordTemp.Group = o1App.nGrpNow
        GroupPasswordTemp.SavedPassword = ""
        GroupPasswordTemp.SameAsSaved = False

        Select Case qKnd
            Case "sve"
                GroupPasswordTemp.Managed = True

                Call RunCommand("pwg1", "")

                If GroupPasswordTemp.SameAsSaved = False Then
                    GoTo EndSection
                End If

                Call RunCommand("pwg2", "")

                Exit Select
            Case Else
                qFnc = "pwg"
                qFld = ""
                qStt = ""
                qSme = ""
                bRet = LoadData(qFnc, qFld, qStt, qSme)

                If bRet = False Then
                    q0Msg = "ファイルエラーのため処理できませんので、一度『顧客番 5.0』を強制終了します。" & vbCrLf & vbCrLf & _
                            "考えられる対策を施してから、『顧客番 5.0』を再起動してください。"
                    q0Ttl = "■ ファイルエラー ■"
                    DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
                    GoTo EndSection
                End If

                GroupPasswordTemp.SavedPassword = LinkStringArray(GroupPasswordTemp.Group)

                If GroupPasswordTemp.SavedPassword = "" Then
                    CheckGroupPassword = True
                    GoTo EndSection
                Else
                    Call RunCommand("pwg1", "")

                    If GroupPasswordTemp.SameAsSaved = False Then
                        GoTo EndSection
                    End If

                    Exit Select
                End If
        End Select

        CheckGroupPassword = True
EndSection:

    End Function
    ''' <summary>
    ''' Copies up to nCpyS rows whose column 1 in AppData.q1AasA equals Screens(2).Result. With one
    ''' group it checks capacity and asks for confirmation; with several groups it first asks for a
    ''' target group, then checks capacity and asks.
    ''' </summary>
    Public Function CopyConditionalRows(ByVal nCpyS As Integer) As Boolean
        '機能：フィールド値を条件とするコピー
        '引数：nCpyS=対象件数
        'RtnG：True=正常処理, False=エラー     True True False A4(C8翔)
        Dim bRet, bCan As Boolean
        Dim nRet As Integer
        Dim nRowS_Cpy As Integer
        Dim nSelGrp As Integer
        Dim nRow() As Integer
        Dim qRow() As String
        Dim qRslCpy As String
        Dim qStt, qStt2 As String
        Dim lRow As Integer

        CopyConditionalRows = False

        nRowS_Cpy = 0
        qStt = ""
        qStt2 = ""

        qRslCpy = Screens(2).Result

        ReDim nRow(nCpyS + 1)
        ReDim qRow(nCpyS + 1)

        If o1Max.MaxGroups = 1 Then
            bRet = bZzc_AasRowPls(o1App.nGrpNow, nCpyS, bCan)

            If bRet = False Then
                GoTo EndSection
            ElseIf bCan = False Then
                q0Msg = "条件抽出分（" & Format(nCpyS, "###,###,##0") & "行）コピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopyConditionalRows = True
                GoTo EndSection
            End If

            q0Msg = "条件抽出分（" & Format(nCpyS, "###,###,##0") & "行）コピーします。" & vbCrLf & vbCrLf & _
                    "顧客ファイルをコピーしてよろしいですか？"
            q0Ttl = "■ 条件抽出顧客ファイルコピー ■"
            nRet = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If nRet <> 1 Then
                CopyConditionalRows = True
                GoTo EndSection
            End If
            nSelGrp = o1App.nGrpNow
        Else
            Call ResetSelectionState()

            SelectionState.Kind = "grp"
            SelectionState.Selected = o1App.nGrpNow

            Call RunCommand("sel1", "")

            If SelectionState.Entered = False Then
                CopyConditionalRows = True
                GoTo EndSection
            Else
                nSelGrp = SelectionState.Selected
            End If

            ' Unlike a move, a copy into the same group still adds rows, so capacity is checked
            ' whatever group is chosen.
            bRet = bZzc_AasRowPls(nSelGrp, nCpyS, bCan)

            If bRet = False Then
                GoTo EndSection
            End If

            Select Case nSelGrp
                Case o1App.nGrpNow
                    qStt = "同一グループ"
                    qStt2 = ""
                Case Else
                    qStt = "「" & Groups(nSelGrp).GroupName & "」" & "グループ"
                    qStt2 = qStt & "に"
            End Select

            If bCan = False Then
                q0Msg = qStt2 & "顧客ファイルを条件抽出分（" & Format(nCpyS, "###,###,##0") & "行）コピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopyConditionalRows = True
                GoTo EndSection
            End If

            q0Msg = "顧客ファイルを条件抽出分（" & Format(nCpyS, "###,###,##0") & "行）、" & qStt & "にコピーします。" & vbCrLf & vbCrLf & _
                    "顧客ファイルをコピーしてよろしいですか？"
            q0Ttl = "■ 条件抽出顧客ファイルコピー ■"
            nRet = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If nRet <> 1 Then
                CopyConditionalRows = True
                GoTo EndSection
            End If
        End If

        Call aZzc_Msg(True, "しばらくお待ちください…")

        ' The scan stops once more than nCpyS matches are found: with nCpyS 2 and matches on rows
        ' 4, 9 and 12, slots 1 and 2 get rows 4 and 9, and the third match exits. Column 86 of
        ' q1AasA supplies each row's text.
        For lRow = 1 To ListWindow.GridSheet.MaxRows
            If AppData.q1AasA(1, lRow) = qRslCpy Then
                nRowS_Cpy = nRowS_Cpy + 1
                If nRowS_Cpy > nCpyS Then
                    Exit For
                Else
                    nRow(nRowS_Cpy) = lRow
                    qRow(nRowS_Cpy) = AppData.q1AasA(86, lRow)
                End If
            End If
        Next lRow

        bRet = RunFileOperation("cpy", o1App.nGrpNow, nSelGrp, nCpyS, nRow, qRow)

        If bRet = False Then
            GoTo EndSection
        Else
            ' Only a copy into the current group changes the visible grid, so only then are the
            ' colours reapplied, with Redraw off while they change.
            If nSelGrp = o1App.nGrpNow Then
                With ListWindow.GridSheet
                    .Redraw = False
                    Call ApplyScreenColors(0)
                    .Redraw = True
                End With
            End If
            q0Msg = "条件抽出の顧客ファイルをコピーしました。"
            q0Ttl = "■ 条件抽出顧客ファイルコピー ■"
            DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 10, True)
        End If

        CopyConditionalRows = True
EndSection:
        Call aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' With no active search (SearchState.Sql is empty) it returns True without asking; a declined
    ''' confirmation returns False.
    ''' </summary>
    Public Function ReleaseSearch(ByVal qDsp As String) As Boolean
        '機能：条件検索が掛かっていれば解除する
        '引数：qDsp=条件検索が掛かっていれば表示するメッセージ名称
        '          ""=表示なし それ以外=表示する条件検索クリアを行うメッセージ
        'RtnG：True=処理実行またはキャンセル, False=ファイルエラー     True False True(90E5看板)
        Dim nRet As Integer
        Dim qStt As String

        ReleaseSearch = False

        qStt = ""

        If SearchState.Sql = "" Then
            ReleaseSearch = True
            GoTo EndSection
        End If

        If qDsp <> "" Then
            qStt = qDsp & "には、条件検索を解除する必要があります。" & vbCrLf & vbCrLf
        End If

        q0Msg = qStt & "条件検索を解除してよろしいですか？"
        q0Ttl = "■ 条件検索解除 ■"
        nRet = n_MsgBox(2, q0Msg, q0Ttl, 30, True)

        If nRet <> 1 Then
            GoTo EndSection
        End If

        ' The search state is cleared before aZzc_SchRls runs.
        Call ResetSearchState(True)
        Call aZzc_SchRls()

        ReleaseSearch = True
EndSection:
    End Function
    ''' <summary>
    ''' The save is skipped when bZzf_Not returns False. After SaveData "aax", when FollowMode is 1,
    ''' RunDataOperation "sc1" reports nRet2, which decides whether the active row's column 1 gets
    ''' Screens(2).Result or Screens(3).Result. The colours and the list are then refreshed, and
    ''' b1Chg is cleared only after a successful save.
    ''' </summary>
    Public Function SaveAaxFile() As Boolean
        '機能：顧客ファイル一覧を置き換えた後の処理（終了後の状態セット 新規作成後のカーソル位置移動）
        'RtnG：True=置換後の処理実行, False=処理なし（ファイルエラー）　　True True True A5(B3翔)
        Dim bRet As Boolean
        Dim Cur As Position
        Dim nRow, nRet2 As Integer

        SaveAaxFile = False

        nRow = 0
        nRet2 = 0

        Call aZzc_Msg(True, "しばらくお待ちください…")

        bRet = bZzf_Not()

        If bRet = False Then
            GoTo EndSection
        End If

        bRet = SaveData("aax", "", "")  'rtn:bRet= True=処理実行, False=処理実行せず

        If bRet = False Then
            GoTo EndSection
        ElseIf SearchState.FollowMode = 1 Then
            bRet = RunDataOperation("sc1", 0, nRet2)

            If bRet = False Then
                GoTo EndSection
            End If

            Cur = ListWindow.GridSheet.ActivePosition  'カレントセル位置
            ' ActivePosition rows are 0-based and q1AasA rows are 1-based, so grid row 0 maps to
            ' array row 1.
            nRow = Cur.Row + 1

            If nRet2 = 1 Then
                AppData.q1AasA(1, nRow) = Screens(2).Result
            Else
                AppData.q1AasA(1, nRow) = Screens(3).Result
            End If

            Call ApplyScreenColors(0)

            Call aZzc_SchAab()
        End If

        AppData.b1Chg = False

        SaveAaxFile = True
EndSection:
        Call aZzc_Msg(False, "しばらくお待ちください…")
    End Function
    ''' <summary>
    ''' Adds up the byte sizes of the kob5x*.mdb files, the kob5x*.msx files and every file under
    ''' img in the NotifyDatabase folder; if any of the three listings fails, it returns -1 instead
    ''' of a partial total.
    ''' </summary>
    Public Function mZzc_DatCapacity() As Long
        Dim bRet As Boolean
        Dim LngRet As Long
        Dim qMdb, qMsx, qImg As String
        Dim nMdb, nMsx, nImg As Integer
        Dim qMdbA(), qMsxA(), qImgA() As String
        Dim lRow, nErr As Integer
        Dim qErr As String

        qMdb = ""
        qMsx = ""
        qImg = ""
        qErr = ""
        nErr = 0
        ReDim qMdbA(0)
        ReDim qMsxA(0)
        ReDim qImgA(0)
        LngRet = 0

        qMdb = q_AddYen(o1App.NotifyDatabase) & "kob5x*.mdb"
        ' b_Dir3 returns a match count and a path array read from index 1, which is why each loop
        ' below runs from 1 to the count.
        bRet = b_Dir3(qMdb, nMdb, qMdbA, nErr, qErr)

        If bRet = False Then
            mZzc_DatCapacity = -1

            GoTo EndSection
        End If

        For lRow = 1 To nMdb
            Dim fInfo As FileInfo = New FileInfo(qMdbA(lRow))
            LngRet = LngRet + fInfo.Length
        Next lRow

        qMsx = q_AddYen(o1App.NotifyDatabase) & "kob5x*.msx"
        bRet = b_Dir3(qMsx, nMsx, qMsxA, nErr, qErr)

        If bRet = False Then
            mZzc_DatCapacity = -1

            GoTo EndSection
        End If

        For lRow = 1 To nMsx
            Dim fInfo As FileInfo = New FileInfo(qMsxA(lRow))
            LngRet = LngRet + fInfo.Length
        Next lRow

        qImg = q_AddYen(o1App.NotifyDatabase) & "img\*.*"
        bRet = b_Dir3(qImg, nImg, qImgA, nErr, qErr)

        If bRet = False Then
            mZzc_DatCapacity = -1

            GoTo EndSection
        End If

        For lRow = 1 To nImg
            Dim fInfo As FileInfo = New FileInfo(qImgA(lRow))
            LngRet = LngRet + fInfo.Length
        Next lRow

        mZzc_DatCapacity = LngRet

EndSection:

    End Function
    ''' <summary>
    ''' Counts the rows of HistoryWindow.Grid whose column-0 value reads "1", scanning 0-based rows
    ''' 0 through LastDataPosition.Row.
    ''' </summary>
    Public Function CountCheckedRows() As Integer
        Dim nChkS, lRow As Integer
        Dim ex As Exception

        nChkS = 0

        With HistoryWindow
            Call aXta_DoEvents(.Grid)
        End With

        With HistoryWindow.Grid
            For lRow = 1 To .LastDataPosition.Row + 1
                ' An empty cell has a CellValue of Nothing, so ToString throws; the empty Catch
                ' skips that row without counting it.
                Try
                    .CellPosition = New Position(0, lRow - 1)

                    Select Case .CellValue.ToString
                        Case "1"
                            nChkS = nChkS + 1
                    End Select

                Catch ex

                End Try
            Next lRow
        End With

        CountCheckedRows = nChkS
    End Function
End Module
