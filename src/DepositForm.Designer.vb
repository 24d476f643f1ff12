<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DepositForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DepositForm))
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer
        Me.LblTgt1 = New System.Windows.Forms.Label
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.BtnEsc1 = New System.Windows.Forms.Button
        Me.BtnEnt1 = New System.Windows.Forms.Button
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel
        Me.XtbCst1 = New GrapeCity.Win.Containers.GcTabControl
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage
        Me.ChkNor2 = New System.Windows.Forms.CheckBox
        Me.ChkNor1 = New System.Windows.Forms.CheckBox
        Me.ChkCor2 = New System.Windows.Forms.CheckBox
        Me.ChkCor1 = New System.Windows.Forms.CheckBox
        Me.XplBak1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.XtbCst1.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        Me.GcTabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.XtbCst1)
        Me.XplBak1.Controls.Add(Me.LblTgt1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(248, 280)
        Me.XplBak1.TabIndex = 47
        '
        'LblTgt1
        '
        Me.LblTgt1.AutoSize = True
        Me.LblTgt1.BackColor = System.Drawing.Color.Khaki
        Me.LblTgt1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTgt1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTgt1.Location = New System.Drawing.Point(16, 64)
        Me.LblTgt1.Name = "LblTgt1"
        Me.LblTgt1.Size = New System.Drawing.Size(182, 17)
        Me.LblTgt1.TabIndex = 45
        Me.LblTgt1.Text = "対象：全体／選択分／個別"
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(248, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(120, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 46
        Me.BtnEsc1.Text = "取消"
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
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 45
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'XlbBtm1
        '
        Me.XlbBtm1.BackColor = System.Drawing.Color.MidnightBlue
        Me.XlbBtm1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XlbBtm1.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbBtm1.ForeColor = System.Drawing.Color.White
        Me.XlbBtm1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 256)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(248, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.Text = "処理を選んでください。"
        Me.XlbBtm1.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.XlbBtm1.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'XtbCst1
        '
        Me.XtbCst1.Appearance = CType(16, GrapeCity.Win.Containers.TabAppearance)
        Me.XtbCst1.Location = New System.Drawing.Point(16, 96)
        Me.XtbCst1.Name = "XtbCst1"
        Me.XtbCst1.Size = New System.Drawing.Size(216, 144)
        Me.XtbCst1.SizeMode = CType(1, GrapeCity.Win.Containers.TabSizeMode)
        Me.XtbCst1.TabIndex = 46
        Me.XtbCst1.TabPages.Add(Me.GcTabPage1)
        Me.XtbCst1.TabPages.Add(Me.GcTabPage2)
        Me.XtbCst1.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(100, 21))
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.ChkNor2)
        Me.GcTabPage1.Controls.Add(Me.ChkNor1)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Size = New System.Drawing.Size(208, 115)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "正常処理"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.ChkCor2)
        Me.GcTabPage2.Controls.Add(Me.ChkCor1)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Size = New System.Drawing.Size(208, 115)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "訂正処理"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'ChkNor2
        '
        Me.ChkNor2.AutoSize = True
        Me.ChkNor2.Location = New System.Drawing.Point(40, 64)
        Me.ChkNor2.Name = "ChkNor2"
        Me.ChkNor2.Size = New System.Drawing.Size(132, 17)
        Me.ChkNor2.TabIndex = 3
        Me.ChkNor2.Text = "マークを１つ付加する"
        Me.ChkNor2.UseVisualStyleBackColor = True
        '
        'ChkNor1
        '
        Me.ChkNor1.AutoSize = True
        Me.ChkNor1.Location = New System.Drawing.Point(40, 32)
        Me.ChkNor1.Name = "ChkNor1"
        Me.ChkNor1.Size = New System.Drawing.Size(132, 17)
        Me.ChkNor1.TabIndex = 2
        Me.ChkNor1.Text = "入金回数を１増やす"
        Me.ChkNor1.UseVisualStyleBackColor = True
        '
        'ChkCor2
        '
        Me.ChkCor2.AutoSize = True
        Me.ChkCor2.Location = New System.Drawing.Point(40, 64)
        Me.ChkCor2.Name = "ChkCor2"
        Me.ChkCor2.Size = New System.Drawing.Size(132, 17)
        Me.ChkCor2.TabIndex = 4
        Me.ChkCor2.Text = "マークを１つ消去する"
        Me.ChkCor2.UseVisualStyleBackColor = True
        '
        'ChkCor1
        '
        Me.ChkCor1.AutoSize = True
        Me.ChkCor1.Location = New System.Drawing.Point(40, 32)
        Me.ChkCor1.Name = "ChkCor1"
        Me.ChkCor1.Size = New System.Drawing.Size(130, 17)
        Me.ChkCor1.TabIndex = 3
        Me.ChkCor1.Text = "入金回数を１減らす"
        Me.ChkCor1.UseVisualStyleBackColor = True
        '
        'DepositForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(273, 315)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DepositForm"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        Me.XplBak1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.XtbCst1.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        Me.GcTabPage1.PerformLayout()
        Me.GcTabPage2.ResumeLayout(False)
        Me.GcTabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents LblTgt1 As System.Windows.Forms.Label
    Friend WithEvents XtbCst1 As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents ChkNor2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNor1 As System.Windows.Forms.CheckBox
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents ChkCor2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCor1 As System.Windows.Forms.CheckBox
End Class
