''' <summary>
''' Calls AppUtilities.a_FrmHid on itself while loading, then closes itself as soon as it is first
''' shown.
''' </summary>
Public Class HiddenHostForm

    Private Sub HiddenHostForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AppUtilities.a_FrmHid(Me)
    End Sub
    Private Sub HiddenHostForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Close()
    End Sub

End Class
