' Reads per-record data for the current entry: two Shift_JIS TSV files, a fixed TblPrs row of
' names, and the passwords held in TblPwd and TblPwg. It also inserts blank TblAax records and
' checks a header column for values that other records already use. Database index 0 of
' AppData.q1FilA holds TblPrs and TblPwd, while each group index, or o1App.nGrpNow, selects a
' group database. Each function opens and closes its own OleDb connection through
' MdbHelper.bMdb_Open and returns True on success. On failure it returns False and passes the VB
' Err number and description back through nRetErr/qRetErr. The results are written into shared
' module state: NameValues, LinkStringArray, o1App.PasswordManagerValue and
' SheetHelpers.PasswordState.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module DataLoader
    ''' <summary>
    ''' Reads two text files tied to the current record id into qRetClpP and qRetClpT. If a file's
    ''' flag is not set, its output argument keeps whatever value the caller passed in.
    ''' </summary>
    Private Function LoadPdfText( _
          ByRef qRetClpP As String _
        , ByRef qRetClpT As String _
        , Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
        ) As Boolean
        Dim bP As Boolean = False
        Dim bT As Boolean = False
        LoadPdfText = False
        Dim qTsvP As String = "", qTsvT As String = ""
        Dim qIdz As String = ""
        qIdz = SheetHelpers.GetCurrentId()
        ' BuildImageFileName takes -2 for the first file and -3 for the second, with the same id
        ' and the ".tsv" extension. Its ByRef flag, bP or bT, decides whether that file is read at
        ' all.
        qTsvP = SheetHelpers.BuildImageFileName(-2, qIdz, ".tsv", bP)
        qTsvT = SheetHelpers.BuildImageFileName(-3, qIdz, ".tsv", bT)
        Try
            If bP Then
                Dim stP As New System.IO.StreamReader(qTsvP, System.Text.Encoding.GetEncoding("shift_jis"))
                With stP
                    ' ReadToEnd loads the whole file as one string. Close and Dispose run only
                    ' when the read succeeds.
                    qRetClpP = .ReadToEnd()
                    .Close()
                    .Dispose()
                End With
            End If
            If bT Then
                Dim stT As New System.IO.StreamReader(qTsvT, System.Text.Encoding.GetEncoding("shift_jis"))
                With stT
                    qRetClpT = .ReadToEnd()
                    .Close()
                    .Dispose()
                End With
            End If
        Catch ex As Exception
            ' Both reads share this one handler, so if the first file throws, the second file is
            ' never attempted.
            q0Msg = _
                 "ご使用ＰＣ内で、軽微なファイルエラーがありました。" + vbCrLf + vbCrLf _
               + "そのまま無視して続行しても、あまり問題ありません。" + vbCrLf + vbCrLf _
               + "無視して、続行しますか？" + vbCrLf _
               + "（無視しない場合、エラー内容の確認と再試行を選べます）"
            q0Ttl = "■ ファイルエラー ■"
            ' The dialog asks whether to ignore a minor file error and carry on. Only a return
            ' value of 2 makes the function report the error and fail; any other answer falls
            ' through to True.
            Dim nRet As Integer = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If nRet = 2 Then
                ' Inside a Catch block VB fills the Err object from the caught exception, so its
                ' Number and Description describe that exception.
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                Exit Function
            End If
        End Try
        ' True is also returned after an ignored error, so either output string may be left unread
        ' in that case.
        LoadPdfText = True
    End Function
    ''' <summary>
    ''' Loads the TblPrs row with the fixed key "1000000000000000" into NameValues: twenty names,
    ''' twenty clipboard values, and the Iti and Jho pairs.
    ''' </summary>
    Private Function LoadParseRecord( _
        Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
        ) As Boolean
        LoadParseRecord = False
        Dim qSql As String = ""
        Try
            ' The key is a constant literal, so no outside value is concatenated into this SQL.
            qSql = "SELECT * FROM TblPrs WHERE [qIdz]='" & "1000000000000000" & "';"
            Dim cnTbl As New OleDbConnection
            Dim cmTbl As New OleDbCommand
            ' If the open fails, the function returns False at once; nRetErr and qRetErr were
            ' handed to bMdb_Open to carry the error details.
            If Not MdbHelper.bMdb_Open(cnTbl, AppData.q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then Exit Function
            With cmTbl
                .Connection = cnTbl
                .CommandText = qSql
                .CommandType = CommandType.Text
                Dim dr As OleDbDataReader = .ExecuteReader()
                ' Only the first matching row is read. When there is no row, NameValues stays
                ' unchanged and the function still returns True.
                If dr.Read() Then
                    ' CStr on a DBNull column throws InvalidCastException, which jumps to the
                    ' Catch and returns False. Any fields already assigned above the failing one
                    ' keep their new values.
                    NameValues.Name01 = CStr(dr("qNme01")).TrimEnd()
                    NameValues.Name02 = CStr(dr("qNme02")).TrimEnd()
                    NameValues.Name03 = CStr(dr("qNme03")).TrimEnd()
                    NameValues.Name04 = CStr(dr("qNme04")).TrimEnd()
                    NameValues.Name05 = CStr(dr("qNme05")).TrimEnd()
                    NameValues.Name06 = CStr(dr("qNme06")).TrimEnd()
                    NameValues.Name07 = CStr(dr("qNme07")).TrimEnd()
                    NameValues.Name08 = CStr(dr("qNme08")).TrimEnd()
                    NameValues.Name09 = CStr(dr("qNme09")).TrimEnd()
                    NameValues.Name10 = CStr(dr("qNme10")).TrimEnd()
                    NameValues.Name11 = CStr(dr("qNme11")).TrimEnd()
                    NameValues.Name12 = CStr(dr("qNme12")).TrimEnd()
                    NameValues.Name13 = CStr(dr("qNme13")).TrimEnd()
                    NameValues.Name14 = CStr(dr("qNme14")).TrimEnd()
                    NameValues.Name15 = CStr(dr("qNme15")).TrimEnd()
                    NameValues.Name16 = CStr(dr("qNme16")).TrimEnd()
                    NameValues.Name17 = CStr(dr("qNme17")).TrimEnd()
                    NameValues.Name18 = CStr(dr("qNme18")).TrimEnd()
                    NameValues.Name19 = CStr(dr("qNme19")).TrimEnd()
                    NameValues.Name20 = CStr(dr("qNme20")).TrimEnd()
                    ' Clipboard columns are assigned without CStr or TrimEnd, leaving conversion
                    ' to the implicit late-bound rules of Option Strict Off.
                    NameValues.ClipboardName01 = dr("qClp01")
                    NameValues.ClipboardName02 = dr("qClp02")
                    NameValues.ClipboardName03 = dr("qClp03")
                    NameValues.ClipboardName04 = dr("qClp04")
                    NameValues.ClipboardName05 = dr("qClp05")
                    NameValues.ClipboardName06 = dr("qClp06")
                    NameValues.ClipboardName07 = dr("qClp07")
                    NameValues.ClipboardName08 = dr("qClp08")
                    NameValues.ClipboardName09 = dr("qClp09")
                    NameValues.ClipboardName10 = dr("qClp10")
                    NameValues.ClipboardName11 = dr("qClp11")
                    NameValues.ClipboardName12 = dr("qClp12")
                    NameValues.ClipboardName13 = dr("qClp13")
                    NameValues.ClipboardName14 = dr("qClp14")
                    NameValues.ClipboardName15 = dr("qClp15")
                    NameValues.ClipboardName16 = dr("qClp16")
                    NameValues.ClipboardName17 = dr("qClp17")
                    NameValues.ClipboardName18 = dr("qClp18")
                    NameValues.ClipboardName19 = dr("qClp19")
                    NameValues.ClipboardName20 = dr("qClp20")
                    NameValues.ItiName = CStr(dr("qNmeIti")).TrimEnd()
                    NameValues.ClipboardItiName = dr("qClpIti")
                    NameValues.JhoName = CStr(dr("qNmeJho")).TrimEnd()
                    NameValues.ClipboardJhoName = dr("qClpJho")
                End If
                ' The reader is closed before the command and the connection are disposed, which
                ' is the order OleDb needs to release the connection.
                dr.Close()
                .Dispose()
            End With
            With cnTbl
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try
        LoadParseRecord = True
    End Function
    ''' <summary>
    ''' Loads the kind 0 password from the database at index 0 into qPwdSve (kind 1, the admin password of
    ''' the group passwords, into o1App.PasswordManagerValue). Only the first row is used; with no row the
    ''' value is left unchanged.
    ''' </summary>
    Private Function LoadPassword( _
        Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
        , Optional ByVal nKnd As Integer = 0 _
        ) As Boolean
        LoadPassword = False
        Dim qSql As String = ""
        Try
            ' nKnd is concatenated as an integer. For example, nKnd = 1 gives "SELECT * FROM
            ' TblPwd WHERE [nKnd]=1;".
            qSql = "SELECT * FROM TblPwd WHERE " _
                & "[nKnd]=" & nKnd _
                & ";"
            Dim cnTbl As New OleDbConnection
            Dim cmTbl As New OleDbCommand
            If Not MdbHelper.bMdb_Open(cnTbl, AppData.q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then Exit Function
            With cmTbl
                .Connection = cnTbl
                .CommandText = qSql
                .CommandType = CommandType.Text
                Dim dr As OleDbDataReader = .ExecuteReader()
                If dr.Read() Then
                    ' Kind 0 goes to SheetHelpers.PasswordState.SavedPassword, and every nonzero
                    ' kind goes to o1App.PasswordManagerValue.
                    If nKnd = 0 Then
                        ' DBNull.ToString returns an empty string, so a null qPwd is stored as ""
                        ' rather than throwing an exception.
                        SheetHelpers.PasswordState.SavedPassword = dr("qPwd").ToString().TrimEnd()
                    Else
                        o1App.PasswordManagerValue = dr("qPwd").ToString().TrimEnd()
                    End If
                End If
                dr.Close()
                .Dispose()
            End With
            With cnTbl
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try
        LoadPassword = True
    End Function
    ''' <summary>
    ''' Fills LinkStringArray with one password per group database, then reloads the kind 1 password
    ''' from database 0. It stops at the first failure and returns False, leaving the array only
    ''' partly filled.
    ''' </summary>
    Private Function LoadGroupPasswords( _
          Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
        ) As Boolean
        LoadGroupPasswords = False
        Dim nGrp As Integer = 0
        Dim qPwd As String = ""
        ' ReDim without Preserve discards the old contents. For example, with MaxGroups = 3 the
        ' array spans indices 0 to 4; only indices 1 to 3 are filled, and 0 and 4 stay Nothing.
        ReDim LinkStringArray(o1Max.MaxGroups + 1)
        For nGrp = 1 To o1Max.MaxGroups
            ' qPwd is passed ByRef and is reused from one iteration to the next.
            If Not LoadGroupPassword(nGrp, qPwd, nRetErr, qRetErr) Then Exit Function
            LinkStringArray(nGrp) = qPwd
        Next
        ' 管理パスワード
        o1App.PasswordManagerValue = ""
        ' PasswordManagerValue is cleared first, so it stays "" when TblPwd has no row with nKnd =
        ' 1.
        If Not LoadPassword(nRetErr, qRetErr, 1) Then Exit Function
        LoadGroupPasswords = True
    End Function
    ''' <summary>
    ''' Opens the database for group nGrp and returns the qPwd of the first TblPwg row whose nKnd is
    ''' 0.
    ''' </summary>
    Private Function LoadGroupPassword( _
          ByVal nGrp As Integer _
        , ByRef qRetPwd As String _
        , Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
        ) As Boolean
        LoadGroupPassword = False
        Dim qSql As String = ""
        Try
            qSql = "SELECT * FROM TblPwg WHERE [nKnd]=0;"
            Dim cnTbl As New OleDbConnection
            Dim cmTbl As New OleDbCommand
            ' nGrp indexes AppData.q1FilA directly, so it must be a valid index into that array.
            If Not MdbHelper.bMdb_Open(cnTbl, AppData.q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then Exit Function
            With cmTbl
                .Connection = cnTbl
                .CommandText = qSql
                .CommandType = CommandType.Text
                Dim dr As OleDbDataReader = .ExecuteReader()
                ' With no row, qRetPwd is left as the caller passed it, and the function still
                ' returns True.
                If dr.Read() Then
                    qRetPwd = dr("qPwd").ToString().TrimEnd()
                End If
                dr.Close()
                .Dispose()
            End With
            With cnTbl
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try
        LoadGroupPassword = True
    End Function
    '2-----------------------------------------------------------------------------CreateNewRecord
    ' [機能]  空の台帳レコード（+関連）を作成する
    ' [戻値]  Boolean ：作成成功したら True
    ' [引数]  ByRef qRetIdz As String         ：作成レコードのIDもどし
    '       : ByRef nRetErr As Integer        ：Errナンバー
    '       : ByRef qRetErr As String         ：Err内容
    '-------------------------------------------------------------------------------------------
    Private Function CreateNewRecord( _
          ByRef qRetIdz As String _
        , ByRef nRetErr As Integer _
        , ByRef qRetErr As String _
        ) As Boolean
        ' The result variable starts as False and is set to True only after commit. The cleanup
        ' block at the end reads it to decide whether to roll back.
        CreateNewRecord = False
        Dim tn As OleDbTransaction = Nothing
        Dim qSql As String = ""
        Dim qFld As String = ""
        Dim qVal As String = ""
        Try
            ' qFld and qVal are built as parallel lists, and every added column needs exactly one
            ' matching value. qFld starts with [qIdz] and no comma, while each qVal entry starts
            ' with a comma. The id value is placed first when the statement is assembled below.
            qFld = "[qIdz]"
            qFld &= ",[qAasX]"
            ' Text columns get '' and numeric columns get 0, so the new row has no unset columns
            ' except those not listed.
            qVal &= ",''"
            qFld &= ",[qStr01]"
            qVal &= ",''"
            qFld &= ",[qStr02]"
            qVal &= ",''"
            qFld &= ",[qStr03]"
            qVal &= ",''"
            qFld &= ",[qStr04]"
            qVal &= ",''"
            qFld &= ",[qStr05]"
            qVal &= ",''"
            qFld &= ",[qStr06]"
            qVal &= ",''"
            qFld &= ",[qStr07]"
            qVal &= ",''"
            qFld &= ",[qStr08]"
            qVal &= ",''"
            qFld &= ",[qStr09]"
            qVal &= ",''"
            qFld &= ",[qStr10]"
            qVal &= ",''"
            qFld &= ",[qStr11]"
            qVal &= ",''"
            qFld &= ",[qStr12]"
            qVal &= ",''"
            qFld &= ",[qStr13]"
            qVal &= ",''"
            qFld &= ",[qStr14]"
            qVal &= ",''"
            qFld &= ",[qStr15]"
            qVal &= ",''"
            qFld &= ",[qStr16]"
            qVal &= ",''"
            qFld &= ",[qStr17]"
            qVal &= ",''"
            qFld &= ",[qStr18]"
            qVal &= ",''"
            qFld &= ",[qStr19]"
            qVal &= ",''"
            qFld &= ",[qStr20]"
            qVal &= ",''"
            qFld &= ",[qStr21]"
            qVal &= ",''"
            qFld &= ",[qStr22]"
            qVal &= ",''"
            qFld &= ",[qStr23]"
            qVal &= ",''"
            qFld &= ",[qStr24]"
            qVal &= ",''"
            qFld &= ",[qStr25]"
            qVal &= ",''"
            qFld &= ",[qStr26]"
            qVal &= ",''"
            qFld &= ",[qStr27]"
            qVal &= ",''"
            qFld &= ",[qStr28]"
            qVal &= ",''"
            qFld &= ",[qStr29]"
            qVal &= ",''"
            qFld &= ",[qStr30]"
            qVal &= ",''"
            qFld &= ",[qStr31]"
            qVal &= ",''"
            qFld &= ",[qStr32]"
            qVal &= ",''"
            qFld &= ",[qStr33]"
            qVal &= ",''"
            qFld &= ",[qStr34]"
            qVal &= ",''"
            qFld &= ",[qStr35]"
            qVal &= ",''"
            qFld &= ",[qStr36]"
            qVal &= ",''"
            qFld &= ",[qClpStr]"
            qVal &= ",''"
            qFld &= ",[nDte01]"
            qVal &= ",0"
            qFld &= ",[nDte02]"
            qVal &= ",0"
            qFld &= ",[nDte03]"
            qVal &= ",0"
            qFld &= ",[nDte04]"
            qVal &= ",0"
            qFld &= ",[nDte05]"
            qVal &= ",0"
            qFld &= ",[nDte06]"
            qVal &= ",0"
            qFld &= ",[nDte07]"
            qVal &= ",0"
            qFld &= ",[nDte08]"
            qVal &= ",0"
            qFld &= ",[nDte09]"
            qVal &= ",0"
            qFld &= ",[nDte10]"
            qVal &= ",0"
            qFld &= ",[nDte11]"
            qVal &= ",0"
            qFld &= ",[nDte12]"
            qVal &= ",0"
            qFld &= ",[qDte01]"
            qVal &= ",''"
            qFld &= ",[qDte02]"
            qVal &= ",''"
            qFld &= ",[qDte03]"
            qVal &= ",''"
            qFld &= ",[qDte04]"
            qVal &= ",''"
            qFld &= ",[qDte05]"
            qVal &= ",''"
            qFld &= ",[qDte06]"
            qVal &= ",''"
            qFld &= ",[qDte07]"
            qVal &= ",''"
            qFld &= ",[qDte08]"
            qVal &= ",''"
            qFld &= ",[qDte09]"
            qVal &= ",''"
            qFld &= ",[qDte10]"
            qVal &= ",''"
            qFld &= ",[qDte11]"
            qVal &= ",''"
            qFld &= ",[qDte12]"
            qVal &= ",''"
            qFld &= ",[qClpDte]"
            qVal &= ",''"
            qFld &= ",[qClpEra]"
            qVal &= ",''"
            qFld &= ",[dNum01]"
            qVal &= ",0"
            qFld &= ",[dNum02]"
            qVal &= ",0"
            qFld &= ",[dNum03]"
            qVal &= ",0"
            qFld &= ",[dNum04]"
            qVal &= ",0"
            qFld &= ",[dNum05]"
            qVal &= ",0"
            qFld &= ",[dNum06]"
            qVal &= ",0"
            qFld &= ",[dNum07]"
            qVal &= ",0"
            qFld &= ",[dNum08]"
            qVal &= ",0"
            qFld &= ",[dNum09]"
            qVal &= ",0"
            qFld &= ",[dNum10]"
            qVal &= ",0"
            qFld &= ",[dNum11]"
            qVal &= ",0"
            qFld &= ",[dNum12]"
            qVal &= ",0"
            qFld &= ",[qClpNum]"
            qVal &= ",''"
            qFld &= ",[bChk01]"
            ' False.ToString() puts the word False into the SQL text, which the OleDb SQL accepts
            ' as a boolean literal.
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk02]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk03]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk04]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk05]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk06]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk07]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk08]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk09]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk10]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk11]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[bChk12]"
            qVal = qVal & "," & False.ToString()
            qFld &= ",[qClpChk]"
            qVal &= ",''"
            qFld &= ",[qClpOboNor]"
            qVal &= ",''"
            qFld &= ",[qClpOboCld]"
            qVal &= ",''"
            qFld &= ",[qClpOboBak]"
            qVal &= ",''"
            qFld &= ",[nXpdRowS]"
            qVal &= ",0"
            qFld &= ",[qClpXpdStr]"
            qVal &= ",''"
            qFld &= ",[qClpXpdDte]"
            qVal &= ",''"
            qFld &= ",[qClpXpdNum]"
            qVal &= ",''"
            qFld &= ",[qClpXpdChk]"
            qVal &= ",''"
            qFld &= ",[qClpBcd]"
            qVal &= ",''"
            qFld &= ",[qBcdX]"
            qVal &= ",''"
            qFld &= ",[qAabX]"
            qVal &= ",''"
            qFld &= ",[nAahRowS]"
            qVal &= ",0"
            qFld &= ",[nAahChkS]"
            qVal &= ",0"
            qFld &= ",[nAahDteLast]"
            qVal &= ",0"
            qFld &= ",[dAahNum2]"
            qVal &= ",0"
            qFld &= ",[qClpAahChk]"
            qVal &= ",''"
            qFld &= ",[qClpAahDte]"
            qVal &= ",''"
            qFld &= ",[qClpAahStr1]"
            qVal &= ",''"
            qFld &= ",[qClpAahStr2]"
            qVal &= ",''"
            qFld &= ",[qClpAahStr3]"
            qVal &= ",''"
            qFld &= ",[qClpAahStr4]"
            qVal &= ",''"
            qFld &= ",[qClpAahNum1]"
            qVal &= ",''"
            qFld &= ",[qClpAahNum2]"
            qVal &= ",''"
            qFld &= ",[qAahX]"
            qVal &= ",''"
            qFld &= ",[qExt]"
            qVal &= ",''"
            qFld &= ",[qExtX]"
            qVal &= ",''"
            qFld &= ",[nUpdDte]"
            ' Update date and time are stamped from n_Dte("now") and ParseTime("now"), and their
            ' numeric results are written straight into the value list.
            qVal = qVal & "," & n_Dte("now").ToString()
            qFld &= ",[nUpdTme]"
            qVal = qVal & "," & ParseTime("now").ToString()
            Dim cn As New OleDbConnection
            Dim cm As New OleDbCommand
            ' Exit Try leaves the result False and goes on to the cleanup block; at that point tn
            ' is still Nothing.
            If Not MdbHelper.bMdb_Open(cn, AppData.q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then Exit Try
            ' GenerateUniqueId puts a new TblAax [qIdz] into qRetIdz before the insert. If the
            ' insert later fails, qRetIdz still holds that id but no row exists, so callers must
            ' check the return value first.
            If Not MdbHelper.GenerateUniqueId(cn, "TblAax", "[qIdz]", qRetIdz, nRetErr, qRetErr) Then Exit Try
            ' For example, an id of "X" gives "([qIdz],[qAasX],...) VALUES ('X','',...)".
            qSql = "(" & qFld & ") VALUES ('" & qRetIdz & "'" & qVal & ")"
            With cm
                .Connection = cn
                .CommandText = "INSERT INTO TblAax " & qSql & ";"
                .CommandType = CommandType.Text
                ' The transaction covers only this single INSERT. It is committed here, or rolled
                ' back by the cleanup block if ExecuteNonQuery throws.
                tn = cn.BeginTransaction()
                .Transaction = tn
                .ExecuteNonQuery()
                tn.Commit()
                .Dispose()
            End With
            With cn
                .Close()
                .Dispose()
            End With
            ' This point is reached only after the commit and after the connection is closed.
            CreateNewRecord = True
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try
        ' Rolls back on any failure and always disposes the transaction. When tn is Nothing, the
        ' NullReferenceException is swallowed by the empty Catch.
        Try
            With tn
                If Not CreateNewRecord Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Checks whether the value entered in the active header column (HeaderState.nHedNot) already
    ''' belongs to another TblAax record. bRetSme is only ever set to True here, so the caller's
    ''' initial value stands when nothing matches. qRetDat returns the value that was read.
    ''' </summary>
    Private Function CheckDuplicateValue( _
          ByRef bRetSme As Boolean _
        , ByRef qRetDat As String _
        , ByRef nRetErr As Integer _
        , ByRef qRetErr As String _
        ) As Boolean
        CheckDuplicateValue = False
        Dim qIdz As String = ""
        Dim bTxt As Boolean = False
        '----------------------------------------------------
        Dim qNot As String = "", qWhr As String = "", qDat As String = ""
        qNot = GetFieldName(HeaderState.nHedNot)
        With EntryWindow
            ' Columns 1 to 36 are read from grid area 2, and every other column from area 8 with
            ' the column number minus 36. For example, column 40 reads index 4 of area 8.
            Select Case HeaderState.nHedNot
                Case 1 To 36
                    qRetDat = SheetHelper.qXta_Get(.XtaAab1, 2, HeaderState.nHedNot, 1, False)
                Case Else
                    qRetDat = SheetHelper.qXta_Get(.XtaAab1, 8, HeaderState.nHedNot - 36, 1, False)
            End Select
        End With
        Select Case HeaderState.nHedNot
            Case 1 To 36
                qDat = qRetDat
                ' Text values go through an OleDb "?" parameter, so quotes in the entered text do
                ' not break the SQL.
                qWhr = qNot & "=?"
                bTxt = True
            Case 37 To 48
                ' The empty date mask counts as no value. qRetDat is cleared and qDat stays "",
                ' which skips the check.
                If qRetDat = "____/__/__" Then
                    qRetDat = ""
                Else
                    qDat = n_Dte(qRetDat).ToString()
                End If
                ' Date and number values are converted to numbers and placed straight into the
                ' WHERE clause.
                qWhr = qNot & "=" & qDat
            Case 49 To 60
                qDat = d_Cchg(qRetDat).ToString()
                ' A number that converts to 0 is treated as empty, so zero values are never
                ' checked for duplicates.
                If qDat = "0" Then
                    qDat = ""
                End If
                qWhr = qNot & "=" & qDat
        End Select
        ' An empty value, or a column outside 1 to 60, returns True without querying, and bRetSme
        ' is left as it was.
        If qDat = "" Then
            CheckDuplicateValue = True
            Exit Function
        End If
        ' The current record's id is used to ignore a match on the record being edited.
        qIdz = SheetHelpers.GetCurrentId()
        Try
            qWhr = "SELECT [qIdz] FROM TblAax WHERE " & qWhr & ";"
            Dim cnFrm As New OleDbConnection
            Dim cmFrm As New OleDbCommand
            If Not MdbHelper.bMdb_Open(cnFrm, AppData.q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then Exit Function
            With cmFrm
                .Connection = cnFrm
                .CommandText = qWhr
                .CommandType = CommandType.Text
                If bTxt Then
                    .Parameters.AddWithValue("?", qDat)
                End If
                Dim dr As OleDbDataReader = .ExecuteReader()
                If dr.Read() Then
                    ' Only the first returned row is compared with the current id.
                    If CStr(dr("qIdz")) <> qIdz Then
                        bRetSme = True
                    End If
                End If
                dr.Close()
                .Dispose()
            End With
            With cnFrm
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try
        ' True means the check ran without error; whether a duplicate was found is reported only
        ' through bRetSme.
        CheckDuplicateValue = True
    End Function
End Module
