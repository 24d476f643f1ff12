''' <summary>
''' Lets the user choose sort keys and their directions in a two-column sheet, where column 1 holds
''' the key and column 2 the order. It has two modes, picked by q1AaaKnd: "aas" offers three ranked
''' keys over columns 3–83 of ListWindow.GridSheet, and "aah" offers one key over columns 1–8 of
''' HistoryWindow.Grid. Load sets up the layout, Shown fills the combos from LocalSettings, and the
''' OK path writes the choices back before acting on them. The nSrt_SetAry arrays link combo
''' positions to grid column numbers. They are rebuilt on both load and save, so the two mappings
''' only agree while no column's Hidden state changes in between.
''' </summary>
Public Class SortForm
#Region "定数"
    Private Const z2FrmTtl As String = "並べ替え"
#End Region
#Region "フォームが呼ばれた時、表示された時"
    Private Sub SortForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The sheet stays hidden until Shown has filled its combos through aSrt_SetCon.
        DataSheet.Visible = False
        a_FrmHid(Me)
        aSrt_Prp()
    End Sub

    Private Sub SortForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        aSrt_SetCon()
        With DataSheet
            .Visible = True
            .Focus()
        End With
        aZzc_Msg(False, "しばらくお待ちください…")
        a_FrmCtr(Me, False)
    End Sub
#End Region
#Region "フォーム内のボタンが押された時"
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        aSrt_Ent()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        ShowHelpTopic(Me, "srt1")
    End Sub
#End Region
#Region "フォーム内のスプレッドでイベントが発生した時"
    Private Sub DataSheet_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim bRedNeeded As Boolean = False
        Dim bRsvRedNeeded As Boolean = False
        Dim bRsvCalcNeeded As Boolean = False
        OnCellNotify(DataSheet, e, 1, bRsvRedNeeded, bRedNeeded, bRsvCalcNeeded)
    End Sub

    Private Sub DataSheet_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        aXta_ColWid(DataSheet)
    End Sub

    Private Sub DataSheet_GotFocus(sender As Object, e As System.EventArgs) Handles DataSheet.GotFocus
        SheetHelper.OnGotFocus(DataSheet)
    End Sub

    Private Sub DataSheet_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown
        Dim bEntKeyPushed As Boolean = False
        Dim bEscKeyPushed As Boolean = False
        ' aXta_KeyDwn reports Enter and Esc through the two ByRef flags, which are turned into
        ' button clicks so the keyboard takes the same path as the buttons. The 11 is the same
        ' value assigned to CurrentSettings.nOprMod in aSrt_Prp.
        aXta_KeyDwn(DataSheet, e, 11, bEntKeyPushed, bEscKeyPushed)
        If bEntKeyPushed Then BtnEnt1.PerformClick()
        If bEscKeyPushed Then BtnEsc1.PerformClick()
    End Sub

    Private Sub DataSheet_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim bCanEdt As Boolean = False
        aXta_KeyPrs(e, bCanEdt)
    End Sub

    Private Sub DataSheet_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp
        aXta_KeyUpp(DataSheet, e)
    End Sub

    Private Sub DataSheet_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell
        aXta_LeaveCel(DataSheet)
    End Sub
#End Region
#Region "アプリケーション(「aSrt_」で始まるOriginal Sub)"
    Private Sub aSrt_AahSrt()
        Dim nSort As Integer = 0
        Dim nSrtOdr As Integer = 0

        ' 9 is what aSrt_SetDatAah stores for "＜指定なし＞", so no sort happens and b1Chg is left
        ' untouched.
        If LocalSettings.AahFieldIndex = 9 Then Exit Sub
        nSrtOdr = LocalSettings.AahOrder
        ' A stored order of 2 becomes SortOrder value 0, and any other value becomes 1.
        If nSrtOdr = 2 Then nSort = 0 Else nSort = 1
        Dim srtCriteria(0) As GrapeCity.Win.ElTabelleSheet.SortItem ' 並べ替えの条件を指定する
        ' The stored key is a 1-based column number, so subtracting 1 gives the grid's 0-based
        ' index; for example, field 3 sorts column index 2.
        Dim srtItm As New GrapeCity.Win.ElTabelleSheet.SortItem(LocalSettings.AahFieldIndex - 1, False, CType(nSort, GrapeCity.Win.ElTabelleSheet.SortOrder))
        srtCriteria(0) = srtItm
        HistoryWindow.Grid.Sort(srtCriteria)
        aZzc_AahSum()
        b1Chg = True
    End Sub

    Private Sub aSrt_Ent()
        ' The settings are saved first, because LoadDataFile and aSrt_AahSrt work from the new
        ' LocalSettings values.
        aSrt_SetDat()
        Select Case q1AaaKnd
            Case "aas"
                ' If the reload fails, q1Flw is set to "abt" and the main window is closed. This
                ' form is closed afterwards in either case.
                If Not LoadDataFile() Then
                    q1Flw = "abt"
                    MainWindow.Close()
                End If
            Case "aah"
                aSrt_AahSrt()
        End Select
        Me.Close()
    End Sub

    Private Sub aSrt_Prp()
        Const nROWS_PER1 As Integer = 45
        Dim nChgPx As Integer = 0

        ApplyFormStyle(Me, BackgroundContainer, True, z2FrmTtl)
        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        With CurrentSettings
            .nOprMod = 11
            .CellEditEnabled = False
            .bResizeCol = False
            .nScrBar = 0
            .BorderStyleIndex = 0
        End With
        InitializeSheet(DataSheet)

        Select Case q1AaaKnd
            Case "aas"
                BottomLabel.Text = "並べ替える項目と順序を、優先順に指定してください。"
            Case "aah"
                ' In "aah" mode only one key row is needed, so the sheet drops to one row and both
                ' it and the form shrink by nROWS_PER1 (45) pixels per removed row.
                nChgPx = nROWS_PER1 * 1
                With DataSheet
                    .MaxRows = 1
                    .Height -= nChgPx
                    .RowHeaders(0).Caption = "「履歴入力」列"
                End With
                Me.Height -= nChgPx
                BottomLabel.Text = "並べ替える項目と順序を、指定してください。"
        End Select
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
    End Sub

    Private Sub aSrt_SetCon()
        Select Case q1AaaKnd
            Case "aas"
                aSrt_SetConAas()
            Case "aah"
                aSrt_SetConAah()
        End Select
    End Sub

    Private Sub aSrt_SetConAah()
        'aahのとき、項目選択コンボをセットする
        Dim nCnt As Integer = 0
        Dim nSelFld As Integer = 0
        Dim nOpnAt As Integer = 0

        Dim nColA(0) As Integer
        Dim qHedA(0) As String
        nCnt = nSrt_SetAry(nColA, qHedA)

        aXta_SetCboA(DataSheet, 1, 1, 1, 1, qHedA, nCnt, False)

        nSelFld = LocalSettings.AahFieldIndex

        ' Only 1–8 are valid history columns; any other value, including an unset 0, is treated as
        ' 9, meaning no key.
        Select Case nSelFld
            Case 1 To 8
            Case Else
                nSelFld = 9
        End Select
        If nSelFld = 9 Then
            ' No key maps to position nCnt, the last combo entry, which nSrt_SetAryAah always
            ' fills with "＜指定なし＞".
            nSelFld = nCnt
        Else
            ' Turns a stored column number into its combo position through nColA. For example, if
            ' column 2 is hidden, column 5 is the fourth entry. A hidden column falls back to nCnt.
            Dim nFndPos As Integer = nCnt
            For j% = 1 To nCnt
                If nSelFld = nColA(j%) Then
                    nFndPos = j%
                    Exit For
                End If
            Next
            nSelFld = nFndPos
        End If
        aXta_SetCbo(DataSheet, 1, 1, nSelFld)

        nOpnAt = LocalSettings.AahOrder
        ' An order of 2 selects combo entry 2; any other value, including 0, selects entry 1.
        If nOpnAt = 2 Then
            aXta_SetCbo(DataSheet, 2, 1, 2)
        Else
            aXta_SetCbo(DataSheet, 2, 1, 1)
        End If
    End Sub

    Private Sub aSrt_SetConAas()
        '項目選択コンボをセットする
        Dim nCnt As Integer = 0
        Dim nSelFld As Integer = 0
        Dim nOpnAt As Integer = 0

        Dim nColA(0) As Integer
        Dim qHedA(0) As String
        nCnt = nSrt_SetAry(nColA, qHedA)

        aXta_SetCboA(DataSheet, 1, 1, 1, 3, qHedA, nCnt, False)

        ' Loop pass i% fills sheet row i%, so rows 1–3 hold the first, second and third sort keys.
        For i% = 1 To 3
            Select Case i%
                Case 1
                    nSelFld = LocalSettings.AasField1Index
                Case 2
                    nSelFld = LocalSettings.AasField2Index
                Case 3
                    nSelFld = LocalSettings.AasField3Index
            End Select
            Select Case nSelFld
                ' Values outside 1–83 fall back to 1, the "＜新規作成順＞" entry.
                Case 1 To 83
                Case Else
                    nSelFld = 1
            End Select
            Select Case nSelFld
                ' Values 1 and 2 are the fixed entries and already equal their combo positions.
                ' Columns 3–83 need the lookup because hidden columns shift positions; for
                ' example, with column 3 hidden, column 4 sits at position 3.
                Case 1, 2
                Case Else
                    ' A column that is no longer listed falls back to 2, the "no key" entry.
                    Dim nFndPos As Integer = 2
                    For j% = 3 To nCnt
                        If nSelFld = nColA(j%) Then
                            nFndPos = j%
                            Exit For
                        End If
                    Next
                    nSelFld = nFndPos
            End Select
            Select Case i%
                Case 1
                    aXta_SetCbo(DataSheet, 1, 1, nSelFld)
                    nOpnAt = LocalSettings.AasOrder1
                    If nOpnAt = 2 Then
                        aXta_SetCbo(DataSheet, 2, 1, 2)
                    Else
                        aXta_SetCbo(DataSheet, 2, 1, 1)
                    End If
                Case 2
                    aXta_SetCbo(DataSheet, 1, 2, nSelFld)
                    nOpnAt = LocalSettings.AasOrder2
                    If nOpnAt = 2 Then
                        aXta_SetCbo(DataSheet, 2, 2, 2)
                    Else
                        aXta_SetCbo(DataSheet, 2, 2, 1)
                    End If
                Case 3
                    aXta_SetCbo(DataSheet, 1, 3, nSelFld)
                    nOpnAt = LocalSettings.AasOrder3
                    If nOpnAt = 2 Then
                        aXta_SetCbo(DataSheet, 2, 3, 2)
                    Else
                        aXta_SetCbo(DataSheet, 2, 3, 1)
                    End If
            End Select
        Next i%
    End Sub

    Private Sub aSrt_SetDat()
        Select Case q1AaaKnd
            Case "aas"
                aSrt_SetDatAas()
            Case "aah"
                aSrt_SetDatAah()
        End Select
    End Sub

    Private Sub aSrt_SetDatAah()
        Dim nCnt As Integer = 0
        Dim nSelFld As Integer = 0
        Dim qSelFld As String = ""

        Dim nColA(0) As Integer
        Dim qHedA(0) As String
        nCnt = nSrt_SetAry(nColA, qHedA)

        ' The combo's text is mapped back to a column number by matching captions. With duplicate
        ' captions the first match wins, and an unmatched caption leaves nSelFld at 0.
        qSelFld = qXta_Get(DataSheet, 1, 1, 1, False)

        Select Case qSelFld
            ' 9 marks no key, which aSrt_AahSrt checks for before sorting.
            Case "＜指定なし＞"
                nSelFld = 9
            Case Else
                For j% = 1 To nCnt
                    If qSelFld = qHedA(j%) Then
                        nSelFld = nColA(j%)
                        Exit For
                    End If
                Next
        End Select
        LocalSettings.AahFieldIndex = nSelFld
        ' The order is stored as the combo's selected index, the same 1-or-2 scale that
        ' aSrt_SetConAah reads back.
        LocalSettings.AahOrder = GetComboIndex(DataSheet, 2, 1)
    End Sub

    Private Sub aSrt_SetDatAas()
        Dim nCnt As Integer = 0
        Dim nColNo As Integer = 0
        Dim qSelFld As String = ""

        Dim nColA(0) As Integer
        Dim qHedA(0) As String
        nCnt = nSrt_SetAry(nColA, qHedA)

        For i% = 1 To 3
            qSelFld = qXta_Get(DataSheet, 1, i%, 1, False)

            ' The two fixed captions are checked before the column search, so a column whose
            ' caption equals one of them resolves to 1 or 2.
            Select Case qSelFld
                Case qHedA(1)
                    nColNo = 1
                Case qHedA(2)
                    nColNo = 2
                Case Else
                    nColNo = 2
                    ' Text that matches no listed column is saved as 2, the no-key entry.
                    For j% = 3 To nCnt
                        If qSelFld = qHedA(j%) Then
                            nColNo = nColA(j%)
                            Exit For
                        End If
                    Next
            End Select
            Select Case i%
                Case 1
                    LocalSettings.AasField1Index = nColNo
                    LocalSettings.AasOrder1 = GetComboIndex(DataSheet, 2, 1)
                Case 2
                    LocalSettings.AasField2Index = nColNo
                    LocalSettings.AasOrder2 = GetComboIndex(DataSheet, 2, 2)
                Case 3
                    LocalSettings.AasField3Index = nColNo
                    LocalSettings.AasOrder3 = GetComboIndex(DataSheet, 2, 3)
            End Select
        Next i%
    End Sub

    Private Function nSrt_SetAry(ByRef nRetColA() As Integer, ByRef qRetHedA() As String) As Integer
        ' 項目選択コンボのコラムインデックスとテキストを配列にセットする
        Dim nCnt As Integer = 0
        ' If q1AaaKnd is neither mode, 0 is returned and the caller's one-element arrays are left
        ' unchanged.
        Select Case q1AaaKnd
            Case "aas"
                nCnt = nSrt_SetAryAas(nRetColA, qRetHedA)
            Case "aah"
                nCnt = nSrt_SetAryAah(nRetColA, qRetHedA)
        End Select
        Return nCnt
    End Function

    Private Function nSrt_SetAryAah(ByRef nRetColA() As Integer, ByRef qRetHedA() As String) As Integer
        'aahのとき（項目選択コンボ用）
        Dim nColMax As Integer = 0
        Dim nColIdx As Integer = 0

        With HistoryWindow.Grid
            ' The arrays are sized from MaxColumns before any filtering, so they always have room
            ' for the visible columns plus the extra entry. Index 0 is never used.
            nColMax = .MaxColumns + 1 + 1
            ReDim nRetColA(nColMax)
            ReDim qRetHedA(nColMax)

            ' Only grid columns 1–8 are offered. Grid indexes are 0-based, so column i% is read at
            ' i% − 1.
            For i% = 1 To 8
                If .Columns(i% - 1).Hidden = False Then
                    nColIdx += 1
                    nRetColA(nColIdx) = i%
                    qRetHedA(nColIdx) = .ColumnHeaders(i% - 1).Caption
                End If
            Next
            ' The no-key entry counts toward the returned total, and its nRetColA slot stays 0.
            ' For example, with 8 columns and column 2 hidden, there are 7 column entries,
            ' "＜指定なし＞" sits at 8, and 8 is returned.
            nColIdx += 1
            qRetHedA(nColIdx) = "＜指定なし＞"
        End With

        ' Trims the caption array to indexes 0 through nColIdx + 1, keeping its contents; nRetColA
        ' keeps its full size.
        ReDim Preserve qRetHedA(nColIdx + 1)

        Return nColIdx
    End Function

    Private Function nSrt_SetAryAas(ByRef nRetColA() As Integer, ByRef qRetHedA() As String) As Integer
        'aasのとき（項目選択コンボ用）
        Dim nColMax As Integer = 0
        Dim nColIdx As Integer = 0

        With ListWindow.GridSheet
            ' The size covers the two fixed entries, every grid column, and one spare slot.
            nColMax = 1 + 1 + .MaxColumns + 1
            ReDim nRetColA(nColMax)
            ReDim qRetHedA(nColMax)

            ' Positions 1 and 2 are fixed, and their nRetColA slots stay 0; callers treat values 1
            ' and 2 directly as both column number and position.
            qRetHedA(1) = "＜新規作成順＞"
            qRetHedA(2) = "＜指定なし＞"
            nColIdx = 2
            ' Visible columns 3–83 are appended from position 3 on. When none are hidden, the
            ' return value is 83.
            For i% = 3 To 83
                If .Columns(i% - 1).Hidden = False Then
                    nColIdx += 1
                    nRetColA(nColIdx) = i%
                    qRetHedA(nColIdx) = .ColumnHeaders(i% - 1).Caption
                End If
            Next
        End With

        ReDim Preserve qRetHedA(nColIdx + 1)

        Return nColIdx
    End Function
#End Region
End Class
