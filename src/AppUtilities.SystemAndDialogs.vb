' Provides stand-alone helpers for a Windows Forms program. It can restart or shut down the PC
' through WMI, change the taskbar and Start button through Win32 window handles, show print, file
' and font dialogs, and handle small screen, keyboard, sound, text box and value-swap tasks. The
' methods share no state except the mutex that b_AppOne keeps between its start and finish calls
' and module-level values set in passing, so each method can be called on its own. Several Boolean
' functions report whether a check or dialog completed, and return the looked-up value through a
' ByRef argument. b_Dir1 supplies the existence check that ReadConfigValue relies on, and the
' taskbar helpers choose how to find the Start button from the string returned by
' GetWindowsVersion.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Module AppUtilities

    ''' <summary>
    ''' Restarts, sleeps or shuts down the local PC depending on nKnd: 0 restarts, 1 hands off to
    ''' a_OsSuspend(1), 2 shuts down, and any other value returns without doing anything. Restart
    ''' and shutdown go through the WMI Win32_OperatingSystem.Win32Shutdown method with no
    ''' confirmation.
    ''' </summary>
    Public Sub a_PcEnd(ByVal nKnd As Integer)
        ' 機能 ：PC終了処理
        ' 備考 ：　
        ' 履歴 ：V1.00.00  2015/01/07 [NEW]

        Dim IntKnd As Integer = 0

        Select Case nKnd
            ' Win32Shutdown flags add 2 (reboot) or 1 (shutdown) to 4 (force), so 6 is a forced
            ' reboot and 5 is a forced shutdown.
            Case 0
                '　再起動
                IntKnd = 6
            ' Win32Shutdown has no sleep flag, so this branch leaves early and never opens the WMI
            ' connection.
            Case 1
                '　システムスリープ（Win32Shutdown にスリープはない）
                Call a_OsSuspend(1)
                Exit Sub
            Case 2
                '　シャットダウン
                IntKnd = 5
            Case Else
                Exit Sub
        End Select

        Dim OpsCnfSyt As New ConnectionOptions

        With OpsCnfSyt
            ' The shutdown privilege has to be enabled on the connection for Win32Shutdown to be
            ' allowed, which is what EnablePrivileges with impersonation provides.
            .Impersonation = ImpersonationLevel.Impersonate
            .EnablePrivileges = True
        End With

        ' A scope path with no server name connects to the local machine, so only this PC is
        ' affected.
        Dim oScope As New ManagementScope("\ROOT\CIMV2", OpsCnfSyt)

        ' No Try surrounds Connect, so if WMI is unavailable the exception reaches the caller
        ' before any shutdown is attempted.
        oScope.Connect()
        Dim qMcnSql As New ObjectQuery("select * from Win32_OperatingSystem")
        Dim oMon As New ManagementObjectSearcher(oScope, qMcnSql)
        Dim oMon1 As ManagementObject
        Dim qSql1 As ManagementBaseObject
        Dim qSql2 As ManagementBaseObject

        ' Win32_OperatingSystem normally holds one instance for the running OS, so the method is
        ' normally invoked once.
        For Each oMon1 In oMon.Get

            qSql1 = oMon1.GetMethodParameters("Win32Shutdown")
            ' Win32Shutdown expects Reserved to be 0.
            qSql1("Flags") = IntKnd
            qSql1("Reserved") = 0
            qSql2 = oMon1.InvokeMethod("Win32Shutdown", qSql1, Nothing)

        Next

        oMon.Dispose()

    End Sub

    ''' <summary>
    ''' Opens a maximized, modal print preview of oPrnDoc and returns only after the user closes it.
    ''' The preview renders pages by raising the document's PrintPage events, so the document must
    ''' be fully set up before the call.
    ''' </summary>
    Public Sub ShowPrintPreview(ByRef oPrnDoc As System.Drawing.Printing.PrintDocument)
        ' 機能 ：印刷プレビューを行います。
        ' 備考 ：　
        ' 履歴 ：V1.00.00  2012/05/07 [NEW]

        With New PrintPreviewDialog

            .Document = oPrnDoc

            .WindowState = FormWindowState.Maximized
            .ShowDialog()

            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so Dispose has
            ' to run here after ShowDialog returns.
            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Reports which of Shift, Ctrl and Alt are held at the moment of the call, as three separate
    ''' flags. Control.ModifierKeys is a bit combination read from the current keyboard state, so
    ''' each test masks out one bit; holding Ctrl+Shift gives True, True, False.
    ''' </summary>
    Public Sub GetModifierKeyState(ByRef bRetSht As Boolean, ByRef bRetCtl As Boolean, ByRef bRetAlt As Boolean)
        ' 機能 ：シフト・コントロール・オルトキー状態を返す。
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/12/16 [NEW]

        '　シフトキー
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift) = System.Windows.Forms.Keys.Shift Then
            bRetSht = True
        Else
            bRetSht = False
        End If
        '　コントロールキー
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control Then
            bRetCtl = True
        Else
            bRetCtl = False
        End If
        '　オルトキー
        If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt Then
            bRetAlt = True
        Else
            bRetAlt = False
        End If

    End Sub

    ''' <summary>
    ''' Reads DPI through a Graphics created for oFrm, so the form's handle is created if it does
    ''' not yet exist; at 100% scaling both values are typically 96, and at 150% they are 144.
    ''' </summary>
    Public Sub a_ScreenDpi(ByVal oFrm As Windows.Forms.Form, ByRef sRetDpiX As Single, ByRef sRetDpiY As Single)
        ' 機能 ：ディスプレイDPIを取得する。
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/23 [NEW]

        Dim cs As Graphics = oFrm.CreateGraphics
        With cs
            sRetDpiX = .DpiX
            sRetDpiY = .DpiY
            ' CreateGraphics returns a new device-context wrapper on each call, so it is disposed
            ' as soon as both values are copied out.
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Returns the primary monitor's size in pixels. nKnd 1 gives the working area, which leaves
    ''' out docked bars such as the taskbar, and any other value gives the full bounds. With a
    ''' 1920x1080 screen and a 40-pixel taskbar at the bottom, nKnd 1 yields 1920x1040 and nKnd 0
    ''' yields 1920x1080. Other monitors are never considered.
    ''' </summary>
    Public Sub a_ScreenSiz(ByVal nKnd As Integer, ByRef nRetWid As Integer, ByRef nRetHei As Integer)
        ' 機能：メインモニタの解像度を取得する。
        ' 備考：
        ' 履歴：V1.00.00 2011/12/06 [NEW]

        Dim rc As Rectangle

        Select Case nKnd
            Case 1
                rc = Screen.PrimaryScreen.WorkingArea
            Case Else
                rc = Screen.PrimaryScreen.Bounds
        End Select

        nRetWid = rc.Width
        nRetHei = rc.Height

    End Sub

    ''' <summary>
    ''' Blocks the calling thread for sSec seconds. sSec is scaled to milliseconds and passed to
    ''' n_Cchg as text, so 1.5 becomes the string "1500" before conversion. Called on the UI thread,
    ''' it freezes the window for the whole wait.
    ''' </summary>
    Public Sub a_Sleep(ByVal sSec As Single)
        ' 機能 ：スリープ
        ' 備考 ：処理を一時停止し指定時間経過後に再開する。
        ' 履歴 ：V1.00.00  2011/12/06 [NEW]

        ' ピリオド区切れ秒数をミリ秒に変換
        Dim nTim As Integer = n_Cchg((sSec * 1000).ToString)

        '　スリープ処理
        System.Threading.Thread.Sleep(nTim)


    End Sub

    ''' <summary>
    ''' Puts two integers in order in place. With bOdrAZ True the smaller value ends up in nRetDat1
    ''' (5,3 becomes 3,5); with False the larger does (3,5 becomes 5,3). Equal values are left
    ''' untouched.
    ''' </summary>
    Public Sub a_SwapInt(ByVal bOdrAZ As Boolean, ByRef nRetDat1 As Integer, ByRef nRetDat2 As Integer)
        ' 機能 ：値入れ換え（数値）
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/05/07 [NEW]

        Dim nTmp As Integer = 0

        If bOdrAZ Then
            If nRetDat1 > nRetDat2 Then
                nTmp = nRetDat1
                nRetDat1 = nRetDat2
                nRetDat2 = nTmp
            End If
        Else
            If nRetDat1 < nRetDat2 Then
                nTmp = nRetDat1
                nRetDat1 = nRetDat2
                nRetDat2 = nTmp
            End If
        End If

    End Sub

    ''' <summary>
    ''' Orders two strings in place, first by length and, only for equal lengths, by VB string
    ''' comparison under the project's Option Compare setting. In ascending order "abc" and "zz"
    ''' become "zz","abc" because the shorter string comes first, while "b" and "a" become "a","b".
    ''' Descending order reverses both tests. Neither argument may be Nothing, since Length is read
    ''' from both.
    ''' </summary>
    Public Sub a_SwapStr(ByVal bOdrAZ As Boolean, ByRef qRetDat1 As String, ByRef qRetDat2 As String)
        ' 機能 ：値入れ換え（文字列）
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/05/07 [NEW]

        Dim qTmp As String = ""

        If bOdrAZ Then
            If qRetDat1.Length > qRetDat2.Length Then
                qTmp = qRetDat1
                qRetDat1 = qRetDat2
                qRetDat2 = qTmp
            ElseIf qRetDat1.Length = qRetDat2.Length Then
                If qRetDat1 > qRetDat2 Then
                    qTmp = qRetDat1
                    qRetDat1 = qRetDat2
                    qRetDat2 = qTmp
                End If
            End If
        Else
            If qRetDat1.Length < qRetDat2.Length Then
                qTmp = qRetDat1
                qRetDat1 = qRetDat2
                qRetDat2 = qTmp
            ElseIf qRetDat1.Length = qRetDat2.Length Then
                If qRetDat1 < qRetDat2 Then
                    qTmp = qRetDat1
                    qRetDat1 = qRetDat2
                    qRetDat2 = qTmp
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Plays a system sound chosen by nKnd: 1 asterisk, 2 question, 3 exclamation, 4 hand, and any
    ''' other value, including 0, the default beep. What is heard depends on the user's sound
    ''' scheme, and a sound set to none is silent.
    ''' </summary>
    Public Sub a_SysSound(ByVal nKnd As Integer)
        ' 機能 ：システムサウンド再生
        ' 備考 ：
        ' 履歴 ：V1.00.00  2016/04/13 [NEW]

        Select Case nKnd
            Case 1
                System.Media.SystemSounds.Asterisk.Play()
            Case 2
                System.Media.SystemSounds.Question.Play()
            Case 3
                System.Media.SystemSounds.Exclamation.Play()
            Case 4
                System.Media.SystemSounds.Hand.Play()
            Case Else
                System.Media.SystemSounds.Beep.Play()
        End Select

    End Sub

    ''' <summary>
    ''' Gives every tab page of oTab the same padding on all four sides. The 1-based counter is
    ''' shifted to the 0-based TabPages index, and a control with no pages is left unchanged. Pages
    ''' added later do not get the padding.
    ''' </summary>
    Public Sub a_TabPadding(ByRef oTab As TabControl, ByVal nPadding As Integer)
        ' 機能 ：タブページに余白を設定
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/11/18 [NEW]

        Dim i As Integer

        With oTab

            For i = 1 To .TabCount
                .TabPages.Item(i - 1).Padding = New System.Windows.Forms.Padding(nPadding)
            Next

        End With

    End Sub

    ''' <summary>
    ''' Attaches a tooltip with text qDsp to oCon, shown after nStt milliseconds of hovering and
    ''' hidden after nDsp milliseconds (500 and 5000 by default). Because ShowAlways is False, the
    ''' tip appears only while the control's form is active.
    ''' </summary>
    Public Sub ShowToolTip(ByVal oCon As System.Windows.Forms.Control, ByVal qDsp As String, Optional ByVal nStt As Integer = 500, Optional ByVal nDsp As Integer = 5000)
        ' 機能：マウスのポインタをオブジェクト上に置いたときに表示されるツールチップの内容を定義する
        ' 備考：
        ' 履歴：V1.00.00  2012/06/20 [NEW]

        Dim oToltip As New ToolTip

        With oToltip
            .InitialDelay = nStt        ' ツールチップが表示されるまでの時間
            .ReshowDelay = 100          ' 次のToolTipが表示されるまでの時間
            .AutoPopDelay = nDsp        ' ツールチップの表示時間
            .ShowAlways = False         ' フォームが非アクティブ状態でもToolTipを表示するどうか

            .SetToolTip(oCon, qDsp)     ' プロパティ値 , 表示内容
        End With

    End Sub

    ''' <summary>
    ''' Shows or hides parts of the Windows taskbar by finding their windows by class or caption and
    ''' toggling them: bBar controls the whole bar, bStt the Start button, bRbr the rebar area and
    ''' bTry the notification area. True hides a part and False shows it. All four parts are set on
    ''' every call, so a caller changing one part must also pass the wanted state for the others.
    ''' </summary>
    Public Sub a_TskBarHid(ByVal bBar As Boolean, ByVal bStt As Boolean, ByVal bRbr As Boolean, ByVal bTry As Boolean, ByVal bEnglish As Boolean)
        ' 機能 ：タスクバー非表示
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/11/18 [NEW]
        '      ：V1.11.00  2012/02/01 タスクバーを隠す場合、常に最前面に表示する。
        '　　 ：V1.14.01  2019/08/30 Win10TaskBar対応

        ' （注意点） ------------------------------------------------------------------------------------ 
        ' ・スタートボタンを非表示にした場合、マウスのポインタを画面下端に移動してもタスクバーのスタートボタンがでてこない
        ' ・キーボードの Ctrl+Shift+Esc 押下で、タスクマネージャの起動が可能
        ' ・スタートメニューを起動した後に別のFormからタスクバーの表示状態を変更すると、スタートメニューが消えますので
        '　　System.Threading.Thread.Sleep(1000)などを入れて、ある程度、間を空ける必要あり
        ' ------------------------------------------------------------------------------------------------

        Dim nRet As Integer = 0
        Dim nBt1 As Integer = 0
        Dim nBt2 As Integer = 0
        Dim nTsk As Integer = 0
        Dim nTry As Integer = 0
        Dim qTxt As String = ""

        ' On Vista and later the Start button is found by its window caption, which follows the
        ' Windows display language, so bEnglish picks the English or Japanese text.
        If bEnglish Then
            qTxt = "Start"
        Else
            qTxt = "スタート"
        End If

        ' Shell_TrayWnd is the window class of the primary taskbar; taskbars on other monitors use
        ' a different class and are not touched.
        nTsk = FindWindow("Shell_TrayWnd", Nothing)

        If bBar Then
            ' The -1 passed as the insert-after handle is HWND_TOPMOST, so the bar is also placed
            ' above other windows, whether it is being hidden or shown.
            nRet = SetWindowPos(nTsk, -1, 0, 0, 0, 0, &H80) ' タスクバーの非表示
        Else
            nRet = SetWindowPos(nTsk, -1, 0, 0, 0, 0, &H40) ' タスクバーの表示
        End If

        If bStt Then
            Select Case GetWindowsVersion()
                Case "xp"
                    nBt1 = FindWindowEx(nTsk, 0, "Button", Nothing)     ' XPのスタートボタンはタスクバーの子ウィンドウ
                Case "vista", "7", "8", "new"
                    nBt1 = FindWindow("Button", qTxt)                   ' キャプションで検索
            End Select
            ShowWindow(nBt1, 0) ' SW_HIDE スタートボタンの非表示
        Else
            Select Case GetWindowsVersion()
                Case "xp"
                    nBt1 = FindWindowEx(nTsk, 0, "Button", Nothing)
                Case "vista", "7", "8", "new"
                    nBt1 = FindWindow("Button", qTxt)
            End Select
            ShowWindow(nBt1, 1) ' SW_SHOWNORMAL スタートボタンの表示
        End If

        ' The rebar and tray are looked up as direct children of the taskbar in every Windows
        ' version, unlike the Start button.
        nBt2 = FindWindowEx(nTsk, 0, "ReBarWindow32", Nothing) ' トレイ非表示による空白箇所を非表示にする
        If bRbr Then
            ShowWindow(nBt2, 0) ' SW_HIDE リバーの非表示
        Else
            ShowWindow(nBt2, 1) ' SW_SHOWNORMAL リバーの表示
        End If

        nTry = FindWindowEx(nTsk, 0, "TrayNotifyWnd", Nothing) ' システムトレイ領域（通知領域）
        If bTry Then
            ShowWindow(nTry, 0) ' SW_HIDE システムトレイ非表示
        Else
            ShowWindow(nTry, 1) ' SW_SHOWNORMAL システムトレイ表示
        End If

    End Sub

    ''' <summary>
    ''' Posts a WM_COMMAND with command id &amp;H1A8 to the taskbar window. PostMessage only queues
    ''' the message and returns at once, so the taskbar acts on it after this method has returned,
    ''' and nRet only shows whether queuing succeeded.
    ''' </summary>
    Public Sub a_TskBarSolid()
        ' 機能 ：タスクバーの固定コマンドを送る
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/12/16 [NEW]

        Dim nTskHdl As Integer = 0 ' タスクバーのハンドル
        Dim nRet As Integer = 0

        nTskHdl = FindWindow("Shell_TrayWnd", Nothing)

        nRet = PostMessage(nTskHdl, &H111, &H1A8, 0) ' WM_COMMAND を送信する。

    End Sub

    ''' <summary>
    ''' Enables or disables the Start button window, finding it the same way a_TskBarHid does: as
    ''' the first Button child of the taskbar on XP, and by caption on later versions. If the
    ''' version string matches neither case, nRet stays 0 and EnableWindow is called with a zero
    ''' handle.
    ''' </summary>
    Public Sub SetStartButtonEnabled(ByVal bEna As Boolean, ByVal bEnglish As Boolean)
        ' 機能 ：スタートボタンの有効・無効を切り替える
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/01/20 [NEW]

        Dim nRet As Integer = 0
        Dim nRet2 As Integer = 0
        Dim qTxt As String = ""

        If bEnglish Then
            qTxt = "Start"
        Else
            qTxt = "スタート"
        End If

        Select Case GetWindowsVersion()
            Case "xp"
                ' XP ----------------------------------
                nRet2 = FindWindow("Shell_TrayWnd", Nothing)
                nRet = FindWindowEx(nRet2, 0, "Button", Nothing)
            Case "vista", "7", "8", "new"
                ' Vista以降 ----------------------------------
                nRet = FindWindow("Button", qTxt)
        End Select

        If bEna = False Then
            EnableWindow(nRet, False)
        Else
            EnableWindow(nRet, True)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the Start button caption with at most the first five characters of qTxt, on XP
    ''' only; on Vista and later the method returns without changing anything. Left cuts
    ''' "Application" to "Appli", and shorter text is sent whole.
    ''' </summary>
    Public Sub a_TskSttTxt(ByVal qTxt As String)
        ' 機能 ：スタートボタンの文字列を設定する。
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/12/16 [NEW]

        Dim nRet1 As Integer = 0 ' チャイルドウィンドウのサブハンドル（スタートボタン）
        Dim nRet2 As Integer = 0 ' タスクバーのフレームウィンドウのハンドル
        Dim qStr As String = ""

        Select Case GetWindowsVersion()
            Case "xp"
                ' XP ----------------------------------
                nRet2 = FindWindow("Shell_TrayWnd", Nothing)
                nRet1 = FindWindowEx(nRet2, 0, "Button", Nothing)
            Case "vista", "7", "8", "new"
                ' Vista以降 ----------------------------------

                Exit Sub

        End Select

        qStr = Left(qTxt, 5)

        ' &HC is WM_SETTEXT, and SendMessage delivers it synchronously, so the caption has changed
        ' by the time the call returns.
        SendMessageSTRING(nRet1, &HC, &H100, qStr) 'サブハンドル・メッセージ・メッセージの付属情報・文字列を渡す

    End Sub

    ''' <summary>
    ''' Meant for a text box's KeyDown handler. F2 selects all the text, or, when a selection
    ''' already exists, collapses it to a caret at the end. Other keys are ignored, and e.Handled is
    ''' left unchanged, so the key still reaches the control.
    ''' </summary>
    Public Sub a_TxtF02(ByRef oTxt As TextBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' 機能 ：テキストボックスのF2キーで全選択する
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/12/06 [NEW]

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.F2
                With oTxt
                    If .SelectionLength > 0 Then
                        .SelectionStart = .TextLength
                    Else
                        .SelectAll()
                    End If
                End With
        End Select

    End Sub

    Public Sub a_TxtRev(ByRef oTxt As TextBox)
        ' 機能 ：テキストボックスを全選択する
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/11/18 [NEW]

        oTxt.SelectAll()

    End Sub

    ''' <summary>
    ''' Downloads the resource at qUrlFil synchronously and returns its whole body as text in
    ''' qRetGet, always decoding it as EUC-JP regardless of the charset the server declares, so
    ''' non-ASCII text in other encodings is misread. Network and HTTP errors are not caught; they
    ''' reach the caller and leave qRetGet unchanged.
    ''' </summary>
    Public Sub a_WebGet(ByVal qUrlFil As String, ByRef qRetGet As String)
        ' 機能 ：Webページから情報を取得する
        ' 備考 ：　
        ' 履歴 ：V1.00.00  2011/11/18 [NEW]

        'WebClientオブジェクトの作成
        With New WebClient
            ' インターネット上にあるファイルパス
            Dim oStrm As Stream = .OpenRead(qUrlFil)
            'readerを返す
            Dim oRead As New StreamReader(oStrm, System.Text.Encoding.GetEncoding("euc-jp"))
            'ダウンロードしたWebページからデータを取得
            qRetGet = oRead.ReadToEnd()
            oRead.Close()
            oStrm.Close()

            'リソースを解放する
            oStrm.Close()
            oRead.Dispose()
            oStrm.Dispose()
            .Dispose()
        End With


    End Sub

    ''' <summary>
    ''' Gets the shell icon for qPthFil, at 32x32 when bLarge is True and 16x16 otherwise.
    ''' SHGetFileInfo fills Typ_Inf.hIcon when SHGFI_ICON is set. A zero return means no icon was
    ''' found, and oRetIco is then left as passed in.
    ''' </summary>
    Public Function b_AppIco(ByVal qPthFil As String, ByVal bLarge As Boolean, ByRef oRetIco As System.Drawing.Icon) As Boolean
        ' 機能 ：指定したファイルのアイコンを返す。
        ' 備考 ：アイコンを適用するフォーム又は画面にVisualBasicのプロパティとしての Me.Icon = Nothing で登録する。
        '      ：bLarge  ・・true=大（32×32）、false=小（16×16）
        ' 履歴 ：V1.00.00  2012/04/20 [NEW]

        Dim RetBol As Boolean = True

        Dim nSiz As Integer = 0
        Dim nLag As Integer = &H100             ' SHGFI_ICON
        Dim nLrg As Integer = &H0               ' SHGFI_LARGEICON（ラージアイコン）
        Dim nSml As Integer = &H1               ' SHGFI_SMALLICON（スモールアイコン）

        Dim IntGet As IntPtr
        Dim Typ_Inf As SHFILEINFO

        If bLarge = True Then
            nSiz = nLrg
        Else
            nSiz = nSml
        End If

        Try

            Typ_Inf = New SHFILEINFO
            ' The flags are combined with Or: SHGFI_ICON with SHGFI_SMALLICON gives &H101, while
            ' with SHGFI_LARGEICON, which is 0, the value stays &H100.
            IntGet = SHGetFileInfo(qPthFil, 0, Typ_Inf, Marshal.SizeOf(Typ_Inf), nLag Or nSiz)

            If Not IntGet.Equals(IntPtr.Zero) Then
                ' アイコン情報作成
                oRetIco = Icon.FromHandle(Typ_Inf.hIcon)
            End If

        Catch ex As Exception
            Return RetBol
        End Try

        RetBol = True

        Return RetBol

    End Function

    ''' <summary>
    ''' Prevents a second copy of the program from running by holding a named mutex. Call it with
    ''' qFlw "stt" at startup: it returns True when this process got the mutex, and False (with an
    ''' optional error box) when another process holds it. Call it with any other qFlw at exit to
    ''' release the mutex. Both calls must come from the same thread, because a mutex is owned by
    ''' the thread that acquired it.
    ''' </summary>
    Public Function b_AppOne(ByVal qFlw As String, ByVal qAppId As String, ByVal qAppNme As String, Optional ByVal bMsg As Boolean = True) As Boolean
        ' 機能 ：同じアプリケーションの二重起動を制御
        ' 機能 ：b_AppOneを終了時に使用されるときは、「qFlw」に「stt」以外を入れる
        '      ：qAppIDは一意となる文字（例　Xls5などツールの名称等）
        '      ：qAppNmeはタイトル名のXXXと***（例　Xls5ツールの「XXX」、「***」）
        '      ：bMsg=true=メッセージ表示（初期値）、=false=表示なし
        ' 履歴 ：V1.00.00  2016/07/18 [NEW]

        Dim RetBol As Boolean = False

        Try

            ' Static makes the mutex live for the whole process and be created only on the first
            ' call, so qAppId is read only then and the finishing call reuses the same object. The
            ' name is system-wide, so two programs given the same qAppId block each other.
            Static _singleInstanceMutex As New Mutex(False, qAppId)

            Select Case qFlw

                ' WaitOne(0) tries once and returns immediately instead of waiting for the other
                ' instance to exit.
                Case "stt"
                    ' スタート処理
                    If _singleInstanceMutex.WaitOne(0, False) = False Then
                        RetBol = False
                        If bMsg Then
                            q0Msg = qAppNme & " はすでに起動しています。"
                            q0Ttl = "■ " & qAppNme & " 多重起動 ■"
                            'アプリケーション二重起動に対するメッセージ
                            MessageBox.Show(q0Msg, q0Ttl, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        RetBol = True
                    End If
                Case Else
                    ' フィニッシュ処理
                    RetBol = True
                    ' RetBol is set before the release, so the finishing call returns True even if
                    ' ReleaseMutex throws because this thread never owned the mutex; the Catch
                    ' swallows that exception.
                    _singleInstanceMutex.ReleaseMutex()    ' Mutexの所有権を開放する
            End Select

        Catch ex As Exception

        End Try

        Return RetBol

    End Function

    ''' <summary>
    ''' Turns stored text into a Boolean. Only the exact strings listed return True; everything else
    ''' returns False, including Nothing, empty text and other casings such as "TRUE" or "CHECKED".
    ''' </summary>
    Public Function ParseBoolText(ByVal qBol As String) As Boolean
        ' 機能 ：文字列を論理値に変換する
        ' 備考 ：
        ' 履歴 ：V1.00.00  2011/11/14 [NEW]

        Dim RetBol As Boolean = False

        ' ＳＷは、Chk_の値あるいはその他の文字列
        Try

            Select Case qBol

                ' "-1" is what CStr(CInt(True)) produces in VB, and "Checked" is the text of
                ' CheckState.Checked.
                Case "True", "true", "1", "-1", "Checked", "checked"
                    RetBol = True

            End Select

        Catch ex As Exception

        End Try

        Return RetBol

    End Function

    ''' <summary>
    ''' Reads a settings file named qFilCst in the program folder and returns its third line with
    ''' the first and last characters removed, typically surrounding quotes, so a third line of
    ''' "a,b,c" in quotes yields a,b,c. It returns False only when the existence check or the
    ''' reading fails, with the error number and text in nRetErr and qRetErr. A missing file, or one
    ''' with fewer than three lines, returns True with qRetCst empty.
    ''' </summary>
    Public Function ReadConfigValue(ByVal qFilCst As String, ByRef qRetCst As String, _
                          Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        ' 機能 ：設定ファイルの3行目からCSV文字列を取得する。
        '      ：qRetCst  CSVデータ
        '      ：nRetErr  Readのエラー
        '      ：qRetErr  Readのエラー
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/15 [NEW]

        Dim RetBol As Boolean = False
        Dim RetFin As Boolean = True           ' ReadのError

        Dim nCnt As Integer = 0
        ' FreeFile returns a file number not in use at this moment; the number is only claimed
        ' when FileOpen runs.
        Dim nFln As Integer = FreeFile()       ' ＣＳＶファイル番号取得
        Dim qRes As String = ""                ' ＣＳＶデータ
        Dim qPth As String = ""

        qRetCst = ""

        ' The result of q_AppPth(True) is joined directly to the file name, so qFilCst must be a
        ' bare name or a path relative to the program folder without a leading separator.
        Try

            ' ネットワークドライブからの起動では不可
            qPth = q_AppPth(True) & qFilCst    ' 実行パス（末尾の￥あり）にファイル名を付加する
            If Not b_Dir1(qPth, RetBol, nRetErr, qRetErr) Then
                RetFin = False
                Exit Try
            End If

            If RetBol Then

                FileOpen(nFln, qPth, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

                ' Every line is read to the end of the file; lines other than the third go into
                ' DummyText only to advance the reader.
                While EOF(nFln) = False

                    nCnt = nCnt + 1

                    Select Case nCnt
                        Case 3
                            ' ＣＳＶファイル内３行目だけ取得する
                            qRetCst = LineInput(nFln)
                            ' Mid is 1-based: starting at 2 for Len-2 characters drops one
                            ' character at each end, and a two-character line gives an empty
                            ' string. A third line shorter than two characters makes the length
                            ' negative, Mid throws, and the Catch returns False.
                            qRetCst = Mid(qRetCst, 2, Len(qRetCst) - 2)
                        Case Else
                            DummyText = LineInput(nFln)
                    End Select

                End While

                FileClose(nFln)

            End If

        Catch ex As Exception

            nRetErr = Err.Number                        ' Readのエラーコード
            qRetErr = Err.Description                   ' Readのエラー内容
            RetFin = False

        End Try

        Return RetFin

    End Function

    ''' <summary>
    ''' Tells whether the program is running from a build folder by comparing q_StrRit(path, 10, 0)
    ''' with "\bin\Debug" and q_StrRit(path, 12, 0) with "\bin\Release", whose lengths are exactly
    ''' 10 and 12. Any other result returns False.
    ''' </summary>
    Public Function b_Dev() As Boolean
        ' 機能 ：開発環境（bin\Debug または bin\Release）からの実行かを返す
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/20 [NEW]

        Dim RetBol As Boolean = False
        Dim qGet As String = ""

        qGet = q_AppPth(False)

        ' 判別（デバグ実行 or  コンパイル済ファイル実行）
        If q_StrRit(qGet, 10, 0) = "\bin\Debug" Then
            RetBol = True
        ElseIf q_StrRit(qGet, 12, 0) = "\bin\Release" Then
            RetBol = True
        End If

        Return RetBol

    End Function

    ''' <summary>
    ''' Shows a modal Open dialog filtered by nKnd and returns True only when the user confirms with
    ''' OK, with the chosen path in qRetPthFil. nKnd 0 uses the caller's qFltOrg filter; 12, 21, 31,
    ''' 41 and 51 select the log, image, PDF, XML and Excel filters; any other value selects the
    ''' text/CSV/TSV filter. Each built-in filter also offers all files.
    ''' </summary>
    Public Function ShowOpenFileDialog(ByVal nKnd As Integer, ByVal qPth As String, _
                                ByVal qFil As String, ByRef qRetPthFil As String, _
                                Optional ByVal bMulti As Boolean = False, _
                                Optional ByVal qFltOrg As String = "") As Boolean
        ' 機能 ：ファイルのオープンダイアログを表示する。
        '      ：初期表示で表示されているフォルダにすでにファイルがある場合は、必ず該当ファイル自体が検索対象となります。
        '      ：よって、フォルダ内の順序でファイルが表示されます。
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/17 [NEW]
        '      ：V1.12.00  2015/12/18 エクセルに対応

        Dim RetBol As Boolean = False

        Dim qMsgMod As String = ""
        Dim qFiltr As String = ""
        qMsgMod = "ファイルを選択してください。"

        ' フィルタを選定
        Select Case nKnd

            ' A filter string is a list of label|pattern pairs separated by |, with ; between the
            ' patterns of one entry; an empty qFltOrg with nKnd 0 leaves the dialog unfiltered.
            Case 0
                qFiltr = qFltOrg

            Case 12
                qFiltr = "ファイル(*.log)|*.log|すべてのファイル(*.*)|*.*"

            Case 21
                qFiltr = "画像ファイル(*.bmp,*.jpg,*.gif,*.png)|*.bmp;*.jpg;*.gif;*.png|すべてのファイル(*.*)|*.*"

            Case 31
                qFiltr = "ＰＤＦファイル(*.pdf)|*.pdf|すべてのファイル(*.*)|*.*"

            Case 41
                qFiltr = "ＸＭＬファイル(*.xml)|*.xml|すべてのファイル(*.*)|*.*"

            Case 51
                qFiltr = "エクセルファイル(*.xls*)|*.xls*|すべてのファイル(*.*)|*.*"

            Case Else
                qFiltr = "ファイル(*.txt,*.csv,*.tsv)|*.txt;*.csv;*.tsv|すべてのファイル(*.*)|*.*"

        End Select

        Dim oDiaFil As New OpenFileDialog

        ' FilterIndex is 1-based, so 1 selects the first pair rather than the all-files entry.
        With oDiaFil

            ' Ｏｐｅｎダイアログボックスで表示するフォルダを指定
            .InitialDirectory = qPth
            ' Ｏｐｅｎダイアログボックスに表示するファイル名を指定
            .FileName = qFil
            ' ファイルフィルタ
            .Filter = qFiltr
            ' 初期選択するフィルタ
            .FilterIndex = 1
            ' 複数選択
            .Multiselect = bMulti
            ' タイトル
            .Title = qMsgMod
            ' デフォルトに設定されているフォルダを復元させる
            .RestoreDirectory = True
            ' 存在しないパスを指定した場合に警告を表示
            .CheckPathExists = True
            ' 存在しないファイルを指定した場合に警告を表示
            .CheckFileExists = True

            ' Ｏｐｅｎダイアログの表示―キャンセル押下は、DialogResult.Cancel
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                ' キャンセル
            Else

                ' When several files are chosen, their paths are appended to qRetPthFil separated
                ' by tabs, starting from whatever value it held on entry. From an empty value,
                ' picking C:\a.txt and C:\b.txt gives C:\a.txt, a tab, then C:\b.txt. A cancelled
                ' dialog leaves qRetPthFil unchanged.
                If bMulti Then

                    For Each qFil In .FileNames
                        If qRetPthFil = "" Then
                            qRetPthFil = qFil
                        Else
                            qRetPthFil = qRetPthFil & vbTab & qFil
                        End If
                    Next

                Else

                    qRetPthFil = .FileName

                End If

                RetBol = True

            End If

        End With

        oDiaFil.Dispose()

        Return RetBol

    End Function

    ''' <summary>
    ''' Save counterpart of ShowOpenFileDialog, using the same nKnd filter codes and returning True
    ''' and the chosen path only when OK is pressed. The file need not exist, and choosing an
    ''' existing one asks for overwrite confirmation first. Nothing is written here, so the caller
    ''' does the saving.
    ''' </summary>
    Public Function ShowSaveFileDialog(ByVal nKnd As Integer, ByVal qPth As String, _
                                ByVal qFil As String, ByRef qRetPthFil As String, _
                                Optional ByVal qFltOrg As String = "") As Boolean
        ' 機能 ：ファイルの保存のダイアログを表示する。
        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/17 [NEW]
        '      ：V1.12.00  2015/12/18 エクセルに対応


        Dim RetBol As Boolean = False
        Dim qMsgMod As String = ""
        Dim qFiltr As String = ""
        qMsgMod = "保存ファイルを指定してください。"

        ' フィルタを選定
        Select Case nKnd

            Case 0
                qFiltr = qFltOrg

            Case 12
                qFiltr = "ファイル(*.log)|*.log|すべてのファイル(*.*)|*.*"

            Case 21
                qFiltr = "画像ファイル(*.bmp,*.jpg,*.gif,*.png)|*.bmp;*.jpg;*.gif;*.png|すべてのファイル(*.*)|*.*"

            Case 31
                qFiltr = "ＰＤＦファイル(*.pdf)|*.pdf|すべてのファイル(*.*)|*.*"

            Case 41
                qFiltr = "ＸＭＬファイル(*.xml)|*.xml|すべてのファイル(*.*)|*.*"

            Case 51
                qFiltr = "エクセルファイル(*.xls*)|*.xls*|すべてのファイル(*.*)|*.*"

            Case Else
                qFiltr = "ファイル(*.txt,*.csv,*.tsv)|*.txt;*.csv;*.tsv|すべてのファイル(*.*)|*.*"

        End Select

        Dim oDiaFil As New SaveFileDialog


        With oDiaFil

            ' Ｓａｖｅダイアログボックスで表示するフォルダを指定
            .InitialDirectory = qPth
            ' Ｓａｖｅダイアログボックスに表示するファイル名を指定
            .FileName = qFil
            ' ファイルフィルタ
            .Filter = qFiltr
            ' 初期選択するフィルタ
            .FilterIndex = 1
            ' ダイアログボックスの表題を指定
            .Title = qMsgMod
            ' デフォルトに設定されているフォルダを復元させる
            .RestoreDirectory = True
            ' 既存のファイルを指定した場合に上書き確認を表示
            .OverwritePrompt = True
            ' 存在しないパスを指定した場合に警告を表示
            .CheckPathExists = True

            ' Ｓａｖｅダイアログの表示―キャンセル押下は、DialogResult.Cancel
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                ' キャンセル
            Else

                ' 選択されたファイルパスを返す
                qRetPthFil = .FileName

                RetBol = True

            End If

        End With

        oDiaFil.Dispose()

        Return RetBol

    End Function

    ''' <summary>
    ''' Shows a font picker preset to qFntNme at sFntSiz. On OK it returns the chosen family name
    ''' and size in points; on cancel it returns False and leaves the outputs untouched. A blank or
    ''' whitespace-only name falls back to DefaultFontName, and a size of zero or less falls back to
    ''' DefaultFontSize. Offered sizes are limited to 3 through 99.
    ''' </summary>
    Public Function ShowFontDialog(ByVal qFntNme As String, ByVal sFntSiz As Single, ByRef qRetFntNme As String, ByRef sRetFntSiz As Single) As Boolean
        ' 機能 ：フォント選択ダイアログを表示する
        '      ：qFntNme     初期フォント
        '      ：sFntSiz     初期フォントサイズ
        '      ：qRetFntNme  選択されたフォント
        '      ：sRetFntSiz  選択されたフォントサイズ

        ' 備考 ：
        ' 履歴 ：V1.00.00  2012/04/17 [NEW]

        Dim RetBol As Boolean = False

        Dim oDialog As FontDialog
        Dim oFont As Font

        If qFntNme.TrimEnd() = "" Then
            qFntNme = DefaultFontName
        End If
        If sFntSiz <= 0 Then
            sFntSiz = DefaultFontSize
        End If

        oDialog = New FontDialog
        ' The starting font is used only to preset the dialog; the results are copied out as a
        ' name and a number, so disposing it at the end does not affect them.
        oFont = New Font(qFntNme, sFntSiz)

        With oDialog
            .Font = oFont
            .MaxSize = 99
            .MinSize = 3
            .FontMustExist = True
            ' With ShowEffects False the dialog offers no strikeout, underline or colour, so only
            ' family, style and size can be picked.
            .ShowEffects = False
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                ' キャンセル
            Else
                Dim oFntWrk As Font = .Font
                qRetFntNme = oFntWrk.Name
                sRetFntSiz = oFntWrk.Size
                oFntWrk = Nothing
                RetBol = True
            End If
        End With

        oDialog.Dispose()
        oFont.Dispose()

        Return RetBol

    End Function

    ''' <summary>
    ''' Checks whether the file qPthFil exists and reports it in bRetExi; a directory path gives
    ''' False. The return value says whether the check itself finished, not whether the file exists.
    ''' On an exception, bRetExi stays False, Err.Number and Err.Description are copied into nRetErr
    ''' and qRetErr, and the method returns False.
    ''' </summary>
    Public Function b_Dir1(ByVal qPthFil As String, ByRef bRetExi As Boolean, _
                           Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        ' 機能 ：ファイル存在確認（パス指定）
        '      ：qPthFil ファイル（パスあり）
        '      ：bRetExi 戻り値　True=あり、False=なし
        ' 履歴 ：V1.00.00  2012/04/27 [NEW]

        Dim RetBol As Boolean = True         ' Checkの戻り True=Check完了、False=Error完了
        bRetExi = False

        Try

            If My.Computer.FileSystem.FileExists(qPthFil) = True Then
                bRetExi = True
            End If

        Catch ex As Exception

            nRetErr = Err.Number                                ' readのエラーコード
            qRetErr = Err.Description                           ' readのエラー内容
            RetBol = False

        End Try

        Return RetBol

    End Function

    ''' <summary>
    ''' Counts the files matching qPthFil, whose file part may hold wildcards, into nRetExiS.
    ''' b_FilDiv fills qPth and qFil, and Directory.GetFiles lists the folder's direct entries
    ''' matching qFil as a pattern, so C:\data\*.csv with three CSV files in it yields 3. Subfolders
    ''' are not searched.
    ''' </summary>
    Public Function b_Dir2(ByVal qPthFil As String, ByRef nRetExiS As Integer, _
                           Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        ' 機能 ：ファイル存在（パス指定）
        '      ：nRetExiS = 0 なら存在しない
        '      ：nRetExiS > 0 なら存在する（該当ファイル数）
        '      ：qPthFil のファイル名にワイルドカードを入れることも可能
        ' 履歴 ：V1.00.00  2012/06/01 [NEW]

        Dim RetBol As Boolean = True         ' Checkの戻り True=Check完了、False=Error完了
        Dim qPth As String = ""
        Dim qFil As String = ""
        nRetExiS = 0

        Try

            ' When b_FilDiv reports failure, Exit Try skips the count and the method still returns
            ' True with nRetExiS at 0, so only exceptions make it return False.
            If b_FilDiv(qPthFil, qPth, qFil, , , nRetErr, qRetErr) = False Then
                Exit Try
            Else
                qPth = q_AddYen(qPth)
            End If

            ' GetFiles treats a three-letter extension pattern such as *.xls as also matching
            ' longer extensions like .xlsx. A missing folder throws, and the Catch turns that into
            ' a False return.
            For Each wFil As String In System.IO.Directory.GetFiles(qPth, qFil)
                nRetExiS += 1
            Next

        Catch ex As Exception

            nRetErr = Err.Number                                ' readのエラーコード
            qRetErr = Err.Description                           ' readのエラー内容
            RetBol = False

        End Try

        Return RetBol

    End Function

End Module
