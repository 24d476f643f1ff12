' Builds the column and value lists for copying a TblAax row, moves or copies a record's image,
' PDF and TSV files from one key to another, creates two tables in a group's database file, counts
' TblAax rows per group, and exports records for a class. Group database files are chosen by group
' number through q1FilA and opened with the same password, and each function opens and closes its
' own connection. LoadGroupLinkCounts fills the shared LinkIntArray, which ExportClassRecords
' reads, so it has to run first. The functions report failure by returning False, with an error
' number and text in their ByRef arguments.
Option Strict Off
Option Explicit On

Partial Module DataLoader
    ''' <summary>
    ''' Produces two matching comma-separated strings, the bracketed column names and their SQL
    ''' literals, in the same order, for the caller to place into an INSERT statement. Both ByRef
    ''' outputs are overwritten from the start, not appended to.
    ''' </summary>
    Private Sub BuildInsertSql( _
    ByVal oRdr As System.Data.OleDb.OleDbDataReader, _
    ByVal qIdz As String, _
    ByRef qRetSqlFld As String, _
    ByRef qRetSqlVal As String)

        ' The key comes from the qIdz argument, and the reader's own qIdz column is never read, so
        ' the row can be written under a different key. Single quotes are doubled inside the
        ' literal: O'Neil becomes 'O''Neil'.
        qRetSqlFld = "[qIdz]"
        qRetSqlVal = "'" & qIdz.Replace("'", "''") & "'"

        ' Each quoted column follows this pattern: read by name, converted with ToString, quotes
        ' doubled, then wrapped in quotes. A column added here needs its name and its value
        ' appended together, or the two lists fall out of step and the values land in the wrong
        ' columns or no longer match in count.
        qRetSqlFld = qRetSqlFld & ",[qAasX]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qAasX").ToString.Replace("'", "''") & "'"

        qRetSqlFld = qRetSqlFld & ",[qStr01]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr01").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr02]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr02").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr03]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr03").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr04]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr04").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr05]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr05").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr06]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr06").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr07]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr07").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr08]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr08").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr09]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr09").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr10]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr10").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr11]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr11").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr12]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr12").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr13]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr13").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr14]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr14").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr15]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr15").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr16]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr16").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr17]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr17").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr18]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr18").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr19]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr19").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr20]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr20").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr21]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr21").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr22]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr22").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr23]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr23").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr24]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr24").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr25]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr25").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr26]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr26").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr27]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr27").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr28]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr28").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr29]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr29").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr30]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr30").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr31]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr31").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr32]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr32").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr33]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr33").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr34]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr34").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr35]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr35").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qStr36]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qStr36").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpStr]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpStr").ToString.Replace("'", "''") & "'"

        ' The nDte columns are appended without quotes or quote doubling, so the database reads
        ' whatever text ToString gives as a bare literal.
        qRetSqlFld = qRetSqlFld & ",[nDte01]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte01").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte02]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte02").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte03]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte03").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte04]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte04").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte05]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte05").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte06]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte06").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte07]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte07").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte08]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte08").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte09]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte09").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte10]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte10").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte11]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte11").ToString
        qRetSqlFld = qRetSqlFld & ",[nDte12]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nDte12").ToString

        ' The qDte columns, unlike the nDte ones just above, go in as quoted text.
        qRetSqlFld = qRetSqlFld & ",[qDte01]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte01").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte02]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte02").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte03]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte03").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte04]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte04").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte05]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte05").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte06]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte06").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte07]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte07").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte08]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte08").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte09]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte09").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte10]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte10").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte11]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte11").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qDte12]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qDte12").ToString.Replace("'", "''") & "'"

        qRetSqlFld = qRetSqlFld & ",[qClpDte]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpDte").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpEra]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpEra").ToString.Replace("'", "''") & "'"

        ' The dNum columns are unquoted like the nDte ones, taking the text ToString returns for
        ' the reader's value.
        qRetSqlFld = qRetSqlFld & ",[dNum01]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum01").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum02]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum02").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum03]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum03").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum04]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum04").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum05]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum05").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum06]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum06").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum07]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum07").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum08]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum08").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum09]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum09").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum10]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum10").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum11]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum11").ToString
        qRetSqlFld = qRetSqlFld & ",[dNum12]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dNum12").ToString

        qRetSqlFld = qRetSqlFld & ",[qClpNum]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpNum").ToString.Replace("'", "''") & "'"

        ' The bChk values are also appended unquoted, as the text ToString produces for each
        ' stored value.
        qRetSqlFld = qRetSqlFld & ",[bChk01]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk01").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk02]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk02").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk03]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk03").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk04]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk04").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk05]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk05").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk06]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk06").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk07]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk07").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk08]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk08").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk09]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk09").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk10]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk10").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk11]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk11").ToString
        qRetSqlFld = qRetSqlFld & ",[bChk12]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("bChk12").ToString

        qRetSqlFld = qRetSqlFld & ",[qClpChk]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpChk").ToString.Replace("'", "''") & "'"

        qRetSqlFld = qRetSqlFld & ",[qClpOboNor]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpOboNor").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpOboCld]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpOboCld").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpOboBak]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpOboBak").ToString.Replace("'", "''") & "'"

        ' nXpdRowS is the only unquoted value in this run; the rest up to qAabX are quoted
        ' strings.
        qRetSqlFld = qRetSqlFld & ",[nXpdRowS]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nXpdRowS").ToString
        qRetSqlFld = qRetSqlFld & ",[qClpXpdStr]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpXpdStr").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpXpdDte]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpXpdDte").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpXpdNum]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpXpdNum").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpXpdChk]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpXpdChk").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpBcd]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpBcd").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qBcdX]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qBcdX").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qAabX]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qAabX").ToString.Replace("'", "''") & "'"

        ' Four unquoted values follow, then quoted strings resume from qClpAahChk.
        qRetSqlFld = qRetSqlFld & ",[nAahRowS]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nAahRowS").ToString
        qRetSqlFld = qRetSqlFld & ",[nAahChkS]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nAahChkS").ToString
        qRetSqlFld = qRetSqlFld & ",[nAahDteLast]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nAahDteLast").ToString
        qRetSqlFld = qRetSqlFld & ",[dAahNum2]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("dAahNum2").ToString

        qRetSqlFld = qRetSqlFld & ",[qClpAahChk]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahChk").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahDte]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahDte").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahStr1]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahStr1").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahStr2]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahStr2").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahStr3]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahStr3").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahStr4]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahStr4").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahNum1]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahNum1").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qClpAahNum2]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qClpAahNum2").ToString.Replace("'", "''") & "'"

        qRetSqlFld = qRetSqlFld & ",[qAahX]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qAahX").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qExt]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qExt").ToString.Replace("'", "''") & "'"
        qRetSqlFld = qRetSqlFld & ",[qExtX]"
        qRetSqlVal = qRetSqlVal & ",'" & oRdr("qExtX").ToString.Replace("'", "''") & "'"

        ' The last two columns end both lists without a trailing comma, because each pair adds its
        ' own leading comma.
        qRetSqlFld = qRetSqlFld & ",[nUpdDte]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nUpdDte").ToString
        qRetSqlFld = qRetSqlFld & ",[nUpdTme]"
        qRetSqlVal = qRetSqlVal & "," & oRdr("nUpdTme").ToString
    End Sub

    ''' <summary>
    ''' For one record key, moves the files when bMve is True and copies them otherwise, taking each
    ''' existing PNG, PDF and TSV name that BuildImageFileName builds under qIdz1 to the same index
    ''' under qIdz2.
    ''' </summary>
    Private Sub MoveOrCopyImagePdfFiles( _
    ByVal bMve As Boolean, _
    ByVal qIdz1 As String, _
    ByVal qIdz2 As String)

        Dim bFil As Boolean = False
        Dim ii As Integer = 0
        Dim qFil1 As String = ""
        Dim qFil2 As String = ""

        ' PNG indexes run from 0 up to and including nImgXS times nImgYS, so a 3 by 2 grid checks
        ' seven names, 0 through 6. bFil is read after the source call as the report of whether
        ' that file exists, and indexes without a file are skipped.
        For ii = 0 To o1Max.nImgXS * o1Max.nImgYS
            qFil1 = BuildImageFileName(ii, qIdz1, ".png", bFil)
            If bFil = True Then
                ' The target name is built with False where the source call takes bFil, so only
                ' the source is tested.
                qFil2 = BuildImageFileName(ii, qIdz2, ".png", False)
                If bMve = True Then
                    ' Move and copy results go into DummyFlag and are never checked, so one
                    ' failing file does not stop the rest and the sub reports nothing to its
                    ' caller.
                    DummyFlag = TryMoveFile(qFil1, qFil2, 0, "")
                Else
                    DummyFlag = TryCopyFile(True, qFil1, qFil2, 0, "")
                End If
            End If
        Next

        ' PDF indexes start at 1, not 0, and end at nPdfS inclusive.
        For ii = 1 To o1Max.nPdfS
            qFil1 = BuildImageFileName(ii, qIdz1, ".pdf", bFil)
            If bFil = True Then
                qFil2 = BuildImageFileName(ii, qIdz2, ".pdf", False)
                If bMve = True Then
                    DummyFlag = TryMoveFile(qFil1, qFil2, 0, "")
                Else
                    DummyFlag = TryCopyFile(True, qFil1, qFil2, 0, "")
                End If
            End If
        Next

        ' TSV files use the negative indexes -3, -2 and -1, giving three names per key.
        For ii = -3 To -1
            qFil1 = BuildImageFileName(ii, qIdz1, ".tsv", bFil)
            If bFil = True Then
                qFil2 = BuildImageFileName(ii, qIdz2, ".tsv", False)
                If bMve = True Then
                    DummyFlag = TryMoveFile(qFil1, qFil2, 0, "")
                Else
                    DummyFlag = TryCopyFile(True, qFil1, qFil2, 0, "")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens group nGrp's database file and creates TblAax and TblPwg from the definitions qZzf_Sql
    ''' returns; the result is True only when the open and both creates succeed.
    ''' </summary>
    Private Function EnsureDatabaseTables(ByVal nGrp As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        EnsureDatabaseTables = False

        Dim bRet As Boolean
        Dim qSql As String = ""
        Dim oCnn As New System.Data.OleDb.OleDbConnection

        bRet = bMdb_Open(oCnn, q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr)
        ' Each failure jumps to CloseDb past the True assignment, so the function returns False
        ' with nRetErr and qRetErr as the failing call left them, and TblPwg is not attempted when
        ' TblAax fails.
        If bRet = False Then GoTo CloseDb

        qSql = qZzf_Sql("aax")
        bRet = CreateTable(oCnn, "TblAax", qSql, nRetErr, qRetErr)
        If bRet = False Then GoTo CloseDb

        qSql = qZzf_Sql("pwg")
        bRet = CreateTable(oCnn, "TblPwg", qSql, nRetErr, qRetErr)
        If bRet = False Then GoTo CloseDb

        EnsureDatabaseTables = True

CloseDb:
        ' The close runs on every path, even after a failed open, and gets its own 0 and
        ' empty-string arguments, so its outcome cannot overwrite the error already held in
        ' nRetErr and qRetErr.
        DummyFlag = bMdb_Close(oCnn, 0, "")
    End Function

    ''' <summary>
    ''' Returns in nRetNum the number of TblAax rows in group nGrp's database whose qIdz is not
    ''' null, since COUNT over a column skips nulls. nRetNum is left untouched whenever the function
    ''' returns False.
    ''' </summary>
    Private Function CountAasRows(ByVal nGrp As Integer, ByRef nRetNum As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        CountAasRows = False
        Dim qSql As String = ""

        Try
            qSql = "SELECT COUNT([qIdz]) FROM TblAax"

            Dim oCnn As New System.Data.OleDb.OleDbConnection
            Dim oCmd As New System.Data.OleDb.OleDbCommand

            ' A failed open ends the function with False and the open's error details, without
            ' reaching the close below.
            If bMdb_Open(oCnn, q1FilA(nGrp), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then Exit Function
            With oCmd
                .Connection = oCnn
                .CommandText = qSql
                .CommandType = CommandType.Text
                ' ExecuteScalar yields the single count value, which is turned to text and passed
                ' through n_Cchg to give the integer result.
                nRetNum = n_Cchg(.ExecuteScalar.ToString)
                .Dispose()
            End With
            With oCnn
                .Close() : .Dispose()
            End With
        Catch oExc As Exception
            ' Error details are read from the VB Err object rather than from oExc, giving nRetErr
            ' a number and qRetErr a description.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        CountAasRows = True
    End Function

    ''' <summary>
    ''' Fills LinkIntArray with the TblAax qIdz count of every group from 1 to MaxGroups, one
    ''' database file per group, reusing one connection and one command across the loop.
    ''' </summary>
    Private Function LoadGroupLinkCounts(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        LoadGroupLinkCounts = False
        Dim ii As Integer = 0
        Dim qSql As String = ""

        ' ReDim without Preserve discards the previous counts, so each call starts from zeros;
        ' indexes 0 and MaxGroups + 1 are never filled and stay 0.
        ReDim LinkIntArray(o1Max.MaxGroups + 1)

        Try
            qSql = "SELECT COUNT([qIdz]) FROM TblAax"

            Dim oCnn As New System.Data.OleDb.OleDbConnection
            Dim oCmd As New System.Data.OleDb.OleDbCommand

            For ii = 1 To o1Max.MaxGroups
                ' If one group's file cannot be opened the function stops with False: groups
                ' before it already hold their counts and later ones stay 0.
                If bMdb_Open(oCnn, q1FilA(ii), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then Exit Function
                With oCmd
                    .Connection = oCnn
                    .CommandText = qSql
                    .CommandType = CommandType.Text
                    LinkIntArray(ii) = n_Cchg(.ExecuteScalar.ToString)
                    .Dispose()
                End With
                ' Closing inside the loop lets the same connection object open the next group's
                ' file on the following pass.
                oCnn.Close()
            Next
            oCnn.Dispose()
        Catch oExc As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadGroupLinkCounts = True
    End Function

    ''' <summary>
    ''' Runs a load and then a save of TblAax records for every group whose ClassNumber equals nCla,
    ''' passing link counts copied from LinkIntArray.
    ''' </summary>
    Private Function ExportClassRecords(ByVal nCla As Integer, ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        ExportClassRecords = False
        Dim nRowS As Integer
        Dim ii As Integer = 0
        Dim n0Lnk As Integer() : Dim n0Cur As Integer = 0
        Dim jj As Integer = 0
        Dim qDat As String(,)

        ' The row count is fixed at 72, so LinkIntArray must already hold at least 73 entries,
        ' meaning LoadGroupLinkCounts has run with MaxGroups of 72 or more, or the copy below runs
        ' past its end.
        nRowS = 72
        ReDim n0Lnk(nRowS + 1)
        ' qDat has bounds 0 to 73 by 0 to nAasRowS and is created once, before any group is
        ' handled.
        ReDim qDat(nRowS + 1, o1Max.nAasRowS)

        ' Index 0 of n0Lnk stays 0; entries 1 to 72 take the per-group counts.
        For jj = 1 To nRowS
            n0Lnk(jj) = LinkIntArray(jj)
        Next

        ' The same n0Cur, n0Lnk and qDat go to every matching group in turn, so whatever the calls
        ' leave in the arrays carries over to the next group. Groups of other classes fall into
        ' the empty Then branch and are skipped.
        For ii = 1 To o1Max.MaxGroups
            If Groups(ii).ClassNumber <> nCla Then
            Else
                ' The first load or save that fails ends the export with False and that call's
                ' error details, and groups after it are not processed.
                If LoadAaxRecords(ii, n0Cur, qDat, nRetErr, qRetErr) = False Then Exit Function

                'LinkとDatをセット
                If SaveAaxRecords(ii, n0Cur, n0Lnk, qDat, nRetErr, qRetErr) = False Then Exit Function
            End If
        Next

        ExportClassRecords = True
    End Function
End Module
