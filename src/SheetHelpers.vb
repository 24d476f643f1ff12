' Shared state and sheet routines for the customer entry sheet, the history grid and the list
' grid. Every routine reads its column settings from HeaderState or DataLoader.LocalSettings and
' asks for confirmation through AppUtilities.n_MsgBox, where a return of 1 means the user
' accepted, and only then changes a sheet. The history-row edits in aZzc_AahRow turn off redraw
' and AppUtilities.EventsEnabled, change the grid, call aZzc_AahSum to rebuild the running totals,
' then turn both back on and set AppData.b1Chg. The module-level structures carry data between
' calls: o1Row holds a cut or copied history row until a paste, o1Max sets the row limit, Screens
' supplies result colours, and MailItems is filled before the mlx1 command runs.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors

Partial Module SheetHelpers

    Public o1App As AppStr              'アプリマスター
    Public Barcode As BcfStr            'バーコードフォーマット
    Public Features As FncStr           'ファンクションキー
    Public FindState As FndStr          'Fnd
    Public HeaderState As HedStr        '初期値ファイル
    Public InputFormState As IpfStr     'iniファイル
    Public o1Max As MaxStr              '最大数
    ''' <summary>
    ''' Row clipboard for the history grid. nRowS is 0 while nothing has been copied and is set to 1
    ''' by a row cut or copy, and ClipText keeps that row's text for a later paste.
    ''' </summary>
    Public o1Row As RowStr              '行クリップボード
    Public SearchState As SchStr        '検索ファイル
    Public DialogState As DioStr        'ダイアログテンポラリ
    Public ChangeRange As RgeStr        'リジェックスファイル
    Public SelectionState As SelStr     'セレクトファイル
    Public PasswordState As PwdStr      'パスワードファイル
    Public GroupPasswordTemp As PwgStr  'パスワード解読ファイル
    Public Z16State As Z16Str           'Z16ファイル

    Public Groups() As GrpStr           '基本入力項目グループ
    ''' <summary>
    ''' ApplyScreenColors reads HighlightColor and Result from indexes 1 to 3, and from whatever
    ''' index it is passed as nScr.
    ''' </summary>
    Public Screens() As ScrStr          '画面数
    ''' <summary>
    ''' SendMail resizes this array to indexes 0 to 2 and fills only index 1 before running the mlx1
    ''' command.
    ''' </summary>
    Public MailItems() As MlxStr        '確認付メーラファイル（DBには入らない）
#Region "AabBrw(Aab1)(顧客プレオープン)"
    '-------------------------------------------------------------------------------
    '　処理概要：ブラウザ起動
    '　引数　　：なし
    '　戻り値　：なし
    '-------------------------------------------------------------------------------
    Public Sub OpenUrlInBrowser()

        Dim n1Ret As Integer = 0
        Dim q1Msg As String = ""
        Dim qAab1Url As String = ""

        ' nHedUrl is the entry-sheet column that holds the URL. A value of 0 means no column is
        ' configured, so the user gets an information box and nothing is opened.
        If HeaderState.nHedUrl = 0 Then
            AppUtilities.q0Msg = "ＵＲＬ項目が設定されていません。" & vbCrLf & vbCrLf &
                    "（まず「項目設定」で、ＵＲＬ項目を設定してください）"
            AppUtilities.q0Ttl = "■ ＵＲＬ項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        With DialogLauncher.EntryWindow
            ' Reads the URL cell at the configured column and trims the surrounding spaces. An
            ' empty result stops the routine in the check below.
            qAab1Url = SheetHelper.qXta_Get(.XtaAab1, 2, HeaderState.nHedUrl, 1, False).Trim           'ＵＲＬ
        End With

        If qAab1Url = "" Then
            AppUtilities.q0Msg = "ＵＲＬ（サイトアドレス）が入力されていません。" & vbCrLf & vbCrLf &
                    "ＵＲＬ項目をご確認ください。"
            AppUtilities.q0Ttl = "■ ＵＲＬ未入力 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        ' The customer name in AppData.q1Cst selects the behaviour. For one name, the value is
        ' treated as a folder path and shown in Explorer, and every other name opens it in the
        ' browser.
        Select Case AppData.q1Cst
            Case "サンプル商事"
                AppUtilities.q0Msg = "下記のフォルダを表示します。" & vbCrLf &
                        "「" & qAab1Url & "」" & vbCrLf & vbCrLf &
                        "よろしいですか？"
                AppUtilities.q0Ttl = "■ フォルダ表示 ■"
                ' Kind 2 is a confirmation box. Any answer other than 1, including a timeout,
                ' cancels without opening anything.
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

                ' Double quotes are stripped from the path before it is wrapped in quotes, so the
                ' /e argument stays one quoted path. For example, the input C:\a"b" becomes
                ' "C:\ab".
                Process.Start("EXPLORER.EXE", "/e, """ & qAab1Url.Replace("""", "") & """")
            Case Else
                AppUtilities.q0Msg = "「" & qAab1Url & "」" & vbCrLf &
                        "を表示するため、ブラウザソフトを起動します。" & vbCrLf & vbCrLf &
                        "よろしいですか？"
                AppUtilities.q0Ttl = "■ ブラウザ起動 ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

                If AppUtilities.q_StrLft(qAab1Url, 4, 0).ToLower <> "http" Then              'ＵＲＬ先頭にhttp：が無い場合は追加 '<H24.2.27
                    qAab1Url = "http://" & qAab1Url
                End If

                ' b_UrlExe returns False on failure and fills n1Ret and q1Msg with the error code
                ' and text, which are shown in the message. On success, nothing more happens.
                If My.Forms.RetryDialog.b_UrlExe(qAab1Url, "", n1Ret, q1Msg) = False Then
                    AppUtilities.q0Msg = "ブラウザ起動中にエラーがありました。" & vbCrLf & vbCrLf &
                            "エラー内容(" & n1Ret & ")： " & q1Msg & vbCrLf & vbCrLf &
                            "ＵＲＬ入力内容をご確認ください。"
                    AppUtilities.q0Ttl = "■ ブラウザ起動エラー ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                Else
                End If
        End Select

    End Sub
#End Region
#Region "AabFmtNum(Aab1)"
    '-----------------------------------------------------------------------------------
    '　処理概要：数値フォーマット処理
    '　備　考　：C(,.2)フォーマットは小数点があると小数点前３桁毎にカンマを入れ、
    '　　　　　：小数点以下は２桁まで表示するフォーマット
    '　引数　　：なし
    '　戻り値　：なし
    '-----------------------------------------------------------------------------------
    Public Sub FormatNumberCells()

        Dim m1Num As Decimal = 0
        Dim i1Col As Integer = 0

        ' Redraw stays off while the twelve cells are rewritten, so the sheet repaints once at the
        ' end instead of once per cell.
        With DialogLauncher.EntryWindow.XtaAab1
            .Redraw = False

            For i1Col = 1 To 12
                ' Position takes the column first, so this walks column 7, zero-based rows 12 to
                ' 23. Item i1Col maps to row 11 + i1Col, for example item 1 to row 12 and item 12
                ' to row 23. The same index selects the comma and digit settings in HeaderState.
                .CellPosition = New Position(7, 12 + i1Col - 1)     'Ｘマジック
                m1Num = AppUtilities.ParseDecimal(.CellText)

                ' A zero value passes HeaderState.bNumZero to FormatNumber to decide how zero is
                ' shown. Any non-zero value always passes True. AppData.n1KtaNum is shared by all
                ' twelve cells.
                Select Case m1Num
                    Case 0
                        '金額のみ
                        .CellText = AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(i1Col), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.NumberKetaCounts(i1Col), m1Num)
                    Case Else
                        '金額のみ
                        .CellText = AppUtilities.FormatNumber(HeaderState.NumberCommaEnabled(i1Col), True, AppData.n1KtaNum, HeaderState.NumberKetaCounts(i1Col), m1Num)
                End Select
            Next

            .Redraw = True
        End With
    End Sub
#End Region
#Region "AabImg(Aab1)(顧客プレオープン)"
    '-----------------------------------------------------------------------------
    '　処理概要：画像クリック時
    '　引数　　：nKnd：1=画像設定 -1=画像消去
    '　戻り値　：なし
    '-----------------------------------------------------------------------------
    Public Sub aZzc_AabImg(ByVal nKnd As Integer)

        Dim q1Fil As String = ""
        Dim qIdz As String = ""
        Dim qImgFil As String = ""

        ' The image file name comes from the current record's id with a .png extension. Setting
        ' and deleting therefore work on the same file, tied to that record.
        qIdz = GetCurrentId()
        q1Fil = BuildImageFileName(0, qIdz, ".png", False)

        Select Case nKnd
            Case 1
                ' The dialog starts in LocalSettings.qFolImg. A False return means the user
                ' cancelled, and nothing is written.
                If AppUtilities.ShowOpenFileDialog(21, DataLoader.LocalSettings.qFolImg, "", qImgFil, False, "") = False Then
                    Exit Sub
                End If

                Try
                    ' The chosen file is loaded as a Bitmap and saved as PNG under the record's
                    ' name, replacing any earlier image. Any format Bitmap can read is converted
                    ' this way.
                    Using o1Bmp As New System.Drawing.Bitmap(qImgFil)
                        With o1Bmp
                            .Save(q1Fil, System.Drawing.Imaging.ImageFormat.Png)
                            .Dispose()
                        End With
                    End Using
                    With DialogLauncher.EntryWindow
                        ' Shows the saved file in the picture cell of the entry sheet at column
                        ' 11, row 1.
                        SheetHelper.aXta_SetImgFil(.XtaAab1, 11, 1, q1Fil, 2)     'ＸＸマジック:画像データ入力列
                    End With
                Catch Ex As Exception
                    AppUtilities.q0Msg = vbTab & "画像ファイルエラーです。" & vbCrLf & vbCrLf &
                            "　＜ご不便をおかけして申し訳ございません＞" & vbCrLf & vbCrLf &
                            "エラー内容(" & Err.Number & ")： " & Err.Description
                    AppUtilities.q0Ttl = "■ 画像ファイルエラー ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                End Try
            ' For a delete, the picture cell is cleared first and the file is then deleted at
            ' once, outside the customer-file save, as the message warns. Any nKnd other than 1 or
            ' -1 does nothing.
            Case -1
                AppUtilities.q0Msg = "画像を消去します。" & vbCrLf & vbCrLf &
                        "（顧客ファイル保存に関係なく、直接消去します）" & vbCrLf & vbCrLf &
                        "よろしいですか？"
                AppUtilities.q0Ttl = "■ 画像消去 ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

                With DialogLauncher.EntryWindow
                    SheetHelper.aXta_SetImgObj(.XtaAab1, 11, 1, Nothing, 2)       'ＸＸマジック
                End With

                ' The result of the file delete is stored in DummyFlag and is not checked.
                AppUtilities.DummyFlag = AppUtilities.b_FilDel(q1Fil, 0, "")
        End Select
    End Sub
#End Region
#Region "AabMal(Aab1)(顧客プレオープン)"
    '-----------------------------------------------------------------------------------------
    '　処理概要：確認付メール起動  '<H26.6.27/H30.5.8
    '　引数　　：なし
    '　戻り値　：なし
    '-----------------------------------------------------------------------------------------
    Public Sub SendMail()

        Dim qAab1Mal As String = ""
        Dim qNme1 As String = ""
        Dim qNme2 As String = ""
        Dim qNme3 As String = ""

        ' MailColumn 0 means no mail column is configured.
        If HeaderState.MailColumn = 0 Then
            AppUtilities.q0Msg = "メール項目が設定されていません。" & vbCrLf & vbCrLf &
                    "（まず「項目設定」で、メール項目を設定してください）"
            AppUtilities.q0Ttl = "■ メール項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        With DialogLauncher.EntryWindow
            qAab1Mal = SheetHelper.qXta_Get(.XtaAab1, 2, HeaderState.MailColumn, 1, False)         'ＸＸマジック
        End With

        ' The only address check is the presence of "@". An empty cell, or text without "@", is
        ' refused.
        If InStr(qAab1Mal, "@") = 0 Then                                    '<H22.7.27
            AppUtilities.q0Msg = "メールアドレスが不正か、入力されていません。" & vbCrLf & vbCrLf &
                    "メールアドレスをご確認ください。"
            AppUtilities.q0Ttl = "■ メールアドレス不正 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        ' A LocalSettings.AabMailComboIndex of 2 selects the built-in mailer with confirmation.
        ' Every other value hands the address to the PC's default mail program.
        Select Case DataLoader.LocalSettings.AabMailComboIndex
            Case 2
                ' ReDim discards whatever the previous mail left in the array, so index 1 starts
                ' empty apart from the fields set below.
                ReDim MailItems(2)

                '確認付メール起動
                MailItems(1).MailAddress = qAab1Mal                             'メールアドレス

                With DialogLauncher.EntryWindow.XtaAab1
                    If HeaderState.SirColumn1 <> 0 Then
                        ' The SirColumn settings are 1-based column numbers, converted here to
                        ' 0-based, and row 1 is read. A setting of 0 skips that name, leaving it
                        ' empty.
                        .CellPosition = New Position(1, HeaderState.SirColumn1 - 1)     '敬称1項目
                        MailItems(1).Name1 = .CellText                                  '敬称1
                    End If

                    If HeaderState.SirColumn2 <> 0 Then
                        .CellPosition = New Position(1, HeaderState.SirColumn2 - 1)     '敬称2項目
                        MailItems(1).Name2 = .CellText                                  '敬称2
                    End If

                    If HeaderState.SirColumn3 <> 0 Then
                        .CellPosition = New Position(1, HeaderState.SirColumn3 - 1)     '敬称3項目
                        MailItems(1).Name3 = .CellText                                  '敬称3
                    End If
                End With

                ' LinkCount 1 tells the mlx1 command that the request came from the entry sheet.
                AppUtilities.LinkCount = 1                   'from Aab1
                DialogLauncher.RunCommand("mlx1", "")

            Case Else
                AppUtilities.q0Msg = "「" & qAab1Mal & "」を宛先にして、ＰＣ設定のメールソフトを起動します。" & vbCrLf & vbCrLf &
                        "（独自メーラを使用する場合は、「初期値設定」基本入力起動メーラ種類で、設定変更してください）" & vbCrLf & vbCrLf &
                        "よろしいですか？"
                AppUtilities.q0Ttl = "■ メーラ起動 ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
                ' Only the address is passed. The other arguments are left empty.
                My.Forms.RetryDialog.a_MailExe(qAab1Mal, "", "", "", "", "")

        End Select
    End Sub
#End Region
#Region "AahChkS(Aah1)(#1582)"
    '-----------------------------------------------------------------------------
    '　処理概要：チェック数表示
    '　引数　　：チェック数
    '　戻り値　：なし
    '-----------------------------------------------------------------------------
    Public Sub UpdateHistoryHeaderTotal(ByVal nChkS As Integer)

        Dim n1ChkS As Integer = 0

        ' A negative argument means "recount", so CountCheckedRows supplies the number. A zero or
        ' positive count is shown as given: passing 5 gives "（計：5）", while passing -1 counts the
        ' checked rows.
        Select Case nChkS
            Case Is < 0
                n1ChkS = CountCheckedRows()
            Case Else
                n1ChkS = nChkS
        End Select

        With DialogLauncher.HistoryWindow
            ' The caption of header 0 becomes the configured name at index 1, a line break, and
            ' the total in brackets.
            .Grid.ColumnHeaders(0).Caption =
                HeaderState.AahHeaderNames(1) & vbCrLf & "（計：" & n1ChkS.ToString & "）"
        End With
    End Sub
#End Region
#Region "AahRow(Aah1)"
    '-----------------------------------------------------------------------------------
    '　処理概要：行挿入・削除処理
    '　　　　　：行挿入・削除等は複数の場合も１行のみ処理（以降のイベントを生じさせる）
    '　備　考　：プログラムで行削除すると行削除イベント（b_BfrDlh）発生
    '　引数　　：nKnd：1=行挿入 2=行削除 3=行上移動 4=行下移動 5=最終行の次へ移動
    '　　　　　：　　　11=行切り取り 12=行コピー 13=行貼り付け
    '　戻り値　：なし
    '-----------------------------------------------------------------------------------
    Public Sub aZzc_AahRow(ByVal nKnd As Integer)

        Dim n1Row As Integer = 0        '行数（列ごと）
        Dim n1Col As Integer = 0
        Dim n1Rec As Integer = 0
        Dim n1Gyo As Integer = 0
        Dim q1ClpSav As String = ""
        Dim q1ClpUed As String = ""

        With DialogLauncher.HistoryWindow
            ' Pending events are processed before the grid is changed, so they do not fire during
            ' the edit.
            SheetHelper.aXta_DoEvents(.Grid)                        'イベント発生の前にＡＰを処理する('09.7.23)不要の可能性あり

            Select Case nKnd
                Case 1  '-------------------------------------------------------------------
                    '行挿入
                    Dim dPrc As Double = 0
                    ' nZzc_AahRowS returns the number of rows in use. Its second argument is
                    ' filled but not used here. At the maximum, inserting a row pushes the last
                    ' row off the grid, hence the warning.
                    n1Row = nZzc_AahRowS(0, dPrc)
                    If n1Row >= o1Max.nAahRowS Then
                        AppUtilities.q0Msg = "履歴行が最大数（" & Format(o1Max.nAahRowS, "###,###,##0") & "）に達していますので、行挿入すると最後の行が消失します。" & vbCrLf & vbCrLf &
                                "行挿入を実行してよろしいですか？"
                        AppUtilities.q0Ttl = "■ 履歴行挿入 ■"
                        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
                    End If

                    With .Grid
                        .Redraw = False
                        ' Turning EventsEnabled off stops the application's grid event handlers
                        ' from reacting to these programmatic changes, such as the row-delete
                        ' event noted in the header. The early exits all come before this point,
                        ' so the flag is always turned back on.
                        AppUtilities.EventsEnabled = False
                        ' ActivePosition.Row is 0-based and n1Gyo is 1-based, so each grid call
                        ' converts back with n1Gyo - 1.
                        n1Gyo = .ActivePosition.Row + 1
                        .InsertRow(n1Gyo - 1)                                           'Ｘマジック

                        ' Any insert, delete, move or paste shifts rows, so the running totals in
                        ' column 7 are rebuilt at once.
                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動
                        Try
                            ' Draws a thin grey border on columns 0 to 7 of the new row. Any
                            ' failure is ignored, so the insert still completes.
                            .SetBorder(New Range(0, n1Gyo - 1, 7, n1Gyo - 1),           'Ｘマジック
                                       New BorderLine(Color.DarkGray, BorderLineStyle.Thin),
                                       Borders.All)
                        Catch ex As Exception
                        End Try
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True

                Case 2  '-------------------------------------------------------------------
                    '行削除
                    With .Grid
                        n1Gyo = .ActivePosition.Row + 1 '1Jig
                        ' The main window's delete check box decides whether a row delete or cut
                        ' asks for confirmation first. When it is unchecked, the row is removed at
                        ' once.
                        If DialogLauncher.MainWindow.DeleteHeaderCheckBox.Checked = True Then
                            AppUtilities.q0Msg = "現在の履歴行（" & n1Gyo.ToString & "行目）を削除します。" & vbCrLf & vbCrLf &
                                    "行削除を実行してよろしいですか？"
                            AppUtilities.q0Ttl = "■ 履歴行削除 ■"
                            If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
                        End If

                        .Redraw = False
                        AppUtilities.EventsEnabled = False
                        .RemoveRow(n1Gyo - 1)                           '0Jig

                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True

                Case 3  '-------------------------------------------------------------------
                    '行上移動
                    With DialogLauncher.HistoryWindow.Grid
                        n1Col = .ActivePosition.Column + 1
                        n1Gyo = .ActivePosition.Row + 1
                        ' The first row cannot move up.
                        If n1Gyo <= 1 Then Exit Sub

                        .Redraw = False
                        AppUtilities.EventsEnabled = False
                        With DialogLauncher.HistoryWindow
                            ' The two rows are swapped by copying the text of columns 1 to 8, the
                            ' 1-based range used for the moves. The active row's text goes into
                            ' the row above, the upper row's text goes into the active row, and
                            ' the cursor follows. For example, from row 5, rows 4 and 5 swap and
                            ' the cursor lands on row 4.
                            q1ClpSav = SheetHelper.GetClipboardText(.Grid, 1, n1Gyo, 8, n1Gyo, 1)         '選択されてる行のクリップボードを保存
                            q1ClpUed = SheetHelper.GetClipboardText(.Grid, 1, n1Gyo - 1, 8, n1Gyo - 1, 1) '当該行の上の行のクリップボードを保存
                            SheetHelper.aXta_SetClpFlx(.Grid, 1, n1Gyo - 1, 8, n1Gyo - 1, q1ClpSav, 1, False)
                            SheetHelper.aXta_SetClpFlx(.Grid, 1, n1Gyo, 8, n1Gyo, q1ClpUed, 1, False)
                            SheetHelper.MoveActive(.Grid, n1Col, n1Gyo - 1)                          'カーソル移動処理
                        End With

                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True

                Case 4  '-------------------------------------------------------------------
                    '行下移動
                    With DialogLauncher.HistoryWindow.Grid
                        n1Col = .ActivePosition.Column + 1
                        n1Gyo = .ActivePosition.Row + 1
                        ' A row at or past the maximum row count cannot move down. Otherwise, the
                        ' swap below mirrors the move up, using the row below.
                        If n1Gyo >= o1Max.nAahRowS Then Exit Sub

                        .Redraw = False
                        AppUtilities.EventsEnabled = False
                        With DialogLauncher.HistoryWindow
                            q1ClpSav = SheetHelper.GetClipboardText(.Grid, 1, n1Gyo, 8, n1Gyo, 1)         '選択されてる行のクリップボードを保存
                            q1ClpUed = SheetHelper.GetClipboardText(.Grid, 1, n1Gyo + 1, 8, n1Gyo + 1, 1) '当該行の下の行のクリップボードを保存
                            SheetHelper.aXta_SetClpFlx(.Grid, 1, n1Gyo + 1, 8, n1Gyo + 1, q1ClpSav, 1, False)
                            SheetHelper.aXta_SetClpFlx(.Grid, 1, n1Gyo, 8, n1Gyo, q1ClpUed, 1, False)
                            SheetHelper.MoveActive(.Grid, n1Col, n1Gyo + 1)                          'カーソル移動処理
                        End With

                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True

                Case 5  '-------------------------------------------------------------------
                    '最終データ行の次の行へ移動
                    Dim m1Prc As Double = 0
                    ' The cursor goes to the first row after the data. With 10 rows used and a
                    ' maximum of 100, it goes to row 11. When the grid is full, it stays on the
                    ' last allowed row.
                    n1Row = nZzc_AahRowS(0, m1Prc)
                    Select Case n1Row
                        Case Is < o1Max.nAahRowS
                            n1Rec = n1Row + 1
                        Case Else
                            n1Rec = o1Max.nAahRowS
                    End Select
                    With DialogLauncher.HistoryWindow
                        SheetHelper.MoveActive(.Grid, 1, n1Rec)                               'カーソル移動処理
                    End With

                Case 11 '-------------------------------------------------------------------------------------
                    '行切り取り（削除）
                    With DialogLauncher.HistoryWindow.Grid
                        n1Gyo = .ActivePosition.Row + 1 '1Jig
                        If DialogLauncher.MainWindow.DeleteHeaderCheckBox.Checked = True Then
                            AppUtilities.q0Msg = "現在の履歴行（" & n1Gyo.ToString & "行目）を切り取り、行クリップボードにコピーします。" & vbCrLf & vbCrLf &
                                    "履歴行を切り取ってよろしいですか？"
                            AppUtilities.q0Ttl = "■ 履歴行切り取り ■"
                            If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
                        End If

                        .Redraw = False
                        AppUtilities.EventsEnabled = False
                        ' A cut stores the row's columns 1 to 7 in the row clipboard before
                        ' removing the row, so a later paste can restore it.
                        o1Row.nRowS = 1                                 '行クリップボード有り
                        o1Row.ClipText = SheetHelper.GetClipboardText(DialogLauncher.HistoryWindow.Grid, 1, n1Gyo, 7, n1Gyo, 1)  '行クリップボードをセット
                        .RemoveRow(n1Gyo - 1)                           '0Jig

                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True

                Case 12 '-------------------------------------------------------------------------------------
                    '行コピー
                    With DialogLauncher.HistoryWindow.Grid
                        n1Gyo = .ActivePosition.Row + 1     '1Jig
                    End With
                    ' A copy only fills the row clipboard. The grid is unchanged and AppData.b1Chg
                    ' is not set.
                    o1Row.nRowS = 1                                         '行クリップボード有り
                    o1Row.ClipText = SheetHelper.GetClipboardText(DialogLauncher.HistoryWindow.Grid, 1, n1Gyo, 7, n1Gyo, 1)  '行クリップボードをセット

                Case 13 '-------------------------------------------------------------------------------------
                    '行貼り付け
                    If o1Row.nRowS = 0 Then
                        AppUtilities.q0Msg = "行クリップボードに、貼り付ける行データがありません。" & vbCrLf & vbCrLf &
                                "履歴行コピー及び履歴行切り取りを実行後、履歴行貼り付けを実行してください。"
                        AppUtilities.q0Ttl = "■ 履歴行貼り付け ■"
                        AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                        Exit Sub
                    End If

                    Dim m1Prc As Double = 0
                    n1Row = nZzc_AahRowS(0, m1Prc)
                    ' The row count is compared with the maximum. For example, 99 used rows plus 1
                    ' pasted row against a maximum of 100 goes over, so the user is warned that
                    ' the last rows will be lost.
                    If n1Row + o1Row.nRowS > o1Max.nAahRowS Then
                        AppUtilities.q0Msg = "行データを貼り付けると、最後の方の行が最大履歴行数をオーバーして消失します。" & vbCrLf & vbCrLf &
                                "履歴行貼り付けを実行しますか？"
                        AppUtilities.q0Ttl = "■ 履歴行貼り付け ■"
                        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub
                    End If

                    With DialogLauncher.HistoryWindow.Grid
                        .Redraw = False
                        AppUtilities.EventsEnabled = False
                        n1Gyo = .ActivePosition.Row + 1
                        ' A blank row is inserted at the active row and filled from the clipboard,
                        ' so the existing rows move down by one.
                        .InsertRow(n1Gyo - 1)                                           'Ｘマジック
                        SheetHelper.aXta_SetClpFlx(DialogLauncher.HistoryWindow.Grid, 1, n1Gyo, 7, n1Gyo, o1Row.ClipText, 1, False)    '貼り付け
                        aZzc_AahSum()

                        .KeyAction(KeyAction.ColHome)             '移動

                        Try
                            .SetBorder(New Range(0, n1Gyo - 1, 7, n1Gyo - 1),           'Ｘマジック
                                       New BorderLine(Color.DarkGray, BorderLineStyle.Thin),
                                       Borders.All)
                        Catch ex As Exception
                        End Try
                        AppUtilities.EventsEnabled = True
                        .Redraw = True
                    End With
                    AppData.b1Chg = True
            End Select
        End With

    End Sub
#End Region
#Region "AahSum(Aah1)(#1582)"
    '-----------------------------------------------------------------------------
    '　処理概要：集計処理
    '　引数　　：なし
    '　戻り値　：なし
    '-----------------------------------------------------------------------------
    Public Sub aZzc_AahSum()

        ' Events stay off for the whole recount, because every cell write below would otherwise
        ' fire the grid's change handlers.
        AppUtilities.EventsEnabled = False

        Dim m1Sum As Double = 0.0   '合計値
        Dim n1Ttl As Integer = 0    '合計データ行数
        Dim n1Row As Integer = 0    '行数（列ごと）
        Dim n1LstGyo As Integer = 0
        Dim m1Row As Double = 0.0   '1行金額
        ' The number editor of column 7 supplies the digit format used to write each running
        ' total.
        Dim b1Num As NumberEditor = CType(DialogLauncher.HistoryWindow.Grid(7, 0).Editor, NumberEditor) '金額               'Xマジック

        With DialogLauncher.HistoryWindow
            SheetHelper.aXta_DoEvents(.Grid)                        'イベント発生の前にＡＰを処理する
        End With
        With DialogLauncher.HistoryWindow.Grid
            .Redraw = False

            ' Starting from the last row the grid reports as holding data, the scan moves upward
            ' to the last row whose column 6 is not empty. If every such cell is empty, n1LstGyo
            ' stays 0.
            n1Ttl = .LastDataPosition.Row + 1
            For n1Row = n1Ttl To 1 Step -1
                .CellPosition = New Position(6, n1Row - 1) '6:行数を求める判断列
                If .CellText <> "" Then
                    n1LstGyo = n1Row
                    Exit For
                Else
                    Continue For
                End If
            Next

            ' Column 7 is cleared below that row, so totals left from removed or moved rows
            ' disappear. With n1LstGyo 0, the whole column is cleared.
            For n1Row = n1LstGyo + 1 To n1Ttl
                .CellPosition = New Position(7, n1Row - 1)    '7:金額
                .CellText = ""
            Next

            ' Column 7 holds a running total of column 6. Text that cannot be converted is skipped
            ' by the empty Catch. For example, the values 100, "abc" and 50 give 100, 100 and 150.
            For n1Row = 1 To n1LstGyo
                Try
                    .CellPosition = New Position(6, n1Row - 1) '6:行数を求める判断列
                    m1Sum += CDbl(.CellValue)
                Catch ex As Exception
                End Try
                .CellPosition = New Position(7, n1Row - 1)    '7:金額
                m1Row = m1Sum
                ' A running total of exactly 0 is shown as a blank cell instead of 0.
                If m1Row = 0 Then
                    .CellText = ""
                Else
                    .CellValue = Format(m1Sum, b1Num.DisplayFormat.Digit)
                End If
            Next
            .Redraw = True
        End With
        AppUtilities.EventsEnabled = True
    End Sub
#End Region
#Region "AasFixCol(Aas1)(#1833,#1857)"
    ''' <summary>
    ''' A LocalSettings.nAasFixColS of 0 freezes only the first column. Any other count freezes two
    ''' more columns than configured, so 3 freezes 5.
    ''' </summary>
    Public Sub aZzc_AasFixCol(ByRef oXta As Sheet)

        With oXta
            '固定列の設定
            If DataLoader.LocalSettings.nAasFixColS = 0 Then
                .FreezeColumns = 1
            Else
                .FreezeColumns = DataLoader.LocalSettings.nAasFixColS + 2
            End If

        End With
    End Sub
#End Region
#Region "AasScr(Aas1)(#1898)"
    '-----------------------------------------------------------------------------
    '　処理概要：色を付ける(#1898)
    '　引数　　：nScr：0=結果により色分け 他=結果列をその画面色にする
    '　戻り値　：なし
    '-----------------------------------------------------------------------------
    Public Sub ApplyScreenColors(ByVal nScr As Integer)

        Dim n1Rec As Integer = 0
        Dim n1Rows As Integer = 0
        Dim clr1 As Color = Nothing
        Dim clr2 As Color = Nothing
        Dim q1Rsl1 As String = ""
        Dim q1Rsl2 As String = ""

        With DialogLauncher.ListWindow.GridSheet
            .Redraw = False

            ' Every row up to MaxRows is coloured, not only the rows that hold data.
            n1Rows = .MaxRows
            Select Case nScr
                Case 0
                    ' In mode 0, each row's result cell is coloured by its result text from
                    ' AppData.q1AasA(1, row). A match with screen 2's result uses screen 2's
                    ' colour, then screen 3's is tried, and anything else uses screen 1's colour.
                    ' If screens 2 and 3 share the same text, screen 2 wins.
                    clr1 = Screens(2).HighlightColor
                    q1Rsl1 = Screens(2).Result
                    clr2 = Screens(3).HighlightColor
                    q1Rsl2 = Screens(3).Result
                    For n1Rec = 1 To n1Rows
                        .CellPosition = New Position(0, n1Rec - 1)    '0:結果セル
                        Select Case AppData.q1AasA(1, n1Rec)        'Ｘマジック１＝結果列
                            Case q1Rsl1
                                .CellBackColor = clr1
                            Case q1Rsl2
                                .CellBackColor = clr2
                            Case Else
                                .CellBackColor = Screens(1).HighlightColor
                        End Select
                    Next n1Rec
                Case Else
                    ' In any other mode, the whole result column takes the colour of
                    ' Screens(nScr), so nScr must be an index that exists in Screens.
                    .Columns(0).BackColor = Screens(nScr).HighlightColor       '結果列
            End Select

            '罫線
            Try
                ' Draws a thin grey border around every row of the result column. Any error here
                ' is ignored, so the colours already set stay in place.
                .SetBorder(New Range(0, 0, 0, n1Rows - 1),      'Ｘマジック
                           New BorderLine(Color.DarkGray, BorderLineStyle.Thin), Borders.All)
            Catch ex As Exception
            End Try

            .Redraw = True
        End With
    End Sub
#End Region

End Module
