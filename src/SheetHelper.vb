''' <summary>
''' Wraps an ElTabelleSheet grid control with helpers that take 1-based column and row numbers and
''' convert them to the control's 0-based Position or Range. Several of them accept -1 for a column
''' or row to mean every column, every row or the whole sheet. Many helpers work by moving the
''' sheet's CellPosition or CellRange and then reading or writing the Cell* properties, so calling
''' one can shift that cursor as a side effect. Module state ties the calls together:
''' CurrentSettings, filled by aXta_IniStr, drives InitializeSheet and InitializeCells, and
''' Profiles, filled by aXta_PrfSet, is searched by bXta_PrfGet into CurrentProfile. Key and notify
''' handlers report through ByRef flags, classify cells with GetCellType's three-letter codes and
''' pass edit commands to routines chosen by editor type.
''' </summary>
Module SheetHelper

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿トランク　
    '   ------------------------------------------------------------------------
    Public Structure XtaStr
        ''' <summary>
        ''' InitializeSheet branches on this value. 21, 22 and 23 give a ViewMode.All sheet with
        ''' cell, row-header or column-header selection. 11 and 12 are editable sheets with extra
        ''' key setup. Any other value gets the plain editable setup. aXta_IniStr starts it at 0.
        ''' </summary>
        Dim nOprMod As Integer
        ''' <summary>
        ''' When True, InitializeCells styles every cell one by one. When False, it styles each
        ''' visible column once through a whole-column range and leaves the row loop after the first
        ''' pass.
        ''' </summary>
        Dim CellEditEnabled As Boolean
        ''' <summary>
        ''' Copied to ColumnHeaders.AllowResize; row headers are always made non-resizable whatever
        ''' this holds.
        ''' </summary>
        Dim bResizeCol As Boolean
        ''' <summary>
        ''' 1 gives a horizontal scroll bar, 2 a vertical one and 3 both. 5 only switches
        ''' ScrollBarMode to Increase and leaves ScrollBars as it was. Any other value turns scroll
        ''' bars off.
        ''' </summary>
        Dim nScrBar As Integer
        ''' <summary>
        ''' 1 gives a FixedSingle outer border, 2 a Fixed3D one and any other value no border.
        ''' </summary>
        Dim BorderStyleIndex As Integer
        ''' <summary>
        ''' When True, InitializeSheet replaces every column caption with its number through
        ''' aXta_ColHedNum, discarding custom captions.
        ''' </summary>
        Dim bColHedNum As Boolean
        ''' <summary>
        ''' Point size used for both the column header font and the row header font.
        ''' </summary>
        Dim HeaderFontSize As Single
        ''' <summary>
        ''' Base cell font size. Date and number editors set through the format helpers use one
        ''' point more, and button cells in InitializeCells use one point less.
        ''' </summary>
        Dim CellFontSize As Single
        ''' <summary>
        ''' Column count applied by InitializeSheet after the narrow columns are hidden; -1 keeps
        ''' the sheet's current MaxColumns.
        ''' </summary>
        Dim nColS As Integer
        ''' <summary>
        ''' Row count applied by InitializeSheet after the short rows are hidden; -1 keeps the
        ''' sheet's current MaxRows.
        ''' </summary>
        Dim nRowS As Integer
        ''' <summary>
        ''' -1 leaves row heights untouched, 0 applies the fixed height 21 to every row, and any
        ''' other value is used as the height for all rows.
        ''' </summary>
        Dim nRowHei As Integer
        ''' <summary>
        ''' When True, InitializeCells tags the whole sheet with NumDsp on meeting a number cell,
        ''' and aXta_KeyDelNum then stops clearing number cells on Delete.
        ''' </summary>
        Dim bNumDsp As Boolean
        ''' <summary>
        ''' Copied to ProcessTabKey in modes 11, 12 and 21 to 23; the plain editable mode does not
        ''' set it.
        ''' </summary>
        Dim bCelTab As Boolean
        ''' <summary>
        ''' Only read in mode 11. True maps Enter and Shift+Enter to next and previous cell moves;
        ''' False removes the Enter shortcuts instead.
        ''' </summary>
        Dim CellEnterKey As Boolean
        ''' <summary>
        ''' Above 0, each listed editor type gets its own background colour in InitializeCells. With
        ''' 0, button cells are the only listed editor still coloured, and -1 skips them too. Cells
        ''' whose editor matches none of the listed types are painted red at any setting.
        ''' </summary>
        Dim CellBackColorMode As Integer
        ''' <summary>
        ''' First colour of the column and row header gradients and second colour of the corner
        ''' header gradient. aXta_IniStr substitutes WhiteSmoke when it is given Transparent.
        ''' </summary>
        Dim GradientStartColor As System.Drawing.Color     '   開始色
        ''' <summary>
        ''' aXta_IniStr substitutes DarkGray when it is given Transparent; the headers use it as the
        ''' other end of their gradients.
        ''' </summary>
        Dim oClrGraEnd As System.Drawing.Color             '   終了色
        ''' <summary>
        ''' Assigned to the sheet's GrayAreaColor by InitializeSheet; Transparent input to
        ''' aXta_IniStr maps it to DarkGray.
        ''' </summary>
        Dim GrayAreaBackColor As System.Drawing.Color      '   表外側色
    End Structure

    ''' <summary>
    ''' One record per sheet row, built by aXta_PrfSet from tab-separated text and keyed by the row
    ''' header caption. Piece 1 of each line fills Data, and pieces 2 to 15 fill the fields after it
    ''' in declaration order.
    ''' </summary>
    Public Structure PrfStr
        ''' <summary>
        ''' Copied from the row header caption. bXta_PrfGet matches on this field and takes the
        ''' first equal entry, so duplicate captions hide the later rows.
        ''' </summary>
        Dim HeaderText As String      '   見出し
        ''' <summary>
        ''' One of GetCellType's codes, limited by aXta_PrfSet to txt, chk, num, dte or cbo; any
        ''' other code is stored as txt.
        ''' </summary>
        Dim CellType As String        '   セル
        ''' <summary>
        ''' Text form of the row's value: the raw text for txt and dte, the converted flag for chk,
        ''' the converted number for num, and the sheet's current 1-based item position for cbo.
        ''' </summary>
        Dim Data As String            '   データ
        Dim ShowOnFirstPage As Boolean   '   各ページ;先頭のみ 1：はい 2：いいえ
        Dim bNet As Boolean           '   ネット        0：いいえ 1：はい
        Dim CoordLeft As Single       '   コントロール左
        Dim CoordTop As Single        '   コントロール上
        Dim CoordRight As Single      '   コントロール右
        Dim CoordBottom As Single     '   コントロール下
        Dim Size As Single            '   サイズ
        ''' <summary>
        ''' Kept as the raw text of piece 9; when the line is too short, the fixed default set by
        ''' aXta_PrfSet stays.
        ''' </summary>
        Dim ColorCode As String       '   色
        Dim FontName As String        '   フォント名
        ''' <summary>
        ''' Defaults to 10 when the line has no piece 11; otherwise the result of
        ''' AppUtilities.ParseFloatOrZero on that piece.
        ''' </summary>
        Dim FontSize As Single        '   フォントサイズ
        Dim FontBold As Boolean       '   フォント太字  0：いいえ 1：はい
        Dim FontUnderline As Boolean  '   フォント下線  0：いいえ 1：はい
        Dim FontItalic As Boolean     '   フォント斜体  0：いいえ 1：はい
        ''' <summary>
        ''' Piece 15 of the line, kept as raw text without conversion.
        ''' </summary>
        Dim Extra As String
    End Structure

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿定数　
    '   ------------------------------------------------------------------------
    Public Const DatePlaceholder As String = "____/__/__"

    ''' <summary>
    ''' InitializeSheet hides every column narrower than this width. The test runs before MaxColumns
    ''' is changed, so columns added by that change are not checked.
    ''' </summary>
    Private Const z2ColHid As Integer = 25
    ''' <summary>
    ''' Row counterpart of z2ColHid: InitializeSheet hides every row lower than this height, again
    ''' before MaxRows is changed.
    ''' </summary>
    Private Const z2RowHid As Integer = 15

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿変数　
    '   ------------------------------------------------------------------------
    Public CurrentProfile As PrfStr
    ''' <summary>
    ''' Filled by aXta_PrfSet with entries 1 to the row count; entry 0 and the last slot keep
    ''' default values. bXta_PrfGet copies the matching entry into CurrentProfile.
    ''' </summary>
    Public Profiles() As PrfStr
    ''' <summary>
    ''' Read by InitializeSheet, InitializeCells and the date and number format helpers, so
    ''' aXta_IniStr or the caller must fill it before any of those run.
    ''' </summary>
    Public CurrentSettings As XtaStr

    '   ########################################################################
    '   ＊ Ｃ＿アプリケーションの処理　
    '   ########################################################################

    '   ------------------------------------------------------------------------
    '   ＊ オブジェクトイベント処理　
    '   ------------------------------------------------------------------------
    Public Sub OnCellNotify(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                            ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs, _
                            ByVal nTxtDrp As Integer, _
                            ByRef bRetChg As Boolean, _
                            ByRef bRetBtn As Boolean, _
                            ByRef bRetTxtDrp As Boolean)

        '   ［部品］
        Dim qCel As String = GetCellType(oXta, e.Position.Column + 1, e.Position.Row + 1)

        '   ［変更］
        If qCel = "num" OrElse qCel = "dte" OrElse qCel = "chk" OrElse qCel = "cbo" _
            OrElse qCel = "rdo" _
            OrElse qCel = "msk" OrElse qCel = "cbx" Then
            ' GetCellType receives the 0-based event position plus one and also moves CellPosition
            ' to that cell. Input-type cells set bRetChg and button cells set bRetBtn, but only
            ' while AppUtilities.EventsEnabled is True, which lets the bulk writers silence them.
            ' The flags are only ever set to True here, so the caller must reset them before each
            ' call.
            If AppUtilities.EventsEnabled Then bRetChg = True

            '   ［ボタン］
        ElseIf qCel = "btn" Then
            If AppUtilities.EventsEnabled Then bRetBtn = True

            '   ［文字］
        ElseIf qCel = "txt" Then
            ' Text cells raise the change flag too. With nTxtDrp 2, their drop-down open is also
            ' cancelled and reported through bRetTxtDrp, and that part does not depend on
            ' EventsEnabled.
            If AppUtilities.EventsEnabled Then bRetChg = True
            If nTxtDrp = 2 Then
                If e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.DropOpen Then
                    ' The cast to DropOpenEventArgs only happens after the event name has been
                    ' checked as DropOpen, so the payload has that type.
                    Dim re = CType(e.CellEvent, GrapeCity.Win.ElTabelleSheet.Editors.DropOpenEventArgs)
                    re.Cancel = True
                    bRetTxtDrp = True

                End If
            End If
        End If

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 選択範囲の色を設定するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub ClearColors(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal oClrFor As System.Drawing.Color, _
                           ByVal oClrBak As System.Drawing.Color, _
            Optional ByVal bGridLin As Boolean = False)

        ' The -1 sentinels pick the target. Both -1 colours the whole sheet, column -1 with a row
        ' number colours that row, and a column number with row -1 colours that column. Two
        ' numbers colour one cell. Numbers are 1-based: nCol 3 with nRow -1 sets Columns(2).
        Select Case nCol

            Case -1
                Dim xXta = oXta
                Select Case nRow
                    Case -1

                        xXta.ForeColor = oClrFor
                        xXta.BackColor = oClrBak

                    Case Else
                        ' The 1-based row number becomes the Rows index nRow-1, so row 1 is
                        ' Rows(0).
                        xXta.Rows(nRow - 1).ForeColor = oClrFor
                        xXta.Rows(nRow - 1).BackColor = oClrBak
                End Select
                xXta = Nothing

            Case Else
                Dim xXta = oXta
                Select Case nRow

                    Case -1
                        ' Column colours go on the Columns entry as a whole rather than on each
                        ' cell.
                        xXta.Columns(nCol - 1).ForeColor = oClrFor
                        xXta.Columns(nCol - 1).BackColor = oClrBak

                    Case Else
                        ' CellForeColor and CellBackColor act on the current cell position, so
                        ' CellPosition is moved to the target before they are set.
                        xXta.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                        xXta.CellForeColor = oClrFor
                        xXta.CellBackColor = oClrBak
                End Select
                xXta = Nothing

        End Select

        '   ひき直し
        Select Case bGridLin
            ' When bGridLin is True, the dotted borders are redrawn over the whole sheet after the
            ' colouring, through aXta_GridLin.
            Case True
                aXta_GridLin(oXta)
            Case Else

        End Select

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 選択範囲を初期化するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub ClearRange(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByVal nCol1 As Integer, _
                          ByVal nRow1 As Integer, _
                          ByVal nCol2 As Integer, _
                          ByVal nRow2 As Integer, _
            Optional ByVal bAll As Boolean = False)

        ' Both corners are 1-based and inclusive and are converted to a 0-based Range. bAll True
        ' clears with DataTransferMode.All, so formatting goes with the values. The default clears
        ' values only; ClearComboCell uses that form on a single cell.
        Dim xXta = oXta
        Select Case bAll

            Case True
                xXta.Clear(New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.All)
            Case Else
                xXta.Clear(New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.Value)
        End Select
        xXta = Nothing

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ オブジェクトの色を入れ替えるメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_ColClr(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal oClr1 As System.Drawing.Color, _
                           ByVal oClr2 As System.Drawing.Color)

        ' Builds the two-element array that ColumnColorPattern takes and switches AlternateColor
        ' to Column so the two colours alternate from column to column; aXta_RowClr is the row
        ' equivalent.
        Dim oClr(1) As System.Drawing.Color
        oClr(0) = oClr1
        oClr(1) = oClr2

        With oXta
            .AlternateColor = GrapeCity.Win.ElTabelleSheet.AlternateColor.Column
            .ColumnColorPattern = oClr
        End With
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 列幅の引渡しをするメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_ColFil(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nKnd As Integer, _
                           ByRef qRetClp As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0
        ' nKnd 1 applies tab-separated widths from qRetClp to the columns in order. nKnd 2 writes
        ' every column width back into qRetClp, each followed by a tab, so the two calls form a
        ' save and restore pair. Any other nKnd does nothing.
        Dim nColWid As Integer = 0
        Dim oBld As New Text.StringBuilder
        Dim qColClp() As String

        With oXta
            '   処理項目別処理
            Select Case nKnd

                Case 1 '列数設定
                    ' Round trip with three columns: nKnd 2 produces 80, tab, 60, tab, 40, tab.
                    ' Split then returns four pieces, the last empty, and the MaxColumns check
                    ' ends the loop before that empty piece is used.
                    qColClp = Split(qRetClp, vbTab)
                    For Each q In qColClp
                        nCol = nCol + 1

                        ' Pieces beyond the sheet's column count are ignored, so a string saved
                        ' from a wider sheet still applies to the leading columns.
                        If nCol > .MaxColumns Then Exit For

                        Select Case q
                            Case ""
                                ' An empty piece gives width 0. If the sheet gained a column since
                                ' the string was saved, the trailing empty piece therefore zeroes
                                ' that column.
                                nColWid = 0
                            Case Else
                                nColWid = AppUtilities.n_Cchg(q)
                        End Select
                        ' Widths are assigned as read, with no lower bound; aXta_ColWid can be run
                        ' afterwards to widen narrow visible columns to 30.
                        .Columns(nCol - 1).Width = nColWid
                    Next

                Case 2 '列幅集計
                    For nCol = 1 To .MaxColumns
                        oBld.Append(.Columns(nCol - 1).Width.ToString & vbTab)
                    Next
                    ' The result always ends with a tab, which nKnd 1 tolerates as traced above.
                    qRetClp = oBld.ToString

            End Select
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 見出しを数値に更新　
    '   ------------------------------------------------------------------------
    Public Sub aXta_ColHedNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        ' Overwrites every column caption with its 1-based number as text, so custom captions are
        ' lost; InitializeSheet calls this when bColHedNum is set.
        Dim nCol As Integer = 0

        With oXta
            For nCol = 1 To .MaxColumns
                .ColumnHeaders(nCol - 1).Caption = nCol.ToString
            Next

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 列幅をチェックするメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_ColWid(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        With oXta
            ' Redraw is switched off for the loop and back on afterwards so the sheet repaints
            ' once. Only visible columns are widened, any narrower than 30 becoming exactly 30, so
            ' columns hidden by InitializeSheet stay hidden at their old width.
            .Redraw = False

            '   Ｉ．本処理　
            For nCol = 0 To .MaxColumns - 1
                If Not .Columns(nCol).Hidden Then
                    If .Columns(nCol).Width < 30 Then .Columns(nCol).Width = 30
                End If
            Next
            .Redraw = True

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿メッセージループを開く　
    '   ------------------------------------------------------------------------
    Public Sub aXta_DoEvents(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        ' Sends the HideCursor key action and then repaints. The same HideCursor action also
        ' follows most of this module's cell writes and precedes its reads.
        With oXta
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .Refresh()
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿編集部品に応じてクリップボード操作を実行
    '   ------------------------------------------------------------------------
    Public Sub HandleEditCommand(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qKnd As String)

        ' Passes an edit command to the routine for the active cell's editor type. The codes udo,
        ' cut, del, cpy, pst and all are handled there. Text, number, date, combo and
        ' superior-combo editors are supported, and any other editor ignores the command.
        ' Exceptions are swallowed, so a failed cast or clipboard call ends the command without
        ' notice.
        Try
            '   クリップボードの振る舞い
            With oXta

                ' CellPosition is moved to the active cell first, so CellEditor below reports the
                ' active cell's editor and not wherever an earlier helper left the cursor.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(.ActivePosition.Column, .ActivePosition.Row)

                ' The editor tests run in this order and the first match wins. Mask, check box and
                ' other editors reach none of the branches.
                If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor Then
                    aXta_EdtCBTxt(oXta, qKnd)
                ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor Then
                    aXta_EdtCBNum(oXta, qKnd)
                ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor Then
                    aXta_EdtCBDte(oXta, qKnd)
                ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor Then
                    aXta_EdtCBCbo(oXta, qKnd)
                ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor Then
                    aXta_EdtCBCbx(oXta, qKnd)
                End If

            End With

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿日付の書式設定　
    '   ------------------------------------------------------------------------
    Public Sub FormatDateCells(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                               ByVal nCol As Integer, _
                               ByVal nRow As Integer, _
                               ByVal bBtnS As Boolean, _
                               ByVal bBtnA As Boolean, _
                      Optional ByVal bEra As Boolean = False)

        ' Builds one DateEditor and passes that same editor object to every target, following the
        ' -1 convention of ClearColors with 1-based nCol and nRow. Each target also gets a font
        ' one point above CellFontSize. Exceptions are swallowed, so a bad row or column number
        ' leaves the targets processed so far changed and the rest untouched.
        Dim bWrk As Boolean = True

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nRowCnt As Integer = 0

        '   oDteは、日付用の編集部品クラス
        Dim oDte As New GrapeCity.Win.ElTabelleSheet.Editors.DateEditor

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        Try
            '   最小日付・最大日付[部品]
            With oDte
                '   Ｉ．本処理　
                '   ------------------------------------------------------------
                '   Settings the input and display format.
                Select Case bEra
                    ' bEra False gives a plain year/month/day display and leaves the input Format
                    ' at the editor's default.
                    Case False
                        .DisplayFormat = New GrapeCity.Win.ElTabelleSheet.Editors.DateDisplayFormat("yyyy/MM/dd", " ", "")
                    ' Case bWrk compares bEra with bWrk, which is set True above and never
                    ' changed, so this branch is the bEra True case.
                    Case bWrk
                        ' The era pattern is set as both display and input format, so typed entry
                        ' follows the same layout as the display.
                        .DisplayFormat = New GrapeCity.Win.ElTabelleSheet.Editors.DateDisplayFormat("g ee年MM月dd日", " ", "")
                        .Format = New GrapeCity.Win.ElTabelleSheet.Editors.DateFormat("g ee年MM月dd日", "", "")
                End Select

                ' bBtnS decides whether the calendar drop-down visibility is touched at all, and
                ' only then does bBtnA choose On or Off. With bBtnS False the editor keeps its
                ' default button setting.
                If bBtnS Then
                    '   Show/Hide the drop down button that display calendar.
                    If bBtnA Then
                        .ShowDropDown = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.On
                    Else
                        .ShowDropDown = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Off
                    End If
                End If

                ' The minimum and maximum date.
                .MinDate = New DateTime(1000, 1, 1, 0, 0, 0, 0)
                ' Accepted dates run from the first moment of year 1000 to the last second of
                ' 9999.
                .MaxDate = New DateTime(9999, 12, 31, 23, 59, 59, 0)
            End With

            Select Case nCol
                Case -1
                    Select Case nRow
                        Case -1
                            With oXta
                                '   全列に設定
                                For nRowCnt = 1 To .MaxColumns
                                    ' nRowCnt walks columns here, 1 to MaxColumns, giving every
                                    ' column the shared editor and the enlarged font.
                                    With oXta.Columns(nRowCnt - 1)
                                        .Editor = oDte
                                        .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                                    End With
                                Next

                            End With

                        Case Else
                            ' A 1-based row number with column -1 targets that whole row through
                            ' Rows(nRow-1).
                            With oXta.Rows(nRow - 1)
                                '   行に設定
                                .Editor = oDte
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With
                    End Select

                Case Else
                    Select Case nRow
                        Case -1
                            ' A 1-based column number with row -1 targets that whole column
                            ' through Columns(nCol-1).
                            With oXta.Columns(nCol - 1)
                                '   列に設定
                                .Editor = oDte
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With

                        Case Else
                            ' Two numbers target one cell through the sheet's default indexer at
                            ' the 0-based column and row.
                            With oXta(nCol - 1, nRow - 1)
                                '   セルに設定
                                .Editor = oDte
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With
                    End Select
            End Select

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿数字の書式設定　
    '   ------------------------------------------------------------------------
    Public Sub aXta_FmtNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal bZero As Boolean, _
                           ByVal bCma As Boolean, _
                           ByVal nKtaI As Integer, _
                           ByVal nKtaD As Integer, _
                           ByVal jMin As Decimal, _
                           ByVal jMax As Decimal, _
                           ByVal bBtnS As Boolean, _
                           ByVal bBtnC As Boolean, _
                           ByVal bBtnA As Boolean, _
             Optional ByVal nSpnInc As Integer = 1)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nRowCnt As Integer = 0
        ' Builds a digit pattern from nKtaI integer places, optional thousands separators (bCma),
        ' a zero in the last integer place (bZero) and nKtaD decimal places. The pattern goes into
        ' a new NumberEditor as both input and display format, and the editor is assigned to the
        ' targets by the -1 convention. jMin and jMax bound the value, and spin or calculator
        ' buttons are optional. The order bZero then bCma differs from aXta_FmtNumRef's bCma then
        ' bZero.
        Dim qFmt As String = ""

        '   oNumに数値制御オブジェクトを設定する
        Dim oNum1 As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        If bCma Then
            ' With separators, nKtaI 1 to 9 and 11 to 16 pick a grouped pattern with that many
            ' digit places. 10 and any unlisted value fall to Case Else, which is itself the
            ' ten-place grouped pattern.
            Select Case nKtaI
                Case 1
                    qFmt = "#"
                Case 2
                    qFmt = "##"
                Case 3
                    qFmt = "###"
                Case 4
                    qFmt = "#,###"
                Case 5
                    qFmt = "##,###"
                Case 6
                    qFmt = "###,###"
                Case 7
                    qFmt = "#,###,###"
                Case 8
                    qFmt = "##,###,###"
                Case 9
                    qFmt = "###,###,###"
                Case 11
                    qFmt = "##,###,###,###"
                Case 12
                    qFmt = "###,###,###,###"
                Case 13
                    qFmt = "#,###,###,###,###"
                Case 14
                    qFmt = "##,###,###,###,###"
                Case 15
                    qFmt = "###,###,###,###,###"
                Case 16
                    qFmt = "#,###,###,###,###,###"
                Case Else
                    qFmt = "#,###,###,###"
            End Select
        Else
            ' Without separators the pattern is just nKtaI hash marks, with ten hash marks for 10
            ' or any unlisted value.
            Select Case nKtaI
                Case 1
                    qFmt = "#"
                Case 2
                    qFmt = "##"
                Case 3
                    qFmt = "###"
                Case 4
                    qFmt = "####"
                Case 5
                    qFmt = "#####"
                Case 6
                    qFmt = "######"
                Case 7
                    qFmt = "#######"
                Case 8
                    qFmt = "########"
                Case 9
                    qFmt = "#########"
                Case 11
                    qFmt = "###########"
                Case 12
                    qFmt = "############"
                Case 13
                    qFmt = "#############"
                Case 14
                    qFmt = "##############"
                Case 15
                    qFmt = "###############"
                Case 16
                    qFmt = "################"
                Case Else
                    qFmt = "##########"
            End Select
        End If

        ' bZero turns the last integer place into 0 so that zero and values below one still show a
        ' leading digit. For example, nKtaI 4 with separators becomes #,##0.
        If bZero Then
            qFmt = Left(qFmt, Len(qFmt) - 1) & "0"
        End If

        ' With bZero, decimals are padded with 0 to exactly nKtaD places; without it the # places
        ' show only the digits present. nKtaD outside 1 to 4 adds no decimal part. Example: nKtaI
        ' 6, bCma, bZero and nKtaD 2 give ###,##0.00.
        If bZero Then
            Select Case nKtaD
                Case 1
                    qFmt = qFmt & ".0"
                Case 2
                    qFmt = qFmt & ".00"
                Case 3
                    qFmt = qFmt & ".000"
                Case 4
                    qFmt = qFmt & ".0000"
            End Select
        Else
            Select Case nKtaD
                Case 1
                    qFmt = qFmt & ".#"
                Case 2
                    qFmt = qFmt & ".##"
                Case 3
                    qFmt = qFmt & ".###"
                Case 4
                    qFmt = qFmt & ".####"
            End Select
        End If

        '   数値制御オブジェクトを生成
        oNum1 = New GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor

        Try
            '   Ｉ．本処理　
            With oNum1
                ' The same pattern serves as input Format and as DisplayFormat, with identical
                ' remaining arguments, so typed and shown values follow one layout.
                .Format = New GrapeCity.Win.ElTabelleSheet.Editors.NumberFormat(qFmt, "", "", _
                                                            "-", "", "", "")
                .DisplayFormat = New GrapeCity.Win.ElTabelleSheet.Editors.NumberFormat(qFmt, "", "", _
                                                            "-", "", "", "")
                '   入力最大値、最小値
                .MaxValue = jMax
                .MinValue = jMin

                ' bBtnS takes precedence: with it the spin buttons are configured and bBtnC is
                ' ignored. bBtnA then chooses whether the chosen buttons show.
                If bBtnS Then
                    '   上下ボタンクリックによる加算・減算値をセット
                    If bBtnA Then .ShowSpin = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.On Else .ShowSpin = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Off

                    ' SpinIncrement is only set on the spin path; nSpnInc defaults to 1.
                    .SpinIncrement = nSpnInc
                ElseIf bBtnC Then

                    '   Show/Hide the drop down button that display calculator.
                    If bBtnA Then .ShowDropDown = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.On Else .ShowDropDown = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.Off

                End If
            End With

            Select Case nCol
                Case -1
                    Select Case nRow
                        Case -1
                            With oXta
                                '   全列に設定
                                For nRowCnt = 1 To .MaxColumns
                                    ' As in FormatDateCells, nRowCnt counts columns when both nCol
                                    ' and nRow are -1.
                                    With oXta.Columns(nRowCnt - 1)
                                        .Editor = oNum1
                                        ' Number targets get CellFontSize plus one point, the same
                                        ' size the date helper uses.
                                        .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                                    End With

                                Next

                            End With

                        Case Else
                            With oXta.Rows(nRow - 1)
                                '   行に設定
                                .Editor = oNum1
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With
                    End Select

                Case Else
                    Select Case nRow
                        Case -1
                            With oXta.Columns(nCol - 1)
                                '   列に設定
                                .Editor = oNum1
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With

                        Case Else
                            With oXta(nCol - 1, nRow - 1)
                                '   セルに設定
                                .Editor = oNum1
                                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize + 1, FontStyle.Regular)
                            End With
                    End Select
            End Select

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿数字の指定範囲書式設定　
    '   ------------------------------------------------------------------------
    Public Sub aXta_FmtNumRef(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                              ByVal bCma As Boolean, _
                              ByVal bZero As Boolean, _
                              ByVal nKtaI As Integer, _
                              ByVal nKtaD As Integer, _
                              ByVal nColStt As Integer, _
                              ByVal nColEnd As Integer, _
                              ByVal nRowStt As Integer, _
                              ByVal nRowEnd As Integer)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0
        ' Rewrites the existing text of every cell in the inclusive 1-based rectangle through
        ' AppUtilities.ParseDecimal and AppUtilities.FormatNumber. Cell editors are left alone,
        ' whereas aXta_FmtNum replaces them. Redraw is suspended around the double loop so the
        ' sheet repaints once.
        Dim nRow As Integer = 0

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        With oXta
            .Redraw = False

            '   Ｉ．本処理　
            '   ------------------------------------------------------------
            For nCol = nColStt To nColEnd
                For nRow = nRowStt To nRowEnd

                    ' Columns form the outer loop and rows the inner one, and CellPosition moves
                    ' before each read so CellText refers to that cell.
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                    .CellText = AppUtilities.FormatNumber(bCma, bZero, nKtaI, nKtaD, AppUtilities.ParseDecimal(.CellText))

                Next

            Next
            .Redraw = True

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿文字の書式設定　
    '   ------------------------------------------------------------------------
    Public Sub aXta_FmtTxt(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal bIme As Boolean, _
                           ByVal nMaxLen As Integer, _
                  Optional ByRef bPwd As Boolean = False)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nRowCnt As Integer = 0

        '   oTxtにテキストエディターオブジェクトを設定する
        Dim oTxt As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------

        Try
            ' Works in two passes over the same -1 target rules: first the IME mode, then the
            ' target's existing editor, which is taken as a TextEditor, adjusted and written back.
            ' If the target's editor cannot be used as a TextEditor, the exception ends the method
            ' in the Catch after the IME pass has already run.
            With oXta
                ' The IME mode of sheet.
                Select Case nCol
                    Case -1
                        Select Case nRow
                            Case -1

                                ' bIme True turns the IME on for the target and False turns it
                                ' off; this pass runs the same for every editor type.
                                If bIme Then
                                    .ImeMode = Windows.Forms.ImeMode.On
                                Else
                                    .ImeMode = Windows.Forms.ImeMode.Off
                                End If

                            Case Else
                                If bIme Then
                                    .Rows(nRow - 1).ImeMode = Windows.Forms.ImeMode.On
                                Else
                                    .Rows(nRow - 1).ImeMode = Windows.Forms.ImeMode.Off
                                End If

                        End Select
                    Case Else
                        Select Case nRow
                            Case -1

                                If bIme Then
                                    .Columns(nCol - 1).ImeMode = Windows.Forms.ImeMode.On
                                Else
                                    .Columns(nCol - 1).ImeMode = Windows.Forms.ImeMode.Off
                                End If

                            Case Else
                                ' Single cells use CellImeMode, which acts on the current
                                ' position, so CellPosition is moved there first.
                                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                                If bIme Then
                                    .CellImeMode = Windows.Forms.ImeMode.On
                                Else
                                    .CellImeMode = Windows.Forms.ImeMode.Off
                                End If

                        End Select
                End Select

                Select Case nCol
                    Case -1
                        Select Case nRow
                            Case -1
                                '   全列のテキストエディターを設定
                                For nRowCnt = 1 To .MaxColumns
                                    ' Each column's current editor is read, changed and assigned
                                    ' back, so settings the editor already had are kept.
                                    oTxt = .Columns(nRowCnt - 1).Editor
                                    With oTxt
                                        .ShowContextMenu = True
                                        ' MaxLength is applied with LengthAsByte on, so the limit
                                        ' counts bytes rather than characters.
                                        .LengthAsByte = True
                                        .MaxLength = nMaxLen
                                        ' bPwd only turns masking on; passing False leaves any
                                        ' earlier password character in place. SetPasswordMask can
                                        ' switch it either way.
                                        If bPwd Then .PasswordChar = "*"c

                                    End With
                                    .Columns(nRowCnt - 1).Editor = oTxt
                                Next

                            Case Else
                                '   行のテキストエディターを設定
                                oTxt = .Rows(nRow - 1).Editor
                                With oTxt
                                    .ShowContextMenu = True
                                    .LengthAsByte = True
                                    .MaxLength = nMaxLen
                                    If bPwd Then .PasswordChar = "*"c
                                End With
                                ' Row targets read and write back Rows(nRow-1).Editor in the same
                                ' way as columns.
                                .Rows(nRow - 1).Editor = oTxt
                        End Select

                    Case Else
                        Select Case nRow
                            Case -1
                                oTxt = .Columns(nCol - 1).Editor
                                With oTxt
                                    .ShowContextMenu = True
                                    .LengthAsByte = True
                                    .MaxLength = nMaxLen
                                    If bPwd Then .PasswordChar = "*"c
                                End With
                                .Columns(nCol - 1).Editor = oTxt
                            Case Else

                                '   セルのテキストエディターを設定
                                oTxt = oXta(nCol - 1, nRow - 1).Editor

                                With oTxt
                                    .ShowContextMenu = True
                                    .LengthAsByte = True
                                    .MaxLength = nMaxLen
                                    If bPwd Then .PasswordChar = "*"c

                                End With
                                oXta(nCol - 1, nRow - 1).Editor = oTxt

                        End Select

                End Select
            End With
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ フォントの設定　
    '   ------------------------------------------------------------------------
    Public Sub SetCellFont(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                  Optional ByVal nFntSty As Integer = 0, _
                  Optional ByVal sFntSiz As Single = 10, _
                  Optional ByVal qFntNme As String = "MS UI Gothic")

        ' nFntSty codes: 1 bold, 2 italic, 3 underline, 11 bold italic, 12 bold underline, 13
        ' italic underline, 21 all three. With 0 or any unlisted code, eFntSty keeps its default
        ' value 0, which is FontStyle.Regular.
        Dim eFntSty As System.Drawing.FontStyle

        Select Case nFntSty
            Case 1
                eFntSty = FontStyle.Bold
            Case 2
                eFntSty = FontStyle.Italic
            Case 3
                eFntSty = FontStyle.Underline
            Case 11
                eFntSty = FontStyle.Bold Or FontStyle.Italic
            Case 12
                eFntSty = FontStyle.Bold Or FontStyle.Underline
            Case 13
                eFntSty = FontStyle.Italic Or FontStyle.Underline
            Case 21
                eFntSty = FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline
        End Select

        ' Targets follow the -1 convention, and a single cell is reached through CellPosition and
        ' CellFont. With the defaults the font is a 10-point regular face.
        With oXta
            Select Case nCol
                Case -1
                    Select Case nRow
                        Case -1
                            .Font = New Font(qFntNme, sFntSiz, eFntSty)
                        Case Else
                            .Rows(nRow - 1).Font = New Font(qFntNme, sFntSiz, eFntSty)
                    End Select

                Case Else
                    Select Case nRow
                        Case -1
                            .Columns(nCol - 1).Font = New Font(qFntNme, sFntSiz, eFntSty)
                        Case Else
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                            .CellFont = New Font(qFntNme, sFntSiz, eFntSty)

                    End Select
            End Select
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ アクティブセルを移動するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub OnGotFocus(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColNew As Integer = 0
        ' Keeps the active cell when it lies inside the visible window. Otherwise it moves to the
        ' first visible row or column, each axis being checked separately. Example: with visible
        ' rows 11 to 30 (1-based), an active row 6 becomes row 11, while an active column already
        ' in view is kept.
        Dim nColTopView As Integer = 0
        Dim nColView As Integer = 0
        Dim nColTopUse As Integer = 0
        Dim nRowNew As Integer = 0
        Dim nRowTopView As Integer = 0
        Dim nRowView As Integer = 0
        Dim nRowTopUse As Integer = 0

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        With oXta

            '   Ｉ．本処理　
            '   ------------------------------------------------------------
            '   ［処理判定］
            nColNew = .ActivePosition.Column + 1
            nRowNew = .ActivePosition.Row + 1

            '   ［表示行、利用行］
            nRowView = .BottomRight.Row - .TopLeft.Row
            ' TopLeft and BottomRight are 0-based, so both ends get one added before comparing
            ' with the 1-based active numbers.
            nRowTopView = .TopLeft.Row + 1
            ' A 1-based active row from the first to the last visible row inclusive is kept as it
            ' is.
            If nRowNew >= nRowTopView And nRowNew <= .BottomRight.Row + 1 Then
                nRowTopUse = nRowNew
            Else
                nRowTopUse = nRowTopView
            End If

            '   ［表示列、利用列］
            nColView = .BottomRight.Column - .TopLeft.Column
            nColTopView = .TopLeft.Column + 1
            If nColNew >= nColTopView And nColNew <= .BottomRight.Column + 1 Then
                nColTopUse = nColNew
            Else
                nColTopUse = nColTopView
            End If

            ' An exception from setting ActivePosition is swallowed and the method returns without
            ' reporting it.
            Try

                '   アクティブセル指定
                .ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(nColTopUse - 1, nRowTopUse - 1)

            Catch ex As Exception
            End Try
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿グリッド線を引く　
    '   ------------------------------------------------------------------------
    Public Sub aXta_GridLin(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        ' Draws dotted dark-gray borders on every edge of every cell from the first to the last
        ' column and row. Exceptions from SetBorder are swallowed.
        With oXta
            Try
                .SetBorder(New GrapeCity.Win.ElTabelleSheet.Range(0, 0, .MaxColumns - 1, .MaxRows - 1), New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.DarkGray, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.Dotted), GrapeCity.Win.ElTabelleSheet.Borders.All)

            Catch ex As Exception
            End Try
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿シート初期化　
    '   ------------------------------------------------------------------------
    Public Sub InitializeSheet(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0
        ' Applies CurrentSettings to a sheet, so aXta_IniStr or the caller must fill
        ' CurrentSettings first. The steps run in order: shortcut table, header gradients and
        ' fonts, scroll bars and border, hiding narrow columns and short rows, resizing, row
        ' heights, focus and grid styling, then the per-mode setup. For mode 11 that setup ends in
        ' InitializeCells, and for mode 12 it locks the whole sheet.
        Dim nRow As Integer = 0

        With oXta
            With .ShortCuts
                ' Every built-in shortcut is removed first, so only the keys added here and in the
                ' mode branches below remain active.
                .Clear()

                ' Plain Up and Down move one cell. The Control combinations below map Home to Cut,
                ' End to Delete, Up to Copy, Down to Paste, Left to Undo and Right to Redo.
                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Up, _
                                       New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                               {GrapeCity.Win.ElTabelleSheet.KeyAction.MoveUpCell}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Down, _
                                       New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                               {GrapeCity.Win.ElTabelleSheet.KeyAction.MoveDownCell}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Home Or Keys.Control, _
                                       New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                               {GrapeCity.Win.ElTabelleSheet.KeyAction.Cut}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.End Or Keys.Control, _
                                       New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                               {GrapeCity.Win.ElTabelleSheet.KeyAction.Delete}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Up Or Keys.Control, _
                                          New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                  {GrapeCity.Win.ElTabelleSheet.KeyAction.Copy}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Down Or Keys.Control, _
                                          New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                  {GrapeCity.Win.ElTabelleSheet.KeyAction.Paste}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Left Or Keys.Control, _
                                          New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                  {GrapeCity.Win.ElTabelleSheet.KeyAction.Undo}))

                .Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Right Or Keys.Control, _
                                          New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                  {GrapeCity.Win.ElTabelleSheet.KeyAction.Redo}))

            End With
            With .CornerHeaders(0, 0)
                .GradientStyle = GrapeCity.Win.ElTabelleSheet.GradientStyle.FromUpperLeft
                ' The corner header lists the end colour first, the reverse of the column and row
                ' headers, and shades from the upper left backwards.
                .GradientColors = New Color() {CurrentSettings.oClrGraEnd, CurrentSettings.GradientStartColor}
                .GradientDirection = GrapeCity.Win.ElTabelleSheet.GradientDirection.Backward
            End With
            With .ColumnHeaders
                '   ［列見出し色、タイプ］
                .Style = GrapeCity.Win.ElTabelleSheet.HeaderStyle.NoTheme
                ' Column headers shade from the left and row headers from the top, both running
                ' forward from GradientStartColor to oClrGraEnd.
                .GradientStyle = GrapeCity.Win.ElTabelleSheet.GradientStyle.FromLeft
                .GradientColors = New Color() {CurrentSettings.GradientStartColor, CurrentSettings.oClrGraEnd}
                .GradientDirection = GrapeCity.Win.ElTabelleSheet.GradientDirection.Forward
                .AlignHorizontal = GrapeCity.Win.ElTabelleSheet.AlignHorizontal.Center
                .AlignVertical = GrapeCity.Win.ElTabelleSheet.AlignVertical.Center
                .WordWrap = GrapeCity.Win.ElTabelleSheet.WordWrapMode.ByWords
            End With
            With .RowHeaders
                '   ［行見出し色、タイプ］
                .Style = GrapeCity.Win.ElTabelleSheet.HeaderStyle.NoTheme
                .GradientStyle = GrapeCity.Win.ElTabelleSheet.GradientStyle.FromUp
                .GradientColors = New Color() {CurrentSettings.GradientStartColor, CurrentSettings.oClrGraEnd}
                .GradientDirection = GrapeCity.Win.ElTabelleSheet.GradientDirection.Forward
                .AlignVertical = GrapeCity.Win.ElTabelleSheet.AlignVertical.Center

            End With

            '   表の外側の色
            .GrayAreaColor = CurrentSettings.GrayAreaBackColor

            ' Header fonts use HeaderFontSize and the sheet font uses CellFontSize, all in one
            ' fixed family and regular style.
            .ColumnHeaders.Font = New Font("MS UI Gothic", CurrentSettings.HeaderFontSize, FontStyle.Regular)
            .RowHeaders.Font = New Font("MS UI Gothic", CurrentSettings.HeaderFontSize, FontStyle.Regular)
            .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize, FontStyle.Regular)
            .ColumnHeaders.AllowResize = CurrentSettings.bResizeCol
            .RowHeaders.AllowResize = False

            ' Value 5 only sets ScrollBarMode and does not assign ScrollBars at all.
            Select Case CurrentSettings.nScrBar
                Case 1
                    .ScrollBars = ScrollBars.Horizontal
                Case 2
                    .ScrollBars = ScrollBars.Vertical
                Case 3
                    .ScrollBars = ScrollBars.Both
                Case 5
                    .ScrollBarMode = GrapeCity.Win.ElTabelleSheet.ScrollBarMode.Increase
                Case Else
                    .ScrollBars = ScrollBars.None
            End Select

            Select Case CurrentSettings.BorderStyleIndex
                Case 1
                    .BorderStyle = BorderStyle.FixedSingle
                Case 2
                    .BorderStyle = BorderStyle.Fixed3D
                Case Else
                    .BorderStyle = BorderStyle.None
            End Select

            If CurrentSettings.bColHedNum Then aXta_ColHedNum(oXta)

            ' Hiding runs before MaxColumns and MaxRows change, so only the columns and rows that
            ' exist at this point are tested against z2ColHid and z2RowHid.
            For nCol = 1 To .MaxColumns
                If .Columns(nCol - 1).Width < z2ColHid Then
                    .Columns(nCol - 1).Hidden = True
                End If
            Next

            For nRow = 1 To .MaxRows
                If .Rows(nRow - 1).Height < z2RowHid Then
                    .Rows(nRow - 1).Hidden = True
                End If
            Next
            '   スプレッドのデフォルト最大列数の変更
            If CurrentSettings.nColS <> -1 Then .MaxColumns = CurrentSettings.nColS

            If CurrentSettings.nRowS <> -1 Then .MaxRows = CurrentSettings.nRowS

            '   行の高さの指定を行う
            Select Case CurrentSettings.nRowHei
                ' -1 keeps the current heights; 0 applies the fixed height 21.
                Case -1
                Case 0
                    .Rows.SetAllRowsHeight(21)
                Case Else
                    .Rows.SetAllRowsHeight(CurrentSettings.nRowHei)
            End Select

            '   フォーカス
            .ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.DimGray, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.Dashed)

            .GridLine = New GrapeCity.Win.ElTabelleSheet.GridLine(GrapeCity.Win.ElTabelleSheet.GridLineStyle.Dotted, Color.DarkGray)

            .AllowUserToOrderColumns = False
            .AutoCalculate = False

            .CornerHeaders.Style = GrapeCity.Win.ElTabelleSheet.HeaderStyle.Default
            .CrossCursor = System.Windows.Forms.Cursors.Default

            .HighlightEditText = True
            .ColumnHeaders.HideSplitLine = GrapeCity.Win.ElTabelleSheet.DirectionMode.All
            .RowHeaders.HideSplitLine = GrapeCity.Win.ElTabelleSheet.DirectionMode.All
            .SelectableArea = GrapeCity.Win.ElTabelleSheet.SelectableArea.Enabled
            '   セル、行、列選択
            '   ------------------------------------------------------------
            .SelectionType = GrapeCity.Win.ElTabelleSheet.SelectionType.Cells

            '   計算式を無効
            .SyncFormula = False
            .TransformEditor = False

            ' Modes 21 to 23 produce a ViewMode.All sheet with EditType Unlock. Every other mode
            ' gets the editable setup, with 11 and 12 adding their own steps.
            Select Case CurrentSettings.nOprMod
                Case 21, 22, 23
                    .ViewMode = GrapeCity.Win.ElTabelleSheet.ViewMode.All
                    .EditType = GrapeCity.Win.ElTabelleSheet.EditType.Unlock
                    .HighlightColor = Color.WhiteSmoke

                    Select Case CurrentSettings.nOprMod
                        Case 22
                            ' 22 selects whole rows through the row header and 23 whole columns
                            ' through the column header; 21 keeps cell selection.
                            .SelectionType = GrapeCity.Win.ElTabelleSheet.SelectionType.RowHeader
                        Case 23
                            .SelectionType = GrapeCity.Win.ElTabelleSheet.SelectionType.ColumnHeader
                        Case Else
                            '   セル、行、列選択
                            '   ------------------------------------------------------------
                            .SelectionType = GrapeCity.Win.ElTabelleSheet.SelectionType.Cells
                    End Select

                    '   TABキーの設定
                    '   ------------------------------------------------------------
                    .ProcessTabKey = CurrentSettings.bCelTab

                Case Else

                    ' Editable sheets allow the clipboard, start editing on a single click, leave
                    ' the cell on arrow keys, start with the IME off and zoom on the mouse wheel.
                    .ViewMode = GrapeCity.Win.ElTabelleSheet.ViewMode.Normal
                    '   ［クリップ］
                    .AllowClipboard = True
                    ' Clipboard transfers are limited to values, so cell formatting is not carried
                    ' by copy and paste.
                    .ClipMode = GrapeCity.Win.ElTabelleSheet.DataTransferMode.Value

                    .EditType = GrapeCity.Win.ElTabelleSheet.EditType.SingleClick

                    '   ［セル編集］
                    '   ------------------------------------------------------------
                    .ExitOnArrows = True
                    .KeepHighlighted = False
                    .ImeMode = Windows.Forms.ImeMode.Off
                    .MouseWheelAction = GrapeCity.Win.ElTabelleSheet.MouseWheelAction.Zoom

                    Select Case CurrentSettings.nOprMod
                        Case 11

                            '   TABキーの設定
                            '   ------------------------------------------------------------
                            .ProcessTabKey = CurrentSettings.bCelTab

                            ' Enter moves to the next cell and Shift+Enter to the previous one,
                            ' added on top of the table built above.
                            If CurrentSettings.CellEnterKey Then
                                .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Enter, _
                                                               New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                                       {GrapeCity.Win.ElTabelleSheet.KeyAction.MoveNextLeft}))
                                .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(Keys.Enter Or Keys.Shift, _
                                                               New GrapeCity.Win.ElTabelleSheet.KeyAction() _
                                                                       {GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousRight}))
                            Else
                                ' Without CellEnterKey, the Enter shortcut and one more entry
                                ' registered under a combined key value are removed.
                                .ShortCuts.Remove(Keys.Enter)
                                .ShortCuts.Remove(Keys.LButton Or Keys.MButton Or Keys.Back Or Keys.Shift)
                            End If
                            ' Mode 11 finishes by styling cells by editor type and drawing the
                            ' grid lines through InitializeCells with its default bGrd.
                            InitializeCells(oXta)

                        Case 12
                            .ProcessTabKey = CurrentSettings.bCelTab

                            With .ShortCuts
                                '   方向キー禁止
                                '   ------------------------------------------------------------
                                .Remove(Keys.Up)
                                ' Mode 12 removes Up, Down and several Control combinations added
                                ' earlier, so no plain Up or Down shortcut remains, then locks and
                                ' protects every cell.
                                .Remove(Keys.Down)
                                .Remove(Keys.MButton Or Keys.Space Or Keys.Control)
                                .Remove(Keys.LButton Or Keys.RButton Or Keys.Space Or Keys.Control)
                                .Remove(Keys.RButton Or Keys.MButton Or Keys.Space Or Keys.Control)
                                .Remove(Keys.Back Or Keys.Space Or Keys.Control)
                                .Remove(Keys.LButton Or Keys.MButton Or Keys.Space Or Keys.Control)
                                .Remove(Keys.LButton Or Keys.RButton Or Keys.MButton Or Keys.Space Or Keys.Control)
                            End With

                            '   ロック
                            aXta_Lock(oXta, 1, 1, .MaxColumns, .MaxRows)

                    End Select

            End Select
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿セルデフォルト初期化　
    '   ------------------------------------------------------------------------
    Public Sub InitializeCells(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                               Optional ByRef bGrd As Boolean = True)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim bFtSet As Boolean = False
        ' Paints cell backgrounds by editor type according to CurrentSettings.CellBackColorMode,
        ' tags the sheet for number cells and styles date calendars. Unless bGrd is False it ends
        ' by drawing grid lines. Hidden columns are skipped. With CellEditEnabled each cell is
        ' visited; otherwise each visible column is handled once as a whole-column CellRange.
        Dim nColCnt As Integer = 0
        Dim nRowCnt As Integer = 0

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------

        With oXta
            For nColCnt = 1 To .MaxColumns

                ' Hidden columns, including those InitializeSheet hid for being narrow, keep their
                ' colours and calendars.
                If Not .Columns(nColCnt - 1).Hidden Then

                    '   Ｉ．本処理　
                    '   ------------------------------------------------------------

                    For nRowCnt = 1 To .MaxRows

                        '   セル選択（白黒反転）
                        '   ------------------------------------------------------------
                        If CurrentSettings.CellEditEnabled Then
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nColCnt - 1, nRowCnt - 1)
                        Else
                            ' The range spans the whole column, so each setting below applies to
                            ' every row of it at once.
                            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nColCnt - 1, 0, nColCnt - 1, .MaxRows - 1)

                        End If

                        '   フォントのリセット
                        '   ------------------------------------------------------------
                        If bFtSet Then
                            ' bFtSet undoes the smaller font set for a button on the previous
                            ' visit, restoring CellFontSize before the next cell is styled.
                            .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize, FontStyle.Regular)
                            bFtSet = False
                        End If

                        ' Editor types are tested in a fixed order and the first match wins. Text
                        ' editors are left uncoloured, and an editor not listed, or no editor,
                        ' falls through to the red background.
                        If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.Gainsboro

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor Then

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor Then
                            ' Buttons are painted unless the mode is -1, so mode 0 still colours
                            ' them while the other listed types need a mode above 0.
                            Select Case CurrentSettings.CellBackColorMode
                                Case -1
                                Case Else
                                    .CellBackColor = Color.Gainsboro
                            End Select
                            ' Button text uses one point less than CellFontSize, and bFtSet makes
                            ' sure the next visit or the end of the method restores the size.
                            .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize - 1, FontStyle.Regular)
                            bFtSet = True

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.LightYellow
                            ' The NumDsp tag is set on the sheet, not on the cell, so one number
                            ' cell changes Delete handling for the whole sheet in aXta_KeyDelNum.
                            If CurrentSettings.bNumDsp Then .Tag = "NumDsp"
                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor Then

                            ' Date cells get LavenderBlush only when colouring is on, but the
                            ' calendar styling below is applied at every setting.
                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.LavenderBlush
                            ' Sundays show red on misty rose and Saturdays blue on lavender, with
                            ' the title reflecting both colours, and the navigator is shown in
                            ' flowing layout.
                            With .DropDownCalendar

                                With .Weekdays.Sunday
                                    .ReflectToTitle = GrapeCity.Win.ElTabelleSheet.ReflectTitle.BackColorForeColor
                                    .SubStyle.ForeColor = Color.Red
                                    .SubStyle.BackColor = Color.MistyRose
                                    ' Setting every week flag from First to Last marks that
                                    ' weekday in all weeks of the month.
                                    .WeekFlags = GrapeCity.Win.ElTabelleSheet.WeekFlags.First Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Two Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Three Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Four Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Five Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Last
                                End With
                                With .Weekdays.Saturday
                                    .ReflectToTitle = GrapeCity.Win.ElTabelleSheet.ReflectTitle.BackColorForeColor
                                    .SubStyle.ForeColor = Color.Blue
                                    .SubStyle.BackColor = Color.Lavender
                                    .WeekFlags = GrapeCity.Win.ElTabelleSheet.WeekFlags.First Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Two Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Three Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Four Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Five Or GrapeCity.Win.ElTabelleSheet.WeekFlags.Last
                                End With
                                .ShowNavigator = GrapeCity.Win.ElTabelleSheet.CalendarNavigators.On
                                .NavigatorOrientation = GrapeCity.Win.ElTabelleSheet.NavigatorOrientation.Flowing

                            End With

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.AliceBlue
                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.Honeydew
                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.LemonChiffon

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.BarCodeEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.White
                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ProgressBarEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.Gainsboro

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.LightSteelBlue

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.WhiteSmoke

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.Lavender

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.Beige

                        ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ChartEditor Then

                            If CurrentSettings.CellBackColorMode > 0 Then .CellBackColor = Color.WhiteSmoke
                        Else
                            ' Unlisted editor types, and cells without an editor, are painted red
                            ' regardless of CellBackColorMode.
                            .CellBackColor = Color.Red

                        End If

                        ' In whole-column mode one pass per column covers every row, so the row
                        ' loop ends here.
                        If Not CurrentSettings.CellEditEnabled Then Exit For
                    Next
                End If
            Next
            ' Covers a button visited last, whose smaller sheet font would otherwise remain after
            ' the loops.
            If bFtSet Then
                .Font = New Font("MS UI Gothic", CurrentSettings.CellFontSize, FontStyle.Regular)
            End If

            ' bGrd defaults to True; pass False to skip the border redraw.
            If bGrd Then aXta_GridLin(oXta)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　初期データ作成
    '   ------------------------------------------------------------------------
    Public Sub aXta_IniStr(ByVal oClrGraStt As System.Drawing.Color, _
                           ByVal oClrGraEnd As System.Drawing.Color, _
                           ByVal oClrGryBak As System.Drawing.Color)

        '   ［操作モード］
        CurrentSettings.nOprMod = 0
        '   ［セル表示、セル編集］
        CurrentSettings.CellEditEnabled = False
        '   ［列幅、行幅調整］
        CurrentSettings.bResizeCol = False
        '   ［スクロールバー］
        CurrentSettings.nScrBar = 0
        '   ［外枠線］
        CurrentSettings.BorderStyleIndex = 0
        '   ［列見出し番号］
        CurrentSettings.bColHedNum = False
        '   ［見出しフォントサイズ］
        CurrentSettings.HeaderFontSize = 10.0!
        '   ［セルフォントサイズ］
        CurrentSettings.CellFontSize = 10.0!
        '   ［列数、行数］
        CurrentSettings.nColS = -1
        ' Resets CurrentSettings to defaults: mode 0, per-column styling, no resizing, no scroll
        ' bars, no border and named headers. Fonts are 10 point, the column and row counts are
        ' kept, and rows get height 21 through nRowHei 0. The Tab and Enter options are off and
        ' editor colouring is on.
        CurrentSettings.nRowS = -1
        '   ［行の高さ］
        CurrentSettings.nRowHei = 0

        '   ［桁区切りの設定］
        CurrentSettings.bNumDsp = False

        '   ［Tabキー］
        CurrentSettings.bCelTab = False

        '   ［Enterキー］
        CurrentSettings.CellEnterKey = False

        '   ［背景色］
        CurrentSettings.CellBackColorMode = 1

        ' Color.Transparent stands for no choice: each of the three colours then gets a built-in
        ' default, WhiteSmoke for the gradient start and DarkGray for the other two.
        If oClrGraStt = Color.Transparent Then
            CurrentSettings.GradientStartColor = Color.WhiteSmoke
        Else
            CurrentSettings.GradientStartColor = oClrGraStt
        End If
        If oClrGraEnd = Color.Transparent Then
            CurrentSettings.oClrGraEnd = Color.DarkGray
        Else
            CurrentSettings.oClrGraEnd = oClrGraEnd
        End If
        If oClrGryBak = Color.Transparent Then
            CurrentSettings.GrayAreaBackColor = Color.DarkGray
        Else
            CurrentSettings.GrayAreaBackColor = oClrGryBak
        End If

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿キーダウン処理　
    '   ------------------------------------------------------------------------
    Sub aXta_KeyDwn(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    ByRef e As System.Windows.Forms.KeyEventArgs, _
                    ByVal nDspSel As Integer, _
                    ByRef bRetEnt As Boolean, _
                    ByRef bRetEsc As Boolean)

        ' nDspSel picks one of three key maps, and Enter and Escape only set bRetEnt or bRetEsc,
        ' which are never reset here. 12 scrolls the view with arrow, page and Home/End keys. 20
        ' moves the active cell a page without looking for an input cell. Any other value clears
        ' number cells on Delete, pages to an input row and handles F2, Home, End and Left inside
        ' the cell editor.
        Select Case nDspSel

            Case 12 '   通常入力

                Select Case e.KeyCode
                    Case Keys.Enter
                        bRetEnt = True
                    Case Keys.Escape
                        bRetEsc = True
                    ' Control with Up, Down, Home, End, Left or Right jumps to the sheet edge in
                    ' aXta_DspScroll; e.Handled is always set there.
                    Case Keys.Down, Keys.Up, Keys.Right, Keys.Left, _
                         Keys.PageUp, Keys.PageDown, _
                         Keys.Home, Keys.End

                        '   トップレフトの処理時
                        aXta_DspScroll(oXta, e.Control, e.KeyCode, e.Handled)

                End Select

            Case 20 '   文字指定

                Select Case e.KeyCode

                    Case Keys.Enter
                        bRetEnt = True
                    Case Keys.Escape
                        bRetEsc = True

                    ' bSel True makes aXta_Scroll keep the exact target row even if it holds a
                    ' label.
                    Case Keys.PageUp, Keys.PageDown
                        '   トップレフトの処理時
                        aXta_Scroll(oXta, e.KeyCode, True, e.Handled)

                End Select

            Case Else
                Select Case e.KeyCode
                    Case Keys.Enter

                        bRetEnt = True
                    Case Keys.Escape
                        bRetEsc = True

                    Case Keys.Delete

                        ' Delete only clears number cells here; other cells keep the sheet's own
                        ' Delete handling.
                        aXta_KeyDelNum(oXta)

                    ' bSel False makes aXta_Scroll search upward from the target row for the
                    ' nearest visible input row.
                    Case Keys.PageUp, Keys.PageDown
                        '   トップレフトの処理時
                        aXta_Scroll(oXta, e.KeyCode, False, e.Handled)

                    ' Right is not listed, so in this mode it keeps the sheet's own handling.
                    Case Keys.F2, Keys.Home, Keys.End, _
                         Keys.Left
                        ' e.Handled is passed ByRef, so the helper marks the key handled only when
                        ' it acted on it.
                        aXta_EdtKeys(oXta, e.Shift, e.KeyCode, e.Handled)

                End Select

        End Select

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿キープレス処理　
    '   ------------------------------------------------------------------------
    Sub aXta_KeyPrs(ByVal e As System.Windows.Forms.KeyPressEventArgs, _
                   ByRef bRetChg As Boolean)
        '   Tab                        タブ               TAB
        '   Return（Enter)　       改行                CR
        '   Esc　    エスケープ　ESC
        '   Space
        Select Case e.KeyChar

            ' Tab, carriage return, Escape and space are ignored; any other character counts as a
            ' change and sets bRetChg, which is never cleared here.
            Case ControlChars.Tab, ControlChars.Cr, _
                Chr(27), _
                Chr(32)
            Case Else
                bRetChg = True
        End Select

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ キーアップ処理　
    '   ------------------------------------------------------------------------
    Public Sub aXta_KeyUpp(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByRef e As System.Windows.Forms.KeyEventArgs)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        '   ラジオ-選択移動
        Dim nRdoWrk As Integer = 0

        ' On key release in a radio-group cell, Up lowers and Down raises the stored 0-based
        ' choice by one and writes it back as text. Any exception is swallowed.
        Try
            '   選択を移動
            If TypeOf oXta.CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor Then
                Select Case e.KeyCode
                    Case Keys.Up
                        With oXta.ActiveCell
                            ' The current value is turned into text and converted with
                            ' AppUtilities.n_Cchg before the step is applied.
                            nRdoWrk = AppUtilities.n_Cchg(.Value.ToString)
                            .Value = (nRdoWrk - 1).ToString
                        End With
                    Case Keys.Down
                        With oXta.ActiveCell
                            nRdoWrk = AppUtilities.n_Cchg(.Value.ToString)
                            .Value = (nRdoWrk + 1).ToString
                        End With

                End Select
            End If

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿セルを抜ける場合の処理　
    '   ------------------------------------------------------------------------
    Sub aXta_LeaveCel(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0
        ' Removes every carriage return and line feed from a text cell's text before the cell is
        ' left, joining its lines. Other editor types are untouched.
        Dim nRow As Integer = 0
        Dim qTxt As String = ""

        Try
            With oXta
                nCol = .ActivePosition.Column + 1
                nRow = .ActivePosition.Row + 1

                If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor Then

                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                    '   改行を除去
                    qTxt = .CellText
                    ' CR and LF are removed in two separate passes, so both CRLF pairs and lone
                    ' breaks disappear.
                    qTxt = qTxt.Replace(vbCr, "")
                    qTxt = qTxt.Replace(vbLf, "")
                    .CellText = qTxt

                End If
            End With

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　指定範囲をロックするメソッド
    '   ------------------------------------------------------------------------
    Public Sub aXta_Lock(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                         ByVal nCol1 As Integer, _
                         ByVal nRow1 As Integer, _
                         ByVal nCol2 As Integer, _
                         ByVal nRow2 As Integer)

        ' Locks the inclusive 1-based rectangle and turns on Protect for the sheet; Protect stays
        ' on after the call. InitializeSheet uses it over the whole sheet in mode 12.
        With oXta
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1)
            .CellLock = True
            .Protect = True
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ラベル作成
    '   ------------------------------------------------------------------------
    Public Sub MakeLabel(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                         ByVal nCol As Integer, _
                         ByVal nRow As Integer, _
                         ByVal qTxt As String)

        ' Turns one cell into a gray label showing qTxt; GetCellType then reports it as lbl and
        ' clears its focus flag.
        With oXta
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            .CellBackColor = Color.Gainsboro
            .CellEditor = New GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor(qTxt)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ アクティブセルを移動するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub MoveActive(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByVal nCol As Integer, _
                          ByVal nRow As Integer)

        ' Moves the active cell to the 1-based position; any exception from the assignment is
        ' swallowed.
        Try

            oXta.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿指定コンボボックスのdrop downを禁止
    '   ------------------------------------------------------------------------
    Sub CancelNonDropDown(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim bCon_txt As Boolean = False

        ' On a DropOpen notification, cancels the drop-down when the active cell's editor is a
        ' text, number or date editor, so only other editors such as combos open one. Other
        ' notifications pass untouched.
        With oXta

            '   Ｉ．本処理　
            '   ------------------------------------------------------------
            If e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.DropOpen Then

                ' The editor of the active cell is examined, not the editor at the event position.
                If TypeOf .ActiveCell.Editor Is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor Then
                    bCon_txt = True
                ElseIf TypeOf .ActiveCell.Editor Is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor Then
                    bCon_txt = True
                ElseIf TypeOf .ActiveCell.Editor Is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor Then
                    bCon_txt = True
                End If
                If bCon_txt Then
                    Dim re = CType(e.CellEvent, GrapeCity.Win.ElTabelleSheet.Editors.DropOpenEventArgs)
                    re.Cancel = True
                End If
            End If

        End With
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ アクティブセルを確認するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_Now(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                        ByRef nRetCol As Integer, _
                        ByRef nRetRow As Integer)
        ' Returns the active cell as 1-based numbers, the numbering every other helper here
        ' expects.
        With oXta.ActivePosition
            nRetCol = .Column + 1
            nRetRow = .Row + 1
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿内容設定（その他）　
    '   ------------------------------------------------------------------------
    Public Sub aXta_PrfSet(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal qClp As String)

        '   プロフィールの初期設定
        '   ------------------------------------------------------------
        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        '   クリップボードの内容
        Dim nColCnt As Integer = 0
        ' Rebuilds Profiles from clipboard-style text, one entry per sheet row.
        ' AppUtilities.a_ClpAryRow processes qClp into qRowClp and nRowMax, which is capped at
        ' MaxRows. Each line then goes through a_ClpAryCol, and pieces 1 to 15 feed the PrfStr
        ' fields. Cell types come from the sheet's first column and HeaderText from the row
        ' caption, so the sheet must already hold those editors and captions.
        Dim nRowCnt As Integer = 0
        Dim nRowMax As Integer = 0
        Dim qColClp() As String
        ' qRowClp starts with one element; its final size comes from a_ClpAryRow.
        Dim qRowClp(0) As String

        AppUtilities.a_ClpAryRow(qClp, nRowMax, qRowClp)

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        If nRowMax > oXta.MaxRows Then nRowMax = oXta.MaxRows

        ' Sized to nRowMax+1, so indexes 1 to nRowMax hold rows while index 0 and the last slot
        ' stay empty; bXta_PrfGet scans from 1 to the upper bound.
        ReDim Profiles(nRowMax + 1)
        ' nColCnt only sizes qColClp to MaxColumns plus two before each line is split.
        nColCnt = oXta.MaxColumns

        '   行内の項目設定
        For nRowCnt = 1 To nRowMax
            '   得た行を項目に配分
            '   Ｉ．本処理　
            '   ------------------------------------------------------------
            ReDim qColClp(nColCnt + 1)
            AppUtilities.a_ClpAryCol(qRowClp(nRowCnt), 0, qColClp)
            With Profiles(nRowCnt)
                .HeaderText = oXta.RowHeaders(nRowCnt - 1).Caption
                ' GetCellType also moves CellPosition to column 1 of this row.
                .CellType = GetCellType(oXta, 1, nRowCnt)
                ' Every field gets a default before the Try. If a line has too few pieces, the
                ' index failure keeps the assignments made so far and leaves the remaining fields
                ' at these defaults.
                .Data = ""
                .ShowOnFirstPage = False
                .bNet = False
                .CoordLeft = 0
                .CoordTop = 0
                .CoordRight = 0
                .CoordBottom = 0
                .Size = 0
                .ColorCode = "000000000"
                .FontName = ""
                .FontSize = 10.0!
                .FontBold = False
                .FontUnderline = False
                .FontItalic = False
                .Extra = ""

                Try
                    Select Case .CellType

                        Case "txt"
                            .Data = qColClp(1)
                        Case "chk"
                            .Data = AppUtilities.ParseBoolText(qColClp(1)).ToString
                        Case "num"
                            .Data = AppUtilities.n_Cchg(qColClp(1)).ToString
                        Case "dte"
                            .Data = qColClp(1)
                        Case "cbo"
                            ' Combo data is not taken from the text: the sheet cell's current
                            ' 1-based item position is stored instead.
                            .Data = GetComboIndex(oXta, 1, nRowCnt).ToString

                        Case Else
                            ' Unrecognised types, including lbl and btn, are recorded as txt with
                            ' the raw text of piece 1.
                            .CellType = "txt"
                            .Data = qColClp(1)

                    End Select

                    ' Pieces 2 to 15 map in order to the remaining fields; a missing piece raises
                    ' inside the Try and stops the assignments there.
                    .ShowOnFirstPage = AppUtilities.ParseBoolText(qColClp(2))
                    .bNet = AppUtilities.ParseBoolText(qColClp(3))
                    .CoordLeft = AppUtilities.ParseFloatOrZero(qColClp(4))
                    .CoordTop = AppUtilities.ParseFloatOrZero(qColClp(5))
                    .CoordRight = AppUtilities.ParseFloatOrZero(qColClp(6))
                    .CoordBottom = AppUtilities.ParseFloatOrZero(qColClp(7))
                    .Size = AppUtilities.ParseFloatOrZero(qColClp(8))
                    .ColorCode = qColClp(9)
                    .FontName = qColClp(10)
                    .FontSize = AppUtilities.ParseFloatOrZero(qColClp(11))
                    .FontBold = AppUtilities.ParseBoolText(qColClp(12))
                    .FontUnderline = AppUtilities.ParseBoolText(qColClp(13))
                    .FontItalic = AppUtilities.ParseBoolText(qColClp(14))
                    .Extra = qColClp(15)
                Catch ex As Exception

                End Try
            End With
        Next

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 行数を再設定するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_Row0Max(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                            ByVal nRowS As Integer)

        ' Resets the sheet to nRowS rows. MaxRows goes to 0 first so no existing row survives, and
        ' then to the new count. Each column whose first cell holds a check box then has all its
        ' rows set to 0.
        Dim nColCnt As Integer = 0

        With oXta
            .MaxRows = 0
            .MaxRows = nRowS

            For nColCnt = 1 To .MaxColumns
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nColCnt - 1, 0)
                '   チェックボックスは値を初期化
                If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor Then

                    ' The check-box test uses row 0 only, then the whole column from row 0 to
                    ' nRowS-1 is written in one range assignment.
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nColCnt - 1, 0, nColCnt - 1, nRowS - 1)
                    .CellValue = 0
                End If
            Next
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 行の色を入れ替えるメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_RowClr(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal oClr1 As System.Drawing.Color, _
                           ByVal oClr2 As System.Drawing.Color)

        ' Row equivalent of aXta_ColClr: rows alternate between oClr1 and oClr2 through
        ' RowColorPattern.
        Dim oClr(1) As System.Drawing.Color
        oClr(0) = oClr1
        oClr(1) = oClr2

        With oXta
            .AlternateColor = GrapeCity.Win.ElTabelleSheet.AlternateColor.Row
            .RowColorPattern = oClr
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿真偽値代入
    '   ------------------------------------------------------------------------
    Sub aXta_SetBol(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    ByVal nCol As Integer, _
                    ByVal nRow As Integer, _
                    ByVal bFlg As Boolean)

        ' Writes True or False as text, the form bXta_Get reads back through
        ' AppUtilities.ParseBoolText.
        With oXta
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            .CellValue = bFlg.ToString
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

        End With
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　ボタン設定
    '   ------------------------------------------------------------------------
    Sub aXta_SetBtn(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    ByVal nCol As Integer, _
                    ByVal nRow As Integer, _
                    ByVal qCap As String)

        ' Replaces the cell's editor with a new ButtonEditor captioned qCap; qXta_Btn reads that
        ' caption back.
        With oXta
            '   ボタン設定
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            .CellEditor = New GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor(qCap)

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ クリップボードの情報からセル編集では、縦横に配分
    '   ------------------------------------------------------------------------
    Sub aXta_SetClpFlx(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal nCol1 As Integer, _
                       ByVal nRow1 As Integer, _
                       ByVal nCol2 As Integer, _
                       ByVal nRow2 As Integer, _
                       ByVal qClpSet As String, _
              Optional ByVal nKnd As Integer = 1, _
              Optional ByVal bEvt As Boolean = False)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCnt As Integer
        ' Pastes tab and CRLF separated text into the inclusive 1-based rectangle. The text is
        ' first cut to a jagged array exactly the rectangle's size: surplus lines and pieces are
        ' dropped and missing ones stay Nothing. The rectangle's values are cleared, then the
        ' block is written as text (nKnd 1) or values (nKnd 2). Example: columns 2 to 4 and rows 1
        ' to 2 with the text a, tab, b, CRLF, c give {a, b, Nothing} and {c, Nothing, Nothing}.
        Dim nRowCnt As Integer
        Dim nMyCol As Integer '  クリップボードの最大列数
        Dim nMyRow As Integer '  クリップボードの最大行数
        Dim qRow() As String
        Dim qCol() As String
        Dim qColMyClp()() As String

        ' With bEvt, OnCellNotify's change flags are suppressed while the block is written. They
        ' are re-enabled at the end, which also runs after a swallowed error.
        If bEvt Then AppUtilities.EventsEnabled = False

        nMyCol = 0
        nMyRow = 0
        nColCnt = 0
        nRowCnt = 0

        '   クリップボードの行数の算定
        nMyCol = nCol2 - nCol1 + 1
        ' The rectangle is inclusive, so columns 2 to 4 give nMyCol 3 and rows 1 to 2 give nMyRow
        ' 2.
        nMyRow = nRow2 - nRow1 + 1
        '   二次元配列の初期化
        ReDim qColMyClp(nMyRow - 1)
        ' Here nColCnt counts lines and, below, nRowCnt counts pieces within a line, the reverse
        ' of what their names suggest.
        For nColCnt = 1 To nMyRow
            ReDim qColMyClp(nColCnt - 1)(nMyCol - 1)
        Next
        '   クリップボードの内容の展開
        qRow = Split(qClpSet, vbCrLf)
        nColCnt = 0
        For Each q In qRow
            nColCnt = nColCnt + 1
            ' Lines past the rectangle's height are ignored.
            If nColCnt > nMyRow Then Exit For
            qCol = Split(q, vbTab)
            nRowCnt = 0
            For Each p In qCol
                nRowCnt = nRowCnt + 1
                ' Pieces past the rectangle's width are ignored.
                If nRowCnt > nMyCol Then Exit For
                qColMyClp(nColCnt - 1)(nRowCnt - 1) = p
            Next
        Next

        Try
            With oXta

                '   選択範囲の削除
                .Clear(New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.Value)
                ' CellRange is set to the same rectangle the array was sized for, so the block
                ' fills it exactly.
                .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1)

                ' nKnd 2 writes through ValueBlock; every other value writes through TextBlock.
                Select Case nKnd
                    Case 2

                        .ValueBlock = qColMyClp
                    Case Else

                        .TextBlock = qColMyClp
                End Select
                .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

            End With

        Catch ex As Exception
        End Try

        If bEvt Then AppUtilities.EventsEnabled = True

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ クリップボードの情報からセル編集では、縦横に配分
    '   ------------------------------------------------------------------------
    Sub aXta_SetClpPls(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal qClp1 As String, _
                       ByVal qClp2 As String, _
              Optional ByVal bEvt As Boolean = False)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCnt As Integer
        ' Joins two clipboard texts line by line into one DataTable and binds it as the sheet's
        ' DataSource. The table has one column per sheet column, named 1 to N. Pieces beyond N are
        ' dropped and short lines leave the rest Nothing. Unlike aXta_SetClpSpd, there is no limit
        ' on the number of lines.
        Dim nColWork As Integer '    グリッドの最大列数
        Dim nRowCnt As Integer
        Dim dt As DataSet
        Dim dtImpLst As DataTable
        Dim qRow1() As String
        Dim qRow2() As String
        Dim qRow() As String
        Dim qRowA() As String

        If bEvt Then AppUtilities.EventsEnabled = False

        nColCnt = 0
        nColWork = 0
        nRowCnt = 0

        '   グリッドの列数を取得
        nColWork = oXta.MaxColumns
        dt = New DataSet("DS")
        dtImpLst = dt.Tables.Add("DT")

        ' One trailing CRLF is removed from each text so Split adds no empty row between or after
        ' the two parts. Example: a, CRLF, b, CRLF becomes a, CRLF, b, which splits into two rows.
        If AppUtilities.q_StrRit(qClp1, 2, 0) = vbCrLf Then
            qClp1 = AppUtilities.q_StrLft(qClp1, qClp1.Length - 2, 0)
        End If
        If AppUtilities.q_StrRit(qClp2, 2, 0) = vbCrLf Then
            qClp2 = AppUtilities.q_StrLft(qClp2, qClp2.Length - 2, 0)
        End If

        '   クリップボードの行の取得
        qRow1 = Split(qClp1, vbCrLf)
        qRow2 = Split(qClp2, vbCrLf)

        '   データセットの作成
        With dtImpLst
            ' Table columns are named by their 1-based position, 1 to N.
            With .Columns
                For nColCnt = 1 To nColWork
                    '   列の設定
                    .Add(nColCnt.ToString)
                Next
            End With

            '   素材から取り込み
            For Each q In qRow1
                nRowCnt = nRowCnt + 1
                ' Each line becomes one table row; pieces beyond the sheet's column count are
                ' dropped and missing ones stay Nothing in the fresh array.
                qRow = Split(q, vbTab)
                '   配分されるデータ
                ReDim qRowA(nColWork - 1)
                nColCnt = 0
                For Each p In qRow
                    nColCnt = nColCnt + 1
                    If nColCnt > nColWork Then Exit For
                    qRowA(nColCnt - 1) = p

                Next
                .Rows.Add(qRowA)
            Next

            '   素材から取り込み
            For Each q In qRow2
                ' The second text continues the rows right after the first, with no separating
                ' row.
                nRowCnt = nRowCnt + 1
                qRow = Split(q, vbTab)
                '   配分されるデータ
                ReDim qRowA(nColWork - 1)
                nColCnt = 0
                For Each p In qRow
                    nColCnt = nColCnt + 1
                    If nColCnt > nColWork Then Exit For
                    qRowA(nColCnt - 1) = p

                Next
                .Rows.Add(qRowA)
            Next
        End With

        '   セル内容を設定
        oXta.DataSource = dtImpLst

        dtImpLst.Dispose()
        dt.Dispose()

        If bEvt Then AppUtilities.EventsEnabled = True

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊表形式クリップボードをセル編集
    '   ------------------------------------------------------------------------
    Sub aXta_SetClpSpd(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal qClpSet As String, _
              Optional ByVal bEvt As Boolean = False)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCnt As Integer
        ' Binds tab and CRLF separated text to the sheet as a DataTable with one column per sheet
        ' column. Lines beyond MaxRows and pieces beyond MaxColumns are dropped. No trailing CRLF
        ' is stripped, so text ending in CRLF gives one extra empty row when MaxRows allows it.
        Dim nColWork As Integer '    グリッドの最大列数
        Dim nRowWork As Integer '    グリッドの最大行数
        Dim nRowCnt As Integer
        Dim nMyCol As Integer
        Dim dt As DataSet
        Dim dtImpLst As DataTable
        Dim qRow() As String
        Dim qCol() As String
        Dim qRowA() As String

        ' bEvt suppresses OnCellNotify's change flags until the end of the method.
        If bEvt Then AppUtilities.EventsEnabled = False
        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------

        nColCnt = 0
        nColWork = 0
        nRowWork = 0
        nRowCnt = 0
        nMyCol = 0

        '   グリッドの列数、行数を取得
        With oXta
            nColWork = .MaxColumns
            nRowWork = .MaxRows
        End With

        dt = New DataSet("DS")
        dtImpLst = dt.Tables.Add("DT")

        '   クリップボードの行の取得
        qRow = Split(qClpSet, vbCrLf)

        '   データセットの作成
        With dtImpLst
            With .Columns
                For nColCnt = 1 To nColWork
                    '   列の設定
                    .Add(nColCnt.ToString)
                Next
            End With

            '   素材から取り込み
            nRowCnt = 0

            For Each q In qRow
                nRowCnt = nRowCnt + 1
                ' Lines past MaxRows are dropped.
                If nRowCnt > nRowWork Then Exit For
                qCol = Split(q, vbTab)
                '   配分されるデータ
                ReDim qRowA(nColWork - 1)
                nMyCol = 0
                For Each p In qCol
                    nMyCol = nMyCol + 1
                    If nMyCol > nColWork Then Exit For
                    qRowA(nMyCol - 1) = p
                Next
                '   抽出された行情報を追加
                .Rows.Add(qRowA)

            Next
        End With

        '   セル内容を設定
        oXta.DataSource = dtImpLst

        dtImpLst.Dispose()
        dt.Dispose()

        If bEvt Then AppUtilities.EventsEnabled = True

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　コンボ設定
    '   ------------------------------------------------------------------------
    Sub aXta_SetCbo(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    ByVal nCol As Integer, _
                    ByVal nRow As Integer, _
                    ByVal nVal As Integer)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColS As Integer = 0
        ' nVal is 1-based and stored 0-based, so 1 selects the first item. When nCol or nRow is
        ' -1, the range spans every column or every row (both -1: the whole sheet). When neither
        ' is -1, the single cell at CellPosition is set.
        Dim nColE As Integer = 0
        Dim nRowS As Integer = 0
        Dim nRowE As Integer = 0

        With oXta
            ' TransformEditor is True only while the value is written and then reset to False, the
            ' value InitializeSheet uses. If writing the 0-based value raises, the Catch writes 0,
            ' selecting the first item.
            .TransformEditor = True

            If nCol = -1 Or nRow = -1 Then

                nColS = nCol
                nColE = nCol
                nRowS = nRow
                nRowE = nRow
                If nCol = -1 Then
                    nColS = 1
                    nColE = .MaxColumns
                End If
                If nRow = -1 Then
                    nRowS = 1
                    nRowE = .MaxRows
                End If

                .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nColS - 1, nRowS - 1, nColE - 1, nRowE - 1)
            Else
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            End If

            Try
                '   編集状態Onの場合
                .CellValue = nVal - 1
            Catch ex As Exception
                .CellValue = "0"

            End Try

            .TransformEditor = False
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　コンボ設定
    '   ------------------------------------------------------------------------
    Sub aXta_SetCboA(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                     ByVal nCol1 As Integer, _
                     ByVal nRow1 As Integer, _
                     ByVal nCol2 As Integer, _
                     ByVal nRow2 As Integer, _
                     ByRef qDatA() As String, _
            Optional ByVal nDrpS As Integer = 0, _
            Optional ByVal bEdt As Boolean = False)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------

        Dim nCacRow As Integer = 0
        ' Builds one ComboBoxEditor from qDatA and assigns it to the inclusive 1-based rectangle
        ' with the first item selected. Items are taken from index 1 to UBound-1, so the first and
        ' last array entries are not added: a five-element array 0 to 4 yields items 1, 2 and 3.
        Dim oCbo As New GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor

        With oXta
            .TransformEditor = True

            Try
                '   コンボボックスオブジェクトの項目をセット
                With oCbo.Items
                    For nCacRow = 1 To UBound(qDatA) - 1
                        .Add(qDatA(nCacRow))
                    Next
                End With

                ' nDrpS of 0 or less keeps the editor's default drop-down length.
                If nDrpS > 0 Then oCbo.MaxDropDownItems = nDrpS
                oCbo.Editable = bEdt
                ' The CboEdt tag is placed on the sheet, not the cell, and is never cleared here.
                ' aXta_EdtKeys tests it to enable in-cell key handling for every combo on the
                ' sheet.
                If bEdt Then
                    .Tag = "CboEdt"
                End If

                '   項目オブジェクト設定
                .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol1 - 1, nRow1 - 1, nCol2 - 1, nRow2 - 1)
                ' One editor object is assigned to the whole rectangle, and the selection 0 then
                ' picks the first item in each cell.
                .CellEditor = oCbo
                '   選択位置
                .CellValue = "0"

            Catch ex As Exception
            End Try

            ' TransformEditor and HideCursor run even after a swallowed error, so the sheet
            ' returns to its default state.
            .TransformEditor = False
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 列見出しを変更するメソッド
    '   ------------------------------------------------------------------------
    Sub aXta_SetHedCol(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal nCol As Integer, _
                       ByVal qHed As String)

        ' Sets the caption of 1-based column nCol; aXta_ColHedNum overwrites all captions when
        ' bColHedNum is set.
        With oXta
            .ColumnHeaders(nCol - 1).Caption = qHed
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 行見出しを変更するメソッド
    '   ------------------------------------------------------------------------
    Sub aXta_SetHedRow(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal nRow As Integer, _
                       ByVal qHed As String)

        ' Row captions become HeaderText in aXta_PrfSet, so changing them changes what bXta_PrfGet
        ' can find.
        With oXta
            .RowHeaders(nRow - 1).Caption = qHed
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿イメージ代入
    '   ------------------------------------------------------------------------
    Sub aXta_SetImgFil(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal nCol As Integer, _
                       ByVal nRow As Integer, _
                       ByVal qPthFil As String, _
              Optional ByVal nStretch As Integer = 2)

        ' Reads the file into memory, builds an ImageEditor from the bytes and puts it in the
        ' 1-based cell. If reading or decoding fails, the cell still receives the editor, with no
        ' image. nStretch 1 stretches, 2 (the default) stretches and keeps proportions, and any
        ' other value leaves the editor's default display.
        Dim oFmg As Byte()
        Dim oBin As System.IO.FileStream
        Dim oImg As GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor
        Try
            oImg = New GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor

            Try

                ' FileShare.ReadWrite lets the file be read while another process holds it open
                ' for writing.
                oBin = New System.IO.FileStream(qPthFil, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)

                Using oBin
                    ' BinaryReaderオブジェクトを作成
                    Using oRdb As New System.IO.BinaryReader(oBin)
                        ' The length is converted to Integer, so a file larger than
                        ' Integer.MaxValue bytes fails here and ends as an empty image.
                        oFmg = oRdb.ReadBytes(CInt(oBin.Length))
                    End Using
                End Using

                With oImg
                    ' The MemoryStream is left open because an Image created from a stream needs
                    ' that stream for the image's lifetime.
                    .Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(oFmg))
                    Select Case nStretch
                        Case 1
                            .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                        Case 2
                            .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                            .MaintainScale = True
                    End Select

                End With
            Catch ex As Exception
                oImg.Image = Nothing
            End Try

            With oXta
                '   イメージオブジェクト設定
                '   ------------------------------------------------------------
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                .CellEditor = oImg

            End With

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿イメージ代入
    '   ------------------------------------------------------------------------
    Sub aXta_SetImgObj(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                       ByVal nCol As Integer, _
                       ByVal nRow As Integer, _
                       ByVal oImg As System.Drawing.Image, _
              Optional ByVal nStretch As Integer = 2)

        ' Same display choices as aXta_SetImgFil, but the caller's Image object is passed straight
        ' to the editor. Any exception is swallowed.
        Dim oVew As GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor

        Try
            oVew = New GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor

            With oVew
                .Image = oImg
                Select Case nStretch
                    Case 1
                        .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                    Case 2
                        .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                        .MaintainScale = True
                End Select
            End With

            With oXta
                '   イメージオブジェクト設定
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                .CellEditor = oVew
            End With

        Catch ex As Exception
        End Try
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　ＢＡＳＥ６４のイメージから表示する
    '   ------------------------------------------------------------------------
    Sub aXta_SetImgBase64(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByVal nCol As Integer, _
                          ByVal nRow As Integer, _
                          ByVal qImg As String, _
                 Optional ByVal nStretch As Integer = 2)

        ' Decodes qImg through AppUtilities.o_ImgBase64, copies the result into a new Bitmap for
        ' the editor and then disposes the decoded image, which the copy no longer needs. An
        ' exception before the editor is assigned leaves the cell as it was.
        Dim oVew As GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor
        Dim oImg As System.Drawing.Image

        Try

            oImg = AppUtilities.o_ImgBase64(qImg)
            oVew = New GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor
            With oVew
                .Image = New System.Drawing.Bitmap(oImg)
                Select Case nStretch
                    Case 1
                        .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                    Case 2
                        .DisplayMode = GrapeCity.Win.ElTabelleSheet.Editors.ImageDisplayMode.Stretch
                        .MaintainScale = True
                End Select
            End With

            With oXta
                '   イメージオブジェクト設定
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                .CellEditor = oVew
            End With

            oImg.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ※内容設定（数値）
    '   ------------------------------------------------------------------------
    Public Sub aXta_SetNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal qNum As String)

        '   処理項目の定義
        '   ------------------------------------------------------------

        Dim oNum As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
        ' Writes qNum into a number cell using the digit pattern of that cell's NumberEditor. The
        ' editor is cast before the Try, so the cell must hold a NumberEditor. Example: with
        ' pattern #,##0.00, qNum 1234.5 becomes 1,234.50. A non-numeric qNum fails the conversion
        ' and is written unformatted.
        Dim qVal As String = qNum

        oNum = oXta(nCol - 1, nRow - 1).Editor

        Try
            '   表示形式に変換
            Select Case qNum
                Case ""
                Case Else
                    qVal = Format(CDbl(qNum), oNum.DisplayFormat.Digit)
            End Select

        Catch ex As Exception
        End Try

        '   選択範囲にデータをセットする
        With oXta
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            ' Empty input clears CellText instead of assigning a value.
            Select Case qVal
                Case ""
                    .CellText = ""
                Case Else
                    .CellValue = qVal

            End Select

            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ ラジオボタン
    '   ------------------------------------------------------------------------
    Sub aXta_SetRad(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    ByVal nCol As Integer, _
                    ByVal nRow As Integer, _
                    ByVal nVal As Integer)

        '   選択範囲にデータをセットする
        With oXta

            ' nVal is 1-based and stored 0-based as text, so 1 selects the first button;
            ' GetRadioIndex reverses this. TransformEditor is on only during the write.
            .TransformEditor = True
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            .CellValue = (nVal - 1).ToString
            .TransformEditor = False
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   TagとTextを設定する
    '   ------------------------------------------------------------------------
    Public Sub aXta_SetTag(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal nTag As Integer, _
                           ByVal qLbl As String)

        '   選択範囲にデータをセットする
        With oXta
            ' Stores nTag as text in the cell tag and qLbl as the cell text; nXta_Tag reads the
            ' tag back as an Integer.
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            .CellTag = nTag.ToString
            .CellText = qLbl
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ※内容設定（その他）
    '   ------------------------------------------------------------------------
    Public Sub aXta_SetTxt(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                           ByVal nCol As Integer, _
                           ByVal nRow As Integer, _
                           ByVal qTxt As String, _
                  Optional ByVal nKnd As Integer = 1)

        '   値・表示を設定するメソッド
        With oXta

            ' nKnd 2 writes CellValue, anything else CellText. An exception from the write is
            ' swallowed, and HideCursor runs either way.
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try

                Select Case nKnd
                    Case 2
                        .CellValue = qTxt
                    Case Else
                        .CellText = qTxt

                End Select

            Catch ex As Exception
            End Try

            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ●並べ替えタイプ
    '   ------------------------------------------------------------------------
    Public Sub SortColumn(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nFld As Integer, ByVal nOdr As Integer)

        ' Sorts the sheet by 1-based column nFld. nOdr 2 passes the order value 0, and any other
        ' nOdr passes 1, cast to SortOrder; the sort list holds only this one column.
        Dim nSrt As Integer = 0 '並べ替え順

        Select Case nOdr
            Case 2
                nSrt = 0
            Case Else
                nSrt = 1

        End Select

        Dim oSrt As New GrapeCity.Win.ElTabelleSheet.SortItem(nFld - 1, False, CType(nSrt, GrapeCity.Win.ElTabelleSheet.SortOrder))
        Dim oSyo() As GrapeCity.Win.ElTabelleSheet.SortItem = New GrapeCity.Win.ElTabelleSheet.SortItem() {oSrt}
        oXta.Sort(oSyo)

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊内容参照（真偽値）　
    '   ------------------------------------------------------------------------
    Public Function bXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Boolean

        '   処理項目の定義
        '   ------------------------------------------------------------
        Dim bRet As Boolean = False

        '   選択範囲の内容を取得する
        With oXta

            ' HideCursor runs before CellPosition moves, then the CellValue text goes through
            ' AppUtilities.ParseBoolText. If CellValue is Nothing, ToString throws and False is
            ' returned.
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                bRet = AppUtilities.ParseBoolText(.CellValue.ToString)

            Catch ex As Exception
            End Try

        End With
        Return bRet
    End Function

    '   ------------------------------------------------------------------------
    '   ＊Ｃ＿内容検索（真偽値）　
    '   ------------------------------------------------------------------------
    Public Function bXta_PrfGet(ByVal qHed As String) As Boolean

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim bRet As Boolean = False
        ' Linear search of Profiles from index 1 for the first entry whose HeaderText equals qHed.
        ' A match is copied into CurrentProfile and True returned; otherwise CurrentProfile keeps
        ' its earlier content. aXta_PrfSet must have filled Profiles first, since UBound of an
        ' unallocated array throws. An empty qHed equals a Nothing HeaderText under VB string
        ' comparison, so it can match the unused last slot.
        Dim nColCount As Integer = 0

        '   見出しで検索
        For nColCount = 1 To UBound(Profiles)

            If qHed = Profiles(nColCount).HeaderText Then
                CurrentProfile = Profiles(nColCount)
                bRet = True
                Exit For
            End If
        Next
        Return bRet

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（倍精度浮動小数点数）　
    '   ------------------------------------------------------------------------
    Public Function dXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Double

        ' Returns the cell's value as Double. CDbl turns Nothing into 0, and a non-numeric value
        ' raises inside the Try, so 0 is returned in both cases.
        Dim dRtn As Double = 0.0
        '   選択範囲の内容を取得する
        With oXta

            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                dRtn = CDbl(.CellValue)

            Catch ex As Exception
            End Try
        End With

        Return dRtn

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（10進数）　
    '   ------------------------------------------------------------------------
    Public Function jXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Decimal

        ' Decimal counterpart of dXta_Get, with the same 0 fallback for a missing or non-numeric
        ' value.
        Dim jRtn As Decimal = 0

        '   選択範囲の内容を取得する
        With oXta

            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                jRtn = CDec(.CellValue)

            Catch ex As Exception
            End Try

        End With
        Return jRtn
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（長整数型）　
    '   ------------------------------------------------------------------------
    Public Function mXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Long

        '   処理項目の定義
        '   ------------------------------------------------------------
        Dim mRet As Long = 0

        '   選択範囲の内容を取得する
        With oXta

            ' Long counterpart of dXta_Get. CLng rounds halves to the nearest even number, so 2.5
            ' gives 2 and 3.5 gives 4.
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                mRet = CLng(.CellValue)

            Catch ex As Exception
            End Try

        End With
        Return mRet
    End Function

    '   ------------------------------------------------------------------------
    '   ＊フォーカスの行を検索（列数、現在の行数、上下の動作）　
    '   ------------------------------------------------------------------------
    Public Function nXta_FocRow(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nColNow As Integer, ByVal nRowNow As Integer, ByVal bDec As Boolean) As Integer

        ' Scans from nRowNow toward the last row, or toward row 1 when bDec is True, and returns
        ' the first visible row whose cell in column nColNow keeps GetCellType's focus flag. If no
        ' row qualifies, nRowNow comes back. Example: rows 5 and 6 hold labels and row 7 a text
        ' cell, so a downward scan from 5 returns 7.
        Dim bFoc As Boolean = False
        Dim nRtn As Integer = nRowNow

        With oXta
            Dim nRow As Integer
            Dim nRowS As Integer
            Dim nRowF As Integer
            Dim nRowP As Integer
            ' Downward scans step by 1 up to MaxRows and upward scans step by -1 down to 1; the
            ' start row itself is tested first.
            If bDec = False Then
                nRowS = nRowNow
                nRowF = .MaxRows
                nRowP = 1
            Else
                nRowS = nRowNow
                nRowF = 1
                nRowP = -1

            End If
            For nRow = nRowS To nRowF Step nRowP
                ' Hidden rows are never returned, even when their cell is an input type.
                If Not .Rows(nRow - 1).Hidden Then
                    ' bFoc is set to True before each call because GetCellType only ever clears
                    ' it. The returned code itself is not needed and is stored in
                    ' AppUtilities.DummyText.
                    bFoc = True
                    AppUtilities.DummyText = GetCellType(oXta, nColNow, nRow, bFoc)
                    If bFoc Then
                        nRtn = nRow
                        Exit For
                    End If

                End If
            Next

        End With

        Return nRtn
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（コンボボックスの数値参照）　
    '   ------------------------------------------------------------------------
    Public Function GetComboIndex(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                  ByVal nCol As Integer, _
                                  ByVal nRow As Integer) As Integer

        ' Returns the 1-based position of the item whose text equals the cell text exactly, or 1
        ' when none does. A hit from FindString is accepted only on an exact match; otherwise the
        ' search runs again from that hit. A cell without a combo editor fails the cast and also
        ' returns 1.
        Dim i As Integer = 0
        Dim ncacRow As Integer = 1
        Dim oCbo As New GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor

        With oXta
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                oCbo = .CellEditor
                Do
                    ' ncacRow holds a 1-based position, so FindString's -1 result becomes 0 here,
                    ' which ends the search with the default 1.
                    ncacRow = oCbo.FindString(.CellText, ncacRow) + 1
                    If ncacRow = 0 Then
                        ncacRow = 1
                        Exit Do
                    End If
                    ' ncacRow-1 turns the 1-based position back into the item index for the exact
                    ' comparison.
                    If oCbo.Items(ncacRow - 1).ToString = .CellText Then Exit Do

                    ncacRow = ncacRow - 1

                    i = i + 1
                    ' i ends the loop after one more round than there are items, falling back to
                    ' 1.
                    If i > oCbo.Items.Count Then
                        ncacRow = 1
                        Exit Do
                    End If

                Loop

            Catch ex As Exception
            End Try

        End With
        Return ncacRow
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（整数型）　
    '   ------------------------------------------------------------------------
    Public Function nXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Integer

        '   処理項目の定義
        '   ------------------------------------------------------------
        Dim nRet As Integer = 0

        '   選択範囲の内容を取得する
        With oXta
            ' Integer counterpart of dXta_Get. CInt rounds halves to even, and a value it cannot
            ' convert falls back to 0.
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                nRet = CInt(.CellValue)

            Catch ex As Exception
            End Try

        End With
        Return nRet
    End Function

    '   ------------------------------------------------------------------------
    '   ＊ラジオボタン行を検索（列数、行数）　
    '   ------------------------------------------------------------------------
    Public Function GetRadioIndex(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                  ByVal nCol As Integer, _
                                  ByVal nRow As Integer) As Integer

        ' Returns the 1-based choice of a radio-group cell, the reverse of aXta_SetRad; 1 is
        ' returned when the value cannot be read.
        Dim nRtn As Integer = 1

        With oXta
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                nRtn = AppUtilities.n_Cchg(.CellValue.ToString) + 1

            Catch ex As Exception
            End Try

        End With

        Return nRtn
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（タグの整数値）　
    '   ------------------------------------------------------------------------
    Public Function nXta_Tag(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Integer
        ' Reads the cell tag written by aXta_SetTag as an Integer. A Nothing tag converts to 0,
        ' and a non-numeric tag raises and also leaves 0.
        Dim nRtn As Integer = 0
        With oXta
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            Try
                nRtn = CInt(.CellTag)

            Catch ex As Exception
            End Try

        End With

        Return nRtn
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（ボタン）　
    '   ------------------------------------------------------------------------
    Public Function qXta_Btn(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As String

        '   処理項目の定義　
        Dim qRet As String = ""

        '   Ｉ．処理前の前処理　
        Dim oBtn As GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor
        ' Reads the caption of the cell's ButtonEditor through the sheet indexer. The cast comes
        ' before everything else, so the cell must hold a button editor. CellPosition still moves
        ' to the cell, as with the other readers.
        oBtn = oXta(nCol - 1, nRow - 1).Editor

        '   Ｉ．本処理　
        '   ------------------------------------------------------------
        With oXta

            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            qRet = oBtn.Text

        End With

        Return qRet

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（セルの種類）　
    '   ------------------------------------------------------------------------
    Public Function GetCellType(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                ByVal nCol As Integer, _
                                ByVal nRow As Integer, _
                       Optional ByRef bRetFoc As Boolean = True) As String

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim qRet As String = ""

        ' Moves CellPosition to the 1-based cell and maps its editor to a three-letter code: lbl,
        ' txt, btn, num, dte, chk, cbo, rdo, bar, prg, lnk, img, msk, cbx or cht. An unlisted or
        ' missing editor gives an empty string. For labels, bar codes, progress bars, link labels,
        ' images and charts, bRetFoc is set to False; other types leave it as passed, so callers
        ' preset it to True.
        With oXta

            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)

            ' The order of these tests decides the code whenever more than one TypeOf test could
            ' match.
            If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.LabelEditor Then
                qRet = "lbl"
                bRetFoc = False
            ElseIf (TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.TextEditor) Then
                qRet = "txt"

            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ButtonEditor Then
                qRet = "btn"
            ElseIf (TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor) Then
                qRet = "num"

            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.DateEditor Then
                qRet = "dte"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.CheckBoxEditor Then
                qRet = "chk"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor Then
                qRet = "cbo"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor Then
                qRet = "rdo"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.BarCodeEditor Then
                qRet = "bar"
                bRetFoc = False
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ProgressBarEditor Then
                qRet = "prg"
                bRetFoc = False
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.LinkLabelEditor Then
                qRet = "lnk"
                bRetFoc = False
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ImageEditor Then
                qRet = "img"
                bRetFoc = False
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor Then
                qRet = "msk"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor Then
                qRet = "cbx"
            ElseIf TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.ChartEditor Then
                qRet = "cht"
                bRetFoc = False
            End If

        End With

        Return qRet

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（クリップボード形式）　
    '   ------------------------------------------------------------------------
    Public Function GetClipboardText(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                     ByVal nCol1 As Integer, _
                                     ByVal nRow1 As Integer, _
                                     ByVal nCol2 As Integer, _
                                     ByVal nRow2 As Integer, _
                            Optional ByVal nKnd As Integer = 1) As String

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCnt As Integer = 0
        ' Builds clipboard text for the inclusive 1-based rectangle. Values within a row are
        ' joined by tabs, and every row, including the last, ends with CRLF. nKnd 2 reads
        ' CellValue and other values read CellText. A cell that throws on reading contributes an
        ' empty field but keeps its separator. Example: a 2x2 block a, b over c, d gives a, tab,
        ' b, CRLF, c, tab, d, CRLF.
        Dim nRowCnt As Integer = 0
        Dim qClpSet As String = ""
        Dim oBld As New Text.StringBuilder
        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        With oXta
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

            '   Ｉ．本処理　
            '   ------------------------------------------------------------
            Select Case nKnd
                Case 2

                    ' Rows form the outer loop, so the text is produced row by row, left to right.
                    For nRowCnt = nRow1 To nRow2
                        For nColCnt = nCol1 To nCol2
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nColCnt - 1, nRowCnt - 1)
                            Try
                                If nColCnt < nCol2 Then
                                    ' A Nothing CellValue makes ToString throw, so the Catch
                                    ' writes just the separator for that cell.
                                    oBld.Append(.CellValue.ToString & vbTab)
                                Else
                                    oBld.Append(.CellValue.ToString & vbCrLf)
                                End If
                            Catch ex As Exception
                                If nColCnt < nCol2 Then
                                    oBld.Append(vbTab)

                                Else
                                    oBld.Append(vbCrLf)
                                End If

                            End Try
                        Next
                    Next

                Case Else

                    For nRowCnt = nRow1 To nRow2
                        For nColCnt = nCol1 To nCol2
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nColCnt - 1, nRowCnt - 1)

                            Try
                                If nColCnt < nCol2 Then
                                    '   セルテキストを追加
                                    oBld.Append(.CellText & vbTab)
                                Else
                                    oBld.Append(.CellText & vbCrLf)
                                End If

                            Catch ex As Exception
                                If nColCnt < nCol2 Then

                                    oBld.Append(vbTab)
                                Else
                                    oBld.Append(vbCrLf)
                                End If

                            End Try
                        Next
                    Next
            End Select

        End With

        '   Ｉ．処理後の後処理　
        '   ------------------------------------------------------------
        qClpSet = oBld.ToString
        Return qClpSet
    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（その他）　
    '   ------------------------------------------------------------------------
    Public Function qXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer, _
                    Optional ByVal nKnd As Integer = 1, _
                    Optional ByVal bDel As Boolean = False) As String
        '   処理項目の定義
        '   ------------------------------------------------------------
        Dim qVal As String = ""

        '   選択範囲の内容を取得する
        With oXta
            ' Reads text (nKnd 1) or the value through CStr (nKnd 2). bDel removes one trailing
            ' line feed. An exception leaves the empty default or whatever was read before it.
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)

            Try
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                Select Case nKnd
                    Case 2
                        qVal = CStr(.CellValue)

                    Case Else
                        qVal = .CellText

                End Select

                If bDel Then
                    ' Only a single LF is removed, so a CRLF ending keeps its CR.
                    If AppUtilities.q_StrRit(qVal, 1, 0) = vbLf Then
                        qVal = AppUtilities.q_StrLft(qVal, qVal.Length - 1, 0)

                    End If
                End If

            Catch ex As Exception
            End Try
        End With

        Return qVal

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（表現識別値）　
    '   ------------------------------------------------------------------------
    Public Function GetRowId(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                    Optional ByVal nRow As Integer = 0) As String

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim qRet As String = ""

        ' Returns the text in the sheet's last column of the row through qXta_Get; nRow of 0 or
        ' less means the active row.
        With oXta

            '   ［処理判定］
            Select Case nRow
                Case Is > 0
                Case Else
                    ' Zero or negative nRow is replaced by the active row, converted to 1-based.
                    nRow = .ActivePosition.Row + 1
            End Select

            '   最終列の値を取得
            qRet = qXta_Get(oXta, .MaxColumns, nRow)

        End With

        Return qRet

    End Function

    '   ------------------------------------------------------------------------
    '   ＊内容参照（単精度浮動小数点数）　
    '   ------------------------------------------------------------------------
    Public Function sXta_Get(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nCol As Integer, _
                             ByVal nRow As Integer) As Single

        '   処理項目の定義
        '   ------------------------------------------------------------
        Dim sRet As Single = 0.0!

        '   選択範囲の内容を取得する
        With oXta

            ' Single counterpart of dXta_Get, with 0 as the fallback.
            .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
            Try
                sRet = CSng(.CellValue)

            Catch ex As Exception
            End Try

        End With

        Return sRet

    End Function

    '   ########################################################################
    '   ＊ Ｃ＿プライベートロジック処理　
    '   ########################################################################

    '   ------------------------------------------------------------------------
    '   ＊　キー入力の振り分け　
    '   ------------------------------------------------------------------------
    Private Sub aXta_DspScroll(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                               ByVal bCtl As Boolean, _
                               ByVal nCod As Integer, _
                               ByRef bRetHan As Boolean)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCur As Integer = 0
        ' Scrolls the visible window by changing TopLeft and leaves the active cell where it is.
        ' Page keys move by the visible row span and the arrows move by one. Home and End jump to
        ' the first or last column, and Control sends arrows and Home/End to the sheet edge.
        ' Example: TopLeft row 20 and BottomRight row 39 (0-based) give a span of 19, so PageDown
        ' puts 1-based row 40 at the top. The key is always marked handled.
        Dim nRowCur As Integer = 0
        Dim nRowVew As Integer = 0

        '   前提の取得
        With oXta
            ' The span is BottomRight minus TopLeft, one less than the number of visible rows.
            nRowVew = .BottomRight.Row - .TopLeft.Row
            nColCur = .TopLeft.Column + 1
            nRowCur = .TopLeft.Row + 1

            Select Case nCod

                Case Keys.PageUp
                    nRowCur = nRowCur - nRowVew
                    If nRowCur < 1 Then nRowCur = 1
                Case Keys.PageDown
                    nRowCur = nRowCur + nRowVew
                    If nRowCur > .MaxRows Then nRowCur = .MaxRows

                Case Keys.Up
                    If nRowCur > 1 Then nRowCur = nRowCur - 1
                    ' With Control, the first row is taken regardless of the single step above.
                    If bCtl Then nRowCur = 1

                Case Keys.Down
                    If nRowCur < .MaxRows Then nRowCur = nRowCur + 1
                    If bCtl Then nRowCur = .MaxRows

                Case Keys.Home
                    ' Home and End act on the column; with Control they also jump to the first or
                    ' last row.
                    nColCur = 1
                    If bCtl Then nRowCur = 1

                Case Keys.End
                    nColCur = .MaxColumns
                    If bCtl Then nRowCur = .MaxRows

                Case Keys.Left
                    If nColCur > 1 Then nColCur = nColCur - 1
                    If bCtl Then nColCur = 1

                Case Keys.Right
                    If nColCur < .MaxColumns Then nColCur = nColCur + 1
                    If bCtl Then nColCur = .MaxColumns
            End Select
            Try
                .TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(nColCur - 1, nRowCur - 1)
            Catch ex As Exception
            End Try
        End With
        bRetHan = True
    End Sub

    '   ------------------------------------------------------------------------
    '     ● オブジェクト操作処理　
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtCBCbo(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qKnd As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCom As Integer = 0
        ' Applies one edit command to the active combo cell's text through the editor's selection.
        ' udo undoes, cut and del remove the selection (cut copying it first), and cpy copies it.
        ' pst replaces the selection with clipboard text, and all toggles between select-all and a
        ' caret at the end. Example: text 12345 with selection start 1 and length 2, pasting 9,
        ' gives 1945 with the caret at 2.
        Dim nSel As Integer = 0
        Dim qSel As String = ""
        Dim z0Cbo As GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor

        Try
            z0Cbo = oXta.ActiveCell.Editor

            Select Case qKnd
                Case "udo"
                    z0Cbo.Undo()
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Cbo

                Case "cut", "del"
                    '   選択範囲のテキスト取得
                    qSel = z0Cbo.SelectedText
                    ' Only cut touches the clipboard; del removes the same selection without
                    ' copying it.
                    If qKnd = "cut" Then
                        Clipboard.SetData(DataFormats.Text, _
                                       qSel)
                    End If
                    '   現在位置の取得
                    nCom = z0Cbo.SelectionStart

                    '   選択文字列数の取得
                    nSel = z0Cbo.SelectionLength

                    '   テキストの切り取り
                    With oXta
                        ' The cell text is edited with Remove using the editor's selection start
                        ' and length. A selection outside the text makes Remove throw, and the
                        ' command is dropped in the Catch.
                        .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)

                        '   現在位置のセット
                        z0Cbo.SelectionStart = nCom
                        '   操作の確定
                        .ActiveCell.Editor = z0Cbo

                    End With

                Case "cpy"
                    '   選択範囲のテキスト取得
                    qSel = z0Cbo.SelectedText

                    Clipboard.SetData(DataFormats.Text, qSel)

                Case "pst"
                    ' Paste only runs when the clipboard holds text; otherwise nothing changes.
                    If My.Computer.Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then

                        qSel = Clipboard.GetText

                        '   現在位置の取得
                        nCom = z0Cbo.SelectionStart

                        '   選択文字列数の取得
                        nSel = z0Cbo.SelectionLength

                        '   テキストの切り取り・張りつけ
                        With oXta
                            .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)
                            .ActiveCell.Text = .ActiveCell.Text.Insert(nCom, qSel)
                            ' The caret is placed right after the pasted text.
                            z0Cbo.SelectionStart = nCom + qSel.Length
                            '   操作の確定
                            .ActiveCell.Editor = z0Cbo
                        End With
                    End If
                Case "all"

                    '   全選択済みの次に選択
                    With z0Cbo
                        ' all toggles: with no selection it selects the whole text, and with a
                        ' selection it collapses the caret to the end.
                        If .SelectionLength = 0 Then
                            .SelectionStart = 0
                            .SelectionLength = oXta.ActiveCell.Text.Length
                        Else
                            .SelectionStart = oXta.ActiveCell.Text.Length

                        End If
                    End With
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Cbo
            End Select
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　クリップボード操作処理　
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtCBCbx(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qKnd As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCom As Integer = 0
        ' Same command set and text handling as aXta_EdtCBCbo, applied to a SuperiorComboEditor;
        ' HandleEditCommand reaches it last among the editor tests.
        Dim nSel As Integer = 0
        Dim qSel As String = ""
        Dim z0Cbx As GrapeCity.Win.ElTabelleSheet.Editors.SuperiorComboEditor

        Try
            z0Cbx = oXta.ActiveCell.Editor

            Select Case qKnd
                Case "udo"
                    z0Cbx.Undo()
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Cbx

                Case "cut", "del"
                    '   選択範囲のテキスト取得
                    qSel = z0Cbx.SelectedText
                    If qKnd = "cut" Then
                        Clipboard.SetData(DataFormats.Text, _
                                       qSel)
                    End If
                    '   現在位置の取得
                    nCom = z0Cbx.SelectionStart

                    '   選択文字列数の取得
                    nSel = z0Cbx.SelectionLength

                    '   テキストの切り取り
                    With oXta
                        .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)

                        '   現在位置のセット
                        z0Cbx.SelectionStart = nCom
                        '   操作の確定
                        .ActiveCell.Editor = z0Cbx

                    End With

                Case "cpy"
                    '   選択範囲のテキスト取得
                    qSel = z0Cbx.SelectedText

                    Clipboard.SetData(DataFormats.Text, qSel)

                Case "pst"
                    If My.Computer.Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then

                        qSel = Clipboard.GetText

                        '   現在位置の取得
                        nCom = z0Cbx.SelectionStart

                        '   選択文字列数の取得
                        nSel = z0Cbx.SelectionLength

                        '   テキストの切り取り・張りつけ
                        With oXta
                            .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)
                            .ActiveCell.Text = .ActiveCell.Text.Insert(nCom, qSel)
                            z0Cbx.SelectionStart = nCom + qSel.Length
                            '   操作の確定
                            .ActiveCell.Editor = z0Cbx
                        End With
                    End If
                Case "all"

                    '   全選択済みの次に選択
                    With z0Cbx
                        If .SelectionLength = 0 Then
                            .SelectionStart = 0
                            .SelectionLength = oXta.ActiveCell.Text.Length
                        Else
                            .SelectionStart = oXta.ActiveCell.Text.Length

                        End If
                    End With
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Cbx
            End Select
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '     ● オブジェクト操作処理　
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtCBDte(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qKnd As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCom As Integer = 0
        ' Same command set for a DateEditor. The edits are made on the cell's Text string
        ' character by character, not on date parts.
        Dim nSel As Integer = 0
        Dim qSel As String = ""
        Dim z0Txt As GrapeCity.Win.ElTabelleSheet.Editors.DateEditor

        Try
            z0Txt = oXta.ActiveCell.Editor

            Select Case qKnd
                Case "udo"
                    z0Txt.Undo()
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Txt

                Case "cut", "del"
                    '   選択範囲のテキスト取得
                    qSel = z0Txt.SelectedText
                    If qKnd = "cut" Then
                        Clipboard.SetData(DataFormats.Text, _
                                       qSel)
                    End If
                    '   現在位置の取得
                    nCom = z0Txt.SelectionStart

                    '   選択文字列数の取得
                    nSel = z0Txt.SelectionLength

                    '   テキストの切り取り
                    With oXta
                        .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)

                        '   現在位置のセット
                        z0Txt.SelectionStart = nCom
                        '   操作の確定
                        .ActiveCell.Editor = z0Txt

                    End With

                Case "cpy"
                    '   選択範囲のテキスト取得
                    qSel = z0Txt.SelectedText

                    Clipboard.SetData(DataFormats.Text, qSel)

                Case "pst"
                    If My.Computer.Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then

                        qSel = Clipboard.GetText

                        '   現在位置の取得
                        nCom = z0Txt.SelectionStart

                        '   選択文字列数の取得
                        nSel = z0Txt.SelectionLength

                        '   テキストの切り取り・張りつけ
                        With oXta
                            .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)
                            .ActiveCell.Text = .ActiveCell.Text.Insert(nCom, qSel)
                            z0Txt.SelectionStart = nCom + qSel.Length
                            '   操作の確定
                            .ActiveCell.Editor = z0Txt
                        End With
                    End If
                Case "all"

                    '   全選択済みの次に選択
                    With z0Txt
                        If .SelectionLength = 0 Then
                            .SelectionStart = 0
                            .SelectionLength = oXta.ActiveCell.Text.Length
                        Else
                            .SelectionStart = oXta.ActiveCell.Text.Length

                        End If
                    End With
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Txt
            End Select
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '     ● オブジェクト操作処理　
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtCBNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal qKnd As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCom As Integer = 0
        ' Same command set for a NumberEditor, again working character by character on the cell's
        ' Text string.
        Dim nSel As Integer = 0
        Dim qSel As String = ""
        Dim z0Num As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor

        Try
            z0Num = oXta.ActiveCell.Editor

            Select Case qKnd
                Case "udo"
                    z0Num.Undo()
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Num

                Case "cut", "del"
                    '   選択範囲のテキスト取得
                    qSel = z0Num.SelectedText
                    If qKnd = "cut" Then
                        Clipboard.SetData(DataFormats.Text, _
                                       qSel)
                    End If
                    '   現在位置の取得
                    nCom = z0Num.SelectionStart

                    '   選択文字列数の取得
                    nSel = z0Num.SelectionLength

                    '   テキストの切り取り
                    With oXta
                        .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)

                        '   現在位置のセット
                        z0Num.SelectionStart = nCom
                        '   操作の確定
                        .ActiveCell.Editor = z0Num

                    End With

                Case "cpy"
                    '   選択範囲のテキスト取得
                    qSel = z0Num.SelectedText

                    Clipboard.SetData(DataFormats.Text, qSel)

                Case "pst"
                    If My.Computer.Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then

                        qSel = Clipboard.GetText

                        '   現在位置の取得
                        nCom = z0Num.SelectionStart

                        '   選択文字列数の取得
                        nSel = z0Num.SelectionLength

                        '   テキストの切り取り・張りつけ
                        With oXta
                            .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)
                            .ActiveCell.Text = .ActiveCell.Text.Insert(nCom, qSel)
                            z0Num.SelectionStart = nCom + qSel.Length
                            '   操作の確定
                            .ActiveCell.Editor = z0Num
                        End With
                    End If
                Case "all"

                    '   全選択済みの次に選択
                    With z0Num
                        If .SelectionLength = 0 Then
                            .SelectionStart = 0
                            .SelectionLength = oXta.ActiveCell.Text.Length
                        Else
                            .SelectionStart = oXta.ActiveCell.Text.Length

                        End If
                    End With
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Num
            End Select
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿クリップボード操作処理
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtCBTxt(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                              ByVal qKnd As String)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCom As Integer = 0
        ' Same command set for a TextEditor, the first editor type HandleEditCommand tests for.
        Dim nSel As Integer = 0
        Dim qSel As String = ""
        Dim z0Txt As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor

        Try
            z0Txt = oXta.ActiveCell.Editor

            Select Case qKnd
                Case "udo"
                    z0Txt.Undo()
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Txt

                Case "cut", "del"
                    '   選択範囲のテキスト取得
                    qSel = z0Txt.SelectedText
                    ' As in the other routines, del shares the removal step with cut but skips the
                    ' clipboard.
                    If qKnd = "cut" Then
                        Clipboard.SetData(DataFormats.Text, _
                                       qSel)
                    End If
                    '   現在位置の取得
                    nCom = z0Txt.SelectionStart

                    '   選択文字列数の取得
                    nSel = z0Txt.SelectionLength

                    '   テキストの切り取り
                    With oXta
                        .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)

                        '   現在位置のセット
                        z0Txt.SelectionStart = nCom
                        '   操作の確定
                        .ActiveCell.Editor = z0Txt

                    End With

                Case "cpy"
                    '   選択範囲のテキスト取得
                    qSel = z0Txt.SelectedText

                    Clipboard.SetData(DataFormats.Text, qSel)

                Case "pst"
                    If My.Computer.Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then

                        qSel = Clipboard.GetText

                        '   現在位置の取得
                        nCom = z0Txt.SelectionStart

                        '   選択文字列数の取得
                        nSel = z0Txt.SelectionLength

                        '   テキストの切り取り・張りつけ
                        With oXta
                            .ActiveCell.Text = .ActiveCell.Text.Remove(nCom, nSel)
                            .ActiveCell.Text = .ActiveCell.Text.Insert(nCom, qSel)
                            z0Txt.SelectionStart = nCom + qSel.Length
                            '   操作の確定
                            .ActiveCell.Editor = z0Txt
                        End With
                    End If
                Case "all"

                    '   全選択済みの次に選択
                    With z0Txt
                        If .SelectionLength = 0 Then
                            .SelectionStart = 0
                            .SelectionLength = oXta.ActiveCell.Text.Length
                        Else
                            .SelectionStart = oXta.ActiveCell.Text.Length

                        End If
                    End With
                    '   操作の確定
                    oXta.ActiveCell.Editor = z0Txt
            End Select
        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 部品内制御
    '   ------------------------------------------------------------------------
    Private Sub aXta_EdtKeys(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal bSft As Boolean, _
                             ByVal nCod As Integer, _
                             ByRef bRetHan As Boolean)
        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCur As Integer = 0
        ' Handles F2, Home, End and Left inside the active cell's editor for text, number, date
        ' and mask cells, and for combo cells when the sheet tag is CboEdt. bRetHan is set True
        ' only when the key was acted on, so an unhandled Left still reaches the sheet.
        Dim nCom As Integer = 0
        Dim nRowCur As Integer = 0
        Dim z0Txt As GrapeCity.Win.ElTabelleSheet.Editors.TextEditor
        Dim z0Num As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
        Dim z0Dte As GrapeCity.Win.ElTabelleSheet.Editors.DateEditor
        Dim z0Msk As GrapeCity.Win.ElTabelleSheet.Editors.MaskEditor
        Dim z0Cbo As GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor

        Try
            With oXta

                '   Ｉ．処理項目の定義　
                '   ------------------------------------------------------------
                nColCur = .ActivePosition.Column + 1
                nRowCur = .ActivePosition.Row + 1

                '   フォーカスをもつオブジェクトの種類を取得する
                Dim qEdtKnd As String = GetCellType(oXta, nColCur, nRowCur)

                '   テキスト
                If qEdtKnd = "txt" Then

                    z0Txt = oXta.ActiveCell.Editor
                    '   Ｉ．本処理　
                    '   ------------------------------------------------------------
                    With z0Txt
                        Select Case nCod
                            ' F2 toggles: with no selection the whole text is selected, and with a
                            ' selection the caret moves to the end.
                            Case Keys.F2
                                '   テキストを一括選択にする
                                If .SelectionLength = 0 Then
                                    .SelectionStart = 0
                                    .SelectionLength = oXta.ActiveCell.Text.Length
                                Else
                                    '   End処理にまわす
                                    .SelectionStart = oXta.ActiveCell.Text.Length
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Txt

                                bRetHan = True

                            Case Keys.Home
                                ' Shift+Home selects from the start up to the caret; plain Home
                                ' moves the caret to the start.
                                If bSft Then
                                    nCom = .CursorPosition
                                    .SelectionStart = 0
                                    .SelectionLength = nCom
                                Else
                                    .SelectionStart = 0
                                    .SelectionLength = 0
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Txt
                                bRetHan = True

                            Case Keys.End
                                ' Shift+End extends the selection from its start to the end of the
                                ' text; plain End moves the caret to the end.
                                If bSft Then
                                    .SelectionLength = oXta.ActiveCell.Text.Length - .SelectionStart
                                Else
                                    .SelectionStart = oXta.ActiveCell.Text.Length
                                    .SelectionLength = 0
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Txt
                                bRetHan = True

                            Case Keys.Left
                                ' At the first character, Left leaves for the previous cell;
                                ' elsewhere the key is left to the editor.
                                If .SelectionStart = 0 Then

                                    oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousLeft)
                                    bRetHan = True

                                End If

                        End Select
                    End With

                ElseIf qEdtKnd = "num" Then
                    z0Num = oXta.ActiveCell.Editor
                    '   Ｉ．本処理　
                    '   ------------------------------------------------------------
                    With z0Num
                        Select Case nCod
                            Case Keys.F2
                                '   テキストを一括選択にする
                                If .SelectionLength = 0 Then
                                    .SelectionStart = 0
                                    .SelectionLength = oXta.ActiveCell.Text.Length
                                Else
                                    '   End処理にまわす
                                    .SelectionStart = oXta.ActiveCell.Text.Length
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Num

                                bRetHan = True

                            ' Number, date and mask cells ignore Shift, so Home and End only place
                            ' the caret.
                            Case Keys.Home

                                .SelectionStart = 0
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Num
                                bRetHan = True

                            Case Keys.End

                                .SelectionStart = oXta.ActiveCell.Text.Length
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Num
                                bRetHan = True

                            Case Keys.Left
                                If .SelectionStart = 0 Then

                                    oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousLeft)
                                    bRetHan = True

                                End If

                        End Select

                    End With

                ElseIf qEdtKnd = "dte" Then
                    '   日付に切換える

                    z0Dte = oXta.ActiveCell.Editor
                    '   Ｉ．本処理　
                    '   ------------------------------------------------------------
                    With z0Dte
                        Select Case nCod
                            Case Keys.F2
                                '   テキストを一括選択にする
                                If .SelectionLength = 0 Then
                                    .SelectionStart = 0
                                    .SelectionLength = oXta.ActiveCell.Text.Length
                                Else
                                    '   End処理にまわす
                                    .SelectionStart = oXta.ActiveCell.Text.Length
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Dte

                                bRetHan = True

                            Case Keys.Home

                                .SelectionStart = 0
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Dte
                                bRetHan = True

                            Case Keys.End

                                .SelectionStart = oXta.ActiveCell.Text.Length
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Dte
                                bRetHan = True

                            Case Keys.Left
                                If .SelectionStart = 0 Then

                                    oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousLeft)
                                    bRetHan = True

                                End If

                        End Select

                    End With

                ElseIf qEdtKnd = "msk" Then
                    '   マスクに切換える　
                    '   ------------------------------------------------------------

                    z0Msk = oXta.ActiveCell.Editor
                    '   Ｉ．本処理　
                    '   ------------------------------------------------------------
                    With z0Msk
                        Select Case nCod
                            Case Keys.F2
                                '   テキストを一括選択にする
                                If .SelectionLength = 0 Then
                                    .SelectionStart = 0
                                    .SelectionLength = oXta.ActiveCell.Text.Length
                                Else
                                    '   End処理にまわす
                                    .SelectionStart = oXta.ActiveCell.Text.Length
                                End If

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Msk

                                bRetHan = True

                            Case Keys.Home

                                .SelectionStart = 0
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Msk
                                bRetHan = True

                            Case Keys.End

                                .SelectionStart = oXta.ActiveCell.Text.Length
                                .SelectionLength = 0

                                '   操作の確定
                                oXta.ActiveCell.Editor = z0Msk
                                bRetHan = True

                            Case Keys.Left
                                If .SelectionStart = 0 Then

                                    oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousLeft)
                                    bRetHan = True

                                End If

                        End Select
                    End With
                ElseIf qEdtKnd = "cbo" Then
                    '   コンボ-編集
                    If .Tag Is "CboEdt" Then

                        ' Is compares references. The test matches because aXta_SetCboA assigns
                        ' the same interned literal, so a CboEdt string built at run time would
                        ' not match.
                        z0Cbo = oXta.ActiveCell.Editor
                        '   Ｉ．本処理　
                        '   ------------------------------------------------------------
                        With z0Cbo
                            Select Case nCod
                                Case Keys.F2
                                    '   テキストを一括選択にする
                                    If .SelectionLength = 0 Then
                                        .SelectionStart = 0
                                        .SelectionLength = oXta.ActiveCell.Text.Length
                                    Else
                                        '   End処理にまわす
                                        .SelectionStart = oXta.ActiveCell.Text.Length
                                    End If

                                    '   操作の確定
                                    oXta.ActiveCell.Editor = z0Cbo

                                    bRetHan = True

                                Case Keys.Home

                                    If bSft Then
                                        ' The combo Shift+Home takes SelectionStart as the caret,
                                        ' where the text branch uses CursorPosition.
                                        nCom = .SelectionStart
                                        .SelectionStart = 0
                                        .SelectionLength = nCom
                                    Else
                                        .SelectionStart = 0
                                        .SelectionLength = 0
                                    End If

                                    '   操作の確定
                                    oXta.ActiveCell.Editor = z0Cbo
                                    bRetHan = True

                                Case Keys.End
                                    If bSft Then
                                        .SelectionLength = oXta.ActiveCell.Text.Length - .SelectionStart
                                    Else
                                        .SelectionStart = oXta.ActiveCell.Text.Length
                                        .SelectionLength = 0
                                    End If

                                    '   操作の確定
                                    oXta.ActiveCell.Editor = z0Cbo
                                    bRetHan = True

                                Case Keys.Left
                                    If .SelectionStart = 0 Then

                                        oXta.KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.MovePreviousLeft)
                                        bRetHan = True

                                    End If

                            End Select
                        End With
                    End If

                End If

            End With

        Catch ex As Exception
        End Try
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊　セル上下移動についてのキー操作　
    '   ------------------------------------------------------------------------
    Private Sub aXta_Scroll(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                            ByVal nCod As Integer, _
                            ByVal bSel As Boolean, _
                            ByRef bRetHan As Boolean)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nColCur As Integer = 0
        ' Moves the active cell by the visible row span for PageUp or PageDown, clamped to 1 and
        ' MaxRows, and keeps the column. With bSel False the row becomes the nearest input row
        ' found by scanning upward from the target, also after PageDown. Example: active row 10
        ' and span 19 make PageDown target row 29. If 29 holds a label and 28 a text cell, row 28
        ' is activated.
        Dim nRowCur As Integer = 0
        Dim nRowTop As Integer = 0

        '   Ｉ．処理前の前処理　
        '   ------------------------------------------------------------
        With oXta

            '   現在位置の確認
            nColCur = .ActivePosition.Column + 1
            nRowCur = .ActivePosition.Row + 1

            '   表示行の範囲を取得
            nRowTop = .BottomRight.Row - .TopLeft.Row

            Select Case nCod
                Case Keys.PageUp
                    nRowCur = nRowCur - nRowTop
                    If nRowCur < 1 Then nRowCur = 1
                Case Keys.PageDown
                    nRowCur = nRowCur + nRowTop
                    If nRowCur > .MaxRows Then nRowCur = .MaxRows
            End Select

            If Not bSel Then nRowCur = nXta_FocRow(oXta, nColCur, nRowCur, True)

            '   フォーカスのセット（キー操作に関わらず実施）
            .ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(nColCur - 1, nRowCur - 1)
        End With

        bRetHan = True

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿表示内容を消去するメソッド　
    '   ------------------------------------------------------------------------
    Private Sub aXta_KeyDelNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nCol As Integer = 0
        ' Clears the active number cell's text on Delete unless the sheet tag is NumDsp. Positions
        ' here are the 0-based values straight from ActivePosition, so no one is subtracted. The
        ' text is cleared, HideCursor is sent and it is cleared once more at the same position,
        ' all with Redraw off.
        Dim nRow As Integer = 0

        With oXta

            '   格納位置情報の取得
            nCol = .ActivePosition.Column
            nRow = .ActivePosition.Row

            '   Deleteキーが押された場合に値を削除する。
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol, nRow)

            If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor Then
                ' Is compares references and matches the literal InitializeCells assigns when
                ' bNumDsp is set.
                If Not (.Tag Is "NumDsp") Then
                    .Redraw = False
                    .CellText = ""
                    '   再表示
                    .KeyAction(GrapeCity.Win.ElTabelleSheet.KeyAction.HideCursor)
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol, nRow)

                    .CellText = ""

                    .Redraw = True
                End If
            End If
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿コンボボックス解消処理
    '   ------------------------------------------------------------------------
    Public Sub ClearComboCell(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                              ByVal nCol As Integer, ByVal nRow As Integer)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim z0Tmp As GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor

        ' Empties the item list of the 1-based cell's combo editor and then clears the cell's
        ' value through ClearRange. A cell without a combo editor fails the cast and nothing is
        ' changed.
        Try
            z0Tmp = New GrapeCity.Win.ElTabelleSheet.Editors.ComboBoxEditor
            With oXta
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                z0Tmp = .CellEditor
                ' Items are cleared on the editor object read from the cell, not on the one
                ' created just above.
                z0Tmp.Items.Clear()
                ClearRange(oXta, nCol, nRow, nCol, nRow)
            End With

        Catch ex As Exception
        End Try

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ シートの内容をコピーするメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_xCopy(ByRef oXta1 As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByRef oXta2 As GrapeCity.Win.ElTabelleSheet.Sheet, _
                          ByVal nCol11 As Integer, _
                          ByVal nRow11 As Integer, _
                          ByVal nCol12 As Integer, _
                          ByVal nRow12 As Integer, _
                          ByVal nCol21 As Integer, _
                          ByVal nRow21 As Integer, _
                          ByVal qMode As String)

        ' Copies the inclusive 1-based rectangle of oXta1 into oXta2 with its top-left at nCol21,
        ' nRow21. qMode val copies values, fmt copies formatting only, and any other string copies
        ' both.
        Select Case qMode
            Case "val"
                '   値データだけをコピーする
                oXta2.Copy(oXta1, New GrapeCity.Win.ElTabelleSheet.Range(nCol11 - 1, nRow11 - 1, nCol12 - 1, nRow12 - 1), New GrapeCity.Win.ElTabelleSheet.Position(nCol21 - 1, nRow21 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.Value)
            Case "fmt"
                ' データ以外のフォントや色情報等を含むフォーマット情報だけコピーする場合
                oXta2.Copy(oXta1, New GrapeCity.Win.ElTabelleSheet.Range(nCol11 - 1, nRow11 - 1, nCol12 - 1, nRow12 - 1), New GrapeCity.Win.ElTabelleSheet.Position(nCol21 - 1, nRow21 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.Format)

            Case Else
                '   値、フォーマットデータを一括コピーする
                oXta2.Copy(oXta1, New GrapeCity.Win.ElTabelleSheet.Range(nCol11 - 1, nRow11 - 1, nCol12 - 1, nRow12 - 1), New GrapeCity.Win.ElTabelleSheet.Position(nCol21 - 1, nRow21 - 1), GrapeCity.Win.ElTabelleSheet.DataTransferMode.All)

        End Select

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ フォーカスの行移動
    '   ------------------------------------------------------------------------
    Public Sub MoveAndAdjust(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                             ByVal nColDsp As Integer, _
                             ByVal nRowLast As Integer)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nRowChk As Integer = 0
        ' Scrolls so row nRowLast sits at the bottom of the current visible span, with column
        ' nColDsp at the left, then activates that cell. Example: a span of 19 and nRowLast 50
        ' make row 31 the top. A nRowLast within the first span keeps the top at row 1.
        Dim nRowTop As Integer = 0

        With oXta
            '   表示行の範囲を取得
            nRowTop = .BottomRight.Row - .TopLeft.Row

            nRowChk = nRowLast - nRowTop

            If nRowChk < 1 Then
                nRowChk = 1
            End If

            '   先頭の設定
            .TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(nColDsp - 1, nRowChk - 1)
            .ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(nColDsp - 1, nRowLast - 1)

        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ パスワード表示の切替
    '   ------------------------------------------------------------------------
    Public Sub SetPasswordMask(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                               ByVal bMsk As Boolean)

        ' Gives column index 1 (the second column) of every row a new TextEditor that masks with
        ' an asterisk when bMsk is True, or with Chr(0) when it is False. The new editor replaces
        ' whatever that column had, including settings from aXta_FmtTxt.
        Dim oTxt As New GrapeCity.Win.ElTabelleSheet.Editors.TextEditor

        With oTxt
            If bMsk Then
                .PasswordChar = "*"c
            Else
                .PasswordChar = Chr(0)
            End If
        End With

        With oXta
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, .MaxRows - 1, GrapeCity.Win.ElTabelleSheet.RangeStyle.Column)
            .CellEditor = oTxt
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ 行表示位置を決定するメソッド　
    '   ------------------------------------------------------------------------
    Public Sub aXta_xRowTop(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal nCol As Integer, ByVal nRowDspS As Integer)

        '   Ｉ．処理項目の定義　
        '   ------------------------------------------------------------
        Dim nRowChk As Integer = 0

        ' Sets the top visible row to MaxRows minus nRowDspS, at least 1, with column nCol at the
        ' left, so the last rows come into view. Example: 100 rows and nRowDspS 20 put row 80 at
        ' the top.
        With oXta

            '   表示行の範囲を取得
            nRowChk = .MaxRows - nRowDspS

            If nRowChk < 1 Then
                nRowChk = 1
            End If

            '   先頭の設定
            .TopLeft = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRowChk - 1)
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '    ● セル内に直接入力可能を考慮
    '   ------------------------------------------------------------------------
    Public Sub SetSelectionFocus(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                 ByVal bGot As Boolean)

        '   焦点を得た場合
        With oXta
            ' Crimson dashed border while the sheet has focus and dim gray dashed otherwise; the
            ' dim gray matches InitializeSheet's default.
            If bGot Then
                .ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.Crimson, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.Dashed)
            Else
                .ActiveBorder = New GrapeCity.Win.ElTabelleSheet.BorderLine(Color.DimGray, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.Dashed)
            End If
        End With
    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ Ｃ＿内容指定（文字列）　
    '   ------------------------------------------------------------------------
    Public Sub aXta_xSetAll(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                            ByVal qKnd As String, _
                            ByVal nColRow As Integer, _
                            ByVal qVal As String)

        '   選択範囲にデータをセットする
        With oXta

            ' qKnd x, in any case, targets every cell of row nColRow, y every cell of column
            ' nColRow, and anything else the whole sheet.
            Select Case qKnd.ToLower
                Case "x"
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(0, nColRow - 1, _
                                                .MaxColumns - 1, nColRow - 1, _
                                                 GrapeCity.Win.ElTabelleSheet.RangeStyle.Row)
                Case "y"
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nColRow - 1, 0, _
                                                nColRow - 1, .MaxRows - 1, _
                                                 GrapeCity.Win.ElTabelleSheet.RangeStyle.Column)
                Case Else
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(0, 0, _
                                                .MaxColumns - 1, .MaxRows - 1, _
                                                 GrapeCity.Win.ElTabelleSheet.RangeStyle.All)
            End Select

            ' One assignment fills every cell in the chosen range with qVal.
            .CellValue = qVal
        End With

    End Sub

    '   ------------------------------------------------------------------------
    '   ＊ ラジオボタンの処理
    '   ------------------------------------------------------------------------
    Public Function HandleRadioNotify(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, _
                                      ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs, _
                                      ByRef nRetVal As Integer, _
                                      ByRef qRetTxt As String) As Boolean

        ' Returns True, with the 1-based choice in nRetVal and its text in qRetTxt, when a
        ' ValueChanged notification comes from a radio-group cell. The editor test uses the
        ' event's position, while value and text are read from ActiveCell. nRetVal and qRetTxt are
        ' untouched when False is returned.
        Dim bRet As Boolean = False
        Dim nWrk As Integer = 0

        With oXta

            '   処理対象状況の変更
            .CellPosition = e.Position

            '   選択されたラジオボタン・グループがある
            If TypeOf .CellEditor Is GrapeCity.Win.ElTabelleSheet.Editors.RadioGroupEditor Then

                '   ラジオボタン選択
                If e.Name = GrapeCity.Win.ElTabelleSheet.CellNotifyEvents.ValueChanged Then

                    '   ラジオボタンのインデックスを取得
                    Try
                        ' The stored value is 0-based, so one is added. A failed conversion keeps
                        ' 0, which makes the function return False.
                        nWrk = CInt(.ActiveCell.Value) + 1
                    Catch ex As Exception
                    End Try

                    '   結果表示
                    If nWrk > 0 Then

                        bRet = True
                        nRetVal = nWrk
                        qRetTxt = .ActiveCell.Text

                    End If
                End If
            End If
        End With

        Return bRet
    End Function

End Module
