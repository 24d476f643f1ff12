Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D : Imports System.Text
Imports System.IO

Partial Module AppUtilities

    ''' <summary>
    ''' Default font face and point size kept as module-wide constants so every form can share one
    ''' setting.
    ''' </summary>
    Public Const DefaultFontName As String = "ＭＳ Ｐゴシック"
    Public Const DefaultFontSize As Single = 10.0F
    Public Const z0Gap As Int32 = 1
    Public Const IdSeed As String = "1000000000000000"
    Public Const Margin As Int32 = 3
    Public Const z0MinCol As Int32 = 30
    Public Const CrLf As String = vbCrLf
    Public Const z0NulTab As String = vbTab
    Public Const z0NulTab2 As String = vbTab & vbTab
    Public Const z0NulTab3 As String = vbTab & vbTab & vbTab
    Public Const z0PwdKey As String = "<PASSWORD_KEY>"

    Public DummyIntArray() As Int32
    Public LinkIntArray() As Int32
    Public DummyStringArray() As String
    Public LinkStringArray() As String
    Public _messageBoxText As MsbStr

    ''' <summary>
    ''' Shared scratch values: a_DelIst stores the result of b_FolDel in DummyFlag, which is
    ''' otherwise not read in this module.
    ''' </summary>
    Public DummyFlag As Boolean = False
    Public EventsEnabled As Boolean = True
    Public DummyCount As Int32 = 0
    Public LinkCount As Int32 = 0
    Public DummyText As String = ""
    Public LinkText As String = ""

    Public Declare Sub GetSystemTime Lib "kernel32.dll" (ByVal lpSytemTime As SYSTEMTIME)

    Public Declare Function CancelWaitableTimer Lib "kernel32" (ByVal hTimer As Long) As Boolean

    ''' <summary>
    ''' The "A" aliases bind the ANSI entry points, so String arguments are marshalled as ANSI text,
    ''' and handles are passed as Int32.
    ''' </summary>
    Public Declare Function CreateWaitableTimer Lib "kernel32" _
      Alias "CreateWaitableTimerA" (ByVal lpSemaphoreAttributes As Int32, _
      ByVal bManualReset As Boolean, ByVal lpName As String) As Int32

    Public Declare Function EnableWindow Lib "user32.dll" (ByVal hWnd As Int32, _
       ByVal bEnable As Boolean) As Int32

    Public Declare Function ExitWindowsEx Lib "user32.dll" (ByVal uFlags As Int32, _
     ByVal dwReserved As Int32) As Int32

    Public Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" ( _
         ByVal lpClassName As String, ByVal lpWindowName As String) As Int32

    Public Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" _
         (ByVal hwndParent As Int32, ByVal hwndChildAfter As Int32, _
          ByVal lpszClass As String, ByVal lpszWindow As String) As Int32

    Public Declare Function GetCurrentThreadId Lib "kernel32.dll" () As Int32

    Public Declare Function IsWindowVisible Lib "user32.dll" (ByVal hwnd As Int32) As Int32

    Public Declare Function LocalFileTimeToFileTime Lib "kernel32.dll" (ByRef lpLocalFileTime As FILETIME, _
                       ByRef lpFileTime As FILETIME) As Int32

    Public Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" _
      ( _
       ByVal hWnd As Int32, _
       ByVal wMsg As Int32, _
       ByVal wParam As Int32, _
       ByVal lParam As Int32 _
       ) As Int32

    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" ( _
           ByVal hWnd As Int32, ByVal MSG As Int32, _
           ByVal wParam As Int32, ByVal lParam As Int32) As Int32

    ''' <summary>
    ''' Same native SendMessageA as SendMessage, declared a second time so lParam can carry a
    ''' String, which is marshalled as a pointer to ANSI text.
    ''' </summary>
    Public Declare Function SendMessageSTRING Lib "user32.dll" Alias "SendMessageA" ( _
           ByVal hwnd As Int32, ByVal wMsg As Int32, _
           ByVal wParam As Int32, ByVal lParam As String) As Int32

    Public Declare Function SetWaitableTimer Lib "kernel32" (ByVal hTimer As Int32, _
         ByRef lpDueTime As FILETIME, ByVal lPeriod As Int32, _
         ByVal pfnCompletionRoutine As Int32, ByVal lpArgToCompletionRoutine As Int32, _
          ByVal fResume As Boolean) As Int32

    Public Declare Function SetWindowPos Lib "user32.dll" ( _
       ByVal hWnd As Int32, _
       ByVal hWndInertAfter As Int32, _
       ByVal x As Int32, _
       ByVal y As Int32, _
       ByVal cx As Int32, _
       ByVal cy As Int32, _
       ByVal uFlags As Int32) As Int32

    Public Declare Function ShowWindow Lib "user32.dll" ( _
        ByVal hWnd As Int32, _
        ByVal nCmdShow As Int32) As Int32

    Public Declare Function SystemTimeToFileTime Lib "kernel32.dll" (ByRef lpSystemTime As SYSTEMTIME, _
      ByRef lpFileTime As FILETIME) As Int32

    Public Declare Function WNetAddConnection Lib "mpr.dll" Alias "WNetAddConnectionA" _
        (ByVal lpRemoteName As String, ByVal lpPassword As String, ByVal lpLocalName As String) As Int32

    Public Declare Function WNetCancelConnection Lib "mpr.dll" Alias "WNetCancelConnectionA" _
        (ByVal lpName As String, ByVal fForce As Boolean) As Int32

    ''' <summary>
    ''' Private declaration; psfi is passed ByRef so the native call can fill the structure, and
    ''' cbFileInfo has to carry that structure's size.
    ''' </summary>
    Private Declare Function SHGetFileInfo Lib "shell32.dll" _
                         (ByVal pszPath As String, ByVal dwFileAttributes As Int32, _
                          ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Int32, _
                          ByVal uFlags As Int32) As IntPtr

    ''' <summary>
    ''' The DllImport attribute binds this empty method to the shell32 export, so its body never
    ''' runs; the caller passes a StringBuilder with enough capacity to receive the result path.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="FindExecutable")>
    Public Function FindExecutable(ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As StringBuilder) As Integer
    End Function

    '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////

    '---------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public q0Msg As String = ""
    ''' <summary>
    ''' Message text and title shared across the module; a_HidVer overwrites both just before
    ''' showing its box.
    ''' </summary>
    Public q0Ttl As String = ""

    ''' <summary>
    ''' Decodes a fixed-layout string by shifting characters, then reads fields at fixed 1-based
    ''' offsets; all outputs are returned through ByRef parameters.
    ''' </summary>
    Public Sub a_Lic5Dec(ByVal qEnc As String, _
                         ByRef nRetUsrS As Int32, _
                         ByRef qRetAppId As String, _
                         ByRef qRetEdi As String, _
                         Optional ByRef qRetExtId As String = "", _
                         Optional ByRef qRetExtInf As String = "")
        Dim nAdd As Int32 = 0   '加算値 
        Dim nExtS As Int32 = 0
        Dim nCur As Int32 = 0
        Dim qMid1 As String = ""
        Dim qMid2 As String = ""
        Try
            ' The shift amount comes from character 11, the one position left unshifted, so the
            ' decoder can always recover it.
            nAdd = n_Cchg(Mid(qEnc, 11, 1))
            ' Every other character is lowered by nAdd; for example, if nAdd is 3, "D" (code 68)
            ' becomes "A" (code 65).
            For nCur = 1 To Len(qEnc)
                qMid1 = Mid(qEnc, nCur, 1)
                Select Case nCur
                    Case 11
                        qMid2 = qMid2 & Chr(Asc(qMid1))
                    Case Else
                        qMid2 = qMid2 & Chr(Asc(qMid1) - nAdd)
                End Select
            Next
            ' Fields sit at fixed offsets in the decoded text: 4 characters at 21, 3 at 31, 3 at
            ' 41 (converted with n_Cchg), 3 at 51 and 2 at 61; Mid returns an empty string past
            ' the end, so a short input yields empty fields.
            qRetAppId = Mid(qMid2, 21, 4)
            qRetEdi = Mid(qMid2, 31, 3)
            nRetUsrS = n_Cchg(Mid(qMid2, 41, 3))
            qRetExtId = Mid(qMid2, 51, 3)
            ' An extra id of "000" means no extra data, and both extra outputs are cleared.
            Select Case qRetExtId
                Case "000"
                    qRetExtId = ""
                    qRetExtInf = ""
                Case Else
                    nExtS = n_Cchg(Mid(qMid2, 61, 2))
                    ' The extra info is read only for a length of 1 to 20; for any other length,
                    ' qRetExtInf keeps the value the caller passed in.
                    Select Case nExtS
                        Case 1 To 20
                            qRetExtInf = Mid(qMid2, 71, nExtS)
                    End Select
            End Select
        Catch ex As Exception
            qRetAppId = ""
            qRetEdi = ""
            nRetUsrS = 0
            qRetExtId = ""
            qRetExtInf = ""
        End Try
    End Sub

    ''' <summary>
    ''' Controls one external process kept across calls: nKnd 1 starts qApp, 2 kills it, and any
    ''' other value closes and disposes it; errors are swallowed.
    ''' </summary>
    Public Sub a_AppOtr(ByVal nKnd As Int32, qApp As String)
        ' Static means the same Process object persists between calls, so a kill or close acts on
        ' the process started by an earlier call with kind 1.
        Static _appProcess As New Process
        Try
            Select Case nKnd
                Case 1        '起動
                    With _appProcess
                        .StartInfo.FileName = qApp
                        .Start()
                    End With
                Case 2        '抹殺
                    _appProcess.Kill()
                Case Else     'その他（処理削除）
                    With _appProcess
                        .Close()
                        .Dispose()
                    End With
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Public Sub a_AppMyFoc()
        '---------------------------------------------------------------------------------------------------------------
        '機能：このアプリを最前面化する
        '引数：なし
        '戻値：なし
        '備考：
        '---------------------------------------------------------------------------------------------------------------
        Dim pc As Process = Process.GetCurrentProcess()
        ' Brings this application's own main window to the front by process id, then releases the
        ' Process handle obtained for it.
        AppActivate(pc.Id)
        With pc
            .Close()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Splits one clipboard row on tabs into a 1-based array; slot 0 and the final slot stay
    ''' unused.
    ''' </summary>
    Public Sub a_ClpAryCol(ByVal qClp As String,
                           ByRef nRetDatS As Int32,
                           ByRef qRetDatA() As String)
        Dim u() As String      'クリップボードから
        Dim c As String
        Dim i As Int32 = 0
        Try
            ' "a" & vbTab & "b" gives nRetDatS = 2, qRetDatA(1) = "a" and qRetDatA(2) = "b"; the
            ' array is sized 0 to 3, so index 3 stays Nothing.
            u = Split(qClp, vbTab)
            nRetDatS = u.Length
            ReDim qRetDatA(u.Length + 1)
            For Each c In u
                i += 1
                qRetDatA(i) = c
            Next c
        Catch ex As Exception
            ' On failure nRetDatS is -1, so callers can tell an error apart from an empty string,
            ' which still yields a count of 1.
            nRetDatS = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same 1-based layout as a_ClpAryCol, but split on CrLf into rows.
    ''' </summary>
    Public Sub a_ClpAryRow(ByVal qClp As String,
                           ByRef nRetDatS As Int32,
                           ByRef qRetDatA() As String)
        Dim u() As String      'クリップボードから
        Dim r As String
        Dim i As Int32 = 0
        Try
            ' Text ending in CrLf produces a trailing empty element, and it is counted in
            ' nRetDatS.
            u = Split(qClp, CrLf)
            nRetDatS = u.Length
            ReDim qRetDatA(u.Length + 1)
            For Each r In u
                i += 1
                qRetDatA(i) = r
            Next r
        Catch ex As Exception
            nRetDatS = -1
        End Try
    End Sub

    Public Sub a_Debug(ByVal qOut As String)
        System.Diagnostics.Debug.WriteLine(qOut)
    End Sub

    ''' <summary>
    ''' Deletes the given folder through b_FolDel only when it exists; any error is swallowed.
    ''' </summary>
    Public Sub a_DelIst(Optional ByVal qFolDel As String = "C:\ProgramTmp")
        Try
            If My.Computer.FileSystem.DirectoryExists(qFolDel) Then
                DummyFlag = b_FolDel(qFolDel, 0, "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ToOle packs the colour with red in the low byte, then green, then blue.
    ''' </summary>
    Public Sub a_DivRGB(ByVal oClr As Color, _
                        ByRef nRetRed As Int32, _
                        ByRef nRetGreen As Int32, _
                        ByRef nRetBlue As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：色を赤・緑・青の値に分解する
        '引数：oClr/ 対象の色
        '　　　nRetRed/ 赤
        '　　　nRetGreen/ 緑
        '　　　nRetBlue/ 青
        '戻値：なし
        '備考：
        '---------------------------------------------------------------------------------------------------------------
        Dim nOle As Int32 = 0
        nOle = ColorTranslator.ToOle(oClr)
        ' Integer division binds tighter than Mod; for RGB(10, 20, 30) the OLE value is 1971210,
        ' giving 1971210 Mod 256 = 10, 7700 Mod 256 = 20 and 30.
        nRetRed = nOle Mod 256
        nRetGreen = nOle \ 256 Mod 256
        nRetBlue = nOle \ 256 \ 256 Mod 256
    End Sub

    Public Sub a_DoEvents()   '雑
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Pumps the message queue so the page can keep loading, and does not return as long as
    ''' ReadyState stays short of Complete.
    ''' </summary>
    Public Sub a_DoEventsBrw(ByVal oBrw As WebBrowser)
        'ブラウザの読込み完了まで待つ
        Do Until oBrw.ReadyState = WebBrowserReadyState.Complete
            Application.DoEvents()
        Loop
    End Sub

    Public Sub a_EdtTxtAll(ByRef oTxt As TextBox)
        oTxt.SelectAll()
    End Sub

    Public Sub a_EdtTxtCopy(ByRef oTxt As TextBox)
        ' Copy and Cut act only when text is selected.
        If oTxt.SelectedText <> "" Then oTxt.Copy()
    End Sub

    Public Sub a_EdtTxtCut(ByRef oTxt As TextBox)
        If oTxt.SelectedText <> "" Then oTxt.Cut()
    End Sub

    Public Sub a_EdtTxtPaste(ByRef oTxt As TextBox)
        ' Pastes only when the clipboard holds text, matching the Paste enabled state set in
        ' a_EdtStatus.
        If My.Computer.Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then oTxt.Paste()
    End Sub

    ''' <summary>
    ''' Refreshes edit-menu items from the text box: Undo follows CanUndo, Cut and Copy need a
    ''' selection, and Paste needs text on the clipboard; call it before showing the menu.
    ''' </summary>
    Public Sub a_EdtStatus(ByRef oTxt As TextBox, _
                           ByRef oMnuUndo As ToolStripMenuItem, _
                           ByRef oMnuCut As ToolStripMenuItem, _
                           ByRef oMnuCopy As ToolStripMenuItem, _
                           ByRef oMnuPaste As ToolStripMenuItem)
        '編集メニューの有効／無効を切り替える
        oMnuUndo.Enabled = oTxt.CanUndo
        Select Case oTxt.SelectionLength
            Case Is > 0
                oMnuCut.Enabled = True
                oMnuCopy.Enabled = True
            Case Else
                oMnuCut.Enabled = False
                oMnuCopy.Enabled = False
        End Select
        oMnuPaste.Enabled = My.Computer.Clipboard.GetDataObject().GetDataPresent(DataFormats.Text)
    End Sub

    Public Sub a_EdtTxtUndo(ByRef oTxt As TextBox)
        oTxt.Undo()
    End Sub

    ''' <summary>
    ''' Walks the folder tree recursively and clears the read-only attribute on each folder and
    ''' file.
    ''' </summary>
    Public Sub a_FilAtrNor(ByVal oDI As DirectoryInfo)
        '---------------------------------------------------------------------------------------------------------------
        '機能：指定されたフォルダ以下の全てのファイルとフォルダの属性を標準にする
        '引数：oDI/ 対象のディレクトリー情報（フォルダ）
        '戻値：なし
        '備考：
        '---------------------------------------------------------------------------------------------------------------
        Dim oFI As FileInfo
        Dim oSubDI As DirectoryInfo
        Try
            If (oDI.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then    'oDI/ 検索したいディレクトリ
                ' Assigning Normal replaces all attributes, not just ReadOnly, so hidden or system
                ' flags on a read-only item are cleared as well.
                oDI.Attributes = FileAttributes.Normal
            End If
            For Each oFI In oDI.GetFiles()
                ' The inner Try lets one failing file be skipped while the rest continue; an error
                ' on the folder itself ends work on that folder and its subfolders only.
                Try
                    If (oFI.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        oFI.Attributes = FileAttributes.Normal
                    End If
                Catch exFil As Exception
                End Try
            Next oFI

            For Each oSubDI In oDI.GetDirectories()
                Call a_FilAtrNor(oSubDI)
            Next oSubDI

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Centres the form on the screen size that a_ScreenSiz reports for kind 1, optionally making
    ''' it topmost.
    ''' </summary>
    Public Sub a_FrmCtr(ByVal oFrm As Form, _
                        Optional ByVal bFront As Boolean = False)
        '---------------------------------------------------------------------------------------------------------------
        '機能：フォームをメインモニター中央に配置する
        '引数：oFrm/ 対象のフォーム
        '戻値：なし
        '備考：Formにて呼ばれることを想定
        '---------------------------------------------------------------------------------------------------------------
        Dim y As Int32 = 0  'モニタ枠の縦幅／高さ
        Dim x As Int32 = 0  'モニタ枠の横幅
        Call a_ScreenSiz(1, x, y)
        With oFrm
            ' A 1920 x 1080 screen and an 800 x 600 form give Left 560 and Top 240.
            .Left = (x - .Width) \ 2
            .Top = (y - .Height) \ 2
            ' A form larger than the screen would get a negative position; clamping keeps its
            ' top-left corner on screen.
            If .Left < 0 Then .Left = 0
            If .Top < 0 Then .Top = 0
            If bFront = True Then .TopMost = True
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Moving the form by minus the screen size places it wholly off screen to the upper left while
    ''' it stays open.
    ''' </summary>
    Public Sub a_FrmHid(ByVal oFrm As Form)
        '---------------------------------------------------------------------------------------------------------------
        '機能：フォームの位置をモニターの外（左上）に配置する
        '引数：oFrm/ 対象のフォーム
        '戻値：なし
        '備考：Formにて呼ばれることを想定
        '---------------------------------------------------------------------------------------------------------------
        Dim y As Int32 = 0  'モニタ枠の縦幅／高さ
        Dim x As Int32 = 0  'モニタ枠の横幅
        Call a_ScreenSiz(1, x, y)
        With oFrm
            .Left = x * -1
            .Top = y * -1
        End With
    End Sub

    ''' <summary>
    ''' Sizes the form to a fraction dMag of the screen and recentres it along each resized axis:
    ''' nDirection 0 does both, 1 width only, 2 height only.
    ''' </summary>
    Public Sub a_FrmMag(ByVal oFrm As Form, ByVal dMag As Double, Optional ByRef nDirection As Int32 = 0)
        '---------------------------------------------------------------------------------------------------------------
        '機能：フォームをモニターの大きさの倍率で拡大し、メインモニター中央に配置する
        '引数：oFrm/ 対象のフォーム
        '　　　dMag/ 倍率
        '　　　nDirection/ 倍化する方向／0=縦横両方／１=横のみ／2=縦のみ
        '戻値：なし
        '備考：Formにて呼ばれることを想定
        '---------------------------------------------------------------------------------------------------------------
        Dim y As Int32 = 0  'モニタ枠の縦幅／高さ
        Dim x As Int32 = 0  'モニタ枠の横幅
        Call a_ScreenSiz(1, x, y)
        With oFrm
            Select Case nDirection
                Case 0, 1
                    ' The product goes through its string form into n_Cchg; for a 1920-wide screen
                    ' and dMag 0.5, Width becomes 960 and Left becomes 480.
                    .Width = n_Cchg((x * dMag).ToString)
                    .Left = (x - .Width) \ 2
            End Select
            Select Case nDirection
                Case 0, 2
                    .Height = n_Cchg((y * dMag).ToString)
                    .Top = (y - .Height) \ 2
            End Select
        End With
    End Sub

    Public Sub a_FrmPadding(ByRef oFrm As Form, _
                         ByVal nPadding As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：フォームの境界線（余白）を設定する
        '引数：oFrm/ 対象のフォーム
        ' 　　　nPadding/ フォームのボーダー
        '戻値：なし
        '備考：フォームクローム（フレーム）を処理対象とする
        '---------------------------------------------------------------------------------------------------------------
        Dim oPad As New System.Windows.Forms.Padding(nPadding)
        With oFrm
            .Padding = oPad
        End With
    End Sub

    ''' <summary>
    ''' Paints the gradient over the form's client area through a Graphics object that a_GradDsp
    ''' disposes.
    ''' </summary>
    Public Sub a_GradFrm(ByRef oFrm As Form, _
                         ByVal oClr1 As Color, _
                         ByVal oClr2 As Color, _
                         ByVal nMod As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：フォームにグラデーションカラ－を適用する
        '引数：oFrm/ 対象のフォーム
        '　　　oClr1/ 色１
        '　　　oClr2/ 色２
        '　　　nMod/ モード／１＝平／２＝縦／３～４＝斜め
        '戻値：なし
        '備考：Formにて呼ばれることを想定
        '---------------------------------------------------------------------------------------------------------------
        Dim oGra As Graphics = oFrm.CreateGraphics
        Call a_GradDsp(oGra, oClr1, oClr2, nMod)
        oGra.Dispose()
    End Sub

    ''' <summary>
    ''' Same as a_GradFrm, but painting onto a panel.
    ''' </summary>
    Public Sub a_GradPnl(ByRef oPnl As Panel, _
                         ByVal oClr1 As Color, _
                         ByVal oClr2 As Color, _
                         ByVal nMod As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：パネルにグラデーションカラー適用する
        '引数：oPnl/ 対象のパネル
        '　　　oClr1/ 色１
        '　　　oClr2/ 色２
        '　　　nMod/ モード／１＝平／２＝縦／３～４＝斜め
        '戻値：なし
        '備考：Panelにて呼ばれることを想定
        '---------------------------------------------------------------------------------------------------------------
        Dim oGra As Graphics = oPnl.CreateGraphics
        Call a_GradDsp(oGra, oClr1, oClr2, nMod)
        oGra.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the whole visible clip area with a two-colour linear gradient; nMod 2 is vertical, 3
    ''' and 4 are diagonals, and any other value is horizontal.
    ''' </summary>
    Public Sub a_GradDsp(ByRef oGra As Graphics, _
                         ByVal oClr1 As Color, _
                         ByVal oClr2 As Color, _
                         ByVal nMod As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：描画コントロールにグラデーションカラーを適用する
        '引数：oClr1/ 色１
        '戻値：なし
        '備考：Frm,PanelなどGraphicsを備える物に適用
        '---------------------------------------------------------------------------------------------------------------
        Dim oLGM As LinearGradientMode      'グラデーション方向
        Select Case nMod
            Case 2
                oLGM = LinearGradientMode.Vertical   '縦位置に、色を１から２に、徐々に変化させて塗り潰す
            Case 3
                oLGM = LinearGradientMode.BackwardDiagonal   '右上から左下に対して、色を段々と変化させる
            Case 4
                oLGM = LinearGradientMode.ForwardDiagonal    '左上から右下に対して、色を段々と変化させる
            Case Else
                oLGM = LinearGradientMode.Horizontal    '横位置に、色を１から2に、徐々に変化させて塗り潰す
        End Select
        'グラデーション描画用のブラシを作成
        Dim oLGB As LinearGradientBrush = New LinearGradientBrush(oGra.VisibleClipBounds, _
                                       oClr1, oClr2, oLGM)
        '全体にグラデーションを描く
        oGra.FillRectangle(oLGB, oGra.VisibleClipBounds)
        oLGB.Dispose()
        ' The Graphics passed in is disposed here, so callers must not draw with it afterwards.
        oGra.Dispose()
    End Sub

    ''' <summary>
    ''' Shows a version box only while Ctrl, Alt and the third flag from GetModifierKeyState are all
    ''' set; otherwise nothing happens.
    ''' </summary>
    Public Sub a_HidVer(ByVal qAppNme As String,
                        ByVal qAppVer As String)
        '---------------------------------------------------------------------------------------------------------------
        '機能：隠し機能の追加（７）
        '引数：qAppNme/ アプリ名
        '　　　qAppVer/ バージョン
        '戻値：なし
        '備考：
        '---------------------------------------------------------------------------------------------------------------
        Dim b0Prs As Boolean = False    '押されたか？
        Dim b0Alt As Boolean = False
        Dim b0Ctl As Boolean = False
        Dim jRetOsV As Decimal = 0
        Dim qNowDat As String = ""
        Dim qPthFil As String = ""
        Dim qOsVer As String = ""
        ' Runs outside the Try, so an exception from GetWindowsVersion reaches the caller, while
        ' later errors are swallowed.
        qOsVer = GetWindowsVersion(jRetOsV)
        Try
            Call GetModifierKeyState(b0Ctl, b0Alt, b0Prs)
            If b0Ctl = True And b0Alt = True And b0Prs = True Then
                qPthFil = q_AppPthFil()
                ' The date shown is the last-write time of the file path returned by q_AppPthFil.
                qNowDat = FileDateTime(qPthFil).ToString
                q0Msg = "Ver： " & qAppVer & vbCrLf & _
                        "Date： " & qNowDat & vbCrLf & _
                        "OsVer： " & qOsVer & vbCrLf & _
                        "InVer： " & jRetOsV.ToString
                q0Ttl = "■ " & qAppNme & " ■"
                MessageBox.Show(q0Msg, q0Ttl, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' jTaxRte is a fraction such as 0.1; kinds 1 to 3 treat jMny as the pre-tax amount, and kinds
    ''' 4 to 6 treat it as tax-inclusive.
    ''' </summary>
    Public Sub a_MnyTax(ByVal nTaxKnd As Int32, _
                        ByVal nDigits As Int32, _
                        ByVal jTaxRte As Decimal, _
                        ByVal jMny As Decimal, _
                        ByRef jRetInc As Decimal, _
                        ByRef jRetNon As Decimal, _
                        ByRef jRetTax As Decimal)
        '---------------------------------------------------------------------------------------------------------------
        '機能：消費税計算
        '引数：nTaxKnd/ 端数処理方法／１=四捨五入、２=切り捨て、３=切り上げ,4=内消費四捨五入、5=内消費切捨て、6=内消費切上げ
        '　　　jTaxRte/ 消費税率／３位迠
        '　　　jMny/ 金額
        '　　　jRetInc/ 内最終額
        '　　　jRetNon/ 内本体額
        '　　　jRetTax/ 内税消費額
        '戻値：なし
        '備考：
        '---------------------------------------------------------------------------------------------------------------
        Dim nKnd As Int32 = 0
        nKnd = nTaxKnd
        ' A rate of zero or less forces kind 7, so no tax is computed whatever kind was requested.
        If jTaxRte <= 0 Then nKnd = 7
        ' Kinds outside 1 to 7 match no case, so the three outputs keep their incoming values.
        Select Case nKnd
            Case 4, 5, 6    '内税
                ' Inclusive kinds map to rounding modes 1 to 3 of j_Num45; the tax is the
                ' difference, so jRetNon plus jRetTax always equals jRetInc.
                jRetInc = j_Num45(nKnd - 3, jMny, nDigits)
                ' For kind 5, rate 0.08 and 1000, jRetNon comes from rounding 925.93 with j_Num45,
                ' and jRetTax is 1000 minus that result.
                jRetNon = jRetInc / (1 + jTaxRte)
                jRetNon = j_Num45(nKnd - 3, jRetNon, nDigits)
                jRetTax = jRetInc - jRetNon
            Case 1, 2, 3    '外消費
                ' Exclusive case: with kind 1, rate 0.1 and 1000, the tax is 100 and jRetInc is
                ' 1100, each value rounded by j_Num45 first.
                jRetNon = j_Num45(nKnd, jMny, nDigits)
                jRetTax = jRetNon * jTaxRte
                jRetTax = j_Num45(nKnd, jRetTax, nDigits)
                jRetInc = jRetNon + jRetTax
            Case 7    '消費税なし
                jRetInc = jMny
                jRetNon = jMny
                jRetTax = 0
        End Select
    End Sub

    Public Sub a_OsSuspend(ByVal nKnd As Int32)
        '---------------------------------------------------------------------------------------------------------------
        '機能：休止状態にする
        '引数：nKnd/ 2=休止／他＝スリープ、有効ただ、システムの設定で無効とされている場合、どちらも休止状態になる
        '戻値：なし
        '備考：その為、スリープにはお勧めしない
        '---------------------------------------------------------------------------------------------------------------
        Select Case nKnd
            Case 2
                ' Force is True, so the system suspends without asking applications for
                ' permission, and wake events are left enabled.
                Call Application.SetSuspendState(PowerState.Hibernate, True, False)
            Case Else
                Call Application.SetSuspendState(PowerState.Suspend, True, False)
        End Select
    End Sub

End Module
