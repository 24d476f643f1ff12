' Reads, copies, moves and deletes records in the TblAax table of a group's database file, and
' keeps the in-memory arrays and grid in step. TryLoadDateGroup filters one group's rows by a
' chosen schedule column and writes each row as a tab-separated line into LinkStringArray, with a
' flag in LinkIntArray. The copy and move functions read each source row by its qIdz, insert it
' under a newly generated id inside a transaction, and can delete the source; after that they move
' or copy the attached files under the new id. Each function reports failure through nRetErr and
' qRetErr, and each writing function rolls back uncommitted work in Finally; after a move or
' delete it reloads the data and closes MainWindow if that reload fails. Option Strict Off lets
' reader values be assigned straight to String and Integer variables.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module DataLoader

    ''' <summary>
    ''' Appends one group's rows whose selected schedule column falls in the inclusive range nDteStt
    ''' to nDteEnd, indexed by the running count nRetNum. Because nRetNum is ByRef, calls for
    ''' several groups fill one list. Returns False on an unknown schedule index, a failed open or
    ''' any exception.
    ''' </summary>
    Private Function TryLoadDateGroup(ByVal nGrp As Integer, ByVal nDteStt As Integer, ByVal nDteEnd As Integer, ByVal nAryS As Integer, ByRef nRetNum As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

        Dim bRetNav As Boolean
        Dim nFldS As Integer
        Dim nSkdC As Integer
        Dim nDteSkd As Integer
        Dim nDteNow As Integer
        Dim qFldT As String
        Dim qSkdT As String
        Dim qStr As String
        Dim o1Sb As System.Text.StringBuilder

        Dim o1Sqlc As OleDbCommand
        Dim o1Sqlr As OleDbDataReader
        Dim o1Cnct As OleDbConnection
        Dim o1Ex As Exception

        TryLoadDateGroup = False
        nFldS = 0
        nSkdC = 0
        nDteSkd = 0
        qFldT = ""
        qSkdT = ""
        qStr = ""

        'this is a pointer to see whether this item has a schedule date set on it
        nDteNow = n_Dte("now")

        ' LocalSettings.HedScheduleComboIndex picks which of the twelve nDte columns is filtered;
        ' any value outside 1 to 12 leaves at once, returning False with nothing loaded.
        Select Case LocalSettings.HedScheduleComboIndex
            Case 1
                qSkdT = "[nDte01]"
            Case 2
                qSkdT = "[nDte02]"
            Case 3
                qSkdT = "[nDte03]"
            Case 4
                qSkdT = "[nDte04]"
            Case 5
                qSkdT = "[nDte05]"
            Case 6
                qSkdT = "[nDte06]"
            Case 7
                qSkdT = "[nDte07]"
            Case 8
                qSkdT = "[nDte08]"
            Case 9
                qSkdT = "[nDte09]"
            Case 10
                qSkdT = "[nDte10]"
            Case 11
                qSkdT = "[nDte11]"
            Case 12
                qSkdT = "[nDte12]"
            Case Else
                Exit Function
        End Select
        'this is the target row for the start of dates so we know where to look for them
        nSkdC = 38 + LocalSettings.HedScheduleComboIndex
        ' One builder is reused for every row and emptied at the start of each row.
        o1Sb = New System.Text.StringBuilder
        Try
            'this is the query to get the items with scheduling dates set for the cusotmer
            qStr = "SELECT * FROM TblAax WHERE " & qSkdT & " BETWEEN " & nDteStt.ToString & " AND " & nDteEnd.ToString & " ORDER BY " & qZzf_SrtStr() & ";"

            o1Cnct = New OleDbConnection
            o1Sqlc = New OleDbCommand
            ' bMdb_Open is given nRetErr and qRetErr to report its own failure, and a False result
            ' ends this function returning False.
            bRetNav = bMdb_Open(o1Cnct, q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            With o1Sqlc
                .Connection = o1Cnct
                .CommandText = qStr
                .CommandType = CommandType.Text
                o1Sqlr = .ExecuteReader
            End With
            With o1Sqlr
                Do While .Read

                    ' nRetNum is raised before the limit check, so when rows exceed capacity it
                    ' ends one above nAryS: with nAryS 100 and nRetNum entering at 99, the first
                    ' row is stored at 100 and the second makes it 101 and stops the loop.
                    nRetNum = nRetNum + 1
                    'this is where we limit the amount of items we will allow data to be pulled for display.
                    If nRetNum > nAryS Then Exit Do
                    o1Sb.Remove(0, o1Sb.Length)

                    ' The row text starts with the bracketed group number, the name and two tabs,
                    ' so after splitting on tabs slot 1 is the label, slot 2 is empty, and each
                    ' later slot matches the nFldS value that produced it.
                    qFldT = "[" + nGrp.ToString + "] " + SheetHelpers.Groups(nGrp).GroupName + vbTab + vbTab
                    o1Sb.Append(qFldT)

                    ' Slots 3 to 38 take qStr01 to qStr36, 39 to 50 qDte01 to qDte12, 51 to 62
                    ' dNum, 63 to 74 bChk, then tracking fields; slots 75, 76, 81, 82 and 84 have
                    ' no column and get an empty string so later positions never shift.
                    For nFldS = 3 To 86
                        Select Case nFldS
                            Case 3 : qFldT = o1Sqlr.Item("qStr01")
                            Case 4 : qFldT = o1Sqlr.Item("qStr02")
                            Case 5 : qFldT = o1Sqlr.Item("qStr03")
                            Case 6 : qFldT = o1Sqlr.Item("qStr04")
                            Case 7 : qFldT = o1Sqlr.Item("qStr05")
                            Case 8 : qFldT = o1Sqlr.Item("qStr06")
                            Case 9 : qFldT = o1Sqlr.Item("qStr07")
                            Case 10 : qFldT = o1Sqlr.Item("qStr08")
                            Case 11 : qFldT = o1Sqlr.Item("qStr09")
                            Case 12 : qFldT = o1Sqlr.Item("qStr10")
                            Case 13 : qFldT = o1Sqlr.Item("qStr11")
                            Case 14 : qFldT = o1Sqlr.Item("qStr12")

                            Case 15 : qFldT = o1Sqlr.Item("qStr13")
                            Case 16 : qFldT = o1Sqlr.Item("qStr14")
                            Case 17 : qFldT = o1Sqlr.Item("qStr15")
                            Case 18 : qFldT = o1Sqlr.Item("qStr16")
                            Case 19 : qFldT = o1Sqlr.Item("qStr17")
                            Case 20 : qFldT = o1Sqlr.Item("qStr18")
                            Case 21 : qFldT = o1Sqlr.Item("qStr19")
                            Case 22 : qFldT = o1Sqlr.Item("qStr20")
                            Case 23 : qFldT = o1Sqlr.Item("qStr21")
                            Case 24 : qFldT = o1Sqlr.Item("qStr22")
                            Case 25 : qFldT = o1Sqlr.Item("qStr23")
                            Case 26 : qFldT = o1Sqlr.Item("qStr24")

                            Case 27 : qFldT = o1Sqlr.Item("qStr25")
                            Case 28 : qFldT = o1Sqlr.Item("qStr26")
                            Case 29 : qFldT = o1Sqlr.Item("qStr27")
                            Case 30 : qFldT = o1Sqlr.Item("qStr28")
                            Case 31 : qFldT = o1Sqlr.Item("qStr29")
                            Case 32 : qFldT = o1Sqlr.Item("qStr30")
                            Case 33 : qFldT = o1Sqlr.Item("qStr31")
                            Case 34 : qFldT = o1Sqlr.Item("qStr32")
                            Case 35 : qFldT = o1Sqlr.Item("qStr33")
                            Case 36 : qFldT = o1Sqlr.Item("qStr34")
                            Case 37 : qFldT = o1Sqlr.Item("qStr35")
                            Case 38 : qFldT = o1Sqlr.Item("qStr36")

                            Case 39 : qFldT = o1Sqlr.Item("qDte01")
                            Case 40 : qFldT = o1Sqlr.Item("qDte02")
                            Case 41 : qFldT = o1Sqlr.Item("qDte03")
                            Case 42 : qFldT = o1Sqlr.Item("qDte04")
                            Case 43 : qFldT = o1Sqlr.Item("qDte05")
                            Case 44 : qFldT = o1Sqlr.Item("qDte06")
                            Case 45 : qFldT = o1Sqlr.Item("qDte07")
                            Case 46 : qFldT = o1Sqlr.Item("qDte08")
                            Case 47 : qFldT = o1Sqlr.Item("qDte09")
                            Case 48 : qFldT = o1Sqlr.Item("qDte10")
                            Case 49 : qFldT = o1Sqlr.Item("qDte11")
                            Case 50 : qFldT = o1Sqlr.Item("qDte12")

                            Case 51 : qFldT = o1Sqlr.Item("dNum01")
                            Case 52 : qFldT = o1Sqlr.Item("dNum02")
                            Case 53 : qFldT = o1Sqlr.Item("dNum03")
                            Case 54 : qFldT = o1Sqlr.Item("dNum04")
                            Case 55 : qFldT = o1Sqlr.Item("dNum05")
                            Case 56 : qFldT = o1Sqlr.Item("dNum06")
                            Case 57 : qFldT = o1Sqlr.Item("dNum07")
                            Case 58 : qFldT = o1Sqlr.Item("dNum08")
                            Case 59 : qFldT = o1Sqlr.Item("dNum09")
                            Case 60 : qFldT = o1Sqlr.Item("dNum10")
                            Case 61 : qFldT = o1Sqlr.Item("dNum11")
                            Case 62 : qFldT = o1Sqlr.Item("dNum12")

                            Case 63 : qFldT = o1Sqlr.Item("bChk01")
                            Case 64 : qFldT = o1Sqlr.Item("bChk02")
                            Case 65 : qFldT = o1Sqlr.Item("bChk03")
                            Case 66 : qFldT = o1Sqlr.Item("bChk04")
                            Case 67 : qFldT = o1Sqlr.Item("bChk05")
                            Case 68 : qFldT = o1Sqlr.Item("bChk06")
                            Case 69 : qFldT = o1Sqlr.Item("bChk07")
                            Case 70 : qFldT = o1Sqlr.Item("bChk08")
                            Case 71 : qFldT = o1Sqlr.Item("bChk09")
                            Case 72 : qFldT = o1Sqlr.Item("bChk10")
                            Case 73 : qFldT = o1Sqlr.Item("bChk11")
                            Case 74 : qFldT = o1Sqlr.Item("bChk12")

                            Case 77 : qFldT = o1Sqlr.Item("nAahRowS") ' this is a possible spot for storing default color, and link, a or no link, r = red, b = black) 
                            Case 78 : qFldT = o1Sqlr.Item("nAahChkS")
                            ' Slots 79 and 83 are the only ones passed through FormatDate, so they
                            ' hold formatted text rather than the stored value.
                            Case 79 : qFldT = FormatDate(o1Sqlr.Item("nAahDteLast"), False, 11)
                            Case 80 : qFldT = o1Sqlr.Item("dAahNum2")

                            Case 83 : qFldT = FormatDate(o1Sqlr.Item("nUpdDte"), False, 11) 'this area is where we capture the update date for update tracking
                            Case 85 : qFldT = o1Sqlr.Item("nXpdRowS") ' this is how we possibly stroe data capture availability.
                            ' qIdz in slot 86 is the key the other functions here use to find,
                            ' copy and delete a record.
                            Case 86 : qFldT = o1Sqlr.Item("qIdz")

                            Case Else : qFldT = ""

                        End Select
                        ' A tab follows every slot, including the last, so each row string ends
                        ' with a tab.
                        o1Sb.Append(qFldT & vbTab)
                        ' Only the slot equal to nSkdC enters this branch, once per row, after
                        ' that slot's text has been appended.
                        Select Case nFldS
                            Case nSkdC
                                Select Case nFldS
                                    Case 39 : nDteSkd = o1Sqlr.Item("nDte01")
                                    Case 40 : nDteSkd = o1Sqlr.Item("nDte02")
                                    Case 41 : nDteSkd = o1Sqlr.Item("nDte03")
                                    Case 42 : nDteSkd = o1Sqlr.Item("nDte04")
                                    Case 43 : nDteSkd = o1Sqlr.Item("nDte05")
                                    Case 44 : nDteSkd = o1Sqlr.Item("nDte06")
                                    Case 45 : nDteSkd = o1Sqlr.Item("nDte07")
                                    Case 46 : nDteSkd = o1Sqlr.Item("nDte08")
                                    Case 47 : nDteSkd = o1Sqlr.Item("nDte09")
                                    Case 48 : nDteSkd = o1Sqlr.Item("nDte10")
                                    Case 49 : nDteSkd = o1Sqlr.Item("nDte11")
                                    Case 50 : nDteSkd = o1Sqlr.Item("nDte12")
                                End Select
                                ' LinkIntArray gets 1 when the row's schedule value equals nDteNow
                                ' and 2 otherwise, at the same index as the row's text.
                                Select Case nDteSkd
                                    Case nDteNow : LinkIntArray(nRetNum) = 1
                                    Case Else : LinkIntArray(nRetNum) = 2
                                End Select
                        End Select
                    Next nFldS

                    ' this is ref1 which has the row id by index
                    LinkStringArray(nRetNum) = o1Sb.ToString

                Loop
            End With
            ' This cleanup runs only on the success path; the Catch closes the reader and
            ' connection when they exist.
            o1Sqlr.Close()
            o1Sqlc.Dispose()
            With o1Cnct
                .Close()
                .Dispose()
            End With

        Catch o1Ex
            ' Err() is filled from the caught exception, so its number and description go back to
            ' the caller and the function returns False.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If o1Sqlr IsNot Nothing Then o1Sqlr.Close()
            If o1Cnct IsNot Nothing Then o1Cnct.Close()
            Exit Function

        End Try

        TryLoadDateGroup = True

    End Function
    ''' <summary>
    ''' Duplicates nIdzS records inside group nGrpNow's database in one transaction and, when bMve
    ''' is True, deletes each original too. qIdzA and nRowA are 1-based and give each record's id
    ''' and its row in q1AasA. After commit it appends the copies to q1AasA and moves or copies
    ''' their files, then reloads everything for a move or grows the grid for a copy.
    ''' </summary>
    Private Function TryCopyOrMoveRecords(ByVal bMve As Boolean, ByVal nGrpNow As Integer, ByVal nIdzS As Integer, ByVal nRowA() As Integer, ByVal qIdzA() As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

        Dim bRetNav As Boolean
        Dim nFld1 As Integer
        Dim nFldS As Integer
        Dim nRowC As Integer
        Dim nRow1 As Integer
        Dim dIdz1 As Decimal
        Dim o1Trn As OleDbTransaction
        Dim qFldA As String
        Dim qFldZ As String
        Dim qIdzN() As String
        Dim qIdz1 As String

        Dim o1Sqlc As OleDbCommand
        Dim o1Sqlr As OleDbDataReader
        Dim o1Cnct As OleDbConnection
        Dim o1Ex As Exception

        TryCopyOrMoveRecords = False
        nRow1 = 0
        nRowC = 0
        dIdz1 = 0
        qFldA = ""
        qFldZ = ""
        qIdz1 = ""
        ' Sized one past nIdzS so indexes 1 to nIdzS fit.
        ReDim qIdzN(nIdzS + 1)
        o1Trn = Nothing

        Try

            o1Cnct = New OleDbConnection
            o1Sqlc = New OleDbCommand
            bRetNav = bMdb_Open(o1Cnct, q1FilA(nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            ' GenerateUniqueId returns a base id from TblAax's qIdz column; the copies take the
            ' ids after it, not the base itself.
            bRetNav = GenerateUniqueId(o1Cnct, "TblAax", "[qIdz]", qIdz1, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            dIdz1 = ParseDecimal(qIdz1)
            With o1Sqlc
                .Connection = o1Cnct
                .CommandType = CommandType.Text
                ' The transaction is attached to the one command reused for select, insert and
                ' delete; a command on this connection without it would fail while the transaction
                ' is pending.
                o1Trn = o1Cnct.BeginTransaction()
                .Transaction = o1Trn
                For nFldS = 1 To nIdzS
                    ' With a base of 1000 and three records, the new ids are 1001, 1002 and 1003.
                    qIdzN(nFldS) = (dIdz1 + nFldS).ToString
                    .Parameters.Clear()
                    .CommandText = "SELECT * FROM TblAax WHERE [qIdz]=?;"
                    ' If(..., "") sends a Nothing id as an empty string rather than a null
                    ' parameter.
                    .Parameters.AddWithValue("@qIdz", If(qIdzA(nFldS), ""))
                    o1Sqlr = .ExecuteReader()
                    If o1Sqlr.Read Then
                        ' BuildInsertSql fills qFldA and qFldZ with the column list and value list
                        ' for the current row under its new id, so the reader must still be on
                        ' that row.
                        BuildInsertSql(o1Sqlr, qIdzN(nFldS), qFldA, qFldZ)
                    Else
                        o1Sqlr.Close()
                        ' A missing source id throws, which reaches the Catch and makes Finally
                        ' roll back every insert and delete already made in this call.
                        Throw New InvalidOperationException("顧客ファイル（" & qIdzA(nFldS) & "）が見つかりません。")
                    End If
                    ' The reader is closed before the INSERT because the same command can't
                    ' execute again while its reader is open.
                    o1Sqlr.Close()
                    .Parameters.Clear()
                    ' The INSERT carries its values in the text built above, so the parameter list
                    ' is cleared first.
                    .CommandText = "INSERT INTO TblAax(" & qFldA & ") VALUES (" & qFldZ & ");"
                    .ExecuteNonQuery()
                    'now see if we are moving the source file if so delete the source row from the table
                    If bMve = True Then
                        ' The DELETE runs in the same transaction, so a later failure undoes both
                        ' the copies and the deletions made so far.
                        .CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                        .Parameters.AddWithValue("@qIdz", If(qIdzA(nFldS), ""))
                        .ExecuteNonQuery()
                    End If
                Next
                o1Trn.Commit()
                .Dispose()
            End With

            bRetNav = bMdb_Close(o1Cnct, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            With ListWindow.GridSheet
                nRowC = .MaxRows
                ' ReDim Preserve can change only the last bound, so the field bound stays 87 while
                ' rows grow to hold nIdzS more past MaxRows.
                ReDim Preserve q1AasA(87, nRowC + nIdzS + 1)
                For nFldS = 1 To nIdzS
                    nRow1 = nRowC + nFldS
                    For nFld1 = 1 To 85
                        ' Fields 1 to 85 come from the source grid row; field 86 then gets the new
                        ' id.
                        q1AasA(nFld1, nRow1) = q1AasA(nFld1, nRowA(nFldS))
                    Next
                    q1AasA(86, nRow1) = qIdzN(nFldS)
                    ' Files are handled after the commit, so a failure here can no longer undo the
                    ' database records.
                    MoveOrCopyImagePdfFiles(bMve, qIdzA(nFldS), qIdzN(nFldS))
                Next nFldS
                Select Case bMve
                    Case True
                        ' A move reloads all data; if that fails, q1Flw is set to "abt",
                        ' MainWindow is closed and False is returned.
                        bRetNav = LoadDataFile()
                        If bRetNav = False Then
                            q1Flw = "abt"
                            MainWindow.Close()
                            Exit Function
                        End If
                    Case False
                        .MaxRows = .MaxRows + nIdzS 'this is so it will reset the row total during add, since delete tries to get the sheets into the new total, but cant increase the total when in the middle of an array
                        aZzc_NavDsp()
                End Select
            End With

            TryCopyOrMoveRecords = True

        Catch o1Ex
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function

        Finally
            Try
                With o1Trn
                    If TryCopyOrMoveRecords = False Then .Rollback()
                    .Dispose()
                End With

            Catch o1Ex
                'leave old rollbacks alone
            End Try
            If o1Cnct IsNot Nothing Then o1Cnct.Close()
        End Try

    End Function
    ''' <summary>
    ''' Copies or moves records from group nGrpNow's database into group nGrpPrc's, with one
    ''' connection and one transaction per file. New ids come from the target's TblAax. Files are
    ''' handled after both commits, and only a move reloads the data.
    ''' </summary>
    Private Function TryCopyOrMoveRecordsBetweenDbs(ByVal bMve As Boolean, ByVal nGrpNow As Integer, ByVal nGrpPrc As Integer, ByVal nIdzS As Integer, ByVal qIdzA() As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

        Dim bRetNav As Boolean
        Dim nFldS As Integer
        Dim dIdz1 As Decimal
        Dim o1Trn As OleDbTransaction
        Dim qFldA As String
        Dim qFldZ As String
        Dim qIdzN() As String
        Dim qIdz1 As String

        Dim o1Sqlc1 As OleDbCommand
        Dim o1Sqlc2 As OleDbCommand
        Dim o1Trn1 As OleDbTransaction
        Dim o1Sqlr As OleDbDataReader
        Dim o1Cnct1 As OleDbConnection
        Dim o1Cnct2 As OleDbConnection
        Dim o1Ex As Exception

        TryCopyOrMoveRecordsBetweenDbs = False
        dIdz1 = 0
        qFldA = ""
        qFldZ = ""
        qIdz1 = ""
        ReDim qIdzN(nIdzS + 1)
        o1Trn = Nothing
        o1Trn1 = Nothing

        Try

            o1Cnct1 = New OleDbConnection
            o1Cnct2 = New OleDbConnection
            o1Sqlc1 = New OleDbCommand
            o1Sqlc2 = New OleDbCommand
            bRetNav = bMdb_Open(o1Cnct1, q1FilA(nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            bRetNav = bMdb_Open(o1Cnct2, q1FilA(nGrpPrc), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            ' The base id comes from the target connection because the new rows are stored there;
            ' ids run from base+1 as in TryCopyOrMoveRecords.
            bRetNav = GenerateUniqueId(o1Cnct2, "TblAax", "[qIdz]", qIdz1, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            dIdz1 = ParseDecimal(qIdz1)
            ' o1Sqlc1 reads and deletes sources while o1Sqlc2 writes the target, so each command
            ' stays bound to its own connection's transaction.
            o1Sqlc1.Connection = o1Cnct1
            o1Sqlc2.Connection = o1Cnct2
            o1Sqlc1.CommandType = CommandType.Text
            o1Sqlc2.CommandType = CommandType.Text

            ' Each connection has its own transaction. The target is committed first, so a failure
            ' before both commits leaves the source rows in place.
            o1Trn = o1Cnct2.BeginTransaction()
            o1Sqlc2.Transaction = o1Trn
            o1Trn1 = o1Cnct1.BeginTransaction()
            o1Sqlc1.Transaction = o1Trn1

            For nFldS = 1 To nIdzS
                qIdzN(nFldS) = (dIdz1 + nFldS).ToString
                o1Sqlc1.Parameters.Clear()
                o1Sqlc1.CommandText = "SELECT * FROM TblAax WHERE [qIdz]=?;"
                o1Sqlc1.Parameters.AddWithValue("@qIdz", If(qIdzA(nFldS), ""))
                o1Sqlr = o1Sqlc1.ExecuteReader()
                If o1Sqlr.Read Then
                    BuildInsertSql(o1Sqlr, qIdzN(nFldS), qFldA, qFldZ)
                Else
                    o1Sqlr.Close()
                    Throw New InvalidOperationException("顧客ファイル（" & qIdzA(nFldS) & "）が見つかりません。")
                End If
                o1Sqlr.Close()

                ' The target command has no parameters; its values are in the text from
                ' BuildInsertSql.
                o1Sqlc2.CommandText = "INSERT INTO TblAax(" & qFldA & ") VALUES (" & qFldZ & ");"
                o1Sqlc2.ExecuteNonQuery()
                'now see if we are moving the source file if so delete the source row from the table
                If bMve = True Then
                    ' The DELETE reuses the @qIdz parameter still on o1Sqlc1 from the SELECT, so
                    ' it removes the same source row.
                    o1Sqlc1.CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                    o1Sqlc1.ExecuteNonQuery()
                End If
            Next nFldS
            'now commit the changes before closing everythign down
            o1Trn.Commit()
            ' If this source commit fails, the Catch path rolls back o1Trn1, while the rows
            ' already committed to the target remain.
            o1Trn1.Commit()
            o1Sqlc2.Dispose()
            o1Sqlc1.Dispose()
            bRetNav = bMdb_Close(o1Cnct2, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            bRetNav = bMdb_Close(o1Cnct1, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function

            ' Files are moved or copied only after both connections are committed and closed.
            For nFldS = 1 To nIdzS
                'now we can do the movement of the image or pdf
                MoveOrCopyImagePdfFiles(bMve, qIdzA(nFldS), qIdzN(nFldS))
            Next nFldS

            ' Only a move reloads; a copy to another group leaves the current data as it is.
            Select Case bMve
                Case True
                    bRetNav = LoadDataFile()
                    If bRetNav = False Then
                        q1Flw = "abt"
                        MainWindow.Close()
                        Exit Function
                    End If
            End Select

            TryCopyOrMoveRecordsBetweenDbs = True

        Catch o1Ex
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function

        Finally
            ' Each transaction is rolled back and disposed in its own Try, so a throw from the
            ' first can't skip the second.
            Try
                With o1Trn
                    If TryCopyOrMoveRecordsBetweenDbs = False Then .Rollback()
                    .Dispose()
                End With

            Catch o1Ex
                'leave current rollback as is.
            End Try
            Try
                With o1Trn1
                    If TryCopyOrMoveRecordsBetweenDbs = False Then .Rollback()
                    .Dispose()
                End With

            Catch o1Ex
                'leave current rollback as is.
            End Try
            If o1Cnct2 IsNot Nothing Then o1Cnct2.Close()
            If o1Cnct1 IsNot Nothing Then o1Cnct1.Close()
        End Try

    End Function
    ''' <summary>
    ''' Deletes nIdzS records by qIdz from group nGrpNow's database in one transaction, deletes each
    ''' record's files in q1FolImg that match the id followed by "_*.*", then reloads the data.
    ''' </summary>
    Private Function bZzf_FilDel(ByVal nGrpNow As Integer, ByVal nIdzS As Integer, ByVal qIdzA() As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean

        Dim bRetNav As Boolean
        Dim nFldS As Integer
        Dim o1Trn As OleDbTransaction
        Dim nImgD As Integer
        Dim qStr As String

        Dim o1Sqlc As OleDbCommand
        Dim o1Cnct As OleDbConnection
        Dim o1Ex As Exception

        bZzf_FilDel = False
        nFldS = 0
        o1Trn = Nothing

        Try

            o1Cnct = New OleDbConnection
            o1Sqlc = New OleDbCommand
            bRetNav = bMdb_Open(o1Cnct, q1FilA(nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            With o1Sqlc
                .Connection = o1Cnct
                o1Trn = o1Cnct.BeginTransaction()
                .Transaction = o1Trn
                .CommandType = CommandType.Text
                For nFldS = 1 To nIdzS
                    .Parameters.Clear()
                    ' An id with no matching row deletes nothing and raises no error, unlike the
                    ' copy paths.
                    .CommandText = "DELETE FROM TblAax WHERE [qIdz]=?;"
                    .Parameters.AddWithValue("@qIdz", If(qIdzA(nFldS), ""))
                    .ExecuteNonQuery()
                Next nFldS
                o1Trn.Commit()
                .Dispose()  'this disposes of the sql code enticely
            End With
            bRetNav = bMdb_Close(o1Cnct, nRetErr, qRetErr)
            If bRetNav = False Then Exit Function
            ' File removal runs only after the commit and close; its result goes to DummyFlag and
            ' does not change the return value.
            For nFldS = 1 To nIdzS
                nImgD = 0
                qStr = ""
                DummyFlag = b_FilDelWil(q1FolImg, qIdzA(nFldS) & "_*.*", nImgD, qStr)
            Next nFldS
            ' If the reload fails, q1Flw is set to "abt" and MainWindow is closed before returning
            ' False.
            bRetNav = LoadDataFile()
            If bRetNav = False Then
                q1Flw = "abt"
                MainWindow.Close()
                Exit Function
            End If

            bZzf_FilDel = True

        Catch o1Ex
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function

        Finally
            ' Rolling back after the commit, or with no transaction begun, throws, and the empty
            ' Catch swallows it.
            Try
                With o1Trn
                    If bZzf_FilDel = False Then .Rollback()
                    .Dispose()
                End With

            Catch o1Ex
                'leave current rollback alone.
            End Try
            If o1Cnct IsNot Nothing Then o1Cnct.Close()
        End Try

    End Function

End Module
