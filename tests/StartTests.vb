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
End Class
