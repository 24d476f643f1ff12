' Provides file and folder helpers for the AppUtilities module: listing files, copying, moving,
' deleting, backing up, reading and writing text, splitting paths, querying drives, and encoding
' or decoding a licence string. Most routines return True or False and, when an exception is
' caught, copy Err().Number and Err().Description into their optional ByRef error outputs; inside
' a VB Catch block the Err object reflects the caught exception. b_FilDiv supplies the folder,
' name and extension parts that b_Dir3 and TryBackupFile work from. The line-array readers and
' writers share a 1-based layout with index 0 left empty, so the array b_FilTxtIA returns can be
' passed straight to b_FilTxtOA.
Option Strict Off
Option Explicit On

Partial Module AppUtilities

    '+********************************************************+
    '| Name  : ファイル一覧取得                               |
    '| Prm   : I/ パス Or パス＆ファイル名                    |
    '|         O/ 対象数                                      |
    '|         O/ ファイル名配列                              |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 配列は要素数1から最後まで作られ0は空とする     |
    '+********************************************************+
    Function b_Dir3(qPthFil As String,
                    ByRef nRetExiS As Integer,
                    ByRef qRetFilA() As String,
                    Optional ByRef nRetErr As Integer = 0,
                    Optional ByRef qRetErr As String = "") As Boolean  'ret True:OK False:NG

        b_Dir3 = True

        Dim nPntA As Integer = 0
        Dim qFilNme As String = ""
        Dim qPth As String = ""
        Dim qWrkFilA() As String
        Dim qWrkFil As String
        Dim nWrkFilS As Integer
        Dim nWrkFilX As Integer

        '一覧作成時の単位
        nPntA = 1000

        ' Index 0 is never filled, and with 1000 as the first chunk size the array starts as
        ' indexes 0 to 1000. If b_FilDiv or GetFiles fails, the caller gets this empty 1001-slot
        ' array and a count of 0.
        ReDim qRetFilA(nPntA)
        nRetExiS = 0

        Try
            'パス分離
            If b_FilDiv(qPthFil, qPth, qFilNme, "", "", nRetErr, qRetErr) = False Then
                b_Dir3 = False
                Exit Function
            End If

            '配列作成
            qPth = q_AddYen(qPth)
            ' GetFiles returns the full paths of matching files in this folder only, not in
            ' subfolders. An empty result leaves nRetExiS at 0.
            qWrkFilA = System.IO.Directory.GetFiles(qPth, qFilNme)

            'セット
            For nWrkFilX = 0 To qWrkFilA.Length - 1
                qWrkFil = qWrkFilA(nWrkFilX)
                nRetExiS += 1
                ' The size check runs before each store. When the 1000th file arrives, nRetExiS
                ' equals nPntA, so the array grows to 0..2000, keeping the existing entries, and
                ' the write at index 1000 stays in bounds. The next growth comes at the 2000th
                ' file.
                If nRetExiS >= nPntA Then
                    nPntA = nPntA + 1000
                    ReDim Preserve qRetFilA(nPntA)
                End If
                qRetFilA(nRetExiS) = qWrkFil
            Next
            ' Trims the array to the count plus one, which leaves one empty slot after the last
            ' entry. Three files give indexes 0 to 4 with 1 to 3 filled, and no files give indexes
            ' 0 and 1, both empty.
            ReDim Preserve qRetFilA(nRetExiS + 1)
        Catch oExcept As Exception
            ' The Err object here describes the exception just caught, so its number and text are
            ' what the caller receives.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_Dir3 = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : Ｄｋ１（得意先マスタ）デコード                 |
    '| Prm   : I/ PwdDecメソッドで復元された文字列            |
    '|         O/ 家電量販コード（デフォルト０）                                    |
    '|         O/ 請求先コード（デフォルト０）                                    |
    '|         O/ 日付（デフォルト０）                                    |
    '|         O/ ユーザー数                                    |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)                        |
    '| Remark:       　   　 　                                 |
    '+********************************************************+
    Function b_Dko1Dec(ByVal qEnc As String,
                       ByRef nRetAdd As Integer,
                       ByRef qRetApn As String,
                       ByRef nRetDte As Integer,
                       ByRef nRetUsrS As Integer) As Boolean

        ' Starts as False so that every early Exit Function below reports rejection. The ByRef
        ' outputs are assigned only after every check has passed.
        b_Dko1Dec = False

        Dim dEdi(5) As Double
        Dim qEdi(5) As String

        Try
            ' Splits the decoded text into four numeric fields using q_StrMid with the argument
            ' pairs (2,1), (4,11), (16,9) and (26,4).
            qEdi(1) = q_StrMid(qEnc, 2, 1, 0)
            qEdi(2) = q_StrMid(qEnc, 4, 11, 0)
            qEdi(3) = q_StrMid(qEnc, 16, 9, 0)
            qEdi(4) = q_StrMid(qEnc, 26, 4, 0)

            ' The first field is the divisor for the other three. d_Cchg yields 0 for empty or
            ' unparsable text, and 0 falls outside 2 To 9, so a missing divisor is rejected before
            ' any division takes place.
            dEdi(1) = d_Cchg(qEdi(1))
            Select Case dEdi(1)
                Case 2 To 9
                Case Else
                    Exit Function
            End Select
            ' Each remaining field holds a value multiplied by the divisor: it must divide
            ' exactly, and the quotient must fall in a fixed range. With divisor 3, a raw
            ' 15000000000 gives 5000000000, the lowest accepted value, while a raw 15000000001
            ' leaves remainder 1 and is rejected.
            dEdi(2) = d_Cchg(qEdi(2)) / dEdi(1)
            If d_Cchg(qEdi(2)) Mod dEdi(1) <> 0 Then
                Exit Function
            End If
            Select Case dEdi(2)
                Case 5000000000 To 9999999999
                Case Else
                    Exit Function
            End Select
            ' The same rule applies with the range 20120101 to 20991231; divisor 3 and raw
            ' 60360303 give 20120101, which is accepted.
            dEdi(3) = d_Cchg(qEdi(3)) / dEdi(1)
            If d_Cchg(qEdi(3)) Mod dEdi(1) <> 0 Then
                Exit Function
            End If
            Select Case dEdi(3)
                Case 20120101 To 20991231
                Case Else
                    Exit Function
            End Select

            ' The same rule applies with the range 1 to 999; divisor 4 and raw 40 give 10, which
            ' becomes nRetUsrS.
            dEdi(4) = d_Cchg(qEdi(4)) / dEdi(1)
            If d_Cchg(qEdi(4)) Mod dEdi(1) <> 0 Then
                Exit Function
            End If
            Select Case dEdi(4)
                Case 1 To 999
                Case Else
                    Exit Function
            End Select

            ' nRetAdd receives the divisor itself, and qRetApn receives the second quotient as
            ' text. All quotients are whole numbers at this point because exact divisibility was
            ' already checked, so ToString produces plain digits such as 5000000000.
            nRetAdd = n_Cchg(dEdi(1).ToString())
            qRetApn = dEdi(2).ToString()
            nRetDte = n_Cchg(dEdi(3).ToString())
            nRetUsrS = n_Cchg(dEdi(4).ToString())

        Catch oExcept As Exception
            ' Any exception counts as rejection. Unlike the file routines, this function has no
            ' error outputs to fill.
            Exit Function
        End Try

        b_Dko1Dec = True

    End Function

    '+********************************************************+
    '| Name  : ＤＫＯ１ライセンスファイル読み込み              |
    '| Prm   : I/ 読込ファイルのフルパス                      |
    '|         O/ 指定のメーカコード                          |
    '|         O/ ライセンス使用年月日                        |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TryLoadEncoded(qPthFil As String,
                            ByRef qRetEdi As String,
                            ByRef nRetDte As Integer,
                            Optional ByRef nRetErr As Integer = 0,
                            Optional ByRef qRetErr As String = "") As Boolean

        TryLoadEncoded = False

        Dim bErr As Boolean = False
        Dim strm As System.IO.StreamReader
        Dim qPary As String = ""

        bErr = False

        Try
            ' ReadToEnd passes the whole file to q_PwdDec in one call, including the line break
            ' that WriteLine in TrySaveEncoded appends.
            strm = New System.IO.StreamReader(qPthFil)
            With strm
                qPary = q_PwdDec(.ReadToEnd(), bErr)
                ' TrySaveEncoded writes the head and the number's digits back to back. These
                ' offsets therefore fit a one-character head followed by an eight-digit number
                ' converted by n_Cchg.
                qRetEdi = q_StrLft(qPary, 1, 0)
                nRetDte = n_Cchg(q_StrMid(qPary, 2, 8, 0))
                .Close()
                .Dispose()
            End With
            ' A decode problem flagged through bErr sets nRetErr to -1 and a message. The outputs
            ' have already been assigned, and the function still returns True, so callers must
            ' also test nRetErr.
            If bErr Then
                nRetErr = -1
                qRetErr = "入力エラーが発生しました。"
            End If
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        TryLoadEncoded = True

    End Function

    '+********************************************************+
    '| Name  : ＤＫＯ１ライセンスファイル書き込み              |
    '| Prm   : I/ 書き込みEDI顧客ライセンスヘッダー           |
    '|         I/ 使用期限年月                                |
    '|         I/ 書込ファイルのフルパス                      |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TrySaveEncoded(qEdiHed As String,
                            nDteUse As Integer,
                            qPthFil As String,
                            Optional ByRef nRetErr As Integer = 0,
                            Optional ByRef qRetErr As String = "") As Boolean

        TrySaveEncoded = False

        Dim bErr As Boolean = False
        Dim strm As System.IO.StreamWriter
        Dim qPary As String

        bErr = False

        Try
            ' Passing False for append means an existing file is overwritten. StreamWriter's
            ' default UTF-8 encoding applies here, whereas TryReadTextFile and TryWriteTextFile
            ' use Shift-JIS.
            strm = New System.IO.StreamWriter(qPthFil, False)
            With strm
                ' nDteUse is appended as its plain decimal digits, so head A and 12345678 become
                ' A12345678 before encryption. WriteLine then adds a line break after the
                ' encrypted text.
                qPary = qEdiHed & nDteUse.ToString()
                .WriteLine(EncryptPassword(qPary, bErr))
                .Close()
                .Dispose()
            End With
            ' As in TryLoadEncoded, a flagged encryption problem yields nRetErr -1 while the
            ' function still returns True.
            If bErr Then
                nRetErr = -1
                qRetErr = "出力エラーが発生しました。"
            End If
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        TrySaveEncoded = True

    End Function

    '+********************************************************+
    '| Name  : ドライブ情報                                   |
    '| Prm   : I/ ドライブ名                                  |
    '|         O/ 有効フラグ                                  |
    '|         O/ ドライブの種類（固定ディスク="HDD",          |
    '|            CD-ROM="DVD",ネットワーク="NET"）           |
    '|         O/ ボリューム名（通常、ドライブレター?）        |
    '|         O/ 空き容量（単位：bytes）                      |
    '|         O/ 全容量（単位：bytes）                        |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TryGetDriveInfo(ByVal qDrv As String,
                             ByRef bRetOk As Boolean,
                             ByRef qRetTyp As String,
                             ByRef qRetNme As String,
                             ByRef qRetVol As String,
                             ByRef mRetSpc As Long,
                             ByRef mRetAll As Long,
                             Optional ByRef nRetErr As Integer = 0,
                             Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        TryGetDriveInfo = True

        '問題発生時の初期化
        Try
            ' Only the first character of qDrv is used, so C, C: and C:\work all query drive C. An
            ' empty string, or a first character that is not a drive letter, makes the DriveInfo
            ' constructor throw, which lands in the Catch and returns False.
            Dim oDrive As New System.IO.DriveInfo(Left(qDrv, 1))
            '有効フラグ
            bRetOk = oDrive.IsReady

            'ドライブの種類にはFixed、Removable、Network、CDRom、Ramdisk、Unknowの6種類が存在する
            qRetTyp = ""
            ' Every DriveType member has a case, so qRetTyp stays empty only for a value outside
            ' the enumeration. CD-ROM drives are reported as DVD.
            Select Case oDrive.DriveType
                Case IO.DriveType.Fixed
                    qRetTyp = "HDD"
                Case IO.DriveType.CDRom
                    qRetTyp = "DVD"
                Case IO.DriveType.Ram
                    qRetTyp = "RAM"
                Case IO.DriveType.Removable
                    qRetTyp = "REM"
                Case IO.DriveType.Network
                    qRetTyp = "NET"
                Case IO.DriveType.NoRootDirectory
                    qRetTyp = "NON"
                Case IO.DriveType.Unknown
                    qRetTyp = "UNK"
            End Select

            'ドライブレター
            qRetNme = oDrive.Name
            ' VolumeLabel and the size properties throw when the drive is not ready, so they are
            ' read only when IsReady is True. Otherwise qRetVol, mRetSpc and mRetAll keep whatever
            ' the caller passed in. AvailableFreeSpace honours the current user's disk quota, so
            ' it can be lower than the drive's total free space.
            If bRetOk Then
                'ボリューム名（通常、ドライブレター?）
                qRetVol = oDrive.VolumeLabel
                '空き容量（単位：bytes）
                mRetSpc = oDrive.AvailableFreeSpace
                '全容量（単位：bytes）
                mRetAll = oDrive.TotalSize
            End If
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryGetDriveInfo = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : ファイルバックアップ                           |
    '| Prm   : I/ バックアップ元ファイルパス（フォルダを含む）|
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 拡張子を"bak"に変更してファイルを残す          |
    '|         既存のbakファイルは削除する                    |
    '+********************************************************+
    Function TryBackupFile(ByVal qPthFil As String,
                           Optional ByRef nRetErr As Integer = 0,
                           Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

        Dim qFilNme As String = ""
        Dim qFilExt As String = ""
        Dim qPth As String = ""
        Dim qFrom As String = ""
        Dim qTo As String = ""

        TryBackupFile = True

        Try
            'パス分離
            If b_FilDiv(qPthFil, qPth, "", qFilNme, qFilExt, nRetErr, qRetErr) = False Then
                TryBackupFile = False
                Exit Function
            End If

            qPth = q_AddYen(qPth)
            qFrom = qPth + qFilNme + qFilExt
            qTo = qPth + qFilNme + ".bak"

            'bak存在時は削除
            If System.IO.File.Exists(qTo) Then
                ' File.Move throws when the target already exists, so any old .bak is removed
                ' first. That removal happens even when the source file is missing, and a missing
                ' source still returns True.
                System.IO.File.Delete(qTo)
            End If

            'ファイル存在時は変換
            If System.IO.File.Exists(qFrom) Then
                'ファイル名を変更
                System.IO.File.Move(qFrom, qTo)
            End If

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryBackupFile = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : ファイル複写                                   |
    '| Prm   : I/ 複写可否（True:複写可,False:複写不可)       |
    '|         I/ 元ファイルパス（フォルダを含む）            |
    '|         I/ 先ファイルパス（フォルダを含む）            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TryCopyFile(ByVal bOverWrite As Boolean,
                         ByVal qPthFil1 As String,
                         ByVal qPthFil2 As String,
                         Optional ByRef nRetErr As Integer = 0,
                         Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        TryCopyFile = True

        '問題発生時の初期化
        Try
            ' A missing source is not an error: nothing is copied and True is returned. Without
            ' overwrite, File.Copy throws when qPthFil2 already exists, and that is reported as
            ' False with the error details.
            If System.IO.File.Exists(qPthFil1) Then
                If bOverWrite Then
                    System.IO.File.Copy(qPthFil1, qPthFil2, True)
                Else
                    System.IO.File.Copy(qPthFil1, qPthFil2)
                End If
            End If
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryCopyFile = False
            Exit Function
        End Try
    End Function

    '+********************************************************+
    '| Name  : ファイル複写（ワイルドカード）                 |
    '| Prm   : I/ 複写可否（True:複写可,False:複写不可)       |
    '|         I/ 元ファイルパス（フォルダを含む）            |
    '|         I/ 元ファイル名（ワイルドカード、部分一致）    |
    '|         I/ 先ファイルパス（フォルダを含む）            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TryCopyFilesByPattern(ByVal bOverWrite As Boolean,
                                   ByVal qPth1 As String,
                                   ByVal qFil1 As String,
                                   ByVal qPth2 As String,
                                   Optional ByRef nRetErr As Integer = 0,
                                   Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        TryCopyFilesByPattern = True
        Dim qFil As String = ""
        ' The destination is built by plain concatenation with each file name, so qPth2 passes
        ' through q_AddYen first. qPth1 goes to GetFiles as a folder and needs no such step.
        qPth2 = q_AddYen(qPth2)
        '問題発生時の初期化
        Try
            Dim qFilNam As String
            Dim nFilNamX As Integer
            Dim qFilNamA() As String

            ' Matches are searched in qPth1 itself only. When nothing matches, nothing is copied
            ' and True is returned.
            qFilNamA = System.IO.Directory.GetFiles(qPth1, qFil1)
            For nFilNamX = 0 To qFilNamA.Length - 1
                qFilNam = qFilNamA(nFilNamX)
                qFil = System.IO.Path.GetFileName(qFilNam)

                ' Copies run in order and stop at the first exception. Files already copied stay
                ' where they are, and the remaining matches are not attempted.
                If bOverWrite Then
                    System.IO.File.Copy(qFilNam, qPth2 & qFil, True)
                Else
                    System.IO.File.Copy(qFilNam, qPth2 & qFil)
                End If
            Next nFilNamX

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryCopyFilesByPattern = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : ファイル削除                                   |
    '| Prm   : I/ 削除ファイルパス（フォルダを含む）          |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:ファイル存否に関係なくtrue                      |
    '+********************************************************+
    Function b_FilDel(ByVal qPthFil As String,
                      Optional ByRef nRetErr As Integer = 0,
                      Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

        b_FilDel = True

        Try
            ' A missing file returns True without any action. A locked or read-only file makes
            ' Delete raise, which is reported as False.
            If System.IO.File.Exists(qPthFil) Then
                System.IO.File.Delete(qPthFil)
            End If

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilDel = False
            Exit Function
        End Try

    End Function

	'+********************************************************+
	'| Name  : ファイル削除（ワイルドカード）                 |
	'| Prm   : I/ 削除ファイルパス（フォルダを含む）          |
	'|         O/ 削除ファイル名                              |
	'|         O/ エラー番号 (0:エラーなし)     省略可        |
	'|         O/ エラーメッセージ              省略可        |
	'| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
	'| Remark:                                                |
	'+********************************************************+
	Function b_FilDelWil(ByVal qPth As String,
						ByVal qFil As String,
						Optional ByRef nRetErr As Integer = 0,
						Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

		b_FilDelWil = True

		Dim qPthFil As String

        Try
            Dim qPthFilA() As String
            Dim nPntPth As Integer

            ' GetFiles returns full paths, so each entry can be deleted directly. A missing folder
            ' makes GetFiles throw and the result is False. Deletion stops at the first failure,
            ' and files already deleted stay deleted.
            qPthFilA = System.IO.Directory.GetFiles(qPth, qFil)
            nPntPth = 0
            Do Until nPntPth >= qPthFilA.Length
                qPthFil = qPthFilA(nPntPth)
                System.IO.File.Delete(qPthFil)
                nPntPth = nPntPth + 1
            Loop

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilDelWil = False
            Exit Function
        End Try

    End Function


    '+********************************************************+
    '| Name  : 文字列取得（末尾の改行はない）                 |
    '| Prm   : I/ 取込ファイルパス（フォルダを含む）          |
    '|         O/ 取り込んだクリップボード                    |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 文字コードはShift-JISでテキストファイルからの  |
    '|         文字列取得とする                          　   |
    '+********************************************************+
    Function TryReadTextFile(ByVal qPthFil As String,
                             ByRef qRetClp As String,
                             Optional ByRef nRetErr As Integer = 0,
                             Optional ByRef qRetErr As String = "") As Boolean

        TryReadTextFile = False

        Dim qClp As String

        Try
            ' The bytes are decoded as Shift-JIS and returned exactly as read, so any line breaks
            ' in the file, including a final one, remain in qRetClp. On failure qRetClp keeps the
            ' caller's value and the result is False. The Using block closes the file even when
            ' reading fails.
            Using sr As New System.IO.StreamReader(qPthFil, System.Text.Encoding.GetEncoding("shift_jis"))
                qClp = sr.ReadToEnd()
                qRetClp = qClp
            End Using

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        TryReadTextFile = True

    End Function


    '+********************************************************+
    '| Name  : ファイル書き込み                               |
    '| Prm   : I/ 書込ファイルパス（フォルダを含む）          |
    '|         I/ 書込文字列                                  |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: クリップボードの文字コードはShift-JISでテキスト|
    '|         ファイルへの書込みとする　                     |
    '|         クリップボード文字列の末尾にはvbCrLfがある　　 |
    '+********************************************************+
    Function TryWriteTextFile(ByVal qPthFil As String,
                              ByVal qClp As String,
                              Optional ByRef nRetErr As Integer = 0,
                              Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

        TryWriteTextFile = False

        Try
            ' Passing False for append truncates any existing file. The string is written in
            ' Shift-JIS exactly as given, with no line break added, so any trailing vbCrLf must
            ' already be in qClp.
            Using sw As New System.IO.StreamWriter(qPthFil, False, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.Write(qClp)
            End Using
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            Exit Function
        End Try

        TryWriteTextFile = True

    End Function

    '+********************************************************+
    '| Name  : パス＆ファイル名分離                           |
    '| Prm   : I/ パス＆ファイル名（フォルダを含む）          |
    '|         O/ パス（末尾\なし）                           |
    '|         O/ ファイル名                                  |
    '|         O/ 名称                                        |
    '|         O/ 拡張子                                      |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function b_FilDiv(qPthFil As String,
                      ByRef qRetPth As String,
                      ByRef qRetFil As String,
                      Optional ByRef qRetNme As String = "",
                      Optional ByRef qRetExt As String = "",
                      Optional ByRef nRetErr As Integer = 0,
                      Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        b_FilDiv = True

        Try
            ' For C:\d\a.tar.gz the parts are folder C:\d, file a.tar.gz, name a.tar and extension
            ' .gz, because only the last dot splits the name. A bare name such as a.txt gives an
            ' empty folder. A root such as C:\ gives Nothing for the folder and an empty file
            ' name.
            qRetPth = System.IO.Path.GetDirectoryName(qPthFil)
            qRetFil = System.IO.Path.GetFileName(qPthFil)
            qRetNme = System.IO.Path.GetFileNameWithoutExtension(qPthFil)
            qRetExt = System.IO.Path.GetExtension(qPthFil)

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilDiv = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : ファイル移動                                   |
    '| Prm   : I/ 元ファイルパス（フォルダを含む）            |
    '|         I/ 先ファイルパス（フォルダを含む）            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 移動先のファイルがあってはならない　           |
    '+********************************************************+
    Function TryMoveFile(qPthFil1 As String,
                         qPthFil2 As String,
                         Optional ByRef nRetErr As Integer = 0,
                         Optional ByRef qRetErr As String = "") As Boolean
        TryMoveFile = True

        Try
            ' A missing source returns True with nothing moved. An existing destination makes
            ' File.Move throw, so the result is False and the source stays in place.
            If System.IO.File.Exists(qPthFil1) Then
                System.IO.File.Move(qPthFil1, qPthFil2)
            End If
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryMoveFile = False
            Exit Function
        End Try
    End Function

    '+********************************************************+
    '| Name  : ファイル移動（ワイルドカード）                 |
    '| Prm   : I/ 元ファイルパス（フォルダを含む）            |
    '|         I/ 元ファイル名（ワイルドカード、部分一致）    |
    '|         I/ 先ファイルパス（フォルダを含む）            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 移動先のファイルがあってはならない　           |
    '+********************************************************+
    Function TryMoveFilesByPattern(ByVal qPth1 As String,
                                   ByVal qFil1 As String,
                                   ByVal qPth2 As String,
                                   Optional ByRef nRetErr As Integer = 0,
                                   Optional ByRef qRetErr As String = "") As Boolean
        TryMoveFilesByPattern = True

        Dim qFil As String = ""
        qPth2 = q_AddYen(qPth2)

        Try
            Dim qFilNam As String
            Dim nFilNamX As Integer
            Dim qFilNamA() As String

            ' This uses the same pattern search as TryCopyFilesByPattern but moves the files.
            ' There is no overwrite option, so any name already present in qPth2 stops the loop
            ' with False, after the earlier moves have completed.
            qFilNamA = System.IO.Directory.GetFiles(qPth1, qFil1)
            For nFilNamX = 0 To qFilNamA.Length - 1
                qFilNam = qFilNamA(nFilNamX)
                qFil = System.IO.Path.GetFileName(qFilNam)
                System.IO.File.Move(qFilNam, qPth2 & qFil)
            Next nFilNamX

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryMoveFilesByPattern = False
            Exit Function
        End Try
    End Function

    '+********************************************************+
    '| Name  : ファイル名チェック                             |
    '| Prm   : I/ ファイル名                                  |
    '| Rtn   : 終了コード (True:問題なし False:問題あり)      |
    '| Remark: <, >, ", 改行, |, 半角空白 、スラッシュ を除く |
    '+********************************************************+
    Public Function IsValidFileName(qPthFil As String) As Boolean

        IsValidFileName = False

        ' qPthFil must not be Nothing, because Trim is called on it directly. Blank or all-space
        ' input is rejected.
        If qPthFil.Trim() = "" Then
            Exit Function
        End If

        'ファイル名に使用不可
        Dim achrA() As Char = System.IO.Path.GetInvalidFileNameChars()

        '<, >, ", 改行, |, 半角空白 、スラッシュを除く
        For Each chrX As Char In achrA
            ' InStr returns a 1-based position, or 0 when the character is absent, so any
            ' character from the invalid set fails the check. On Windows that set includes the
            ' backslash and the colon, so a path with folders or a drive fails and only a bare
            ' name passes.
            If InStr(qPthFil, chrX) > 0 Then
                Exit Function
            End If
        Next chrX

        '終了
        IsValidFileName = True

    End Function

    '+********************************************************+
    '| Name  : ファイル処理                                   |
    '| Prm   : I/ 処理区分（1:複写 2:移動 3:名称変更 4:削除） |
    '|         I/ 配列元ファイル名パス（フォルダを含む）      |
    '|         I/ 先ファイル名パス（フォルダを含む）          |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function TryProcessFile(nKnd As Integer,
                            qPthFil1 As String,
                            qPthFil2 As String,
                            Optional ByRef nRetErr As Integer = 0,
                            Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        TryProcessFile = True

        ' Overwrite is fixed at True, so both copy and move replace an existing destination
        ' without raising.
        Dim bOverw As Boolean = True

        Try
            Select Case nKnd
                Case 1      '複写
                    System.IO.File.Copy(qPthFil1, qPthFil2, bOverw)
                Case 2      '移動
                    ' A move is done as a copy followed by a delete. If the copy throws, the
                    ' delete is skipped and the source remains. When the two strings are identical
                    ' both steps are skipped, which keeps the delete from removing the only copy.
                    ' The comparison is an exact string match.
                    If qPthFil1 <> qPthFil2 Then
                        System.IO.File.Copy(qPthFil1, qPthFil2, bOverw)
                        System.IO.File.Delete(qPthFil1)
                    End If
                Case 3      '名称変更
                Case 4      '削除
                    ' File.Delete raises no error for a missing file, so this kind succeeds when
                    ' qPthFil1 is already gone. A missing folder in the path still raises.
                    System.IO.File.Delete(qPthFil1)
                Case Else
                    ' Kinds outside 1 to 4 leave the files alone and still return True.
                    Exit Try
            End Select

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            TryProcessFile = False
            Exit Function
        End Try
    End Function

    '+********************************************************+
    '| Name  : テキストファイル読込                           |
    '| Prm   : I/ テキストファイルパス（フォルダを含む）      |
    '|         O/ 行数                                        |
    '|         O/ 読込内容                                    |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function b_FilTxtI(ByVal qPthFil As String,
                       ByRef nRetRowS As Integer,
                       ByRef qRetTxt As String,
                       Optional ByRef nRetErr As Integer = 0,
                       Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        b_FilTxtI = True

        Dim nI As Integer = 0
        Dim nFreeNum As Integer
        Dim qBuf As String = ""

        ' FreeFile returns a file number that is not currently open. The number is not claimed
        ' until FileOpen, so no other legacy open should run between the two calls.
        nFreeNum = FreeFile()

        Try

            'オープン
            FileOpen(nFreeNum, qPthFil, OpenMode.Input)
            Do While Not EOF(nFreeNum)
                nI = nI + 1
                ' LineInput strips each line's terminator and CrLf is added back, so the text ends
                ' with CrLf whenever the file has at least one line. An empty file gives 0 rows
                ' and an empty string.
                qBuf = qBuf & LineInput(nFreeNum) & CrLf
            Loop
            FileClose(nFreeNum)
            ' The outputs are assigned only after the whole file has been read, so on failure the
            ' caller's values stay unchanged.
            nRetRowS = nI
            qRetTxt = qBuf
        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilTxtI = False
            Exit Try
        End Try

    End Function

    '+********************************************************+
    '| Name  : テキストファイル読込                           |
    '| Prm   : I/ テキストファイルパス（フォルダを含む）      |
    '|         O/ 行数                                        |
    '|         O/ 行配列                                      |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark: 配列は要素数1から最後まで作られ0は空とする     |
    '+********************************************************+
    Function b_FilTxtIA(ByVal qPthFil As String,
                        ByRef nRetLinS As Integer,
                        ByRef qRetLinA() As String,
                        Optional ByRef nRetErr As Integer = 0,
                        Optional ByRef qRetErr As String = "") As Boolean

        b_FilTxtIA = True

        Dim nFreeNum As Integer = FreeFile()

        ' The count and the array are replaced before the file is opened. A failed read therefore
        ' leaves the partly filled array, not the caller's original one.
        nRetLinS = 0

        Dim nPntLin As Integer

        '一覧作成時の単位
        nPntLin = 10000
        ' The array starts as indexes 0 to 10001, and lines are stored from index 1. This is the
        ' same layout b_Dir3 uses and the 1-based layout b_FilTxtOA loops over.
        ReDim qRetLinA(nPntLin + 1)

        Try
            FileOpen(nFreeNum, qPthFil, OpenMode.Input)
            Do While Not EOF(nFreeNum)
                nRetLinS = nRetLinS + 1
                If nRetLinS >= nPntLin Then
                    nPntLin = nPntLin + 10000
                    ReDim Preserve qRetLinA(nPntLin + 1)
                End If
                qRetLinA(nRetLinS) = LineInput(nFreeNum)
            Loop
            ' Trims to the count plus one: three lines give indexes 0 to 4 with 1 to 3 filled, and
            ' an empty file gives indexes 0 and 1 with a count of 0.
            ReDim Preserve qRetLinA(nRetLinS + 1)

            FileClose(nFreeNum)

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilTxtIA = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : テキストファイル書込                           |
    '| Prm   : I/ テキストファイルパス（フォルダを含む）      |
    '|         I/ 出力モード（False:追記 True:新規作成）      |
    '|         I/ 出力内容                                    |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function b_FilTxtO(ByVal qPthFil As String,
                       ByVal bUpd As Boolean,
                       ByVal qTxt As String,
                       Optional ByRef nRetErr As Integer = 0,
                       Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        b_FilTxtO = True

        Dim nFreeNum As Integer

        nFreeNum = FreeFile()

        Try
            ' True opens in Output mode, which creates or truncates the file. False opens in
            ' Append mode, which creates a missing file or writes after the existing content.
            ' PrintLine adds a line break after qTxt, unlike TryWriteTextFile.
            If bUpd Then
                FileOpen(nFreeNum, qPthFil, OpenMode.Output)
            Else
                FileOpen(nFreeNum, qPthFil, OpenMode.Append)
            End If
            PrintLine(nFreeNum, qTxt)
            FileClose(nFreeNum)

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FilTxtO = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : テキストファイル書込                           |
    '| Prm   : I/ テキストファイルパス（フォルダを含む）      |
    '|         I/ 出力モード（False:追記 True:新規作成）      |
    '|         I/ 開始行位置                                  |
    '|         I/ 終行位置                                    |
    '|         I/ 出力行配列                                  |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:                                                |
    '+********************************************************+
    Function b_FilTxtOA(ByVal qPthFil As String,
                        ByVal bUpd As Boolean,
                        ByVal nLinS As Integer,
                        ByRef qLinA() As String,
                        Optional ByRef nRetErr As Integer = 0,
                        Optional ByRef qRetErr As String = "") As Boolean

        '戻り値初期化
        b_FilTxtOA = True

        Dim nPntLin As Integer = 0
        Dim nFreeNum As Integer

        nFreeNum = FreeFile()

        Try
            If bUpd Then
                FileOpen(nFreeNum, qPthFil, OpenMode.Output)
            Else
                FileOpen(nFreeNum, qPthFil, OpenMode.Append)
            End If
            ' Writes qLinA(1) through qLinA(nLinS), matching the b_FilTxtIA layout in which index
            ' 0 is empty. An nLinS of 0 or less writes no lines, yet Output mode has already
            ' emptied the file. An nLinS beyond the array's upper bound raises inside the loop
            ' after the earlier lines are written.
            For nPntLin = 1 To nLinS
                PrintLine(nFreeNum, qLinA(nPntLin))
            Next
            FileClose(nFreeNum)

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' The file number is closed here too, so a failure in the middle of writing does not
            ' leave the file open.
            FileClose(nFreeNum)
            b_FilTxtOA = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : フォルダ削除                                   |
    '| Prm   : I/ 削除フォルダパス                            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:フォルダ下のファイル・フォルダも削除            |
    '|        フォルダ存否に関係なくtrue                      |
    '+********************************************************+
    Function b_FolDel(ByVal qPth As String,
                      Optional ByRef nRetErr As Integer = 0,
                      Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

        b_FolDel = True

        Try
            If System.IO.Directory.Exists(qPth) Then
                ' Passing True deletes all files and subfolders recursively, and a missing folder
                ' returns True. A read-only file inside makes Delete raise, which is reported as
                ' False.
                System.IO.Directory.Delete(qPth, True)
            End If

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FolDel = False
            Exit Function
        End Try

    End Function

    '+********************************************************+
    '| Name  : フォルダ作成                                   |
    '| Prm   : I/ 作成フォルダパス                            |
    '|         O/ エラー番号 (0:エラーなし)     省略可        |
    '|         O/ エラーメッセージ              省略可        |
    '| Rtn   : 終了コード (True:正常終了 False:異常終了)      |
    '| Remark:途中のフォルダも作成、既にあればそのままtrue    |
    '+********************************************************+
    Function b_FolMak(ByVal qPth As String,
                      Optional ByRef nRetErr As Integer = 0,
                      Optional ByRef qRetErr As String = "") As Boolean    'ret True:OK False:NG

        b_FolMak = True

        Try
            ' CreateDirectory builds every missing level of the path and does nothing when the
            ' folder already exists, so repeated calls succeed. It raises when a file with the
            ' same name is in the way.
            System.IO.Directory.CreateDirectory(qPth)

        Catch oExcept As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            b_FolMak = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Converts text to Double without raising: empty text, Nothing and anything CDbl rejects all
    ''' yield 0. For example, 12.5 gives 12.5 and abc gives 0. Because 0 is also a valid result,
    ''' b_Dko1Dec relies on range checks that exclude 0 to catch bad input.
    ''' </summary>
    Public Function d_Cchg(ByVal qNum As String) As Double
        '数値（倍精度）（型判定なし/null時は0）

        Dim dRet As Double = 0 '戻り
        Try
            ' Text that CDbl rejects under the current culture also returns 0.
            Select Case qNum
                ' In VB string comparison Nothing equals the empty string, so both cases here skip
                ' CDbl and leave the result at 0.
                Case "", Nothing
                Case Else
                    dRet = CDbl(qNum)
            End Select
        Catch ex As Exception
            '失敗
        End Try

        Return dRet

    End Function


End Module
