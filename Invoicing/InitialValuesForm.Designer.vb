<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitialValuesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InitialValuesForm))
        Me.DocumentImages = New System.Windows.Forms.ImageList(Me.components)
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.SettingsTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.LocalSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GroupSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.CompanySheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.DocumentSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.DocumentTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage8 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage9 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage10 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage11 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage12 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage13 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage14 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage15 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage16 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage5 = New GrapeCity.Win.Containers.GcTabPage()
        Me.XtaRow1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage6 = New GrapeCity.Win.Containers.GcTabPage()
        Me.CategorySheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage7 = New GrapeCity.Win.Containers.GcTabPage()
        Me.MailSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.TxtMal1 = New System.Windows.Forms.TextBox()
        Me.MailBodyLabel = New System.Windows.Forms.Label()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.CompanySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage4.SuspendLayout()
        CType(Me.DocumentSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocumentTabs.SuspendLayout()
        Me.GcTabPage5.SuspendLayout()
        CType(Me.XtaRow1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage6.SuspendLayout()
        CType(Me.CategorySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage7.SuspendLayout()
        CType(Me.MailSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DocumentImages
        '
        Me.DocumentImages.ImageStream = CType(resources.GetObject("IlsBun1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DocumentImages.TransparentColor = System.Drawing.Color.Transparent
        Me.DocumentImages.Images.SetKeyName(0, "blue.ico")
        Me.DocumentImages.Images.SetKeyName(1, "red.ico")
        Me.DocumentImages.Images.SetKeyName(2, "black.ico")
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.SettingsTabs)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(2, GrapeCity.Win.Common.GradientStyle), GrapeCity.Win.Common.GradientDirection.RightBottom, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(824, 608)
        Me.MainContainer.TabIndex = 42
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.Folder
        Me.SettingsTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingsTabs.HotTrack = True
        Me.SettingsTabs.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Text
        Me.SettingsTabs.Location = New System.Drawing.Point(8, 72)
        Me.SettingsTabs.Name = "SettingsTabs"
        Me.SettingsTabs.Size = New System.Drawing.Size(800, 496)
        Me.SettingsTabs.SizeMode = GrapeCity.Win.Containers.TabSizeMode.Fill
        Me.SettingsTabs.TabIndex = 44
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage1)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage2)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage3)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage4)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage5)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage6)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage7)
        Me.SettingsTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.None, GrapeCity.Win.Common.TextHAlign.Left, GrapeCity.Win.Common.TextVAlign.Top, GrapeCity.Win.Common.ImageAlign.TopLeft, GrapeCity.Win.Common.TextWrapMode.NoWrap, GrapeCity.Win.Common.EllipsisMode.End, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(111, 21))
        Me.SettingsTabs.TransparentBackground = True
        Me.SettingsTabs.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.LocalSheet)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "ローカル(&L)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'LocalSheet
        '
        Me.LocalSheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocalSheet.Data = CType(resources.GetObject("XtaLcl1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.LocalSheet.Location = New System.Drawing.Point(8, 8)
        Me.LocalSheet.Name = "LocalSheet"
        Me.LocalSheet.Size = New System.Drawing.Size(776, 452)
        Me.LocalSheet.TabIndex = 1
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.GroupSheet)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "グループ(&G)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'GroupSheet
        '
        Me.GroupSheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupSheet.Data = CType(resources.GetObject("XtaGrp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GroupSheet.Location = New System.Drawing.Point(8, 8)
        Me.GroupSheet.Name = "GroupSheet"
        Me.GroupSheet.Size = New System.Drawing.Size(776, 452)
        Me.GroupSheet.TabIndex = 0
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.CompanySheet)
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "自社情報(&J)"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'CompanySheet
        '
        Me.CompanySheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompanySheet.Data = CType(resources.GetObject("XtaCop1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CompanySheet.Location = New System.Drawing.Point(8, 8)
        Me.CompanySheet.Name = "CompanySheet"
        Me.CompanySheet.Size = New System.Drawing.Size(776, 452)
        Me.CompanySheet.TabIndex = 0
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.DocumentSheet)
        Me.GcTabPage4.Controls.Add(Me.DocumentTabs)
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "印刷書類文(&B)"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'DocumentSheet
        '
        Me.DocumentSheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentSheet.Data = CType(resources.GetObject("XtaBun1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DocumentSheet.Location = New System.Drawing.Point(8, 36)
        Me.DocumentSheet.Name = "DocumentSheet"
        Me.DocumentSheet.Size = New System.Drawing.Size(776, 424)
        Me.DocumentSheet.TabIndex = 9
        '
        'DocumentTabs
        '
        Me.DocumentTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.FlatButtons
        Me.DocumentTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.DocumentTabs.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DocumentTabs.HotTrack = True
        Me.DocumentTabs.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Text
        Me.DocumentTabs.ImageList = Me.DocumentImages
        Me.DocumentTabs.Location = New System.Drawing.Point(8, 12)
        Me.DocumentTabs.Name = "DocumentTabs"
        Me.DocumentTabs.Size = New System.Drawing.Size(778, 24)
        Me.DocumentTabs.TabIndex = 8
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage8)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage9)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage10)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage11)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage12)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage13)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage14)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage15)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage16)
        Me.DocumentTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.None, GrapeCity.Win.Common.TextHAlign.Left, GrapeCity.Win.Common.TextVAlign.Top, GrapeCity.Win.Common.ImageAlign.TopLeft, GrapeCity.Win.Common.TextWrapMode.NoWrap, GrapeCity.Win.Common.EllipsisMode.End, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(80, 21))
        Me.DocumentTabs.TransparentBackground = True
        '
        'GcTabPage8
        '
        Me.GcTabPage8.ImageIndex = 0
        Me.GcTabPage8.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage8.Name = "GcTabPage8"
        Me.GcTabPage8.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage8.TabIndex = 0
        Me.GcTabPage8.Text = "見積書"
        Me.GcTabPage8.UseVisualStyleBackColor = True
        '
        'GcTabPage9
        '
        Me.GcTabPage9.ImageIndex = 0
        Me.GcTabPage9.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage9.Name = "GcTabPage9"
        Me.GcTabPage9.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage9.TabIndex = 1
        Me.GcTabPage9.Text = "注文請書"
        Me.GcTabPage9.UseVisualStyleBackColor = True
        '
        'GcTabPage10
        '
        Me.GcTabPage10.ImageIndex = 0
        Me.GcTabPage10.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage10.Name = "GcTabPage10"
        Me.GcTabPage10.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage10.TabIndex = 2
        Me.GcTabPage10.Text = "納品書"
        Me.GcTabPage10.UseVisualStyleBackColor = True
        '
        'GcTabPage11
        '
        Me.GcTabPage11.ImageIndex = 0
        Me.GcTabPage11.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage11.Name = "GcTabPage11"
        Me.GcTabPage11.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage11.TabIndex = 3
        Me.GcTabPage11.Text = "請求書"
        Me.GcTabPage11.UseVisualStyleBackColor = True
        '
        'GcTabPage12
        '
        Me.GcTabPage12.ImageIndex = 0
        Me.GcTabPage12.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage12.Name = "GcTabPage12"
        Me.GcTabPage12.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage12.TabIndex = 4
        Me.GcTabPage12.Text = "領収書"
        Me.GcTabPage12.UseVisualStyleBackColor = True
        '
        'GcTabPage13
        '
        Me.GcTabPage13.ImageIndex = 1
        Me.GcTabPage13.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage13.Name = "GcTabPage13"
        Me.GcTabPage13.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage13.TabIndex = 5
        Me.GcTabPage13.Text = "注文書"
        Me.GcTabPage13.UseVisualStyleBackColor = True
        '
        'GcTabPage14
        '
        Me.GcTabPage14.ImageIndex = 1
        Me.GcTabPage14.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage14.Name = "GcTabPage14"
        Me.GcTabPage14.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage14.TabIndex = 6
        Me.GcTabPage14.Text = "受領書"
        Me.GcTabPage14.UseVisualStyleBackColor = True
        '
        'GcTabPage15
        '
        Me.GcTabPage15.ImageIndex = 1
        Me.GcTabPage15.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage15.Name = "GcTabPage15"
        Me.GcTabPage15.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage15.TabIndex = 7
        Me.GcTabPage15.Text = "検収書"
        Me.GcTabPage15.UseVisualStyleBackColor = True
        '
        'GcTabPage16
        '
        Me.GcTabPage16.ImageIndex = 2
        Me.GcTabPage16.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage16.Name = "GcTabPage16"
        Me.GcTabPage16.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage16.TabIndex = 8
        Me.GcTabPage16.Text = "その他"
        Me.GcTabPage16.UseVisualStyleBackColor = True
        '
        'GcTabPage5
        '
        Me.GcTabPage5.Controls.Add(Me.XtaRow1)
        Me.GcTabPage5.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage5.Name = "GcTabPage5"
        Me.GcTabPage5.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage5.TabIndex = 4
        Me.GcTabPage5.Text = "行属性(&R)"
        Me.GcTabPage5.UseVisualStyleBackColor = True
        '
        'XtaRow1
        '
        Me.XtaRow1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtaRow1.Data = CType(resources.GetObject("XtaRow1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaRow1.Location = New System.Drawing.Point(8, 8)
        Me.XtaRow1.Name = "XtaRow1"
        Me.XtaRow1.Size = New System.Drawing.Size(776, 452)
        Me.XtaRow1.TabIndex = 0
        '
        'GcTabPage6
        '
        Me.GcTabPage6.Controls.Add(Me.CategorySheet)
        Me.GcTabPage6.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage6.Name = "GcTabPage6"
        Me.GcTabPage6.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage6.TabIndex = 5
        Me.GcTabPage6.Text = "カテゴリ(&C)"
        Me.GcTabPage6.UseVisualStyleBackColor = True
        '
        'CategorySheet
        '
        Me.CategorySheet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CategorySheet.Data = CType(resources.GetObject("XtaCtg1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CategorySheet.Location = New System.Drawing.Point(8, 8)
        Me.CategorySheet.Name = "CategorySheet"
        Me.CategorySheet.Size = New System.Drawing.Size(776, 452)
        Me.CategorySheet.TabIndex = 1
        '
        'GcTabPage7
        '
        Me.GcTabPage7.Controls.Add(Me.MailSheet)
        Me.GcTabPage7.Controls.Add(Me.TxtMal1)
        Me.GcTabPage7.Controls.Add(Me.MailBodyLabel)
        Me.GcTabPage7.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage7.Name = "GcTabPage7"
        Me.GcTabPage7.Size = New System.Drawing.Size(792, 467)
        Me.GcTabPage7.TabIndex = 6
        Me.GcTabPage7.Text = "メーラ(&M)"
        Me.GcTabPage7.UseVisualStyleBackColor = True
        '
        'MailSheet
        '
        Me.MailSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MailSheet.Data = CType(resources.GetObject("XtaMlx1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MailSheet.Location = New System.Drawing.Point(8, 8)
        Me.MailSheet.Name = "MailSheet"
        Me.MailSheet.Size = New System.Drawing.Size(776, 220)
        Me.MailSheet.TabIndex = 45
        '
        'TxtMal1
        '
        Me.TxtMal1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMal1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMal1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtMal1.Location = New System.Drawing.Point(8, 256)
        Me.TxtMal1.Multiline = True
        Me.TxtMal1.Name = "TxtMal1"
        Me.TxtMal1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtMal1.Size = New System.Drawing.Size(776, 204)
        Me.TxtMal1.TabIndex = 2
        '
        'MailBodyLabel
        '
        Me.MailBodyLabel.AutoSize = True
        Me.MailBodyLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MailBodyLabel.Location = New System.Drawing.Point(8, 232)
        Me.MailBodyLabel.Name = "MailBodyLabel"
        Me.MailBodyLabel.Size = New System.Drawing.Size(48, 20)
        Me.MailBodyLabel.TabIndex = 1
        Me.MailBodyLabel.Text = "本文："
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.HeaderLabel)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(824, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(776, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 59
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HeaderLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.White
        Me.HeaderLabel.Location = New System.Drawing.Point(248, 8)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(502, 38)
        Me.HeaderLabel.TabIndex = 43
        Me.HeaderLabel.Text = "ここで設定した値の多くは、新規書類から有効／採用されますので、ご留意ください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "共有の場合、ローカル／メーラタブは個別ＰＣの設定値で、他のタブは共有の設定値です。"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 8)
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
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), GrapeCity.Win.Common.GradientDirection.BottomTop, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BottomLabel.Location = New System.Drawing.Point(0, 584)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(824, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        '
        'InitialValuesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 619)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "InitialValuesForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.SettingsTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        CType(Me.CompanySheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage4.ResumeLayout(False)
        CType(Me.DocumentSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocumentTabs.ResumeLayout(False)
        Me.GcTabPage5.ResumeLayout(False)
        CType(Me.XtaRow1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage6.ResumeLayout(False)
        CType(Me.CategorySheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage7.ResumeLayout(False)
        Me.GcTabPage7.PerformLayout()
        CType(Me.MailSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DocumentImages As System.Windows.Forms.ImageList
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents SettingsTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents LocalSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GroupSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents CompanySheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents DocumentSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DocumentTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage8 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage9 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage10 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage11 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage12 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage13 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage14 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage15 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage16 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage5 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents XtaRow1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage6 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents CategorySheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage7 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents TxtMal1 As System.Windows.Forms.TextBox
    Friend WithEvents MailBodyLabel As System.Windows.Forms.Label
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents MailSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents HelpButton As System.Windows.Forms.Button
End Class
