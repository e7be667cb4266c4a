<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintOptionsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintOptionsForm))
        Me.OptionsPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.PdfHighlightLabel = New System.Windows.Forms.Label()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.PreviewHighlightLabel = New System.Windows.Forms.Label()
        Me.BtnPrt1 = New System.Windows.Forms.Button()
        Me.PrintHighlightLabel = New System.Windows.Forms.Label()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.XtaNum1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.KindSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PageRangeCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionsPanel.SuspendLayout()
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KindSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.PageRangeCheckBox)
        Me.OptionsPanel.Controls.Add(Me.HelpButton)
        Me.OptionsPanel.Controls.Add(Me.PdfButton)
        Me.OptionsPanel.Controls.Add(Me.PdfHighlightLabel)
        Me.OptionsPanel.Controls.Add(Me.PreviewButton)
        Me.OptionsPanel.Controls.Add(Me.PreviewHighlightLabel)
        Me.OptionsPanel.Controls.Add(Me.BtnPrt1)
        Me.OptionsPanel.Controls.Add(Me.PrintHighlightLabel)
        Me.OptionsPanel.Controls.Add(Me.BtnEsc1)
        Me.OptionsPanel.Controls.Add(Me.XtaNum1)
        Me.OptionsPanel.Controls.Add(Me.KindSheet)
        Me.OptionsPanel.Controls.Add(Me.BottomLabel)
        Me.OptionsPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Tile, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.OptionsPanel.Location = New System.Drawing.Point(8, 16)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(552, 408)
        Me.OptionsPanel.TabIndex = 47
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(504, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 64
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'PdfButton
        '
        Me.PdfButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PdfButton.ForeColor = System.Drawing.Color.Black
        Me.PdfButton.Image = CType(resources.GetObject("BtnPdf1.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.Location = New System.Drawing.Point(224, 320)
        Me.PdfButton.Name = "PdfButton"
        Me.PdfButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PdfButton.Size = New System.Drawing.Size(128, 40)
        Me.PdfButton.TabIndex = 5
        Me.PdfButton.Text = "ＰＤＦ出力(&F)"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'PdfHighlightLabel
        '
        Me.PdfHighlightLabel.BackColor = System.Drawing.Color.Maroon
        Me.PdfHighlightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PdfHighlightLabel.Location = New System.Drawing.Point(220, 316)
        Me.PdfHighlightLabel.Name = "HighlightLabel3"
        Me.PdfHighlightLabel.Size = New System.Drawing.Size(136, 48)
        Me.PdfHighlightLabel.TabIndex = 13
        '
        'PreviewButton
        '
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(360, 248)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Size = New System.Drawing.Size(112, 48)
        Me.PreviewButton.TabIndex = 4
        Me.PreviewButton.Text = "プレビュ(&V)"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'PreviewHighlightLabel
        '
        Me.PreviewHighlightLabel.BackColor = System.Drawing.Color.Maroon
        Me.PreviewHighlightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewHighlightLabel.Location = New System.Drawing.Point(356, 244)
        Me.PreviewHighlightLabel.Name = "HighlightLabel2"
        Me.PreviewHighlightLabel.Size = New System.Drawing.Size(120, 56)
        Me.PreviewHighlightLabel.TabIndex = 11
        '
        'BtnPrt1
        '
        Me.BtnPrt1.Image = CType(resources.GetObject("BtnPrt1.Image"), System.Drawing.Image)
        Me.BtnPrt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrt1.Location = New System.Drawing.Point(360, 192)
        Me.BtnPrt1.Name = "BtnPrt1"
        Me.BtnPrt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt1.Size = New System.Drawing.Size(112, 48)
        Me.BtnPrt1.TabIndex = 3
        Me.BtnPrt1.Text = "印刷(&P)"
        Me.BtnPrt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrt1.UseVisualStyleBackColor = True
        '
        'PrintHighlightLabel
        '
        Me.PrintHighlightLabel.BackColor = System.Drawing.Color.Maroon
        Me.PrintHighlightLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrintHighlightLabel.Location = New System.Drawing.Point(356, 188)
        Me.PrintHighlightLabel.Name = "HighlightLabel1"
        Me.PrintHighlightLabel.Size = New System.Drawing.Size(120, 56)
        Me.PrintHighlightLabel.TabIndex = 10
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(376, 320)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 9
        Me.BtnEsc1.Text = "取消"
        Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'XtaNum1
        '
        Me.XtaNum1.Data = CType(resources.GetObject("XtaNum1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaNum1.Location = New System.Drawing.Point(192, 24)
        Me.XtaNum1.Name = "XtaNum1"
        Me.XtaNum1.Size = New System.Drawing.Size(284, 140)
        Me.XtaNum1.TabIndex = 2
        '
        'KindSheet
        '
        Me.KindSheet.Data = CType(resources.GetObject("XtaKnd1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.KindSheet.Location = New System.Drawing.Point(24, 24)
        Me.KindSheet.Name = "KindSheet"
        Me.KindSheet.Size = New System.Drawing.Size(142, 307)
        Me.KindSheet.TabIndex = 1
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.[Default], System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BottomLabel.Location = New System.Drawing.Point(0, 384)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(552, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        '
        'PageRangeCheckBox
        '
        Me.PageRangeCheckBox.AutoSize = True
        Me.PageRangeCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.PageRangeCheckBox.ForeColor = System.Drawing.Color.White
        Me.PageRangeCheckBox.Location = New System.Drawing.Point(40, 344)
        Me.PageRangeCheckBox.Name = "PageRangeCheckBox"
        Me.PageRangeCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.PageRangeCheckBox.TabIndex = 65
        Me.PageRangeCheckBox.Text = "「ページ指定」する"
        Me.PageRangeCheckBox.UseVisualStyleBackColor = False
        Me.PageRangeCheckBox.Visible = False
        '
        'PrintOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 447)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintOptionsForm"
        Me.ShowInTaskbar = False
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KindSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OptionsPanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents KindSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaNum1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnPrt1 As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents PrintHighlightLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewHighlightLabel As System.Windows.Forms.Label
    Friend WithEvents PdfHighlightLabel As System.Windows.Forms.Label
    Friend WithEvents PdfButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents PageRangeCheckBox As System.Windows.Forms.CheckBox
End Class
