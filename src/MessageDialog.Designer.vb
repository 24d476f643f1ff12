<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageDialog))
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.CancelCommandButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.YesButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.TimeLabel = New System.Windows.Forms.Label()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.ErrorPicture = New System.Windows.Forms.PictureBox()
        Me.AlertPicture = New System.Windows.Forms.PictureBox()
        Me.QuestionPicture = New System.Windows.Forms.PictureBox()
        Me.InfoPicture = New System.Windows.Forms.PictureBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.BottomPanel.SuspendLayout()
        Me.LeftPanel.SuspendLayout()
        CType(Me.ErrorPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AlertPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuestionPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.BackgroundImage = CType(resources.GetObject("PnlBtm1.BackgroundImage"), System.Drawing.Image)
        Me.BottomPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BottomPanel.Controls.Add(Me.CancelCommandButton)
        Me.BottomPanel.Controls.Add(Me.NoButton)
        Me.BottomPanel.Controls.Add(Me.YesButton)
        Me.BottomPanel.Controls.Add(Me.OkButton)
        Me.BottomPanel.Controls.Add(Me.TimeLabel)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 99)
        Me.BottomPanel.Name = "PnlBtm1"
        Me.BottomPanel.Size = New System.Drawing.Size(784, 70)
        Me.BottomPanel.TabIndex = 1
        '
        'CancelCommandButton
        '
        Me.CancelCommandButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelCommandButton.Image = CType(resources.GetObject("BtnCan1.Image"), System.Drawing.Image)
        Me.CancelCommandButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelCommandButton.Location = New System.Drawing.Point(408, 16)
        Me.CancelCommandButton.Name = "BtnCan1"
        Me.CancelCommandButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CancelCommandButton.Size = New System.Drawing.Size(128, 39)
        Me.CancelCommandButton.TabIndex = 20
        Me.CancelCommandButton.Text = "キャンセル(&C)"
        Me.CancelCommandButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CancelCommandButton.UseVisualStyleBackColor = True
        Me.CancelCommandButton.Visible = False
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.Image = CType(resources.GetObject("BtnNon1.Image"), System.Drawing.Image)
        Me.NoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NoButton.Location = New System.Drawing.Point(664, 0)
        Me.NoButton.Name = "BtnNon1"
        Me.NoButton.Padding = New System.Windows.Forms.Padding(4)
        Me.NoButton.Size = New System.Drawing.Size(104, 39)
        Me.NoButton.TabIndex = 19
        Me.NoButton.Text = "いいえ(&N)"
        Me.NoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NoButton.UseVisualStyleBackColor = True
        Me.NoButton.Visible = False
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.Image = CType(resources.GetObject("BtnYes1.Image"), System.Drawing.Image)
        Me.YesButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.YesButton.Location = New System.Drawing.Point(552, 0)
        Me.YesButton.Name = "BtnYes1"
        Me.YesButton.Padding = New System.Windows.Forms.Padding(4)
        Me.YesButton.Size = New System.Drawing.Size(104, 39)
        Me.YesButton.TabIndex = 18
        Me.YesButton.Text = "はい(&Y)"
        Me.YesButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.YesButton.UseVisualStyleBackColor = True
        Me.YesButton.Visible = False
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Image = CType(resources.GetObject("BtnOkx1.Image"), System.Drawing.Image)
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.Location = New System.Drawing.Point(664, 16)
        Me.OkButton.Name = "BtnOkx1"
        Me.OkButton.Padding = New System.Windows.Forms.Padding(4)
        Me.OkButton.Size = New System.Drawing.Size(93, 39)
        Me.OkButton.TabIndex = 17
        Me.OkButton.Text = "ＯＫ"
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OkButton.UseVisualStyleBackColor = True
        Me.OkButton.Visible = False
        '
        'TimeLabel
        '
        Me.TimeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TimeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TimeLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimeLabel.ForeColor = System.Drawing.Color.Black
        Me.TimeLabel.Location = New System.Drawing.Point(8, 16)
        Me.TimeLabel.Name = "LblTme1"
        Me.TimeLabel.Size = New System.Drawing.Size(192, 40)
        Me.TimeLabel.TabIndex = 16
        Me.TimeLabel.Text = "ボタンをクリックしない場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "？？秒後に自動的に閉じます。"
        Me.TimeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TimeLabel.Visible = False
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.ErrorPicture)
        Me.LeftPanel.Controls.Add(Me.AlertPicture)
        Me.LeftPanel.Controls.Add(Me.QuestionPicture)
        Me.LeftPanel.Controls.Add(Me.InfoPicture)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "PnlLft1"
        Me.LeftPanel.Size = New System.Drawing.Size(96, 99)
        Me.LeftPanel.TabIndex = 2
        '
        'ErrorPicture
        '
        Me.ErrorPicture.Image = CType(resources.GetObject("PicErr1.Image"), System.Drawing.Image)
        Me.ErrorPicture.Location = New System.Drawing.Point(48, 16)
        Me.ErrorPicture.Name = "PicErr1"
        Me.ErrorPicture.Size = New System.Drawing.Size(48, 53)
        Me.ErrorPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ErrorPicture.TabIndex = 6
        Me.ErrorPicture.TabStop = False
        Me.ErrorPicture.Visible = False
        '
        'AlertPicture
        '
        Me.AlertPicture.Image = CType(resources.GetObject("PicAlt1.Image"), System.Drawing.Image)
        Me.AlertPicture.Location = New System.Drawing.Point(32, 16)
        Me.AlertPicture.Name = "PicAlt1"
        Me.AlertPicture.Size = New System.Drawing.Size(48, 53)
        Me.AlertPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.AlertPicture.TabIndex = 5
        Me.AlertPicture.TabStop = False
        Me.AlertPicture.Visible = False
        '
        'QuestionPicture
        '
        Me.QuestionPicture.Image = CType(resources.GetObject("PicQue1.Image"), System.Drawing.Image)
        Me.QuestionPicture.Location = New System.Drawing.Point(16, 16)
        Me.QuestionPicture.Name = "PicQue1"
        Me.QuestionPicture.Size = New System.Drawing.Size(48, 53)
        Me.QuestionPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.QuestionPicture.TabIndex = 4
        Me.QuestionPicture.TabStop = False
        Me.QuestionPicture.Visible = False
        '
        'InfoPicture
        '
        Me.InfoPicture.Image = CType(resources.GetObject("PicInf1.Image"), System.Drawing.Image)
        Me.InfoPicture.Location = New System.Drawing.Point(0, 16)
        Me.InfoPicture.Name = "PicInf1"
        Me.InfoPicture.Size = New System.Drawing.Size(48, 53)
        Me.InfoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.InfoPicture.TabIndex = 3
        Me.InfoPicture.TabStop = False
        Me.InfoPicture.Visible = False
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(112, 16)
        Me.MessageLabel.Name = "LblMsb1"
        Me.MessageLabel.Size = New System.Drawing.Size(373, 56)
        Me.MessageLabel.TabIndex = 5
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MessageDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(784, 169)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "z3Msb"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.BottomPanel.ResumeLayout(False)
        Me.LeftPanel.ResumeLayout(False)
        CType(Me.ErrorPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AlertPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuestionPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents TimeLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorPicture As System.Windows.Forms.PictureBox
    Friend WithEvents AlertPicture As System.Windows.Forms.PictureBox
    Friend WithEvents QuestionPicture As System.Windows.Forms.PictureBox
    Friend WithEvents InfoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents CancelCommandButton As System.Windows.Forms.Button
End Class
