' Stand-in for GrapeCity ElTabelleSheet's cell editors (GrapeCity.Win.ElTabelleSheet.Editors).
' An editor is the kind of a cell: it turns what the code writes into the cell's value, makes the
' text the cell shows, and while its cell is being edited it gives the live edit box's
' selection (SelectionStart/SelectionLength/SelectedText/Undo).
' One editor instance may be shared by many cells (a column's or row's editor).
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelleSheet.Editors

    Public Enum Visibility
        NotSet = 0
        [On] = 1
        Off = 2
        ShowAlways = 3
    End Enum

    Public Enum ImageDisplayMode
        Normal = 0
        Stretch = 1
    End Enum

    Public Enum BarType
        Code39 = 0
        Code93
        Code93Extended
        Code128C
        EAN13
        EAN8
        Interleaved2of5
        NW7
        JapanesePostal
    End Enum

    ' How the grid shows and edits a cell of this editor.
    Friend Enum CellKind
        Text = 0        ' text box
        Label           ' read only text
        Check           ' check box
        Combo           ' drop-down list
        Button          ' push button
        Image           ' picture
    End Enum

    Public Class DropOpenEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    ' ------------------------------------------------------------------
    ' Common base of every editor
    ' ------------------------------------------------------------------
    Public MustInherit Class Editor

        ' The live edit box while a cell of this editor is being edited (TextBox or ComboBox), else Nothing.
        Friend oLiveBox As Control
        Private nSelStart As Integer
        Private nSelLength As Integer

        Friend Overridable ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Text
            End Get
        End Property

        ' The items of a list editor (ComboBox, SuperiorCombo, RadioGroup), else Nothing.
        Friend Overridable ReadOnly Property ListItems As ComboItemCollection
            Get
                Return Nothing
            End Get
        End Property

        Friend Overridable ReadOnly Property ListEditable As Boolean
            Get
                Return False
            End Get
        End Property

        ' What the code or the user writes -> the value kept in the cell (Nothing = empty).
        Friend Overridable Function ToValue(ByVal o As Object) As Object
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return Nothing
            If TypeOf o Is String AndAlso CStr(o) = "" Then Return Nothing
            Return o
        End Function

        ' Text typed or written as CellText -> value.
        Friend Overridable Function TextToValue(ByVal s As String) As Object
            Return ToValue(s)
        End Function

        ' Value -> the text the cell shows (CellText).
        Friend Overridable Function ToText(ByVal v As Object) As String
            If v Is Nothing Then Return ""
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        ' Text put into the edit box when editing starts.
        Friend Overridable Function ToEditText(ByVal v As Object) As String
            Return ToText(v)
        End Function

        ' Validity of typed text (False raises CellNotify ValidationError and keeps the old value).
        Friend Overridable Function IsValidText(ByVal s As String) As Boolean
            Return True
        End Function

        ' --- live edit box state (used by the editors that expose it) ---
        Friend Property BoxSelectionStart As Integer
            Get
                Dim t = TryCast(oLiveBox, TextBoxBase)
                If t IsNot Nothing Then Return t.SelectionStart
                Dim c = TryCast(oLiveBox, ComboBox)
                If c IsNot Nothing Then Return c.SelectionStart
                Return nSelStart
            End Get
            Set(value As Integer)
                Dim t = TryCast(oLiveBox, TextBoxBase)
                Dim c = TryCast(oLiveBox, ComboBox)
                If t IsNot Nothing Then
                    t.SelectionStart = Math.Max(0, Math.Min(value, t.TextLength))
                ElseIf c IsNot Nothing Then
                    c.SelectionStart = Math.Max(0, Math.Min(value, c.Text.Length))
                Else
                    nSelStart = Math.Max(0, value)
                End If
            End Set
        End Property

        Friend Property BoxSelectionLength As Integer
            Get
                Dim t = TryCast(oLiveBox, TextBoxBase)
                If t IsNot Nothing Then Return t.SelectionLength
                Dim c = TryCast(oLiveBox, ComboBox)
                If c IsNot Nothing Then Return c.SelectionLength
                Return nSelLength
            End Get
            Set(value As Integer)
                Dim t = TryCast(oLiveBox, TextBoxBase)
                Dim c = TryCast(oLiveBox, ComboBox)
                If t IsNot Nothing Then
                    t.SelectionLength = Math.Max(0, Math.Min(value, t.TextLength - t.SelectionStart))
                ElseIf c IsNot Nothing Then
                    c.SelectionLength = Math.Max(0, Math.Min(value, c.Text.Length - c.SelectionStart))
                Else
                    nSelLength = Math.Max(0, value)
                End If
            End Set
        End Property

        Friend ReadOnly Property BoxSelectedText As String
            Get
                Dim t = TryCast(oLiveBox, TextBoxBase)
                If t IsNot Nothing Then Return t.SelectedText
                Dim c = TryCast(oLiveBox, ComboBox)
                If c IsNot Nothing Then
                    Dim n = Math.Max(0, Math.Min(c.SelectionStart, c.Text.Length))
                    Return c.Text.Substring(n, Math.Max(0, Math.Min(c.SelectionLength, c.Text.Length - n)))
                End If
                Return ""
            End Get
        End Property

        Friend Sub BoxUndo()
            Dim t = TryCast(oLiveBox, TextBoxBase)
            If t IsNot Nothing Then
                t.Undo()
                Return
            End If
            Dim c = TryCast(oLiveBox, ComboBox)
            If c IsNot Nothing AndAlso c.Tag IsNot Nothing Then c.Text = CStr(c.Tag)
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Text
    ' ------------------------------------------------------------------
    Public Class TextEditor
        Inherits Editor

        Public Property MaxLength As Integer
        Public Property LengthAsByte As Boolean
        Public Property PasswordChar As Char
        Public Property ShowContextMenu As Boolean = True

        Friend Overrides Function ToValue(o As Object) As Object
            Dim v = MyBase.ToValue(o)
            If v Is Nothing Then Return Nothing
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        ' The cell's text is the real one (the code reads passwords through CellText); only what the grid
        ' paints or prints is masked (Sheet.ShownText).
        Friend Function MaskText(ByVal s As String) As String
            If PasswordChar <> Nothing AndAlso PasswordChar <> ChrW(0) Then Return New String(PasswordChar, s.Length)
            Return s
        End Function

        Friend Overrides Function ToEditText(v As Object) As String
            Return MyBase.ToText(v)
        End Function

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelectedText As String
            Get
                Return BoxSelectedText
            End Get
        End Property

        ' The caret: the end of the selection that moved last (here the selection start).
        Public ReadOnly Property CursorPosition As Integer
            Get
                Return BoxSelectionStart
            End Get
        End Property

        Public Sub Undo()
            BoxUndo()
        End Sub
    End Class

    Public Class LabelEditor
        Inherits Editor

        Friend ReadOnly qCaption As String

        Public Sub New()
            qCaption = ""
        End Sub

        Public Sub New(ByVal text As String)
            qCaption = If(text, "")
        End Sub

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Label
            End Get
        End Property
    End Class

    Public Class MaskEditor
        Inherits Editor

        Friend Overrides Function ToValue(o As Object) As Object
            Dim v = MyBase.ToValue(o)
            If v Is Nothing Then Return Nothing
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property
    End Class

    Public Class LinkLabelEditor
        Inherits Editor

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Label
            End Get
        End Property
    End Class

    Public Class ProgressBarEditor
        Inherits Editor

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Label
            End Get
        End Property
    End Class

    Public Class ChartEditor
        Inherits Editor

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Label
            End Get
        End Property
    End Class

    ' ------------------------------------------------------------------
    ' Number: value Decimal, text by DisplayFormat
    ' ------------------------------------------------------------------
    Public Class NumberFormat
        Private ReadOnly qDigit As String

        Public Sub New(ByVal digit As String, ByVal a As String, ByVal b As String, ByVal c As String, ByVal d As String, ByVal e As String, ByVal f As String)
            qDigit = If(digit, "")
        End Sub

        Public ReadOnly Property Digit As String
            Get
                Return qDigit
            End Get
        End Property
    End Class

    Public Class NumberEditor
        Inherits Editor

        Public Property Format As NumberFormat
        Public Property DisplayFormat As NumberFormat
        Public Property MaxValue As Decimal = 99999999999999D
        Public Property MinValue As Decimal = -99999999999999D
        Public Property ShowSpin As Visibility
        Public Property ShowDropDown As Visibility
        Public Property SpinIncrement As Decimal = 1D

        Friend Shared Function ParseNumber(ByVal o As Object, ByRef d As Decimal) As Boolean
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return False
            If TypeOf o Is Boolean Then
                d = If(CBool(o), 1D, 0D)
                Return True
            End If
            If TypeOf o Is String Then
                Dim s = CStr(o).Trim().Replace(",", "").Replace("\", "").Replace("¥", "")
                If s = "" Then Return False
                Return Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d)
            End If
            Try
                d = Convert.ToDecimal(o, CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Overrides Function ToValue(o As Object) As Object
            Dim d As Decimal
            If Not ParseNumber(o, d) Then Return Nothing
            ' drop trailing zeros of the scale ("12.50" -> 12.5)
            Return d / 1.0000000000000000000000000000D
        End Function

        Friend Overrides Function IsValidText(s As String) As Boolean
            Dim d As Decimal
            If s Is Nothing OrElse s.Trim = "" Then Return True
            If Not ParseNumber(s, d) Then Return False
            Return d >= MinValue AndAlso d <= MaxValue
        End Function

        Friend Overrides Function ToText(v As Object) As String
            If v Is Nothing Then Return ""
            Dim d As Decimal
            If Not ParseNumber(v, d) Then Return Convert.ToString(v)
            Dim f = If(DisplayFormat IsNot Nothing, DisplayFormat.Digit, "")
            If f = "" Then Return d.ToString(CultureInfo.CurrentCulture)
            Return Microsoft.VisualBasic.Strings.Format(d, f)
        End Function

        Friend Overrides Function ToEditText(v As Object) As String
            If v Is Nothing Then Return ""
            Dim d As Decimal
            If Not ParseNumber(v, d) Then Return Convert.ToString(v)
            Return d.ToString(CultureInfo.InvariantCulture)
        End Function

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelectedText As String
            Get
                Return BoxSelectedText
            End Get
        End Property

        Public Sub Undo()
            BoxUndo()
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' Date: value DateTime, text by DisplayFormat ("g ee年MM月dd日" = Japanese era)
    ' ------------------------------------------------------------------
    Public Class DateDisplayFormat
        Friend ReadOnly qPattern As String

        Public Sub New(ByVal pattern As String, ByVal promptChar As String, ByVal nullText As String)
            qPattern = If(pattern, "")
        End Sub
    End Class

    Public Class DateFormat
        Friend ReadOnly qPattern As String

        Public Sub New(ByVal pattern As String, ByVal promptChar As String, ByVal nullText As String)
            qPattern = If(pattern, "")
        End Sub
    End Class

    Public Class DateEditor
        Inherits Editor

        Public Property DisplayFormat As DateDisplayFormat
        Public Property Format As DateFormat
        Public Property MinDate As DateTime = New DateTime(1, 1, 1)
        Public Property MaxDate As DateTime = New DateTime(9999, 12, 31)
        Public Property ShowDropDown As Visibility

        ' Era patterns use the Japanese calendar: g = era name, ee/e = year of the era.
        Private Shared Function IsEra(ByVal p As String) As Boolean
            Return p.Contains("g") OrElse p.Contains("e")
        End Function

        Private Shared Function NetPattern(ByVal p As String) As String
            Dim s = p
            s = s.Replace("ee", "yy").Replace("e", "y")
            If Not s.Contains("gg") Then s = s.Replace("g", "gg")
            Return s
        End Function

        Private Shared oJaEra As CultureInfo

        Friend Shared Function JapaneseCulture() As CultureInfo
            If oJaEra Is Nothing Then
                Dim c = CType(New CultureInfo("ja-JP").Clone(), CultureInfo)
                Try
                    c.DateTimeFormat.Calendar = New JapaneseCalendar()
                Catch ex As Exception
                End Try
                oJaEra = c
            End If
            Return oJaEra
        End Function

        Friend Shared Function FormatDate(ByVal d As DateTime, ByVal p As String) As String
            If p = "" Then p = "yyyy/MM/dd"
            If IsEra(p) Then
                Try
                    Return d.ToString(NetPattern(p), JapaneseCulture())
                Catch ex As Exception
                End Try
                p = "yyyy/MM/dd"
            End If
            Return d.ToString(p, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function ParseDate(ByVal o As Object, ByVal p As String, ByRef d As DateTime) As Boolean
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return False
            If TypeOf o Is DateTime Then
                d = CDate(o)
                Return True
            End If
            Dim s = Convert.ToString(o).Trim()
            If s = "" Then Return False
            If p <> "" AndAlso IsEra(p) Then
                If DateTime.TryParseExact(s, NetPattern(p), JapaneseCulture(), DateTimeStyles.AllowWhiteSpaces, d) Then Return True
                ' other era text ("R6.5.1", "令和6年5月1日"); Western dates fall through to the Gregorian parse
                If Not Char.IsDigit(s(0)) AndAlso DateTime.TryParse(s, JapaneseCulture(), DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            End If
            If p <> "" AndAlso Not IsEra(p) AndAlso DateTime.TryParseExact(s, p, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            If s.Length = 8 AndAlso IsNumeric(s) AndAlso DateTime.TryParseExact(s, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return True
            Return DateTime.TryParse(s, New CultureInfo("ja-JP"), DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        Private ReadOnly Property DisplayPattern As String
            Get
                If DisplayFormat IsNot Nothing AndAlso DisplayFormat.qPattern <> "" Then Return DisplayFormat.qPattern
                Return "yyyy/MM/dd"
            End Get
        End Property

        Private ReadOnly Property InputPattern As String
            Get
                If Format IsNot Nothing AndAlso Format.qPattern <> "" Then Return Format.qPattern
                Return "yyyy/MM/dd"
            End Get
        End Property

        Friend Overrides Function ToValue(o As Object) As Object
            Dim d As DateTime
            If ParseDate(o, InputPattern, d) OrElse ParseDate(o, DisplayPattern, d) Then Return d
            Return Nothing
        End Function

        Friend Overrides Function IsValidText(s As String) As Boolean
            If s Is Nothing OrElse s.Trim = "" Then Return True
            Dim d As DateTime
            If Not (ParseDate(s, InputPattern, d) OrElse ParseDate(s, DisplayPattern, d)) Then Return False
            Return d >= MinDate AndAlso d <= MaxDate
        End Function

        Friend Overrides Function ToText(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is DateTime Then Return FormatDate(CDate(v), DisplayPattern)
            Return Convert.ToString(v)
        End Function

        Friend Overrides Function ToEditText(v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is DateTime Then Return FormatDate(CDate(v), InputPattern)
            Return Convert.ToString(v)
        End Function

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelectedText As String
            Get
                Return BoxSelectedText
            End Get
        End Property

        Public Sub Undo()
            BoxUndo()
        End Sub
    End Class

    ' ------------------------------------------------------------------
    ' CheckBox: value 1 (on) or 0 (off), which the code writes (CellValue = 0) and reads
    ' (CellValue.ToString = "1"); its text is True / False
    ' ------------------------------------------------------------------
    Public Class CheckBoxEditor
        Inherits Editor

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Check
            End Get
        End Property

        Friend Shared Function ParseBool(ByVal o As Object) As Object
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return Nothing
            If TypeOf o Is Boolean Then Return CBool(o)
            If TypeOf o Is String Then
                Dim s = CStr(o).Trim()
                If s = "" Then Return Nothing
                Select Case s.ToLowerInvariant()
                    Case "true", "on", "yes", "はい", "1", "-1"
                        Return True
                    Case "false", "off", "no", "いいえ", "0"
                        Return False
                End Select
                Dim d As Decimal
                If Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d <> 0D
                Return False
            End If
            Try
                Return Convert.ToDecimal(o) <> 0D
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Overrides Function ToValue(o As Object) As Object
            Dim b = ParseBool(o)
            If b Is Nothing Then Return Nothing
            Return If(CBool(b), 1, 0)
        End Function

        Friend Overrides Function ToText(v As Object) As String
            If v Is Nothing Then Return ""
            Return If(CBool(v), "True", "False")
        End Function
    End Class

    ' ------------------------------------------------------------------
    ' Lists: value = 0-based item index, text = item text
    ' ------------------------------------------------------------------
    Public Class ComboItemCollection
        Private ReadOnly oItems As New List(Of Object)

        Public Sub Add(ByVal o As Object)
            oItems.Add(o)
        End Sub

        Public Sub Clear()
            oItems.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return oItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return oItems(i)
            End Get
        End Property

        Friend Function IndexOfText(ByVal s As String) As Integer
            For i = 0 To oItems.Count - 1
                If Convert.ToString(oItems(i)) = s Then Return i
            Next
            Return -1
        End Function

        Friend Function ToArray() As Object()
            Return oItems.ToArray()
        End Function
    End Class

    ' The list editors (ComboBox, SuperiorCombo, RadioGroup) share this behaviour.
    Friend Module ListLogic
        Friend Function ToValue(ByVal oList As ComboItemCollection, ByVal o As Object) As Object
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return Nothing
            If TypeOf o Is String Then
                Dim s = CStr(o)
                If s = "" Then Return Nothing
                Dim n As Integer
                If Integer.TryParse(s.Trim(), n) Then Return n
                Dim i = oList.IndexOfText(s)
                If i >= 0 Then Return i
                Return s
            End If
            Try
                Return Convert.ToInt32(o)
            Catch ex As Exception
                Return Convert.ToString(o)
            End Try
        End Function

        Friend Function TextToValue(ByVal oList As ComboItemCollection, ByVal s As String) As Object
            If s Is Nothing OrElse s = "" Then Return Nothing
            Dim i = oList.IndexOfText(s)
            If i >= 0 Then Return i
            Return s
        End Function

        Friend Function ToText(ByVal oList As ComboItemCollection, ByVal v As Object) As String
            If v Is Nothing Then Return ""
            If TypeOf v Is Integer Then
                Dim n = CInt(v)
                If n >= 0 AndAlso n < oList.Count Then Return Convert.ToString(oList(n))
                Return ""
            End If
            Return Convert.ToString(v)
        End Function
    End Module

    Public Class ComboBoxEditor
        Inherits Editor

        Friend ReadOnly oList As New ComboItemCollection
        Friend bEditable As Boolean

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Combo
            End Get
        End Property

        Friend Overrides Function ToValue(o As Object) As Object
            Return ListLogic.ToValue(oList, o)
        End Function

        Friend Overrides Function TextToValue(s As String) As Object
            Return ListLogic.TextToValue(oList, s)
        End Function

        Friend Overrides Function ToText(v As Object) As String
            Return ListLogic.ToText(oList, v)
        End Function

        Friend Overrides ReadOnly Property ListItems As ComboItemCollection
            Get
                Return oList
            End Get
        End Property

        Friend Overrides ReadOnly Property ListEditable As Boolean
            Get
                Return bEditable
            End Get
        End Property

        Public Property MaxDropDownItems As Integer = 8

        Public ReadOnly Property Items As ComboItemCollection
            Get
                Return oList
            End Get
        End Property

        Public Property Editable As Boolean
            Get
                Return bEditable
            End Get
            Set(value As Boolean)
                bEditable = value
            End Set
        End Property

        ' As ComboBox.FindString: the first item after start that begins with s (wrapping), or -1.
        Public Function FindString(ByVal s As String, ByVal start As Integer) As Integer
            Dim n = oList.Count
            If n = 0 OrElse s Is Nothing Then Return -1
            For k = 1 To n
                Dim i = ((start + k) Mod n + n) Mod n
                If Convert.ToString(oList(i)).StartsWith(s, StringComparison.CurrentCultureIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelectedText As String
            Get
                Return BoxSelectedText
            End Get
        End Property

        Public Sub Undo()
            BoxUndo()
        End Sub
    End Class

    Public Class SuperiorComboEditor
        Inherits Editor

        Friend ReadOnly oList As New ComboItemCollection
        Friend bEditable As Boolean

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Combo
            End Get
        End Property

        Friend Overrides Function ToValue(o As Object) As Object
            Return ListLogic.ToValue(oList, o)
        End Function

        Friend Overrides Function TextToValue(s As String) As Object
            Return ListLogic.TextToValue(oList, s)
        End Function

        Friend Overrides Function ToText(v As Object) As String
            Return ListLogic.ToText(oList, v)
        End Function

        Friend Overrides ReadOnly Property ListItems As ComboItemCollection
            Get
                Return oList
            End Get
        End Property

        Friend Overrides ReadOnly Property ListEditable As Boolean
            Get
                Return bEditable
            End Get
        End Property

        Public Sub New()
            bEditable = True
        End Sub

        Public Property SelectionStart As Integer
            Get
                Return BoxSelectionStart
            End Get
            Set(value As Integer)
                BoxSelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return BoxSelectionLength
            End Get
            Set(value As Integer)
                BoxSelectionLength = value
            End Set
        End Property

        Public ReadOnly Property SelectedText As String
            Get
                Return BoxSelectedText
            End Get
        End Property

        Public Sub Undo()
            BoxUndo()
        End Sub
    End Class

    Public Class RadioGroupEditor
        Inherits Editor

        Friend ReadOnly oList As New ComboItemCollection
        Friend bEditable As Boolean

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Combo
            End Get
        End Property

        Friend Overrides Function ToValue(o As Object) As Object
            Return ListLogic.ToValue(oList, o)
        End Function

        Friend Overrides Function TextToValue(s As String) As Object
            Return ListLogic.TextToValue(oList, s)
        End Function

        Friend Overrides Function ToText(v As Object) As String
            Return ListLogic.ToText(oList, v)
        End Function

        Friend Overrides ReadOnly Property ListItems As ComboItemCollection
            Get
                Return oList
            End Get
        End Property

        Friend Overrides ReadOnly Property ListEditable As Boolean
            Get
                Return bEditable
            End Get
        End Property
    End Class

    ' ------------------------------------------------------------------
    ' Button / Image / BarCode
    ' ------------------------------------------------------------------
    Public Class ButtonEditor
        Inherits Editor

        Private ReadOnly qText As String

        Public Sub New()
            qText = ""
        End Sub

        Public Sub New(ByVal text As String)
            qText = If(text, "")
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return qText
            End Get
        End Property

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Button
            End Get
        End Property
    End Class

    Public Class ImageEditor
        Inherits Editor

        Private oImage As Image

        ' A copy is kept: the code disposes the image it hands over.
        Public Property Image As Image
            Get
                Return oImage
            End Get
            Set(value As Image)
                If value Is Nothing Then
                    oImage = Nothing
                Else
                    oImage = New Bitmap(value)
                End If
            End Set
        End Property

        Public Property DisplayMode As ImageDisplayMode
        Public Property MaintainScale As Boolean

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Image
            End Get
        End Property
    End Class

    Public Class BarCodeEditor
        Inherits Editor

        Public Property Type As BarType
        Public Property AutoStretch As Boolean
        Public Property CheckDigit As Boolean
        Public Property Message As Boolean = True
        Public Property Value As String = ""

        Friend Overrides ReadOnly Property Kind As CellKind
            Get
                Return CellKind.Label
            End Get
        End Property

        ' The barcode of Value in Type, at dpi dots per inch.
        Public Function CreateBitmap(ByVal dpi As Integer) As Bitmap
            Return BarCodeDrawing.Draw(Type, If(Value, ""), CheckDigit, Message, dpi)
        End Function
    End Class

End Namespace
