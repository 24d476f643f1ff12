<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyNumberForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyNumberForm))
        Me.ContentContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.EditSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnHid1 = New System.Windows.Forms.Button()
        Me.XtaRow1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.ContentContainer.SuspendLayout()
        CType(Me.EditSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        CType(Me.XtaRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContentContainer
        '
        Me.ContentContainer.Controls.Add(Me.EditSheet)
        Me.ContentContainer.Controls.Add(Me.PnlTop1)
        Me.ContentContainer.Controls.Add(Me.BottomLabel)
        Me.ContentContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.ContentContainer.Location = New System.Drawing.Point(8, 8)
        Me.ContentContainer.Name = "XplBak1"
        Me.ContentContainer.Size = New System.Drawing.Size(696, 304)
        Me.ContentContainer.TabIndex = 43
        '
        'EditSheet
        '
        Me.EditSheet.Data = CType(resources.GetObject("XtaEdt1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.EditSheet.Location = New System.Drawing.Point(8, 64)
        Me.EditSheet.Name = "XtaEdt1"
        Me.EditSheet.Size = New System.Drawing.Size(680, 204)
        Me.EditSheet.TabIndex = 46
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnHid1)
        Me.PnlTop1.Controls.Add(Me.XtaRow1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(696, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnHid1
        '
        Me.BtnHid1.Image = CType(resources.GetObject("BtnHid1.Image"), System.Drawing.Image)
        Me.BtnHid1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnHid1.Location = New System.Drawing.Point(504, 8)
        Me.BtnHid1.Name = "BtnHid1"
        Me.BtnHid1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnHid1.Size = New System.Drawing.Size(128, 40)
        Me.BtnHid1.TabIndex = 61
        Me.BtnHid1.Text = "隠蔽切替(&H)"
        Me.BtnHid1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnHid1.UseVisualStyleBackColor = True
        '
        'XtaRow1
        '
        Me.XtaRow1.Data = CType(resources.GetObject("XtaRow1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaRow1.Location = New System.Drawing.Point(136, 16)
        Me.XtaRow1.Name = "XtaRow1"
        Me.XtaRow1.Size = New System.Drawing.Size(352, 26)
        Me.XtaRow1.TabIndex = 60
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(648, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 62
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 280)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(696, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'MyNumberForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 356)
        Me.Controls.Add(Me.ContentContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "myn1"
        Me.ShowInTaskbar = False
        Me.ContentContainer.ResumeLayout(False)
        CType(Me.EditSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        CType(Me.XtaRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContentContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents EditSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaRow1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnHid1 As System.Windows.Forms.Button
End Class
