' Chooses a mode from a given kind or from a saved start index, and on closing either cancels when
' save confirmation returns False or stores data and records usage.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub ResolveCategory(ByVal qKnd As String)

        Dim sKnd As String = ""
        ' An empty qKnd falls back to StartAaxComboIndex: 1 gives "aab", 2 gives "aah", and any
        ' other index passes an empty kind to ChangeMode.
        Select Case qKnd
            Case ""
                Select Case DataLoader.LocalSettings.StartAaxComboIndex
                    Case 1
                        sKnd = "aab"
                    Case 2
                        sKnd = "aah"
                End Select
            Case Else
                sKnd = qKnd
        End Select
        ChangeMode(sKnd)

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim bCln_ChgSve As Boolean = False
        If SheetHelpers.ConfirmSaveChanges(bCln_ChgSve) = False Then
            ' Setting Cancel keeps the form open, so nothing is stored.
            e.Cancel = True

        Else
            aAaa_SetDat()
            AppUtilities.DummyFlag = DataLoader.HandleUniqueUsage(3, "aax", 0)
        End If

    End Sub

End Class
