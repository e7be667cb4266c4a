<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RateConversionForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RateConversionForm))
        Me.RateTableV5Top = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.RateTableV6Top = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.MonthlyRatesV5 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.MonthlyRatesV6 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.MonthlyRatesV4 = New GrapeCity.Win.ElTabelleSheet.Sheet
        CType(Me.RateTableV5Top, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RateTableV6Top, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthlyRatesV5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthlyRatesV6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthlyRatesV4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RateTableV5Top
        '
        Me.RateTableV5Top.Data = CType(resources.GetObject("XtaAao5.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.RateTableV5Top.Location = New System.Drawing.Point(8, 16)
        Me.RateTableV5Top.Name = "XtaAao5"
        Me.RateTableV5Top.Size = New System.Drawing.Size(256, 80)
        Me.RateTableV5Top.TabIndex = 0
        '
        'RateTableV6Top
        '
        Me.RateTableV6Top.Data = CType(resources.GetObject("XtaAao6.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.RateTableV6Top.Location = New System.Drawing.Point(8, 104)
        Me.RateTableV6Top.Name = "XtaAao6"
        Me.RateTableV6Top.Size = New System.Drawing.Size(447, 96)
        Me.RateTableV6Top.TabIndex = 50
        '
        'MonthlyRatesV5
        '
        Me.MonthlyRatesV5.Data = CType(resources.GetObject("XtaAam5.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MonthlyRatesV5.Location = New System.Drawing.Point(360, 224)
        Me.MonthlyRatesV5.Name = "XtaAam5"
        Me.MonthlyRatesV5.Size = New System.Drawing.Size(360, 80)
        Me.MonthlyRatesV5.TabIndex = 51
        '
        'MonthlyRatesV6
        '
        Me.MonthlyRatesV6.Data = CType(resources.GetObject("XtaAam6.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MonthlyRatesV6.Location = New System.Drawing.Point(8, 312)
        Me.MonthlyRatesV6.Name = "XtaAam6"
        Me.MonthlyRatesV6.Size = New System.Drawing.Size(656, 96)
        Me.MonthlyRatesV6.TabIndex = 52
        '
        'MonthlyRatesV4
        '
        Me.MonthlyRatesV4.Data = CType(resources.GetObject("XtaAam4.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MonthlyRatesV4.Location = New System.Drawing.Point(8, 224)
        Me.MonthlyRatesV4.Name = "XtaAam4"
        Me.MonthlyRatesV4.Size = New System.Drawing.Size(328, 80)
        Me.MonthlyRatesV4.TabIndex = 53
        '
        'RateConversionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(745, 430)
        Me.ControlBox = False
        Me.Controls.Add(Me.MonthlyRatesV4)
        Me.Controls.Add(Me.MonthlyRatesV6)
        Me.Controls.Add(Me.MonthlyRatesV5)
        Me.Controls.Add(Me.RateTableV6Top)
        Me.Controls.Add(Me.RateTableV5Top)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "xxv1"
        Me.ShowInTaskbar = False
        CType(Me.RateTableV5Top, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RateTableV6Top, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthlyRatesV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthlyRatesV6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthlyRatesV4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RateTableV5Top As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents RateTableV6Top As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents MonthlyRatesV5 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents MonthlyRatesV6 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents MonthlyRatesV4 As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
