<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageRangeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageRangeForm))
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer()
        Me.NumPgeS = New System.Windows.Forms.NumericUpDown()
        Me.LblPgeS = New System.Windows.Forms.Label()
        Me.NumPge1 = New System.Windows.Forms.NumericUpDown()
        Me.LblPge1 = New System.Windows.Forms.Label()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.XplBak1.SuspendLayout()
        CType(Me.NumPgeS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumPge1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.NumPgeS)
        Me.XplBak1.Controls.Add(Me.LblPgeS)
        Me.XplBak1.Controls.Add(Me.NumPge1)
        Me.XplBak1.Controls.Add(Me.LblPge1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.RadialOuter, GrapeCity.Win.Common.GradientDirection.Custom, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(216, 168)
        Me.XplBak1.TabIndex = 50
        '
        'NumPgeS
        '
        Me.NumPgeS.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumPgeS.Location = New System.Drawing.Point(112, 104)
        Me.NumPgeS.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumPgeS.Name = "NumPgeS"
        Me.NumPgeS.Size = New System.Drawing.Size(72, 22)
        Me.NumPgeS.TabIndex = 47
        Me.NumPgeS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumPgeS.ThousandsSeparator = True
        '
        'LblPgeS
        '
        Me.LblPgeS.BackColor = System.Drawing.Color.Transparent
        Me.LblPgeS.ForeColor = System.Drawing.Color.White
        Me.LblPgeS.Location = New System.Drawing.Point(24, 104)
        Me.LblPgeS.Name = "LblPgeS"
        Me.LblPgeS.Size = New System.Drawing.Size(88, 22)
        Me.LblPgeS.TabIndex = 46
        Me.LblPgeS.Text = "ページ数："
        Me.LblPgeS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumPge1
        '
        Me.NumPge1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumPge1.Location = New System.Drawing.Point(112, 72)
        Me.NumPge1.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumPge1.Name = "NumPge1"
        Me.NumPge1.Size = New System.Drawing.Size(72, 22)
        Me.NumPge1.TabIndex = 45
        Me.NumPge1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumPge1.ThousandsSeparator = True
        '
        'LblPge1
        '
        Me.LblPge1.BackColor = System.Drawing.Color.Transparent
        Me.LblPge1.ForeColor = System.Drawing.Color.White
        Me.LblPge1.Location = New System.Drawing.Point(24, 72)
        Me.LblPge1.Name = "LblPge1"
        Me.LblPge1.Size = New System.Drawing.Size(88, 22)
        Me.LblPge1.TabIndex = 44
        Me.LblPge1.Text = "開始ページ："
        Me.LblPge1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(216, 56)
        Me.PnlTop1.TabIndex = 43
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
        Me.XlbBtm1.Size = New System.Drawing.Size(216, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.Text = "数値指定してください。"
        Me.XlbBtm1.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.XlbBtm1.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'BtnEsc1
        '
        Me.BtnEsc1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(112, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 48
        Me.BtnEsc1.Text = "取消"
        Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"), System.Drawing.Image)
        Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnt1.Location = New System.Drawing.Point(8, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 47
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'PageRangeForm
        '
        Me.AcceptButton = Me.BtnEnt1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnEsc1
        Me.ClientSize = New System.Drawing.Size(295, 204)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PageRangeForm"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        CType(Me.NumPgeS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumPge1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents NumPge1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblPge1 As System.Windows.Forms.Label
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents NumPgeS As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblPgeS As System.Windows.Forms.Label
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
End Class
