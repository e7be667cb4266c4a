<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiDetailSelectForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiDetailSelectForm))
        Me.BodyContainer = New GrapeCity.Win.Containers.GcContainer
        Me.DetailSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.BtnAll2 = New System.Windows.Forms.Button
        Me.BtnAll1 = New System.Windows.Forms.Button
        Me.BtnEsc1 = New System.Windows.Forms.Button
        Me.BtnEnt1 = New System.Windows.Forms.Button
        Me.StatusLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.HelpButton = New System.Windows.Forms.Button
        Me.BodyContainer.SuspendLayout()
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BodyContainer
        '
        Me.BodyContainer.Controls.Add(Me.DetailSheet)
        Me.BodyContainer.Controls.Add(Me.PnlTop1)
        Me.BodyContainer.Controls.Add(Me.StatusLabel)
        Me.BodyContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.ForwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BodyContainer.Location = New System.Drawing.Point(8, 8)
        Me.BodyContainer.Name = "BodyContainer"
        Me.BodyContainer.Size = New System.Drawing.Size(944, 360)
        Me.BodyContainer.TabIndex = 45
        '
        'DetailSheet
        '
        Me.DetailSheet.Data = CType(resources.GetObject("XtaAam1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DetailSheet.Location = New System.Drawing.Point(8, 64)
        Me.DetailSheet.Name = "DetailSheet"
        Me.DetailSheet.Size = New System.Drawing.Size(920, 248)
        Me.DetailSheet.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnAll2)
        Me.PnlTop1.Controls.Add(Me.BtnAll1)
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(944, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnAll2
        '
        Me.BtnAll2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll2.Location = New System.Drawing.Point(336, 16)
        Me.BtnAll2.Name = "BtnAll2"
        Me.BtnAll2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll2.Size = New System.Drawing.Size(96, 32)
        Me.BtnAll2.TabIndex = 48
        Me.BtnAll2.Text = "全解除(&R)"
        Me.BtnAll2.UseVisualStyleBackColor = True
        '
        'BtnAll1
        '
        Me.BtnAll1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll1.Location = New System.Drawing.Point(232, 16)
        Me.BtnAll1.Name = "BtnAll1"
        Me.BtnAll1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll1.Size = New System.Drawing.Size(96, 32)
        Me.BtnAll1.TabIndex = 47
        Me.BtnAll1.Text = "全選択(&S)"
        Me.BtnAll1.UseVisualStyleBackColor = True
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
        Me.BtnEsc1.TabIndex = 46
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
        Me.BtnEnt1.TabIndex = 45
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Horizontal, GrapeCity.Win.Common.GradientDirection.Forward, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.StatusLabel.Location = New System.Drawing.Point(0, 336)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(944, 24)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.StatusLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(896, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 49
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'MultiDetailSelectForm
        '
        Me.AcceptButton = Me.BtnEnt1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnEsc1
        Me.ClientSize = New System.Drawing.Size(964, 385)
        Me.Controls.Add(Me.BodyContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "MultiDetailSelectForm"
        Me.ShowInTaskbar = False
        Me.BodyContainer.ResumeLayout(False)
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BodyContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnAll2 As System.Windows.Forms.Button
    Friend WithEvents BtnAll1 As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents DetailSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents HelpButton As System.Windows.Forms.Button
End Class
