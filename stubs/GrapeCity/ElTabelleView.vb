' Stand-in for GrapeCity ElTabelleSheet: the on-screen part of a Sheet.
' A DataGridView in virtual mode shows the Sheet's cell model: it scrolls, selects, resizes
' columns and moves the current cell; every cell and header is painted here from the model
' (check boxes, buttons, images, several header rows). Editing is the Sheet's own edit box.
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace GrapeCity.Win.ElTabelleSheet

    Friend Class SheetGrid
        Inherits DataGridView

        Friend ReadOnly oSheet As Sheet
        Friend oGridLine As GridLine
        Friend oHighlight As Color = Color.Empty
        Friend eSelectionType As SelectionType
        Private nSyncing As Integer
        Private bBulk As Boolean

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
            DoubleBuffered = True
            VirtualMode = True
            Me.ReadOnly = True
            EditMode = DataGridViewEditMode.EditProgrammatically
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            AllowUserToOrderColumns = False
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            MultiSelect = True
            StandardTab = True
            ShowCellToolTips = False
            BackgroundColor = SystemColors.AppWorkspace
            RowTemplate.Height = sheet.nDefaultRowHeight
            EnableHeadersVisualStyles = False
        End Sub

        ' ------------------------------------------------------------
        ' Structure
        ' ------------------------------------------------------------
        Friend Sub SyncColumns()
            nSyncing += 1
            Try
                Dim n = oSheet.MaxColumns
                If n = 0 Then
                    Rows.Clear()
                    Columns.Clear()
                Else
                    Do While Columns.Count > n
                        Columns.RemoveAt(Columns.Count - 1)
                    Loop
                    Do While Columns.Count < n
                        Dim c As New DataGridViewTextBoxColumn()
                        c.SortMode = DataGridViewColumnSortMode.NotSortable
                        c.MinimumWidth = 2
                        Columns.Add(c)
                    Loop
                    For i = 0 To n - 1
                        SyncColumn(i)
                    Next
                End If
            Finally
                nSyncing -= 1
            End Try
            SyncRowCount(RowCount)
        End Sub

        Friend Sub SyncColumn(ByVal i As Integer)
            If i < 0 OrElse i >= Columns.Count Then Return
            nSyncing += 1
            Try
                Dim m = oSheet.ColumnList(i)
                Dim c = Columns(i)
                If m.nWidth >= 2 AndAlso c.Width <> m.nWidth Then c.Width = m.nWidth
                Dim bVisible = Not m.bHidden AndAlso m.nWidth >= 2
                If c.Visible <> bVisible Then
                    Try
                        c.Visible = bVisible
                    Catch ex As InvalidOperationException
                        CurrentCell = Nothing
                        c.Visible = bVisible
                    End Try
                End If
            Finally
                nSyncing -= 1
            End Try
            oSheet.PlaceEditBox()
        End Sub

        Friend Sub SyncRowCount(ByVal nOld As Integer)
            If Columns.Count = 0 Then Return
            nSyncing += 1
            Try
                Dim n = oSheet.MaxRows
                RowTemplate.Height = Math.Max(2, oSheet.nDefaultRowHeight)
                If RowCount <> n Then
                    If n < RowCount AndAlso CurrentCellAddress.Y >= n Then CurrentCell = Nothing
                    RowCount = n
                End If
                ' rows that are not plain get their height / visibility
                Dim nFrom = Math.Min(nOld, n)
                For r = nFrom To n - 1
                    Dim m = oSheet.RowList(r)
                    If m.bHidden OrElse m.nHeight <> RowTemplate.Height Then SyncRow(r)
                Next
            Finally
                nSyncing -= 1
            End Try
            Invalidate()
        End Sub

        Friend Sub SyncRowLayout(ByVal r1 As Integer, ByVal r2 As Integer)
            If Columns.Count = 0 Then Return
            nSyncing += 1
            Try
                For r = Math.Max(0, r1) To Math.Min(r2, RowCount - 1)
                    SyncRow(r)
                Next
            Finally
                nSyncing -= 1
            End Try
            If Not bBulk Then Invalidate()
            oSheet.PlaceEditBox()
        End Sub

        Private Sub SyncRow(ByVal r As Integer)
            Dim m = oSheet.RowList(r)
            Dim gr = Rows(r)
            Dim h = Math.Max(2, m.nHeight)
            If gr.Height <> h Then gr.Height = h
            Dim bVisible = Not m.bHidden AndAlso m.nHeight >= 2
            If gr.Visible <> bVisible Then
                Try
                    gr.Visible = bVisible
                Catch ex As InvalidOperationException
                    CurrentCell = Nothing
                    gr.Visible = bVisible
                End Try
            End If
        End Sub

        Friend Sub SyncHeaders()
            nSyncing += 1
            Try
                Dim w = 0
                For Each hc In oSheet.oRowHeadCols
                    w += hc.Width
                Next
                RowHeadersVisible = oSheet.bRowHeadVisible AndAlso w >= 4
                If w >= 4 Then RowHeadersWidth = w
                Dim h = If(oSheet.nColHeadTotal > 0, oSheet.nColHeadTotal, oSheet.nColHeadRows * oSheet.nColHeadRowHeight)
                ColumnHeadersVisible = oSheet.bColHeadVisible AndAlso h >= 4
                If h >= 4 Then ColumnHeadersHeight = h
                AllowUserToResizeColumns = oSheet.ColumnHeaders.AllowResize
            Finally
                nSyncing -= 1
            End Try
            Invalidate()
        End Sub

        ' ------------------------------------------------------------
        ' Current cell, selection, scrolling
        ' ------------------------------------------------------------
        Friend Sub ShowCurrent(ByVal c As Integer, ByVal r As Integer)
            If c < 0 OrElse r < 0 OrElse c >= Columns.Count OrElse r >= RowCount Then Return
            ' a frozen cell over the scrolled cells is not made the grid's current cell (that would scroll back)
            If FrozenCols().Exists(Function(a) a(0) = c) OrElse FrozenRows().Exists(Function(a) a(0) = r) Then
                ClearSelection()
                Invalidate()
                Return
            End If
            nSyncing += 1
            Try
                If Columns(c).Visible AndAlso Rows(r).Visible Then
                    If CurrentCellAddress.X <> c OrElse CurrentCellAddress.Y <> r Then CurrentCell = Rows(r).Cells(c)
                End If
            Catch ex As Exception
            Finally
                nSyncing -= 1
            End Try
            Invalidate()
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If nSyncing > 0 Then Return
            Dim p = CurrentCellAddress
            If p.X >= 0 AndAlso p.Y >= 0 Then
                p = Anchor(p.X, p.Y)
                oSheet.OnGridCurrentMoved(p.X, p.Y)
            End If
            Invalidate()
        End Sub

        ' A cell of a span stands for the span's top-left cell.
        Private Function Anchor(ByVal c As Integer, ByVal r As Integer) As Point
            Dim sp = oSheet.SpanAt(c, r)
            Return If(sp.IsEmpty, New Point(c, r), sp.Location)
        End Function

        Friend Function TopLeftCell() As Position
            Return New Position(Math.Max(0, FirstDisplayedScrollingColumnIndex), Math.Max(0, FirstDisplayedScrollingRowIndex))
        End Function

        Friend Sub SetTopLeft(ByVal c As Integer, ByVal r As Integer)
            Try
                If r >= 0 AndAlso r < RowCount AndAlso Rows(r).Visible Then FirstDisplayedScrollingRowIndex = r
            Catch ex As Exception
            End Try
            Try
                If c >= 0 AndAlso c < Columns.Count AndAlso Columns(c).Visible Then FirstDisplayedScrollingColumnIndex = c
            Catch ex As Exception
            End Try
        End Sub

        Friend Function BottomRightCell() As Position
            Dim tl = TopLeftCell()
            Dim nRows = 0, nCols = 0
            Try
                nRows = DisplayedRowCount(False)
                nCols = DisplayedColumnCount(False)
            Catch ex As Exception
            End Try
            Dim r = tl.Row, k = 0
            Do While r < RowCount - 1 AndAlso k < nRows - 1
                r += 1
                If Rows(r).Visible Then k += 1
            Loop
            Dim c = tl.Column
            k = 0
            Do While c < Columns.Count - 1 AndAlso k < nCols - 1
                c += 1
                If Columns(c).Visible Then k += 1
            Loop
            Return New Position(c, r)
        End Function

        Friend Sub AddSelection(ByVal rg As Range)
            Dim nVisible = 0, nCovered = 0
            For c = 0 To Columns.Count - 1
                If Columns(c).Visible Then
                    nVisible += 1
                    If c >= rg.FirstColumn AndAlso c <= rg.LastColumn Then nCovered += 1
                End If
            Next
            ' a range over (nearly) every visible column picks whole rows
            Dim bWhole = nCovered > 0 AndAlso nCovered >= nVisible - 2 AndAlso nCovered * 2 > nVisible
            For r = Math.Max(0, rg.FirstRow) To Math.Min(rg.LastRow, RowCount - 1)
                If bWhole Then
                    Rows(r).Selected = True
                Else
                    For c = Math.Max(0, rg.FirstColumn) To Math.Min(rg.LastColumn, Columns.Count - 1)
                        Rows(r).Cells(c).Selected = True
                    Next
                End If
            Next
        End Sub

        Friend Sub ClearAllSelection()
            ClearSelection()
        End Sub

        Friend Function IsRowSelected(ByVal r As Integer) As Boolean
            If r < 0 OrElse r >= RowCount Then Return False
            Dim gr = Rows(r)
            If gr.Selected Then Return True
            For Each c As DataGridViewCell In gr.Cells
                If c.Selected Then Return True
            Next
            Return False
        End Function

        Friend Function CellRect(ByVal c As Integer, ByVal r As Integer) As Rectangle
            If c < 0 OrElse r < 0 OrElse c >= Columns.Count OrElse r >= RowCount Then Return Rectangle.Empty
            If Not Columns(c).Visible OrElse Not Rows(r).Visible Then Return Rectangle.Empty
            Return GetCellDisplayRectangle(c, r, False)
        End Function

        Friend Sub BeginBulk()
            bBulk = True
        End Sub

        Friend Sub EndBulk()
            bBulk = False
            Invalidate()
        End Sub

        Friend Sub InvalidateModelCell(ByVal c As Integer, ByVal r As Integer)
            If bBulk Then Return
            If Not oSheet.SpanAt(c, r).IsEmpty Then
                Invalidate()
            ElseIf c >= 0 AndAlso r >= 0 AndAlso c < Columns.Count AndAlso r < RowCount Then
                InvalidateCell(c, r)
            End If
        End Sub

        Friend Sub InvalidateModelRow(ByVal r As Integer)
            If bBulk Then Return
            If r >= 0 AndAlso r < RowCount Then InvalidateRow(r)
        End Sub

        ' ------------------------------------------------------------
        ' Values (virtual mode) and painting
        ' ------------------------------------------------------------
        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex < oSheet.MaxColumns AndAlso e.RowIndex < oSheet.MaxRows Then
                e.Value = oSheet.ShownText(e.ColumnIndex, e.RowIndex)
            End If
            MyBase.OnCellValueNeeded(e)
        End Sub

        Friend Function CellAlignment(ByVal c As Integer, ByVal r As Integer, ByVal ed As Editor) As DataGridViewContentAlignment
            Dim a = oSheet.ColumnList(c).eAlign
            Select Case a
                Case AlignHorizontal.Center
                    Return DataGridViewContentAlignment.MiddleCenter
                Case AlignHorizontal.Far, AlignHorizontal.Right
                    Return DataGridViewContentAlignment.MiddleRight
                Case AlignHorizontal.Near
                    Return DataGridViewContentAlignment.MiddleLeft
            End Select
            If TypeOf ed Is NumberEditor Then Return DataGridViewContentAlignment.MiddleRight
            If TypeOf ed Is CheckBoxEditor OrElse TypeOf ed Is ButtonEditor Then Return DataGridViewContentAlignment.MiddleCenter
            Return DataGridViewContentAlignment.MiddleLeft
        End Function

        Private Shared Function TextFlags(ByVal a As DataGridViewContentAlignment, ByVal bWrap As Boolean) As TextFormatFlags
            Dim f = TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter
            If bWrap Then f = f Or TextFormatFlags.WordBreak Else f = f Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis
            Select Case a
                Case DataGridViewContentAlignment.MiddleRight
                    f = f Or TextFormatFlags.Right
                Case DataGridViewContentAlignment.MiddleCenter
                    f = f Or TextFormatFlags.HorizontalCenter
                Case Else
                    f = f Or TextFormatFlags.Left
            End Select
            Return f
        End Function

        Private ReadOnly Property LineColor As Color
            Get
                If oGridLine IsNot Nothing AndAlso Not oGridLine.Color.IsEmpty Then Return oGridLine.Color
                Return Color.Silver
            End Get
        End Property

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled Then Return
            Try
                If e.RowIndex < 0 AndAlso e.ColumnIndex >= 0 Then
                    PaintColumnHeader(e.Graphics, e.CellBounds, e.ColumnIndex)
                ElseIf e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
                    PaintRowHeader(e.Graphics, e.CellBounds, e.RowIndex)
                ElseIf e.ColumnIndex < 0 AndAlso e.RowIndex < 0 Then
                    PaintHeaderBox(e.Graphics, e.CellBounds, "", Color.Empty, Color.Empty, TextFormatFlags.HorizontalCenter, Font)
                ElseIf oSheet.SpanAt(e.ColumnIndex, e.RowIndex).IsEmpty Then
                    PaintCell(e.Graphics, e.CellBounds, e.ColumnIndex, e.RowIndex, (e.State And DataGridViewElementStates.Selected) <> 0)
                Else
                    ' a cell of a span shows its part of the top-left cell painted over the whole block
                    Dim sp = oSheet.SpanAt(e.ColumnIndex, e.RowIndex)
                    Dim st = e.Graphics.Save()
                    e.Graphics.SetClip(e.CellBounds, Drawing2D.CombineMode.Intersect)
                    PaintCell(e.Graphics, SpanRect(sp, e.ColumnIndex, e.RowIndex, e.CellBounds), sp.X, sp.Y, (e.State And DataGridViewElementStates.Selected) <> 0)
                    e.Graphics.Restore(st)
                End If
                e.Handled = True
            Catch ex As Exception
                ' leave it to the grid
            End Try
        End Sub

        ' The block of a span on screen, from the bounds of its cell (c, r).
        Private Function SpanRect(ByVal sp As Rectangle, ByVal c As Integer, ByVal r As Integer, ByVal rc As Rectangle) As Rectangle
            Dim x = rc.X, y = rc.Y, w = 0, h = 0
            For i = sp.Left To Math.Min(sp.Right, Columns.Count) - 1
                If Not Columns(i).Visible Then Continue For
                If i < c Then x -= Columns(i).Width
                w += Columns(i).Width
            Next
            For j = sp.Top To Math.Min(sp.Bottom, RowCount) - 1
                If Not Rows(j).Visible Then Continue For
                If j < r Then y -= Rows(j).Height
                h += Rows(j).Height
            Next
            Return New Rectangle(x, y, w, h)
        End Function

        Private Sub PaintHeaderBox(ByVal g As Graphics, ByVal rc As Rectangle, ByVal text As String, ByVal back As Color, ByVal fore As Color, ByVal align As TextFormatFlags, ByVal fnt As Font)
            Using b As New SolidBrush(If(back.IsEmpty, SystemColors.Control, back))
                g.FillRectangle(b, rc)
            End Using
            Using p As New Pen(SystemColors.ControlDark)
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            If text <> "" Then
                Dim t = New Rectangle(rc.X + 2, rc.Y + 1, Math.Max(0, rc.Width - 4), Math.Max(0, rc.Height - 2))
                TextRenderer.DrawText(g, text, fnt, t, If(fore.IsEmpty, SystemColors.ControlText, fore), align Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.WordBreak)
            End If
        End Sub

        Private Shared Function AlignFlags(ByVal a As AlignHorizontal, ByVal dflt As TextFormatFlags) As TextFormatFlags
            Select Case a
                Case AlignHorizontal.Near
                    Return TextFormatFlags.Left
                Case AlignHorizontal.Center
                    Return TextFormatFlags.HorizontalCenter
                Case AlignHorizontal.Far, AlignHorizontal.Right
                    Return TextFormatFlags.Right
            End Select
            Return dflt
        End Function

        Private Sub PaintColumnHeader(ByVal g As Graphics, ByVal rc As Rectangle, ByVal c As Integer)
            Dim n = Math.Max(1, oSheet.nColHeadRows)
            Dim m = oSheet.ColumnList(c)
            Dim fnt = If(oSheet.ColumnHeaders.Font, Font)
            Dim dflt = AlignFlags(oSheet.ColumnHeaders.AlignHorizontal, TextFormatFlags.HorizontalCenter)
            Dim y = rc.Y
            For i = 0 To n - 1
                Dim h = If(i = n - 1, rc.Bottom - y, rc.Height \ n)
                Dim hc As HeaderCell = If(i < m.oHeads.Count, m.oHeads(i), Nothing)
                Dim text As String
                If hc IsNot Nothing AndAlso hc.HasCaption Then
                    text = hc.Caption
                ElseIf i = n - 1 AndAlso Not m.oHeads.Exists(Function(oHc) oHc.HasCaption) Then
                    text = (c + 1).ToString()
                Else
                    text = ""
                End If
                Dim back = If(hc Is Nothing, Color.Empty, hc.BackColor)
                Dim fore = If(hc Is Nothing, Color.Empty, hc.ForeColor)
                Dim al = AlignFlags(If(hc Is Nothing, AlignHorizontal.NotSet, hc.AlignHorizontal), dflt)
                PaintHeaderBox(g, New Rectangle(rc.X, y, rc.Width, h), text, back, fore, al, fnt)
                y += h
            Next
        End Sub

        Private Sub PaintRowHeader(ByVal g As Graphics, ByVal rc As Rectangle, ByVal r As Integer)
            Dim m = oSheet.RowList(r)
            Dim fnt = If(oSheet.RowHeaders.Font, Font)
            Dim dflt = AlignFlags(oSheet.RowHeaders.AlignHorizontal, TextFormatFlags.HorizontalCenter)
            Dim x = rc.X
            Dim n = oSheet.oRowHeadCols.Count
            For i = 0 To n - 1
                Dim w = If(i = n - 1, rc.Right - x, oSheet.oRowHeadCols(i).Width)
                Dim hc As HeaderCell = If(m.oHeads IsNot Nothing AndAlso i < m.oHeads.Count, m.oHeads(i), Nothing)
                Dim text As String
                If hc IsNot Nothing AndAlso hc.HasCaption Then
                    text = hc.Caption
                ElseIf i = n - 1 AndAlso (m.oHeads Is Nothing OrElse Not m.oHeads.Exists(Function(oHc) oHc.HasCaption)) Then
                    text = (r + 1).ToString()
                Else
                    text = ""
                End If
                Dim back = If(hc Is Nothing, Color.Empty, hc.BackColor)
                Dim fore = If(hc Is Nothing, Color.Empty, hc.ForeColor)
                Dim al = AlignFlags(If(hc Is Nothing, AlignHorizontal.NotSet, hc.AlignHorizontal), dflt)
                If Rows(r).Selected Then back = SystemColors.ControlDark
                PaintHeaderBox(g, New Rectangle(x, rc.Y, Math.Max(0, w), rc.Height), text, back, fore, al, fnt)
                x += w
            Next
        End Sub

        Private Sub PaintCell(ByVal g As Graphics, ByVal rc As Rectangle, ByVal c As Integer, ByVal r As Integer, ByVal bSelected As Boolean)
            If c >= oSheet.MaxColumns OrElse r >= oSheet.MaxRows Then Return
            Dim ed = oSheet.EffectiveEditor(c, r)
            Dim bActive = (c = oSheet.ActiveColumnIndex AndAlso r = oSheet.ActiveRowIndex)
            Dim bEnabled = oSheet.IsEnabled(c, r)
            Dim back = oSheet.EffectiveBackColor(c, r)
            If back.IsEmpty Then back = SystemColors.Window
            Dim fore = oSheet.EffectiveForeColor(c, r)
            If fore.IsEmpty Then fore = SystemColors.WindowText
            If Not bEnabled Then fore = SystemColors.GrayText
            If bSelected AndAlso Not bActive Then
                Dim hl = If(oHighlight.IsEmpty, SystemColors.Highlight, oHighlight)
                If oHighlight.IsEmpty Then
                    back = Color.FromArgb((back.R + hl.R * 2) \ 3, (back.G + hl.G * 2) \ 3, (back.B + hl.B * 2) \ 3)
                    fore = SystemColors.HighlightText
                Else
                    back = hl
                End If
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            Dim inner = New Rectangle(rc.X + 2, rc.Y + 1, Math.Max(0, rc.Width - 5), Math.Max(0, rc.Height - 3))
            Dim fnt = oSheet.EffectiveFont(c, r)
            Dim kind = If(ed Is Nothing, CellKind.Text, ed.Kind)
            Dim bEditingHere = oSheet.IsEditingCell(c, r)
            Select Case kind
                Case CellKind.Check
                    Dim v = oSheet.DisplayValue(c, r)
                    Dim bOn = v IsNot Nothing AndAlso CBool(v)
                    Dim sz = Math.Min(13, Math.Min(inner.Width, inner.Height))
                    If sz > 3 Then
                        Dim al = CellAlignment(c, r, ed)
                        Dim x As Integer
                        If al = DataGridViewContentAlignment.MiddleLeft Then
                            x = inner.X
                        ElseIf al = DataGridViewContentAlignment.MiddleRight Then
                            x = inner.Right - sz
                        Else
                            x = inner.X + (inner.Width - sz) \ 2
                        End If
                        Dim st = ButtonState.Flat Or If(bOn, ButtonState.Checked, ButtonState.Normal)
                        If Not bEnabled Then st = st Or ButtonState.Inactive
                        ControlPaint.DrawCheckBox(g, New Rectangle(x, inner.Y + (inner.Height - sz) \ 2, sz, sz), st)
                    End If
                Case CellKind.Button
                    Dim btn = New Rectangle(rc.X + 1, rc.Y + 1, Math.Max(0, rc.Width - 3), Math.Max(0, rc.Height - 3))
                    If btn.Width > 2 AndAlso btn.Height > 2 Then
                        ControlPaint.DrawButton(g, btn, If(bEnabled, ButtonState.Normal, ButtonState.Inactive))
                        Dim cap = DirectCast(ed, ButtonEditor).Text
                        If cap = "" Then cap = oSheet.DisplayText(c, r)
                        TextRenderer.DrawText(g, cap, fnt, btn, If(bEnabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
                    End If
                Case CellKind.Image
                    Dim ie = TryCast(ed, ImageEditor)
                    If ie IsNot Nothing AndAlso ie.Image IsNot Nothing Then
                        DrawImage(g, ie.Image, inner, ie.DisplayMode = ImageDisplayMode.Stretch, ie.MaintainScale)
                    End If
                Case Else
                    If Not bEditingHere Then
                        Dim bc = TryCast(ed, BarCodeEditor)
                        Dim s = oSheet.ShownText(c, r)
                        If bc IsNot Nothing AndAlso s <> "" Then
                            bc.Value = s
                            Try
                                Using bmp = bc.CreateBitmap(96)
                                    DrawImage(g, bmp, inner, True, True)
                                End Using
                            Catch ex As Exception
                            End Try
                        ElseIf s <> "" Then
                            Dim bWrap = s.Contains(vbLf) OrElse rc.Height > fnt.Height * 2
                            TextRenderer.DrawText(g, s, fnt, inner, fore, TextFlags(CellAlignment(c, r, ed), bWrap))
                        End If
                        If kind = CellKind.Combo AndAlso bActive AndAlso inner.Width > 16 Then
                            Dim arrow = New Rectangle(rc.Right - 16, rc.Y + 1, 15, Math.Max(0, rc.Height - 3))
                            ControlPaint.DrawComboButton(g, arrow, If(oSheet.CanEdit(c, r), ButtonState.Normal, ButtonState.Inactive))
                        End If
                    End If
            End Select
            ' grid lines
            Using p As New Pen(LineColor)
                If oGridLine IsNot Nothing AndAlso oGridLine.Style = GridLineStyle.Dotted Then p.DashStyle = Drawing2D.DashStyle.Dot
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            ' the active cell's frame
            If bActive Then
                Dim col = If(oSheet.ActiveBorder IsNot Nothing AndAlso Not oSheet.ActiveBorder.Color.IsEmpty, oSheet.ActiveBorder.Color, Color.Black)
                Using p As New Pen(col, 2)
                    If Not Focused AndAlso Not ContainsFocus Then p.DashStyle = Drawing2D.DashStyle.Dot
                    g.DrawRectangle(p, rc.X + 1, rc.Y + 1, rc.Width - 3, rc.Height - 3)
                End Using
            End If
        End Sub

        Private Shared Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal rc As Rectangle, ByVal bStretch As Boolean, ByVal bKeepScale As Boolean)
            If rc.Width <= 0 OrElse rc.Height <= 0 Then Return
            Dim w = img.Width, h = img.Height
            If bStretch AndAlso Not bKeepScale Then
                g.DrawImage(img, rc)
                Return
            End If
            If bStretch OrElse w > rc.Width OrElse h > rc.Height Then
                Dim k = Math.Min(rc.Width / CDbl(w), rc.Height / CDbl(h))
                w = CInt(w * k) : h = CInt(h * k)
            End If
            g.DrawImage(img, New Rectangle(rc.X + (rc.Width - w) \ 2, rc.Y + (rc.Height - h) \ 2, w, h))
        End Sub

        ' ------------------------------------------------------------
        ' Frozen columns / rows (the sheet's FreezeColumns / FreezeRows). Mono's grid scrolls every column
        ' and row (it ignores Frozen), so while it is scrolled the frozen ones are painted again at their
        ' place over the cells scrolled under them, and a click there is theirs.
        ' ------------------------------------------------------------
        Private ReadOnly Property CellsLeft As Integer
            Get
                Return If(RowHeadersVisible, RowHeadersWidth, 0) + BorderSize
            End Get
        End Property

        Private ReadOnly Property CellsTop As Integer
            Get
                Return If(ColumnHeadersVisible, ColumnHeadersHeight, 0) + BorderSize
            End Get
        End Property

        Private ReadOnly Property BorderSize As Integer
            Get
                Return If(BorderStyle = BorderStyle.None, 0, If(BorderStyle = BorderStyle.Fixed3D, 2, 1))
            End Get
        End Property

        ' The frozen columns when the grid is scrolled sideways: {column, x, width} each.
        Private Function FrozenCols() As List(Of Integer())
            Return FrozenBands(HorizontalScrollingOffset, CellsLeft, Math.Min(oSheet.FreezeColumns, Columns.Count), Function(c) Columns(c).Visible, Function(c) Columns(c).Width)
        End Function

        ' The frozen rows when the grid is scrolled down: {row, y, height} each.
        Private Function FrozenRows() As List(Of Integer())
            Return FrozenBands(VerticalScrollingOffset, CellsTop, Math.Min(oSheet.FreezeRows, RowCount), Function(r) Rows.SharedRow(r).Visible, Function(r) Rows.SharedRow(r).Height)
        End Function

        ' The first nCount visible columns or rows laid one after the other from nStart, once the grid is scrolled on that axis.
        Private Shared Function FrozenBands(ByVal nOffset As Integer, ByVal nStart As Integer, ByVal nCount As Integer, ByVal fnVisible As Func(Of Integer, Boolean), ByVal fnSize As Func(Of Integer, Integer)) As List(Of Integer())
            Dim a As New List(Of Integer())
            If nOffset <= 0 Then Return a
            Dim n = nStart
            For i = 0 To nCount - 1
                If Not fnVisible(i) Then Continue For
                a.Add({i, n, fnSize(i)})
                n += fnSize(i)
            Next
            Return a
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim aCol = FrozenCols(), aRow = FrozenRows()
            If aCol.Count = 0 AndAlso aRow.Count = 0 Then Return
            Dim g = e.Graphics
            ' where the grid shows its columns and rows now; the frozen ones at their own place, last
            Dim aScrCol As New List(Of Integer())
            Dim x = CellsLeft - HorizontalScrollingOffset
            For c = 0 To Columns.Count - 1
                If Not Columns(c).Visible Then Continue For
                If Not aCol.Exists(Function(a) a(0) = c) AndAlso x + Columns(c).Width > CellsLeft AndAlso x < ClientSize.Width Then aScrCol.Add({c, x, Columns(c).Width})
                x += Columns(c).Width
            Next
            aScrCol.AddRange(aCol)
            ' (rows scroll whole: the row that holds the offset is the first on screen)
            Dim aScrRow As New List(Of Integer())
            Dim y = CellsTop, nAbove = 0
            For r = 0 To RowCount - 1
                If y >= ClientSize.Height Then Exit For
                Dim oRow = Rows.SharedRow(r)
                If Not oRow.Visible Then Continue For
                If nAbove + oRow.Height <= VerticalScrollingOffset Then
                    nAbove += oRow.Height
                    Continue For
                End If
                If Not aRow.Exists(Function(a) a(0) = r) Then aScrRow.Add({r, y, oRow.Height})
                y += oRow.Height
            Next
            aScrRow.AddRange(aRow)
            Dim st = g.Save()
            Try
                For Each a In aCol
                    If ColumnHeadersVisible Then PaintColumnHeader(g, New Rectangle(a(1), CellsTop - ColumnHeadersHeight, a(2), ColumnHeadersHeight), a(0))
                Next
                For Each a In aRow
                    If RowHeadersVisible Then PaintRowHeader(g, New Rectangle(CellsLeft - RowHeadersWidth, a(1), RowHeadersWidth, a(2)), a(0))
                Next
                g.SetClip(New Rectangle(CellsLeft, CellsTop, ClientSize.Width - CellsLeft, ClientSize.Height - CellsTop), Drawing2D.CombineMode.Intersect)
                For Each ar In aScrRow
                    For Each ac In aScrCol
                        If aRow.Contains(ar) OrElse aCol.Contains(ac) Then PaintCell(g, New Rectangle(ac(1), ar(1), ac(2), ar(2)), ac(0), ar(0), Rows(ar(0)).Cells(ac(0)).Selected)
                    Next
                Next
            Finally
                g.Restore(st)
            End Try
        End Sub

        ' The frozen cell painted at a point over the scrolled cells, or (-1, -1).
        Private Function FrozenHit(ByVal pt As Point) As Point
            Dim c = -1, r = -1
            For Each a In FrozenCols()
                If pt.X >= a(1) AndAlso pt.X < a(1) + a(2) Then c = a(0)
            Next
            For Each a In FrozenRows()
                If pt.Y >= a(1) AndAlso pt.Y < a(1) + a(2) Then r = a(0)
            Next
            If c < 0 AndAlso r < 0 Then Return New Point(-1, -1)
            Dim h = HitTest(pt.X, pt.Y)
            If c < 0 Then c = h.ColumnIndex
            If r < 0 Then r = h.RowIndex
            If c < 0 OrElse r < 0 OrElse c >= oSheet.MaxColumns OrElse r >= oSheet.MaxRows Then Return New Point(-1, -1)
            Return New Point(c, r)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim p = FrozenHit(e.Location)
            If p.X < 0 Then
                MyBase.OnMouseDown(e)
                Return
            End If
            Focus()
            If e.Button = MouseButtons.Left Then oSheet.MoveActive(p.X, p.Y)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim p = FrozenHit(e.Location)
            If p.X < 0 Then
                MyBase.OnMouseUp(e)
                Return
            End If
            If e.Button = MouseButtons.Left Then CellClicked(p.X, p.Y)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim p = FrozenHit(e.Location)
            If p.X < 0 Then
                MyBase.OnMouseDoubleClick(e)
                Return
            End If
            If e.Button <> MouseButtons.Left Then Return
            oSheet.RaiseCellDoubleClick(p.X, p.Y)
            oSheet.BeginEdit(Nothing)
        End Sub

        ' ------------------------------------------------------------
        ' Mouse
        ' ------------------------------------------------------------
        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            If e.ColumnIndex >= oSheet.MaxColumns OrElse e.RowIndex >= oSheet.MaxRows Then Return
            Dim p = Anchor(e.ColumnIndex, e.RowIndex)
            CellClicked(p.X, p.Y)
        End Sub

        ' A left click on cell (c, r): check boxes and buttons act, CellClick, and the edit starts where a click starts it.
        Private Sub CellClicked(ByVal c As Integer, ByVal r As Integer)
            If c <> oSheet.ActiveColumnIndex OrElse r <> oSheet.ActiveRowIndex Then Return
            Dim ed = oSheet.EffectiveEditor(c, r)
            Dim kind = If(ed Is Nothing, CellKind.Text, ed.Kind)
            If kind = CellKind.Check OrElse kind = CellKind.Button Then
                oSheet.ActivateCell(c, r)
            End If
            oSheet.RaiseCellClick(c, r)
            oSheet.dLastCellClick = DateTime.Now
            If kind = CellKind.Combo AndAlso oSheet.CanEdit(c, r) Then
                oSheet.BeginEdit(Nothing)
            ElseIf oSheet.EditType = EditType.SingleClick AndAlso kind = CellKind.Text AndAlso ModifierKeys = Keys.None Then
                oSheet.BeginEdit(Nothing)
            End If
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            If e.Button <> MouseButtons.Left OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            If e.ColumnIndex >= oSheet.MaxColumns OrElse e.RowIndex >= oSheet.MaxRows Then Return
            Dim p = Anchor(e.ColumnIndex, e.RowIndex)
            oSheet.RaiseCellDoubleClick(p.X, p.Y)
            oSheet.BeginEdit(Nothing)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            oSheet.GridClick(e)
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If nSyncing > 0 Then Return
            Dim i = e.Column.Index
            If i >= 0 AndAlso i < oSheet.MaxColumns Then
                oSheet.ColumnList(i).nWidth = e.Column.Width
                oSheet.PlaceEditBox()
                oSheet.RaiseColumnWidthChanged(i)
            End If
        End Sub

        Protected Overrides Sub OnScroll(e As ScrollEventArgs)
            MyBase.OnScroll(e)
            If oSheet.FreezeColumns > 0 OrElse oSheet.FreezeRows > 0 Then Invalidate()
            oSheet.PlaceEditBox()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If oSheet IsNot Nothing Then oSheet.PlaceEditBox()
        End Sub

        ' ------------------------------------------------------------
        ' Keys: the Sheet's handlers first, then its shortcuts, then the grid's own moves
        ' ------------------------------------------------------------
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    Return True
                Case Keys.Tab
                    Return oSheet.ProcessTabKey
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter, Keys.Escape
                    Dim e As New KeyEventArgs(keyData)
                    OnKeyDown(e)
                    If e.Handled Then Return True
                Case Keys.Tab
                    If oSheet.ProcessTabKey Then
                        Dim e As New KeyEventArgs(keyData)
                        OnKeyDown(e)
                        Return True
                    End If
                    oSheet.CommitEdit(False)
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
            ' the grid's own handling of keys the sheet has not taken
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Escape, Keys.Delete, Keys.F2, Keys.Space
                    Return True
            End Select
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            oSheet.GridKeyDown(e)
            If e.Handled Then Return
            If oSheet.ProcessSheetKey(e.KeyData) Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            oSheet.GridKeyPress(e)
            If e.Handled Then Return
            If Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> " "c OrElse (e.KeyChar = " "c AndAlso oSheet.CanEdit(oSheet.ActiveColumnIndex, oSheet.ActiveRowIndex) AndAlso Not IsSpaceKind()) Then
                If oSheet.BeginEdit(e.KeyChar.ToString()) Then
                    e.Handled = True
                    Return
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Private Function IsSpaceKind() As Boolean
            Dim c = oSheet.ActiveColumnIndex, r = oSheet.ActiveRowIndex
            If c >= oSheet.MaxColumns OrElse r >= oSheet.MaxRows Then Return True
            Dim ed = oSheet.EffectiveEditor(c, r)
            Return ed IsNot Nothing AndAlso (ed.Kind = CellKind.Check OrElse ed.Kind = CellKind.Button)
        End Function

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            oSheet.GridKeyUp(e)
            If e.Handled Then Return
            MyBase.OnKeyUp(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
    End Class

End Namespace
