<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupChangeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupChangeForm))
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.BtnGrp1 = New System.Windows.Forms.Button
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.ProgressBar = New GrapeCity.Win.Bars.GcProgressBar
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.PnlTop1.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnGrp1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(961, 48)
        Me.PnlTop1.TabIndex = 1
        '
        'BtnGrp1
        '
        Me.BtnGrp1.Image = CType(resources.GetObject("BtnGrp1.Image"), System.Drawing.Image)
        Me.BtnGrp1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnGrp1.Location = New System.Drawing.Point(8, 4)
        Me.BtnGrp1.Name = "BtnGrp1"
        Me.BtnGrp1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnGrp1.Size = New System.Drawing.Size(128, 40)
        Me.BtnGrp1.TabIndex = 20
        Me.BtnGrp1.Text = "グループ変更"
        Me.BtnGrp1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnGrp1.UseVisualStyleBackColor = True
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.ProgressBar)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(0, 370)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(961, 24)
        Me.BottomPanel.TabIndex = 17
        '
        'ProgressBar
        '
        Me.ProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ProgressBar.DisplayTextFormat = ""
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(961, 6)
        Me.ProgressBar.TabIndex = 17
        Me.ProgressBar.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaAas1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(16, 61)
        Me.DataSheet.Name = "DataSheet"
        Me.DataSheet.Size = New System.Drawing.Size(928, 272)
        Me.DataSheet.TabIndex = 18
        '
        'GroupChangeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(961, 394)
        Me.ControlBox = False
        Me.Controls.Add(Me.DataSheet)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.PnlTop1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "GroupChangeForm"
        Me.PnlTop1.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnGrp1 As System.Windows.Forms.Button
    Friend WithEvents BottomPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar As GrapeCity.Win.Bars.GcProgressBar
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
