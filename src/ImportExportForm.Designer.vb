<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportExportForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportExportForm))
		Me.OuterContainer = New GrapeCity.Win.Containers.GcContainer()
		Me.TabControl = New GrapeCity.Win.Containers.GcTabControl()
		Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
		Me.ImportSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
		Me.ImportButtonPanel = New GrapeCity.Win.Containers.GcContainer()
		Me.BtnNon1 = New System.Windows.Forms.Button()
		Me.BtnStr1 = New System.Windows.Forms.Button()
		Me.BtnAll1 = New System.Windows.Forms.Button()
		Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
		Me.XtaExp1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
		Me.ExportButtonPanel = New GrapeCity.Win.Containers.GcContainer()
		Me.ExportUpdateCheck = New System.Windows.Forms.CheckBox()
		Me.ExportHistoryCheck = New System.Windows.Forms.CheckBox()
		Me.ExportHeaderCheck = New System.Windows.Forms.CheckBox()
		Me.BtnOff2 = New System.Windows.Forms.Button()
		Me.ExportHalfButton = New System.Windows.Forms.Button()
		Me.BtnOnn2 = New System.Windows.Forms.Button()
		Me.PnlTop1 = New System.Windows.Forms.Panel()
		Me.BtnEsc1 = New System.Windows.Forms.Button()
		Me.BtnEnt1 = New System.Windows.Forms.Button()
		Me.HelpButton = New System.Windows.Forms.Button()
		Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
		Me.OuterContainer.SuspendLayout()
		Me.TabControl.SuspendLayout()
		Me.GcTabPage1.SuspendLayout()
		CType(Me.ImportSheet, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ImportButtonPanel.SuspendLayout()
		Me.GcTabPage2.SuspendLayout()
		CType(Me.XtaExp1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ExportButtonPanel.SuspendLayout()
		Me.PnlTop1.SuspendLayout()
		Me.SuspendLayout()
		'
		'OuterContainer
		'
		Me.OuterContainer.Controls.Add(Me.TabControl)
		Me.OuterContainer.Controls.Add(Me.PnlTop1)
		Me.OuterContainer.Controls.Add(Me.BottomLabel)
		Me.OuterContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
		Me.OuterContainer.Location = New System.Drawing.Point(8, 8)
		Me.OuterContainer.Name = "OuterContainer"
		Me.OuterContainer.Size = New System.Drawing.Size(720, 648)
		Me.OuterContainer.TabIndex = 46
		'
		'TabControl
		'
		Me.TabControl.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.TabControl.Appearance = CType(16, GrapeCity.Win.Containers.TabAppearance)
		Me.TabControl.Cursor = System.Windows.Forms.Cursors.Default
		Me.TabControl.Location = New System.Drawing.Point(8, 64)
		Me.TabControl.Name = "TabControl"
		Me.TabControl.ShowFocus = False
		Me.TabControl.Size = New System.Drawing.Size(704, 552)
		Me.TabControl.TabIndex = 44
		Me.TabControl.TabPages.Add(Me.GcTabPage1)
		Me.TabControl.TabPages.Add(Me.GcTabPage2)
		Me.TabControl.TransparentBackground = True
		'
		'GcTabPage1
		'
		Me.GcTabPage1.Controls.Add(Me.ImportSheet)
		Me.GcTabPage1.Controls.Add(Me.ImportButtonPanel)
		Me.GcTabPage1.Location = New System.Drawing.Point(4, 4)
		Me.GcTabPage1.Name = "GcTabPage1"
		Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.GcTabPage1.Size = New System.Drawing.Size(696, 523)
		Me.GcTabPage1.TabIndex = 0
		Me.GcTabPage1.Text = "インポート項目指定"
		Me.GcTabPage1.UseVisualStyleBackColor = True
		'
		'ImportSheet
		'
		Me.ImportSheet.Data = CType(resources.GetObject("XtaImp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
		Me.ImportSheet.Location = New System.Drawing.Point(8, 8)
		Me.ImportSheet.Name = "ImportSheet"
		Me.ImportSheet.Size = New System.Drawing.Size(672, 448)
		Me.ImportSheet.TabIndex = 0
		'
		'ImportButtonPanel
		'
		Me.ImportButtonPanel.BackColor = System.Drawing.Color.LightGreen
		Me.ImportButtonPanel.Controls.Add(Me.BtnNon1)
		Me.ImportButtonPanel.Controls.Add(Me.BtnStr1)
		Me.ImportButtonPanel.Controls.Add(Me.BtnAll1)
		Me.ImportButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ImportButtonPanel.Location = New System.Drawing.Point(3, 472)
		Me.ImportButtonPanel.Name = "ImportButtonPanel"
		Me.ImportButtonPanel.Size = New System.Drawing.Size(690, 48)
		Me.ImportButtonPanel.TabIndex = 1
		'
		'BtnNon1
		'
		Me.BtnNon1.Location = New System.Drawing.Point(432, 8)
		Me.BtnNon1.Name = "BtnNon1"
		Me.BtnNon1.Size = New System.Drawing.Size(192, 32)
		Me.BtnNon1.TabIndex = 2
		Me.BtnNon1.Text = "全部インポートしないに指定(&N)"
		Me.BtnNon1.UseVisualStyleBackColor = True
		'
		'BtnStr1
		'
		Me.BtnStr1.Location = New System.Drawing.Point(256, 8)
		Me.BtnStr1.Name = "BtnStr1"
		Me.BtnStr1.Size = New System.Drawing.Size(152, 32)
		Me.BtnStr1.TabIndex = 1
		Me.BtnStr1.Text = "文字項目順指定(&S)"
		Me.BtnStr1.UseVisualStyleBackColor = True
		'
		'BtnAll1
		'
		Me.BtnAll1.Location = New System.Drawing.Point(120, 8)
		Me.BtnAll1.Name = "BtnAll1"
		Me.BtnAll1.Size = New System.Drawing.Size(128, 32)
		Me.BtnAll1.TabIndex = 0
		Me.BtnAll1.Text = "全項目順指定(&A)"
		Me.BtnAll1.UseVisualStyleBackColor = True
		'
		'GcTabPage2
		'
		Me.GcTabPage2.Controls.Add(Me.XtaExp1)
		Me.GcTabPage2.Controls.Add(Me.ExportButtonPanel)
		Me.GcTabPage2.Location = New System.Drawing.Point(4, 4)
		Me.GcTabPage2.Name = "GcTabPage2"
		Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.GcTabPage2.Size = New System.Drawing.Size(696, 523)
		Me.GcTabPage2.TabIndex = 1
		Me.GcTabPage2.Text = "エクスポート項目指定"
		Me.GcTabPage2.UseVisualStyleBackColor = True
		'
		'XtaExp1
		'
		Me.XtaExp1.Data = CType(resources.GetObject("XtaExp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
		Me.XtaExp1.Location = New System.Drawing.Point(8, 8)
		Me.XtaExp1.Name = "XtaExp1"
		Me.XtaExp1.Size = New System.Drawing.Size(680, 424)
		Me.XtaExp1.TabIndex = 1
		'
		'ExportButtonPanel
		'
		Me.ExportButtonPanel.BackColor = System.Drawing.Color.LightGreen
		Me.ExportButtonPanel.Controls.Add(Me.ExportUpdateCheck)
		Me.ExportButtonPanel.Controls.Add(Me.ExportHistoryCheck)
		Me.ExportButtonPanel.Controls.Add(Me.ExportHeaderCheck)
		Me.ExportButtonPanel.Controls.Add(Me.BtnOff2)
		Me.ExportButtonPanel.Controls.Add(Me.ExportHalfButton)
		Me.ExportButtonPanel.Controls.Add(Me.BtnOnn2)
		Me.ExportButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.ExportButtonPanel.Location = New System.Drawing.Point(3, 448)
		Me.ExportButtonPanel.Name = "ExportButtonPanel"
		Me.ExportButtonPanel.Size = New System.Drawing.Size(690, 72)
		Me.ExportButtonPanel.TabIndex = 2
		'
		'ExportUpdateCheck
		'
		Me.ExportUpdateCheck.AutoSize = True
		Me.ExportUpdateCheck.Location = New System.Drawing.Point(464, 48)
		Me.ExportUpdateCheck.Name = "ExportUpdateCheck"
		Me.ExportUpdateCheck.Size = New System.Drawing.Size(172, 17)
		Me.ExportUpdateCheck.TabIndex = 7
		Me.ExportUpdateCheck.Text = "更新日をエクスポートする(&U)"
		Me.ExportUpdateCheck.UseVisualStyleBackColor = True
		'
		'ExportHistoryCheck
		'
		Me.ExportHistoryCheck.AutoSize = True
		Me.ExportHistoryCheck.Location = New System.Drawing.Point(256, 48)
		Me.ExportHistoryCheck.Name = "ExportHistoryCheck"
		Me.ExportHistoryCheck.Size = New System.Drawing.Size(185, 17)
		Me.ExportHistoryCheck.TabIndex = 6
		Me.ExportHistoryCheck.Text = "履歴情報をエクスポートする(&R)"
		Me.ExportHistoryCheck.UseVisualStyleBackColor = True
		'
		'ExportHeaderCheck
		'
		Me.ExportHeaderCheck.AutoSize = True
		Me.ExportHeaderCheck.Location = New System.Drawing.Point(16, 48)
		Me.ExportHeaderCheck.Name = "ExportHeaderCheck"
		Me.ExportHeaderCheck.Size = New System.Drawing.Size(217, 17)
		Me.ExportHeaderCheck.TabIndex = 5
		Me.ExportHeaderCheck.Text = "先頭行に見出しをエクスポートする(&T)"
		Me.ExportHeaderCheck.UseVisualStyleBackColor = True
		'
		'BtnOff2
		'
		Me.BtnOff2.Location = New System.Drawing.Point(344, 8)
		Me.BtnOff2.Name = "BtnOff2"
		Me.BtnOff2.Size = New System.Drawing.Size(128, 32)
		Me.BtnOff2.TabIndex = 4
		Me.BtnOff2.Text = "全部チェックオフ(&F)"
		Me.BtnOff2.UseVisualStyleBackColor = True
		'
		'ExportHalfButton
		'
		Me.ExportHalfButton.Location = New System.Drawing.Point(152, 8)
		Me.ExportHalfButton.Name = "ExportHalfButton"
		Me.ExportHalfButton.Size = New System.Drawing.Size(168, 32)
		Me.ExportHalfButton.TabIndex = 3
		Me.ExportHalfButton.Text = "全項目半分チェックオン(&H)"
		Me.ExportHalfButton.UseVisualStyleBackColor = True
		'
		'BtnOnn2
		'
		Me.BtnOnn2.Location = New System.Drawing.Point(16, 8)
		Me.BtnOnn2.Name = "BtnOnn2"
		Me.BtnOnn2.Size = New System.Drawing.Size(128, 32)
		Me.BtnOnn2.TabIndex = 2
		Me.BtnOnn2.Text = "全部チェックオン(&N)"
		Me.BtnOnn2.UseVisualStyleBackColor = True
		'
		'PnlTop1
		'
		Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
		Me.PnlTop1.Controls.Add(Me.BtnEsc1)
		Me.PnlTop1.Controls.Add(Me.BtnEnt1)
		Me.PnlTop1.Controls.Add(Me.HelpButton)
		Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
		Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
		Me.PnlTop1.Name = "PnlTop1"
		Me.PnlTop1.Size = New System.Drawing.Size(720, 56)
		Me.PnlTop1.TabIndex = 43
		'
		'BtnEsc1
		'
		Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
		Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnEsc1.Location = New System.Drawing.Point(136, 8)
		Me.BtnEsc1.Name = "BtnEsc1"
		Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
		Me.BtnEsc1.Size = New System.Drawing.Size(104, 40)
		Me.BtnEsc1.TabIndex = 62
		Me.BtnEsc1.Text = "取消(&X)"
		Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.BtnEsc1.UseVisualStyleBackColor = True
		'
		'BtnEnt1
		'
		Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"), System.Drawing.Image)
		Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnEnt1.Location = New System.Drawing.Point(16, 8)
		Me.BtnEnt1.Name = "BtnEnt1"
		Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
		Me.BtnEnt1.Size = New System.Drawing.Size(104, 40)
		Me.BtnEnt1.TabIndex = 61
		Me.BtnEnt1.Text = "決定(&O)"
		Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.BtnEnt1.UseVisualStyleBackColor = True
		'
		'HelpButton
		'
		Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
		Me.HelpButton.Location = New System.Drawing.Point(672, 8)
		Me.HelpButton.Name = "HelpButton"
		Me.HelpButton.Size = New System.Drawing.Size(42, 40)
		Me.HelpButton.TabIndex = 60
		Me.HelpButton.UseVisualStyleBackColor = True
		'
		'BottomLabel
		'
		Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
		Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BottomLabel.ForeColor = System.Drawing.Color.White
		Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
		Me.BottomLabel.Location = New System.Drawing.Point(0, 624)
		Me.BottomLabel.Name = "BottomLabel"
		Me.BottomLabel.Size = New System.Drawing.Size(720, 24)
		Me.BottomLabel.TabIndex = 0
		Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
		Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
		'
		'ImportExportForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(754, 674)
		Me.Controls.Add(Me.OuterContainer)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimizeBox = False
		Me.Name = "ImportExportForm"
		Me.ShowInTaskbar = False
		Me.OuterContainer.ResumeLayout(False)
		Me.TabControl.ResumeLayout(False)
		Me.GcTabPage1.ResumeLayout(False)
		CType(Me.ImportSheet, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ImportButtonPanel.ResumeLayout(False)
		Me.GcTabPage2.ResumeLayout(False)
		CType(Me.XtaExp1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ExportButtonPanel.ResumeLayout(False)
		Me.ExportButtonPanel.PerformLayout()
		Me.PnlTop1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents OuterContainer As GrapeCity.Win.Containers.GcContainer
	Friend WithEvents TabControl As GrapeCity.Win.Containers.GcTabControl
	Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
	Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
	Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
	Friend WithEvents HelpButton As System.Windows.Forms.Button
	Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
	Friend WithEvents ImportButtonPanel As GrapeCity.Win.Containers.GcContainer
	Friend WithEvents BtnAll1 As System.Windows.Forms.Button
	Friend WithEvents ExportButtonPanel As GrapeCity.Win.Containers.GcContainer
	Friend WithEvents ExportHalfButton As System.Windows.Forms.Button
	Friend WithEvents BtnOnn2 As System.Windows.Forms.Button
	Friend WithEvents BtnOff2 As System.Windows.Forms.Button
	Friend WithEvents ImportSheet As GrapeCity.Win.ElTabelleSheet.Sheet
	Friend WithEvents XtaExp1 As GrapeCity.Win.ElTabelleSheet.Sheet
	Friend WithEvents BtnNon1 As System.Windows.Forms.Button
	Friend WithEvents BtnStr1 As System.Windows.Forms.Button
	Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
	Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
	Friend WithEvents ExportHeaderCheck As System.Windows.Forms.CheckBox
	Friend WithEvents ExportHistoryCheck As System.Windows.Forms.CheckBox
	Friend WithEvents ExportUpdateCheck As System.Windows.Forms.CheckBox
End Class
