' Lets the user pick which fields an import or export uses, showing one of two sheets chosen by
' DialogState.Kind: 11 is import, 12 or 72 is export. On Load, aIoh_Prp sets up only the sheet for
' that kind: the import combo list, or the export field names and colours. On Shown, aIoh_SetCon
' restores earlier choices from LocalSettings, then shows and focuses that sheet. Bulk buttons
' rewrite the sheet through aIoh_BtnImp or aIoh_BtnExp. Only the decide button copies the sheet
' back into LocalSettings (bIoh_Sve, then aIoh_SetDat) before closing.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet


Public Class ImportExportForm
	'データ入出力項目指定

#Region "定数"

	'***********************************************************************
	'定数定義
	'***********************************************************************
	Private Const z2FrmTtl As String = "データ入出力項目指定"
	''' <summary>
	''' Minimum width passed to MinimumSize in aIoh_Prp; the minimum height there is fixed at 600.
	''' </summary>
	Private Const z2FrmMinWid As Integer = 720

#End Region

	'イベント区画****************************************************************

	Private Sub ioh1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		'Load時

		Me.ImportSheet.Visible = False
		' Both sheets start hidden and only Shown reveals one, so a Kind other than 11, 12 or 72
		' leaves both hidden.
		Me.XtaExp1.Visible = False

		'非表示ならば表示
		a_FrmHid(Me)

		'画面初期設定
		aIoh_Prp()
	End Sub

	''' <summary>
	''' Runs after Load, so aIoh_SetCon writes into a sheet that aIoh_Prp has already built, with
	''' its rows and combo list in place.
	''' </summary>
	Private Sub ioh1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		'Show後

		'前回値をコントロールに設定
		aIoh_SetCon()

		'処理中メッセージの表示
		aZzc_Msg(False, "しばらくお待ちください…")

		'初期表示タブを決定
		Select Case DialogState.Kind
			Case 11
				'インポート

				'表示
				With Me.ImportSheet
					.Visible = True
					.Focus()
				End With

			Case 12, 72
				'変換フィールドエクスポート
				'チェックフィールドエクスポート

				'表示
				With Me.XtaExp1
					.Visible = True
					.Focus()
				End With

		End Select

		'フォームの表示をコントロールが始まる位置へ
		a_FrmCtr(Me, False)
	End Sub

	Private Sub BtnAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll1.Click
		'インポート全項目順指定クリック

		'全項目順を設定
		aIoh_BtnImp(1)
	End Sub

	''' <summary>
	''' The save runs before Close, while the sheet cells can still be read; bIoh_Sve's result goes
	''' only into DummyFlag.
	''' </summary>
	Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
		'決定クリック

		'****************************************
		'データ保存
		'****************************************
		DummyFlag = bIoh_Sve()
		'****************************************

		'****************************************
		'フォームクローズ
		'****************************************
		Me.Close()
		'****************************************

	End Sub

	''' <summary>
	''' Closes without calling aIoh_SetDat, so LocalSettings keep the values they had when the form
	''' opened.
	''' </summary>
	Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
		'取消クリック

		'****************************************
		'フォームクローズ
		'****************************************
		Me.Close()
		'****************************************

	End Sub

	''' <summary>
	''' Kind 2 in aIoh_BtnExp sets a fixed pattern of rows on, not half of whatever rows exist.
	''' </summary>
	Private Sub BtnHlf2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportHalfButton.Click
		'エクスポート半チェックオンクリック

		'半チェックオンを設定
		aIoh_BtnExp(2)
	End Sub

	Private Sub BtnHlp1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
		'ヘルプクリック

		'ヘルプウィンドウ起動
		ShowHelpTopic(Me, "ioh1")

	End Sub

	''' <summary>
	''' Kind 3 points every import row at list entry 73, the "do not import" item built in aIoh_Prp.
	''' </summary>
	Private Sub BtnNon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNon1.Click
		'インポート全しないクリック

		'なしを設定
		aIoh_BtnImp(3)
	End Sub

	Private Sub BtnOff2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOff2.Click
		'エクスポート全チェックオフクリック

		'全部チェックオフを設定
		aIoh_BtnExp(3)
	End Sub

	''' <summary>
	''' Kind 1 ticks every row in both check columns of the export sheet.
	''' </summary>
	Private Sub BtnOnn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOnn2.Click
		'エクスポート全チェックオンクリック

		'全部チェックオンを設定
		aIoh_BtnExp(1)

	End Sub

	''' <summary>
	''' Kind 2 maps rows 1 to 36 onto the 36 text items and sends every later row to entry 73.
	''' </summary>
	Private Sub BtnStr1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStr1.Click
		'インポート文字項目順指定クリック

		'文字項目順を設定
		aIoh_BtnImp(2)

	End Sub

	''' <summary>
	''' The three flags are fresh locals given to OnCellNotify, and their values after the call are
	''' not used here.
	''' </summary>
	Private Sub XtaExp1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaExp1.CellNotify
		'Xta1 CellNotify時
		Dim b1Kst As Boolean = False
		Dim bCbo As Boolean = False
		Dim bEnt As Boolean = False

		'Xta1 通知時処理
		OnCellNotify(Me.XtaExp1, e, 1, bCbo, b1Kst, bEnt)

	End Sub

	Private Sub XtaExp1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaExp1.ColumnWidthChanged
		'Xta1 列幅変更時

		'Xta1 列幅補正
		aXta_ColWid(Me.XtaExp1)

	End Sub

	Private Sub XtaExp1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaExp1.GotFocus
		'Xta1 フォーカス取得時

		'Xta1 フォーカス取得時処理
		SheetHelper.OnGotFocus(Me.XtaExp1)

	End Sub

	Private Sub XtaExp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaExp1.KeyDown
		'Xta1 KeyDown時

		Dim b1Kst As Boolean = False
		Dim bEnt As Boolean = False

		'Xta1 KeyDown時処理
		aXta_KeyDwn(Me.XtaExp1, e, 11, b1Kst, bEnt)

	End Sub

	Private Sub XtaExp1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaExp1.KeyPress
		'Xta1 KeyPress時

		Dim bEnt As Boolean = False

		'Xta1 KeyPress時処理
		aXta_KeyPrs(e, bEnt)

	End Sub

	Private Sub XtaExp1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaExp1.KeyUp
		'Xta1 KeyUp時

		'Xta1 KeyUp時処理
		aXta_KeyUpp(Me.XtaExp1, e)

	End Sub

	Private Sub XtaExp1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaExp1.LeaveCell
		'セルからフォーカスが離れる時

		'Xta1 セルからフォーカスが離れる時
		aXta_LeaveCel(Me.XtaExp1)

	End Sub

	''' <summary>
	''' Same forwarding as the export sheet handlers, with ImportSheet as the target sheet.
	''' </summary>
	Private Sub XtaImp1_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ImportSheet.CellNotify
		'Xta1 CellNotify時
		Dim b1Kst As Boolean = False
		Dim bCbo As Boolean = False
		Dim bEnt As Boolean = False

		'Xta1 通知時処理
		OnCellNotify(Me.ImportSheet, e, 1, bCbo, b1Kst, bEnt)

	End Sub

	Private Sub XtaImp1_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ImportSheet.ColumnWidthChanged
		'Xta1 列幅変更時

		'Xta1 列幅補正
		aXta_ColWid(Me.ImportSheet)

	End Sub

	Private Sub XtaImp1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportSheet.GotFocus
		'Xta1 フォーカス取得時

		'Xta1 フォーカス取得時処理
		SheetHelper.OnGotFocus(Me.ImportSheet)

	End Sub

	Private Sub XtaImp1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ImportSheet.KeyDown
		'Xta1 KeyDown時

		Dim b1Kst As Boolean = False
		Dim bEnt As Boolean = False

		'Xta1 KeyDown時処理
		aXta_KeyDwn(Me.ImportSheet, e, 11, b1Kst, bEnt)

	End Sub

	Private Sub XtaImp1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ImportSheet.KeyPress
		'Xta1 KeyPress時

		Dim bEnt As Boolean = False

		'Xta1 KeyPress時処理
		aXta_KeyPrs(e, bEnt)

	End Sub

	Private Sub XtaImp1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ImportSheet.KeyUp
		'Xta1 KeyUp時

		'Xta1 KeyUp時処理
		aXta_KeyUpp(Me.ImportSheet, e)

	End Sub

	Private Sub XtaImp1_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ImportSheet.LeaveCell
		'セルからフォーカスが離れる時

		'Xta1 セルからフォーカスが離れる時
		aXta_LeaveCel(Me.ImportSheet)

	End Sub

	'作成区画********************************************************************

	Private Sub aIoh_BtnExp(ByVal nKnd As Integer)
		'エクスポート全部チェック設定

		Dim nBun As Integer = 0
		Dim nRow As Integer = 0

		'設定

		With Me.XtaExp1
			' Redraw is turned off during the row-by-row writes so the sheet repaints once, when
			' it is turned back on below.
			.Redraw = False

			Select Case nKnd
				' The outer loop runs nBun through 3 and then 7 (Step 4), and nBun - 1 turns these
				' into zero-based columns 2 and 6, the two check columns.
				Case 1
					'全部チェックオンを設定

					For nBun = 3 To 7 Step 4
						For nRow = 1 To .MaxRows
							' Position takes the column first and the row second, both zero-based,
							' hence nBun - 1 and nRow - 1 on the one-based counters.
							.CellPosition = New Position(nBun - 1, nRow - 1)
							.CellValue = True
						Next
					Next

				' Column 2 is on for rows 1 to 18; column 6 is on for rows 1-6, 13-18 and 25-30.
				' With 36 rows, each column ends with 18 on and 18 off, and any row past 30 is off
				' in both.
				Case 2
					'全項目を半分チェック

					For nRow = 1 To .MaxRows
						.CellPosition = New Position(2, nRow - 1)
						Select Case nRow
							Case 1 To 18
								.CellValue = True
							Case Else
								.CellValue = False
						End Select
					Next

					For nRow = 1 To .MaxRows
						.CellPosition = New Position(6, nRow - 1)
						Select Case nRow
							Case 1 To 6, 13 To 18, 25 To 30
								.CellValue = True
							Case Else
								.CellValue = False
						End Select
					Next

				Case 3
					'全部チェックオフを設定

					For nBun = 3 To 7 Step 4
						For nRow = 1 To .MaxRows
							.CellPosition = New Position(nBun - 1, nRow - 1)
							.CellValue = False
						Next
					Next

			End Select

			.Redraw = True
		End With

	End Sub

	Private Sub aIoh_BtnImp(ByVal nKnd As Integer)
		'インポート全部項目順指定

		Dim nRow As Integer = 0

		'設定

		With Me.ImportSheet
			.Redraw = False

			Select Case nKnd
				' Each row n gets list entry n, so with 36 rows the first 36 items are used in
				' order.
				Case 1
					'全項目順を設定
					For nRow = 1 To .MaxRows

						aXta_SetCbo(Me.ImportSheet, 2, nRow, nRow)

					Next

				' Rows 1 to 36 take the matching text item; for example row 40 falls to Case Else
				' and gets 73, the "do not import" entry.
				Case 2
					'文字項目順を設定

					For nRow = 1 To .MaxRows
						Select Case nRow
							Case 1 To 36
								aXta_SetCbo(Me.ImportSheet, 2, nRow, nRow)
							Case Else
								aXta_SetCbo(Me.ImportSheet, 2, nRow, 73)
						End Select
					Next

				Case 3
					'なしを設定

					For nRow = 1 To .MaxRows
						aXta_SetCbo(Me.ImportSheet, 2, nRow, 73)
					Next

			End Select

			.Redraw = True
		End With

	End Sub

	Private Sub aIoh_Prp()
		'画面初期設定

		Dim nCol As Integer = 0
		Dim nRow As Integer = 0
		Dim nBun As Integer = 0
		Dim sLis() As String
		Dim s1Ins As String = ""

		' ReDim gives indexes 0 to 74; entries 1 to 72 are filled by the four loops and entry 73
		' is set by hand, while 0 and 74 stay Nothing.
		ReDim sLis(74)

		'初期設定

		'フォーム初期設定
		ApplyFormStyle(Me, OuterContainer, True, z2FrmTtl)

		Select Case DialogState.Kind
			Case 11
				'インポート

				s1Ins = "インポート"

				'タブを非表示に
				With Me.TabControl
					.Dock = DockStyle.Fill
					' The export page is hidden and the tab control fills the form, so only the
					' import sheet is reachable.
					.TabPages(1).Visible = False
				End With

				'Xta1初期設定
				aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
				CurrentSettings.nOprMod = 11
				CurrentSettings.CellEditEnabled = False
				CurrentSettings.bResizeCol = True
				CurrentSettings.nScrBar = 5
				CurrentSettings.BorderStyleIndex = 2
				CurrentSettings.CellBackColorMode = -1
				InitializeSheet(Me.ImportSheet)
				aXta_RowClr(Me.ImportSheet, o1ClrEdt1, o1ClrEdt2)

				'リストへインポート項目を設定
				'全項目
				For nCol = 1 To 36
					nBun += 1
					sLis(nBun) = "≪文字－" & StrConv(nCol.ToString, VbStrConv.Wide) & "≫ " & HeaderState.HeaderNames(nCol)
				Next
				' nCol restarts at 1 for the shown number while nBun keeps counting. The first
				' date item is sLis(37), labelled with a wide "１" and HeaderNames(37); after the
				' four loops nBun is 72.
				For nCol = 1 To 12
					nBun += 1
					sLis(nBun) = "≪日付－" & StrConv(nCol.ToString, VbStrConv.Wide) & "≫ " & HeaderState.HeaderNames(nBun)
				Next
				For nCol = 1 To 12
					nBun += 1
					sLis(nBun) = "≪数値－" & StrConv(nCol.ToString, VbStrConv.Wide) & "≫ " & HeaderState.HeaderNames(nBun)
				Next
				For nCol = 1 To 12
					nBun += 1
					sLis(nBun) = "≪チェック－" & StrConv(nCol.ToString, VbStrConv.Wide) & "≫ " & HeaderState.HeaderNames(nBun)
				Next
				' Index 73 is the fallback that aIoh_BtnImp and aIoh_SetCon both use for rows that
				' take no field.
				sLis(73) = "◆インポートしない◆"

				With Me.ImportSheet
					'Xta1プロパティ設定
					.Dock = DockStyle.Fill

					'Xta1項目左右判断領域列非表示
					.Columns(2).Hidden = True

					' Column 0 shows each row's position in full-width digits; for example row 3
					' reads "３番目".
					For nRow = 1 To .MaxRows
						.CellPosition = New Position(0, nRow - 1)
						.CellText = StrConv(nRow.ToString, VbStrConv.Wide) & "番目"
					Next

					aXta_SetCboA(Me.ImportSheet, 2, 1, 2, .MaxRows, sLis, 36, False)

				End With

			Case 12, 72
				'変換変数エクスポート
				'チェック項目エクスポート

				s1Ins = "エクスポート"

				'タブを非表示に
				With Me.TabControl
					.Dock = DockStyle.Fill
					' The import page is hidden here, the reverse of the import branch.
					.TabPages(0).Visible = False
				End With

				'Xta1 初期設定
				aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
				CurrentSettings.nOprMod = 11
				CurrentSettings.CellEditEnabled = False
				CurrentSettings.bResizeCol = True
				CurrentSettings.nScrBar = 5
				CurrentSettings.BorderStyleIndex = 2
				CurrentSettings.CellBackColorMode = -1
				InitializeSheet(Me.XtaExp1)
				aXta_RowClr(Me.XtaExp1, o1ClrEdt1, o1ClrEdt2)

				With Me.XtaExp1
					'Xta1 初期設定

					.Dock = DockStyle.Fill


					'Xta1 列色・行色・セル色設定

					'Xta1 列色設定
					ClearColors(Me.XtaExp1, 1, -1, Color.White, Color.FromArgb(0, 64, 0), False)
					ClearColors(Me.XtaExp1, 2, -1, Color.White, Color.FromArgb(0, 64, 0), False)
					'Xta1 列背景色を基に列色設定
					ClearColors(Me.XtaExp1, 5, -1, Color.White, Color.Black, False)
					'Xta1 列背景色を基に列色設定
					ClearColors(Me.XtaExp1, 6, -1, Color.White, Color.Black, False)

					' Range is (column, row, column, row), so columns 4-5 get three 12-row colour
					' bands: rows 0-11, 12-23 and 24-35.
					.CellRange = New Range(4, 0, 5, 11)
					.CellBackColor = Color.FromArgb(80, 80, 0)

					.CellRange = New Range(4, 12, 5, 23)
					.CellBackColor = Color.FromArgb(64, 0, 0)

					.CellRange = New Range(4, 24, 5, 35)
					.CellBackColor = Color.FromArgb(0, 0, 64)

					' Column 3 gets HeaderNames 1 to 36 and column 7 gets 37 to 72, so row 0 pairs
					' field 1 with field 37.
					For nCol = 1 To 36
						.CellPosition = New Position(3, nCol - 1)
						.CellText = HeaderState.HeaderNames(nCol)
					Next

					nBun = 36
					For nCol = 1 To 36
						.CellPosition = New Position(7, nCol - 1)
						.CellText = HeaderState.HeaderNames(nBun + nCol)
					Next

				End With
		End Select

		ShowToolTip(Me.HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

		Me.BottomLabel.Text = s1Ins & "する項目を指定できます。"

		'フォーム表示位置設定
		Dim nWin As Integer = 0
		Dim nHig As Integer = 0

		' Fills nWin and nHig. The form is then set to 95% of nHig; for example 1080 gives 1026.
		a_ScreenSiz(1, nWin, nHig)
		With Me
			.MinimumSize = New System.Drawing.Size(z2FrmMinWid, 600)
			.Height = CType(nHig * 0.95, Integer)
		End With
	End Sub

	Private Sub aIoh_SetCon()
		'コントロールへ変数値設定
		'コントロールをクリアしてからセット

		'イベント無効
		EventsEnabled = False

		Dim nMax As Integer = 0
		Dim nRow As Integer = 0
		Dim nCno As Integer = 0

		' EventsEnabled is False from the top of this method until the end, so the cell writes
		' below run with it cleared.
		Select Case DialogState.Kind
			Case 11
				'インポート

				nMax = 73

				With Me.ImportSheet
					'選択肢設定
					aXta_SetClpFlx(Me.ImportSheet, 3, 1, 3, .MaxRows, LocalSettings.ClipboardImportCombo, 1, False)

					For nRow = 1 To .MaxRows
						.CellPosition = New Position(2, nRow - 1)
						' The stored text is converted with n_Cchg. Values 1 to 73 select that
						' entry; anything else, such as 0 or 80, selects 73.
						nCno = n_Cchg(.CellText)
						Select Case nCno
							Case 1 To nMax
								aXta_SetCbo(Me.ImportSheet, 2, nRow, nCno)
							Case Else
								aXta_SetCbo(Me.ImportSheet, 2, nRow, nMax)
						End Select
					Next
				End With


			Case 12, 72
				'変換変数エクスポート
				'チェック項目エクスポート

				With Me.XtaExp1
					' Check columns 3 and 7 and the three check boxes come from the same
					' LocalSettings fields that aIoh_SetDat writes.
					aXta_SetClpFlx(Me.XtaExp1, 3, 1, 3, XtaExp1.MaxRows, LocalSettings.qClpExpChk1, 1, False)
					aXta_SetClpFlx(Me.XtaExp1, 7, 1, 7, XtaExp1.MaxRows, LocalSettings.qClpExpChk2, 1, False)

					Me.ExportHeaderCheck.Checked = LocalSettings.bExpHed
					Me.ExportHistoryCheck.Checked = LocalSettings.bExpAah
					Me.ExportUpdateCheck.Checked = LocalSettings.bExpUpd

				End With

		End Select

		'イベント有効
		EventsEnabled = True

	End Sub

	Private Sub aIoh_SetDat()
		'変数へコントロール値設定

		Dim nRow As Integer = 0
		Dim nCbo As Integer = 0

		Select Case DialogState.Kind
			Case 11
				'インポート

				With Me.ImportSheet
					.Redraw = False
					For nRow = 1 To .MaxRows

						'コンボのindexを順番に設定
						nCbo = GetComboIndex(Me.ImportSheet, 2, nRow)

						' The combo index is written as text into column 2 before GetClipboardText
						' reads the column, so the copy below must come after this loop.
						.CellPosition = New Position(2, nRow - 1)
						.CellText = nCbo.ToString
					Next
					.Redraw = True

					LocalSettings.ClipboardImportCombo = GetClipboardText(Me.ImportSheet, 3, 1, 3, .MaxRows, 1)

				End With

			Case 12, 72
				'変換変数エクスポート
				'チェック項目エクスポート

				With Me.XtaExp1

					' Saves both check columns as text, the same ranges aIoh_SetCon restores.
					LocalSettings.qClpExpChk1 = GetClipboardText(Me.XtaExp1, 3, 1, 3, .MaxRows, 1)
					LocalSettings.qClpExpChk2 = GetClipboardText(Me.XtaExp1, 7, 1, 7, .MaxRows, 1)

					LocalSettings.bExpHed = Me.ExportHeaderCheck.Checked
					LocalSettings.bExpAah = Me.ExportHistoryCheck.Checked
					LocalSettings.bExpUpd = Me.ExportUpdateCheck.Checked

				End With

		End Select

	End Sub

	''' <summary>
	''' Returns True once aIoh_SetDat has copied the controls into LocalSettings; no path in it
	''' returns False.
	''' </summary>
	Private Function bIoh_Sve() As Boolean
		'データ保存

		'初期設定
		bIoh_Sve = False

		'エントリーデータ設定
		aIoh_SetDat()

		bIoh_Sve = True
		Exit Function

	End Function


End Class
