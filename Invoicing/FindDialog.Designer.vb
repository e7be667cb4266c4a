<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindDialog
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
        Me.TxtFnd1 = New System.Windows.Forms.TextBox()
        Me.LblFnd1 = New System.Windows.Forms.Label()
        Me.ChkFzy1 = New System.Windows.Forms.CheckBox()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.XplBak1.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.TxtFnd1)
        Me.XplBak1.Controls.Add(Me.LblFnd1)
        Me.XplBak1.Controls.Add(Me.ChkFzy1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.RadialOuter, GrapeCity.Win.Common.GradientDirection.Custom, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(368, 168)
        Me.XplBak1.TabIndex = 50
        '
        'LblFnd1
        '
        Me.LblFnd1.BackColor = System.Drawing.Color.Transparent
        Me.LblFnd1.ForeColor = System.Drawing.Color.White
        Me.LblFnd1.Location = New System.Drawing.Point(16, 80)
        Me.LblFnd1.Name = "LblFnd1"
        Me.LblFnd1.Size = New System.Drawing.Size(88, 22)
        Me.LblFnd1.TabIndex = 44
        Me.LblFnd1.Text = "検索文字列："
        Me.LblFnd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtFnd1
        '
        Me.TxtFnd1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtFnd1.Location = New System.Drawing.Point(104, 80)
        Me.TxtFnd1.MaxLength = 100
        Me.TxtFnd1.Name = "TxtFnd1"
        Me.TxtFnd1.Size = New System.Drawing.Size(240, 22)
        Me.TxtFnd1.TabIndex = 45
        '
        'ChkFzy1
        '
        Me.ChkFzy1.BackColor = System.Drawing.Color.Transparent
        Me.ChkFzy1.ForeColor = System.Drawing.Color.White
        Me.ChkFzy1.Location = New System.Drawing.Point(104, 108)
        Me.ChkFzy1.Name = "ChkFzy1"
        Me.ChkFzy1.Size = New System.Drawing.Size(240, 22)
        Me.ChkFzy1.TabIndex = 46
        Me.ChkFzy1.Text = "あいまい検索"
        Me.ChkFzy1.UseVisualStyleBackColor = False
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(368, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Location = New System.Drawing.Point(8, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 47
        Me.BtnEnt1.Text = "検索"
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'BtnEsc1
        '
        Me.BtnEsc1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnEsc1.Location = New System.Drawing.Point(112, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 48
        Me.BtnEsc1.Text = "取消"
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'XlbBtm1
        '
        Me.XlbBtm1.BackColor = System.Drawing.Color.MidnightBlue
        Me.XlbBtm1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XlbBtm1.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbBtm1.ForeColor = System.Drawing.Color.White
        Me.XlbBtm1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 144)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(368, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.Text = "検索する文字列を入力してください。"
        Me.XlbBtm1.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.XlbBtm1.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'FindDialog
        '
        Me.AcceptButton = Me.BtnEnt1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnEsc1
        Me.ClientSize = New System.Drawing.Size(384, 184)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindDialog"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        Me.XplBak1.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents TxtFnd1 As System.Windows.Forms.TextBox
    Friend WithEvents LblFnd1 As System.Windows.Forms.Label
    Friend WithEvents ChkFzy1 As System.Windows.Forms.CheckBox
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
End Class
