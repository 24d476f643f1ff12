' Stand-in for GrapeCity ElTabelleSheet: the small types around the Sheet grid
' (positions, ranges, enums, event arguments, shortcut keys, header and calendar settings).
' Positions and ranges are 0-based, as in the Sheet API.
Imports System.ComponentModel

Namespace GrapeCity.Win.ElTabelleSheet

    ' ------------------------------------------------------------------
    ' Enums (values the code names; the numbers are this stand-in's own)
    ' ------------------------------------------------------------------
    Public Enum AlignHorizontal
        NotSet = 0
        Near = 1
        Center = 2
        Far = 3
        Right = 4
    End Enum

    Public Enum AlignVertical
        NotSet = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    Public Enum AlternateColor
        None = 0
        Row = 1
        Column = 2
    End Enum

    Public Enum BorderLineStyle
        None = 0
        Thin = 1
        Dotted = 2
        Dashed = 3
        DashDot = 4
        MediumDashDotDot = 5
    End Enum

    <Flags()> Public Enum Borders
        None = 0
        ControlOuter = 1
        All = 7
    End Enum

    Public Enum CalendarNavigators
        Off = 0
        [On] = 1
    End Enum

    Public Enum CellNotifyEvents
        DropOpen = 1
        ValidationError = 2
        ValueChanged = 3
        ButtonClicked = 4
    End Enum

    Public Enum DataTransferMode
        Value = 1
        Format = 2
        All = 3
    End Enum

    Public Enum DirectionMode
        None = 0
        All = 3
    End Enum

    Public Enum EditType
        SingleClick = 0
        Unlock = 1
    End Enum

    Public Enum GradientDirection
        Forward = 0
        Backward = 1
    End Enum

    Public Enum GradientStyle
        None = 0
        FromLeft = 1
        FromUp = 2
        FromUpperLeft = 3
    End Enum

    Public Enum GridLineStyle
        None = 0
        Solid = 1
        Dotted = 2
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        NoTheme = 1
    End Enum

    Public Enum KeyAction
        None = 0
        HideCursor
        EditReset
        ColHome
        MovePreviousLeft
        MoveNextLeft
        MovePreviousRight
        MoveUpCell
        MoveDownCell
        BottomRightCell
        [Select]
        Cut
        Copy
        Paste
        Delete
        Undo
        Redo
    End Enum

    Public Enum MouseWheelAction
        Scroll = 0
        Zoom = 1
    End Enum

    Public Enum NavigatorOrientation
        Flowing = 0
    End Enum

    Public Enum RangeStyle
        Cell = 0
        All = 1
        Column = 2
        Row = 3
    End Enum

    Public Enum ReflectTitle
        None = 0
        BackColorForeColor = 1
    End Enum

    Public Enum ScrollBarMode
        Normal = 0
        Increase = 1
    End Enum

    Public Enum SelectableArea
        Enabled = 0
    End Enum

    Public Enum SelectionType
        Cells = 0
        RowHeader = 1
        ColumnHeader = 2
    End Enum

    ' The program passes 1 for ascending (昇順) and 0 for descending (降順).
    Public Enum SortOrder
        Descending = 0
        Ascending = 1
    End Enum

    Public Enum ViewMode
        Normal = 0
        All = 1
    End Enum

    <Flags()> Public Enum WeekFlags
        None = 0
        First = 1
        Two = 2
        Three = 4
        Four = 8
        Five = 16
        Last = 32
    End Enum

    Public Enum WordWrapMode
        None = 0
        ByWords = 1
    End Enum

    ' ------------------------------------------------------------------
    ' Position / Range
    ' ------------------------------------------------------------------
    Public Class Position
        Private ReadOnly nCol As Integer
        Private ReadOnly nRow As Integer

        Public Sub New(ByVal column As Integer, ByVal row As Integer)
            nCol = column
            nRow = row
        End Sub

        Public ReadOnly Property Column As Integer
            Get
                Return nCol
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return nRow
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, Position)
            Return o IsNot Nothing AndAlso o.nCol = nCol AndAlso o.nRow = nRow
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return nCol * 65537 Xor nRow
        End Function

        Public Overrides Function ToString() As String
            Return "(" & nCol & "," & nRow & ")"
        End Function
    End Class

    Public Class Range
        Private ReadOnly nCol1, nRow1, nCol2, nRow2 As Integer
        Private ReadOnly eStyle As RangeStyle

        Public Sub New(ByVal column1 As Integer, ByVal row1 As Integer, ByVal column2 As Integer, ByVal row2 As Integer)
            Me.New(column1, row1, column2, row2, RangeStyle.Cell)
        End Sub

        Public Sub New(ByVal column1 As Integer, ByVal row1 As Integer, ByVal column2 As Integer, ByVal row2 As Integer, ByVal style As RangeStyle)
            nCol1 = Math.Min(column1, column2)
            nCol2 = Math.Max(column1, column2)
            nRow1 = Math.Min(row1, row2)
            nRow2 = Math.Max(row1, row2)
            eStyle = style
        End Sub

        Friend ReadOnly Property FirstColumn As Integer
            Get
                Return nCol1
            End Get
        End Property

        Friend ReadOnly Property FirstRow As Integer
            Get
                Return nRow1
            End Get
        End Property

        Friend ReadOnly Property LastColumn As Integer
            Get
                Return nCol2
            End Get
        End Property

        Friend ReadOnly Property LastRow As Integer
            Get
                Return nRow2
            End Get
        End Property

        Friend ReadOnly Property Style As RangeStyle
            Get
                Return eStyle
            End Get
        End Property
    End Class

    ' ------------------------------------------------------------------
    ' Looks only (kept, not drawn)
    ' ------------------------------------------------------------------
    Public Class BorderLine
        Friend ReadOnly Property Color As Color
        Friend ReadOnly Property Style As BorderLineStyle

        Public Sub New(ByVal c As Color, ByVal s As BorderLineStyle)
            Color = c
            Style = s
        End Sub
    End Class

    Public Class GridLine
        Friend ReadOnly Property Style As GridLineStyle
        Friend ReadOnly Property Color As Color

        Public Sub New(ByVal s As GridLineStyle, ByVal c As Color)
            Style = s
            Color = c
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Sort / shortcuts
    ' ------------------------------------------------------------------
    Public Class SortItem
        Friend ReadOnly Property Index As Integer
        Friend ReadOnly Property CaseSensitive As Boolean
        Friend ReadOnly Property Order As SortOrder

        Public Sub New(ByVal index As Integer, ByVal caseSensitive As Boolean, ByVal order As SortOrder)
            Me.Index = index
            Me.CaseSensitive = caseSensitive
            Me.Order = order
        End Sub
    End Class

    Public Class ShortCut
        Friend ReadOnly Property Key As Keys
        Friend ReadOnly Property Actions As KeyAction()

        Public Sub New(ByVal key As Keys, ByVal actions As KeyAction())
            Me.Key = key
            Me.Actions = actions
        End Sub
    End Class

    ' The keys the sheet handles itself. New sheets start with the usual bindings; Clear empties them.
    Public Class ShortCutCollection
        Private ReadOnly oMap As New Dictionary(Of Keys, KeyAction())

        Friend Sub New()
            Add(New ShortCut(Keys.Up, {KeyAction.MoveUpCell}))
            Add(New ShortCut(Keys.Down, {KeyAction.MoveDownCell}))
            Add(New ShortCut(Keys.Enter, {KeyAction.MoveNextLeft}))
            Add(New ShortCut(Keys.Enter Or Keys.Shift, {KeyAction.MovePreviousRight}))
            Add(New ShortCut(Keys.C Or Keys.Control, {KeyAction.Copy}))
            Add(New ShortCut(Keys.X Or Keys.Control, {KeyAction.Cut}))
            Add(New ShortCut(Keys.V Or Keys.Control, {KeyAction.Paste}))
            Add(New ShortCut(Keys.Z Or Keys.Control, {KeyAction.Undo}))
        End Sub

        Public Sub Add(ByVal s As ShortCut)
            oMap(s.Key) = s.Actions
        End Sub

        Public Sub Clear()
            oMap.Clear()
        End Sub

        Public Sub Remove(ByVal key As Keys)
            oMap.Remove(key)
        End Sub

        Friend Function Find(ByVal key As Keys) As KeyAction()
            Dim a As KeyAction() = Nothing
            If oMap.TryGetValue(key, a) Then Return a
            Return Nothing
        End Function
    End Class

    ' ------------------------------------------------------------------
    ' Event arguments
    ' ------------------------------------------------------------------
    Public Class CellNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property Name As CellNotifyEvents
        Public ReadOnly Property Position As Position
        Public ReadOnly Property CellEvent As EventArgs

        Friend Sub New(ByVal name As CellNotifyEvents, ByVal position As Position, ByVal cellEvent As EventArgs)
            Me.Name = name
            Me.Position = position
            Me.CellEvent = cellEvent
        End Sub
    End Class

    Public Class CellValueEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Position
        Public Property Value As Object

        Friend Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
    End Class

    Public Class ClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Position

        Friend Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
    End Class

    Public Class LeaveCellEventArgs
        Inherits EventArgs
        Friend ReadOnly Property Position As Position
        Friend ReadOnly Property NewPosition As Position
        Friend Property Cancel As Boolean

        Friend Sub New(ByVal position As Position, ByVal newPosition As Position)
            Me.Position = position
            Me.NewPosition = newPosition
        End Sub
    End Class

    Public Class ResizedEventArgs
        Inherits EventArgs
        Friend ReadOnly Property Index As Integer

        Friend Sub New(ByVal index As Integer)
            Me.Index = index
        End Sub
    End Class

    Public Class ValueChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Position As Position

        Friend Sub New(ByVal position As Position)
            Me.Position = position
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Drop-down calendar settings (looks only)
    ' ------------------------------------------------------------------
    Public Class SubStyleSettings
        Public Property BackColor As Color
        Public Property ForeColor As Color
    End Class

    Public Class DayOfWeekSettings
        Public Property ReflectToTitle As ReflectTitle
        Public Property WeekFlags As WeekFlags
        Public ReadOnly Property SubStyle As New SubStyleSettings
    End Class

    Public Class WeekdaysSettings
        Public ReadOnly Property Sunday As New DayOfWeekSettings
        Public ReadOnly Property Saturday As New DayOfWeekSettings
    End Class

    Public Class DropDownCalendarSettings
        Public Property ShowNavigator As CalendarNavigators
        Public Property NavigatorOrientation As NavigatorOrientation
        Public ReadOnly Property Weekdays As New WeekdaysSettings
    End Class

End Namespace

Namespace GrapeCity.Win.ElTabelleSheet.InputMan
    ' Only imported by the program (SheetHelpers.CustomerFiles.vb); this type lets the Imports bind.
    Public NotInheritable Class InputManNamespace
    End Class
End Namespace
