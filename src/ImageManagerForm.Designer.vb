<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageManagerForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageManagerForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.PicImg1 = New System.Windows.Forms.PictureBox()
        Me.PnlMid1 = New System.Windows.Forms.Panel()
        Me.BtnPrn1 = New System.Windows.Forms.Button()
        Me.CboMod1 = New System.Windows.Forms.ComboBox()
        Me.LblMod1 = New System.Windows.Forms.Label()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.LsvImg1 = New System.Windows.Forms.ListView()
        Me.HiddenPanel = New System.Windows.Forms.Panel()
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnAdd2 = New System.Windows.Forms.Button()
        Me.TxtNme1 = New System.Windows.Forms.TextBox()
        Me.NumberLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.BtnDel1 = New System.Windows.Forms.Button()
        Me.BtnAdd1 = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.ImgLst1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrnDoc1 = New System.Drawing.Printing.PrintDocument()
        Me.MainContainer.SuspendLayout()
        CType(Me.PicImg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlMid1.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        Me.HiddenPanel.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.PicImg1)
        Me.MainContainer.Controls.Add(Me.PnlMid1)
        Me.MainContainer.Controls.Add(Me.LeftPanel)
        Me.MainContainer.Controls.Add(Me.HiddenPanel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Central, GrapeCity.Win.Common.GradientDirection.Inner, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "XplBak1"
        Me.MainContainer.Size = New System.Drawing.Size(920, 544)
        Me.MainContainer.TabIndex = 4
        '
        'PicImg1
        '
        Me.PicImg1.Location = New System.Drawing.Point(312, 128)
        Me.PicImg1.Name = "PicImg1"
        Me.PicImg1.Size = New System.Drawing.Size(320, 232)
        Me.PicImg1.TabIndex = 55
        Me.PicImg1.TabStop = False
        '
        'PnlMid1
        '
        Me.PnlMid1.BackColor = System.Drawing.Color.Transparent
        Me.PnlMid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlMid1.Controls.Add(Me.BtnPrn1)
        Me.PnlMid1.Controls.Add(Me.CboMod1)
        Me.PnlMid1.Controls.Add(Me.LblMod1)
        Me.PnlMid1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlMid1.Location = New System.Drawing.Point(280, 56)
        Me.PnlMid1.Name = "PnlMid1"
        Me.PnlMid1.Size = New System.Drawing.Size(496, 56)
        Me.PnlMid1.TabIndex = 54
        '
        'BtnPrn1
        '
        Me.BtnPrn1.Image = CType(resources.GetObject("BtnPrn1.Image"), System.Drawing.Image)
        Me.BtnPrn1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn1.Location = New System.Drawing.Point(352, 8)
        Me.BtnPrn1.Name = "BtnPrn1"
        Me.BtnPrn1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrn1.Size = New System.Drawing.Size(104, 40)
        Me.BtnPrn1.TabIndex = 94
        Me.BtnPrn1.Text = "印刷(&P)"
        Me.BtnPrn1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrn1.UseVisualStyleBackColor = True
        '
        'CboMod1
        '
        Me.CboMod1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMod1.Items.AddRange(New Object() {"原寸左上表示", "原寸中央表示", "拡大縮小枠内表示", "拡大縮小比率保持表示"})
        Me.CboMod1.Location = New System.Drawing.Point(160, 16)
        Me.CboMod1.Name = "CboMod1"
        Me.CboMod1.Size = New System.Drawing.Size(160, 21)
        Me.CboMod1.TabIndex = 93
        '
        'LblMod1
        '
        Me.LblMod1.AutoSize = True
        Me.LblMod1.Location = New System.Drawing.Point(16, 20)
        Me.LblMod1.Name = "LblMod1"
        Me.LblMod1.Size = New System.Drawing.Size(136, 13)
        Me.LblMod1.TabIndex = 7
        Me.LblMod1.Text = "拡大画像表示方法(&M)："
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.Transparent
        Me.LeftPanel.Controls.Add(Me.LsvImg1)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 56)
        Me.LeftPanel.Name = "PnlLft1"
        Me.LeftPanel.Size = New System.Drawing.Size(280, 464)
        Me.LeftPanel.TabIndex = 53
        '
        'LsvImg1
        '
        Me.LsvImg1.Location = New System.Drawing.Point(8, 8)
        Me.LsvImg1.Name = "LsvImg1"
        Me.LsvImg1.Size = New System.Drawing.Size(176, 216)
        Me.LsvImg1.TabIndex = 0
        Me.LsvImg1.UseCompatibleStateImageBehavior = False
        '
        'HiddenPanel
        '
        Me.HiddenPanel.BackColor = System.Drawing.Color.Gray
        Me.HiddenPanel.Controls.Add(Me.DataSheet)
        Me.HiddenPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HiddenPanel.Location = New System.Drawing.Point(776, 56)
        Me.HiddenPanel.Name = "PnlHid1"
        Me.HiddenPanel.Size = New System.Drawing.Size(144, 464)
        Me.HiddenPanel.TabIndex = 49
        Me.HiddenPanel.Visible = False
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaNme1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(8, 8)
        Me.DataSheet.Name = "XtaNme1"
        Me.DataSheet.Size = New System.Drawing.Size(128, 328)
        Me.DataSheet.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnAdd2)
        Me.PnlTop1.Controls.Add(Me.TxtNme1)
        Me.PnlTop1.Controls.Add(Me.NumberLabel)
        Me.PnlTop1.Controls.Add(Me.NameLabel)
        Me.PnlTop1.Controls.Add(Me.BtnDel1)
        Me.PnlTop1.Controls.Add(Me.BtnAdd1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(920, 56)
        Me.PnlTop1.TabIndex = 44
        '
        'BtnAdd2
        '
        Me.BtnAdd2.Location = New System.Drawing.Point(272, 32)
        Me.BtnAdd2.Name = "BtnAdd2"
        Me.BtnAdd2.Size = New System.Drawing.Size(48, 40)
        Me.BtnAdd2.TabIndex = 3
        Me.BtnAdd2.Tag = ""
        Me.BtnAdd2.Text = "複数" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "追加"
        Me.BtnAdd2.UseVisualStyleBackColor = True
        Me.BtnAdd2.Visible = False
        '
        'TxtNme1
        '
        Me.TxtNme1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtNme1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtNme1.Location = New System.Drawing.Point(528, 16)
        Me.TxtNme1.Name = "TxtNme1"
        Me.TxtNme1.Size = New System.Drawing.Size(320, 20)
        Me.TxtNme1.TabIndex = 6
        '
        'NumberLabel
        '
        Me.NumberLabel.BackColor = System.Drawing.Color.Green
        Me.NumberLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NumberLabel.ForeColor = System.Drawing.Color.Honeydew
        Me.NumberLabel.Location = New System.Drawing.Point(496, 16)
        Me.NumberLabel.Name = "LblNbr1"
        Me.NumberLabel.Size = New System.Drawing.Size(32, 20)
        Me.NumberLabel.TabIndex = 5
        Me.NumberLabel.Text = "nnn"
        Me.NumberLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(424, 20)
        Me.NameLabel.Name = "LblNme1"
        Me.NameLabel.Size = New System.Drawing.Size(69, 13)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "画像名(&N)："
        '
        'BtnDel1
        '
        Me.BtnDel1.Image = CType(resources.GetObject("BtnDel1.Image"), System.Drawing.Image)
        Me.BtnDel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDel1.Location = New System.Drawing.Point(280, 8)
        Me.BtnDel1.Name = "BtnDel1"
        Me.BtnDel1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDel1.Size = New System.Drawing.Size(128, 40)
        Me.BtnDel1.TabIndex = 4
        Me.BtnDel1.Text = "画像削除(&D)"
        Me.BtnDel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDel1.UseVisualStyleBackColor = True
        '
        'BtnAdd1
        '
        Me.BtnAdd1.Image = CType(resources.GetObject("BtnAdd1.Image"), System.Drawing.Image)
        Me.BtnAdd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAdd1.Location = New System.Drawing.Point(144, 8)
        Me.BtnAdd1.Name = "BtnAdd1"
        Me.BtnAdd1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAdd1.Size = New System.Drawing.Size(128, 40)
        Me.BtnAdd1.TabIndex = 2
        Me.BtnAdd1.Text = "画像追加(&A)"
        Me.BtnAdd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnAdd1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 1
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(872, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 82
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 520)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(920, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'ImgLst1
        '
        Me.ImgLst1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImgLst1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImgLst1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PrnDoc1
        '
        '
        'ImageManagerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(953, 570)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "img1"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        CType(Me.PicImg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlMid1.ResumeLayout(False)
        Me.PnlMid1.PerformLayout()
        Me.LeftPanel.ResumeLayout(False)
        Me.HiddenPanel.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents ImgLst1 As System.Windows.Forms.ImageList
    Friend WithEvents BtnAdd1 As System.Windows.Forms.Button
    Friend WithEvents BtnDel1 As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents HiddenPanel As System.Windows.Forms.Panel
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents LsvImg1 As System.Windows.Forms.ListView
    Friend WithEvents TxtNme1 As System.Windows.Forms.TextBox
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend WithEvents PnlMid1 As System.Windows.Forms.Panel
    Friend WithEvents BtnPrn1 As System.Windows.Forms.Button
    Friend WithEvents CboMod1 As System.Windows.Forms.ComboBox
    Friend WithEvents LblMod1 As System.Windows.Forms.Label
    Friend WithEvents PicImg1 As System.Windows.Forms.PictureBox
    Friend WithEvents PrnDoc1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents BtnAdd2 As System.Windows.Forms.Button

End Class
