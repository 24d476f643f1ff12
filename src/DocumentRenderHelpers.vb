' Wraps a C1PrintDocument with helpers that set paper and margins, read the default printer's
' margins, draw boxes, lines, images, gradients, tables and text at fixed positions, and export
' the result to PDF. Each drawing helper converts its Single coordinates to strings with CStr and
' turns OLE colour integers into Colors through ColorTranslator.FromOle. It then calls one of the
' document's RenderDirect methods. The drawing and export functions share one error contract: they
' return True on success, and on an exception they copy Err.Number and Err.Description into the
' optional ByRef nRetErr and qRetErr and return False instead of throwing. InitializeDocument sets
' the document's default unit and page layout, so it belongs before any drawing. RenderGradient is
' built from two calls to RenderGradientStrips, and the table helpers rely on AppUtilities to
' split and parse their packed strings.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.Win.C1Preview

''' <summary>
''' Holds no state of its own; each routine acts only on the document or preview control passed to
''' it, so every effect lives on that object.
''' </summary>
Module DocumentRenderHelpers
    ''' <summary>
    ''' Sets the document-wide page layout: zero margins on all four sides, the colour and
    ''' printer-paper flags taken directly from bClr and bCtl, and a paper size plus orientation
    ''' chosen from the qPpr label. Each recognised label pairs a PaperKind with Landscape True or
    ''' False, so "Ｂ４横" gives B4 landscape. Any other string, including an empty one, falls to A4
    ''' portrait. AllowNonReflowableDocs is switched on and the default unit becomes twips.
    ''' </summary>
    Public Sub InitializeDocument( _
        ByRef oXpd As C1PrintDocument, _
        ByVal bClr As Boolean, _
        ByVal bCtl As Boolean, _
        ByVal qPpr As String _
        )
        '
        '               Print Document Ini.
        '
        With oXpd
            .AllowNonReflowableDocs = True : .DefaultUnit = UnitTypeEnum.Twip
            With .PageLayout.PageSettings
                .LeftMargin = 0 : .TopMargin = 0
                .RightMargin = 0 : .BottomMargin = 0
                .Color = bClr
                .UsePrinterPaperSize = bCtl
                ' Labels must match exactly, full-width characters included; a half-width "A4横"
                ' would not match and would give A4 portrait. A4 portrait needs no case of its own
                ' because Case Else already produces it.
                Select Case qPpr
                    Case "Ａ５縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A5
                    Case "Ａ５横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A5
                    Case "Ａ４横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A4
                    Case "Ａ３縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A3
                    Case "Ａ３横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A3
                    Case "Ｂ５縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.B5
                    Case "Ｂ５横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.B5
                    Case "Ｂ４縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.B4
                    Case "Ｂ４横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.B4
                    Case "葉書縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.JapanesePostcard
                    Case "葉書横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.JapanesePostcard
                    Case Else : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A4
                End Select
            End With
        End With
    End Sub
    ''' <summary>
    ''' Applies the same margin, colour, printer-paper and paper-size settings as
    ''' InitializeDocument, but to a single page's PageSettings rather than to the layout defaults.
    ''' nPge is a 1-based page number; 0 or a negative value targets the current page instead.
    ''' </summary>
    Public Sub InitializePage( _
       ByRef oXpd As C1PrintDocument, _
       ByVal nPge As Integer, _
       ByVal bClr As Boolean, _
       ByVal bCtl As Boolean, _
       ByVal qPpr As String _
       )
        '
        '               Print Document ページ単位の用紙設定.
        '
        Dim nP As Integer = 0
        With oXpd
            ' Pages is zero-based while nPge and CurrentPage.PageNo count from 1, hence the minus
            ' one in both branches; for example, nPge = 3 selects Pages(2). There is no Try here,
            ' so an exception from indexing Pages reaches the caller.
            If nPge >= 1 Then
                nP = nPge - 1
            Else
                nP = .CurrentPage.PageNo - 1
            End If
            With .Pages(nP).PageSettings
                .LeftMargin = 0 : .TopMargin = 0
                .RightMargin = 0 : .BottomMargin = 0
                .Color = bClr
                .UsePrinterPaperSize = bCtl
                ' The postcard labels are not among these cases, so for a single page they fall to
                ' Case Else and give A4 portrait.
                Select Case qPpr
                Case "Ａ５縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A5
                    Case "Ａ５横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A5
                    Case "Ａ４横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A4
                    Case "Ａ３縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A3
                    Case "Ａ３横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.A3
                    Case "Ｂ５縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.B5
                    Case "Ｂ５横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.B5
                    Case "Ｂ４縦" : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.B4
                    Case "Ｂ４横" : .Landscape = True : .PaperKind = System.Drawing.Printing.PaperKind.B4
                Case Else : .Landscape = False : .PaperKind = System.Drawing.Printing.PaperKind.A4
                End Select
            End With
        End With
    End Sub
    ''' <summary>
    ''' Reads the printable area of the system default printer. Through the ByRef arguments it
    ''' reports the unprintable margins on the left, top, right and bottom, plus the printable width
    ''' and height. Only the left and top outputs are required; the other four are optional.
    ''' </summary>
    Public Sub aXpv_Margin( _
        ByRef oXpv As C1.Win.C1Preview.C1PrintPreviewControl, _
        ByRef sRetMarL As Single, _
        ByRef sRetMarT As Single, _
        Optional ByRef sRetMarR As Single = 0, _
        Optional ByRef sRetMarB As Single = 0, _
        Optional ByRef sRetWid As Single = 0, _
        Optional ByRef sRetHei As Single = 0 _
        )
        '
        '               Control Printer Margin Get (Unit:mm).
        '
        Dim oPS As PageSettings
        Dim oRc As RectangleF
        With oXpv
            With .PreviewPane
                ' A fresh PrinterSettings refers to the default printer, and assigning it replaces
                ' whatever printer settings the preview pane held before, so calling this routine
                ' changes the control as a side effect.
                .PrinterSettings = New PrinterSettings
                With .PrinterSettings
                    oPS = .DefaultPageSettings
                End With
                ' PrintableArea and Bounds are in hundredths of an inch, so each value is divided
                ' by 100 into inches before s_FromInchToMm. Left and top come straight from the
                ' printable rectangle; right and bottom are the gap between its far edge and the
                ' full page bounds. For example, Bounds.Width 827 and PrintableArea.Right 802
                ' leave 25, that is 0.25 inch, for the right margin.
                oRc = oPS.PrintableArea
                sRetMarL = AppUtilities.s_FromInchToMm(oRc.Left / 100)
                sRetMarT = AppUtilities.s_FromInchToMm(oRc.Top / 100)
                sRetMarR = AppUtilities.s_FromInchToMm((oPS.Bounds.Width - oRc.Right) / 100)
                sRetMarB = AppUtilities.s_FromInchToMm((oPS.Bounds.Height - oRc.Bottom) / 100)
                sRetWid = AppUtilities.s_FromInchToMm(oRc.Width / 100)
                sRetHei = AppUtilities.s_FromInchToMm(oRc.Height / 100)
            End With
        End With
    End Sub
    ''' <summary>
    ''' Draws one rectangle at (sX, sY) that is sWid wide and sHei high. Colours are OLE integers:
    ''' nClrLin defaults to 0, which FromOle turns into black, and nClrFil = -1 means no fill
    ''' (Transparent). sWidLin is the outline thickness, 0.5 by default.
    ''' </summary>
    Public Function RenderBox( _
       ByRef oXpd As C1PrintDocument, _
       ByVal sX As Single, _
       ByVal sY As Single, _
       ByVal sWid As Single, _
       ByVal sHei As Single, _
       Optional ByVal nClrLin As Integer = 0, _
       Optional ByVal nClrFil As Integer = -1, _
       Optional ByVal sWidLin As Single = 0.5!, _
       Optional ByRef nRetErr As Integer = 0, _
       Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        'Print Document 枠.
        '
        Dim sLinWid As String = ""
        Dim sHei2 As String = ""
        Dim sClx As String = ""
        Dim sCly As String = ""
        Dim sWid2 As String = ""
        Dim oClrLin As Drawing.Color = Nothing
        Dim oClrFil As Drawing.Color = Nothing
        '
        RenderBox = True
        oClrLin = System.Drawing.ColorTranslator.FromOle(nClrLin)
        Select Case nClrFil
            Case -1 : oClrFil = Drawing.Color.Transparent
            Case Else : oClrFil = System.Drawing.ColorTranslator.FromOle(nClrFil)
        End Select
        Try
            ' RenderDirectRectangle takes position, size and outline width as strings, so each
            ' Single is turned into text with CStr first.
            sClx = CStr(sX)
            sCly = CStr(sY)
            sWid2 = CStr(sWid)
            sHei2 = CStr(sHei)
            sLinWid = CStr(sWidLin)
            With oXpd
                .RenderDirectRectangle(sClx, sCly, sWid2, sHei2, oClrLin, sLinWid, oClrFil)
            End With
        Catch ex As Exception
            ' Inside the Catch, Err describes the exception just caught, so its Number and
            ' Description become the caller's error outputs, and the function reports False
            ' instead of letting the exception escape.
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderBox = False
        End Try
    End Function
    ''' <summary>
    ''' Fills the rectangle from (sX1, sY1) to (sX2, sY2) with parallel lines whose colour shifts a
    ''' little from one line to the next, giving a one-directional gradient. nKnd picks the line
    ''' direction and the starting edge: 12 draws horizontal lines from the bottom edge upward, 21
    ''' vertical lines from the left edge rightward, and 22 vertical lines from the right edge
    ''' leftward. Any other value draws horizontal lines from the top edge downward. qClr picks a
    ''' colour family, nClrStt is the colour value of the first line, and nDensity is how much that
    ''' value rises per line.
    ''' </summary>
    Public Function RenderGradientStrips( _
       ByRef oXpd As C1PrintDocument, _
       ByVal nKnd As Integer, _
       ByVal qClr As String, _
       ByVal sX1 As Single, _
       ByVal sY1 As Single, _
       ByVal sX2 As Single, _
       ByVal sY2 As Single, _
       Optional ByVal nDensity As Integer = 1, _
       Optional ByVal nClrStt As Integer = 0, _
       Optional ByRef nRetErr As Integer = 0, _
       Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        '               Print Document グラデーション１.
        '
        Const k_H As Integer = 250
        Dim nStk As Integer
        Dim nClr As Integer
        Dim sY0 As Single = 0
        Dim sX0 As Single = 0
        Dim sX3 As Single = 0
        Dim sY3 As Single = 0
        Dim qClxS As String = ""
        Dim qClxE As String = ""
        Dim qClyS As String = ""
        Dim qClyE As String = ""
        '
        RenderGradientStrips = True
        sX3 = 0.0#
        sY0 = 0.0#
        sX0 = 0.0#
        sY3 = 0.0#
        qClxS = ""
        qClxE = ""
        qClyS = ""
        qClyE = ""
        ' nStk is the changing colour component; it starts at nClrStt and is fed into RGB
        ' according to the colour family.
        nStk = nClrStt
        ' This first pass only sets the start position and the fixed ends of the line; the loop
        ' below moves the position. Horizontal kinds draw lines spanning sX1..sX2 at a moving Y,
        ' and vertical kinds draw lines spanning sY1..sY2 at a moving X.
        Select Case nKnd
            Case 12 '左->右
                qClxS = CStr(sX1)
                qClxE = CStr(sX2)
                sY0 = sY2
                qClyS = CStr(sY0)
                qClyE = qClyS
                ' sX3 holds the step between lines for every kind; for example, sY1 = 0 and sY2 =
                ' 500 give a step of 2.
                sX3 = (sY2 - sY1) / k_H
            Case 21 '上->下
                qClyS = CStr(sY1)
                qClyE = CStr(sY2)
                sX0 = sX1
                qClxS = CStr(sX0)
                qClxE = qClxS
                sX3 = (sX2 - sX1) / k_H
            Case 22 '下->上
                qClyS = CStr(sY1)
                qClyE = CStr(sY2)
                sX0 = sX2
                qClxS = CStr(sX0)
                qClxE = qClxS
                sX3 = (sX2 - sX1) / k_H
            Case Else '右->左
                qClxS = CStr(sX1)
                qClxE = CStr(sX2)
                sY0 = sY1
                qClyS = CStr(sY0)
                qClyE = qClyS
                sX3 = (sY2 - sY1) / k_H
        End Select
        ' Each line is twice as thick as the step, so neighbouring lines overlap and no gaps show
        ' between strips; a step of 2 gives a pen 4 wide.
        sY3 = sX3 * 2
        Try
            With oXpd
                ' The loop ends only when the position moves past the opposite edge, so it relies
                ' on a positive span. Because the step is always one 250th of that span, roughly
                ' 251 lines are drawn whatever its size.
                Do
                    ' Each family builds the colour with RGB from nStk. Some families hold one or
                    ' two channels at 255 and let the others follow nStk. Others use nStk \ 2 for
                    ' a channel that rises at half speed. An unrecognised name gives RGB(nStk,
                    ' nStk, 255). As nStk climbs, the varying channels move toward their upper
                    ' values.
                    Select Case qClr
                        Case "緑" : nClr = RGB(nStk, 255, nStk)
                        Case "水" : nClr = RGB(nStk, 255, 255)
                        Case "赤" : nClr = RGB(255, nStk, nStk)
                        Case "紫" : nClr = RGB(255, nStk, 255)
                        Case "黄" : nClr = RGB(255, 255, nStk)
                        Case "黒" : nClr = RGB(nStk, nStk, nStk)
                        Case "青水" : nClr = RGB(nStk \ 2, nStk, 255)
                        Case "青紫" : nClr = RGB(nStk, nStk \ 2, 255)
                        Case "緑水" : nClr = RGB(nStk \ 2, 255, nStk)
                        Case "緑黄" : nClr = RGB(nStk, 255, nStk \ 2)
                        Case "赤紫" : nClr = RGB(255, nStk \ 2, nStk)
                        Case "赤黄" : nClr = RGB(255, nStk, nStk \ 2)
                        Case "黒水" : nClr = RGB(nStk \ 2, nStk, nStk)
                        Case "黒紫" : nClr = RGB(nStk, nStk \ 2, nStk)
                        Case "黒黄" : nClr = RGB(nStk, nStk, nStk \ 2)
                        Case "黒青" : nClr = RGB(nStk \ 2, nStk \ 2, nStk)
                        Case "黒緑" : nClr = RGB(nStk \ 2, nStk, nStk \ 2)
                        Case "黒赤" : nClr = RGB(nStk, nStk \ 2, nStk \ 2)
                        Case Else : nClr = RGB(nStk, nStk, 255)
                    End Select
                    ' RGB packs the colour as an OLE integer, which FromOle turns back into a
                    ' Color for this line.
                    .RenderDirectLine(qClxS, qClyS, qClxE, qClyE, ColorTranslator.FromOle(nClr), sY3)
                    ' Moves the position one step toward the far edge and stops once it passes
                    ' that edge, before another line is drawn; the coordinate strings are
                    ' refreshed only for a position still inside the rectangle.
                    Select Case nKnd
                        Case 12 '左->右
                            sY0 = sY0 - sX3
                            If sY0 < sY1 Then Exit Do
                            qClyS = CStr(sY0)
                            qClyE = qClyS
                        Case 21 '上->下
                            sX0 = sX0 + sX3
                            If sX0 > sX2 Then Exit Do
                            qClxS = CStr(sX0)
                            qClxE = qClxS
                        Case 22 '下->上
                            sX0 = sX0 - sX3
                            If sX0 < sX1 Then Exit Do
                            qClxS = CStr(sX0)
                            qClxE = qClxS
                        Case Else '右->左
                            sY0 = sY0 + sX3
                            If sY0 > sY2 Then Exit Do
                            qClyS = CStr(sY0)
                            qClyE = qClyS
                    End Select
                    ' The colour value grows by nDensity per line and is pinned to 255 on the line
                    ' after it reaches or passes 255. For example, a start of 0 with density 1
                    ' ends at 250 after 251 lines, so the default settings never quite reach 255.
                    If nStk < 255 Then
                        nStk = nStk + nDensity
                    Else
                        nStk = 255
                    End If
                Loop
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderGradientStrips = False
        End Try
    End Function
    ''' <summary>
    ''' Draws a two-part gradient. The rectangle is split at its midpoint and RenderGradientStrips
    ''' runs on each half in opposite directions, so the colour is mirrored about the centre line.
    ''' Kinds 21 and 22 split across X; every other kind splits across Y.
    ''' </summary>
    Public Function RenderGradient( _
      ByRef oXpd As C1PrintDocument, _
      ByVal nKnd As Integer, _
      ByVal qClr As String, _
      ByVal sX1 As Single, _
      ByVal sY1 As Single, _
      ByVal sX2 As Single, _
      ByVal sY2 As Single, _
      Optional ByVal nDensity As Integer = 1, _
      Optional ByVal nClrStt As Integer = 0, _
      Optional ByRef nRetErr As Integer = 0, _
      Optional ByRef qRetErr As String = "" _
       ) As Boolean
        '
        '               Print Document グラデーション２.
        '
        Dim sCnt As Single = 0.0#
        '
        RenderGradient = True
        Select Case nKnd
            Case 21, 22
                ' sCnt is the midpoint of the split axis; for example, sX1 = 100 and sX2 = 500
                ' give 300.
                sCnt = sX1 + ((sX2 - sX1) / 2.0#)
            Case Else
                sCnt = sY1 + ((sY2 - sY1) / 2.0#)
        End Select
        ' Kinds 12 and 22 start both halves at the centre and move outward, so the start colour
        ' sits on the middle line. Kind 21 and any other kind start at the outer edges and move
        ' inward, so the two halves meet in the middle. The second half is drawn only if the first
        ' succeeded; on failure, the error outputs hold the first half's error.
        Select Case nKnd
            Case 12
                RenderGradient = RenderGradientStrips(oXpd, 12, qClr, sX1, sY1, sX2, sCnt, nDensity, nClrStt, nRetErr, qRetErr)
                If RenderGradient = True Then RenderGradient = RenderGradientStrips(oXpd, 11, qClr, sX1, sCnt, sX2, sY2, nDensity, nClrStt, nRetErr, qRetErr)
            Case 21
                RenderGradient = RenderGradientStrips(oXpd, 21, qClr, sX1, sY1, sCnt, sY2, nDensity, nClrStt, nRetErr, qRetErr)
                If RenderGradient = True Then RenderGradient = RenderGradientStrips(oXpd, 22, qClr, sCnt, sY1, sX2, sY2, nDensity, nClrStt, nRetErr, qRetErr)
            Case 22
                RenderGradient = RenderGradientStrips(oXpd, 22, qClr, sX1, sY1, sCnt, sY2, nDensity, nClrStt, nRetErr, qRetErr)
                If RenderGradient = True Then RenderGradient = RenderGradientStrips(oXpd, 21, qClr, sCnt, sY1, sX2, sY2, nDensity, nClrStt, nRetErr, qRetErr)
            Case Else
                RenderGradient = RenderGradientStrips(oXpd, 11, qClr, sX1, sY1, sX2, sCnt, nDensity, nClrStt, nRetErr, qRetErr)
                If RenderGradient = True Then RenderGradient = RenderGradientStrips(oXpd, 12, qClr, sX1, sCnt, sX2, sY2, nDensity, nClrStt, nRetErr, qRetErr)
        End Select
    End Function
    ''' <summary>
    ''' Loads an image from the file qFilImg and draws it with its top-left corner at (sX, sY). A
    ''' width or height of zero or less is passed as Nothing, leaving that dimension to the
    ''' renderer. bStretch feeds three of the ImageAlign flags, and the last two are always False.
    ''' </summary>
    Public Function RenderImageFile( _
       ByRef oXpd As C1PrintDocument, _
       ByVal sX As Single, _
       ByVal sY As Single, _
       ByVal sWid As Single, _
       ByVal sHei As Single, _
       ByVal qFilImg As String, _
       ByVal bStretch As Boolean, _
       Optional ByRef nRetErr As Integer = 0, _
       Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        '               Print Document イメージ(ファイル指定).
        '
        Dim qClx As String = ""
        Dim qCly As String = ""
        Dim qWidImg As String = ""
        Dim qHeiImg As String = ""
        '
        RenderImageFile = True
        Dim qClink As Image = Nothing
        Dim oImaa As ImageAlign = Nothing
        qClx = "" : qCly = "" : qWidImg = "" : qHeiImg = ""
        Try
            ' Image.FromFile keeps the file open while the Image object lives; a missing or
            ' unreadable file throws here and becomes a False result.
            qClink = Image.FromFile(qFilImg)
            oImaa = New ImageAlign(ImageAlignHorzEnum.Left, ImageAlignVertEnum.Top, _
                bStretch, bStretch, bStretch, False, False)
            qClx = CStr(sX)
            qCly = CStr(sY)
            If sWid > 0 Then qWidImg = CStr(sWid) Else qWidImg = Nothing
            If sHei > 0 Then qHeiImg = CStr(sHei) Else qHeiImg = Nothing

            With oXpd
                .RenderDirectImage( _
                    qClx, qCly, qClink, qWidImg, qHeiImg, _
                    oImaa _
                )
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderImageFile = False
        End Try
    End Function
    ''' <summary>
    ''' Draws an Image already in memory, using the same placement, sizing and stretch rules as
    ''' RenderImageFile. If oImg is Nothing, Clone throws and the call returns False with the error
    ''' outputs set.
    ''' </summary>
    Public Function RenderImageObject( _
       ByRef oXpd As C1PrintDocument, _
       ByRef oImg As System.Drawing.Image, _
       ByVal sX As Single, _
       ByVal sY As Single, _
       ByVal sWid As Single, _
       ByVal sHei As Single, _
       ByVal bStretch As Boolean, _
       Optional ByRef nRetErr As Integer = 0, _
       Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        '               Print Document イメージ.
        '
        Dim qClx As String = ""
        Dim qCly As String = ""
        Dim qWidImg As String = ""
        Dim qHeiImg As String = ""
        '
        RenderImageObject = True
        Dim qClink As Image = Nothing
        Dim oImaa As ImageAlign = Nothing
        qClx = "" : qCly = "" : qWidImg = "" : qHeiImg = ""
        Try
            ' A copy of the image is drawn, since callers dispose oImg right after this call. The
            ' copy is made directly: a pass through the clipboard (SetImage, then GetImage) gave
            ' back Nothing under Mono, so the image never reached the page.
            qClink = CType(oImg.Clone, Image)
            oImaa = New ImageAlign(ImageAlignHorzEnum.Left, ImageAlignVertEnum.Top, _
                bStretch, bStretch, bStretch, False, False)
            qClx = CStr(sX)
            qCly = CStr(sY)
            If sWid > 0 Then qWidImg = CStr(sWid) Else qWidImg = Nothing
            If sHei > 0 Then qHeiImg = CStr(sHei) Else qHeiImg = Nothing
            With oXpd
                .RenderDirectImage( _
                    qClx, qCly, qClink, qWidImg, qHeiImg, _
                    oImaa _
                )
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderImageObject = False
        End Try
    End Function
    ''' <summary>
    ''' Draws a straight line from (sX1, sY1) to (sX2, sY2) in the OLE colour nLinClr (the default 0
    ''' is black) with thickness sLinWid. Unlike the coordinates, the thickness goes to
    ''' RenderDirectLine as a Single rather than a string.
    ''' </summary>
    Public Function RenderLine( _
      ByRef oXpd As C1PrintDocument, _
      ByVal sX1 As Single, _
      ByVal sY1 As Single, _
      ByVal sX2 As Single, _
      ByVal sY2 As Single, _
      Optional ByVal nLinClr As Integer = 0, _
      Optional ByVal sLinWid As Single = 0.5!, _
      Optional ByRef nRetErr As Integer = 0, _
      Optional ByRef qRetErr As String = "" _
       ) As Boolean
        '
        '               Print Document Line.
        '
        Dim qX1 As String = ""
        Dim qY1 As String = ""
        Dim qX2 As String = ""
        Dim qY2 As String = ""
        Dim oClr As Drawing.Color = Nothing
        '
        RenderLine = True
        oClr = System.Drawing.ColorTranslator.FromOle(nLinClr)
        Try
            qX1 = CStr(sX1)
            qY1 = CStr(sY1)
            qX2 = CStr(sX2)
            qY2 = CStr(sY2)
            With oXpd
                Call .RenderDirectLine(qX1, qY1, qX2, qY2, oClr, sLinWid)
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderLine = False
        End Try
    End Function
    ''' <summary>
    ''' Writes the whole document to the PDF file qFilPdf with a PdfExporter. The output is
    ''' compressed and embeds TrueType fonts. It also permits copying, annotation editing, content
    ''' editing and printing. bOption is passed to ShowOptions. Any failure, such as a path that
    ''' can't be written, returns False with the error outputs set.
    ''' </summary>
    Public Function ExportPdf( _
        ByRef oXpd As C1PrintDocument, _
        ByVal bOption As Boolean, _
        ByVal qFilPdf As String, _
        Optional ByRef nRetErr As Integer = 0, _
        Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        'Print Document 書類ＰＤＦ作成.
        '
        'Imports C1.C1Preview.Export が必要
        'Imports C1.Win.C1Preview が必要
        '
        Dim oExp As New PdfExporter
        '
        ExportPdf = True
        Try
            With oExp
                .Document = oXpd
                .UseCompression = True
                With .Security
                    .AllowCopyContent = True
                    .AllowEditAnnotations = True
                    .AllowEditContent = True
                    .AllowPrint = True
                End With
                .Preview = True
                .EmbedTrueTypeFonts = True
                .ShowOptions = bOption
                Call .Export(qFilPdf)
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            ExportPdf = False
        End Try
    End Function
    ''' <summary>
    ''' Draws an empty table grid of nRowS rows by nColS columns at (sX, sY), with overall size sWid
    ''' by sHei. Counts below 1 are raised to 1, so a 0 x 0 request still draws one cell. nClrBak =
    ''' -1 leaves the background transparent. A negative sLinWid skips setting grid lines, while 0
    ''' or more sets every grid line to colour nLinClr at that width.
    ''' </summary>
    Public Function RenderTableFrame( _
        ByRef oXpd As C1PrintDocument, _
        ByVal nColS As Integer, _
        ByVal nRowS As Integer, _
        ByVal sX As Single, _
        ByVal sY As Single, _
        ByVal sWid As Single, _
        ByVal sHei As Single, _
        Optional ByVal nClrBak As Integer = -1, _
        Optional ByVal nLinClr As Integer = 0, _
        Optional ByVal sLinWid As Single = 0.5!, _
        Optional ByRef nRetErr As Integer = 0, _
        Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        'Print Document 表の枠.
        '
        Dim oTbl As RenderTable = Nothing
        Dim oClrBak As Drawing.Color = Nothing
        Dim oClrLin As Drawing.Color = Nothing
        Dim qClpLinWid As String = ""
        Dim qClx As String = ""
        Dim qCly As String = ""
        '
        If nColS < 1 Then nColS = 1
        If nRowS < 1 Then nRowS = 1
        oTbl = New RenderTable(nRowS, nColS)
        '
        RenderTableFrame = True
        oClrBak = Nothing
        oClrLin = Nothing
        qClx = ""
        qCly = ""

        Select Case nClrBak '背景色
            Case -1 : oClrBak = Drawing.Color.Transparent '無色
            Case Else : oClrBak = System.Drawing.ColorTranslator.FromOle(nClrBak) '指定
        End Select
        oClrLin = System.Drawing.ColorTranslator.FromOle(nLinClr) '罫線色

        Try
            qClx = CStr(sX) : qCly = CStr(sY)
            qClpLinWid = CStr(sLinWid)
            With oTbl
                .Width = sWid : .Height = sHei '表の大きさ

                With .Style
                    .BackColor = oClrBak '背景色
                    If sLinWid >= 0 Then
                        ' LineDef takes the width as a string, which is why sLinWid was converted
                        ' to qClpLinWid above.
                        .GridLines.All = New LineDef(qClpLinWid, oClrLin) '罫線
                    End If
                End With
            End With
            ' RenderDirect places the finished table at (sX, sY) only after its size and styles
            ' are all set.
            oXpd.RenderDirect(qClx, qCly, oTbl)
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderTableFrame = False
        End Try
    End Function
    ''' <summary>
    ''' Draws a table whose column widths and cell texts come from packed strings.
    ''' AppUtilities.a_ClpAryCol splits qClpCol into column widths. a_ClpAryRow splits qClpTxt into
    ''' row strings, and each row is split again into cells. The table is as wide as the sum of the
    ''' parsed column widths, also returned in sRetWid, and sHei high. Font, colour, background and
    ''' grid line rules match RenderTableText and RenderTableFrame.
    ''' </summary>
    Public Function bXpv_TblFraTxt( _
        ByRef oXpd As C1PrintDocument, _
        ByVal nColS As Integer, _
        ByVal nRowS As Integer, _
        ByVal sX As Single, _
        ByVal sY As Single, _
        ByVal sHei As Single, _
        ByVal qClpCol As String, _
        ByVal qClpTxt As String, _
        Optional ByVal qFntNme As String = "ＭＳ Ｐゴシック", _
        Optional ByVal sFntSiz As Single = 10, _
        Optional ByVal nFntClr As Integer = 0, _
        Optional ByVal bFntB As Boolean = False, _
        Optional ByVal bFntU As Boolean = False, _
        Optional ByVal bFntI As Boolean = False, _
        Optional ByVal nClrBak As Integer = -1, _
        Optional ByVal nLinClr As Integer = 0, _
        Optional ByVal sLinWid As Single = 0.5!, _
        Optional ByRef sRetWid As Single = 0.0!, _
        Optional ByRef nRetErr As Integer = 0, _
        Optional ByRef qRetErr As String = "" _
       ) As Boolean
        '
        'Print Document 表の枠＋文字列.
        '
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim nCx As Integer = 0
        Dim nCy As Integer = 0
        Dim nAlg As Integer = 0
        Dim oClrBak As Drawing.Color = Nothing
        Dim oClrFnt As Drawing.Color = Nothing
        Dim oClrLin As Drawing.Color = Nothing
        Dim oFntSty As System.Drawing.FontStyle = Nothing
        Dim oTbl As RenderTable = Nothing
        Dim oTxt As RenderText
        Dim oAryCol() As String = Nothing
        Dim oAryRow() As String = Nothing
        Dim sCw As Single = 0
        Dim sCw2 As Single = 0
        Dim qCw As String = ""
        Dim qClx As String = ""
        Dim qCly As String = ""
        Dim qClpLinWid As String = ""
        '
        If nColS < 1 Then nColS = 1
        If nRowS < 1 Then nRowS = 1
        oTbl = New RenderTable(nRowS, nColS)
        '
        bXpv_TblFraTxt = True
        oClrBak = Nothing
        oClrFnt = Nothing
        oClrLin = Nothing
        oFntSty = Nothing
        sCw2 = 0.0#
        qCw = "" : qClx = "" : qCly = "" : qClpLinWid = ""

        Select Case nClrBak '背景色
            Case -1 : oClrBak = Drawing.Color.Transparent '無色
            Case Else : oClrBak = System.Drawing.ColorTranslator.FromOle(nClrBak) '指定
        End Select
        oClrLin = System.Drawing.ColorTranslator.FromOle(nLinClr) '罫線色
        oClrFnt = System.Drawing.ColorTranslator.FromOle(nFntClr) 'フォント色
        ' The font style starts as Nothing, which is Regular (0), and each flag ORs its style in;
        ' bold and italic together give Bold Or Italic.
        If bFntB = True Then oFntSty = System.Drawing.FontStyle.Bold '太字
        If bFntU = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Underline '下線
        If bFntI = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Italic '斜体

        Try
            qClx = CStr(sX) : qCly = CStr(sY)
            qClpLinWid = CStr(sLinWid)
            With oTbl
                'cols
                ReDim oAryCol(0)
                ' The split arrays are read from index 1 up to the returned count, while the
                ' table's Cols and Cells are zero-based, hence nCx - 1 and nCy - 1. The count is
                ' capped at nColS, so extra entries are ignored. When fewer widths are given, the
                ' remaining columns are not set here and add nothing to the sum.
                Call AppUtilities.a_ClpAryCol(qClpCol, nCol, oAryCol)
                If nCol > nColS Then nCol = nColS
                For nCx = 1 To nCol
                    Try
                        ' If reading or setting a width throws, that column is set to 0 and adds
                        ' nothing to the sum, and the other columns still go ahead. For example,
                        ' widths 500, 1000 and 700 give a table width and sRetWid of 2200.
                        sCw = AppUtilities.ParseFloatOrZero(oAryCol(nCx))
                        .Cols(nCx - 1).Width = sCw
                        sCw2 = sCw2 + sCw
                    Catch ex As Exception
                        .Cols(nCx - 1).Width = 0
                    End Try
                Next
                ' The table width is set only after the loop, so it equals the summed column
                ' widths.
                .Width = sCw2 : .Height = sHei '表の大きさ
                sRetWid = sCw2 '結果幅
                With .Style
                    .BackColor = oClrBak '背景色
                    If sLinWid >= 0 Then
                        .GridLines.All = New LineDef(qClpLinWid, oClrLin) '罫線
                    End If
                End With
                '
                'rows
                ReDim oAryRow(0)
                ' Rows beyond nRowS are ignored, and rows with fewer entries leave their remaining
                ' cells empty. nCol is reused for each row's own count, so each row can hold a
                ' different number of cells, each count capped at nColS.
                Call AppUtilities.a_ClpAryRow(qClpTxt, nRow, oAryRow)
                If nRow > nRowS Then nRow = nRowS
                For nCy = 1 To nRow
                    '
                    'cols
                    ReDim oAryCol(0)
                    Call AppUtilities.a_ClpAryCol(oAryRow(nCy), nCol, oAryCol)
                    If nCol > nColS Then nCol = nColS
                    For nCx = 1 To nCol
                        ' Each cell gets its own RenderText. The cell entry is read as an
                        ' alignment code from q_StrLft(qCw, 1, 0) and as text from q_StrMid(qCw,
                        ' 3, ...).
                        oTxt = New RenderText(oXpd)
                        '文字位置取得
                        qCw = oAryCol(nCx)
                        ' When the alignment code can't be converted, alignment falls back to 1,
                        ' which is left and top.
                        Try
                            nAlg = AppUtilities.n_Cchg(AppUtilities.q_StrLft(qCw, 1, 0))
                        Catch ex As Exception
                            nAlg = 1
                        End Try
                        '文字列取得
                        Try
                            oTxt.Text = AppUtilities.q_StrMid(qCw, 3, qCw.Length, 0)
                        Catch ex As Exception
                            oTxt.Text = ""
                        End Try
                        With oTxt.Style
                            ' The code follows a 3 x 3 grid: 1 to 3 are the top row, 4 and 6 the
                            ' middle row, and 7 to 9 the bottom row, each going left, centre,
                            ' right. 5, 0 and any other value centre the text both ways. For
                            ' example, 6 gives right-aligned, vertically centred text.
                            Select Case nAlg
                                Case 1 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Top
                                Case 2 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Top
                                Case 3 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Top
                                Case 4 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Center
                                Case 6 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Center
                                Case 7 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Bottom
                                Case 8 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Bottom
                                Case 9 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Bottom
                                Case Else : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Center
                            End Select
                            With .Padding
                                ' One unit of padding on the left and right keeps the text off the
                                ' cell's side edges.
                                .Left = 1 : .Right = 1
                            End With
                            .TextColor = oClrFnt 'フォント色
                            ' A new Font is built for every cell from the same name, size and
                            ' style.
                            .Font = New Drawing.Font(qFntNme, sFntSiz, oFntSty) 'フォント文字
                        End With
                        .Cells(nCy - 1, nCx - 1).RenderObject = oTxt
                    Next
                Next
            End With
            oXpd.RenderDirect(qClx, qCly, oTbl)
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            bXpv_TblFraTxt = False
        End Try
    End Function
    ''' <summary>
    ''' Draws a single cell from (sX1, sY1) to (sX2, sY2) holding qTxt, with nKndPos choosing the
    ''' alignment by the same 1 to 9 grid as bXpv_TblFraTxt. The size is the coordinate difference;
    ''' for example, sX1 = 1000 and sX2 = 4000 give a cell 3000 wide. Here the background colour and
    ''' grid lines are set on the text's style, not on the table's.
    ''' </summary>
    Public Function RenderTableText( _
        ByRef oXpd As C1PrintDocument, _
        ByVal nKndPos As Integer, _
        ByVal sX1 As Single, _
        ByVal sY1 As Single, _
        ByVal sX2 As Single, _
        ByVal sY2 As Single, _
        ByVal qTxt As String, _
        Optional ByVal qFntNme As String = "ＭＳ Ｐゴシック", _
        Optional ByVal sFntSiz As Single = 10, _
        Optional ByVal nFntClr As Integer = 0, _
        Optional ByVal bFntB As Boolean = False, _
        Optional ByVal bFntU As Boolean = False, _
        Optional ByVal bFntI As Boolean = False, _
        Optional ByVal nClrBak As Integer = -1, _
        Optional ByVal nLinClr As Integer = 0, _
        Optional ByVal sLinWid As Single = 0.5!, _
        Optional ByRef nRetErr As Integer = 0, _
        Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        'Print Document 1ケの表の枠＋文字列.
        '
        Dim oClrBak As Drawing.Color = Nothing
        Dim oClrFnt As Drawing.Color = Nothing
        Dim oClrLin As Drawing.Color = Nothing
        Dim oFntSty As System.Drawing.FontStyle = Nothing
        Dim oTbl As New RenderTable(1, 1)
        Dim oTxt As RenderText
        Dim qClx As String = ""
        Dim qCly As String = ""
        Dim qClpLinWid As String = ""
        '
        RenderTableText = True
        oClrBak = Nothing
        oClrFnt = Nothing
        oClrLin = Nothing
        oFntSty = Nothing
        qClx = "" : qCly = "" : qClpLinWid = ""

        Select Case nClrBak '背景色
            Case -1 : oClrBak = Drawing.Color.Transparent '無色
            Case Else : oClrBak = System.Drawing.ColorTranslator.FromOle(nClrBak) '指定
        End Select
        oClrFnt = System.Drawing.ColorTranslator.FromOle(nFntClr) 'フォント色
        oClrLin = System.Drawing.ColorTranslator.FromOle(nLinClr) '罫線色
        If bFntB = True Then oFntSty = System.Drawing.FontStyle.Bold '太字
        If bFntU = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Underline '下線
        If bFntI = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Italic '斜体
        Try
            qClx = CStr(sX1) : qCly = CStr(sY1)
            qClpLinWid = CStr(sLinWid)
            With oTbl
                .Width = sX2 - sX1 : .Height = sY2 - sY1 '表の大きさ
                oTxt = New RenderText(oXpd)
                oTxt.Text = qTxt
                With oTxt.Style
                    Select Case nKndPos
                        Case 1 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Top
                        Case 2 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Top
                        Case 3 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Top
                        Case 4 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Center
                        Case 6 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Center
                        Case 7 : .TextAlignHorz = AlignHorzEnum.Left : .TextAlignVert = AlignVertEnum.Bottom
                        Case 8 : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Bottom
                        Case 9 : .TextAlignHorz = AlignHorzEnum.Right : .TextAlignVert = AlignVertEnum.Bottom
                        Case Else : .TextAlignHorz = AlignHorzEnum.Center : .TextAlignVert = AlignVertEnum.Center
                    End Select
                    With .Padding
                        .Left = 1 : .Right = 1
                    End With
                    .TextColor = oClrFnt 'フォント色
                    .BackColor = oClrBak '背景色
                    .Font = New Drawing.Font(qFntNme, sFntSiz, oFntSty) 'フォント文字
                    If sLinWid >= 0 Then
                        .GridLines.All = New LineDef(qClpLinWid, oClrLin) '罫線
                    End If
                End With
                .Cells(0, 0).RenderObject = oTxt
            End With
            oXpd.RenderDirect(qClx, qCly, oTbl)
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderTableText = False
        End Try
    End Function
    ''' <summary>
    ''' Draws one run of text in the given font and OLE colour. With bRit True, sX is the right
    ''' edge: the text box runs from 0 to sX and is right-aligned, so with sX = 5000 the text ends
    ''' at 5000. Otherwise the text starts at sX, left-aligned, in a box sWid wide, or with no width
    ''' at all when sWid is exactly -1.
    ''' </summary>
    Public Function RenderText( _
        ByRef oXpd As C1PrintDocument, _
        ByVal bRit As Boolean, _
        ByVal sX As Single, _
        ByVal sY As Single, _
        ByVal sWid As Single, _
        ByVal qTxt As String, _
        Optional ByVal qFntNme As String = "ＭＳ Ｐゴシック", _
        Optional ByVal sFntSiz As Single = 10, _
        Optional ByVal nFntClr As Integer = 0, _
        Optional ByVal bFntB As Boolean = False, _
        Optional ByVal bFntU As Boolean = False, _
        Optional ByVal bFntI As Boolean = False, _
        Optional ByRef nRetErr As Integer = 0, _
        Optional ByRef qRetErr As String = "" _
        ) As Boolean
        '
        'Print Document 文字列.
        '
        Dim oClrFnt As Drawing.Color = Nothing
        Dim oFnt As Drawing.Font = Nothing
        Dim oFntSty As System.Drawing.FontStyle = Nothing
        Dim qClx As String = ""
        Dim qCly As String = ""
        '
        RenderText = True
        oClrFnt = Nothing
        oFntSty = Nothing
        oClrFnt = System.Drawing.ColorTranslator.FromOle(nFntClr) 'フォント色
        If bFntB = True Then oFntSty = System.Drawing.FontStyle.Bold '太字
        If bFntU = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Underline '下線
        If bFntI = True Then oFntSty = oFntSty Or System.Drawing.FontStyle.Italic '斜体
        oFnt = New Drawing.Font(qFntNme, sFntSiz, oFntSty) 'フォント文字

        Try
            qClx = CStr(sX) : qCly = CStr(sY)
            With oXpd
                If bRit = True Then
                    Call .RenderDirectText("0", qCly, qTxt, qClx, oFnt, oClrFnt, AlignHorzEnum.Right) '右
                Else
                    If sWid = -1 Then
                        Call .RenderDirectText(qClx, qCly, qTxt, Nothing, oFnt, oClrFnt, AlignHorzEnum.Left) '左詰め
                    Else
                        Call .RenderDirectText(qClx, qCly, qTxt, sWid.ToString(), oFnt, oClrFnt, AlignHorzEnum.Left) '左詰め
                    End If
                End If
            End With
        Catch ex As Exception
            With Err()
                nRetErr = .Number : qRetErr = .Description
            End With
            RenderText = False
        End Try
    End Function

    ''' <summary>
    ''' Turns a nine-character string of three three-digit fields, red, green and blue, into an OLE
    ''' colour integer through RGB. Any other length, a Nothing string, or a field that can't be
    ''' converted gives 0, the same value as black, so a failure can't be told apart from
    ''' "000000000". For example, "255128000" gives 255 + 128 * 256 = 33023.
    ''' </summary>
    Public Function ParseRgbColor( _
        ByVal qClr As String _
        ) As Integer
        '
        '               Control Printer カラー(FromClxVb)
        '               Normal:  Red  Green  Blue
        '                        Red  Green  Blue
        '                       "000   000   000"
        '               例1:
        '               ParseRgbColor = RGB(0, 0, 0) -> "000000000"
        '               ローカル使用想定
        Dim nRed As Integer = 0
        Dim nGreen As Integer = 0
        Dim nBlue As Integer = 0
        Dim nRGB As Integer = 0
        '
        Try
            ' q_MidB is given the start positions 1, 4 and 7, each with length 3, one per channel;
            ' RGB is called only after all three succeed.
            If qClr.Length = 9 Then
                nRed = AppUtilities.n_Cchg(AppUtilities.q_MidB(qClr, 1, 3))
                nGreen = AppUtilities.n_Cchg(AppUtilities.q_MidB(qClr, 4, 3))
                nBlue = AppUtilities.n_Cchg(AppUtilities.q_MidB(qClr, 7, 3))
                nRGB = RGB(nRed, nGreen, nBlue)
            End If
        Catch ex As Exception

        End Try
        ParseRgbColor = nRGB
    End Function
End Module
