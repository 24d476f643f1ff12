' Loads saved configuration and data into shared module state: per-class header settings and
' global clipboard settings from the database, local settings and a mail body from line-oriented
' Shift_JIS text files, and master lists from Shift_JIS files decoded by q_PwdDec. Each loader
' returns True on success and reports failure through the ByRef pair nRetErr and qRetErr, filled
' from Err(). When the helper that locates a file reports False for it, the loader returns True
' without reading, so existing values stay as they were. Text-file read errors ask the user
' whether to ignore them and continue, and turn into failure only when n_MsgBox returns 2.
' LoadMaster chooses between concatenating every class's master file through bZzf_LodMasAll and
' loading a single class through LoadMasterClass.
Partial Module DataLoader

#Region "LoadHeaders/１．初期ロード時のヘッター表示用／infデータのロード"
    ''' <summary>
    ''' Fills Headers(1) through Headers(MaxClasses) from TblHed, one query per class number nCla,
    ''' always limited to rows whose qIdz equals the fixed key literal. A class with no matching row
    ''' keeps whatever Headers(p) held before. If a later class throws, entries already filled for
    ''' lower class numbers stay filled while the function returns False.
    ''' </summary>
    Private Function LoadHeaders( _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' The result starts False so every early Exit Function reports failure; only the final
        ' assignment sets True.
        LoadHeaders = False
        Dim q0Sql As String = ""
        Dim oCon As New System.Data.OleDb.OleDbConnection
        Dim oCmd As New System.Data.OleDb.OleDbCommand
        Dim qReader As System.Data.OleDb.OleDbDataReader = Nothing


        Try


            ' If the database file AppData.q1FilA(0) cannot be opened, the function returns False
            ' at once, with nRetErr and qRetErr as bMdb_Open left them; nothing needs closing yet.
            If MdbHelper.bMdb_Open(oCon, AppData.q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then Exit Function


            With oCmd
                .Connection = oCon
                .CommandType = CommandType.Text


                ' One command object is reused for every class and only CommandText changes; for
                ' MaxClasses = 3 this runs three SELECTs with nCla=1, 2 and 3.
                For p As Integer = 1 To SheetHelpers.o1Max.MaxClasses

                    q0Sql = "SELECT * FROM TblHed" & _
                            " WHERE [qIdz]='1000000000000000'" & _
                            " AND [nCla]=" & p.ToString & _
                            ";"

                    .CommandText = q0Sql
                    qReader = .ExecuteReader
                    ' Only the first matching row is read; any further rows with the same qIdz and
                    ' nCla are ignored.
                    If qReader.Read = True Then

                        With Headers(p)

                            ' Each column is assigned with implicit conversion, so a missing
                            ' column or a value that cannot convert to the field's type throws
                            ' into the Catch block and leaves this Headers entry partly filled.
                            .ClipboardAas1 = qReader.Item("qClpAas1")
                            .ClipboardAas2 = qReader.Item("qClpAas2")
                            .ClipboardHed1 = qReader.Item("qClpHed1")
                            .ClipboardHed2 = qReader.Item("qClpHed2")
                            .ClipboardIme = qReader.Item("qClpIme")
                            .ClipboardNumKta = qReader.Item("qClpNumKta")
                            .ClipboardNumCma = qReader.Item("qClpNumCma")
                            .ClipboardAahDsp = qReader.Item("qClpAahDsp")
                            .ClipboardAahHed = qReader.Item("qClpAahHed")
                            .ClipboardAahIme = qReader.Item("qClpAahIme")
                            .ClipboardAahKta = qReader.Item("qClpAahKta")
                            .ClipboardAahCma = qReader.Item("qClpAahCma")
                            .ClipboardXpdHed = qReader.Item("qClpXpdHed")
                            .XpdImeEnabled = qReader.Item("bXpdIme")
                            .XpdKtaCount = qReader.Item("nXpdKta")
                            .XpdCmaEnabled = qReader.Item("bXpdCma")
                            .bNumZero = qReader.Item("bNumZero")
                            .SirCopEnabled = qReader.Item("bSirCop")
                            .AahAasEnabled = qReader.Item("bAahAas")
                            .nHedNot = qReader.Item("nHedNot")
                            .nHedNotX = qReader.Item("nHedNotX")
                            .HedBcdCount = qReader.Item("nHedBcd")
                            .HedBcdXCount = qReader.Item("nHedBcdX")
                            .nHedZip = qReader.Item("nHedZip")
                            .HedAdrCount = qReader.Item("nHedAdr")
                            .HedSir1Count = qReader.Item("nHedSir1")
                            .HedSir2Count = qReader.Item("nHedSir2")
                            .HedSir3Count = qReader.Item("nHedSir3")
                            .HedCtiCount = qReader.Item("nHedCti")
                            .HedMalCount = qReader.Item("nHedMal")
                            .HedMalXCount = qReader.Item("nHedMalX")
                            .nHedUrl = qReader.Item("nHedUrl")
                            .HedAdr1Count = qReader.Item("nHedAdr1")
                            .HedAdr2Count = qReader.Item("nHedAdr2")
                            .HedAdr3Count = qReader.Item("nHedAdr3")
                            .nHedAge = qReader.Item("nHedAge")
                            .nHedYearS = qReader.Item("nHedYearS")

                        End With

                    End If
                    ' The reader must be closed before the next ExecuteReader on the same command
                    ' and connection, otherwise the next iteration fails because a reader is still
                    ' open.
                    qReader.Close()

                Next

                ' The command is disposed only after the loop because every iteration reuses it.
                .Dispose()

            End With

            With oCon
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' Err() gives the caught exception as a VB error number and description, which are
            ' handed back through the ByRef parameters.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' qReader is checked for Nothing because the exception may occur before the first
            ' ExecuteReader; the command and connection exist from the start, so they are disposed
            ' unconditionally.
            If qReader IsNot Nothing Then qReader.Close()
            oCmd.Dispose()
            oCon.Close()
            oCon.Dispose()
            Exit Function
        End Try

        LoadHeaders = True

    End Function
#End Region

#Region "bZzf_LodImg/ddiロード処理"
    ''' <summary>
    ''' Reads the whole .tsv file that BuildImageFileName derives from qIdz into qRetClp. When
    ''' BuildImageFileName sets bRetFil False, the function returns True and leaves qRetClp
    ''' untouched, so the caller keeps whatever it passed in.
    ''' </summary>
    Private Function bZzf_LodImg( _
        ByVal qIdz As String, ByRef qRetClp As String, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        bZzf_LodImg = False

        Dim bRetFil As Boolean = False
        Dim q0FilImg As String = ""
        q0FilImg = SheetHelpers.BuildImageFileName(-1, qIdz, ".tsv", bRetFil)
        If bRetFil = False Then
            bZzf_LodImg = True
            Exit Function
        End If

        Try
            ' The file is decoded as Shift_JIS, the encoding used by every text file this module
            ' reads.
            Dim qReader As New System.IO.StreamReader(q0FilImg, System.Text.Encoding.GetEncoding("shift_jis"))
            With qReader
                qRetClp = .ReadToEnd
                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            ' On any read error the user is asked whether to ignore a minor file error and
            ' continue; only when n_MsgBox returns 2 does the function fail with nRetErr and
            ' qRetErr set, and any other answer still yields True with qRetClp unchanged.
            q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbNewLine & vbNewLine & _
                    "そのまま無視して続行しても、あまり問題ありません。" & vbNewLine & vbNewLine & _
                    "無視して、続行しますか？" & vbNewLine & _
                    "（無視しない場合、エラー内容の確認と再試行を選べます）"
            q0Ttl = "■ ファイルエラー ■"
            Dim bRet As Integer = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If bRet = 2 Then
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                Exit Function
            End If
        End Try

        bZzf_LodImg = True

    End Function
#End Region

#Region "LoadIniSettings/infデータのロード"
    ''' <summary>
    ''' Reads the single TblIni row for the fixed qIdz key into three IniData clipboard fields. A
    ''' missing row is not an error: the fields keep their prior values and the function returns
    ''' True.
    ''' </summary>
    Private Function LoadIniSettings( _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        LoadIniSettings = False
        Dim q0Sql As String = "SELECT * FROM TblIni" & _
                              " WHERE [qIdz]='1000000000000000'" & _
                              ";"
        Dim oCon As New System.Data.OleDb.OleDbConnection
        Dim oCmd As New System.Data.OleDb.OleDbCommand
        Dim qReader As System.Data.OleDb.OleDbDataReader = Nothing
        Try

            If MdbHelper.bMdb_Open(oCon, AppData.q1FilA(0), MdbHelper.z2PwdKob5, nRetErr, qRetErr) = False Then Exit Function

            With oCmd
                .Connection = oCon
                .CommandText = q0Sql
                .CommandType = CommandType.Text

                qReader = .ExecuteReader
                If qReader.Read() = True Then
                    'データを取得する
                    IniData.ClipboardClass = qReader.Item("qClpCla")
                    IniData.ClipboardGroupClass = qReader.Item("qClpGrpCla")
                    IniData.ClipboardGroupName = qReader.Item("qClpGrpNme")
                End If

                qReader.Close()
                .Dispose()
            End With

            With oCon
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If qReader IsNot Nothing Then qReader.Close()
            oCmd.Dispose()
            oCon.Close()
            oCon.Dispose()
            Exit Function
        End Try

        LoadIniSettings = True

    End Function
#End Region

#Region "LoadLocalSettings/lclデータのロード"
    ''' <summary>
    ''' Restores LocalSettings from AppData.q1FilLcl, a Shift_JIS text file holding one value per
    ''' line. Values are matched to fields by position only, so the order of the ReadLine calls must
    ''' match the order in which the file is written; inserting a field in the middle would shift
    ''' every later value into the wrong field.
    ''' </summary>
    Private Function LoadLocalSettings( _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        LoadLocalSettings = False

        Dim bRet As Boolean = False
        ' A failing b_Dir1 aborts with its error; when it leaves bRet False, nothing is read and
        ' every LocalSettings field keeps its current value.
        If AppUtilities.b_Dir1(AppData.q1FilLcl, bRet, nRetErr, qRetErr) = False Then Exit Function
        If bRet = False Then
            LoadLocalSettings = True
            Exit Function
        End If

        Dim oFil As System.IO.StreamReader = Nothing
        Try
            oFil = New System.IO.StreamReader(AppData.q1FilLcl, System.Text.Encoding.GetEncoding("shift_jis"))
            With oFil
                ' Each line converts implicitly to its field's type; once the file runs out,
                ' ReadLine returns Nothing for every later field.
                LocalSettings.JumpAasIndex = .ReadLine
                LocalSettings.JumpPreviousIndex = .ReadLine
                LocalSettings.nAasFixColS = .ReadLine

                LocalSettings.StartAaxComboIndex = .ReadLine
                LocalSettings.FindImeChecked = .ReadLine
                LocalSettings.IpfImeChecked = .ReadLine
                LocalSettings.IpfBcfComboIndex = .ReadLine
                LocalSettings.SirCopChecked = .ReadLine
                LocalSettings.bChkZipPrf = .ReadLine
                LocalSettings.bChkZipWid = .ReadLine
                LocalSettings.bChkMveTab = .ReadLine
                LocalSettings.MoveEntryChecked = .ReadLine
                LocalSettings.FolderDio = .ReadLine
                LocalSettings.qFolImg = .ReadLine
                LocalSettings.nCboImgSiz = .ReadLine
                LocalSettings.nCboImgMod = .ReadLine
                LocalSettings.UniChecked = .ReadLine
                LocalSettings.DiaFinishChecked = .ReadLine
                LocalSettings.nCboBakAuto = .ReadLine
                LocalSettings.ConsoleBackupComboIndex = .ReadLine
                LocalSettings.HedScheduleComboIndex = .ReadLine
                LocalSettings.ScheduleGroupComboIndex = .ReadLine
                LocalSettings.nSkdDayS = .ReadLine
                LocalSettings.ScheduleStartChecked = .ReadLine
                LocalSettings.AabMailComboIndex = .ReadLine
                LocalSettings.MailAddress = .ReadLine
                LocalSettings.MailName = .ReadLine
                LocalSettings.MailTitle = .ReadLine
                LocalSettings.MailNameChecked = .ReadLine
                LocalSettings.MailSmtpServer = .ReadLine
                LocalSettings.qMlxPort = .ReadLine
                LocalSettings.MailUser = .ReadLine
                ' The stored mail password line goes through q_PwdDec before it is kept; False is
                ' passed as its second argument here, whereas the master loaders pass a flag
                ' variable and check it afterwards.
                LocalSettings.MailPassword = q_PwdDec(.ReadLine, False)
                LocalSettings.MailBcc = .ReadLine
                LocalSettings.DlsChecked = .ReadLine
                LocalSettings.DlhChecked = .ReadLine
                LocalSettings.FindFuzzy = .ReadLine
                LocalSettings.IpfHedIndex = .ReadLine
                LocalSettings.IpfFuzzy = .ReadLine
                LocalSettings.IpfAabEnabled = .ReadLine
                LocalSettings.nBcfLenS = .ReadLine
                LocalSettings.BcfAabEnabled = .ReadLine
                LocalSettings.MasterFuzzy = .ReadLine
                LocalSettings.MasterLearn = .ReadLine
                LocalSettings.bMasDel = .ReadLine
                LocalSettings.FileDio = .ReadLine
                LocalSettings.MarkFieldComboIndex = .ReadLine
                LocalSettings.MarkDataComboIndex = .ReadLine

                ' These three values pass through q_ClpCrlfTab with argument 2 instead of being
                ' stored raw.
                LocalSettings.ClipboardImportCombo = q_ClpCrlfTab(2, .ReadLine)

                LocalSettings.qClpExpChk1 = q_ClpCrlfTab(2, .ReadLine)
                LocalSettings.qClpExpChk2 = q_ClpCrlfTab(2, .ReadLine)
                LocalSettings.bExpAah = .ReadLine
                LocalSettings.AasField1Index = .ReadLine
                LocalSettings.AasOrder1 = .ReadLine
                LocalSettings.AasField2Index = .ReadLine
                LocalSettings.AasOrder2 = .ReadLine
                LocalSettings.AasField3Index = .ReadLine
                LocalSettings.AasOrder3 = .ReadLine
                LocalSettings.AahFieldIndex = .ReadLine
                LocalSettings.AahOrder = .ReadLine
                LocalSettings.SirCopText1 = .ReadLine
                LocalSettings.SirCopText2 = .ReadLine
                LocalSettings.SirCopText3 = .ReadLine
                LocalSettings.SirPerText1 = .ReadLine
                LocalSettings.SirPerText2 = .ReadLine
                LocalSettings.SirPerText3 = .ReadLine
                LocalSettings.bChkPaper = .ReadLine
                LocalSettings.bChkPdfDetail = .ReadLine
                LocalSettings.BcdComboIndex = .ReadLine
                LocalSettings.bPrnMono = .ReadLine
                LocalSettings.bPrvCustom = .ReadLine
                LocalSettings.dPrvZoom = .ReadLine
                LocalSettings.ClipboardAabWidth = .ReadLine
                LocalSettings.ClipboardAahWidth = .ReadLine
                LocalSettings.ClipboardXpdWidth = .ReadLine
                LocalSettings.BcdCdChecked = .ReadLine
                LocalSettings.BcfEditComboIndex = .ReadLine
                LocalSettings.bExpHed = .ReadLine
                LocalSettings.bExpUpd = .ReadLine
                LocalSettings.nCboMap = .ReadLine
                ' A 0 in nCboMap is replaced by 2, so after a full read this field never leaves
                ' the method as 0.
                If LocalSettings.nCboMap = 0 Then LocalSettings.nCboMap = 2

                .Close()
                .Dispose()
            End With
        Catch ex As Exception
            ' The reader is closed first so the file is released before either the early return or
            ' the prompt.
            If oFil IsNot Nothing Then oFil.Close()
            ' Error 13 is the VB type-mismatch error, raised when a line cannot convert to its
            ' field's type. It counts as success without a prompt: fields assigned before the bad
            ' line keep their new values, and the rest keep their old ones.
            If Err().Number = 13 Then
                LoadLocalSettings = True
                Exit Function
            End If

            q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbNewLine & vbNewLine & _
                    "そのまま無視して続行しても、あまり問題ありません。" & vbNewLine & vbNewLine & _
                    "無視して、続行しますか？" & vbNewLine & _
                    "（無視しない場合、エラー内容の確認と再試行を選べます）"
            q0Ttl = "■ ファイルエラー ■"
            ' Same prompt as the image loader; a return of 2 fails with the error details, and any
            ' other answer continues with whatever fields were read before the error.
            Dim b0Ans As Integer = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If b0Ans = 2 Then
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                Exit Function
            End If
        End Try

        LoadLocalSettings = True

    End Function
#End Region

#Region "LoadMail/誤操作時ファイル復元用のメール内容をロード"
    ''' <summary>
    ''' Loads the mail body text from AppData.q1FilMal into AppData.q1MlxBody, with TrimEnd removing
    ''' trailing spaces and line breaks. A file that b_Dir1 does not report, or a read error the
    ''' user chooses to ignore, leaves q1MlxBody unchanged and still returns True.
    ''' </summary>
    Private Function LoadMail(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean

        LoadMail = False

        Dim bRet As Boolean = False
        If AppUtilities.b_Dir1(AppData.q1FilMal, bRet, nRetErr, qRetErr) = False Then Exit Function
        If bRet = False Then
            LoadMail = True
            Exit Function
        End If

        Try
            Dim oFil As New System.IO.StreamReader(AppData.q1FilMal, System.Text.Encoding.GetEncoding("shift_jis"))
            With oFil
                AppData.q1MlxBody = .ReadToEnd.TrimEnd
                .Close()
                .Dispose()
            End With
        Catch ex As Exception

            q0Msg = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbNewLine & vbNewLine & _
                    "そのまま無視して続行しても、あまり問題ありません。" & vbNewLine & vbNewLine & _
                    "無視して、続行しますか？" & vbNewLine & _
                    "（無視しない場合、エラー内容の確認と再試行を選べます）"
            q0Ttl = "■ ファイルエラー ■"
            Dim b0Ans As Integer = n_MsgBox(2, q0Msg, q0Ttl, 30, True)
            If b0Ans = 2 Then
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                Exit Function
            End If
        End Try

        LoadMail = True

    End Function
#End Region

#Region "LoadMaster/NET専用ファイルのロード処理"
    ''' <summary>
    ''' Chooses by MasterData.MasterClass: -1 concatenates the master files of every class from 1 to
    ''' MaxClasses for MasterData.MasterKind, and any other value loads only that class.
    ''' </summary>
    Private Function LoadMaster( _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        LoadMaster = False

        Dim bRetFil As Boolean = False
        Dim q0FilMas As String = ""

        Dim q0ClpMas As String = ""

        ' With MaxClasses = 3 and files present only for classes 1 and 3, qClpAll becomes the
        ' decoded text of class 1 followed directly by that of class 3, with no separator added
        ' here.
        If MasterData.MasterClass = -1 Then
            'マスター全種の連結
            Dim o0Clp As New System.Text.StringBuilder
            For z As Integer = 1 To SheetHelpers.o1Max.MaxClasses
                q0FilMas = BuildMasterFileName(MasterData.MasterKind, z, bRetFil)
                q0ClpMas = ""
                If bRetFil = True Then
                    ' A failure in any class returns False before qClpAll is assigned, so
                    ' MasterData keeps its previous text and row count. A decode flag raised
                    ' inside bZzf_LodMasAll does not stop the loop, because that function still
                    ' returns True.
                    If bZzf_LodMasAll(q0FilMas, q0ClpMas, nRetErr, qRetErr) = False Then
                        Exit Function
                    End If
                    o0Clp.Append(q0ClpMas)
                End If
            Next

            MasterData.qClpAll = o0Clp.ToString
            ' The row count is recomputed from the combined text with n_ClpRowS, so qClpAll and
            ' nRowS stay in step.
            MasterData.nRowS = n_ClpRowS(MasterData.qClpAll)

        Else
            '分類一覧
            q0FilMas = BuildMasterFileName(MasterData.MasterKind, MasterData.MasterClass, bRetFil)

            ' If no file exists for the chosen class, MasterData is left as it was and the
            ' function still succeeds.
            If bRetFil = True Then
                If LoadMasterClass(q0FilMas, nRetErr, qRetErr) = False Then
                    Exit Function
                End If
            End If
        End If

        LoadMaster = True

    End Function
#End Region

#Region "LoadMasterClass/一覧表"
    ''' <summary>
    ''' Decodes the whole master file with q_PwdDec straight into MasterData.qClpAll and recounts
    ''' nRowS from the result.
    ''' </summary>
    Private Function LoadMasterClass( _
        ByVal qFilMas As String, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
        ) As Boolean

        LoadMasterClass = False
        Dim bRet As Boolean = False

        Try
            Dim qReader As New System.IO.StreamReader(qFilMas, System.Text.Encoding.GetEncoding("shift_jis"))
            With qReader
                MasterData.qClpAll = q_PwdDec(.ReadToEnd, bRet)
                MasterData.nRowS = n_ClpRowS(MasterData.qClpAll)
                .Close()
                .Dispose()
            End With

            ' When q_PwdDec sets bRet True, nRetErr becomes -1 with a security error message, yet
            ' the function returns True and MasterData already holds the decoded text, so this
            ' case reaches the caller only through nRetErr and qRetErr.
            If bRet = True Then
                nRetErr = -1
                qRetErr = "独自セキュリティエラーが発生しました。"
            End If

        Catch ex As Exception
            ' Unlike the settings loaders, a read error here fails at once without asking the
            ' user.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        LoadMasterClass = True

    End Function
#End Region

#Region "bZzf_LodMasAll/加工マスター全種"
    ''' <summary>
    ''' Performs the same decode as LoadMasterClass but returns the text through qRetClp for
    ''' LoadMaster to concatenate, instead of writing MasterData.
    ''' </summary>
    Private Function bZzf_LodMasAll( _
        ByVal qFilMas As String, ByRef qRetClp As String, _
        Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "" _
    ) As Boolean

        bZzf_LodMasAll = False

        Dim bRet As Boolean = False

        Try
            Dim qReader As New System.IO.StreamReader(qFilMas, System.Text.Encoding.GetEncoding("shift_jis"))
            With qReader
                qRetClp = q_PwdDec(.ReadToEnd, bRet)
                .Close()
                .Dispose()
            End With
            ' As in LoadMasterClass, the decode flag only sets nRetErr to -1 and the message;
            ' qRetClp is already filled and the function still returns True.
            If bRet = True Then
                nRetErr = -1
                qRetErr = "独自セキュリティエラーが発生しました。"
            End If
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        bZzf_LodMasAll = True

    End Function
#End Region

End Module
