<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConditionSearchForm2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConditionSearchForm2))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.ConditionTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.BtnStr4 = New System.Windows.Forms.Button()
        Me.BtnStr3 = New System.Windows.Forms.Button()
        Me.BtnStr2 = New System.Windows.Forms.Button()
        Me.BtnStr1 = New System.Windows.Forms.Button()
        Me.XtaStr1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.MonthComboBox = New System.Windows.Forms.ComboBox()
        Me.BtnDte5 = New System.Windows.Forms.Button()
        Me.BtnDte4 = New System.Windows.Forms.Button()
        Me.BtnDte3 = New System.Windows.Forms.Button()
        Me.BtnDte2 = New System.Windows.Forms.Button()
        Me.BtnDte1 = New System.Windows.Forms.Button()
        Me.DateRangeSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.BtnNum4 = New System.Windows.Forms.Button()
        Me.BtnNum3 = New System.Windows.Forms.Button()
        Me.BtnNum2 = New System.Windows.Forms.Button()
        Me.BtnNum1 = New System.Windows.Forms.Button()
        Me.XtaNum1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.BtnChk2 = New System.Windows.Forms.Button()
        Me.BtnChk1 = New System.Windows.Forms.Button()
        Me.CheckSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage5 = New GrapeCity.Win.Containers.GcTabPage()
        Me.SingleDateExcludeButton = New System.Windows.Forms.Button()
        Me.SingleDateIncludeButton = New System.Windows.Forms.Button()
        Me.SingleDateSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout()
        Me.ConditionTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.XtaStr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.DateRangeSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage4.SuspendLayout()
        CType(Me.CheckSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage5.SuspendLayout()
        CType(Me.SingleDateSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.ConditionTabs)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(800, 352)
        Me.MainContainer.TabIndex = 47
        '
        'ConditionTabs
        '
        Me.ConditionTabs.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.ConditionTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.FlatThirdDimensional
        Me.ConditionTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConditionTabs.Location = New System.Drawing.Point(0, 56)
        Me.ConditionTabs.Name = "ConditionTabs"
        Me.ConditionTabs.ShowFocus = False
        Me.ConditionTabs.Size = New System.Drawing.Size(784, 256)
        Me.ConditionTabs.SizeMode = GrapeCity.Win.Containers.TabSizeMode.FillToRight
        Me.ConditionTabs.TabIndex = 49
        Me.ConditionTabs.TabPages.Add(Me.GcTabPage1)
        Me.ConditionTabs.TabPages.Add(Me.GcTabPage2)
        Me.ConditionTabs.TabPages.Add(Me.GcTabPage3)
        Me.ConditionTabs.TabPages.Add(Me.GcTabPage4)
        Me.ConditionTabs.TabPages.Add(Me.GcTabPage5)
        Me.ConditionTabs.TabStop = False
        Me.ConditionTabs.TransparentBackground = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.BtnStr4)
        Me.GcTabPage1.Controls.Add(Me.BtnStr3)
        Me.GcTabPage1.Controls.Add(Me.BtnStr2)
        Me.GcTabPage1.Controls.Add(Me.BtnStr1)
        Me.GcTabPage1.Controls.Add(Me.XtaStr1)
        Me.GcTabPage1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(776, 227)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "文字"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'BtnStr4
        '
        Me.BtnStr4.Location = New System.Drawing.Point(632, 184)
        Me.BtnStr4.Name = "BtnStr4"
        Me.BtnStr4.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnStr4.Size = New System.Drawing.Size(136, 32)
        Me.BtnStr4.TabIndex = 4
        Me.BtnStr4.Text = "空欄以外(&4)"
        Me.BtnStr4.UseVisualStyleBackColor = True
        '
        'BtnStr3
        '
        Me.BtnStr3.Location = New System.Drawing.Point(632, 144)
        Me.BtnStr3.Name = "BtnStr3"
        Me.BtnStr3.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnStr3.Size = New System.Drawing.Size(136, 32)
        Me.BtnStr3.TabIndex = 3
        Me.BtnStr3.Text = "空欄(&3)"
        Me.BtnStr3.UseVisualStyleBackColor = True
        '
        'BtnStr2
        '
        Me.BtnStr2.Location = New System.Drawing.Point(408, 104)
        Me.BtnStr2.Name = "BtnStr2"
        Me.BtnStr2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnStr2.Size = New System.Drawing.Size(160, 32)
        Me.BtnStr2.TabIndex = 2
        Me.BtnStr2.Text = "上記を含まない文字(&2)"
        Me.BtnStr2.UseVisualStyleBackColor = True
        '
        'BtnStr1
        '
        Me.BtnStr1.Location = New System.Drawing.Point(232, 104)
        Me.BtnStr1.Name = "BtnStr1"
        Me.BtnStr1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnStr1.Size = New System.Drawing.Size(160, 32)
        Me.BtnStr1.TabIndex = 1
        Me.BtnStr1.Text = "上記を含む文字(&1)"
        Me.BtnStr1.UseVisualStyleBackColor = True
        '
        'XtaStr1
        '
        Me.XtaStr1.Data = CType(resources.GetObject("XtaStr1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaStr1.Location = New System.Drawing.Point(24, 24)
        Me.XtaStr1.Name = "XtaStr1"
        Me.XtaStr1.Size = New System.Drawing.Size(744, 58)
        Me.XtaStr1.TabIndex = 0
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.MonthComboBox)
        Me.GcTabPage2.Controls.Add(Me.BtnDte5)
        Me.GcTabPage2.Controls.Add(Me.BtnDte4)
        Me.GcTabPage2.Controls.Add(Me.BtnDte3)
        Me.GcTabPage2.Controls.Add(Me.BtnDte2)
        Me.GcTabPage2.Controls.Add(Me.BtnDte1)
        Me.GcTabPage2.Controls.Add(Me.DateRangeSheet)
        Me.GcTabPage2.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(776, 227)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "日付"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'MonthComboBox
        '
        Me.MonthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MonthComboBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MonthComboBox.FormattingEnabled = True
        Me.MonthComboBox.Items.AddRange(New Object() {"＜月指定検索＞", "１月のみ検索", "２月のみ検索", "３月のみ検索", "４月のみ検索", "５月のみ検索", "６月のみ検索", "７月のみ検索", "８月のみ検索", "９月のみ検索", "１０月のみ検索", "１１月のみ検索", "１２月のみ検索"})
        Me.MonthComboBox.Location = New System.Drawing.Point(100, 196)
        Me.MonthComboBox.Name = "MonthComboBox"
        Me.MonthComboBox.Size = New System.Drawing.Size(128, 23)
        Me.MonthComboBox.TabIndex = 6
        '
        'BtnDte5
        '
        Me.BtnDte5.Location = New System.Drawing.Point(232, 192)
        Me.BtnDte5.Name = "BtnDte5"
        Me.BtnDte5.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDte5.Size = New System.Drawing.Size(136, 32)
        Me.BtnDte5.TabIndex = 7
        Me.BtnDte5.Text = "月指定検索(&M)"
        Me.BtnDte5.UseVisualStyleBackColor = True
        '
        'BtnDte4
        '
        Me.BtnDte4.Location = New System.Drawing.Point(608, 184)
        Me.BtnDte4.Name = "BtnDte4"
        Me.BtnDte4.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDte4.Size = New System.Drawing.Size(136, 32)
        Me.BtnDte4.TabIndex = 5
        Me.BtnDte4.Text = "空欄以外(&4)"
        Me.BtnDte4.UseVisualStyleBackColor = True
        '
        'BtnDte3
        '
        Me.BtnDte3.Location = New System.Drawing.Point(608, 144)
        Me.BtnDte3.Name = "BtnDte3"
        Me.BtnDte3.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDte3.Size = New System.Drawing.Size(136, 32)
        Me.BtnDte3.TabIndex = 4
        Me.BtnDte3.Text = "空欄(&3)"
        Me.BtnDte3.UseVisualStyleBackColor = True
        '
        'BtnDte2
        '
        Me.BtnDte2.Location = New System.Drawing.Point(408, 104)
        Me.BtnDte2.Name = "BtnDte2"
        Me.BtnDte2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDte2.Size = New System.Drawing.Size(160, 32)
        Me.BtnDte2.TabIndex = 3
        Me.BtnDte2.Text = "上記範囲外の日付(&2)"
        Me.BtnDte2.UseVisualStyleBackColor = True
        '
        'BtnDte1
        '
        Me.BtnDte1.Location = New System.Drawing.Point(232, 104)
        Me.BtnDte1.Name = "BtnDte1"
        Me.BtnDte1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDte1.Size = New System.Drawing.Size(160, 32)
        Me.BtnDte1.TabIndex = 2
        Me.BtnDte1.Text = "上記範囲内の日付(&1)"
        Me.BtnDte1.UseVisualStyleBackColor = True
        '
        'DateRangeSheet
        '
        Me.DateRangeSheet.Data = CType(resources.GetObject("XtaDte1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DateRangeSheet.Location = New System.Drawing.Point(24, 24)
        Me.DateRangeSheet.Name = "DateRangeSheet"
        Me.DateRangeSheet.Size = New System.Drawing.Size(584, 58)
        Me.DateRangeSheet.TabIndex = 1
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.BtnNum4)
        Me.GcTabPage3.Controls.Add(Me.BtnNum3)
        Me.GcTabPage3.Controls.Add(Me.BtnNum2)
        Me.GcTabPage3.Controls.Add(Me.BtnNum1)
        Me.GcTabPage3.Controls.Add(Me.XtaNum1)
        Me.GcTabPage3.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(776, 227)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "数値"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'BtnNum4
        '
        Me.BtnNum4.Location = New System.Drawing.Point(592, 184)
        Me.BtnNum4.Name = "BtnNum4"
        Me.BtnNum4.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNum4.Size = New System.Drawing.Size(136, 32)
        Me.BtnNum4.TabIndex = 6
        Me.BtnNum4.Text = "ゼロ／空欄以外(&4)"
        Me.BtnNum4.UseVisualStyleBackColor = True
        '
        'BtnNum3
        '
        Me.BtnNum3.Location = New System.Drawing.Point(592, 144)
        Me.BtnNum3.Name = "BtnNum3"
        Me.BtnNum3.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNum3.Size = New System.Drawing.Size(136, 32)
        Me.BtnNum3.TabIndex = 5
        Me.BtnNum3.Text = "ゼロ／空欄(&3)"
        Me.BtnNum3.UseVisualStyleBackColor = True
        '
        'BtnNum2
        '
        Me.BtnNum2.Location = New System.Drawing.Point(408, 104)
        Me.BtnNum2.Name = "BtnNum2"
        Me.BtnNum2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNum2.Size = New System.Drawing.Size(160, 32)
        Me.BtnNum2.TabIndex = 4
        Me.BtnNum2.Text = "上記範囲外の数値(&2)"
        Me.BtnNum2.UseVisualStyleBackColor = True
        '
        'BtnNum1
        '
        Me.BtnNum1.Location = New System.Drawing.Point(232, 104)
        Me.BtnNum1.Name = "BtnNum1"
        Me.BtnNum1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNum1.Size = New System.Drawing.Size(160, 32)
        Me.BtnNum1.TabIndex = 3
        Me.BtnNum1.Text = "上記範囲内の数値(&1)"
        Me.BtnNum1.UseVisualStyleBackColor = True
        '
        'XtaNum1
        '
        Me.XtaNum1.Data = CType(resources.GetObject("XtaNum1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaNum1.Location = New System.Drawing.Point(24, 24)
        Me.XtaNum1.Name = "XtaNum1"
        Me.XtaNum1.Size = New System.Drawing.Size(672, 58)
        Me.XtaNum1.TabIndex = 2
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.BtnChk2)
        Me.GcTabPage4.Controls.Add(Me.BtnChk1)
        Me.GcTabPage4.Controls.Add(Me.CheckSheet)
        Me.GcTabPage4.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage4.Size = New System.Drawing.Size(776, 227)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "チェック"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'BtnChk2
        '
        Me.BtnChk2.Location = New System.Drawing.Point(232, 152)
        Me.BtnChk2.Name = "BtnChk2"
        Me.BtnChk2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnChk2.Size = New System.Drawing.Size(160, 32)
        Me.BtnChk2.TabIndex = 5
        Me.BtnChk2.Text = "チェックなしを検索(&2)"
        Me.BtnChk2.UseVisualStyleBackColor = True
        '
        'BtnChk1
        '
        Me.BtnChk1.Location = New System.Drawing.Point(232, 112)
        Me.BtnChk1.Name = "BtnChk1"
        Me.BtnChk1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnChk1.Size = New System.Drawing.Size(160, 32)
        Me.BtnChk1.TabIndex = 4
        Me.BtnChk1.Text = "チェックありを検索(&1)"
        Me.BtnChk1.UseVisualStyleBackColor = True
        '
        'CheckSheet
        '
        Me.CheckSheet.Data = CType(resources.GetObject("XtaChk1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CheckSheet.Location = New System.Drawing.Point(24, 24)
        Me.CheckSheet.Name = "CheckSheet"
        Me.CheckSheet.Size = New System.Drawing.Size(294, 58)
        Me.CheckSheet.TabIndex = 3
        '
        'GcTabPage5
        '
        Me.GcTabPage5.Controls.Add(Me.SingleDateExcludeButton)
        Me.GcTabPage5.Controls.Add(Me.SingleDateIncludeButton)
        Me.GcTabPage5.Controls.Add(Me.SingleDateSheet)
        Me.GcTabPage5.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalRight, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GcTabPage5.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage5.Name = "GcTabPage5"
        Me.GcTabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage5.Size = New System.Drawing.Size(776, 227)
        Me.GcTabPage5.TabIndex = 4
        Me.GcTabPage5.Text = "日付単一"
        Me.GcTabPage5.UseVisualStyleBackColor = True
        '
        'SingleDateExcludeButton
        '
        Me.SingleDateExcludeButton.Location = New System.Drawing.Point(232, 152)
        Me.SingleDateExcludeButton.Name = "SingleDateExcludeButton"
        Me.SingleDateExcludeButton.Padding = New System.Windows.Forms.Padding(4)
        Me.SingleDateExcludeButton.Size = New System.Drawing.Size(160, 32)
        Me.SingleDateExcludeButton.TabIndex = 6
        Me.SingleDateExcludeButton.Text = "上記を含まない日付(&2)"
        Me.SingleDateExcludeButton.UseVisualStyleBackColor = True
        '
        'SingleDateIncludeButton
        '
        Me.SingleDateIncludeButton.Location = New System.Drawing.Point(232, 112)
        Me.SingleDateIncludeButton.Name = "SingleDateIncludeButton"
        Me.SingleDateIncludeButton.Padding = New System.Windows.Forms.Padding(4)
        Me.SingleDateIncludeButton.Size = New System.Drawing.Size(160, 32)
        Me.SingleDateIncludeButton.TabIndex = 5
        Me.SingleDateIncludeButton.Text = "上記を含む日付(&1)"
        Me.SingleDateIncludeButton.UseVisualStyleBackColor = True
        '
        'SingleDateSheet
        '
        Me.SingleDateSheet.Data = CType(resources.GetObject("XtaDtx1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.SingleDateSheet.Location = New System.Drawing.Point(24, 24)
        Me.SingleDateSheet.Name = "SingleDateSheet"
        Me.SingleDateSheet.Size = New System.Drawing.Size(404, 58)
        Me.SingleDateSheet.TabIndex = 4
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 328)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(800, 24)
        Me.BottomLabel.TabIndex = 48
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(800, 56)
        Me.PnlTop1.TabIndex = 47
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 66
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(752, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 67
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'ConditionSearchForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 387)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ConditionSearchForm2"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.ConditionTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.XtaStr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.DateRangeSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage4.ResumeLayout(False)
        CType(Me.CheckSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage5.ResumeLayout(False)
        CType(Me.SingleDateSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents ConditionTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BtnStr4 As System.Windows.Forms.Button
    Friend WithEvents BtnStr3 As System.Windows.Forms.Button
    Friend WithEvents BtnStr2 As System.Windows.Forms.Button
    Friend WithEvents BtnStr1 As System.Windows.Forms.Button
    Friend WithEvents XtaStr1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BtnDte4 As System.Windows.Forms.Button
    Friend WithEvents BtnDte3 As System.Windows.Forms.Button
    Friend WithEvents BtnDte2 As System.Windows.Forms.Button
    Friend WithEvents BtnDte1 As System.Windows.Forms.Button
    Friend WithEvents DateRangeSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BtnNum4 As System.Windows.Forms.Button
    Friend WithEvents BtnNum3 As System.Windows.Forms.Button
    Friend WithEvents BtnNum2 As System.Windows.Forms.Button
    Friend WithEvents BtnNum1 As System.Windows.Forms.Button
    Friend WithEvents XtaNum1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BtnChk2 As System.Windows.Forms.Button
    Friend WithEvents BtnChk1 As System.Windows.Forms.Button
    Friend WithEvents CheckSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents GcTabPage5 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents SingleDateExcludeButton As System.Windows.Forms.Button
    Friend WithEvents SingleDateIncludeButton As System.Windows.Forms.Button
    Friend WithEvents SingleDateSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents MonthComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BtnDte5 As System.Windows.Forms.Button
End Class
