Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Friend Module AppUtilities

    ''' <summary>
    ''' Sequential layout for a shell file-information record: an icon handle, an icon index,
    ''' attribute bits and two inline fixed-length text buffers. The field order must match the
    ''' native structure.
    ''' </summary>
    Private Structure SHFILEINFO
        Dim hIcon As IntPtr
        Dim iIcon As IntPtr
        Dim dwAttributes As Integer
        ''' <summary>
        ''' ByValTStr with SizeConst marshals the string as an inline buffer of 260 characters, and
        ''' the type name below as one of 80. A longer string is cut to fit when it is marshalled.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Eight 16-bit fields in the native order year, month, day of week, day, hour, minute, second,
    ''' milliseconds. Reordering or retyping any field breaks the layout when it is passed to native
    ''' code.
    ''' </summary>
    Public Structure SYSTEMTIME
        Dim wYear As Short
        Dim wMonth As Short
        Dim wDayOfWeek As Short
        Dim wDay As Short
        Dim wHour As Short
        Dim wMinute As Short
        Dim wSecond As Short
        Dim wMilliseconds As Short
    End Structure


End Module
''' <summary>
''' Helpers for a Jet/Access database reached through OLE DB. Callers open a connection with
''' bMdb_Open, pass that same connection to the other helpers, and release it with bMdb_Close. No
''' helper throws: each returns True or False and copies the error number and text into the ByRef
''' nRetErr/qRetErr pair. Table names, conditions and value lists are pasted into the SQL text as
''' given, so callers must pass already-quoted, valid SQL fragments.
''' </summary>
Friend Module MdbHelper

    ' 『顧客番 5.0』のＭＤＢパスワード(全ての接続で共通)
    Public Const z2PwdKob5 As String = "KOB5_MDB_PASSWORD"

    ''' <summary>
    ''' ＭＤＢ切断
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function bMdb_Close( _
        ByRef oCon As OleDbConnection _
        , Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
    ) As Boolean

        ' Starts as success, and only the Catch block clears it.
        Dim bRet As Boolean = True

        Try

            ' Close then Dispose. If oCon is Nothing, the member call throws
            ' NullReferenceException, which the Catch turns into a False result.
            With oCon
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            ' Inside a Catch block, Err() is filled from the caught exception, so Number and
            ' Description describe that exception.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　ＤＢＸ作成
    ''' </summary>
    ''' <param name="qFilDbx">ＤＢＸフルパスファイル名</param>
    ''' <param name="qPwd">パスワード</param>
    ''' <param name="bRetExi">既に存在判定(既に存在:True)</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function CreateDatabase(ByVal qFilDbx As String _
                                , ByVal qPwd As String _
                                , ByRef bRetExi As Boolean _
                                , Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "" _
                                ) As Boolean

        Dim bRet As Boolean = True

        Try
            ' If the file already exists, the call returns True with bRetExi True and does nothing
            ' else. The existing file's password and format are not checked.
            bRetExi = System.IO.File.Exists(qFilDbx)          'file exsist yet,check
            If bRetExi Then Return (True)

            bRetExi = False

            ' ADOX.Catalog.Create writes a new, empty database file. Engine Type=5 selects the Jet
            ' 4.0 format, and the password in the string becomes the database password.
            Dim x As New ADOX.Catalog
            With x
                .Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & qFilDbx & ";Jet OLEDB:Database Password=" & qPwd & ";Jet OLEDB:Engine Type=5")
                ' Create leaves the catalog holding an open connection to the new file. Closing it
                ' releases the file so that bMdb_Open can open it afterwards.
                .ActiveConnection.Close()
            End With

            x = Nothing

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False

            ' The provider's message text is compared literally. If the file appeared between the
            ' Exists check and Create, the error counts as success. nRetErr and qRetErr still hold
            ' the copied values, and bRetExi stays False.
            Select Case (qRetErr)
                Case "データベースは既に存在しています。"
                    Err.Clear()
                    bRet = True
            End Select

        End Try


        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　テーブル作成
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qFld">フィールド定義</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function CreateTable(ByRef oCon As OleDbConnection _
                                , ByVal qTbl As String _
                                , ByVal qFld As String _
                                , Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "" _
                                 ) As Boolean

        Dim bRet As Boolean = True

        ' Declared outside the Try block so that the cleanup after it can reach the transaction on
        ' both the success path and the failure path.
        Dim oTra As OleDbTransaction = Nothing      'Transactionの用意

        Try
            Dim oCom As System.Data.OleDb.OleDbCommand = New OleDbCommand   'Commandオブジェクト
            With oCom
                ' The statement is assembled as "CREATE TABLE " & qTbl & " (" & qFld & ");". For
                ' example, qTbl T1 and qFld "id TEXT(20), nm TEXT(50)" give CREATE TABLE T1 (id
                ' TEXT(20), nm TEXT(50));.
                .Connection = oCon
                '                    ＣＲＥＡＴＥ　ＴＡＢＬＥ　テーブル名
                '                                                       （フィールド定義）
                .CommandText = "CREATE TABLE " & qTbl & " (" & qFld & ");"   '定義
                .CommandType = CommandType.Text
                ' While a local transaction is pending on the connection, OleDb refuses to run a
                ' command whose Transaction property is not set. That is why the assignment below
                ' must come before ExecuteNonQuery.
                oTra = oCon.BeginTransaction    'Commandオブジェクトに割り当て
                .Transaction = oTra
                .ExecuteNonQuery()              '実行
                oTra.Commit()                   'Commit
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        ' Runs on both paths: rollback on failure, then Dispose. If the failure came before
        ' BeginTransaction, oTra is Nothing and the call throws. The empty Catch absorbs that, so
        ' the first error stays in nRetErr/qRetErr.
        With oTra
            Try
                If bRet = False Then .Rollback()    'おかしかったらロールバック
                .Dispose()
            Catch exRBack As Exception


            End Try
        End With

        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　削除
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qSch">検索スキーマ(WHEREの後ろ)</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function bMdb_Del(ByRef oCon As OleDbConnection _
                             , ByVal qTbl As String _
                             , ByVal qSch As String _
                             , Optional ByRef nRetErr As Integer = 0 _
                             , Optional ByRef qRetErr As String = "" _
                             ) As Boolean

        Dim bRet As Boolean = True

        Dim oTra As OleDbTransaction = Nothing      'Transactionの用意

        Try
            Dim oCom As System.Data.OleDb.OleDbCommand = New OleDbCommand   'Commandオブジェクト
            With oCom
                .Connection = oCon
                ' qSch is the text after WHERE. For example, id='5' gives DELETE FROM T WHERE
                ' id='5';. A condition that matches every row empties the table.
                .CommandText = "DELETE FROM " & qTbl & " WHERE " & qSch & ";"   '定義 
                .CommandType = CommandType.Text
                oTra = oCon.BeginTransaction    'Commandオブジェクトに割り当て
                .Transaction = oTra
                .ExecuteNonQuery()              '実行
                oTra.Commit()                   'Commit
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        ' Same cleanup as in CreateTable: rollback only when bRet is False, and any error here is
        ' swallowed.
        With oTra
            Try
                If bRet = False Then .Rollback()    'おかしかったらロールバック
                .Dispose()
            Catch exRBack As Exception


            End Try
        End With

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　一意キーチェック
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qFldIdz">一意キーフィールド</param>
    ''' <param name="qRetIdz">一意キー値</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function GenerateUniqueId(ByRef oCon As OleDbConnection _
                             , ByVal qTbl As String _
                             , ByVal qFldIdz As String _
                             , ByRef qRetIdz As String _
                             , Optional ByRef nRetErr As Integer = 0 _
                             , Optional ByRef qRetErr As String = "" _
                             ) As Boolean

        ' The function name holds the result. Every Exit Function below therefore returns False,
        ' and only falling out of the loop reaches the True at the end.
        GenerateUniqueId = False

        Dim bRetUnq As Boolean = False
        ' The candidate key is built by parsing the digits of n_Dte("now")+12345678 followed by
        ' those of ParseTime("now")+111111, then multiplying by 100. If those sums were 32565812
        ' and 234567, the seed would be 3256581223456700.
        Dim jIdz As Decimal = 0
        ' Counts rejected candidates. The check after each increment stops the loop once 101
        ' candidates, from seed to seed+100000, have all failed. It then returns False with
        ' nRetErr -1.
        Dim nCat As Integer = 0

        'キーフィールドは必ずユニークでないといけない。

        jIdz = ParseDecimal((n_Dte("now") + 12345678).ToString & (ParseTime("now") + 111111).ToString) _
                * 100&          '日付と時刻を取得
        'Loop
        Do

            'ユニークチェック
            If Not bMdb_IdzChk(oCon, qTbl, qFldIdz, jIdz, bRetUnq, nRetErr, qRetErr) Then
                ' A failed lookup ends the search with False, and the lookup's own error is left
                ' in nRetErr/qRetErr.
                Exit Function
            End If
            '複数行の追加（インポート・コピー）は取得値＋１から使うので、＋１も空いていること
            If bRetUnq AndAlso Not bMdb_IdzChk(oCon, qTbl, qFldIdz, jIdz + 1, bRetUnq, nRetErr, qRetErr) Then
                Exit Function
            End If
            ' The second check overwrites bRetUnq, so it is True only when both jIdz and jIdz+1
            ' are absent. The value is returned as text, for example 3256581223456700.
            If bRetUnq Then qRetIdz = jIdz.ToString : Exit Do        'Yes! Is valid.
            ' A step of 1000 moves each new candidate well past the +1 neighbour just tested.
            ' After three rejections, the candidate is the seed plus 3000.
            jIdz += 1000
            nCat += 1
            '**[ TIME OVER JUDGE ]*************************************************
            If nCat > 100 Then nRetErr = -1 : qRetErr = "＜タイムオーバー判定＞" : Exit Function 'false
            '**[ TIME OVER JUDGE ]*************************************************
        Loop

        GenerateUniqueId = True

        '終了
    End Function

    ''' <summary>
    ''' ＭＤＢ　ロード
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qSch">検索スキーマ(WHEREの後ろ)</param>
    ''' <param name="nRetRowS">取得行数-1〜UBOUND</param>
    ''' <param name="qRetFldA">取得フィールド配列(0 to 行数, 0 to 列数)列数を決めておくこと</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function LoadRows(ByRef oCon As OleDbConnection _
                             , ByVal qTbl As String _
                             , ByVal qSch As String _
                             , ByRef nRetRowS As Integer _
                             , ByRef qRetFldA(,) As String _
                             , Optional ByRef nRetErr As Integer = 0 _
                             , Optional ByRef qRetErr As String = "" _
                             ) As Boolean

        Dim bRet As Boolean = True
        Dim nFld As Integer = 0

        ' The second upper bound is used as the column count, so columns 0 to nFldS-1 are filled.
        ' An array declared (99, 5) receives at most five columns, at indices 0 to 4, and at most
        ' 100 rows, at indices 0 to 99.
        Dim nFldS As Integer = UBound(qRetFldA, 2)
        Dim nRowS As Integer = UBound(qRetFldA, 1)

        Try

            Dim oCom As New System.Data.OleDb.OleDbCommand
            With oCom
                .Connection = oCon
                .CommandText = "SELECT * FROM " & qTbl & " WHERE " & qSch & ";"  '定義 
                .CommandType = CommandType.Text
                Dim oRea As OleDbDataReader = .ExecuteReader
                With oRea

                    ' The width is reduced to the result's column count so that Item(nFld) stays
                    ' in range. With an array width of 5 and a three-column table, only columns 0
                    ' to 2 are read, in SELECT * order.
                    If .VisibleFieldCount < nFldS Then nFldS = .VisibleFieldCount   'If Field Counter is less variables addr,label other set Field Counter for Dimension

                    ' -1 means no row matched. After the loop it holds the index of the last
                    ' filled row, which is the row count minus one.
                    nRetRowS = -1
                    While .Read
                        nRetRowS += 1
                        For nFld = 0 To nFldS - 1
                            ' DBNull.ToString returns an empty string, so NULL columns arrive as
                            ' "".
                            qRetFldA(nRetRowS, nFld) = oRea.Item(nFld).ToString
                        Next

                        ' Stops once the last array row has been filled. Any further matching rows
                        ' are silently left unread, and no error is reported.
                        If nRetRowS >= nRowS Then Exit While        'If Row Counter is more than Row Dimension, Exit.

                    End While

                    ' OleDb allows one open reader per connection. The reader must be closed
                    ' before the shared connection can run another command.
                    .Close()
                    oRea = Nothing
                End With

                .Dispose()
                oCom = Nothing
            End With

        Catch ex As Exception
            ' If reading fails partway, nRetRowS and the filled rows keep what was read before the
            ' error.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False


        End Try

        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　オープン
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qFilDbx">ＤＢＸフルパスファイル名</param>
    ''' <param name="qPwd">パスワード</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function bMdb_Open(ByRef oCon As OleDbConnection _
                             , ByVal qFilDbx As String _
                             , ByVal qPwd As String _
                             , Optional ByRef nRetErr As Integer = 0 _
                             , Optional ByRef qRetErr As String = "" _
                             ) As Boolean

        Dim bRet As Boolean = True

        Try
            With oCon
                ' OleDbConnection rejects a new ConnectionString while it is open, so the caller
                ' must pass a closed connection object. The same object is then handed to the
                ' other helpers.
                .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & qFilDbx & ";Jet OLEDB:Database Password=" & qPwd & ";"
                .Open()
            End With

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　追加・修正自動選択・書き込み
    '''    -設定はして置くとコミットされる additudeの場合touchでOK
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qSch">検索スキーマ(WHEREの後ろ)</param>
    ''' <param name="qSveIns">挿入保存フィールドと値の羅列(フィールド名適用する場)</param>
    ''' <param name="qSveUpd">更新保存フィールドと値の羅列(＝仕込んでから)</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function bMdb_SveAuto(ByRef oCon As OleDbConnection _
                                  , ByVal qTbl As String _
                                  , ByVal qSch As String _
                                  , ByVal qSveIns As String _
                                  , ByVal qSveUpd As String _
                                  , Optional ByRef nRetErr As Integer = 0 _
                                  , Optional ByRef qRetErr As String = "" _
                                 ) As Boolean

        Dim bRet As Boolean = True

        Dim nRowS As Integer = 0
        Dim oTra As OleDbTransaction = Nothing      'Transactionの用意

        Try

            Dim oCom As New OleDbCommand
            With oCom
                .Connection = oCon
                .CommandText = "SELECT COUNT(*) FROM " & qTbl & " WHERE " & qSch & ";"  '定義 
                .CommandType = CommandType.Text
                ' Under Option Strict Off, the count returned as Object is converted to Integer
                ' implicitly. Zero matches selects INSERT, and any other count selects UPDATE.
                nRowS = .ExecuteScalar         '実行

                ' qSch is used only for the count and is not appended to the UPDATE. qSveUpd must
                ' therefore carry its own WHERE, as in nm='a' WHERE id='7'; without one, every row
                ' is updated. The insert form expects text such as (id,nm) VALUES ('7','a').
                Select Case nRowS
                    Case 0                          'INSERT
                        .CommandText = "INSERT INTO " & qTbl & " " & qSveIns & ";"
                    Case Else                       'UPDATE
                        .CommandText = "UPDATE " & qTbl & " SET " & qSveUpd & ";"
                End Select

                ' Only the chosen write runs inside the transaction. The count above runs before
                ' BeginTransaction, outside it.
                oTra = oCon.BeginTransaction    'Commandオブジェクトに割り当て
                .Transaction = oTra
                .ExecuteNonQuery()              '実行
                oTra.Commit()                   'Commit
                .Dispose()
            End With

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        ' Same rollback-and-dispose cleanup as the other write helpers, and its own errors are
        ' ignored.
        With oTra
            Try
                If bRet = False Then .Rollback()    'おかしかったらロールバック
                .Dispose()
            Catch exRBack As Exception


            End Try
        End With

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　追加書き込み
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qSve">挿入保存フィールドと値の羅列(フィールド名適用する場合全フィールド)</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function InsertRow(ByRef oCon As OleDbConnection _
                                , ByVal qTbl As String _
                                , ByVal qSve As String _
                                , Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "" _
                                ) As Boolean

        Dim bRet As Boolean = True

        Dim oTra As OleDbTransaction = Nothing      'Transactionの用意

        Try
            Dim oCom As System.Data.OleDb.OleDbCommand = New OleDbCommand   'Commandオブジェクト
            With oCom
                .Connection = oCon
                ' qSve supplies everything after the table name, for example (a,b) VALUES (1,2).
                ' It can be a bare VALUES list when values are given for every column in order.
                .CommandText = "INSERT INTO " & qTbl & " " & qSve & ";"   '定義 
                .CommandType = CommandType.Text
                oTra = oCon.BeginTransaction    'Commandオブジェクトに割り当て
                .Transaction = oTra
                .ExecuteNonQuery()              '実行
                oTra.Commit()                   'Commit
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        ' Rollback only on failure. A Nothing transaction, left when the error came before
        ' BeginTransaction, is absorbed by the empty Catch.
        With oTra
            Try
                If bRet = False Then .Rollback()    'おかしかったらロールバック
                .Dispose()
            Catch exRBack As Exception


            End Try
        End With

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ　上書き書き込み
    ''' </summary>
    ''' <param name="oCon">OleDbConnection</param>
    ''' <param name="qTbl">テーブル名</param>
    ''' <param name="qSve">挿入保存フィールドと値の羅列(フィールド名適用する場)</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks></remarks>
    Public Function UpdateRow(ByRef oCon As OleDbConnection _
                                , ByVal qTbl As String _
                                , ByVal qSve As String _
                                , Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "" _
                                ) As Boolean

        Dim bRet As Boolean = True

        Dim oTra As OleDbTransaction = Nothing      'Transactionの用意

        Try
            Dim oCom As System.Data.OleDb.OleDbCommand = New OleDbCommand   'Commandオブジェクト
            With oCom
                .Connection = oCon
                ' qSve supplies everything after SET, including any WHERE. For example, nm='x'
                ' WHERE id='3' gives UPDATE T SET nm='x' WHERE id='3';. Without a WHERE, every row
                ' is changed.
                .CommandText = "UPDATE " & qTbl & " SET " & qSve & ";"   '定義 
                .CommandType = CommandType.Text
                oTra = oCon.BeginTransaction    'Commandオブジェクトに割り当て
                .Transaction = oTra
                .ExecuteNonQuery()              '実行
                oTra.Commit()                   'Commit
                .Dispose()
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        ' Same cleanup pattern; a failure here does not alter the returned result.
        With oTra
            Try
                If bRet = False Then .Rollback()    'おかしかったらロールバック
                .Dispose()
            Catch exRBack As Exception


            End Try
        End With

        '終了
        Return (bRet)
    End Function

    ''' <summary>
    ''' ＭＤＢ：郵便番号辞書を検索し住所または郵便番号を取得
    ''' </summary>
    ''' <param name="nKnd">検索タイトル 1:郵便番号で住所 2:住所で郵便番号検索</param>
    ''' <param name="bAddPrf">検索タイトルコードは削る(True:残す)</param>
    ''' <param name="bZipWid">住所検索の場合に全角で返す(True:返す)</param>
    ''' <param name="qPthFil">フルパスファイル名[NoYuB]</param>
    ''' <param name="qZipAdr">検索郵便番号または住所</param>
    ''' <param name="qAdrDiv">郵便番号と住所の区切り(空白:住所なし)</param>
    ''' <param name="nRetDatS">取得行数-1〜UBOUND</param>
    ''' <param name="qRetDatA">取得データ配列()</param>
    ''' <param name="nRetErr">エラー番号</param>
    ''' <param name="qRetErr">エラーメッセージ</param>
    ''' <returns>判定(エラー無:True)</returns>
    ''' <remarks>半角、全角などは自動変換</remarks>
    Public Function bMdb_ZipAdr(ByVal nKnd As Integer _
                                , ByVal bAddPrf As Boolean _
                                , ByVal bZipWid As Boolean _
                                , ByVal qPthFil As String _
                                , ByVal qZipAdr As String _
                                , ByVal qAdrDiv As String _
                                , ByRef nRetDatS As Integer _
                                , ByRef qRetDatA() As String _
                                , Optional ByRef nRetErr As Integer = 0 _
                                , Optional ByRef qRetErr As String = "" _
                                ) As Boolean

        ' Every Exit Function below returns this False. Only the final Return reports success.
        bMdb_ZipAdr = False


        Dim nRowA As Integer
        Dim nNum As Integer = 0
        Dim nRowCnt As Integer = 0
        Dim qAdr As String = ""
        Dim qChk As String = ""
        Dim qNum As String = ""
        Dim qZip As String = ""
        Dim qSql As String = ""
        Dim qPrm As String = ""
        Dim oCon As OleDbConnection
        Dim oCom As OleDbCommand
        Dim nChk As Integer
        Dim qPwd As String


        ' Initial capacity. Results are stored from index 1 upward because nRowCnt is incremented
        ' before each store, so index 0 stays unused.
        nRowA = 1000

        qPwd = "<ZIP_DB_PASSWORD>"

        ' Allocates indices 0 to 1001.
        ReDim qRetDatA(nRowA + 1)

        '** Sqlを試行するﾃﾞｰﾀと鍵ﾌｨｰﾙﾄﾞを設定
        Dim qTbl As String = "TblZip"
        ' nKnd 1 looks up addresses by postal code, and 2 looks up codes by address. Any other
        ' value leaves qSql empty, so ExecuteReader throws and the call returns False with that
        ' error.
        Select Case nKnd
            Case 1
                '** 半角を判定
                qZipAdr = StrConv(qZipAdr, vbNarrow)
                For nNum = 1 To qZipAdr.Length
                    qZip = q_StrMid(qZipAdr, nNum, 1, 0)
                    nChk = Asc(qZip)
                    If (nChk >= 48 And nChk <= 57) Then
                        qNum += qZip
                    End If
                Next
                ' Appending seven zeros before taking the left seven characters yields a
                ' seven-character key. For example, input 123-45 keeps the digits 12345 and
                ' becomes 1234500; extra digits beyond seven are dropped.
                qNum += "0000000"
                qNum = q_StrLft(qNum, 7, 0)
                qSql = "SELECT [qAdr] FROM " & qTbl & " WHERE [qZip]=? ORDER BY [qAdr]ASC;"
                qPrm = qNum
            Case 2
                '** 全角を判定
                qZipAdr = StrConv(qZipAdr, vbWide)
                For nNum = 1 To qZipAdr.Length
                    qZip = q_StrMid(qZipAdr, nNum, 1, 0)
                    Select Case qZip
                        Case "０", "１", "２", "３", "４", "５", "６", "７", "８", "９", "－", "ー", "─", "｜", "│", "～", "／"
                            ' Scanning stops at the first full-width digit, dash, bar, tilde or
                            ' slash. Only the text before a house number such as １－２ is searched.
                            Exit For
                    End Select
                    qAdr += qZip
                Next
                qSql = "SELECT [qZip],[qAdr] FROM " & qTbl & " WHERE [qAdr] LIKE ? ORDER BY [qZip]ASC;"
                ' The trimmed text is wrapped in % so LIKE matches it anywhere in the stored
                ' address.
                qPrm = "%" & qAdr.Trim & "%"
        End Select
        Try
            ' The dictionary is opened on a connection private to this call, which is closed
            ' before returning.
            oCon = New OleDbConnection
            oCom = New OleDbCommand

            '** ＭＤＢオープン
            If Not bMdb_Open(oCon _
                            , qPthFil, qPwd _
                            , nRetErr, qRetErr _
                            ) Then Exit Function

            '** ＳＱＬコマンド実行
            With oCom
                .Connection = oCon
                .CommandText = qSql
                .CommandType = CommandType.Text
                ' OleDb binds parameters by position, so the name "?" is ignored and this value
                ' fills the single ? placeholder.
                .Parameters.AddWithValue("?", qPrm)
                Dim oRea As OleDbDataReader = .ExecuteReader
                With oRea
                    While .Read
                        nRowCnt += 1

                        ' Capacity grows in steps of 1000 while keeping existing entries. When the
                        ' 1000th row arrives, the array is resized to indices 0 to 2000 before
                        ' that row is stored at index 1000.
                        If nRowCnt >= nRowA Then
                            nRowA += 1000
                            ReDim Preserve qRetDatA(nRowA)
                        End If

                        Select Case nKnd
                            Case 1
                                ' Trailing padding is removed. With bAddPrf False, the result is
                                ' taken from the fifth character onward, so the first four
                                ' characters are dropped.
                                qChk = .Item("qAdr").ToString.TrimEnd
                                Select Case bAddPrf        'プレフィックスを残す判定
                                    Case True
                                        qRetDatA(nRowCnt) = qChk.TrimStart
                                    Case Else
                                        qRetDatA(nRowCnt) = q_StrMid(qChk, 5, qChk.Length - 4, 0)
                                End Select
                            Case 2
                                qChk = .Item("qZip").ToString.TrimEnd                 '郵便番號
                                qChk = q_StrLft(qChk, 3, 0) & "-" & q_StrRit(qChk, 4, 0)  '郵便番號整形　→　1234567  to  123-4567
                                ' bZipWid converts the whole formatted code, hyphen included, to
                                ' full-width.
                                Select Case bZipWid
                                    Case True
                                        qChk = StrConv(qChk, vbWide)

                                End Select
                                ' An empty qAdrDiv returns the code alone. Otherwise each entry is
                                ' the code, the divider and the trimmed address.
                                Select Case qAdrDiv
                                    Case ""             '住所設定されておらず判定
                                        qRetDatA(nRowCnt) = qChk
                                    Case Else
                                        qRetDatA(nRowCnt) = qChk + qAdrDiv + .Item("qAdr").ToString.Trim   '住所表示
                                End Select
                        End Select
                    End While

                    .Close()
                    oRea = Nothing
                End With
                .Dispose()
                oCom = Nothing
            End With

            With oCon
                .Close()
                .Dispose()
            End With
            oCon = Nothing

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            ' Releases whatever was created before the failure. nRetDatS is not set on this path.
            If oCom IsNot Nothing Then oCom.Dispose()
            If oCon IsNot Nothing Then oCon.Close() : oCon.Dispose()
            Exit Function
        End Try

        ' The row count equals the index of the last entry, because entries start at 1. The final
        ' resize trims the array to that index plus 1. With three rows, entries sit at 1 to 3 in
        ' an array of 0 to 4; with none, nRetDatS is 0.
        nRetDatS = nRowCnt
        ReDim Preserve qRetDatA(nRetDatS + 1)

        '終了
        Return (True)
    End Function

    ''' <summary>
    ''' Reports in bRetUnq whether any row already holds jIdz in the key field. A True return only
    ''' means the lookup ran; on an error, bRetUnq is left unchanged.
    ''' </summary>
    Private Function bMdb_IdzChk( _
        ByRef oCon As OleDbConnection _
        , ByVal qTbl As String _
        , ByVal qFldIdz As String _
        , ByVal jIdz As Decimal _
        , ByRef bRetUnq As Boolean _
        , Optional ByRef nRetErr As Integer = 0 _
        , Optional ByRef qRetErr As String = "" _
    ) As Boolean

        Dim bRet As Boolean = True

        Try
            Dim oCom As New OleDbCommand
            With oCom
                .Connection = oCon
                ' The value is compared as a quoted text literal, for example WHERE
                ' fld='3256581223456700', so the key field is matched against the text form of the
                ' Decimal.
                .CommandText = "SELECT * FROM " & qTbl & " WHERE " & qFldIdz & "='" & jIdz.ToString & "';"  '定義 
                .CommandType = CommandType.Text
                Dim oRea As OleDbDataReader = .ExecuteReader
                With oRea
                    ' Any returned row means the value is taken; no rows means it is free.
                    If Not .Read Then bRetUnq = True Else bRetUnq = False
                    .Close()
                    oRea = Nothing
                End With
                .Dispose()
                oCom = Nothing
            End With

        Catch ex As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            bRet = False
        End Try

        '終了
        Return (bRet)
    End Function


End Module
