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
        Me.XtaBil1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.XtaPrf1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.XtaZik1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.XtaIti1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        CType(Me.XtaBil1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaPrf1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaZik1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaIti1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XtaBil1
        '
        Me.XtaBil1.Data = CType(resources.GetObject("XtaBil1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaBil1.Location = New System.Drawing.Point(152, 168)
        Me.XtaBil1.Name = "XtaBil1"
        Me.XtaBil1.Size = New System.Drawing.Size(128, 144)
        Me.XtaBil1.TabIndex = 58
        '
        'XtaPrf1
        '
        Me.XtaPrf1.Data = CType(resources.GetObject("XtaPrf1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaPrf1.Location = New System.Drawing.Point(16, 16)
        Me.XtaPrf1.Name = "XtaPrf1"
        Me.XtaPrf1.Size = New System.Drawing.Size(128, 144)
        Me.XtaPrf1.TabIndex = 57
        '
        'XtaZik1
        '
        Me.XtaZik1.Data = CType(resources.GetObject("XtaZik1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaZik1.Location = New System.Drawing.Point(16, 168)
        Me.XtaZik1.Name = "XtaZik1"
        Me.XtaZik1.Size = New System.Drawing.Size(128, 144)
        Me.XtaZik1.TabIndex = 56
        '
        'XtaIti1
        '
        Me.XtaIti1.Data = CType(resources.GetObject("XtaIti1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaIti1.Location = New System.Drawing.Point(152, 16)
        Me.XtaIti1.Name = "XtaIti1"
        Me.XtaIti1.Size = New System.Drawing.Size(128, 144)
        Me.XtaIti1.TabIndex = 55
        '
        'SheetPrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 324)
        Me.ControlBox = False
        Me.Controls.Add(Me.XtaBil1)
        Me.Controls.Add(Me.XtaPrf1)
        Me.Controls.Add(Me.XtaZik1)
        Me.Controls.Add(Me.XtaIti1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SheetPrintForm"
        Me.ShowInTaskbar = False
        CType(Me.XtaBil1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaPrf1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaZik1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaIti1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtaBil1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaPrf1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaZik1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaIti1 As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
