<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Aab1Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Aab1Form))
        Me.XtaAab1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.ChkUpd1 = New System.Windows.Forms.CheckBox()
        Me.LblDtx1 = New System.Windows.Forms.Label()
        Me.TxtObo1 = New System.Windows.Forms.TextBox()
        Me.TxtObo2 = New System.Windows.Forms.TextBox()
        Me.TxtObo3 = New System.Windows.Forms.TextBox()
        Me.TxtXpd0 = New System.Windows.Forms.TextBox()
        Me.TxtXpd1 = New System.Windows.Forms.TextBox()
        Me.TxtXpd2 = New System.Windows.Forms.TextBox()
        Me.TxtXpd3 = New System.Windows.Forms.TextBox()
        Me.TxtXpd4 = New System.Windows.Forms.TextBox()
        Me.TxtBcd1 = New System.Windows.Forms.TextBox()
        Me.TxtMyn1 = New System.Windows.Forms.TextBox()
        Me.TxtZ011 = New System.Windows.Forms.TextBox()
        Me.TxtZ012 = New System.Windows.Forms.TextBox()
        CType(Me.XtaAab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XtaAab1
        '
        Me.XtaAab1.Data = CType(resources.GetObject("XtaAab1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaAab1.Location = New System.Drawing.Point(16, 40)
        Me.XtaAab1.Name = "XtaAab1"
        Me.XtaAab1.Size = New System.Drawing.Size(1112, 640)
        Me.XtaAab1.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.ChkUpd1)
        Me.PnlTop1.Controls.Add(Me.LblDtx1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(1152, 32)
        Me.PnlTop1.TabIndex = 1
        '
        'ChkUpd1
        '
        Me.ChkUpd1.AutoSize = True
        Me.ChkUpd1.Checked = True
        Me.ChkUpd1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkUpd1.Location = New System.Drawing.Point(400, 7)
        Me.ChkUpd1.Name = "ChkUpd1"
        Me.ChkUpd1.Size = New System.Drawing.Size(200, 17)
        Me.ChkUpd1.TabIndex = 2
        Me.ChkUpd1.TabStop = False
        Me.ChkUpd1.Text = "保存時に更新日時を更新する"
        Me.ChkUpd1.UseVisualStyleBackColor = False
        '
        'LblDtx1
        '
        Me.LblDtx1.AutoSize = True
        Me.LblDtx1.Location = New System.Drawing.Point(16, 9)
        Me.LblDtx1.Name = "LblDtx1"
        Me.LblDtx1.Size = New System.Drawing.Size(120, 13)
        Me.LblDtx1.TabIndex = 1
        Me.LblDtx1.Text = "≪前回更新日時：≫"
        '
        'TxtObo1
        '
        Me.TxtObo1.Location = New System.Drawing.Point(0, 0)
        Me.TxtObo1.Multiline = True
        Me.TxtObo1.Name = "TxtObo1"
        Me.TxtObo1.Size = New System.Drawing.Size(16, 16)
        Me.TxtObo1.TabIndex = 10
        Me.TxtObo1.TabStop = False
        Me.TxtObo1.Visible = False
        '
        'TxtObo2
        '
        Me.TxtObo2.Location = New System.Drawing.Point(0, 0)
        Me.TxtObo2.Multiline = True
        Me.TxtObo2.Name = "TxtObo2"
        Me.TxtObo2.Size = New System.Drawing.Size(16, 16)
        Me.TxtObo2.TabIndex = 11
        Me.TxtObo2.TabStop = False
        Me.TxtObo2.Visible = False
        '
        'TxtObo3
        '
        Me.TxtObo3.Location = New System.Drawing.Point(0, 0)
        Me.TxtObo3.Multiline = True
        Me.TxtObo3.Name = "TxtObo3"
        Me.TxtObo3.Size = New System.Drawing.Size(16, 16)
        Me.TxtObo3.TabIndex = 12
        Me.TxtObo3.TabStop = False
        Me.TxtObo3.Visible = False
        '
        'TxtXpd0
        '
        Me.TxtXpd0.Location = New System.Drawing.Point(0, 0)
        Me.TxtXpd0.Name = "TxtXpd0"
        Me.TxtXpd0.Size = New System.Drawing.Size(16, 16)
        Me.TxtXpd0.TabIndex = 13
        Me.TxtXpd0.TabStop = False
        Me.TxtXpd0.Visible = False
        '
        'TxtXpd1
        '
        Me.TxtXpd1.Location = New System.Drawing.Point(0, 0)
        Me.TxtXpd1.Multiline = True
        Me.TxtXpd1.Name = "TxtXpd1"
        Me.TxtXpd1.Size = New System.Drawing.Size(16, 16)
        Me.TxtXpd1.TabIndex = 14
        Me.TxtXpd1.TabStop = False
        Me.TxtXpd1.Visible = False
        '
        'TxtXpd2
        '
        Me.TxtXpd2.Location = New System.Drawing.Point(0, 0)
        Me.TxtXpd2.Multiline = True
        Me.TxtXpd2.Name = "TxtXpd2"
        Me.TxtXpd2.Size = New System.Drawing.Size(16, 16)
        Me.TxtXpd2.TabIndex = 15
        Me.TxtXpd2.TabStop = False
        Me.TxtXpd2.Visible = False
        '
        'TxtXpd3
        '
        Me.TxtXpd3.Location = New System.Drawing.Point(0, 0)
        Me.TxtXpd3.Multiline = True
        Me.TxtXpd3.Name = "TxtXpd3"
        Me.TxtXpd3.Size = New System.Drawing.Size(16, 16)
        Me.TxtXpd3.TabIndex = 16
        Me.TxtXpd3.TabStop = False
        Me.TxtXpd3.Visible = False
        '
        'TxtXpd4
        '
        Me.TxtXpd4.Location = New System.Drawing.Point(0, 0)
        Me.TxtXpd4.Multiline = True
        Me.TxtXpd4.Name = "TxtXpd4"
        Me.TxtXpd4.Size = New System.Drawing.Size(16, 16)
        Me.TxtXpd4.TabIndex = 17
        Me.TxtXpd4.TabStop = False
        Me.TxtXpd4.Visible = False
        '
        'TxtBcd1
        '
        Me.TxtBcd1.Location = New System.Drawing.Point(0, 0)
        Me.TxtBcd1.Multiline = True
        Me.TxtBcd1.Name = "TxtBcd1"
        Me.TxtBcd1.Size = New System.Drawing.Size(16, 16)
        Me.TxtBcd1.TabIndex = 18
        Me.TxtBcd1.TabStop = False
        Me.TxtBcd1.Visible = False
        '
        'TxtMyn1
        '
        Me.TxtMyn1.Location = New System.Drawing.Point(0, 0)
        Me.TxtMyn1.Multiline = True
        Me.TxtMyn1.Name = "TxtMyn1"
        Me.TxtMyn1.Size = New System.Drawing.Size(16, 16)
        Me.TxtMyn1.TabIndex = 19
        Me.TxtMyn1.TabStop = False
        Me.TxtMyn1.Visible = False
        '
        'TxtZ011
        '
        Me.TxtZ011.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtZ011.Location = New System.Drawing.Point(0, 0)
        Me.TxtZ011.Multiline = True
        Me.TxtZ011.Name = "TxtZ011"
        Me.TxtZ011.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtZ011.Size = New System.Drawing.Size(16, 16)
        Me.TxtZ011.TabIndex = 20
        Me.TxtZ011.TabStop = False
        Me.TxtZ011.Visible = False
        '
        'TxtZ012
        '
        Me.TxtZ012.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtZ012.Location = New System.Drawing.Point(0, 0)
        Me.TxtZ012.Multiline = True
        Me.TxtZ012.Name = "TxtZ012"
        Me.TxtZ012.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtZ012.Size = New System.Drawing.Size(16, 16)
        Me.TxtZ012.TabIndex = 21
        Me.TxtZ012.TabStop = False
        Me.TxtZ012.Visible = False
        '
        'Aab1Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1152, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.XtaAab1)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.TxtObo1)
        Me.Controls.Add(Me.TxtObo2)
        Me.Controls.Add(Me.TxtObo3)
        Me.Controls.Add(Me.TxtXpd0)
        Me.Controls.Add(Me.TxtXpd1)
        Me.Controls.Add(Me.TxtXpd2)
        Me.Controls.Add(Me.TxtXpd3)
        Me.Controls.Add(Me.TxtXpd4)
        Me.Controls.Add(Me.TxtBcd1)
        Me.Controls.Add(Me.TxtMyn1)
        Me.Controls.Add(Me.TxtZ011)
        Me.Controls.Add(Me.TxtZ012)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Aab1Form"
        Me.ShowInTaskbar = False
        CType(Me.XtaAab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtaAab1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents LblDtx1 As System.Windows.Forms.Label
    Friend WithEvents ChkUpd1 As System.Windows.Forms.CheckBox
    Friend WithEvents TxtObo1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtObo2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtObo3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtXpd0 As System.Windows.Forms.TextBox
    Friend WithEvents TxtXpd1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtXpd2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtXpd3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtXpd4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBcd1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMyn1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtZ011 As System.Windows.Forms.TextBox
    Friend WithEvents TxtZ012 As System.Windows.Forms.TextBox
End Class
