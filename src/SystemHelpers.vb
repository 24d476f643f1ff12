' Wraps Windows Management Instrumentation and scripting COM objects for system-level tasks:
' ending the Windows session, choosing the default printer, and checking whether the running
' Windows version falls inside a supported range. aSrt_PcEnd and the System.Management printer
' helpers query the local CIMV2 namespace through ManagementObjectSearcher, while the two version
' readers use the late-bound WbemScripting locator. bSrt_WinVer depends on GetOsVersionDetail for
' the major, minor and build numbers and reports problems through RetryDialog.n_MsgBox, using the
' q0Msg and q0Ttl variables, which no method here declares. The two interactive printer functions
' show a PrintDialog and act only when it closes with OK.
Imports System.Management                       'Win32_OperatingSystem で必要

Module SystemHelpers

    '--------------------
    'システム終了（WMI使用）
    '--------------------
    Public Sub aSrt_PcEnd(ByVal nKnd As Integer)

        Dim nShutFlg As Integer = 0

        ' Maps nKnd to a Win32Shutdown Flags value: each result is nKnd plus 4, the forced variant
        ' of logoff, shutdown or reboot. Any other nKnd returns at once, before WMI is touched.
        Select Case nKnd
            Case 0      ' logoff(0)
                nShutFlg = 4
            Case 1      ' シャットダウン(1)
                nShutFlg = 5
            Case 2      ' 再起動(2)
                nShutFlg = 6
            Case Else
                Exit Sub
        End Select

        '管理者権限で実行する
        Dim objOption As New System.Management.ConnectionOptions()
        ' Win32Shutdown needs the shutdown privilege enabled on the connection; without
        ' EnablePrivileges the call is refused even when the process has the right.
        With objOption
            .Impersonation = System.Management.ImpersonationLevel.Impersonate
            .EnablePrivileges = True
        End With


        'オペレーティングシステムオブジェクトを取得
        Dim objManagementScope As New ManagementScope("\ROOT\CIMV2", objOption)
        ' Connect is not wrapped in Try, so a WMI connection error reaches the caller, and the
        ' searcher below is never created.
        objManagementScope.Connect()
        Dim objObjectQuery As New ObjectQuery("select * from Win32_OperatingSystem")
        Dim objManagementObjectSearcher As New ManagementObjectSearcher(objManagementScope, objObjectQuery)
        Dim objManageObjectLast As ManagementObject

        ' Win32Shutdown is invoked on every returned OS instance, and its output parameters,
        ' including the return code, are not examined here.
        For Each objManageObjectLast In objManagementObjectSearcher.Get()

            Dim objInputParamLast As ManagementBaseObject = objManageObjectLast.GetMethodParameters("Win32Shutdown")
            objInputParamLast.Item("Flags") = nShutFlg
            objInputParamLast.Item("Reserved") = 0
            Dim objOutputParamLast As ManagementBaseObject = objManageObjectLast.InvokeMethod("Win32Shutdown", objInputParamLast, Nothing)
        Next

        objManagementObjectSearcher.Dispose()

    End Sub

    '--------------------------------------
    'システムの既定のプリンタを設定する（ｗｍｉ）
    '　戻り値：Trueは成功 elseは失敗（null・falseは返さない）
    '--------------------------------------
    Public Function SelectDefaultPrinterWmi() As Boolean

        ' Lets the user pick a printer and makes it the Windows default through
        ' Win32_Printer.SetDefaultPrinter. The result is True only when a printer whose Name
        ' equals the chosen name is found and the last such call returns 0. Cancelling the dialog,
        ' or finding no match, returns False.
        Dim qPrinterName As String
        Dim bRetCod As Boolean = False
        Dim nPrtRslt As Long = 0

        qPrinterName = ""

        '印刷ダイアログの定義
        Dim printDialog As New PrintDialog

        With printDialog
            ' A new PrinterSettings starts on the current default printer, so the dialog opens
            ' with that printer selected.
            .PrinterSettings = New System.Drawing.Printing.PrinterSettings()
            .AllowPrintToFile = False                                       ' ファイル印刷は許可しない
            .PrinterSettings.PrintRange = Printing.PrintRange.AllPages      ' 「全ページ」印刷を許可
            .AllowSomePages = False                                         ' 「ページ指定」を無効
            .AllowSelection = False                                         ' 選択されたページを印刷する機能を無効
            .PrinterSettings.Copies = 1                                     ' 印刷部数の初期値を１に
            If .ShowDialog = Windows.Forms.DialogResult.OK Then             ' ダイアログを開く

                qPrinterName = .PrinterSettings.PrinterName                 ' プリンタを取得

                ' システムの既定のプリンタを設定する
                Dim searcher As New ManagementObjectSearcher("Select * from Win32_Printer")
                Dim printers As ManagementObjectCollection = searcher.Get()
                Dim printer As ManagementObject

                ' The loop does not stop at the first match; if several entries share the name,
                ' bRetCod reflects the last one invoked.
                For Each printer In printers

                    If printer.Item("Name").ToString() = qPrinterName Then
                        Dim setDefaultPrinter As ManagementBaseObject = printer.InvokeMethod("SetDefaultPrinter", Nothing, Nothing)

                        ' A returnValue of 0 is taken as success; any other code sets bRetCod to
                        ' False.
                        nPrtRslt = Convert.ToInt64(setDefaultPrinter("returnValue"))

                        If nPrtRslt = 0 Then                                ' 成功
                            bRetCod = True
                        Else
                            bRetCod = False
                        End If
                    End If

                Next

                printers.Dispose()
                searcher.Dispose()

            End If
            .Dispose()
        End With

        Return bRetCod

    End Function
    Public Function SelectDefaultPrinterWsh() As Boolean

        ' Uses the same dialog flow as SelectDefaultPrinterWmi, but sets the default through the
        ' WScript.Network COM object. bRetCod becomes True as soon as SetDefaultPrinter returns
        ' without throwing. A failure while creating the object or making the call is not caught
        ' here and reaches the caller.
        Dim qPrinterName As String
        Dim bRetCod As Boolean = False

        qPrinterName = ""

        '印刷ダイアログの定義
        Dim printDialog As New PrintDialog

        With printDialog
            .PrinterSettings = New System.Drawing.Printing.PrinterSettings()
            .AllowPrintToFile = False                                       ' ファイル印刷は許可しない
            .PrinterSettings.PrintRange = Printing.PrintRange.AllPages      ' 「全ページ」印刷を許可
            .AllowSomePages = False                                         ' 「ページ指定」を無効
            .AllowSelection = False                                         ' 選択されたページを印刷する機能を無効
            .PrinterSettings.Copies = 1                                     ' 印刷部数の初期値を１に
            If .ShowDialog = Windows.Forms.DialogResult.OK Then             ' ダイアログを開く

                qPrinterName = .PrinterSettings.PrinterName                 ' プリンタを取得

                ' システムの既定のプリンタを設定する
                Dim objType As System.Type = System.Type.GetTypeFromProgID("WScript.Network")
                Dim objWsh As Object = System.Activator.CreateInstance(objType)

                ' InvokeMember with InvokeMethod calls the COM method by name at run time, passing
                ' the chosen printer name as its only argument.
                objType.InvokeMember("SetDefaultPrinter", _
                            Reflection.BindingFlags.InvokeMethod, _
                             Nothing, objWsh, New Object() {qPrinterName})

                bRetCod = True

            End If
            .Dispose()
        End With

        Return bRetCod

    End Function

    '----------------------------------------
    'システムの既定のプリンタを設定する（指定プリンタ名を利用）
    '　戻り値：Trueは成功 elseは失敗（null・falseは返さない）
    '----------------------------------------
    Public Function bSrt_PrtSetWMI(qPrt As String) As Boolean

        ' Works like the WMI branch of SelectDefaultPrinterWmi but without a dialog. qPrt must
        ' equal a Win32_Printer Name exactly; an empty or unknown name matches nothing and the
        ' result stays False.
        Dim bRetCod As Boolean = False
        Dim nPrtRslt As Long = 0

        ' システムの既定のプリンタを設定する
        Dim searcher As New ManagementObjectSearcher("Select * from Win32_Printer")
        Dim printers As ManagementObjectCollection = searcher.Get()
        Dim printer As ManagementObject

        For Each printer In printers

            If printer.Item("Name").ToString() = qPrt Then
                Dim setDefaultPrinter As ManagementBaseObject = printer.InvokeMethod("SetDefaultPrinter", Nothing, Nothing)

                nPrtRslt = Convert.ToInt64(setDefaultPrinter("returnValue"))

                If nPrtRslt = 0 Then                                ' 成功
                    bRetCod = True
                Else
                    bRetCod = False
                End If
            End If

        Next

        printers.Dispose()
        searcher.Dispose()


        Return bRetCod

    End Function

    '----------------------------------------
    'サポートオペレーティングシステムのチェック
    '  jWinVerL:サポートする最低ｳｨﾝﾄﾞｳﾊﾞｰｼﾞｮﾝ（XP/Vista/7/8=5.1 , 7=6.1 , 8=6.2,  Server2008R2以前=6.1)
    '  jWinVerH:サポートする最高ｳｨﾝﾄﾞｳﾊﾞｰｼﾞｮﾝ（原則は制定値）
    '  nWinBldL：サポートする最低ビルド番号
    '  nWinBldH:サポートする最高ビルド番号
    '  qAppNme:「検体検査予約システム」（本関数を起動したアプリ名）
    '  qWinOsx：「XP/Vista/7/8」（稼働対象OS名称）
    '  bCnfQst：Trueなら弊社サイトへ問い合わせできる旨のアラートを表示
    '  qUrlQst：問い合わせ用ページのＵＲＬ
    '----------------------------------------
    Public Function bSrt_WinVer _
    (ByVal jWinVerL As Decimal, ByVal jWinVerH As Decimal, _
      ByVal nWinBldL As Integer, ByVal nWinBldH As Integer, _
      ByVal qAppNme As String, ByVal qWinOsx As String, _
      ByVal bCnfQst As Boolean, ByVal qUrlQst As String _
     ) As Boolean

        ' bRetCod acts as a failure flag here, set when the version or build is out of range. The
        ' value returned is bWinOk, which is True only when both checks pass. A failed version
        ' lookup shows an error and returns False without running the checks.
        Dim bRetCod As Boolean = False
        Dim bWinOk As Boolean = False
        ' bOs8 marks that the build range must also be checked. It is set only for major version
        ' 10 or above, after the version has already passed its range.
        Dim bOs8 As Boolean = False

        Dim jOsVer As Decimal
        Dim nOsBld As Integer = 0
        Dim nOsMaj As Integer = 0
        Dim nOsMin As Integer = 0

        jOsVer = 0

        If GetOsVersionDetail(nOsMaj, nOsMin, nOsBld) = "" Then
            q0Msg = "システムエラーのため、処理できませんでした。" & vbNewLine & _
                    vbNewLine & _
                    "（OSバージョン取得失敗）" & vbNewLine & _
                    vbNewLine & _
                    "安全のため、" & qAppNme & "を終了します。"
            q0Ttl = "■ システムエラー ■"

            DummyCount = RetryDialog.n_MsgBox(4, q0Msg, q0Ttl, 30, True)

        Else
            ' Major and minor are joined with a dot, for example 6 and 1 give the text "6.1",
            ' before going to ParseDecimal. The checks below treat both jWinVerL and jWinVerH as
            ' inclusive.
            jOsVer = ParseDecimal(nOsMaj.ToString & "." & nOsMin.ToString)

            ' バージョンチェック
            If jOsVer < jWinVerL OrElse _
               jOsVer > jWinVerH _
            Then
                bRetCod = True                                      ' OSバージョンＮＧ

            Else
                If nOsMaj >= 10 Then    ' Win10（ビルド番号もチェックする）
                    bOs8 = True
                End If
            End If

            If bOs8 = True Then
                ' The empty Case accepts builds from nWinBldL to nWinBldH inclusive. For example,
                ' with bounds 10240 and 19045, build 19045 passes and 22000 sets the failure flag;
                ' for major versions below 10 the build bounds are ignored.
                Select Case nOsBld
                    Case nWinBldL To nWinBldH
                    Case Else
                        bRetCod = True                                      ' OSビルドＮＧ
                End Select
            End If

            ' エラー処理
            If bRetCod = True Then
                q0Msg = "現在のOS（Windows）は、" & qAppNme & "の稼動対象ではありません。" & vbNewLine & _
                 "（稼動対象OS： " & qWinOsx & "）" & vbNewLine & _
                 vbNewLine & _
                 qAppNme & "のファイル関連を保護するため、強制終了します。"
                q0Ttl = "■ 稼働対象OS警告 ■"

                ' With bCnfQst, the warning becomes a question. A reply of 1 leads to a second
                ' confirmation, and only a reply of 1 there opens qUrlQst; any other answer falls
                ' through to the False return.
                If bCnfQst = True Then
                    ' 問い合わせ
                    q0Msg = q0Msg & vbNewLine & vbNewLine & vbNewLine & "弊社サイトのお問い合わせページで、（稼働対象OSについて）問い合わせますか？"

                    If RetryDialog.n_MsgBox(2, q0Msg, q0Ttl, 120, True) = 1 Then
                        q0Msg = "弊社サイトを表示するため、ブラウザを起動します。" & vbNewLine & _
                                vbNewLine & _
                                "ブラウザを起動してよろしいですか？"
                        q0Ttl = "■ サイト表示 ■"
                        If RetryDialog.n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then

                        Else
                            Try
                                ' Process.Start hands the address to the shell to open. On
                                ' failure, Err.Number and Err.Description, which VB fills from the
                                ' caught exception, are shown to the user.
                                System.Diagnostics.Process.Start(qUrlQst)
                            Catch ex As Exception
                                q0Msg = "ブラウザ起動中にエラーがありました。" & vbNewLine & _
                                        vbNewLine & _
                                        "エラー内容(" & Err.Number.ToString & ")： " & Err.Description & vbNewLine & _
                                        vbNewLine & _
                                        "インターネット接続環境等をご確認ください。"
                                q0Ttl = "■ ブラウザ起動エラー ■"
                                DummyCount = RetryDialog.n_MsgBox(4, q0Msg, q0Ttl, 30, True)
                            End Try

                        End If

                    End If

                Else
                    ' 警告のみ
                    DummyCount = RetryDialog.n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                End If

            Else
                bWinOk = True           ' OS OK
            End If
        End If

        ' a_DoEvents runs on every path just before the return.
        a_DoEvents()

        Return bWinOk

    End Function

    '----------------------------------------
    'OSバージョン取得（メジャー+マイナー）
    '----------------------------------------
    Public Function GetOsVersion(ByRef jRetVer As Decimal) As String

        ' Reads the Version string of the first Win32_OperatingSystem instance through late-bound
        ' COM calls, so Query and its members are resolved only at run time. jRetVer is written
        ' only when a version string was read. Any exception is swallowed, and qBuf is returned as
        ' it stood at that point.
        Dim qBuf As String = ""
        Dim qVer As String = ""

        Try

            With CreateObject("WbemScripting.SWbemLocator")

                ' ConnectServer with no arguments connects to the local machine.
                With .ConnectServer
                    For Each Query In _
                    .ExecQuery("Select * From Win32_OperatingSystem")
                        qBuf = Query.Version.ToString
                        ' Exit For keeps only the first instance.
                        Exit For
                    Next
                End With

            End With

            If qBuf <> "" Then
                ' When the result ends in a dot, q_StrLft is repeated with 3, so the text passed
                ' to ParseDecimal does not end in a dot.
                qVer = q_StrLft(qBuf, 4, 0)

                If q_StrRit(qVer, 1, 0) = "." Then
                    qVer = q_StrLft(qBuf, 3, 0)
                End If

                jRetVer = ParseDecimal(qVer)

            End If

        Catch ex As Exception
        End Try

        Return qBuf

    End Function

    '----------------------------------------
    'OSバージョン取得（メジャー+マイナー+ビルド）
    '----------------------------------------
    Public Function GetOsVersionDetail(ByRef nRetMaj As Integer, ByRef nRetMin As Integer, ByRef nRetBld As Integer) As String

        ' Does the same WMI read as GetOsVersion, but splits the Version string on dots and writes
        ' the first three pieces to nRetMaj, nRetMin and nRetBld through n_Cchg. For example,
        ' "10.0.19045" splits into "10", "0" and "19045"; a fourth piece would be ignored.
        Dim qBuf As String = ""
        Dim qVer() As String
        Dim qVal As String

        ' zz counts pieces so that each one is routed to the right output parameter.
        Dim zz As Integer = 0

        Try

            With CreateObject("WbemScripting.SWbemLocator")

                With .ConnectServer
                    For Each Query In _
                    .ExecQuery("Select * From Win32_OperatingSystem")
                        qBuf = Query.Version.ToString
                        Exit For
                    Next
                End With

            End With

            If qBuf <> "" Then
                qVer = Split(qBuf, ".")

                For Each qVal In qVer
                    zz = zz + 1

                    Select Case zz
                        Case 1      ' メジャー
                            nRetMaj = n_Cchg(qVal)
                        Case 2      ' マイナー
                            nRetMin = n_Cchg(qVal)
                        Case 3      ' ビルド
                            nRetBld = n_Cchg(qVal)
                    End Select
                Next
            End If

        Catch ex As Exception
            ' Clearing qBuf makes any exception, even one after the version was read, return an
            ' empty string, which bSrt_WinVer treats as a failed lookup. Output parameters already
            ' written keep their values.
            qBuf = ""
        End Try

        Return qBuf

    End Function


End Module
