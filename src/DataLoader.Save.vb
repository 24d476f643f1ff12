Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

Partial Module DataLoader

#Region "★保存処理"
    ''' <summary>
    ''' Saves the record shown on the entry screen, then copies the saved values into the in-memory
    ''' list array and the entry grid. Both happen only after the update has been committed and the
    ''' connection closed. Any failure returns False, with the error number and text in nRetErr and
    ''' qRetErr.
    ''' </summary>
    Private Function SaveAaxRecord(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveAaxRecord = False
        Dim qSetSql As String = ""
        Dim nWrtRow As Integer
        Dim nDatMur As Integer
        Dim nDatMit As Integer
        Dim nSgn As Integer
        Dim nCnt As Integer
        Dim n As Integer
        Dim dSryKei As Double

        Dim qIdz As String = ""
        Dim qCmtXtd As String = ""
        Dim qZipXtd As String = ""
        ' Indexes run 0 to 73. qZzf_SetSqlAax fills 1 to 72, and the loop further down copies
        ' exactly those.
        Dim qColVal(73) As String
        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection
        Dim oTrn As OleDbTransaction

        oTrn = Nothing
        oCnn = Nothing
        oCmd = Nothing

        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            ' The file is the one for the current group. If the open fails, the function returns
            ' False with the error from bMdb_Open, and oTrn is still Nothing when cleanup runs.
            If Not bMdb_Open(oCnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
            End With

            '更新
            With MainWindow
                .LeftExpander.Focus()
                ' The arguments match qZzf_SetSqlAax by position. nSgn gets the expense row count,
                ' nDatMur the history row count, nDatMit the checked history row count, nCnt the
                ' last history date as a number, and dSryKei the second history amount. qCmtXtd
                ' and qZipXtd get the update date and time as text.
                qSetSql = qZzf_SetSqlAax(nSgn, nDatMur, nDatMit, nCnt, dSryKei, qIdz, qCmtXtd, qZipXtd, qColVal)
                With oCmd
                    ' The SET text already holds its values as literals, so the only placeholder
                    ' is the key. OleDb binds placeholders by position, so the single parameter
                    ' fills it.
                    .CommandText = "UPDATE TblAax SET " & qSetSql & " WHERE [qIdz]=?;"
                    .Parameters.AddWithValue("@qIdz", qIdz)
                    .CommandType = CommandType.Text
                    ' The transaction begins only after both windows have been read. A failure
                    ' while building the SQL therefore leaves no transaction to roll back.
                    oTrn = oCnn.BeginTransaction
                    .Transaction = oTrn
                    .ExecuteNonQuery()
                    oTrn.Commit()
                End With

                ' Setting the command to Nothing makes the cleanup below skip it.
                oCmd.Dispose()
                oCmd = Nothing
                'DBクローズ
                If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                    Exit Try
                End If

                'グリッド描画
                With ListWindow.GridSheet
                    '書込み行
                    nWrtRow = .ActivePosition.Row + 1
                    'グリッドに格納する列配列値を作成する
                    For n = 1 To 72
                        ' Each value moves two columns to the right: n = 1 lands in column 3, and
                        ' n = 72 in column 74.
                        q1AasA(n + 2, nWrtRow) = qColVal(n)
                    Next
                    q1AasA(77, nWrtRow) = nDatMur.ToString
                    q1AasA(78, nWrtRow) = nDatMit.ToString
                    ' nCnt comes back from qZzf_SetSqlAax as a numeric date. It is turned back
                    ' into text with format code 11, the same code the entry screen uses for its
                    ' update date.
                    q1AasA(79, nWrtRow) = FormatDate(nCnt, False, 11)
                    q1AasA(80, nWrtRow) = dSryKei.ToString
                    q1AasA(83, nWrtRow) = qCmtXtd
                    q1AasA(85, nWrtRow) = nSgn.ToString
                    q1AasA(86, nWrtRow) = qIdz

                    Dim oFrmAab As Aab1Form = EntryWindow
                    ' The saved update date goes back into column 11, row 12, and the time into
                    ' q1UpdTme. These are the two values qZzf_SetSqlAax reuses when the update box
                    ' is unchecked, so the next such save keeps them.
                    SheetHelper.aXta_SetTxt(oFrmAab.XtaAab1, 11, 12, qCmtXtd, 1)
                    q1UpdTme = qZipXtd

                End With
            End With

            ' This line runs only when the commit, the close and the grid copy have all finished
            ' without error.
            SaveAaxRecord = True

        Catch ex As Exception
            ' Inside this Catch, Err holds the caught exception, so its number and text go back to
            ' the caller.
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            ' Rollback runs only when the result is still False. If the open failed, oTrn is
            ' Nothing, and the empty Catch absorbs the error. If the commit succeeded but the
            ' close failed, Rollback on the committed transaction throws, and the committed data
            ' stays.
            With oTrn
                If Not SaveAaxRecord Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            ' On success bMdb_Close has already run, so the connection is disposed here only on
            ' the failure paths.
            If Not SaveAaxRecord AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes every row of ChangeRange back to TblAax in one transaction. qZzf_SetSqlChgScc builds
    ''' the SET clause for each row and returns that row's key through qIdz.
    ''' </summary>
    Private Function SaveChangedRows(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveChangedRows = False
        Dim nRen As Integer
        Dim qSetSql As String = ""
        Dim qIdz As String = ""

        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection
        Dim oTrn As OleDbTransaction

        oTrn = Nothing
        oCmd = Nothing
        oCnn = Nothing
        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            If Not bMdb_Open(oCnn, q1FilA(o1App.nGrpNow), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
                ' One transaction covers every row of the range, so the whole range is saved or
                ' none of it is.
                oTrn = oCnn.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text

            End With

            '更新
            With ChangeRange
                ' If nRowStt is greater than nRowEnd, the loop runs zero times, and the empty
                ' transaction is still committed.
                For nRen = .nRowStt To .nRowEnd
                    qSetSql = qZzf_SetSqlChgScc(nRen, qIdz)
                    With oCmd
                        .CommandText = "UPDATE TblAax SET " & qSetSql & " WHERE [qIdz]=?;"
                        ' Clearing keeps exactly one parameter for the one placeholder. Without
                        ' it, each pass would add another parameter to the same command.
                        .Parameters.Clear()
                        .Parameters.AddWithValue("@qIdz", qIdz)
                        .ExecuteNonQuery()
                    End With
                Next nRen
                ' Commit runs once, after the last row. An exception on any row jumps past it, and
                ' the cleanup rolls the range back.
                oTrn.Commit()

                oCmd.Dispose()
                oCmd = Nothing
                'DBクローズ
                If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                    Exit Try
                End If

            End With

            SaveChangedRows = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            With oTrn
                If Not SaveChangedRows Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If Not SaveChangedRows AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes four clipboard widths per class to q1FilCol, one value per line. A file with N
    ''' classes therefore has 4 × N lines, which must be read back in the same order.
    ''' </summary>
    Private Function bZzf_SveCol(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        bZzf_SveCol = False
        Dim sw As StreamWriter = Nothing
        Dim nCls As Integer
        Try
            ' False overwrites the file instead of appending, and the text is written as
            ' Shift_JIS. Because the old content is replaced at once, a failure partway leaves
            ' only the lines already written.
            sw = New StreamWriter(q1FilCol, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With sw
                For nCls = 1 To o1Max.MaxClasses
                    .WriteLine(o1ColA(nCls).AasClipboardWidth)
                    .WriteLine(o1ColA(nCls).AabClipboardWidth)
                    .WriteLine(o1ColA(nCls).AahClipboardWidth)
                    .WriteLine(o1ColA(nCls).XpdClipboardWidth)
                Next nCls
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            Try
                If sw IsNot Nothing Then sw.Dispose()
            Catch
            End Try
            Exit Function

        End Try

        bZzf_SveCol = True

    End Function

    ''' <summary>
    ''' Replaces the header rows in the shared database file q1FilA(0) with one row per class. The
    ''' delete and every insert share one transaction.
    ''' </summary>
    Private Function SaveHeaderTable(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveHeaderTable = False
        Dim nCls As Integer
        Dim qSetSql As String = ""

        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection
        Dim oTrn As OleDbTransaction

        oTrn = Nothing
        oCmd = Nothing
        oCnn = Nothing
        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            ' Index 0 is used here, not the current group's file.
            If Not bMdb_Open(oCnn, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
                oTrn = oCnn.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text

                'クリア
                .CommandText = "DELETE FROM TblHed WHERE [qIdz]='1000000000000000';"
                ' Any stored row with this fixed key is removed first, so saving twice does not
                ' duplicate the rows. If a later insert fails, the rollback brings the deleted
                ' rows back.
                .ExecuteNonQuery()

                '追加
                For nCls = 1 To o1Max.MaxClasses
                    qSetSql = qZzf_SetSqlHed(nCls)
                    ' No space or column list is added here, so qSetSql must supply everything
                    ' that follows the table name.
                    .CommandText = "INSERT INTO TblHed" & qSetSql & ";"
                    .ExecuteNonQuery()
                Next nCls
                oTrn.Commit()

                oCmd.Dispose()
                oCmd = Nothing
            End With
            'DBクローズ
            If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                Exit Try
            End If

            SaveHeaderTable = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            With oTrn
                If Not SaveHeaderTable Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If Not SaveHeaderTable AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes qClp to a TSV file whose path is built from the current record's key. Any existing
    ''' file at that path is replaced.
    ''' </summary>
    Private Function bZzf_SveImg(ByVal qClp As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        bZzf_SveImg = False
        Dim qFilPth As String = ""
        Dim qIdz As String = ""
        Dim sw As StreamWriter = Nothing

        Try
            qIdz = GetCurrentId()
            'パスを取得
            qFilPth = BuildImageFileName(-1, qIdz, ".tsv", False)
            'TSVの書出し
            sw = New StreamWriter(qFilPth, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With sw
                ' WriteLine appends a line break after the text, so the file always ends with one.
                .WriteLine(qClp)
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            Try
                If sw IsNot Nothing Then sw.Dispose()
            Catch
            End Try
            Exit Function
        End Try

        bZzf_SveImg = True

    End Function

    ''' <summary>
    ''' Replaces the single settings row of TblIni in the shared database. This is the same
    ''' delete-then-insert pattern as SaveHeaderTable, inside one transaction.
    ''' </summary>
    Private Function SaveIniTable(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveIniTable = False
        Dim qSetSql As String = ""
        Dim oTrn As OleDbTransaction


        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection

        oTrn = Nothing
        oCmd = Nothing
        oCnn = Nothing
        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            If Not bMdb_Open(oCnn, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
                oTrn = oCnn.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text

                'SQLを作成
                qSetSql = qZzf_SetSqlIni()
                'クリア
                .CommandText = "DELETE FROM TblIni WHERE [qIdz]='1000000000000000';"
                ' The SQL was built before this delete runs, so an exception from qZzf_SetSqlIni
                ' happens before anything in the table changes.
                .ExecuteNonQuery()

                '追加
                .CommandText = "INSERT INTO TblIni" & qSetSql & ";"
                .ExecuteNonQuery()
                oTrn.Commit()

                oCmd.Dispose()
                oCmd = Nothing
            End With
            'DBクローズ
            If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                Exit Try
            End If

            SaveIniTable = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            With oTrn
                If Not SaveIniTable Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If Not SaveIniTable AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Writes the local settings to q1FilLcl, one value per line. The line order is the file
    ''' format.
    ''' </summary>
    Private Function SaveLocalSettings(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        SaveLocalSettings = False
        Dim sw As StreamWriter = Nothing

        Try
            sw = New StreamWriter(q1FilLcl, False, System.Text.Encoding.GetEncoding("shift_jis"))

            With sw
                ' A reader that goes line by line must follow exactly this order, so a new setting
                ' belongs at the same position in both. Any value containing a line break would
                ' take extra lines and shift every value after it.
                .WriteLine(LocalSettings.JumpAasIndex)
                .WriteLine(LocalSettings.JumpPreviousIndex)
                .WriteLine(LocalSettings.nAasFixColS)
                .WriteLine(LocalSettings.StartAaxComboIndex)
                .WriteLine(LocalSettings.FindImeChecked)
                .WriteLine(LocalSettings.IpfImeChecked)
                .WriteLine(LocalSettings.IpfBcfComboIndex)
                .WriteLine(LocalSettings.SirCopChecked)
                .WriteLine(LocalSettings.bChkZipPrf)
                .WriteLine(LocalSettings.bChkZipWid)
                .WriteLine(LocalSettings.bChkMveTab)
                .WriteLine(LocalSettings.MoveEntryChecked)
                .WriteLine(LocalSettings.FolderDio)
                .WriteLine(LocalSettings.qFolImg)
                .WriteLine(LocalSettings.nCboImgSiz)
                .WriteLine(LocalSettings.nCboImgMod)
                .WriteLine(LocalSettings.UniChecked)
                .WriteLine(LocalSettings.DiaFinishChecked)
                .WriteLine(LocalSettings.nCboBakAuto)
                .WriteLine(LocalSettings.ConsoleBackupComboIndex)
                .WriteLine(LocalSettings.HedScheduleComboIndex)
                .WriteLine(LocalSettings.ScheduleGroupComboIndex)
                .WriteLine(LocalSettings.nSkdDayS)
                .WriteLine(LocalSettings.ScheduleStartChecked)
                .WriteLine(LocalSettings.AabMailComboIndex)
                .WriteLine(LocalSettings.MailAddress)
                .WriteLine(LocalSettings.MailName)
                .WriteLine(LocalSettings.MailTitle)
                .WriteLine(LocalSettings.MailNameChecked)
                .WriteLine(LocalSettings.MailSmtpServer)
                .WriteLine(LocalSettings.qMlxPort)
                .WriteLine(LocalSettings.MailUser)
                ' Only the mail password passes through EncryptPassword before it is written.
                .WriteLine(EncryptPassword(LocalSettings.MailPassword, False))
                .WriteLine(LocalSettings.MailBcc)
                .WriteLine(LocalSettings.DlsChecked)
                .WriteLine(LocalSettings.DlhChecked)
                .WriteLine(LocalSettings.FindFuzzy)
                .WriteLine(LocalSettings.IpfHedIndex)
                .WriteLine(LocalSettings.IpfFuzzy)
                .WriteLine(LocalSettings.IpfAabEnabled)
                .WriteLine(LocalSettings.nBcfLenS)
                .WriteLine(LocalSettings.BcfAabEnabled)
                .WriteLine(LocalSettings.MasterFuzzy)
                .WriteLine(LocalSettings.MasterLearn)
                .WriteLine(LocalSettings.bMasDel)
                .WriteLine(LocalSettings.FileDio)
                .WriteLine(LocalSettings.MarkFieldComboIndex)
                .WriteLine(LocalSettings.MarkDataComboIndex)
                .WriteLine(q_ClpCrlfTab(1, LocalSettings.ClipboardImportCombo))
                .WriteLine(q_ClpCrlfTab(1, LocalSettings.qClpExpChk1))
                .WriteLine(q_ClpCrlfTab(1, LocalSettings.qClpExpChk2))
                .WriteLine(LocalSettings.bExpAah)
                .WriteLine(LocalSettings.AasField1Index)
                .WriteLine(LocalSettings.AasOrder1)
                .WriteLine(LocalSettings.AasField2Index)
                .WriteLine(LocalSettings.AasOrder2)
                .WriteLine(LocalSettings.AasField3Index)
                .WriteLine(LocalSettings.AasOrder3)
                .WriteLine(LocalSettings.AahFieldIndex)
                .WriteLine(LocalSettings.AahOrder)
                .WriteLine(LocalSettings.SirCopText1)
                .WriteLine(LocalSettings.SirCopText2)
                .WriteLine(LocalSettings.SirCopText3)
                .WriteLine(LocalSettings.SirPerText1)
                .WriteLine(LocalSettings.SirPerText2)
                .WriteLine(LocalSettings.SirPerText3)
                .WriteLine(LocalSettings.bChkPaper)
                .WriteLine(LocalSettings.bChkPdfDetail)
                .WriteLine(LocalSettings.BcdComboIndex)
                .WriteLine(LocalSettings.bPrnMono)
                .WriteLine(LocalSettings.bPrvCustom)
                .WriteLine(LocalSettings.dPrvZoom)
                .WriteLine(LocalSettings.ClipboardAabWidth)
                .WriteLine(LocalSettings.ClipboardAahWidth)
                .WriteLine(LocalSettings.ClipboardXpdWidth)
                .WriteLine(LocalSettings.BcdCdChecked)
                .WriteLine(LocalSettings.BcfEditComboIndex)
                .WriteLine(LocalSettings.bExpHed)
                .WriteLine(LocalSettings.bExpUpd)
                .WriteLine(LocalSettings.nCboMap)
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            Try
                If sw IsNot Nothing Then sw.Dispose()
            Catch
            End Try
            Exit Function
        End Try

        SaveLocalSettings = True
    End Function

    ''' <summary>
    ''' Writes the mail body q1MlxBody to q1FilMal as one WriteLine. A body with several lines keeps
    ''' them, and one extra line break is added at the end.
    ''' </summary>
    Private Function SaveMailBody(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        SaveMailBody = False
        Dim sw As StreamWriter = Nothing

        Try
            sw = New StreamWriter(q1FilMal, False, System.Text.Encoding.GetEncoding("shift_jis"))

            With sw
                .WriteLine(q1MlxBody)
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            Try
                If sw IsNot Nothing Then sw.Dispose()
            Catch
            End Try
            Exit Function
        End Try

        SaveMailBody = True

    End Function

    ''' <summary>
    ''' Writes the whole master text for the current kind and class, passed through EncryptPassword,
    ''' to a file whose path is built from those two values.
    ''' </summary>
    Private Function SaveMasterFile(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SaveMasterFile = False
        Dim bKeySec As Boolean = False
        Dim qFilPth As String = ""
        Dim sw As StreamWriter = Nothing

        'パスを取得
        qFilPth = BuildMasterFileName(MasterData.MasterKind, MasterData.MasterClass, False)
        ' The path is built before the Try, so an exception from BuildMasterFileName goes straight
        ' to the caller instead of filling nRetErr.
        Try
            sw = New StreamWriter(qFilPth, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With sw
                .WriteLine(EncryptPassword(MasterData.qClpAll, bKeySec))
                .Close()
                .Dispose()
            End With
            ' When bKeySec is True after the write, the error outputs are filled, yet the function
            ' still returns True. Callers must check nRetErr as well as the result to see this
            ' case.
            If bKeySec Then
                nRetErr = -1
                qRetErr = "独自セキュリティエラーが発生しました。"
            End If

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            Try
                If sw IsNot Nothing Then sw.Dispose()
            Catch
            End Try
            Exit Function
        End Try

        SaveMasterFile = True
    End Function

    ''' <summary>
    ''' Writes two TSV files for the current record: qClpP to the path built with -2, and qClpT to
    ''' the path built with -3.
    ''' </summary>
    Private Function bZzf_SvePdf(ByVal qClpP As String, ByVal qClpT As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        bZzf_SvePdf = False
        Dim qFilPth As String = ""
        Dim qFilPthT As String = ""
        Dim qIdz As String = ""
        Dim sw As StreamWriter = Nothing, swt As StreamWriter = Nothing

        Try
            qIdz = GetCurrentId()
            '用紙載せパスを取得
            qFilPth = BuildImageFileName(-2, qIdz, ".tsv", False)
            'タイトル載せパスを取得
            qFilPthT = BuildImageFileName(-3, qIdz, ".tsv", False)
            '用紙載せTSVの書出し
            sw = New StreamWriter(qFilPth, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With sw
                .WriteLine(qClpP)
                .Close()
                .Dispose()
            End With
            'タイトル載せTSVの書出し
            swt = New StreamWriter(qFilPthT, False, System.Text.Encoding.GetEncoding("shift_jis"))
            With swt
                .WriteLine(qClpT)
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
            ' Dispose on a writer that is already closed does nothing, so both writers can be
            ' disposed whichever one failed.
            Try
                If sw IsNot Nothing Then sw.Dispose()
                If swt IsNot Nothing Then swt.Dispose()
            Catch
            End Try
            Exit Function
        End Try

        bZzf_SvePdf = True

    End Function

    ''' <summary>
    ''' Replaces the preset row of TblPrs in the shared database. The delete and the insert share
    ''' one transaction, like SaveIniTable.
    ''' </summary>
    Private Function SavePresetTable(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SavePresetTable = False
        Dim qSetSql As String = ""
        Dim oTrn As OleDbTransaction

        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection

        oTrn = Nothing
        oCmd = Nothing
        oCnn = Nothing
        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            If Not bMdb_Open(oCnn, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
                oTrn = oCnn.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text

                'SQLを作成
                qSetSql = qZzf_SetSqlPrs()
                'クリア
                .CommandText = "DELETE FROM TblPrs WHERE [qIdz]='1000000000000000';"
                .ExecuteNonQuery()

                '追加
                .CommandText = "INSERT INTO TblPrs" & qSetSql & ";"
                .ExecuteNonQuery()
                oTrn.Commit()

                oCmd.Dispose()
                oCmd = Nothing
            End With
            'DBクローズ
            If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                Exit Try
            End If

            SavePresetTable = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            With oTrn
                If Not SavePresetTable Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If Not SavePresetTable AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Replaces the password rows of kind nKnd in the shared database. With nKnd omitted, kind 0 is
    ''' used.
    ''' </summary>
    Private Function SavePasswordTable(ByRef nRetErr As Integer, ByRef qRetErr As String, Optional ByVal nKnd As Integer = 0) As Boolean
        SavePasswordTable = False
        Dim qSetSql As String = ""
        Dim oTrn As OleDbTransaction

        Dim oCmd As OleDbCommand
        Dim oCnn As OleDbConnection

        oTrn = Nothing
        oCmd = Nothing
        oCnn = Nothing
        Try
            'DBオープン
            oCnn = New OleDbConnection

            oCmd = New OleDbCommand
            If Not bMdb_Open(oCnn, q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) Then
                Exit Try
            End If

            'コマンド設定
            With oCmd
                .Connection = oCnn
                oTrn = oCnn.BeginTransaction
                .Transaction = oTrn
                .CommandType = CommandType.Text

                'SQLを作成
                qSetSql = qZzf_SetSqlPwd(nKnd)
                'クリア
                .CommandText = "DELETE FROM TblPwd WHERE [nKnd]=" & nKnd & ";"
                ' Only rows of the given kind are deleted, so saving one kind leaves the other
                ' kinds in place.
                .ExecuteNonQuery()

                '追加
                .CommandText = "INSERT INTO TblPwd" & qSetSql & ";"
                .ExecuteNonQuery()
                oTrn.Commit()

                oCmd.Dispose()
                oCmd = Nothing
            End With
            'DBクローズ
            If Not bMdb_Close(oCnn, nRetErr, qRetErr) Then
                Exit Try
            End If

            SavePasswordTable = True

        Catch ex As Exception
            nRetErr = Err.Number
            qRetErr = Err.Description
        End Try

        'トランザクション解放
        Try
            With oTrn
                If Not SavePasswordTable Then .Rollback()
                .Dispose()
            End With
        Catch ex As Exception
        End Try

        'コマンド・接続解放
        Try
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If Not SavePasswordTable AndAlso oCnn IsNot Nothing Then oCnn.Dispose()
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Saves each group's password data and then the kind 1 entry through SavePasswordTable. Every
    ''' save is attempted even after an earlier one fails.
    ''' </summary>
    Private Function SavePasswordGroups(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        SavePasswordGroups = False
        Dim nCls As Integer
        Dim bArrErr As Boolean = False

        For nCls = 1 To o1Max.MaxGroups
            ' A failure only sets bArrErr and does not stop the loop. Every call shares nRetErr
            ' and qRetErr, so after several failures they hold whatever the last call wrote.
            If Not SavePasswordGroup(nCls, LinkStringArray(nCls), nRetErr, qRetErr) Then
                bArrErr = True
            End If
        Next nCls
        ' 管理パスワード
        If Not SavePasswordTable(nRetErr, qRetErr, 1) Then
            bArrErr = True
        End If
        ' The result is True only when every group save and the kind 1 save succeeded.
        If bArrErr Then
            Exit Function
        End If

        SavePasswordGroups = True

    End Function


#End Region

End Module
