<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartupForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartupForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.XlbUse1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.AnywhereButton = New System.Windows.Forms.Button()
        Me.AnywhereLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.FreeLimitLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnRex1 = New System.Windows.Forms.Button()
        Me.BtnLix1 = New System.Windows.Forms.Button()
        Me.ConvertButton = New System.Windows.Forms.Button()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.BtnRes1 = New System.Windows.Forms.Button()
        Me.BtnBak1 = New System.Windows.Forms.Button()
        Me.BtnPak1 = New System.Windows.Forms.Button()
        Me.BtnNtf1 = New System.Windows.Forms.Button()
        Me.MaintenanceFrame = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnApn1 = New System.Windows.Forms.Button()
        Me.BtnVer1 = New System.Windows.Forms.Button()
        Me.BtnEnd1 = New System.Windows.Forms.Button()
        Me.BtnStt1 = New System.Windows.Forms.Button()
        Me.BtnGrp1 = New System.Windows.Forms.Button()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.GroupFrame = New GrapeCity.Win.Buttons.GcLabel()
        Me.PicExp1 = New System.Windows.Forms.PictureBox()
        Me.CornerPicture = New System.Windows.Forms.PictureBox()
        Me.TitlePicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.StatusLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.ToolsFrame = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnUpd1 = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CornerPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitlePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BtnUpd1)
        Me.MainContainer.Controls.Add(Me.XlbUse1)
        Me.MainContainer.Controls.Add(Me.AnywhereButton)
        Me.MainContainer.Controls.Add(Me.AnywhereLabel)
        Me.MainContainer.Controls.Add(Me.FreeLimitLabel)
        Me.MainContainer.Controls.Add(Me.HelpButton)
        Me.MainContainer.Controls.Add(Me.BtnRex1)
        Me.MainContainer.Controls.Add(Me.BtnLix1)
        Me.MainContainer.Controls.Add(Me.ConvertButton)
        Me.MainContainer.Controls.Add(Me.BtnSit1)
        Me.MainContainer.Controls.Add(Me.BtnRes1)
        Me.MainContainer.Controls.Add(Me.BtnBak1)
        Me.MainContainer.Controls.Add(Me.BtnPak1)
        Me.MainContainer.Controls.Add(Me.BtnNtf1)
        Me.MainContainer.Controls.Add(Me.MaintenanceFrame)
        Me.MainContainer.Controls.Add(Me.BtnApn1)
        Me.MainContainer.Controls.Add(Me.BtnVer1)
        Me.MainContainer.Controls.Add(Me.BtnEnd1)
        Me.MainContainer.Controls.Add(Me.BtnStt1)
        Me.MainContainer.Controls.Add(Me.BtnGrp1)
        Me.MainContainer.Controls.Add(Me.GroupLabel)
        Me.MainContainer.Controls.Add(Me.GroupFrame)
        Me.MainContainer.Controls.Add(Me.PicExp1)
        Me.MainContainer.Controls.Add(Me.CornerPicture)
        Me.MainContainer.Controls.Add(Me.TitlePicture)
        Me.MainContainer.Controls.Add(Me.TitleLabel)
        Me.MainContainer.Controls.Add(Me.StatusLabel)
        Me.MainContainer.Controls.Add(Me.ToolsFrame)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), GrapeCity.Win.Common.GradientDirection.Downwards, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(712, 496)
        Me.MainContainer.TabIndex = 1
        '
        'XlbUse1
        '
        Me.XlbUse1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.XlbUse1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbUse1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Raised, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.LightYellow, System.Drawing.Color.Olive)
        Me.XlbUse1.Location = New System.Drawing.Point(24, 72)
        Me.XlbUse1.Name = "XlbUse1"
        Me.XlbUse1.Size = New System.Drawing.Size(192, 48)
        Me.XlbUse1.TabIndex = 41
        Me.XlbUse1.Text = "どこでも『見積番』サービス" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "20??年??月??日まで"
        Me.XlbUse1.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.XlbUse1.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        Me.XlbUse1.Visible = False
        Me.XlbUse1.WrapMode = GrapeCity.Win.Common.TextWrapMode.WordWrap
        '
        'AnywhereButton
        '
        Me.AnywhereButton.Image = CType(resources.GetObject("AnywhereButton.Image"), System.Drawing.Image)
        Me.AnywhereButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AnywhereButton.Location = New System.Drawing.Point(24, 104)
        Me.AnywhereButton.Name = "AnywhereButton"
        Me.AnywhereButton.Padding = New System.Windows.Forms.Padding(4)
        Me.AnywhereButton.Size = New System.Drawing.Size(192, 48)
        Me.AnywhereButton.TabIndex = 40
        Me.AnywhereButton.Text = "どこでも『見積番』(&D)"
        Me.AnywhereButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AnywhereButton.UseVisualStyleBackColor = True
        '
        'AnywhereLabel
        '
        Me.AnywhereLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AnywhereLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AnywhereLabel.ForeColor = System.Drawing.Color.White
        Me.AnywhereLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Raised, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.LightYellow, System.Drawing.Color.Olive)
        Me.AnywhereLabel.Location = New System.Drawing.Point(16, 96)
        Me.AnywhereLabel.Name = "AnywhereLabel"
        Me.AnywhereLabel.Size = New System.Drawing.Size(208, 64)
        Me.AnywhereLabel.TabIndex = 39
        '
        'FreeLimitLabel
        '
        Me.FreeLimitLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FreeLimitLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FreeLimitLabel.ForeColor = System.Drawing.Color.White
        Me.FreeLimitLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.[Double], CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.Violet, System.Drawing.Color.Purple)
        Me.FreeLimitLabel.Location = New System.Drawing.Point(520, 72)
        Me.FreeLimitLabel.Name = "FreeLimitLabel"
        Me.FreeLimitLabel.Size = New System.Drawing.Size(176, 56)
        Me.FreeLimitLabel.TabIndex = 38
        Me.FreeLimitLabel.Text = "無料版 制限" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最大明細行数：30行"
        Me.FreeLimitLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.FreeLimitLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        Me.FreeLimitLabel.Visible = False
        Me.FreeLimitLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.WordWrap
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(664, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 37
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnRex1
        '
        Me.BtnRex1.Image = CType(resources.GetObject("BtnRex1.Image"), System.Drawing.Image)
        Me.BtnRex1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRex1.Location = New System.Drawing.Point(528, 336)
        Me.BtnRex1.Name = "BtnRex1"
        Me.BtnRex1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnRex1.Size = New System.Drawing.Size(152, 40)
        Me.BtnRex1.TabIndex = 10
        Me.BtnRex1.Text = "自動リストア(&E)"
        Me.BtnRex1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRex1.UseVisualStyleBackColor = True
        '
        'BtnLix1
        '
        Me.BtnLix1.Image = CType(resources.GetObject("BtnLix1.Image"), System.Drawing.Image)
        Me.BtnLix1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLix1.Location = New System.Drawing.Point(528, 408)
        Me.BtnLix1.Name = "BtnLix1"
        Me.BtnLix1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnLix1.Size = New System.Drawing.Size(152, 40)
        Me.BtnLix1.TabIndex = 14
        Me.BtnLix1.Text = "ライセンス削除(&L)"
        Me.BtnLix1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLix1.UseVisualStyleBackColor = True
        '
        'ConvertButton
        '
        Me.ConvertButton.Image = CType(resources.GetObject("ConvertButton.Image"), System.Drawing.Image)
        Me.ConvertButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConvertButton.Location = New System.Drawing.Point(368, 408)
        Me.ConvertButton.Name = "ConvertButton"
        Me.ConvertButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ConvertButton.Size = New System.Drawing.Size(152, 40)
        Me.ConvertButton.TabIndex = 13
        Me.ConvertButton.Text = "コンバージョン(&C)"
        Me.ConvertButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ConvertButton.UseVisualStyleBackColor = True
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(200, 408)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(152, 40)
        Me.BtnSit1.TabIndex = 12
        Me.BtnSit1.Text = "サイト表示(&S)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'BtnRes1
        '
        Me.BtnRes1.Image = CType(resources.GetObject("BtnRes1.Image"), System.Drawing.Image)
        Me.BtnRes1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRes1.Location = New System.Drawing.Point(360, 336)
        Me.BtnRes1.Name = "BtnRes1"
        Me.BtnRes1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnRes1.Size = New System.Drawing.Size(152, 40)
        Me.BtnRes1.TabIndex = 9
        Me.BtnRes1.Text = "手動リストア(&R)"
        Me.BtnRes1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRes1.UseVisualStyleBackColor = True
        '
        'BtnBak1
        '
        Me.BtnBak1.Image = CType(resources.GetObject("BtnBak1.Image"), System.Drawing.Image)
        Me.BtnBak1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBak1.Location = New System.Drawing.Point(200, 336)
        Me.BtnBak1.Name = "BtnBak1"
        Me.BtnBak1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnBak1.Size = New System.Drawing.Size(152, 40)
        Me.BtnBak1.TabIndex = 8
        Me.BtnBak1.Text = "手動バックアップ(&B)"
        Me.BtnBak1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBak1.UseVisualStyleBackColor = True
        '
        'BtnPak1
        '
        Me.BtnPak1.Image = CType(resources.GetObject("BtnPak1.Image"), System.Drawing.Image)
        Me.BtnPak1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPak1.Location = New System.Drawing.Point(32, 336)
        Me.BtnPak1.Name = "BtnPak1"
        Me.BtnPak1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPak1.Size = New System.Drawing.Size(152, 40)
        Me.BtnPak1.TabIndex = 7
        Me.BtnPak1.Text = "ＤＢ最適化(&P)"
        Me.BtnPak1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPak1.UseVisualStyleBackColor = True
        '
        'BtnNtf1
        '
        Me.BtnNtf1.Image = CType(resources.GetObject("BtnNtf1.Image"), System.Drawing.Image)
        Me.BtnNtf1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnNtf1.Location = New System.Drawing.Point(32, 408)
        Me.BtnNtf1.Name = "BtnNtf1"
        Me.BtnNtf1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnNtf1.Size = New System.Drawing.Size(152, 40)
        Me.BtnNtf1.TabIndex = 11
        Me.BtnNtf1.Text = "ネットワーク設定(&N)"
        Me.BtnNtf1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnNtf1.UseVisualStyleBackColor = True
        '
        'MaintenanceFrame
        '
        Me.MaintenanceFrame.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Lowered, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.Lavender, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MaintenanceFrame.Location = New System.Drawing.Point(16, 328)
        Me.MaintenanceFrame.Name = "MaintenanceFrame"
        Me.MaintenanceFrame.Size = New System.Drawing.Size(680, 56)
        Me.MaintenanceFrame.TabIndex = 26
        '
        'BtnApn1
        '
        Me.BtnApn1.Image = CType(resources.GetObject("BtnApn1.Image"), System.Drawing.Image)
        Me.BtnApn1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnApn1.Location = New System.Drawing.Point(528, 256)
        Me.BtnApn1.Name = "BtnApn1"
        Me.BtnApn1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnApn1.Size = New System.Drawing.Size(152, 40)
        Me.BtnApn1.TabIndex = 6
        Me.BtnApn1.Text = "製品番号(&A)"
        Me.BtnApn1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnApn1.UseVisualStyleBackColor = True
        '
        'BtnVer1
        '
        Me.BtnVer1.Image = CType(resources.GetObject("BtnVer1.Image"), System.Drawing.Image)
        Me.BtnVer1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnVer1.Location = New System.Drawing.Point(368, 256)
        Me.BtnVer1.Name = "BtnVer1"
        Me.BtnVer1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnVer1.Size = New System.Drawing.Size(152, 40)
        Me.BtnVer1.TabIndex = 5
        Me.BtnVer1.Text = "バージョン情報(&V)"
        Me.BtnVer1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnVer1.UseVisualStyleBackColor = True
        '
        'BtnEnd1
        '
        Me.BtnEnd1.Image = CType(resources.GetObject("BtnEnd1.Image"), System.Drawing.Image)
        Me.BtnEnd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnd1.Location = New System.Drawing.Point(192, 248)
        Me.BtnEnd1.Name = "BtnEnd1"
        Me.BtnEnd1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnd1.Size = New System.Drawing.Size(152, 48)
        Me.BtnEnd1.TabIndex = 4
        Me.BtnEnd1.Text = "『見積番』終了(&X)"
        Me.BtnEnd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnd1.UseVisualStyleBackColor = True
        '
        'BtnStt1
        '
        Me.BtnStt1.Image = CType(resources.GetObject("BtnStt1.Image"), System.Drawing.Image)
        Me.BtnStt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnStt1.Location = New System.Drawing.Point(32, 248)
        Me.BtnStt1.Name = "BtnStt1"
        Me.BtnStt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnStt1.Size = New System.Drawing.Size(152, 48)
        Me.BtnStt1.TabIndex = 3
        Me.BtnStt1.Text = "『見積番』稼働(&K)"
        Me.BtnStt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnStt1.UseVisualStyleBackColor = True
        '
        'BtnGrp1
        '
        Me.BtnGrp1.Image = CType(resources.GetObject("BtnGrp1.Image"), System.Drawing.Image)
        Me.BtnGrp1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnGrp1.Location = New System.Drawing.Point(528, 192)
        Me.BtnGrp1.Name = "BtnGrp1"
        Me.BtnGrp1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnGrp1.Size = New System.Drawing.Size(152, 40)
        Me.BtnGrp1.TabIndex = 2
        Me.BtnGrp1.Text = "グループ選択(&G)"
        Me.BtnGrp1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnGrp1.UseVisualStyleBackColor = True
        '
        'GroupLabel
        '
        Me.GroupLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupLabel.ForeColor = System.Drawing.Color.Black
        Me.GroupLabel.Location = New System.Drawing.Point(32, 200)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Size = New System.Drawing.Size(496, 24)
        Me.GroupLabel.TabIndex = 1
        Me.GroupLabel.Text = "＜前回終了時のグループ＞"
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupFrame
        '
        Me.GroupFrame.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.[Default], GrapeCity.Win.Common.GradientDirection.Rightwards, System.Drawing.Color.Lavender, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GroupFrame.Location = New System.Drawing.Point(16, 176)
        Me.GroupFrame.Name = "GroupFrame"
        Me.GroupFrame.Size = New System.Drawing.Size(680, 136)
        Me.GroupFrame.TabIndex = 0
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(520, 128)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 15
        Me.PicExp1.TabStop = False
        Me.PicExp1.Visible = False
        '
        'CornerPicture
        '
        Me.CornerPicture.Image = CType(resources.GetObject("CornerPicture.Image"), System.Drawing.Image)
        Me.CornerPicture.Location = New System.Drawing.Point(520, 16)
        Me.CornerPicture.Name = "CornerPicture"
        Me.CornerPicture.Size = New System.Drawing.Size(81, 38)
        Me.CornerPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.CornerPicture.TabIndex = 3
        Me.CornerPicture.TabStop = False
        '
        'TitlePicture
        '
        Me.TitlePicture.Image = CType(resources.GetObject("TitlePicture.Image"), System.Drawing.Image)
        Me.TitlePicture.Location = New System.Drawing.Point(240, 16)
        Me.TitlePicture.Name = "TitlePicture"
        Me.TitlePicture.Size = New System.Drawing.Size(272, 144)
        Me.TitlePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.TitlePicture.TabIndex = 2
        Me.TitlePicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.TitleLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.TitleLabel.Location = New System.Drawing.Point(16, 16)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(222, 54)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "快適！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "見積書／請求書作成ソフト★"
        Me.TitleLabel.TextEffect = GrapeCity.Win.Common.TextEffect.None
        Me.TitleLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.WordWrap
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.[Default], CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.StatusLabel.Location = New System.Drawing.Point(0, 472)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(712, 24)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.StatusLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'ToolsFrame
        '
        Me.ToolsFrame.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.[Default], CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.Lavender, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.ToolsFrame.Location = New System.Drawing.Point(16, 400)
        Me.ToolsFrame.Name = "UpdateFrame"
        Me.ToolsFrame.Size = New System.Drawing.Size(680, 56)
        Me.ToolsFrame.TabIndex = 36
        '
        'BtnUpd1
        '
        Me.BtnUpd1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpd1.Image = CType(resources.GetObject("BtnUpd1.Image"), System.Drawing.Image)
        Me.BtnUpd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUpd1.Location = New System.Drawing.Point(632, 128)
        Me.BtnUpd1.Name = "BtnUpd1"
        Me.BtnUpd1.Size = New System.Drawing.Size(64, 32)
        Me.BtnUpd1.TabIndex = 49
        Me.BtnUpd1.Text = "強制" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "更新"
        Me.BtnUpd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpd1.UseVisualStyleBackColor = True
        '
        'StartupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(746, 553)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartupForm"
        Me.MainContainer.ResumeLayout(False)
        Me.MainContainer.PerformLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CornerPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitlePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents CornerPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TitlePicture As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents StatusLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PicExp1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnGrp1 As System.Windows.Forms.Button
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents GroupFrame As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnStt1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnd1 As System.Windows.Forms.Button
    Friend WithEvents BtnApn1 As System.Windows.Forms.Button
    Friend WithEvents BtnVer1 As System.Windows.Forms.Button
    Friend WithEvents MaintenanceFrame As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnSit1 As System.Windows.Forms.Button
    Friend WithEvents ToolsFrame As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnRes1 As System.Windows.Forms.Button
    Friend WithEvents BtnBak1 As System.Windows.Forms.Button
    Friend WithEvents BtnPak1 As System.Windows.Forms.Button
    Friend WithEvents BtnNtf1 As System.Windows.Forms.Button
    Friend WithEvents ConvertButton As System.Windows.Forms.Button
    Friend WithEvents BtnLix1 As System.Windows.Forms.Button
    Friend WithEvents BtnRex1 As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents FreeLimitLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents AnywhereLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents AnywhereButton As System.Windows.Forms.Button
    Friend WithEvents XlbUse1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnUpd1 As System.Windows.Forms.Button

End Class
