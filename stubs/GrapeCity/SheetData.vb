' Stand-in for GrapeCity ElTabelleSheet's SheetData: the design-time layout of a grid.
' The forms' designers read it from their .resx (resources.GetObject("Xxx.Data")), where it is kept as plain
' text; the TypeConverter below turns that text into a SheetData, and Sheet.Data applies it to the grid.
'
' Text format: one setting a line, <name>=<value>. Blank lines and lines starting with ' are ignored.
' Indexes are 0-based, as in the Sheet API. An index may be a range a-b (both ends included).
'
'   Sheet          MaxColumns=n   MaxRows=n
'                  ColumnHeaderRows=n (header rows above the cells, default 1)
'                  RowHeaderColumns=n (header columns left of the cells, default 1)
'                  ColumnHeaderVisible=True|False   RowHeaderVisible=True|False
'                  ColumnHeaderHeight=n   RowHeaderWidth=n   Lock=True|False (every cell)
'   Column(c).     Width=n  Hidden=True|False  Lock=True|False  Editor=<editor>  BackColor=<color>
'                  ForeColor=<color>  AlignHorizontal=Near|Center|Far|Right
'                  Caption=text (header row 0)   Caption(r)=text (header row r)
'   Row(r).        Height=n  Hidden=True|False  Lock=True|False  Editor=<editor>  BackColor=<color>
'                  Caption=text (header column 0)   Caption(c)=text (header column c)
'   Cell(c,r).     Editor=<editor>  Text=text  Value=value  Lock=True|False  BackColor=<color>  ForeColor=<color>
'                  Span=True (Cell(c1-c2,r1-r2): the block shows as one cell, the top-left cell's)
'
'   <editor>       Text | Label | Number | Date | CheckBox | Image | BarCode | Mask | ProgressBar | LinkLabel | Chart
'                  Button(caption) | ComboBox(item|item|...) | SuperiorCombo(item|item|...) | RadioGroup(item|item|...)
'   <color>        a name Color.FromName knows (White, LightYellow, ...) or #RRGGBB
'
' A column's, row's or cell's Editor is one instance shared by the cells it covers, as the designer's was.
' Settings apply in the order written; a later line wins.
'
' Example:
'   MaxColumns=3
'   MaxRows=20
'   Column(0).Width=120
'   Column(0).Caption=氏名
'   Column(1-2).Editor=CheckBox
'   Cell(2,0).Editor=RadioGroup(する|しない)
Imports System.ComponentModel
Imports System.Globalization
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace GrapeCity.Win.ElTabelleSheet

    <TypeConverter(GetType(SheetDataConverter))>
    Public Class SheetData
        Friend ReadOnly qText As String

        Friend Sub New(ByVal text As String)
            qText = If(text, "")
        End Sub

        ' Applies the layout text to the sheet, line by line.
        Friend Sub ApplyTo(ByVal sheet As Sheet)
            Dim bRedraw = sheet.Redraw
            sheet.Redraw = False
            Try
                For Each qLine In qText.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                    Dim q = qLine.Trim()
                    If q = "" OrElse q.StartsWith("'") Then Continue For
                    Dim n = q.IndexOf("="c)
                    If n <= 0 Then Continue For
                    Try
                        ApplyLine(sheet, q.Substring(0, n).Trim(), q.Substring(n + 1).Trim())
                    Catch ex As Exception
                        Debug.WriteLine("SheetData: " & q & ": " & ex.Message)
                    End Try
                Next
            Finally
                sheet.Redraw = bRedraw
            End Try
        End Sub

        Private Shared Sub ApplyLine(ByVal sheet As Sheet, ByVal qKey As String, ByVal qVal As String)
            Dim nDot = qKey.IndexOf(").")
            If nDot < 0 Then
                ApplySheet(sheet, qKey, qVal)
                Return
            End If
            Dim qTarget = qKey.Substring(0, nDot + 1)           ' Column(1-2) / Row(3) / Cell(1,2)
            Dim qProp = qKey.Substring(nDot + 2)                ' Width / Caption(1)
            Dim nOpen = qTarget.IndexOf("("c)
            Dim qKind = qTarget.Substring(0, nOpen).Trim()
            Dim qArgs = qTarget.Substring(nOpen + 1, qTarget.Length - nOpen - 2)
            Dim nSub = -1
            Dim nP = qProp.IndexOf("("c)
            If nP > 0 AndAlso qProp.EndsWith(")") Then
                nSub = CInt(qProp.Substring(nP + 1, qProp.Length - nP - 2).Trim())
                qProp = qProp.Substring(0, nP)
            End If
            ' one editor instance for every cell this line covers
            Dim oEditor As Editor = Nothing
            If qProp = "Editor" Then oEditor = MakeEditor(qVal)
            Select Case qKind
                Case "Column"
                    Dim a1, a2 As Integer
                    ParseIndex(qArgs, a1, a2)
                    If a2 >= sheet.MaxColumns Then sheet.MaxColumns = a2 + 1
                    For c = a1 To a2
                        ApplyColumn(sheet, sheet.Columns(c), c, qProp, nSub, qVal, oEditor)
                    Next
                Case "Row"
                    Dim a1, a2 As Integer
                    ParseIndex(qArgs, a1, a2)
                    If a2 >= sheet.MaxRows Then sheet.MaxRows = a2 + 1
                    For r = a1 To a2
                        ApplyRow(sheet, sheet.Rows(r), qProp, nSub, qVal, oEditor)
                    Next
                Case "Cell"
                    Dim parts = qArgs.Split(","c)
                    Dim c1, c2, r1, r2 As Integer
                    ParseIndex(parts(0), c1, c2)
                    ParseIndex(parts(1), r1, r2)
                    If c2 >= sheet.MaxColumns Then sheet.MaxColumns = c2 + 1
                    If r2 >= sheet.MaxRows Then sheet.MaxRows = r2 + 1
                    If qProp = "Span" Then
                        If ParseBool(qVal) Then sheet.oSpans.Add(New Rectangle(c1, r1, c2 - c1 + 1, r2 - r1 + 1))
                        Return
                    End If
                    For r = r1 To r2
                        For c = c1 To c2
                            ApplyCell(sheet, c, r, qProp, qVal, oEditor)
                        Next
                    Next
            End Select
        End Sub

        Private Shared Sub ApplySheet(ByVal sheet As Sheet, ByVal qKey As String, ByVal qVal As String)
            Select Case qKey
                Case "MaxColumns"
                    sheet.MaxColumns = CInt(qVal)
                Case "MaxRows"
                    sheet.MaxRows = CInt(qVal)
                Case "ColumnHeaderRows"
                    sheet.nColHeadRows = Math.Max(1, CInt(qVal))
                    sheet.SyncHeaderSizes()
                Case "RowHeaderColumns"
                    Dim n = Math.Max(1, CInt(qVal))
                    Dim w = sheet.oRowHeadCols(0).Width
                    Do While sheet.oRowHeadCols.Count < n
                        sheet.oRowHeadCols.Add(New HeaderColumn(sheet, w))
                    Loop
                    Do While sheet.oRowHeadCols.Count > n
                        sheet.oRowHeadCols.RemoveAt(sheet.oRowHeadCols.Count - 1)
                    Loop
                    sheet.SyncHeaderSizes()
                Case "ColumnHeaderVisible"
                    sheet.bColHeadVisible = ParseBool(qVal)
                    sheet.SyncHeaderSizes()
                Case "RowHeaderVisible"
                    sheet.bRowHeadVisible = ParseBool(qVal)
                    sheet.SyncHeaderSizes()
                Case "ColumnHeaderHeight"
                    ' the height of the whole header area, shared by the header rows
                    sheet.nColHeadRowHeight = Math.Max(1, CInt(qVal) \ Math.Max(1, sheet.nColHeadRows))
                    sheet.nColHeadTotal = CInt(qVal)
                    sheet.SyncHeaderSizes()
                Case "RowHeaderWidth"
                    Dim n = sheet.oRowHeadCols.Count
                    For i = 0 To n - 1
                        sheet.oRowHeadCols(i).Width = CInt(qVal) \ n
                    Next
                Case "Lock"
                    Dim b = ParseBool(qVal)
                    For c = 0 To sheet.MaxColumns - 1
                        sheet.Columns(c).Lock = b
                    Next
            End Select
        End Sub

        Private Shared Sub ApplyColumn(ByVal sheet As Sheet, ByVal col As Column, ByVal c As Integer, ByVal qProp As String, ByVal nSub As Integer, ByVal qVal As String, ByVal oEditor As Editor)
            Select Case qProp
                Case "Width" : col.Width = CInt(qVal)
                Case "Hidden" : col.Hidden = ParseBool(qVal)
                Case "Lock" : col.Lock = ParseBool(qVal)
                Case "Editor" : col.Editor = oEditor
                Case "BackColor" : col.BackColor = ParseColor(qVal)
                Case "ForeColor" : col.ForeColor = ParseColor(qVal)
                Case "AlignHorizontal"
                    col.AlignHorizontal = CType([Enum].Parse(GetType(AlignHorizontal), qVal, True), AlignHorizontal)
                Case "Caption"
                    Dim r = Math.Max(0, nSub)
                    If r >= sheet.nColHeadRows Then
                        sheet.nColHeadRows = r + 1
                        sheet.SyncHeaderSizes()
                    End If
                    sheet.ColumnHeaders(c, r).Caption = qVal
            End Select
        End Sub

        Private Shared Sub ApplyRow(ByVal sheet As Sheet, ByVal row As Row, ByVal qProp As String, ByVal nSub As Integer, ByVal qVal As String, ByVal oEditor As Editor)
            Select Case qProp
                Case "Height" : row.Height = CInt(qVal)
                Case "Hidden" : row.Hidden = ParseBool(qVal)
                Case "Lock" : row.Lock = ParseBool(qVal)
                Case "Editor" : row.Editor = oEditor
                Case "BackColor" : row.BackColor = ParseColor(qVal)
                Case "ForeColor" : row.ForeColor = ParseColor(qVal)
                Case "Caption"
                    Dim c = Math.Max(0, nSub)
                    If c >= sheet.oRowHeadCols.Count Then sheet.RowHeaders.GetColumn(c)
                    sheet.SyncHeaderSizes()
                    sheet.RowHeaders(row.nIndex, c).Caption = qVal
            End Select
        End Sub

        Private Shared Sub ApplyCell(ByVal sheet As Sheet, ByVal c As Integer, ByVal r As Integer, ByVal qProp As String, ByVal qVal As String, ByVal oEditor As Editor)
            Select Case qProp
                Case "Editor" : sheet.SetCellEditor(c, r, oEditor)
                Case "Text" : sheet.SetCellText(c, r, qVal, False)
                Case "Value" : sheet.SetCellValue(c, r, qVal, False)
                Case "Lock" : sheet.CellAt(c, r, True).Lock = If(ParseBool(qVal), 1, 0)
                Case "BackColor" : sheet.CellAt(c, r, True).BackColor = ParseColor(qVal)
                Case "ForeColor" : sheet.CellAt(c, r, True).ForeColor = ParseColor(qVal)
            End Select
        End Sub

        Private Shared Sub ParseIndex(ByVal q As String, ByRef a1 As Integer, ByRef a2 As Integer)
            q = q.Trim()
            Dim n = q.IndexOf("-"c, 1)
            If n > 0 Then
                a1 = CInt(q.Substring(0, n).Trim())
                a2 = CInt(q.Substring(n + 1).Trim())
            Else
                a1 = CInt(q)
                a2 = a1
            End If
            If a2 < a1 Then
                Dim t = a1 : a1 = a2 : a2 = t
            End If
        End Sub

        Private Shared Function ParseBool(ByVal q As String) As Boolean
            Return q.Trim().Equals("True", StringComparison.OrdinalIgnoreCase) OrElse q.Trim() = "1"
        End Function

        Private Shared Function ParseColor(ByVal q As String) As Color
            q = q.Trim()
            If q.StartsWith("#") AndAlso q.Length = 7 Then
                Return Color.FromArgb(Integer.Parse(q.Substring(1, 2), NumberStyles.HexNumber), Integer.Parse(q.Substring(3, 2), NumberStyles.HexNumber), Integer.Parse(q.Substring(5, 2), NumberStyles.HexNumber))
            End If
            Dim c = Color.FromName(q)
            If Not c.IsKnownColor Then Throw New FormatException("unknown color " & q)
            Return c
        End Function

        Private Shared Function MakeEditor(ByVal q As String) As Editor
            Dim qName = q
            Dim qArg As String = Nothing
            Dim n = q.IndexOf("("c)
            If n > 0 AndAlso q.EndsWith(")") Then
                qName = q.Substring(0, n).Trim()
                qArg = q.Substring(n + 1, q.Length - n - 2)
            End If
            Select Case qName
                Case "Text" : Return New TextEditor()
                Case "Label" : Return New LabelEditor()
                Case "Number" : Return New NumberEditor()
                Case "Date" : Return New DateEditor()
                Case "CheckBox" : Return New CheckBoxEditor()
                Case "Image" : Return New ImageEditor()
                Case "BarCode" : Return New BarCodeEditor()
                Case "Mask" : Return New MaskEditor()
                Case "ProgressBar" : Return New ProgressBarEditor()
                Case "LinkLabel" : Return New LinkLabelEditor()
                Case "Chart" : Return New ChartEditor()
                Case "Button" : Return New ButtonEditor(If(qArg, ""))
                Case "ComboBox"
                    Dim e As New ComboBoxEditor()
                    AddItems(e.oList, qArg)
                    Return e
                Case "SuperiorCombo"
                    Dim e As New SuperiorComboEditor()
                    AddItems(e.oList, qArg)
                    Return e
                Case "RadioGroup"
                    Dim e As New RadioGroupEditor()
                    AddItems(e.oList, qArg)
                    Return e
                Case "", "None"
                    Return Nothing
            End Select
            Throw New FormatException("unknown editor " & q)
        End Function

        Private Shared Sub AddItems(ByVal oList As ComboItemCollection, ByVal qArg As String)
            If String.IsNullOrEmpty(qArg) Then Return
            For Each q In qArg.Split("|"c)
                oList.Add(q)
            Next
        End Sub
    End Class

    ' Makes a SheetData from the layout text kept in the form's .resx.
    Public Class SheetDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then Return New SheetData(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace
