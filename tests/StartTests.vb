Imports Deposits

''' <summary>The start: Sub Main on an empty data folder opens the main window with the customer list.</summary>
<Collection("program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDataFilesAndOpensTheList()
        For Each q In {"kob5x000.mdb", "kob5x001.mdb", "kob5x002.mdb"}
            Assert.True(File.Exists(Path.Combine(P.DataFolder, q)), q)
        Next
        Assert.Equal("aas", P.OnUi(Function() AppData.q1AaaKnd))
        ' the start makes the group's first customer file
        Assert.Contains("顧客ファイルを一つ新規作成します", P.StartMessage)
        Assert.Equal(1, P.StartRows)
        Assert.Equal(0, P.OnUi(Function() SheetHelpers.o1App.nKndApp))
    End Sub

    <Fact>
    Public Sub SevenDayPortableCodeIsTakenOnceAlsoAcrossStarts()
        Try
            Assert.Equal("", EnterServiceCode("000"))
            ' a new start: nothing in memory, then what the start reads back
            P.OnUi(Sub()
                       With SheetHelpers.o1App
                           .DkoExpired = False : .nDkoUse = 0 : .DkoUserCount = 0
                       End With
                       AppData.aZza_RegGet()
                   End Sub)
            Assert.Contains("サービスコードが不正です", EnterServiceCode("000"))
        Finally
            P.OnUi(Sub()
                       With SheetHelpers.o1App
                           .DkoExpired = False : .nDkoUse = 0 : .DkoUserCount = 0
                       End With
                   End Sub)
            P.ForgetPortableService()
        End Try
    End Sub

    ''' <summary>どこでも『顧客番』サービスコード入力 (fst4): the code and 決定; the message it gives ("" when it takes the
    ''' code and closes).</summary>
    Private Function EnterServiceCode(ByVal qCod As String) As String
        P.Post(Sub() DialogLauncher.RunCommand("fst4", ""))
        Dim f = P.WaitForm(Of ServiceCodeForm)()
        P.OnUi(Sub() SheetHelper.aXta_SetTxt(f.CustomerSheet, 1, 1, qCod, 1))
        P.Post(Sub() f.BtnEnt1.PerformClick())
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do Until P.OnUi(Function() f.IsDisposed OrElse Application.OpenForms.OfType(Of MessageDialog)().Any(Function(m) m.Visible))
            If DateTime.Now > dEnd Then Throw New TimeoutException("fst4")
            Threading.Thread.Sleep(100)
        Loop
        If P.OnUi(Function() f.IsDisposed) Then Return ""
        Dim qMsg = P.Answer()
        P.OnUi(Sub() f.BtnEsc1.PerformClick())
        Return qMsg
    End Function
End Class
