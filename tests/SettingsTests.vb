Imports System.Reflection
Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>Settings, mail, map, passwords and images (設定 / 拡張>一発メール / 機能>メーラ・ブラウザ・画像管理 / 表示>地図).</summary>
<Collection("program")>
Public Class SettingsTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        ' The shared program fixture comes from the "program" collection, so every test in this
        ' class drives the same running application; what one test saves is still there for the
        ' next, which is why several tests undo their own changes at the end.
        Me.P = p
    End Sub

#Region "helpers"
    ''' <summary>Clicks a menu item as the user does and waits for the dialog it opens.</summary>
    Private Function Open(Of T As Form)(ByVal oItm As Func(Of MainForm, ToolStripItem)) As T
        ' The click is handed to P.Post instead of OnUi so this thread is free to wait for the
        ' dialog the click opens; T chooses which open form counts as the result.
        P.Post(Sub() oItm(P.MainWindow).PerformClick())
        Return P.WaitForm(Of T)()
    End Function

    Private Sub WaitUntil(ByVal fn As Func(Of Boolean), Optional ByVal qWhat As String = "condition")
        ' The deadline is 30 seconds and the poll runs every 100 ms. fn is evaluated through
        ' P.OnUi each round, so it may read controls and AppData directly; qWhat only names the
        ' wait in the TimeoutException.
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until P.OnUi(fn)
            If DateTime.Now > dEnd Then Throw New TimeoutException(qWhat)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Clicks the dialog's close button and waits until the launcher has disposed it (and so has
    ''' done what follows the dialog, such as releasing its exclusive-use mark).</summary>
    Private Sub CloseForm(ByVal f As Form, ByVal btn As Func(Of Button))
        P.Post(Sub() btn().PerformClick())
        ' Tests read saved files and AppData straight after this call, which only works because
        ' the wait is on IsDisposed rather than on the click having been handled.
        WaitUntil(Function() f.IsDisposed, "closed " & f.Name)
    End Sub

    ''' <summary>A value typed into a cell (1-based column and row), as the grid hands it on to the form.</summary>
    Private Shared Sub TypeCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal v As Object)
        ' The sheet is 0-based, so TypeCell(s, 2, 5, v) sets column index 1, row index 4.
        oXta.UserSetValue(nCol - 1, nRow - 1, v)
    End Sub

    ''' <summary>A click on a button or check box cell (1-based).</summary>
    Private Shared Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        ' Activating the cell is what stands for the click; it uses the same 1-based to 0-based
        ' shift as TypeCell.
        oXta.ActivateCell(nCol - 1, nRow - 1)
    End Sub

    ''' <summary>Picks a row (1-based) in the selection dialog.</summary>
    Private Sub Pick(ByVal nRow As Integer)
        ' Waits for a SelectionForm whose sheet is already visible, not merely one that exists, so
        ' the move lands on a filled sheet.
        Dim s = P.WaitForm(Of SelectionForm)(Function(f) f.SelectionSheet.Visible)
        P.OnUi(Sub()
                   SheetHelper.MoveActive(s.SelectionSheet, 1, nRow)
                   s.BtnEnt1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Types fields (1-based field numbers) into the current customer in 基本入力, saves it and goes back to the list.</summary>
    Private Sub EditCustomer(ByVal ParamArray aFld() As Object)
        P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        ' The entry sheet is only ready once AppData.q1AaaKnd reports "aab", so typing waits for
        ' that.
        WaitUntil(Function() AppData.q1AaaKnd = "aab", "基本入力")
        P.OnUi(Sub()
                   ' aFld holds pairs of field number and value. EditCustomer(1, "甲", 2, "乙")
                   ' types 甲 into row 1 and 乙 into row 2, both in column 2; the list must have an
                   ' even count.
                   For i = 0 To aFld.Length - 1 Step 2
                       TypeCell(DialogLauncher.EntryWindow.XtaAab1, 2, CInt(aFld(i)), aFld(i + 1))
                   Next
                   ' The customer is saved before the switch back to the list, and the wait below
                   ' on "aas" confirms the list is showing again.
                   P.MainWindow.SaveFileMenuItem.PerformClick()
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
        WaitUntil(Function() AppData.q1AaaKnd = "aas", "一覧選択")
    End Sub

    ''' <summary>Answers the open-file dialog with a file, as the user picks it.</summary>
    Private Sub ChooseFile(ByVal qFil As String)
        ' The dialog is found by its runtime type name because it is looked up among open forms as
        ' a plain Form.
        Dim d = P.WaitForm(Of Form)(Function(f) f.GetType().Name = "DialogForm")
        ' fn reads a non-public field of a FileDialog instance by name through reflection.
        Dim fn = Function(o As Object, q As String) GetType(FileDialog).GetField(q, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
        ' the dialog takes the name once it has finished filling itself
        For i = 1 To 40
            P.Post(Sub()
                       ' An earlier try may already have closed the dialog, so a hidden or
                       ' disposed dialog is left alone.
                       If d.IsDisposed OrElse Not d.Visible Then Return
                       ' The form's non-public "owner" field gives the FileDialog object that
                       ' holds the name box and the open button read through fn.
                       Dim oDlg = d.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d)
                       CType(fn(oDlg, "fileNameComboBox"), ComboBox).Text = qFil
                       CType(fn(oDlg, "openSaveButton"), Button).PerformClick()
                   End Sub)
            Threading.Thread.Sleep(250)
            ' Success is judged by the dialog going away, not by the click itself.
            If P.OnUi(Function() d.IsDisposed OrElse Not d.Visible) Then Return
        Next
        Throw New TimeoutException("file dialog")
    End Sub

    ''' <summary>A small picture file to choose.</summary>
    Private Shared Function NewPicture(ByVal qNme As String) As String
        ' Every picture goes into one temp subfolder. CreateDirectory does nothing when the folder
        ' exists, and Save replaces a file of the same name, so repeated runs reuse the same
        ' paths.
        Dim qFol = Path.Combine(Path.GetTempPath(), "kob5pic")
        Directory.CreateDirectory(qFol)
        Dim qFil = Path.Combine(qFol, qNme)
        Using b As New Drawing.Bitmap(8, 6)
            b.Save(qFil, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Return qFil
    End Function

    ''' <summary>Assigns fields in 項目設定 一般 (rows of XtaGen1, 1-based; value = 文字 number).</summary>
    Private Sub AssignFields(ByVal ParamArray aRow() As Integer)
        Dim h = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        P.OnUi(Sub()
                   ' aRow holds pairs of row and 文字 number. AssignFields(15, 5) puts 5 in column 1
                   ' of row 15; tests pass 0, as in AssignFields(18, 0), to take an assignment
                   ' away again.
                   For i = 0 To aRow.Length - 1 Step 2
                       TypeCell(h.XtaGen1, 1, aRow(i), aRow(i + 1))
                   Next
                   h.BtnSve1.PerformClick()
               End Sub)
        CloseForm(h, Function() h.BtnClo1)
    End Sub
#End Region

    <Fact>
    Public Sub InitialSettingsAreSavedAndShownAgain()
        Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        P.OnUi(Sub()
                   ' Row 2 of the class sheet is what AppData.q1ClaA(2) reflects once the dialog
                   ' is closed.
                   TypeCell(f.ClassSheet, 1, 2, "法人")
                   f.BtnSve1.PerformClick()
               End Sub)
        CloseForm(f, Function() f.BtnClo1)
        Assert.Equal("法人", P.OnUi(Function() AppData.q1ClaA(2)))
        ' The in-memory value is blanked before LoadData("ini"), so the form opened below can only
        ' show 法人 if it was read back from storage.
        P.OnUi(Sub() DataLoader.IniData.ClipboardClass = "")
        Assert.True(P.OnUi(Function() DataLoader.LoadData("ini")))
        ' opened again from 項目設定 (一般, its last row's button)
        Dim h = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        ' Activating that button cell opens InitialSettingsForm on top of 項目設定. That form is
        ' closed first, then the 項目設定 form that opened it.
        P.Post(Sub() ClickCell(h.XtaGen1, 1, 23))
        f = P.WaitForm(Of InitialSettingsForm)()
        Assert.Equal("法人", P.OnUi(Function() SheetHelper.qXta_Get(f.ClassSheet, 1, 2)))
        CloseForm(f, Function() f.BtnClo1)
        CloseForm(h, Function() h.BtnClo1)
    End Sub

    <Fact>
    Public Sub LocalSettingsOfAFreshDataFolderHoldAChoiceInEveryRow()
        Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        ' Reads column 0 of every row; aTxt is 0-based, so aTxt(r) is sheet row r + 1, which is
        ' why the message adds one.
        Dim aTxt = P.OnUi(Function() Enumerable.Range(0, f.LocalSheet.MaxRows).Select(Function(r) f.LocalSheet(0, r).Text).ToArray())
        ' the jump rows within their ranges (1-10), each list row on one of its items
        Assert.Equal({"10", "10"}, aTxt.Take(2))
        For Each r In {3, 14, 15, 18, 19, 21, 24, 26}
            Assert.True(aTxt(r) <> "", "row " & (r + 1))
        Next
        CloseForm(f, Function() f.BtnClo1)
    End Sub

    <Fact>
    Public Sub InitialSettingsHeldByAnotherSessionAskBeforeOpening()
        ' 排他警告を使う, then a mark left for 初期値設定 as another session leaves it
        Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        P.OnUi(Sub()
                   ' According to the comment above, this cell switches on the exclusive-use
                   ' warning; the same click at the end of the test switches it off again.
                   ClickCell(f.LocalSheet, 1, 17)
                   f.BtnSve1.PerformClick()
               End Sub)
        CloseForm(f, Function() f.BtnClo1)
        ' Leaves the mark for "ini" as another session would. It must report success for the
        ' refusal below to mean anything.
        Assert.True(P.OnUi(Function() DataLoader.HandleUniqueUsage(1, "ini", 0)))
        ' the command runs to its end before the next click (a click posted sooner runs inside the question's modal loop)
        Dim bDone = False
        P.Post(Sub()
                   P.MainWindow.SettingsInitMenuItem.PerformClick()
                   bDone = True
               End Sub)
        ' Answer(False) declines the question, and no InitialSettingsForm may be open afterwards.
        ' The plain Answer() below is the one that lets the dialog open.
        Assert.Contains("「初期値設定」は、他のクライアントＰＣで使用されています", P.Answer(False))
        WaitUntil(Function() bDone, "the refused 初期値設定")
        Assert.False(P.OnUi(Function() Application.OpenForms.OfType(Of InitialSettingsForm).Any()))
        ' 強制続行 opens it; switched off again there
        P.Post(Sub() P.MainWindow.SettingsInitMenuItem.PerformClick())
        Assert.Contains("強制続行しますか", P.Answer())
        f = P.WaitForm(Of InitialSettingsForm)()
        P.OnUi(Sub()
                   ' Clicking the same cell again switches the warning back off, which UniChecked
                   ' then confirms as False.
                   ClickCell(f.LocalSheet, 1, 17)
                   f.BtnSve1.PerformClick()
               End Sub)
        CloseForm(f, Function() f.BtnClo1)
        Assert.False(P.OnUi(Function() DataLoader.LocalSettings.UniChecked))
    End Sub

    <Fact>
    Public Sub HeadingSavedInClassSettingsShowsInTheListAndPastesIntoAnotherClass()
        Dim f = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        P.OnUi(Sub()
                   ' ColumnHeaders(11) is checked right after the save, with no close in between,
                   ' so the save itself refreshes the list's caption.
                   TypeCell(f.BasicSheet, 4, 10, "担当者")
                   f.BtnSve1.PerformClick()
               End Sub)
        Assert.Equal("担当者", P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ColumnHeaders(11).Caption))
        ' コピー, 変更 to class 2, 貼付, 保存
        P.Post(Sub() f.CopyButton.PerformClick())
        Assert.Contains("コピーしました", P.Answer())
        P.Post(Sub() f.BtnChg1.PerformClick())
        Pick(2)
        ' Waits until the label shows class 2's name from AppData.q1ClaA, so the paste goes into
        ' class 2 and not class 1.
        WaitUntil(Function() f.ClassLabel.Text = AppData.q1ClaA(2), "class 2")
        P.Post(Sub() f.BtnPst1.PerformClick())
        Assert.Contains("貼り付けます", P.Answer())
        ' Polls until the pasted heading appears in row 10 of column 4 before saving.
        WaitUntil(Function() SheetHelper.qXta_Get(f.BasicSheet, 4, 10, 1, False) = "担当者", "pasted")
        P.OnUi(Sub() f.BtnSve1.PerformClick())
        CloseForm(f, Function() f.BtnClo1)
        ' Reloading the headers from storage and finding the heading under class 2 shows that the
        ' save reached the other class.
        Assert.True(P.OnUi(Function() DataLoader.LoadData("hed")))
        Assert.Contains("担当者", P.OnUi(Function() DataLoader.Headers(2).ClipboardHed1))
    End Sub

    <Fact>
    Public Sub HeadingChangeDiscardedOnCloseDoesNotStay()
        ' Class 1's stored headings are kept so the test can show the unsaved edit never reached
        ' them.
        Dim qOld = P.OnUi(Function() DataLoader.Headers(1).ClipboardHed1)
        Dim f = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        P.OnUi(Sub() TypeCell(f.BasicSheet, 4, 3, "未保存"))
        ' The edit is made in class 1, then the form moves to class 2. The save question on close
        ' is declined, and class 1's headings must still equal qOld.
        P.Post(Sub() f.BtnChg1.PerformClick())
        Pick(2)
        WaitUntil(Function() f.ClassLabel.Text = AppData.q1ClaA(2), "class 2")
        P.Post(Sub() f.BtnClo1.PerformClick())
        Assert.Contains("保存しますか", P.Answer(False))
        WaitUntil(Function() f.IsDisposed, "closed")
        Assert.Equal(qOld, P.OnUi(Function() DataLoader.Headers(1).ClipboardHed1))
        ' an edit of the extended sheet alone is asked about too
        f = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        ' This covers only the extended sheet, with nothing typed into the basic sheet, so that an
        ' edit there alone raises the same question.
        P.OnUi(Sub() TypeCell(f.ExtendedSheet, 1, 1, "未保存"))
        P.Post(Sub() f.BtnClo1.PerformClick())
        Assert.Contains("保存しますか", P.Answer(False))
        WaitUntil(Function() f.IsDisposed, "closed")
    End Sub

    <Fact>
    Public Sub MovingAFieldDownMovesItsHeadingAndTheCustomersData()
        EditCustomer(1, "甲", 2, "乙")
        ' the customer edited is the list's current row; after the move it is found by its id
        Dim qIdz = P.OnUi(Function() AppData.q1AasA(86, DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1))
        ' fnRow scans rows 1 to MaxRows for the stored id. First throws if no row carries it.
        Dim fnRow = Function() Enumerable.Range(1, DialogLauncher.ListWindow.GridSheet.MaxRows).First(Function(r) AppData.q1AasA(86, r) = qIdz)
        ' ClipboardHed1 is split on CRLF, so qHed(0) and qHed(1) are the headings of fields 1 and
        ' 2 before any move.
        Dim qHed = P.OnUi(Function() DataLoader.Headers(1).ClipboardHed1.Split({vbCrLf}, StringSplitOptions.None))
        ' both fields' master lists; on the first move the second one is held open elsewhere until the retry
        Dim oSjis = Text.Encoding.GetEncoding("shift_jis")
        ' fnMas(1) gives "kob5xm100101.msx" and fnMas(2) gives "kob5xm100201.msx" in the data
        ' folder. Both are written and read as Shift_JIS.
        Dim fnMas = Function(n As Integer) Path.Combine(P.DataFolder, "kob5xm100" & n & "01.msx")
        File.WriteAllText(fnMas(1), "甲リスト", oSjis)
        File.WriteAllText(fnMas(2), "乙リスト", oSjis)
        ' Each pass moves the same field, swapping fields 1 and 2. After the 乙 pass, field 1's
        ' data, list heading and master file are 乙's; after the 甲 pass they are 甲's again.
        For Each qFst In {"乙", "甲"}
            ' On the 乙 pass, a FileStream with FileShare.None keeps fnMas(2) from being opened by
            ' the program, which raises the retry question; on the 甲 pass there is no lock.
            Dim oLck = If(qFst = "乙", New FileStream(fnMas(2), FileMode.Open, FileAccess.Read, FileShare.None), Nothing)
            Dim f = Open(Of ItemMoveForm)(Function(m) m.SHdmMenuItem)
            P.OnUi(Sub()
                       ClickCell(f.ItemSheet, 6, 1)
                       f.MasterCheck.Checked = True
                   End Sub)
            P.Post(Sub() f.BtnEnt1.PerformClick())
            Assert.Contains("項目移動を実行します", P.Answer())
            If oLck IsNot Nothing Then
                ' Waits for the retry message, releases the lock, and only then answers it, so the
                ' retry finds the file free and the move completes.
                P.WaitForm(Of MessageDialog)(Function(m) m.MessageLabel.Text.Contains("再試行しますか"))
                oLck.Dispose()
                P.Answer()
            End If
            WaitUntil(Function() f.IsDisposed, "項目移動")
            Assert.Equal(qFst, P.OnUi(Function() AppData.q1AasA(3, fnRow())))
            ' the list's column for 文字１ carries the heading that moved up with the data
            Assert.Equal(If(qFst = "乙", qHed(1), qHed(0)), P.OnUi(Function() DialogLauncher.ListWindow.GridSheet.ColumnHeaders(2).Caption))
            ' TrimEnd drops any trailing whitespace or line end after the list text before
            ' comparing.
            Assert.Equal(qFst & "リスト", File.ReadAllText(fnMas(1), oSjis).TrimEnd())
        Next
        File.Delete(fnMas(1))
        File.Delete(fnMas(2))
    End Sub

    ''' <summary>Enough of an SMTP server on 127.0.0.1 to take messages; keeps what the client sent.</summary>
    Private Class SmtpListener
        Implements IDisposable
        ''' <summary>
        ''' Port 0 lets the system choose a free port, and Port reads it back from LocalEndpoint
        ''' after Start.
        ''' </summary>
        Private ReadOnly oLsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ''' <summary>
        ''' Every line received, commands and body alike, is kept in arrival order. The queue is
        ''' concurrent because the server thread adds lines while the test thread reads them.
        ''' </summary>
        Public ReadOnly Lines As New Collections.Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            oLsn.Start()
            ' A background thread, so an accept still pending cannot keep the test process alive.
            Dim oThr As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            oThr.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(oLsn.LocalEndpoint, Net.IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            ' After Dispose calls Stop, the pending AcceptTcpClient throws; the empty Catch ends
            ' the thread quietly at that point.
            Try
                Do
                    ' Clients are served one at a time, each to its end, before the next accept.
                    Using c = oLsn.AcceptTcpClient(), st = c.GetStream(), r As New StreamReader(st), w As New StreamWriter(st)
                        ' SMTP replies need CRLF line ends and must go out at once, hence NewLine
                        ' and AutoFlush.
                        w.NewLine = vbCrLf : w.AutoFlush = True
                        w.WriteLine("220 localhost")
                        Dim bData = False
                        Do
                            Dim q = r.ReadLine()
                            If q Is Nothing Then Exit Do
                            Lines.Enqueue(q)
                            ' During DATA, lines are only recorded until a lone "." ends the
                            ' message, which gets 250. Outside DATA, DATA gets 354, QUIT gets 221
                            ' and closes the connection, and anything else gets 250.
                            If bData Then
                                If q = "." Then bData = False : w.WriteLine("250 queued")
                            ElseIf q.StartsWith("DATA", StringComparison.OrdinalIgnoreCase) Then
                                bData = True : w.WriteLine("354 go on")
                            ElseIf q.StartsWith("QUIT", StringComparison.OrdinalIgnoreCase) Then
                                w.WriteLine("221 bye") : Exit Do
                            Else
                                w.WriteLine("250 ok")
                            End If
                        Loop
                    End Using
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            oLsn.Stop()
        End Sub
    End Class

    ''' <summary>The own mailer's settings in 初期値設定, and which mailer 基本入力 starts (1 = ＰＣ設定, 2 = 独自メーラ).</summary>
    Private Sub SetMailer(ByVal nPort As Integer, ByVal nMlr As Integer)
        Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        P.OnUi(Sub()
                   TypeCell(f.MailSheet, 1, 1, "shop@example.com")
                   TypeCell(f.MailSheet, 1, 3, "ご案内")
                   TypeCell(f.MailSheet, 1, 5, "127.0.0.1")
                   ' The port is typed as text, as a user would enter it.
                   TypeCell(f.MailSheet, 1, 6, nPort.ToString)
                   ' The summary numbers the mailers from 1, while the sheet row takes the choice
                   ' from 0, so SetMailer(port, 2) types 1.
                   TypeCell(f.LocalSheet, 1, 25, nMlr - 1)
                   f.BtnSve1.PerformClick()
               End Sub)
        CloseForm(f, Function() f.BtnClo1)
    End Sub

    ''' <summary>Sends what the own mailer shows and closes it.</summary>
    Private Sub SendFromOwnMailer(ByVal x As MailerForm)
        P.OnUi(Sub() x.BodyTextBox.Text = "本文です")
        P.Post(Sub() x.BtnSnd1.PerformClick())
        ' Two messages follow the send: the confirmation, then the result, which must report zero
        ' unsent.
        Assert.Contains("件の宛先に、メールを送信します", P.Answer())
        Assert.Contains("未送信数： 0", P.Answer())
        CloseForm(x, Function() x.BtnClo1)
    End Sub

    <Fact>
    Public Sub OwnMailerHandsTheListsAndOneCustomersMailToTheSmtpServer()
        ' Using stops the listener at the end even when an assertion fails.
        Using oSmtp As New SmtpListener
            AssignFields(15, 5)                         ' メールアドレスの項目１ = 文字５
            EditCustomer(5, "taro@example.com")
            ' Points the own mailer at this listener's port and chooses 2, so both paths below go
            ' through the listener.
            SetMailer(oSmtp.Port, 2)
            ' 拡張>一発メール: every customer of the list with an address
            SendFromOwnMailer(Open(Of MailerForm)(Function(m) m.DIpmMenuItem))
            ' 機能>メーラ起動 in 基本入力: this customer, through the own mailer
            P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
            Dim x = Open(Of MailerForm)(Function(m) m.SendMailMenuItem)
            Assert.Equal("taro@example.com", P.OnUi(Function() SheetHelper.qXta_Get(x.AddressSheet, 1, 1)))
            SendFromOwnMailer(x)
            P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
            ' Each of the two sends adds a RCPT line for taro, so at least two are expected.
            Assert.True(oSmtp.Lines.Where(Function(q) q.StartsWith("RCPT TO:") AndAlso q.Contains("taro@example.com")).Count() >= 2)
            ' The sender checked here is the address SetMailer typed into the mail settings.
            Assert.Contains(oSmtp.Lines, Function(q) q.StartsWith("MAIL FROM:") AndAlso q.Contains("shop@example.com"))
        End Using
    End Sub

    <Fact>
    Public Sub MailClientBrowserAndMapStartFromTheCustomersFields()
        ' no mail field assigned: 一発メール says so
        AssignFields(15, 0, 17, 4, 18, 3)               ' ＵＲＬ = 文字４, 地図の住所１ = 文字３
        P.Post(Sub() P.MainWindow.DIpmMenuItem.PerformClick())
        Assert.Contains("メール項目が設定されていません", P.Answer())
        AssignFields(15, 5)
        EditCustomer(3, "東京都千代田区", 4, "www.example.com", 5, "hanako@example.com")
        ' Mailer 1 chooses the PC's own mail client, so 機能>メーラ起動 below does not go through the own
        ' mailer.
        SetMailer(25, 1)
        P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        ' the PC's mail client and browser: this machine has neither, so the error message
        P.Post(Sub() P.MainWindow.SendMailMenuItem.PerformClick())
        ' Two messages come in turn: the first names the customer's address from field 5, the
        ' second is the launch error.
        Assert.Contains("「hanako@example.com」を宛先にして", P.Answer())
        Assert.Contains("メーラ起動エラー", P.Answer())
        P.Post(Sub() P.MainWindow.BrowseFilesMenuItem.PerformClick())
        ' The browser is given field 4's value, which this message names before the error follows.
        Assert.Contains("「www.example.com」", P.Answer())
        Assert.Contains("ブラウザ起動中にエラー", P.Answer())
        ' 表示>地図表示 opens the map window for the address (its WebBrowser shows nothing under Mono)
        P.OnUi(Sub() DataLoader.LocalSettings.nCboMap = 1)       ' 初期値設定 地図の表示: 地図ウインドウ
        Dim f = Open(Of MapForm)(Function(m) m.MnuVMap)
        Assert.Contains("地図表示", P.OnUi(Function() f.Text))
        CloseForm(f, Function() f.BtnClo1)
        P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
    End Sub

    <Fact>
    Public Sub MapWithTheBrowserSettingHandsTheMapToTheBrowser()
        AssignFields(18, 3)                             ' 地図の住所１ = 文字３
        ' The setting is kept so it can be put back at the end, because the fixture is shared.
        Dim nMap = P.OnUi(Function() DataLoader.LocalSettings.nCboMap)
        P.OnUi(Sub()
                   DataLoader.LocalSettings.nCboMap = 2     ' 初期値設定 地図の表示: ブラウザ
                   P.MainWindow.AnalysisItemTwo.PerformClick()
               End Sub)
        ' this machine has no browser: the browser call's error message, and no map window
        P.Post(Sub() P.MainWindow.MnuVMap.PerformClick())
        Assert.Contains("ブラウザ起動中にエラー", P.Answer())
        ' With the browser setting, the map is handed to the browser, so no MapForm may open even
        ' though the browser failed.
        Assert.Empty(P.OnUi(Function() Application.OpenForms.OfType(Of MapForm)().ToList()))
        P.OnUi(Sub()
                   DataLoader.LocalSettings.nCboMap = nMap
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
        ' Takes away the address field again for the tests that follow.
        AssignFields(18, 0)
    End Sub

    <Fact>
    Public Sub OperatingPasswordIsSavedAndCheckedWithTheVendorOverride()
        Dim f = Open(Of PasswordForm)(Function(m) m.PasswordMenuItem)
        P.OnUi(Sub()
                   ' Rows 2 and 3 hold the new password and its repetition, and they must match to
                   ' be saved.
                   TypeCell(f.SaveSheet, 1, 2, "pw1")
                   TypeCell(f.SaveSheet, 1, 3, "pw1")
               End Sub)
        P.Post(Sub() f.BtnEnt1.PerformClick())
        Assert.Contains("正常に保存しました", P.Answer())
        WaitUntil(Function() f.IsDisposed, "pwd1")
        ' The in-memory password is blanked, so the value asserted after LoadData("pwd") must come
        ' from the saved file.
        P.OnUi(Sub() SheetHelpers.PasswordState.SavedPassword = "")
        Assert.True(P.OnUi(Function() DataLoader.LoadData("pwd")))
        Assert.Equal("pw1", P.OnUi(Function() SheetHelpers.PasswordState.SavedPassword))
        ' the check a start makes: wrong, vendor override, right
        Dim bRes As Boolean = False
        ' CheckPassword shows its dialog and only returns once the check is done, so it is posted
        ' and its result is caught in bRes; the loop answers it three times.
        P.Post(Sub() bRes = SheetHelpers.CheckPassword("chk"))
        ' The wrong password gets a refusal. The override gets a message quoting the saved 「pw1」,
        ' and the dialog opens again for the next try. pw1 ends the check.
        For Each q In {"wrong", AppData.qZza_SysPwd(), "pw1"}
            Dim c = P.WaitForm(Of PasswordForm)()
            ' the computer name shows as it is; only the password row is masked
            Assert.Equal("0/1", P.OnUi(Function() String.Join("/", {1, 2}.Select(Function(n)
                                                                                      c.CheckSheet.CellPosition = New Position(0, n - 1)
                                                                                      Return If(CType(c.CheckSheet.CellEditor, Editors.TextEditor).PasswordChar = ChrW(0), 0, 1)
                                                                                  End Function))))
            P.OnUi(Sub() TypeCell(c.CheckSheet, 1, 2, q))
            P.Post(Sub() c.BtnEnt1.PerformClick())
            If q = "wrong" Then Assert.Contains("パスワードが違います", P.Answer())
            If q = AppData.qZza_SysPwd() Then Assert.Contains("「pw1」", P.Answer())
        Next
        WaitUntil(Function() bRes, "chk")
        ' delete it again
        f = Open(Of PasswordForm)(Function(m) m.PasswordMenuItem)
        ' Deleting needs the current password in row 1; two messages follow, the question and the
        ' result.
        P.OnUi(Sub() TypeCell(f.SaveSheet, 1, 1, "pw1"))
        P.Post(Sub() f.DeletePasswordButton.PerformClick())
        Assert.Contains("削除します", P.Answer())
        Assert.Contains("削除しました", P.Answer())
        WaitUntil(Function() f.IsDisposed, "pwd1")
    End Sub

    ''' <summary>The start's password check with 「マイナンバー管理で確認」: with it on, マイナンバー管理 asks for the password.</summary>
    <Fact>
    Public Sub MyNumberAsksForThePasswordWhenTheStartsCheckSaysSo()
        Dim f = Open(Of PasswordForm)(Function(m) m.PasswordMenuItem)
        P.OnUi(Sub()
                   TypeCell(f.SaveSheet, 1, 2, "pw1")
                   TypeCell(f.SaveSheet, 1, 3, "pw1")
               End Sub)
        P.Post(Sub() f.BtnEnt1.PerformClick())
        Assert.Contains("正常に保存しました", P.Answer())
        WaitUntil(Function() f.IsDisposed, "pwd1")
        ' Finally resets the state and deletes the password even when an assertion fails, so later
        ' tests start without a password.
        Try
            ' the start's values and its check
            Dim bRes As Boolean = False
            P.OnUi(Sub() AppData.aZza_IniMax())
            P.Post(Sub() bRes = SheetHelpers.CheckPassword("chk"))
            Dim c = P.WaitForm(Of PasswordForm)()
            P.OnUi(Sub()
                       TypeCell(c.CheckSheet, 1, 2, "pw1")
                       ' Row 3's check box is the 「マイナンバー管理で確認」 option, turned on before the check
                       ' is passed.
                       SheetHelper.aXta_SetBol(c.CheckSheet, 1, 3, True)
                       c.BtnEnt1.PerformClick()
                   End Sub)
            WaitUntil(Function() bRes, "chk")
            P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
            P.Post(Sub() P.MainWindow.DMynMenuItem.PerformClick())
            Dim pw = P.WaitForm(Of PasswordForm)()
            ' Escaping the password request must leave MyNumberForm unopened.
            P.OnUi(Sub() pw.BtnEsc1.PerformClick())
            WaitUntil(Function() pw.IsDisposed, "pwd1")
            Assert.False(P.OnUi(Function() Application.OpenForms.OfType(Of MyNumberForm)().Any()))
        Finally
            P.OnUi(Sub()
                       ' Puts fixed values into these two state fields and returns to the list
                       ' before the password is deleted.
                       SheetHelpers.Features.MynumberKind = 2
                       SheetHelpers.PasswordState.SameAsSaved = True
                       P.MainWindow.AnalysisItemOne.PerformClick()
                   End Sub)
            f = Open(Of PasswordForm)(Function(m) m.PasswordMenuItem)
            P.OnUi(Sub() TypeCell(f.SaveSheet, 1, 1, "pw1"))
            P.Post(Sub() f.DeletePasswordButton.PerformClick())
            Assert.Contains("削除します", P.Answer())
            Assert.Contains("削除しました", P.Answer())
            WaitUntil(Function() f.IsDisposed, "pwd1")
        End Try
    End Sub

    <Fact>
    Public Sub GroupPasswordsAreSavedAndAskedWhenTheGroupLoads()
        Dim g = Open(Of GroupPasswordForm)(Function(m) m.SPwgMenuItem)
        P.OnUi(Sub() g.BtnEnt1.PerformClick())          ' no admin password yet
        Dim f = P.WaitForm(Of GroupPasswordForm2)()
        P.OnUi(Sub()
                   ' Tab 0 holds the admin password, with the new one and its repetition in rows 2
                   ' and 3. Tab 1 holds the user password in column 3 of row 1, and each tab has
                   ' its own save button.
                   f.TabControl.SelectedIndex = 0
                   TypeCell(f.AdminPasswordSheet, 1, 2, "adm")
                   TypeCell(f.AdminPasswordSheet, 1, 3, "adm")
               End Sub)
        P.Post(Sub() f.BtnSve1.PerformClick())
        Assert.Contains("正常に保存しました", P.Answer())
        P.OnUi(Sub()
                   f.TabControl.SelectedIndex = 1
                   TypeCell(f.UserPasswordSheet, 3, 1, "usr")
               End Sub)
        P.Post(Sub() f.BtnSve2.PerformClick())
        Assert.Contains("利用パスワードを正常に保存しました", P.Answer())
        CloseForm(f, Function() f.BtnClo1)
        ' both read back from the files
        P.OnUi(Sub() SheetHelpers.o1App.PasswordManagerValue = "")
        Assert.True(P.OnUi(Function() DataLoader.LoadData("pwg")))
        Assert.Equal("adm", P.OnUi(Function() SheetHelpers.o1App.PasswordManagerValue))
        Assert.Equal("usr", P.OnUi(Function() AppUtilities.LinkStringArray(1)))
        ' the group's load asks for it: a wrong one and 終了 stop the load with the 強制終了 message
        Dim bRes As Boolean = True
        P.Post(Sub() bRes = SheetHelpers.LoadDataFile())
        Dim c = P.WaitForm(Of GroupPasswordForm)()
        P.OnUi(Sub() TypeCell(c.PasswordSheet, 1, 2, "x"))
        P.Post(Sub() c.BtnEnt1.PerformClick())
        Assert.Contains("パスワードが違います", P.Answer())
        ' The override gets a message quoting the user password 「usr」 rather than loading.
        P.OnUi(Sub() TypeCell(c.PasswordSheet, 1, 2, AppData.qZza_SysPwd()))
        P.Post(Sub() c.BtnEnt1.PerformClick())
        Assert.Contains("「usr」", P.Answer())
        P.Post(Sub() c.BtnEsc1.PerformClick())
        Assert.Contains("強制終了", P.Answer())
        WaitUntil(Function() Not bRes, "load")
        ' A second load with the right user password must return True.
        P.Post(Sub() bRes = SheetHelpers.LoadDataFile())
        c = P.WaitForm(Of GroupPasswordForm)()
        P.OnUi(Sub() TypeCell(c.PasswordSheet, 1, 2, "usr"))
        P.Post(Sub() c.BtnEnt1.PerformClick())
        WaitUntil(Function() bRes, "load")
        ' remove both again (the admin password is asked first)
        g = Open(Of GroupPasswordForm)(Function(m) m.SPwgMenuItem)
        ' Now that an admin password exists, it must be given before the second form opens.
        P.OnUi(Sub() TypeCell(g.PasswordSheet, 1, 2, "adm"))
        P.Post(Sub() g.BtnEnt1.PerformClick())
        f = P.WaitForm(Of GroupPasswordForm2)()
        P.OnUi(Sub()
                   f.TabControl.SelectedIndex = 0
                   TypeCell(f.AdminPasswordSheet, 1, 1, "adm")
                   ' The user password is blanked here and saved on tab 1 after the admin password
                   ' is deleted. The answer to that save's message is not checked.
                   TypeCell(f.UserPasswordSheet, 3, 1, "")
               End Sub)
        P.Post(Sub() f.DeleteAdminPasswordButton.PerformClick())
        Assert.Contains("削除します", P.Answer())
        Assert.Contains("削除しました", P.Answer())
        P.OnUi(Sub() f.TabControl.SelectedIndex = 1)
        P.Post(Sub() f.BtnSve2.PerformClick())
        P.Answer()
        CloseForm(f, Function() f.BtnClo1)
        Assert.True(P.OnUi(Function() DataLoader.LoadData("pwg")))
        ' Both stored values are joined, so an empty result means both are gone after the reload.
        Assert.Equal("", P.OnUi(Function() SheetHelpers.o1App.PasswordManagerValue & AppUtilities.LinkStringArray(1)))
    End Sub

    <Fact>
    Public Sub BasicEntryPhotoIsSetZoomedAndCleared()
        Dim qPic = NewPicture("photo.bmp")
        P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        ' The expected image path for the current customer is deleted first, so the wait below
        ' only passes when the program writes it anew.
        Dim qImg = P.OnUi(Function() SheetHelpers.BuildImageFileName(0, SheetHelpers.GetCurrentId(), ".png", False))
        File.Delete(qImg)
        ' The click is posted because it opens the open-file dialog, which ChooseFile answers with
        ' a BMP file.
        P.Post(Sub() P.MainWindow.VbisMenuItem.PerformClick())
        ChooseFile(qPic)
        WaitUntil(Function() File.Exists(qImg), "photo")
        ' A double-click is raised on cell (10, 0) of the entry sheet, which opens ImageZoomForm.
        P.Post(Sub() DialogLauncher.EntryWindow.XtaAab1.RaiseCellDoubleClick(10, 0))
        Dim z = P.WaitForm(Of ImageZoomForm)()
        ' The zoom window must load the stored PNG, not the chosen BMP.
        Assert.Equal(qImg, P.OnUi(Function() z.PicImg1.ImageLocation))
        CloseForm(z, Function() z.BtnClo1)
        P.Post(Sub() P.MainWindow.VbicMenuItem.PerformClick())
        Assert.Contains("画像を消去します", P.Answer())
        WaitUntil(Function() Not File.Exists(qImg), "cleared")
        P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
    End Sub

    <Fact>
    Public Sub ImageManagerAddsNamesAndDeletesImagesAndCleanupRemovesOrphans()
        P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        Dim qIdz = P.OnUi(Function() SheetHelpers.GetCurrentId())
        ' "?" matches exactly one character, so _1.png to _9.png for this customer are removed
        ' before the test.
        For Each q In Directory.GetFiles(AppData.q1FolImg, qIdz & "_?.png")
            File.Delete(q)
        Next
        Dim f = Open(Of ImageManagerForm)(Function(m) m.UImgMenuItem)
        For Each qNme In {"正面", "側面"}
            P.Post(Sub() f.BtnAdd1.PerformClick())
            ChooseFile(NewPicture(qNme & ".bmp"))
            ' The test waits until the new item is selected and the name box is empty before
            ' typing the name, so the name goes to the image just added.
            WaitUntil(Function() f.LsvImg1.SelectedIndices.Count = 1 AndAlso f.TxtNme1.Text = "", "added")
            P.OnUi(Sub() f.TxtNme1.Text = qNme)
        Next
        ' A third add is refused and the message gives the maximum of 2.
        P.Post(Sub() f.BtnAdd1.PerformClick())
        Assert.Contains("最大画像管理数（2）", P.Answer())
        ' The first item, 正面, is removed, leaving 側面 alone.
        P.OnUi(Sub() f.LsvImg1.Items(0).Selected = True)
        P.Post(Sub() f.BtnDel1.PerformClick())
        Assert.Contains("1番目の画像を削除します", P.Answer())
        WaitUntil(Function() f.LsvImg1.Items.Count = 1, "deleted")
        CloseForm(f, Function() f.BtnClo1)
        Dim qClp As String = ""
        ' LoadData fills qClp with the stored names. 側面 comes first, and its file is now _1.png
        ' with no _2.png.
        Assert.True(P.OnUi(Function() DataLoader.LoadData("img", qIdz, qClp)))
        Assert.StartsWith("側面", qClp)
        Assert.True(File.Exists(Path.Combine(AppData.q1FolImg, qIdz & "_1.png")))
        Assert.False(File.Exists(Path.Combine(AppData.q1FolImg, qIdz & "_2.png")))
        ' 設定>画像等整理 removes files no customer owns, and keeps this one's
        P.OnUi(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        ' A copy of this customer's image is given a different id prefix. The cleanup below must
        ' remove it while keeping qIdz's own file.
        Dim qOrp = Path.Combine(AppData.q1FolImg, "1999010100000000_1.png")
        File.Copy(Path.Combine(AppData.q1FolImg, qIdz & "_1.png"), qOrp)
        P.Post(Sub() P.MainWindow.SImaMenuItem.PerformClick())
        Assert.Contains("整理します", P.Answer())
        Assert.Contains("画像等整理が完了しました", P.Answer())
        Assert.False(File.Exists(qOrp))
        Assert.True(File.Exists(Path.Combine(AppData.q1FolImg, qIdz & "_1.png")))
    End Sub
End Class
