Imports System.Reflection
Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>Settings, mail, map, passwords and images (設定 / 拡張>一発メール / 機能>メーラ・ブラウザ・画像管理 / 表示>地図).</summary>
<Collection("program")>
Public Class SettingsTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

#Region "helpers"
    ''' <summary>Clicks a menu item as the user does and waits for the dialog it opens.</summary>
    Private Function Open(Of T As Form)(ByVal oItm As Func(Of MainForm, ToolStripItem)) As T
        P.Post(Sub() oItm(P.MainWindow).PerformClick())
        Return P.WaitForm(Of T)()
    End Function

    Private Sub WaitUntil(ByVal fn As Func(Of Boolean), Optional ByVal qWhat As String = "condition")
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until P.OnUi(fn)
            If DateTime.Now > dEnd Then Throw New TimeoutException(qWhat)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Sub CloseForm(ByVal f As Form, Optional ByVal btn As Func(Of Button) = Nothing)
        P.Post(Sub() If btn Is Nothing Then f.Close() Else btn().PerformClick())
        WaitUntil(Function() f.IsDisposed OrElse Not f.Visible, "closed " & f.Name)
    End Sub

    ''' <summary>A value typed into a cell (1-based column and row), as the grid hands it on to the form.</summary>
    Private Shared Sub TypeCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer, ByVal v As Object)
        GetType(Sheet).GetMethod("UserSetValue", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oXta, {nCol - 1, nRow - 1, v})
    End Sub

    ''' <summary>A click on a button or check box cell (1-based).</summary>
    Private Shared Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        GetType(Sheet).GetMethod("ActivateCell", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oXta, {nCol - 1, nRow - 1})
    End Sub

    ''' <summary>Picks a row (1-based) in the selection dialog.</summary>
    Private Sub Pick(ByVal nRow As Integer)
        Dim s = P.WaitForm(Of SelectionForm)(Function(f) f.SelectionSheet.Visible)
        P.OnUi(Sub()
                   SheetHelper.MoveActive(s.SelectionSheet, 1, nRow)
                   s.BtnEnt1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Types fields (1-based field numbers) into the current customer in 基本入力, saves it and goes back to the list.</summary>
    Private Sub EditCustomer(ByVal ParamArray aFld() As Object)
        P.OnUi(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        WaitUntil(Function() AppData.q1AaaKnd = "aab", "基本入力")
        P.OnUi(Sub()
                   For i = 0 To aFld.Length - 1 Step 2
                       TypeCell(DialogLauncher.AboutWindow.XtaAab1, 2, CInt(aFld(i)), aFld(i + 1))
                   Next
                   P.MainWindow.SaveFileMenuItem.PerformClick()
                   P.MainWindow.AnalysisItemOne.PerformClick()
               End Sub)
        WaitUntil(Function() AppData.q1AaaKnd = "aas", "一覧選択")
    End Sub
#End Region

    <Fact>
    Public Sub InitialSettingsAreSavedAndShownAgain()
        Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        P.OnUi(Sub()
                   TypeCell(f.MailSheet, 1, 5, "127.0.0.1")
                   TypeCell(f.MailSheet, 1, 6, "2525")
                   f.BtnSve1.PerformClick()
               End Sub)
        Assert.Contains("127.0.0.1", File.ReadAllText(AppData.q1FilLcl, Text.Encoding.GetEncoding("shift_jis")))
        CloseForm(f, Function() f.BtnClo1)
        f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
        Assert.Equal("127.0.0.1", P.OnUi(Function() SheetHelper.qXta_Get(f.MailSheet, 1, 5)))
        CloseForm(f, Function() f.BtnClo1)
    End Sub

    <Fact>
    Public Sub HeadingSavedInClassSettingsShowsInTheListAndPastesIntoAnotherClass()
        Dim f = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
        P.OnUi(Sub()
                   TypeCell(f.BasicSheet, 4, 2, "電話番号")
                   f.BtnSve1.PerformClick()
               End Sub)
        Dim qCap = P.OnUi(Function() String.Join("|", Enumerable.Range(0, 6).Select(Function(i) DialogLauncher.SplashWindow.GridSheet.ColumnHeaders(i).Caption)))
        Assert.Contains("電話番号", qCap)
        ' コピー, 変更 to class 2, 貼付, 保存
        P.Post(Sub() f.CopyButton.PerformClick())
        Assert.Contains("コピーしました", P.Answer())
        P.Post(Sub() f.BtnChg1.PerformClick())
        Pick(2)
        WaitUntil(Function() f.ClassLabel.Text = AppData.q1ClaA(2), "class 2")
        P.Post(Sub() f.BtnPst1.PerformClick())
        Assert.Contains("貼り付けます", P.Answer())
        P.OnUi(Sub() f.BtnSve1.PerformClick())
        Assert.Contains("電話番号", P.OnUi(Function() DataLoader.Headers(2).ClipboardHed1))
        CloseForm(f, Function() f.BtnClo1)
    End Sub
    <Fact>
    Public Sub MovingAFieldDownMovesItsHeadingAndTheCustomersData()
        EditCustomer(1, "甲", 2, "乙")
        For Each qFst In {"乙", "甲"}
            Dim f = Open(Of ItemMoveForm)(Function(m) m.SHdmMenuItem)
            P.OnUi(Sub()
                       ClickCell(f.ItemSheet, 6, 1)
                       f.MasterCheck.Checked = True
                   End Sub)
            P.Post(Sub() f.BtnEnt1.PerformClick())
            Assert.Contains("項目移動を実行します", P.Answer())
            WaitUntil(Function() f.IsDisposed OrElse Not f.Visible, "項目移動")
            Assert.Equal(qFst, P.OnUi(Function() AppData.q1AasA(3, 1)))
        Next
    End Sub
    ''' <summary>Enough of an SMTP server on 127.0.0.1 to take messages; keeps what the client sent.</summary>
    Private Class SmtpListener
        Implements IDisposable
        Private ReadOnly oLsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Public ReadOnly Lines As New Collections.Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            oLsn.Start()
            Dim oThr As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            oThr.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(oLsn.LocalEndpoint, Net.IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve()
            Try
                Do
                    Using c = oLsn.AcceptTcpClient(), st = c.GetStream(), r As New StreamReader(st), w As New StreamWriter(st)
                        w.NewLine = vbCrLf : w.AutoFlush = True
                        w.WriteLine("220 localhost")
                        Dim bData = False
                        Do
                            Dim q = r.ReadLine()
                            If q Is Nothing Then Exit Do
                            Lines.Enqueue(q)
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

    <Fact>
    Public Sub MassMailGoesToTheSmtpServerForEachCustomerWithAnAddress()
        Using oSmtp As New SmtpListener
            Dim h = Open(Of ClassSettingsForm)(Function(m) m.SettingsHeaderMenuItem)
            P.OnUi(Sub()
                       TypeCell(h.XtaGen1, 1, 15, 5)        ' メールアドレスの項目１ = 文字５
                       h.BtnSve1.PerformClick()
                   End Sub)
            CloseForm(h, Function() h.BtnClo1)
            EditCustomer(5, "taro@example.com")
            Dim f = Open(Of InitialSettingsForm)(Function(m) m.SettingsInitMenuItem)
            P.OnUi(Sub()
                       TypeCell(f.MailSheet, 1, 1, "shop@example.com")
                       TypeCell(f.MailSheet, 1, 3, "ご案内")
                       TypeCell(f.MailSheet, 1, 5, "127.0.0.1")
                       TypeCell(f.MailSheet, 1, 6, oSmtp.Port.ToString)
                       f.BtnSve1.PerformClick()
                   End Sub)
            CloseForm(f, Function() f.BtnClo1)
            Dim x = Open(Of FormType26)(Function(w) w.DIpmMenuItem)
            P.OnUi(Sub() x.BodyTextBox.Text = "本文です")
            P.Post(Sub() x.BtnSnd1.PerformClick())
            Assert.Contains("1件の宛先に", P.Answer())
            Assert.Contains("送信数： 1", P.Answer())
            CloseForm(x, Function() x.BtnClo1)
            Assert.Contains(oSmtp.Lines, Function(q) q.StartsWith("RCPT TO:") AndAlso q.Contains("taro@example.com"))
        End Using
    End Sub
End Class
