' Stand-in for GrapeCity ElTabelleSheet's Sheet: the spreadsheet-like grid every form uses.
' The Sheet keeps its own cell model (columns, rows, cells with value, editor, colours, lock,
' enabled, tag) and shows it through a DataGridView in virtual mode (ElTabelleView.vb), which
' only paints and scrolls; editing is done by the Sheet's own edit box over the grid.
' Positions and ranges are 0-based. CellPosition / CellRange select what CellText, CellValue,
' CellEditor and the colours act on.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace GrapeCity.Win.ElTabelleSheet

    ''' <summary>
    ''' Holds its own grid model, made of columns, rows and per-cell data created only when first
    ''' written, and shows it through a SheetGrid child that paints it, while a TextBox or ComboBox
    ''' that the Sheet lays over the active cell does the editing. Editor, font, colours and lock
    ''' are taken from the cell first, then its row, then its column. Values pass through the
    ''' effective Editor's ToValue or TextToValue before they are stored, and ValueChanged fires
    ''' only when the stored value really changes. Many operations that reshape the grid, move the
    ''' active cell or write blocks first call CommitEdit, which stores what is in the edit box.
    ''' </summary>
    <ToolboxItem(True)>
    Public Class Sheet
        Inherits ContainerControl
        Implements ISupportInitialize

        ' ---- model ----
        Friend ReadOnly ColumnList As New List(Of Column)
        Friend ReadOnly RowList As New List(Of Row)
        Friend nDefaultRowHeight As Integer = 20
        Friend nColHeadRows As Integer = 1
        Friend nColHeadRowHeight As Integer = 20
        Friend nColHeadTotal As Integer = -1
        Friend bColHeadVisible As Boolean = True
        Friend bRowHeadVisible As Boolean = True
        Friend ReadOnly oRowHeadCols As New List(Of HeaderColumn)
        Friend ReadOnly oSpans As New List(Of Rectangle)           ' blocks shown as one cell (X,Y = column,row of the top-left cell)
        Private ReadOnly oColumnsApi As ColumnCollection
        Private ReadOnly oRowsApi As RowCollection
        Private ReadOnly oColHeads As ColumnHeaderCollection
        Private ReadOnly oRowHeads As RowHeaderCollection
        Private ReadOnly oCornerHeads As CornerHeaderCollection
        Private ReadOnly oShortCuts As New ShortCutCollection
        Private ReadOnly oCalendar As New DropDownCalendarSettings
        Private oCellPos As New Position(0, 0)
        Private oCellRange As New Range(0, 0, 0, 0)
        Private bRangeMode As Boolean
        Private nActCol As Integer
        Private nActRow As Integer
        Private bRedraw As Boolean = True
        Private bProtect As Boolean = True
        Private bVirtual As Boolean
        Private nFreezeCols As Integer
        Private nFreezeRows As Integer
        Private oDocument As PrintDocument
        Private oData As SheetData

        ' ---- view ----
        Friend ReadOnly oGrid As SheetGrid
        Private oEditBox As Control
        Private oTextBox As TextBox
        Private oComboBox As ComboBox
        Private oEditEditor As Editor
        Private nEditCol As Integer = -1
        Private nEditRow As Integer = -1
        Private bCommitting As Boolean

        ' ---- events ----
        Public Event CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs)
        Public Event LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs)
        Public Event ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs)
        Public Event CellClick(ByVal sender As Object, ByVal e As ClickEventArgs)
        Public Event CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs)
        Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)
        Public Event CellValueNeeded(ByVal sender As Object, ByVal e As CellValueEventArgs)

        Public Sub New()
            oColumnsApi = New ColumnCollection(Me)
            oRowsApi = New RowCollection(Me)
            oColHeads = New ColumnHeaderCollection(Me)
            oRowHeads = New RowHeaderCollection(Me)
            oCornerHeads = New CornerHeaderCollection(Me)
            oRowHeadCols.Add(New HeaderColumn(Me, 40))
            SetStyle(ControlStyles.Selectable, False)
            MyBase.BackColor = SystemColors.AppWorkspace
            oGrid = New SheetGrid(Me)
            oGrid.Dock = DockStyle.Fill
            Controls.Add(oGrid)
            SyncHeaderSizes()
        End Sub

        ' ================================================================
        ' ISupportInitialize (designer BeginInit / EndInit)
        ' ================================================================
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' ================================================================
        ' Designer data
        ' ================================================================
        ' The layout from the form's resources; Nothing leaves the grid as it is.
        Public Property Data As SheetData
            Get
                Return oData
            End Get
            Set(value As SheetData)
                oData = value
                If value IsNot Nothing Then value.ApplyTo(Me)
            End Set
        End Property

        ' ================================================================
        ' Shape
        ' ================================================================
        Public Property MaxColumns As Integer
            Get
                Return ColumnList.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value = ColumnList.Count Then Return
                CommitEdit(False)
                Do While ColumnList.Count < value
                    ColumnList.Add(New Column(Me))
                Loop
                If ColumnList.Count > value Then
                    ColumnList.RemoveRange(value, ColumnList.Count - value)
                    For Each r In RowList
                        If r.oCells IsNot Nothing AndAlso r.oCells.Length > value Then ReDim Preserve r.oCells(Math.Max(0, value) - 1)
                    Next
                End If
                If nActCol >= value Then nActCol = Math.Max(0, value - 1)
                oGrid.SyncColumns()
            End Set
        End Property

        Public Property MaxRows As Integer
            Get
                Return RowList.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value = RowList.Count Then Return
                CommitEdit(False)
                Dim nOld = RowList.Count
                If value > nOld Then
                    For i = nOld To value - 1
                        RowList.Add(New Row(Me, nDefaultRowHeight) With {.nIndex = i})
                    Next
                Else
                    RowList.RemoveRange(value, nOld - value)
                End If
                If nActRow >= value Then nActRow = Math.Max(0, value - 1)
                oGrid.SyncRowCount(nOld)
            End Set
        End Property

        Public ReadOnly Property Columns As ColumnCollection
            Get
                Return oColumnsApi
            End Get
        End Property

        Public ReadOnly Property Rows As RowCollection
            Get
                Return oRowsApi
            End Get
        End Property

        Public ReadOnly Property ColumnHeaders As ColumnHeaderCollection
            Get
                Return oColHeads
            End Get
        End Property

        Public ReadOnly Property RowHeaders As RowHeaderCollection
            Get
                Return oRowHeads
            End Get
        End Property

        Public ReadOnly Property CornerHeaders As CornerHeaderCollection
            Get
                Return oCornerHeads
            End Get
        End Property

        Friend Function RowHeaderColumn(ByVal index As Integer) As HeaderColumn
            Do While oRowHeadCols.Count <= index
                oRowHeadCols.Add(New HeaderColumn(Me, 40))
            Loop
            Return oRowHeadCols(index)
        End Function

        ' Inserts an empty row at row; the rows below move down and the last row drops off (MaxRows stays).
        Public Sub InsertRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowList.Count Then Throw New ArgumentOutOfRangeException("row")
            CommitEdit(False)
            RowList.Insert(row, New Row(Me, nDefaultRowHeight))
            RowList.RemoveAt(RowList.Count - 1)
            Renumber(row)
            oGrid.SyncRowLayout(row, RowList.Count - 1)
        End Sub

        ' Removes row; the rows below move up and an empty row comes in at the bottom (MaxRows stays).
        Public Sub RemoveRow(ByVal row As Integer)
            If row < 0 OrElse row >= RowList.Count Then Throw New ArgumentOutOfRangeException("row")
            CommitEdit(False)
            RowList.RemoveAt(row)
            RowList.Add(New Row(Me, nDefaultRowHeight))
            Renumber(row)
            oGrid.SyncRowLayout(row, RowList.Count - 1)
        End Sub

        Private Sub Renumber(ByVal from As Integer)
            For i = from To RowList.Count - 1
                RowList(i).nIndex = i
            Next
        End Sub

        Friend Sub SetAllRowsHeight(ByVal height As Integer)
            nDefaultRowHeight = Math.Max(1, height)
            For Each r In RowList
                r.nHeight = nDefaultRowHeight
            Next
            oGrid.SyncRowLayout(0, RowList.Count - 1)
        End Sub

        ' Last row that holds a value (Column = last column with a value in any row); (-1,-1) when empty.
        Public ReadOnly Property LastDataPosition As Position
            Get
                Dim nLastRow = -1
                Dim nLastCol = -1
                For r = 0 To RowList.Count - 1
                    Dim a = RowList(r).oCells
                    If a Is Nothing Then Continue For
                    For c = 0 To Math.Min(a.Length, ColumnList.Count) - 1
                        If a(c) IsNot Nothing AndAlso a(c).Value IsNot Nothing Then
                            nLastRow = r
                            If c > nLastCol Then nLastCol = c
                        End If
                    Next
                Next
                Return New Position(nLastCol, nLastRow)
            End Get
        End Property

        ' ================================================================
        ' Cell model
        ' ================================================================
        Friend Function CellAt(ByVal col As Integer, ByVal row As Integer, ByVal create As Boolean) As CellData
            If col < 0 OrElse col >= ColumnList.Count Then Throw New ArgumentOutOfRangeException("column")
            If row < 0 OrElse row >= RowList.Count Then Throw New ArgumentOutOfRangeException("row")
            Return RowList(row).GetCell(col, create)
        End Function

        ' The span that holds a cell, or an empty rectangle.
        Friend Function SpanAt(ByVal col As Integer, ByVal row As Integer) As Rectangle
            For Each sp In oSpans
                If sp.Contains(col, row) Then Return sp
            Next
            Return Rectangle.Empty
        End Function

        Friend Function EffectiveEditor(ByVal col As Integer, ByVal row As Integer) As Editor
            Dim d = CellAt(col, row, False)
            If d IsNot Nothing AndAlso d.Editor IsNot Nothing Then Return d.Editor
            If RowList(row).oEditor IsNot Nothing Then Return RowList(row).oEditor
            Return ColumnList(col).oEditor
        End Function

        Friend Function EffectiveFont(ByVal col As Integer, ByVal row As Integer) As Font
            Dim d = CellAt(col, row, False)
            If d IsNot Nothing AndAlso d.Font IsNot Nothing Then Return d.Font
            If RowList(row).oFont IsNot Nothing Then Return RowList(row).oFont
            If ColumnList(col).oFont IsNot Nothing Then Return ColumnList(col).oFont
            Return Font
        End Function

        Friend Function EffectiveBackColor(ByVal col As Integer, ByVal row As Integer) As Color
            Dim d = CellAt(col, row, False)
            If d IsNot Nothing AndAlso Not d.BackColor.IsEmpty Then Return d.BackColor
            If Not RowList(row).oBack.IsEmpty Then Return RowList(row).oBack
            If Not ColumnList(col).oBack.IsEmpty Then Return ColumnList(col).oBack
            Return Color.Empty
        End Function

        Friend Function EffectiveForeColor(ByVal col As Integer, ByVal row As Integer) As Color
            Dim d = CellAt(col, row, False)
            If d IsNot Nothing AndAlso Not d.ForeColor.IsEmpty Then Return d.ForeColor
            If Not RowList(row).oFore.IsEmpty Then Return RowList(row).oFore
            If Not ColumnList(col).oFore.IsEmpty Then Return ColumnList(col).oFore
            Return Color.Empty
        End Function

        Friend Function IsLocked(ByVal col As Integer, ByVal row As Integer) As Boolean
            Dim d = CellAt(col, row, False)
            Dim n = -1
            If d IsNot Nothing Then n = d.Lock
            If n = -1 Then n = RowList(row).nLock
            If n = -1 Then n = ColumnList(col).nLock
            Return bProtect AndAlso n = 1
        End Function

        Friend Function IsEnabled(ByVal col As Integer, ByVal row As Integer) As Boolean
            Dim d = CellAt(col, row, False)
            Return d Is Nothing OrElse d.Enabled
        End Function

        Friend Sub SetCellEditor(ByVal col As Integer, ByVal row As Integer, ByVal ed As Editor)
            Dim d = CellAt(col, row, True)
            If d.Editor Is ed Then Return
            ' the editor being edited with, set again (the code's "操作の確定"), keeps the edit open
            If IsEditingCell(col, row) AndAlso ed IsNot oEditEditor Then CommitEdit(False)
            d.Editor = ed
            InvalidateCell(col, row)
        End Sub

        Friend Function GetCellValue(ByVal col As Integer, ByVal row As Integer) As Object
            Dim d = CellAt(col, row, False)
            If d Is Nothing OrElse d.Value Is Nothing Then Return Nothing
            Dim ed = EffectiveEditor(col, row)
            If ed Is Nothing Then Return d.Value
            Return ed.ToValue(d.Value)
        End Function

        Friend Function GetCellText(ByVal col As Integer, ByVal row As Integer) As String
            Dim d = CellAt(col, row, False)
            Dim ed = EffectiveEditor(col, row)
            Dim v As Object = Nothing
            If d IsNot Nothing Then v = d.Value
            If ed Is Nothing Then
                If v Is Nothing Then Return ""
                Return Convert.ToString(v)
            End If
            Dim lbl = TryCast(ed, LabelEditor)
            If lbl IsNot Nothing AndAlso v Is Nothing Then Return lbl.qCaption
            Return ed.ToText(ed.ToValue(v))
        End Function

        ' What the grid paints or prints: the display text, masked in a password cell.
        Friend Function ShownText(ByVal col As Integer, ByVal row As Integer) As String
            Dim te = TryCast(EffectiveEditor(col, row), TextEditor)
            If te Is Nothing Then Return DisplayText(col, row)
            Return te.MaskText(DisplayText(col, row))
        End Function

        ' The text to show for a cell (virtual mode asks CellValueNeeded first: what it gives wins over a written value).
        Friend Function DisplayText(ByVal col As Integer, ByVal row As Integer) As String
            If bVirtual Then
                Dim e As New CellValueEventArgs(New Position(col, row))
                RaiseEvent CellValueNeeded(Me, e)
                If e.Value IsNot Nothing AndAlso Not TypeOf e.Value Is DBNull Then
                    Dim ed = EffectiveEditor(col, row)
                    If ed Is Nothing Then Return Convert.ToString(e.Value)
                    Return ed.ToText(ed.ToValue(e.Value))
                End If
            End If
            Return GetCellText(col, row)
        End Function

        Friend Function DisplayValue(ByVal col As Integer, ByVal row As Integer) As Object
            If bVirtual Then
                Dim e As New CellValueEventArgs(New Position(col, row))
                RaiseEvent CellValueNeeded(Me, e)
                If e.Value IsNot Nothing AndAlso Not TypeOf e.Value Is DBNull Then
                    Dim ed = EffectiveEditor(col, row)
                    If ed Is Nothing Then Return e.Value
                    Return ed.ToValue(e.Value)
                End If
            End If
            Return GetCellValue(col, row)
        End Function

        ' Stores a value; returns True when it changed. bEvent raises ValueChanged.
        Friend Function SetCellValue(ByVal col As Integer, ByVal row As Integer, ByVal v As Object, ByVal bEvent As Boolean) As Boolean
            Dim ed = EffectiveEditor(col, row)
            Dim nv As Object
            If ed Is Nothing Then
                nv = If(TypeOf v Is DBNull, Nothing, v)
                If TypeOf nv Is String AndAlso CStr(nv) = "" Then nv = Nothing
            Else
                nv = ed.ToValue(v)
            End If
            Return StoreValue(col, row, nv, bEvent)
        End Function

        Friend Function SetCellText(ByVal col As Integer, ByVal row As Integer, ByVal s As String, ByVal bEvent As Boolean) As Boolean
            Dim ed = EffectiveEditor(col, row)
            Dim nv As Object
            If ed Is Nothing Then
                nv = If(s = "", Nothing, s)
            Else
                nv = ed.TextToValue(If(s, ""))
            End If
            Return StoreValue(col, row, nv, bEvent)
        End Function

        Private Function StoreValue(ByVal col As Integer, ByVal row As Integer, ByVal nv As Object, ByVal bEvent As Boolean) As Boolean
            Dim d = CellAt(col, row, nv IsNot Nothing)
            Dim ov As Object = If(d Is Nothing, Nothing, d.Value)
            If SameValue(ov, nv) Then Return False
            If d Is Nothing Then d = CellAt(col, row, True)
            d.Value = nv
            InvalidateCell(col, row)
            If bEvent Then RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(New Position(col, row)))
            Return True
        End Function

        Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is Nothing AndAlso b Is Nothing
            Return a.GetType() Is b.GetType() AndAlso a.Equals(b)
        End Function

        ' ================================================================
        ' Cell cursor: CellPosition / CellRange and the Cell* properties
        ' ================================================================
        Public Property CellPosition As Position
            Get
                Return oCellPos
            End Get
            Set(value As Position)
                oCellPos = value
                oCellRange = New Range(value.Column, value.Row, value.Column, value.Row)
                bRangeMode = False
            End Set
        End Property

        Public Property CellRange As Range
            Get
                Return oCellRange
            End Get
            Set(value As Range)
                oCellRange = value
                oCellPos = New Position(value.FirstColumn, value.FirstRow)
                bRangeMode = True
            End Set
        End Property

        ' The cells the Cell* setters act on: the whole CellRange (a Column/Row style range covers
        ' every row/column), else the CellPosition.
        Private Iterator Function TargetCells() As IEnumerable(Of Point)
            Dim c1, r1, c2, r2 As Integer
            If bRangeMode Then
                c1 = oCellRange.FirstColumn : r1 = oCellRange.FirstRow
                c2 = oCellRange.LastColumn : r2 = oCellRange.LastRow
                Select Case oCellRange.Style
                    Case RangeStyle.Column
                        r1 = 0 : r2 = RowList.Count - 1
                    Case RangeStyle.Row
                        c1 = 0 : c2 = ColumnList.Count - 1
                    Case RangeStyle.All
                        c1 = 0 : c2 = ColumnList.Count - 1
                        r1 = 0 : r2 = RowList.Count - 1
                End Select
                ' the part of the range inside the grid (an empty range changes nothing)
                c1 = Math.Max(0, c1) : r1 = Math.Max(0, r1)
                c2 = Math.Min(c2, ColumnList.Count - 1) : r2 = Math.Min(r2, RowList.Count - 1)
            Else
                c1 = oCellPos.Column : r1 = oCellPos.Row
                c2 = c1 : r2 = r1
                CellAt(c1, r1, False)
            End If
            For r = r1 To r2
                For c = c1 To c2
                    Yield New Point(c, r)
                Next
            Next
        End Function

        Public Property CellText As String
            Get
                If IsEditingCell(oCellPos.Column, oCellPos.Row) Then Return EditBoxText
                Return DisplayText(oCellPos.Column, oCellPos.Row)
            End Get
            Set(value As String)
                Dim bOne = Not bRangeMode
                For Each p In TargetCells()
                    If IsEditingCell(p.X, p.Y) Then
                        SetCellText(p.X, p.Y, value, bOne)
                        ReloadEditBox()
                    Else
                        SetCellText(p.X, p.Y, value, bOne)
                    End If
                Next
            End Set
        End Property

        Public Property CellValue As Object
            Get
                Return DisplayValue(oCellPos.Column, oCellPos.Row)
            End Get
            Set(value As Object)
                Dim bOne = Not bRangeMode
                For Each p In TargetCells()
                    SetCellValue(p.X, p.Y, value, bOne)
                    If IsEditingCell(p.X, p.Y) Then ReloadEditBox()
                Next
            End Set
        End Property

        Public Property CellEditor As Editor
            Get
                Return EffectiveEditor(oCellPos.Column, oCellPos.Row)
            End Get
            Set(value As Editor)
                For Each p In TargetCells()
                    SetCellEditor(p.X, p.Y, value)
                Next
            End Set
        End Property

        Public Property CellBackColor As Color
            Get
                Dim c = EffectiveBackColor(oCellPos.Column, oCellPos.Row)
                Return If(c.IsEmpty, SystemColors.Window, c)
            End Get
            Set(value As Color)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).BackColor = value
                Next
                InvalidateCells()
            End Set
        End Property

        Public Property CellForeColor As Color
            Get
                Dim c = EffectiveForeColor(oCellPos.Column, oCellPos.Row)
                Return If(c.IsEmpty, SystemColors.WindowText, c)
            End Get
            Set(value As Color)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).ForeColor = value
                Next
                InvalidateCells()
            End Set
        End Property

        Public Property CellFont As Font
            Get
                Return EffectiveFont(oCellPos.Column, oCellPos.Row)
            End Get
            Set(value As Font)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).Font = value
                Next
                InvalidateCells()
            End Set
        End Property

        Public Property CellImeMode As ImeMode
            Get
                Dim d = CellAt(oCellPos.Column, oCellPos.Row, False)
                Return If(d Is Nothing, ImeMode.NoControl, d.ImeMode)
            End Get
            Set(value As ImeMode)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).ImeMode = value
                Next
            End Set
        End Property

        Public Property CellLock As Boolean
            Get
                Dim d = CellAt(oCellPos.Column, oCellPos.Row, False)
                Dim n = If(d Is Nothing, -1, d.Lock)
                If n = -1 Then n = RowList(oCellPos.Row).nLock
                If n = -1 Then n = ColumnList(oCellPos.Column).nLock
                Return n = 1
            End Get
            Set(value As Boolean)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).Lock = If(value, 1, 0)
                    If value AndAlso IsEditingCell(p.X, p.Y) Then CommitEdit(False)
                Next
                InvalidateCells()
            End Set
        End Property

        Public Property CellEnabled As Boolean
            Get
                Return IsEnabled(oCellPos.Column, oCellPos.Row)
            End Get
            Set(value As Boolean)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).Enabled = value
                    If Not value AndAlso IsEditingCell(p.X, p.Y) Then CommitEdit(False)
                Next
                InvalidateCells()
            End Set
        End Property

        Public Property CellTag As Object
            Get
                Dim d = CellAt(oCellPos.Column, oCellPos.Row, False)
                Return If(d Is Nothing, Nothing, d.Tag)
            End Get
            Set(value As Object)
                For Each p In TargetCells()
                    CellAt(p.X, p.Y, True).Tag = value
                Next
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As Cell
            Get
                CellAt(column, row, False)
                Return New Cell(Me, column, row, False)
            End Get
        End Property

        ' ================================================================
        ' Blocks
        ' ================================================================
        ' Writes texts at CellRange's top-left cell: one inner array per row (outer index = row,
        ' inner = column), the shape aXta_SetClpFlx builds from clipboard lines.
        Public WriteOnly Property TextBlock As String()()
            Set(value As String()())
                WriteBlock(value, True)
            End Set
        End Property

        ' Writes values at CellRange's top-left cell, shaped as TextBlock.
        Public WriteOnly Property ValueBlock As Object()()
            Set(value As Object()())
                WriteBlock(value, False)
            End Set
        End Property

        Private Sub WriteBlock(ByVal a As Object(), ByVal bText As Boolean)
            If a Is Nothing Then Return
            CommitEdit(False)
            Dim c0 = oCellRange.FirstColumn
            Dim r0 = oCellRange.FirstRow
            For i = 0 To a.Length - 1
                Dim inner = TryCast(a(i), Object())
                If inner Is Nothing OrElse r0 + i >= RowList.Count Then Continue For
                For j = 0 To inner.Length - 1
                    If c0 + j >= ColumnList.Count Then Exit For
                    If bText Then
                        SetCellText(c0 + j, r0 + i, If(inner(j) Is Nothing, "", CStr(inner(j))), False)
                    Else
                        SetCellValue(c0 + j, r0 + i, inner(j), False)
                    End If
                Next
            Next
        End Sub

        ' A DataTable fills the grid from the top-left cell: one grid row per table row.
        Public WriteOnly Property DataSource As Object
            Set(value As Object)
                Dim t = TryCast(value, DataTable)
                If t Is Nothing Then
                    Dim v = TryCast(value, DataView)
                    If v IsNot Nothing Then t = v.ToTable()
                End If
                If t Is Nothing Then Return
                CommitEdit(False)
                If t.Columns.Count > MaxColumns Then MaxColumns = t.Columns.Count
                MaxRows = t.Rows.Count
                For r = 0 To t.Rows.Count - 1
                    For c = 0 To t.Columns.Count - 1
                        Dim o = t.Rows(r)(c)
                        If TypeOf o Is String Then
                            SetCellText(c, r, CStr(o), False)
                        Else
                            SetCellValue(c, r, o, False)
                        End If
                    Next
                Next
                InvalidateCells()
            End Set
        End Property

        Public Sub Clear(ByVal range As Range, ByVal mode As DataTransferMode)
            CommitEdit(False)
            For r = Math.Max(0, range.FirstRow) To Math.Min(range.LastRow, RowList.Count - 1)
                Dim a = RowList(r).oCells
                If a Is Nothing Then Continue For
                For c = Math.Max(0, range.FirstColumn) To Math.Min(range.LastColumn, a.Length - 1)
                    Dim d = a(c)
                    If d Is Nothing Then Continue For
                    Select Case mode
                        Case DataTransferMode.Value
                            d.Value = Nothing
                        Case DataTransferMode.Format
                            d.ClearFormat()
                        Case Else
                            a(c) = Nothing
                    End Select
                Next
            Next
            InvalidateCells()
        End Sub

        ' Copies a block of src (another sheet, or this one) to dest.
        Public Sub Copy(ByVal src As Sheet, ByVal range As Range, ByVal dest As Position, ByVal mode As DataTransferMode)
            CommitEdit(False)
            If src IsNot Me Then src.CommitEdit(False)
            Dim nCols = range.LastColumn - range.FirstColumn + 1
            Dim nRows = range.LastRow - range.FirstRow + 1
            ' read first, so an overlapping copy within one sheet works
            Dim buf(nCols - 1, nRows - 1) As CellData
            For i = 0 To nCols - 1
                For j = 0 To nRows - 1
                    Dim sc = range.FirstColumn + i, sr = range.FirstRow + j
                    If sc < 0 OrElse sr < 0 OrElse sc >= src.ColumnList.Count OrElse sr >= src.RowList.Count Then Continue For
                    Dim d = src.CellAt(sc, sr, False)
                    If d Is Nothing Then Continue For
                    Dim k As New CellData
                    k.Value = d.Value
                    k.CopyFormatFrom(d)
                    k.Tag = d.Tag
                    buf(i, j) = k
                Next
            Next
            For i = 0 To nCols - 1
                For j = 0 To nRows - 1
                    Dim dc = dest.Column + i, dr = dest.Row + j
                    If dc < 0 OrElse dr < 0 OrElse dc >= ColumnList.Count OrElse dr >= RowList.Count Then Continue For
                    Dim s = buf(i, j)
                    Dim d = CellAt(dc, dr, s IsNot Nothing)
                    If d Is Nothing Then Continue For       ' empty onto empty
                    If mode = DataTransferMode.Value OrElse mode = DataTransferMode.All Then d.Value = If(s Is Nothing, Nothing, s.Value)
                    If mode = DataTransferMode.Format OrElse mode = DataTransferMode.All Then
                        If s Is Nothing Then d.ClearFormat() Else d.CopyFormatFrom(s)
                    End If
                Next
            Next
            InvalidateCells()
        End Sub

        ' ================================================================
        ' Sort: one key (or more), whole rows move
        ' ================================================================
        Public Sub Sort(ByVal items As SortItem())
            If items Is Nothing OrElse items.Length = 0 OrElse RowList.Count < 2 Then Return
            CommitEdit(False)
            Dim n = RowList.Count
            Dim keys As Object()() = New Object(n - 1)() {}
            For r = 0 To n - 1
                Dim k(items.Length - 1) As Object
                For i = 0 To items.Length - 1
                    Dim c = items(i).Index
                    If c >= 0 AndAlso c < ColumnList.Count Then k(i) = SortKey(c, r, items(i).CaseSensitive)
                Next
                keys(r) = k
            Next
            Dim order = Enumerable.Range(0, n).ToList()
            order.Sort(Function(a, b)
                           For i = 0 To items.Length - 1
                               Dim x = keys(a)(i), y = keys(b)(i)
                               Dim cmp As Integer
                               If x Is Nothing AndAlso y Is Nothing Then
                                   cmp = 0
                               ElseIf x Is Nothing Then
                                   Return 1           ' empty cells go last either way
                               ElseIf y Is Nothing Then
                                   Return -1
                               Else
                                   cmp = CompareKeys(x, y)
                                   If items(i).Order = SortOrder.Descending Then cmp = -cmp
                               End If
                               If cmp <> 0 Then Return cmp
                           Next
                           Return a.CompareTo(b)
                       End Function)
            Dim cells As CellData()() = New CellData(n - 1)() {}
            For r = 0 To n - 1
                cells(r) = RowList(order(r)).oCells
            Next
            For r = 0 To n - 1
                RowList(r).oCells = cells(r)
            Next
            InvalidateCells()
        End Sub

        Private Function SortKey(ByVal c As Integer, ByVal r As Integer, ByVal bCase As Boolean) As Object
            Dim v = GetCellValue(c, r)
            If v Is Nothing Then Return Nothing
            If TypeOf v Is DateTime Then Return v
            If TypeOf v Is Boolean Then Return If(CBool(v), 1D, 0D)
            If TypeOf v Is Decimal OrElse TypeOf v Is Integer OrElse TypeOf v Is Double OrElse TypeOf v Is Long OrElse TypeOf v Is Single OrElse TypeOf v Is Short Then Return Convert.ToDecimal(v)
            Dim s = GetCellText(c, r)
            If s = "" Then Return Nothing
            Return If(bCase, s, s.ToUpperInvariant())
        End Function

        Private Shared Function CompareKeys(ByVal x As Object, ByVal y As Object) As Integer
            If x.GetType() Is y.GetType() Then Return CType(x, IComparable).CompareTo(y)
            ' numbers before text
            If TypeOf x Is Decimal Then Return -1
            If TypeOf y Is Decimal Then Return 1
            Return String.CompareOrdinal(x.ToString(), y.ToString())
        End Function

        ' ================================================================
        ' Active cell, selection, scrolling
        ' ================================================================
        Friend ReadOnly Property ActiveColumnIndex As Integer
            Get
                Return nActCol
            End Get
        End Property

        Friend ReadOnly Property ActiveRowIndex As Integer
            Get
                Return nActRow
            End Get
        End Property

        Public Property ActivePosition As Position
            Get
                Return New Position(nActCol, nActRow)
            End Get
            Set(value As Position)
                If value.Column < 0 OrElse value.Column >= Math.Max(1, ColumnList.Count) Then Throw New ArgumentOutOfRangeException("ActivePosition")
                If value.Row < 0 OrElse value.Row >= Math.Max(1, RowList.Count) Then Throw New ArgumentOutOfRangeException("ActivePosition")
                MoveActive(value.Column, value.Row)
            End Set
        End Property

        ' Moves the active cell: ends the edit, raises LeaveCell, moves the grid's current cell.
        Friend Sub MoveActive(ByVal col As Integer, ByVal row As Integer)
            If col = nActCol AndAlso row = nActRow Then
                oGrid.ShowCurrent(col, row)
                Return
            End If
            CommitEdit(False)
            Dim e As New LeaveCellEventArgs(New Position(nActCol, nActRow), New Position(col, row))
            RaiseEvent LeaveCell(Me, e)
            If e.Cancel Then Return
            nActCol = col
            nActRow = row
            oGrid.ShowCurrent(col, row)
        End Sub

        ' The grid moved its current cell (mouse, keys): follow it.
        Friend Sub OnGridCurrentMoved(ByVal col As Integer, ByVal row As Integer)
            If col = nActCol AndAlso row = nActRow Then Return
            CommitEdit(False)
            RaiseEvent LeaveCell(Me, New LeaveCellEventArgs(New Position(nActCol, nActRow), New Position(col, row)))
            nActCol = col
            nActRow = row
        End Sub

        Public ReadOnly Property ActiveCell As Cell
            Get
                Return New Cell(Me, nActCol, nActRow, True)
            End Get
        End Property

        Public Property TopLeft As Position
            Get
                Return oGrid.TopLeftCell()
            End Get
            Set(value As Position)
                oGrid.SetTopLeft(value.Column, value.Row)
            End Set
        End Property

        Public ReadOnly Property BottomRight As Position
            Get
                Return oGrid.BottomRightCell()
            End Get
        End Property

        Public Sub UIAddSelection(ByVal range As Range)
            oGrid.AddSelection(range)
        End Sub

        Public Sub UIClearAllSelection()
            oGrid.ClearAllSelection()
        End Sub

        Friend Function IsRowSelected(ByVal row As Integer) As Boolean
            Return oGrid.IsRowSelected(row)
        End Function

        ' ================================================================
        ' Keys
        ' ================================================================
        Public ReadOnly Property ShortCuts As ShortCutCollection
            Get
                Return oShortCuts
            End Get
        End Property

        ' Runs one keyboard command as if its key had been pressed.
        Public Sub KeyAction(ByVal action As KeyAction)
            Dim nCols = ColumnList.Count, nRows = RowList.Count
            Select Case action
                Case ElTabelleSheet.KeyAction.HideCursor
                    CommitEdit(False)
                Case ElTabelleSheet.KeyAction.EditReset
                    CancelEdit()
                Case ElTabelleSheet.KeyAction.Select
                    CommitEdit(False)
                Case ElTabelleSheet.KeyAction.ColHome
                    If nCols > 0 Then MoveActive(NextVisibleColumn(-1, 1), nActRow)
                Case ElTabelleSheet.KeyAction.BottomRightCell
                    If nCols > 0 AndAlso nRows > 0 Then MoveActive(NextVisibleColumn(nCols, -1), NextVisibleRow(nRows, -1))
                Case ElTabelleSheet.KeyAction.MoveUpCell
                    If nRows > 0 Then MoveActive(nActCol, NextVisibleRow(nActRow, -1))
                Case ElTabelleSheet.KeyAction.MoveDownCell
                    If nRows > 0 Then MoveActive(nActCol, NextVisibleRow(nActRow, 1))
                Case ElTabelleSheet.KeyAction.MoveNextLeft
                    ' next cell to the right; after the last column, the first column of the next row
                    If nCols = 0 OrElse nRows = 0 Then Return
                    Dim c = NextVisibleColumn(nActCol, 1)
                    If c = nActCol Then
                        Dim r = NextVisibleRow(nActRow, 1)
                        If r <> nActRow Then MoveActive(NextVisibleColumn(-1, 1), r)
                    Else
                        MoveActive(c, nActRow)
                    End If
                Case ElTabelleSheet.KeyAction.MovePreviousRight
                    ' previous cell to the left; before the first column, the last column of the row above
                    If nCols = 0 OrElse nRows = 0 Then Return
                    Dim c = NextVisibleColumn(nActCol, -1)
                    If c = nActCol Then
                        Dim r = NextVisibleRow(nActRow, -1)
                        If r <> nActRow Then MoveActive(NextVisibleColumn(nCols, -1), r)
                    Else
                        MoveActive(c, nActRow)
                    End If
                Case ElTabelleSheet.KeyAction.MovePreviousLeft
                    If nCols > 0 Then MoveActive(NextVisibleColumn(nActCol, -1), nActRow)
                Case ElTabelleSheet.KeyAction.Copy
                    ClipboardCopy(False)
                Case ElTabelleSheet.KeyAction.Cut
                    ClipboardCopy(True)
                Case ElTabelleSheet.KeyAction.Paste
                    ClipboardPaste()
                Case ElTabelleSheet.KeyAction.Delete
                    If oEditBox IsNot Nothing AndAlso oEditBox.Visible Then
                        Dim t = TryCast(oEditBox, TextBox)
                        If t IsNot Nothing Then t.SelectedText = ""
                    ElseIf nCols > 0 AndAlso nRows > 0 AndAlso Not IsLocked(nActCol, nActRow) Then
                        UserSetValue(nActCol, nActRow, Nothing)
                    End If
                Case ElTabelleSheet.KeyAction.Undo
                    If oEditEditor IsNot Nothing Then oEditEditor.BoxUndo()
                Case ElTabelleSheet.KeyAction.Redo
            End Select
        End Sub

        Private Function NextVisibleColumn(ByVal from As Integer, ByVal stepBy As Integer) As Integer
            Dim c = from + stepBy
            Do While c >= 0 AndAlso c < ColumnList.Count
                If Not ColumnList(c).bHidden Then Return c
                c += stepBy
            Loop
            Return Math.Max(0, Math.Min(If(from < 0 OrElse from >= ColumnList.Count, 0, from), ColumnList.Count - 1))
        End Function

        Private Function NextVisibleRow(ByVal from As Integer, ByVal stepBy As Integer) As Integer
            Dim r = from + stepBy
            Do While r >= 0 AndAlso r < RowList.Count
                If Not RowList(r).bHidden Then Return r
                r += stepBy
            Loop
            Return Math.Max(0, Math.Min(If(from < 0 OrElse from >= RowList.Count, 0, from), RowList.Count - 1))
        End Function

        Private Sub ClipboardCopy(ByVal bCut As Boolean)
            If oEditBox IsNot Nothing AndAlso oEditBox.Visible Then
                Dim t = TryCast(oEditBox, TextBox)
                If t IsNot Nothing Then
                    If bCut Then t.Cut() Else t.Copy()
                End If
                Return
            End If
            If ColumnList.Count = 0 OrElse RowList.Count = 0 Then Return
            Try
                Clipboard.SetText(GetCellText(nActCol, nActRow))
            Catch ex As Exception
            End Try
            If bCut AndAlso Not IsLocked(nActCol, nActRow) Then UserSetValue(nActCol, nActRow, Nothing)
        End Sub

        Private Sub ClipboardPaste()
            If oEditBox IsNot Nothing AndAlso oEditBox.Visible Then
                Dim t = TryCast(oEditBox, TextBox)
                If t IsNot Nothing Then t.Paste()
                Return
            End If
            ' a cell the user can't edit (locked, or a view-only sheet) takes no paste
            If Not CanEdit(nActCol, nActRow) Then Return
            Try
                If Clipboard.ContainsText() Then
                    Dim s = Clipboard.GetText().TrimEnd(ControlChars.Cr, ControlChars.Lf)
                    Dim ed = EffectiveEditor(nActCol, nActRow)
                    Dim v As Object = If(ed Is Nothing, CType(s, Object), ed.TextToValue(s))
                    UserSetValue(nActCol, nActRow, v)
                End If
            Catch ex As Exception
            End Try
        End Sub

        ' A key pressed in the grid or the edit box. Returns True when the sheet handled it.
        Friend Function ProcessSheetKey(ByVal keyData As Keys) As Boolean
            Dim a = oShortCuts.Find(keyData)
            If a IsNot Nothing Then
                For Each k In a
                    KeyAction(k)
                Next
                Return True
            End If
            Select Case keyData
                ' keys the sheet binds by default: taken away, they do nothing
                Case Keys.Up, Keys.Down, Keys.Enter, Keys.Enter Or Keys.Shift
                    Return True
                Case Keys.Escape
                    If oEditBox IsNot Nothing AndAlso oEditBox.Visible Then
                        CancelEdit()
                        Return True
                    End If
                Case Keys.Tab, Keys.Tab Or Keys.Shift
                    If ProcessTabKey Then
                        KeyAction(If(keyData = Keys.Tab, ElTabelleSheet.KeyAction.MoveNextLeft, ElTabelleSheet.KeyAction.MovePreviousRight))
                        Return True
                    End If
                    CommitEdit(False)
                Case Keys.F2
                    If Not IsEditing Then
                        BeginEdit(Nothing)
                        Return True
                    End If
                Case Keys.F4, Keys.Down Or Keys.Alt
                    If oEditBox Is oComboBox AndAlso IsEditing Then Return False
                    Return OpenDropDown()
                Case Keys.Delete
                    If Not IsEditing AndAlso ColumnList.Count > 0 AndAlso RowList.Count > 0 AndAlso Not IsLocked(nActCol, nActRow) Then
                        Dim ed = EffectiveEditor(nActCol, nActRow)
                        If ed Is Nothing OrElse (ed.Kind = CellKind.Text OrElse ed.Kind = CellKind.Combo) Then UserSetValue(nActCol, nActRow, Nothing)
                        Return True
                    End If
                Case Keys.Space
                    If Not IsEditing AndAlso ColumnList.Count > 0 AndAlso RowList.Count > 0 Then
                        Dim ed = EffectiveEditor(nActCol, nActRow)
                        If ed IsNot Nothing AndAlso (ed.Kind = CellKind.Check OrElse ed.Kind = CellKind.Button) Then
                            ActivateCell(nActCol, nActRow)
                            Return True
                        End If
                    End If
            End Select
            Return False
        End Function

        ' Text cells may have a drop-down: the code may cancel it through CellNotify DropOpen.
        Private Function OpenDropDown() As Boolean
            If ColumnList.Count = 0 OrElse RowList.Count = 0 Then Return False
            Dim ed = EffectiveEditor(nActCol, nActRow)
            Dim a As New DropOpenEventArgs
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.DropOpen, New Position(nActCol, nActRow), a))
            If a.Cancel Then Return True
            If ed IsNot Nothing AndAlso ed.Kind = CellKind.Combo Then
                BeginEdit(Nothing)
                If oComboBox IsNot Nothing AndAlso oEditBox Is oComboBox Then oComboBox.DroppedDown = True
                Return True
            End If
            Return False
        End Function

        ' ================================================================
        ' Editing (the Sheet's own edit box over the grid)
        ' ================================================================
        Friend ReadOnly Property IsEditing As Boolean
            Get
                Return oEditBox IsNot Nothing AndAlso nEditCol >= 0
            End Get
        End Property

        Friend Function IsEditingCell(ByVal col As Integer, ByVal row As Integer) As Boolean
            Return IsEditing AndAlso col = nEditCol AndAlso row = nEditRow
        End Function

        Friend Property EditBoxText As String
            Get
                If oEditBox Is Nothing Then Return ""
                Return oEditBox.Text
            End Get
            Set(value As String)
                If oEditBox IsNot Nothing Then oEditBox.Text = If(value, "")
                ' text the code puts in the box can't be undone (Mono's TextBox would undo the last typing on it)
                If oEditBox Is oTextBox AndAlso oTextBox IsNot Nothing Then oTextBox.ClearUndo()
            End Set
        End Property

        Friend Function CanEdit(ByVal col As Integer, ByVal row As Integer) As Boolean
            If col < 0 OrElse row < 0 OrElse col >= ColumnList.Count OrElse row >= RowList.Count Then Return False
            If ViewMode = ElTabelleSheet.ViewMode.All AndAlso EditType = ElTabelleSheet.EditType.Unlock Then Return False
            If IsLocked(col, row) OrElse Not IsEnabled(col, row) Then Return False
            Dim ed = EffectiveEditor(col, row)
            If ed Is Nothing Then Return True
            Return ed.Kind = CellKind.Text OrElse ed.Kind = CellKind.Combo
        End Function

        ' Starts editing the active cell; initial replaces the text (a typed character).
        Friend Function BeginEdit(ByVal initial As String) As Boolean
            If IsEditing Then Return True
            If Not CanEdit(nActCol, nActRow) Then Return False
            Dim ed = EffectiveEditor(nActCol, nActRow)
            Dim rc = oGrid.CellRect(nActCol, nActRow)
            If rc.Width <= 0 OrElse rc.Height <= 0 Then Return False
            Dim v = GetCellValue(nActCol, nActRow)
            Dim box As Control
            If ed IsNot Nothing AndAlso ed.Kind = CellKind.Combo Then
                If oComboBox Is Nothing Then
                    oComboBox = New ComboBox()
                    AddHandler oComboBox.PreviewKeyDown, AddressOf EditBox_PreviewKeyDown
                    AddHandler oComboBox.KeyDown, AddressOf EditBox_KeyDown
                    AddHandler oComboBox.KeyPress, AddressOf EditBox_KeyPress
                    AddHandler oComboBox.KeyUp, AddressOf EditBox_KeyUp
                    AddHandler oComboBox.SelectionChangeCommitted, AddressOf Combo_SelectionChangeCommitted
                    oComboBox.Visible = False
                    oGrid.Controls.Add(oComboBox)
                End If
                oComboBox.Items.Clear()
                oComboBox.Items.AddRange(ed.ListItems.ToArray())
                oComboBox.DropDownStyle = If(ed.ListEditable, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                Dim cbo = TryCast(ed, ComboBoxEditor)
                If cbo IsNot Nothing Then oComboBox.MaxDropDownItems = Math.Max(1, cbo.MaxDropDownItems)
                Dim txt = GetCellText(nActCol, nActRow)
                If TypeOf v Is Integer AndAlso CInt(v) >= 0 AndAlso CInt(v) < oComboBox.Items.Count Then
                    oComboBox.SelectedIndex = CInt(v)
                ElseIf oComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
                    oComboBox.SelectedIndex = -1
                    oComboBox.Text = txt
                Else
                    oComboBox.SelectedIndex = -1
                End If
                oComboBox.Tag = txt
                box = oComboBox
            Else
                If oTextBox Is Nothing Then
                    oTextBox = New TextBox()
                    oTextBox.BorderStyle = BorderStyle.None
                    AddHandler oTextBox.PreviewKeyDown, AddressOf EditBox_PreviewKeyDown
                    AddHandler oTextBox.KeyDown, AddressOf EditBox_KeyDown
                    AddHandler oTextBox.KeyPress, AddressOf EditBox_KeyPress
                    AddHandler oTextBox.KeyUp, AddressOf EditBox_KeyUp
                    AddHandler oTextBox.MouseDown, AddressOf EditBox_MouseDown
                    oTextBox.Visible = False
                    oGrid.Controls.Add(oTextBox)
                End If
                Dim te = TryCast(ed, TextEditor)
                oTextBox.PasswordChar = If(te IsNot Nothing, te.PasswordChar, ChrW(0))
                oTextBox.MaxLength = If(te IsNot Nothing AndAlso te.MaxLength > 0 AndAlso Not te.LengthAsByte, te.MaxLength, 32767)
                oTextBox.Text = If(ed Is Nothing, If(v Is Nothing, "", Convert.ToString(v)), ed.ToEditText(v))
                Dim ha = oGrid.CellAlignment(nActCol, nActRow, ed)
                oTextBox.TextAlign = If(ha = DataGridViewContentAlignment.MiddleRight, HorizontalAlignment.Right, If(ha = DataGridViewContentAlignment.MiddleCenter, HorizontalAlignment.Center, HorizontalAlignment.Left))
                oTextBox.ClearUndo()
                box = oTextBox
            End If
            box.Font = EffectiveFont(nActCol, nActRow)
            Dim back = EffectiveBackColor(nActCol, nActRow)
            box.BackColor = If(back.IsEmpty, SystemColors.Window, back)
            nEditCol = nActCol
            nEditRow = nActRow
            oEditBox = box
            oEditEditor = ed
            If ed IsNot Nothing Then ed.oLiveBox = box
            PlaceEditBox()
            box.Visible = True
            box.BringToFront()
            box.Focus()
            If box Is oTextBox Then
                If initial IsNot Nothing Then
                    oTextBox.Text = initial
                    oTextBox.SelectionStart = oTextBox.TextLength
                ElseIf HighlightEditText Then
                    oTextBox.SelectAll()
                Else
                    oTextBox.SelectionStart = oTextBox.TextLength
                End If
            ElseIf initial IsNot Nothing AndAlso oComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
                oComboBox.Text = initial
                oComboBox.SelectionStart = oComboBox.Text.Length
            End If
            Return True
        End Function

        Friend Sub PlaceEditBox()
            If Not IsEditing Then Return
            Dim rc = oGrid.CellRect(nEditCol, nEditRow)
            If rc.Width <= 0 OrElse rc.Height <= 0 Then
                CommitEdit(False)
                Return
            End If
            If oEditBox Is oTextBox Then
                oTextBox.Bounds = New Rectangle(rc.X + 2, rc.Y + Math.Max(1, (rc.Height - oTextBox.PreferredHeight) \ 2), rc.Width - 4, Math.Min(rc.Height - 2, oTextBox.PreferredHeight))
            Else
                oEditBox.Bounds = New Rectangle(rc.X, rc.Y, rc.Width, rc.Height)
            End If
        End Sub

        ' Puts the cell's stored value back into the edit box (after the code wrote the cell).
        Friend Sub ReloadEditBox()
            If Not IsEditing Then Return
            Dim v = GetCellValue(nEditCol, nEditRow)
            If oEditBox Is oTextBox Then
                oTextBox.Text = If(oEditEditor Is Nothing, If(v Is Nothing, "", Convert.ToString(v)), oEditEditor.ToEditText(v))
                oTextBox.ClearUndo()
            Else
                If TypeOf v Is Integer AndAlso CInt(v) >= 0 AndAlso CInt(v) < oComboBox.Items.Count Then
                    oComboBox.SelectedIndex = CInt(v)
                ElseIf oComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
                    oComboBox.Text = GetCellText(nEditCol, nEditRow)
                Else
                    oComboBox.SelectedIndex = -1
                End If
            End If
        End Sub

        ' Ends the edit and stores the edit box's text (bKeepOpen: store, but keep editing).
        Friend Sub CommitEdit(ByVal bKeepOpen As Boolean)
            If Not IsEditing OrElse bCommitting Then Return
            bCommitting = True
            Try
                Dim col = nEditCol, row = nEditRow
                Dim ed = oEditEditor
                Dim nv As Object
                Dim ok = True
                If oEditBox Is oComboBox Then
                    If oComboBox.SelectedIndex >= 0 AndAlso (oComboBox.DropDownStyle = ComboBoxStyle.DropDownList OrElse CStr(oComboBox.SelectedItem.ToString) = oComboBox.Text) Then
                        nv = oComboBox.SelectedIndex
                    Else
                        nv = ed.TextToValue(oComboBox.Text)
                    End If
                Else
                    Dim s = oTextBox.Text
                    If ed IsNot Nothing AndAlso Not ed.IsValidText(s) Then
                        ok = False
                        nv = Nothing
                    Else
                        nv = If(ed Is Nothing, If(s = "", Nothing, CType(s, Object)), ed.TextToValue(s))
                    End If
                End If
                If Not bKeepOpen Then EndEditBox()
                If ok Then
                    UserSetValue(col, row, nv)
                Else
                    RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.ValidationError, New Position(col, row), EventArgs.Empty))
                End If
            Finally
                bCommitting = False
            End Try
        End Sub

        ' Ends the edit and drops what was typed.
        Friend Sub CancelEdit()
            If Not IsEditing Then Return
            EndEditBox()
        End Sub

        Private Sub EndEditBox()
            Dim box = oEditBox
            Dim bFocus = box IsNot Nothing AndAlso box.ContainsFocus
            If oEditEditor IsNot Nothing Then oEditEditor.oLiveBox = Nothing
            Dim col = nEditCol, row = nEditRow
            nEditCol = -1
            nEditRow = -1
            oEditBox = Nothing
            oEditEditor = Nothing
            If box IsNot Nothing Then box.Visible = False
            If bFocus Then oGrid.Focus()
            If col >= 0 Then InvalidateCell(col, row)
        End Sub

        ' A value the user entered: stored, then CellNotify ValueChanged and ValueChanged.
        Friend Sub UserSetValue(ByVal col As Integer, ByVal row As Integer, ByVal v As Object)
            Dim d = CellAt(col, row, False)
            Dim ed = EffectiveEditor(col, row)
            Dim nv = If(ed Is Nothing, v, ed.ToValue(v))
            Dim ov = If(d Is Nothing, Nothing, d.Value)
            If SameValue(ov, nv) Then Return
            StoreValue(col, row, nv, False)
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.ValueChanged, New Position(col, row), EventArgs.Empty))
            RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(New Position(col, row)))
        End Sub

        ' Click / Space on a check box, button or radio cell.
        Friend Sub ActivateCell(ByVal col As Integer, ByVal row As Integer)
            If col < 0 OrElse row < 0 OrElse col >= ColumnList.Count OrElse row >= RowList.Count Then Return
            Dim ed = EffectiveEditor(col, row)
            If ed Is Nothing OrElse Not IsEnabled(col, row) Then Return
            Select Case ed.Kind
                Case CellKind.Check
                    If IsLocked(col, row) Then Return
                    Dim b = GetCellValue(col, row)
                    UserSetValue(col, row, Not (b IsNot Nothing AndAlso CBool(b)))
                Case CellKind.Button
                    RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.ButtonClicked, New Position(col, row), EventArgs.Empty))
            End Select
        End Sub

        Private Sub Combo_SelectionChangeCommitted(sender As Object, e As EventArgs)
            If Not IsEditing OrElse oEditBox IsNot oComboBox Then Return
            If oComboBox.SelectedIndex >= 0 Then UserSetValue(nEditCol, nEditRow, oComboBox.SelectedIndex)
        End Sub

        ' Enter / Escape / Up / Down (and Tab when the sheet takes it) belong to the sheet, not to the form.
        Private Sub EditBox_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down
                    e.IsInputKey = True
                Case Keys.Tab
                    If ProcessTabKey Then e.IsInputKey = True
            End Select
        End Sub

        Private Sub EditBox_KeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
            If e.Handled Then Return
            Dim k = e.KeyData
            ' inside the box, Home/End/Left/Right/Delete stay with the box
            Select Case k
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete, Keys.Back, Keys.F2
                    Return
            End Select
            If oEditBox IsNot Nothing AndAlso oEditBox Is oComboBox AndAlso oComboBox.DroppedDown AndAlso (k = Keys.Up OrElse k = Keys.Down OrElse k = Keys.Enter) Then Return
            If ProcessSheetKey(k) Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub EditBox_KeyPress(sender As Object, e As KeyPressEventArgs)
            OnKeyPress(e)
            If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) OrElse e.KeyChar = ControlChars.Tab Then e.Handled = True
            If Not e.Handled AndAlso Not Char.IsControl(e.KeyChar) AndAlso oEditBox Is oTextBox Then
                Dim te = TryCast(oEditEditor, TextEditor)
                If te IsNot Nothing AndAlso te.MaxLength > 0 AndAlso te.LengthAsByte Then
                    Dim sNew = oTextBox.Text.Remove(oTextBox.SelectionStart, oTextBox.SelectionLength).Insert(oTextBox.SelectionStart, e.KeyChar)
                    If ByteLength(sNew) > te.MaxLength Then e.Handled = True
                End If
            End If
        End Sub

        Private Shared Function ByteLength(ByVal s As String) As Integer
            Dim n = 0
            For Each ch In s
                n += If(AscW(ch) < &H80 OrElse (AscW(ch) >= &HFF61 AndAlso AscW(ch) <= &HFF9F), 1, 2)
            Next
            Return n
        End Function

        ' The first click of a double click opened the edit box; the second lands in it.
        Friend dLastCellClick As DateTime = DateTime.MinValue

        Private Sub EditBox_MouseDown(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse Not IsEditing Then Return
            If (DateTime.Now - dLastCellClick).TotalMilliseconds <= SystemInformation.DoubleClickTime Then
                dLastCellClick = DateTime.MinValue
                RaiseCellDoubleClick(nEditCol, nEditRow)
            End If
        End Sub

        Private Sub EditBox_KeyUp(sender As Object, e As KeyEventArgs)
            OnKeyUp(e)
        End Sub

        ' ================================================================
        ' Events from the grid
        ' ================================================================
        Friend Sub RaiseCellClick(ByVal col As Integer, ByVal row As Integer)
            RaiseEvent CellClick(Me, New ClickEventArgs(New Position(col, row)))
        End Sub

        Friend Sub RaiseCellDoubleClick(ByVal col As Integer, ByVal row As Integer)
            RaiseEvent CellDoubleClick(Me, New ClickEventArgs(New Position(col, row)))
        End Sub

        Friend Sub RaiseColumnWidthChanged(ByVal col As Integer)
            RaiseEvent ColumnWidthChanged(Me, New ResizedEventArgs(col))
        End Sub

        Friend Sub GridKeyDown(ByVal e As KeyEventArgs)
            OnKeyDown(e)
        End Sub

        Friend Sub GridKeyPress(ByVal e As KeyPressEventArgs)
            OnKeyPress(e)
        End Sub

        Friend Sub GridKeyUp(ByVal e As KeyEventArgs)
            OnKeyUp(e)
        End Sub

        Friend Sub GridClick(ByVal e As EventArgs)
            OnClick(e)
        End Sub

        ' Focus entering the sheet (grid or edit box) is the sheet's GotFocus.
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            MyBase.OnGotFocus(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            ' the sheet itself never keeps the focus: hand it to the grid (OnEnter raises GotFocus)
            If oGrid IsNot Nothing AndAlso oGrid.CanFocus Then
                oGrid.Focus()
            Else
                MyBase.OnGotFocus(e)
            End If
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            CommitEdit(False)
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If oGrid IsNot Nothing Then oGrid.Invalidate()
        End Sub

        ' ================================================================
        ' View updates
        ' ================================================================
        Public Property Redraw As Boolean
            Get
                Return bRedraw
            End Get
            Set(value As Boolean)
                If bRedraw = value Then Return
                bRedraw = value
                If value Then
                    oGrid.EndBulk()
                Else
                    oGrid.BeginBulk()
                End If
            End Set
        End Property

        Friend Sub InvalidateCell(ByVal col As Integer, ByVal row As Integer)
            If bRedraw Then oGrid.InvalidateModelCell(col, row)
        End Sub

        Friend Sub InvalidateRow(ByVal row As Integer)
            If bRedraw Then oGrid.InvalidateModelRow(row)
        End Sub

        Friend Sub InvalidateCells()
            If bRedraw Then oGrid.Invalidate()
        End Sub

        Friend Sub InvalidateHeaders()
            If bRedraw Then oGrid.Invalidate()
        End Sub

        Friend Sub OnColumnLayout(ByVal col As Column)
            Dim i = col.Index
            If i >= 0 Then oGrid.SyncColumn(i)
        End Sub

        Friend Sub OnRowLayout(ByVal row As Row)
            oGrid.SyncRowLayout(row.nIndex, row.nIndex)
        End Sub

        Friend Sub SyncHeaderSizes()
            If oGrid IsNot Nothing Then oGrid.SyncHeaders()
        End Sub

        ' ================================================================
        ' Printing
        ' ================================================================
        ' A PrintDocument that prints the sheet's cells (PrintRange, or all).
        Public ReadOnly Property Document As PrintDocument
            Get
                If oDocument Is Nothing Then oDocument = New SheetPrintDocument(Me)
                Return oDocument
            End Get
        End Property

        Public Property PrintRange As Range()
        Public Property PrintBlackWhite As Boolean
        Public Property PrintAutoFit As Boolean
        Public Property CustomPrintPage As Boolean

        ' ================================================================
        ' Settings the code sets
        ' ================================================================
        Public Property Protect As Boolean
            Get
                Return bProtect
            End Get
            Set(value As Boolean)
                bProtect = value
                If value AndAlso IsEditing AndAlso IsLocked(nEditCol, nEditRow) Then CommitEdit(False)
            End Set
        End Property

        ' Cell values come from CellValueNeeded (when the handler gives one) while this is True.
        Public Property VirtualMode As Boolean
            Get
                Return bVirtual
            End Get
            Set(value As Boolean)
                bVirtual = value
                InvalidateCells()
            End Set
        End Property

        Public Shadows Property ProcessTabKey As Boolean
        Public Property HighlightEditText As Boolean
        Public Property EditType As EditType = ElTabelleSheet.EditType.SingleClick
        Public Property ViewMode As ViewMode = ElTabelleSheet.ViewMode.Normal

        ' The leading columns / rows that stay in place when the grid scrolls (the grid paints them over the scrolled cells).
        Public Property FreezeColumns As Integer
            Get
                Return nFreezeCols
            End Get
            Set(value As Integer)
                nFreezeCols = Math.Max(0, value)
                InvalidateCells()
            End Set
        End Property

        Public Property FreezeRows As Integer
            Get
                Return nFreezeRows
            End Get
            Set(value As Integer)
                nFreezeRows = Math.Max(0, value)
                InvalidateCells()
            End Set
        End Property

        Public Property AllowClipboard As Boolean = True
        Public Property ClipMode As DataTransferMode = DataTransferMode.Value
        Public Property AllowUserToOrderColumns As Boolean
        Public Property AutoCalculate As Boolean
        Public Property SyncFormula As Boolean
        Public Property TransformEditor As Boolean
        Public Property ExitOnArrows As Boolean
        Public Property KeepHighlighted As Boolean
        Public Property MouseWheelAction As MouseWheelAction
        Public Property SelectableArea As SelectableArea
        Public Property ScrollBarMode As ScrollBarMode
        Public Property CrossCursor As Cursor
        Public Property ActiveBorder As BorderLine
        Public Property AlternateColor As AlternateColor
        Public Property ColumnColorPattern As Color()
        Public Property RowColorPattern As Color()

        Public Property GridLine As GridLine
            Get
                Return oGrid.oGridLine
            End Get
            Set(value As GridLine)
                oGrid.oGridLine = value
                InvalidateCells()
            End Set
        End Property

        Public Property HighlightColor As Color
            Get
                Return oGrid.oHighlight
            End Get
            Set(value As Color)
                oGrid.oHighlight = value
                InvalidateCells()
            End Set
        End Property

        Public Property GrayAreaColor As Color
            Get
                Return oGrid.BackgroundColor
            End Get
            Set(value As Color)
                oGrid.BackgroundColor = value
            End Set
        End Property

        ' RowHeader: a click picks the whole row.
        Public Property SelectionType As SelectionType
            Get
                Return oGrid.eSelectionType
            End Get
            Set(value As SelectionType)
                oGrid.eSelectionType = value
                Try
                    oGrid.SelectionMode = If(value = ElTabelleSheet.SelectionType.RowHeader, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
                Catch ex As Exception
                End Try
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return oGrid.ScrollBars
            End Get
            Set(value As ScrollBars)
                oGrid.ScrollBars = value
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return oGrid.BorderStyle
            End Get
            Set(value As BorderStyle)
                oGrid.BorderStyle = value
            End Set
        End Property

        Public ReadOnly Property DropDownCalendar As DropDownCalendarSettings
            Get
                Return oCalendar
            End Get
        End Property

        ' Borders are kept for looks only.
        Public Sub SetBorder(ByVal range As Range, ByVal line As BorderLine, ByVal where As Borders)
        End Sub

    End Class

End Namespace
