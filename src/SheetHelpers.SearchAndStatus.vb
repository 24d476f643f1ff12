Option Strict Off
Option Explicit On

Partial Module SheetHelpers

#Region "aZzc_SetMdb/ファイルパスの設定"
    '-------------------------------------------------------------------------------
    '　処理概要：ファイルパスの設定
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：データフォルダ（o1App.NotifyDatabase）と、グループ別ＭＤＢファイル、画像フォルダ、
    '　　　　　　ローカルファイル（*.lcl）のパスを設定する。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_SetMdb()

        Dim nGrp As Integer = 0
        Dim qAppPth As String = ""

        ' 実行パス（末尾の￥あり）
        qAppPth = AppUtilities.q_AppPth(True)

        ' データフォルダ。未設定なら実行フォルダ（どこでも『顧客番』のコピーと同じく、exe と
        ' kob5xNNN.mdb／*.msx／img\ を同じフォルダに置く）。
        If o1App.NotifyDatabase = "" Then
            o1App.NotifyDatabase = qAppPth
        End If
        ' q_AddYen normalizes the folder before any path is built from it, because every file name
        ' below is appended directly onto this value.
        o1App.NotifyDatabase = AppUtilities.q_AddYen(o1App.NotifyDatabase)

        ' ＭＤＢファイル：0＝共通（kob5x000.mdb）、1～MaxGroups＝グループ（kob5xNNN.mdb）
        ReDim AppData.q1FilA(o1Max.MaxGroups + 1)
        For nGrp = 0 To o1Max.MaxGroups
            ' Slots 0 to MaxGroups are filled, and slot MaxGroups + 1 is left unset. The number is
            ' padded with "000" and the rightmost three characters are kept, so nGrp 12 gives
            ' "00012", then "012", then kob5x012.mdb.
            AppData.q1FilA(nGrp) = o1App.NotifyDatabase & "kob5x" & AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0) & ".mdb"
        Next nGrp

        ' 画像／ＰＤＦフォルダ
        AppData.q1FolImg = (o1App.NotifyDatabase & "img\").Replace("\"c, System.IO.Path.DirectorySeparatorChar)

        ' ローカルファイル（ＰＣ毎、実行フォルダ）
        AppData.q1FilLcl = qAppPth & "kob5.lcl"         'ローカル設定
        ' These local files are built from the executable folder, not from NotifyDatabase, so each
        ' PC keeps its own copy even when the data folder is shared.
        AppData.q1FilCol = qAppPth & "kob5col.lcl"      '列幅
        AppData.q1FilMal = qAppPth & "kob5mal.lcl"      '独自メーラ本文

    End Sub
#End Region

#Region "aZzc_Msg/処理中メッセージ"
    '-------------------------------------------------------------------------------
    '　処理概要：処理中メッセージの表示／消去
    '　引数　　：bDsp --- True=表示、False=消去
    '　　　　　　qMsg --- メッセージ
    '　戻り値　：なし
    '　機能説明：メインウインドウ下端のラベルにメッセージを出し、カーソルを砂時計にする。
    '　　　　　　消去時は、ラベルを空にしてカーソルを戻す。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Msg(ByVal bDsp As Boolean, ByVal qMsg As String)

        ' The cursor is switched before the label is touched, so it changes even when the label
        ' update below fails and is skipped.
        If bDsp = True Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If

        ' メインウインドウがまだ表示されていない、または破棄後のときは、ラベルへの表示を省く
        Try
            With DialogLauncher.MainWindow.BottomLabel
                If bDsp = True Then
                    .Text = qMsg
                Else
                    .Text = ""
                End If
                ' Refresh repaints the label immediately instead of waiting for the message loop,
                ' so the text appears before the caller's work continues.
                .Refresh()
            End With
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "aZzc_NavDsp/ナビゲーション表示"
    '-------------------------------------------------------------------------------
    '　処理概要：ナビゲーション（現在行／全行数）の表示
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：一覧の現在行と行数を、メインウインドウのナビゲーションシート４列目に表示する。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_NavDsp()

        Dim nRow As Integer = 0
        Dim nRowS As Integer = 0

        With DialogLauncher.ListWindow.GridSheet
            ' An empty list leaves nRow at 0, so the display reads "0 / 0". Otherwise the
            ' zero-based ActivePosition.Row is shifted by one, so the first row shows as "1 /
            ' 1,234".
            nRowS = .MaxRows
            If nRowS > 0 Then
                nRow = .ActivePosition.Row + 1
            End If
        End With

        Call SheetHelper.aXta_SetTxt(DialogLauncher.MainWindow.XtaNav1, 4, 1,
                                     Format(nRow, "#,##0") & " / " & Format(nRowS, "#,##0"), 1)

    End Sub
#End Region

#Region "aZzc_Skd/事前お知らせ"
    '-------------------------------------------------------------------------------
    '　処理概要：事前お知らせ（スケジュール）
    '　引数　　：bStt --- True=起動時、False=メニュ／ツールバー
    '　戻り値　：なし
    '　機能説明：起動時は、「事前お知らせを開始時に表示」が指定され、日付項目が設定されているときだけ
    '　　　　　　事前お知らせを表示する。メニュ／ツールバーからは、日付項目が未設定ならその旨を表示する。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Skd(ByVal bStt As Boolean)

        ' When the feature is disabled, both the startup call and the menu call return silently,
        ' with no message.
        If Features.SkdEnabled = False Then Exit Sub

        If bStt = True Then
            If DataLoader.LocalSettings.ScheduleStartChecked = False Then Exit Sub
            ' 日付項目（nDte01～12）が未設定なら、起動時は何もしない
            If DataLoader.LocalSettings.HedScheduleComboIndex < 1 Then Exit Sub
        ElseIf DataLoader.LocalSettings.HedScheduleComboIndex < 1 Then
            ' メニュ／ツールバーからは、日付項目の未設定を知らせる
            AppUtilities.q0Msg = "事前お知らせの日付項目が設定されていません。" & vbCrLf & vbCrLf _
                        & "（まず「初期値設定」で、事前お知らせの日付項目を設定してください）"
            AppUtilities.q0Ttl = "■ 日付項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        ' Startup reaches this line only when both local settings are set. The menu reaches it
        ' whenever a date item is chosen.
        Call RunCommand("skd1", "")

    End Sub
#End Region

#Region "aZzc_Sch/条件検索"
    '-------------------------------------------------------------------------------
    '　処理概要：条件検索
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：条件検索ウインドウを開く。条件検索が掛かっていないときは、前回の条件を
    '　　　　　　消去してから開く（実行／解除は、ウインドウの aSch_Main が行う）。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Sch()

        ' The previous condition is cleared only when no search is active (FollowMode other than
        ' 1). An active search keeps its condition, so the window opens with it still in place.
        If SearchState.FollowMode <> 1 Then
            Call ResetSearchState(True)
        End If

        Call RunCommand("sch1", "")

    End Sub
#End Region

#Region "aZzc_SchExe/条件検索実行"
    '-------------------------------------------------------------------------------
    '　処理概要：条件検索実行（一覧の検索結果マークの設定）
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：条件検索が掛かっているときだけ、SearchState.Sql で TblAax を検索し、一覧の
    '　　　　　　結果列（q1AasA(1,行)）に、合致＝Screens(2)、非合致＝Screens(3) をセットする。
    '　　　　　　顧客ファイルの削除／移動後の再読込みの後にも呼ばれる。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_SchExe()

        Dim nRow As Integer = 0
        Dim nHit As Integer = 0
        ' A HashSet gives a constant-time key lookup for each list row, and duplicate keys
        ' returned by the search collapse into one entry.
        Dim qIdzA As New HashSet(Of String)

        ' With no active search, this returns without showing a message and leaves the result
        ' column unchanged.
        If SearchState.FollowMode <> 1 Then Exit Sub

        Call aZzc_Msg(True, "条件検索を実行中です・・・")

        ' 合致した顧客キー → AppUtilities.LinkStringArray(1～nHit)
        If DataLoader.RunDataOperation("sch", 0, nHit) = False Then GoTo L_Exit

        ' 上限を超えた件数は、上限＋１で返る
        If nHit > o1Max.nAasRowS Then nHit = o1Max.nAasRowS
        ' For example, with nAasRowS 5000 an over-limit result comes back as 5001 and is cut to
        ' 5000, so only LinkStringArray(1) to (5000) are read.
        For nRow = 1 To nHit
            qIdzA.Add(AppUtilities.LinkStringArray(nRow))
        Next nRow

        With DialogLauncher.ListWindow.GridSheet
            For nRow = 1 To .MaxRows
                ' Every row receives one of the two marks. A row whose key is not among the hits
                ' is marked as non-matching, which also overwrites any older mark.
                If qIdzA.Contains(AppData.q1AasA(86, nRow)) Then     '86＝顧客キー
                    AppData.q1AasA(1, nRow) = Screens(2).Result
                Else
                    AppData.q1AasA(1, nRow) = Screens(3).Result
                End If
            Next nRow
            Call ApplyScreenColors(0)
            .Refresh()
        End With

        ' The "basic entry" band is updated here so it matches the new mark on the current row.
        Call aZzc_SchAab()

' Both the success path and a failed RunDataOperation arrive here, so the wait message and cursor
' are always cleared.
L_Exit:
        Call aZzc_Msg(False, "")

    End Sub
#End Region

#Region "aZzc_SchRls/条件検索解除"
    '-------------------------------------------------------------------------------
    '　処理概要：条件検索解除（一覧の検索結果マークの消去）
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：一覧の結果列を、すべて通常（Screens(1)）に戻す。SearchState の消去は、
    '　　　　　　呼び出し側（ResetSearchState(True)）が行う。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_SchRls()

        Dim nRow As Integer = 0

        With DialogLauncher.ListWindow.GridSheet
            For nRow = 1 To .MaxRows
                ' The existing marks are overwritten on every row, including rows that never
                ' matched.
                AppData.q1AasA(1, nRow) = Screens(1).Result
            Next nRow
            Call ApplyScreenColors(0)
            .Refresh()
        End With

        ' aZzc_SchAab reads SearchState.FollowMode as it stands at this moment, so the band colour
        ' depends on whether the caller has already cleared the search state.
        Call aZzc_SchAab()

    End Sub
#End Region

#Region "aZzc_SchAab/条件検索結果の基本入力表示"
    '-------------------------------------------------------------------------------
    '　処理概要：現在の顧客ファイルの条件検索結果を「基本入力」に表示
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：条件検索が掛かっているときは、「基本入力」上端の帯を、一覧の現在行の結果色
    '　　　　　　（合致＝Screens(2)、非合致＝Screens(3)）にする。掛かっていなければ元に戻す。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_SchAab()

        Dim nRow As Integer = 0
        ' Transparent is the colour kept when no search is active or the current row is outside
        ' the list.
        Dim oClr As Color = Color.Transparent

        If SearchState.FollowMode = 1 Then
            With DialogLauncher.ListWindow.GridSheet
                nRow = .ActivePosition.Row + 1
                ' This range check covers an empty list: with MaxRows 0, row 1 fails the test and
                ' the colour stays Transparent.
                If nRow >= 1 AndAlso nRow <= .MaxRows Then
                    If AppData.q1AasA(1, nRow) = Screens(2).Result Then
                        oClr = Screens(2).HighlightColor
                    Else
                        oClr = Screens(3).HighlightColor
                    End If
                End If
            End With
        End If

        ' 「基本入力」が破棄後のときは、表示を省く
        Try
            ' Setting the colour on a disposed window throws, and the Catch ignores that error.
            DialogLauncher.EntryWindow.PnlTop1.BackColor = oClr
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "aZzc_Scf/条件抽出"
    '-------------------------------------------------------------------------------
    '　処理概要：条件抽出／条件抽出一覧変更
    '　引数　　：bScc --- False=条件抽出（メニュ／ツールバー）、True=条件抽出一覧変更（aZzc_Scc）
    '　戻り値　：なし
    '　機能説明：条件検索に合致した顧客ファイル（一覧の結果列＝Screens(2)）を、条件抽出
    '　　　　　　ウインドウ、または条件抽出一覧変更ウインドウに表示する。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Scf(ByVal bScc As Boolean)

        Dim nRow As Integer = 0
        Dim nHit As Integer = 0
        Dim qTtl As String = "■ 条件抽出 ■"

        If bScc = True Then qTtl = "■ 条件抽出一覧変更 ■"

        If SearchState.FollowMode <> 1 Then
            AppUtilities.q0Msg = "条件検索が設定されていません。" & vbCrLf & vbCrLf &
                    "（まず「条件検索」で、条件検索を実行してください）"
            AppUtilities.q0Ttl = qTtl
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        ' The matches are counted from the marks already in the list, not by running the search
        ' again.
        With DialogLauncher.ListWindow.GridSheet
            For nRow = 1 To .MaxRows
                If AppData.q1AasA(1, nRow) = Screens(2).Result Then nHit += 1
            Next nRow
        End With

        ' A search that is active but matched no rows stops here, before either window is opened.
        If nHit = 0 Then
            AppUtilities.q0Msg = "条件検索に合致した顧客ファイルがありません。"
            AppUtilities.q0Ttl = qTtl
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        If bScc = False Then
            Call RunCommand("scf1", "")
            Exit Sub
        End If

        ' 合致した顧客ファイルの１件目～最後（合致件数の順番）
        ChangeRange.Entered = False
        ChangeRange.nRowStt = 1
        ' The range counts positions among the matched rows, not list rows. For example, matches
        ' on list rows 4, 9 and 20 give nHit 3 and a range of 1 to 3.
        ChangeRange.nRowEnd = nHit
        Call RunCommand("scc1", "")

        ' 保存されたときは、変更後の内容で条件検索をやり直す
        If ChangeRange.Entered = True Then
            ' Running the search again means edited customers that no longer match, or now match,
            ' get their marks updated. Because Entered was reset to False before the window
            ' opened, this runs only after a save.
            Call aZzc_SchExe()
        End If

    End Sub
#End Region

#Region "aZzc_Scc/条件抽出一覧変更"
    '-------------------------------------------------------------------------------
    '　処理概要：条件抽出一覧変更
    '　引数　　：なし
    '　戻り値　：なし
    '　機能説明：条件検索に合致した顧客ファイルを、一覧表形式で変更する（aZzc_Scf(True)）。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Scc()

        ' Calling with True takes the edit-list path and skips the plain extraction window.
        Call aZzc_Scf(True)

    End Sub
#End Region

End Module
