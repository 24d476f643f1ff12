' Stand-in for ComponentOne's C1.Win.C1Preview.C1PrintPreviewControl: a toolbar (the ToolStripItems the
' forms' designers configure under ToolBars.File/Navigation/Page/Text/Zoom) over a C1PreviewPane that shows
' the pages of its C1PrintDocument as rendered bitmaps, one under another. Working toolbar items: page
' first/previous/next/last and page number, zoom in/out, zoom factor (typed or picked), and File.Print
' (PrintDialog, then System.Drawing.Printing.PrintDocument). The outline, thumbnail and text-search views
' exist for the designers' settings only and are not shown.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    <Flags>
    Public Enum C1PreviewActionFlags
        None = 0
    End Enum

    <Flags>
    Public Enum HideMarginsFlags
        None = 0
    End Enum

    Public Enum ImageSetEnum
        VisualStudio2005
    End Enum

    Public Enum MouseModeEnum
        Hand
    End Enum

    ''' <summary>
    ''' Custom is the only zoom mode in this stub. The library also has modes that fit the page to
    ''' the pane, such as whole page and page width, and setting ZoomMode here changes nothing.
    ''' </summary>
    Public Enum ZoomModeEnum
        Custom
    End Enum

    Public Class FileToolBar
        Public ReadOnly Property Open As New ToolStripButton("開く")
        Public ReadOnly Property Save As New ToolStripButton("保存")
        Public ReadOnly Property Print As New ToolStripButton("印刷")
        Public ReadOnly Property PageSetup As New ToolStripButton("用紙")
        Public ReadOnly Property Reflow As New ToolStripButton("再描画")
    End Class

    Public Class NavigationToolBar
        Public ReadOnly Property GoFirst As New ToolStripButton("|◀")
        Public ReadOnly Property GoPrev As New ToolStripButton("◀")
        Public ReadOnly Property LblPage As New ToolStripLabel("ページ")
        Public ReadOnly Property PageNo As New ToolStripTextBox() With {.Text = "1", .TextBoxTextAlign = HorizontalAlignment.Right}
        Public ReadOnly Property LblOfPages As New ToolStripLabel("/ 0")
        Public ReadOnly Property GoNext As New ToolStripButton("▶")
        Public ReadOnly Property GoLast As New ToolStripButton("▶|")
        Public ReadOnly Property HistoryPrev As New ToolStripSplitButton("戻る")
        Public ReadOnly Property HistoryNext As New ToolStripSplitButton("進む")
        Public Property ToolTipPageNo As ToolTip
    End Class

    Public Class PageToolBar
        Public ReadOnly Property [Single] As New ToolStripButton("単一")
        Public ReadOnly Property Continuous As New ToolStripButton("連続")
        Public ReadOnly Property Facing As New ToolStripButton("見開き")
        Public ReadOnly Property FacingContinuous As New ToolStripButton("見開き連続")
    End Class

    Public Class TextToolBar
        Public ReadOnly Property Hand As New ToolStripButton("手のひら")
        Public ReadOnly Property SelectText As New ToolStripButton("選択")
        Public ReadOnly Property Find As New ToolStripButton("検索")
    End Class

    Public Class ZoomToolBar
        Public ReadOnly Property ZoomTool As New ToolStripSplitButton("ズーム")
        Public ReadOnly Property ZoomInTool As New ToolStripMenuItem("ズームイン")
        Public ReadOnly Property ZoomOutTool As New ToolStripMenuItem("ズームアウト")
        Public ReadOnly Property ZoomOut As New ToolStripButton("－")
        Public ReadOnly Property ZoomFactor As New ToolStripTextBox() With {.Text = "100%", .TextBoxTextAlign = HorizontalAlignment.Right}
        Public ReadOnly Property DropZoomFactor As New ToolStripDropDownButton("")
        Public ReadOnly Property ZoomIn As New ToolStripButton("＋")
        Public Property ToolTipZoomFactor As ToolTip
    End Class

    Public Class C1PreviewToolBars
        Public ReadOnly Property File As New FileToolBar
        Public ReadOnly Property Navigation As New NavigationToolBar
        Public ReadOnly Property Page As New PageToolBar
        Public ReadOnly Property Text As New TextToolBar
        Public ReadOnly Property Zoom As New ZoomToolBar
    End Class

    ''' <summary>サムネイル一覧（表示しない）。</summary>
    Public Class C1PreviewThumbnailView
        Inherits ListView

        Public Property ThumbnailSize As Size = New Size(96, 96)
        Public Property UseImageAsThumbnail As Boolean
    End Class

    ''' <summary>ページを縦に並べて表示する面。</summary>
    Public Class C1PreviewPane
        Inherits ScrollableControl

        Private Const nGap As Integer = 12
        Private oDoc As C1PrintDocument = Nothing
        Private dZoom As Double = 1.0
        Private oRcts As New List(Of Rectangle)       ' ページの位置（スクロール前、ピクセル）
        Private ReadOnly oCache As New Dictionary(Of Integer, Bitmap)
        Private oPrs As PrinterSettings = Nothing

        ''' <summary>ページ数・表示ページ・倍率が変わった。</summary>
        Friend Event StateChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Me.AutoScroll = True
            Me.BackColor = SystemColors.AppWorkspace
        End Sub

        Public Property Document As Object
            Get
                Return oDoc
            End Get
            Set(ByVal value As Object)
                If oDoc IsNot Nothing Then RemoveHandler oDoc.DocumentChanged, AddressOf Doc_Changed
                oDoc = TryCast(value, C1PrintDocument)
                If oDoc IsNot Nothing Then AddHandler oDoc.DocumentChanged, AddressOf Doc_Changed
                Rebuild()
            End Set
        End Property

        Public Property HideMargins As HideMarginsFlags
        Public Property IntegrateExternalTools As Boolean
        ''' <summary>
        ''' Hand is the only mouse mode here. Nothing in the pane reads this property, and mouse
        ''' down only takes focus. The library's hand mode lets the user drag the pages to scroll;
        ''' this pane scrolls only with the scroll bars and the wheel.
        ''' </summary>
        Public Property MouseMode As MouseModeEnum
        Public Property ZoomMode As ZoomModeEnum = ZoomModeEnum.Custom

        Public Property PrinterSettings As PrinterSettings
            Get
                If oPrs Is Nothing Then oPrs = New PrinterSettings
                Return oPrs
            End Get
            Set(ByVal value As PrinterSettings)
                oPrs = value
            End Set
        End Property

        ''' <summary>表示倍率（1 = 100%）。</summary>
        Public Property ZoomFactor As Double
            Get
                Return dZoom
            End Get
            Set(ByVal value As Double)
                If Double.IsNaN(value) OrElse value <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(ZoomFactor))
                If value < 0.1 Then value = 0.1
                If value > 8 Then value = 8
                Dim nPag As Integer = CurrentPageIndex
                dZoom = value
                Rebuild()
                GoToPage(nPag)
            End Set
        End Property

        Friend ReadOnly Property PageCount As Integer
            Get
                If oDoc Is Nothing OrElse oDoc.IsBuilding Then Return 0
                Return oDoc.Pages.Count
            End Get
        End Property

        ''' <summary>表示中のページ（0 始まり）。</summary>
        Friend ReadOnly Property CurrentPageIndex As Integer
            Get
                Dim nY As Integer = -Me.AutoScrollPosition.Y + Me.ClientSize.Height \ 3
                For i As Integer = oRcts.Count - 1 To 0 Step -1
                    If oRcts(i).Top - nGap <= nY Then Return i
                Next
                Return 0
            End Get
        End Property

        Friend Sub GoToPage(ByVal nIdx As Integer)
            If oRcts.Count = 0 Then Exit Sub
            nIdx = Math.Max(0, Math.Min(oRcts.Count - 1, nIdx))
            Me.AutoScrollPosition = New Point(-Me.AutoScrollPosition.X, oRcts(nIdx).Top - nGap)
            Invalidate()
            RaiseEvent StateChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>印刷ダイアログを出して全ページを印刷する。</summary>
        Public Sub Print()
            If oDoc Is Nothing OrElse PageCount = 0 Then Exit Sub
            Try
                Using oDlg As New PrintDialog
                    oDlg.PrinterSettings = Me.PrinterSettings
                    oDlg.AllowSomePages = False
                    oDlg.UseEXDialog = True
                    If oDlg.ShowDialog(Me.FindForm()) <> DialogResult.OK Then Exit Sub
                    oDoc.Print(oDlg.PrinterSettings)
                End Using
            Catch ex As Exception
                MessageBox.Show(Me.FindForm(), ex.Message, "印刷", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        Private Sub Doc_Changed(ByVal sender As Object, ByVal e As EventArgs)
            Rebuild()
            GoToPage(0)
        End Sub

        Private Function PxPerMm() As Double
            Return 96.0 / 25.4 * dZoom
        End Function

        ' ページの並びを作り直す
        Private Sub Rebuild()
            ClearCache()
            oRcts = New List(Of Rectangle)
            Dim nMaxW As Integer = 0, nY As Integer = nGap
            For i As Integer = 0 To PageCount - 1
                Dim ps As C1PageSettings = oDoc.Pages(i).PageSettings
                Dim nW As Integer = CInt(ps.WidthMm * PxPerMm()), nH As Integer = CInt(ps.HeightMm * PxPerMm())
                oRcts.Add(New Rectangle(0, nY, nW, nH))
                nMaxW = Math.Max(nMaxW, nW)
                nY += nH + nGap
            Next
            Me.AutoScrollMinSize = If(oRcts.Count = 0, Size.Empty, New Size(nMaxW + nGap * 2, nY))
            Invalidate()
            RaiseEvent StateChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ClearCache()
            For Each oBmp As Bitmap In oCache.Values
                oBmp.Dispose()
            Next
            oCache.Clear()
        End Sub

        ' 表示位置（スクロール後）
        Private Function ViewRect(ByVal i As Integer) As Rectangle
            Dim oPr As Rectangle = oRcts(i)
            Dim nAreaW As Integer = Math.Max(Me.ClientSize.Width, Me.AutoScrollMinSize.Width)
            Dim nX As Integer = (nAreaW - oPr.Width) \ 2
            Return New Rectangle(nX + Me.AutoScrollPosition.X, oPr.Y + Me.AutoScrollPosition.Y, oPr.Width, oPr.Height)
        End Function

        Private Function PageBitmap(ByVal i As Integer) As Bitmap
            Dim oBmp As Bitmap = Nothing
            If oCache.TryGetValue(i, oBmp) Then Return oBmp
            ' 遠いページの画像は捨てる
            If oCache.Count >= 12 Then
                Dim nFar As Integer = oCache.Keys.OrderByDescending(Function(k) Math.Abs(k - i)).First()
                oCache(nFar).Dispose()
                oCache.Remove(nFar)
            End If
            oBmp = PageRenderer.RenderPageBitmap(oDoc.Pages(i), CSng(96.0 * dZoom))
            oCache(i) = oBmp
            Return oBmp
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(Me.BackColor)
            For i As Integer = 0 To oRcts.Count - 1
                If i >= PageCount Then Exit For
                Dim oV As Rectangle = ViewRect(i)
                If Not oV.IntersectsWith(e.ClipRectangle) Then Continue For
                e.Graphics.FillRectangle(Brushes.DimGray, New Rectangle(oV.X + 3, oV.Y + 3, oV.Width, oV.Height))
                Try
                    e.Graphics.DrawImageUnscaled(PageBitmap(i), oV.X, oV.Y)
                Catch ex As Exception
                    e.Graphics.FillRectangle(Brushes.White, oV)
                End Try
                e.Graphics.DrawRectangle(Pens.Black, oV.X, oV.Y, oV.Width - 1, oV.Height - 1)
            Next
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
            RaiseEvent StateChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                ZoomFactor = If(e.Delta > 0, dZoom * 1.25, dZoom / 1.25)
                Exit Sub
            End If
            MyBase.OnMouseWheel(e)
            Invalidate()
            RaiseEvent StateChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Me.Focus()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                ClearCache()
                If oDoc IsNot Nothing Then RemoveHandler oDoc.DocumentChanged, AddressOf Doc_Changed
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>ツールバー＋プレビュー面。</summary>
    Public Class C1PrintPreviewControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly oBar As New ToolStrip
        Private ReadOnly aZoom As Integer() = {25, 50, 75, 100, 125, 150, 200, 300, 400}

        Public ReadOnly Property ToolBars As New C1PreviewToolBars
        Public ReadOnly Property PreviewPane As New C1PreviewPane
        Public ReadOnly Property PreviewOutlineView As New TreeView
        Public ReadOnly Property PreviewTextSearchPanel As New Panel
        Public ReadOnly Property PreviewThumbnailView As New C1PreviewThumbnailView

        Public Property AvailablePreviewActions As C1PreviewActionFlags
        Public Property ImageSet As ImageSetEnum
        Public Property NavigationPanelVisible As Boolean
        Public Property StatusBarVisible As Boolean

        Public Sub New()
            oBar.GripStyle = ToolStripGripStyle.Hidden
            oBar.Dock = DockStyle.Top
            With ToolBars
                .Navigation.PageNo.Size = New Size(40, 22)
                .Zoom.ZoomFactor.Size = New Size(48, 22)
                .Zoom.ZoomTool.DropDownItems.AddRange(New ToolStripItem() {.Zoom.ZoomInTool, .Zoom.ZoomOutTool})
                For Each n As Integer In aZoom
                    Dim oItm As New ToolStripMenuItem(n.ToString() & "%") With {.Tag = n}
                    AddHandler oItm.Click, AddressOf ZoomPick_Click
                    .Zoom.DropZoomFactor.DropDownItems.Add(oItm)
                Next
                oBar.Items.AddRange(New ToolStripItem() {
                    .File.Open, .File.Save, .File.Print, .File.PageSetup, .File.Reflow, New ToolStripSeparator,
                    .Navigation.GoFirst, .Navigation.GoPrev, .Navigation.LblPage, .Navigation.PageNo, .Navigation.LblOfPages,
                    .Navigation.GoNext, .Navigation.GoLast, .Navigation.HistoryPrev, .Navigation.HistoryNext, New ToolStripSeparator,
                    .Page.Single, .Page.Continuous, .Page.Facing, .Page.FacingContinuous,
                    .Zoom.ZoomTool, .Zoom.ZoomOut, .Zoom.ZoomFactor, .Zoom.DropZoomFactor, .Zoom.ZoomIn, New ToolStripSeparator,
                    .Text.Hand, .Text.SelectText, .Text.Find})
                AddHandler .File.Print.Click, Sub(s, e) PreviewPane.Print()
                AddHandler .Navigation.GoFirst.Click, Sub(s, e) PreviewPane.GoToPage(0)
                AddHandler .Navigation.GoPrev.Click, Sub(s, e) PreviewPane.GoToPage(PreviewPane.CurrentPageIndex - 1)
                AddHandler .Navigation.GoNext.Click, Sub(s, e) PreviewPane.GoToPage(PreviewPane.CurrentPageIndex + 1)
                AddHandler .Navigation.GoLast.Click, Sub(s, e) PreviewPane.GoToPage(PreviewPane.PageCount - 1)
                AddHandler .Navigation.PageNo.KeyDown, AddressOf PageNo_KeyDown
                AddHandler .Zoom.ZoomIn.Click, Sub(s, e) ZoomBy(1.25)
                AddHandler .Zoom.ZoomOut.Click, Sub(s, e) ZoomBy(1 / 1.25)
                AddHandler .Zoom.ZoomInTool.Click, Sub(s, e) ZoomBy(1.25)
                AddHandler .Zoom.ZoomOutTool.Click, Sub(s, e) ZoomBy(1 / 1.25)
                AddHandler .Zoom.ZoomTool.ButtonClick, Sub(s, e) ZoomBy(1.25)
                AddHandler .Zoom.ZoomFactor.KeyDown, AddressOf ZoomFactor_KeyDown
                AddHandler .Zoom.ZoomFactor.Leave, Sub(s, e) ShowState()
            End With
            PreviewPane.Dock = DockStyle.Fill
            AddHandler PreviewPane.StateChanged, Sub(s, e) ShowState()
            Me.Controls.Add(PreviewPane)
            Me.Controls.Add(oBar)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                ' 画面に載せていない部品
                PreviewOutlineView.Dispose()
                PreviewTextSearchPanel.Dispose()
                PreviewThumbnailView.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ShowState()
        End Sub

        Private Sub ZoomBy(ByVal dMul As Double)
            Try
                PreviewPane.ZoomFactor = PreviewPane.ZoomFactor * dMul
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ZoomPick_Click(ByVal sender As Object, ByVal e As EventArgs)
            PreviewPane.ZoomFactor = CInt(DirectCast(sender, ToolStripItem).Tag) / 100.0
        End Sub

        Private Sub ZoomFactor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.SuppressKeyPress = True
            Dim dPct As Double
            Dim qTxt As String = ToolBars.Zoom.ZoomFactor.Text.Replace("%", "").Trim()
            If Double.TryParse(qTxt, NumberStyles.Float, CultureInfo.InvariantCulture, dPct) AndAlso dPct > 0 Then
                PreviewPane.ZoomFactor = dPct / 100.0
            End If
            ShowState()
        End Sub

        Private Sub PageNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.SuppressKeyPress = True
            Dim nPag As Integer
            If Integer.TryParse(ToolBars.Navigation.PageNo.Text.Trim(), nPag) Then PreviewPane.GoToPage(nPag - 1)
            ShowState()
        End Sub

        ' ページ番号・ページ数・倍率をツールバーに出す
        Private Sub ShowState()
            Dim nCnt As Integer = PreviewPane.PageCount
            With ToolBars.Navigation
                If Not .PageNo.Focused Then .PageNo.Text = If(nCnt = 0, "0", (PreviewPane.CurrentPageIndex + 1).ToString())
                .LblOfPages.Text = "/ " & nCnt.ToString()
            End With
            If Not ToolBars.Zoom.ZoomFactor.Focused Then
                ToolBars.Zoom.ZoomFactor.Text = Math.Round(PreviewPane.ZoomFactor * 100).ToString(CultureInfo.InvariantCulture) & "%"
            End If
        End Sub
    End Class

End Namespace
