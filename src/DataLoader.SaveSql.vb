Option Strict Off
Option Explicit On

Partial Friend Module DataLoader

#Region "SQL　CHG SERVER //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Turns in-memory application data into text fragments of SQL statements. The functions do not
    ''' run any statement; each one returns a string. qZzf_SetSqlChgScc and BuildSaveSql return a
    ''' comma-separated list of [column]=value pairs for one record. Both lists share the same
    ''' layout: 36 text columns, 12 date columns, 12 number columns and 12 check columns, each group
    ''' followed by its joined clip column. qZzf_SetSqlHed, qZzf_SetSqlIni, qZzf_SetSqlPrs,
    ''' qZzf_SetSqlPwd and qZzf_SetSqlPwg return "(columns) VALUES (values)" with the same fixed
    ''' qIdz literal. Every builder except BuildSaveSql stamps nUpdDte and nUpdTme by passing the
    ''' literal "now" to n_Dte and ParseTime.
    ''' </summary>
    Private Function qZzf_SetSqlChgScc(ByVal nRow As Integer, _
                                       ByRef qRetIdz As String) As String

        ' Loop counter. Within each loop it is the 1-based position of the field in its group.
        Dim i As Integer = 0
        ' Running column offset into AppData.q1AasA. It starts at 2 and grows by each group's
        ' size, so each loop reads the columns just after the previous group.
        Dim foo As Integer = 0
        Dim qRetStr As String = ""
        ' Holds the 12 check values at indexes 1 to 12. Index 0 and index 13 are never written.
        Dim qSveStr(13) As String
        Dim qSveDte(13) As String
        Dim qSveNum(13) As String
        ' Holds the 36 text values at indexes 1 to 36. Index 0 and index 37 are not used.
        Dim qClpStr(37) As String
        ' Clip accumulators. Index 1 collects text, 2 dates, 4 numbers and 5 checks. Each element
        ' starts as Nothing, which VB string concatenation treats as empty.
        Dim qClpA(6) As String

#Region "ClipDataあるとき"

        ' The record id comes from column 86 of row nRow. It is returned to the caller through the
        ' ByRef qRetIdz in its raw form; only the copy inside the SQL text goes through
        ' ReplaceApostrophes.
        qRetIdz = AppData.q1AasA(86, nRow)

        'Str 13(01-13)+22(14-35)+1(36)=col36
        foo = 2
        ' The 36 text fields come from columns 3 to 38: with foo = 2, i = 1 reads column 3 and i =
        ' 36 reads column 38.
        For i = 1 To 36
            ' Each text value passes through ReplaceApostrophes here, once, so the stored qClpStr
            ' values and the joined clip text both use the processed form.
            qClpStr(i) = ReplaceApostrophes(AppData.q1AasA(foo + i, nRow))
            ' Every value is followed by vbCrLf, including the last one, so 36 values give 36 line
            ' breaks. An empty field still adds its own line and keeps later values at their
            ' positions.
            qClpA(1) += qClpStr(i) + vbCrLf 'vbTabではエラーになる
        Next
        'Dte 12=col12
        foo = foo + 36
        ' foo is now 38, so the 12 dates come from columns 39 to 50. They are kept raw here and
        ' processed later, once for the numeric column and once for the text column.
        For i = 1 To 12
            qSveDte(i) = AppData.q1AasA(foo + i, nRow)
            qClpA(2) += qSveDte(i) + vbCrLf 'vbTabではエラーになる
        Next
        'Num 12=col12
        foo = foo + 12
        ' foo is now 50, so the numbers come from columns 51 to 62. Each raw value goes both to
        ' d_Cchg and to the joined number clip.
        For i = 1 To 12
            qSveNum(i) = AppData.q1AasA(foo + i, nRow)
            qClpA(4) += qSveNum(i) + vbCrLf 'vbTabではエラーになる
        Next
        'Chk 12=col12
        foo = foo + 12
        ' foo is now 62, so the check values come from columns 63 to 74. Columns 75 to 85 are not
        ' read, and column 86 holds the id.
        For i = 1 To 12
            qSveStr(i) = AppData.q1AasA(foo + i, nRow)
            qClpA(5) += qSveStr(i) + vbCrLf 'vbTabではエラーになる
        Next

        ' The list starts with the id pair and has no leading comma. Every later pair begins with
        ' a comma, so the result can be spliced into a statement without trimming.
        qRetStr = "[qIdz]" + "='" + ReplaceApostrophes(qRetIdz) + "'"
        ' Text values are already processed, so they are wrapped in single quotes directly.
        qRetStr += ",[qStr01]" + "='" + qClpStr(1) + "'"
        qRetStr += ",[qStr02]" + "='" + qClpStr(2) + "'"
        qRetStr += ",[qStr03]" + "='" + qClpStr(3) + "'"
        qRetStr += ",[qStr04]" + "='" + qClpStr(4) + "'"
        qRetStr += ",[qStr05]" + "='" + qClpStr(5) + "'"
        qRetStr += ",[qStr06]" + "='" + qClpStr(6) + "'"
        qRetStr += ",[qStr07]" + "='" + qClpStr(7) + "'"
        qRetStr += ",[qStr08]" + "='" + qClpStr(8) + "'"
        qRetStr += ",[qStr09]" + "='" + qClpStr(9) + "'"
        qRetStr += ",[qStr10]" + "='" + qClpStr(10) + "'"
        qRetStr += ",[qStr11]" + "='" + qClpStr(11) + "'"
        qRetStr += ",[qStr12]" + "='" + qClpStr(12) + "'"
        qRetStr += ",[qStr13]" + "='" + qClpStr(13) + "'"
        qRetStr += ",[qStr14]" + "='" + qClpStr(14) + "'"
        qRetStr += ",[qStr15]" + "='" + qClpStr(15) + "'"
        qRetStr += ",[qStr16]" + "='" + qClpStr(16) + "'"
        qRetStr += ",[qStr17]" + "='" + qClpStr(17) + "'"
        qRetStr += ",[qStr18]" + "='" + qClpStr(18) + "'"
        qRetStr += ",[qStr19]" + "='" + qClpStr(19) + "'"
        qRetStr += ",[qStr20]" + "='" + qClpStr(20) + "'"
        qRetStr += ",[qStr21]" + "='" + qClpStr(21) + "'"
        qRetStr += ",[qStr22]" + "='" + qClpStr(22) + "'"
        qRetStr += ",[qStr23]" + "='" + qClpStr(23) + "'"
        qRetStr += ",[qStr24]" + "='" + qClpStr(24) + "'"
        qRetStr += ",[qStr25]" + "='" + qClpStr(25) + "'"
        qRetStr += ",[qStr26]" + "='" + qClpStr(26) + "'"
        qRetStr += ",[qStr27]" + "='" + qClpStr(27) + "'"
        qRetStr += ",[qStr28]" + "='" + qClpStr(28) + "'"
        qRetStr += ",[qStr29]" + "='" + qClpStr(29) + "'"
        qRetStr += ",[qStr30]" + "='" + qClpStr(30) + "'"
        qRetStr += ",[qStr31]" + "='" + qClpStr(31) + "'"
        qRetStr += ",[qStr32]" + "='" + qClpStr(32) + "'"
        qRetStr += ",[qStr33]" + "='" + qClpStr(33) + "'"
        qRetStr += ",[qStr34]" + "='" + qClpStr(34) + "'"
        qRetStr += ",[qStr35]" + "='" + qClpStr(35) + "'"
        qRetStr += ",[qStr36]" + "='" + qClpStr(36) + "'"
        ' qClpA(1) is built from values that already went through ReplaceApostrophes, so it is
        ' quoted here without a second call.
        qRetStr += ",[qClpStr]" + "='" + qClpA(1) + "'" 'qClp
        ' Each date string feeds two columns. nDteNN gets the result of n_Dte unquoted, and qDteNN
        ' gets the original text in quotes.
        qRetStr += ",[nDte01]" + "=" + n_Dte(qSveDte(1)).ToString
        qRetStr += ",[nDte02]" + "=" + n_Dte(qSveDte(2)).ToString
        qRetStr += ",[nDte03]" + "=" + n_Dte(qSveDte(3)).ToString
        qRetStr += ",[nDte04]" + "=" + n_Dte(qSveDte(4)).ToString
        qRetStr += ",[nDte05]" + "=" + n_Dte(qSveDte(5)).ToString
        qRetStr += ",[nDte06]" + "=" + n_Dte(qSveDte(6)).ToString
        qRetStr += ",[nDte07]" + "=" + n_Dte(qSveDte(7)).ToString
        qRetStr += ",[nDte08]" + "=" + n_Dte(qSveDte(8)).ToString
        qRetStr += ",[nDte09]" + "=" + n_Dte(qSveDte(9)).ToString
        qRetStr += ",[nDte10]" + "=" + n_Dte(qSveDte(10)).ToString
        qRetStr += ",[nDte11]" + "=" + n_Dte(qSveDte(11)).ToString
        qRetStr += ",[nDte12]" + "=" + n_Dte(qSveDte(12)).ToString
        ' The raw date text is processed only here, because the date values were read without
        ' ReplaceApostrophes.
        qRetStr += ",[qDte01]" + "='" + ReplaceApostrophes(qSveDte(1)) + "'" 'qClp
        qRetStr += ",[qDte02]" + "='" + ReplaceApostrophes(qSveDte(2)) + "'" 'qClp
        qRetStr += ",[qDte03]" + "='" + ReplaceApostrophes(qSveDte(3)) + "'" 'qClp
        qRetStr += ",[qDte04]" + "='" + ReplaceApostrophes(qSveDte(4)) + "'" 'qClp
        qRetStr += ",[qDte05]" + "='" + ReplaceApostrophes(qSveDte(5)) + "'" 'qClp
        qRetStr += ",[qDte06]" + "='" + ReplaceApostrophes(qSveDte(6)) + "'" 'qClp
        qRetStr += ",[qDte07]" + "='" + ReplaceApostrophes(qSveDte(7)) + "'" 'qClp
        qRetStr += ",[qDte08]" + "='" + ReplaceApostrophes(qSveDte(8)) + "'" 'qClp
        qRetStr += ",[qDte09]" + "='" + ReplaceApostrophes(qSveDte(9)) + "'" 'qClp
        qRetStr += ",[qDte10]" + "='" + ReplaceApostrophes(qSveDte(10)) + "'" 'qClp
        qRetStr += ",[qDte11]" + "='" + ReplaceApostrophes(qSveDte(11)) + "'" 'qClp
        qRetStr += ",[qDte12]" + "='" + ReplaceApostrophes(qSveDte(12)) + "'" 'qClp
        ' The joined date clip was built from raw values, so it goes through ReplaceApostrophes as
        ' a whole.
        qRetStr += ",[qClpDte]" + "='" + ReplaceApostrophes(qClpA(2)) + "'" 'qClp
        ' Number columns are written unquoted from the result of d_Cchg on the raw cell text.
        qRetStr += ",[dNum01]" + "=" + d_Cchg(qSveNum(1)).ToString
        qRetStr += ",[dNum02]" + "=" + d_Cchg(qSveNum(2)).ToString
        qRetStr += ",[dNum03]" + "=" + d_Cchg(qSveNum(3)).ToString
        qRetStr += ",[dNum04]" + "=" + d_Cchg(qSveNum(4)).ToString
        qRetStr += ",[dNum05]" + "=" + d_Cchg(qSveNum(5)).ToString
        qRetStr += ",[dNum06]" + "=" + d_Cchg(qSveNum(6)).ToString
        qRetStr += ",[dNum07]" + "=" + d_Cchg(qSveNum(7)).ToString
        qRetStr += ",[dNum08]" + "=" + d_Cchg(qSveNum(8)).ToString
        qRetStr += ",[dNum09]" + "=" + d_Cchg(qSveNum(9)).ToString
        qRetStr += ",[dNum10]" + "=" + d_Cchg(qSveNum(10)).ToString
        qRetStr += ",[dNum11]" + "=" + d_Cchg(qSveNum(11)).ToString
        qRetStr += ",[dNum12]" + "=" + d_Cchg(qSveNum(12)).ToString
        ' As with dates, the joined number text is processed once as a whole before quoting.
        qRetStr += ",[qClpNum]" + "='" + ReplaceApostrophes(qClpA(4)) + "'" 'qClp
        ' Check columns get the text form of the ParseBoolText result, unquoted.
        qRetStr += ",[bChk01]" + "=" + ParseBoolText(qSveStr(1)).ToString
        qRetStr += ",[bChk02]" + "=" + ParseBoolText(qSveStr(2)).ToString
        qRetStr += ",[bChk03]" + "=" + ParseBoolText(qSveStr(3)).ToString
        qRetStr += ",[bChk04]" + "=" + ParseBoolText(qSveStr(4)).ToString
        qRetStr += ",[bChk05]" + "=" + ParseBoolText(qSveStr(5)).ToString
        qRetStr += ",[bChk06]" + "=" + ParseBoolText(qSveStr(6)).ToString
        qRetStr += ",[bChk07]" + "=" + ParseBoolText(qSveStr(7)).ToString
        qRetStr += ",[bChk08]" + "=" + ParseBoolText(qSveStr(8)).ToString
        qRetStr += ",[bChk09]" + "=" + ParseBoolText(qSveStr(9)).ToString
        qRetStr += ",[bChk10]" + "=" + ParseBoolText(qSveStr(10)).ToString
        qRetStr += ",[bChk11]" + "=" + ParseBoolText(qSveStr(11)).ToString
        qRetStr += ",[bChk12]" + "=" + ParseBoolText(qSveStr(12)).ToString
        ' This is the last data column. After it come only the two update stamps.
        qRetStr += ",[qClpChk]" + "='" + ReplaceApostrophes(qClpA(5)) + "'" 'qClp

        ' Date and time are taken separately from the literal "now", so the two calls could
        ' straddle midnight and give a date that does not match the time.
        qRetStr += ",[nUpdDte]" + "=" + n_Dte("now").ToString
        qRetStr += ",[nUpdTme]" + "=" + ParseTime("now").ToString

        ' The result has no SET keyword, table name or WHERE clause; those are left to the caller.
        Return qRetStr

#End Region

    End Function

#End Region
#Region "SQL　HEDM //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Builds the same column=value list as qZzf_SetSqlChgScc, but from arrays the caller has
    ''' already filled. It adds no nUpdDte or nUpdTme pair.
    ''' </summary>
    Private Function BuildSaveSql(ByVal qIdz As String, _
                                  ByVal qSveA() As String, _
                                  ByVal qClpA() As String) As String

        ' The result starts empty and is replaced, not appended to, by the id pair.
        Dim qRetStr As String = ""

        ' No value in this function goes through ReplaceApostrophes. Every string is placed
        ' between single quotes exactly as passed in.
        qRetStr = "[qIdz]" + "='" + qIdz + "'"
        ' qSveA uses indexes 1 to 36 for text, 37 to 48 for dates, 49 to 60 for numbers and 61 to
        ' 72 for checks. It must therefore have an upper bound of at least 72, or indexing throws.
        qRetStr += ",[qStr01]" + "='" + qSveA(1) + "'"
        qRetStr += ",[qStr02]" + "='" + qSveA(2) + "'"
        qRetStr += ",[qStr03]" + "='" + qSveA(3) + "'"
        qRetStr += ",[qStr04]" + "='" + qSveA(4) + "'"
        qRetStr += ",[qStr05]" + "='" + qSveA(5) + "'"
        qRetStr += ",[qStr06]" + "='" + qSveA(6) + "'"
        qRetStr += ",[qStr07]" + "='" + qSveA(7) + "'"
        qRetStr += ",[qStr08]" + "='" + qSveA(8) + "'"
        qRetStr += ",[qStr09]" + "='" + qSveA(9) + "'"
        qRetStr += ",[qStr10]" + "='" + qSveA(10) + "'"
        qRetStr += ",[qStr11]" + "='" + qSveA(11) + "'"
        qRetStr += ",[qStr12]" + "='" + qSveA(12) + "'"
        qRetStr += ",[qStr13]" + "='" + qSveA(13) + "'"
        qRetStr += ",[qStr14]" + "='" + qSveA(14) + "'"
        qRetStr += ",[qStr15]" + "='" + qSveA(15) + "'"
        qRetStr += ",[qStr16]" + "='" + qSveA(16) + "'"
        qRetStr += ",[qStr17]" + "='" + qSveA(17) + "'"
        qRetStr += ",[qStr18]" + "='" + qSveA(18) + "'"
        qRetStr += ",[qStr19]" + "='" + qSveA(19) + "'"
        qRetStr += ",[qStr20]" + "='" + qSveA(20) + "'"
        qRetStr += ",[qStr21]" + "='" + qSveA(21) + "'"
        qRetStr += ",[qStr22]" + "='" + qSveA(22) + "'"
        qRetStr += ",[qStr23]" + "='" + qSveA(23) + "'"
        qRetStr += ",[qStr24]" + "='" + qSveA(24) + "'"
        qRetStr += ",[qStr25]" + "='" + qSveA(25) + "'"
        qRetStr += ",[qStr26]" + "='" + qSveA(26) + "'"
        qRetStr += ",[qStr27]" + "='" + qSveA(27) + "'"
        qRetStr += ",[qStr28]" + "='" + qSveA(28) + "'"
        qRetStr += ",[qStr29]" + "='" + qSveA(29) + "'"
        qRetStr += ",[qStr30]" + "='" + qSveA(30) + "'"
        qRetStr += ",[qStr31]" + "='" + qSveA(31) + "'"
        qRetStr += ",[qStr32]" + "='" + qSveA(32) + "'"
        qRetStr += ",[qStr33]" + "='" + qSveA(33) + "'"
        qRetStr += ",[qStr34]" + "='" + qSveA(34) + "'"
        qRetStr += ",[qStr35]" + "='" + qSveA(35) + "'"
        qRetStr += ",[qStr36]" + "='" + qSveA(36) + "'"
        ' qClpA supplies only indexes 1, 2, 4 and 5, matching the clip accumulators in
        ' qZzf_SetSqlChgScc.
        qRetStr += ",[qClpStr]" + "='" + qClpA(1) + "'" 'qClp
        ' Date field k is read from qSveA(36 + k). For example, nDte05 reads qSveA(41).
        qRetStr += ",[nDte01]" + "=" + n_Dte(qSveA(37)).ToString
        qRetStr += ",[nDte02]" + "=" + n_Dte(qSveA(38)).ToString
        qRetStr += ",[nDte03]" + "=" + n_Dte(qSveA(39)).ToString
        qRetStr += ",[nDte04]" + "=" + n_Dte(qSveA(40)).ToString
        qRetStr += ",[nDte05]" + "=" + n_Dte(qSveA(41)).ToString
        qRetStr += ",[nDte06]" + "=" + n_Dte(qSveA(42)).ToString
        qRetStr += ",[nDte07]" + "=" + n_Dte(qSveA(43)).ToString
        qRetStr += ",[nDte08]" + "=" + n_Dte(qSveA(44)).ToString
        qRetStr += ",[nDte09]" + "=" + n_Dte(qSveA(45)).ToString
        qRetStr += ",[nDte10]" + "=" + n_Dte(qSveA(46)).ToString
        qRetStr += ",[nDte11]" + "=" + n_Dte(qSveA(47)).ToString
        qRetStr += ",[nDte12]" + "=" + n_Dte(qSveA(48)).ToString
        ' The same qSveA entries as the nDte columns are also written as text. qDte01 and nDte01
        ' both come from qSveA(37).
        qRetStr += ",[qDte01]" + "='" + qSveA(37) + "'" 'qClp
        qRetStr += ",[qDte02]" + "='" + qSveA(38) + "'" 'qClp
        qRetStr += ",[qDte03]" + "='" + qSveA(39) + "'" 'qClp
        qRetStr += ",[qDte04]" + "='" + qSveA(40) + "'" 'qClp
        qRetStr += ",[qDte05]" + "='" + qSveA(41) + "'" 'qClp
        qRetStr += ",[qDte06]" + "='" + qSveA(42) + "'" 'qClp
        qRetStr += ",[qDte07]" + "='" + qSveA(43) + "'" 'qClp
        qRetStr += ",[qDte08]" + "='" + qSveA(44) + "'" 'qClp
        qRetStr += ",[qDte09]" + "='" + qSveA(45) + "'" 'qClp
        qRetStr += ",[qDte10]" + "='" + qSveA(46) + "'" 'qClp
        qRetStr += ",[qDte11]" + "='" + qSveA(47) + "'" 'qClp
        qRetStr += ",[qDte12]" + "='" + qSveA(48) + "'" 'qClp
        qRetStr += ",[qClpDte]" + "='" + qClpA(2) + "'" 'qClp
        ' Number field k is read from qSveA(48 + k), so dNum01 reads 49 and dNum12 reads 60.
        qRetStr += ",[dNum01]" + "=" + d_Cchg(qSveA(49)).ToString
        qRetStr += ",[dNum02]" + "=" + d_Cchg(qSveA(50)).ToString
        qRetStr += ",[dNum03]" + "=" + d_Cchg(qSveA(51)).ToString
        qRetStr += ",[dNum04]" + "=" + d_Cchg(qSveA(52)).ToString
        qRetStr += ",[dNum05]" + "=" + d_Cchg(qSveA(53)).ToString
        qRetStr += ",[dNum06]" + "=" + d_Cchg(qSveA(54)).ToString
        qRetStr += ",[dNum07]" + "=" + d_Cchg(qSveA(55)).ToString
        qRetStr += ",[dNum08]" + "=" + d_Cchg(qSveA(56)).ToString
        qRetStr += ",[dNum09]" + "=" + d_Cchg(qSveA(57)).ToString
        qRetStr += ",[dNum10]" + "=" + d_Cchg(qSveA(58)).ToString
        qRetStr += ",[dNum11]" + "=" + d_Cchg(qSveA(59)).ToString
        qRetStr += ",[dNum12]" + "=" + d_Cchg(qSveA(60)).ToString
        qRetStr += ",[qClpNum]" + "='" + qClpA(4) + "'" 'qClp
        ' Check field k is read from qSveA(60 + k), so bChk12 reads qSveA(72), the highest index
        ' this function touches.
        qRetStr += ",[bChk01]" + "=" + ParseBoolText(qSveA(61)).ToString
        qRetStr += ",[bChk02]" + "=" + ParseBoolText(qSveA(62)).ToString
        qRetStr += ",[bChk03]" + "=" + ParseBoolText(qSveA(63)).ToString
        qRetStr += ",[bChk04]" + "=" + ParseBoolText(qSveA(64)).ToString
        qRetStr += ",[bChk05]" + "=" + ParseBoolText(qSveA(65)).ToString
        qRetStr += ",[bChk06]" + "=" + ParseBoolText(qSveA(66)).ToString
        qRetStr += ",[bChk07]" + "=" + ParseBoolText(qSveA(67)).ToString
        qRetStr += ",[bChk08]" + "=" + ParseBoolText(qSveA(68)).ToString
        qRetStr += ",[bChk09]" + "=" + ParseBoolText(qSveA(69)).ToString
        qRetStr += ",[bChk10]" + "=" + ParseBoolText(qSveA(70)).ToString
        qRetStr += ",[bChk11]" + "=" + ParseBoolText(qSveA(71)).ToString
        qRetStr += ",[bChk12]" + "=" + ParseBoolText(qSveA(72)).ToString
        qRetStr += ",[qClpChk]" + "='" + qClpA(5) + "'" 'qClp

        ' The result has no update stamps, unlike qZzf_SetSqlChgScc.
        Return qRetStr

    End Function

#End Region
#Region "SQL　HEDA //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Builds an insert column/value list for one entry of Headers, selected by nCla. The same nCla
    ''' is also stored as the nCla column value.
    ''' </summary>
    Private Function qZzf_SetSqlHed(ByVal nCla As Integer) As String

        Dim s, v As String
        s = ""
        v = ""

        ' v collects column names and s collects values in parallel. Each column added to v must
        ' have its value added to s at the same position, or every later value shifts into the
        ' wrong column.
        v = "[qIdz]"
        ' Every insert builder in this module uses this same fixed id literal for qIdz.
        s = "'1000000000000000'"

        ' nCla indexes Headers, so it must be a valid index there. Otherwise every later
        ' Headers(nCla) access throws.
        v += ",[nCla]"
        s += "," + nCla.ToString

        v += ",[qClpAas1]"
        ' The clipboard text fields are processed with ReplaceApostrophes and then quoted.
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAas1) + "'"

        v += ",[qClpAas2]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAas2) + "'"

        v += ",[qClpHed1]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardHed1) + "'"

        v += ",[qClpHed2]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardHed2) + "'"

        v += ",[qClpIme]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardIme) + "'"

        v += ",[qClpNumKta]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardNumKta) + "'"

        v += ",[qClpNumCma]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardNumCma) + "'"

        v += ",[qClpAahDsp]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAahDsp) + "'"

        v += ",[qClpAahHed]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAahHed) + "'"

        v += ",[qClpAahIme]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAahIme) + "'"

        v += ",[qClpAahKta]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAahKta) + "'"

        v += ",[qClpAahCma]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardAahCma) + "'"

        v += ",[qClpXpdHed]"
        s += ",'" + ReplaceApostrophes(Headers(nCla).ClipboardXpdHed) + "'"

        ' Flag and count fields from here to nHedYearS are written unquoted through their ToString
        ' forms.
        v += ",[bXpdIme]"
        s += "," + Headers(nCla).XpdImeEnabled.ToString

        v += ",[nXpdKta]"
        s += "," + Headers(nCla).XpdKtaCount.ToString

        v += ",[bXpdCma]"
        s += "," + Headers(nCla).XpdCmaEnabled.ToString

        v += ",[bNumZero]"
        s += "," + Headers(nCla).bNumZero.ToString

        v += ",[bSirCop]"
        s += "," + Headers(nCla).SirCopEnabled.ToString

        v += ",[bAahAas]"
        s += "," + Headers(nCla).AahAasEnabled.ToString

        v += ",[nHedNot]"
        s += "," + Headers(nCla).nHedNot.ToString

        v += ",[nHedNotX]"
        s += "," + Headers(nCla).nHedNotX.ToString

        v += ",[nHedBcd]"
        s += "," + Headers(nCla).HedBcdCount.ToString

        v += ",[nHedBcdX]"
        s += "," + Headers(nCla).HedBcdXCount.ToString

        v += ",[nHedZip]"
        s += "," + Headers(nCla).nHedZip.ToString

        v += ",[nHedAdr]"
        s += "," + Headers(nCla).HedAdrCount.ToString

        v += ",[nHedSir1]"
        s += "," + Headers(nCla).HedSir1Count.ToString

        v += ",[nHedSir2]"
        s += "," + Headers(nCla).HedSir2Count.ToString

        v += ",[nHedSir3]"
        s += "," + Headers(nCla).HedSir3Count.ToString

        v += ",[nHedCti]"
        s += "," + Headers(nCla).HedCtiCount.ToString

        v += ",[nHedMal]"
        s += "," + Headers(nCla).HedMalCount.ToString

        v += ",[nHedMalX]"
        s += "," + Headers(nCla).HedMalXCount.ToString

        v += ",[nHedUrl]"
        s += "," + Headers(nCla).nHedUrl.ToString

        v += ",[nHedAdr1]"
        s += "," + Headers(nCla).HedAdr1Count.ToString

        v += ",[nHedAdr2]"
        s += "," + Headers(nCla).HedAdr2Count.ToString

        v += ",[nHedAdr3]"
        s += "," + Headers(nCla).HedAdr3Count.ToString

        v += ",[nHedAge]"
        s += "," + Headers(nCla).nHedAge.ToString

        v += ",[nHedYearS]"
        s += "," + Headers(nCla).nHedYearS.ToString

        ' qExt and qExtX are always written as empty quoted strings.
        v += ",[qExt]"
        s += ",''"

        v += ",[qExtX]"
        s += ",''"

        ' These are the same update stamps as in the other builders, taken from the literal "now".
        v += ",[nUpdDte]"
        s += "," + n_Dte("now").ToString
        v += ",[nUpdTme]"
        s += "," + ParseTime("now").ToString

        ' The column list and the value list are each wrapped in parentheses and joined with "
        ' VALUES ". The INSERT keyword and table name are not included.
        Return "(" + v + ") VALUES (" + s + ")"

    End Function

#End Region
#Region "SQL　INI //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Builds an insert list for the three clipboard values held in IniData, with the fixed qIdz
    ''' literal and update stamps.
    ''' </summary>
    Private Function qZzf_SetSqlIni() As String

        Dim s, v As String
        s = ""
        v = ""

        v = "[qIdz]"
        s = "'1000000000000000'"

        ' All three IniData values are processed with ReplaceApostrophes and quoted.
        v += ",[qClpCla]"
        s += ",'" + ReplaceApostrophes(IniData.ClipboardClass) + "'"

        v += ",[qClpGrpCla]"
        s += ",'" + ReplaceApostrophes(IniData.ClipboardGroupClass) + "'"

        v += ",[qClpGrpNme]"
        s += ",'" + ReplaceApostrophes(IniData.ClipboardGroupName) + "'"

        ' The empty qExt and qExtX pair keeps the same trailing column shape as the other insert
        ' builders.
        v += ",[qExt]"
        s += ",''"

        v += ",[qExtX]"
        s += ",''"

        v += ",[nUpdDte]"
        s += "," + n_Dte("now").ToString
        v += ",[nUpdTme]"
        s += "," + ParseTime("now").ToString

        ' Returns "(columns) VALUES (values)" with no statement keyword, like qZzf_SetSqlHed.
        Return "(" + v + ") VALUES (" + s + ")"

    End Function

#End Region
#Region "SQL　PRS //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Builds an insert list from NameValues: twenty name columns, twenty matching clipboard
    ''' columns, then two more name and clipboard pairs.
    ''' </summary>
    Private Function qZzf_SetSqlPrs() As String

        Dim s, v As String
        s = ""
        v = ""

        v = "[qIdz]"
        s = "'1000000000000000'"

        ' Name k goes to column qNmeNN and its clipboard text to qClpNN, with the same number.
        ' Both lists run from 01 to 20.
        v += ",[qNme01]"
        s += ",'" + ReplaceApostrophes(NameValues.Name01) + "'"
        v += ",[qNme02]"
        s += ",'" + ReplaceApostrophes(NameValues.Name02) + "'"
        v += ",[qNme03]"
        s += ",'" + ReplaceApostrophes(NameValues.Name03) + "'"
        v += ",[qNme04]"
        s += ",'" + ReplaceApostrophes(NameValues.Name04) + "'"
        v += ",[qNme05]"
        s += ",'" + ReplaceApostrophes(NameValues.Name05) + "'"
        v += ",[qNme06]"
        s += ",'" + ReplaceApostrophes(NameValues.Name06) + "'"
        v += ",[qNme07]"
        s += ",'" + ReplaceApostrophes(NameValues.Name07) + "'"
        v += ",[qNme08]"
        s += ",'" + ReplaceApostrophes(NameValues.Name08) + "'"
        v += ",[qNme09]"
        s += ",'" + ReplaceApostrophes(NameValues.Name09) + "'"
        v += ",[qNme10]"
        s += ",'" + ReplaceApostrophes(NameValues.Name10) + "'"
        v += ",[qNme11]"
        s += ",'" + ReplaceApostrophes(NameValues.Name11) + "'"
        v += ",[qNme12]"
        s += ",'" + ReplaceApostrophes(NameValues.Name12) + "'"
        v += ",[qNme13]"
        s += ",'" + ReplaceApostrophes(NameValues.Name13) + "'"
        v += ",[qNme14]"
        s += ",'" + ReplaceApostrophes(NameValues.Name14) + "'"
        v += ",[qNme15]"
        s += ",'" + ReplaceApostrophes(NameValues.Name15) + "'"
        v += ",[qNme16]"
        s += ",'" + ReplaceApostrophes(NameValues.Name16) + "'"
        v += ",[qNme17]"
        s += ",'" + ReplaceApostrophes(NameValues.Name17) + "'"
        v += ",[qNme18]"
        s += ",'" + ReplaceApostrophes(NameValues.Name18) + "'"
        v += ",[qNme19]"
        s += ",'" + ReplaceApostrophes(NameValues.Name19) + "'"
        v += ",[qNme20]"
        s += ",'" + ReplaceApostrophes(NameValues.Name20) + "'"

        ' The clipboard columns follow all twenty name columns, not interleaved with them, so v
        ' and s must keep the same grouping.
        v += ",[qClp01]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName01) + "'"
        v += ",[qClp02]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName02) + "'"
        v += ",[qClp03]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName03) + "'"
        v += ",[qClp04]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName04) + "'"
        v += ",[qClp05]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName05) + "'"
        v += ",[qClp06]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName06) + "'"
        v += ",[qClp07]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName07) + "'"
        v += ",[qClp08]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName08) + "'"
        v += ",[qClp09]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName09) + "'"
        v += ",[qClp10]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName10) + "'"
        v += ",[qClp11]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName11) + "'"
        v += ",[qClp12]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName12) + "'"
        v += ",[qClp13]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName13) + "'"
        v += ",[qClp14]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName14) + "'"
        v += ",[qClp15]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName15) + "'"
        v += ",[qClp16]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName16) + "'"
        v += ",[qClp17]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName17) + "'"
        v += ",[qClp18]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName18) + "'"
        v += ",[qClp19]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName19) + "'"
        v += ",[qClp20]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardName20) + "'"

        ' Here each name is followed directly by its clipboard column.
        v += ",[qNmeIti]"
        s += ",'" + ReplaceApostrophes(NameValues.ItiName) + "'"
        v += ",[qClpIti]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardItiName) + "'"
        v += ",[qNmeJho]"
        s += ",'" + ReplaceApostrophes(NameValues.JhoName) + "'"
        v += ",[qClpJho]"
        s += ",'" + ReplaceApostrophes(NameValues.ClipboardJhoName) + "'"

        ' The fixed empty qExt and qExtX values come after all name columns, as in the other
        ' insert builders.
        v += ",[qExt]"
        s += ",''"

        v += ",[qExtX]"
        s += ",''"

        v += ",[nUpdDte]"
        s += "," + n_Dte("now").ToString
        v += ",[nUpdTme]"
        s += "," + ParseTime("now").ToString

        ' The result has 47 columns in total: id, 40 numbered name and clipboard columns, 4 extra
        ' name and clipboard columns, 2 empty columns, and the 2 stamps do not fit this count; see
        ' the lists above for the exact order.
        Return "(" + v + ") VALUES (" + s + ")"

    End Function

#End Region
#Region "SQL　PWD //'###########################################################################################'##################################################"

    ''' <summary>
    ''' Builds a password-row insert list. nKnd is stored in the row and also chooses the password
    ''' source.
    ''' </summary>
    Private Function qZzf_SetSqlPwd(Optional ByVal nKnd As Integer = 0) As String

        Dim s, v As String
        s = ""
        v = ""

        v = "[qIdz]"
        s = "'1000000000000000'"

        ' nKnd is written unquoted and defaults to 0 when the caller leaves it out.
        v += ",[nKnd]"
        s += "," + nKnd.ToString

        ' qPcNme and qUsrNme are always written as empty strings.
        v += ",[qPcNme]"
        s += ",''"
        v += ",[qUsrNme]"
        s += ",''"
        v += ",[qPwd]"
        ' 1 = グループパスワードの管理パスワード
        s += ",'" + ReplaceApostrophes(If(nKnd = 0, SheetHelpers.PasswordState.SavedPassword, o1App.PasswordManagerValue & "")) + "'"
        ' The trailing columns follow the same order as in qZzf_SetSqlPwg.
        v += ",[qExt]"
        s += ",''"
        v += ",[qExtX]"
        s += ",''"
        v += ",[nUpdDte]"
        s += "," + n_Dte("now").ToString
        v += ",[nUpdTme]"
        s += "," + ParseTime("now").ToString

        ' Returns the same "(columns) VALUES (values)" shape as the other insert builders.
        Return "(" + v + ") VALUES (" + s + ")"

    End Function

    ''' <summary>
    ''' Builds a row with the same columns as qZzf_SetSqlPwd, but nKnd is fixed to 0 and the
    ''' password comes from the qPwd argument.
    ''' </summary>
    Private Function qZzf_SetSqlPwg(ByVal qPwd As String) As String

        Dim s, v As String
        s = ""
        v = ""

        v = "[qIdz]"
        s = "'1000000000000000'"

        ' nKnd is fixed at 0, the same value that makes qZzf_SetSqlPwd use the saved password.
        v += ",[nKnd]"
        s += "," + "0"

        v += ",[qPcNme]"
        s += ",''"
        v += ",[qUsrNme]"
        s += ",''"
        v += ",[qPwd]"
        ' The password passes through ReplaceApostrophes before quoting, as in qZzf_SetSqlPwd.
        s += ",'" + ReplaceApostrophes(qPwd) + "'"
        v += ",[qExt]"
        s += ",''"
        v += ",[qExtX]"
        s += ",''"
        v += ",[nUpdDte]"
        s += "," + n_Dte("now").ToString
        v += ",[nUpdTme]"
        s += "," + ParseTime("now").ToString

        ' The column order matches qZzf_SetSqlPwd exactly, so the two rows line up column for
        ' column.
        Return "(" + v + ") VALUES (" + s + ")"

    End Function

#End Region

End Module
