' Stand-in for ComponentOne's C1.C1Preview print document (C1PrintDocument, C1PageSettings, RenderTable,
' RenderText and the style/line/alignment types the print code uses).
' It is not a layout engine: between StartDoc and EndDoc it keeps, page by page, what the code draws
' (text, lines, rectangles, images, tables) at the positions and sizes given. PageRenderer.vb paints a
' kept page; the preview control, printing and PdfExporter all go through it.
'
' Units: positions and sizes arrive as numbers or as strings made with CStr(Single); a string may end in
' "mm". The program computes every position in millimetres (its settings say "X座標(ミリ単位)", the page
' width it reads back as "210mm" is compared with column widths converted from pixels to mm, line pitch
' is a font height converted to mm), so a bare number is read as millimetres, whatever DefaultUnit says.
' Page Width/Height read back as "<number>mm".
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization

Namespace C1.C1Preview

    ''' <summary>
    ''' Twip is the only unit in this stub, while the library's enum also offers units such as Inch,
    ''' Mm, Point and Pixel.
    ''' </summary>
    Public Enum UnitTypeEnum
        Twip
    End Enum

    Public Enum AlignHorzEnum
        Left
        Center
        Right
    End Enum

    Public Enum AlignVertEnum
        Top
        Center
        Bottom
    End Enum

    ''' <summary>
    ''' Left is the only horizontal image alignment in this stub, while the library's enum also has
    ''' Center and Right.
    ''' </summary>
    Public Enum ImageAlignHorzEnum
        Left
    End Enum

    Public Enum ImageAlignVertEnum
        Top
    End Enum

    ''' <summary>画像の置き方（左上寄せ・伸縮・縦横比保持）。</summary>
    Public Structure ImageAlign
        Public AlignHorz As ImageAlignHorzEnum
        Public AlignVert As ImageAlignVertEnum
        Public StretchHorz As Boolean
        Public StretchVert As Boolean
        Public KeepAspectRatio As Boolean
        Public TileHorz As Boolean
        Public TileVert As Boolean

        Public Sub New(ByVal alignHorz As ImageAlignHorzEnum, ByVal alignVert As ImageAlignVertEnum,
                       ByVal stretchHorz As Boolean, ByVal stretchVert As Boolean, ByVal keepAspectRatio As Boolean,
                       ByVal tileHorz As Boolean, ByVal tileVert As Boolean)
            Me.AlignHorz = alignHorz : Me.AlignVert = alignVert
            Me.StretchHorz = stretchHorz : Me.StretchVert = stretchVert : Me.KeepAspectRatio = keepAspectRatio
            Me.TileHorz = tileHorz : Me.TileVert = tileVert
        End Sub
    End Structure

    ''' <summary>単位付きの値を mm に直す。</summary>
    Friend Module Units
        Friend Const MmPerInch As Single = 25.4F

        ''' <summary>Nothing・空・読めない値は NaN（指定なし）。</summary>
        Friend Function ToMm(ByVal oVal As Object) As Single
            If oVal Is Nothing Then Return Single.NaN
            If TypeOf oVal Is String Then
                Dim qVal As String = CStr(oVal).Trim()
                If qVal = "" Then Return Single.NaN
                If qVal.EndsWith("mm", StringComparison.OrdinalIgnoreCase) Then qVal = qVal.Substring(0, qVal.Length - 2)
                Dim dVal As Double
                If Double.TryParse(qVal, NumberStyles.Float, CultureInfo.InvariantCulture, dVal) OrElse
                   Double.TryParse(qVal, NumberStyles.Float, CultureInfo.CurrentCulture, dVal) Then
                    Return CSng(dVal)
                End If
                Return Single.NaN
            End If
            Try
                Return CSng(oVal)
            Catch ex As Exception
                Return Single.NaN
            End Try
        End Function

        Friend Function MmText(ByVal sMm As Single) As String
            Return sMm.ToString("0.###", CultureInfo.InvariantCulture) & "mm"
        End Function
    End Module

    ''' <summary>用紙設定（mm）。Width/Height は向きを反映した値を "210mm" の形で返す。</summary>
    Public Class C1PageSettings
        Private ePpr As PaperKind = PaperKind.A4
        Private sPprW As Single = 210    ' 用紙（縦置き）の幅
        Private sPprH As Single = 297    ' 用紙（縦置き）の高さ

        Public Property Landscape As Boolean
        Public Property Color As Boolean = True
        Public Property UsePrinterPaperSize As Boolean

        Friend sMarL As Single = 25.4F
        Friend sMarT As Single = 25.4F
        Friend sMarR As Single = 25.4F
        Friend sMarB As Single = 25.4F

        Public Sub New()
        End Sub

        Public Sub New(ByVal landscape As Boolean, ByVal paperKind As PaperKind, ByVal usePrinterPaperSize As Boolean,
                       ByVal leftMargin As String, ByVal topMargin As String, ByVal rightMargin As String, ByVal bottomMargin As String)
            Me.Landscape = landscape
            Me.PaperKind = paperKind
            Me.UsePrinterPaperSize = usePrinterPaperSize
            Me.LeftMargin = leftMargin : Me.TopMargin = topMargin
            Me.RightMargin = rightMargin : Me.BottomMargin = bottomMargin
        End Sub

        Public Property PaperKind As PaperKind
            Get
                Return ePpr
            End Get
            Set(ByVal value As PaperKind)
                ePpr = value
                ' Only A3, A4, A5, JIS B4, JIS B5 and JapanesePostcard change the stored size
                ' here. Any other kind, such as Letter, keeps the previous width and height. The
                ' library instead sizes the page to match the paper kind.
                Select Case value
                    Case PaperKind.A3 : sPprW = 297 : sPprH = 420
                    Case PaperKind.A4 : sPprW = 210 : sPprH = 297
                    Case PaperKind.A5 : sPprW = 148 : sPprH = 210
                    Case PaperKind.B4 : sPprW = 257 : sPprH = 364      ' JIS B4
                    Case PaperKind.B5 : sPprW = 182 : sPprH = 257      ' JIS B5
                    Case PaperKind.JapanesePostcard : sPprW = 100 : sPprH = 148
                    Case PaperKind.Custom                              ' Width/Height で決める
                End Select
            End Set
        End Property

        ''' <summary>ページの幅（向きを反映）。設定すると用紙寸法になる。</summary>
        Public Property Width As Object
            Get
                Return MmText(WidthMm)
            End Get
            Set(ByVal value As Object)
                Dim s As Single = ToMm(value)
                If Not Single.IsNaN(s) AndAlso s > 0 Then sPprW = s
            End Set
        End Property

        ''' <summary>ページの高さ（向きを反映）。設定すると用紙寸法になる。</summary>
        Public Property Height As Object
            Get
                Return MmText(HeightMm)
            End Get
            Set(ByVal value As Object)
                Dim s As Single = ToMm(value)
                If Not Single.IsNaN(s) AndAlso s > 0 Then sPprH = s
            End Set
        End Property

        Public Property LeftMargin As Object
            Get
                Return MmText(sMarL)
            End Get
            Set(ByVal value As Object)
                sMarL = Margin(value)
            End Set
        End Property

        Public Property TopMargin As Object
            Get
                Return MmText(sMarT)
            End Get
            Set(ByVal value As Object)
                sMarT = Margin(value)
            End Set
        End Property

        Public Property RightMargin As Object
            Get
                Return MmText(sMarR)
            End Get
            Set(ByVal value As Object)
                sMarR = Margin(value)
            End Set
        End Property

        Public Property BottomMargin As Object
            Get
                Return MmText(sMarB)
            End Get
            Set(ByVal value As Object)
                sMarB = Margin(value)
            End Set
        End Property

        Private Shared Function Margin(ByVal value As Object) As Single
            Dim s As Single = ToMm(value)
            If Single.IsNaN(s) OrElse s < 0 Then Return 0
            Return s
        End Function

        ' 横置きなら長辺が幅になる。
        Friend ReadOnly Property WidthMm As Single
            Get
                Return If(Landscape, Math.Max(sPprW, sPprH), Math.Min(sPprW, sPprH))
            End Get
        End Property

        Friend ReadOnly Property HeightMm As Single
            Get
                Return If(Landscape, Math.Min(sPprW, sPprH), Math.Max(sPprW, sPprH))
            End Get
        End Property

        Friend Function Clone() As C1PageSettings
            Return DirectCast(Me.MemberwiseClone(), C1PageSettings)
        End Function
    End Class

    Public Class PageLayout
        Private oPs As New C1PageSettings

        Public Property PageSettings As C1PageSettings
            Get
                Return oPs
            End Get
            Set(ByVal value As C1PageSettings)
                If value Is Nothing Then value = New C1PageSettings
                oPs = value
            End Set
        End Property
    End Class

    Public Class PageLayouts
        Public ReadOnly Property [Default] As New PageLayout
    End Class

    ''' <summary>1 ページ分の描画記録。</summary>
    Public Class Page
        Friend ReadOnly Items As New List(Of PageItem)

        Friend Sub New(ByVal pageNo As Integer, ByVal settings As C1PageSettings)
            Me.PageNo = pageNo
            Me.PageSettings = settings
        End Sub

        ''' <summary>1 から始まるページ番号。</summary>
        Public ReadOnly Property PageNo As Integer
        Public ReadOnly Property PageSettings As C1PageSettings
    End Class

    Public Class PageCollection
        Implements IEnumerable

        Friend ReadOnly List As New List(Of Page)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Page
            Get
                Return List(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ''' <summary>罫線の太さと色。</summary>
    Public Class LineDef
        Friend ReadOnly WidthMm As Single
        Public ReadOnly Property Color As Color

        Public Sub New(ByVal width As Object, ByVal color As Color)
            WidthMm = ToMm(width)
            If Single.IsNaN(WidthMm) OrElse WidthMm < 0 Then WidthMm = 0
            Me.Color = color
        End Sub
    End Class

    Public Class GridLinesDef
        Public Property All As LineDef
    End Class

    Public Class PaddingDef
        Friend sL As Single, sR As Single, sT As Single, sB As Single

        Public Property Left As Object
            Get
                Return MmText(sL)
            End Get
            Set(ByVal value As Object)
                sL = Pad(value)
            End Set
        End Property

        Public Property Right As Object
            Get
                Return MmText(sR)
            End Get
            Set(ByVal value As Object)
                sR = Pad(value)
            End Set
        End Property

        Private Shared Function Pad(ByVal value As Object) As Single
            Dim s As Single = ToMm(value)
            If Single.IsNaN(s) Then Return 0
            Return s
        End Function
    End Class

    Public Class Style
        Public Property BackColor As Color = Color.Transparent
        Public Property TextColor As Color = Color.Black
        Public Property Font As Font
        Public Property TextAlignHorz As AlignHorzEnum = AlignHorzEnum.Left
        Public Property TextAlignVert As AlignVertEnum = AlignVertEnum.Top
        Public ReadOnly Property GridLines As New GridLinesDef
        Public ReadOnly Property Padding As New PaddingDef
    End Class

    Public MustInherit Class RenderObject
        Public ReadOnly Property Style As New Style
    End Class

    ''' <summary>表のセルに置く文字列。</summary>
    Public Class RenderText
        Inherits RenderObject

        Public Property Text As String = ""

        Public Sub New(ByVal doc As C1PrintDocument)
        End Sub
    End Class

    Public Class TableCell
        Public Property RenderObject As RenderObject
    End Class

    Public Class TableCells
        Private ReadOnly aCel(,) As TableCell

        Friend Sub New(ByVal rows As Integer, ByVal cols As Integer)
            ReDim aCel(rows - 1, cols - 1)
            For r As Integer = 0 To rows - 1
                For c As Integer = 0 To cols - 1
                    aCel(r, c) = New TableCell
                Next
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                Return aCel(row, col)
            End Get
        End Property
    End Class

    Public Class TableCol
        Friend sWid As Single = Single.NaN

        Public Property Width As Object
            Get
                Return If(Single.IsNaN(sWid), Nothing, MmText(sWid))
            End Get
            Set(ByVal value As Object)
                sWid = ToMm(value)
            End Set
        End Property
    End Class

    Public Class TableCols
        Private ReadOnly aCol() As TableCol

        Friend Sub New(ByVal cols As Integer)
            ReDim aCol(cols - 1)
            For c As Integer = 0 To cols - 1
                aCol(c) = New TableCol
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As TableCol
            Get
                Return aCol(index)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return aCol.Length
            End Get
        End Property
    End Class

    ''' <summary>行×列の表（行の高さは表の高さを等分、幅未指定の列は残りを等分）。</summary>
    Public Class RenderTable
        Inherits RenderObject

        Friend ReadOnly RowCount As Integer
        Friend ReadOnly ColCount As Integer
        Friend sWid As Single = Single.NaN
        Friend sHei As Single = Single.NaN

        Public Sub New(ByVal rows As Integer, ByVal cols As Integer)
            If rows < 1 Then rows = 1
            If cols < 1 Then cols = 1
            RowCount = rows : ColCount = cols
            Cells = New TableCells(rows, cols)
            Me.Cols = New TableCols(cols)
        End Sub

        Public ReadOnly Property Cells As TableCells
        Public ReadOnly Property Cols As TableCols

        Public Property Width As Object
            Get
                Return If(Single.IsNaN(sWid), Nothing, MmText(sWid))
            End Get
            Set(ByVal value As Object)
                sWid = ToMm(value)
            End Set
        End Property

        Public Property Height As Object
            Get
                Return If(Single.IsNaN(sHei), Nothing, MmText(sHei))
            End Get
            Set(ByVal value As Object)
                sHei = ToMm(value)
            End Set
        End Property
    End Class

    ''' <summary>印刷ドキュメント。StartDoc～EndDoc の間の描画をページごとに記録する。</summary>
    Public Class C1PrintDocument
        Inherits Component

        Private ReadOnly oPgs As New PageCollection
        Private oCur As Page = Nothing

        ''' <summary>EndDoc（と StartDoc）で起きる。プレビューが表示を作り直す。</summary>
        Friend Event DocumentChanged As EventHandler

        Public Property AllowNonReflowableDocs As Boolean
        Public Property DefaultUnit As UnitTypeEnum = UnitTypeEnum.Twip
        Public ReadOnly Property PageLayouts As New PageLayouts

        Public ReadOnly Property PageLayout As PageLayout
            Get
                Return PageLayouts.Default
            End Get
        End Property

        Public ReadOnly Property Pages As PageCollection
            Get
                Return oPgs
            End Get
        End Property

        Public ReadOnly Property CurrentPage As Page
            Get
                Return oCur
            End Get
        End Property

        ''' <summary>作成中（StartDoc～EndDoc）なら True。</summary>
        Friend Property IsBuilding As Boolean

        Public Sub StartDoc()
            oPgs.List.Clear()
            oCur = Nothing
            IsBuilding = True
            AddPage()
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub NewPage()
            AddPage()
        End Sub

        Public Sub EndDoc()
            IsBuilding = False
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub AddPage()
            oCur = New Page(oPgs.Count + 1, PageLayout.PageSettings.Clone())
            oPgs.List.Add(oCur)
        End Sub

        Private Sub Add(ByVal oItm As PageItem)
            If oCur Is Nothing Then AddPage()
            oCur.Items.Add(oItm)
        End Sub

        ''' <summary>文字列。width が Nothing なら折り返さない。</summary>
        Public Sub RenderDirectText(ByVal x As Object, ByVal y As Object, ByVal text As String, ByVal width As Object,
                                    ByVal font As Font, ByVal textColor As Color, ByVal horzAlign As AlignHorzEnum)
            Add(New TextItem With {.X = Pos(x), .Y = Pos(y), .Width = ToMm(width), .Text = If(text, ""),
                                   .Font = font, .Color = textColor, .Align = horzAlign})
        End Sub

        Public Sub RenderDirectLine(ByVal x1 As Object, ByVal y1 As Object, ByVal x2 As Object, ByVal y2 As Object,
                                    ByVal lineColor As Color, ByVal lineWidth As Object)
            Add(New LineItem With {.X1 = Pos(x1), .Y1 = Pos(y1), .X2 = Pos(x2), .Y2 = Pos(y2),
                                   .Color = lineColor, .Width = Thick(lineWidth)})
        End Sub

        Public Sub RenderDirectRectangle(ByVal x As Object, ByVal y As Object, ByVal width As Object, ByVal height As Object,
                                         ByVal lineColor As Color, ByVal lineWidth As Object, ByVal fillColor As Color)
            Add(New RectItem With {.X = Pos(x), .Y = Pos(y), .W = Pos(width), .H = Pos(height),
                                   .LineColor = lineColor, .LineWidth = Thick(lineWidth), .FillColor = fillColor})
        End Sub

        ''' <summary>画像。width/height が Nothing ならその向きは画像本来の大きさ（または縦横比）。</summary>
        Public Sub RenderDirectImage(ByVal x As Object, ByVal y As Object, ByVal image As Image, ByVal width As Object,
                                     ByVal height As Object, ByVal align As ImageAlign)
            If image Is Nothing Then Exit Sub
            Add(New ImageItem With {.X = Pos(x), .Y = Pos(y), .Image = image, .W = ToMm(width), .H = ToMm(height), .Align = align})
        End Sub

        ''' <summary>表（RenderTable）などを置く。</summary>
        Public Sub RenderDirect(ByVal x As Object, ByVal y As Object, ByVal ro As RenderObject)
            If ro Is Nothing Then Exit Sub
            Add(New ObjectItem With {.X = Pos(x), .Y = Pos(y), .Obj = ro})
        End Sub

        ''' <summary>印刷：全ページを PrintDocument で送る（oPrs 省略時は既定のプリンター）。</summary>
        Public Sub Print(Optional ByVal oPrs As PrinterSettings = Nothing)
            Using oPrd As PrintDocument = PageRenderer.MakePrintDocument(Me, oPrs)
                oPrd.Print()
            End Using
        End Sub

        Private Shared Function Pos(ByVal o As Object) As Single
            Dim s As Single = ToMm(o)
            If Single.IsNaN(s) Then Return 0
            Return s
        End Function

        Private Shared Function Thick(ByVal o As Object) As Single
            Dim s As Single = ToMm(o)
            If Single.IsNaN(s) OrElse s < 0 Then Return 0
            Return s
        End Function
    End Class

End Namespace
