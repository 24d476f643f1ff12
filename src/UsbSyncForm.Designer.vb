<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UsbSyncForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsbSyncForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.GroupSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.CheckGroupBox = New System.Windows.Forms.GroupBox()
        Me.BtnFrm1 = New System.Windows.Forms.Button()
        Me.BtnNew1 = New System.Windows.Forms.Button()
        Me.BtnTou1 = New System.Windows.Forms.Button()
        Me.ChkImg1 = New System.Windows.Forms.CheckBox()
        Me.BtnAll2 = New System.Windows.Forms.Button()
        Me.BtnAll1 = New System.Windows.Forms.Button()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnUse1 = New System.Windows.Forms.Button()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.XtaUse1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CopyMasterButton = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout()
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.CheckGroupBox.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        CType(Me.XtaUse1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.GroupSheet)
        Me.MainContainer.Controls.Add(Me.BottomPanel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.VerticalAllEffect, GrapeCity.Win.Common.GradientDirection.BottomToTop, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(816, 432)
        Me.MainContainer.TabIndex = 48
        '
        'GroupSheet
        '
        Me.GroupSheet.Data = CType(resources.GetObject("XtaDko1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GroupSheet.Location = New System.Drawing.Point(8, 128)
        Me.GroupSheet.Name = "GroupSheet"
        Me.GroupSheet.Size = New System.Drawing.Size(792, 160)
        Me.GroupSheet.TabIndex = 0
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Transparent
        Me.BottomPanel.Controls.Add(Me.CopyMasterButton)
        Me.BottomPanel.Controls.Add(Me.CheckGroupBox)
        Me.BottomPanel.Controls.Add(Me.ChkImg1)
        Me.BottomPanel.Controls.Add(Me.BtnAll2)
        Me.BottomPanel.Controls.Add(Me.BtnAll1)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 328)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(816, 80)
        Me.BottomPanel.TabIndex = 1
        '
        'CheckGroupBox
        '
        Me.CheckGroupBox.Controls.Add(Me.BtnFrm1)
        Me.CheckGroupBox.Controls.Add(Me.BtnNew1)
        Me.CheckGroupBox.Controls.Add(Me.BtnTou1)
        Me.CheckGroupBox.ForeColor = System.Drawing.Color.White
        Me.CheckGroupBox.Location = New System.Drawing.Point(112, 12)
        Me.CheckGroupBox.Name = "CheckGroupBox"
        Me.CheckGroupBox.Size = New System.Drawing.Size(504, 56)
        Me.CheckGroupBox.TabIndex = 5
        Me.CheckGroupBox.TabStop = False
        Me.CheckGroupBox.Text = "チェック分"
        '
        'BtnFrm1
        '
        Me.BtnFrm1.ForeColor = System.Drawing.Color.Black
        Me.BtnFrm1.Image = CType(resources.GetObject("BtnFrm1.Image"), System.Drawing.Image)
        Me.BtnFrm1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnFrm1.Location = New System.Drawing.Point(336, 16)
        Me.BtnFrm1.Name = "BtnFrm1"
        Me.BtnFrm1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnFrm1.Size = New System.Drawing.Size(152, 32)
        Me.BtnFrm1.TabIndex = 8
        Me.BtnFrm1.Text = "ＵＳＢから更新(&F)"
        Me.BtnFrm1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnFrm1.UseVisualStyleBackColor = True
        '
        'BtnNew1
        '
        Me.BtnNew1.ForeColor = System.Drawing.Color.Black
        Me.BtnNew1.Image = CType(resources.GetObject("BtnNew1.Image"), System.Drawing.Image)
        Me.BtnNew1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNew1.Location = New System.Drawing.Point(176, 16)
        Me.BtnNew1.Name = "BtnNew1"
        Me.BtnNew1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNew1.Size = New System.Drawing.Size(152, 32)
        Me.BtnNew1.TabIndex = 7
        Me.BtnNew1.Text = "最新に更新(&N)"
        Me.BtnNew1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNew1.UseVisualStyleBackColor = True
        '
        'BtnTou1
        '
        Me.BtnTou1.ForeColor = System.Drawing.Color.Black
        Me.BtnTou1.Image = CType(resources.GetObject("BtnTou1.Image"), System.Drawing.Image)
        Me.BtnTou1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnTou1.Location = New System.Drawing.Point(16, 16)
        Me.BtnTou1.Name = "BtnTou1"
        Me.BtnTou1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnTou1.Size = New System.Drawing.Size(152, 32)
        Me.BtnTou1.TabIndex = 6
        Me.BtnTou1.Text = "ＵＳＢへ更新(&T)"
        Me.BtnTou1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnTou1.UseVisualStyleBackColor = True
        '
        'ChkImg1
        '
        Me.ChkImg1.AutoSize = True
        Me.ChkImg1.Checked = True
        Me.ChkImg1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkImg1.Location = New System.Drawing.Point(632, 8)
        Me.ChkImg1.Name = "ChkImg1"
        Me.ChkImg1.Size = New System.Drawing.Size(126, 17)
        Me.ChkImg1.TabIndex = 9
        Me.ChkImg1.Text = "画像等もコピーする"
        Me.ChkImg1.UseVisualStyleBackColor = True
        '
        'BtnAll2
        '
        Me.BtnAll2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll2.Location = New System.Drawing.Point(8, 40)
        Me.BtnAll2.Name = "BtnAll2"
        Me.BtnAll2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll2.Size = New System.Drawing.Size(88, 32)
        Me.BtnAll2.TabIndex = 4
        Me.BtnAll2.Text = "全解除(&R)"
        Me.BtnAll2.UseVisualStyleBackColor = True
        '
        'BtnAll1
        '
        Me.BtnAll1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll1.Location = New System.Drawing.Point(8, 8)
        Me.BtnAll1.Name = "BtnAll1"
        Me.BtnAll1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll1.Size = New System.Drawing.Size(88, 32)
        Me.BtnAll1.TabIndex = 3
        Me.BtnAll1.Text = "全選択(&S)"
        Me.BtnAll1.UseVisualStyleBackColor = True
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnUse1)
        Me.PnlTop1.Controls.Add(Me.BtnSit1)
        Me.PnlTop1.Controls.Add(Me.XtaUse1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(816, 112)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnUse1
        '
        Me.BtnUse1.Image = CType(resources.GetObject("BtnUse1.Image"), System.Drawing.Image)
        Me.BtnUse1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUse1.Location = New System.Drawing.Point(456, 64)
        Me.BtnUse1.Name = "BtnUse1"
        Me.BtnUse1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnUse1.Size = New System.Drawing.Size(144, 40)
        Me.BtnUse1.TabIndex = 14
        Me.BtnUse1.Text = "サービス延長(&E)"
        Me.BtnUse1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUse1.UseVisualStyleBackColor = True
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(168, 64)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(208, 40)
        Me.BtnSit1.TabIndex = 13
        Me.BtnSit1.Text = "サービス購入ページ表示(&W)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'XtaUse1
        '
        Me.XtaUse1.Data = CType(resources.GetObject("XtaUse1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaUse1.Location = New System.Drawing.Point(160, 8)
        Me.XtaUse1.Name = "XtaUse1"
        Me.XtaUse1.Size = New System.Drawing.Size(442, 46)
        Me.XtaUse1.TabIndex = 12
        Me.XtaUse1.TabStop = False
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 16)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 11
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(768, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 21
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 408)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(816, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        '
        'RefreshTimer
        '
        '
        'CopyMasterButton
        '
        Me.CopyMasterButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyMasterButton.Location = New System.Drawing.Point(640, 32)
        Me.CopyMasterButton.Name = "CopyMasterButton"
        Me.CopyMasterButton.Size = New System.Drawing.Size(120, 40)
        Me.CopyMasterButton.TabIndex = 11
        Me.CopyMasterButton.Text = "マスタ／設定関連を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ＵＳＢへコピーする"
        Me.CopyMasterButton.UseVisualStyleBackColor = True
        '
        'UsbSyncForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 462)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "UsbSyncForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomPanel.PerformLayout()
        Me.CheckGroupBox.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        CType(Me.XtaUse1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents GroupSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents BtnAll1 As System.Windows.Forms.Button
    Friend WithEvents BtnAll2 As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents XtaUse1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnUse1 As System.Windows.Forms.Button
    Friend WithEvents BtnSit1 As System.Windows.Forms.Button
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkImg1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents BtnFrm1 As System.Windows.Forms.Button
    Friend WithEvents BtnNew1 As System.Windows.Forms.Button
    Friend WithEvents BtnTou1 As System.Windows.Forms.Button
    Friend WithEvents CopyMasterButton As System.Windows.Forms.Button
End Class
