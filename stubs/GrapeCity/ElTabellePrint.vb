' Stand-in for GrapeCity ElTabelleSheet: Sheet.Document (printing the sheet's cells) and
' BarCodeEditor.CreateBitmap (barcodes drawn through ZXing.Net).
Imports System.Drawing.Printing
Imports GrapeCity.Win.ElTabelleSheet.Editors

Namespace GrapeCity.Win.ElTabelleSheet

    ' Prints the cells of Sheet.PrintRange (or every cell) as a table with the column captions on
    ' top of each page; rows continue on the next page. Columns shrink to the page width.
    Friend Class SheetPrintDocument
        Inherits PrintDocument

        ' the page is drawn in points: a screen pixel (96 dpi) and a hundredth of an inch in points
        Private Const PointsPerPixel As Double = 72.0 / 96.0
        Private Const PointsPerHundredth As Single = 0.72F

        Private ReadOnly oSheet As Sheet
        Private nNextRow As Integer

        Friend Sub New(ByVal sheet As Sheet)
            oSheet = sheet
        End Sub

        Private Sub GetArea(ByRef c1 As Integer, ByRef r1 As Integer, ByRef c2 As Integer, ByRef r2 As Integer)
            c1 = 0 : r1 = 0
            c2 = oSheet.MaxColumns - 1 : r2 = oSheet.MaxRows - 1
            If oSheet.PrintRange IsNot Nothing AndAlso oSheet.PrintRange.Length > 0 AndAlso oSheet.PrintRange(0) IsNot Nothing Then
                Dim rg = oSheet.PrintRange(0)
                c1 = Math.Max(0, rg.FirstColumn) : r1 = Math.Max(0, rg.FirstRow)
                c2 = Math.Min(c2, rg.LastColumn) : r2 = Math.Min(r2, rg.LastRow)
            End If
        End Sub

        Protected Overrides Sub OnBeginPrint(e As PrintEventArgs)
            oSheet.CommitEdit(False)
            Dim c1, r1, c2, r2 As Integer
            GetArea(c1, r1, c2, r2)
            nNextRow = r1
            ' Mono cuts each landscape page after the first at the portrait width: the pages go upright on a wide paper
            With DefaultPageSettings
                If .Landscape Then
                    Dim ps = .PaperSize
                    .Landscape = False
                    If ps.Width < ps.Height Then .PaperSize = New PaperSize(ps.PaperName, ps.Height, ps.Width)
                End If
            End With
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim c1, r1, c2, r2 As Integer
            GetArea(c1, r1, c2, r2)
            Dim g = e.Graphics
            ' drawn in points: Mono's printing takes the text's positions in the default unit (1/100 inch) as points
            g.PageUnit = GraphicsUnit.Point
            Dim mb = e.MarginBounds
            Dim area = RectangleF.FromLTRB(mb.Left * PointsPerHundredth, mb.Top * PointsPerHundredth, mb.Right * PointsPerHundredth, mb.Bottom * PointsPerHundredth)
            Dim cols As New List(Of Integer)
            Dim nTotal = 0
            For c = c1 To c2
                If Not oSheet.ColumnList(c).bHidden AndAlso oSheet.ColumnList(c).nWidth > 0 Then
                    cols.Add(c)
                    nTotal += oSheet.ColumnList(c).nWidth
                End If
            Next
            If cols.Count = 0 OrElse nTotal = 0 Then
                e.HasMorePages = False
                Return
            End If
            ' pixels (96 dpi) -> points, shrunk to the page width when too wide (or PrintAutoFit)
            Dim k = PointsPerPixel
            If nTotal * k > area.Width OrElse oSheet.PrintAutoFit Then k = area.Width / CDbl(nTotal)
            Dim bw = oSheet.PrintBlackWhite
            Using pen As New Pen(Color.Black, 0.5F)
                Dim y As Single = area.Top
                ' column captions, one line per header row that has any
                Dim hh = CSng(Math.Max(12, oSheet.nColHeadRowHeight * k))
                Dim x As Single
                For i = 0 To Math.Max(1, oSheet.nColHeadRows) - 1
                    Dim band = i
                    If Not cols.Exists(Function(c) band < oSheet.ColumnList(c).oHeads.Count AndAlso oSheet.ColumnList(c).oHeads(band).HasCaption) Then Continue For
                    x = area.Left
                    For Each c In cols
                        Dim w = CSng(oSheet.ColumnList(c).nWidth * k)
                        Dim rc As New RectangleF(x, y, w, hh)
                        If Not bw Then g.FillRectangle(Brushes.Gainsboro, rc)
                        g.DrawRectangle(pen, rc.X, rc.Y, rc.Width, rc.Height)
                        Dim hc = oSheet.ColumnList(c).HeaderCellAt(band)
                        DrawText(g, If(hc.HasCaption, hc.Caption, ""), oSheet.Font, Color.Black, rc, StringAlignment.Center, k)
                        x += w
                    Next
                    y += hh
                Next
                Dim yTop = y
                ' rows
                Do While nNextRow <= r2
                    Dim r = nNextRow
                    Dim m = oSheet.RowList(r)
                    If m.bHidden OrElse m.nHeight <= 0 Then
                        nNextRow += 1
                        Continue Do
                    End If
                    Dim h = CSng(Math.Max(10, m.nHeight * k))
                    If y + h > area.Bottom AndAlso y > yTop Then Exit Do
                    x = area.Left
                    For Each c In cols
                        Dim w = CSng(oSheet.ColumnList(c).nWidth * k)
                        Dim rc As New RectangleF(x, y, w, h)
                        Dim back = oSheet.EffectiveBackColor(c, r)
                        If Not bw AndAlso Not back.IsEmpty AndAlso back.ToArgb() <> Color.White.ToArgb() Then
                            Using b As New SolidBrush(back)
                                g.FillRectangle(b, rc)
                            End Using
                        End If
                        g.DrawRectangle(pen, rc.X, rc.Y, rc.Width, rc.Height)
                        Dim ed = oSheet.EffectiveEditor(c, r)
                        Dim s As String
                        If TypeOf ed Is CheckBoxEditor Then
                            Dim v = oSheet.DisplayValue(c, r)
                            s = If(v IsNot Nothing AndAlso CBool(v), "✓", "")
                        ElseIf TypeOf ed Is ButtonEditor Then
                            s = DirectCast(ed, ButtonEditor).Text
                        Else
                            s = oSheet.ShownText(c, r)
                        End If
                        Dim fore = oSheet.EffectiveForeColor(c, r)
                        If bw OrElse fore.IsEmpty Then fore = Color.Black
                        Dim al = StringAlignment.Near
                        If TypeOf ed Is NumberEditor Then al = StringAlignment.Far
                        Select Case oSheet.ColumnList(c).eAlign
                            Case AlignHorizontal.Center : al = StringAlignment.Center
                            Case AlignHorizontal.Far, AlignHorizontal.Right : al = StringAlignment.Far
                            Case AlignHorizontal.Near : al = StringAlignment.Near
                        End Select
                        DrawText(g, s, oSheet.EffectiveFont(c, r), fore, rc, al, k)
                        x += w
                    Next
                    y += h
                    nNextRow += 1
                Loop
            End Using
            e.HasMorePages = nNextRow <= r2
        End Sub

        Private Shared Sub DrawText(ByVal g As Graphics, ByVal s As String, ByVal fnt As Font, ByVal col As Color, ByVal rc As RectangleF, ByVal al As StringAlignment, ByVal k As Double)
            If String.IsNullOrEmpty(s) Then Return
            Dim size = CSng(Math.Max(4.0, fnt.SizeInPoints * Math.Min(1.0, k / PointsPerPixel)))
            Using f As New Font(fnt.FontFamily, size, fnt.Style, GraphicsUnit.Point)
                Using sf As New StringFormat()
                    sf.Alignment = al
                    sf.LineAlignment = StringAlignment.Center
                    sf.Trimming = StringTrimming.EllipsisCharacter
                    sf.FormatFlags = StringFormatFlags.NoWrap
                    Using b As New SolidBrush(col)
                        g.DrawString(s, f, b, New RectangleF(rc.X + 1, rc.Y, Math.Max(0, rc.Width - 2), rc.Height), sf)
                    End Using
                End Using
            End Using
        End Sub
    End Class

End Namespace

Namespace GrapeCity.Win.ElTabelleSheet.Editors

    ' Barcodes through ZXing.Net; JapanesePostal (no served package draws it) gets a plain stand-in.
    Friend Module BarCodeDrawing

        Friend Function Draw(ByVal t As BarType, ByVal value As String, ByVal checkDigit As Boolean, ByVal message As Boolean, ByVal dpi As Integer) As Bitmap
            If dpi <= 0 Then dpi = 96
            If t = BarType.JapanesePostal Then Return DrawStandIn(value, dpi)
            Dim fmt As ZXing.BarcodeFormat
            Dim s = value
            Select Case t
                Case BarType.Code39
                    fmt = ZXing.BarcodeFormat.CODE_39
                    s = s.ToUpperInvariant()
                    If checkDigit Then s &= Code39Check(s)
                Case BarType.Code93, BarType.Code93Extended
                    fmt = ZXing.BarcodeFormat.CODE_93
                    If t = BarType.Code93 Then s = s.ToUpperInvariant()
                Case BarType.Code128C
                    fmt = ZXing.BarcodeFormat.CODE_128
                Case BarType.EAN13
                    fmt = ZXing.BarcodeFormat.EAN_13
                    If s.Length = 13 AndAlso checkDigit Then s = s.Substring(0, 12)
                Case BarType.EAN8
                    fmt = ZXing.BarcodeFormat.EAN_8
                    If s.Length = 8 AndAlso checkDigit Then s = s.Substring(0, 7)
                Case BarType.Interleaved2of5
                    fmt = ZXing.BarcodeFormat.ITF
                    If checkDigit Then s &= Mod10Check(s)
                    If s.Length Mod 2 = 1 Then s = "0" & s
                Case Else
                    fmt = ZXing.BarcodeFormat.CODABAR
                    If s <> "" AndAlso "ABCDabcd".IndexOf(s(0)) < 0 Then s = "A" & s & "A"
            End Select
            Dim scale = Math.Max(1, CInt(Math.Round(dpi / 96.0)))
            ' one module = 2 dots at 96 dpi (about 0.5 mm at any dpi)
            Dim w As New ZXing.BarcodeWriter()
            w.Format = fmt
            w.Options = New ZXing.Common.EncodingOptions() With {.Margin = 4, .PureBarcode = True, .Height = 1, .Width = 1}
            Dim nModules = w.Encode(s).Width
            w.Options = New ZXing.Common.EncodingOptions() With {.Margin = 8 * scale, .PureBarcode = Not message, .Height = Math.Max(20, dpi \ 2), .Width = nModules * 2 * scale}
            Dim bmp = w.Write(s)
            bmp.SetResolution(dpi, dpi)
            Return bmp
        End Function

        Private Function Code39Check(ByVal s As String) As String
            Const qSet As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%"
            Dim n = 0
            For Each ch In s
                Dim i = qSet.IndexOf(ch)
                If i >= 0 Then n += i
            Next
            Return qSet(n Mod 43).ToString()
        End Function

        Private Function Mod10Check(ByVal s As String) As String
            Dim n = 0, w = 3
            For i = s.Length - 1 To 0 Step -1
                If Char.IsDigit(s(i)) Then
                    n += (AscW(s(i)) - 48) * w
                    w = 4 - w
                End If
            Next
            Return ((10 - n Mod 10) Mod 10).ToString()
        End Function

        ' A plain image standing in for a barcode kind no served package draws: bars from the
        ' characters' codes, with the value written underneath.
        Private Function DrawStandIn(ByVal value As String, ByVal dpi As Integer) As Bitmap
            Dim scale = Math.Max(1, CInt(Math.Round(dpi / 96.0)))
            Dim n = Math.Max(1, value.Length)
            Dim bmp As New Bitmap((n * 6 + 8) * scale, 30 * scale)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Dim x = 4 * scale
                ' Each character is drawn as three bars, one per two-bit group of its character
                ' code, with no start, stop or check bars, so this image is not the Japan Post
                ' customer barcode that the library's JapanesePostal type draws, and a scanner
                ' will not read it as one.
                For Each ch In value
                    Dim code = AscW(ch)
                    For k = 0 To 2
                        Dim kind = (code >> (k * 2)) And 3
                        Dim top = If(kind = 0 OrElse kind = 1, 2, 8) * scale
                        Dim bottom = If(kind = 0 OrElse kind = 2, 22, 16) * scale
                        g.FillRectangle(Brushes.Black, x, top, scale, bottom - top)
                        x += 2 * scale
                    Next
                Next
                Using f As New Font(FontFamily.GenericSansSerif, 6.0F * scale, GraphicsUnit.Pixel)
                    g.DrawString(value, f, Brushes.Black, 4 * scale, 22 * scale)
                End Using
            End Using
            bmp.SetResolution(dpi, dpi)
            Return bmp
        End Function
    End Module

End Namespace
