' Converts customer data held in older .mdb files (kob30x or kob40x names inside a chosen folder)
' into the program's current data and files. RunConversion checks the databases, loads a per-group
' row count into n2GrjS, and then hands control to the routine for nVer 3 or nVer 4. That routine
' reads the class, group, header and master tables from the 00 file into DataLoader's line-based
' texts and into master files on disk. It then copies the customer rows of each group file into
' TblAax of the database named by q1FilA for that group, with one INSERT transaction per row.
' bZzv_Sve saves the ini and hed data, and a dialog reports success, failure and minor-error
' counts. n2GrjS must be filled before any group's rows are copied, because the copy routines
' start their row cap from it.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Buttons

''' <summary>
''' Only RunConversion is public. Every other member is a private step that RunConversion reaches
''' through aZzv_Cnv35 or aZzv_Cnv45, and no step is meant to be called on its own.
''' </summary>
Module LegacyConverter

    '==============================================================================
    Private Const z2Idu As String = "000000000001"
    ''' <summary>
    ''' Passed to bMdb_Open for every kob30x file. The kob40x files use the next constant, and the
    ''' destination databases use MdbHelper.z2PwdKob5. Every class, group, header and master query
    ''' also filters on [qIdu] equal to z2Idu above, so rows stored under any other qIdu in those
    ''' tables are never converted.
    ''' </summary>
    Private Const z2PwdKob3 As String = "YOUR_V3_MDB_PASSWORD"
    ''' <summary>
    ''' Used only by the nVer 4 routines, which open kob40x00.mdb and the kob40x group files.
    ''' </summary>
    Private Const z2PwdKob4 As String = "YOUR_V4_MDB_PASSWORD"
    ''' <summary>
    ''' The starting row count for each group, read with indices 1 to o1Max.MaxGroups and filled by
    ''' RunConversion. bZzv_Cnv35Aax and bZzv_Cnv45Aax begin counting from this value, so the cap
    ''' o1Max.nAasRowS covers the rows a group already has plus the rows copied into it.
    ''' </summary>
    Private n2GrjS() As Integer
    '==============================================================================

    Public Sub RunConversion(ByVal oXlb As GcLabel, ByVal nVer As Integer, ByVal qFol As String)
        ' Loop index over groups 1 to o1Max.MaxGroups. It is used only while n2GrjS is being
        ' filled.
        Dim nGrp As Integer = 0
        Dim qLab As String = ""

        ' The label text is saved here and put back at the end, because every step below
        ' overwrites it with progress messages and calls Refresh so the user sees each stage.
        qLab = oXlb.Text

        '── 処理可否 ────────────────────────────────────────────────────────
        If Not DataLoader.PrepareDatabases(oXlb) Then
            ' When PrepareDatabases fails, only this error dialog is shown. n2GrjS is not resized,
            ' no file is read or written, and control goes straight to restoring the label.
            q0Msg = "ファイルエラーのため処理できませんでした。"
            q0Ttl = "■ ファイルエラー ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
        Else
            ' ReDim without Preserve sets every count to zero. If the grj load below fails, every
            ' group therefore starts from 0 existing rows instead of keeping counts from an
            ' earlier run.
            ReDim n2GrjS(o1Max.MaxGroups + 1)
            '── データを読込む ──────────────────────────────────────────────────
            If DataLoader.RunDataOperation("grj", 0, 0) Then
                ' LinkIntArray is read immediately after RunDataOperation("grj") reports success,
                ' so this copy must stay in that order. Index 0 and the extra top slot of n2GrjS
                ' are never filled.
                For nGrp = 1 To o1Max.MaxGroups
                    n2GrjS(nGrp) = LinkIntArray(nGrp)
                Next nGrp
            End If
            ' Any nVer other than 3 or 4 matches no Case. The databases were prepared and the
            ' counts loaded, but nothing is converted and no summary dialog appears.
            Select Case nVer
                Case 4
                    Call aZzv_Cnv45(oXlb, qFol)
                Case 3
                    Call aZzv_Cnv35(oXlb, qFol)
            End Select
        End If

        ' Runs on both branches, so the caller's label always gets back the text it had before the
        ' run, including after a file error.
        oXlb.Text = qLab
    End Sub

    ''' <summary>
    ''' Runs the nVer 3 conversion in a fixed order: headers per class, classes, groups and master
    ''' data from kob30x00.mdb, then the customer rows of each existing group file, then saving and
    ''' a summary. nCntO and nCntX count whole steps, while nGmN counts minor errors inside steps.
    ''' For example, with 5 classes, 10 groups and 4 group files present, a run in which everything
    ''' succeeds reports 5 + 3 + 4 = 12 successes.
    ''' </summary>
    Private Sub aZzv_Cnv35(ByVal oXlb As GcLabel, ByVal qFol As String)
        Dim bSts As Boolean = False
        Dim nCntO As Integer = 0
        Dim nGmN As Integer = 0
        Dim nCntX As Integer = 0
        Dim nGrp As Integer = 0
        Dim qFil As String = ""
        Dim qPthFil As String = ""

        '── マスタクリア ──────────────────────────────────────────────────
        qPthFil = q_AddYen(qFol) & "kob30x00.mdb"
        ' The header step adds to nCntO and nCntX itself through ByRef, one per class. Its return
        ' value is always True and is stored in DummyFlag only to discard it.
        DummyFlag = bZzv_Cnv35Hed(oXlb, qPthFil, nCntO, nCntX)
        ' The class step adds exactly one to either counter. It must run before bZzv_Sve because
        ' it fills IniData.ClipboardClass, which the ini save writes out.
        If bZzv_Cnv35Cla(oXlb, qPthFil) Then
            nCntO += 1
        Else
            nCntX += 1
        End If
        ' The group step also adds exactly one to either counter. It fills the group-class and
        ' group-name texts in IniData, in the same line order.
        If bZzv_Cnv35Grp(oXlb, qPthFil) Then
            nCntO += 1
        Else
            nCntX += 1
        End If
        ' nGmN is passed ByRef, so master files that fail to save here add to the same minor-error
        ' total that the customer-row copies add to later.
        If bZzv_Cnv35Mas(oXlb, qPthFil, nGmN) Then
            nCntO += 1
        Else
            nCntX += 1
        End If

        '── 顧客ﾏｽﾀｰデータのアップデート ──────────────────────────────────────
        For nGrp = 1 To o1Max.MaxGroups
            ' The group number, prefixed with "00", is passed to q_StrRit with 2. The result is
            ' placed between the kob30x prefix and .mdb, so each group maps to its own file name.
            ' The loop starts at 1, so the 00 file used above is never treated as a group file.
            qFil = q_StrRit("00" & nGrp.ToString, 2, 0)
            qPthFil = q_AddYen(qFol) & "kob30x" & qFil & ".mdb"

            ' A group file is converted only when b_Dir1 succeeds and sets bSts to True. Otherwise
            ' the group adds to neither counter, so a group with no file does not appear in the
            ' totals.
            If b_Dir1(qPthFil, bSts, 0, "") Then
                If bSts Then
                    With oXlb
                        ' StrConv with vbWide writes the group number in full-width digits so it
                        ' matches the full-width Japanese status text.
                        .Text = "顧客 " & StrConv(nGrp.ToString, vbWide) & " のコンバージョン中です・・・"
                        .Refresh()
                    End With
                    ' Each group file adds one success or one failure. Rows that fail to read or
                    ' insert inside the file go to nGmN instead and do not make the group fail.
                    ' Only a failure to open a database, get the starting qIdz value or run the
                    ' reader does that.
                    If bZzv_Cnv35Aax(nGrp, qPthFil, nGmN) Then
                        nCntO += 1
                    Else
                        nCntX += 1
                    End If
                End If
            End If
        Next nGrp

        '── 保存 ──────────────────────────────────────────────────────────
        DummyFlag = bZzv_Sve(oXlb)

        ' The message is rebuilt from empty because q0Msg is shared and may still hold text from
        ' an earlier dialog.
        q0Msg = ""
        q0Msg += "コンバージョンを完了しました。"
        q0Msg += vbCrLf
        q0Msg += vbCrLf
        q0Msg += "　○ コンバージョン成功数： " & nCntO.ToString
        q0Msg += vbCrLf
        q0Msg += "　× コンバージョン失敗数： " & nCntX.ToString
        q0Msg += vbCrLf
        ' The custom pattern inserts thousands separators, and its final 0 forces at least one
        ' digit. For example, 12345 is shown as 12,345 and zero is shown as 0 rather than an empty
        ' string.
        q0Msg += "　△ 軽微なエラー数： " & Format(nGmN, "###,###,###,###,##0")
        q0Msg += vbCrLf
        q0Msg += vbCrLf
        q0Msg += "コンバージョンは、バージョン間で整合性のとれる範囲で実行しました。"
        q0Ttl = "■ コンバージョン ■"
        ' This summary appears after every nVer 3 run that got past PrepareDatabases, even when
        ' every step failed.
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 60, True)

    End Sub

    ''' <summary>
    ''' Works out two values for a nVer 3 row from its clipboard-style texts: how many check rows
    ''' are true and the last date row. The caller stores them as slots 2 and 3 of qRetInfA.
    ''' a_ClpAryRow fills q and nLineRow for each text, and rows are then read from index 1 up to
    ''' nLineRow.
    ''' </summary>
    Private Sub aZzv_Cnv35AaxOldPrc(ByVal qClpAahChk As String,
                                    ByVal qClpAahDte As String,
                                    ByRef nRetChkS As Integer,
                                    ByRef nRetDteLast As Integer)
        Dim n As Integer = 0
        Dim nLineRow As Integer = 0
        ' Starts with a single element. a_ClpAryRow has to supply the rows afterwards, because the
        ' loops below index q up to nLineRow.
        Dim q() As String = New String(0) {}

        '── クリップボードを配列に取り込む ────────────────────────────
        Call a_ClpAryRow(qClpAahChk, nLineRow, q)
        ' Counts the rows that CBool reads as True: "True" or a nonzero number counts, while
        ' "False" or 0 does not. Text that CBool cannot convert, such as an empty row, throws and
        ' is skipped by the empty Catch. Rows True, empty, False, 1 therefore give a count of 2.
        nRetChkS = 0
        For n = 1 To nLineRow
            Try
                If CBool(q(n)) Then
                    nRetChkS += 1
                End If
            Catch ex As Exception

            End Try
        Next n
        '── クリップボードを配列に取り込む ────────────────────────────
        Call a_ClpAryRow(qClpAahDte, nLineRow, q)
        ' Scans from the last row upward and converts the first row that is exactly ten characters
        ' long with n_Dte. Shorter or longer rows are passed over, and if no row qualifies the
        ' result stays 0. With row lengths 10, 10 and 0, the second row is used.
        nRetDteLast = 0
        For n = nLineRow To 1 Step -1
            If q(n).Length = 10 Then
                ' Leaving at the first match means only the lowest qualifying row counts. Earlier
                ' rows are never converted, even if they are also ten characters long.
                nRetDteLast = n_Dte(q(n))
                Exit Sub
            End If
        Next n
    End Sub


    ''' <summary>
    ''' Runs the same sequence, counters and summary as aZzv_Cnv35, but for kob40x files. Every step
    ''' calls a 45 routine, which opens its file with z2PwdKob4 and reads the column names used in
    ''' those files.
    ''' </summary>
    Private Sub aZzv_Cnv45(ByVal oXlb As GcLabel, ByVal qFol As String)
        Dim bSts As Boolean = False
        Dim nCntO As Integer = 0
        Dim nGmN As Integer = 0
        Dim nCntX As Integer = 0
        Dim nGrp As Integer = 0
        Dim qFil As String = ""
        Dim qPthFil As String = ""

        '── マスタクリア ──────────────────────────────────────────────────
        qPthFil = q_AddYen(qFol) & "kob40x00.mdb"
        ' As in the nVer 3 path, the header step counts its per-class results through ByRef and
        ' its own True result is discarded.
        DummyFlag = bZzv_Cnv45Hed(oXlb, qPthFil, nCntO, nCntX)
        If bZzv_Cnv45Cla(oXlb, qPthFil) Then
            nCntO += 1
        Else
            nCntX += 1
        End If
        If bZzv_Cnv45Grp(oXlb, qPthFil) Then
            nCntO += 1
        Else
            nCntX += 1
        End If
        ' Master save failures raise nGmN, which the customer-row copies below raise further.
        If bZzv_Cnv45Mas(oXlb, qPthFil, nGmN) Then
            nCntO += 1
        Else
            nCntX += 1
        End If

        '── 顧客ﾏｽﾀｰデータのアップデート ──────────────────────────────────────
        For nGrp = 1 To o1Max.MaxGroups
            ' The file name uses the kob40x prefix with the q_StrRit result for this group and the
            ' .mdb extension. Group 0 is never visited, so the 00 file is read only by the earlier
            ' steps.
            qFil = q_StrRit("00" & nGrp.ToString, 2, 0)
            qPthFil = q_AddYen(qFol) & "kob40x" & qFil & ".mdb"

            ' As in the nVer 3 path, only a successful b_Dir1 with bSts set to True leads to a
            ' conversion. A group without a file counts neither way.
            If b_Dir1(qPthFil, bSts, 0, "") Then
                If bSts Then
                    With oXlb
                        .Text = "顧客 " & StrConv(nGrp.ToString, vbWide) & " のコンバージョン中です・・・"
                        .Refresh()
                    End With
                    ' One counter step per group file. Individual row failures raise nGmN through
                    ' bZzv_Cnv45Aax and leave the group counted as a success.
                    If bZzv_Cnv45Aax(nGrp, qPthFil, nGmN) Then
                        nCntO += 1
                    Else
                        nCntX += 1
                    End If
                End If
            End If
        Next nGrp

        '── 保存 ──────────────────────────────────────────────────────────
        DummyFlag = bZzv_Sve(oXlb)

        ' Same summary as the nVer 3 path. nGmN uses the thousands-separator pattern, so a value
        ' of 1500 is shown as 1,500.
        q0Msg = ""
        q0Msg += "コンバージョンを完了しました。"
        q0Msg += vbCrLf
        q0Msg += vbCrLf
        q0Msg += "　○ コンバージョン成功数： " & nCntO.ToString
        q0Msg += vbCrLf
        q0Msg += "　× コンバージョン失敗数： " & nCntX.ToString
        q0Msg += vbCrLf
        q0Msg += "　△ 軽微なエラー数： " & Format(nGmN, "###,###,###,###,##0")
        q0Msg += vbCrLf
        q0Msg += vbCrLf
        q0Msg += "コンバージョンは、バージョン間で整合性のとれる範囲で実行しました。"
        q0Ttl = "■ コンバージョン ■"
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 60, True)

    End Sub

    ''' <summary>
    ''' Copies the TblCst rows of one nVer 3 group file into TblAax of the group's current database.
    ''' Each row is read by bZzv_Cnv35AaxOld and inserted by bZzv_Cnv35AaxNew in its own
    ''' transaction. The result is False only when a database cannot be opened, no starting qIdz
    ''' value can be obtained, or the reader throws. Individual row failures only raise nRetCntV.
    ''' </summary>
    Private Function bZzv_Cnv35Aax(ByVal nGrp As Integer,
                                   ByVal qPthFil As String,
                                   ByRef nRetCntV As Integer) As Boolean
        Dim bRet As Boolean = False

        Dim qIdzAax As String = ""
        Dim qAahAaxOld As String = ""

        Dim cOleCmx As OleDb.OleDbCommand
        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnx As OleDb.OleDbConnection
        Dim cOleCnm As OleDb.OleDbConnection

        Dim cOleRdr As OleDb.OleDbDataReader

        Dim qTblX As String

        Dim qStrA() As String
        Dim nDteA() As Integer
        Dim qDteA() As String
        Dim dNumA() As Double
        Dim bChkA() As Boolean
        Dim qClpA() As String
        Dim qInfA() As String
        Dim qXpdA() As String
        Dim qAahA() As String


        Dim nCnt As Integer = 0
        Dim dCst As Decimal

        ' The table name is fixed. Every row is read with no qIdu filter, unlike the class, group
        ' and master queries.
        qTblX = "TblCst"
        ' Starting from the group's existing count means the cap o1Max.nAasRowS limits the total
        ' for the group, not just the rows added here.
        nCnt = n2GrjS(nGrp)
        dCst = 0
        Try
            ' ORDER BY qIdu fixes the insert order. Together with dCst counting upward, this gives
            ' the copied rows ascending qIdz values in source qIdu order.
            qAahAaxOld = "SELECT * FROM " & qTblX & " ORDER BY [qIdu];"
            cOleCnm = New OleDb.OleDbConnection
            cOleCnx = New OleDb.OleDbConnection
            cOleCmx = New OleDb.OleDbCommand

            cOleCmm = New OleDb.OleDbCommand

            '── データベースにコネクトする ────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob3, 0, "") Then
                GoTo Exit_
            End If
            If Not bMdb_Open(cOleCnx, q1FilA(nGrp), MdbHelper.z2PwdKob5, 0, "") Then
                GoTo Exit_
            End If
            '── 複合ｷｰ取得 ──────────────────────────────
            If Not GenerateUniqueId(cOleCnx, "TblAax", "[qIdz]", qIdzAax, 0, "") Then
                GoTo Exit_
            End If
            dCst = ParseDecimal(qIdzAax)

            '── データを読込む ────────────────────────────────────────
            With cOleCmx
                .Connection = cOleCnm
                .CommandText = qAahAaxOld
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        nCnt = nCnt + 1
                        ' nCnt is raised before the test. With an existing count of 95 and a cap
                        ' of 100, rows 96 to 100 are processed, and the sixth row read makes nCnt
                        ' 101 and stops the loop. Rows that fail to read still use up part of the
                        ' cap.
                        If nCnt > o1Max.nAasRowS Then
                            Exit Do
                        End If
                        ' The arrays are recreated for every row so no value from the previous row
                        ' can survive into the next insert. The readers fill from index 1, so
                        ' index 0 and the top slot of each array stay unused.
                        ReDim qStrA(37)
                        ReDim nDteA(13)
                        ReDim qDteA(13)
                        ReDim dNumA(13)
                        ReDim bChkA(13)

                        ReDim qClpA(6)
                        ReDim qInfA(7)
                        ReDim qXpdA(5)
                        ReDim qAahA(9)

                        ' When the reader returns False, it has already raised nRetCntV. The row
                        ' is then skipped without taking a qIdz value.
                        If bZzv_Cnv35AaxOld(cOleRdr, qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA, nRetCntV) Then
                            '── DBにアクセス ────────────────────────────
                            dCst = dCst + 1
                            DummyFlag = bZzv_Cnv35AaxNew(cOleCnx, cOleCmm, dCst.ToString, qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA, nRetCntV)
                        End If

                    Loop

                End With

                ' The reader must be closed before its source connection is closed below.
                ' Disposing cmx here does not affect cmm, which the insert calls reused on the
                ' destination connection.
                cOleRdr.Close()
                .Dispose()
                cOleCnx.Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            With cOleCnx
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' Any exception from ExecuteReader or Read ends the group with False. Rows already
            ' inserted stay in TblAax because each one was committed in its own transaction.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        ' Runs on success and on failure alike. On the success path these objects were already
        ' released above, and closing or disposing them again changes nothing. On failure paths
        ' this is the only cleanup.
        If cOleRdr IsNot Nothing Then cOleRdr.Close()
        If cOleCnm IsNot Nothing Then cOleCnm.Dispose()
        If cOleCnx IsNot Nothing Then cOleCnx.Dispose()
        bZzv_Cnv35Aax = bRet
    End Function

    ''' <summary>
    ''' Inserts one converted row into TblAax on the destination connection, inside a transaction of
    ''' its own. oCmd is reused from the caller, so its connection and transaction are reset on
    ''' every call. The function returns True only after Commit. On any exception it raises nRetCntV
    ''' and rolls the transaction back.
    ''' </summary>
    Private Function bZzv_Cnv35AaxNew(ByRef oCon As OleDb.OleDbConnection,
                                      ByRef oCmd As OleDb.OleDbCommand,
                                      ByVal qIdz As String,
                                      ByVal qStrA() As String,
                                      ByVal nDteA() As Integer,
                                      ByVal qDteA() As String,
                                      ByVal dNumA() As Double,
                                      ByVal bChkA() As Boolean,
                                      ByVal qClpA() As String,
                                      ByVal qInfA() As String,
                                      ByVal qXpdA() As String,
                                      ByVal qAahA() As String,
                                      ByRef nRetCntV As Integer) As Boolean

        Dim bRet As Boolean = False
        Dim bTra As OleDb.OleDbTransaction

        Dim qSet As String = ""

        bTra = Nothing

        Try

            With oCmd
                .Connection = oCon
                ' The transaction is begun on the connection and then assigned to the command.
                ' OleDb rejects a command that runs on a connection with a pending transaction
                ' unless the command carries that transaction.
                bTra = oCon.BeginTransaction()
                .Transaction = bTra
                .CommandType = CommandType.Text

                ' Building the VALUES text happens inside the Try. A conversion error there, such
                ' as non-numeric text in qInfA slots 1 to 5, is therefore caught below and counted
                ' as a failed row.
                qSet = qZzv_SetSqlAax(qIdz,
                                      qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA)
                .CommandText = "INSERT INTO TblAax" & qSet & ";"
                'SQL実行
                .ExecuteNonQuery()
                bTra.Commit()
            End With

        Catch ex As Exception
            ' Counted as a minor error. The caller discards this function's result, so this
            ' counter is the only trace of a row that failed to insert.
            nRetCntV += 1
            GoTo Exit_
        End Try
        bRet = True

Exit_:
        Try
            ' The rollback has its own Try with an empty Catch. If BeginTransaction itself threw,
            ' bTra is still Nothing, and the resulting exception must not escape the function.
            If Not bRet Then bTra.Rollback()

        Catch ex As Exception

        End Try

        bZzv_Cnv35AaxNew = bRet

    End Function

    ''' <summary>
    ''' Copies one TblCst row of a nVer 3 file from the open reader into the caller's arrays, in the
    ''' slots qZzv_SetSqlAax reads. Slots 2 and 3 of qRetInfA are not read from columns but are
    ''' worked out by aZzv_Cnv35AaxOldPrc from the two AahChk and AahDte texts. Any exception raises
    ''' nRetCntV and returns False, and the caller then skips the row.
    ''' </summary>
    Private Function bZzv_Cnv35AaxOld(ByVal oRdr As OleDb.OleDbDataReader,
                                      ByRef qRetStrA() As String,
                                      ByRef nRetDteA() As Integer,
                                      ByRef qRetDteA() As String,
                                      ByRef dRetNumA() As Double,
                                      ByRef bRetChkA() As Boolean,
                                      ByRef qRetClpA() As String,
                                      ByRef qRetInfA() As String,
                                      ByRef qRetXpdA() As String,
                                      ByRef qRetAahA() As String,
                                      ByRef nRetCntV As Integer) As Boolean

        Dim bRet As Boolean = False

        Dim nChkS As Integer = 0
        Dim nDteLast As Integer = 0
        Dim qClpAahChk As String = ""
        Dim qClpAahDte As String = ""


        Try

            ' Values that qZzv_SetSqlAax later places inside quotes are passed through
            ' ReplaceApostrophes here. Number, date-number and check columns are kept as they are
            ' and written later without quotes.
            qRetStrA(1) = ReplaceApostrophes(oRdr("qStr01"))
            qRetStrA(2) = ReplaceApostrophes(oRdr("qStr02"))
            qRetStrA(3) = ReplaceApostrophes(oRdr("qStr03"))
            qRetStrA(4) = ReplaceApostrophes(oRdr("qStr04"))
            qRetStrA(5) = ReplaceApostrophes(oRdr("qStr05"))
            qRetStrA(6) = ReplaceApostrophes(oRdr("qStr06"))
            qRetStrA(7) = ReplaceApostrophes(oRdr("qStr07"))
            qRetStrA(8) = ReplaceApostrophes(oRdr("qStr08"))
            qRetStrA(9) = ReplaceApostrophes(oRdr("qStr09"))
            qRetStrA(10) = ReplaceApostrophes(oRdr("qStr10"))
            qRetStrA(11) = ReplaceApostrophes(oRdr("qStr11"))
            qRetStrA(12) = ReplaceApostrophes(oRdr("qStr12"))
            qRetStrA(13) = ReplaceApostrophes(oRdr("qStr13"))
            qRetStrA(14) = ReplaceApostrophes(oRdr("qStr14"))
            qRetStrA(15) = ReplaceApostrophes(oRdr("qStr15"))
            qRetStrA(16) = ReplaceApostrophes(oRdr("qStr16"))
            qRetStrA(17) = ReplaceApostrophes(oRdr("qStr17"))
            qRetStrA(18) = ReplaceApostrophes(oRdr("qStr18"))
            qRetStrA(19) = ReplaceApostrophes(oRdr("qStr19"))
            qRetStrA(20) = ReplaceApostrophes(oRdr("qStr20"))
            qRetStrA(21) = ReplaceApostrophes(oRdr("qStr21"))
            qRetStrA(22) = ReplaceApostrophes(oRdr("qStr22"))
            qRetStrA(23) = ReplaceApostrophes(oRdr("qStr23"))
            qRetStrA(24) = ReplaceApostrophes(oRdr("qStr24"))
            qRetStrA(25) = ReplaceApostrophes(oRdr("qStr25"))
            qRetStrA(26) = ReplaceApostrophes(oRdr("qStr26"))
            qRetStrA(27) = ReplaceApostrophes(oRdr("qStr27"))
            qRetStrA(28) = ReplaceApostrophes(oRdr("qStr28"))
            qRetStrA(29) = ReplaceApostrophes(oRdr("qStr29"))
            qRetStrA(30) = ReplaceApostrophes(oRdr("qStr30"))
            qRetStrA(31) = ReplaceApostrophes(oRdr("qStr31"))
            qRetStrA(32) = ReplaceApostrophes(oRdr("qStr32"))
            qRetStrA(33) = ReplaceApostrophes(oRdr("qStr33"))
            qRetStrA(34) = ReplaceApostrophes(oRdr("qStr34"))
            qRetStrA(35) = ReplaceApostrophes(oRdr("qStr35"))
            qRetStrA(36) = ReplaceApostrophes(oRdr("qStr36"))

            ' Under Option Strict Off these columns are converted implicitly. A DBNull or
            ' non-numeric value in any of them throws and makes the whole row a read failure.
            nRetDteA(1) = oRdr("lDte01")
            nRetDteA(2) = oRdr("lDte02")
            nRetDteA(3) = oRdr("lDte03")
            nRetDteA(4) = oRdr("lDte04")
            nRetDteA(5) = oRdr("lDte05")
            nRetDteA(6) = oRdr("lDte06")
            nRetDteA(7) = oRdr("lDte07")
            nRetDteA(8) = oRdr("lDte08")
            nRetDteA(9) = oRdr("lDte09")
            nRetDteA(10) = oRdr("lDte10")
            nRetDteA(11) = oRdr("lDte11")
            nRetDteA(12) = oRdr("lDte12")
            ' Each date text is produced by FormatDate from the number just read, using the
            ' arguments shown. The new row therefore gets both the number and its text in matching
            ' slots.
            qRetDteA(1) = FormatDate(nRetDteA(1), False, 11)
            qRetDteA(2) = FormatDate(nRetDteA(2), False, 11)
            qRetDteA(3) = FormatDate(nRetDteA(3), False, 11)
            qRetDteA(4) = FormatDate(nRetDteA(4), False, 11)
            qRetDteA(5) = FormatDate(nRetDteA(5), False, 11)
            qRetDteA(6) = FormatDate(nRetDteA(6), False, 11)
            qRetDteA(7) = FormatDate(nRetDteA(7), False, 11)
            qRetDteA(8) = FormatDate(nRetDteA(8), False, 11)
            qRetDteA(9) = FormatDate(nRetDteA(9), False, 11)
            qRetDteA(10) = FormatDate(nRetDteA(10), False, 11)
            qRetDteA(11) = FormatDate(nRetDteA(11), False, 11)
            qRetDteA(12) = FormatDate(nRetDteA(12), False, 11)

            ' Stored as Double and later written with ToString into the unquoted numeric columns
            ' dNum01 to dNum12.
            dRetNumA(1) = oRdr("dNum01")
            dRetNumA(2) = oRdr("dNum02")
            dRetNumA(3) = oRdr("dNum03")
            dRetNumA(4) = oRdr("dNum04")
            dRetNumA(5) = oRdr("dNum05")
            dRetNumA(6) = oRdr("dNum06")
            dRetNumA(7) = oRdr("dNum07")
            dRetNumA(8) = oRdr("dNum08")
            dRetNumA(9) = oRdr("dNum09")
            dRetNumA(10) = oRdr("dNum10")
            dRetNumA(11) = oRdr("dNum11")
            dRetNumA(12) = oRdr("dNum12")

            ' The nVer 3 check columns are named iChk. They are converted to Boolean here and are
            ' later written as True or False text.
            bRetChkA(1) = oRdr("iChk01")
            bRetChkA(2) = oRdr("iChk02")
            bRetChkA(3) = oRdr("iChk03")
            bRetChkA(4) = oRdr("iChk04")
            bRetChkA(5) = oRdr("iChk05")
            bRetChkA(6) = oRdr("iChk06")
            bRetChkA(7) = oRdr("iChk07")
            bRetChkA(8) = oRdr("iChk08")
            bRetChkA(9) = oRdr("iChk09")
            bRetChkA(10) = oRdr("iChk10")
            bRetChkA(11) = oRdr("iChk11")
            bRetChkA(12) = oRdr("iChk12")

            qRetClpA(1) = ReplaceApostrophes(oRdr("qClpAabStr"))
            qRetClpA(2) = ReplaceApostrophes(oRdr("qClpAabDte"))
            ' Slot 3 is deliberately left empty and is written as the empty qClpEra column.
            qRetClpA(3) = ""
            qRetClpA(4) = ReplaceApostrophes(oRdr("qClpAabNum"))
            qRetClpA(5) = ReplaceApostrophes(oRdr("qClpAabChk"))

            ' Read once and kept without ReplaceApostrophes, because the raw text feeds the
            ' derived counts below and is also stored, after ReplaceApostrophes, in slots 1 and 2
            ' of qRetAahA.
            qClpAahChk = oRdr("qClpAahChk")
            qClpAahDte = oRdr("qClpAahDte")
            ' Gives the number of true check rows and the last ten-character date row as a number.
            ' Both are stored as text in the next two qRetInfA slots.
            Call aZzv_Cnv35AaxOldPrc(qClpAahChk, qClpAahDte, nChkS, nDteLast)

            ' qZzv_SetSqlAax converts slots 1 to 5 back with CLng or CDec, so each of them must
            ' hold numeric text. Otherwise the row fails at insert time rather than here. Slot 6
            ' holds text.
            qRetInfA(1) = oRdr("lAahRowS")
            qRetInfA(2) = nChkS.ToString
            qRetInfA(3) = nDteLast.ToString
            ' Slot 4 is read from dAahSum in nVer 3 files. The nVer 4 reader takes the same slot
            ' from cAahSum.
            qRetInfA(4) = oRdr("dAahSum")
            qRetInfA(5) = oRdr("lDteUpd")
            qRetInfA(6) = ReplaceApostrophes(oRdr("qOboe"))

            ' Four export texts go to the qClpXpd columns in the order Str, Dte, Num, Chk.
            qRetXpdA(1) = ReplaceApostrophes(oRdr("qClpAaeStr"))
            qRetXpdA(2) = ReplaceApostrophes(oRdr("qClpAaeDte"))
            qRetXpdA(3) = ReplaceApostrophes(oRdr("qClpAaeNum"))
            qRetXpdA(4) = ReplaceApostrophes(oRdr("qClpAaeChk"))

            qRetAahA(1) = ReplaceApostrophes(qClpAahChk)
            qRetAahA(2) = ReplaceApostrophes(qClpAahDte)
            qRetAahA(3) = ReplaceApostrophes(oRdr("qClpAahS01"))
            qRetAahA(4) = ReplaceApostrophes(oRdr("qClpAahS02"))
            qRetAahA(5) = ReplaceApostrophes(oRdr("qClpAahS03"))
            qRetAahA(6) = ReplaceApostrophes(oRdr("qClpAahS04"))
            qRetAahA(7) = ReplaceApostrophes(oRdr("qClpAahNum"))
            ' Slot 8 stays empty and is written as qClpAahNum2.
            qRetAahA(8) = ""

        Catch ex As Exception
            ' A failed read counts as one minor error. Slots filled before the exception are
            ' thrown away, because the caller recreates the arrays for the next row.
            nRetCntV += 1
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv35AaxOld = bRet
    End Function

    ''' <summary>
    ''' Builds IniData.ClipboardClass from TblCla of the nVer 3 master file, with one
    ''' CRLF-terminated line per class from 1 to MaxClasses. Every class starts with a placeholder
    ''' name, and rows in TblCla replace it. It returns False on any open or read error.
    ''' </summary>
    Private Function bZzv_Cnv35Cla(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String) As Boolean
        Dim bRet As Boolean = False
        Dim nCntV As Integer = 0
        Dim nCla As Integer = 0
        Dim qClaA() As String
        Dim qCmm As String = ""
        Dim qTbl As String = "TblCla"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        ' Sized to MaxClasses + 1, but only indices 1 to MaxClasses are filled and joined.
        ReDim qClaA(o1Max.MaxClasses + 1)

        With oXlb
            .Text = "クラスのコンバージョン中です・・・"
            .Refresh()
        End With

        '── 初期値 ────────────────────────────────────────────────
        For nCla = 1 To o1Max.MaxClasses
            ' The placeholder uses the full-width class number, so a class with no row in TblCla
            ' still gets its own line and the line count always equals MaxClasses.
            qClaA(nCla) = "＜クラス－" & StrConv(CStr(nCla), vbWide) & "＞"
        Next nCla

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lCla];"

            ' Plain connection and command objects. bMdb_Open sets up the connection for the given
            ' file and password.
            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob3, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Class numbers outside 1 to MaxClasses, including whatever n_Cchg returns
                        ' for unreadable text, match no Case and are ignored. If a class number
                        ' appears twice, the later row in lCla order keeps its name.
                        nCntV = n_Cchg(cOleRdr("lCla").ToString)
                        Select Case nCntV
                            Case 1 To o1Max.MaxClasses
                                ' TrimEnd removes trailing padding before ReplaceApostrophes runs,
                                ' so the stored name carries no trailing spaces.
                                qClaA(n_Cchg(cOleRdr("lCla").ToString)) = ReplaceApostrophes(cOleRdr("qCla").ToString.TrimEnd())
                        End Select
                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            '── 印刷文字列をつくる ────────────────────────────────────
            DataLoader.IniData.ClipboardClass = ""
            ' ClipboardClass is cleared only after the reads have succeeded, so a failure earlier
            ' keeps its previous text. With MaxClasses 3 and only class 2 in the table, the lines
            ' are the placeholder for 1, the stored name and the placeholder for 3.
            For nCla = 1 To o1Max.MaxClasses
                DataLoader.IniData.ClipboardClass = DataLoader.IniData.ClipboardClass & qClaA(nCla) & vbCrLf
            Next nCla

        Catch ex As Exception
            ' Counted as one failure by the caller. IniData is left as it was unless the exception
            ' happened while the lines were being joined.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv35Cla = bRet
    End Function

    ''' <summary>
    ''' Builds two line-aligned texts in IniData from TblGrp of the nVer 3 master file: each group's
    ''' class number and each group's name, for groups 1 to MaxGroups. Both start from defaults that
    ''' rows in the table replace.
    ''' </summary>
    Private Function bZzv_Cnv35Grp(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String) As Boolean

        Dim bRet As Boolean = False
        Dim nCla() As Integer
        Dim nCntV As Integer = 0
        Dim nGrp As Integer = 0
        Dim qGrpA() As String
        Dim qCmm As String = ""
        Dim qTbl As String = "TblGrp"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        ReDim nCla(o1Max.MaxGroups + 1)
        ReDim qGrpA(o1Max.MaxGroups + 1)

        With oXlb
            .Text = "グループのコンバージョン中です・・・"
            .Refresh()
        End With

        '── 初期値 ────────────────────────────────────────────────
        For nGrp = 1 To o1Max.MaxGroups
            ' The defaults are class 1 and a placeholder name with the full-width group number. A
            ' group with no row in TblGrp still gets a line in both texts.
            nCla(nGrp) = 1
            qGrpA(nGrp) = "＜グループ－" & StrConv(CStr(nGrp), vbWide) & "＞"
        Next nGrp

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lGrp];"

            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob3, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Group numbers outside 1 to MaxGroups are ignored. For a group listed
                        ' twice, the later row in lGrp order wins for both class and name.
                        nCntV = n_Cchg(cOleRdr("lGrp").ToString)
                        Select Case nCntV
                            Case 1 To o1Max.MaxGroups
                                ' The class number is stored as n_Cchg returns it, with no check
                                ' against MaxClasses.
                                nCla(nCntV) = n_Cchg(cOleRdr("lCla").ToString)
                                ' In nVer 3 files the name comes from the qGrp column. The nVer 4
                                ' routine reads qNme instead.
                                qGrpA(nCntV) = ReplaceApostrophes(cOleRdr("qGrp").ToString.TrimEnd())
                        End Select
                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            '── 印刷文字列をつくる ────────────────────────────────────
            DataLoader.IniData.ClipboardGroupClass = ""
            DataLoader.IniData.ClipboardGroupName = ""
            ' Line n of ClipboardGroupClass and line n of ClipboardGroupName both describe group
            ' n. They are built in the same loop so that their line positions stay matched.
            For nGrp = 1 To o1Max.MaxGroups
                DataLoader.IniData.ClipboardGroupClass = DataLoader.IniData.ClipboardGroupClass & nCla(nGrp).ToString & vbCrLf
                DataLoader.IniData.ClipboardGroupName = DataLoader.IniData.ClipboardGroupName & qGrpA(nGrp) & vbCrLf
            Next nGrp

        Catch ex As Exception
            ' An exception before the joining starts leaves both IniData texts unchanged.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv35Grp = bRet
    End Function

    ''' <summary>
    ''' Runs bZzv_Cnv35HedCla for each class from 1 to MaxClasses and adds one per class to the
    ''' caller's success or failure counter. It always returns True, so the counters are the only
    ''' sign of how the header conversion went.
    ''' </summary>
    Private Function bZzv_Cnv35Hed(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String,
                                   ByRef nRetCntO As Integer,
                                   ByRef nRetCntX As Integer) As Boolean
        Dim nCla As Integer = 0

        With oXlb
            .Text = "項目のコンバージョン中です・・・"
            .Refresh()
        End With

        '── 印刷文字列をつくる ────────────────────────────────────
        For nCla = 1 To o1Max.MaxClasses
            If bZzv_Cnv35HedCla(oXlb, qPthFil, nCla) Then
                nRetCntO += 1
            Else
                nRetCntX += 1
            End If
        Next nCla

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the header texts in DataLoader.Headers(nCla) from the TblHed row of one class in
    ''' the nVer 3 master file. All texts are CRLF-terminated lines whose positions match the item
    ''' slots: 36 text items, 12 dates, 12 numbers, 12 checks and 8 summary slots. It returns False
    ''' on any open or read error. A class with no row leaves its header untouched but still returns
    ''' True.
    ''' </summary>
    Private Function bZzv_Cnv35HedCla(ByVal oXlb As GcLabel, ByVal qPthFil As String, ByVal nCla As Integer) As Boolean

        Dim bRet As Boolean = False
        ' Indices 1 to 12 hold one decimal setting per number item.
        Dim nKta(13) As Integer
        Dim nNot As Integer = 0
        Dim nCntV As Integer = 0
        Dim qCmm As String = ""
        Dim qTbl As String = "TblHed"
        ' Slots 1 to 5 map a stored value k to the label for k − 1 decimal places, so 1 becomes
        ' the 0-decimal label and 5 the 4-decimal label. Slots 0 and 6 are never filled.
        Dim qKtaA(6) As String

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        qKtaA(1) = "小数桁０"
        qKtaA(2) = "小数桁１"
        qKtaA(3) = "小数桁２"
        qKtaA(4) = "小数桁３"
        qKtaA(5) = "小数桁４"

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' AND [lCla]=" & nCla.ToString & ";"

            ' A new connection is opened for each class, so MaxClasses classes mean MaxClasses
            ' opens of the same file.
            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob3, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    ' Usually one row matches. If several match, each one overwrites the same
                    ' Headers entry and the last row read remains.
                    Do While .Read

                        ' Each decimal setting is read in its own Try, so one unreadable value
                        ' falls back to 1 for that column only and does not affect the others.
                        For nCntV = 1 To 12
                            Try
                                Select Case nCntV
                                    Case 1
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum01").ToString(), Integer)
                                    Case 2
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum02").ToString(), Integer)
                                    Case 3
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum03").ToString(), Integer)
                                    Case 4
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum04").ToString(), Integer)
                                    Case 5
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum05").ToString(), Integer)
                                    Case 6
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum06").ToString(), Integer)
                                    Case 7
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum07").ToString(), Integer)
                                    Case 8
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum08").ToString(), Integer)
                                    Case 9
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum09").ToString(), Integer)
                                    Case 10
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum10").ToString(), Integer)
                                    Case 11
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum11").ToString(), Integer)
                                    Case 12
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum12").ToString(), Integer)
                                End Select
                            Catch ex As Exception
                                ' The fallback of 1 selects the 0-decimal label.
                                nKta(nCntV) = 1
                            End Try
                        Next nCntV

                        Try
                            ' nNot is the single decimal setting for the two numeric summary slots
                            ' and gets the same fallback of 1.
                            nNot = CType(cOleRdr("lKtaAah").ToString(), Integer)

                        Catch ex As Exception
                            nNot = 1
                        End Try

                        ' Every field of Headers(nCla) is replaced as a whole. If an exception
                        ' occurs part way, the fields assigned earlier keep their new values while
                        ' the rest keep the old ones.
                        With DataLoader.Headers(nCla)
                            .ClipboardAas1 = ""
                            For nCntV = 1 To 36
                                ' The nVer 3 tables have no per-item flags, so both flag texts get
                                ' 36 lines reading "True", the output of True.ToString.
                                .ClipboardAas1 = .ClipboardAas1 & True.ToString & vbCrLf
                            Next nCntV
                            .ClipboardAas2 = ""
                            For nCntV = 1 To 36
                                .ClipboardAas2 = .ClipboardAas2 & True.ToString & vbCrLf
                            Next nCntV

                            ' 36 caption lines, each trimmed and passed through
                            ' ReplaceApostrophes. The count must match the 36 lines of the flag
                            ' and IME texts.
                            .ClipboardHed1 = ReplaceApostrophes(cOleRdr("qHedStr01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr12").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr13").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr14").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr15").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr16").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr17").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr18").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr19").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr20").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr21").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr22").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr23").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr24").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr25").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr26").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr27").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr28").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr29").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr30").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr31").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr32").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr33").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr34").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr35").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr36").ToString.TrimEnd()) & vbCrLf

                            ' ClipboardHed2 stacks three blocks of 12 lines, dates then numbers
                            ' then checks, for 36 lines in total. The order of the blocks fixes
                            ' which line belongs to which item.
                            .ClipboardHed2 = ReplaceApostrophes(cOleRdr("qHedDte01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte12").ToString.TrimEnd()) & vbCrLf

                            .ClipboardHed2 = .ClipboardHed2 &
                                        ReplaceApostrophes(cOleRdr("qHedNum01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum12").ToString.TrimEnd()) & vbCrLf

                            .ClipboardHed2 = .ClipboardHed2 &
                                        ReplaceApostrophes(cOleRdr("qHedChk01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk12").ToString.TrimEnd()) & vbCrLf

                            ' The IME flags are taken as raw trimmed text, without
                            ' ReplaceApostrophes, one line for each of the 36 text items.
                            .ClipboardIme = cOleRdr("bImeStr01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr12").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr13").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr14").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr15").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr16").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr17").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr18").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr19").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr20").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr21").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr22").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr23").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr24").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr25").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr26").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr27").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr28").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr29").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr30").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr31").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr32").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr33").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr34").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr35").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr36").ToString.TrimEnd() & vbCrLf

                            .ClipboardNumKta = ""
                            For nCntV = 1 To 12
                                ' Each of the 12 values selects its label. For example, nKta of 3
                                ' gives the 2-decimal label. A value of 0 or 6 gives an empty
                                ' line, and a value below 0 or above 6 throws and makes the whole
                                ' class fail.
                                .ClipboardNumKta = .ClipboardNumKta & qKtaA(nKta(nCntV)) & vbCrLf
                            Next nCntV

                            ' Twelve comma flags, one per number item, in the same order as the
                            ' decimal settings.
                            .ClipboardNumCma = cOleRdr("bCmaNum01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bCmaNum12").ToString.TrimEnd() & vbCrLf

                            ' Eight display flags, all "True", because the nVer 3 tables have no
                            ' such columns.
                            .ClipboardAahDsp = ""
                            For nCntV = 1 To 8
                                .ClipboardAahDsp = .ClipboardAahDsp & True.ToString & vbCrLf
                            Next nCntV

                            ' Eight caption lines for the summary slots, taken from the columns in
                            ' the order listed. Their positions match the eight lines of
                            ' ClipboardAahDsp.
                            .ClipboardAahHed = ReplaceApostrophes(cOleRdr("qHedAah1").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah2").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah4").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah5").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah6").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah7").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah8").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah8").ToString.TrimEnd()) & vbCrLf

                            .ClipboardAahIme = vbCrLf & vbCrLf &
                                          cOleRdr("bImeAah4").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah5").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah6").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah7").ToString.TrimEnd() & vbCrLf

                            ' Six empty lines come first, so only slots 7 and 8 carry a decimal
                            ' label, the same one twice. With nNot 2, both read as the 1-decimal
                            ' label.
                            .ClipboardAahKta = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                                          qKtaA(nNot) & vbCrLf &
                                          qKtaA(nNot) & vbCrLf

                            .ClipboardAahCma = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                                          cOleRdr("bCmaAah").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaAah").ToString.TrimEnd() & vbCrLf

                            ' Counts and positions for special items are converted by n_Cchg from
                            ' their text form.
                            .nHedNot = n_Cchg(cOleRdr("lHedUnique").ToString())
                            .nHedZip = n_Cchg(cOleRdr("lHedZip").ToString())
                            .HedAdrCount = n_Cchg(cOleRdr("lHedAdr").ToString())
                            .HedSir1Count = n_Cchg(cOleRdr("lHedSir1").ToString())
                            .HedSir2Count = n_Cchg(cOleRdr("lHedSir2").ToString())
                            .HedSir3Count = n_Cchg(cOleRdr("lHedSir3").ToString())
                            .HedMalCount = n_Cchg(cOleRdr("lHedMail").ToString())
                            .nHedUrl = n_Cchg(cOleRdr("lHedUrl").ToString())

                        End With

                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' The caller counts this class as failed. Headers(nCla) may already hold some rebuilt
            ' fields.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv35HedCla = bRet
    End Function

    ''' <summary>
    ''' Adds the master rows of TblMas from the nVer 3 master file to the master files on disk. Each
    ''' row's kind number is mapped to the current numbering, and its clipboard rows are appended
    ''' under class 1 to the file for that kind. Save failures raise nRetCntV. Any open or read
    ''' error returns False.
    ''' </summary>
    Private Function bZzv_Cnv35Mas(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String,
                                   ByRef nRetCntV As Integer) As Boolean

        Dim bSts As Boolean = False
        Dim bRet As Boolean = False
        Dim nCla As Integer = 0
        Dim nKnd As Integer = 0
        Dim nGrp As Integer = 0

        Dim qClp As String = ""
        Dim qClpD As String = ""
        Dim qClpLod As String = ""
        Dim qFil As String = ""
        Dim qCmm As String = ""
        Dim qTbl As String = "TblMas"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        With oXlb
            .Text = "マスタのコンバージョン中です・・・"
            .Refresh()
        End With

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lKnd];"

            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob3, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Maps nVer 3 kind numbers to the current ones. 101 to 136 become 1001 to
                        ' 1036 and 201 to 204 become 2001 to 2004, so 105 becomes 1005 and 203
                        ' becomes 2003. Anything else, such as 150, becomes 0 and is skipped by
                        ' the next Select.
                        nKnd = CType(cOleRdr("lKnd"), Integer)
                        Select Case nKnd
                            Case 101 To 136
                                nKnd += 900
                            Case 201 To 204
                                nKnd += 1800
                            Case Else
                                nKnd = 0
                        End Select

                        Select Case nKnd
                            Case 1001 To 1036, 2001 To 2004
                                nGrp = CType(cOleRdr("lRowS"), Integer)
                                ' The conversion to String throws on DBNull, and that exception
                                ' ends the whole master step with False.
                                qClpD = CType(cOleRdr("qClp"), String)
                                ' nVer 3 master rows carry no class, so every one is filed under
                                ' class 1.
                                nCla = 1

                                ' BuildMasterFileName chooses the file for this kind and class.
                                ' The existing text is loaded, the new rows are appended after it,
                                ' and the file is written back.
                                qFil = SheetHelpers.BuildMasterFileName(nKnd, nCla, False)
                                If bZzv_MasLod(qFil, qClpLod) Then
                                    qClp = qZzv_MasMak(nCla, qClpLod, qClpD)
                                    ' A failed save counts as a minor error. A failed load skips
                                    ' the row without counting anything.
                                    If Not bZzv_MasSve(qFil, qClp) Then
                                        nRetCntV += 1
                                    End If
                                End If
                        End Select

                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' A reader or connection error ends the step with False. Files already saved for
            ' earlier rows stay written.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:

        bZzv_Cnv35Mas = bRet

    End Function

    ''' <summary>
    ''' Same flow, cap and qIdz numbering as bZzv_Cnv35Aax. The only differences are the source
    ''' file, opened with the nVer 4 password, and the use of bZzv_Cnv45AaxOld to read each row.
    ''' </summary>
    Private Function bZzv_Cnv45Aax(ByVal nGrp As Integer, ByVal qPthFil As String, ByRef nRetCntV As Integer) As Boolean
        Dim bRet As Boolean = False

        Dim qIdzAax As String = ""
        Dim qAahAaxOld As String = ""

        Dim cOleCmx As OleDb.OleDbCommand
        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnx As OleDb.OleDbConnection
        Dim cOleCnm As OleDb.OleDbConnection

        Dim cOleRdr As OleDb.OleDbDataReader

        Dim qTblX As String

        Dim qStrA() As String
        Dim nDteA() As Integer
        Dim qDteA() As String
        Dim dNumA() As Double
        Dim bChkA() As Boolean
        Dim qClpA() As String
        Dim qInfA() As String
        Dim qXpdA() As String
        Dim qAahA() As String

        Dim nCnt As Integer = 0
        Dim dCst As Decimal

        qTblX = "TblCst"
        ' Starts from the group's existing count, so o1Max.nAasRowS caps the group's total row
        ' count.
        nCnt = n2GrjS(nGrp)
        dCst = 0
        Try
            ' All TblCst rows are read in qIdu order. That order determines which rows fall inside
            ' the cap and the order of their new qIdz values.
            qAahAaxOld = "SELECT * FROM " & qTblX & " ORDER BY [qIdu];"
            cOleCnm = New OleDb.OleDbConnection
            cOleCnx = New OleDb.OleDbConnection

            cOleCmx = New OleDb.OleDbCommand
            cOleCmm = New OleDb.OleDbCommand

            '── データベースにコネクトする ────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob4, 0, "") Then
                GoTo Exit_
            End If
            If Not bMdb_Open(cOleCnx, q1FilA(nGrp), MdbHelper.z2PwdKob5, 0, "") Then
                GoTo Exit_
            End If
            '── 複合ｷｰ取得 ──────────────────────────────
            If Not GenerateUniqueId(cOleCnx, "TblAax", "[qIdz]", qIdzAax, 0, "") Then
                GoTo Exit_
            End If
            dCst = ParseDecimal(qIdzAax)

            '── データを読込む ────────────────────────────────────────
            With cOleCmx
                .Connection = cOleCnm
                .CommandText = qAahAaxOld
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        nCnt = nCnt + 1
                        ' The same cap rule as the nVer 3 routine: with a cap of 50 and 48
                        ' existing rows, only two rows are read before the loop ends.
                        If nCnt > o1Max.nAasRowS Then
                            Exit Do
                        End If
                        ' The arrays are recreated for every row so the next insert cannot pick up
                        ' values left from an earlier row.
                        ReDim qStrA(37)
                        ReDim nDteA(13)
                        ReDim qDteA(13)
                        ReDim dNumA(13)
                        ReDim bChkA(13)

                        ReDim qClpA(6)
                        ReDim qInfA(7)
                        ReDim qXpdA(5)
                        ReDim qAahA(9)

                        If bZzv_Cnv45AaxOld(cOleRdr, qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA, nRetCntV) Then
                            '── DBにアクセス ────────────────────────────
                            dCst = dCst + 1
                            DummyFlag = bZzv_Cnv45AaxNew(cOleCnx, cOleCmm, dCst.ToString, qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA, nRetCntV)
                        End If
                    Loop
                End With

                ' The reader is closed before the connections below.
                cOleRdr.Close()
                .Dispose()
                cOleCnx.Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            With cOleCnx
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' Rows inserted before the exception stay committed, and the group counts as a
            ' failure.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        ' Runs on every path. Repeating Close and Dispose on objects already released above has no
        ' further effect.
        If cOleRdr IsNot Nothing Then cOleRdr.Close()
        If cOleCnm IsNot Nothing Then cOleCnm.Dispose()
        If cOleCnx IsNot Nothing Then cOleCnx.Dispose()
        bZzv_Cnv45Aax = bRet
    End Function

    ''' <summary>
    ''' Same per-row insert as bZzv_Cnv35AaxNew: its own transaction on oCon, the caller's command
    ''' reused, Commit on success, nRetCntV raised and Rollback on failure.
    ''' </summary>
    Private Function bZzv_Cnv45AaxNew(ByRef oCon As OleDb.OleDbConnection,
                                      ByRef oCmd As OleDb.OleDbCommand,
                                      ByVal qIdz As String,
                                      ByVal qStrA() As String,
                                      ByVal nDteA() As Integer,
                                      ByVal qDteA() As String,
                                      ByVal dNumA() As Double,
                                      ByVal bChkA() As Boolean,
                                      ByVal qClpA() As String,
                                      ByVal qInfA() As String,
                                      ByVal qXpdA() As String,
                                      ByVal qAahA() As String,
                                      ByRef nRetCntV As Integer) As Boolean

        Dim bRet As Boolean = False
        Dim bTra As OleDb.OleDbTransaction

        Dim qSet As String = ""

        bTra = Nothing

        Try

            With oCmd
                .Connection = oCon
                ' The command must carry the pending transaction for OleDb to run it, so the
                ' transaction is assigned right after it is begun.
                bTra = oCon.BeginTransaction()
                .Transaction = bTra
                .CommandType = CommandType.Text

                ' Builds the INSERT text inside the Try, so conversion errors in the array values
                ' count as a failed row.
                qSet = qZzv_SetSqlAax(qIdz,
                                      qStrA, nDteA, qDteA, dNumA, bChkA, qClpA, qInfA, qXpdA, qAahA)
                .CommandText = "INSERT INTO TblAax" & qSet & ";"
                'SQL実行
                .ExecuteNonQuery()
                bTra.Commit()
            End With

        Catch ex As Exception
            ' Only this counter records the failure, because the caller ignores the return value.
            nRetCntV += 1
            GoTo Exit_
        End Try
        bRet = True

Exit_:
        Try
            ' The empty Catch absorbs the failed Rollback call that occurs when bTra is still
            ' Nothing.
            If Not bRet Then bTra.Rollback()

        Catch ex As Exception

        End Try

        bZzv_Cnv45AaxNew = bRet

    End Function

    ''' <summary>
    ''' Copies one TblCst row of a nVer 4 file into the caller's arrays. Unlike the nVer 3 reader,
    ''' the check flags come from bChk columns and qRetInfA slots 2 to 4 come straight from columns,
    ''' with no clipboard processing. Any exception raises nRetCntV and returns False.
    ''' </summary>
    Private Function bZzv_Cnv45AaxOld(ByVal oRdr As OleDb.OleDbDataReader,
                                      ByRef qRetStrA() As String,
                                      ByRef nRetDteA() As Integer,
                                      ByRef qRetDteA() As String,
                                      ByRef dRetNumA() As Double,
                                      ByRef bRetChkA() As Boolean,
                                      ByRef qRetClpA() As String,
                                      ByRef qRetInfA() As String,
                                      ByRef qRetXpdA() As String,
                                      ByRef qRetAahA() As String,
                                      ByRef nRetCntV As Integer) As Boolean

        Dim bRet As Boolean = False

        Try

            ' Text that is later placed inside quotes goes through ReplaceApostrophes. The number
            ' and check columns below do not.
            qRetStrA(1) = ReplaceApostrophes(oRdr("qStr01"))
            qRetStrA(2) = ReplaceApostrophes(oRdr("qStr02"))
            qRetStrA(3) = ReplaceApostrophes(oRdr("qStr03"))
            qRetStrA(4) = ReplaceApostrophes(oRdr("qStr04"))
            qRetStrA(5) = ReplaceApostrophes(oRdr("qStr05"))
            qRetStrA(6) = ReplaceApostrophes(oRdr("qStr06"))
            qRetStrA(7) = ReplaceApostrophes(oRdr("qStr07"))
            qRetStrA(8) = ReplaceApostrophes(oRdr("qStr08"))
            qRetStrA(9) = ReplaceApostrophes(oRdr("qStr09"))
            qRetStrA(10) = ReplaceApostrophes(oRdr("qStr10"))
            qRetStrA(11) = ReplaceApostrophes(oRdr("qStr11"))
            qRetStrA(12) = ReplaceApostrophes(oRdr("qStr12"))
            qRetStrA(13) = ReplaceApostrophes(oRdr("qStr13"))
            qRetStrA(14) = ReplaceApostrophes(oRdr("qStr14"))
            qRetStrA(15) = ReplaceApostrophes(oRdr("qStr15"))
            qRetStrA(16) = ReplaceApostrophes(oRdr("qStr16"))
            qRetStrA(17) = ReplaceApostrophes(oRdr("qStr17"))
            qRetStrA(18) = ReplaceApostrophes(oRdr("qStr18"))
            qRetStrA(19) = ReplaceApostrophes(oRdr("qStr19"))
            qRetStrA(20) = ReplaceApostrophes(oRdr("qStr20"))
            qRetStrA(21) = ReplaceApostrophes(oRdr("qStr21"))
            qRetStrA(22) = ReplaceApostrophes(oRdr("qStr22"))
            qRetStrA(23) = ReplaceApostrophes(oRdr("qStr23"))
            qRetStrA(24) = ReplaceApostrophes(oRdr("qStr24"))
            qRetStrA(25) = ReplaceApostrophes(oRdr("qStr25"))
            qRetStrA(26) = ReplaceApostrophes(oRdr("qStr26"))
            qRetStrA(27) = ReplaceApostrophes(oRdr("qStr27"))
            qRetStrA(28) = ReplaceApostrophes(oRdr("qStr28"))
            qRetStrA(29) = ReplaceApostrophes(oRdr("qStr29"))
            qRetStrA(30) = ReplaceApostrophes(oRdr("qStr30"))
            qRetStrA(31) = ReplaceApostrophes(oRdr("qStr31"))
            qRetStrA(32) = ReplaceApostrophes(oRdr("qStr32"))
            qRetStrA(33) = ReplaceApostrophes(oRdr("qStr33"))
            qRetStrA(34) = ReplaceApostrophes(oRdr("qStr34"))
            qRetStrA(35) = ReplaceApostrophes(oRdr("qStr35"))
            qRetStrA(36) = ReplaceApostrophes(oRdr("qStr36"))

            ' A DBNull in any of these columns throws under implicit conversion, and the whole row
            ' then becomes a read failure.
            nRetDteA(1) = oRdr("lDte01")
            nRetDteA(2) = oRdr("lDte02")
            nRetDteA(3) = oRdr("lDte03")
            nRetDteA(4) = oRdr("lDte04")
            nRetDteA(5) = oRdr("lDte05")
            nRetDteA(6) = oRdr("lDte06")
            nRetDteA(7) = oRdr("lDte07")
            nRetDteA(8) = oRdr("lDte08")
            nRetDteA(9) = oRdr("lDte09")
            nRetDteA(10) = oRdr("lDte10")
            nRetDteA(11) = oRdr("lDte11")
            nRetDteA(12) = oRdr("lDte12")
            ' The date texts are produced from the numbers just read, with the same FormatDate
            ' arguments as the nVer 3 reader.
            qRetDteA(1) = FormatDate(nRetDteA(1), False, 11)
            qRetDteA(2) = FormatDate(nRetDteA(2), False, 11)
            qRetDteA(3) = FormatDate(nRetDteA(3), False, 11)
            qRetDteA(4) = FormatDate(nRetDteA(4), False, 11)
            qRetDteA(5) = FormatDate(nRetDteA(5), False, 11)
            qRetDteA(6) = FormatDate(nRetDteA(6), False, 11)
            qRetDteA(7) = FormatDate(nRetDteA(7), False, 11)
            qRetDteA(8) = FormatDate(nRetDteA(8), False, 11)
            qRetDteA(9) = FormatDate(nRetDteA(9), False, 11)
            qRetDteA(10) = FormatDate(nRetDteA(10), False, 11)
            qRetDteA(11) = FormatDate(nRetDteA(11), False, 11)
            qRetDteA(12) = FormatDate(nRetDteA(12), False, 11)

            dRetNumA(1) = oRdr("dNum01")
            dRetNumA(2) = oRdr("dNum02")
            dRetNumA(3) = oRdr("dNum03")
            dRetNumA(4) = oRdr("dNum04")
            dRetNumA(5) = oRdr("dNum05")
            dRetNumA(6) = oRdr("dNum06")
            dRetNumA(7) = oRdr("dNum07")
            dRetNumA(8) = oRdr("dNum08")
            dRetNumA(9) = oRdr("dNum09")
            dRetNumA(10) = oRdr("dNum10")
            dRetNumA(11) = oRdr("dNum11")
            dRetNumA(12) = oRdr("dNum12")

            ' nVer 4 files name the check columns bChk, which matches the destination column names
            ' in qZzv_SetSqlAax.
            bRetChkA(1) = oRdr("bChk01")
            bRetChkA(2) = oRdr("bChk02")
            bRetChkA(3) = oRdr("bChk03")
            bRetChkA(4) = oRdr("bChk04")
            bRetChkA(5) = oRdr("bChk05")
            bRetChkA(6) = oRdr("bChk06")
            bRetChkA(7) = oRdr("bChk07")
            bRetChkA(8) = oRdr("bChk08")
            bRetChkA(9) = oRdr("bChk09")
            bRetChkA(10) = oRdr("bChk10")
            bRetChkA(11) = oRdr("bChk11")
            bRetChkA(12) = oRdr("bChk12")

            qRetClpA(1) = ReplaceApostrophes(oRdr("qClpAabStr"))
            qRetClpA(2) = ReplaceApostrophes(oRdr("qClpAabDte"))
            ' Slot 3 stays empty and is written as the empty qClpEra column.
            qRetClpA(3) = ""
            qRetClpA(4) = ReplaceApostrophes(oRdr("qClpAabNum"))
            qRetClpA(5) = ReplaceApostrophes(oRdr("qClpAabChk"))

            ' Slots 1 to 5 must hold numeric text, because qZzv_SetSqlAax converts them with CLng
            ' or CDec. Slots 2 and 3 come from the stored lAahChkS and lAahDteLast, and slot 4
            ' from cAahSum.
            qRetInfA(1) = oRdr("lAahRowS")
            qRetInfA(2) = oRdr("lAahChkS")
            qRetInfA(3) = oRdr("lAahDteLast")
            qRetInfA(4) = oRdr("cAahSum")
            qRetInfA(5) = oRdr("lDteUpd")
            qRetInfA(6) = ReplaceApostrophes(oRdr("qOboe"))

            qRetXpdA(1) = ReplaceApostrophes(oRdr("qClpAaeStr"))
            qRetXpdA(2) = ReplaceApostrophes(oRdr("qClpAaeDte"))
            qRetXpdA(3) = ReplaceApostrophes(oRdr("qClpAaeNum"))
            qRetXpdA(4) = ReplaceApostrophes(oRdr("qClpAaeChk"))

            ' Read directly from the reader here. The nVer 3 reader reuses texts it had kept for
            ' its derived counts.
            qRetAahA(1) = ReplaceApostrophes(oRdr("qClpAahChk"))
            qRetAahA(2) = ReplaceApostrophes(oRdr("qClpAahDte"))
            qRetAahA(3) = ReplaceApostrophes(oRdr("qClpAahS01"))
            qRetAahA(4) = ReplaceApostrophes(oRdr("qClpAahS02"))
            qRetAahA(5) = ReplaceApostrophes(oRdr("qClpAahS03"))
            qRetAahA(6) = ReplaceApostrophes(oRdr("qClpAahS04"))
            qRetAahA(7) = ReplaceApostrophes(oRdr("qClpAahNum"))
            ' Slot 8 stays empty and is written as qClpAahNum2.
            qRetAahA(8) = ""

        Catch ex As Exception
            ' A failed read counts as one minor error, and the row takes no qIdz value.
            nRetCntV += 1
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv45AaxOld = bRet
    End Function

    ''' <summary>
    ''' Same class-name build as bZzv_Cnv35Cla, reading TblCla of kob40x00.mdb with the nVer 4
    ''' password. The result is one line per class in IniData.ClipboardClass.
    ''' </summary>
    Private Function bZzv_Cnv45Cla(ByVal oXlb As GcLabel, ByVal qPthFil As String) As Boolean
        Dim bRet As Boolean = False
        Dim nCntV As Integer = 0
        Dim nCla As Integer = 0
        Dim qClaA() As String
        Dim qCmm As String = ""
        Dim qTbl As String = "TblCla"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        ReDim qClaA(o1Max.MaxClasses + 1)

        With oXlb
            .Text = "クラスのコンバージョン中です・・・"
            .Refresh()
        End With

        '── 初期値 ────────────────────────────────────────────────
        For nCla = 1 To o1Max.MaxClasses
            ' Placeholders with full-width numbers make sure every class from 1 to MaxClasses has
            ' a line even without a table row.
            qClaA(nCla) = "＜クラス－" & StrConv(CStr(nCla), vbWide) & "＞"
        Next nCla

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lCla];"

            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob4, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Only class numbers 1 to MaxClasses are used. A repeated number keeps the
                        ' later row's name.
                        nCntV = n_Cchg(cOleRdr("lCla").ToString)
                        Select Case nCntV
                            Case 1 To o1Max.MaxClasses
                                qClaA(n_Cchg(cOleRdr("lCla").ToString)) = ReplaceApostrophes(cOleRdr("qCla").ToString.TrimEnd())
                        End Select
                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            '── 印刷文字列をつくる ────────────────────────────────────
            DataLoader.IniData.ClipboardClass = ""
            ' Joined in class order, one CRLF-terminated line per class, after every read has
            ' succeeded.
            For nCla = 1 To o1Max.MaxClasses
                DataLoader.IniData.ClipboardClass = DataLoader.IniData.ClipboardClass & qClaA(nCla) & vbCrLf
            Next nCla

        Catch ex As Exception
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv45Cla = bRet
    End Function

    ''' <summary>
    ''' Same group build as bZzv_Cnv35Grp for the nVer 4 master file. It produces line-aligned
    ''' class-number and name texts for groups 1 to MaxGroups.
    ''' </summary>
    Private Function bZzv_Cnv45Grp(ByVal oXlb As GcLabel, ByVal qPthFil As String) As Boolean

        Dim bRet As Boolean = False
        Dim nCla() As Integer
        Dim nCntV As Integer = 0
        Dim nGrp As Integer = 0
        Dim qGrpA() As String
        Dim qCmm As String = ""
        Dim qTbl As String = "TblGrp"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        ReDim nCla(o1Max.MaxGroups + 1)
        ReDim qGrpA(o1Max.MaxGroups + 1)

        With oXlb
            .Text = "グループのコンバージョン中です・・・"
            .Refresh()
        End With

        '── 初期値 ────────────────────────────────────────────────
        For nGrp = 1 To o1Max.MaxGroups
            ' Defaults of class 1 and a placeholder name apply to every group that has no row in
            ' TblGrp.
            nCla(nGrp) = 1
            qGrpA(nGrp) = "＜グループ－" & StrConv(CStr(nGrp), vbWide) & "＞"
        Next nGrp

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lGrp];"

            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob4, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Group numbers outside 1 to MaxGroups are ignored. For a duplicate, the
                        ' later row wins.
                        nCntV = n_Cchg(cOleRdr("lGrp").ToString)
                        Select Case nCntV
                            Case 1 To o1Max.MaxGroups
                                nCla(nCntV) = n_Cchg(cOleRdr("lCla").ToString)
                                ' nVer 4 files keep the group name in qNme. The nVer 3 routine
                                ' reads qGrp.
                                qGrpA(nCntV) = ReplaceApostrophes(cOleRdr("qNme").ToString.TrimEnd())
                        End Select
                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

            '── 印刷文字列をつくる ────────────────────────────────────
            DataLoader.IniData.ClipboardGroupClass = ""
            DataLoader.IniData.ClipboardGroupName = ""
            ' Both texts are built in one loop so that line n of each describes group n.
            For nGrp = 1 To o1Max.MaxGroups
                DataLoader.IniData.ClipboardGroupClass = DataLoader.IniData.ClipboardGroupClass & nCla(nGrp).ToString & vbCrLf
                DataLoader.IniData.ClipboardGroupName = DataLoader.IniData.ClipboardGroupName & qGrpA(nGrp) & vbCrLf
            Next nGrp

        Catch ex As Exception
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv45Grp = bRet
    End Function

    ''' <summary>
    ''' Runs bZzv_Cnv45HedCla for each class from 1 to MaxClasses and adds one per class to the
    ''' caller's counters. It always returns True.
    ''' </summary>
    Private Function bZzv_Cnv45Hed(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String,
                                   ByRef nRetCntO As Integer,
                                   ByRef nRetCntX As Integer) As Boolean
        Dim nCla As Integer = 0

        With oXlb
            .Text = "項目のコンバージョン中です・・・"
            .Refresh()
        End With

        '── 印刷文字列をつくる ────────────────────────────────────
        For nCla = 1 To o1Max.MaxClasses
            If bZzv_Cnv45HedCla(oXlb, qPthFil, nCla) Then
                nRetCntO += 1
            Else
                nRetCntX += 1
            End If
        Next nCla

        Return True

    End Function

    ''' <summary>
    ''' Same header rebuild as bZzv_Cnv35HedCla for one class of the nVer 4 master file. The
    ''' difference is that the per-item flags and the eight summary display flags are read from bHed
    ''' columns instead of being filled with "True". Line positions and counts are the same as in
    ''' the nVer 3 routine.
    ''' </summary>
    Private Function bZzv_Cnv45HedCla(ByVal oXlb As GcLabel, ByVal qPthFil As String, ByVal nCla As Integer) As Boolean
        Dim bRet As Boolean = False
        Dim nKta(13) As Integer
        Dim nNot As Integer = 0
        Dim nCntV As Integer = 0
        Dim qCmm As String = ""
        Dim qTbl As String = "TblHed"
        ' Slots 1 to 5 hold the labels for 0 to 4 decimal places. Slots 0 and 6 stay empty.
        Dim qKtaA(6) As String

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        qKtaA(1) = "小数桁０"
        qKtaA(2) = "小数桁１"
        qKtaA(3) = "小数桁２"
        qKtaA(4) = "小数桁３"
        qKtaA(5) = "小数桁４"

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' AND [lCla]=" & nCla.ToString & ";"

            ' A new connection is opened for each class.
            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob4, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    ' When several rows match, the last row read is the one left in Headers(nCla).
                    ' When no row matches, the header is unchanged and the result is still True.
                    Do While .Read

                        ' Each of the 12 decimal settings falls back to 1, the 0-decimal label,
                        ' when its value cannot be converted.
                        For nCntV = 1 To 12
                            Try
                                Select Case nCntV
                                    Case 1
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum01").ToString(), Integer)
                                    Case 2
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum02").ToString(), Integer)
                                    Case 3
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum03").ToString(), Integer)
                                    Case 4
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum04").ToString(), Integer)
                                    Case 5
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum05").ToString(), Integer)
                                    Case 6
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum06").ToString(), Integer)
                                    Case 7
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum07").ToString(), Integer)
                                    Case 8
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum08").ToString(), Integer)
                                    Case 9
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum09").ToString(), Integer)
                                    Case 10
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum10").ToString(), Integer)
                                    Case 11
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum11").ToString(), Integer)
                                    Case 12
                                        nKta(nCntV) = CType(cOleRdr("lKtaNum12").ToString(), Integer)
                                End Select
                            Catch ex As Exception
                                nKta(nCntV) = 1
                            End Try
                        Next nCntV

                        Try
                            ' The setting for the two numeric summary slots gets the same fallback
                            ' of 1.
                            nNot = CType(cOleRdr("lKtaAah").ToString(), Integer)

                        Catch ex As Exception
                            nNot = 1
                        End Try

                        With DataLoader.Headers(nCla)
                            ' 36 flag lines for the text items, read raw and trimmed, in the same
                            ' order as the 36 caption lines below.
                            .ClipboardAas1 = cOleRdr("bHedStr01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr12").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr13").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr14").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr15").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr16").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr17").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr18").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr19").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr20").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr21").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr22").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr23").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr24").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr25").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr26").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr27").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr28").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr29").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr30").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr31").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr32").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr33").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr34").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr35").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedStr36").ToString.TrimEnd() & vbCrLf

                            ' ClipboardAas2 stacks the date, number and check flags, 12 lines
                            ' each, for 36 lines in total.
                            .ClipboardAas2 = cOleRdr("bHedDte01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedDte12").ToString.TrimEnd() & vbCrLf

                            .ClipboardAas2 = .ClipboardAas2 &
                                        cOleRdr("bHedNum01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedNum12").ToString.TrimEnd() & vbCrLf

                            .ClipboardAas2 = .ClipboardAas2 &
                                        cOleRdr("bHedChk01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bHedChk12").ToString.TrimEnd() & vbCrLf

                            ' Captions are trimmed and passed through ReplaceApostrophes. Line n
                            ' matches line n of ClipboardAas1 and ClipboardIme.
                            .ClipboardHed1 = ReplaceApostrophes(cOleRdr("qHedStr01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr12").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr13").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr14").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr15").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr16").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr17").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr18").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr19").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr20").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr21").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr22").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr23").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr24").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr25").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr26").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr27").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr28").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr29").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr30").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr31").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr32").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr33").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr34").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr35").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedStr36").ToString.TrimEnd()) & vbCrLf

                            ' Three blocks of 12 captions, dates then numbers then checks,
                            ' matching the order of the blocks in ClipboardAas2.
                            .ClipboardHed2 = ReplaceApostrophes(cOleRdr("qHedDte01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedDte12").ToString.TrimEnd()) & vbCrLf

                            .ClipboardHed2 = .ClipboardHed2 &
                                        ReplaceApostrophes(cOleRdr("qHedNum01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedNum12").ToString.TrimEnd()) & vbCrLf

                            .ClipboardHed2 = .ClipboardHed2 &
                                        ReplaceApostrophes(cOleRdr("qHedChk01").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk02").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk03").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk04").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk05").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk06").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk07").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk08").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk09").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk10").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk11").ToString.TrimEnd()) & vbCrLf &
                                        ReplaceApostrophes(cOleRdr("qHedChk12").ToString.TrimEnd()) & vbCrLf

                            ' IME flags for the 36 text items, read raw and trimmed.
                            .ClipboardIme = cOleRdr("bImeStr01").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr02").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr03").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr04").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr05").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr06").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr07").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr08").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr09").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr10").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr11").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr12").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr13").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr14").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr15").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr16").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr17").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr18").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr19").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr20").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr21").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr22").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr23").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr24").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr25").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr26").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr27").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr28").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr29").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr30").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr31").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr32").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr33").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr34").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr35").ToString.TrimEnd() & vbCrLf &
                                        cOleRdr("bImeStr36").ToString.TrimEnd() & vbCrLf

                            '桁
                            .ClipboardNumKta = ""
                            ' For example, nKta of 1 gives the 0-decimal label. 0 or 6 leaves an
                            ' empty line, and a value outside 0 to 6 throws and the class counts
                            ' as failed.
                            For nCntV = 1 To 12
                                .ClipboardNumKta = .ClipboardNumKta & qKtaA(nKta(nCntV)) & vbCrLf
                            Next nCntV

                            .ClipboardNumCma = cOleRdr("bCmaNum01").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum02").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum03").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum04").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum05").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum06").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum07").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum08").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum09").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum10").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum11").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaNum12").ToString.TrimEnd() & vbCrLf

                            ' Eight display-flag lines for the summary slots, read from the
                            ' bHedAah columns in the order listed, so each line lines up with
                            ' ClipboardAahHed.
                            .ClipboardAahDsp = cOleRdr("bHedAah1").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah2").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah3").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah4").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah5").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah6").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah7").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bHedAah7").ToString.TrimEnd() & vbCrLf

                            ' Eight caption lines for the summary slots, in the column order
                            ' listed.
                            .ClipboardAahHed = ReplaceApostrophes(cOleRdr("qHedAah1").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah2").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah4").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah5").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah6").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah7").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah8").ToString.TrimEnd()) & vbCrLf &
                                          ReplaceApostrophes(cOleRdr("qHedAah8").ToString.TrimEnd()) & vbCrLf

                            .ClipboardAahIme = vbCrLf & vbCrLf &
                                          cOleRdr("bImeAah4").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah5").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah6").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bImeAah7").ToString.TrimEnd() & vbCrLf

                            .ClipboardAahKta = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                                          qKtaA(nNot) & vbCrLf &
                                          qKtaA(nNot) & vbCrLf

                            .ClipboardAahCma = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                                          cOleRdr("bCmaAah").ToString.TrimEnd() & vbCrLf &
                                          cOleRdr("bCmaAah").ToString.TrimEnd() & vbCrLf

                            ' Special-item counts and positions are converted from text by n_Cchg.
                            .nHedNot = n_Cchg(cOleRdr("lHedUnique").ToString())
                            .nHedZip = n_Cchg(cOleRdr("lHedZip").ToString())
                            .HedAdrCount = n_Cchg(cOleRdr("lHedAdr").ToString())
                            .HedSir1Count = n_Cchg(cOleRdr("lHedSir1").ToString())
                            .HedSir2Count = n_Cchg(cOleRdr("lHedSir2").ToString())
                            .HedSir3Count = n_Cchg(cOleRdr("lHedSir3").ToString())
                            .HedMalCount = n_Cchg(cOleRdr("lHedMail").ToString())
                            .nHedUrl = n_Cchg(cOleRdr("lHedUrl").ToString())
                        End With

                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' The class counts as failed. Fields assigned before the exception keep their new
            ' values.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_Cnv45HedCla = bRet
    End Function

    ''' <summary>
    ''' Adds the master rows of TblMas from the nVer 4 master file to the master files on disk.
    ''' Unlike the nVer 3 routine, each row carries its own class, and the clipboard text comes from
    ''' the qClpD column. Save failures raise nRetCntV.
    ''' </summary>
    Private Function bZzv_Cnv45Mas(ByVal oXlb As GcLabel,
                                   ByVal qPthFil As String,
                                   ByRef nRetCntV As Integer) As Boolean

        Dim bSts As Boolean = False
        Dim bRet As Boolean = False
        Dim nCla As Integer = 0
        Dim nKnd As Integer = 0
        Dim nGrp As Integer = 0

        Dim qClp As String = ""
        Dim qClpD As String = ""
        Dim qClpLod As String = ""
        Dim qFil As String = ""
        Dim qCmm As String = ""
        Dim qTbl As String = "TblMas"

        Dim cOleCmm As OleDb.OleDbCommand
        Dim cOleCnm As OleDb.OleDbConnection
        Dim cOleRdr As OleDb.OleDbDataReader

        With oXlb
            .Text = "マスタのコンバージョン中です・・・"
            .Refresh()
        End With

        Try

            '── SQL文をセット ──────────────────────────────────────────
            qCmm = "SELECT * FROM " & qTbl & " WHERE [qIdu]='" & z2Idu & "' ORDER BY [lKnd],[lCla];"

            cOleCnm = New OleDb.OleDbConnection
            cOleCmm = New OleDb.OleDbCommand
            '── データベースにコネクト ────────────────────────────────
            If Not bMdb_Open(cOleCnm, qPthFil, z2PwdKob4, 0, "") Then
                GoTo Exit_
            End If

            '── データを読込む ────────────────────────────────────────
            With cOleCmm
                .Connection = cOleCnm
                .CommandText = qCmm
                .CommandType = CommandType.Text

                cOleRdr = .ExecuteReader
                With cOleRdr

                    Do While .Read

                        ' Kind numbers are shifted down by 1000, so 2005 becomes 1005 and 3002
                        ' becomes 2002. A result outside 1001 to 1036 and 2001 to 2004, such as
                        ' 500 from 1500, is skipped.
                        nKnd = CType(cOleRdr("lKnd"), Integer) - 1000
                        Select Case nKnd
                            Case 1001 To 1036, 2001 To 2004
                                ' The class comes from the row, so the file name and the class
                                ' prefix added by qZzv_MasMak both follow it.
                                nCla = CType(cOleRdr("lCla"), Integer)
                                nGrp = CType(cOleRdr("lRowS"), Integer)
                                ' The conversion to String throws on DBNull, which ends the whole
                                ' step with False.
                                qClpD = CType(cOleRdr("qClpD"), String)

                                qFil = SheetHelpers.BuildMasterFileName(nKnd, nCla, False)
                                ' The load returns the file's current text, or an empty string
                                ' when the file is missing. A load failure skips the row without
                                ' counting it.
                                If bZzv_MasLod(qFil, qClpLod) Then
                                    qClp = qZzv_MasMak(nCla, qClpLod, qClpD)
                                    ' An unsaved file counts as one minor error and does not stop
                                    ' the loop.
                                    If Not bZzv_MasSve(qFil, qClp) Then
                                        nRetCntV += 1
                                    End If
                                End If
                        End Select

                    Loop

                End With

                cOleRdr.Close()
                .Dispose()
            End With

            With cOleCnm
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:

        bZzv_Cnv45Mas = bRet

    End Function

    ''' <summary>
    ''' Reads a master file's whole text for appending. When b_Dir1 succeeds and reports no file, it
    ''' returns True with an empty string so that a new file is started. Otherwise it reads the file
    ''' as Shift_JIS, passes the text through q_PwdDec and fails when q_PwdDec sets its flag or the
    ''' read throws.
    ''' </summary>
    Private Function bZzv_MasLod(ByVal qFilMas As String, ByRef qRetClp As String) As Boolean
        Dim bDec As Boolean = False
        Dim bExi As Boolean = False
        Dim bRet As Boolean = False

        '── ファイルの存在を調べる ────────────────────────────────
        If b_Dir1(qFilMas, bExi, 0, "") Then
            If Not bExi Then
                qRetClp = ""
                bRet = True
                GoTo Exit_
            End If
        End If

        '── データを読込む ────────────────────────────────────────
        Try

            Dim txr As System.IO.StreamReader
            ' Shift_JIS must match the encoding bZzv_MasSve writes with. Otherwise the text is not
            ' read back the same way.
            txr = New System.IO.StreamReader(qFilMas, System.Text.Encoding.GetEncoding("shift_jis"))
            With txr
                ' q_PwdDec receives the entire file contents at once. Its ByRef flag set to True
                ' means this load fails.
                qRetClp = q_PwdDec(.ReadToEnd, bDec)
                .Close()
                .Dispose()
            End With

            If bDec Then
                ' qRetClp already holds q_PwdDec's output at this point, but the False result
                ' makes the caller skip the row.
                GoTo Exit_
            End If

        Catch ex As Exception
            ' Any read error returns False, and the caller then leaves this master file unchanged.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:
        bZzv_MasLod = bRet

    End Function

    ''' <summary>
    ''' Overwrites a master file with the output of EncryptPassword for the merged text, in
    ''' Shift_JIS. It returns False when EncryptPassword sets its flag or the write throws.
    ''' </summary>
    Private Function bZzv_MasSve(ByVal qFilMas As String,
                                 ByVal qClp As String) As Boolean

        Dim bDec As Boolean = False
        Dim bRet As Boolean = False

        Try

            Dim txw As System.IO.StreamWriter
            ' The False argument makes the writer truncate the file rather than append, so the
            ' file ends up holding only the new full text.
            txw = New System.IO.StreamWriter(qFilMas, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With txw
                ' WriteLine adds a trailing CRLF after the single output string.
                .WriteLine(EncryptPassword(qClp, bDec))
                .Close()
                .Dispose()
            End With

            ' The file has already been written by this point. A True flag only changes the result
            ' to False, so the caller counts a minor error while the file keeps what was written.
            If bDec Then
                GoTo Exit_
            End If


        Catch ex As Exception
            ' A failure to create or write the file, for example because the path cannot be
            ' opened, counts as one minor error in the caller.
            GoTo Exit_
        End Try

        '正常終了
        bRet = True

        '異常終了
Exit_:

        bZzv_MasSve = bRet

    End Function

    ''' <summary>
    ''' Saves the state the earlier steps built up. The ini and hed data are written through
    ''' DataLoader.SaveData, and then SheetHelpers.aZzc_ClpDiv is called. It must run after the
    ''' class, group and header steps, because they fill the DataLoader texts that are saved here.
    ''' </summary>
    Private Function bZzv_Sve(ByVal oXlb As GcLabel) As Boolean

        Dim bRet As Boolean = False

        ' Shows the saving stage on the shared label, which RunConversion restores later.
        With oXlb
            .Text = "保存中です・・・"
            .Refresh()
        End With

        '── ini.txtを保存する ───────────────────────────────────────────────
        DummyFlag = DataLoader.SaveData("ini", "", "")

        '── hed.txtを保存する ───────────────────────────────────────────────
        DummyFlag = DataLoader.SaveData("hed", "", "")

        '── クリップボードからの生成 ──────────────────────────────────────────
        Call SheetHelpers.aZzc_ClpDiv()

        ' Returns True whatever SaveData or aZzc_ClpDiv did, because their results are not
        ' checked. The caller also discards this result.
        bRet = True

        bZzv_Sve = bRet

    End Function

    ''' <summary>
    ''' Builds the new master text by appending each non-empty row of qClpD to the loaded text,
    ''' prefixed with the class number and a tab. For example, with class 2, loaded text L and rows
    ''' A, empty, B, the result is L, then "2&lt;Tab&gt;A" plus CRLF, then "2&lt;Tab&gt;B" plus
    ''' CRLF.
    ''' </summary>
    Private Function qZzv_MasMak(ByVal nCla As Integer,
                                 ByVal qClpLod As String,
                                 ByVal qClpD As String) As String
        Dim nCnt As Integer = 0
        Dim nCntD As Integer = 0
        Dim qCla As String = ""
        Dim qRet As String = ""
        Dim qRowA() As String = New String(0) {}

        ' The prefix is built once, as the class number followed by a tab, and placed in front of
        ' every appended row.
        qCla = nCla.ToString & vbTab

        '── 入ってきたデータから空データはトル（多分クエリの設定を間違えた時に起きる）
        Call a_ClpAryRow(qClpD, nCntD, qRowA)

        ' The loaded text is kept as it is at the front, so existing master rows come first and
        ' the converted rows are added after them.
        qRet = qClpLod
        For nCnt = 1 To nCntD
            ' Empty rows are skipped. An all-empty qClpD therefore returns the loaded text
            ' unchanged.
            If qRowA(nCnt) <> "" Then
                qRet = qRet & qCla & qRowA(nCnt) & vbCrLf
            End If
        Next nCnt

        qZzv_MasMak = qRet

    End Function

    ''' <summary>
    ''' Builds the column list and VALUES part of the TblAax INSERT from the arrays filled by the
    ''' row readers. Each column name is added to qFld at the same time as its value is added to
    ''' qVal, so the two lists stay in the same order. Text values go inside single quotes. Numbers,
    ''' check flags and converted info values are written without quotes.
    ''' </summary>
    Private Function qZzv_SetSqlAax(ByVal qIdz As String,
                                    ByVal qStrA() As String,
                                    ByVal nDteA() As Integer,
                                    ByVal qDteA() As String,
                                    ByVal dNumA() As Double,
                                    ByVal bChkA() As Boolean,
                                    ByVal qClpA() As String,
                                    ByVal qInfA() As String,
                                    ByVal qXpdA() As String,
                                    ByVal qAahA() As String) As String
        Dim qRet As String = ""

        Dim qFld As String = ""
        Dim qVal As String = ""

        ' The qIdz value comes first, quoted. It is the dCst number the caller produced for this
        ' row.
        qFld = "[qIdz]"
        qVal = "'" & qIdz & "'"

        ' Columns with no source value are still listed and given an empty text, so the column
        ' list is always the same.
        qFld = qFld & ",[qAasX]"
        qVal = qVal & ",''"

        ' The 36 text items are read from slots 1 to 36. Slot 0 and slot 37 of qStrA are never
        ' used.
        qFld = qFld & ",[qStr01]"
        qVal = qVal & ",'" & qStrA(1) & "'"
        qFld = qFld & ",[qStr02]"
        qVal = qVal & ",'" & qStrA(2) & "'"
        qFld = qFld & ",[qStr03]"
        qVal = qVal & ",'" & qStrA(3) & "'"
        qFld = qFld & ",[qStr04]"
        qVal = qVal & ",'" & qStrA(4) & "'"
        qFld = qFld & ",[qStr05]"
        qVal = qVal & ",'" & qStrA(5) & "'"
        qFld = qFld & ",[qStr06]"
        qVal = qVal & ",'" & qStrA(6) & "'"
        qFld = qFld & ",[qStr07]"
        qVal = qVal & ",'" & qStrA(7) & "'"
        qFld = qFld & ",[qStr08]"
        qVal = qVal & ",'" & qStrA(8) & "'"
        qFld = qFld & ",[qStr09]"
        qVal = qVal & ",'" & qStrA(9) & "'"
        qFld = qFld & ",[qStr10]"
        qVal = qVal & ",'" & qStrA(10) & "'"
        qFld = qFld & ",[qStr11]"
        qVal = qVal & ",'" & qStrA(11) & "'"
        qFld = qFld & ",[qStr12]"
        qVal = qVal & ",'" & qStrA(12) & "'"
        qFld = qFld & ",[qStr13]"
        qVal = qVal & ",'" & qStrA(13) & "'"
        qFld = qFld & ",[qStr14]"
        qVal = qVal & ",'" & qStrA(14) & "'"
        qFld = qFld & ",[qStr15]"
        qVal = qVal & ",'" & qStrA(15) & "'"
        qFld = qFld & ",[qStr16]"
        qVal = qVal & ",'" & qStrA(16) & "'"
        qFld = qFld & ",[qStr17]"
        qVal = qVal & ",'" & qStrA(17) & "'"
        qFld = qFld & ",[qStr18]"
        qVal = qVal & ",'" & qStrA(18) & "'"
        qFld = qFld & ",[qStr19]"
        qVal = qVal & ",'" & qStrA(19) & "'"
        qFld = qFld & ",[qStr20]"
        qVal = qVal & ",'" & qStrA(20) & "'"
        qFld = qFld & ",[qStr21]"
        qVal = qVal & ",'" & qStrA(21) & "'"
        qFld = qFld & ",[qStr22]"
        qVal = qVal & ",'" & qStrA(22) & "'"
        qFld = qFld & ",[qStr23]"
        qVal = qVal & ",'" & qStrA(23) & "'"
        qFld = qFld & ",[qStr24]"
        qVal = qVal & ",'" & qStrA(24) & "'"
        qFld = qFld & ",[qStr25]"
        qVal = qVal & ",'" & qStrA(25) & "'"
        qFld = qFld & ",[qStr26]"
        qVal = qVal & ",'" & qStrA(26) & "'"
        qFld = qFld & ",[qStr27]"
        qVal = qVal & ",'" & qStrA(27) & "'"
        qFld = qFld & ",[qStr28]"
        qVal = qVal & ",'" & qStrA(28) & "'"
        qFld = qFld & ",[qStr29]"
        qVal = qVal & ",'" & qStrA(29) & "'"
        qFld = qFld & ",[qStr30]"
        qVal = qVal & ",'" & qStrA(30) & "'"
        qFld = qFld & ",[qStr31]"
        qVal = qVal & ",'" & qStrA(31) & "'"
        qFld = qFld & ",[qStr32]"
        qVal = qVal & ",'" & qStrA(32) & "'"
        qFld = qFld & ",[qStr33]"
        qVal = qVal & ",'" & qStrA(33) & "'"
        qFld = qFld & ",[qStr34]"
        qVal = qVal & ",'" & qStrA(34) & "'"
        qFld = qFld & ",[qStr35]"
        qVal = qVal & ",'" & qStrA(35) & "'"
        qFld = qFld & ",[qStr36]"
        qVal = qVal & ",'" & qStrA(36) & "'"

        ' Clipboard slot 1 goes to qClpStr. Slots 2, 3, 4 and 5 follow after the date, era, number
        ' and check blocks below.
        qFld = qFld & ",[qClpStr]"
        qVal = qVal & ",'" & qClpA(1) & "'"


        ' The date numbers are written without quotes. Their text forms follow in qDte01 to
        ' qDte12.
        qFld = qFld & ",[nDte01]"
        qVal = qVal & "," & nDteA(1).ToString
        qFld = qFld & ",[nDte02]"
        qVal = qVal & "," & nDteA(2).ToString
        qFld = qFld & ",[nDte03]"
        qVal = qVal & "," & nDteA(3).ToString
        qFld = qFld & ",[nDte04]"
        qVal = qVal & "," & nDteA(4).ToString
        qFld = qFld & ",[nDte05]"
        qVal = qVal & "," & nDteA(5).ToString
        qFld = qFld & ",[nDte06]"
        qVal = qVal & "," & nDteA(6).ToString
        qFld = qFld & ",[nDte07]"
        qVal = qVal & "," & nDteA(7).ToString
        qFld = qFld & ",[nDte08]"
        qVal = qVal & "," & nDteA(8).ToString
        qFld = qFld & ",[nDte09]"
        qVal = qVal & "," & nDteA(9).ToString
        qFld = qFld & ",[nDte10]"
        qVal = qVal & "," & nDteA(10).ToString
        qFld = qFld & ",[nDte11]"
        qVal = qVal & "," & nDteA(11).ToString
        qFld = qFld & ",[nDte12]"
        qVal = qVal & "," & nDteA(12).ToString

        ' The date texts from FormatDate are quoted, one per date number above.
        qFld = qFld & ",[qDte01]"
        qVal = qVal & ",'" & qDteA(1) & "'"
        qFld = qFld & ",[qDte02]"
        qVal = qVal & ",'" & qDteA(2) & "'"
        qFld = qFld & ",[qDte03]"
        qVal = qVal & ",'" & qDteA(3) & "'"
        qFld = qFld & ",[qDte04]"
        qVal = qVal & ",'" & qDteA(4) & "'"
        qFld = qFld & ",[qDte05]"
        qVal = qVal & ",'" & qDteA(5) & "'"
        qFld = qFld & ",[qDte06]"
        qVal = qVal & ",'" & qDteA(6) & "'"
        qFld = qFld & ",[qDte07]"
        qVal = qVal & ",'" & qDteA(7) & "'"
        qFld = qFld & ",[qDte08]"
        qVal = qVal & ",'" & qDteA(8) & "'"
        qFld = qFld & ",[qDte09]"
        qVal = qVal & ",'" & qDteA(9) & "'"
        qFld = qFld & ",[qDte10]"
        qVal = qVal & ",'" & qDteA(10) & "'"
        qFld = qFld & ",[qDte11]"
        qVal = qVal & ",'" & qDteA(11) & "'"
        qFld = qFld & ",[qDte12]"
        qVal = qVal & ",'" & qDteA(12) & "'"

        ' qClpEra receives slot 3, which both readers leave empty.
        qFld = qFld & ",[qClpDte]"
        qVal = qVal & ",'" & qClpA(2) & "'"
        qFld = qFld & ",[qClpEra]"
        qVal = qVal & ",'" & qClpA(3) & "'"


        ' Doubles are written with ToString and no quotes, one per number item.
        qFld = qFld & ",[dNum01]"
        qVal = qVal & "," & dNumA(1).ToString
        qFld = qFld & ",[dNum02]"
        qVal = qVal & "," & dNumA(2).ToString
        qFld = qFld & ",[dNum03]"
        qVal = qVal & "," & dNumA(3).ToString
        qFld = qFld & ",[dNum04]"
        qVal = qVal & "," & dNumA(4).ToString
        qFld = qFld & ",[dNum05]"
        qVal = qVal & "," & dNumA(5).ToString
        qFld = qFld & ",[dNum06]"
        qVal = qVal & "," & dNumA(6).ToString
        qFld = qFld & ",[dNum07]"
        qVal = qVal & "," & dNumA(7).ToString
        qFld = qFld & ",[dNum08]"
        qVal = qVal & "," & dNumA(8).ToString
        qFld = qFld & ",[dNum09]"
        qVal = qVal & "," & dNumA(9).ToString
        qFld = qFld & ",[dNum10]"
        qVal = qVal & "," & dNumA(10).ToString
        qFld = qFld & ",[dNum11]"
        qVal = qVal & "," & dNumA(11).ToString
        qFld = qFld & ",[dNum12]"
        qVal = qVal & "," & dNumA(12).ToString

        qFld = qFld & ",[qClpNum]"
        qVal = qVal & ",'" & qClpA(4) & "'"


        ' Booleans are written as True or False text, without quotes.
        qFld = qFld & ",[bChk01]"
        qVal = qVal & "," & bChkA(1).ToString
        qFld = qFld & ",[bChk02]"
        qVal = qVal & "," & bChkA(2).ToString
        qFld = qFld & ",[bChk03]"
        qVal = qVal & "," & bChkA(3).ToString
        qFld = qFld & ",[bChk04]"
        qVal = qVal & "," & bChkA(4).ToString
        qFld = qFld & ",[bChk05]"
        qVal = qVal & "," & bChkA(5).ToString
        qFld = qFld & ",[bChk06]"
        qVal = qVal & "," & bChkA(6).ToString
        qFld = qFld & ",[bChk07]"
        qVal = qVal & "," & bChkA(7).ToString
        qFld = qFld & ",[bChk08]"
        qVal = qVal & "," & bChkA(8).ToString
        qFld = qFld & ",[bChk09]"
        qVal = qVal & "," & bChkA(9).ToString
        qFld = qFld & ",[bChk10]"
        qVal = qVal & "," & bChkA(10).ToString
        qFld = qFld & ",[bChk11]"
        qVal = qVal & "," & bChkA(11).ToString
        qFld = qFld & ",[bChk12]"
        qVal = qVal & "," & bChkA(12).ToString

        qFld = qFld & ",[qClpChk]"
        qVal = qVal & ",'" & qClpA(5) & "'"

        ' Slot 6 of qInfA, the qOboe text, goes to qClpOboNor. The next two columns stay empty.
        qFld = qFld & ",[qClpOboNor]"
        qVal = qVal & ",'" & qInfA(6) & "'"

        qFld = qFld & ",[qClpOboCld]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qClpOboBak]"
        qVal = qVal & ",''"

        ' nXpdRowS is not taken from the row. Every inserted row gets o1Max.MaxExports.
        qFld = qFld & ",[nXpdRowS]"
        qVal = qVal & "," & o1Max.MaxExports.ToString

        qFld = qFld & ",[qClpXpdStr]"
        qVal = qVal & ",'" & qXpdA(1) & "'"

        qFld = qFld & ",[qClpXpdDte]"
        qVal = qVal & ",'" & qXpdA(2) & "'"

        qFld = qFld & ",[qClpXpdNum]"
        qVal = qVal & ",'" & qXpdA(3) & "'"

        qFld = qFld & ",[qClpXpdChk]"
        qVal = qVal & ",'" & qXpdA(4) & "'"

        qFld = qFld & ",[qClpBcd]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qBcdX]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qAabX]"
        qVal = qVal & ",''"


        ' CLng and CDec convert the info texts back into numbers here. Non-numeric text throws,
        ' and the caller counts the row as failed. For example, slot 4 holding "1234.5" is written
        ' as 1234.5.
        qFld = qFld & ",[nAahRowS]"
        qVal = qVal & "," & CLng(qInfA(1)).ToString
        qFld = qFld & ",[nAahChkS]"
        qVal = qVal & "," & CLng(qInfA(2)).ToString
        qFld = qFld & ",[nAahDteLast]"
        qVal = qVal & "," & CLng(qInfA(3)).ToString
        qFld = qFld & ",[dAahNum2]"
        qVal = qVal & "," & CDec(qInfA(4)).ToString

        ' The eight summary texts go to the qClpAah columns in slot order. Slot 8, which is always
        ' empty, becomes qClpAahNum2.
        qFld = qFld & ",[qClpAahChk]"
        qVal = qVal & ",'" & qAahA(1) & "'"

        qFld = qFld & ",[qClpAahDte]"
        qVal = qVal & ",'" & qAahA(2) & "'"

        qFld = qFld & ",[qClpAahStr1]"
        qVal = qVal & ",'" & qAahA(3) & "'"

        qFld = qFld & ",[qClpAahStr2]"
        qVal = qVal & ",'" & qAahA(4) & "'"

        qFld = qFld & ",[qClpAahStr3]"
        qVal = qVal & ",'" & qAahA(5) & "'"

        qFld = qFld & ",[qClpAahStr4]"
        qVal = qVal & ",'" & qAahA(6) & "'"

        qFld = qFld & ",[qClpAahNum1]"
        qVal = qVal & ",'" & qAahA(7) & "'"

        qFld = qFld & ",[qClpAahNum2]"
        qVal = qVal & ",'" & qAahA(8) & "'"

        qFld = qFld & ",[qAahX]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qExt]"
        qVal = qVal & ",''"

        qFld = qFld & ",[qExtX]"
        qVal = qVal & ",''"

        ' The update date comes from slot 5 through CLng. The time column is always written as 0.
        qFld = qFld & ",[nUpdDte]"
        qVal = qVal & "," & CLng(qInfA(5)).ToString
        qFld = qFld & ",[nUpdTme]"
        qVal = qVal & ",0"

        ' The result starts with a space, so the caller can append it directly after "INSERT INTO
        ' TblAax" and end it with a semicolon.
        qRet = " (" & qFld & ") VALUES (" & qVal & ")"

        qZzv_SetSqlAax = qRet
    End Function

End Module
