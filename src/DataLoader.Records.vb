' Loads the TblAax rows of the database file picked by a group index into a two-dimensional string
' grid, and writes reordered grid columns back as one UPDATE per record inside a single
' transaction. It also rearranges the 36 master text files of a class according to
' AppUtilities.LinkIntArray, and gathers record IDs into the shared AppUtilities.LinkStringArray.
' Each database routine opens its connection through MdbHelper.bMdb_Open with
' AppData.q1FilA(nGrp). On failure a routine returns False, with the error number and description
' in its ByRef outputs. Row counts are capped at SheetHelpers.o1Max.nAasRowS, and record rows are
' numbered from 1.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Partial Module DataLoader
    '######################################################################################################################
    Public Function LoadAaxRecords(ByVal nGrp As Integer, ByRef nRetRecS As Integer, ByRef qRetLodA(,) As String, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '   処理内容：マスタ台帳一般共通をLOadする。
        '	  引　数：nGrp 処理課
        '       　：
        '###########################################################################
        '   戻り値：True-OK False-NG
        '###########################################################################
        Dim sRetSql As String
        ' Both the number of rows stored so far and the row index of the current record, because
        ' it is incremented before the fields are written.
        Dim nRecS As Integer
        Dim nCnt As Integer
        '------------------------------------------------------------------------------------------(0)
        LoadAaxRecords = False
        nRecS = 0
        '------------------------------------------------------------------------------------------(1)面Load

        sRetSql = "SELECT * " &
            "FROM TblAax " &
            "ORDER BY " & qZzf_SrtStr() & ";"

        Dim cdb As New OleDbConnection
        Dim cmd As New OleDbCommand

        Try
            ' nRetErr and qRetErr are passed ByRef to the helper, so a failed open returns False
            ' with whatever error it reported.
            If MdbHelper.bMdb_Open(cdb, AppData.q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then
                Exit Function
            End If

            With cmd
                .Connection = cdb
                .CommandText = sRetSql
                .CommandType = CommandType.Text
            End With
            Dim dr As OleDbDataReader = cmd.ExecuteReader

            With dr
                Do While .Read

                    nRecS = nRecS + 1
                    ' Records past the grid's row limit are neither loaded nor counted.
                    If nRecS > SheetHelpers.o1Max.nAasRowS Then
                        nRecS = nRecS - 1
                        Exit Do
                    End If

                    ' Grid layout per row: column 0 is the ID, 1-36 the qStr fields, 37-48 the
                    ' qDte fields, 49-60 the dNum fields and 61-72 the bChk fields. The caller
                    ' must size qRetLodA to at least 0..72 by 0..nAasRowS. A DBNull field cannot
                    ' convert to String, so it raises an exception and the load returns False.
                    qRetLodA(0, nRecS) = .Item("qIdz")
                    qRetLodA(1, nRecS) = .Item("qStr01")
                    qRetLodA(2, nRecS) = .Item("qStr02")
                    qRetLodA(3, nRecS) = .Item("qStr03")
                    qRetLodA(4, nRecS) = .Item("qStr04")
                    qRetLodA(5, nRecS) = .Item("qStr05")
                    qRetLodA(6, nRecS) = .Item("qStr06")
                    qRetLodA(7, nRecS) = .Item("qStr07")
                    qRetLodA(8, nRecS) = .Item("qStr08")
                    qRetLodA(9, nRecS) = .Item("qStr09")
                    qRetLodA(10, nRecS) = .Item("qStr10")
                    qRetLodA(11, nRecS) = .Item("qStr11")
                    qRetLodA(12, nRecS) = .Item("qStr12")
                    qRetLodA(13, nRecS) = .Item("qStr13")
                    qRetLodA(14, nRecS) = .Item("qStr14")
                    qRetLodA(15, nRecS) = .Item("qStr15")
                    qRetLodA(16, nRecS) = .Item("qStr16")
                    qRetLodA(17, nRecS) = .Item("qStr17")
                    qRetLodA(18, nRecS) = .Item("qStr18")
                    qRetLodA(19, nRecS) = .Item("qStr19")
                    qRetLodA(20, nRecS) = .Item("qStr20")
                    qRetLodA(21, nRecS) = .Item("qStr21")
                    qRetLodA(22, nRecS) = .Item("qStr22")
                    qRetLodA(23, nRecS) = .Item("qStr23")
                    qRetLodA(24, nRecS) = .Item("qStr24")
                    qRetLodA(25, nRecS) = .Item("qStr25")
                    qRetLodA(26, nRecS) = .Item("qStr26")
                    qRetLodA(27, nRecS) = .Item("qStr27")
                    qRetLodA(28, nRecS) = .Item("qStr28")
                    qRetLodA(29, nRecS) = .Item("qStr29")
                    qRetLodA(30, nRecS) = .Item("qStr30")
                    qRetLodA(31, nRecS) = .Item("qStr31")
                    qRetLodA(32, nRecS) = .Item("qStr32")
                    qRetLodA(33, nRecS) = .Item("qStr33")
                    qRetLodA(34, nRecS) = .Item("qStr34")
                    qRetLodA(35, nRecS) = .Item("qStr35")
                    qRetLodA(36, nRecS) = .Item("qStr36")

                    qRetLodA(37, nRecS) = .Item("qDte01")
                    qRetLodA(38, nRecS) = .Item("qDte02")
                    qRetLodA(39, nRecS) = .Item("qDte03")
                    qRetLodA(40, nRecS) = .Item("qDte04")
                    qRetLodA(41, nRecS) = .Item("qDte05")
                    qRetLodA(42, nRecS) = .Item("qDte06")
                    qRetLodA(43, nRecS) = .Item("qDte07")
                    qRetLodA(44, nRecS) = .Item("qDte08")
                    qRetLodA(45, nRecS) = .Item("qDte09")
                    qRetLodA(46, nRecS) = .Item("qDte10")
                    qRetLodA(47, nRecS) = .Item("qDte11")
                    qRetLodA(48, nRecS) = .Item("qDte12")

                    ' Column is 36 + nCnt, so nCnt = 1 checks column 37 (qDte01) and nCnt = 12
                    ' checks column 48 (qDte12). A date equal to the mask text "____/__/__" is
                    ' turned into an empty string.
                    For nCnt = 1 To 12 Step 1
                        If qRetLodA(36 + nCnt, nRecS) = "____/__/__" Then
                            qRetLodA(36 + nCnt, nRecS) = ""
                        End If
                    Next

                    ' Numbers and check flags are stored as their VB text forms, so a Boolean
                    ' field becomes "True" or "False".
                    qRetLodA(49, nRecS) = .Item("dNum01")
                    qRetLodA(50, nRecS) = .Item("dNum02")
                    qRetLodA(51, nRecS) = .Item("dNum03")
                    qRetLodA(52, nRecS) = .Item("dNum04")
                    qRetLodA(53, nRecS) = .Item("dNum05")
                    qRetLodA(54, nRecS) = .Item("dNum06")
                    qRetLodA(55, nRecS) = .Item("dNum07")
                    qRetLodA(56, nRecS) = .Item("dNum08")
                    qRetLodA(57, nRecS) = .Item("dNum09")
                    qRetLodA(58, nRecS) = .Item("dNum10")
                    qRetLodA(59, nRecS) = .Item("dNum11")
                    qRetLodA(60, nRecS) = .Item("dNum12")

                    qRetLodA(61, nRecS) = .Item("bChk01")
                    qRetLodA(62, nRecS) = .Item("bChk02")
                    qRetLodA(63, nRecS) = .Item("bChk03")
                    qRetLodA(64, nRecS) = .Item("bChk04")
                    qRetLodA(65, nRecS) = .Item("bChk05")
                    qRetLodA(66, nRecS) = .Item("bChk06")
                    qRetLodA(67, nRecS) = .Item("bChk07")
                    qRetLodA(68, nRecS) = .Item("bChk08")
                    qRetLodA(69, nRecS) = .Item("bChk09")
                    qRetLodA(70, nRecS) = .Item("bChk10")
                    qRetLodA(71, nRecS) = .Item("bChk11")
                    qRetLodA(72, nRecS) = .Item("bChk12")
                Loop

            End With

            ' Reader, command and connection are closed only on this success path.
            dr.Close()
            dr = Nothing
            cmd.Dispose()
            cmd = Nothing

            With cdb
                .Close()
                .Dispose()
            End With
            cdb = Nothing

            ' Set only on success. When the cap was hit it equals nAasRowS, even though the table
            ' holds more rows.
            nRetRecS = nRecS

        Catch ex As Exception
            ' Inside a Catch, the VB Err object carries the caught exception's number and
            ' description.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

            Exit Function
        End Try

        LoadAaxRecords = True
    End Function
    '###############################################################################################################
    Private Function SaveAaxRecords(ByVal nGrp As Integer,
            ByVal nRecS As Integer, ByVal nMveA() As Integer, ByVal qLodA(,) As String,
            ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '   処理内容：
        '   引　数：
        '###########################################################################
        '   戻り値：True-OK False-NG
        '###########################################################################

        '------------------------------------------------------------------------------------------(0)
        Dim sLodAry() As String
        ' The ID is read straight from grid column 0, so the nMveA mapping never moves it.
        Dim qIdz As String
        Dim nRst As Integer : Dim nCnt As Integer
        Dim qSqlCmd As String
        Dim qSqlFld() As String
        Dim nMveNum As Integer
        '------------------------------------------------------------------------------------------(1)
        SaveAaxRecords = False
        ' Matches the 72 data columns (1-72) of the layout LoadAaxRecords fills.
        nMveNum = 72 'フィールド数
        '---------------------------------------------------------------------------------------(9)トランザクション
        Dim c_db As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim sqlTran As OleDbTransaction = Nothing
        Try
            If MdbHelper.bMdb_Open(c_db, AppData.q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then
                GoTo EXT
            End If

            'トランザクションを開始
            With cmd
                .Connection = c_db
                sqlTran = c_db.BeginTransaction()
                .Transaction = sqlTran
                .CommandType = CommandType.Text

                ' With nRecS = 0 no UPDATE runs, and the empty transaction is still committed.
                For nRst = 1 To nRecS Step 1  'レコード数分ループ
                    ' A fresh array for each record, so no value carries over from the previous
                    ' row.
                    ReDim sLodAry(0 To nMveNum + 1)

                    ' Only slots 1, 2, 4 and 5 are filled below. Slots 0, 3 and 6 stay Nothing
                    ' when passed to BuildSaveSql.
                    ReDim qSqlFld(0 To 6)
                    qIdz = qLodA(0, nRst)
                    For nCnt = 1 To nMveNum Step 1
                        ' nMveA maps target field nCnt to a source column of qLodA. For example,
                        ' nMveA(5) = 9 puts grid column 9 into field 5. Entries 1-72 must lie in
                        ' 0..72. Each value plus a CRLF is appended to its group, so 36 string
                        ' fields give 36 lines in slot 1.
                        sLodAry(nCnt) = qLodA(nMveA(nCnt), nRst)
                        Select Case nCnt
                            Case 1 To 36
                                qSqlFld(1) = qSqlFld(1) & sLodAry(nCnt) + vbCrLf
                            Case 37 To 48
                                qSqlFld(2) = qSqlFld(2) & sLodAry(nCnt) + vbCrLf
                            Case 49 To 60
                                qSqlFld(4) = qSqlFld(4) & sLodAry(nCnt) + vbCrLf
                            Case 61 To 72
                                qSqlFld(5) = qSqlFld(5) & sLodAry(nCnt) + vbCrLf
                        End Select
                    Next

                    ' The returned text is placed directly after SET. Only the ID below goes in as
                    ' a parameter.
                    qSqlCmd = BuildSaveSql(qIdz, sLodAry, qSqlFld)

                    .CommandText = "UPDATE TblAax " &
                        "SET " & qSqlCmd &
                        " WHERE [qIdz]=?;"
                    .Parameters.Clear()
                    ' A Nothing ID is sent as an empty string rather than Nothing.
                    .Parameters.AddWithValue("@qIdz", If(qIdz, ""))
                    ' An ID that matches no row updates nothing and raises no error.
                    .ExecuteNonQuery()
                Next
                'コミット
                sqlTran.Commit()

                ' Disposes the command once every update has run and the transaction is committed.
                .Dispose()
            End With
            cmd = Nothing
            'オブジェクトを閉じる
            If MdbHelper.bMdb_Close(c_db, nRetErr, qRetErr) = False Then
                ' A close failure makes the result False even though the updates are already
                ' committed.
                GoTo EXT
            End If
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' A failure on the open, on any UPDATE or on the commit lands here with the result
            ' still False.
            GoTo EXT
        End Try

        ' Set before the EXT label so that the cleanup below can tell success from failure.
        SaveAaxRecords = True
EXT:
        'トランザクションをdispose
        Try
            ' On failure, the rollback undoes every UPDATE of the batch, so records are saved all
            ' or nothing. If the open failed, sqlTran is still Nothing, and the empty Catch
            ' absorbs the resulting exception.
            With sqlTran
                If Not SaveAaxRecords Then
                    .Rollback() 'ロールバック
                End If
                .Dispose()
            End With
            sqlTran = Nothing
        Catch ex As Exception

        End Try
    End Function
    ''###############################################################################################################
    Public Function ExportMasterFiles(ByVal nCla As Integer,
            ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '   処理内容：マスタ台帳を保存する
        '   引　数：
        '   　　戻：
        '###########################################################################
        '   戻り
        '###########################################################################
        'マスタ台帳面の画面項目名及びデータ格納用変数を定義
        Dim bBln As Boolean
        Dim nCnt As Integer
        Dim nFilNo As Integer
        Dim nRowL As Integer
        Dim qMasA() As String
        Dim qMasFilA() As String
        '------------------------------------------------------------------------------------------(0)
        ExportMasterFiles = False
        '------------------------------------------------------------------------------------------(1)マスタをファイルにセーブ
        ReDim qMasA(0 To 37) : ReDim qMasFilA(0 To 37)
        ' Slots 1-36 are used. Slots 0 and 37 stay Nothing and are reached only through
        ' LinkIntArray values of 1000 or 1037.
        nRowL = 1
        Do Until nRowL > 36
            ' File number = 1000 + slot, so slot 1 is file 1001 and slot 36 is file 1036.
            nFilNo = 1000 + nRowL
            ' The path is stored even when the helper sets bBln to False. In that case the file is
            ' not read, but the path can still be written or deleted in the second pass.
            qMasFilA(nRowL) = SheetHelpers.BuildMasterFileName(nFilNo, nCla, bBln)
            If bBln = True Then
                Try
                    ' Every file is read in full into memory before any is written. That way a
                    ' swap between two slots reads the old contents of both.
                    With New StreamReader(qMasFilA(nRowL), System.Text.Encoding.GetEncoding("shift_jis"))
                        qMasA(nRowL) = .ReadToEnd()
                        .Close()
                        .Dispose()
                    End With
                Catch ex As Exception
                    ' A read failure ends the export at that file, before any file is changed.
                    With Err()
                        nRetErr = .Number
                        qRetErr = .Description
                    End With
                    Exit Function
                End Try
            End If
            nRowL = nRowL + 1
        Loop

        '------------------------------------------------------------------------------------------(2)データを書き込み
        nRowL = 1
        ' Second pass: each slot's own path is rewritten from the slot that LinkIntArray names.
        Do Until nRowL > 36
            ' Slot nRowL is rewritten with the text read from file LinkIntArray(nRowL) - 1000. For
            ' example, a value of 1007 at slot 3 puts the old contents of file 1007 into the file
            ' for 1003. Values must lie between 1000 and 1037 to stay inside qMasA, and 1000 or
            ' 1037 pick an empty slot, whose target file is deleted.
            nCnt = AppUtilities.LinkIntArray(nRowL) - 1000
            ' A file that was absent leaves its slot Nothing, which compares equal to "", so its
            ' target file is deleted instead of written.
            If qMasA(nCnt) <> "" Then
                Try
                    ' The False argument overwrites the file rather than appending. WriteLine adds
                    ' a line break, so text "A" + CRLF is saved as "A" + CRLF + CRLF.
                    With New StreamWriter(qMasFilA(nRowL), False, System.Text.Encoding.GetEncoding("shift_jis"))
                        .WriteLine(qMasA(nCnt))
                        .Close()
                        .Dispose()
                    End With
                Catch ex As Exception
                    With Err()
                        nRetErr = .Number
                        qRetErr = .Description
                    End With
                    ' A write failure stops the loop, and files rewritten at earlier slots keep
                    ' their new contents.
                    Exit Function
                End Try
            Else
                Try '一時ファイル削除
                    ' Delete errors are ignored, and a path that does not exist is not an error
                    ' for File.Delete.
                    File.Delete(qMasFilA(nRowL))
                Catch ex As Exception

                End Try
            End If
            nRowL = nRowL + 1
        Loop
        '------------------------------------------------------------------------------------------(Z)
        ExportMasterFiles = True
    End Function
    '#######################################################################################################
    Private Function LoadRecordIds(ByVal nGrp As Integer,
            ByRef nRetNum As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        '   処理内容：吊身荷番
        '　　　引数：(In)nGrp 班or帳簿ID
        '　　戻り値：(OUT)LinkStringArray
        '###########################################################################
        '   戻り値：True-OK False-NG
        '###########################################################################
        Dim nCnt As Integer
        Dim qSqlCmd As String
        '------------------------------------------------------------------------------------------(0)
        LoadRecordIds = False
        nCnt = 0
        ' ReDim without Preserve clears the shared array before each load. On a failure later on,
        ' it stays at full size with only the IDs read so far.
        ReDim AppUtilities.LinkStringArray(0 To SheetHelpers.o1Max.nAasRowS + 1)
        '------------------------------------------------------------------------------------------(1)
        qSqlCmd =
            "SELECT [qIdz] FROM TblAax;"
        Dim cdb As New OleDbConnection
        Dim cmd As New OleDbCommand
        Try
            If MdbHelper.bMdb_Open(cdb, AppData.q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then
                Exit Function
            End If

            'データリーダーとは何か？
            '1.専用回路でデータを受信すること？
            '2.データを読み取ること？
            With cmd
                .Connection = cdb
                ' The query has no ORDER BY, so the IDs come in the provider's order, which need
                ' not match the sorted order of LoadAaxRecords.
                .CommandText = qSqlCmd
                .CommandType = CommandType.Text
            End With
            Dim dr As OleDbDataReader = cmd.ExecuteReader 'データリーダーを生成
            With dr
                Do While .Read 'レコードを一行づつ読み込む
                    nCnt = nCnt + 1
                    ' IDs past the grid's row limit are neither stored nor counted.
                    If nCnt > SheetHelpers.o1Max.nAasRowS Then
                        nCnt = nCnt - 1
                        Exit Do
                    End If
                    ' IDs go to indices 1..nCnt. A DBNull ID fails conversion and ends the load
                    ' with False.
                    AppUtilities.LinkStringArray(nCnt) = .Item("qIdz")
                Loop
            End With
            dr.Close()  'データリーダーを閉じる
            dr = Nothing
            cmd.Dispose()     'コマンドを解放
            cmd = Nothing
            With cdb
                .Close()
                .Dispose()
            End With
            cdb = Nothing
            nRetNum = nCnt
            ' Preserve keeps the IDs while trimming the spare slots. For example, 5 IDs leave
            ' indices 0..6, with the IDs at 1..5 and indices 0 and 6 empty.
            ReDim Preserve AppUtilities.LinkStringArray(0 To nRetNum + 1)  'nRetNumにeofの１を足し、LinkStringArray配列をReDimした
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadRecordIds = True
    End Function
    '###############################################################################################################
End Module
