' Writes sheet data back to an OleDb database file. SaveRowsToDatabase opens the file for the
' current group and starts one transaction. For each sheet row it takes the stored clipboard
' texts, overlays cells from fixed columns, and issues an UPDATE on TblAax keyed by the row's id.
' It then commits, and any failure jumps to a cleanup label that rolls back and disposes.
' qZzf_SetSqlAax reads the entry window's sheet and text boxes and the history window's grid. It
' hands the raw values back through ByRef parameters and returns only a comma-separated list of
' column assignments, which a caller must wrap in its own statement.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Imports GrapeCity.Win.ElTabelleSheet
Partial Friend Module DataLoader
    '+--------------------------------------------------------------------<<
    Public Function SaveRowsToDatabase( _
        ByRef oXta As Sheet, _
        ByVal nColIdz As Integer, _
        ByVal nRowS As Integer, _
        ByVal qClpStrA As String(), _
        ByVal qClpNumA As String(), _
        ByRef nRetErr As Integer, _
        ByRef qRetErr As String _
    ) As Boolean

        ' bRet stays False until every row has been updated and the connection closed; the cleanup
        ' block reads it to choose between rolling back and keeping the work.
        Dim bRet As Boolean = False

        Dim dNumA As Double()

        Dim nColS As Integer = 0
        Dim nRowC As Integer = 0
        Dim nRowE As Integer = 0
        Dim nCnt As Integer = 0
        Dim oTrn As OleDbTransaction
        Dim qAabX As String = ""
        Dim qClpNum As String = ""
        Dim qClpStr As String = ""
        Dim qIdz As String = ""
        Dim qSET As String = ""
        Dim qStrA As String()

        ' One-element arrays so the variables are never Nothing before the per-row ReDims size
        ' them properly.
        dNumA = New Double(0) {}
        qStrA = New String(0) {}

        Dim qClpChkA As String() = New String(0) {}

        oTrn = Nothing

        Dim cnMdb As OleDbConnection = Nothing
        Dim cmMdb As OleDbCommand = Nothing

        Try

            cnMdb = New OleDbConnection
            cmMdb = New OleDbCommand


            ' The file comes from q1FilA indexed by the current group nGrpNow. On failure
            ' bMdb_Open fills nRetErr and qRetErr, and oTrn is still Nothing, so the cleanup's
            ' empty Catch is what lets control reach the disposals.
            If Not MdbHelper.bMdb_Open(cnMdb, AppData.q1FilA(SheetHelpers.o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then

                GoTo Z16LstSve2_Err
            End If

            With cmMdb
                .Connection = cnMdb
                ' The transaction is begun before any update so all rows commit or roll back
                ' together. OleDb requires every command on a connection with a pending
                ' transaction to carry it, hence the assignment to .Transaction.
                oTrn = cnMdb.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text
            End With

            With oXta
                ' Last column of the sheet, used as the right edge of the row text gathered for
                ' qAabX.
                nColS = .MaxColumns

                ' nRowC and the two text arrays are 1-based while Position is 0-based, so row 1
                ' maps to sheet row 0 and qClpStrA(1). Both arrays must reach index nRowS. With
                ' nRowS = 0 nothing is updated, an empty transaction is committed and True is
                ' returned.
                For nRowC = 1 To nRowS
                    ' Position takes column then row, and nColIdz is 1-based; nColIdz = 3 reads
                    ' column index 2 for the WHERE key.
                    .CellPosition = New Position(nColIdz - 1, nRowC - 1)
                    qIdz = .CellText

                    ' ReDim without Preserve clears the previous row's values so nothing carries
                    ' over into this row's SET clause.
                    ReDim qStrA(36)
                    ReDim dNumA(12)
                    ReDim qClpChkA(12)

                    ' a_ClpAryRow splits the stored text for this row into the array and reports
                    ' failure by setting nRowE to -1, which aborts and rolls back all rows done so
                    ' far.
                    AppUtilities.a_ClpAryRow(qClpStrA(nRowC), nRowE, qStrA)
                    If nRowE = -1 Then
                        nRetErr = -1
                        qRetErr = "配列処理エラー"
                        GoTo Z16LstSve2_Err
                    End If

                    AppUtilities.a_ClpAryRow(qClpNumA(nRowC), nRowE, qClpChkA)
                    If nRowE = -1 Then
                        nRetErr = -1
                        qRetErr = "配列処理エラー"
                        GoTo Z16LstSve2_Err
                    End If

                    ' Whatever length the split left, each array is padded or trimmed back to
                    ' bounds 36 and 12 with existing values kept, so every index used below is in
                    ' range.
                    ReDim Preserve qStrA(36) : ReDim Preserve dNumA(12) : ReDim Preserve qClpChkA(12)

                    ' Sheet cells override only some slots: column 4 to slot 3, columns 9 to 13 to
                    ' slots 4, 5, 7, 8, 9, and column 19 to slot 6. Every other slot keeps the
                    ' value split from the stored text.
                    .CellPosition = New Position(4, nRowC - 1) : qStrA(3) = .CellText

                    .CellPosition = New Position(7, nRowC - 1)
                    ' CellValue converts implicitly under Option Strict Off; a value that cannot
                    ' become a Double throws into the Catch and rolls back every row. The check
                    ' slot gets the Double's own text so the stored list matches the number
                    ' column.
                    dNumA(3) = .CellValue : qClpChkA(3) = dNumA(3).ToString

                    .CellPosition = New Position(8, nRowC - 1)
                    dNumA(4) = .CellValue : qClpChkA(4) = dNumA(4).ToString


                    .CellPosition = New Position(9, nRowC - 1)
                    qStrA(4) = .CellText

                    .CellPosition = New Position(10, nRowC - 1)
                    qStrA(5) = .CellText

                    .CellPosition = New Position(11, nRowC - 1)
                    qStrA(7) = .CellText

                    .CellPosition = New Position(12, nRowC - 1)
                    qStrA(8) = .CellText

                    .CellPosition = New Position(13, nRowC - 1)
                    qStrA(9) = .CellText

                    .CellPosition = New Position(19, nRowC - 1)
                    qStrA(6) = .CellText

                    ' Row text from column nColIdz + 5 through the last column; with nColIdz = 3
                    ' and 20 columns, that is columns 8 to 20.
                    qAabX = GetRowClipboardText(oXta, nRowC, nColIdz + 5, nColS)

                    ' Rebuilds the stored text from slots 1 to 36, each followed by CRLF including
                    ' the last, so 36 values give 36 line breaks; slot 0 is left out.
                    qClpStr = ""
                    For nCnt = 1 To 36
                        qClpStr &= qStrA(nCnt) & vbCrLf
                    Next
                    qClpNum = ""
                    For nCnt = 1 To 12
                        qClpNum &= qClpChkA(nCnt) & vbCrLf
                    Next

                    ' Single quotes are doubled so the text stays inside its quoted literal; the
                    ' two numbers further down go in unquoted through ToString.
                    qSET = "[qStr03]='" & Replace(qStrA(3), "'", "''") & "'"
                    qSET &= ",[qStr04]='" & Replace(qStrA(4), "'", "''") & "'"
                    qSET &= ",[qStr05]='" & Replace(qStrA(5), "'", "''") & "'"
                    qSET &= ",[qStr06]='" & Replace(qStrA(6), "'", "''") & "'"
                    qSET &= ",[qStr07]='" & Replace(qStrA(7), "'", "''") & "'"
                    qSET &= ",[qStr08]='" & Replace(qStrA(8), "'", "''") & "'"
                    qSET &= ",[qStr09]='" & Replace(qStrA(9), "'", "''") & "'"
                    qSET &= ",[qClpStr]='" & Replace(qClpStr, "'", "''") & "'"
                    qSET &= ",[dNum03]=" & dNumA(3).ToString
                    qSET &= ",[dNum04]=" & dNumA(4).ToString
                    qSET &= ",[qClpNum]='" & Replace(qClpNum, "'", "''") & "'"
                    qSET &= ",[qAabX]='" & Replace(qAabX, "'", "''") & "'"

                    With cmMdb
                        ' Keyed on qIdz, so an id with no matching record updates nothing and the
                        ' loop goes on, while duplicate ids are all updated.
                        .CommandText = "UPDATE TblAax SET " & qSET & " WHERE [qIdz]='" & Replace(qIdz, "'", "''") & "';"
                        .ExecuteNonQuery()
                    End With
                Next

            End With
            ' Committed only after every row succeeded, so a failure on any row leaves none of
            ' them written.
            oTrn.Commit()

            cmMdb.Dispose()
            cmMdb = Nothing
            ' A close failure here comes after the commit. The Rollback in cleanup then throws on
            ' the completed transaction and is swallowed, so the data stays written while the
            ' function returns False.
            If Not MdbHelper.bMdb_Close(cnMdb, nRetErr, qRetErr) Then
                GoTo Z16LstSve2_Err
            End If
        Catch Exc As System.Exception

            ' Inside a Catch, VB fills the Err object from the caught exception, so its Number and
            ' Description describe that failure.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            GoTo Z16LstSve2_Err

        End Try
        ' Reached only when the Try runs to its end without taking any GoTo.
        bRet = True
Z16LstSve2_Err:
        '+--------------------------------------------------------------------<<
        Try
            ' Rollback runs only on failure; Dispose runs either way. Any exception here, such as
            ' one from a Nothing or already-committed transaction, is absorbed so the disposals
            ' below still run.
            With oTrn
                If Not bRet Then
                    .Rollback()
                End If
                .Dispose()
            End With
        Catch ex As Exception

        End Try
        ' cmMdb was set to Nothing on the success path, so it is disposed once. The connection is
        ' disposed even after a successful close.
        If cmMdb IsNot Nothing Then cmMdb.Dispose()
        If cnMdb IsNot Nothing Then cnMdb.Dispose()
        '+--------------------------------------------------------------------<<
        Return bRet
    End Function

    ''' <summary>
    ''' Builds a SET list for the current record from both windows. qRetAabA must reach index 72:
    ''' slots 1 to 36 get sheet texts, 37 to 48 date texts, 49 to 60 number texts and 61 to 72 check
    ''' texts.
    ''' </summary>
    Private Function qZzf_SetSqlAax( _
        ByRef nRetXpdRowS As Integer, _
        ByRef nRetAahRowS As Integer, _
        ByRef nRetAahChkS As Integer, _
        ByRef nRetAahDteLast As Integer, _
        ByRef dRetAahNum2 As Double, _
        ByRef qRetIdz As String, _
        ByRef qRetUpdDte As String, _
        ByRef qRetUpdTme As String, _
        ByRef qRetAabA As String() _
    ) As String

        Dim qSET As String = ""
        ' Sized 13 but only indexes 1 to 12 are filled and written.
        Dim bChk(13) As Boolean
        Dim nDte(13) As Integer

        Dim qAahChkA(13) As String

        Dim dNum(13) As Double

        Dim qClpA(6) As String
        Dim qClpAahA(9) As String
        Dim qClpBcdA(2) As String
        Dim qClpOboA(4) As String
        Dim qClpXpdA(5) As String
        Dim qClpCpyA(2) As String
        Dim bUpd As Boolean = False

        Dim nIdx As Integer = 0
        Dim nIdy As Integer = 0


        qRetIdz = SheetHelpers.GetCurrentId()
        With DialogLauncher.EntryWindow

            ' Column 2, rows 1 to 36, pass through ReplaceApostrophes before storage, so those
            ' returned slots are already in the form used inside the quoted literals below.
            For nIdx = 1 To 36
                qRetAabA(nIdx) = AppUtilities.ReplaceApostrophes(SheetHelper.qXta_Get(.XtaAab1, 2, nIdx, 1, True))
            Next

            qClpA(1) = AppUtilities.ReplaceApostrophes(SheetHelper.GetClipboardText(.XtaAab1, 2, 1, 2, 36, 1))

            ' Column 8 rows 1 to 12 give both a date number through n_Dte and raw text. The raw
            ' text goes to slots 37 to 48 unconverted, and ReplaceApostrophes is applied only when
            ' the qDte columns are written.
            For nIdx = 1 To 12
                qAahChkA(nIdx) = SheetHelper.qXta_Get(.XtaAab1, 8, nIdx, 1, True)
                nDte(nIdx) = AppUtilities.n_Dte(qAahChkA(nIdx))
                qRetAabA(36 + nIdx) = qAahChkA(nIdx)
            Next
            qClpA(2) = SheetHelper.GetClipboardText(.XtaAab1, 8, 1, 8, 12, 1)
            qClpA(3) = SheetHelper.GetClipboardText(.XtaAab1, 9, 1, 9, 12, 1)

            ' dNum is indexed 1 to 12 while the sheet row is 12 + nIdx; nIdx = 1 reads row 13 and
            ' fills return slot 49.
            For nIdx = 1 To 12
                nIdy = 12 + nIdx
                dNum(nIdx) = SheetHelper.dXta_Get(.XtaAab1, 8, nIdy)
                qRetAabA(36 + nIdy) = SheetHelper.qXta_Get(.XtaAab1, 8, nIdy, 1, True)
            Next
            qClpA(4) = SheetHelper.GetClipboardText(.XtaAab1, 8, 13, 8, 24, 1)

            ' Rows 25 to 36 are read as booleans, and bChk(n).ToString writes True or False
            ' unquoted into the list.
            For nIdx = 1 To 12
                nIdy = 24 + nIdx
                bChk(nIdx) = SheetHelper.bXta_Get(.XtaAab1, 8, nIdy)
                qRetAabA(36 + nIdy) = SheetHelper.qXta_Get(.XtaAab1, 8, nIdy, 1, True)
            Next
            qClpA(5) = SheetHelper.GetClipboardText(.XtaAab1, 8, 25, 8, 36, 1)

            qClpOboA(1) = AppUtilities.ReplaceApostrophes(.TxtObo1.Text)
            qClpOboA(2) = AppUtilities.ReplaceApostrophes(.TxtObo2.Text)
            qClpOboA(3) = AppUtilities.ReplaceApostrophes(.TxtObo3.Text)

            ' Row count for the Xpd texts, stored as nXpdRowS.
            nRetXpdRowS = AppUtilities.n_Cchg(.TxtXpd0.Text)
            qClpXpdA(1) = AppUtilities.ReplaceApostrophes(.TxtXpd1.Text)
            qClpXpdA(2) = AppUtilities.ReplaceApostrophes(.TxtXpd2.Text)
            qClpXpdA(3) = AppUtilities.ReplaceApostrophes(.TxtXpd3.Text)
            qClpXpdA(4) = AppUtilities.ReplaceApostrophes(.TxtXpd4.Text)
            qClpBcdA(1) = AppUtilities.ReplaceApostrophes(.TxtBcd1.Text)

            qClpCpyA(1) = AppUtilities.ReplaceApostrophes(.TxtMyn1.Text)
            bUpd = .ChkUpd1.Checked
            ' With the box unchecked, the update date in column 11, row 12, and the time kept by
            ' the load (q1UpdTme) are kept.
            If bUpd = False Then
                qRetUpdDte = SheetHelper.qXta_Get(.XtaAab1, 11, 12, 1, False)
                qRetUpdTme = q1UpdTme
            Else
                qRetUpdDte = AppUtilities.FormatDate(-1, False, 11)
                qRetUpdTme = AppUtilities.FormatTime(-1)
            End If

        End With

        With DialogLauncher.HistoryWindow

            ' nZzc_AahRowS returns the history row count and fills the last date and num2 through
            ' ByRef. That count sets the height of every history grid read below, so it must be
            ' computed first.
            nRetAahChkS = SheetHelpers.CountCheckedRows()
            nRetAahRowS = SheetHelpers.nZzc_AahRowS(nRetAahDteLast, dRetAahNum2)

            ' Column 1 is read raw here and converted only where qClpAahChk is written; columns 2
            ' to 8 are converted as they are read.
            qClpAahA(1) = SheetHelper.GetClipboardText(.Grid, 1, 1, 1, nRetAahRowS, 2)
            For nIdx = 2 To 8
                qClpAahA(nIdx) = AppUtilities.ReplaceApostrophes(SheetHelper.GetClipboardText(.Grid, nIdx, 1, nIdx, nRetAahRowS, 1))
            Next
        End With

        ' The key column itself is also assigned. Values converted earlier are concatenated as
        ' they stand, while the rest are converted inline.
        qSET = "[qIdz]='" & AppUtilities.ReplaceApostrophes(qRetIdz) & "'"
        qSET &= ",[qAasX]='" & qClpCpyA(1) & "'"
        qSET &= ",[qStr01]='" & qRetAabA(1) & "'"
        qSET &= ",[qStr02]='" & qRetAabA(2) & "'"
        qSET &= ",[qStr03]='" & qRetAabA(3) & "'"
        qSET &= ",[qStr04]='" & qRetAabA(4) & "'"
        qSET &= ",[qStr05]='" & qRetAabA(5) & "'"
        qSET &= ",[qStr06]='" & qRetAabA(6) & "'"
        qSET &= ",[qStr07]='" & qRetAabA(7) & "'"
        qSET &= ",[qStr08]='" & qRetAabA(8) & "'"
        qSET &= ",[qStr09]='" & qRetAabA(9) & "'"
        qSET &= ",[qStr10]='" & qRetAabA(10) & "'"
        qSET &= ",[qStr11]='" & qRetAabA(11) & "'"
        qSET &= ",[qStr12]='" & qRetAabA(12) & "'"
        qSET &= ",[qStr13]='" & qRetAabA(13) & "'"
        qSET &= ",[qStr14]='" & qRetAabA(14) & "'"
        qSET &= ",[qStr15]='" & qRetAabA(15) & "'"
        qSET &= ",[qStr16]='" & qRetAabA(16) & "'"
        qSET &= ",[qStr17]='" & qRetAabA(17) & "'"
        qSET &= ",[qStr18]='" & qRetAabA(18) & "'"
        qSET &= ",[qStr19]='" & qRetAabA(19) & "'"
        qSET &= ",[qStr20]='" & qRetAabA(20) & "'"
        qSET &= ",[qStr21]='" & qRetAabA(21) & "'"
        qSET &= ",[qStr22]='" & qRetAabA(22) & "'"
        qSET &= ",[qStr23]='" & qRetAabA(23) & "'"
        qSET &= ",[qStr24]='" & qRetAabA(24) & "'"
        qSET &= ",[qStr25]='" & qRetAabA(25) & "'"
        qSET &= ",[qStr26]='" & qRetAabA(26) & "'"
        qSET &= ",[qStr27]='" & qRetAabA(27) & "'"
        qSET &= ",[qStr28]='" & qRetAabA(28) & "'"
        qSET &= ",[qStr29]='" & qRetAabA(29) & "'"
        qSET &= ",[qStr30]='" & qRetAabA(30) & "'"
        qSET &= ",[qStr31]='" & qRetAabA(31) & "'"
        qSET &= ",[qStr32]='" & qRetAabA(32) & "'"
        qSET &= ",[qStr33]='" & qRetAabA(33) & "'"
        qSET &= ",[qStr34]='" & qRetAabA(34) & "'"
        qSET &= ",[qStr35]='" & qRetAabA(35) & "'"
        qSET &= ",[qStr36]='" & qRetAabA(36) & "'"

        ' Joined text of the 36 column-2 cells read at the start.
        qSET &= ",[qClpStr]='" & qClpA(1) & "'"
        qSET &= ",[nDte01]=" & nDte(1).ToString
        qSET &= ",[nDte02]=" & nDte(2).ToString
        qSET &= ",[nDte03]=" & nDte(3).ToString
        qSET &= ",[nDte04]=" & nDte(4).ToString
        qSET &= ",[nDte05]=" & nDte(5).ToString
        qSET &= ",[nDte06]=" & nDte(6).ToString
        qSET &= ",[nDte07]=" & nDte(7).ToString
        qSET &= ",[nDte08]=" & nDte(8).ToString
        qSET &= ",[nDte09]=" & nDte(9).ToString
        qSET &= ",[nDte10]=" & nDte(10).ToString
        qSET &= ",[nDte11]=" & nDte(11).ToString
        qSET &= ",[nDte12]=" & nDte(12).ToString
        qSET &= ",[qDte01]='" & AppUtilities.ReplaceApostrophes(qAahChkA(1)) & "'"
        qSET &= ",[qDte02]='" & AppUtilities.ReplaceApostrophes(qAahChkA(2)) & "'"
        qSET &= ",[qDte03]='" & AppUtilities.ReplaceApostrophes(qAahChkA(3)) & "'"
        qSET &= ",[qDte04]='" & AppUtilities.ReplaceApostrophes(qAahChkA(4)) & "'"
        qSET &= ",[qDte05]='" & AppUtilities.ReplaceApostrophes(qAahChkA(5)) & "'"
        qSET &= ",[qDte06]='" & AppUtilities.ReplaceApostrophes(qAahChkA(6)) & "'"
        qSET &= ",[qDte07]='" & AppUtilities.ReplaceApostrophes(qAahChkA(7)) & "'"
        qSET &= ",[qDte08]='" & AppUtilities.ReplaceApostrophes(qAahChkA(8)) & "'"
        qSET &= ",[qDte09]='" & AppUtilities.ReplaceApostrophes(qAahChkA(9)) & "'"
        qSET &= ",[qDte10]='" & AppUtilities.ReplaceApostrophes(qAahChkA(10)) & "'"
        qSET &= ",[qDte11]='" & AppUtilities.ReplaceApostrophes(qAahChkA(11)) & "'"
        qSET &= ",[qDte12]='" & AppUtilities.ReplaceApostrophes(qAahChkA(12)) & "'"

        ' Column 8 and column 9 texts for rows 1 to 12, converted here rather than when read.
        qSET &= ",[qClpDte]='" & AppUtilities.ReplaceApostrophes(qClpA(2)) & "'"
        qSET &= ",[qClpEra]='" & AppUtilities.ReplaceApostrophes(qClpA(3)) & "'"
        qSET &= ",[dNum01]=" & dNum(1).ToString
        qSET &= ",[dNum02]=" & dNum(2).ToString
        qSET &= ",[dNum03]=" & dNum(3).ToString
        qSET &= ",[dNum04]=" & dNum(4).ToString
        qSET &= ",[dNum05]=" & dNum(5).ToString
        qSET &= ",[dNum06]=" & dNum(6).ToString
        qSET &= ",[dNum07]=" & dNum(7).ToString
        qSET &= ",[dNum08]=" & dNum(8).ToString
        qSET &= ",[dNum09]=" & dNum(9).ToString
        qSET &= ",[dNum10]=" & dNum(10).ToString
        qSET &= ",[dNum11]=" & dNum(11).ToString
        qSET &= ",[dNum12]=" & dNum(12).ToString

        qSET &= ",[qClpNum]='" & AppUtilities.ReplaceApostrophes(qClpA(4)) & "'"
        qSET &= ",[bChk01]=" & bChk(1).ToString
        qSET &= ",[bChk02]=" & bChk(2).ToString
        qSET &= ",[bChk03]=" & bChk(3).ToString
        qSET &= ",[bChk04]=" & bChk(4).ToString
        qSET &= ",[bChk05]=" & bChk(5).ToString
        qSET &= ",[bChk06]=" & bChk(6).ToString
        qSET &= ",[bChk07]=" & bChk(7).ToString
        qSET &= ",[bChk08]=" & bChk(8).ToString
        qSET &= ",[bChk09]=" & bChk(9).ToString
        qSET &= ",[bChk10]=" & bChk(10).ToString
        qSET &= ",[bChk11]=" & bChk(11).ToString
        qSET &= ",[bChk12]=" & bChk(12).ToString
        qSET &= ",[qClpChk]='" & AppUtilities.ReplaceApostrophes(qClpA(5)) & "'"

        qSET &= ",[qClpOboNor]='" & qClpOboA(1) & "'"
        qSET &= ",[qClpOboCld]='" & qClpOboA(2) & "'"
        qSET &= ",[qClpOboBak]='" & qClpOboA(3) & "'"
        qSET &= ",[nXpdRowS]=" & nRetXpdRowS.ToString

        qSET &= ",[qClpXpdStr]='" & qClpXpdA(1) & "'"
        qSET &= ",[qClpXpdDte]='" & qClpXpdA(2) & "'"
        qSET &= ",[qClpXpdNum]='" & qClpXpdA(3) & "'"
        qSET &= ",[qClpXpdChk]='" & qClpXpdA(4) & "'"
        qSET &= ",[qClpBcd]='" & qClpBcdA(1) & "'"
        ' qBcdX, qAahX, qExt and qExtX are emptied on every save, whatever they held before.
        qSET &= ",[qBcdX]=''"
        qSET &= ",[nAahRowS]=" & nRetAahRowS.ToString
        qSET &= ",[nAahChkS]=" & nRetAahChkS.ToString
        qSET &= ",[nAahDteLast]=" & nRetAahDteLast.ToString
        qSET &= ",[dAahNum2]=" & dRetAahNum2.ToString
        qSET &= ",[qClpAahChk]='" & AppUtilities.ReplaceApostrophes(qClpAahA(1)) & "'"
        qSET &= ",[qClpAahDte]='" & qClpAahA(2) & "'"
        qSET &= ",[qClpAahStr1]='" & qClpAahA(3) & "'"
        qSET &= ",[qClpAahStr2]='" & qClpAahA(4) & "'"
        qSET &= ",[qClpAahStr3]='" & qClpAahA(5) & "'"
        qSET &= ",[qClpAahStr4]='" & qClpAahA(6) & "'"
        qSET &= ",[qClpAahNum1]='" & qClpAahA(7) & "'"
        qSET &= ",[qClpAahNum2]='" & qClpAahA(8) & "'"
        qSET &= ",[qAahX]=''"
        qSET &= ",[qExt]=''"
        qSET &= ",[qExtX]=''"
        ' Whichever date and time the ChkUpd1 branch chose are stored as numbers through n_Dte and
        ' ParseTime.
        qSET &= ",[nUpdDte]=" & AppUtilities.n_Dte(qRetUpdDte).ToString
        qSET &= ",[nUpdTme]=" & AppUtilities.ParseTime(qRetUpdTme).ToString

        ' Only the comma-separated assignments are returned, with no UPDATE, INSERT or WHERE; the
        ' ByRef outputs set above let the caller reuse the same values.
        Return qSET

    End Function

End Module
