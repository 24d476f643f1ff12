' Manages one PDF file per sheet row for the current customer. Each row maps to a file path built
' from the row number and the current identifier, and the file can be attached, deleted or opened.
' Load sets up the sheet while it is hidden. Shown then fills columns 2 and 8 from the saved "pdf"
' data and flags column 1 with whether each row's file exists, and closing writes those two
' columns back under the same key. Cell button clicks are routed by column to the attach, delete
' and open routines, which rebuild the path and existence flag at click time.
Imports GrapeCity.Win.ElTabelleSheet

Public Class PdfForm
  Private Const z2FrmMinHei As Integer = 400    'フォーム（基底）高さ
  Private Const z2FrmMinWid As Integer = 700    'フォーム（基底）幅
  Private Const z2FrmTtl As String = "ＰＤＦ管理"

  Private Sub PdfForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    ' Saves columns 2 and 8 over rows 1 to nPdfS, the same ranges aPdf_SetCon loads, so the saved
    ' data and the sheet stay in step; the result is not checked and the close is never cancelled,
    ' even if saving fails.
    AppUtilities.DummyFlag = DataLoader.SaveData _
    ("pdf", SheetHelper.GetClipboardText(XtaPdf1, 2, 1, 2, SheetHelpers.o1Max.nPdfS, 1),
           SheetHelper.GetClipboardText(XtaPdf1, 8, 1, 8, SheetHelpers.o1Max.nPdfS, 1))

  End Sub

  'ＰＤＦ管理：表示されたとき
  Private Sub PdfForm_Shown(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles Me.Shown

    ' Runs after Load, so aPdf_Prp has already sized and formatted the sheet before any data is
    ' placed into it.
    aPdf_SetCon()  '読込処理

    With Me.XtaPdf1
      .Visible = True
      .Focus()
    End With
    AppUtilities.a_FrmCtr(Me, False)  '開始時、データ取得時のフォーム中央表示（画面が乱れないように）
    SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")  'ステータスバーにコメント表示（clr = True：＜クリア＞）

  End Sub

  'ＰＤＦ管理：ロード時
  Private Sub PdfForm_Load(ByVal sender As Object, _
                           ByVal e As System.EventArgs) Handles Me.Load

    ' The sheet stays hidden during setup and loading, and becomes visible only in the Shown
    ' handler.
    Me.XtaPdf1.Visible = False

    AppUtilities.a_FrmHid(Me)

    aPdf_Prp()

  End Sub

  'Ｘプレッド：ボタンがクリックされたセル
  Private Sub XtaPdf1_CellNotify(ByVal sender As Object, _
                                 ByVal e As CellNotifyEventArgs) _
                                 Handles XtaPdf1.CellNotify

    Dim bChg As Boolean = False
    Dim bBtn As Boolean = False
    Dim bUp As Boolean = False

    ' OnCellNotify reports through its ByRef flags; only a button click is acted on here, and bChg
    ' and bUp are discarded.
    SheetHelper.OnCellNotify(XtaPdf1, e, 1, bChg, bBtn, bUp)
    If bBtn = True Then  'ボタンがクリックされた場合
      aPdf_Btn(e)
    End If

  End Sub

  Private Sub XtaPdf1_ColumnWidthChanged(ByVal sender As Object, _
                                         ByVal e As ResizedEventArgs) _
                                         Handles XtaPdf1.ColumnWidthChanged

    SheetHelper.aXta_ColWid(Me.XtaPdf1)  '列幅変更後

  End Sub

  Private Sub XtaPdf1_GotFocus(sender As Object, e As EventArgs) Handles XtaPdf1.GotFocus

    SheetHelper.OnGotFocus(XtaPdf1)  'フォーカスを取得したとき

  End Sub

  Private Sub XtaPdf1_KeyDown(ByVal sender As Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) _
                              Handles XtaPdf1.KeyDown

    Dim bChg As Boolean = False
    Dim bUp As Boolean = False

    ' The 11 passed here is the same value that aPdf_Prp sets as nOprMod.
    SheetHelper.aXta_KeyDwn(XtaPdf1, e, 11, bChg, bUp)

  End Sub

  Private Sub XtaPdf1_KeyPress(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                               Handles XtaPdf1.KeyPress

    Dim bNul As Boolean = False

    SheetHelper.aXta_KeyPrs(e, bNul)

  End Sub

  Private Sub XtaPdf1_KeyUp(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyEventArgs) _
                            Handles XtaPdf1.KeyUp

    SheetHelper.aXta_KeyUpp(XtaPdf1, e)  'キーリリース時処理

  End Sub

  Private Sub XtaPdf1_LeaveCell(ByVal sender As Object, _
                                ByVal e As LeaveCellEventArgs) _
                                Handles XtaPdf1.LeaveCell

    SheetHelper.aXta_LeaveCel(XtaPdf1)  'セルを離れるとき

  End Sub

  '前面プリケーションを閉じる
  Private Sub BtnClo1_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles BtnClo1.Click

    Me.Close()  'フォームを閉じる

  End Sub

  'ヘルプを表示
  Private Sub HelpButton_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles HelpButton.Click

    SheetHelpers.ShowHelpTopic(Me, "pdf1")

  End Sub

#Region "★内部使用関数"

  'ＰＤＦ管理：読み込み処理
  Private Sub aPdf_SetCon()

    ' bOpe receives the existence result from BuildImageFileName for each row and is written
    ' straight into column 1 as that row's flag.
    Dim bOpe As Boolean = False           'OK
    Dim iRow As Integer = 0               '行
    Dim qClpGyo As String = ""            '行データ（クリップボードフォーマット）
    Dim qClpTbl As String = ""            'テーブルデータ（クリップボードフォーマット）
    Dim qFilPdf As String = ""            'ＰＤＦファイル（フルパス）
    Dim qIdzPrn As String = ""            '印刷識別名


    '行データの読込
    AppUtilities.DummyFlag = DataLoader.LoadData _
    ("pdf", "", qClpGyo, qClpTbl)

    '行データのセット
    SheetHelper.aXta_SetClpFlx(XtaPdf1, 2, 1, 2, SheetHelpers.o1Max.nPdfS, qClpGyo, 1, False)

    'テーブルデータのセット
    SheetHelper.aXta_SetClpFlx(XtaPdf1, 8, 1, 8, SheetHelpers.o1Max.nPdfS, qClpTbl, 1, False)

    ' The identifier is fetched once and reused for every row, so all existence checks are made
    ' against the same identifier.
    qIdzPrn = SheetHelpers.GetCurrentId() '印刷用識別名の取得

    ' --------------------------
    ' ＰＤＦのチェック
    ' --------------------------
    For iRow = 1 To SheetHelpers.o1Max.nPdfS
      'ＰＤＦファイル（フル）の設定
      qFilPdf = SheetHelpers.BuildImageFileName(iRow, qIdzPrn, ".pdf", bOpe)
      'ＰＤＦ有無の設定
      SheetHelper.aXta_SetBol(XtaPdf1, 1, iRow, bOpe)
    Next iRow

  End Sub

  Private Sub aPdf_Prp()

    SheetHelpers.ApplyFormStyle(Me, Me.ContentContainer, True, z2FrmTtl) 'フォームプロパティの設定

    SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3)) 'Ｘプレッドの基本プロパティの設定

    With SheetHelper.CurrentSettings
      .nOprMod = 11          '操作モード [+1：行＋4：列＋8：付属] => [11：行列付属]
      .CellEditEnabled = False       'セル編集[T/F] => [不可]
      .bResizeCol = True     '"列幅"の変更 [T：Ｘ軸変更可] => [Ｘ軸変更可]
      .nScrBar = 5           ' スクロールバー　[0:なし 5:らくちん]
      .BorderStyleIndex = 2           '枠線の種類 => [2:明るい影]
      .nRowS = SheetHelpers.o1Max.nPdfS '最大行
      .nRowHei = 23      '行の高さデフォルト
    End With

    SheetHelper.InitializeSheet(XtaPdf1)  'セルの初期設定

    'フォーマット（文字）の設定
    SheetHelper.aXta_FmtTxt(XtaPdf1, 2, -1, True, 60, False)
    ' Columns 2 and 8 are the two columns loaded and saved as text, so both get the same text
    ' format.
    SheetHelper.aXta_FmtTxt(XtaPdf1, 8, -1, True, 60, False)

    '行交替行根の設定
    SheetHelper.aXta_RowClr(XtaPdf1, AppData.o1ClrEdt1, AppData.o1ClrEdt2)

    ' Column 1 holds the existence flag and column 7 the path information; both are locked so that
    ' only this code changes them.
    SheetHelper.aXta_Lock(XtaPdf1, 1, 1, 1, SheetHelpers.o1Max.nPdfS)  '制御行ロック
    SheetHelper.aXta_Lock(XtaPdf1, 7, 1, 7, SheetHelpers.o1Max.nPdfS)  'ＰＤＦにへのパス情報ロック

    With Me.XtaPdf1  'Ｘプレッドのプロパティの設定

      .Columns(1).Width = 500

      .Dock = DockStyle.Fill

    End With

    'ツールチップの設定
    AppUtilities.ShowToolTip(Me.HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    Me.BottomLabel.Text = "顧客に関する資料を管理できます。"

    ' The minimum size is 700 wide by 400 high, taken from the constants above.
    Me.MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)  'フォームの最小サイズの定義

  End Sub

  'クリックされたボタンに応じて処理を分ける
  Private Sub aPdf_Btn(ByVal e As CellNotifyEventArgs)
    Dim bExi As Boolean = False
    Dim nCol As Integer = 0
    Dim nRow As Integer = 0
    Dim qFilPdf As String = ""           'ＰＤＦファイル（フル）
    Dim qIdzPdf As String = ""           '印刷用識別名

    ' Cell positions are zero-based, so adding 1 gives one-based numbers. For example, a button at
    ' Position.Column 2, Row 0 gives nCol 3 and nRow 1, which attaches a PDF to row 1.
    nCol = e.Position.Column + 1
    nRow = e.Position.Row + 1

    ' The path and existence are recomputed on every click rather than read from column 1, so a
    ' file removed outside the program is reported as missing by delete and open.
    qIdzPdf = SheetHelpers.GetCurrentId() '印刷用識別名の取得

    'ＰＤＦファイル（フル）の設定
    qFilPdf = SheetHelpers.BuildImageFileName(nRow, qIdzPdf, ".pdf", bExi)

    Select Case nCol
      Case 3 'ＰＤＦファイルのセット
        Call aPdf_PdfSet(nRow, qFilPdf)
      Case 4 'ＰＤＦファイルをクローズ
        Call aPdf_PdfCls(nRow, qFilPdf, bExi)
      Case 5 'ＰＤＦファイルを開いて表示
        Call aPdf_PdfDsp(nRow, qFilPdf, bExi)
      ' Columns 9, 10 and 11 are matched but run nothing, so their buttons have no effect.
      Case 9 '顧客ファイルへ取込
      Case 10 '顧客ファイルを開いて表示
      Case 11 '各シートの該当行・列にコピー（2021年04月12日）
    End Select
  End Sub

  'クリアボタンが押されたとき
  Private Sub aPdf_PdfCls(ByVal nRow As Integer,
                          ByVal qFilPdf As String,
                          ByVal bExi As Boolean)

    Dim nErr As Integer = 0
    Dim qErr As String = ""      'エラー内容

    ' When the file is missing, only an information message is shown and the sheet is left
    ' untouched.
    If bExi = False Then  '指定されたファイルが存在しない場合にメッセージ表示
      AppUtilities.q0Msg = nRow.ToString & "行目のＰＤＦは存在しません。"
      AppUtilities.q0Ttl = "■ ＰＤＦ非存在 ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

    Else  '"指定されたＰＤＦ ファイルが存在する場合に続行"

      '------------------------------------------
      'メッセージの表示
      '------------------------------------------
      AppUtilities.q0Msg = nRow.ToString & "行目のＰＤＦを消去します。" & vbCrLf & vbCrLf & _
                    "（顧客ファイル保存に関係なく、直接ＰＤＦを消去します）" & vbCrLf & vbCrLf & _
                    "よろしいですか？"
      AppUtilities.q0Ttl = "■ ＰＤＦ消去 ■"

      ' Deletion goes ahead only when the confirmation dialog returns 1; any other result leaves
      ' both the file and the sheet unchanged.
      If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then
        Exit Sub '終了

      Else
        'PDFファイルの消去
        If AppUtilities.b_FilDel(qFilPdf, nErr, qErr) = False Then
          ' If the delete fails, the routine stops before touching the sheet, so column 1 still
          ' shows the file as present.
          AppUtilities.q0Msg = vbTab & "ＰＤＦファイルエラーです。" & _
          vbCrLf & vbCrLf & "エラー内容(" & nErr & ")： " & qErr
          AppUtilities.q0Ttl = "■ ＰＤＦファイルエラー ■"
          AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
          Exit Sub
        End If

        'ＰＤＦにへのパス情報削除
        SheetHelper.aXta_SetBol(XtaPdf1, 1, nRow, False)
        ' After a successful delete, the column 1 flag is cleared and column 2 is emptied, and
        ' FormClosing later saves that emptied text.
        SheetHelper.aXta_SetTxt(XtaPdf1, 2, nRow, "", 1)  '顧客ファイルの日付

      End If

    End If
  End Sub

  '表示ボタンが押されたとき
  Private Sub aPdf_PdfDsp(ByVal nRow As Integer,
                          ByVal qFilPdf As String,
                          ByVal bExi As Boolean)

    Dim bErr As Boolean = False
    Dim nErr As Integer = 0
    Dim qErr As String = ""      'エラー内容

    If bExi = False Then  '指定されたファイルが存在しない場合にメッセージ表示
      AppUtilities.q0Msg = nRow.ToString & "行目のＰＤＦは存在しません。"
      AppUtilities.q0Ttl = "■ ＰＤＦ非存在 ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

    Else '"指定されたPDF ファイルが存在する場合に続行"

      Dim psi As New System.Diagnostics.ProcessStartInfo
      Dim p As New System.Diagnostics.Process

      ' WaitForExit runs on the UI thread, so the form does not respond until the started viewer
      ' process exits.
      Try
        With psi
          ' PDFファイルへのパスを設定
          .FileName = qFilPdf
          ' 新しいウィンドウを開く
          .CreateNoWindow = False
          ' 通常のウィンドウで開く
          .WindowStyle = ProcessWindowStyle.Normal
        End With

        ' PDFファイルを開く
        p.StartInfo = psi
        ' Start returns False when an already running viewer opened the file without a new
        ' process. The form waits here only when a new viewer process was started.
        If p.Start() Then
          ' プロセスの終了を待つ
          p.WaitForExit()
        End If
      Catch ex As Exception
        bErr = True
        ' Err.Number and Err.Description are filled from the caught exception and are carried into
        ' the message shown below.
        nErr = Err.Number
        qErr = Err.Description
      Finally
        ' Dispose runs whether or not Start succeeded; it releases the Process object but does not
        ' close a viewer that was started.
        p.Dispose()
      End Try

    End If

    ' An exception while opening the file leads to the error message.
    If bErr = True Then
      AppUtilities.q0Msg = vbTab & "ＰＤＦファイルエラーです。" & _
      vbCrLf & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" & _
      vbCrLf & vbCrLf & "エラー内容(" & nErr & ")： " & qErr
      AppUtilities.q0Ttl = "■ ＰＤＦファイルエラー ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

    End If

  End Sub

  'ファイルセットボタンが押されたとき
  Private Sub aPdf_PdfSet(ByVal nRow As Integer,
                          ByVal qFilPdf As String)

    Dim bErr As Boolean = False
    Dim nErr As Integer = 0
    Dim qErr As String = ""      'エラー内容
    ' qFilTmp receives the path chosen in the dialog, which becomes the copy source; the
    ' destination is the row's built path qFilPdf, so any existing file for that row is the
    ' target.
    Dim qFilTmp As String = ""   '一時ファイル

    ' 選択(選択されたファイル名)したファイルパス
    If AppUtilities.ShowOpenFileDialog(31, DataLoader.LocalSettings.qFolImg, "", qFilTmp, False, "") = False Then
      ' A cancelled or failed dialog returns before anything is copied or flagged.
      Exit Sub
    End If

    Try
      ' FileDialog で選択されたファイルを DataLoader.LocalSettings.qFolImg へコピー
      If AppUtilities.TryCopyFile(True, qFilTmp, qFilPdf, nErr, qErr) = False Then
        ' A failed copy jumps past the flag update to the shared error message, so column 1 is set
        ' only when the copy succeeded; column 2 is not changed by attaching.
        bErr = True
        GoTo Sub_Exit
      End If

      'ＰＤＦにへのパス情報設定
      SheetHelper.aXta_SetBol(XtaPdf1, 1, nRow, True)

    Catch ex As Exception
      bErr = True
      nErr = Err.Number
      qErr = Err.Description
    End Try

' Reached both by the GoTo after a failed copy and by normal fall-through, so the message is shown
' only when bErr was set on either path.
Sub_Exit:

    If bErr = True Then
      AppUtilities.q0Msg = vbTab & "ＰＤＦファイルエラーです。" & _
    vbCrLf & vbCrLf & "　＜ご不便をおかけして申し訳ございません＞" & _
    vbCrLf & vbCrLf & "エラー内容(" & nErr & ")： " & qErr
      AppUtilities.q0Ttl = "■ ＰＤＦファイルエラー ■"
      AppUtilities.DummyCount = AppUtilities.n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
    End If

  End Sub

#End Region

End Class
