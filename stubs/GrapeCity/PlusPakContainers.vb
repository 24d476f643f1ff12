' Stand-in for GrapeCity PlusPak's GrapeCity.Win.Containers: GcContainer (a Panel with a gradient),
' GcTabControl/GcTabPage (a Windows Forms TabControl whose pages hide their tab when Visible is set False,
' keeping their index), TabStyle and the tab enums, and the GcMdiTabControl / GcRadioGroupBox members
' that UiHelpers names.
Imports GrapeCity.Win.Common

Namespace GrapeCity.Win.Containers

    Public Enum TabAppearance
        Tab = 0
        Bar = 1
        Button = 2
        Buttons = 2
        FlatButton = 3
        FlatThirdDimensional = 4
        TabStrip = 16
    End Enum

    Public Enum TabSizeMode
        Normal = 0
        Fixed = 1
        FillToRight = 2
        Stretch = 3
    End Enum

    Public Enum HotTrackEffect
        ForeColor = 0
        Bold = 1
        OpaqueToZero = 2
        Shadow = 3
    End Enum

    Public Enum CloseButtonVisibility
        TabAndControlArea = 0
    End Enum

    ''' <summary>タブの見た目。ItemSize は TabControl.ItemSize に写し、他は保持のみ。</summary>
    Public Class TabStyle
        Public Property ForeColor As Color
        Public Property BackColor As Color
        Public Property Font As Font
        Public Property TextEffect As TextEffect
        Public Property TextHAlign As TextHAlign
        Public Property TextVAlign As TextVAlign
        Public Property ImageAlign As ImageAlign
        Public Property WrapMode As TextWrapMode
        Public Property EllipsisMode As EllipsisMode
        Public Property Margins As Margins
        Public Property ItemSize As Size

        Public Sub New()
        End Sub

        Public Sub New(ByVal foreColor As Color, ByVal backColor As Color, ByVal font As Font, ByVal textEffect As TextEffect,
                       ByVal textHAlign As TextHAlign, ByVal textVAlign As TextVAlign, ByVal imageAlign As ImageAlign,
                       ByVal wrapMode As TextWrapMode, ByVal ellipsisMode As EllipsisMode, ByVal image1 As Object, ByVal image2 As Object,
                       ByVal margins As Margins, ByVal itemSize As Size)
            Me.ForeColor = foreColor : Me.BackColor = backColor : Me.Font = font : Me.TextEffect = textEffect
            Me.TextHAlign = textHAlign : Me.TextVAlign = textVAlign : Me.ImageAlign = imageAlign
            Me.WrapMode = wrapMode : Me.EllipsisMode = ellipsisMode : Me.Margins = margins : Me.ItemSize = itemSize
        End Sub
    End Class

    ''' <summary>グラデーション付きパネル。</summary>
    Public Class GcContainer
        Inherits Panel

        Private oGrd As GradientEffect = Nothing

        Public Property GradientEffect As GradientEffect
            Get
                Return oGrd
            End Get
            Set(ByVal value As GradientEffect)
                oGrd = value
                Invalidate()
            End Set
        End Property

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If Not GradientEffect.PaintBackground(oGrd, e.Graphics, Me.ClientRectangle) Then
                MyBase.OnPaintBackground(e)
            End If
        End Sub
    End Class

    ''' <summary>Selected イベントの引数。</summary>
    Public Class TabControlEventArgs
        Inherits EventArgs

        Public ReadOnly Property TabPage As GcTabPage
        Public ReadOnly Property TabPageIndex As Integer

        Public Sub New(ByVal page As GcTabPage, ByVal index As Integer)
            TabPage = page
            TabPageIndex = index
        End Sub
    End Class

    ''' <summary>タブページ。Visible = False でタブごと隠れる（番号はそのまま）。</summary>
    Public Class GcTabPage
        Inherits TabPage

        Private bVis As Boolean = True
        Private oGrd As GradientEffect = Nothing
        Friend Owner As GcTabControl = Nothing

        Public Property GradientEffect As GradientEffect
            Get
                Return oGrd
            End Get
            Set(ByVal value As GradientEffect)
                oGrd = value
                Invalidate()
            End Set
        End Property

        ''' <summary>False でタブを隠し、True で元の位置に戻す。</summary>
        Public Shadows Property Visible As Boolean
            Get
                Return bVis
            End Get
            Set(ByVal value As Boolean)
                bVis = value
                If Owner IsNot Nothing Then Owner.SyncPages()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            If Not GradientEffect.PaintBackground(oGrd, e.Graphics, Me.ClientRectangle) Then
                MyBase.OnPaintBackground(e)
            End If
        End Sub
    End Class

    ''' <summary>GcTabControl の全ページ（隠したページも含む、追加順）。</summary>
    Public Class GcTabPageCollection
        Implements IEnumerable

        Private ReadOnly oOwn As GcTabControl
        Private ReadOnly oLst As New List(Of GcTabPage)

        Friend Sub New(ByVal owner As GcTabControl)
            oOwn = owner
        End Sub

        Public Sub Add(ByVal page As GcTabPage)
            oLst.Add(page)
            page.Owner = oOwn
            oOwn.SyncPages()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As GcTabPage
            Get
                Return oLst(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return oLst.Count
            End Get
        End Property

        Friend Function IndexOf(ByVal page As TabPage) As Integer
            Return oLst.IndexOf(TryCast(page, GcTabPage))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return oLst.GetEnumerator()
        End Function
    End Class

    ''' <summary>タブコントロール。SelectedIndex・TabCount・TabPages は隠したページも数える。</summary>
    Public Class GcTabControl
        Inherits TabControl

        Private ReadOnly oPgs As GcTabPageCollection
        Private eSiz As TabSizeMode = TabSizeMode.Normal
        Private oSty As TabStyle = Nothing

        Public Shadows Event Selected(ByVal sender As Object, ByVal e As TabControlEventArgs)

        Public Sub New()
            oPgs = New GcTabPageCollection(Me)
        End Sub

        Public Shadows ReadOnly Property TabPages As GcTabPageCollection
            Get
                Return oPgs
            End Get
        End Property

        Public Shadows ReadOnly Property TabCount As Integer
            Get
                Return oPgs.Count
            End Get
        End Property

        ''' <summary>選択中ページの番号（隠したページも数えた 0 始まり、無しは -1）。</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                If MyBase.SelectedTab Is Nothing Then Return -1
                Return oPgs.IndexOf(MyBase.SelectedTab)
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value >= oPgs.Count Then Exit Property
                Dim oPag As GcTabPage = oPgs(value)
                If oPag.Visible Then MyBase.SelectedTab = oPag
            End Set
        End Property

        Public Shadows Property Appearance As TabAppearance = TabAppearance.Tab
        Public Property HotTrackEffect As HotTrackEffect = HotTrackEffect.ForeColor
        Public Property ShowFocus As Boolean = True
        Public Property TransparentBackground As Boolean = False
        Public Property UseMnemonic As Boolean = True

        Public Shadows Property SizeMode As TabSizeMode
            Get
                Return eSiz
            End Get
            Set(ByVal value As TabSizeMode)
                eSiz = value
                Select Case value
                    Case TabSizeMode.Fixed : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
                    Case TabSizeMode.Normal : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.Normal
                    Case Else : MyBase.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
                End Select
            End Set
        End Property

        Public Property TabStyle As TabStyle
            Get
                If oSty Is Nothing Then oSty = New TabStyle()
                Return oSty
            End Get
            Set(ByVal value As TabStyle)
                oSty = value
                If value IsNot Nothing AndAlso value.ItemSize.Width > 0 AndAlso value.ItemSize.Height > 0 Then
                    MyBase.ItemSize = value.ItemSize
                End If
            End Set
        End Property

        ' 見えるページだけを元の順で TabControl に載せる。
        Friend Sub SyncPages()
            Dim oSel As TabPage = MyBase.SelectedTab
            Dim nPos As Integer = 0
            For i As Integer = 0 To oPgs.Count - 1
                Dim oPag As GcTabPage = oPgs(i)
                Dim bIn As Boolean = MyBase.TabPages.Contains(oPag)
                If oPag.Visible Then
                    If Not bIn Then
                        MyBase.TabPages.Insert(nPos, oPag)
                    ElseIf MyBase.TabPages.IndexOf(oPag) <> nPos Then
                        MyBase.TabPages.Remove(oPag)
                        MyBase.TabPages.Insert(nPos, oPag)
                    End If
                    nPos += 1
                ElseIf bIn Then
                    MyBase.TabPages.Remove(oPag)
                End If
            Next
            If oSel IsNot Nothing AndAlso MyBase.TabPages.Contains(oSel) AndAlso MyBase.SelectedTab IsNot oSel Then
                MyBase.SelectedTab = oSel
            End If
            ' Mono は選択中のページを外したとき、代わりに選んだページを表示しないので表示する
            If MyBase.SelectedTab IsNot Nothing Then CType(MyBase.SelectedTab, Control).Visible = True
        End Sub

        Protected Overrides Sub OnSelected(ByVal e As System.Windows.Forms.TabControlEventArgs)
            MyBase.OnSelected(e)
            RaiseEvent Selected(Me, New TabControlEventArgs(TryCast(e.TabPage, GcTabPage), oPgs.IndexOf(e.TabPage)))
        End Sub
    End Class

    ''' <summary>MDI タブの右端アイコンの表示。</summary>
    Public Class CommandIconList
        Public Property ShowCloseIcon As Boolean = True
        Public Property ShowMinimizeIcon As Boolean = True
        Public Property ShowRestoreIcon As Boolean = True
    End Class

    ''' <summary>MDI 子フォームのタブ（UiHelpers.ConfigureMdiTabs が設定する項目のみ）。</summary>
    Public Class GcMdiTabControl
        Inherits Control

        ''' <summary>
        ''' This stub only stores these settings and draws no tabs, whereas the library control
        ''' shows a tab for each MDI child form.
        ''' </summary>
        Public Property Appearance As TabAppearance = TabAppearance.Tab
        Public Property CloseButtonVisibility As CloseButtonVisibility = CloseButtonVisibility.TabAndControlArea
        Public ReadOnly Property CommandIconList As New CommandIconList
        Public Property HotTrack As Boolean
        Public Property HotTrackEffect As HotTrackEffect = HotTrackEffect.ForeColor
        Public Property SelectedIndex As Integer
        Public Property ShowChildIcon As Boolean
        Public Property SizeMode As TabSizeMode = TabSizeMode.Normal
        Public ReadOnly Property TabStyle As New TabStyle
    End Class

    ''' <summary>ラジオボタンの一項目。</summary>
    Public Class RadioButtonItem
        Public Property Checked As Boolean
        Public Property Text As String = ""
    End Class

    ''' <summary>ラジオボタン群（UiHelpers.GetCheckedRadioIndex が読む Items のみ）。</summary>
    Public Class GcRadioGroupBox
        Inherits GroupBox

        ''' <summary>
        ''' The items are only stored here and no radio buttons appear for them, unlike the library
        ''' control, which shows a radio button for each item.
        ''' </summary>
        Public Property Items As RadioButtonItem() = New RadioButtonItem() {}
    End Class

End Namespace
