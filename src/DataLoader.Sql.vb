Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Partial Module DataLoader

'加工データ
    Public Structure MasStr
        ''' <summary>
        ''' MasStr is a Structure, so assigning it to another variable copies every field, and a
        ''' change made through the copy does not reach the original.
        ''' </summary>
        Public MasterKind As Integer
        Public MasterClass As Integer
        Public nRowS As Integer
        Public qClpAll As String
        Public MasterPrice As Integer
        Public MasterHeader As String
        Public MasterIme As Boolean
        Public nLen As Integer
        Public MasterEntry As Boolean
        Public MasterSelection As String
    End Structure
'アクセス前設定
    Public Structure IniStr
        ''' <summary>
        ''' qIdz and the four closing columns of the "ini" list (qExt, qExtX, nUpdDte, nUpdTme) have
        ''' no field here. An IniStr therefore carries only the three clipboard columns of one row.
        ''' </summary>
        Public ClipboardClass As String
        Public ClipboardGroupClass As String
        Public ClipboardGroupName As String
    End Structure
'HedIni
    Public Structure HdaStr
        ''' <summary>
        ''' The 37 fields from here to nHedYearS pair by position with the 37 "hed" columns from
        ''' qClpAas1 to nHedYearS. Each field type follows its column type: ntext goes to String,
        ''' bit to Boolean and int to Integer. The pairing depends on position, so a field added
        ''' here needs a column at the same place in the "hed" list.
        ''' </summary>
        Public ClipboardAas1 As String
        Public ClipboardAas2 As String
        Public ClipboardHed1 As String
        Public ClipboardHed2 As String
        Public ClipboardIme As String
        Public ClipboardNumKta As String
        Public ClipboardNumCma As String
        Public ClipboardAahDsp As String
        Public ClipboardAahHed As String
        Public ClipboardAahIme As String
        Public ClipboardAahKta As String
        Public ClipboardAahCma As String
        Public ClipboardXpdHed As String
        ''' <summary>
        ''' XpdImeEnabled, XpdKtaCount and XpdCmaEnabled pair with bXpdIme, nXpdKta and bXpdCma. The
        ''' names differ, so the order of fields is what links them.
        ''' </summary>
        Public XpdImeEnabled As Boolean
        Public XpdKtaCount As Integer
        Public XpdCmaEnabled As Boolean
        Public bNumZero As Boolean
        Public SirCopEnabled As Boolean
        Public AahAasEnabled As Boolean
        ''' <summary>
        ''' The 18 Integer fields from nHedNot to nHedYearS match the 18 int columns of the same
        ''' stretch. Some names differ: HedBcdCount goes with nHedBcd and HedSir1Count goes with
        ''' nHedSir1.
        ''' </summary>
        Public nHedNot As Integer
        Public nHedNotX As Integer
        Public HedBcdCount As Integer
        Public HedBcdXCount As Integer
        Public nHedZip As Integer
        Public HedAdrCount As Integer
        Public HedSir1Count As Integer
        Public HedSir2Count As Integer
        Public HedSir3Count As Integer
        Public HedCtiCount As Integer
        Public HedMalCount As Integer
        Public HedMalXCount As Integer
        Public nHedUrl As Integer
        Public HedAdr1Count As Integer
        Public HedAdr2Count As Integer
        Public HedAdr3Count As Integer
        Public nHedAge As Integer
        Public nHedYearS As Integer
    End Structure
'アクセスクラス
    Public Structure LclStr
        ''' <summary>
        ''' In this file, qZzf_SrtStr reads only six members of this layout, through LocalSettings:
        ''' AasField1Index to AasField3Index and AasOrder1 to AasOrder3.
        ''' </summary>
        Public JumpAasIndex As Integer
        Public JumpPreviousIndex As Integer
        Public nAasFixColS As Integer
        Public StartAaxComboIndex As Integer
        Public FindImeChecked As Boolean
        Public IpfImeChecked As Boolean
        Public IpfBcfComboIndex As Integer
        Public SirCopChecked As Boolean
        Public bChkZipPrf As Boolean
        Public bChkZipWid As Boolean
        Public bChkMveTab As Boolean
        Public MoveEntryChecked As Boolean
        Public FolderDio As String
        Public qFolImg As String
        Public nCboImgSiz As Integer
        Public nCboImgMod As Integer
        Public UniChecked As Boolean
        Public DiaFinishChecked As Boolean
        Public nCboBakAuto As Integer
        Public ConsoleBackupComboIndex As Integer
        Public HedScheduleComboIndex As Integer
        Public ScheduleGroupComboIndex As Integer
        Public nSkdDayS As Integer
        Public ScheduleStartChecked As Boolean
        Public AabMailComboIndex As Integer
        Public MailAddress As String
        Public MailName As String
        Public MailTitle As String
        Public MailNameChecked As Boolean
        Public MailSmtpServer As String
        Public qMlxPort As String
        Public MailUser As String
        Public MailPassword As String
        Public MailBcc As String
        Public DlsChecked As Boolean
        Public DlhChecked As Boolean
        Public FindFuzzy As Boolean
        Public IpfHedIndex As Integer
        Public IpfFuzzy As Boolean
        Public IpfAabEnabled As Boolean
        Public nBcfLenS As Integer
        Public BcfAabEnabled As Boolean
        Public MasterFuzzy As Boolean
        Public MasterLearn As Boolean
        Public bMasDel As Boolean
        Public FileDio As String
        Public MarkFieldComboIndex As Integer
        Public MarkDataComboIndex As Integer
        Public ClipboardImportCombo As String
        Public qClpExpChk1 As String
        Public qClpExpChk2 As String
        Public bExpAah As Boolean
        ''' <summary>
        ''' qZzf_SrtStr reads each AasFieldNIndex as a sort position from 1 to 83, not as a column
        ''' number. It reads each AasOrderN as 2 for descending and any other value for ascending. A
        ''' position with no key, such as 0, drops that sort level.
        ''' </summary>
        Public AasField1Index As Integer
        Public AasOrder1 As Integer
        Public AasField2Index As Integer
        Public AasOrder2 As Integer
        Public AasField3Index As Integer
        Public AasOrder3 As Integer
        ''' <summary>
        ''' qZzf_SrtStr does not read AahFieldIndex and AahOrder. It builds its list from the three
        ''' Aas pairs only.
        ''' </summary>
        Public AahFieldIndex As Integer
        Public AahOrder As Integer
        Public SirCopText1 As String
        Public SirCopText2 As String
        Public SirCopText3 As String
        Public SirPerText1 As String
        Public SirPerText2 As String
        Public SirPerText3 As String
        Public bChkPaper As Boolean
        Public bChkPdfDetail As Boolean
        Public BcdComboIndex As Integer
        Public bPrnMono As Boolean
        Public bPrvCustom As Boolean
        Public dPrvZoom As Double
        ''' <summary>
        ''' These three width strings share their Aab, Aah and Xpd stems with three of the four
        ''' fields of ColStr. LclStr has no Aas width field.
        ''' </summary>
        Public ClipboardAabWidth As String
        Public ClipboardAahWidth As String
        Public ClipboardXpdWidth As String
        Public BcdCdChecked As Boolean
        Public BcfEditComboIndex As Integer
        Public bExpHed As Boolean
        Public bExpUpd As Boolean
        Public nCboMap As Integer
    End Structure

    Public Structure PrsStr
        ''' <summary>
        ''' The 44 fields pair in order with the 44 "prs" columns between qIdz and qExt. Name01 to
        ''' Name20 go with qNme01 to qNme20, which are nchar(60). ClipboardName01 to ClipboardName20
        ''' go with qClp01 to qClp20, which are ntext. The last four fields go with qNmeIti,
        ''' qClpIti, qNmeJho and qClpJho.
        ''' </summary>
        Public Name01 As String
        Public Name02 As String
        Public Name03 As String
        Public Name04 As String
        Public Name05 As String
        Public Name06 As String
        Public Name07 As String
        Public Name08 As String
        Public Name09 As String
        Public Name10 As String
        Public Name11 As String
        Public Name12 As String
        Public Name13 As String
        Public Name14 As String
        Public Name15 As String
        Public Name16 As String
        Public Name17 As String
        Public Name18 As String
        Public Name19 As String
        Public Name20 As String
        Public ClipboardName01 As String
        Public ClipboardName02 As String
        Public ClipboardName03 As String
        Public ClipboardName04 As String
        Public ClipboardName05 As String
        Public ClipboardName06 As String
        Public ClipboardName07 As String
        Public ClipboardName08 As String
        Public ClipboardName09 As String
        Public ClipboardName10 As String
        Public ClipboardName11 As String
        Public ClipboardName12 As String
        Public ClipboardName13 As String
        Public ClipboardName14 As String
        Public ClipboardName15 As String
        Public ClipboardName16 As String
        Public ClipboardName17 As String
        Public ClipboardName18 As String
        Public ClipboardName19 As String
        Public ClipboardName20 As String
        Public ItiName As String
        Public ClipboardItiName As String
        Public JhoName As String
        Public ClipboardJhoName As String
    End Structure
    Public Structure ColStr
        ''' <summary>
        ''' There is one width string for each of Aas, Aab, Aah and Xpd. LclStr holds the last three
        ''' under ClipboardAabWidth, ClipboardAahWidth and ClipboardXpdWidth.
        ''' </summary>
        Public AasClipboardWidth As String
        Public AabClipboardWidth As String
        Public AahClipboardWidth As String
        Public XpdClipboardWidth As String
    End Structure

    ''' <summary>
    ''' Returns the column list for one local table kind, with no table name or brackets around the
    ''' whole list, e.g. "[qIdz] nchar(16),[qAasX] ntext not null,...". A kind not listed below
    ''' returns "".
    ''' </summary>
    Private Function qZzf_Sql(ByVal qKnd As String) As String
        ' There is no Case Else, so this empty start value is what an unlisted kind returns.
        Dim qSQL As String = ""
        Dim qNotNull As String
        ' Every column except the leading qIdz gets this suffix, so all of them need a value on
        ' insert.
        qNotNull = " not null"

        ' Each branch starts with a plain assignment, so qSQL's earlier value never leaks in.
        ' Every later piece begins with its own comma, so the list never starts or ends with one.
        ' For example, "ini" gives "[qIdz] nchar(16),[qClpCla] ntext not null,...,[nUpdTme] int
        ' not null", which has eight columns.
        Select Case qKnd
            Case "aax"
                ' qIdz is the only column written without " not null". The sort builder falls back
                ' to it when no sort field is chosen.
                qSQL = "[qIdz] nchar(16)"
                ' Counting from qIdz, "aax" ends with 119 columns. That is 39 through qClpStr,
                ' then 26 date columns, 13 numeric, 13 check, 3 Obo, and then groups of 8, 4 and
                ' 9, followed by the closing 4.
                qSQL &= ",[qAasX] ntext" & qNotNull
                ' qStr01 to qStr36 are column ordinals 3 to 38, the same numbers qZzf_SrtStr uses
                ' for them. From ordinal 39 the two numberings part: column 39 is qClpStr, while
                ' sort position 39 is nDte01.
                qSQL &= ",[qStr01] ntext" & qNotNull
                qSQL &= ",[qStr02] ntext" & qNotNull
                qSQL &= ",[qStr03] ntext" & qNotNull
                qSQL &= ",[qStr04] ntext" & qNotNull
                qSQL &= ",[qStr05] ntext" & qNotNull
                qSQL &= ",[qStr06] ntext" & qNotNull
                qSQL &= ",[qStr07] ntext" & qNotNull
                qSQL &= ",[qStr08] ntext" & qNotNull
                qSQL &= ",[qStr09] ntext" & qNotNull
                qSQL &= ",[qStr10] ntext" & qNotNull
                qSQL &= ",[qStr11] ntext" & qNotNull
                qSQL &= ",[qStr12] ntext" & qNotNull
                qSQL &= ",[qStr13] ntext" & qNotNull
                qSQL &= ",[qStr14] ntext" & qNotNull
                qSQL &= ",[qStr15] ntext" & qNotNull
                qSQL &= ",[qStr16] ntext" & qNotNull
                qSQL &= ",[qStr17] ntext" & qNotNull
                qSQL &= ",[qStr18] ntext" & qNotNull
                qSQL &= ",[qStr19] ntext" & qNotNull
                qSQL &= ",[qStr20] ntext" & qNotNull
                qSQL &= ",[qStr21] ntext" & qNotNull
                qSQL &= ",[qStr22] ntext" & qNotNull
                qSQL &= ",[qStr23] ntext" & qNotNull
                qSQL &= ",[qStr24] ntext" & qNotNull
                qSQL &= ",[qStr25] ntext" & qNotNull
                qSQL &= ",[qStr26] ntext" & qNotNull
                qSQL &= ",[qStr27] ntext" & qNotNull
                qSQL &= ",[qStr28] ntext" & qNotNull
                qSQL &= ",[qStr29] ntext" & qNotNull
                qSQL &= ",[qStr30] ntext" & qNotNull
                qSQL &= ",[qStr31] ntext" & qNotNull
                qSQL &= ",[qStr32] ntext" & qNotNull
                qSQL &= ",[qStr33] ntext" & qNotNull
                qSQL &= ",[qStr34] ntext" & qNotNull
                qSQL &= ",[qStr35] ntext" & qNotNull
                qSQL &= ",[qStr36] ntext" & qNotNull
                qSQL &= ",[qClpStr] ntext" & qNotNull

                ' The twelve int date columns are followed by twelve nchar(10) date columns with
                ' the same numbers, so each date slot has two columns.
                qSQL &= ",[nDte01] int" & qNotNull
                qSQL &= ",[nDte02] int" & qNotNull
                qSQL &= ",[nDte03] int" & qNotNull
                qSQL &= ",[nDte04] int" & qNotNull
                qSQL &= ",[nDte05] int" & qNotNull
                qSQL &= ",[nDte06] int" & qNotNull
                qSQL &= ",[nDte07] int" & qNotNull
                qSQL &= ",[nDte08] int" & qNotNull
                qSQL &= ",[nDte09] int" & qNotNull
                qSQL &= ",[nDte10] int" & qNotNull
                qSQL &= ",[nDte11] int" & qNotNull
                qSQL &= ",[nDte12] int" & qNotNull
                ' nchar(10) is a fixed-length type, so each qDte column holds exactly ten
                ' characters per row.
                qSQL &= ",[qDte01] nchar(10)" & qNotNull
                qSQL &= ",[qDte02] nchar(10)" & qNotNull
                qSQL &= ",[qDte03] nchar(10)" & qNotNull
                qSQL &= ",[qDte04] nchar(10)" & qNotNull
                qSQL &= ",[qDte05] nchar(10)" & qNotNull
                qSQL &= ",[qDte06] nchar(10)" & qNotNull
                qSQL &= ",[qDte07] nchar(10)" & qNotNull
                qSQL &= ",[qDte08] nchar(10)" & qNotNull
                qSQL &= ",[qDte09] nchar(10)" & qNotNull
                qSQL &= ",[qDte10] nchar(10)" & qNotNull
                qSQL &= ",[qDte11] nchar(10)" & qNotNull
                qSQL &= ",[qDte12] nchar(10)" & qNotNull
                ' Each of the four value groups (Str, Dte, Num, Chk) closes with one ntext column
                ' named qClp plus the group stem. Here that is qClpDte, and qClpEra follows it
                ' directly.
                qSQL &= ",[qClpDte] ntext" & qNotNull

                qSQL &= ",[qClpEra] ntext" & qNotNull

                qSQL &= ",[dNum01] double" & qNotNull
                qSQL &= ",[dNum02] double" & qNotNull
                qSQL &= ",[dNum03] double" & qNotNull
                qSQL &= ",[dNum04] double" & qNotNull
                qSQL &= ",[dNum05] double" & qNotNull
                qSQL &= ",[dNum06] double" & qNotNull
                qSQL &= ",[dNum07] double" & qNotNull
                qSQL &= ",[dNum08] double" & qNotNull
                qSQL &= ",[dNum09] double" & qNotNull
                qSQL &= ",[dNum10] double" & qNotNull
                qSQL &= ",[dNum11] double" & qNotNull
                qSQL &= ",[dNum12] double" & qNotNull
                qSQL &= ",[qClpNum] ntext" & qNotNull

                qSQL &= ",[bChk01] bit" & qNotNull
                qSQL &= ",[bChk02] bit" & qNotNull
                qSQL &= ",[bChk03] bit" & qNotNull
                qSQL &= ",[bChk04] bit" & qNotNull
                qSQL &= ",[bChk05] bit" & qNotNull
                qSQL &= ",[bChk06] bit" & qNotNull
                qSQL &= ",[bChk07] bit" & qNotNull
                qSQL &= ",[bChk08] bit" & qNotNull
                qSQL &= ",[bChk09] bit" & qNotNull
                qSQL &= ",[bChk10] bit" & qNotNull
                qSQL &= ",[bChk11] bit" & qNotNull
                qSQL &= ",[bChk12] bit" & qNotNull
                qSQL &= ",[qClpChk] ntext" & qNotNull

                qSQL &= ",[qClpOboNor] ntext" & qNotNull
                qSQL &= ",[qClpOboCld] ntext" & qNotNull
                qSQL &= ",[qClpOboBak] ntext" & qNotNull

                ' nXpdRowS is the only int in this run. The seven columns after it, through qAabX,
                ' are all ntext.
                qSQL &= ",[nXpdRowS] int" & qNotNull
                qSQL &= ",[qClpXpdStr] ntext" & qNotNull
                qSQL &= ",[qClpXpdDte] ntext" & qNotNull
                qSQL &= ",[qClpXpdNum] ntext" & qNotNull
                qSQL &= ",[qClpXpdChk] ntext" & qNotNull
                qSQL &= ",[qClpBcd] ntext" & qNotNull
                qSQL &= ",[qBcdX] ntext" & qNotNull
                qSQL &= ",[qAabX] ntext" & qNotNull

                ' Together with nUpdDte, these four are the only columns after bChk12 that
                ' qZzf_SrtStr can sort by, at positions 77 to 80.
                qSQL &= ",[nAahRowS] int" & qNotNull
                qSQL &= ",[nAahChkS] int" & qNotNull
                qSQL &= ",[nAahDteLast] int" & qNotNull
                qSQL &= ",[dAahNum2] double" & qNotNull

                qSQL &= ",[qClpAahChk] ntext" & qNotNull
                qSQL &= ",[qClpAahDte] ntext" & qNotNull
                qSQL &= ",[qClpAahStr1] ntext" & qNotNull
                qSQL &= ",[qClpAahStr2] ntext" & qNotNull
                qSQL &= ",[qClpAahStr3] ntext" & qNotNull
                qSQL &= ",[qClpAahStr4] ntext" & qNotNull
                qSQL &= ",[qClpAahNum1] ntext" & qNotNull
                qSQL &= ",[qClpAahNum2] ntext" & qNotNull
                qSQL &= ",[qAahX] ntext" & qNotNull

                ' qExt is nchar(80) in every kind, and qExtX is always ntext.
                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                ' All kinds except "uni" end with the same four columns: qExt, qExtX, nUpdDte,
                ' nUpdTme.
                qSQL &= ",[nUpdDte] int" & qNotNull
                ' qZzf_SrtStr can order by nUpdDte but not by nUpdTme, so rows updated on the same
                ' date are not ordered by time through that builder.
                qSQL &= ",[nUpdTme] int" & qNotNull

            Case "hed"
                ' "hed" has 43 columns: qIdz, nCla, the 37 that pair with HdaStr, and the four
                ' closing columns.
                qSQL = "[qIdz] nchar(16)"

                ' nCla has no matching field in HdaStr. The rest of this kind lines up with HdaStr
                ' field by field, in the same order.
                qSQL &= ",[nCla] int" & qNotNull

                qSQL &= ",[qClpAas1] ntext" & qNotNull
                qSQL &= ",[qClpAas2] ntext" & qNotNull

                qSQL &= ",[qClpHed1] ntext" & qNotNull
                qSQL &= ",[qClpHed2] ntext" & qNotNull
                qSQL &= ",[qClpIme] ntext" & qNotNull
                qSQL &= ",[qClpNumKta] ntext" & qNotNull
                qSQL &= ",[qClpNumCma] ntext" & qNotNull

                qSQL &= ",[qClpAahDsp] ntext" & qNotNull
                qSQL &= ",[qClpAahHed] ntext" & qNotNull
                qSQL &= ",[qClpAahIme] ntext" & qNotNull
                qSQL &= ",[qClpAahKta] ntext" & qNotNull
                qSQL &= ",[qClpAahCma] ntext" & qNotNull

                qSQL &= ",[qClpXpdHed] ntext" & qNotNull
                qSQL &= ",[bXpdIme] bit" & qNotNull
                qSQL &= ",[nXpdKta] int" & qNotNull
                qSQL &= ",[bXpdCma] bit" & qNotNull
                qSQL &= ",[bNumZero] bit" & qNotNull
                qSQL &= ",[bSirCop] bit" & qNotNull
                qSQL &= ",[bAahAas] bit" & qNotNull

                qSQL &= ",[nHedNot] int" & qNotNull
                qSQL &= ",[nHedNotX] int" & qNotNull
                qSQL &= ",[nHedBcd] int" & qNotNull
                qSQL &= ",[nHedBcdX] int" & qNotNull
                qSQL &= ",[nHedZip] int" & qNotNull
                qSQL &= ",[nHedAdr] int" & qNotNull
                qSQL &= ",[nHedSir1] int" & qNotNull
                qSQL &= ",[nHedSir2] int" & qNotNull
                qSQL &= ",[nHedSir3] int" & qNotNull
                qSQL &= ",[nHedCti] int" & qNotNull
                qSQL &= ",[nHedMal] int" & qNotNull
                qSQL &= ",[nHedMalX] int" & qNotNull
                qSQL &= ",[nHedUrl] int" & qNotNull
                qSQL &= ",[nHedAdr1] int" & qNotNull
                qSQL &= ",[nHedAdr2] int" & qNotNull
                qSQL &= ",[nHedAdr3] int" & qNotNull
                qSQL &= ",[nHedAge] int" & qNotNull
                qSQL &= ",[nHedYearS] int" & qNotNull


                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                qSQL &= ",[nUpdDte] int" & qNotNull
                qSQL &= ",[nUpdTme] int" & qNotNull

            Case "ini"
                ' "ini" has eight columns: qIdz, three clipboard columns and the four closing
                ' columns.
                qSQL = "[qIdz] nchar(16)"

                ' These three columns line up in order with the three fields of IniStr.
                qSQL &= ",[qClpCla] ntext" & qNotNull
                qSQL &= ",[qClpGrpCla] ntext" & qNotNull
                qSQL &= ",[qClpGrpNme] ntext" & qNotNull

                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                qSQL &= ",[nUpdDte] int" & qNotNull
                qSQL &= ",[nUpdTme] int" & qNotNull

            Case "prs"
                ' "prs" has 49 columns: qIdz, 20 name columns, 20 clipboard columns, two
                ' name-and-clipboard pairs and the four closing columns.
                qSQL = "[qIdz] nchar(16)"
                ' Each name column is nchar(60), a fixed-length type of 60 characters. Its
                ' clipboard partner further down is ntext.
                qSQL &= ",[qNme01] nchar(60)" & qNotNull
                qSQL &= ",[qNme02] nchar(60)" & qNotNull
                qSQL &= ",[qNme03] nchar(60)" & qNotNull
                qSQL &= ",[qNme04] nchar(60)" & qNotNull
                qSQL &= ",[qNme05] nchar(60)" & qNotNull
                qSQL &= ",[qNme06] nchar(60)" & qNotNull
                qSQL &= ",[qNme07] nchar(60)" & qNotNull
                qSQL &= ",[qNme08] nchar(60)" & qNotNull
                qSQL &= ",[qNme09] nchar(60)" & qNotNull
                qSQL &= ",[qNme10] nchar(60)" & qNotNull
                qSQL &= ",[qNme11] nchar(60)" & qNotNull
                qSQL &= ",[qNme12] nchar(60)" & qNotNull
                qSQL &= ",[qNme13] nchar(60)" & qNotNull
                qSQL &= ",[qNme14] nchar(60)" & qNotNull
                qSQL &= ",[qNme15] nchar(60)" & qNotNull
                qSQL &= ",[qNme16] nchar(60)" & qNotNull
                qSQL &= ",[qNme17] nchar(60)" & qNotNull
                qSQL &= ",[qNme18] nchar(60)" & qNotNull
                qSQL &= ",[qNme19] nchar(60)" & qNotNull
                qSQL &= ",[qNme20] nchar(60)" & qNotNull
                qSQL &= ",[qClp01] ntext" & qNotNull
                qSQL &= ",[qClp02] ntext" & qNotNull
                qSQL &= ",[qClp03] ntext" & qNotNull
                qSQL &= ",[qClp04] ntext" & qNotNull
                qSQL &= ",[qClp05] ntext" & qNotNull
                qSQL &= ",[qClp06] ntext" & qNotNull
                qSQL &= ",[qClp07] ntext" & qNotNull
                qSQL &= ",[qClp08] ntext" & qNotNull
                qSQL &= ",[qClp09] ntext" & qNotNull
                qSQL &= ",[qClp10] ntext" & qNotNull
                qSQL &= ",[qClp11] ntext" & qNotNull
                qSQL &= ",[qClp12] ntext" & qNotNull
                qSQL &= ",[qClp13] ntext" & qNotNull
                qSQL &= ",[qClp14] ntext" & qNotNull
                qSQL &= ",[qClp15] ntext" & qNotNull
                qSQL &= ",[qClp16] ntext" & qNotNull
                qSQL &= ",[qClp17] ntext" & qNotNull
                qSQL &= ",[qClp18] ntext" & qNotNull
                qSQL &= ",[qClp19] ntext" & qNotNull
                qSQL &= ",[qClp20] ntext" & qNotNull

                ' The Iti and Jho entries repeat the name and clipboard pattern once more. Each is
                ' an nchar(60) name followed by its ntext clipboard column.
                qSQL &= ",[qNmeIti] nchar(60)" & qNotNull
                qSQL &= ",[qClpIti] ntext" & qNotNull
                qSQL &= ",[qNmeJho] nchar(60)" & qNotNull
                qSQL &= ",[qClpJho] ntext" & qNotNull

                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                qSQL &= ",[nUpdDte] int" & qNotNull
                qSQL &= ",[nUpdTme] int" & qNotNull


            ' "pwd" and "pwg" build identical lists. Editing one branch does not change the other.
            Case "pwd"
                ' "pwd" has nine columns, with qUsrNme and qPwd both fixed at nchar(80).
                qSQL = "[qIdz] nchar(16)"
                ' nKnd is int here, while "uni" has qKnd as nchar(80). The two share a stem but
                ' not a type.
                qSQL &= ",[nKnd] int" & qNotNull
                qSQL &= ",[qPcNme] ntext" & qNotNull
                qSQL &= ",[qUsrNme] nchar(80)" & qNotNull
                qSQL &= ",[qPwd] nchar(80)" & qNotNull
                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                qSQL &= ",[nUpdDte] int" & qNotNull
                qSQL &= ",[nUpdTme] int" & qNotNull
            Case "pwg"
                qSQL = "[qIdz] nchar(16)"
                qSQL &= ",[nKnd] int" & qNotNull
                qSQL &= ",[qPcNme] ntext" & qNotNull
                qSQL &= ",[qUsrNme] nchar(80)" & qNotNull
                qSQL &= ",[qPwd] nchar(80)" & qNotNull
                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
                qSQL &= ",[nUpdDte] int" & qNotNull
                qSQL &= ",[nUpdTme] int" & qNotNull
            ' "uni" uses nDte and nTme in place of nUpdDte and nUpdTme, and it ends at qExtX.
            Case "uni"
                ' "uni" has eight columns. qPcNme is ntext here, as it is in "pwd" and "pwg".
                qSQL = "[qIdz] nchar(16)"
                qSQL &= ",[qKnd] nchar(80)" & qNotNull
                qSQL &= ",[qDat] nchar(80)" & qNotNull
                qSQL &= ",[qPcNme] ntext" & qNotNull
                ' nDte and nTme are single columns here, unlike the twelve numbered nDte columns
                ' of "aax".
                qSQL &= ",[nDte] int" & qNotNull
                qSQL &= ",[nTme] int" & qNotNull
                qSQL &= ",[qExt] nchar(80)" & qNotNull
                qSQL &= ",[qExtX] ntext" & qNotNull
        End Select

        Return qSQL
    End Function

    ''' <summary>
    ''' Builds the ORDER BY list from LocalSettings.AasField1Index to AasField3Index and AasOrder1
    ''' to AasOrder3. Each index is a fixed position number from 1 to 83, not a column number of the
    ''' "aax" table.
    ''' </summary>
    Private Function qZzf_SrtStr() As String
        ' nPnt holds the direction setting of the slot being finished. The second loop only runs o
        ' from 1 to 3 and each value has a Case, so it is set again for every non-empty slot.
        Dim nPnt As Integer = 0
        ' o is the counter of both loops. In the first loop it is the sort position from 1 to 83,
        ' and in the second it is the slot number from 1 to 3.
        Dim o As Integer = 0
        Dim qKey As String = ""
        ' q gathers the finished keys joined by commas, and it becomes the return value.
        Dim q As String = ""
        ' Slots 1 to 3 hold the keys in sort priority. Slots 0 and 4 are never filled.
        Dim qSrt(4) As String
        '順序が変わっただけであてはめ間違えないよう要注意　Z08サマリでも
        For o = 1 To 83
            ' Clearing qKey on each pass is needed. A position without a Case (2, 75, 76, 81 or
            ' 82) would otherwise keep the previous position's key and could match a setting.
            qKey = ""
            ' For example, AasField1Index = 45 falls on Case 39 + 6, so slot 1 gets "[nDte07]".
            ' AasField2Index = 80 falls on Case 76 + 4, so slot 2 gets "[dAahNum2]".
            Select Case o
                ' Position 2 has no key, so an index of 2 selects nothing.
                Case 1 : qKey = "[qIdz]"
                ' qStr01 to qStr36 take positions 3 to 38.
                Case 3 + 0 : qKey = "[qStr01]"
                Case 3 + 1 : qKey = "[qStr02]"
                Case 3 + 2 : qKey = "[qStr03]"
                Case 3 + 3 : qKey = "[qStr04]"
                Case 3 + 4 : qKey = "[qStr05]"
                Case 3 + 5 : qKey = "[qStr06]"
                Case 3 + 6 : qKey = "[qStr07]"
                Case 3 + 7 : qKey = "[qStr08]"
                Case 3 + 8 : qKey = "[qStr09]"
                Case 3 + 9 : qKey = "[qStr10]"
                Case 3 + 10 : qKey = "[qStr11]"
                Case 3 + 11 : qKey = "[qStr12]"
                Case 3 + 12 : qKey = "[qStr13]"
                Case 3 + 13 : qKey = "[qStr14]"
                Case 3 + 14 : qKey = "[qStr15]"
                Case 3 + 15 : qKey = "[qStr16]"
                Case 3 + 16 : qKey = "[qStr17]"
                Case 3 + 17 : qKey = "[qStr18]"
                Case 3 + 18 : qKey = "[qStr19]"
                Case 3 + 19 : qKey = "[qStr20]"
                Case 3 + 20 : qKey = "[qStr21]"
                Case 3 + 21 : qKey = "[qStr22]"
                Case 3 + 22 : qKey = "[qStr23]"
                Case 3 + 23 : qKey = "[qStr24]"
                Case 3 + 24 : qKey = "[qStr25]"
                Case 3 + 25 : qKey = "[qStr26]"
                Case 3 + 26 : qKey = "[qStr27]"
                Case 3 + 27 : qKey = "[qStr28]"
                Case 3 + 28 : qKey = "[qStr29]"
                Case 3 + 29 : qKey = "[qStr30]"
                Case 3 + 30 : qKey = "[qStr31]"
                Case 3 + 31 : qKey = "[qStr32]"
                Case 3 + 32 : qKey = "[qStr33]"
                Case 3 + 33 : qKey = "[qStr34]"
                Case 3 + 34 : qKey = "[qStr35]"
                Case 3 + 35 : qKey = "[qStr36]"
                ' nDte01 to nDte12 take positions 39 to 50. The qDte columns have no position, so
                ' they cannot be sort keys.
                Case 39 + 0 : qKey = "[nDte01]"
                Case 39 + 1 : qKey = "[nDte02]"
                Case 39 + 2 : qKey = "[nDte03]"
                Case 39 + 3 : qKey = "[nDte04]"
                Case 39 + 4 : qKey = "[nDte05]"
                Case 39 + 5 : qKey = "[nDte06]"
                Case 39 + 6 : qKey = "[nDte07]"
                Case 39 + 7 : qKey = "[nDte08]"
                Case 39 + 8 : qKey = "[nDte09]"
                Case 39 + 9 : qKey = "[nDte10]"
                Case 39 + 10 : qKey = "[nDte11]"
                Case 39 + 11 : qKey = "[nDte12]"


                ' dNum01 to dNum12 take positions 51 to 62.
                Case 51 + 0 : qKey = "[dNum01]"
                Case 51 + 1 : qKey = "[dNum02]"
                Case 51 + 2 : qKey = "[dNum03]"
                Case 51 + 3 : qKey = "[dNum04]"
                Case 51 + 4 : qKey = "[dNum05]"
                Case 51 + 5 : qKey = "[dNum06]"
                Case 51 + 6 : qKey = "[dNum07]"
                Case 51 + 7 : qKey = "[dNum08]"
                Case 51 + 8 : qKey = "[dNum09]"
                Case 51 + 9 : qKey = "[dNum10]"
                Case 51 + 10 : qKey = "[dNum11]"
                Case 51 + 11 : qKey = "[dNum12]"

                ' bChk01 to bChk12 take positions 63 to 74.
                Case 63 + 0 : qKey = "[bChk01]"
                Case 63 + 1 : qKey = "[bChk02]"
                Case 63 + 2 : qKey = "[bChk03]"
                Case 63 + 3 : qKey = "[bChk04]"
                Case 63 + 4 : qKey = "[bChk05]"
                Case 63 + 5 : qKey = "[bChk06]"
                Case 63 + 6 : qKey = "[bChk07]"
                Case 63 + 7 : qKey = "[bChk08]"
                Case 63 + 8 : qKey = "[bChk09]"
                Case 63 + 9 : qKey = "[bChk10]"
                Case 63 + 10 : qKey = "[bChk11]"
                Case 63 + 11 : qKey = "[bChk12]"

                ' Positions 75 and 76 have no key. The four Aah columns take 77 to 80.
                Case 76 + 1 : qKey = "[nAahRowS]"
                Case 76 + 2 : qKey = "[nAahChkS]"
                Case 76 + 3 : qKey = "[nAahDteLast]"
                Case 76 + 4 : qKey = "[dAahNum2]"
                ' Positions 81 and 82 have no key. nUpdDte is the last position, 83.
                Case 83 : qKey = "[nUpdDte]"
            End Select

            ' An index of 0, a negative index, one above 83 or one at a gap leaves its slot empty.
            ' That sort key is then dropped.
            If qKey <> "" Then
                ' The three checks are independent. If two settings share one index, the same
                ' column goes into both slots and appears twice in the result.
                If o = LocalSettings.AasField1Index Then qSrt(1) = qKey
                If o = LocalSettings.AasField2Index Then qSrt(2) = qKey
                If o = LocalSettings.AasField3Index Then qSrt(3) = qKey
            End If
        Next

        ' The second loop walks the slots in priority order, adds the direction to each filled
        ' slot and appends it to q.
        For o = 1 To 3
            ' Empty slots are skipped, and the order of the remaining slots is kept. For example,
            ' with slot 2 empty, slots 1 and 3 still come out in that order.
            If qSrt(o) <> "" Then
                Select Case o
                    Case 1 : nPnt = LocalSettings.AasOrder1
                    Case 2 : nPnt = LocalSettings.AasOrder2
                    Case 3 : nPnt = LocalSettings.AasOrder3
                End Select
                ' Only 2 means descending. 0, 1 and any other value sort ascending.
                Select Case nPnt
                    ' No space is needed before the direction word, because the closing bracket
                    ' already ends the column name.
                    Case 2 : qSrt(o) &= "DESC"
                    Case Else : qSrt(o) &= "ASC"
                End Select
                ' For example, AasField1Index=5 with AasOrder1=2 and AasField2Index=83 with
                ' AasOrder2=1 give "[qStr03]DESC,[nUpdDte]ASC".
                If q = "" Then
                    ' The first filled slot goes in without a comma, and every later slot is
                    ' prefixed with one.
                    q = qSrt(o)
                Else
                    q &= "," & qSrt(o)
                End If
            End If
        Next
        ' With no usable key, the order is qIdz ascending, so the result is never empty.
        If q = "" Then q = "[qIdz]ASC"

        ' The string holds only the keys and their directions, with no ORDER BY keyword. For
        ' example, it is "[qIdz]ASC" when no setting selects a key.
        Return q
    End Function

    ''' <summary>
    ''' Returns the text of cells nCol1 to nCol2 of row nRow, joined by tabs. Row and column numbers
    ''' are 1-based. For example, cells holding "a", "", "c" give "a" &amp; vbTab &amp; vbTab &amp;
    ''' "c". If nCol1 &gt; nCol2 the result is "".
    ''' </summary>
    Private Function GetRowClipboardText(ByRef oXta As Sheet, ByVal nRow As Integer, ByVal nCol1 As Integer, ByVal nCol2 As Integer) As String
        ' n runs over the 1-based column numbers from nCol1 to nCol2.
        Dim n As Integer = 0
        ' A StringBuilder collects the pieces, so each cell costs one append rather than a new
        ' string.
        Dim oSB As New System.Text.StringBuilder()
        Dim q As String = ""

        ' Every .CellPosition and .CellText below refers to the passed sheet. oXta is ByRef, but
        ' nothing here assigns it, so the caller's variable keeps the same sheet.
        With oXta
            ' For example, nRow = 3, nCol1 = 2 and nCol2 = 4 visit Position(1, 2), Position(2, 2)
            ' and Position(3, 2). The result is three fields separated by two tabs.
            For n = nCol1 To nCol2
                ' Position takes the column first and then the row, both 0-based, hence the "- 1"
                ' on each. This moves the sheet's current cell, which stays on the last column
                ' read after return. It sits outside the Try, so an error from setting the
                ' position is not caught here.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(n - 1, nRow - 1)
                ' Only the read of CellText is guarded. A failure there turns that cell into an
                ' empty field rather than ending the loop.
                Try
                    ' The tab goes only between cells. No tab follows the last one.
                    If n < nCol2 Then
                        ' CellText is read after the position moves, so it is the text of the cell
                        ' at column n of row nRow.
                        oSB.Append(.CellText & vbTab)
                    Else
                        oSB.Append(.CellText)
                    End If
                Catch ex As Exception
                    ' A failed cell still writes its tab, so the field count stays nCol2 - nCol1 +
                    ' 1 and every later field keeps its place.
                    If n < nCol2 Then
                        oSB.Append(vbTab)
                    Else
                        oSB.Append("")
                    End If
                End Try
            Next
        End With

        ' No line break is added at the end, so a caller joining several rows must add its own
        ' line breaks.
        Return oSB.ToString
    End Function

End Module
