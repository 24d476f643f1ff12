' Reads and writes tables in Access database files through OLE DB. It saves a password group and
' edited grid rows to TblAax, keeps TblUni rows that record which client PC is using a settings
' screen or a record, and moves TblAax rows between a grid sheet and tab-separated clipboard text.
' Each method opens its own connection with bMdb_Open on a file chosen by q1FilA: index 0 for
' TblUni and o1App.nGrpNow or a given group for the rest. Writing methods run their commands in
' one transaction. On failure they copy the Err number and description into nRetErr/qRetErr and
' jump to EndProc, which rolls back while the result flag is still False. CheckExclusiveLock
' reads, SetExclusiveLock replaces and bZzf_UniDel deletes the same kinds of TblUni rows.
Imports System.Data.OleDb
Imports GrapeCity.Win.ElTabelleSheet

Partial Module DataLoader

    Private Function SavePasswordGroup( _
        ByVal nGrp As Integer, ByVal qPwd As String, _
        ByRef nRetErr As Integer, ByRef qRetErr As String _
    ) As Boolean

        ' The result stays False until every step has passed, so any jump to EndProc ends in a
        ' rollback.
        SavePasswordGroup = False '強制改行
        ' Trn starts as Nothing so EndProc can run even when the open fails; Rollback or Dispose
        ' on Nothing then throws inside EndProc's own Try and is ignored.
        Dim Trn As OleDbTransaction = Nothing
        Dim qSql As String = ""
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                Trn = Acs.BeginTransaction
                .Transaction = Trn
                .CommandType = CommandType.Text
                ''------------------------------
                qSql = qZzf_SetSqlPwg(qPwd)
                ' Delete and insert share one transaction, so a failed insert brings the old
                ' nKnd=0 rows back on rollback.
                .CommandText = "DELETE FROM TblPwg WHERE [nKnd]=0;"
                .ExecuteNonQuery()
                ' The text from qZzf_SetSqlPwg follows the table name directly, so it must carry
                ' the column list and values clause itself.
                .CommandText = "INSERT INTO TblPwg" & qSql & ";"
                .ExecuteNonQuery()
                ''------------------------------
                '■コミット■
                Trn.Commit()
                .Dispose()
            End With
            ' A close failure also leaves the result False; the work is already committed by then,
            ' so the rollback attempt at EndProc throws and is swallowed.
            If Not bMdb_Close(Acs, nRetErr, qRetErr) Then GoTo EndProc
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        ' Reached only after open, both commands, commit and close have all succeeded.
        SavePasswordGroup = True '強制改行
EndProc:
        Try
            With Trn
                If Not SavePasswordGroup Then .Rollback() '■ロールバック■
                .Dispose()
            End With
        Catch ex As Exception
        End Try
        If Acs IsNot Nothing Then Acs.Dispose()
    End Function

    ''' <summary>
    ''' For each row of ListWindow.GridSheet it checks whether the row number is among the first
    ''' nMaxC entries of LinkIntArray. For each matching row it updates the TblAax row keyed by
    ''' qIdz, using a SET clause from qZzf_SetSqlChgScc, and all updates share one transaction.
    ''' </summary>
    Private Function SaveSheetChanges( _
        ByRef nRetErr As Integer, ByRef qRetErr As String _
    ) As Boolean

        SaveSheetChanges = False '強制改行
        Dim Pwg1q As Boolean = False
        Dim nRowC As Integer = 0
        Dim nRowK As Integer = 0
        ' Row count of ChangeRange; for example nRowStt 3 and nRowEnd 7 give 5, so LinkIntArray(1)
        ' to LinkIntArray(5) are compared. If nRowEnd is below nRowStt the count is zero or less,
        ' and no row is updated.
        Dim nMaxC As Integer = ChangeRange.nRowEnd - ChangeRange.nRowStt + 1
        Dim Trn As OleDbTransaction = Nothing
        Dim qSql As String = ""
        Dim qIdz As String = ""
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                Trn = Acs.BeginTransaction
                .Transaction = Trn
                .CommandType = CommandType.Text
                ''------------------------------
                For nRowC = 1 To ListWindow.GridSheet.MaxRows
                    Pwg1q = False
                    ' Linear scan, so the work grows as grid rows times nMaxC.
                    For nRowK = 1 To nMaxC
                        If nRowC = LinkIntArray(nRowK) Then 'サブシートの行と一致
                            Pwg1q = True : Exit For
                        End If
                    Next
                    If Pwg1q Then
                        ' The WHERE key takes qIdz as it stands after qZzf_SetSqlChgScc returns;
                        ' this method sets it nowhere else.
                        qSql = qZzf_SetSqlChgScc(nRowC, qIdz)
                        .CommandText = "UPDATE TblAax SET " & qSql & " WHERE [qIdz]=?;"
                        ' Clearing each pass keeps exactly one bound value. OLE DB binds ? markers
                        ' by position, so the SET text must not contain any ? of its own.
                        .Parameters.Clear()
                        .Parameters.AddWithValue("@qIdz", If(qIdz, ""))
                        .ExecuteNonQuery()
                    End If
                Next
                ''------------------------------
                '■コミット■
                Trn.Commit()
                .Dispose()
            End With
            If Not bMdb_Close(Acs, nRetErr, qRetErr) Then GoTo EndProc
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        SaveSheetChanges = True '強制改行
EndProc:
        Try
            With Trn
                If Not SaveSheetChanges Then .Rollback() '■ロールバック■
                .Dispose()
            End With
        Catch ex As Exception
        End Try
        If Acs IsNot Nothing Then Acs.Dispose()
    End Function

#Region "排他"
    '■UNI クリア■
    Private Function ClearExclusiveWarnings() As Boolean

        ' Both error values are filled by bZzf_UniDel on each failed attempt and shown by the
        ' retry dialog.
        Dim nRetErr As Integer = 0
        Dim qRetErr As String = ""

        q0Msg = "予期せぬエラー等で残存した排他警告情報を、すべてクリアします。" & vbNewLine & vbNewLine & _
            "（ＬＡＮ共有している場合、他のクライアントＰＣが『顧客番 5.0』を稼働していないことを確認してください）" & vbNewLine & vbNewLine & _
            "実行してよろしいですか？"
        q0Ttl = "■ 排他警告全クリア ■"
        ' Any answer but Yes (1) cancels; this method returns True on every path, so callers cannot
        ' tell cancel, refusal to retry and success apart.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Return True '<<<OUT

        ' Each failure asks whether to retry; the loop repeats until the delete succeeds or the
        ' user declines. True asks bZzf_UniDel to delete by the fixed qIdz value instead of by
        ' kind and PC.
        Do Until bZzf_UniDel(True, "", "", nRetErr, qRetErr)
            If RetryDialog.b_ErrRetry(nRetErr, "ファイルエラー", qRetErr) Then
            Else
                Return True '<<<OUT
            End If
        Loop

        q0Msg = "排他警告情報を、すべてクリアしました。"
        q0Ttl = "■ 排他警告全クリア ■"
        ' The answer to this notice is not needed and goes into DummyCount.
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 30, True)

        Return True
    End Function

    '■UNI 削除■
    Private Function bZzf_UniDel( _
        ByVal bAllCls As Boolean, ByVal qKnd As String, ByVal qPcNme As String, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' The rows to delete are chosen first, then a single DELETE runs in a transaction on the
        ' TblUni database.
        bZzf_UniDel = False '強制改行
        Dim Trn As OleDbTransaction = Nothing
        Dim qSql As String = ""
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Try
            '条件準備 ---->
            Select Case True
                Case bAllCls
                    ' SetExclusiveLock writes this same literal into the qIdz of every row it
                    ' inserts, so this clause matches all lock rows that method created.
                    qSql = " WHERE [qIdz]='1000000000000000';"   '全クリア
                Case qKnd = "ini"
                    qSql = " WHERE [qKnd]='ini' AND [qPcNme]=?;"
                Case qKnd = "hed"
                    qSql = " WHERE [qKnd]='hed' AND [qPcNme]=?;"
                Case qKnd = "hdm"
                    qSql = " WHERE [qKnd]='hdm' AND [qPcNme]=?;"
                Case qKnd = "prs"
                    qSql = " WHERE [qKnd]='prs' AND [qPcNme]=?;"
                Case Else
                    qSql = " WHERE [qKnd]='aax' AND [qPcNme]=?;"
            End Select
            '条件準備 ----<
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                Trn = Acs.BeginTransaction
                .Transaction = Trn
                .CommandType = CommandType.Text
                '-------------------------------------
                .CommandText = "DELETE FROM TblUni" & qSql
                ' Only the per-PC clauses contain a ? marker, so the parameter is bound only for
                ' them.
                If Not bAllCls Then .Parameters.AddWithValue("@qPcNme", If(qPcNme, ""))
                .ExecuteNonQuery()
                '-------------------------------------
                '■コミット■
                Trn.Commit()
                .Dispose()
            End With
            If Not bMdb_Close(Acs, nRetErr, qRetErr) Then GoTo EndProc
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        bZzf_UniDel = True '強制改行
EndProc:
        Try
            With Trn
                If Not bZzf_UniDel Then .Rollback() '■ロールバック■
                .Dispose()
            End With
        Catch ex As Exception
        End Try
    End Function

    '■ＵＮＩ読み込み■
    Private Function CheckExclusiveLock( _
        ByVal qKnd As String, ByVal qIdz As String, ByRef nRetUse As Integer, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' True means the query ran, not that the resource is free; the caller reads nRetUse for
        ' that.
        CheckExclusiveLock = False '強制改行
        Dim bAbnd As Boolean = False
        Dim nDte As Integer = 0
        Dim nTme As Integer = 0
        Dim qNme As String = ""
        Dim qPcNme As String = ""
        Dim qMsg As String = ""

        '▼条件準備
        Select Case qKnd
            Case "ini"
                qNme = "「初期値設定」" : qMsg = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='ini' ORDER BY [nDte]DESC,[nTme]DESC;"
            Case "hed"
                qNme = "「項目設定」" : qMsg = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='hed' ORDER BY [nDte]DESC,[nTme]DESC;"
            Case "hdm"
                qNme = "「項目移動」" : qMsg = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='hdm' ORDER BY [nDte]DESC,[nTme]DESC;"
            Case "prs"
                qNme = "「印刷値設定」" : qMsg = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='prs' ORDER BY [nDte]DESC,[nTme]DESC;"
            Case Else
                qNme = "選択した顧客" : qMsg = "SELECT [qPcNme],[nDte],[nTme] FROM TblUni WHERE [qKnd]='aax' AND [qDat]=? ORDER BY [nDte]DESC,[nTme]DESC;"
        End Select

        '▼開始
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Dim Dr As OleDbDataReader
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                .CommandText = qMsg
                ' Only the 'aax' query has a ? marker, so qIdz is bound only in that case.
                If InStr(qMsg, "?") > 0 Then .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                .CommandType = CommandType.Text
                Dr = .ExecuteReader()
                With Dr
                    ' Only the first row is read, which under the ORDER BY is the newest by date,
                    ' then time.
                    If .Read Then
                        bAbnd = True
                        qPcNme = Dr.Item("qPcNme").ToString.TrimEnd
                        ' CInt on a null field throws, and the Catch turns that into an error
                        ' return.
                        nDte = CInt(Dr.Item("nDte"))
                        nTme = CInt(Dr.Item("nTme"))
                    End If
                    .Close()
                End With
                .Dispose()
            End With
            With Acs
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        ' nRetUse codes are 0 when no lock row exists, 1 when the user forces continuing, and 2
        ' when the user stops. Dialog answer 1 maps to 2 and answer 2 maps to 1, while any other
        ' answer leaves nRetUse as the caller passed it.
        If bAbnd Then
            q0Msg = qNme & "は、他のクライアントＰＣで使用されています。" & vbNewLine & vbNewLine & _
                "◇使用中ＰＣ名： " & qPcNme & vbNewLine & _
                "◇使用開始日時： " & FormatDate(nDte, False, 11) & "  " & FormatTime(nTme) & vbNewLine & vbNewLine & _
                "強制続行しますか？" & vbNewLine & vbNewLine & "（強制続行する場合は、変更せずに確認表示にとどめてください）"
            q0Ttl = "■ 排他警告 ■"
            Select Case n_MsgBox(2, q0Msg, q0Ttl, 30, True)
                Case 1
                    nRetUse = 2 '続行しない
                Case 2
                    nRetUse = 1 '続行する
            End Select
        Else
            nRetUse = 0 '使用できる
        End If
        CheckExclusiveLock = True '強制改行
EndProc:
        If Dr IsNot Nothing Then Dr.Close()
        If Acs IsNot Nothing Then Acs.Dispose()
    End Function

    '■UNI 書き込み■
    Private Function SetExclusiveLock( _
        ByVal qKnd As String, ByVal qIdz As String, ByVal qPcNme As String, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' Each lock kind keeps one row: earlier rows of that kind (or of that record for 'aax')
        ' are deleted, then a fresh row is inserted in the same transaction.
        SetExclusiveLock = False '強制改行
        Dim Trn As OleDbTransaction = Nothing
        Dim qSql As String = ""
        Dim value As String = ""
        Dim field As String = ""
        '▼条件準備
        Select Case qKnd
            Case "ini"
                qSql = " WHERE [qKnd]='ini';"
            Case "hed"
                qSql = " WHERE [qKnd]='hed';"
            Case "hdm"
                qSql = " WHERE [qKnd]='hdm';"
            Case "prs"
                qSql = " WHERE [qKnd]='prs';"
            Case Else
                qSql = " WHERE [qKnd]='aax' AND [qDat]=?;"
        End Select
        '▼開始
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                Trn = Acs.BeginTransaction
                .Transaction = Trn
                .CommandType = CommandType.Text
                '-------------------------------------
                .CommandText = "DELETE FROM TblUni" & qSql
                ' Only the 'aax' clause has a ? marker, so qDat is bound only for it.
                If InStr(qSql, "?") > 0 Then .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                .ExecuteNonQuery()
                ' The delete's parameter must go, or it would take the first ? position of the
                ' insert and shift every value after it.
                .Parameters.Clear()
                '-------------------------------------
                field = "[qIdz]" : value = "'1000000000000000'"
                field = field & ",[qKnd]" : value = value & ",?"
                field = field & ",[qDat]" : value = value & ",?"
                field = field & ",[qPcNme]" : value = value & ",?"
                ' Date and time come from n_Dte and ParseTime as numbers written straight into the
                ' SQL; CheckExclusiveLock sorts on these two columns to find the newest holder.
                field = field & ",[nDte]" : value = value & "," & n_Dte("now").ToString
                field = field & ",[nTme]" : value = value & "," & ParseTime("now").ToString
                field = field & ",[qExt]" : value = value & ",''"
                field = field & ",[qExtX]" : value = value & ",''"
                .CommandText = "INSERT INTO TblUni (" & field & ") VALUES (" & value & ");"
                ' Added in the order of the three ? markers, qKnd, qDat, qPcNme, since OLE DB
                ' ignores the names. For non-'aax' kinds qDat still stores qIdz.
                .Parameters.AddWithValue("@qKnd", If(qKnd, ""))
                .Parameters.AddWithValue("@qDat", If(qIdz, ""))
                .Parameters.AddWithValue("@qPcNme", If(qPcNme, ""))
                .ExecuteNonQuery()
                '-------------------------------------
                '■コミット■
                Trn.Commit()
                .Dispose()
            End With
            If Not bMdb_Close(Acs, nRetErr, qRetErr) Then GoTo EndProc
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        SetExclusiveLock = True '強制改行
EndProc:
        Try
            With Trn
                If Not SetExclusiveLock Then .Rollback() '■ロールバック■
                .Dispose()
            End With
        Catch ex As Exception
        End Try
        If Acs IsNot Nothing Then Acs.Dispose()
    End Function

#End Region

#Region "越境防止"

    ''' <summary>
    ''' Reads the qAabX field of the TblAax row with key qIdz in the current group. When no row
    ''' matches, qRetClp keeps its incoming value and the result is still True.
    ''' </summary>
    Public Function LoadClipboardText(ByVal qIdz As String, ByRef qRetClp As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        LoadClipboardText = False '強制改行

        Dim qSql As String = ""
        qSql = "SELECT [qAabX] FROM TblAax WHERE [qIdz]=?;"
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Dim Dr As OleDbDataReader
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                .CommandText = qSql
                .Parameters.AddWithValue("@qIdz", If(qIdz, ""))
                .CommandType = CommandType.Text
                Dr = .ExecuteReader()
                With Dr
                    If .Read Then
                        ' CStr on a null field throws, which the Catch reports as an error.
                        qRetClp = CStr(Dr.Item("qAabX"))
                    End If
                    .Close()
                End With
                .Dispose()
            End With
            With Acs
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        LoadClipboardText = True '強制改行
EndProc:
    End Function

    ''' <summary>
    ''' Builds one tab-separated line per TblAax row, ordered by key, and pastes the text into the
    ''' sheet from cell 1,1 with aXta_SetClpFlx.
    ''' </summary>
    Public Function LoadListToSheet(ByRef oXta As Sheet, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        LoadListToSheet = False '強制改行
        Dim psb As New System.Text.StringBuilder
        Dim qWrk As String = ""
        Dim qSql As String = "SELECT * FROM TblAax ORDER BY [qIdz];"
        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Dim Dr As OleDbDataReader
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                .CommandText = qSql
                .CommandType = CommandType.Text
                Dr = .ExecuteReader()
                With psb
                    While Dr.Read
                        ' Two leading tabs leave columns 1 and 2 empty, so qStr01 lands in column
                        ' 3.
                        .Append(vbTab & vbTab)
                        .Append(CStr(Dr.Item("qStr01")) & vbTab)
                        .Append(CStr(Dr.Item("qStr02")) & vbTab)
                        .Append(CStr(Dr.Item("qStr03")) & vbTab)

                        .Append(CStr(Dr.Item("dNum01")) & vbTab)
                        .Append(CStr(Dr.Item("dNum02")) & vbTab)
                        .Append(CStr(Dr.Item("dNum03")) & vbTab)
                        .Append(CStr(Dr.Item("dNum04")) & vbTab)

                        ' Columns 10 to 14 hold qStr04, qStr05, qStr07, qStr08 and qStr09; qStr06
                        ' is placed later, in column 20.
                        .Append(CStr(Dr.Item("qStr04")) & vbTab)
                        .Append(CStr(Dr.Item("qStr05")) & vbTab)
                        .Append(CStr(Dr.Item("qStr07")) & vbTab)
                        .Append(CStr(Dr.Item("qStr08")) & vbTab)
                        .Append(CStr(Dr.Item("qStr09")) & vbTab)

                        .Append(CStr(Dr.Item("qDte01")) & vbTab)
                        .Append(CStr(Dr.Item("qDte02")) & vbTab)
                        .Append(CStr(Dr.Item("qStr10")) & vbTab)
                        .Append(CStr(Dr.Item("qStr11")) & vbTab)
                        .Append(CStr(Dr.Item("qStr12")) & vbTab)
                        .Append(CStr(Dr.Item("qStr06")) & vbTab)

                        ' With the columns counted from qStr01 in column 3, the key lands in
                        ' column 21.
                        .Append(CStr(Dr.Item("qIdz")) & vbTab)
                        ' Four more tabs leave columns 22 to 25 empty, so qAabX ends each line in
                        ' column 26.
                        .Append(vbTab & vbTab & vbTab & vbTab)

                        qWrk = CStr(Dr.Item("qAabX"))
                        .Append(qWrk & vbCrLf)
                    End While
                    Dr.Close()
                End With
                .Dispose()
            End With
            With Acs
                .Close()
                .Dispose()
            End With
            With oXta
                ' The paste range is the whole sheet, from 1,1 to MaxColumns by MaxRows.
                aXta_SetClpFlx(oXta, 1, 1, .MaxColumns, .MaxRows, psb.ToString, 1, False)
            End With
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        LoadListToSheet = True '強制改行
EndProc:
        If Dr IsNot Nothing Then Dr.Close()
        If Acs IsNot Nothing Then Acs.Dispose()
    End Function

    ''' <summary>
    ''' Takes the row count from the sheet, reads the stored values for each row's key, then passes
    ''' them to SaveRowsToDatabase.
    ''' </summary>
    Public Function SaveSheetToList(ByRef oXta As Sheet, ByVal nColIdz As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveSheetToList = False '強制改行

        Dim nRowS As Integer = 0

        With oXta
            ' Moves to the bottom-right cell before MaxRows is read as the count of rows to
            ' process.
            .KeyAction(KeyAction.BottomRightCell)
            nRowS = .MaxRows
        End With

        ' Arrays sized nRowS + 2 so rows can use indexes 1 to nRowS directly; index 0 stays
        ' unused.
        Dim qRetClpStrA(nRowS + 1) As String : Dim qRetClpNumA(nRowS + 1) As String
        ' If the read fails, nothing is saved, the result stays False and the read's error values
        ' are returned.
        If Not ReadClipboardValues(oXta, nColIdz, nRowS, qRetClpStrA, qRetClpNumA, nRetErr, qRetErr) Then
        Else
            If Not SaveRowsToDatabase(oXta, nColIdz, nRowS, qRetClpStrA, qRetClpNumA, nRetErr, qRetErr) Then GoTo EndProc
            SaveSheetToList = True '強制改行
        End If
EndProc:

    End Function

    ''' <summary>
    ''' Collects the key text of every row from column nColIdz, then runs one SELECT per row on a
    ''' single connection and fills the two arrays by row number.
    ''' </summary>
    Public Function ReadClipboardValues(ByRef oXta As Sheet, ByVal nColIdz As Integer, ByVal nRowS As Integer, _
                                    ByRef qRetClpStrA() As String, ByRef qRetClpNumA() As String, _
                                    ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

        ReadClipboardValues = False '強制改行
        Dim nRow As Integer
        Dim qIdz(0) As String

        Dim qSql As String = ""

        With oXta
            ReDim qIdz(nRowS + 1)
            For nRow = 1 To nRowS
                ' Position is zero-based while nColIdz and nRow are one-based. With the layout
                ' LoadListToSheet writes, nColIdz 21 reads position column 20. Setting
                ' CellPosition also moves the sheet's current cell.
                .CellPosition = New Position(nColIdz - 1, nRow - 1)
                qIdz(nRow) = .CellText
            Next
        End With

        Dim Com As OleDbCommand
        Dim Acs As OleDbConnection
        Dim Dr As OleDbDataReader
        Try
            Acs = New OleDbConnection
            Com = New OleDbCommand
            If Not bMdb_Open(Acs, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then GoTo EndProc
            With Com
                .Connection = Acs
                .CommandType = CommandType.Text
                '-----------------------------------
                For nRow = 1 To nRowS
                    qSql = "SELECT [qClpStr],[qClpNum] FROM TblAax WHERE [qIdz]=?;"
                    .CommandText = qSql
                    .Parameters.Clear()
                    .Parameters.AddWithValue("@qIdz", If(qIdz(nRow), ""))
                    ' Each reader is closed before the next ExecuteReader on the same connection.
                    Dr = .ExecuteReader()
                    With Dr
                        ' Rows whose key has no match leave their array entries as Nothing.
                        If .Read Then
                            qRetClpStrA(nRow) = CStr(Dr.Item("qClpStr"))
                            qRetClpNumA(nRow) = CStr(Dr.Item("qClpNum"))
                        End If
                        .Close()
                    End With
                Next
                '-----------------------------------
                .Dispose()
            End With
            With Acs
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            Dim Err As ErrObject = Information.Err()
            nRetErr = Err.Number
            qRetErr = Err.Description
            Err = Nothing
            GoTo EndProc
        End Try
        ReadClipboardValues = True

EndProc:
        ' On the success path the reader and connection were already closed above; this repeats
        ' the release for paths that jumped here early.
        If Dr IsNot Nothing Then Dr.Close()
        If Acs IsNot Nothing Then Acs.Dispose()

    End Function

#End Region

End Module
