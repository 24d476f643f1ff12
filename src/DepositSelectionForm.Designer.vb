<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DepositSelectionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DepositSelectionForm))
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.DepositInfoButton = New System.Windows.Forms.Button()
        Me.DepositListButton = New System.Windows.Forms.Button()
        Me.GroupButton = New System.Windows.Forms.Button()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.ProgressBar = New GrapeCity.Win.Bars.GcProgressBar()
        Me.GridSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.ConfigTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TopPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        CType(Me.GridSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.Controls.Add(Me.DepositInfoButton)
        Me.TopPanel.Controls.Add(Me.DepositListButton)
        Me.TopPanel.Controls.Add(Me.GroupButton)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1152, 48)
        Me.TopPanel.TabIndex = 1
        '
        'DepositInfoButton
        '
        Me.DepositInfoButton.Image = CType(resources.GetObject("BtnZ163.Image"), System.Drawing.Image)
        Me.DepositInfoButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DepositInfoButton.Location = New System.Drawing.Point(288, 4)
        Me.DepositInfoButton.Name = "DepositInfoButton"
        Me.DepositInfoButton.Padding = New System.Windows.Forms.Padding(4)
        Me.DepositInfoButton.Size = New System.Drawing.Size(112, 40)
        Me.DepositInfoButton.TabIndex = 22
        Me.DepositInfoButton.Text = "入金情報"
        Me.DepositInfoButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DepositInfoButton.UseVisualStyleBackColor = True
        Me.DepositInfoButton.Visible = False
        '
        'DepositListButton
        '
        Me.DepositListButton.Image = CType(resources.GetObject("BtnZ161.Image"), System.Drawing.Image)
        Me.DepositListButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DepositListButton.Location = New System.Drawing.Point(168, 4)
        Me.DepositListButton.Name = "DepositListButton"
        Me.DepositListButton.Padding = New System.Windows.Forms.Padding(4)
        Me.DepositListButton.Size = New System.Drawing.Size(112, 40)
        Me.DepositListButton.TabIndex = 21
        Me.DepositListButton.Text = "入金一覧"
        Me.DepositListButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DepositListButton.UseVisualStyleBackColor = True
        Me.DepositListButton.Visible = False
        '
        'GroupButton
        '
        Me.GroupButton.Image = CType(resources.GetObject("BtnGrp1.Image"), System.Drawing.Image)
        Me.GroupButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GroupButton.Location = New System.Drawing.Point(8, 4)
        Me.GroupButton.Name = "GroupButton"
        Me.GroupButton.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupButton.Size = New System.Drawing.Size(128, 40)
        Me.GroupButton.TabIndex = 20
        Me.GroupButton.Text = "グループ変更"
        Me.GroupButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GroupButton.UseVisualStyleBackColor = True
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.ProgressBar)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 370)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(1152, 24)
        Me.BottomPanel.TabIndex = 17
        '
        'ProgressBar
        '
        Me.ProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ProgressBar.DisplayTextFormat = ""
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(1152, 6)
        Me.ProgressBar.TabIndex = 17
        Me.ProgressBar.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'GridSheet
        '
        Me.GridSheet.Data = CType(resources.GetObject("XtaAas1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GridSheet.Location = New System.Drawing.Point(16, 61)
        Me.GridSheet.Name = "GridSheet"
        Me.GridSheet.Size = New System.Drawing.Size(1112, 272)
        Me.GridSheet.TabIndex = 18
        '
        'DepositSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1152, 394)
        Me.ControlBox = False
        Me.Controls.Add(Me.GridSheet)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DepositSelectionForm"
        Me.ShowInTaskbar = False
        Me.TopPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.GridSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupButton As System.Windows.Forms.Button
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar As GrapeCity.Win.Bars.GcProgressBar
    Friend WithEvents GridSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents ConfigTimer As System.Windows.Forms.Timer
    Friend WithEvents DepositListButton As System.Windows.Forms.Button
    Friend WithEvents DepositInfoButton As System.Windows.Forms.Button

End Class
