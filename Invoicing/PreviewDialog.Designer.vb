<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewDialog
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
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer()
        Me.XpvPrv1 = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnPrt1 = New System.Windows.Forms.Button()
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.XpdPrv1 = New C1.C1Preview.C1PrintDocument()
        Me.XplBak1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.XpvPrv1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.RadialOuter, GrapeCity.Win.Common.GradientDirection.Custom, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(784, 560)
        Me.XplBak1.TabIndex = 50
        '
        'XpvPrv1
        '
        Me.XpvPrv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XpvPrv1.Location = New System.Drawing.Point(0, 56)
        Me.XpvPrv1.Name = "XpvPrv1"
        Me.XpvPrv1.Size = New System.Drawing.Size(784, 480)
        Me.XpvPrv1.TabIndex = 1
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnPrt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(784, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnPrt1
        '
        Me.BtnPrt1.Location = New System.Drawing.Point(8, 8)
        Me.BtnPrt1.Name = "BtnPrt1"
        Me.BtnPrt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnPrt1.TabIndex = 47
        Me.BtnPrt1.Text = "印刷(&P)"
        Me.BtnPrt1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Location = New System.Drawing.Point(112, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(96, 40)
        Me.BtnClo1.TabIndex = 48
        Me.BtnClo1.Text = "閉じる"
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'XlbBtm1
        '
        Me.XlbBtm1.BackColor = System.Drawing.Color.MidnightBlue
        Me.XlbBtm1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XlbBtm1.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbBtm1.ForeColor = System.Drawing.Color.White
        Me.XlbBtm1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 536)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(784, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.Text = "印刷する場合は［印刷］を押してください。"
        Me.XlbBtm1.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.XlbBtm1.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'PreviewDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(800, 576)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MinimizeBox = False
        Me.Name = "PreviewDialog"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents XpvPrv1 As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnPrt1 As System.Windows.Forms.Button
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents XpdPrv1 As C1.C1Preview.C1PrintDocument
End Class
