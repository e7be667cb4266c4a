<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CombinedInvoiceForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。 
    'コード エディターを使って変更しないでください。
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CombinedInvoiceForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.InvoiceTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.SelectionSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.SelectionHelpButton = New System.Windows.Forms.Button()
        Me.SelectionNextButton = New System.Windows.Forms.Button()
        Me.BtnAll2 = New System.Windows.Forms.Button()
        Me.BtnAll1 = New System.Windows.Forms.Button()
        Me.FilterSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.DocumentTextSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.CustomerSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop2 = New System.Windows.Forms.Panel()
        Me.HeaderHelpButton = New System.Windows.Forms.Button()
        Me.HeaderNextButton = New System.Windows.Forms.Button()
        Me.BtnClo2 = New System.Windows.Forms.Button()
        Me.BtnBak2 = New System.Windows.Forms.Button()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.AmountPrintAllGroup = New System.Windows.Forms.GroupBox()
        Me.AmountPrintAllButton = New System.Windows.Forms.Button()
        Me.AmountPrintGroup = New System.Windows.Forms.GroupBox()
        Me.AmountPdfButton = New System.Windows.Forms.Button()
        Me.BtnPrt1 = New System.Windows.Forms.Button()
        Me.AmountPreviewButton = New System.Windows.Forms.Button()
        Me.AmountSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop3 = New System.Windows.Forms.Panel()
        Me.AmountHelpButton = New System.Windows.Forms.Button()
        Me.BtnClo3 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.BtnBak3 = New System.Windows.Forms.Button()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.ReceiptPrintAllGroup = New System.Windows.Forms.GroupBox()
        Me.ReceiptPrintAllButton = New System.Windows.Forms.Button()
        Me.ReceiptPrintGroup = New System.Windows.Forms.GroupBox()
        Me.ReceiptPdfButton = New System.Windows.Forms.Button()
        Me.BtnPrt2 = New System.Windows.Forms.Button()
        Me.ReceiptPreviewButton = New System.Windows.Forms.Button()
        Me.ReceiptSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop4 = New System.Windows.Forms.Panel()
        Me.ReceiptHelpButton = New System.Windows.Forms.Button()
        Me.BtnClo4 = New System.Windows.Forms.Button()
        Me.BtnSve2 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.MainContainer.SuspendLayout()
        Me.InvoiceTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.SelectionSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        CType(Me.FilterSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.DocumentTextSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop2.SuspendLayout()
        Me.GcTabPage3.SuspendLayout()
        Me.AmountPrintAllGroup.SuspendLayout()
        Me.AmountPrintGroup.SuspendLayout()
        CType(Me.AmountSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop3.SuspendLayout()
        Me.GcTabPage4.SuspendLayout()
        Me.ReceiptPrintAllGroup.SuspendLayout()
        Me.ReceiptPrintGroup.SuspendLayout()
        CType(Me.ReceiptSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop4.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.InvoiceTabs)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(2, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 16)
        Me.MainContainer.Name = "XplBak1"
        Me.MainContainer.Size = New System.Drawing.Size(832, 592)
        Me.MainContainer.TabIndex = 44
        '
        'InvoiceTabs
        '
        Me.InvoiceTabs.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.InvoiceTabs.Appearance = CType(8, GrapeCity.Win.Containers.TabAppearance)
        Me.InvoiceTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.InvoiceTabs.HotTrack = True
        Me.InvoiceTabs.HotTrackEffect = CType(2, GrapeCity.Win.Containers.HotTrackEffect)
        Me.InvoiceTabs.Location = New System.Drawing.Point(8, 8)
        Me.InvoiceTabs.Name = "XtbBil1"
        Me.InvoiceTabs.Size = New System.Drawing.Size(800, 544)
        Me.InvoiceTabs.SizeMode = CType(1, GrapeCity.Win.Containers.TabSizeMode)
        Me.InvoiceTabs.TabIndex = 45
        Me.InvoiceTabs.TabPages.Add(Me.GcTabPage1)
        Me.InvoiceTabs.TabPages.Add(Me.GcTabPage2)
        Me.InvoiceTabs.TabPages.Add(Me.GcTabPage3)
        Me.InvoiceTabs.TabPages.Add(Me.GcTabPage4)
        Me.InvoiceTabs.TabStop = False
        Me.InvoiceTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.GhostWhite, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))), New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(111, 23))
        Me.InvoiceTabs.TransparentBackground = True
        Me.InvoiceTabs.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.GcTabPage1.Controls.Add(Me.SelectionSheet)
        Me.GcTabPage1.Controls.Add(Me.PnlTop1)
        Me.GcTabPage1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(792, 514)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "選択"
        '
        'SelectionSheet
        '
        Me.SelectionSheet.Data = CType(resources.GetObject("XtaSel1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.SelectionSheet.Location = New System.Drawing.Point(16, 72)
        Me.SelectionSheet.Name = "XtaSel1"
        Me.SelectionSheet.Size = New System.Drawing.Size(752, 272)
        Me.SelectionSheet.TabIndex = 47
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.SelectionHelpButton)
        Me.PnlTop1.Controls.Add(Me.SelectionNextButton)
        Me.PnlTop1.Controls.Add(Me.BtnAll2)
        Me.PnlTop1.Controls.Add(Me.BtnAll1)
        Me.PnlTop1.Controls.Add(Me.FilterSheet)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(3, 3)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(786, 56)
        Me.PnlTop1.TabIndex = 46
        '
        'SelectionHelpButton
        '
        Me.SelectionHelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectionHelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.SelectionHelpButton.Location = New System.Drawing.Point(736, 8)
        Me.SelectionHelpButton.Name = "BtnHlp1"
        Me.SelectionHelpButton.Size = New System.Drawing.Size(42, 40)
        Me.SelectionHelpButton.TabIndex = 55
        Me.SelectionHelpButton.UseVisualStyleBackColor = True
        '
        'SelectionNextButton
        '
        Me.SelectionNextButton.Image = CType(resources.GetObject("BtnNxt1.Image"), System.Drawing.Image)
        Me.SelectionNextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelectionNextButton.Location = New System.Drawing.Point(600, 8)
        Me.SelectionNextButton.Name = "BtnNxt1"
        Me.SelectionNextButton.Padding = New System.Windows.Forms.Padding(6)
        Me.SelectionNextButton.Size = New System.Drawing.Size(108, 40)
        Me.SelectionNextButton.TabIndex = 54
        Me.SelectionNextButton.Text = "次へ(&N)"
        Me.SelectionNextButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SelectionNextButton.UseVisualStyleBackColor = True
        '
        'BtnAll2
        '
        Me.BtnAll2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll2.Location = New System.Drawing.Point(496, 16)
        Me.BtnAll2.Name = "BtnAll2"
        Me.BtnAll2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll2.Size = New System.Drawing.Size(88, 32)
        Me.BtnAll2.TabIndex = 53
        Me.BtnAll2.Text = "全解除(&R)"
        Me.BtnAll2.UseVisualStyleBackColor = True
        '
        'BtnAll1
        '
        Me.BtnAll1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAll1.Location = New System.Drawing.Point(400, 16)
        Me.BtnAll1.Name = "BtnAll1"
        Me.BtnAll1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnAll1.Size = New System.Drawing.Size(88, 32)
        Me.BtnAll1.TabIndex = 51
        Me.BtnAll1.Text = "全選択(&S)"
        Me.BtnAll1.UseVisualStyleBackColor = True
        '
        'FilterSheet
        '
        Me.FilterSheet.Data = CType(resources.GetObject("XtaFlt1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.FilterSheet.Location = New System.Drawing.Point(136, 16)
        Me.FilterSheet.Name = "XtaFlt1"
        Me.FilterSheet.Size = New System.Drawing.Size(254, 28)
        Me.FilterSheet.TabIndex = 48
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 47
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.DocumentTextSheet)
        Me.GcTabPage2.Controls.Add(Me.CustomerSheet)
        Me.GcTabPage2.Controls.Add(Me.PnlTop2)
        Me.GcTabPage2.ForeColor = System.Drawing.Color.Black
        Me.GcTabPage2.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(792, 514)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "表書"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'DocumentTextSheet
        '
        Me.DocumentTextSheet.Data = CType(resources.GetObject("XtaAao2.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DocumentTextSheet.Location = New System.Drawing.Point(8, 264)
        Me.DocumentTextSheet.Name = "XtaAao2"
        Me.DocumentTextSheet.Size = New System.Drawing.Size(734, 238)
        Me.DocumentTextSheet.TabIndex = 50
        '
        'CustomerSheet
        '
        Me.CustomerSheet.Data = CType(resources.GetObject("XtaAao1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerSheet.Location = New System.Drawing.Point(8, 64)
        Me.CustomerSheet.Name = "XtaAao1"
        Me.CustomerSheet.Size = New System.Drawing.Size(734, 196)
        Me.CustomerSheet.TabIndex = 49
        '
        'PnlTop2
        '
        Me.PnlTop2.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop2.Controls.Add(Me.HeaderHelpButton)
        Me.PnlTop2.Controls.Add(Me.HeaderNextButton)
        Me.PnlTop2.Controls.Add(Me.BtnClo2)
        Me.PnlTop2.Controls.Add(Me.BtnBak2)
        Me.PnlTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop2.Location = New System.Drawing.Point(3, 3)
        Me.PnlTop2.Name = "PnlTop2"
        Me.PnlTop2.Size = New System.Drawing.Size(786, 56)
        Me.PnlTop2.TabIndex = 44
        '
        'HeaderHelpButton
        '
        Me.HeaderHelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderHelpButton.Image = CType(resources.GetObject("BtnHlp2.Image"), System.Drawing.Image)
        Me.HeaderHelpButton.Location = New System.Drawing.Point(736, 8)
        Me.HeaderHelpButton.Name = "BtnHlp2"
        Me.HeaderHelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HeaderHelpButton.TabIndex = 58
        Me.HeaderHelpButton.UseVisualStyleBackColor = True
        '
        'HeaderNextButton
        '
        Me.HeaderNextButton.Image = CType(resources.GetObject("BtnNxt2.Image"), System.Drawing.Image)
        Me.HeaderNextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HeaderNextButton.Location = New System.Drawing.Point(280, 8)
        Me.HeaderNextButton.Name = "BtnNxt2"
        Me.HeaderNextButton.Padding = New System.Windows.Forms.Padding(6)
        Me.HeaderNextButton.Size = New System.Drawing.Size(108, 40)
        Me.HeaderNextButton.TabIndex = 57
        Me.HeaderNextButton.Text = "次へ(&N)"
        Me.HeaderNextButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.HeaderNextButton.UseVisualStyleBackColor = True
        '
        'BtnClo2
        '
        Me.BtnClo2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo2.Image = CType(resources.GetObject("BtnClo2.Image"), System.Drawing.Image)
        Me.BtnClo2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo2.Location = New System.Drawing.Point(144, 8)
        Me.BtnClo2.Name = "BtnClo2"
        Me.BtnClo2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo2.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo2.TabIndex = 56
        Me.BtnClo2.Text = "閉じる(&X)"
        Me.BtnClo2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo2.UseVisualStyleBackColor = True
        '
        'BtnBak2
        '
        Me.BtnBak2.Image = CType(resources.GetObject("BtnBak2.Image"), System.Drawing.Image)
        Me.BtnBak2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBak2.Location = New System.Drawing.Point(8, 8)
        Me.BtnBak2.Name = "BtnBak2"
        Me.BtnBak2.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnBak2.Size = New System.Drawing.Size(108, 40)
        Me.BtnBak2.TabIndex = 55
        Me.BtnBak2.Text = "戻る(&B)"
        Me.BtnBak2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBak2.UseVisualStyleBackColor = True
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.NoticeLabel)
        Me.GcTabPage3.Controls.Add(Me.AmountPrintAllGroup)
        Me.GcTabPage3.Controls.Add(Me.AmountPrintGroup)
        Me.GcTabPage3.Controls.Add(Me.AmountSheet)
        Me.GcTabPage3.Controls.Add(Me.PnlTop3)
        Me.GcTabPage3.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(792, 514)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "金額"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'AmountPrintAllGroup
        '
        Me.AmountPrintAllGroup.BackColor = System.Drawing.Color.Transparent
        Me.AmountPrintAllGroup.Controls.Add(Me.AmountPrintAllButton)
        Me.AmountPrintAllGroup.ForeColor = System.Drawing.Color.White
        Me.AmountPrintAllGroup.Location = New System.Drawing.Point(472, 312)
        Me.AmountPrintAllGroup.Name = "GrpPrx1"
        Me.AmountPrintAllGroup.Size = New System.Drawing.Size(144, 88)
        Me.AmountPrintAllGroup.TabIndex = 67
        Me.AmountPrintAllGroup.TabStop = False
        Me.AmountPrintAllGroup.Text = "全書類"
        '
        'AmountPrintAllButton
        '
        Me.AmountPrintAllButton.ForeColor = System.Drawing.Color.Black
        Me.AmountPrintAllButton.Image = CType(resources.GetObject("BtnPrx1.Image"), System.Drawing.Image)
        Me.AmountPrintAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AmountPrintAllButton.Location = New System.Drawing.Point(16, 24)
        Me.AmountPrintAllButton.Name = "BtnPrx1"
        Me.AmountPrintAllButton.Padding = New System.Windows.Forms.Padding(4)
        Me.AmountPrintAllButton.Size = New System.Drawing.Size(112, 48)
        Me.AmountPrintAllButton.TabIndex = 67
        Me.AmountPrintAllButton.Text = "全印刷(&A)"
        Me.AmountPrintAllButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AmountPrintAllButton.UseVisualStyleBackColor = True
        '
        'AmountPrintGroup
        '
        Me.AmountPrintGroup.BackColor = System.Drawing.Color.Transparent
        Me.AmountPrintGroup.Controls.Add(Me.AmountPdfButton)
        Me.AmountPrintGroup.Controls.Add(Me.BtnPrt1)
        Me.AmountPrintGroup.Controls.Add(Me.AmountPreviewButton)
        Me.AmountPrintGroup.ForeColor = System.Drawing.Color.White
        Me.AmountPrintGroup.Location = New System.Drawing.Point(16, 312)
        Me.AmountPrintGroup.Name = "GrpPrn1"
        Me.AmountPrintGroup.Size = New System.Drawing.Size(416, 88)
        Me.AmountPrintGroup.TabIndex = 66
        Me.AmountPrintGroup.TabStop = False
        Me.AmountPrintGroup.Text = "合計請求書単独"
        '
        'AmountPdfButton
        '
        Me.AmountPdfButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AmountPdfButton.ForeColor = System.Drawing.Color.Black
        Me.AmountPdfButton.Image = CType(resources.GetObject("BtnPdf1.Image"), System.Drawing.Image)
        Me.AmountPdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AmountPdfButton.Location = New System.Drawing.Point(272, 24)
        Me.AmountPdfButton.Name = "BtnPdf1"
        Me.AmountPdfButton.Padding = New System.Windows.Forms.Padding(4)
        Me.AmountPdfButton.Size = New System.Drawing.Size(128, 40)
        Me.AmountPdfButton.TabIndex = 65
        Me.AmountPdfButton.Text = "ＰＤＦ出力(&F)"
        Me.AmountPdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AmountPdfButton.UseVisualStyleBackColor = True
        '
        'BtnPrt1
        '
        Me.BtnPrt1.ForeColor = System.Drawing.Color.Black
        Me.BtnPrt1.Image = CType(resources.GetObject("BtnPrt1.Image"), System.Drawing.Image)
        Me.BtnPrt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrt1.Location = New System.Drawing.Point(144, 24)
        Me.BtnPrt1.Name = "BtnPrt1"
        Me.BtnPrt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt1.Size = New System.Drawing.Size(112, 48)
        Me.BtnPrt1.TabIndex = 64
        Me.BtnPrt1.Text = "印刷(&P)"
        Me.BtnPrt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrt1.UseVisualStyleBackColor = True
        '
        'AmountPreviewButton
        '
        Me.AmountPreviewButton.ForeColor = System.Drawing.Color.Black
        Me.AmountPreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.AmountPreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AmountPreviewButton.Location = New System.Drawing.Point(16, 24)
        Me.AmountPreviewButton.Name = "BtnPrv1"
        Me.AmountPreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.AmountPreviewButton.Size = New System.Drawing.Size(116, 48)
        Me.AmountPreviewButton.TabIndex = 63
        Me.AmountPreviewButton.Text = "プレビュ(&V)"
        Me.AmountPreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AmountPreviewButton.UseVisualStyleBackColor = True
        '
        'AmountSheet
        '
        Me.AmountSheet.Data = CType(resources.GetObject("XtaMny1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.AmountSheet.Location = New System.Drawing.Point(16, 72)
        Me.AmountSheet.Name = "XtaMny1"
        Me.AmountSheet.Size = New System.Drawing.Size(604, 208)
        Me.AmountSheet.TabIndex = 46
        '
        'PnlTop3
        '
        Me.PnlTop3.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop3.Controls.Add(Me.AmountHelpButton)
        Me.PnlTop3.Controls.Add(Me.BtnClo3)
        Me.PnlTop3.Controls.Add(Me.BtnSve1)
        Me.PnlTop3.Controls.Add(Me.BtnBak3)
        Me.PnlTop3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop3.Location = New System.Drawing.Point(3, 3)
        Me.PnlTop3.Name = "PnlTop3"
        Me.PnlTop3.Size = New System.Drawing.Size(786, 56)
        Me.PnlTop3.TabIndex = 44
        '
        'AmountHelpButton
        '
        Me.AmountHelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountHelpButton.Image = CType(resources.GetObject("BtnHlp3.Image"), System.Drawing.Image)
        Me.AmountHelpButton.Location = New System.Drawing.Point(736, 8)
        Me.AmountHelpButton.Name = "BtnHlp3"
        Me.AmountHelpButton.Size = New System.Drawing.Size(42, 40)
        Me.AmountHelpButton.TabIndex = 61
        Me.AmountHelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo3
        '
        Me.BtnClo3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo3.Image = CType(resources.GetObject("BtnClo3.Image"), System.Drawing.Image)
        Me.BtnClo3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo3.Location = New System.Drawing.Point(264, 8)
        Me.BtnClo3.Name = "BtnClo3"
        Me.BtnClo3.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo3.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo3.TabIndex = 60
        Me.BtnClo3.Text = "閉じる(&X)"
        Me.BtnClo3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo3.UseVisualStyleBackColor = True
        '
        'BtnSve1
        '
        Me.BtnSve1.Image = CType(resources.GetObject("BtnSve1.Image"), System.Drawing.Image)
        Me.BtnSve1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve1.Location = New System.Drawing.Point(136, 8)
        Me.BtnSve1.Name = "BtnSve1"
        Me.BtnSve1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve1.Size = New System.Drawing.Size(108, 40)
        Me.BtnSve1.TabIndex = 56
        Me.BtnSve1.Text = "保存(&S)"
        Me.BtnSve1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve1.UseVisualStyleBackColor = True
        '
        'BtnBak3
        '
        Me.BtnBak3.Image = CType(resources.GetObject("BtnBak3.Image"), System.Drawing.Image)
        Me.BtnBak3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnBak3.Location = New System.Drawing.Point(8, 8)
        Me.BtnBak3.Name = "BtnBak3"
        Me.BtnBak3.Padding = New System.Windows.Forms.Padding(6)
        Me.BtnBak3.Size = New System.Drawing.Size(108, 40)
        Me.BtnBak3.TabIndex = 52
        Me.BtnBak3.Text = "戻る(&B)"
        Me.BtnBak3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnBak3.UseVisualStyleBackColor = True
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.ReceiptPrintAllGroup)
        Me.GcTabPage4.Controls.Add(Me.ReceiptPrintGroup)
        Me.GcTabPage4.Controls.Add(Me.ReceiptSheet)
        Me.GcTabPage4.Controls.Add(Me.PnlTop4)
        Me.GcTabPage4.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(0, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 4)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage4.Size = New System.Drawing.Size(792, 514)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "入金"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'ReceiptPrintAllGroup
        '
        Me.ReceiptPrintAllGroup.BackColor = System.Drawing.Color.Transparent
        Me.ReceiptPrintAllGroup.Controls.Add(Me.ReceiptPrintAllButton)
        Me.ReceiptPrintAllGroup.ForeColor = System.Drawing.Color.White
        Me.ReceiptPrintAllGroup.Location = New System.Drawing.Point(472, 312)
        Me.ReceiptPrintAllGroup.Name = "GrpPrx2"
        Me.ReceiptPrintAllGroup.Size = New System.Drawing.Size(144, 88)
        Me.ReceiptPrintAllGroup.TabIndex = 69
        Me.ReceiptPrintAllGroup.TabStop = False
        Me.ReceiptPrintAllGroup.Text = "全書類（過去分）"
        '
        'ReceiptPrintAllButton
        '
        Me.ReceiptPrintAllButton.ForeColor = System.Drawing.Color.Black
        Me.ReceiptPrintAllButton.Image = CType(resources.GetObject("BtnPrx2.Image"), System.Drawing.Image)
        Me.ReceiptPrintAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReceiptPrintAllButton.Location = New System.Drawing.Point(16, 24)
        Me.ReceiptPrintAllButton.Name = "BtnPrx2"
        Me.ReceiptPrintAllButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ReceiptPrintAllButton.Size = New System.Drawing.Size(112, 48)
        Me.ReceiptPrintAllButton.TabIndex = 67
        Me.ReceiptPrintAllButton.Text = "全印刷(&A)"
        Me.ReceiptPrintAllButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReceiptPrintAllButton.UseVisualStyleBackColor = True
        '
        'ReceiptPrintGroup
        '
        Me.ReceiptPrintGroup.BackColor = System.Drawing.Color.Transparent
        Me.ReceiptPrintGroup.Controls.Add(Me.ReceiptPdfButton)
        Me.ReceiptPrintGroup.Controls.Add(Me.BtnPrt2)
        Me.ReceiptPrintGroup.Controls.Add(Me.ReceiptPreviewButton)
        Me.ReceiptPrintGroup.ForeColor = System.Drawing.Color.White
        Me.ReceiptPrintGroup.Location = New System.Drawing.Point(16, 312)
        Me.ReceiptPrintGroup.Name = "GrpPrn2"
        Me.ReceiptPrintGroup.Size = New System.Drawing.Size(416, 88)
        Me.ReceiptPrintGroup.TabIndex = 68
        Me.ReceiptPrintGroup.TabStop = False
        Me.ReceiptPrintGroup.Text = "合計請求書単独（過去分）"
        '
        'ReceiptPdfButton
        '
        Me.ReceiptPdfButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReceiptPdfButton.ForeColor = System.Drawing.Color.Black
        Me.ReceiptPdfButton.Image = CType(resources.GetObject("BtnPdf2.Image"), System.Drawing.Image)
        Me.ReceiptPdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReceiptPdfButton.Location = New System.Drawing.Point(272, 24)
        Me.ReceiptPdfButton.Name = "BtnPdf2"
        Me.ReceiptPdfButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ReceiptPdfButton.Size = New System.Drawing.Size(128, 40)
        Me.ReceiptPdfButton.TabIndex = 65
        Me.ReceiptPdfButton.Text = "ＰＤＦ出力(&F)"
        Me.ReceiptPdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReceiptPdfButton.UseVisualStyleBackColor = True
        '
        'BtnPrt2
        '
        Me.BtnPrt2.ForeColor = System.Drawing.Color.Black
        Me.BtnPrt2.Image = CType(resources.GetObject("BtnPrt2.Image"), System.Drawing.Image)
        Me.BtnPrt2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrt2.Location = New System.Drawing.Point(144, 24)
        Me.BtnPrt2.Name = "BtnPrt2"
        Me.BtnPrt2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt2.Size = New System.Drawing.Size(112, 48)
        Me.BtnPrt2.TabIndex = 64
        Me.BtnPrt2.Text = "印刷(&P)"
        Me.BtnPrt2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrt2.UseVisualStyleBackColor = True
        '
        'ReceiptPreviewButton
        '
        Me.ReceiptPreviewButton.ForeColor = System.Drawing.Color.Black
        Me.ReceiptPreviewButton.Image = CType(resources.GetObject("BtnPrv2.Image"), System.Drawing.Image)
        Me.ReceiptPreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReceiptPreviewButton.Location = New System.Drawing.Point(16, 24)
        Me.ReceiptPreviewButton.Name = "BtnPrv2"
        Me.ReceiptPreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ReceiptPreviewButton.Size = New System.Drawing.Size(116, 48)
        Me.ReceiptPreviewButton.TabIndex = 63
        Me.ReceiptPreviewButton.Text = "プレビュ(&V)"
        Me.ReceiptPreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReceiptPreviewButton.UseVisualStyleBackColor = True
        '
        'ReceiptSheet
        '
        Me.ReceiptSheet.Data = CType(resources.GetObject("XtaInn1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ReceiptSheet.Location = New System.Drawing.Point(16, 72)
        Me.ReceiptSheet.Name = "XtaInn1"
        Me.ReceiptSheet.Size = New System.Drawing.Size(443, 171)
        Me.ReceiptSheet.TabIndex = 47
        '
        'PnlTop4
        '
        Me.PnlTop4.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop4.Controls.Add(Me.ReceiptHelpButton)
        Me.PnlTop4.Controls.Add(Me.BtnClo4)
        Me.PnlTop4.Controls.Add(Me.BtnSve2)
        Me.PnlTop4.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop4.Location = New System.Drawing.Point(3, 3)
        Me.PnlTop4.Name = "PnlTop4"
        Me.PnlTop4.Size = New System.Drawing.Size(786, 56)
        Me.PnlTop4.TabIndex = 45
        '
        'ReceiptHelpButton
        '
        Me.ReceiptHelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ReceiptHelpButton.Image = CType(resources.GetObject("BtnHlp4.Image"), System.Drawing.Image)
        Me.ReceiptHelpButton.Location = New System.Drawing.Point(736, 8)
        Me.ReceiptHelpButton.Name = "BtnHlp4"
        Me.ReceiptHelpButton.Size = New System.Drawing.Size(42, 40)
        Me.ReceiptHelpButton.TabIndex = 73
        Me.ReceiptHelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo4
        '
        Me.BtnClo4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo4.Image = CType(resources.GetObject("BtnClo4.Image"), System.Drawing.Image)
        Me.BtnClo4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo4.Location = New System.Drawing.Point(136, 8)
        Me.BtnClo4.Name = "BtnClo4"
        Me.BtnClo4.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo4.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo4.TabIndex = 72
        Me.BtnClo4.Text = "閉じる(&X)"
        Me.BtnClo4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo4.UseVisualStyleBackColor = True
        '
        'BtnSve2
        '
        Me.BtnSve2.Image = CType(resources.GetObject("BtnSve2.Image"), System.Drawing.Image)
        Me.BtnSve2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve2.Location = New System.Drawing.Point(8, 8)
        Me.BtnSve2.Name = "BtnSve2"
        Me.BtnSve2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve2.Size = New System.Drawing.Size(108, 40)
        Me.BtnSve2.TabIndex = 71
        Me.BtnSve2.Text = "保存(&S)"
        Me.BtnSve2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve2.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.BottomLabel.Location = New System.Drawing.Point(0, 568)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(832, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'NoticeLabel
        '
        Me.NoticeLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NoticeLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoticeLabel.ForeColor = System.Drawing.Color.Gainsboro
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 424)
        Me.NoticeLabel.Name = "LblDsp1"
        Me.NoticeLabel.Size = New System.Drawing.Size(600, 32)
        Me.NoticeLabel.TabIndex = 68
        Me.NoticeLabel.Text = "※提示額の端数処理が実行されている場合、その金額を請求書金額に用いています。"
        Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CombinedInvoiceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 637)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "bil1"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.InvoiceTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.SelectionSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        CType(Me.FilterSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.DocumentTextSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop2.ResumeLayout(False)
        Me.GcTabPage3.ResumeLayout(False)
        Me.AmountPrintAllGroup.ResumeLayout(False)
        Me.AmountPrintGroup.ResumeLayout(False)
        CType(Me.AmountSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop3.ResumeLayout(False)
        Me.GcTabPage4.ResumeLayout(False)
        Me.ReceiptPrintAllGroup.ResumeLayout(False)
        Me.ReceiptPrintGroup.ResumeLayout(False)
        CType(Me.ReceiptSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents InvoiceTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents PnlTop2 As System.Windows.Forms.Panel
    Friend WithEvents PnlTop3 As System.Windows.Forms.Panel
    Friend WithEvents SelectionSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents FilterSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents AmountSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnBak3 As System.Windows.Forms.Button
    Friend WithEvents BtnClo3 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents SelectionNextButton As System.Windows.Forms.Button
    Friend WithEvents BtnAll2 As System.Windows.Forms.Button
    Friend WithEvents BtnAll1 As System.Windows.Forms.Button
    Friend WithEvents HeaderNextButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo2 As System.Windows.Forms.Button
    Friend WithEvents BtnBak2 As System.Windows.Forms.Button
    Friend WithEvents DocumentTextSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents CustomerSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents PnlTop4 As System.Windows.Forms.Panel
    Friend WithEvents AmountPrintGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AmountPrintAllGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AmountPrintAllButton As System.Windows.Forms.Button
    Friend WithEvents AmountPdfButton As System.Windows.Forms.Button
    Friend WithEvents BtnPrt1 As System.Windows.Forms.Button
    Friend WithEvents AmountPreviewButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo4 As System.Windows.Forms.Button
    Friend WithEvents BtnSve2 As System.Windows.Forms.Button
    Friend WithEvents ReceiptSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents ReceiptPrintAllGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ReceiptPrintAllButton As System.Windows.Forms.Button
    Friend WithEvents ReceiptPrintGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ReceiptPdfButton As System.Windows.Forms.Button
    Friend WithEvents BtnPrt2 As System.Windows.Forms.Button
    Friend WithEvents ReceiptPreviewButton As System.Windows.Forms.Button
    Friend WithEvents SelectionHelpButton As System.Windows.Forms.Button
    Friend WithEvents HeaderHelpButton As System.Windows.Forms.Button
    Friend WithEvents AmountHelpButton As System.Windows.Forms.Button
    Friend WithEvents ReceiptHelpButton As System.Windows.Forms.Button
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label

End Class
