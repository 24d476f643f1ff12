<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SheetPrintForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SheetPrintForm))
        Me.XtaIti1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.XtaJho1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.XtaPrf1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        CType(Me.XtaIti1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaJho1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaPrf1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XtaIti1
        '
        Me.XtaIti1.Data = CType(resources.GetObject("XtaIti1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaIti1.Location = New System.Drawing.Point(184, 8)
        Me.XtaIti1.Name = "XtaIti1"
        Me.XtaIti1.Size = New System.Drawing.Size(168, 307)
        Me.XtaIti1.TabIndex = 50
        '
        'XtaJho1
        '
        Me.XtaJho1.Data = CType(resources.GetObject("XtaJho1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaJho1.Location = New System.Drawing.Point(360, 8)
        Me.XtaJho1.Name = "XtaJho1"
        Me.XtaJho1.Size = New System.Drawing.Size(184, 312)
        Me.XtaJho1.TabIndex = 55
        '
        'XtaPrf1
        '
        Me.XtaPrf1.Data = CType(resources.GetObject("XtaPrf1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaPrf1.Location = New System.Drawing.Point(8, 8)
        Me.XtaPrf1.Name = "XtaPrf1"
        Me.XtaPrf1.Size = New System.Drawing.Size(168, 312)
        Me.XtaPrf1.TabIndex = 56
        '
        'SheetPrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 327)
        Me.ControlBox = False
        Me.Controls.Add(Me.XtaPrf1)
        Me.Controls.Add(Me.XtaJho1)
        Me.Controls.Add(Me.XtaIti1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SheetPrintForm"
        Me.ShowInTaskbar = False
        CType(Me.XtaIti1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaJho1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaPrf1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtaIti1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaJho1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaPrf1 As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
