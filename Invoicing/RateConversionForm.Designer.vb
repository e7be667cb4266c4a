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
        Me.CustomerMasterV5Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.CustomerMasterV6Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.DetailMasterV5Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.DetailMasterV6Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.DetailMasterV4Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        CType(Me.CustomerMasterV5Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerMasterV6Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailMasterV5Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailMasterV6Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailMasterV4Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerMasterV5Sheet
        '
        Me.CustomerMasterV5Sheet.Data = CType(resources.GetObject("XtaAao5.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerMasterV5Sheet.Location = New System.Drawing.Point(8, 16)
        Me.CustomerMasterV5Sheet.Name = "XtaAao5"
        Me.CustomerMasterV5Sheet.Size = New System.Drawing.Size(256, 80)
        Me.CustomerMasterV5Sheet.TabIndex = 0
        '
        'CustomerMasterV6Sheet
        '
        Me.CustomerMasterV6Sheet.Data = CType(resources.GetObject("XtaAao6.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerMasterV6Sheet.Location = New System.Drawing.Point(8, 104)
        Me.CustomerMasterV6Sheet.Name = "XtaAao6"
        Me.CustomerMasterV6Sheet.Size = New System.Drawing.Size(447, 96)
        Me.CustomerMasterV6Sheet.TabIndex = 50
        '
        'DetailMasterV5Sheet
        '
        Me.DetailMasterV5Sheet.Data = CType(resources.GetObject("XtaAam5.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DetailMasterV5Sheet.Location = New System.Drawing.Point(360, 224)
        Me.DetailMasterV5Sheet.Name = "XtaAam5"
        Me.DetailMasterV5Sheet.Size = New System.Drawing.Size(360, 80)
        Me.DetailMasterV5Sheet.TabIndex = 51
        '
        'DetailMasterV6Sheet
        '
        Me.DetailMasterV6Sheet.Data = CType(resources.GetObject("XtaAam6.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DetailMasterV6Sheet.Location = New System.Drawing.Point(8, 312)
        Me.DetailMasterV6Sheet.Name = "XtaAam6"
        Me.DetailMasterV6Sheet.Size = New System.Drawing.Size(656, 96)
        Me.DetailMasterV6Sheet.TabIndex = 52
        '
        'DetailMasterV4Sheet
        '
        Me.DetailMasterV4Sheet.Data = CType(resources.GetObject("XtaAam4.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DetailMasterV4Sheet.Location = New System.Drawing.Point(8, 224)
        Me.DetailMasterV4Sheet.Name = "XtaAam4"
        Me.DetailMasterV4Sheet.Size = New System.Drawing.Size(328, 80)
        Me.DetailMasterV4Sheet.TabIndex = 53
        '
        'RateConversionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(745, 430)
        Me.ControlBox = False
        Me.Controls.Add(Me.DetailMasterV4Sheet)
        Me.Controls.Add(Me.DetailMasterV6Sheet)
        Me.Controls.Add(Me.DetailMasterV5Sheet)
        Me.Controls.Add(Me.CustomerMasterV6Sheet)
        Me.Controls.Add(Me.CustomerMasterV5Sheet)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "xxv1"
        Me.ShowInTaskbar = False
        CType(Me.CustomerMasterV5Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerMasterV6Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailMasterV5Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailMasterV6Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailMasterV4Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CustomerMasterV5Sheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents CustomerMasterV6Sheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DetailMasterV5Sheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DetailMasterV6Sheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DetailMasterV4Sheet As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
