<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.BackContainer = New GrapeCity.Win.Containers.GcContainer
        Me.WarningLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.OsLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.VersionPanel = New GrapeCity.Win.Containers.GcContainer
        Me.IconPicture = New System.Windows.Forms.PictureBox
        Me.MicrosoftCopyrightLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.CopyrightLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.TrialPicture = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.NameLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.VersionSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.BackContainer.SuspendLayout()
        Me.VersionPanel.SuspendLayout()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrialPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VersionSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackContainer
        '
        Me.BackContainer.Controls.Add(Me.WarningLabel)
        Me.BackContainer.Controls.Add(Me.OsLabel)
        Me.BackContainer.Controls.Add(Me.VersionPanel)
        Me.BackContainer.Controls.Add(Me.VersionSheet)
        Me.BackContainer.Controls.Add(Me.TopPanel)
        Me.BackContainer.Controls.Add(Me.BottomLabel)
        Me.BackContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(2, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BackContainer.Location = New System.Drawing.Point(16, 16)
        Me.BackContainer.Name = "BackContainer"
        Me.BackContainer.Size = New System.Drawing.Size(624, 608)
        Me.BackContainer.TabIndex = 48
        '
        'WarningLabel
        '
        Me.WarningLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.WarningLabel.ForeColor = System.Drawing.Color.Silver
        Me.WarningLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(3, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)), System.Drawing.Color.Black)
        Me.WarningLabel.Location = New System.Drawing.Point(16, 544)
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.Size = New System.Drawing.Size(592, 32)
        Me.WarningLabel.TabIndex = 52
        Me.WarningLabel.Text = "この製品は日本国著作権法及び国際条約により保護されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この製品の全部または一部を無断で複製したり、無断で複製物を頒布する" & _
            "と、著作権の侵害となりますのでご注意ください。"
        Me.WarningLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.WarningLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        Me.WarningLabel.WrapMode = CType(2, GrapeCity.Win.Common.TextWrapMode)
        '
        'OsLabel
        '
        Me.OsLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OsLabel.ForeColor = System.Drawing.Color.White
        Me.OsLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.OsLabel.Location = New System.Drawing.Point(16, 496)
        Me.OsLabel.Name = "OsLabel"
        Me.OsLabel.Size = New System.Drawing.Size(592, 35)
        Me.OsLabel.TabIndex = 51
        Me.OsLabel.Text = "稼働対象ＯＳ： 日本語 Windows 7/Vista/XP★" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.OsLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.OsLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'VersionPanel
        '
        Me.VersionPanel.Controls.Add(Me.IconPicture)
        Me.VersionPanel.Controls.Add(Me.MicrosoftCopyrightLabel)
        Me.VersionPanel.Controls.Add(Me.CopyrightLabel)
        Me.VersionPanel.Controls.Add(Me.TrialPicture)
        Me.VersionPanel.Controls.Add(Me.TitleLabel)
        Me.VersionPanel.Controls.Add(Me.NameLabel)
        Me.VersionPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.VersionPanel.Location = New System.Drawing.Point(16, 56)
        Me.VersionPanel.Name = "VersionPanel"
        Me.VersionPanel.Size = New System.Drawing.Size(592, 160)
        Me.VersionPanel.TabIndex = 50
        '
        'IconPicture
        '
        Me.IconPicture.Image = CType(resources.GetObject("PicIco1.Image"), System.Drawing.Image)
        Me.IconPicture.Location = New System.Drawing.Point(12, 100)
        Me.IconPicture.Name = "IconPicture"
        Me.IconPicture.Size = New System.Drawing.Size(48, 48)
        Me.IconPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconPicture.TabIndex = 55
        Me.IconPicture.TabStop = False
        '
        'MicrosoftCopyrightLabel
        '
        Me.MicrosoftCopyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me.MicrosoftCopyrightLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MicrosoftCopyrightLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.MicrosoftCopyrightLabel.Location = New System.Drawing.Point(184, 128)
        Me.MicrosoftCopyrightLabel.Name = "CopyrightNoticeLabel"
        Me.MicrosoftCopyrightLabel.Size = New System.Drawing.Size(384, 16)
        Me.MicrosoftCopyrightLabel.TabIndex = 54
        Me.MicrosoftCopyrightLabel.Text = "Portion Copy-right＆Copy; 1987-2011 Microsoft Corporation.★"
        Me.MicrosoftCopyrightLabel.TextHAlign = CType(2, GrapeCity.Win.Common.TextHAlign)
        Me.MicrosoftCopyrightLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me.CopyrightLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyrightLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.CopyrightLabel.Location = New System.Drawing.Point(184, 104)
        Me.CopyrightLabel.Name = "CopyrightLabel"
        Me.CopyrightLabel.Size = New System.Drawing.Size(384, 24)
        Me.CopyrightLabel.TabIndex = 53
        Me.CopyrightLabel.Text = "Copyright(C) 1993-2011 Sample Works Co.★"
        Me.CopyrightLabel.TextHAlign = CType(2, GrapeCity.Win.Common.TextHAlign)
        Me.CopyrightLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'TrialPicture
        '
        Me.TrialPicture.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.TrialPicture.Location = New System.Drawing.Point(496, 16)
        Me.TrialPicture.Name = "EditionPicture"
        Me.TrialPicture.Size = New System.Drawing.Size(76, 32)
        Me.TrialPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.TrialPicture.TabIndex = 52
        Me.TrialPicture.TabStop = False
        Me.TrialPicture.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.TitleLabel.Location = New System.Drawing.Point(40, 24)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(271, 28)
        Me.TitleLabel.TabIndex = 50
        Me.TitleLabel.Text = "快適！見積書／請求書作成ソフト★"
        Me.TitleLabel.TextEffect = CType(4, GrapeCity.Win.Common.TextEffect)
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Font = New System.Drawing.Font("メイリオ", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NameLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.NameLabel.Location = New System.Drawing.Point(8, 56)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(576, 48)
        Me.NameLabel.TabIndex = 44
        Me.NameLabel.Text = "『見積番★★★★・★★ユーザパック 6.0』★"
        Me.NameLabel.TextEffect = CType(2, GrapeCity.Win.Common.TextEffect)
        Me.NameLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.NameLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'VersionSheet
        '
        '
        '
        '
        Me.VersionSheet.Data = CType(resources.GetObject("XtaVer1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.VersionSheet.Location = New System.Drawing.Point(16, 232)
        Me.VersionSheet.Name = "VersionSheet"
        Me.VersionSheet.Size = New System.Drawing.Size(594, 255)
        Me.VersionSheet.TabIndex = 47
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.Transparent
        Me.TopPanel.Controls.Add(Me.LogoPicture)
        Me.TopPanel.Controls.Add(Me.CloseButton)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(624, 56)
        Me.TopPanel.TabIndex = 43
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("PicQuamerio1.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(528, 8)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(81, 38)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPicture.TabIndex = 52
        Me.LogoPicture.TabStop = False
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.Location = New System.Drawing.Point(16, 8)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CloseButton.Size = New System.Drawing.Size(108, 40)
        Me.CloseButton.TabIndex = 46
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.UseVisualStyleBackColor = True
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
        Me.BottomLabel.Size = New System.Drawing.Size(624, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'AboutForm
        '
        Me.AcceptButton = Me.CloseButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(658, 684)
        Me.Controls.Add(Me.BackContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.BackContainer.ResumeLayout(False)
        Me.VersionPanel.ResumeLayout(False)
        Me.VersionPanel.PerformLayout()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrialPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VersionSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents NameLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents VersionSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents VersionPanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents TrialPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents CopyrightLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents MicrosoftCopyrightLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents OsLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents WarningLabel As GrapeCity.Win.Buttons.GcLabel
End Class
