<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintSettingsForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer
        Me.SettingsTabs = New GrapeCity.Win.Containers.GcTabControl
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage
        Me.LocalSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage
        Me.FormatSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.SelectSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage
        Me.ListSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage
        Me.BudgetSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage5 = New GrapeCity.Win.Containers.GcTabPage
        Me.InvoiceSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.HelpButton = New System.Windows.Forms.Button
        Me.PreviewButton = New System.Windows.Forms.Button
        Me.BtnPst1 = New System.Windows.Forms.Button
        Me.CopyButton = New System.Windows.Forms.Button
        Me.BtnOut1 = New System.Windows.Forms.Button
        Me.BtnInn1 = New System.Windows.Forms.Button
        Me.BtnRst1 = New System.Windows.Forms.Button
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.BtnSve1 = New System.Windows.Forms.Button
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.ColorPickDialog = New System.Windows.Forms.ColorDialog
        Me.FontPickDialog = New System.Windows.Forms.FontDialog
        Me.MainContainer.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.FormatSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LeftPanel.SuspendLayout()
        CType(Me.SelectSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.ListSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage4.SuspendLayout()
        CType(Me.BudgetSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage5.SuspendLayout()
        CType(Me.InvoiceSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.SettingsTabs)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(2, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(904, 608)
        Me.MainContainer.TabIndex = 43
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Appearance = CType(14, GrapeCity.Win.Containers.TabAppearance)
        Me.SettingsTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingsTabs.HotTrack = True
        Me.SettingsTabs.HotTrackEffect = CType(2, GrapeCity.Win.Containers.HotTrackEffect)
        Me.SettingsTabs.Location = New System.Drawing.Point(8, 72)
        Me.SettingsTabs.Name = "SettingsTabs"
        Me.SettingsTabs.Size = New System.Drawing.Size(872, 504)
        Me.SettingsTabs.SizeMode = CType(1, GrapeCity.Win.Containers.TabSizeMode)
        Me.SettingsTabs.TabIndex = 44
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage1)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage2)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage3)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage4)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage5)
        Me.SettingsTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(140, 21))
        Me.SettingsTabs.TransparentBackground = True
        Me.SettingsTabs.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.LocalSheet)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Size = New System.Drawing.Size(864, 475)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "ローカル設定(&L)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'LocalSheet
        '
        Me.LocalSheet.Data = CType(resources.GetObject("XtaLcl1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.LocalSheet.Location = New System.Drawing.Point(8, 0)
        Me.LocalSheet.Name = "LocalSheet"
        Me.LocalSheet.Size = New System.Drawing.Size(776, 464)
        Me.LocalSheet.TabIndex = 2
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.FormatSheet)
        Me.GcTabPage2.Controls.Add(Me.LeftPanel)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Size = New System.Drawing.Size(864, 475)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "印刷書式設定(&F)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'FormatSheet
        '
        Me.FormatSheet.Data = CType(resources.GetObject("XtaPrf1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.FormatSheet.Location = New System.Drawing.Point(104, 8)
        Me.FormatSheet.Name = "FormatSheet"
        Me.FormatSheet.Size = New System.Drawing.Size(752, 456)
        Me.FormatSheet.TabIndex = 47
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.SelectSheet)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(3, 3)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(94, 469)
        Me.LeftPanel.TabIndex = 46
        '
        'SelectSheet
        '
        Me.SelectSheet.Data = CType(resources.GetObject("XtaSel1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.SelectSheet.Location = New System.Drawing.Point(0, 8)
        Me.SelectSheet.Name = "SelectSheet"
        Me.SelectSheet.Size = New System.Drawing.Size(94, 448)
        Me.SelectSheet.TabIndex = 46
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.ListSheet)
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Size = New System.Drawing.Size(864, 475)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "印刷一覧設定(&T)"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'ListSheet
        '
        Me.ListSheet.Data = CType(resources.GetObject("XtaIti1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ListSheet.Location = New System.Drawing.Point(8, 8)
        Me.ListSheet.Name = "ListSheet"
        Me.ListSheet.Size = New System.Drawing.Size(816, 456)
        Me.ListSheet.TabIndex = 48
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.BudgetSheet)
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Size = New System.Drawing.Size(864, 475)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "実行予算書設定(&Z)"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'BudgetSheet
        '
        Me.BudgetSheet.Data = CType(resources.GetObject("XtaZik1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.BudgetSheet.Location = New System.Drawing.Point(8, 8)
        Me.BudgetSheet.Name = "BudgetSheet"
        Me.BudgetSheet.Size = New System.Drawing.Size(816, 456)
        Me.BudgetSheet.TabIndex = 49
        '
        'GcTabPage5
        '
        Me.GcTabPage5.Controls.Add(Me.InvoiceSheet)
        Me.GcTabPage5.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage5.Name = "GcTabPage5"
        Me.GcTabPage5.Size = New System.Drawing.Size(864, 475)
        Me.GcTabPage5.TabIndex = 4
        Me.GcTabPage5.Text = "合計請求書設定(&B)"
        Me.GcTabPage5.UseVisualStyleBackColor = True
        '
        'InvoiceSheet
        '
        Me.InvoiceSheet.Data = CType(resources.GetObject("XtaBil1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.InvoiceSheet.Location = New System.Drawing.Point(8, 8)
        Me.InvoiceSheet.Name = "InvoiceSheet"
        Me.InvoiceSheet.Size = New System.Drawing.Size(824, 456)
        Me.InvoiceSheet.TabIndex = 48
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.PreviewButton)
        Me.PnlTop1.Controls.Add(Me.BtnPst1)
        Me.PnlTop1.Controls.Add(Me.CopyButton)
        Me.PnlTop1.Controls.Add(Me.BtnOut1)
        Me.PnlTop1.Controls.Add(Me.BtnInn1)
        Me.PnlTop1.Controls.Add(Me.BtnRst1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(904, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(856, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 63
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(728, 8)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Size = New System.Drawing.Size(108, 40)
        Me.PreviewButton.TabIndex = 53
        Me.PreviewButton.Text = "プレビュ(&V)"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'BtnPst1
        '
        Me.BtnPst1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPst1.Location = New System.Drawing.Point(624, 16)
        Me.BtnPst1.Name = "BtnPst1"
        Me.BtnPst1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPst1.Size = New System.Drawing.Size(88, 32)
        Me.BtnPst1.TabIndex = 52
        Me.BtnPst1.Text = "貼付(&P)"
        Me.BtnPst1.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CopyButton.Location = New System.Drawing.Point(536, 16)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CopyButton.Size = New System.Drawing.Size(88, 32)
        Me.CopyButton.TabIndex = 51
        Me.CopyButton.Text = "コピー(&C)"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'BtnOut1
        '
        Me.BtnOut1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnOut1.Location = New System.Drawing.Point(344, 16)
        Me.BtnOut1.Name = "BtnOut1"
        Me.BtnOut1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnOut1.Size = New System.Drawing.Size(88, 32)
        Me.BtnOut1.TabIndex = 49
        Me.BtnOut1.Text = "出力(&O)"
        Me.BtnOut1.UseVisualStyleBackColor = True
        '
        'BtnInn1
        '
        Me.BtnInn1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnInn1.Location = New System.Drawing.Point(432, 16)
        Me.BtnInn1.Name = "BtnInn1"
        Me.BtnInn1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnInn1.Size = New System.Drawing.Size(88, 32)
        Me.BtnInn1.TabIndex = 50
        Me.BtnInn1.Text = "入力(&I)"
        Me.BtnInn1.UseVisualStyleBackColor = True
        '
        'BtnRst1
        '
        Me.BtnRst1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRst1.Location = New System.Drawing.Point(240, 16)
        Me.BtnRst1.Name = "BtnRst1"
        Me.BtnRst1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnRst1.Size = New System.Drawing.Size(88, 32)
        Me.BtnRst1.TabIndex = 48
        Me.BtnRst1.Text = "リセット(&R)"
        Me.BtnRst1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(120, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnSve1
        '
        Me.BtnSve1.Image = CType(resources.GetObject("BtnSve1.Image"), System.Drawing.Image)
        Me.BtnSve1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve1.Location = New System.Drawing.Point(8, 8)
        Me.BtnSve1.Name = "BtnSve1"
        Me.BtnSve1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve1.Size = New System.Drawing.Size(108, 40)
        Me.BtnSve1.TabIndex = 41
        Me.BtnSve1.Text = "保存(&S)"
        Me.BtnSve1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BottomLabel.Location = New System.Drawing.Point(0, 584)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(904, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'PrintSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 617)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "PrintSettingsForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.SettingsTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.FormatSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LeftPanel.ResumeLayout(False)
        CType(Me.SelectSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        CType(Me.ListSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage4.ResumeLayout(False)
        CType(Me.BudgetSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage5.ResumeLayout(False)
        CType(Me.InvoiceSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents SettingsTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage5 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents BtnPst1 As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents BtnOut1 As System.Windows.Forms.Button
    Friend WithEvents BtnInn1 As System.Windows.Forms.Button
    Friend WithEvents BtnRst1 As System.Windows.Forms.Button
    Friend WithEvents LocalSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents FormatSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents SelectSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents ColorPickDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents FontPickDialog As System.Windows.Forms.FontDialog
    Friend WithEvents ListSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BudgetSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents InvoiceSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents HelpButton As System.Windows.Forms.Button
End Class
