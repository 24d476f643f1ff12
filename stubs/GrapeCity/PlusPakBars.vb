' Stand-in for GrapeCity PlusPak's GrapeCity.Win.Bars.GcProgressBar: a plain progress bar whose
' Value, Minimum, Maximum and Step are Decimal, as the designer and UiHelpers set them.

Namespace GrapeCity.Win.Bars

    Public Class GcProgressBar
        Inherits Control

        Private dMin As Decimal = 0
        Private dMax As Decimal = 100
        Private dVal As Decimal = 0
        Private eBdr As BorderStyle = BorderStyle.FixedSingle

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            Me.ForeColor = SystemColors.Highlight
        End Sub

        Public Property Minimum As Decimal
            Get
                Return dMin
            End Get
            Set(ByVal value As Decimal)
                dMin = value
                If dMax < dMin Then dMax = dMin
                Value = dVal
            End Set
        End Property

        Public Property Maximum As Decimal
            Get
                Return dMax
            End Get
            Set(ByVal value As Decimal)
                dMax = value
                If dMin > dMax Then dMin = dMax
                Value = dVal
            End Set
        End Property

        ''' <summary>現在値（Minimum～Maximum に収める）。</summary>
        Public Property Value As Decimal
            Get
                Return dVal
            End Get
            Set(ByVal value As Decimal)
                If value < dMin Then value = dMin
                If value > dMax Then value = dMax
                dVal = value
                Invalidate()
            End Set
        End Property

        Public Property [Step] As Decimal = 10

        ''' <summary>表示する文字の書式（空 = 文字なし、保持のみ）。</summary>
        Public Property DisplayTextFormat As String = ""

        Public Property BorderStyle As BorderStyle
            Get
                Return eBdr
            End Get
            Set(ByVal value As BorderStyle)
                eBdr = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Paints only a solid fill from the left edge in ForeColor and, unless BorderStyle is
        ''' None, one flat border; the text that DisplayTextFormat describes is never drawn here,
        ''' unlike the library control, which can show text over the bar.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim oRct As Rectangle = Me.ClientRectangle
            e.Graphics.Clear(Me.BackColor)
            If dMax > dMin Then
                Dim nWid As Integer = CInt(oRct.Width * (dVal - dMin) / (dMax - dMin))
                If nWid > 0 Then
                    Using oBrs As New SolidBrush(Me.ForeColor)
                        e.Graphics.FillRectangle(oBrs, New Rectangle(oRct.X, oRct.Y, nWid, oRct.Height))
                    End Using
                End If
            End If
            If eBdr <> BorderStyle.None AndAlso oRct.Width > 1 AndAlso oRct.Height > 1 Then
                ControlPaint.DrawBorder(e.Graphics, oRct, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
        End Sub
    End Class

End Namespace
