' Holds the application's shared state records and the routines that act on them. The routines
' cover importing customers from a text file, calling, registering and editing master entries,
' finding text in the history grid and the list, and changing group. They also refresh the list,
' open the map or a web page, set the Enter and Tab key behaviour, switch printers, print or save
' a PDF, and move between list rows. Most routines talk to one another only through shared objects
' such as DataLoader.MasterData, SelectionState, o1App, o1Max and the AppData arrays, not through
' parameters. A caller fills the shared fields, then runs a dialog through
' DialogLauncher.RunCommand and reads back what the dialog wrote. A failed reload through
' LoadDataFile sets AppData.q1Flw to "abt" and closes the main window.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module SheetHelpers

#Region "構造体定義"

    '****************************************************************
    '*  共通 : 初期処理－アプリケーション
    '****************************************************************
    Public Structure AppStr
        '所 属：
        Dim nKndApp As Integer                   'アプリの種類         enmApp
        Dim Edition As String                    '版区分（ＳＣＣ／等） rccEdi
        '初 期：
        Dim UserCount As Integer                 '開き可能アプリ数
        Dim qAppNme As String                    'アプリ名
        '前回保存
        Dim ApnCode As String                    '起動世代（以降は暫定）
        Dim Version As String                    'バージョン
        Dim NotifyDatabase As String             '通知用名称群（MDB側）
        '共 通：
        Dim nGrpNow As Integer                   'アプリ内作業グループ
        '表示位置（主に復元用）
        Dim nMdiWin As Integer                   '   ＷｉｎｄｏｗＳｔａｔｅ
        ''' <summary>
        ''' Together with nMdiWin above, these four hold the MDI window's bounds, kept so the window
        ''' can be put back where it was.
        ''' </summary>
        Dim MdiLeft As Integer                   '   Ｌｅｆｔ
        Dim nMdiTop As Integer                   '   Ｔｏｐ
        Dim MdiWidth As Integer                  '   Ｗｉｄｔｈ
        Dim MdiHeight As Integer                 '   Ｈｅｉｇｈｔ
        '［系］
        'Ｓｐｌ
        Dim UpdateLevel As Integer               'アップデート
        'Ｄｋｏ
        Dim DkoExpired As Boolean                '大個展で満室後のＯＰフラグ
        Dim DkoApnCode As String                 '大個展の起動世代（以降は暫定）
        Dim nDkoUse As Integer                   '大個展使用許可レベル  --->Temp
        Dim DkoUserCount As Integer              '                  －＞Temp
        Dim DkoPath As String                    '               データパス
        'Ｐｗｇ
        Dim PasswordManagerValue As String       'パスワード管理
        Dim PasswordManagerEnabled As Boolean    'パスワード管理許可
        'Ｐｒｎ
        Dim PrintKind As Integer                 '印刷種類
        'Ｍｙｎ
        Dim MynumberCheck As Boolean             '自動チェックフラグ
    End Structure

    '****************************************************************
    '*  マスタ呼出 : 項目コンボ
    '****************************************************************
    Public Structure BcfStr
        '所 属：
        '抽 出：
        Dim Entered As Boolean		                        '入力有フラグ
        Dim Code As String		                        'フィールドコード
        '共 通：
        Dim IsFirst As Boolean				                '新規（未ロード、ドロップ）フラグ
        ''' <summary>
        ''' Screen position of the master call window, held next to the IsFirst flag that marks the
        ''' window as not yet loaded.
        ''' </summary>
        Dim Left As Integer                              'マスタ呼出ウインドウ左位置
        Dim nTop As Integer                              'マスタ呼出ウインドウ上位置
    End Structure

    '****************************************************************
    '*  共通 : I／O種類
    '****************************************************************
    Public Structure DioStr
        '所 属：
        '抽 出：
        Dim Entered As Boolean      'I/O種類入力フラグ
        ''' <summary>
        ''' Kind selects the I/O type, and nRowStt and nRowEnd bound the row range it applies to.
        ''' </summary>
        Dim Kind As Integer      'I/O種類
        Dim nRowStt As Integer   '開始行
        Dim nRowEnd As Integer   '終了行
    End Structure

    '**********************************************************
    '*  共通 : Fnc権限
    '**********************************************************
    Public Structure FncStr
        '所 属：
        Dim bAgeYearS As Boolean 'FncAge年算出       kob2
        ''' <summary>
        ''' Each Boolean here switches one function on or off for the current installation.
        ''' </summary>
        Dim bBakAuto As Boolean  'FncBakオートバックアップ
        Dim BarcodeGenerate As Boolean     'FncBcd自動生成
        Dim BarcodePrint As Boolean     'Fnc<Tmp>Bcdプレビュー
        Dim Browse As Boolean      'Fncブラウザ
        Dim Changed As Boolean      'Fnc全角半角変換
        Dim Hdm As Boolean      'Fnc半角
        Dim ImportFind As Boolean      'Fnc<Anpu>ｲﾝﾌｫｰﾑED
        Dim ImportMaster As Boolean      'FncImportExport入出力
        Dim MailEnabled As Boolean      'Fncメール
        Dim bMap As Boolean      'Fncマップ
        Dim bNot As Boolean      'Fncメモ
        Dim bPdf As Boolean      'FncPDF保存
        Dim PasswordEnabled As Boolean      'Fncパスワード
        Dim PasswordGroupEnabled As Boolean      'Fncパスワード管理
        Dim SccEnabled As Boolean      'FncＳＣＣ（大個展）
        Dim SearchMagnify As Boolean   'Fncかんたん住所入力
        Dim SirEnabled As Boolean      'Fncさしおい
        Dim SkdEnabled As Boolean      'Fncスケジュール
        Dim UnicodeEnabled As Boolean      'Fncユニコード
        Dim bZipAdr As Boolean   'Fncかんたん郵便番号検索
        ''' <summary>
        ''' Unlike the Boolean switches above, this member holds an Integer kind rather than a flag.
        ''' </summary>
        Dim MynumberKind As Integer      'Fncマイノート
    End Structure

    '*******************************************************************
    '*  検索 :
    '*******************************************************************
    Public Structure FndStr
        '抽 出：
        Dim Entered As Boolean		'入力有フラグ
        Dim Kind As String      '種類
        ''' <summary>
        ''' The find routines in this module match only FindState.Term1; the other keys are stored
        ''' but not read here.
        ''' </summary>
        Dim Term1 As String     '検索キー１
        Dim Term2 As String     '検索キー２
        Dim Term3 As String     '検索キー３
        Dim Term4 As String     '検索キー４
        Dim Term5 As String     '検索キー５
        Dim Term6 As String     '検索キー６
        Dim Term7 As String     '検索キー７
        Dim Term8 As String     '検索キー８
    End Structure

    '************************************************************************************
    '*  デフォルト・ユーザー更新処理 : グループ
    '************************************************************************************
    Public Structure GrpStr
        '所 属：
        Dim ClassNumber As Integer		  'クラス
        '抽 出：
        Dim GroupName As String        'グループ名
    End Structure


    '************************************************************
    '*  各ウインドウ : 見出し（ヘッダー）
    '************************************************************
    Public Structure HedStr
        'ニューレコード　見出しの長さ
        Dim AasEnabled() As Boolean
        ''' <summary>
        ''' The per-item arrays are indexed by item number, and aZzc_Mas reads HeaderNames and
        ''' ImeEnabled at items 1 to 36 for basic-entry masters.
        ''' </summary>
        Dim HeaderNames() As String           '各見出し
        Dim ImeEnabled() As Boolean          '各見出しﾌﾟﾛﾊﾟﾃｨ(=utlthrND_Imeを変更してGetting)

        Dim NumberKetaCounts() As Integer       '各見出し：金額の桁数
        Dim NumberCommaEnabled() As Boolean       '各見出し：金額のカンマ（０：カンマあり、１：カンマなし）

        '各見出し（ｱﾌﾀｰﾃﾞｰﾀ側）
        '   *ヘッダー＝キャプションの意味
        Dim AahDisplayed() As Boolean        'フォーム適用（０：非表示、１：表示)
        ''' <summary>
        ''' aZzc_Mas indexes AahHeaderNames and AahImeEnabled by history-sheet column number when
        ''' called with the "aah" kind.
        ''' </summary>
        Dim AahHeaderNames() As String         '各見出し（キャプション）
        Dim AahImeEnabled() As Boolean        '各見出しﾌﾟﾛﾊﾟﾃｨ(=utlthrND_Imeを変更してGetting)

        Dim AahKetaCounts() As Integer        '桁数
        Dim AahCommaEnabled() As Boolean        'カンマ（０：カンマあり、１：カンマなし）

        '各見出し
        Dim ExportHeaderNames() As String        '各見出し（キャプション）
        ''' <summary>
        ''' Unlike the arrays, the extended-input IME, digit and comma settings are single values;
        ''' aZzc_Mas pairs ExportImeEnabled with ExportHeaderNames(1).
        ''' </summary>
        Dim ExportImeEnabled As Boolean        '各見出しﾌﾟﾛﾊﾟﾃｨ(=utlthrND_Imeを変更してGetting)
        Dim ExportKeta As Integer        '桁数
        Dim ExportCommaEnabled As Boolean        'カンマ（０：カンマあり、１：カンマなし）

        Dim bNumZero As Boolean         '見出し「ｾﾞﾛを表示」
        Dim SirCopy As Boolean          'さしおい追加コピー
        Dim AahAasLinked As Boolean          'あふたーデータ検索：さがすデータ検索

        ''' <summary>
        ''' The memo and barcode entries hold column numbers. Their X and Extra companions apply
        ''' only to the grid versions of the same displays.
        ''' </summary>
        Dim nHedNot As Integer           '各見出し：メモ(fomkobNot_Dsp)
        Dim nHedNotX As Integer          'グリッド版のfomkobNot_Dspでのみ適用

        Dim BarcodeColumn As Integer           '各見出し：バーコード(TbxAas<tmp>Bcd_Dsp)
        Dim BarcodeColumnExtra As Integer          'グリッド版のTbxAas<tmp>Bcd_Dspでのみ適用

        Dim nHedZip As Integer           '各見出し：郵便番号(台帳改訂時のみ)
        Dim AddressColumn As Integer           '各見出し：住所１(台帳改訂時のみ)
        Dim SirColumn1 As Integer           '各見出し：さしおい１(台帳改訂時のみ)
        Dim SirColumn2 As Integer           '各見出し：さしおい２(台帳改訂時のみ)
        Dim SirColumn3 As Integer           '各見出し：さしおい３(台帳改訂時のみ)
        Dim CityColumn As Integer           '各見出し：携帯(台帳改訂時のみ)
        Dim MailColumn As Integer           '各見出し：メール(台帳改訂時のみ)
        Dim MailColumnExtra As Integer
        Dim nHedUrl As Integer           '各見出し：ＵＲＬ(台帳改訂時のみ)
        ''' <summary>
        ''' The three address columns are read together for the after-data form and the New Year
        ''' card address.
        ''' </summary>
        Dim AddressColumn1 As Integer           '各見出し：住所(あふたーデータフォーム用,年賀状住所)
        Dim AddressColumn2 As Integer           '各見出し：住所(あふたーデータフォーム用,年賀状住所)
        Dim AddressColumn3 As Integer           '各見出し：住所(あふたーデータフォーム用,年賀状住所)

        '台帳年齢
        Dim nHedAge As Integer           '各見出し：年齢(台帳のみ)
        Dim nHedYearS As Integer          '各見出し：年次(台帳のみ)
    End Structure

    '**********************************************************
    '*  検索 :
    '**********************************************************
    Public Structure IpfStr
        '所 属：
        '抽 出：
        Dim Entered As Boolean		'入力有フラグ
        Dim Term1 As String     '検索キー１
        Dim Term2 As String     '検索キー２
        Dim Term3 As String     '検索キー３
        Dim Term4 As String     '検索キー４
        Dim Term5 As String     '検索キー５
        Dim Term6 As String     '検索キー６
        Dim Term7 As String     '検索キー７
        Dim Term8 As String     '検索キー８
        '共 通：
        Dim IsFirst As Boolean     '新規（未ロード、ドロップ）フラグ
        Dim Left As Integer     'インフォーム上左位置
        Dim nTop As Integer     'インフォーム上上位置
    End Structure

    '*************************************************************
    '*  共通 : 最大
    '*************************************************************
    Public Structure MaxStr
        '所 属：
        Dim nAahRowS As Integer    'あふたーデータ作業行数
        Dim nAasRowS As Integer    'あふたーデータ全データ行数
        Dim MaxBarcodes As Integer       'バーコードボタン数
        ''' <summary>
        ''' CallMaster, EditMaster and aZzc_MasReg show the class selection only when this is above
        ''' 1. In CallMaster, choosing MaxClasses + 1 means all classes.
        ''' </summary>
        Dim MaxClasses As Integer       'クラス数
        Dim MaxGroups As Integer       'グループ数
        Dim nImgXS As Integer      'イメージ横位置数
        Dim nImgYS As Integer      'イメージ縦位置数
        Dim MaxOboInputs As Integer    '追加時同時入力数
        Dim nPdfS As Integer       'ＰｄｆＤｉｒ数
        ''' <summary>
        ''' aZzc_MasReg refuses a new master entry once the number of loaded entries for the class
        ''' reaches this limit.
        ''' </summary>
        Dim MaxMasters As Integer    'マスタ登録数
        Dim MaxPrefectures As Integer       '県数
        Dim MaxExports As Integer       'エクスペディット数
        '共 通：
        Dim MaxJumpAas As Integer     '先頭、前後件、末尾でのジャンプ行数   Ctl
        Dim MaxJumpPrevious As Integer     '前後件、末尾でのページジャンプ行数   Ctl
        Dim nMynRowS As Integer    'マイノートウインドウ作業行数
    End Structure

    '************************************************************
    '*  各ウインドウ : マル秘情報
    '************************************************************
    Public Structure MlxStr
        Dim MailAddress As String      'マル秘
        Dim Name1 As String      '名前１
        Dim Name2 As String      '名前２
        Dim Name3 As String      '名前３
    End Structure

    '************************************************************
    '*  パスワード
    '************************************************************
    Public Structure PwdStr
        Dim Kind As String         '種類（入力チェック、パスワード管理、データベース、マル秘情報）
        Dim SavedPassword As String      '保存パスワード
        Dim SameAsSaved As Boolean        '上記が現ユーザーと同じ自分のものか
    End Structure


    '**********************************************************
    '*	パスワード
    '**********************************************************
    Public Structure PwgStr
        Dim Managed As Boolean            'パスワード管理の使用権限
        Dim Group As Integer            '所属グループ
        Dim SavedPassword As String      '保存パスワード
        Dim SameAsSaved As Boolean            '上記が現ユーザーと同じ自分のものか
    End Structure

    '**********************************************************
    '*  共通 : Ｒｇｅ
    '**********************************************************
    Public Structure RgeStr
        '所 属：
        '抽 出：
        Dim Entered As Boolean      'I/O種類入力フラグ
        Dim nRowStt As Integer   '開始行
        Dim nRowEnd As Integer   '終了行
    End Structure


    '*****************************************************
    '*  行：データ
    '*  あふたーデータ    : * \TmpStr
    '*  データセッティング:   \SetStr
    '*  拡張書誌データ    :   \xpd
    '*****************************************************
    Public Structure RowStr
        Dim nRowS As Integer
        Dim ClipText As String
    End Structure

    '*********************************************
    '*  検索処理　条件
    '*********************************************
    Public Structure SchStr
        '共通
        '検索画面
        '検索実行
        Dim FollowMode As Integer		     '検索条件入力フロー（0：クリア、1：ANDリスト入力、2：ORリスト入力、3：結果表示）
        Dim bAnd As Boolean          'リスト入力（0：AND、1：OR）

        Dim ClipHeader As String		 '項目名
        Dim ClipCondition As String		 '項目記号値
        Dim ClipHiddenHeader As String     '隠し項目名
        Dim qClpHidVal1 As String    '隠し項目記号値１
        Dim qClpHidVal2 As String    '隠し項目記号値２
        Dim qClpHidVal3 As String    '隠し項目記号値３

        ''' <summary>
        ''' nZzc_NavMovSch treats an empty Sql as "no condition search is set" and refuses the
        ''' previous-match and next-match moves.
        ''' </summary>
        Dim Sql As String		    'あふたーデータ検索ＳＱＬ
        '再検索
        Dim bSciSet As Boolean      '再検索設定フラグ
        Dim ScienceCondition As String       '再検索記号
        Dim ScienceHeader As Integer      '再検索項目（引数：項目名）
        Dim qSciVal1 As String      '再検索項目値１（引数：検索内容１）
        Dim qSciVal2 As String      '再検索項目値２（引数：検索内容２）
        Dim nSciVal3 As Integer     '再検索項目値３（引数：範囲時、文字数）
    End Structure

    '***********************************************************
    '*	評価方法　色とランク評価
    '***********************************************************
    Public Structure ScrStr
        Dim HighlightColor As Color			 '色
        ''' <summary>
        ''' nZzc_NavMovSch compares column 1 of the list data with Screens(2).Result to tell which
        ''' rows matched the condition search.
        ''' </summary>
        Dim Result As String			 '評価内容
    End Structure

    '***********************************************************
    '*  選択処理
    '***********************************************************
    Public Structure SelStr
        '所 属：
        '抽 出：
        Dim Entered As Boolean      '入力有
        ''' <summary>
        ''' Before running the selection dialog "sel1", callers set Kind and preset Selected.
        ''' Afterwards they read Entered, where False means cancelled, and Selected, the chosen
        ''' number.
        ''' </summary>
        Dim Kind As String       '種類（"cla","grp",user等）
        Dim Selected As Integer      '選択数    データ関連用　連想
        Dim SelectedText As String       '選択データ　表示用
        ''' <summary>
        ''' CallMaster sets this before the class selection and then maps the entry one past the
        ''' last class to all classes; EditMaster and aZzc_MasReg do neither.
        ''' </summary>
        Dim bAll As Boolean      '全選択フラグ
        Dim SelectionCount As Integer     '選択数
        '共 通：
        Dim ClipText As String       '選択データ　クリップボード用
    End Structure


    '****************************************************************
    '*  Ｚ１６進数アドレス
    '****************************************************************
    Public Structure Z16Str
        Dim Changed As Boolean      '一文字限定入力フラグ（"\";;となった場合：クリップボード取得しMDB系順次追加）
        Dim Kind As Integer      '種類（１：通常、２（未使用）：全角、：３：短縮）

        Dim bNorNum As Boolean   '一文字限定入力指定（通常）
        Dim NormalMark As Boolean   '記号入力指定（通常）

        Dim bCorNum As Boolean   '一文字限定入力指定（全角）
        Dim CorrectMark As Boolean   '記号入力指定（全角）
    End Structure


#End Region

    '**********************************************************
    '*  Ａｓｉ操作
    '**********************************************************
    Private Sub ImportCustomers(ByVal qMrkFld As String, ByVal qMrkDat As String)

        ' Asks for confirmation, reads the import file as Shift-JIS text and splits it into rows
        ' and each row into fields. Each field is stored in AppData.q1ImpA at the ledger column
        ' mapped from the import item setting. RunDataOperation "imp" then applies the rows and
        ' the data file is reloaded. Cancelling, declining a retry or failing to split a row all
        ' end at ErrTxt.
        Dim bErr As Boolean = False
        Dim qSpl() As String
        Dim nFld As Integer = 0
        ' Maps field position to ledger column. The loops start at 1, so element 0 is not filled
        ' from the import item setting.
        Dim nFldCch() As Integer = New Integer() {0}
        Dim nFldS As Integer = 0
        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0
        Dim nRowZur As Integer = 0
        Dim qFileTxt As String = ""
        Dim qVal As String = ""
        Dim qFldA() As String = New String() {""}
        Dim qSplR() As String = New String() {""}

        ' a_ClpAryRow splits the import item setting into nFldS entries in qFldA, and the loop
        ' below turns each into a ledger column number with n_Cchg.
        AppUtilities.a_ClpAryRow(DataLoader.LocalSettings.ClipboardImportCombo, nFldS, qFldA)
        ReDim nFldCch(nFldS + 1)

        For nRow = 1 To nFldS
            nFldCch(nRow) = AppUtilities.n_Cchg(qFldA(nRow))
        Next

        'メッセージ表示
        AppUtilities.q0Msg = "「" & DataLoader.LocalSettings.FileDio & "」ファイルより、顧客データをインポートします。" & vbCrLf & vbCrLf & _
             "よろしいですか？"
        AppUtilities.q0Ttl = "■ インポート ■"
        ' Any answer other than 1 jumps to ErrTxt with bErr still False, so only the wait message
        ' is cleared and no error box appears.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then : GoTo ErrTxt : End If

        ' The wait message shown here is always cleared at ErrTxt, whichever way the routine ends.
        aZzc_Msg(True, "データをインポート中です・・・")

        'エラー種類：17,52,53，(share関連：18,19,20,21)
RtrTxt:
        ' On a read failure b_ErrRetry receives the error number and text. True jumps back to
        ' RtrTxt to read again. False abandons the import without the error box, because bErr
        ' stays False.
        Try
            Using o1Rdr As New StreamReader(DataLoader.LocalSettings.FileDio, System.Text.Encoding.GetEncoding("shift_jis"))
                qFileTxt = o1Rdr.ReadToEnd()
            End Using
        Catch ex As Exception
            With Err()
                If My.Forms.RetryDialog.b_ErrRetry(.Number, "ファイルエラー", .Description) = False Then : GoTo ErrTxt : End If
            End With
            GoTo RtrTxt
        End Try
        '最後の文末の改行は除く
        If AppUtilities.q_StrRit(qFileTxt, 2, 0) = vbCrLf Then
            qFileTxt = AppUtilities.q_StrLft(qFileTxt, qFileTxt.Length - 2, 0)
        ElseIf AppUtilities.q_StrRit(qFileTxt, 1, 0) = Chr(13) Then
            qFileTxt = AppUtilities.q_StrLft(qFileTxt, qFileTxt.Length - 1, 0)
        ElseIf AppUtilities.q_StrRit(qFileTxt, 1, 0) = Chr(10) Then
            qFileTxt = AppUtilities.q_StrLft(qFileTxt, qFileTxt.Length - 1, 0)
        End If

        '台帳行数設定(調整行)：クリップボード段階で設定可能
        AppUtilities.a_ClpAryRow(qFileTxt, nRowS, qSplR)
        ' The target array spans columns 0 to 73 and rows 0 to nRowS + 1. Rows are filled from 1,
        ' matching the row numbers from a_ClpAryRow.
        ReDim AppData.q1ImpA(73, nRowS + 1)

        For nRow = 1 To nRowS
            Try
                ' The data mark qMrkDat is stripped from the whole row. If Replace throws, the row
                ' is used unchanged.
                qVal = qSplR(nRow).Replace(qMrkDat, "")
            Catch ex As Exception
                qVal = qSplR(nRow)
            End Try
            'エラー：チェック変更
            '"\n"を""に。チェック重要！
            Try
                ' Line feeds left inside a row are removed. If this fails, qVal goes back to the
                ' raw row, which also undoes the qMrkDat removal above.
                qVal = qVal.Replace(vbLf, "")
            Catch ex As Exception
                qVal = qSplR(nRow)
            End Try

            '２次元配列へ格納
            Try
                qSpl = Split(qVal, qMrkFld)

                nFld = 0
                For Each qSplVal As String In qSpl
                    nFld += 1
                    '台帳最後の列まで来たらDo抜ける
                    If 73 <= nFld Then : Exit For : End If

                    AppData.q1ImpA(nFldCch(nFld), nRow) = qSplVal

                Next
            Catch ex As Exception
                ' Any exception while splitting or storing a row sets bErr and abandons the
                ' import. Rows after it are not read and RunDataOperation is not called.
                bErr = True
                GoTo ErrTxt
            End Try

        Next

        '台帳再表示
        If DataLoader.RunDataOperation("imp", nRowS, 0) = False Then : bErr = True
        Else
            'Lodは入力エラーがないことが条件
            'エラー：入力エラーの修正版
            If LoadDataFile() = False Then : AppData.q1Flw = "abt" : DialogLauncher.MainWindow.Close()
            End If
        End If

' Reached on success as well as on failure, so the wait message is always cleared; the error box
' appears only when bErr is True.
ErrTxt:
        aZzc_Msg(False, "しばらくお待ちください…")                        'メッセージ解除
        If bErr = True Then
            AppUtilities.q0Msg = "エラーのため、インポート処理ができませんでした。" & vbCrLf & vbCrLf & _
                "インポートファイル、及び「データ入出力」の項目指定をご確認ください。"
            AppUtilities.q0Ttl = "■ エラー ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If

    End Sub

    '**********************************************************
    '*  Ｃｏｏｃ：
    '*
    '*  そのコントロールが必要な場合もある
    '**********************************************************
    Private Sub aZzc_EdtCBTxt(ByRef oTxt As TextBox, ByVal qKnd As String)

        ' Maps a short edit command to the matching text box helper; a kind not listed falls
        ' through with no action.
        Select Case qKnd
            Case "udo" : AppUtilities.a_EdtTxtUndo(oTxt)              '元に戻す
            Case "cut" : AppUtilities.a_EdtTxtCut(oTxt)               '切り取り
            Case "cpy" : AppUtilities.a_EdtTxtCopy(oTxt)              'コピー
            Case "pst" : AppUtilities.a_EdtTxtPaste(oTxt)             '貼り付け
            Case "del"                                                '削除
            Case "all" : AppUtilities.a_EdtTxtAll(oTxt)               'すべて選択
        End Select
    End Sub

    '**********************************************************
    '*  共通 : マスタ呼出／登録／編集
    '*
    '*  qKnd  : 呼出元（aab:基本入力 aah:履歴入力 chg:一覧変更
    '*          scc:条件抽出一覧変更 sci:条件検索指定 xpd:拡張入力）
    '*  nCol, nRow : 呼出元のセル位置（１～）  qVal : セルの値（登録用）
    '*  処理は呼出元が設定した MasterData.MasterPrice（1:呼出 2:登録 3:編集）
    '**********************************************************
    Public Sub aZzc_Mas(ByVal qKnd As String, ByVal nCol As Integer, ByVal nRow As Integer, ByVal qVal As String)
        ' Stays 0 for the "aah" and "xpd" callers, which set the master kind themselves, and for
        ' any caller kind not listed.
        Dim nHed As Integer = 0                                     '基本入力の項目番号（1～36）

        ' Every call clears the previous selection and the loaded list before the master kind is
        ' chosen.
        With DataLoader.MasterData
            .MasterEntry = False                                    '選択なし
            .MasterSelection = ""
            .qClpAll = ""                                           'ファイルがまだないマスタに、前のマスタの一覧を残さない
            .nRowS = 0
            .nLen = 60                                              '文字項目の桁数
            ' Master files are kob5xm<kind><class>.msx: kinds 1001-1036 are the 36 text items of
            ' basic entry, 2001-2004 the text columns 3-6 of history entry (LegacyConverter and
            ' ExportMasterFiles use the same numbers), 3001 the text column of extended input.
            Select Case qKnd
                Case "aab" : nHed = nRow                            '行＝項目
                ' Example: list column 5 gives item 3, and so master kind 1003.
                Case "chg", "scc" : nHed = nCol - 2                 '3～38列＝項目1～36
                Case "sci" : nHed = nCol                            '条件項目（1～36）
                Case "aah"
                    ' Example: history column 4 gives master kind 2002, with its caption and IME
                    ' setting taken from that column.
                    .MasterKind = 2000 + (nCol - 2)
                    .MasterHeader = HeaderState.AahHeaderNames(nCol)
                    .MasterIme = HeaderState.AahImeEnabled(nCol)
                Case "xpd"
                    .MasterKind = 3001
                    .MasterHeader = HeaderState.ExportHeaderNames(1)
                    .MasterIme = HeaderState.ExportImeEnabled
            End Select
            If nHed <> 0 Then
                ' Items outside 1 to 36 have no master and leave before dispatch. Example: list
                ' column 40 gives item 38 and exits.
                If nHed < 1 Or nHed > 36 Then : Exit Sub : End If   '文字項目以外はマスタなし
                .MasterKind = 1000 + nHed
                .MasterHeader = HeaderState.HeaderNames(nHed)
                .MasterIme = HeaderState.ImeEnabled(nHed)
            End If
            ' No class chosen yet: start from the class of the current group.
            If .MasterClass = 0 Then .MasterClass = Groups(o1App.nGrpNow).ClassNumber
        End With

        ' The caller sets MasterPrice before calling; any other value only leaves the reset state
        ' above.
        Select Case DataLoader.MasterData.MasterPrice
            Case 1 : CallMaster()                                   'マスタ呼出
            Case 2 : aZzc_MasReg(qVal)                              'マスタ登録
            Case 3 : EditMaster()                                   'マスタ編集
        End Select
    End Sub

    '**********************************************************
    '*  共通 : マスタ呼出
    '**********************************************************
    Private Sub CallMaster()
        ' With more than one class, the user first picks a class, and the current MasterClass is
        ' passed as the preselected entry.
        If o1Max.MaxClasses > 1 Then                                'クラス数が２以上なら
            ResetSelectionState()                                       'グループ選択の初期処理
            SelectionState.Kind = "cla"                                'クラス選択フラグ
            SelectionState.Selected = DataLoader.MasterData.MasterClass                       '現在のクラスナンバー（内部管理用）
            SelectionState.bAll = True
            DialogLauncher.RunCommand("sel1", "")                               'セレクト画面へ
            If SelectionState.Entered = False Then : GoTo ExitSub__ : End If
            ' The entry one past the last class stands for all classes and is stored as -1.
            ' Example: with 3 classes, choosing 4 sets -1.
            If SelectionState.Selected = o1Max.MaxClasses + 1 Then
                DataLoader.MasterData.MasterClass = -1                   'マスタ呼出時クラス　全クラスは-1
            Else : DataLoader.MasterData.MasterClass = SelectionState.Selected            'マスタ呼出クラスナンバー
            End If
        End If
        ' MasterClass keeps its value between calls, so -1 can also remain from an earlier call;
        ' either way the user must confirm the slow all-class load.
        If DataLoader.MasterData.MasterClass = -1 Then                          '●全クラス選択
            AppUtilities.q0Msg = "＜全クラス＞選択は、長時間要する場合があります。" & vbCrLf & vbCrLf & _
                "全クラス選択で、よろしいですか？"
            AppUtilities.q0Ttl = "■ 全クラス選択 ■"
            If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then : GoTo ExitSub__ : End If
        End If

        aZzc_Msg(True, "しばらくお待ちください…")                '念のため処理時間がかかる場合に構える
        '□マスタデータのロード
        If DataLoader.LoadData("mas", "", "", "") = False Then
        Else
            '■入力ウインドウへ
            If DataLoader.MasterData.nRowS = 0 Then                    'タイトルのみで件数0の場合
                ' A load that succeeds with no rows only reports that this master is empty; the
                ' master window opens only when rows exist.
                AppUtilities.q0Msg = "マスタ呼出する " & DataLoader.MasterData.MasterHeader & " のデータがありません。"
                AppUtilities.q0Ttl = "■ マスタ呼出 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
            Else : DialogLauncher.RunCommand("mas1", "")                              '■入力
            End If
        End If
' Every exit, including a cancelled selection or a declined confirmation, passes here to clear the
' wait message.
ExitSub__:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    '**********************************************************
    '*  共通 : マスタ編集
    '**********************************************************
    Private Sub EditMaster()

        ' Same class selection as CallMaster, but without the all-classes setup, so the selected
        ' number is stored as it is.
        If o1Max.MaxClasses > 1 Then                               'クラス数が２以上なら
            ResetSelectionState()                                       'グループ選択の初期処理
            SelectionState.Kind = "cla"                                'クラス選択フラグ
            SelectionState.Selected = DataLoader.MasterData.MasterClass                       '現在のクラスナンバー（内部管理用）
            DialogLauncher.RunCommand("sel1", "")                                  'セレクト画面へ
            If SelectionState.Entered = False Then : GoTo ExitSub__ : End If
            DataLoader.MasterData.MasterClass = SelectionState.Selected
        End If

        ' The master window opens only if LoadData "mas" succeeds; a failed load just clears the
        ' message below.
        aZzc_Msg(True, "しばらくお待ちください…")                '念のため処理時間がかかる場合に構える
        '□マスタデータのロード
        If DataLoader.LoadData("mas", "", "", "") = False Then
        Else : DialogLauncher.RunCommand("mas1", "")
        End If                              '■入力

ExitSub__:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    '**********************************************************
    '*  共通 : マスタ登録
    '**********************************************************
    Private Sub aZzc_MasReg(ByVal qReg As String)
        ' Adds qReg as a new master entry for the chosen class. It loads that class's master,
        ' checks the entry limit, puts a "class TAB value CRLF" line in front of qClpAll, raises
        ' nRowS and saves with SaveData "mas".
        Dim oStrBld As System.Text.StringBuilder
        Dim nDBRet As Boolean

        ' A value that is empty or ends up empty after removing trailing white space is not
        ' registered; leading spaces are kept and count as content.
        If qReg.TrimEnd = "" Then : GoTo ExitSub__ : End If

        oStrBld = New System.Text.StringBuilder

        'クラスが複数なら：選択画面へ後、マスタロードへ
        If o1Max.MaxClasses > 1 Then                               'クラス数が２以上なら
            ResetSelectionState()                                       'グループ選択の初期処理
            SelectionState.Kind = "cla"                                'クラス選択フラグ
            SelectionState.Selected = DataLoader.MasterData.MasterClass                       '現在のクラスナンバー（内部管理用）
            DialogLauncher.RunCommand("sel1", "")                               'セレクト画面へ
            If SelectionState.Entered = False Then : GoTo ExitSub__ : End If
            DataLoader.MasterData.MasterClass = SelectionState.Selected
        End If

        aZzc_Msg(True, "しばらくお待ちください…")
        '□クラスマスタデータのロード
        If DataLoader.LoadData("mas", "", "", "") = False Then : GoTo ExitSub__ : End If

        ' Example: with MaxMasters at 1000 and 1000 entries already loaded, the entry is refused
        ' with a message.
        If DataLoader.MasterData.nRowS >= o1Max.MaxMasters Then
            AppUtilities.q0Msg = "既存のマスタ登録数（" & Format(DataLoader.MasterData.nRowS, "###,###,##0") & "）が、" & _
                 "最大マスタ登録数（" & Format(o1Max.MaxMasters, "###,###,##0") & "）に達していますので、これ以上マスタ登録できません。"
            AppUtilities.q0Ttl = "■ マスタ登録 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            GoTo ExitSub__
        End If

        '□更新クリップボードに追加
        DataLoader.MasterData.nRowS += 1
        With oStrBld
            .Append(DataLoader.MasterData.MasterClass.ToString & vbTab & qReg & vbCrLf)
            .Append(DataLoader.MasterData.qClpAll)
            DataLoader.MasterData.qClpAll = .ToString
        End With

        '□DB更新
        nDBRet = DataLoader.SaveData("mas", "", "")
        If nDBRet = False Then : GoTo ExitSub__ : End If

        'ダイアログ終化
        If DataLoader.LocalSettings.DiaFinishChecked = True Then
            AppUtilities.q0Msg = "マスタ登録いたしました。"
            AppUtilities.q0Ttl = "■ マスタ登録 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If
ExitSub__:
        aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

    '**********************************************************
    '*  検索 : 組合研究会ワークシート検索
    '**********************************************************
    Private Function FindInFormSheet() As Boolean
        ' Scans the history grid cell by cell, starting from the cell after the active one. It
        ' moves left to right over columns 1 to 7 and then down, wrapping from the last row to row
        ' 1. It stops at the first cell whose text contains FindState.Term1, with fuzzy matching
        ' per the local setting, or when it comes back to the start cell. Returns True only when a
        ' match was found and made active.
        Dim bFnd As Boolean = False             '戻り値

        '*検索する行（最初：左上、最後：右下)
        '
        '右下　（全対象フィールドを含む）
        Dim nColLst As Integer = 7           'あふたーデータ最後の列
        Dim nRowLst As Integer = 0
        Dim nCg As Integer = 0
        Dim nRow As Integer = 0

        Dim qVal As String = ""

        ' The result of nZzc_AahRowS is the last row searched; below 1 there is nothing to scan
        ' and False is returned.
        nRowLst = nZzc_AahRowS(0, 0.0)

        ' ActivePosition is 0-based, and the +1 turns it into the 1-based numbers used throughout
        ' the loop.
        Dim nColNow As Integer = DialogLauncher.HistoryWindow.Grid.ActivePosition.Column + 1
        Dim nRowNow As Integer = DialogLauncher.HistoryWindow.Grid.ActivePosition.Row + 1

        '数値が逆転（現在位置が検索長さを超える）
        If nRowLst < 1 Then : Return bFnd : End If
        ' A start beyond the searched area is moved to its last cell, so the first step wraps to
        ' column 1 of row 1.
        If nRowNow > nRowLst Then : nColNow = nColLst : nRowNow = nRowLst : End If
        If nColNow > nColLst Then : nColNow = nColLst : End If

        '<検索開始位置の確定>
        nCg = nColNow       '初期検索Ｃｏｌは現在位置
        nRow = nRowNow      '初期検索Ｒｏｗは現在位置

        Do
            ' Any exception in one step is swallowed, and the loop goes on to the next cell.
            Try
                '現在位置の１つ右
                nCg = nCg + 1
                ' Example with 7 columns and 10 rows: after column 7 of row 10 comes column 1 of
                ' row 1.
                If nCg > nColLst Then
                    nCg = 1
                    nRow = nRow + 1
                    If nRow > nRowLst Then : nRow = 1 : End If
                End If

                '*最後の判定（現在位置と一致すれば検索終了）
                If nRow = nRowNow And nCg = nColNow Then : Exit Do : End If

                '<検索>
                With DialogLauncher.HistoryWindow
                    ' Setting CellPosition, with a 0-based column and row, selects the cell whose
                    ' text CellText then returns.
                    .Grid.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCg - 1, nRow - 1)  '現在のセルの値
                    qVal = .Grid.CellText
                    If AppUtilities.n_Instr(qVal, FindState.Term1, DataLoader.LocalSettings.FindFuzzy, 1) > 0 Then
                        SheetHelper.MoveActive(.Grid, nCg, nRow)                          '●移動処理
                        bFnd = True
                        Exit Do
                    End If

                End With
            Catch ex As Exception
            End Try
        Loop

        FindInFormSheet = bFnd
    End Function

    '**********************************************************
    '*  検索 : あふたーデータ検索
    '**********************************************************
    Private Function FindInListSheet() As Boolean
        ' Searches list rows after the active one, wrapping to row 1. Each row is tested in
        ' columns 3 to 85 of AppData.q1AasA rather than in the sheet cells. The first row
        ' containing Term1 is made active, and the active column is kept. The current row is
        ' tested last, once the loop comes back round to it.
        Dim bFnd As Boolean = False             '戻り値

        Dim nCg As Integer = 0
        Dim nColNow As Integer = 0
        Dim nRow As Integer = 0
        Dim nRowNow As Integer = 0
        Dim nRowLst As Integer = 0

        Dim qVal As String = ""

        '*全対象フィールドを含む
        With DialogLauncher.ListWindow
            nRowLst = .GridSheet.MaxRows
            With .GridSheet
                nColNow = .ActivePosition.Column + 1
                nRowNow = .ActivePosition.Row + 1
            End With
        End With

        nRow = nRowNow      '初期検索Ｒｏｗは現在位置

        Do
            '最初は現在行の次の行を検索対象とする
            nRow = nRow + 1
            If nRow > nRowLst Then : nRow = 1 : End If

            'あふたーデータ数ループ
            For nCg = 3 To 85
                With DialogLauncher.ListWindow
                    If AppUtilities.n_Instr(AppData.q1AasA(nCg, nRow), FindState.Term1, DataLoader.LocalSettings.FindFuzzy, 1) > 0 Then               'シートを先にしては検索不可
                        '<検索一致行へ移動>
                        SheetHelper.MoveActive(.GridSheet, nColNow, nRow)                          '●移動処理
                        bFnd = True
                        GoTo Exi__
                    End If

                End With

            Next

            '最後（現在行）まで来たら終了
            If nRow = nRowNow Then : GoTo Exi__ : End If
        Loop
Exi__:
        FindInListSheet = bFnd
    End Function

    '**********************************************************
    '*  ファイル : グループ変更
    '**********************************************************
    Public Sub aZzc_SelGrp()

        '条件検索が掛かっていれば解除
        If ReleaseSearch("グループ変更") = False Then : Exit Sub : End If

        ' Opens the selection dialog in group mode with the current group preselected; cancelling
        ' or picking the same group changes nothing.
        ResetSelectionState()                                       'グループ選択の初期処理
        SelectionState.Kind = "grp"                                 'グループ選択フラグ
        SelectionState.Selected = o1App.nGrpNow                     '現在のグループ
        DialogLauncher.RunCommand("sel1", "")                       'セレクト画面へ
        If SelectionState.Entered = False Then : Exit Sub : End If
        If SelectionState.Selected = o1App.nGrpNow Then : Exit Sub : End If

        ' The new group number is set before the reload and is not put back if LoadDataFile fails;
        ' the main window is closed instead.
        o1App.nGrpNow = SelectionState.Selected                     'アプリ内作業グループ
        ' LoadDataFile asks the new group's password (CheckGroupPassword "chk"). A wrong or missing
        ' password, like a file error, ends the program there, as at startup.
        If LoadDataFile() = False Then
            AppData.q1Flw = "abt" : DialogLauncher.MainWindow.Close()
        End If
    End Sub

    '**********************************************************
    '*  表示 : 最新の情報に更新
    '*  bMnu : True=メニュ（条件検索が掛かっていれば解除を問い合わせる）
    '*         False=他の処理の後の再表示
    '**********************************************************
    Public Sub aZzc_Rfl(ByVal bMnu As Boolean)
        ' Reloads the data file and returns to the same customer. It remembers the key from
        ' GetCurrentId and the active row, then reloads. It then looks for the key in column 86 of
        ' AppData.q1AasA and moves to that row at column 3, before refreshing the navigation
        ' display.
        Dim qIdz As String = ""
        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0

        ' Reloading clears the search marks, so the menu first releases a set condition search.
        If bMnu = True Then
            If ReleaseSearch("最新の情報に更新") = False Then : Exit Sub : End If
        End If

        '現在の顧客
        qIdz = GetCurrentId()
        nRow = DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1

        ' A failed reload closes the main window with q1Flw "abt" and skips repositioning.
        If LoadDataFile() = False Then
            AppData.q1Flw = "abt" : DialogLauncher.MainWindow.Close()
            Exit Sub
        End If

        ' The same customer is found by its key. If it is gone, the same row number is kept.
        With DialogLauncher.ListWindow.GridSheet
            nRowS = .MaxRows
            For n As Integer = 1 To nRowS
                ' Example: a key found at row 12 moves there. If the key is gone, an old row 30
                ' with only 20 rows left gives row 20. With no rows, row 1 is used.
                If AppData.q1AasA(86, n) = qIdz Then : nRow = n : Exit For : End If
            Next
            If nRow > nRowS Then nRow = nRowS
            If nRow < 1 Then nRow = 1
            SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nRow)
        End With
        aZzc_NavDsp()
    End Sub

    '**********************************************************
    '*  表示 : 地図表示
    '**********************************************************
    Public Sub aZzc_Map()
        ' With map setting 2, the map address from MapForm opens in the browser without asking,
        ' and an empty address does nothing. Any other setting opens the map window.
        Dim qUrl As String = ""

        ' 初期値設定「地図の表示」がブラウザ（2）なら、同じ地図のアドレスをブラウザで開く
        If DataLoader.LocalSettings.nCboMap = 2 Then
            qUrl = MapForm.qMap_Url()
            If qUrl <> "" Then aZzc_Sit(False, qUrl)
            Exit Sub
        End If

        ' MapForm builds the address from the basic-entry sheet and shows the map.
        DialogLauncher.RunCommand("map1", "")
    End Sub

    '**********************************************************
    '*  ヘルプ : サイト表示
    '*  bCnf : True=ブラウザ起動前に問い合わせる
    '**********************************************************
    Public Sub aZzc_Sit(ByVal bCnf As Boolean, ByVal qUrl As String)
        ' Opens qUrl in the browser, asking first only when bCnf is True; any answer other than 1
        ' leaves without trying.
        Dim nRetErr As Integer = 0
        Dim qRetErr As String = ""

        If bCnf = True Then
            AppUtilities.q0Msg = "弊社サイトを表示するため、ブラウザを起動します。" & vbCrLf & vbCrLf & _
                "ブラウザを起動してよろしいですか？"
            AppUtilities.q0Ttl = "■ サイト表示 ■"
            If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then : Exit Sub : End If
        End If

        ' b_UrlExe catches the failure and returns its number and text.
        If My.Forms.RetryDialog.b_UrlExe(qUrl, "", nRetErr, qRetErr) = False Then
            ' The error box shows the number and text returned by b_UrlExe.
            AppUtilities.q0Msg = "ブラウザ起動中にエラーがありました。" & vbCrLf & vbCrLf & _
                "エラー内容(" & nRetErr.ToString & ")： " & qRetErr & vbCrLf & vbCrLf & _
                "インターネット接続環境等をご確認ください。"
            AppUtilities.q0Ttl = "■ ブラウザ起動エラー ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If
    End Sub

    '**********************************************************
    '*  共通 : [ENTER]／[TAB]キーのセル移動設定
    '*  nKnd : 0=両方（初期値設定の保存後） 1=基本入力 2=履歴入力
    '**********************************************************
    Public Sub aZzc_KeyCelMve(ByVal nKnd As Integer)
        ' nKnd 0 collects both sheets, 1 only the basic-entry sheet and 2 only the history grid.
        ' Any other value leaves the list empty, so nothing changes.
        Dim oXtaA As New List(Of GrapeCity.Win.ElTabelleSheet.Sheet)

        If nKnd = 0 Or nKnd = 1 Then oXtaA.Add(DialogLauncher.EntryWindow.XtaAab1)
        If nKnd = 0 Or nKnd = 2 Then oXtaA.Add(DialogLauncher.HistoryWindow.Grid)

        ' The local settings Tab キーでセル移動 / Enter キーでセル移動 are applied the way
        ' SheetHelper.InitializeSheet applies bCelTab / CellEnterKey in mode 11.
        For Each oXta As GrapeCity.Win.ElTabelleSheet.Sheet In oXtaA
            With oXta
                .ProcessTabKey = DataLoader.LocalSettings.bChkMveTab
                ' When set, Enter moves to the next cell and Shift+Enter moves back, through sheet
                ' shortcuts; otherwise both shortcuts are removed.
                If DataLoader.LocalSettings.MoveEntryChecked = True Then
                    .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Enter, _
                                   New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.MoveNextLeft}))
                    .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Enter Or Keys.Shift, _
                                   New GrapeCity.Win.ElTabelleSheet.KeyAction() {GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousRight}))
                Else
                    .ShortCuts.Remove(Keys.Enter)
                    .ShortCuts.Remove(Keys.Enter Or Keys.Shift)
                End If
            End With
        Next
    End Sub


#Region "印刷系"
    '**********************************************************
    '*  印刷 :　Chg
    '**********************************************************
    Private Function ChangePrinter(ByVal nOdr As Integer) As Boolean

        '状態を保管
        Static CachedValue As String = ""
        ' Two-step printer switch that keeps its state in the Static CachedValue. Step 1 saves the
        ' current default printer name and selects a printer through WMI. Step 2 restores the
        ' saved name and needs a prior step 1 to have one. Returns False only when the selection
        ' in step 1 fails.
        ChangePrinter = False

        Select Case nOdr
            Case 1                     'プリントウインドウ　ＯＫ後（実処理）
                ' A new PrintDocument reports the default printer in its PrinterSettings, so its
                ' name is captured before the default changes.
                Dim PrintData As New System.Drawing.Printing.PrintDocument
                CachedValue = PrintData.PrinterSettings.PrinterName                    '現在のプリンター名保存

                If SystemHelpers.SelectDefaultPrinterWmi() = False Then : GoTo Exi__ : End If

            Case 2
                ' The restore result goes to a dummy flag, and the function still returns True.
                AppUtilities.DummyFlag = SystemHelpers.bSrt_PrtSetWMI(CachedValue)
        End Select

        ChangePrinter = True
Exi__:
    End Function

    '**********************************************************
    '*  印刷 :　印刷／ＰＤＦ出力
    '*  nKnd : 1=印刷 2=ＰＤＦ出力（作成済みの印刷ドキュメントを出力）
    '**********************************************************
    Public Sub aZzc_PrnPdf(ByRef oXpv As C1.Win.C1Preview.C1PrintPreviewControl, _
                           ByRef oXpd As C1.C1Preview.C1PrintDocument, _
                           ByVal nKnd As Integer)
        ' Mode 1 prints the preview with the copy count and colour settings and reports any print
        ' error. Mode 2 asks for a PDF file name, then exports the prepared document, offering a
        ' retry after each failure.
        Dim nRetErr As Integer = 0
        Dim qRetErr As String = ""
        Dim qFil As String = ""

        Select Case nKnd
            Case 1                     '印刷
                Try
                    With oXpv.PreviewPane
                        '部数、白黒印刷（印刷前の指定）
                        .PrinterSettings.Copies = CShort(Math.Max(1, PrintPreviewHelper.Settings.CopySheets))
                        .PrinterSettings.DefaultPageSettings.Color = Not DataLoader.LocalSettings.bPrnMono
                        If AppData.b1PrnPrt = True Then
                            ' 印刷前の「プリンタを選択」: the print dialog picks the printer.
                            .Print()
                        Else
                            oXpd.Print(.PrinterSettings)                    '既定のプリンタ
                        End If
                    End With
                Catch ex As Exception
                    ' A print error is reported once and swallowed; nothing is retried.
                    AppUtilities.q0Msg = "印刷中にエラーがありました。" & vbCrLf & vbCrLf & _
                        "エラー内容： " & ex.Message & vbCrLf & vbCrLf & _
                        "プリンタの設定等をご確認ください。"
                    AppUtilities.q0Ttl = "■ 印刷エラー ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                End Try

            Case 2                     'ＰＤＦ出力
                ' The proposed file name follows the output kind: 2 is the list, 3 the information
                ' sheet, and anything else the address labels.
                Select Case PrintPreviewHelper.Settings.nKndOut
                    Case 2 : qFil = "一覧.pdf"
                    Case 3 : qFil = "情報.pdf"
                    Case Else : qFil = "宛名.pdf"
                End Select
                ' Cancelling the save dialog leaves before the wait message is shown.
                If AppUtilities.ShowSaveFileDialog(31, DataLoader.LocalSettings.FolderDio, qFil, qFil) = False Then : Exit Sub : End If

                aZzc_Msg(True, "ＰＤＦ出力中です・・・")
                ' ExportPdf opens the written file afterwards. A failure may be retried.
                Do While DocumentRenderHelpers.ExportPdf(oXpd, DataLoader.LocalSettings.bChkPdfDetail, qFil, nRetErr, qRetErr) = False
                    If My.Forms.RetryDialog.b_ErrRetry(nRetErr, "ＰＤＦ出力エラー", qRetErr) = False Then : Exit Do : End If
                Loop
                aZzc_Msg(False, "しばらくお待ちください…")
        End Select
    End Sub

#End Region

    '*******************************************************
    '*  Ｎａｖ移動（移動メニュ、ナビゲーション）
    '*  11:最初 12:前にジャンプ 13:前 21:後 22:後にジャンプ 23:最後
    '*  31:前の条件検索合致 32:後の条件検索合致
    '*******************************************************
    Public Sub aZzc_NavMov(ByVal nKnd As Integer)
        ' Computes the target row from nKnd, clamps it into 1 to the row count and stops if it
        ' equals the current row. Example: at row 3 with a jump of 10, code 12 gives -7, clamped
        ' to row 1.
        Dim nRowNow As Integer = 0
        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0
        Dim nJmp As Integer = 0
        Dim nUse As Integer = 0
        ' The view kind is read once at the start. "aas" is the list; other kinds are entry views
        ' that need save and lock handling around the move.
        Dim qKnd As String = AppData.q1AaaKnd

        With DialogLauncher.ListWindow.GridSheet
            nRowS = .MaxRows
            nRowNow = .ActivePosition.Row + 1
        End With
        If nRowS = 0 Then : Exit Sub : End If

        'ジャンプ移動の行数（初期値設定）
        nJmp = DataLoader.LocalSettings.JumpAasIndex
        ' Example: a JumpAasIndex of 0 falls back to MaxJumpAas.
        If nJmp < 1 Then nJmp = o1Max.MaxJumpAas

        Select Case nKnd
            Case 11 : nRow = 1
            Case 12 : nRow = nRowNow - nJmp
            Case 13 : nRow = nRowNow - 1
            Case 21 : nRow = nRowNow + 1
            Case 22 : nRow = nRowNow + nJmp
            Case 23 : nRow = nRowS
            Case 31, 32
                ' 0 means no match was found or no condition search is set; the message has
                ' already been shown.
                nRow = nZzc_NavMovSch(nKnd, nRowNow)
                If nRow = 0 Then : Exit Sub : End If           '合致なし（メッセージ表示済）
            Case Else : Exit Sub
        End Select
        If nRow < 1 Then nRow = 1
        If nRow > nRowS Then nRow = nRowS
        If nRow = nRowNow Then : Exit Sub : End If

        ' In basic or history entry the current customer is saved (or not) first, and the
        ' customer on the new row is then locked and loaded as the list's Enter does.
        If qKnd <> "aas" Then
            ' If the user cancels the save question, the move is abandoned before the lock on the
            ' current customer is released.
            If ConfirmSaveChanges() = False Then : Exit Sub : End If
            AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "aax", 0)     '排他解除
        End If

        With DialogLauncher.ListWindow.GridSheet
            ' The column stays as it is, and the +1 turns the 0-based column into the 1-based
            ' number passed to MoveActive.
            SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, .ActivePosition.Column + 1, nRow)
        End With
        aZzc_NavDsp()

        If qKnd <> "aas" Then
            ' A failed lock call is treated like "in use" (nUse 1), which switches back to the
            ' list instead of loading the customer.
            If DataLoader.HandleUniqueUsage(1, "aax", nUse) = False Then nUse = 1
            If nUse = 1 Then
                ' The customer is in use elsewhere (or the lock failed): back to the list.
                DialogLauncher.MainWindow.ResolveCategory("aas")
            ElseIf LoadAaxFile() = True Then
                ' In history entry, the cursor is placed on the row after the last history row, as
                ' the existing comment notes.
                If qKnd = "aah" Then aZzc_AahRow(5) '最後の履歴行の次行に移動
            End If
        End If
    End Sub

    '*******************************************************
    '*  Ｎａｖ前後件移動（条件　検索）
    '*	移動行を返す
    '*   検索されていない場合は０
    '*******************************************************
    Private Function nZzc_NavMovSch(ByVal nKnd As Integer, ByVal nRowNow As Integer) As Integer
        ' Returns the nearest row before (31) or after (32) nRowNow whose column 1 in q1AasA
        ' equals Screens(2).Result, or 0 if none. The search does not wrap. Example: with matches
        ' at rows 2 and 7 and the current row 5, code 31 gives 2 and code 32 gives 7.
        Dim nRet As Integer = 0 '移動件数
        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0
        Dim qKnd As String = ""

        ' An empty Sql means no condition search is set, so this is reported and 0 is returned
        ' without scanning.
        If SearchState.Sql = "" Then
            AppUtilities.q0Msg = "条件検索が設定されていません。"
            AppUtilities.q0Ttl = "■ 移動 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        Else
            Select Case nKnd
                Case 31
                    qKnd = "前"
                    For nRow = nRowNow - 1 To 1 Step -1
                        If AppData.q1AasA(1, nRow) = Screens(2).Result Then
                            nRet = nRow : Exit For
                        End If
                    Next

                Case 32
                    qKnd = "後"
                    nRowS = DialogLauncher.ListWindow.GridSheet.MaxRows
                    For nRow = nRowNow + 1 To nRowS
                        If AppData.q1AasA(1, nRow) = Screens(2).Result Then
                            nRet = nRow : Exit For
                        End If
                    Next
            End Select
            ' This message covers only a search that ran and found nothing; the unset case was
            ' reported above.
            If nRet = 0 Then
                AppUtilities.q0Msg = "現在より" & qKnd & "に、条件検索に合致した顧客はありませんでした。"
                AppUtilities.q0Ttl = "■ 移動 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            End If
        End If

        nZzc_NavMovSch = nRet

    End Function
End Module
