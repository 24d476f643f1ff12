Imports System.Reflection
Imports System.Threading
Imports Deposits
Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' Screens and navigation, backup / restore and the 初期メニュ, the portable copy and its service code,
''' licence state, version information, help and vendor pages.
''' </summary>
<Collection("program")>
Public Class ScreenTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal p As ProgramFixture)
        Me.P = p
    End Sub

    <Fact>
    Public Sub SwitchScreensByMenuSideBarAndListRow()
        ' 画面>基本入力 (F12)
        P.Post(Sub() P.MainWindow.AnalysisItemTwo.PerformClick())
        Screen("aab")
        Assert.True(P.OnUi(Function() DialogLauncher.AboutWindow.Visible AndAlso Not DialogLauncher.SplashWindow.Visible))
        Assert.True(P.OnUi(Function() P.MainWindow.SaveFileMenuItem.Enabled AndAlso Not P.MainWindow.GroupMenuItem.Enabled))
        Assert.EndsWith("「基本入力」", P.OnUi(Function() P.MainWindow.Text))
        ' 画面>履歴入力 (Shift+F12)
        P.Post(Sub() P.MainWindow.AnalysisItemThree.PerformClick())
        Screen("aah")
        Assert.True(P.OnUi(Function() DialogLauncher.HelpWindow.Visible AndAlso P.MainWindow.ReportMenu.Enabled))
        ' the side bar: 一覧選択 / 基本入力 / 履歴入力 buttons (rows 2 / 4 / 6)
        P.Post(Sub() ClickCell(P.MainWindow.MainSheet, 0, 3))
        Screen("aab")
        P.Post(Sub() ClickCell(P.MainWindow.MainSheet, 0, 1))
        Screen("aas")
        Assert.True(P.OnUi(Function() P.MainWindow.GroupMenuItem.Enabled AndAlso Not P.MainWindow.SaveFileMenuItem.Enabled))
        ' Enter on a list row opens the screen set in 初期値設定 (一覧選択から開く画面: 基本入力)
        P.Post(Sub() KeyDown(DialogLauncher.SplashWindow.GridSheet, Keys.Enter))
        Screen("aab")
        ' 画面>一覧選択 (F11)
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        Screen("aas")
        ' a double click on a list row does the same
        P.Post(Sub() DoubleClickCell(DialogLauncher.SplashWindow.GridSheet, 2, 0))
        Screen("aab")
        P.Post(Sub() P.MainWindow.AnalysisItemOne.PerformClick())
        Screen("aas")
    End Sub

    <Fact>
    Public Sub NavigateCustomersByMenuAndNavBar()
        Dim nRowS = ListRows()
        AddCustomers(2)
        Try
            Dim oMw = P.MainWindow
            Dim nLst = nRowS + 2
            ' 移動 menu on the list: 最初 / 後 / 後にジャンプ / 前にジャンプ / 最後 / 前
            Move(Sub() oMw.FirstPageMenuItem.PerformClick(), 1)
            Assert.Equal("1 / " & nLst, P.OnUi(Function() SheetHelper.qXta_Get(oMw.XtaNav1, 4, 1, 1, False)))
            Move(Sub() oMw.NextPageMenuItem.PerformClick(), 2)
            Move(Sub() oMw.JumpToAnchorMenuItem.PerformClick(), nLst)
            Move(Sub() oMw.JumpToPageMenuItem.PerformClick(), 1)
            Move(Sub() oMw.LastPageMenuItem.PerformClick(), nLst)
            Move(Sub() oMw.PreviousPageMenuItem.PerformClick(), nLst - 1)
            ' the nav bar: ｜＜ and ＞｜
            Move(Sub() ClickCell(oMw.XtaNav1, 0, 0), 1)
            Move(Sub() ClickCell(oMw.XtaNav1, 6, 0), nLst)
            ' in 基本入力 the customer of the new row is loaded
            P.Post(Sub() oMw.AnalysisItemTwo.PerformClick())
            Screen("aab")
            Move(Sub() ClickCell(oMw.XtaNav1, 2, 0), nLst - 1)
            Assert.Equal("aab", P.OnUi(Function() AppData.q1AaaKnd))
            ' 前の条件検索に合致した顧客: no condition search is set
            P.Post(Sub() oMw.SearchCurrentMenuItem.PerformClick())
            Assert.Contains("条件検索が設定されていません", P.Answer())
            Assert.Equal(nLst - 1, ActiveRow())
            P.Post(Sub() oMw.AnalysisItemOne.PerformClick())
            Screen("aas")
        Finally
            DeleteLastCustomers(ListRows() - nRowS)
        End Try
    End Sub

#Region "helpers"
    Private Function ListRows() As Integer
        Return P.OnUi(Function() DialogLauncher.SplashWindow.GridSheet.MaxRows)
    End Function

    Private Function ActiveRow() As Integer
        Return P.OnUi(Function() DialogLauncher.SplashWindow.GridSheet.ActivePosition.Row + 1)
    End Function

    ''' <summary>Runs a move on the program's thread and waits for the list's active row nRow (1-based).</summary>
    Private Sub Move(ByVal act As Action, ByVal nRow As Integer)
        P.Post(act)
        Until(Function() ActiveRow() = nRow, "row " & nRow)
    End Sub

    ''' <summary>ファイル>顧客ファイル新規作成, n times, on the list.</summary>
    Private Sub AddCustomers(ByVal n As Integer)
        For i = 1 To n
            Dim nRowS = ListRows()
            P.Post(Sub() P.MainWindow.NewFileMenuItem.PerformClick())
            Until(Function() ListRows() = nRowS + 1, "new customer")
        Next
    End Sub

    ''' <summary>ファイル>顧客ファイル削除 on the last n rows of the list.</summary>
    Private Sub DeleteLastCustomers(ByVal n As Integer)
        P.OnUi(Sub() P.MainWindow.DeleteSheetCheckBox.Checked = False)
        For i = 1 To n
            Dim nRowS = ListRows()
            P.OnUi(Sub() SheetHelper.MoveActive(DialogLauncher.SplashWindow.GridSheet, 3, nRowS))
            P.Post(Sub() P.MainWindow.FileDownloadMenuItem.PerformClick())
            Until(Function() ListRows() = nRowS - 1, "delete customer")
        Next
    End Sub


    ''' <summary>Waits until the program shows the screen qKnd (aas / aab / aah).</summary>
    Private Sub Screen(ByVal qKnd As String)
        Until(Function() P.OnUi(Function() AppData.q1AaaKnd) = qKnd, "screen " & qKnd)
    End Sub

    Private Sub Until(ByVal fits As Func(Of Boolean), ByVal qWhat As String, Optional ByVal nSec As Integer = 20)
        Dim dEnd = DateTime.Now.AddSeconds(nSec)
        Do Until fits()
            If DateTime.Now > dEnd Then Throw New TimeoutException(qWhat)
            Thread.Sleep(100)
        Loop
    End Sub

    ' The grid stand-in's own entry points for a click on a button / check cell, a double click and a key.
    Private Shared Sub ClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        Friendly(oXta, "ActivateCell", nCol, nRow)
    End Sub

    Private Shared Sub DoubleClickCell(ByVal oXta As Sheet, ByVal nCol As Integer, ByVal nRow As Integer)
        Friendly(oXta, "RaiseCellDoubleClick", nCol, nRow)
    End Sub

    Private Shared Sub KeyDown(ByVal oXta As Sheet, ByVal nKey As Keys)
        Friendly(oXta, "GridKeyDown", New KeyEventArgs(nKey))
    End Sub

    Private Shared Sub Friendly(ByVal oXta As Sheet, ByVal qName As String, ByVal ParamArray oArgs() As Object)
        GetType(Sheet).GetMethod(qName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oXta, oArgs)
    End Sub
#End Region
End Class
