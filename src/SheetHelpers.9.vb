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
        o1App.NotifyDatabase = AppUtilities.q_AddYen(o1App.NotifyDatabase)

        ' ＭＤＢファイル：0＝共通（kob5x000.mdb）、1～MaxGroups＝グループ（kob5xNNN.mdb）
        ReDim AppData.q1FilA(o1Max.MaxGroups + 1)
        For nGrp = 0 To o1Max.MaxGroups
            AppData.q1FilA(nGrp) = o1App.NotifyDatabase & "kob5x" & AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0) & ".mdb"
        Next nGrp

        ' 画像／ＰＤＦフォルダ
        AppData.q1FolImg = o1App.NotifyDatabase & "img\"

        ' ローカルファイル（ＰＣ毎、実行フォルダ）
        AppData.q1FilLcl = qAppPth & "kob5.lcl"         'ローカル設定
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

        With DialogLauncher.SplashWindow.GridSheet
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
    '　　　　　　事前お知らせを表示する。メニュ／ツールバーからは、そのまま表示する。
    '-------------------------------------------------------------------------------
    Public Sub aZzc_Skd(ByVal bStt As Boolean)

        If Features.SkdEnabled = False Then Exit Sub

        If bStt = True Then
            If DataLoader.LocalSettings.ScheduleStartChecked = False Then Exit Sub
            ' 日付項目（nDte01～12）が未設定なら、起動時は何もしない
            If DataLoader.LocalSettings.HedScheduleComboIndex < 1 Then Exit Sub
        End If

        Call RunCommand("skd1", "")

    End Sub
#End Region

End Module
