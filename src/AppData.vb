Option Strict Off
Option Explicit On

''' <summary>
''' 大域変数と起動処理。Sub Main がプログラムの入口（Deposits.vbproj の StartupObject）で、
''' 二重起動・ライセンス・各初期値・ファイルの準備をしてから、メインウインドウ（"aaa1"）を開く。
''' </summary>
Module AppData

#Region "定数"
    ''' <summary>
    ''' Main uses this as the single-instance key twice: with "stt" at startup and with "end" at
    ''' EndRtn. aZza_IniCst also uses it as the base name of the ".cst" file in the program folder.
    ''' </summary>
    Private Const z1AppId As String = "kob5"                    'アプリＩＤ（二重起動用）
    Private Const z1AppNme As String = "『顧客番 5.0』"         'アプリ名
    Private Const z1AppVer As String = "5.0.5.01.a"             'バージョン
    ''' <summary>
    ''' aZza_RegSet creates this key under HKEY_CURRENT_USER when it is missing. aZza_RegGet returns
    ''' without changing anything when the key is absent.
    ''' </summary>
    Private Const z1RegKey As String = "Software\kob5"          'レジストリ（HKEY_CURRENT_USER）
    Private Const z1SysPwd As String = "<SYSTEM_PASSWORD>"      'システムパスワード
#End Region

#Region "大域変数"
    '----------------------------------------------------------------
    '   ファイル
    '----------------------------------------------------------------
    Public q1FilA() As String                       'ＭＤＢファイル（0：kob5x000.mdb、1～：kob5xNNN.mdb）
    Public q1FilLcl As String = ""                  'ローカル設定ファイル
    Public q1FilCol As String = ""                  '列幅ファイル
    Public q1FilMal As String = ""                  '独自メーラ本文ファイル
    Public q1FolImg As String = ""                  '画像フォルダ（末尾の￥あり）

    '----------------------------------------------------------------
    '   一覧・リスト
    '----------------------------------------------------------------
    Public q1AasA(,) As String                      '一覧（項目 1～87, 行）
    ''' <summary>
    ''' aZza_IniAry sizes this (87, 1), the same shape as q1AasA, so item indexes 1 to 87 line up
    ''' between the full list and the filtered list.
    ''' </summary>
    Public q1ScfA(,) As String                      '条件抽出一覧（項目 1～87, 行）
    Public n1ScfS As Integer = 0                    '条件抽出行数
    ''' <summary>
    ''' aZza_IniAry sizes this (73, 1), fourteen items fewer than the two list arrays.
    ''' </summary>
    Public q1ImpA(,) As String                      'インポート明細（項目 1～73, 行）
    ''' <summary>
    ''' aZza_IniAry ReDims this to MaxClasses + 1 and clears every index to an empty string, so with
    ''' MaxClasses 2 indexes 0 to 3 all exist.
    ''' </summary>
    Public q1ClaA() As String                       'クラス名（1～MaxClasses）

    '----------------------------------------------------------------
    '   状態
    '----------------------------------------------------------------
    Public q1Cst As String = ""                     '顧客様仕様名（標準版は空）
    ''' <summary>
    ''' Main compares this with "abt" after the main window closes and skips the automatic backup
    ''' when they match.
    ''' </summary>
    Public q1Flw As String = ""                     '処理フロー（"abt"：異常終了）
    Public q1AaaKnd As String = ""                  '現在の画面（aas／aab／aah）
    Public q1TtlBar As String = ""                  'メインウインドウのタイトル
    Public q1MlxBody As String = ""                 '独自メーラ本文
    Public q1WinOsx As String = "Windows 11／10"    '稼働対象ＯＳ
    ''' <summary>
    ''' Aab1Form passes this flag to its cell-notify and key-press helpers.
    ''' </summary>
    Public b1Chg As Boolean = False                 '変更有フラグ
    Public b1PrnPrt As Boolean = False              '印刷時プリンタ指定
    Public n1BakAuto As Integer = 0                 '自動バックアップ（0：未保存、1：保存正常、-1：保存異常）
    Public n1KtaNum As Integer = 10                 '数字欄の整数桁数
    ''' <summary>
    ''' This must be kept in step with n1KtaNum by hand. Ten nines, 10^10 − 1, is the largest
    ''' integer with 10 digits, and nothing here derives one value from the other, so a change to
    ''' the digit count needs this value changed too.
    ''' </summary>
    Public j1KtaNum As Decimal = 9999999999D        '数字欄の最大値（整数桁数 10 の最大）
    Public s1DpiX As Single = 96.0!                 '画面ＤＰＩ（横）
    Public n1Y17T As Integer = 0                    '試験用帳票（縦）上位置（mm）
    Public n1Y17L As Integer = 0                    '試験用帳票（縦）左位置（mm）
    Public n1T17T As Integer = 0                    '試験用帳票（横）上位置（mm）
    Public n1T17L As Integer = 0                    '試験用帳票（横）左位置（mm）

    '----------------------------------------------------------------
    '   色
    '----------------------------------------------------------------
    ' エルシート初期スタイル（1：グラデーション開始色、2：終了色、3：グレー部背景色）
    Public o1XtaClrA() As Color = {Color.Empty, Color.WhiteSmoke, Color.DarkGray, Color.Gainsboro}
    ''' <summary>
    ''' Aab1Form passes this pair to aXta_RowClr for its alternating row colours.
    ''' </summary>
    Public o1ClrEdt1 As Color = Color.White         '編集シート行色（奇数行）
    Public o1ClrEdt2 As Color = Color.Honeydew      '編集シート行色（偶数行）
    Public o1ClrSel1 As Color = Color.White         '選択シート行色（奇数行）
    Public o1ClrSel2 As Color = Color.AliceBlue     '選択シート行色（偶数行）
    Public o1ClrBak1 As Color = Color.LightCyan     'ウインドウ背景色（設定 2）
    Public o1ClrBak2 As Color = Color.MistyRose     'ウインドウ背景色（設定 3）
    Public o1ClrBak3 As Color = Color.Honeydew      'ウインドウ背景色（設定 4）
    Public o1ClrBak4 As Color = Color.LightYellow   'ウインドウ背景色（設定 5）
    Public o1ClrBak5 As Color = Color.Lavender      'ウインドウ背景色（設定 6）
#End Region

#Region "Main/起動処理"
    '*********************************************************************************
    '　処理概要：起動処理
    '　関 数 名：Public Sub Main()
    '　機能説明：二重起動の確認、ライセンス、アプリ情報、最大数・機能、配列、ファイルを準備して、
    '　　　　　　メインウインドウを開く。閉じた後、自動バックアップとローカル設定の保存をする。
    '*********************************************************************************
    Public Sub Main()

        ' These two calls must come before anything creates a window or control, and
        ' PrepareDatabases below already builds a label. SetCompatibleTextRenderingDefault throws
        ' once the first window exists.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        '＜アプリ名・バージョン＞
        With SheetHelpers.o1App
            .qAppNme = z1AppNme
            .Version = z1AppVer
        End With

        '＜二重起動の確認＞
        If AppUtilities.b_AppOne("stt", z1AppId, z1AppNme) = False Then Exit Sub

        '＜アプリ情報（前回保存分）＞（どこでも『顧客番』の期限は、ライセンスファイルがあればそちら）
        Call aZza_IniApp()

        '＜ライセンス＞（使用不可ならば終了）
        If bZza_IniLic() = False Then GoTo EndRtn

        '＜顧客様仕様＞
        Call aZza_IniCst()

        '＜最大数・機能＞
        Call aZza_IniMax()

        '＜グループ・見出し・クラス・画面の配列＞
        Call aZza_IniAry()

        '＜クラス・グループ・見出し・列幅・印刷書式の初期値＞（共通ファイルを新規作成するときは、
        '　この値で作成する）
        Call aZza_IniDat()

        '＜ファイル＞（パスは PrepareDatabases の先頭の aZzc_SetMdb で設定。共通ファイルが
        '　あれば ini／hed／prs を読み込み、なければ作成して初期値を保存する）
        If DataLoader.PrepareDatabases(New GrapeCity.Win.Buttons.GcLabel) = False Then GoTo EndRtn

        ' 画像フォルダ
        Try
            ' This runs only after PrepareDatabases has returned True. Any exception from the
            ' check or the creation is caught and ignored, so startup carries on without the
            ' folder.
            If My.Computer.FileSystem.DirectoryExists(q1FolImg) = False Then
                My.Computer.FileSystem.CreateDirectory(q1FolImg)
            End If
        Catch ex As Exception
        End Try

        '＜稼動パスワード＞（保存されていれば入力してもらい、一致しなければ終了）
        '（確認済みでマイナンバー管理が開く）
        If SheetHelpers.CheckPassword("chk") = False Then GoTo EndRtn
        ' This flag is set only after CheckPassword("chk") has passed. A failed check goes to
        ' EndRtn first.
        SheetHelpers.PasswordState.SameAsSaved = True
        ' マイナンバー管理（確認画面の「マイナンバー管理で確認」で 2／3 に決まる。パスワードがなければ 2）
        If SheetHelpers.Features.MynumberKind = 1 Then SheetHelpers.Features.MynumberKind = 2

        '＜初期メニュ＞（起動コマンドラインの１件目が "/fst" のとき。閉じると起動を続ける）
        If AppUtilities.q_Cmd1().ToLower = "/fst" Then
            ' The first argument is lower-cased before the comparison, so "/FST" or "/Fst" also
            ' opens the menu.
            Call DialogLauncher.RunCommand("fst1", "")
        End If

        ' ローカル設定・列幅・独自メーラ本文（ローカル設定ファイルがないときも、そのまま保存
        ' できるように、クリップボード形式の値は空で始める）
        With DataLoader.LocalSettings
            .ClipboardImportCombo = ""
            .qClpExpChk1 = ""
            .qClpExpChk2 = ""
            ' 一覧選択から開く画面（1：基本入力、2：履歴入力。ResolveCategory が読む）
            .StartAaxComboIndex = 1
            ' データ入出力の区切り・囲み（1：タブ、1：なし）
            .MarkFieldComboIndex = 1
            .MarkDataComboIndex = 1
            ' 基本入力・履歴入力・拡張入力の列幅（各画面と「情報」印刷が読む。画面の初期幅と同じ）
            .ClipboardAabWidth = DataLoader.o1ColA(1).AabClipboardWidth
            .ClipboardAahWidth = DataLoader.o1ColA(1).AahClipboardWidth
            .ClipboardXpdWidth = DataLoader.o1ColA(1).XpdClipboardWidth
            ' 選択・長さの値（初期値設定の各セルの選択肢。各処理が 0 のときに使う値と同じ）
            .JumpAasIndex = SheetHelpers.o1Max.MaxJumpAas           'ジャンプ移動の行数
            .JumpPreviousIndex = SheetHelpers.o1Max.MaxJumpPrevious 'ページジャンプ移動の行数
            .nCboImgSiz = 2                                         '画像の大きさ（中）
            .nCboImgMod = 4                                         '拡大画像表示方法（拡大縮小比率保持表示）
            .nCboBakAuto = 1                                        '自動バックアップの間隔（保存毎）
            .ConsoleBackupComboIndex = 1                            '初期メニュのバックアップ（しない）
            .ScheduleGroupComboIndex = 1                            '事前お知らせのグループ（現在のグループ）
            .AabMailComboIndex = 1                                  '基本入力起動メーラ種類（ＰＣ設定のメールソフト）
            .nCboMap = 2                                            '地図の表示（ブラウザ）
            .nBcfLenS = 13                                          'バーコード照合の桁数（ＪＡＮコード）
        End With
        ' Each load is checked in turn, and any False jumps to EndRtn. That skips the backup, the
        ' SaveData calls and the registry writes, leaving only the single-instance release.
        If DataLoader.LoadData("lcl") = False Then GoTo EndRtn
        If DataLoader.LoadData("col") = False Then GoTo EndRtn
        If DataLoader.LoadData("mal") = False Then GoTo EndRtn

        '＜製品番号＞（製品番号の登録は認証製品だけ。正しい製品番号が登録されるまで起動時に表示）
        Select Case SheetHelpers.o1App.nKndApp
            ' Only kinds 1 and 2 can show the product-number dialog, and only while ApnCode is
            ' empty. Kind 0, the default that bZza_IniLic sets, never reaches it.
            Case 1, 2
                If SheetHelpers.o1App.ApnCode = "" Then
                    Call DialogLauncher.RunCommand("apn1", "")
                End If
        End Select

        '＜メインウインドウ＞
        Call DialogLauncher.RunCommand("aaa1", "")

        '＜終了処理＞
        ' 自動バックアップ（異常終了時はしない）
        If q1Flw <> "abt" Then
            ' This is reached after RunCommand("aaa1") returns. A q1Flw of "abt" at that point
            ' skips this backup but not the settings and registry saves that follow.
            Call SheetHelpers.aZzc_BakResA("bak")
        End If

        ' ローカル設定・列幅
        AppUtilities.DummyFlag = DataLoader.SaveData("lcl", "", "")
        AppUtilities.DummyFlag = DataLoader.SaveData("col", "", "")

        ' ウインドウ位置・自動バックアップ日
        Call aZza_RegSet(11)
        ' Only kinds 11 and 21 are written at shutdown; Main does not write kinds 61 or 71.
        Call aZza_RegSet(21)

EndRtn:
        ' This label is reached at normal end and through every GoTo EndRtn, so the "end" call
        ' pairs with the earlier "stt". The Exit Sub taken when the "stt" check fails returns
        ' before this label.
        AppUtilities.DummyFlag = AppUtilities.b_AppOne("end", z1AppId, z1AppNme)

    End Sub
#End Region

#Region "起動時の初期値"
    '-------------------------------------------------------------------------------
    '　処理概要：ライセンスの確認
    '　戻り値　：True=使用可、False=使用不可
    '　機能説明：既定は体験版（nKndApp 0）。パック認証ファイル（wsl5.lic）、どこでも『顧客番』の
    '　　　　　　ライセンスファイル（dko1.lic）の順に確認する。dko1.lic があって期限外・不正ならば
    '　　　　　　使用不可。
    '-------------------------------------------------------------------------------
    Private Function bZza_IniLic() As Boolean

        ' bUse is read only when CheckDkoLicense returns True. Whatever it holds after a False
        ' return is not looked at.
        Dim bUse As Boolean = True

        ' The result is set False first, so the Exit Function below returns False. The function
        ' reaches True only at its last line.
        bZza_IniLic = False

        ' 体験版
        With SheetHelpers.o1App
            ' The trial defaults are set before either check, so they stand whenever neither
            ' license routine replaces them.
            .nKndApp = 0
            .Edition = ""
            .UserCount = 1
        End With

        ' パック認証製品
        If SheetHelpers.LoadPackageLicense() = False Then

            ' どこでも『顧客番』（ファイルがなければ False、bUse はそのまま）
            If SheetHelpers.CheckDkoLicense(bUse) = True Then
                ' Traced cases: if the package license loads, the result is True without the
                ' second check. With no package and CheckDkoLicense False, the result is True as a
                ' trial. With CheckDkoLicense True and bUse True, the result is True. With
                ' CheckDkoLicense True and bUse False, the result is False and Main goes to
                ' EndRtn.
                If bUse = False Then Exit Function
            End If


        End If

        bZza_IniLic = True

    End Function

    '-------------------------------------------------------------------------------
    '　処理概要：アプリ情報の初期値
    '　機能説明：作業グループ・印刷種類・ウインドウ位置の既定値を設定し、レジストリに保存された
    '　　　　　　製品番号・ウインドウ位置・自動バックアップ日・どこでも『顧客番』の状態で置き換える。
    '-------------------------------------------------------------------------------
    Private Sub aZza_IniApp()

        ' a_ScreenSiz(1, ...) fills these through its arguments, and they become the restored
        ' window size.
        Dim nWid As Integer = 0
        Dim nHei As Integer = 0

        ' 既定のウインドウ：最大化（nMdiWin 0）、元に戻したときは作業領域全体
        Call AppUtilities.a_ScreenSiz(1, nWid, nHei)

        ' The defaults go in before aZza_RegGet because each registry read falls back to the
        ' current property value. A missing entry therefore keeps the value set here.
        With SheetHelpers.o1App
            .nGrpNow = 1
            .PrintKind = 1
            .ApnCode = ""
            .nMdiWin = 0
            .MdiLeft = 0
            .nMdiTop = 0
            .MdiWidth = nWid
            .MdiHeight = nHei
            .UpdateLevel = 0
        End With

        ' 一発検索・バーコード照合は、最初は画面の中央（以後は前回の位置）
        SheetHelpers.InputFormState.IsFirst = True
        SheetHelpers.Barcode.IsFirst = True

        Call aZza_RegGet()

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：顧客様仕様名
    '　機能説明：プログラムのフォルダに kob5.cst（Shift-JIS のテキスト１行）があれば、その行を
    '　　　　　　顧客様仕様名（q1Cst）とする。標準版にはファイルがなく、空のまま。
    '　　　　　　（どこでも『顧客番』のコピーは、*.cst をプログラムと一緒に運ぶ）
    '-------------------------------------------------------------------------------
    Public Sub aZza_IniCst()

        Dim qClp As String = ""

        ' The path is the program folder from q_AppPth(True), followed by z1AppId and ".cst". When
        ' the read fails, q1Cst keeps its empty initial value.
        If AppUtilities.TryReadTextFile(AppUtilities.q_AppPth(True) & z1AppId & ".cst", qClp) = True Then
            ' Line feeds are turned into carriage returns, so CRLF, LF and CR endings all split
            ' the same way, and only the first line is kept, trimmed. Example: "ABC  " & vbCrLf &
            ' "x" becomes "ABC  " & vbCr & vbCr & "x", which splits to "ABC  ", "" and "x", so
            ' q1Cst is "ABC".
            q1Cst = Split(qClp.Replace(vbLf, vbCr), vbCr)(0).Trim
        End If

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：最大数・機能（Features）の設定
    '　機能説明：コードは版（pro／hyp／ace／lit）と体験版で読む値を区別していないので、どれも同じ
    '　　　　　　値とする。値は、各処理が動く最小のもの。
    '-------------------------------------------------------------------------------
    Public Sub aZza_IniMax()

        ' This must run before aZza_IniAry and aZza_IniDat. MaxGroups and MaxClasses size their
        ' arrays and loops, and MaxPrefectures decides how many print formats get defaults.
        With SheetHelpers.o1Max
            .MaxGroups = 2              'グループ数（1 ではグループ間のコピー／移動ができない）
            .MaxClasses = 2             'クラス数（1 以下ではクラスの機能が隠れる）
            .nAasRowS = 100             '１グループ保存数
            .nAahRowS = 10              '履歴行数
            .MaxExports = 5             '拡張行数
            .nImgXS = 2                 '画像（横）
            .nImgYS = 1                 '画像（縦）
            .nPdfS = 2                  'ＰＤＦ管理数（0 ではＰＤＦの機能が隠れる）
            .MaxMasters = 100           'マスタ登録数
            ' aZza_IniDat walks formats 1 to 20 and fills only those up to this count. With 2,
            ' only 書式１ and 書式２ get defaults.
            .MaxPrefectures = 2         '印刷書式数（1 では書式のコピー／貼付ができない。最大 20）
            .MaxOboInputs = 0           '覚書入力の文字数（0：制限なし）
            .MaxBarcodes = 0            'バーコードボタン数（未使用）
            .MaxJumpAas = 10            '１頁あたりの件数（上限）
            .MaxJumpPrevious = 10       'タテヨコレイアウト１頁あたりの件数（上限）
            .nMynRowS = 5               'マイノート行数
        End With

        ' 機能は、どれも使用可（False では、その機能のメニュ等が隠れる）
        With SheetHelpers.Features
            .bAgeYearS = True
            .bBakAuto = True
            .BarcodeGenerate = True
            .BarcodePrint = True
            .Browse = True
            .Changed = True
            .Hdm = True
            .ImportFind = True
            .ImportMaster = True
            .MailEnabled = True
            .bMap = True
            .bNot = True
            .bPdf = True
            .PasswordEnabled = True
            .PasswordGroupEnabled = True
            .SccEnabled = True
            .SearchMagnify = True
            .SirEnabled = True
            .SkdEnabled = True
            .UnicodeEnabled = True
            .bZipAdr = True
            .MynumberKind = 1           '0：なし、1：起動時の確認画面で決める、2：使用、3：使用（パスワード確認）
        End With

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：配列の初期化
    '　機能説明：グループ（1～MaxGroups）、見出し・列幅・クラス名（1～MaxClasses）、
    '　　　　　　画面（1：通常、2：該当、3：非該当）と一覧の配列を確保する。
    '-------------------------------------------------------------------------------
    Private Sub aZza_IniAry()

        Dim n As Integer = 0

        With SheetHelpers.o1Max
            ' ReDim without Preserve replaces the array. With MaxGroups 2 it holds indexes 0 to 3,
            ' and the loop gives every one of them class 1 and an empty name, including 0 and the
            ' extra top slot.
            ReDim SheetHelpers.Groups(.MaxGroups + 1)
            For n = 0 To .MaxGroups + 1
                SheetHelpers.Groups(n).ClassNumber = 1
                SheetHelpers.Groups(n).GroupName = ""
            Next

            ' Headers and o1ColA are only sized here. aZza_IniDat fills indexes 1 to MaxClasses,
            ' while 0 and MaxClasses + 1 receive nothing from this module.
            ReDim DataLoader.Headers(.MaxClasses + 1)
            ReDim DataLoader.o1ColA(.MaxClasses + 1)
            ReDim q1ClaA(.MaxClasses + 1)
            For n = 0 To .MaxClasses + 1
                q1ClaA(n) = ""
            Next
        End With

        ' Size 3 + 1 gives indexes 0 to 4. Only 1 to 3 get a result mark and highlight colour,
        ' matching the normal, matching and non-matching screens.
        ReDim SheetHelpers.Screens(3 + 1)
        With SheetHelpers.Screens(1)                    '通常
            .Result = ""
            .HighlightColor = Color.White
        End With
        With SheetHelpers.Screens(2)                    '該当
            .Result = "○"
            .HighlightColor = Color.Yellow
        End With
        With SheetHelpers.Screens(3)                    '非該当
            .Result = "×"
            .HighlightColor = Color.Gainsboro
        End With

        ' These are the starting shapes: items 0 to 87 (0 to 73 for imports) by rows 0 to 1.
        ReDim q1AasA(87, 1)
        ReDim q1ScfA(87, 1)
        ReDim q1ImpA(73, 1)

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：クラス・グループ・見出し・列幅・印刷書式の初期値
    '　機能説明：共通ファイル（kob5x000.mdb）がないときは、この値で ini／hed／prs を作成する
    '　　　　　　（PrepareDatabases）。あるときは、読み込んだ値で置き換わる。
    '　　　　　　クリップボード形式（１行１項目、行末は vbCrLf）は、aZzc_ClpDiv と
    '　　　　　　初期値設定（クラス・グループ）・項目設定の各シートが読み書きする形と同じ。
    '-------------------------------------------------------------------------------
    Private Sub aZza_IniDat()

        Dim n As Integer = 0
        Dim nCla As Integer = 0
        Dim qClp As String = ""
        Dim qW As String = ""
        ' Each array has twenty-one slots. Slot 0 is never used, and slots 1 to 20 map to Name01
        ' through Name20 below.
        Dim qNmeA(20) As String
        Dim qClpA(20) As String

        ' クラス名・グループのクラス・グループ名
        With DataLoader.IniData
            ' Each entry is one line ending in vbCrLf, and StrConv with VbStrConv.Wide makes the
            ' digit full-width. With MaxClasses 2 the string is "＜クラス－１＞" & vbCrLf & "＜クラス－２＞" &
            ' vbCrLf.
            .ClipboardClass = ""
            For n = 1 To SheetHelpers.o1Max.MaxClasses
                .ClipboardClass &= "＜クラス－" & StrConv(n.ToString, VbStrConv.Wide) & "＞" & vbCrLf
            Next
            .ClipboardGroupClass = ""
            .ClipboardGroupName = ""
            For n = 1 To SheetHelpers.o1Max.MaxGroups
                ' Every group starts in class 1, with one "1" line per group alongside its name
                ' line.
                .ClipboardGroupClass &= "1" & vbCrLf
                .ClipboardGroupName &= "＜グループ－" & StrConv(n.ToString, VbStrConv.Wide) & "＞" & vbCrLf
            Next
        End With

        ' 見出し（項目設定）：どのクラスも同じ
        For nCla = 1 To SheetHelpers.o1Max.MaxClasses
            With DataLoader.Headers(nCla)
                ' 基本入力：文字１～３６（一覧表示は文字１～１０）
                .ClipboardAas1 = ""
                .ClipboardHed1 = ""
                .ClipboardIme = ""
                For n = 1 To 36
                    ' (n <= 10).ToString yields "True" for n 1 to 10 and "False" for 11 to 36,
                    ' giving 36 lines of which the first ten are "True".
                    .ClipboardAas1 &= (n <= 10).ToString & vbCrLf
                    .ClipboardHed1 &= "文字" & StrConv(n.ToString, VbStrConv.Wide) & vbCrLf
                    .ClipboardIme &= True.ToString & vbCrLf
                Next
                ' 日付１～１２・数値１～１２・チェック１～１２
                .ClipboardAas2 = ""
                .ClipboardHed2 = ""
                For n = 1 To 36
                    .ClipboardAas2 &= False.ToString & vbCrLf
                    ' The 36 rows split into three blocks of twelve, and the number restarts in
                    ' each block. n = 13 gives "数値１" (13 − 12) and n = 25 gives "チェック１" (25 − 24).
                    Select Case n
                        Case 1 To 12
                            .ClipboardHed2 &= "日付" & StrConv(n.ToString, VbStrConv.Wide) & vbCrLf
                        Case 13 To 24
                            .ClipboardHed2 &= "数値" & StrConv((n - 12).ToString, VbStrConv.Wide) & vbCrLf
                        Case Else
                            .ClipboardHed2 &= "チェック" & StrConv((n - 24).ToString, VbStrConv.Wide) & vbCrLf
                    End Select
                Next
                ' 数値１～１２：小数桁なし、カンマ編集
                .ClipboardNumKta = ""
                .ClipboardNumCma = ""
                For n = 1 To 12
                    .ClipboardNumKta &= "小数桁０" & vbCrLf
                    .ClipboardNumCma &= True.ToString & vbCrLf
                Next
                ' 履歴入力：チェック・日付・文字１～４・数値１～２（ＩＭＥは文字、小数桁・カンマは数値の行だけ）
                .ClipboardAahDsp = ""
                For n = 1 To 8
                    .ClipboardAahDsp &= True.ToString & vbCrLf
                Next
                ' These eight headings are in a fixed order. The IME, decimal and comma strings
                ' below are positional and must keep the same line order.
                .ClipboardAahHed = "チェック" & vbCrLf & "日付" & vbCrLf _
                                 & "文字１" & vbCrLf & "文字２" & vbCrLf & "文字３" & vbCrLf & "文字４" & vbCrLf _
                                 & "数値１" & vbCrLf & "数値２" & vbCrLf
                ' Two empty lines stand for the check and date rows, followed by four "True" lines
                ' for text 1 to 4.
                .ClipboardAahIme = vbCrLf & vbCrLf _
                                 & True.ToString & vbCrLf & True.ToString & vbCrLf & True.ToString & vbCrLf & True.ToString & vbCrLf
                .ClipboardAahKta = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf _
                                 & "小数桁０" & vbCrLf & "小数桁０" & vbCrLf
                .ClipboardAahCma = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf _
                                 & True.ToString & vbCrLf & True.ToString & vbCrLf
                ' 拡張入力：文字・日付・数値・チェック
                .ClipboardXpdHed = "文字" & vbCrLf & "日付" & vbCrLf & "数値" & vbCrLf & "チェック" & vbCrLf
                .XpdImeEnabled = True
                .XpdKtaCount = 0
                .XpdCmaEnabled = True
                ' 一般
                .bNumZero = False
                .SirCopEnabled = False
                .AahAasEnabled = False
                ' 項目の割り当て（0：なし）
                .nHedNot = 0
                .nHedNotX = 0
                .HedBcdCount = 0
                .HedBcdXCount = 0
                .nHedZip = 0
                .HedAdrCount = 0
                .HedSir1Count = 0
                .HedSir2Count = 0
                .HedSir3Count = 0
                .HedCtiCount = 0
                .HedMalCount = 0
                .HedMalXCount = 0
                .nHedUrl = 0
                .HedAdr1Count = 0
                .HedAdr2Count = 0
                .HedAdr3Count = 0
                .nHedAge = 0
                .nHedYearS = 0
            End With
        Next

        ' 列幅（pixel、タブ区切り・末尾タブあり。各画面の初期幅と同じ）
        ' 一覧：結果・かな・文字１～３６・日付１～１２・数値１～１２・チェック１～１２・履歴等・ID（86列）
        qClp = ""
        ' This builds one tab-terminated width per list column, 1 to 86. Column 1 is 40, column 2
        ' is 80, columns 3 to 38 (text 1 to 36) are 100, columns 63 to 74 are 60, column 86 is
        ' 120, and everything else is 90. For example, column 40 falls to Case Else and gets 90.
        For n = 1 To 86
            Select Case n
                Case 1 : qW = "40"
                Case 2 : qW = "80"
                Case 3 To 38 : qW = "100"
                Case 63 To 74 : qW = "60"
                Case 86 : qW = "120"
                Case Else : qW = "90"
            End Select
            qClp &= qW & vbTab
        Next
        ' Every class from 1 to MaxClasses receives the same four strings. The list string is
        ' built once above and shared.
        For nCla = 1 To SheetHelpers.o1Max.MaxClasses
            With DataLoader.o1ColA(nCla)
                .AasClipboardWidth = qClp
                ' There are eleven widths, one per column of the basic-input grid. Column 1
                ' (headings) is 120, column 2 (text values) is 260, columns 4 to 6 are 0, and
                ' column 11 (image and dates) is 160.
                .AabClipboardWidth = "120" & vbTab & "260" & vbTab & "60" & vbTab & "0" & vbTab & "0" & vbTab & "0" & vbTab _
                                   & "120" & vbTab & "140" & vbTab & "60" & vbTab & "60" & vbTab & "160" & vbTab
                ' There are eight widths, one for each history heading set above. The next line
                ' has four, one for each of the four extension headings.
                .AahClipboardWidth = "50" & vbTab & "100" & vbTab & "150" & vbTab & "150" & vbTab _
                                   & "150" & vbTab & "150" & vbTab & "100" & vbTab & "110" & vbTab
                .XpdClipboardWidth = "300" & vbTab & "110" & vbTab & "110" & vbTab & "70" & vbTab
            End With
        Next

        ' 印刷書式（書式１～印刷書式数。印刷値設定が保存するのも、この数だけ）・印刷一覧・印刷情報
        For n = 1 To 20
            ' All twenty slots are cleared, and only formats up to MaxPrefectures get defaults.
            ' With 2, formats 1 and 2 are named 書式１ and 書式２, and formats 3 to 20 keep empty names
            ' and settings.
            qNmeA(n) = ""
            qClpA(n) = ""
            If n <= SheetHelpers.o1Max.MaxPrefectures Then
                Call aZza_IniPrs(1, n, qNmeA(n), qClpA(n))
            End If
        Next
        ' The twenty formats live in separate Name/ClipboardName properties, so the arrays are
        ' copied across one pair per line.
        With DataLoader.NameValues
            .Name01 = qNmeA(1) : .ClipboardName01 = qClpA(1)
            .Name02 = qNmeA(2) : .ClipboardName02 = qClpA(2)
            .Name03 = qNmeA(3) : .ClipboardName03 = qClpA(3)
            .Name04 = qNmeA(4) : .ClipboardName04 = qClpA(4)
            .Name05 = qNmeA(5) : .ClipboardName05 = qClpA(5)
            .Name06 = qNmeA(6) : .ClipboardName06 = qClpA(6)
            .Name07 = qNmeA(7) : .ClipboardName07 = qClpA(7)
            .Name08 = qNmeA(8) : .ClipboardName08 = qClpA(8)
            .Name09 = qNmeA(9) : .ClipboardName09 = qClpA(9)
            .Name10 = qNmeA(10) : .ClipboardName10 = qClpA(10)
            .Name11 = qNmeA(11) : .ClipboardName11 = qClpA(11)
            .Name12 = qNmeA(12) : .ClipboardName12 = qClpA(12)
            .Name13 = qNmeA(13) : .ClipboardName13 = qClpA(13)
            .Name14 = qNmeA(14) : .ClipboardName14 = qClpA(14)
            .Name15 = qNmeA(15) : .ClipboardName15 = qClpA(15)
            .Name16 = qNmeA(16) : .ClipboardName16 = qClpA(16)
            .Name17 = qNmeA(17) : .ClipboardName17 = qClpA(17)
            .Name18 = qNmeA(18) : .ClipboardName18 = qClpA(18)
            .Name19 = qNmeA(19) : .ClipboardName19 = qClpA(19)
            .Name20 = qNmeA(20) : .ClipboardName20 = qClpA(20)
            .ItiName = "一覧"
            ' aZza_IniPrs reads nRow and sets the name only for kind 1. For kinds 2 and 3, only
            ' the settings string comes back.
            Call aZza_IniPrs(2, 0, "", .ClipboardItiName)
            .JhoName = "情報"
            Call aZza_IniPrs(3, 0, "", .ClipboardJhoName)
        End With

        ' クラス名・グループ・見出しの状態（HeaderState）に分解
        Call SheetHelpers.aZzc_ClpDiv()

    End Sub
#End Region

#Region "レジストリ"
    '-------------------------------------------------------------------------------
    '　処理概要：レジストリの設定
    '　引数　　：nKnd --- 11：ウインドウ位置、21：自動バックアップ日、61：製品番号、
    '　　　　　　　　　　　71：どこでも『顧客番』（体験済み・期限・ユーザ数）
    '　戻り値　：なし
    '-------------------------------------------------------------------------------
    Public Sub aZza_RegSet(ByVal nKnd As Integer)

        ' Any registry error is caught and ignored. A failed write leaves the earlier stored
        ' values in place, and the caller continues.
        Try
            ' CreateSubKey opens the key, or creates it if absent, and Using closes it when the
            ' Select is done. An nKnd that is not listed writes nothing.
            Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(z1RegKey)
                With SheetHelpers.o1App
                    Select Case nKnd
                        Case 11
                            oKey.SetValue("MdiWin", .nMdiWin)
                            oKey.SetValue("MdiLeft", .MdiLeft)
                            oKey.SetValue("MdiTop", .nMdiTop)
                            oKey.SetValue("MdiWidth", .MdiWidth)
                            oKey.SetValue("MdiHeight", .MdiHeight)
                        Case 21
                            oKey.SetValue("UpdateLevel", .UpdateLevel)
                        Case 61
                            oKey.SetValue("Apn", .ApnCode)
                        Case 71
                            ' This is stored as the text of the Boolean, and aZza_RegGet turns it
                            ' back with CBool.
                            oKey.SetValue("DkoExpired", .DkoExpired.ToString)
                            oKey.SetValue("DkoUse", .nDkoUse)
                            oKey.SetValue("DkoUserCount", .DkoUserCount)
                    End Select
                End With
            End Using
        Catch ex As Exception
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：レジストリの取得（製品番号・ウインドウ位置・自動バックアップ日・どこでも『顧客番』）
    '　機能説明：値がないときは、今の値のまま。
    '-------------------------------------------------------------------------------
    Public Sub aZza_RegGet()

        Try
            ' OpenSubKey returns Nothing when the key has never been written. The Exit Sub then
            ' leaves every property as aZza_IniApp set it.
            Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(z1RegKey)
                If oKey Is Nothing Then Exit Sub
                With SheetHelpers.o1App
                    ' Each GetValue passes the current property as the default, so only values
                    ' present under the key replace anything. A stored value that CInt or CBool
                    ' cannot convert throws, and the Catch leaves that property and all later ones
                    ' unchanged.
                    .ApnCode = CStr(oKey.GetValue("Apn", .ApnCode))
                    .nMdiWin = CInt(oKey.GetValue("MdiWin", .nMdiWin))
                    .MdiLeft = CInt(oKey.GetValue("MdiLeft", .MdiLeft))
                    .nMdiTop = CInt(oKey.GetValue("MdiTop", .nMdiTop))
                    .MdiWidth = CInt(oKey.GetValue("MdiWidth", .MdiWidth))
                    .MdiHeight = CInt(oKey.GetValue("MdiHeight", .MdiHeight))
                    .UpdateLevel = CInt(oKey.GetValue("UpdateLevel", .UpdateLevel))
                    .DkoExpired = CBool(oKey.GetValue("DkoExpired", .DkoExpired))
                    .nDkoUse = CInt(oKey.GetValue("DkoUse", .nDkoUse))
                    .DkoUserCount = CInt(oKey.GetValue("DkoUserCount", .DkoUserCount))
                End With
            End Using
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "システムパスワード・印刷書式の既定値"
    '-------------------------------------------------------------------------------
    '　処理概要：システムパスワードを返す
    '-------------------------------------------------------------------------------
    Public Function qZza_SysPwd() As String
        Return z1SysPwd
    End Function

    '-------------------------------------------------------------------------------
    '　処理概要：印刷設定の既定値
    '　引数　　：nKnd --- 1：印刷書式、2：一覧設定、3：情報設定
    '　　　　　　nRow --- 書式番号（nKnd 1 のみ）
    '　戻り値　：qRetPrtNme --- 書式名（nKnd 1 のみ）
    '　　　　　　qRetClp    --- 設定値（クリップボード形式：印刷値設定シートの行ごと、列はタブ区切り）
    '　機能説明：行の順は印刷値設定シート（書式 96 行、一覧 17 行、情報 28 行）の行見出しと同じ。
    '　　　　　　列は、データ・先頭のみ・ネット・左・上・右・下・サイズ・色・フォント名・文字サイズ・
    '　　　　　　太字・下線・斜体・予備（座標・サイズは mm、色は "RRRGGGBBB"）。
    '　　　　　　書式は A4 縦のタック（2×6 枚）に文字１～３、一覧は A4 横、情報は A4 縦。
    '-------------------------------------------------------------------------------
    Public Sub aZza_IniPrs(ByVal nKnd As Integer, ByVal nRow As Integer, ByRef qRetPrtNme As String, ByRef qRetClp As String)

        Dim n As Integer = 0
        ' Rows are appended to a StringBuilder, and each qZza_PrsRow call adds exactly one
        ' vbCrLf-terminated row. The Append order is therefore the row order of the print settings
        ' sheet.
        Dim oBld As New System.Text.StringBuilder

        ' qRetClp is cleared first, so an nKnd other than 1 to 3 returns an empty string and
        ' leaves qRetPrtNme untouched.
        qRetClp = ""

        Select Case nKnd
            Case 1                                                                      '印刷書式
                ' The name is also written as the second row. For example, nRow 2 gives "書式２".
                qRetPrtNme = "書式" & StrConv(nRow.ToString, VbStrConv.Wide)
                With oBld
                    .Append(qZza_PrsRow("ＭＳ Ｐゴシック"))                              '共通フォント名
                    .Append(qZza_PrsRow(qRetPrtNme))                                    '書式名
                    .Append(qZza_PrsRow(""))                                            'メモ
                    .Append(qZza_PrsRow("Ａ４縦"))                                      '用紙
                    ' Two labels across by six down, at 90 × 45 mm with no gaps, cover 180 × 270
                    ' mm. That fits inside an A4 portrait sheet of 210 × 297 mm, starting from the
                    ' 10 mm origin set two rows below.
                    .Append(qZza_PrsRow("2"))                                           'タック横数（枚）
                    .Append(qZza_PrsRow("6"))                                           'タック縦数（枚）
                    .Append(qZza_PrsRow("90"))                                          'タック１枚幅（mm）
                    .Append(qZza_PrsRow("45"))                                          'タック１枚高（mm）
                    .Append(qZza_PrsRow("0"))                                           'タック間横隙間（mm）
                    .Append(qZza_PrsRow("0"))                                           'タック間縦隙間（mm）
                    .Append(qZza_PrsRow("", False, 10, 10))                             '印刷開始座標
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "192192192")) 'タック枠
                    .Append(qZza_PrsRow(False.ToString))                                '郵便切手等
                    .Append(qZza_PrsRow(False.ToString))                                '郵便番号前３桁枠
                    .Append(qZza_PrsRow(False.ToString))                                '郵便番号後４桁枠
                    .Append(qZza_PrsRow(False.ToString))                                '郵便番号
                    .Append(qZza_PrsRow(False.ToString))                                '行
                    ' 文字１～３６（文字１～３を印刷）、日付１～１２、数値１～１２、チェック１～１２、
                    ' 一般バーコード、郵便バーコード、履歴行数、履歴チェック数、履歴最後日付、履歴累計数値、更新日
                    For n = 1 To 79
                        Select Case n
                            Case 1 To 3
                                ' Only text 1 to 3 print by default, stacked 10 mm apart. Each
                                ' starts at left 8 mm, with top 8, 18 and 28 mm for n = 1, 2 and
                                ' 3, right 85 mm and font size 11.
                                .Append(qZza_PrsRow(True.ToString, False, 8, 8 + (n - 1) * 10, 85, 0, 0, "000000000", 11))
                            Case Else
                                .Append(qZza_PrsRow(False.ToString))
                        End Select
                    Next
                End With

            ' The list settings below have 17 rows and the information settings have 28, each
            ' matching its sheet's row headings.
            Case 2                                                                      '印刷一覧
                With oBld
                    .Append(qZza_PrsRow("ＭＳ Ｐゴシック"))                              '共通フォント名
                    .Append(qZza_PrsRow("一覧"))                                        '名称
                    .Append(qZza_PrsRow(""))                                            'メモ
                    .Append(qZza_PrsRow("Ａ４横"))                                      '用紙
                    .Append(qZza_PrsRow("20"))                                          '１ページ顧客数
                    .Append(qZza_PrsRow("0.4mm"))                                       '外枠罫線
                    .Append(qZza_PrsRow("0.2mm"))                                       '内枠罫線
                    .Append(qZza_PrsRow("", False, 5, 5))                               '印刷開始座標
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 14, True)) 'タイトル
                    ' The page row sits at 240 mm across on A4 landscape here, and at 160 mm on A4
                    ' portrait in the information settings.
                    .Append(qZza_PrsRow("全ページに表示", False, 240, 0))                'ページ
                    .Append(qZza_PrsRow("", True, 0, 0, 0, 0, 0, "192192192"))          '見出し背景
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 9)) '見出し
                    .Append(qZza_PrsRow("", False, 0, 12))                              '最初の行
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 7))                      '行間
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 0, "255255255"))         '奇数行背景
                    .Append(qZza_PrsRow("", True, 0, 0, 0, 0, 0, "240248255"))          '偶数行背景
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 0, "000000000", 9))      'データ
                End With

            Case 3                                                                      '印刷情報
                With oBld
                    .Append(qZza_PrsRow("ＭＳ Ｐゴシック"))                              '共通フォント名
                    .Append(qZza_PrsRow("情報"))                                        '名称
                    .Append(qZza_PrsRow(""))                                            'メモ
                    .Append(qZza_PrsRow("Ａ４縦"))                                      '用紙
                    .Append(qZza_PrsRow("40"))                                          '１ページ「拡張入力」行数
                    .Append(qZza_PrsRow(False.ToString, False, 0, 12, 190, 262, 0, "000000000", 9)) '「画像管理」
                    .Append(qZza_PrsRow("2"))                                           '「画像管理」横数
                    .Append(qZza_PrsRow("40"))                                          '１ページ「履歴入力」行数
                    .Append(qZza_PrsRow("0.4mm"))                                       '外枠罫線
                    .Append(qZza_PrsRow("0.2mm"))                                       '内枠罫線
                    .Append(qZza_PrsRow("", False, 5, 5))                               '印刷開始座標
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 14, True)) 'タイトル
                    .Append(qZza_PrsRow("全ページに表示", False, 160, 0))                'ページ
                    .Append(qZza_PrsRow(True.ToString, False, 0, 12, 0, 0, 6))          '「基本入力」（行間）
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 9)) '「基本入力」見出し
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 0, "000000000", 9))      '「基本入力」データ
                    .Append(qZza_PrsRow(False.ToString))                                '「基本入力」画像
                    .Append(qZza_PrsRow(False.ToString))                                '「基本入力」予備情報
                    .Append(qZza_PrsRow(True.ToString, False, 0, 234, 169, 274, 5, "000000000", 9)) '覚書入力
                    .Append(qZza_PrsRow(False.ToString, False, 0, 234, 169, 274, 5, "000000000", 9)) '覚書予備
                    .Append(qZza_PrsRow(True.ToString, False, 0, 12, 0, 0, 6))          '「履歴入力」（行間）
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 9)) '「履歴入力」見出し
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 0, "000000000", 9))      '「履歴入力」データ
                    .Append(qZza_PrsRow("70%"))                                         '「履歴入力」幅拡大縮小率
                    .Append(qZza_PrsRow(True.ToString, False, 0, 12, 0, 0, 6))          '「拡張入力」（行間）
                    .Append(qZza_PrsRow(True.ToString, False, 0, 0, 0, 0, 0, "000000000", 9)) '「拡張入力」見出し
                    .Append(qZza_PrsRow("", False, 0, 0, 0, 0, 0, "000000000", 9))      '「拡張入力」データ
                    .Append(qZza_PrsRow("100%"))                                        '「拡張入力」幅拡大縮小率
                End With
        End Select

        qRetClp = oBld.ToString

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：印刷設定の１行（15 列、タブ区切り、行末 vbCrLf）
    '　引数　　：qDat --- データ、bNet --- ネット、sL／sT／sR／sB --- 座標（mm）、sSiz --- サイズ、
    '　　　　　　qClr --- 色、sFnt --- 文字サイズ、bBold --- 太字（先頭のみ・下線・斜体はなし、
    '　　　　　　フォント名は空で共通フォント名）
    '-------------------------------------------------------------------------------
    Private Function qZza_PrsRow(ByVal qDat As String, _
                        Optional ByVal bNet As Boolean = False, _
                        Optional ByVal sL As Single = 0, _
                        Optional ByVal sT As Single = 0, _
                        Optional ByVal sR As Single = 0, _
                        Optional ByVal sB As Single = 0, _
                        Optional ByVal sSiz As Single = 0, _
                        Optional ByVal qClr As String = "000000000", _
                        Optional ByVal sFnt As Single = 10, _
                        Optional ByVal bBold As Boolean = False) As String

        ' The fields in order are: data, first-only (False), net, left, top, right, bottom, size,
        ' colour, font name (empty), font size, bold, underline (False), italic (False) and spare
        ' (empty). Singles use ToString, so 8 becomes "8". For example, ("True", False, 8, 18, 85,
        ' 0, 0, "000000000", 11) gives True, False, False, 8, 18, 85, 0, 0, 000000000, empty, 11,
        ' False, False, False, empty, tab-separated and then vbCrLf.
        Return qDat & vbTab & False.ToString & vbTab & bNet.ToString _
             & vbTab & sL.ToString & vbTab & sT.ToString & vbTab & sR.ToString & vbTab & sB.ToString _
             & vbTab & sSiz.ToString & vbTab & qClr & vbTab & "" & vbTab & sFnt.ToString _
             & vbTab & bBold.ToString & vbTab & False.ToString & vbTab & False.ToString & vbTab & "" & vbCrLf

    End Function
#End Region

End Module
