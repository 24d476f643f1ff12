' Stand-in for GrapeCity ElTabelleSheet: the parts of a Sheet the code reaches through it
' (Column / Row / Cell, their collections, header cells and header collections).
' The Sheet (ElTabelleSheet.vb) keeps them; setting a property here updates the grid on screen.
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace GrapeCity.Win.ElTabelleSheet

    ' What one cell holds beyond its column's and row's settings.
    Friend Class CellData
        Public Value As Object
        Public Editor As Editor
        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty
        Public Font As Font
        Public Lock As Integer = -1          ' -1 inherit, 0 unlocked, 1 locked
        Public Enabled As Boolean = True
        Public Tag As Object
        Public ImeMode As ImeMode = ImeMode.NoControl

        Public Function IsEmpty() As Boolean
            Return Value Is Nothing AndAlso Editor Is Nothing AndAlso BackColor.IsEmpty AndAlso ForeColor.IsEmpty _
                AndAlso Font Is Nothing AndAlso Lock = -1 AndAlso Enabled AndAlso Tag Is Nothing
        End Function

        Public Sub CopyFormatFrom(ByVal o As CellData)
            Editor = o.Editor
            BackColor = o.BackColor
            ForeColor = o.ForeColor
            Font = o.Font
            Lock = o.Lock
            Enabled = o.Enabled
            ImeMode = o.ImeMode
        End Sub

        Public Sub ClearFormat()
            Editor = Nothing
            BackColor = Color.Empty
            ForeColor = Color.Empty
            Font = Nothing
            Lock = -1
            Enabled = True
            ImeMode = ImeMode.NoControl
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Header cells
    ' ------------------------------------------------------------------
    Public Class HeaderCell
        Friend ReadOnly oSheet As Sheet
        Private qCaption As String
        Private oBack As Color = Color.Empty
        Private oFore As Color = Color.Empty
        Private eAlign As AlignHorizontal = AlignHorizontal.NotSet

        Friend Sub New(ByVal sheet As Sheet, ByVal caption As String)
            oSheet = sheet
            qCaption = caption
        End Sub

        Friend ReadOnly Property HasCaption As Boolean
            Get
                Return qCaption IsNot Nothing
            End Get
        End Property

        Public Property Caption As String
            Get
                Return If(qCaption, "")
            End Get
            Set(value As String)
                qCaption = If(value, "")
                If oSheet IsNot Nothing Then oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return oBack
            End Get
            Set(value As Color)
                oBack = value
                If oSheet IsNot Nothing Then oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return oFore
            End Get
            Set(value As Color)
                oFore = value
                If oSheet IsNot Nothing Then oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return eAlign
            End Get
            Set(value As AlignHorizontal)
                eAlign = value
                If oSheet IsNot Nothing Then oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property GradientStyle As GradientStyle
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection
    End Class

    Public Class HeaderColumn
        Friend ReadOnly oSheet As Sheet
        Private nWidth As Integer

        Friend Sub New(ByVal sheet As Sheet, ByVal width As Integer)
            oSheet = sheet
            nWidth = width
        End Sub

        Public Property Width As Integer
            Get
                Return nWidth
            End Get
            Set(value As Integer)
                nWidth = Math.Max(0, value)
                oSheet.SyncHeaderSizes()
            End Set
        End Property
    End Class

    Public MustInherit Class HeaderCollectionBase
        Friend ReadOnly oSheet As Sheet
        Private eAlign As AlignHorizontal = AlignHorizontal.Center
        Private oFont As Font

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return eAlign
            End Get
            Set(value As AlignHorizontal)
                eAlign = value
                oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return oFont
            End Get
            Set(value As Font)
                oFont = value
                oSheet.InvalidateHeaders()
            End Set
        End Property

        Public Property AlignVertical As AlignVertical
        Public Property AllowResize As Boolean = True
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection
        Public Property GradientStyle As GradientStyle
        Public Property HideSplitLine As DirectionMode
        Public Property Style As HeaderStyle
        Public Property WordWrap As WordWrapMode
    End Class

    Public Class ColumnHeaderCollection
        Inherits HeaderCollectionBase

        Friend Sub New(ByVal sheet As Sheet)
            MyBase.New(sheet)
        End Sub

        ' Header cell of a column in header row row (0 = the top header row).
        Default Public ReadOnly Property Item(ByVal column As Integer, Optional ByVal row As Integer = 0) As HeaderCell
            Get
                Return oSheet.Columns(column).HeaderCellAt(row)
            End Get
        End Property
    End Class

    Public Class RowHeaderCollection
        Inherits HeaderCollectionBase

        Friend Sub New(ByVal sheet As Sheet)
            MyBase.New(sheet)
        End Sub

        ' Header cell of a row in header column column (0 = the leftmost header column).
        Default Public ReadOnly Property Item(ByVal row As Integer, Optional ByVal column As Integer = 0) As HeaderCell
            Get
                Return oSheet.Rows(row).HeaderCellAt(column)
            End Get
        End Property

        Public Function GetColumn(ByVal index As Integer) As HeaderColumn
            Return oSheet.RowHeaderColumn(index)
        End Function
    End Class

    Public Class CornerHeaderCollection
        Friend ReadOnly oSheet As Sheet
        Private ReadOnly oCells As New Dictionary(Of Long, HeaderCell)

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As HeaderCell
            Get
                Dim k = CLng(column) << 32 Or CLng(row And &H7FFFFFFF)
                Dim h As HeaderCell = Nothing
                If Not oCells.TryGetValue(k, h) Then
                    h = New HeaderCell(oSheet, Nothing)
                    oCells(k) = h
                End If
                Return h
            End Get
        End Property

        Public Property Style As HeaderStyle
    End Class

    ' ------------------------------------------------------------------
    ' Column / Row
    ' ------------------------------------------------------------------
    Public Class Column
        Friend ReadOnly oSheet As Sheet
        Friend nWidth As Integer = 64
        Friend bHidden As Boolean
        Friend oEditor As Editor
        Friend nLock As Integer = -1
        Friend oBack As Color = Color.Empty
        Friend oFore As Color = Color.Empty
        Friend oFont As Font
        Friend eAlign As AlignHorizontal = AlignHorizontal.NotSet
        Friend eIme As ImeMode = ImeMode.NoControl
        Friend ReadOnly oHeads As New List(Of HeaderCell)

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Friend Function HeaderCellAt(ByVal row As Integer) As HeaderCell
            If row < 0 Then Throw New ArgumentOutOfRangeException("row")
            Do While oHeads.Count <= row
                oHeads.Add(New HeaderCell(oSheet, Nothing))
            Loop
            Return oHeads(row)
        End Function

        Friend ReadOnly Property Index As Integer
            Get
                Return oSheet.ColumnList.IndexOf(Me)
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return nWidth
            End Get
            Set(value As Integer)
                nWidth = Math.Max(0, value)
                oSheet.OnColumnLayout(Me)
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return bHidden
            End Get
            Set(value As Boolean)
                bHidden = value
                oSheet.OnColumnLayout(Me)
            End Set
        End Property

        Public Property Editor As Editor
            Get
                Return oEditor
            End Get
            Set(value As Editor)
                oEditor = value
                oSheet.InvalidateCells()
            End Set
        End Property

        Public Property Lock As Boolean
            Get
                Return nLock = 1
            End Get
            Set(value As Boolean)
                nLock = If(value, 1, 0)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return oBack
            End Get
            Set(value As Color)
                oBack = value
                oSheet.InvalidateCells()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return oFore
            End Get
            Set(value As Color)
                oFore = value
                oSheet.InvalidateCells()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return oFont
            End Get
            Set(value As Font)
                oFont = value
                oSheet.InvalidateCells()
            End Set
        End Property

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return eAlign
            End Get
            Set(value As AlignHorizontal)
                eAlign = value
                oSheet.InvalidateCells()
            End Set
        End Property

        Public Property ImeMode As ImeMode
            Get
                Return eIme
            End Get
            Set(value As ImeMode)
                eIme = value
            End Set
        End Property
    End Class

    Public Class Row
        Friend ReadOnly oSheet As Sheet
        Friend nIndex As Integer
        Friend nHeight As Integer
        Friend bHidden As Boolean
        Friend oEditor As Editor
        Friend nLock As Integer = -1
        Friend oBack As Color = Color.Empty
        Friend oFore As Color = Color.Empty
        Friend oFont As Font
        Friend eIme As ImeMode = ImeMode.NoControl
        Friend oHeads As List(Of HeaderCell)
        ' The row's cells by column; Nothing until a cell is written.
        Friend oCells As CellData()

        Friend Sub New(ByVal sheet As Sheet, ByVal height As Integer)
            oSheet = sheet
            nHeight = height
        End Sub

        Friend Function HeaderCellAt(ByVal column As Integer) As HeaderCell
            If column < 0 Then Throw New ArgumentOutOfRangeException("column")
            If oHeads Is Nothing Then oHeads = New List(Of HeaderCell)
            Do While oHeads.Count <= column
                oHeads.Add(New HeaderCell(oSheet, Nothing))
            Loop
            Return oHeads(column)
        End Function

        Friend Function GetCell(ByVal column As Integer, ByVal create As Boolean) As CellData
            If oCells Is Nothing OrElse column >= oCells.Length Then
                If Not create Then Return Nothing
                Dim n = Math.Max(column + 1, oSheet.MaxColumns)
                If oCells Is Nothing Then
                    ReDim oCells(n - 1)
                Else
                    ReDim Preserve oCells(n - 1)
                End If
            End If
            Dim c = oCells(column)
            If c Is Nothing AndAlso create Then
                c = New CellData
                oCells(column) = c
            End If
            Return c
        End Function

        Public Property Height As Integer
            Get
                Return nHeight
            End Get
            Set(value As Integer)
                nHeight = Math.Max(0, value)
                oSheet.OnRowLayout(Me)
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return bHidden
            End Get
            Set(value As Boolean)
                bHidden = value
                oSheet.OnRowLayout(Me)
            End Set
        End Property

        Public Property Editor As Editor
            Get
                Return oEditor
            End Get
            Set(value As Editor)
                oEditor = value
                oSheet.InvalidateRow(nIndex)
            End Set
        End Property

        Friend Property Lock As Boolean
            Get
                Return nLock = 1
            End Get
            Set(value As Boolean)
                nLock = If(value, 1, 0)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return oBack
            End Get
            Set(value As Color)
                oBack = value
                oSheet.InvalidateRow(nIndex)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return oFore
            End Get
            Set(value As Color)
                oFore = value
                oSheet.InvalidateRow(nIndex)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return oFont
            End Get
            Set(value As Font)
                oFont = value
                oSheet.InvalidateRow(nIndex)
            End Set
        End Property

        Public Property ImeMode As ImeMode
            Get
                Return eIme
            End Get
            Set(value As ImeMode)
                eIme = value
            End Set
        End Property

        ' True when the row is picked: its header, or any of its cells, is selected on screen.
        Public ReadOnly Property Selected As Boolean
            Get
                Return oSheet.IsRowSelected(nIndex)
            End Get
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly oSheet As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return oSheet.ColumnList(index)
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly oSheet As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return oSheet.RowList(index)
            End Get
        End Property

        Public Sub SetAllRowsHeight(ByVal height As Integer)
            oSheet.SetAllRowsHeight(height)
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Cell: a handle on one cell of a Sheet (Item(col,row), ActiveCell)
    ' ------------------------------------------------------------------
    Public Class Cell
        Private ReadOnly oSheet As Sheet
        Private ReadOnly nCol As Integer
        Private ReadOnly nRow As Integer
        Private ReadOnly bActive As Boolean

        Friend Sub New(ByVal sheet As Sheet, ByVal column As Integer, ByVal row As Integer, ByVal active As Boolean)
            oSheet = sheet
            nCol = column
            nRow = row
            bActive = active
        End Sub

        Private ReadOnly Property Col As Integer
            Get
                If bActive Then Return oSheet.ActiveColumnIndex
                Return nCol
            End Get
        End Property

        Private ReadOnly Property RowIx As Integer
            Get
                If bActive Then Return oSheet.ActiveRowIndex
                Return nRow
            End Get
        End Property

        Public Property Editor As Editor
            Get
                Return oSheet.EffectiveEditor(Col, RowIx)
            End Get
            Set(value As Editor)
                oSheet.SetCellEditor(Col, RowIx, value)
            End Set
        End Property

        Public Property Font As Font
            Get
                Dim d = oSheet.CellAt(Col, RowIx, False)
                If d IsNot Nothing AndAlso d.Font IsNot Nothing Then Return d.Font
                Return oSheet.EffectiveFont(Col, RowIx)
            End Get
            Set(value As Font)
                oSheet.CellAt(Col, RowIx, True).Font = value
                oSheet.InvalidateCell(Col, RowIx)
            End Set
        End Property

        ' The cell's text; for the cell being edited, the edit box's text.
        Public Property Text As String
            Get
                If oSheet.IsEditingCell(Col, RowIx) Then Return oSheet.EditBoxText
                Return oSheet.DisplayText(Col, RowIx)
            End Get
            Set(value As String)
                If oSheet.IsEditingCell(Col, RowIx) Then
                    oSheet.EditBoxText = value
                Else
                    oSheet.SetCellText(Col, RowIx, value, True)
                End If
            End Set
        End Property

        Public Property Value As Object
            Get
                Return oSheet.DisplayValue(Col, RowIx)
            End Get
            Set(value As Object)
                oSheet.SetCellValue(Col, RowIx, value, True)
                If oSheet.IsEditingCell(Col, RowIx) Then oSheet.ReloadEditBox()
            End Set
        End Property
    End Class

End Namespace
