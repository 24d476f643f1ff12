' Stand-in for GrapeCity PlusPak's GrapeCity.Win.Buttons.GcLabel: a Windows Forms Label that also takes the
' designer's GradientEffect, TextHAlign/TextVAlign (mapped onto Label.TextAlign), WrapMode and TextEffect.
Imports GrapeCity.Win.Common

Namespace GrapeCity.Win.Buttons

    Public Class GcLabel
        Inherits Label

        Private oGrd As GradientEffect = Nothing
        Private eHAl As TextHAlign = TextHAlign.Default
        Private eVAl As TextVAlign = TextVAlign.Default

        ''' <summary>背景のグラデーション（Nothing = 無し）。</summary>
        Public Property GradientEffect As GradientEffect
            Get
                Return oGrd
            End Get
            Set(ByVal value As GradientEffect)
                oGrd = value
                Invalidate()
            End Set
        End Property

        ''' <summary>文字の横位置。Label.TextAlign に写す。</summary>
        Public Property TextHAlign As TextHAlign
            Get
                Return eHAl
            End Get
            Set(ByVal value As TextHAlign)
                eHAl = value
                ApplyAlign()
            End Set
        End Property

        ''' <summary>文字の縦位置。Label.TextAlign に写す。</summary>
        Public Property TextVAlign As TextVAlign
            Get
                Return eVAl
            End Get
            Set(ByVal value As TextVAlign)
                eVAl = value
                ApplyAlign()
            End Set
        End Property

        ''' <summary>折り返し（Label は幅で折り返すので保持のみ）。</summary>
        Public Property WrapMode As TextWrapMode = TextWrapMode.Default

        ''' <summary>文字効果（保持のみ）。</summary>
        Public Property TextEffect As TextEffect = TextEffect.Default

        Private Sub ApplyAlign()
            Dim nH As Integer   ' 0 左 1 中 2 右
            Dim nV As Integer   ' 0 上 1 中 2 下
            Select Case eHAl
                Case TextHAlign.Center : nH = 1
                Case TextHAlign.Right : nH = 2
                Case Else : nH = 0
            End Select
            Select Case eVAl
                Case TextVAlign.Middle : nV = 1
                Case TextVAlign.Bottom : nV = 2
                Case Else : nV = 0
            End Select
            Dim aAlg As ContentAlignment(,) = {
                {ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight},
                {ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight},
                {ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight}}
            Me.TextAlign = aAlg(nV, nH)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If Not GradientEffect.PaintBackground(oGrd, e.Graphics, Me.ClientRectangle) Then
                MyBase.OnPaintBackground(e)
            End If
        End Sub
    End Class

End Namespace
