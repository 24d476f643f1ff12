' Stand-in for GrapeCity PlusPak's GrapeCity.Win.Common: the gradient, alignment, wrap and effect settings
' that the forms' designers give to GcLabel, GcContainer, GcTabPage and GcTabControl.
' Enum member names are exactly those the designers write (some odd ones exist only so they compile);
' synonyms share one value. Numbers the designers feed with CType: TextHAlign 1 = Left, 3 = Right;
' TextVAlign 2 = Middle; GradientStyle 0 = None.
Imports System.Drawing.Drawing2D

Namespace GrapeCity.Win.Common

    Public Enum GradientStyle
        None = 0
        Normal
        Linear
        Horizontal
        Vertical
        Solid
        Custom
        DarkToLight
        AshConcrete
        BackwardDiagonal
        BothReflection
        Central
        Complex
        DiagonalBack
        DiagonalLeft
        DiagonalRight
        Diamond
        Ellipse5
        Elliptical
        Glass
        GlossInTop
        GradientToCenterVertical
        GradientToRight
        HorizontalCenter
        HorizontalLinear
        HorizontalVertical
        Metallic
        MidToEdge
        Monochrome
        PathRectangular
        Pyramid
        Radial
        Rectangle
        Rectangular
        ReverseDiagonal
        SemiTransparent
        Sigma
        SplitHorizontal
        Style0
        Style7
        Sulfur
        Trilinear
        VerticalAllEffect
        VerticalCenter
        VerticalLinear
    End Enum

    Public Enum GradientDirection
        None = 0
        Horizontal = 1
        LeftToRight = 1
        Right = 1
        Rightward = 1
        Start = 1
        Vertical = 4
        Down = 4
        Downward = 4
        ToBottom = 4
        TopToButtom = 4
        Backward = 2
        Left = 2
        RightToLeft = 2
        [End] = 2
        BottomToTop = 3
        ForwardDiagonal = 5
        DiagonalDown = 5
        BottomRight = 5
        FromTopLeft = 5
        BackwardDiagonal = 6
        FromBottomLeft = 6
        Northeast = 6
        ToTopRight = 6
        Leftup = 7
        Center = 8
        CenterToTopBottom = 8
        Inner = 8
        Inward = 8
        Radial = 8
    End Enum

    Public Enum TextHAlign
        [Default] = 0
        Left = 1
        Near = 1
        Center = 2
        Right = 3
        Far = 3
        Trailing = 3
    End Enum

    Public Enum TextVAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Center = 2
        Bottom = 3
        Far = 3
        Trailing = 3
    End Enum

    Public Enum TextWrapMode
        [Default] = 0
        NoWrap = 1
        WordWrap = 2
        Word = 2
        AutoSize = 3
    End Enum

    Public Enum TextEffect
        [Default] = 0
        None = 0
        Flat = 1
        Embossed = 2
        EmbossedNoBorder = 3
        Shadow = 4
    End Enum

    Public Enum EllipsisMode
        [Default] = 0
        None = 1
    End Enum

    Public Enum ImageAlign
        [Default] = 0
        Left = 1
        MiddleLeft = 1
    End Enum

    ''' <summary>グラデーション効果（二色と向き）。描画は二色の直線グラデーションで代用する。</summary>
    Public Class GradientEffect
        Public ReadOnly Property Style As GradientStyle
        Public ReadOnly Property Direction As GradientDirection
        Public ReadOnly Property Color1 As Color
        Public ReadOnly Property Color2 As Color

        Public Sub New(ByVal style As GradientStyle, ByVal direction As GradientDirection, ByVal color1 As Color, ByVal color2 As Color)
            Me.Style = style
            Me.Direction = direction
            Me.Color1 = color1
            Me.Color2 = color2
        End Sub

        ' Paints the control's background; returns False when there is nothing to paint.
        Friend Shared Function PaintBackground(ByVal oEff As GradientEffect, ByVal g As Graphics, ByVal oRct As Rectangle) As Boolean
            If oEff Is Nothing OrElse oEff.Style = GradientStyle.None Then Return False
            If oRct.Width <= 0 OrElse oRct.Height <= 0 Then Return False
            Dim sAng As Single
            Select Case oEff.Direction
                Case GradientDirection.Horizontal : sAng = 0
                Case GradientDirection.Backward : sAng = 180
                Case GradientDirection.BottomToTop : sAng = 270
                Case GradientDirection.ForwardDiagonal : sAng = 45
                Case GradientDirection.BackwardDiagonal : sAng = 315
                Case GradientDirection.Leftup : sAng = 225
                Case Else : sAng = 90
            End Select
            Try
                Using oBrs As New LinearGradientBrush(oRct, oEff.Color1, oEff.Color2, sAng)
                    If oEff.Direction = GradientDirection.Center Then
                        ' 中央から外へ：中央を Color1 に
                        oBrs.SetBlendTriangularShape(0.5F)
                    End If
                    g.FillRectangle(oBrs, oRct)
                End Using
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function
    End Class

    ''' <summary>余白（左・上・右・下）。</summary>
    Public Class Margins
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer

        Public Sub New(ByVal l As Integer, ByVal t As Integer, ByVal r As Integer, ByVal b As Integer)
            Left = l : Top = t : Right = r : Bottom = b
        End Sub
    End Class

End Namespace
