<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EstimateForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EstimateForm))
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BtnCptA = New System.Windows.Forms.Button()
        Me.RemoveRecalcButton = New System.Windows.Forms.Button()
        Me.BtnDelK = New System.Windows.Forms.Button()
        Me.BottomPanel.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.BtnDelK)
        Me.BottomPanel.Controls.Add(Me.RemoveRecalcButton)
        Me.BottomPanel.Controls.Add(Me.BtnCptA)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 312)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(979, 41)
        Me.BottomPanel.TabIndex = 1
        Me.BottomPanel.Visible = False
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaAam1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(8, 8)
        Me.DataSheet.Name = "XtaAam1"
        Me.DataSheet.Size = New System.Drawing.Size(952, 248)
        Me.DataSheet.TabIndex = 3
        '
        'BtnCptA
        '
        Me.BtnCptA.Location = New System.Drawing.Point(16, 8)
        Me.BtnCptA.Name = "BtnCptA"
        Me.BtnCptA.Size = New System.Drawing.Size(136, 24)
        Me.BtnCptA.TabIndex = 0
        Me.BtnCptA.Text = "組込費付加再計算"
        Me.BtnCptA.UseVisualStyleBackColor = True
        '
        'RemoveRecalcButton
        '
        Me.RemoveRecalcButton.Location = New System.Drawing.Point(168, 8)
        Me.RemoveRecalcButton.Name = "RemoveRecalcButton"
        Me.RemoveRecalcButton.Size = New System.Drawing.Size(136, 24)
        Me.RemoveRecalcButton.TabIndex = 1
        Me.RemoveRecalcButton.Text = "組込費除去再計算"
        Me.RemoveRecalcButton.UseVisualStyleBackColor = True
        '
        'BtnDelK
        '
        Me.BtnDelK.Location = New System.Drawing.Point(320, 8)
        Me.BtnDelK.Name = "BtnDelK"
        Me.BtnDelK.Size = New System.Drawing.Size(136, 24)
        Me.BtnDelK.TabIndex = 2
        Me.BtnDelK.Text = "組込費一括削除"
        Me.BtnDelK.UseVisualStyleBackColor = True
        '
        'EstimateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(979, 353)
        Me.ControlBox = False
        Me.Controls.Add(Me.DataSheet)
        Me.Controls.Add(Me.BottomPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EstimateForm"
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnDelK As System.Windows.Forms.Button
    Friend WithEvents RemoveRecalcButton As System.Windows.Forms.Button
    Friend WithEvents BtnCptA As System.Windows.Forms.Button
End Class
