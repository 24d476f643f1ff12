Option Strict Off
Option Explicit On

''' <summary>
''' 大域変数と起動処理。Sub Main がプログラムの入口（Deposits.vbproj の StartupObject）で、
''' 二重起動・ライセンス・各初期値・ファイルの準備をしてから、メインウインドウ（"aaa1"）を開く。
''' </summary>
Module AppData

#Region "定数"
    Private Const z1AppId As String = "kob5"                    'アプリＩＤ（二重起動用）
    Private Const z1AppNme As String = "『顧客番 5.0』"         'アプリ名
    Private Const z1AppVer As String = "5.0.5.01.a"             'バージョン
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
    Public q1ScfA(,) As String                      '条件抽出一覧（項目 1～87, 行）
    Public n1ScfS As Integer = 0                    '条件抽出行数
    Public q1ImpA(,) As String                      'インポート明細（項目 1～73, 行）
    Public q1ClaA() As String                       'クラス名（1～MaxClasses）

    '----------------------------------------------------------------
    '   状態
    '----------------------------------------------------------------
    Public q1Cst As String = ""                     '顧客様仕様名（標準版は空）
    Public q1Flw As String = ""                     '処理フロー（"abt"：異常終了）
    Public q1AaaKnd As String = ""                  '現在の画面（aas／aab／aah）
    Public q1TtlBar As String = ""                  'メインウインドウのタイトル
    Public q1MlxBody As String = ""                 '独自メーラ本文
    Public q1WinOsx As String = "Windows 11／10"    '稼働対象ＯＳ
    Public b1Chg As Boolean = False                 '変更有フラグ
    Public b1PrnPrt As Boolean = False              '印刷時プリンタ指定
    Public n1BakAuto As Integer = 0                 '自動バックアップ（0：未保存、1：保存正常、-1：保存異常）
    Public n1KtaNum As Integer = 10                 '数字欄の整数桁数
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

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        '＜アプリ名・バージョン＞
        With SheetHelpers.o1App
            .qAppNme = z1AppNme
            .Version = z1AppVer
        End With

        '＜二重起動の確認＞
        If AppUtilities.b_AppOne("stt", z1AppId, z1AppNme) = False Then Exit Sub

        '＜ライセンス＞（使用不可ならば終了）
        If bZza_IniLic() = False Then GoTo EndRtn

        '＜アプリ情報（前回保存分）＞
        Call aZza_IniApp()

        '＜最大数・機能＞
        Call aZza_IniMax()

        '＜グループ・見出し・クラス・画面の配列＞
        Call aZza_IniAry()

        '＜ファイル＞（パスは PrepareDatabases の先頭の aZzc_SetMdb で設定。共通ファイルが
        '　あれば ini／hed／prs を読み込み、なければ作成して初期値を保存する）
        If DataLoader.PrepareDatabases(New GrapeCity.Win.Buttons.GcLabel) = False Then GoTo EndRtn

        ' 画像フォルダ
        Try
            If My.Computer.FileSystem.DirectoryExists(q1FolImg) = False Then
                My.Computer.FileSystem.CreateDirectory(q1FolImg)
            End If
        Catch ex As Exception
        End Try

        ' ローカル設定・列幅・独自メーラ本文（ローカル設定ファイルがないときも、そのまま保存
        ' できるように、クリップボード形式の値は空で始める）
        With DataLoader.LocalSettings
            .ClipboardImportCombo = ""
            .qClpExpChk1 = ""
            .qClpExpChk2 = ""
        End With
        If DataLoader.LoadData("lcl") = False Then GoTo EndRtn
        If DataLoader.LoadData("col") = False Then GoTo EndRtn
        If DataLoader.LoadData("mal") = False Then GoTo EndRtn

        '＜製品番号＞（製品番号の登録は認証製品だけ。正しい製品番号が登録されるまで起動時に表示）
        Select Case SheetHelpers.o1App.nKndApp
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
            Call SheetHelpers.aZzc_BakResA("bak")
        End If

        ' ローカル設定・列幅
        AppUtilities.DummyFlag = DataLoader.SaveData("lcl", "", "")
        AppUtilities.DummyFlag = DataLoader.SaveData("col", "", "")

        ' ウインドウ位置・自動バックアップ日
        Call aZza_RegSet(11)
        Call aZza_RegSet(21)

EndRtn:
        AppUtilities.DummyFlag = AppUtilities.b_AppOne("end", z1AppId, z1AppNme)

    End Sub
#End Region

#Region "起動時の初期値"
    '-------------------------------------------------------------------------------
    '　処理概要：ライセンスの確認
    '　戻り値　：True=使用可、False=使用不可
    '　機能説明：既定は体験版（nKndApp 0）。パック認証ファイル（wsl5.lic）、どこでも『顧客番』の
    '　　　　　　ライセンスファイル（dko1.lic）、起動時に利用者が入力した認証キー（コマンドラインの
    '　　　　　　１件目）の順に確認する。dko1.lic があって期限外・不正ならば使用不可。
    '-------------------------------------------------------------------------------
    Private Function bZza_IniLic() As Boolean

        Dim bUse As Boolean = True
        Dim qKey As String = ""

        bZza_IniLic = False

        ' 体験版
        With SheetHelpers.o1App
            .nKndApp = 0
            .Edition = ""
            .UserCount = 1
        End With

        ' パック認証製品
        If SheetHelpers.LoadPackageLicense() = False Then

            ' どこでも『顧客番』（ファイルがなければ False、bUse はそのまま）
            If SheetHelpers.CheckDkoLicense(bUse) = True Then
                If bUse = False Then Exit Function
            End If

            ' 認証キー（利用者の入力分だけ）
            If SheetHelpers.o1App.nKndApp = 0 Then
                qKey = AppUtilities.q_Cmd1().Trim
                If qKey <> "" Then
                    AppUtilities.DummyFlag = SheetHelpers.ActivateLicenseKey(qKey)
                End If
            End If

        End If

        bZza_IniLic = True

    End Function

    '-------------------------------------------------------------------------------
    '　処理概要：アプリ情報の初期値
    '　機能説明：作業グループ・印刷種類・ウインドウ位置の既定値を設定し、レジストリに保存された
    '　　　　　　製品番号・ウインドウ位置・自動バックアップ日で置き換える。
    '-------------------------------------------------------------------------------
    Private Sub aZza_IniApp()

        Dim nWid As Integer = 0
        Dim nHei As Integer = 0

        ' 既定のウインドウ：最大化（nMdiWin 0）、元に戻したときは作業領域全体
        Call AppUtilities.a_ScreenSiz(1, nWid, nHei)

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

        Call aZza_RegGet()

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：最大数・機能（Features）の設定
    '　機能説明：コードは版（pro／hyp／ace／lit）と体験版で読む値を区別していないので、どれも同じ
    '　　　　　　値とする。値は、各処理が動く最小のもの。
    '-------------------------------------------------------------------------------
    Private Sub aZza_IniMax()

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
            .MynumberKind = 2           '0：なし、1：表示のみ、2：使用、3：使用（パスワード確認）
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
            ReDim SheetHelpers.Groups(.MaxGroups + 1)
            For n = 0 To .MaxGroups + 1
                SheetHelpers.Groups(n).ClassNumber = 1
                SheetHelpers.Groups(n).GroupName = ""
            Next

            ReDim DataLoader.Headers(.MaxClasses + 1)
            ReDim DataLoader.o1ColA(.MaxClasses + 1)
            ReDim q1ClaA(.MaxClasses + 1)
            For n = 0 To .MaxClasses + 1
                q1ClaA(n) = ""
            Next
        End With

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

        ReDim q1AasA(87, 1)
        ReDim q1ScfA(87, 1)
        ReDim q1ImpA(73, 1)

    End Sub
#End Region

#Region "レジストリ"
    '-------------------------------------------------------------------------------
    '　処理概要：レジストリの設定
    '　引数　　：nKnd --- 11：ウインドウ位置、21：自動バックアップ日、61：製品番号
    '　戻り値　：なし
    '-------------------------------------------------------------------------------
    Public Sub aZza_RegSet(ByVal nKnd As Integer)

        Try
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
                    End Select
                End With
            End Using
        Catch ex As Exception
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　処理概要：レジストリの取得（製品番号・ウインドウ位置・自動バックアップ日）
    '　機能説明：値がないときは、今の値のまま。
    '-------------------------------------------------------------------------------
    Private Sub aZza_RegGet()

        Try
            Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(z1RegKey)
                If oKey Is Nothing Then Exit Sub
                With SheetHelpers.o1App
                    .ApnCode = CStr(oKey.GetValue("Apn", .ApnCode))
                    .nMdiWin = CInt(oKey.GetValue("MdiWin", .nMdiWin))
                    .MdiLeft = CInt(oKey.GetValue("MdiLeft", .MdiLeft))
                    .nMdiTop = CInt(oKey.GetValue("MdiTop", .nMdiTop))
                    .MdiWidth = CInt(oKey.GetValue("MdiWidth", .MdiWidth))
                    .MdiHeight = CInt(oKey.GetValue("MdiHeight", .MdiHeight))
                    .UpdateLevel = CInt(oKey.GetValue("UpdateLevel", .UpdateLevel))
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
    '　　　　　　qRetClp    --- 設定値（クリップボード形式）
    '　機能説明：既定値は空欄（各セルの初期値）。書式は、名前（２行目）だけを入れる。
    '-------------------------------------------------------------------------------
    Public Sub aZza_IniPrs(ByVal nKnd As Integer, ByVal nRow As Integer, ByRef qRetPrtNme As String, ByRef qRetClp As String)

        qRetClp = ""

        Select Case nKnd
            Case 1
                qRetPrtNme = "書式" & StrConv(nRow.ToString, VbStrConv.Wide)
                qRetClp = vbCrLf & qRetPrtNme
        End Select

    End Sub
#End Region

End Module
