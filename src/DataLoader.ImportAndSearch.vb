' Moves data between module-level arrays and the table TblAax over OLE DB: it imports parsed rows,
' reads one record's link fields, and runs the current search and schedule queries. ImportRows,
' LoadLinks, ExistsMatch and LoadSearchResults each open a connection with bMdb_Open on the file
' of the group in o1App.nGrpNow. They return False with the error in the ByRef nRetErr/qRetErr
' pair when something fails. LoadLinks, LoadSearchResults and LoadSchedule all fill the shared
' LinkStringArray with different slot layouts, so the routine that ran last decides what it holds;
' the latter two rebuild it with ReDim first. ExistsMatch and LoadSearchResults both need
' SearchState.Sql to hold the filter text before they are called.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Module DataLoader

    ''' <summary>
    ''' Inserts rows 1 to nRowS of q1ImpA into TblAax with one INSERT per row, all inside one
    ''' transaction, so a failure on any row leaves none of this call's rows behind. It returns True
    ''' only when every insert, the commit and bMdb_Close succeed. With nRowS of 0 or less the loop
    ''' does not run and an empty transaction is committed.
    ''' </summary>
    Private Function ImportRows( _
            ByVal nRowS As Integer _
            , ByRef nRetErr As Integer _
            , ByRef qRetErr As String _
        ) As Boolean
        Dim bRet As Boolean = False
        ' Base id from GenerateUniqueId. Row n is stored under nIdzNew + n, so the first new
        ' record gets one more than the generated value.
        Dim nIdzNew As Decimal
        Dim nRow As Integer = 0
        Dim nCol As Integer = 0
        Dim cmd As OleDbCommand
        Dim cnn As OleDbConnection
        Dim trn As OleDbTransaction
        Dim qVal2 As String = ""
        Dim qVal As String = ""
        Dim qCol As String = ""
        Dim qDat As String = ""
        Dim qIdz As String = ""
        Dim qSql As String = ""
        ' Starts as Nothing. If the routine fails before BeginTransaction, the Rollback at Lbl_Ret
        ' raises on Nothing and the empty Catch there absorbs it.
        trn = Nothing
        nIdzNew = 0
        Try
            cnn = New OleDbConnection
            cmd = New OleDbCommand
            If bMdb_Open(cnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
            ' Asks for an unused [qIdz] in TblAax before any insert. This call runs before the
            ' transaction is begun below.
            If GenerateUniqueId(cnn, "TblAax", "[qIdz]", qIdz, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
            nIdzNew = ParseDecimal(qIdz)
            With cmd
                .Connection = cnn
                .CommandType = CommandType.Text
                ' The transaction is begun on the open connection and attached to the command, so
                ' every ExecuteNonQuery in the loop joins it.
                trn = cnn.BeginTransaction
                .Transaction = trn
                For nRow = 1 To nRowS
                    ' Worked example: if qIdz parsed to 5000, rows 1, 2 and 3 are keyed 5001, 5002
                    ' and 5003. The id is written as a quoted text literal.
                    qVal2 = (nIdzNew + nRow).ToString()
                    ' qCol and qDat are built side by side, one column name and then its value.
                    ' Any column added or removed must change in both at the same spot, or the
                    ' VALUES list no longer lines up with the column list.
                    qCol = "[qIdz]"
                    qDat = "'" & qVal2 & "'"
                    qCol &= ",[qAasX]"
                    qDat &= ",''"
                    qCol &= ",[qStr01]"
                    ' Text values are quoted and every single quote is doubled, so O'Brien becomes
                    ' 'O''Brien' inside the SQL literal. Columns 1 to 36 of q1ImpA go to qStr01 to
                    ' qStr36 in order.
                    qDat &= ",'" & Replace(q1ImpA(1, nRow), "'", "''") & "'"
                    qCol &= ",[qStr02]"
                    qDat &= ",'" & Replace(q1ImpA(2, nRow), "'", "''") & "'"
                    qCol &= ",[qStr03]"
                    qDat &= ",'" & Replace(q1ImpA(3, nRow), "'", "''") & "'"
                    qCol &= ",[qStr04]"
                    qDat &= ",'" & Replace(q1ImpA(4, nRow), "'", "''") & "'"
                    qCol &= ",[qStr05]"
                    qDat &= ",'" & Replace(q1ImpA(5, nRow), "'", "''") & "'"
                    qCol &= ",[qStr06]"
                    qDat &= ",'" & Replace(q1ImpA(6, nRow), "'", "''") & "'"
                    qCol &= ",[qStr07]"
                    qDat &= ",'" & Replace(q1ImpA(7, nRow), "'", "''") & "'"
                    qCol &= ",[qStr08]"
                    qDat &= ",'" & Replace(q1ImpA(8, nRow), "'", "''") & "'"
                    qCol &= ",[qStr09]"
                    qDat &= ",'" & Replace(q1ImpA(9, nRow), "'", "''") & "'"
                    qCol &= ",[qStr10]"
                    qDat &= ",'" & Replace(q1ImpA(10, nRow), "'", "''") & "'"
                    qCol &= ",[qStr11]"
                    qDat &= ",'" & Replace(q1ImpA(11, nRow), "'", "''") & "'"
                    qCol &= ",[qStr12]"
                    qDat &= ",'" & Replace(q1ImpA(12, nRow), "'", "''") & "'"
                    qCol &= ",[qStr13]"
                    qDat &= ",'" & Replace(q1ImpA(13, nRow), "'", "''") & "'"
                    qCol &= ",[qStr14]"
                    qDat &= ",'" & Replace(q1ImpA(14, nRow), "'", "''") & "'"
                    qCol &= ",[qStr15]"
                    qDat &= ",'" & Replace(q1ImpA(15, nRow), "'", "''") & "'"
                    qCol &= ",[qStr16]"
                    qDat &= ",'" & Replace(q1ImpA(16, nRow), "'", "''") & "'"
                    qCol &= ",[qStr17]"
                    qDat &= ",'" & Replace(q1ImpA(17, nRow), "'", "''") & "'"
                    qCol &= ",[qStr18]"
                    qDat &= ",'" & Replace(q1ImpA(18, nRow), "'", "''") & "'"
                    qCol &= ",[qStr19]"
                    qDat &= ",'" & Replace(q1ImpA(19, nRow), "'", "''") & "'"
                    qCol &= ",[qStr20]"
                    qDat &= ",'" & Replace(q1ImpA(20, nRow), "'", "''") & "'"
                    qCol &= ",[qStr21]"
                    qDat &= ",'" & Replace(q1ImpA(21, nRow), "'", "''") & "'"
                    qCol &= ",[qStr22]"
                    qDat &= ",'" & Replace(q1ImpA(22, nRow), "'", "''") & "'"
                    qCol &= ",[qStr23]"
                    qDat &= ",'" & Replace(q1ImpA(23, nRow), "'", "''") & "'"
                    qCol &= ",[qStr24]"
                    qDat &= ",'" & Replace(q1ImpA(24, nRow), "'", "''") & "'"
                    qCol &= ",[qStr25]"
                    qDat &= ",'" & Replace(q1ImpA(25, nRow), "'", "''") & "'"
                    qCol &= ",[qStr26]"
                    qDat &= ",'" & Replace(q1ImpA(26, nRow), "'", "''") & "'"
                    qCol &= ",[qStr27]"
                    qDat &= ",'" & Replace(q1ImpA(27, nRow), "'", "''") & "'"
                    qCol &= ",[qStr28]"
                    qDat &= ",'" & Replace(q1ImpA(28, nRow), "'", "''") & "'"
                    qCol &= ",[qStr29]"
                    qDat &= ",'" & Replace(q1ImpA(29, nRow), "'", "''") & "'"
                    qCol &= ",[qStr30]"
                    qDat &= ",'" & Replace(q1ImpA(30, nRow), "'", "''") & "'"
                    qCol &= ",[qStr31]"
                    qDat &= ",'" & Replace(q1ImpA(31, nRow), "'", "''") & "'"
                    qCol &= ",[qStr32]"
                    qDat &= ",'" & Replace(q1ImpA(32, nRow), "'", "''") & "'"
                    qCol &= ",[qStr33]"
                    qDat &= ",'" & Replace(q1ImpA(33, nRow), "'", "''") & "'"
                    qCol &= ",[qStr34]"
                    qDat &= ",'" & Replace(q1ImpA(34, nRow), "'", "''") & "'"
                    qCol &= ",[qStr35]"
                    qDat &= ",'" & Replace(q1ImpA(35, nRow), "'", "''") & "'"
                    qCol &= ",[qStr36]"
                    qDat &= ",'" & Replace(q1ImpA(36, nRow), "'", "''") & "'"
                    ' qClpStr holds all 36 text values joined, each followed by CR LF, so it ends
                    ' with a line break. Quotes are doubled only after joining.
                    qVal = ""
                    For nCol = 1 To 36
                        qVal &= q1ImpA(nCol, nRow) & vbCrLf
                    Next nCol
                    qCol &= ",[qClpStr]"
                    qDat &= ",'" & Replace(qVal, "'", "''") & "'"
                    qCol &= ",[nDte01]"
                    ' Columns 37 to 48 are written twice: here as the unquoted result of n_Dte
                    ' into nDte01 to nDte12, and below as the raw text into qDte01 to qDte12.
                    qDat &= "," & n_Dte(q1ImpA(37, nRow)).ToString()
                    qCol &= ",[nDte02]"
                    qDat &= "," & n_Dte(q1ImpA(38, nRow)).ToString()
                    qCol &= ",[nDte03]"
                    qDat &= "," & n_Dte(q1ImpA(39, nRow)).ToString()
                    qCol &= ",[nDte04]"
                    qDat &= "," & n_Dte(q1ImpA(40, nRow)).ToString()
                    qCol &= ",[nDte05]"
                    qDat &= "," & n_Dte(q1ImpA(41, nRow)).ToString()
                    qCol &= ",[nDte06]"
                    qDat &= "," & n_Dte(q1ImpA(42, nRow)).ToString()
                    qCol &= ",[nDte07]"
                    qDat &= "," & n_Dte(q1ImpA(43, nRow)).ToString()
                    qCol &= ",[nDte08]"
                    qDat &= "," & n_Dte(q1ImpA(44, nRow)).ToString()
                    qCol &= ",[nDte09]"
                    qDat &= "," & n_Dte(q1ImpA(45, nRow)).ToString()
                    qCol &= ",[nDte10]"
                    qDat &= "," & n_Dte(q1ImpA(46, nRow)).ToString()
                    qCol &= ",[nDte11]"
                    qDat &= "," & n_Dte(q1ImpA(47, nRow)).ToString()
                    qCol &= ",[nDte12]"
                    qDat &= "," & n_Dte(q1ImpA(48, nRow)).ToString()
                    qCol &= ",[qDte01]"
                    ' The raw date text is stored exactly as it came from the import,
                    ' quote-escaped like the other strings.
                    qDat &= ",'" & Replace(q1ImpA(37, nRow), "'", "''") & "'"
                    qCol &= ",[qDte02]"
                    qDat &= ",'" & Replace(q1ImpA(38, nRow), "'", "''") & "'"
                    qCol &= ",[qDte03]"
                    qDat &= ",'" & Replace(q1ImpA(39, nRow), "'", "''") & "'"
                    qCol &= ",[qDte04]"
                    qDat &= ",'" & Replace(q1ImpA(40, nRow), "'", "''") & "'"
                    qCol &= ",[qDte05]"
                    qDat &= ",'" & Replace(q1ImpA(41, nRow), "'", "''") & "'"
                    qCol &= ",[qDte06]"
                    qDat &= ",'" & Replace(q1ImpA(42, nRow), "'", "''") & "'"
                    qCol &= ",[qDte07]"
                    qDat &= ",'" & Replace(q1ImpA(43, nRow), "'", "''") & "'"
                    qCol &= ",[qDte08]"
                    qDat &= ",'" & Replace(q1ImpA(44, nRow), "'", "''") & "'"
                    qCol &= ",[qDte09]"
                    qDat &= ",'" & Replace(q1ImpA(45, nRow), "'", "''") & "'"
                    qCol &= ",[qDte10]"
                    qDat &= ",'" & Replace(q1ImpA(46, nRow), "'", "''") & "'"
                    qCol &= ",[qDte11]"
                    qDat &= ",'" & Replace(q1ImpA(47, nRow), "'", "''") & "'"
                    qCol &= ",[qDte12]"
                    qDat &= ",'" & Replace(q1ImpA(48, nRow), "'", "''") & "'"
                    ' qClpDte joins the same twelve date texts. The index 36 + nCol covers columns
                    ' 37 to 48.
                    qVal = ""
                    For nCol = 1 To 12
                        qVal &= q1ImpA(36 + nCol, nRow) & vbCrLf
                    Next nCol
                    qCol &= ",[qClpDte]"
                    qDat &= ",'" & Replace(qVal, "'", "''") & "'"
                    qCol &= ",[qClpEra]"
                    qDat &= ",''"
                    qCol &= ",[dNum01]"
                    ' Columns 49 to 60 pass through d_Cchg and are inserted unquoted into dNum01
                    ' to dNum12. qClpNum below keeps their unconverted text.
                    qDat &= "," & d_Cchg(q1ImpA(49, nRow)).ToString()
                    qCol &= ",[dNum02]"
                    qDat &= "," & d_Cchg(q1ImpA(50, nRow)).ToString()
                    qCol &= ",[dNum03]"
                    qDat &= "," & d_Cchg(q1ImpA(51, nRow)).ToString()
                    qCol &= ",[dNum04]"
                    qDat &= "," & d_Cchg(q1ImpA(52, nRow)).ToString()
                    qCol &= ",[dNum05]"
                    qDat &= "," & d_Cchg(q1ImpA(53, nRow)).ToString()
                    qCol &= ",[dNum06]"
                    qDat &= "," & d_Cchg(q1ImpA(54, nRow)).ToString()
                    qCol &= ",[dNum07]"
                    qDat &= "," & d_Cchg(q1ImpA(55, nRow)).ToString()
                    qCol &= ",[dNum08]"
                    qDat &= "," & d_Cchg(q1ImpA(56, nRow)).ToString()
                    qCol &= ",[dNum09]"
                    qDat &= "," & d_Cchg(q1ImpA(57, nRow)).ToString()
                    qCol &= ",[dNum10]"
                    qDat &= "," & d_Cchg(q1ImpA(58, nRow)).ToString()
                    qCol &= ",[dNum11]"
                    qDat &= "," & d_Cchg(q1ImpA(59, nRow)).ToString()
                    qCol &= ",[dNum12]"
                    qDat &= "," & d_Cchg(q1ImpA(60, nRow)).ToString()
                    qVal = ""
                    For nCol = 1 To 12
                        qVal &= q1ImpA(48 + nCol, nRow) & vbCrLf
                    Next nCol
                    qCol &= ",[qClpNum]"
                    qDat &= ",'" & Replace(qVal, "'", "''") & "'"
                    qCol &= ",[bChk01]"
                    ' Check columns 61 to 72 become True only when the text is exactly "1". Any
                    ' other value, including "0", blank or " 1", gives False, and the Boolean is
                    ' written as the word True or False.
                    qDat &= "," & (q1ImpA(61, nRow) = "1").ToString()
                    qCol &= ",[bChk02]"
                    qDat &= "," & (q1ImpA(62, nRow) = "1").ToString()
                    qCol &= ",[bChk03]"
                    qDat &= "," & (q1ImpA(63, nRow) = "1").ToString()
                    qCol &= ",[bChk04]"
                    qDat &= "," & (q1ImpA(64, nRow) = "1").ToString()
                    qCol &= ",[bChk05]"
                    qDat &= "," & (q1ImpA(65, nRow) = "1").ToString()
                    qCol &= ",[bChk06]"
                    qDat &= "," & (q1ImpA(66, nRow) = "1").ToString()
                    qCol &= ",[bChk07]"
                    qDat &= "," & (q1ImpA(67, nRow) = "1").ToString()
                    qCol &= ",[bChk08]"
                    qDat &= "," & (q1ImpA(68, nRow) = "1").ToString()
                    qCol &= ",[bChk09]"
                    qDat &= "," & (q1ImpA(69, nRow) = "1").ToString()
                    qCol &= ",[bChk10]"
                    qDat &= "," & (q1ImpA(70, nRow) = "1").ToString()
                    qCol &= ",[bChk11]"
                    qDat &= "," & (q1ImpA(71, nRow) = "1").ToString()
                    qCol &= ",[bChk12]"
                    qDat &= "," & (q1ImpA(72, nRow) = "1").ToString()
                    ' qClpChk holds the twelve True/False words, one per line. For example, inputs
                    ' "1" and "0" start it with True CR LF False CR LF. It is not quote-escaped
                    ' because those words contain no quote.
                    qVal = ""
                    For nCol = 1 To 12
                        qVal &= (q1ImpA(60 + nCol, nRow) = "1").ToString() & vbCrLf
                    Next nCol
                    qCol &= ",[qClpChk]"
                    qDat &= ",'" & qVal & "'"
                    ' Every column from qClpOboNor to qExtX starts empty or zero for each imported
                    ' record. LoadLinks later reads several of these columns back.
                    qCol &= ",[qClpOboNor]"
                    qDat &= ",''"
                    qCol &= ",[qClpOboCld]"
                    qDat &= ",''"
                    qCol &= ",[qClpOboBak]"
                    qDat &= ",''"
                    qCol &= ",[nXpdRowS]"
                    qDat &= ",0"
                    qCol &= ",[qClpXpdStr]"
                    qDat &= ",''"
                    qCol &= ",[qClpXpdDte]"
                    qDat &= ",''"
                    qCol &= ",[qClpXpdNum]"
                    qDat &= ",''"
                    qCol &= ",[qClpXpdChk]"
                    qDat &= ",''"
                    qCol &= ",[qClpBcd]"
                    qDat &= ",''"
                    qCol &= ",[qBcdX]"
                    qDat &= ",''"
                    qCol &= ",[qAabX]"
                    qDat &= ",''"
                    qCol &= ",[nAahRowS]"
                    qDat &= ",0"
                    qCol &= ",[nAahChkS]"
                    qDat &= ",0"
                    qCol &= ",[nAahDteLast]"
                    qDat &= ",0"
                    qCol &= ",[dAahNum2]"
                    qDat &= ",0"
                    qCol &= ",[qClpAahChk]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahDte]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahStr1]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahStr2]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahStr3]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahStr4]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahNum1]"
                    qDat &= ",''"
                    qCol &= ",[qClpAahNum2]"
                    qDat &= ",''"
                    qCol &= ",[qAahX]"
                    qDat &= ",''"

                    qCol &= ",[qExt]"
                    qDat &= ",''"
                    qCol &= ",[qExtX]"
                    qDat &= ",''"

                    qCol &= ",[nUpdDte]"
                    ' nUpdDte and nUpdTme stamp the row with the current moment from n_Dte and
                    ' ParseTime. They are taken once per row, so rows of one import can differ by
                    ' the time the loop took.
                    qDat &= "," & n_Dte("now").ToString()
                    qCol &= ",[nUpdTme]"
                    qDat &= "," & ParseTime("now").ToString()
                    ' The finished statement has the form INSERT INTO TblAax (col, ...) VALUES
                    ' (val, ...);.
                    qSql = "(" & qCol & ") VALUES (" & qDat & ")"
                    .CommandText = "INSERT INTO TblAax " & qSql & ";"
                    .ExecuteNonQuery()
                Next nRow
                ' The commit is reached only after every row succeeded. An exception on any row
                ' jumps to the Catch and arrives at Lbl_Ret with bRet still False, where the
                ' transaction is rolled back.
                trn.Commit()
                .Dispose()
            End With
            ' On success the connection is closed through bMdb_Close.
            If bMdb_Close(cnn, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
        Catch exc As Exception
            ' Err.Number and Err.Description hold the VB error state set by the caught exception.
            nRetErr = Err.Number
            qRetErr = Err.Description
            GoTo Lbl_Ret
        End Try
        bRet = True
Lbl_Ret:
        Try
            With trn
                ' Rollback happens only when bRet = True was not reached; on success this block
                ' just disposes the committed transaction. Errors raised here are ignored, so the
                ' error already in nRetErr/qRetErr stays.
                If bRet = False Then .Rollback()
                .Dispose()
            End With
        Catch exc As Exception
        End Try
        ' The connection is disposed here only on failure; the success path hands it to bMdb_Close
        ' instead.
        If bRet = False AndAlso cnn IsNot Nothing Then cnn.Dispose()
        ImportRows = bRet
        Exit Function
    End Function

    ''' <summary>
    ''' Looks up the TblAax record whose [qIdz] matches the id at index 86 of row nAasRow and copies
    ''' its fifteen link text fields into LinkStringArray. Slots 1 to 3, 11 to 14 and 21 to 28 are
    ''' written and the others keep their contents. If no record matches, the array is untouched and
    ''' the result is still True.
    ''' </summary>
    Public Function LoadLinks( _
            ByVal nAasRow As Integer _
            , ByRef nRetErr As Integer _
            , ByRef qRetErr As String _
        ) As Boolean
        Dim bRet As Boolean = False
        Dim qIdz As String = ""
        Dim qSql As String = ""
        Dim cnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader
        ' The id comes from q1ScfA when PrintPreviewHelper.Settings.UseScannedData is set, and
        ' from q1AasA otherwise. Both arrays keep the id at index 86.
        If PrintPreviewHelper.Settings.UseScannedData Then
            qIdz = q1ScfA(86, nAasRow)
        Else
            qIdz = q1AasA(86, nAasRow)
        End If
        ' The id is embedded as a quoted literal with quotes doubled, the same text form
        ' ImportRows writes.
        qSql = "SELECT * FROM TblAax WHERE [qIdz]='" & Replace(qIdz, "'", "''") & "';"
        Try
            cnn = New OleDbConnection
            cmd = New OleDbCommand
            If bMdb_Open(cnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
            With cmd
                .Connection = cnn
                .CommandText = qSql
                .CommandType = CommandType.Text
                dtr = .ExecuteReader()
                With dtr
                    ' Only the first matching row is read; any further rows with the same id are
                    ' ignored.
                    If .Read() Then
                        LinkStringArray(1) = CStr(dtr("qClpOboNor"))
                        LinkStringArray(2) = CStr(dtr("qClpOboCld"))
                        LinkStringArray(3) = CStr(dtr("qClpOboBak"))
                        LinkStringArray(11) = CStr(dtr("qClpXpdStr"))
                        LinkStringArray(12) = CStr(dtr("qClpXpdDte"))
                        LinkStringArray(13) = CStr(dtr("qClpXpdNum"))
                        LinkStringArray(14) = CStr(dtr("qClpXpdChk"))
                        LinkStringArray(21) = CStr(dtr("qClpAahChk"))
                        LinkStringArray(22) = CStr(dtr("qClpAahDte"))
                        LinkStringArray(23) = CStr(dtr("qClpAahStr1"))
                        LinkStringArray(24) = CStr(dtr("qClpAahStr2"))
                        LinkStringArray(25) = CStr(dtr("qClpAahStr3"))
                        LinkStringArray(26) = CStr(dtr("qClpAahStr4"))
                        LinkStringArray(27) = CStr(dtr("qClpAahNum1"))
                        LinkStringArray(28) = CStr(dtr("qClpAahNum2"))
                    End If
                    .Close()
                End With
                .Dispose()
            End With                'こゅまんど
            With cnn
                .Close()
                .Dispose()
            End With                'こねくしょん
        Catch exc As Exception
            ' On error, dtr, cmd and cnn are released only if they were assigned before the
            ' failure; otherwise they are still Nothing.
            nRetErr = Err.Number
            qRetErr = Err.Description
            If dtr IsNot Nothing Then dtr.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cnn IsNot Nothing Then cnn.Dispose()
            GoTo Lbl_Ret
        End Try
        bRet = True
Lbl_Ret:
        LoadLinks = bRet
        Exit Function
    End Function

    ''' <summary>
    ''' Tests whether the record from GetCurrentId also passes the current search filter, and sets
    ''' nRetSme to 1 if it does. nRetSme is never set to 0 here, so the caller must clear it first.
    ''' A True result means the query ran, not that a match was found.
    ''' </summary>
    Private Function ExistsMatch( _
            ByRef nRetSme As Integer _
            , ByRef nRetErr As Integer _
            , ByRef qRetErr As String _
        ) As Boolean
        Dim bRet As Boolean = False
        Dim qIdzSme As String = ""
        Dim qSql As String = ""
        qIdzSme = GetCurrentId()
        Dim cnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader
        Try
            ' SearchState.Sql sits right after the table name and is followed by AND. It must
            ' therefore already be a WHERE clause with at least one condition, giving SELECT
            ' [qIdz] FROM TblAax WHERE <condition> AND [qIdz]='<id>';.
            qSql = _
                          "SELECT [qIdz] FROM TblAax" _
                & SearchState.Sql _
                & " AND [qIdz]='" & Replace(qIdzSme, "'", "''") & "';"
            cnn = New OleDbConnection
            cmd = New OleDbCommand
            If bMdb_Open(cnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
            With cmd
                .Connection = cnn
                .CommandText = qSql
                .CommandType = CommandType.Text
                dtr = .ExecuteReader()
                With dtr
                    If .Read() Then
                        nRetSme = 1
                    End If
                    .Close()
                End With                'こーる
                .Dispose()
            End With                'こゅまんど
            With cnn
                .Close()
                .Dispose()
            End With                'こねくしょん
        Catch exc As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            If dtr IsNot Nothing Then dtr.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cnn IsNot Nothing Then cnn.Dispose()
            GoTo Lbl_Ret
        End Try
        bRet = True
Lbl_Ret:
        ExistsMatch = bRet
        Exit Function
    End Function

    ''' <summary>
    ''' Runs the current search and stores the matching [qIdz] values in LinkStringArray from slot 1
    ''' up, in ORDER BY [qIdz] order, with the count in nRetNum. The array is recreated first, so
    ''' links from LoadLinks or an earlier search are discarded.
    ''' </summary>
    Private Function LoadSearchResults( _
            ByRef nRetNum As Integer _
            , ByRef nRetErr As Integer _
            , ByRef qRetErr As String _
        ) As Boolean
        Dim bRet As Boolean = False
        Dim nHit As Integer = 0
        Dim qSql As String = ""
        Dim cnn As OleDbConnection
        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader
        Try
            ' ReDim without Preserve empties the array. Slot 0 is not used, and the top slot
            ' nAasRowS + 1 is never written.
            ReDim LinkStringArray(o1Max.nAasRowS + 1)
            ' Here SearchState.Sql may be empty or a WHERE clause, since only ORDER BY follows it.
            qSql = _
                          "SELECT [qIdz] FROM TblAax" _
                & SearchState.Sql _
                & " ORDER BY [qIdz];"
            cnn = New OleDbConnection
            cmd = New OleDbCommand
            If bMdb_Open(cnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
            With cmd
                .Connection = cnn
                .CommandText = qSql
                .CommandType = CommandType.Text
                dtr = .ExecuteReader()
                With dtr
                    Do While .Read()
                        ' nHit is raised before the capacity check. With more matches than
                        ' o1Max.nAasRowS, it ends at nAasRowS + 1 while only slots 1 to nAasRowS
                        ' are filled. Example: a capacity of 100 and 150 matches leave 100 ids and
                        ' nRetNum = 101.
                        nHit += 1
                        If o1Max.nAasRowS < nHit Then Exit Do
                        LinkStringArray(nHit) = CStr(dtr("qIdz"))
                    Loop
                    .Close()
                End With                'こーる
                .Dispose()
            End With                'こゅまんど
            With cnn
                .Close()
                .Dispose()
            End With                'こねくしょん
            ' nRetNum is set only after the connection is closed; on error it keeps the caller's
            ' value.
            nRetNum = nHit
        Catch exc As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            If dtr IsNot Nothing Then dtr.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            If cnn IsNot Nothing Then cnn.Dispose()
            GoTo Lbl_Ret
        End Try
        bRet = True
Lbl_Ret:
        LoadSearchResults = bRet
        Exit Function
    End Function

    ''' <summary>
    ''' Collects schedule entries from one group or from all groups by calling TryLoadDateGroup for
    ''' each, for dates between now and nSkdDayS days ahead. LinkStringArray and LinkIntArray are
    ''' recreated before the loop with room for every group's rows. The loop stops at the first
    ''' group that fails and returns False.
    ''' </summary>
    Private Function LoadSchedule( _
            ByRef nRetNum As Integer _
            , ByRef nRetErr As Integer _
            , ByRef qRetErr As String _
        ) As Boolean
        Dim bRet As Boolean = False
        Dim nGrpS As Integer
        Dim nTmeLmt As Integer = 0
        Dim nTmeNow As Integer = 0
        Dim nGrpNow As Integer = 0
        Dim nGrpMax As Integer = 0
        Dim nGrpPos As Integer = 0
        ' Capacity covering all groups. For example, 5 groups of 100 rows give nGrpS = 500 and
        ' arrays indexed 0 to 501.
        nGrpS = o1Max.MaxGroups * o1Max.nAasRowS
        ' Combo index 2 selects groups 1 to MaxGroups; any other index limits the loop to the
        ' current group alone.
        If LocalSettings.ScheduleGroupComboIndex = 2 Then
            nGrpPos = 1
            nGrpMax = o1Max.MaxGroups
        Else
            nGrpPos = o1App.nGrpNow
            nGrpMax = o1App.nGrpNow
        End If
        ' Both bounds come from n_Dte, the same conversion ImportRows uses for nDte01 to nDte12.
        ' The limit is now plus LocalSettings.nSkdDayS days (7 would mean a week ahead), passed to
        ' n_Dte as date text.
        nTmeNow = n_Dte("now")
        nTmeLmt = n_Dte(DateAdd("d", LocalSettings.nSkdDayS, Now).ToString())
        ReDim LinkStringArray(nGrpS + 1)
        ReDim LinkIntArray(nGrpS + 1)
        For nGrpNow = nGrpPos To nGrpMax
            ' nRetNum is not zeroed here and goes into every call as it stands, so its starting
            ' value is the caller's. nGrpS gives each call the array capacity.
            If TryLoadDateGroup(nGrpNow, nTmeNow, nTmeLmt, nGrpS, nRetNum, nRetErr, qRetErr) = False Then GoTo Lbl_Ret
        Next nGrpNow
        bRet = True
Lbl_Ret:
        LoadSchedule = bRet
    End Function

End Module
