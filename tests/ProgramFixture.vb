Imports System.Threading
Imports C1.C1Preview
Imports Deposits

''' <summary>
''' Starts the program once for all tests, as its Sub Main does, on an empty data folder (the program's folder),
''' with its message loop on a thread of its own. Tests act on the program through OnUi (runs on that thread and
''' waits) and Post (runs there without waiting, for actions that open a modal dialog), and find dialogs with WaitForm.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly DataFolder As String = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
    Public MainWindow As MainForm
    Private ReadOnly oThr As Thread

    Public Sub New()
        For Each q In Directory.GetFiles(DataFolder, "kob5*.*").Where(Function(f) Not f.EndsWith(".exe") AndAlso Not f.EndsWith(".pdb") AndAlso Not f.EndsWith(".config"))
            File.Delete(q)
        Next
        If Directory.Exists(Path.Combine(DataFolder, "img")) Then Directory.Delete(Path.Combine(DataFolder, "img"), True)
        ' Mono's file dialogs open on the desktop folder and stop on a message where it is missing (a new machine)
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        ' what an earlier run left in the registry the start reads (window, backup stamp, portable service) is gone too
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\kob5", False)
        oThr = New Thread(Sub() AppData.Main())
        oThr.SetApartmentState(ApartmentState.STA)
        oThr.IsBackground = True
        oThr.Start()
        MainWindow = WaitForm(Of MainForm)(Function(f) f.Visible AndAlso SplashVisible(f), 120)
        ' an empty group gets its first customer file, with a message
        StartMessage = Answer()
        Dim dEnd = DateTime.Now.AddSeconds(30)
        Do While OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows) = 0 AndAlso DateTime.Now < dEnd
            Thread.Sleep(200)
        Loop
        StartRows = OnUi(Function() DialogLauncher.ListWindow.GridSheet.MaxRows)
    End Sub

    Public ReadOnly StartMessage As String
    Public ReadOnly StartRows As Integer

    Private Shared Function SplashVisible(ByVal f As MainForm) As Boolean
        Return f.MdiChildren.OfType(Of DepositSelectionForm)().Any(Function(c) c.GridSheet.Visible)
    End Function

    ''' <summary>Runs on the program's thread and waits for the result.</summary>
    Public Function OnUi(Of T)(ByVal fn As Func(Of T)) As T
        Return CType(MainWindow.Invoke(fn), T)
    End Function

    Public Sub OnUi(ByVal act As Action)
        MainWindow.Invoke(act)
    End Sub

    ''' <summary>Runs on the program's thread without waiting (the action may open a modal dialog).</summary>
    Public Sub Post(ByVal act As Action)
        MainWindow.BeginInvoke(act)
    End Sub

    ''' <summary>Waits until an open form of type T fits the condition, and returns it.</summary>
    Public Function WaitForm(Of T As Form)(Optional ByVal fits As Func(Of T, Boolean) = Nothing, Optional ByVal nSec As Integer = 30) As T
        Dim dEnd = DateTime.Now.AddSeconds(nSec)
        Do
            Dim oFnd As T = Nothing
            Try
                If MainWindow Is Nothing Then
                    oFnd = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) fits Is Nothing OrElse fits(f))
                Else
                    oFnd = OnUi(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (fits Is Nothing OrElse fits(f))))
                End If
            Catch ex As InvalidOperationException
            End Try
            If oFnd IsNot Nothing Then Return oFnd
            If DateTime.Now > dEnd Then Throw New TimeoutException("no " & GetType(T).Name)
            Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>Answers the next message box with its Yes/OK button (or No) and returns its text.</summary>
    Public Function Answer(Optional ByVal bYes As Boolean = True) As String
        ' Shown fills in the text and buttons, and resets last the wait cursor n_MsgBox sets: a click before that is lost
        Dim oMsg = WaitForm(Of MessageDialog)(Function(f) f.Cursor = Cursors.Default)
        Return OnUi(Function()
                        Dim q = oMsg.MessageLabel.Text
                        If bYes Then
                            If oMsg.YesButton.Visible Then oMsg.YesButton.PerformClick() Else oMsg.OkButton.PerformClick()
                        Else
                            If oMsg.NoButton.Visible Then oMsg.NoButton.PerformClick() Else oMsg.CancelCommandButton.PerformClick()
                        End If
                        Return q
                    End Function)
    End Function

    ''' <summary>The text the print code put on each page: direct texts and table cells.</summary>
    Public Shared Function PageTexts(ByVal oDoc As C1PrintDocument) As List(Of String)
        Dim aRet As New List(Of String)
        For Each oPag As Page In oDoc.Pages
            Dim oTxt As New Text.StringBuilder
            For Each oItm In oPag.Items
                If TypeOf oItm Is TextItem Then oTxt.AppendLine(CType(oItm, TextItem).Text)
                Dim oTbl = If(TypeOf oItm Is ObjectItem, TryCast(CType(oItm, ObjectItem).Obj, RenderTable), Nothing)
                If oTbl Is Nothing Then Continue For
                For r = 0 To oTbl.RowCount - 1
                    For c = 0 To oTbl.ColCount - 1
                        Dim oCel = TryCast(oTbl.Cells(r, c).RenderObject, RenderText)
                        If oCel IsNot Nothing Then oTxt.AppendLine(oCel.Text)
                    Next
                Next
            Next
            aRet.Add(oTxt.ToString())
        Next
        Return aRet
    End Function

    ''' <summary>Removes what the program keeps of the portable service (the one-time 7-day code) in Mono's registry, which
    ''' every run on this machine shares, so the next start finds it as a fresh machine has it.</summary>
    Public Sub ForgetPortableService()
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\kob5", True)
            If oKey Is Nothing Then Return
            For Each q In {"DkoExpired", "DkoUse", "DkoUserCount"}
                oKey.DeleteValue(q, False)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' windows a failed test left open are closed first, the last opened first, then the program's own window; a
            ' question on the way is answered so that nothing a failed test changed is saved and the end goes on
            For i = 1 To 30
                Dim oMsg = OnUi(Function() Application.OpenForms.OfType(Of MessageDialog)().FirstOrDefault(Function(f) f.Visible))
                If oMsg IsNot Nothing Then
                    Answer(Not OnUi(Function() oMsg.MessageLabel.Text).Contains("保存しますか"))
                Else
                    Post(Sub() Application.OpenForms.Cast(Of Form)().Last(Function(f) f.Modal OrElse f Is MainWindow).Close())
                End If
                If oThr.Join(2000) Then Exit For
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
