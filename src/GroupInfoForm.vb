' Shows a read-only sheet with one row per group, giving its class label, name, customer file
' count and a per-group maximum. Load keeps the sheet hidden while it sets the style and columns.
' Shown fetches the data into the sheet, records the outcome in b2Suc and starts LoadTimer. The
' single timer tick then either reveals the sheet or reports the error and closes the form. Sheet
' events go to shared helpers, and Escape closes the form through the close button.
Option Strict On
Imports GrapeCity.Win.ElTabelleSheet

Public Class GroupInfoForm

    Const z2FrmMinHei As Integer = 600                  'フォーム最小サイズ（高さ）
    Const z2FrmMinWid As Integer = 600                  'フォーム最小サイズ（幅）
    Const z2FrmTtl As String = "グループ情報表示"       'フォームウインドウタイトル

    ''' <summary>
    ''' Set only by aGrj_SetCon and read by the timer tick, so it stays False if the fetch fails,
    ''' which makes the tick show the error.
    ''' </summary>
    Private b2Suc As Boolean = False

    Private Sub GroupInfoForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DataSheet.Visible = False

        a_FrmHid(Me)

        aGrj_Prp()                      'コントロールプロパティ定義

        aGrj_Edi()                      '表の先頭１列を隠す


    End Sub

    Private Sub GroupInfoForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Runs once the form is on screen, and the sheet stays hidden until the timer tick decides
        ' what to show.
        aGrj_SetCon()                   'データセット用

        '-------------------------------------
        LoadTimer.Enabled = True          'タイマー起動
        '-------------------------------------

    End Sub

    Private Sub LoadTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadTimer.Tick

        ' The timer is disabled first so the tick body runs only once.
        LoadTimer.Enabled = False

        aZzc_Msg(False, "しばらくお待ちください…")

        If b2Suc = True Then

            With DataSheet
                .Visible = True
                .Focus()
            End With

            a_FrmCtr(Me, False)

        Else
            q0Msg = "エラーが発生して、グループ情報データを取得できませんでした。"
            q0Ttl = "■ 取得エラー ■"
            ' The message box result is not used.
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

            Me.Close()

        End If

    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click

        ShowHelpTopic(Me, "grj1")               'ヘルプリンク

    End Sub

    Private Sub DataSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify

        Dim b2Lbl As Boolean = False
        Dim b2Btn As Boolean = False
        Dim b2Tgl As Boolean = False
        OnCellNotify(DataSheet, e, 1, b2Btn, b2Lbl, b2Tgl)

    End Sub

    Private Sub DataSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged

        aXta_ColWid(DataSheet)

    End Sub

    Private Sub DataSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSheet.GotFocus

        SheetHelper.OnGotFocus(DataSheet)

    End Sub

    Private Sub DataSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown

        Dim b2Chk As Boolean = False
        Dim b2Esc As Boolean = False
        aXta_KeyDwn(DataSheet, e, 11, b2Chk, b2Esc)
        ' The key helper reports Escape through b2Esc, and the close button's handler then closes
        ' the form.
        If b2Esc = True Then
            CloseButton.PerformClick()
        End If

    End Sub

    Private Sub DataSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress

        Dim b2Chk As Boolean = False
        aXta_KeyPrs(e, b2Chk)

    End Sub

    Private Sub DataSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp

        aXta_KeyUpp(DataSheet, e)

    End Sub

    Private Sub DataSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell

        aXta_LeaveCel(DataSheet)

    End Sub

    Private Sub aGrj_Edi()

        With DataSheet
            ' With more than one class the layout is kept; otherwise the first column is hidden
            ' and its width is added to the next column, so the total width stays the same.
            If o1Max.MaxClasses > 1 Then
            Else
                .Columns(0).Hidden = True
                .Columns(1).Width += .Columns(0).Width
            End If
        End With

    End Sub

    Private Sub aGrj_Prp()

        'local
        Dim n2Col As Integer = 0
        Dim n2Max As Integer = 0

        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)       'フォームスタイル設定

        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 12
            .CellEditEnabled = False
            .bResizeCol = True                                'コラム幅の自動変更を有効にする
            .nScrBar = 5                                      'スクロールバーを表示しない：3 表示する単純式：0 [旧5]
            .BorderStyleIndex = 2
            ' One sheet row per group, matching the fill loop in aGrj_SetCon.
            .nRowS = o1Max.MaxGroups
        End With
        InitializeSheet(DataSheet)

        aXta_RowClr(DataSheet, o1ClrSel1, o1ClrSel2)


        With DataSheet

            .Dock = System.Windows.Forms.DockStyle.Fill

            ' The loop counter is 1-based, while ColumnHeaders takes 0-based column indexes, hence
            ' n2Col - 1.
            For n2Col = 1 To .MaxColumns
                .ColumnHeaders(n2Col - 1, 1).GradientStyle = GradientStyle.None
                .ColumnHeaders(n2Col - 1, 1).BackColor = Color.PaleGoldenrod
                .ColumnHeaders(n2Col - 1, 1).ForeColor = Color.DarkGreen
            Next n2Col
            ' Header cells 2 and 3 later receive the grand total and the overall maximum, so these
            ' alignments make the two captions read as "total／maximum".
            .ColumnHeaders(2, 1).AlignHorizontal = AlignHorizontal.Far
            .ColumnHeaders(3, 1).AlignHorizontal = AlignHorizontal.Near

        End With


        '-------------------------------------------------------------------
        FooterLabel.Text = "それぞれのグループの顧客ファイル数を表示しています。"

        '-------------------------------------------------------------------
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        'フォーム高と幅
        a_ScreenSiz(1, CInt(0.5), n2Max)
        ' The minimum size is set before the height, so a height below 600 is raised to 600 by the
        ' form.
        Me.MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)   'グループ一覧の最小サイズは実質的なもの?
        ' CInt(0.5) rounds to even, so 0 is passed; with n2Max returned as 1000 the height becomes
        ' 950.
        Me.Height = CInt(n2Max * 0.95)

    End Sub

    Private Sub aGrj_SetCon()

        Dim n2T1 As Integer = 0
        Dim n2Row As Integer = 0
        Dim q2Tmp As String = ""

        ' Every row shows the same suffix, for example "／1,234" when nAasRowS is 1234.
        q2Tmp = "／" & Format(o1Max.nAasRowS, "###,###,##0")
        ' When this returns False, the sheet is left unfilled and the timer tick reports the
        ' error.
        b2Suc = RunDataOperation("grj", 0, 0)

        If b2Suc = False Then Exit Sub

        With DataSheet
            ' Redraw is off during the fill and turned back on after the headers are set.
            .Redraw = False
            For n2Row = 1 To o1Max.MaxGroups
                ' Running total of the counts, shown later in the header.
                n2T1 += LinkIntArray(n2Row)
                aXta_SetTxt(DataSheet, 1, n2Row, q1ClaA(Groups(n2Row).ClassNumber), 1)
                aXta_SetTxt(DataSheet, 2, n2Row, Groups(n2Row).GroupName, 1)
                aXta_SetTxt(DataSheet, 3, n2Row, Format(LinkIntArray(n2Row), "###,###,##0"), 1)
                aXta_SetTxt(DataSheet, 4, n2Row, q2Tmp, 1)

                ' Groups with no files are greyed across all four cells.
                If LinkIntArray(n2Row) = 0 Then
                    ClearColors(DataSheet, 1, n2Row, Color.Gray, Color.Transparent, False)
                    ClearColors(DataSheet, 2, n2Row, Color.Gray, Color.Transparent, False)
                    ClearColors(DataSheet, 3, n2Row, Color.Gray, Color.Transparent, False)
                    ClearColors(DataSheet, 4, n2Row, Color.Gray, Color.Transparent, False)
                End If
            Next n2Row
            .ColumnHeaders(2, 1).Caption = Format(n2T1, "###,###,###,##0")
            ' Overall maximum is the per-group maximum times the group count, for example 500 × 8
            ' gives "／4,000".
            .ColumnHeaders(3, 1).Caption = "／" & Format(o1Max.nAasRowS * o1Max.MaxGroups, "###,###,###,##0")
            .Redraw = True
        End With

    End Sub

End Class
