''' <summary>
''' Fills one of three sheet controls from PrintPreviewHelper.Settings.ClipboardText while loading,
''' with AppUtilities.LinkText choosing which, then closes once first shown. The chosen sheet gets
''' the text through SheetHelper.aXta_SetClpFlx over its full range from row and column 1, then
''' through SheetHelper.aXta_PrfSet.
''' </summary>
Public Class SheetPrintForm
    Private Sub SheetPrintForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All three sheets start hidden, and no branch below makes any of them visible again.
        XtaPrf1.Visible = False
        XtaIti1.Visible = False
        XtaJho1.Visible = False

        Call AppUtilities.a_FrmHid(Me)

        ' Any LinkText other than the three listed values leaves every sheet unfilled.
        Select Case AppUtilities.LinkText
            Case "prf"
                Call SheetHelper.aXta_SetClpFlx(XtaPrf1, 1, 1, XtaPrf1.MaxColumns, XtaPrf1.MaxRows, PrintPreviewHelper.Settings.ClipboardText, 1, False)
                Call SheetHelper.aXta_PrfSet(XtaPrf1, PrintPreviewHelper.Settings.ClipboardText)
            Case "iti"
                Call SheetHelper.aXta_SetClpFlx(XtaIti1, 1, 1, XtaIti1.MaxColumns, XtaIti1.MaxRows, PrintPreviewHelper.Settings.ClipboardText, 1, False)
                Call SheetHelper.aXta_PrfSet(XtaIti1, PrintPreviewHelper.Settings.ClipboardText)
            Case "jho"
                Call SheetHelper.aXta_SetClpFlx(XtaJho1, 1, 1, XtaJho1.MaxColumns, XtaJho1.MaxRows, PrintPreviewHelper.Settings.ClipboardText, 1, False)
                Call SheetHelper.aXta_PrfSet(XtaJho1, PrintPreviewHelper.Settings.ClipboardText)
        End Select

    End Sub
    Private Sub SheetPrintForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Close()
    End Sub

End Class
