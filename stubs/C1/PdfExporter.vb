' Stand-in for ComponentOne's C1.C1Preview.Export.PdfExporter: writes the pages a C1PrintDocument kept to a
' PDF file through PDFsharp (the same page routine as the preview, drawn with XGraphics, so the text stays
' text), and opens the file when Preview is set.
' PDFsharp has no system fonts away from Windows: IpaFontResolver serves the IPA Gothic/Mincho files for
' every family the print code asks for (Japanese text needs them).
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Preview.Export

    ''' <summary>PDF の許可設定（保持のみ。すべて許可の PDF を書く）。</summary>
    Public Class PdfSecurityOptions
        Public Property AllowCopyContent As Boolean = True
        Public Property AllowEditAnnotations As Boolean = True
        Public Property AllowEditContent As Boolean = True
        Public Property AllowPrint As Boolean = True
    End Class

    Public Class PdfExporter
        Public Property Document As C1PrintDocument
        Public Property UseCompression As Boolean = True
        Public Property Preview As Boolean
        Public Property EmbedTrueTypeFonts As Boolean = True
        ''' <summary>オプション画面を出すか（出す画面は無いので保持のみ）。</summary>
        Public Property ShowOptions As Boolean
        Public ReadOnly Property Security As New PdfSecurityOptions

        ''' <summary>fileName に PDF を書き、Preview なら既定のアプリで開く。</summary>
        Public Sub Export(ByVal fileName As String)
            If Document Is Nothing Then Throw New InvalidOperationException("Document is not set.")
            IpaFontResolver.Install()
            Using oPdf As New PdfDocument
                oPdf.Options.CompressContentStreams = UseCompression
                oPdf.Info.Creator = "Deposits"
                Dim oImgs As New Dictionary(Of Image, XImage)
                For Each oPag As Page In Document.Pages
                    Dim oPp As PdfPage = oPdf.AddPage()
                    ' 寸法は向きを反映済みなので、そのまま幅と高さにする
                    oPp.Width = XUnit.FromMillimeter(oPag.PageSettings.WidthMm)
                    oPp.Height = XUnit.FromMillimeter(oPag.PageSettings.HeightMm)
                    Using gfx As XGraphics = XGraphics.FromPdfPage(oPp)
                        PageRenderer.DrawPage(oPag, New PdfPainter(gfx, oImgs))
                    End Using
                Next
                If oPdf.PageCount = 0 Then oPdf.AddPage()
                oPdf.Save(fileName)
                For Each oXi As XImage In oImgs.Values
                    oXi.Dispose()
                Next
            End Using
            If Preview Then
                Try
                    Process.Start(fileName)
                Catch ex As Exception
                    ' 開くアプリが無い
                End Try
            End If
        End Sub
    End Class

    ''' <summary>PDFsharp への描画（mm → pt）。</summary>
    Friend Class PdfPainter
        Inherits PagePainter

        Private Const k As Double = 72.0 / 25.4
        Private ReadOnly gfx As XGraphics
        Private ReadOnly oImgs As Dictionary(Of Image, XImage)
        Private ReadOnly oFnts As New Dictionary(Of Font, XFont)

        Friend Sub New(ByVal gfx As XGraphics, ByVal oImgs As Dictionary(Of Image, XImage))
            Me.gfx = gfx
            Me.oImgs = oImgs
        End Sub

        Private Shared Function XC(ByVal c As Color) As XColor
            Return XColor.FromArgb(c.A, c.R, c.G, c.B)
        End Function

        Private Function XF(ByVal f As Font) As XFont
            Dim oRet As XFont = Nothing
            If Not oFnts.TryGetValue(f, oRet) Then
                Dim eSty As XFontStyleEx = XFontStyleEx.Regular
                If f.Bold Then eSty = eSty Or XFontStyleEx.Bold
                If f.Italic Then eSty = eSty Or XFontStyleEx.Italic
                Dim qNme As String = f.OriginalFontName
                If String.IsNullOrEmpty(qNme) Then qNme = f.Name
                oRet = New XFont(qNme, f.SizeInPoints, eSty, New XPdfFontOptions(PdfFontEncoding.Unicode))
                oFnts(f) = oRet
            End If
            Return oRet
        End Function

        Friend Overrides Sub DrawLine(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal c As Color, ByVal w As Single)
            gfx.DrawLine(New XPen(XC(c), w * k), x1 * k, y1 * k, x2 * k, y2 * k)
        End Sub

        Friend Overrides Sub DrawRect(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal c As Color, ByVal lw As Single)
            gfx.DrawRectangle(New XPen(XC(c), lw * k), x * k, y * k, w * k, h * k)
        End Sub

        Friend Overrides Sub FillRect(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal c As Color)
            gfx.DrawRectangle(New XSolidBrush(XC(c)), x * k, y * k, w * k, h * k)
        End Sub

        Friend Overrides Sub DrawText(ByVal s As String, ByVal f As Font, ByVal c As Color, ByVal x As Single, ByVal y As Single)
            If s = "" Then Exit Sub
            gfx.DrawString(s, XF(f), New XSolidBrush(XC(c)), x * k, y * k, XStringFormats.TopLeft)
        End Sub

        Friend Overrides Function TextWidth(ByVal s As String, ByVal f As Font) As Single
            If s = "" Then Return 0
            Return CSng(gfx.MeasureString(s, XF(f)).Width / k)
        End Function

        Friend Overrides Function LineHeight(ByVal f As Font) As Single
            Return CSng(XF(f).GetHeight() / k)
        End Function

        Friend Overrides Sub DrawImage(ByVal img As Image, ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single)
            Dim oXi As XImage = Nothing
            If Not oImgs.TryGetValue(img, oXi) Then
                Dim oMs As New MemoryStream
                Using oBmp As New Bitmap(img)
                    oBmp.Save(oMs, Imaging.ImageFormat.Png)
                End Using
                oMs.Position = 0
                oXi = XImage.FromStream(oMs)
                oImgs(img) = oXi
            End If
            gfx.DrawImage(oXi, x * k, y * k, w * k, h * k)
        End Sub
    End Class

    ''' <summary>どのフォント名にも IPA フォントのファイルを渡す（明朝系は IPA 明朝、P 付きはプロポーショナル）。</summary>
    Friend Class IpaFontResolver
        Implements IFontResolver

        Private Shared bIns As Boolean = False
        Private Shared ReadOnly oBytes As New Dictionary(Of String, Byte())

        Friend Shared Sub Install()
            If bIns Then Exit Sub
            bIns = True
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New IpaFontResolver
        End Sub

        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo _
            Implements IFontResolver.ResolveTypeface
            Dim q As String = If(familyName, "")
            Dim bMin As Boolean = q.Contains("明朝") OrElse q.IndexOf("Mincho", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                                  q.IndexOf("Serif", StringComparison.OrdinalIgnoreCase) >= 0 OrElse q.IndexOf("Times", StringComparison.OrdinalIgnoreCase) >= 0
            Dim bFix As Boolean = q.Contains("ゴシック") OrElse q.Contains("明朝") OrElse q.IndexOf("Gothic", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                                  q.IndexOf("Mincho", StringComparison.OrdinalIgnoreCase) >= 0
            ' 「ＭＳ Ｐゴシック」「MS PGothic」などの P はプロポーショナル。等幅の名前以外もプロポーショナルにする
            Dim bProp As Boolean = q.Contains("Ｐ") OrElse q.Contains(" P") OrElse q.Contains("UI") OrElse Not bFix
            Dim qFace As String = If(bMin, If(bProp, "ipamp", "ipam"), If(bProp, "ipagp", "ipag"))
            If FindFile(qFace) Is Nothing Then qFace = If(bMin, "ipam", "ipag")
            If FindFile(qFace) Is Nothing Then qFace = If(bMin, "ipag", "ipam")
            Return New FontResolverInfo(qFace, bold, italic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Dim aRet As Byte() = Nothing
            SyncLock oBytes
                If Not oBytes.TryGetValue(faceName, aRet) Then
                    Dim qPth As String = FindFile(faceName)
                    If qPth Is Nothing Then Return Nothing
                    aRet = File.ReadAllBytes(qPth)
                    oBytes(faceName) = aRet
                End If
            End SyncLock
            Return aRet
        End Function

        Private Shared Function FindFile(ByVal qFace As String) As String
            Dim aDir As String() = {"/usr/share/fonts/opentype/ipafont-gothic", "/usr/share/fonts/opentype/ipafont-mincho",
                                    "/usr/share/fonts/truetype/ipafont-gothic", "/usr/share/fonts/truetype/ipafont-mincho",
                                    "/usr/share/fonts/opentype/ipafont", "/usr/share/fonts/truetype/ipafont",
                                    "/usr/share/fonts/truetype", Environment.GetFolderPath(Environment.SpecialFolder.Fonts)}
            For Each qDir As String In aDir
                If String.IsNullOrEmpty(qDir) Then Continue For
                Dim qPth As String = Path.Combine(qDir, qFace & ".ttf")
                If File.Exists(qPth) Then Return qPth
            Next
            If qFace = "ipag" AndAlso File.Exists("/usr/share/fonts/truetype/fonts-japanese-gothic.ttf") Then Return "/usr/share/fonts/truetype/fonts-japanese-gothic.ttf"
            If qFace = "ipam" AndAlso File.Exists("/usr/share/fonts/truetype/fonts-japanese-mincho.ttf") Then Return "/usr/share/fonts/truetype/fonts-japanese-mincho.ttf"
            Return Nothing
        End Function
    End Class

End Namespace
