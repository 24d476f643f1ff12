''' <summary>
''' Applies styling to GrapeCity WinForms controls and reads their state: it sets up an MDI tab
''' control's look, drives a progress bar through start, step and finish calls, and finds the
''' checked item of a radio group box. The progress helper keeps its step count in a Static local
''' that persists across calls and is shared by every bar passed in, so callers should send "stt"
''' before any "ing" calls.
''' </summary>
Module UiHelpers
    'ＭＤＩタブコントロール初期化
    Public Sub ConfigureMdiTabs(ByVal oXmd As GrapeCity.Win.Containers.GcMdiTabControl, ByVal nDsp As Integer, ByVal nWid As Integer,
                              ByVal nHei As Integer, ByVal nFnt As Integer, ByVal oClr As Color)
        Dim oFnt As New Font("メイリオ", nFnt)
        Dim oSiz As Size = New Size(nWid, nHei)
        With oXmd
            .CloseButtonVisibility = GrapeCity.Win.Containers.CloseButtonVisibility.TabAndControlArea
            With .CommandIconList
                .ShowCloseIcon = False
                .ShowMinimizeIcon = False
                .ShowRestoreIcon = False
            End With
            ' An nDsp value other than 11, 12 or 13 leaves Appearance as it was.
            Select Case nDsp
                Case 11 : .Appearance = GrapeCity.Win.Containers.TabAppearance.Button
                Case 12 : .Appearance = GrapeCity.Win.Containers.TabAppearance.FlatButton
                Case 13 : .Appearance = GrapeCity.Win.Containers.TabAppearance.TabStrip
            End Select
            .SizeMode = GrapeCity.Win.Containers.TabSizeMode.Fixed
            .HotTrack = True
            .HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.ForeColor
            .ShowChildIcon = True
            With .TabStyle
                .ImageAlign = GrapeCity.Win.Common.ImageAlign.MiddleLeft
                .Font = oFnt
                .ForeColor = oClr
                .ItemSize = oSiz
                .TextEffect = GrapeCity.Win.Common.TextEffect.Shadow
            End With
            .SelectedIndex = 0
        End With
    End Sub

    'プログレスバー制御
    Public Sub UpdateProgress(ByRef oXpg As GrapeCity.Win.Bars.GcProgressBar, ByVal qKnd As String, Optional ByVal nMax As Integer = 100)
        ' Static, so the count survives between calls and is shared by all bars; interleaving two
        ' bars mixes their counts.
        Static nPrg As Integer
        Try
            With oXpg
                Select Case qKnd
                    Case "stt"
                        nPrg = 0
                        .Minimum = 0
                        .Maximum = nMax
                        .Step = 1
                        .Value = 0
                    Case "ing"
                        ' Example: after "stt" with nMax 3, three "ing" calls set Value to 1, 2
                        ' and 3.
                        nPrg += 1
                        .Value = nPrg
                    Case "max"
                        .Value = .Maximum
                    ' Any other kind, such as "end", resets both the bar and the shared counter.
                    Case Else
                        .Value = 0
                        nPrg = 0
                End Select
                .Update()
            End With
        Catch ex As Exception
        End Try

    End Sub

    '- GcRadioGroupBoxコントロール選択行取得
    Public Function GetCheckedRadioIndex(ByRef oXrg As GrapeCity.Win.Containers.GcRadioGroupBox, ByRef qRetSel As String) As Integer
        ' The result is 1-based: 0 means no item is checked, and qRetSel is then left unchanged.
        Dim nIdx As Integer = 0
        Dim nRet As Integer = 0
        For Each oItm As GrapeCity.Win.Containers.RadioButtonItem In oXrg.Items
            nIdx += 1
            If oItm.Checked = True Then
                nRet = nIdx
                qRetSel = oItm.Text
                Exit For
            End If
        Next
        Return nRet
    End Function

End Module
