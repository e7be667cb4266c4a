<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrialSelectionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TrialSelectionForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.BtnEnd1 = New System.Windows.Forms.Button()
        Me.FrameLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.SelectLicenseLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnSel2 = New System.Windows.Forms.Button()
        Me.SelectTrialLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnSel1 = New System.Windows.Forms.Button()
        Me.BuyLicenseButton = New System.Windows.Forms.Button()
        Me.BtnExp0 = New System.Windows.Forms.Button()
        Me.XlbExp0 = New GrapeCity.Win.Buttons.GcLabel()
        Me.TrialNoteLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PrereleaseLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.PicExp1 = New System.Windows.Forms.PictureBox()
        Me.XlbExp1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnBak2 = New System.Windows.Forms.Button()
        Me.LblExp4 = New System.Windows.Forms.Label()
        Me.BtnBeg1 = New System.Windows.Forms.Button()
        Me.LblExp3 = New System.Windows.Forms.Label()
        Me.BtnLit1 = New System.Windows.Forms.Button()
        Me.LblExp2 = New System.Windows.Forms.Label()
        Me.BtnAce1 = New System.Windows.Forms.Button()
        Me.LblExp1 = New System.Windows.Forms.Label()
        Me.HyperEditionButton = New System.Windows.Forms.Button()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.BtnBak3 = New System.Windows.Forms.Button()
        Me.BtnLic1 = New System.Windows.Forms.Button()
        Me.TxtLic1 = New System.Windows.Forms.TextBox()
        Me.LicenseLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.NamePicture = New System.Windows.Forms.PictureBox()
        Me.TitleLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.XblExp1 = New GrapeCity.Win.Components.GcBalloonTip()
        Me.PopularBalloon = New GrapeCity.Win.Components.GcBalloonTip()
        Me.BtnSpe1 = New System.Windows.Forms.Button()
        Me.BtnPrc1 = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NamePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BtnSit1)
        Me.MainContainer.Controls.Add(Me.BtnEnd1)
        Me.MainContainer.Controls.Add(Me.FrameLabel)
        Me.MainContainer.Controls.Add(Me.MainTabs)
        Me.MainContainer.Controls.Add(Me.LogoPicture)
        Me.MainContainer.Controls.Add(Me.NamePicture)
        Me.MainContainer.Controls.Add(Me.TitleLabel)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.DiagonalRight, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(704, 536)
        Me.MainContainer.TabIndex = 0
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(538, 104)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(148, 40)
        Me.BtnSit1.TabIndex = 14
        Me.BtnSit1.Text = "サイト表示(&S)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'BtnEnd1
        '
        Me.BtnEnd1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnEnd1.Image = CType(resources.GetObject("BtnEnd1.Image"), System.Drawing.Image)
        Me.BtnEnd1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnd1.Location = New System.Drawing.Point(538, 32)
        Me.BtnEnd1.Name = "BtnEnd1"
        Me.BtnEnd1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnd1.Size = New System.Drawing.Size(148, 40)
        Me.BtnEnd1.TabIndex = 13
        Me.BtnEnd1.Text = "『見積番』終了(&X)"
        Me.BtnEnd1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnd1.UseVisualStyleBackColor = True
        '
        'FrameLabel
        '
        Me.FrameLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FrameLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.FrameLabel.Location = New System.Drawing.Point(528, 16)
        Me.FrameLabel.Name = "FrameLabel"
        Me.FrameLabel.Size = New System.Drawing.Size(168, 144)
        Me.FrameLabel.TabIndex = 12
        '
        'MainTabs
        '
        Me.MainTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.ViewTabRootRemoval
        Me.MainTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainTabs.HotTrack = True
        Me.MainTabs.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Shadow
        Me.MainTabs.Location = New System.Drawing.Point(16, 184)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.Size = New System.Drawing.Size(672, 312)
        Me.MainTabs.SizeMode = GrapeCity.Win.Containers.TabSizeMode.IncreaseWidthByContent
        Me.MainTabs.TabIndentation = 14
        Me.MainTabs.TabIndex = 4
        Me.MainTabs.TabPages.Add(Me.GcTabPage1)
        Me.MainTabs.TabPages.Add(Me.GcTabPage2)
        Me.MainTabs.TabPages.Add(Me.GcTabPage3)
        Me.MainTabs.TabStop = False
        Me.MainTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.None, GrapeCity.Win.Common.TextHAlign.Near, GrapeCity.Win.Common.TextVAlign.Top, GrapeCity.Win.Common.ImageAlign.TopNear, GrapeCity.Win.Common.TextWrapMode.None, GrapeCity.Win.Common.EllipsisMode.None, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(210, 25))
        Me.MainTabs.TransparentBackground = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.SelectLicenseLabel)
        Me.GcTabPage1.Controls.Add(Me.BtnSel2)
        Me.GcTabPage1.Controls.Add(Me.SelectTrialLabel)
        Me.GcTabPage1.Controls.Add(Me.BtnSel1)
        Me.GcTabPage1.Controls.Add(Me.BuyLicenseButton)
        Me.GcTabPage1.Controls.Add(Me.BtnExp0)
        Me.GcTabPage1.Controls.Add(Me.XlbExp0)
        Me.GcTabPage1.Controls.Add(Me.TrialNoteLabel)
        Me.GcTabPage1.Controls.Add(Me.PrereleaseLabel)
        Me.GcTabPage1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(664, 279)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "選択"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'SelectLicenseLabel
        '
        Me.SelectLicenseLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectLicenseLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)))
        Me.SelectLicenseLabel.Location = New System.Drawing.Point(392, 144)
        Me.SelectLicenseLabel.Name = "SelectLicenseLabel"
        Me.SelectLicenseLabel.Size = New System.Drawing.Size(224, 44)
        Me.SelectLicenseLabel.TabIndex = 3
        Me.SelectLicenseLabel.Text = "ライセンスキーを入力して、体験版を正規製品に変更します。"
        Me.SelectLicenseLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'BtnSel2
        '
        Me.BtnSel2.Image = CType(resources.GetObject("BtnSel2.Image"), System.Drawing.Image)
        Me.BtnSel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSel2.Location = New System.Drawing.Point(168, 136)
        Me.BtnSel2.Name = "BtnSel2"
        Me.BtnSel2.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnSel2.Size = New System.Drawing.Size(224, 56)
        Me.BtnSel2.TabIndex = 3
        Me.BtnSel2.Text = "ライセンスキーを入力する(&L)"
        Me.BtnSel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSel2.UseVisualStyleBackColor = True
        '
        'SelectTrialLabel
        '
        Me.SelectTrialLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectTrialLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)))
        Me.SelectTrialLabel.Location = New System.Drawing.Point(296, 32)
        Me.SelectTrialLabel.Name = "SelectTrialLabel"
        Me.SelectTrialLabel.Size = New System.Drawing.Size(224, 44)
        Me.SelectTrialLabel.TabIndex = 1
        Me.SelectTrialLabel.Text = "ご購入前に、『見積番』の各エディションをお試しいただけます。"
        Me.SelectTrialLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'BtnSel1
        '
        Me.BtnSel1.Image = CType(resources.GetObject("BtnSel1.Image"), System.Drawing.Image)
        Me.BtnSel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSel1.Location = New System.Drawing.Point(72, 24)
        Me.BtnSel1.Name = "BtnSel1"
        Me.BtnSel1.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnSel1.Size = New System.Drawing.Size(224, 56)
        Me.BtnSel1.TabIndex = 0
        Me.BtnSel1.Text = "体験版を実行する(&E)"
        Me.BtnSel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSel1.UseVisualStyleBackColor = True
        '
        'BuyLicenseButton
        '
        Me.BuyLicenseButton.Image = CType(resources.GetObject("BtnDlx1.Image"), System.Drawing.Image)
        Me.BuyLicenseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BuyLicenseButton.Location = New System.Drawing.Point(168, 96)
        Me.BuyLicenseButton.Name = "BuyLicenseButton"
        Me.BuyLicenseButton.Padding = New System.Windows.Forms.Padding(4)
        Me.BuyLicenseButton.Size = New System.Drawing.Size(224, 40)
        Me.BuyLicenseButton.TabIndex = 2
        Me.BuyLicenseButton.Text = "ライセンスキーご購入はこちら(&B)"
        Me.BuyLicenseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BuyLicenseButton.UseVisualStyleBackColor = True
        '
        'BtnExp0
        '
        Me.BtnExp0.Image = CType(resources.GetObject("BtnExp0.Image"), System.Drawing.Image)
        Me.BtnExp0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExp0.Location = New System.Drawing.Point(72, 216)
        Me.BtnExp0.Name = "BtnExp0"
        Me.BtnExp0.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnExp0.Size = New System.Drawing.Size(320, 48)
        Me.BtnExp0.TabIndex = 5
        Me.BtnExp0.Text = "『見積番 6.0・体験版』簡単説明を表示する(&D)"
        Me.BtnExp0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExp0.UseVisualStyleBackColor = True
        '
        'XlbExp0
        '
        Me.XlbExp0.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbExp0.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer)))
        Me.XlbExp0.Location = New System.Drawing.Point(392, 216)
        Me.XlbExp0.Name = "XlbExp0"
        Me.XlbExp0.Size = New System.Drawing.Size(200, 48)
        Me.XlbExp0.TabIndex = 6
        Me.XlbExp0.Text = "基本操作の概要を把握できますので、是非表示してください。"
        Me.XlbExp0.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        Me.XlbExp0.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'TrialNoteLabel
        '
        Me.TrialNoteLabel.AutoSize = True
        Me.TrialNoteLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TrialNoteLabel.ForeColor = System.Drawing.Color.LavenderBlush
        Me.TrialNoteLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.Purple, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.TrialNoteLabel.Location = New System.Drawing.Point(32, 200)
        Me.TrialNoteLabel.Name = "TrialNoteLabel"
        Me.TrialNoteLabel.Size = New System.Drawing.Size(604, 70)
        Me.TrialNoteLabel.TabIndex = 7
        Me.TrialNoteLabel.Text = resources.GetString("XlbXpl2.Text")
        Me.TrialNoteLabel.Visible = False
        Me.TrialNoteLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'PrereleaseLabel
        '
        Me.PrereleaseLabel.BackColor = System.Drawing.Color.Purple
        Me.PrereleaseLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PrereleaseLabel.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrereleaseLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PrereleaseLabel.Location = New System.Drawing.Point(128, 16)
        Me.PrereleaseLabel.Name = "PrereleaseLabel"
        Me.PrereleaseLabel.Size = New System.Drawing.Size(416, 32)
        Me.PrereleaseLabel.TabIndex = 4
        Me.PrereleaseLabel.Text = "プレリリース版"
        Me.PrereleaseLabel.TextEffect = GrapeCity.Win.Common.TextEffect.Emphasis
        Me.PrereleaseLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.PrereleaseLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        Me.PrereleaseLabel.Visible = False
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.BtnPrc1)
        Me.GcTabPage2.Controls.Add(Me.BtnSpe1)
        Me.GcTabPage2.Controls.Add(Me.PicExp1)
        Me.GcTabPage2.Controls.Add(Me.XlbExp1)
        Me.GcTabPage2.Controls.Add(Me.BtnBak2)
        Me.GcTabPage2.Controls.Add(Me.LblExp4)
        Me.GcTabPage2.Controls.Add(Me.BtnBeg1)
        Me.GcTabPage2.Controls.Add(Me.LblExp3)
        Me.GcTabPage2.Controls.Add(Me.BtnLit1)
        Me.GcTabPage2.Controls.Add(Me.LblExp2)
        Me.GcTabPage2.Controls.Add(Me.BtnAce1)
        Me.GcTabPage2.Controls.Add(Me.LblExp1)
        Me.GcTabPage2.Controls.Add(Me.HyperEditionButton)
        Me.GcTabPage2.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(664, 279)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "体験版実行"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(568, 232)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 10
        Me.PicExp1.TabStop = False
        '
        'XlbExp1
        '
        Me.XlbExp1.AutoSize = True
        Me.XlbExp1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbExp1.ForeColor = System.Drawing.Color.Maroon
        Me.XlbExp1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer)))
        Me.XlbExp1.Location = New System.Drawing.Point(432, 16)
        Me.XlbExp1.Name = "XlbExp1"
        Me.XlbExp1.Size = New System.Drawing.Size(217, 80)
        Me.XlbExp1.TabIndex = 9
        Me.XlbExp1.Text = "主な体験版制約" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "◇最大数等のスペックが非常に小さい" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "◇１ユーザのみで、ＬＡＮ未対応" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "◇印刷で、体験版文言を印字付加"
        Me.XlbExp1.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'BtnBak2
        '
        Me.BtnBak2.Image = CType(resources.GetObject("BtnBak2.Image"), System.Drawing.Image)
        Me.BtnBak2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBak2.Location = New System.Drawing.Point(8, 232)
        Me.BtnBak2.Name = "BtnBak2"
        Me.BtnBak2.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnBak2.Size = New System.Drawing.Size(176, 40)
        Me.BtnBak2.TabIndex = 8
        Me.BtnBak2.Text = "初期選択に戻る(&R)"
        Me.BtnBak2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBak2.UseVisualStyleBackColor = True
        '
        'LblExp4
        '
        Me.LblExp4.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblExp4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExp4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblExp4.Location = New System.Drawing.Point(304, 240)
        Me.LblExp4.Name = "LblExp4"
        Me.LblExp4.Size = New System.Drawing.Size(192, 24)
        Me.LblExp4.TabIndex = 7
        Me.LblExp4.Text = "初心者レベルのエディションです。"
        Me.LblExp4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnBeg1
        '
        Me.BtnBeg1.Location = New System.Drawing.Point(304, 208)
        Me.BtnBeg1.Name = "BtnBeg1"
        Me.BtnBeg1.Size = New System.Drawing.Size(192, 32)
        Me.BtnBeg1.TabIndex = 6
        Me.BtnBeg1.Text = "ビギンエディションを体験する(&B)"
        Me.BtnBeg1.UseVisualStyleBackColor = True
        '
        'LblExp3
        '
        Me.LblExp3.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblExp3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExp3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblExp3.Location = New System.Drawing.Point(208, 176)
        Me.LblExp3.Name = "LblExp3"
        Me.LblExp3.Size = New System.Drawing.Size(192, 24)
        Me.LblExp3.TabIndex = 5
        Me.LblExp3.Text = "エントリーレベルのエディションです。"
        Me.LblExp3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnLit1
        '
        Me.BtnLit1.Location = New System.Drawing.Point(208, 144)
        Me.BtnLit1.Name = "BtnLit1"
        Me.BtnLit1.Size = New System.Drawing.Size(192, 32)
        Me.BtnLit1.TabIndex = 4
        Me.BtnLit1.Text = "ライトエディションを体験する(&L)"
        Me.BtnLit1.UseVisualStyleBackColor = True
        '
        'LblExp2
        '
        Me.LblExp2.BackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblExp2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExp2.ForeColor = System.Drawing.Color.White
        Me.LblExp2.Location = New System.Drawing.Point(112, 112)
        Me.LblExp2.Name = "LblExp2"
        Me.LblExp2.Size = New System.Drawing.Size(192, 24)
        Me.LblExp2.TabIndex = 3
        Me.LblExp2.Text = "標準レベルのエディションです。"
        Me.LblExp2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnAce1
        '
        Me.BtnAce1.Location = New System.Drawing.Point(112, 80)
        Me.BtnAce1.Name = "BtnAce1"
        Me.BtnAce1.Size = New System.Drawing.Size(192, 32)
        Me.BtnAce1.TabIndex = 2
        Me.BtnAce1.Text = "エースエディションを体験する(&A)"
        Me.BtnAce1.UseVisualStyleBackColor = True
        '
        'LblExp1
        '
        Me.LblExp1.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblExp1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblExp1.ForeColor = System.Drawing.Color.White
        Me.LblExp1.Location = New System.Drawing.Point(16, 48)
        Me.LblExp1.Name = "LblExp1"
        Me.LblExp1.Size = New System.Drawing.Size(192, 24)
        Me.LblExp1.TabIndex = 1
        Me.LblExp1.Text = "ハイレベルなエディションです。"
        Me.LblExp1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HyperEditionButton
        '
        Me.HyperEditionButton.Location = New System.Drawing.Point(16, 16)
        Me.HyperEditionButton.Name = "HyperEditionButton"
        Me.HyperEditionButton.Size = New System.Drawing.Size(192, 32)
        Me.HyperEditionButton.TabIndex = 0
        Me.HyperEditionButton.Text = "ハイパエディションを体験する(&H)"
        Me.HyperEditionButton.UseVisualStyleBackColor = True
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.BtnBak3)
        Me.GcTabPage3.Controls.Add(Me.BtnLic1)
        Me.GcTabPage3.Controls.Add(Me.TxtLic1)
        Me.GcTabPage3.Controls.Add(Me.LicenseLabel)
        Me.GcTabPage3.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(664, 279)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "ライセンスキー入力"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'BtnBak3
        '
        Me.BtnBak3.Image = CType(resources.GetObject("BtnBak3.Image"), System.Drawing.Image)
        Me.BtnBak3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBak3.Location = New System.Drawing.Point(8, 232)
        Me.BtnBak3.Name = "BtnBak3"
        Me.BtnBak3.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnBak3.Size = New System.Drawing.Size(176, 40)
        Me.BtnBak3.TabIndex = 9
        Me.BtnBak3.Text = "初期選択に戻る(&R)"
        Me.BtnBak3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBak3.UseVisualStyleBackColor = True
        '
        'BtnLic1
        '
        Me.BtnLic1.Location = New System.Drawing.Point(376, 136)
        Me.BtnLic1.Name = "BtnLic1"
        Me.BtnLic1.Size = New System.Drawing.Size(192, 32)
        Me.BtnLic1.TabIndex = 2
        Me.BtnLic1.Text = "正規製品に変更する(&C)"
        Me.BtnLic1.UseVisualStyleBackColor = True
        '
        'TxtLic1
        '
        Me.TxtLic1.Location = New System.Drawing.Point(96, 96)
        Me.TxtLic1.Name = "TxtLic1"
        Me.TxtLic1.Size = New System.Drawing.Size(472, 20)
        Me.TxtLic1.TabIndex = 1
        '
        'LicenseLabel
        '
        Me.LicenseLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LicenseLabel.ForeColor = System.Drawing.Color.White
        Me.LicenseLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.LicenseLabel.Location = New System.Drawing.Point(80, 40)
        Me.LicenseLabel.Name = "LicenseLabel"
        Me.LicenseLabel.Size = New System.Drawing.Size(504, 152)
        Me.LicenseLabel.TabIndex = 0
        Me.LicenseLabel.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ライセンスキー入力(&L)"
        Me.LicenseLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("PicWsl1.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(152, 120)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(81, 38)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPicture.TabIndex = 3
        Me.LogoPicture.TabStop = False
        '
        'NamePicture
        '
        Me.NamePicture.Image = CType(resources.GetObject("PicNme1.Image"), System.Drawing.Image)
        Me.NamePicture.Location = New System.Drawing.Point(240, 16)
        Me.NamePicture.Name = "NamePicture"
        Me.NamePicture.Size = New System.Drawing.Size(272, 144)
        Me.NamePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NamePicture.TabIndex = 2
        Me.NamePicture.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.TitleLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Convex, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.TitleLabel.Location = New System.Drawing.Point(16, 16)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(222, 54)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "快適！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "見積書／請求書作成ソフト★"
        Me.TitleLabel.TextEffect = GrapeCity.Win.Common.TextEffect.OuterGlow
        Me.TitleLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BottomLabel.Location = New System.Drawing.Point(0, 512)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(704, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'XblExp1
        '
        '
        'PopularBalloon
        '
        '
        'BtnSpe1
        '
        Me.BtnSpe1.Image = CType(resources.GetObject("BtnSpe1.Image"), System.Drawing.Image)
        Me.BtnSpe1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSpe1.Location = New System.Drawing.Point(472, 104)
        Me.BtnSpe1.Name = "BtnSpe1"
        Me.BtnSpe1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSpe1.Size = New System.Drawing.Size(176, 40)
        Me.BtnSpe1.TabIndex = 15
        Me.BtnSpe1.Text = "エディションの違いは？"
        Me.BtnSpe1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSpe1.UseVisualStyleBackColor = True
        '
        'BtnPrc1
        '
        Me.BtnPrc1.Image = CType(resources.GetObject("BtnPrc1.Image"), System.Drawing.Image)
        Me.BtnPrc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrc1.Location = New System.Drawing.Point(472, 144)
        Me.BtnPrc1.Name = "BtnPrc1"
        Me.BtnPrc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrc1.Size = New System.Drawing.Size(176, 40)
        Me.BtnPrc1.TabIndex = 16
        Me.BtnPrc1.Text = "『見積番』 価格は？"
        Me.BtnPrc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrc1.UseVisualStyleBackColor = True
        '
        'TrialSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 608)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TrialSelectionForm"
        Me.MainContainer.ResumeLayout(False)
        Me.MainContainer.PerformLayout()
        Me.MainTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        Me.GcTabPage1.PerformLayout()
        Me.GcTabPage2.ResumeLayout(False)
        Me.GcTabPage2.PerformLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        Me.GcTabPage3.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NamePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents TitleLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents NamePicture As PictureBox
    Friend WithEvents LogoPicture As PictureBox
    Friend WithEvents MainTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents SelectTrialLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnSel1 As Button
    Friend WithEvents SelectLicenseLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnSel2 As Button
    Friend WithEvents BtnBak2 As Button
    Friend WithEvents LblExp4 As Label
    Friend WithEvents BtnBeg1 As Button
    Friend WithEvents LblExp3 As Label
    Friend WithEvents BtnLit1 As Button
    Friend WithEvents LblExp2 As Label
    Friend WithEvents BtnAce1 As Button
    Friend WithEvents LblExp1 As Label
    Friend WithEvents HyperEditionButton As Button
    Friend WithEvents XlbExp1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PicExp1 As PictureBox
    Friend WithEvents TxtLic1 As TextBox
    Friend WithEvents LicenseLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnBak3 As Button
    Friend WithEvents BtnLic1 As Button
    Friend WithEvents BtnSit1 As Button
    Friend WithEvents BtnEnd1 As Button
    Friend WithEvents FrameLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PrereleaseLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents XlbExp0 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnExp0 As Button
    Friend WithEvents TrialNoteLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BuyLicenseButton As Button
    Friend WithEvents XblExp1 As GrapeCity.Win.Components.GcBalloonTip
    Friend WithEvents PopularBalloon As GrapeCity.Win.Components.GcBalloonTip
    Friend WithEvents BtnPrc1 As Button
    Friend WithEvents BtnSpe1 As Button
End Class
