<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FourthStepDialog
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
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnLic1 = New System.Windows.Forms.Button()
        Me.BtnMan1 = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.LblExp1 = New System.Windows.Forms.Label()
        Me.XplBak1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.LblExp1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.RadialOuter, GrapeCity.Win.Common.GradientDirection.Custom, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(424, 208)
        Me.XplBak1.TabIndex = 50
        '
        'LblExp1
        '
        Me.LblExp1.BackColor = System.Drawing.Color.Transparent
        Me.LblExp1.ForeColor = System.Drawing.Color.White
        Me.LblExp1.Location = New System.Drawing.Point(16, 72)
        Me.LblExp1.Name = "LblExp1"
        Me.LblExp1.Size = New System.Drawing.Size(392, 96)
        Me.LblExp1.TabIndex = 44
        Me.LblExp1.Text = "どこでも『見積番』を使用するには、ライセンスファイル（dko1.lic）が必要です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "［ライセンス登録］で、お手元のライセンスファイルを指定してください。内容は［説明ページ］でご確認いただけます。"
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnLic1)
        Me.PnlTop1.Controls.Add(Me.BtnMan1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(424, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnLic1
        '
        Me.BtnLic1.Location = New System.Drawing.Point(8, 8)
        Me.BtnLic1.Name = "BtnLic1"
        Me.BtnLic1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnLic1.Size = New System.Drawing.Size(112, 40)
        Me.BtnLic1.TabIndex = 47
        Me.BtnLic1.Text = "ライセンス登録"
        Me.BtnLic1.UseVisualStyleBackColor = True
        '
        'BtnMan1
        '
        Me.BtnMan1.Location = New System.Drawing.Point(128, 8)
        Me.BtnMan1.Name = "BtnMan1"
        Me.BtnMan1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnMan1.Size = New System.Drawing.Size(112, 40)
        Me.BtnMan1.TabIndex = 48
        Me.BtnMan1.Text = "説明ページ"
        Me.BtnMan1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Location = New System.Drawing.Point(248, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(112, 40)
        Me.BtnClo1.TabIndex = 49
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
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 184)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(424, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.Text = "ライセンスファイルを登録してください。"
        Me.XlbBtm1.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.XlbBtm1.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'FourthStepDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(440, 224)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FourthStepDialog"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        Me.XplBak1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnLic1 As System.Windows.Forms.Button
    Friend WithEvents BtnMan1 As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents LblExp1 As System.Windows.Forms.Label
End Class
