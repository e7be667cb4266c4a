Partial Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。 
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.StatusLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FilePrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePrintPreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileExportPdfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FileGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileNewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMoveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMultiMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMultiCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMultiMoveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMultiDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileExportListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileImportDetailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileExportDetailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditUndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditCutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditPasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuEAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditFindMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFindNextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EditCopyPageMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditPastePageMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditClearPageMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewRefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewPageTotalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpContentsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpSiteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpUpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpInquiryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpVersionMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProductNumberMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpFolderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpExeFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpNetworkFolderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpDataCapacityMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ScreenMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScreenFormatMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCoverMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenDetailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenRemarksMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuAEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityCombinedInvoicePrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityCombinedInvoiceInputMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuBilSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityMasterCallMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityMasterRegisterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityMasterEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilitySimpleNumberingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitySerialNumberingMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSepZip = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityZipToAddressMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityAddressToZipMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityCustomerCallMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityCustomerRegisterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityCustomerEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityMailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityOwnMailerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityBrowseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilitySetAllDatesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityClearAllDatesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitPriceSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityApplyUnitPriceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveFirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveJumpBackMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovePreviousMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveNextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveJumpAheadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveLastMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MovePreviousMatchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveNextMatchMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowEditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowCutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowPasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowClearMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowMultiMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowMultiCutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowMultiCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowMultiDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowMultiClearMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowInsertNormalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertDiscountMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertSubtotalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertMiddleTotalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertLargeTotalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertMemoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertSundriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RowInsertOffsetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowEditMemoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowPageBreakMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.RowMoveAfterLastMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsInitMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsHeaderMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsPrintMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPwdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuPwdItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsClearLockWarningsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsClearLockWarningsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsPersonalSealMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsCompanySealMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.TopScreenBarPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.TopScreenBarSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.XpnTop1 = New GrapeCity.Win.Containers.GcContainer()
        Me.CheckPanel = New System.Windows.Forms.Panel()
        Me.ConfirmRowDeleteCheckBox = New System.Windows.Forms.CheckBox()
        Me.ConfirmDocumentDeleteCheckBox = New System.Windows.Forms.CheckBox()
        Me.XtaNav1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GroupPicture = New System.Windows.Forms.PictureBox()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.SecondaryToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolbarCombinedInvoicePrintButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarCombinedInvoiceInputButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarBilSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowCutButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowCopyButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowPasteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowDeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowClearButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowMultiSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolbarRowMultiCutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiClearMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowInsertNormalButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertDiscountButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertSubtotalButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertMiddleTotalButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertLargeTotalButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertMemoButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertSundriesButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertOffsetButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowEditMemoButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowPageBreakButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowMoveAfterLastButton = New System.Windows.Forms.ToolStripButton()
        Me.UnitPriceSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarApplyUnitPriceButton = New System.Windows.Forms.ToolStripButton()
        Me.PageSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarCopyPageButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarPastePageButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarClearPageButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.SaveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.TolPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileNewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator03 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileCopyToolButton = New System.Windows.Forms.ToolStripButton()
        Me.FileMoveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.FileDeleteToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator04 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMultiSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.FileMultiCopyToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMultiMoveToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMultiDeleteToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator05 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator06 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolButton = New System.Windows.Forms.ToolStripButton()
        Me.FindNextToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator07 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupInfoToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PageTotalToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator08 = New System.Windows.Forms.ToolStripSeparator()
        Me.MasterCallToolButton = New System.Windows.Forms.ToolStripButton()
        Me.MasterRegisterToolButton = New System.Windows.Forms.ToolStripButton()
        Me.MasterEditToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator09 = New System.Windows.Forms.ToolStripSeparator()
        Me.InitialValuesToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintSettingsToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeftExpandPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnCst1 = New System.Windows.Forms.Button()
        Me.PicExp1 = New System.Windows.Forms.PictureBox()
        Me.ScreenBarSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.BottomToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolbarCombinedInvoicePrintZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarCombinedInvoiceInputZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowCutZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowCopyZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowPasteZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowDeleteZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowClearZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowMultiZSplitButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolbarRowMultiCutZMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiCopyZMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiDeleteZMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarRowMultiClearZMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowInsertNormalZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertDiscountZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertSubtotalZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertMiddleTotalZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertLargeTotalZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertMemoZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertSundriesZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRowInsertOffsetZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowEditMemoZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowPageBreakZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowMoveAfterLastZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarApplyUnitPriceZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarCopyPageZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarPastePageZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarClearPageZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarRowInsertTransportZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarTransportRowSettingsZButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.HiddenPanel = New System.Windows.Forms.Panel()
        Me.Z141Sheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.MenuStrip.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.TopScreenBarPanel.SuspendLayout()
        CType(Me.TopScreenBarSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XpnTop1.SuspendLayout()
        Me.CheckPanel.SuspendLayout()
        CType(Me.XtaNav1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondaryToolStrip.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.LeftExpandPanel.SuspendLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScreenBarSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.BottomToolStrip.SuspendLayout()
        Me.HiddenPanel.SuspendLayout()
        CType(Me.Z141Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ToRight, GrapeCity.Win.Common.GradientDirection.Centered, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.StatusLabel.Location = New System.Drawing.Point(0, 703)
        Me.StatusLabel.Name = "XlbBtm1"
        Me.StatusLabel.Size = New System.Drawing.Size(1081, 26)
        Me.StatusLabel.TabIndex = 11
        Me.StatusLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.StatusLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileSaveMenuItem, Me.ToolStripSeparator1, Me.FilePrintMenuItem, Me.FilePrintPreviewMenuItem, Me.FileExportPdfMenuItem, Me.GroupMenuSeparator, Me.FileGroupMenuItem, Me.ToolStripSeparator22, Me.FileNewMenuItem, Me.FileCopyMenuItem, Me.FileMoveMenuItem, Me.FileDeleteMenuItem, Me.ToolStripSeparator3, Me.FileMultiMenuItem, Me.ToolStripSeparator4, Me.FileExportListMenuItem, Me.FileImportDetailMenuItem, Me.FileExportDetailMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "MnuF"
        Me.FileMenu.Size = New System.Drawing.Size(85, 22)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'FileSaveMenuItem
        '
        Me.FileSaveMenuItem.Image = CType(resources.GetObject("MnuFSve.Image"), System.Drawing.Image)
        Me.FileSaveMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.FileSaveMenuItem.Name = "MnuFSve"
        Me.FileSaveMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.FileSaveMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileSaveMenuItem.Text = "保存(&S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(260, 6)
        '
        'FilePrintMenuItem
        '
        Me.FilePrintMenuItem.Image = CType(resources.GetObject("MnuFPrt.Image"), System.Drawing.Image)
        Me.FilePrintMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.FilePrintMenuItem.Name = "MnuFPrt"
        Me.FilePrintMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FilePrintMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FilePrintMenuItem.Text = "印刷(&P)"
        '
        'FilePrintPreviewMenuItem
        '
        Me.FilePrintPreviewMenuItem.Image = CType(resources.GetObject("MnuFPrv.Image"), System.Drawing.Image)
        Me.FilePrintPreviewMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.FilePrintPreviewMenuItem.Name = "MnuFPrv"
        Me.FilePrintPreviewMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.FilePrintPreviewMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FilePrintPreviewMenuItem.Text = "印刷プレビュ(&V)"
        '
        'FileExportPdfMenuItem
        '
        Me.FileExportPdfMenuItem.Image = CType(resources.GetObject("MnuFPdf.Image"), System.Drawing.Image)
        Me.FileExportPdfMenuItem.Name = "MnuFPdf"
        Me.FileExportPdfMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileExportPdfMenuItem.Text = "ＰＤＦ出力(&F)"
        '
        'GroupMenuSeparator
        '
        Me.GroupMenuSeparator.Name = "MnuSepGrp"
        Me.GroupMenuSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'FileGroupMenuItem
        '
        Me.FileGroupMenuItem.Image = CType(resources.GetObject("MnuFGrp.Image"), System.Drawing.Image)
        Me.FileGroupMenuItem.Name = "MnuFGrp"
        Me.FileGroupMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.FileGroupMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileGroupMenuItem.Text = "グループ変更(&G)"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(260, 6)
        '
        'FileNewMenuItem
        '
        Me.FileNewMenuItem.Image = CType(resources.GetObject("MnuFNew.Image"), System.Drawing.Image)
        Me.FileNewMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.FileNewMenuItem.Name = "MnuFNew"
        Me.FileNewMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.FileNewMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileNewMenuItem.Text = "書類ファイル新規作成(&N)"
        '
        'FileCopyMenuItem
        '
        Me.FileCopyMenuItem.Image = CType(resources.GetObject("MnuFFcp.Image"), System.Drawing.Image)
        Me.FileCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileCopyMenuItem.Name = "MnuFFcp"
        Me.FileCopyMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileCopyMenuItem.Text = "書類ファイルコピー(&C)"
        '
        'FileMoveMenuItem
        '
        Me.FileMoveMenuItem.Image = CType(resources.GetObject("MnuFFmv.Image"), System.Drawing.Image)
        Me.FileMoveMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMoveMenuItem.Name = "MnuFFmv"
        Me.FileMoveMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileMoveMenuItem.Text = "書類ファイル移動(&M)"
        '
        'FileDeleteMenuItem
        '
        Me.FileDeleteMenuItem.Image = CType(resources.GetObject("MnuFFdl.Image"), System.Drawing.Image)
        Me.FileDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileDeleteMenuItem.Name = "MnuFFdl"
        Me.FileDeleteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.FileDeleteMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileDeleteMenuItem.Text = "書類ファイル削除(&D)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(260, 6)
        '
        'FileMultiMenuItem
        '
        Me.FileMultiMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMultiCopyMenuItem, Me.FileMultiMoveMenuItem, Me.FileMultiDeleteMenuItem})
        Me.FileMultiMenuItem.Image = CType(resources.GetObject("MnuFFlx.Image"), System.Drawing.Image)
        Me.FileMultiMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMultiMenuItem.Name = "MnuFFlx"
        Me.FileMultiMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileMultiMenuItem.Text = "複数書類ファイル処理(&X)"
        '
        'FileMultiCopyMenuItem
        '
        Me.FileMultiCopyMenuItem.Image = CType(resources.GetObject("MnuFFcx2.Image"), System.Drawing.Image)
        Me.FileMultiCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMultiCopyMenuItem.Name = "MnuFFcx2"
        Me.FileMultiCopyMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileMultiCopyMenuItem.Text = "複数書類ファイルコピー(&C)"
        '
        'FileMultiMoveMenuItem
        '
        Me.FileMultiMoveMenuItem.Image = CType(resources.GetObject("MnuFFmx2.Image"), System.Drawing.Image)
        Me.FileMultiMoveMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMultiMoveMenuItem.Name = "MnuFFmx2"
        Me.FileMultiMoveMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileMultiMoveMenuItem.Text = "複数書類ファイル移動(&M)"
        '
        'FileMultiDeleteMenuItem
        '
        Me.FileMultiDeleteMenuItem.Image = CType(resources.GetObject("MnuFFdx2.Image"), System.Drawing.Image)
        Me.FileMultiDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMultiDeleteMenuItem.Name = "MnuFFdx2"
        Me.FileMultiDeleteMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileMultiDeleteMenuItem.Text = "複数書類ファイル削除(&D)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(260, 6)
        '
        'FileExportListMenuItem
        '
        Me.FileExportListMenuItem.Image = CType(resources.GetObject("MnuFAse.Image"), System.Drawing.Image)
        Me.FileExportListMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileExportListMenuItem.Name = "MnuFAse"
        Me.FileExportListMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileExportListMenuItem.Text = "「一覧選択」エクスポート(&E)"
        '
        'FileImportDetailMenuItem
        '
        Me.FileImportDetailMenuItem.Image = CType(resources.GetObject("MnuFAmi.Image"), System.Drawing.Image)
        Me.FileImportDetailMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileImportDetailMenuItem.Name = "MnuFAmi"
        Me.FileImportDetailMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileImportDetailMenuItem.Text = "「明細入力」インポート(&I)"
        '
        'FileExportDetailMenuItem
        '
        Me.FileExportDetailMenuItem.Image = CType(resources.GetObject("MnuFAme.Image"), System.Drawing.Image)
        Me.FileExportDetailMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileExportDetailMenuItem.Name = "MnuFAme"
        Me.FileExportDetailMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileExportDetailMenuItem.Text = "「明細入力」エクスポート(&O)"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditUndoMenuItem, Me.ToolStripSeparator6, Me.EditCutMenuItem, Me.EditCopyMenuItem, Me.EditPasteMenuItem, Me.MnuEDel, Me.ToolStripSeparator7, Me.MnuEAll, Me.ToolStripSeparator5, Me.EditFindMenuItem, Me.EditFindNextMenuItem, Me.PageSeparator, Me.EditCopyPageMenu, Me.EditPastePageMenu, Me.EditClearPageMenu})
        Me.EditMenu.Name = "MnuE"
        Me.EditMenu.Size = New System.Drawing.Size(61, 22)
        Me.EditMenu.Text = "編集(&E)"
        '
        'EditUndoMenuItem
        '
        Me.EditUndoMenuItem.Image = CType(resources.GetObject("MnuEUdo.Image"), System.Drawing.Image)
        Me.EditUndoMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.EditUndoMenuItem.Name = "MnuEUdo"
        Me.EditUndoMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.EditUndoMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditUndoMenuItem.Text = "元に戻す(&U)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(247, 6)
        '
        'EditCutMenuItem
        '
        Me.EditCutMenuItem.Image = CType(resources.GetObject("MnuECut.Image"), System.Drawing.Image)
        Me.EditCutMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.EditCutMenuItem.Name = "MnuECut"
        Me.EditCutMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.EditCutMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditCutMenuItem.Text = "切り取り(&T)"
        '
        'EditCopyMenuItem
        '
        Me.EditCopyMenuItem.Image = CType(resources.GetObject("MnuECpy.Image"), System.Drawing.Image)
        Me.EditCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.EditCopyMenuItem.Name = "MnuECpy"
        Me.EditCopyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.EditCopyMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditCopyMenuItem.Text = "コピー(&C)"
        '
        'EditPasteMenuItem
        '
        Me.EditPasteMenuItem.Image = CType(resources.GetObject("MnuEPst.Image"), System.Drawing.Image)
        Me.EditPasteMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.EditPasteMenuItem.Name = "MnuEPst"
        Me.EditPasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.EditPasteMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditPasteMenuItem.Text = "貼り付け(&P)"
        '
        'MnuEDel
        '
        Me.MnuEDel.Image = CType(resources.GetObject("MnuEDel.Image"), System.Drawing.Image)
        Me.MnuEDel.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.MnuEDel.Name = "MnuEDel"
        Me.MnuEDel.Size = New System.Drawing.Size(250, 22)
        Me.MnuEDel.Text = "削除(&D)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(247, 6)
        '
        'MnuEAll
        '
        Me.MnuEAll.Image = CType(resources.GetObject("MnuEAll.Image"), System.Drawing.Image)
        Me.MnuEAll.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.MnuEAll.Name = "MnuEAll"
        Me.MnuEAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.MnuEAll.Size = New System.Drawing.Size(250, 22)
        Me.MnuEAll.Text = "すべて選択(&A)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(247, 6)
        '
        'EditFindMenuItem
        '
        Me.EditFindMenuItem.Image = CType(resources.GetObject("MnuEFnd.Image"), System.Drawing.Image)
        Me.EditFindMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.EditFindMenuItem.Name = "MnuEFnd"
        Me.EditFindMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.EditFindMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditFindMenuItem.Text = "検索(&F)"
        '
        'EditFindNextMenuItem
        '
        Me.EditFindNextMenuItem.Image = CType(resources.GetObject("MnuEFne.Image"), System.Drawing.Image)
        Me.EditFindNextMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.EditFindNextMenuItem.Name = "MnuEFne"
        Me.EditFindNextMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.EditFindNextMenuItem.Size = New System.Drawing.Size(250, 22)
        Me.EditFindNextMenuItem.Text = "次を検索(&N)"
        '
        'PageSeparator
        '
        Me.PageSeparator.Name = "MnuSepPge"
        Me.PageSeparator.Size = New System.Drawing.Size(247, 6)
        '
        'EditCopyPageMenu
        '
        Me.EditCopyPageMenu.Image = CType(resources.GetObject("MnuEPcp.Image"), System.Drawing.Image)
        Me.EditCopyPageMenu.Name = "MnuEPcp"
        Me.EditCopyPageMenu.Size = New System.Drawing.Size(250, 22)
        Me.EditCopyPageMenu.Text = "「備考入力」ページコピー(&Y)"
        '
        'EditPastePageMenu
        '
        Me.EditPastePageMenu.Image = CType(resources.GetObject("MnuEPps.Image"), System.Drawing.Image)
        Me.EditPastePageMenu.Name = "MnuEPps"
        Me.EditPastePageMenu.Size = New System.Drawing.Size(250, 22)
        Me.EditPastePageMenu.Text = "「備考入力」ページ貼り付け(&S)"
        '
        'EditClearPageMenu
        '
        Me.EditClearPageMenu.Image = CType(resources.GetObject("MnuEPcl.Image"), System.Drawing.Image)
        Me.EditClearPageMenu.Name = "MnuEPcl"
        Me.EditClearPageMenu.Size = New System.Drawing.Size(250, 22)
        Me.EditClearPageMenu.Text = "「備考入力」ページクリア(&L)"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewSortMenuItem, Me.ToolStripSeparator23, Me.ViewRefreshMenuItem, Me.ToolStripSeparator24, Me.ViewGroupMenuItem, Me.ToolStripSeparator25, Me.ViewPageTotalMenuItem})
        Me.ViewMenu.Name = "MnuV"
        Me.ViewMenu.Size = New System.Drawing.Size(62, 22)
        Me.ViewMenu.Text = "表示(&V)"
        '
        'ViewSortMenuItem
        '
        Me.ViewSortMenuItem.Image = CType(resources.GetObject("MnuVSrt.Image"), System.Drawing.Image)
        Me.ViewSortMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewSortMenuItem.Name = "MnuVSrt"
        Me.ViewSortMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.ViewSortMenuItem.Text = "並べ替え(&S)"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(209, 6)
        '
        'ViewRefreshMenuItem
        '
        Me.ViewRefreshMenuItem.Image = CType(resources.GetObject("MnuVRfl.Image"), System.Drawing.Image)
        Me.ViewRefreshMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewRefreshMenuItem.Name = "MnuVRfl"
        Me.ViewRefreshMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ViewRefreshMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.ViewRefreshMenuItem.Text = "最新の情報に更新(&R)"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(209, 6)
        '
        'ViewGroupMenuItem
        '
        Me.ViewGroupMenuItem.Image = CType(resources.GetObject("MnuVGrj.Image"), System.Drawing.Image)
        Me.ViewGroupMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewGroupMenuItem.Name = "MnuVGrj"
        Me.ViewGroupMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.ViewGroupMenuItem.Text = "グループ情報表示(&G)"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(209, 6)
        '
        'ViewPageTotalMenuItem
        '
        Me.ViewPageTotalMenuItem.Image = CType(resources.GetObject("MnuVSmp.Image"), System.Drawing.Image)
        Me.ViewPageTotalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewPageTotalMenuItem.Name = "MnuVSmp"
        Me.ViewPageTotalMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.ViewPageTotalMenuItem.Text = "ページ合計額表示(&P)"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsMenu, Me.ToolStripSeparator42, Me.HelpSiteMenu, Me.HelpUpdateMenuItem, Me.HelpInquiryMenuItem, Me.ToolStripSeparator43, Me.HelpVersionMenu, Me.HelpProductNumberMenu, Me.ToolStripSeparator44, Me.HelpFolderMenu, Me.HelpExeFolderMenuItem, Me.HelpNetworkFolderMenu, Me.ToolStripSeparator45, Me.HelpDataCapacityMenuItem})
        Me.HelpMenu.Name = "MnuH"
        Me.HelpMenu.Size = New System.Drawing.Size(75, 22)
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'HelpContentsMenu
        '
        Me.HelpContentsMenu.Image = CType(resources.GetObject("MnuHHlp.Image"), System.Drawing.Image)
        Me.HelpContentsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpContentsMenu.Name = "MnuHHlp"
        Me.HelpContentsMenu.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpContentsMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpContentsMenu.Text = "『見積番 6.0』ヘルプ(&H)"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(283, 6)
        '
        'HelpSiteMenu
        '
        Me.HelpSiteMenu.Image = CType(resources.GetObject("MnuHSit.Image"), System.Drawing.Image)
        Me.HelpSiteMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpSiteMenu.Name = "MnuHSit"
        Me.HelpSiteMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpSiteMenu.Text = "renlaria研究所サイト表示(&S)"
        '
        'HelpUpdateMenuItem
        '
        Me.HelpUpdateMenuItem.Image = CType(resources.GetObject("MnuHUpd.Image"), System.Drawing.Image)
        Me.HelpUpdateMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.HelpUpdateMenuItem.Name = "MnuHUpd"
        Me.HelpUpdateMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpUpdateMenuItem.Text = "修正版／最新版情報ページ表示(&U)"
        '
        'HelpInquiryMenuItem
        '
        Me.HelpInquiryMenuItem.Image = CType(resources.GetObject("MnuHQsu.Image"), System.Drawing.Image)
        Me.HelpInquiryMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.HelpInquiryMenuItem.Name = "MnuHQsu"
        Me.HelpInquiryMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpInquiryMenuItem.Text = "ユーザお問い合わせページ表示(&Q)"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(283, 6)
        '
        'HelpVersionMenu
        '
        Me.HelpVersionMenu.Image = CType(resources.GetObject("MnuHVer.Image"), System.Drawing.Image)
        Me.HelpVersionMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpVersionMenu.Name = "MnuHVer"
        Me.HelpVersionMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpVersionMenu.Text = "バージョン情報(&V)"
        '
        'HelpProductNumberMenu
        '
        Me.HelpProductNumberMenu.Image = CType(resources.GetObject("MnuHApn.Image"), System.Drawing.Image)
        Me.HelpProductNumberMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpProductNumberMenu.Name = "MnuHApn"
        Me.HelpProductNumberMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpProductNumberMenu.Text = "製品番号(&A)"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(283, 6)
        '
        'HelpFolderMenu
        '
        Me.HelpFolderMenu.Image = CType(resources.GetObject("MnuHFol.Image"), System.Drawing.Image)
        Me.HelpFolderMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpFolderMenu.Name = "MnuHFol"
        Me.HelpFolderMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpFolderMenu.Text = "『見積番』フォルダを開く(&F)"
        '
        'HelpExeFolderMenuItem
        '
        Me.HelpExeFolderMenuItem.Image = CType(resources.GetObject("MnuHExe.Image"), System.Drawing.Image)
        Me.HelpExeFolderMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.HelpExeFolderMenuItem.Name = "MnuHExe"
        Me.HelpExeFolderMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpExeFolderMenuItem.Text = "『見積番』選択でフォルダを開く(&M)"
        '
        'HelpNetworkFolderMenu
        '
        Me.HelpNetworkFolderMenu.Image = CType(resources.GetObject("MnuHNtf.Image"), System.Drawing.Image)
        Me.HelpNetworkFolderMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpNetworkFolderMenu.Name = "MnuHNtf"
        Me.HelpNetworkFolderMenu.Size = New System.Drawing.Size(286, 22)
        Me.HelpNetworkFolderMenu.Text = "ネットワークフォルダを開く(&N)"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(283, 6)
        '
        'HelpDataCapacityMenuItem
        '
        Me.HelpDataCapacityMenuItem.Image = CType(resources.GetObject("MnuHCpc.Image"), System.Drawing.Image)
        Me.HelpDataCapacityMenuItem.Name = "MnuHCpc"
        Me.HelpDataCapacityMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpDataCapacityMenuItem.Text = "データ容量表示(&D)"
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScreenMenu, Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.UtilityMenu, Me.MoveMenu, Me.RowEditMenu, Me.SettingsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(1081, 26)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ScreenMenu
        '
        Me.ScreenMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScreenListMenuItem, Me.ToolStripSeparator9, Me.ScreenFormatMenuItem, Me.ScreenCoverMenuItem, Me.ScreenDetailMenuItem, Me.ScreenRemarksMenuItem, Me.ToolStripSeparator15, Me.MnuAEnd})
        Me.ScreenMenu.Name = "MnuA"
        Me.ScreenMenu.Size = New System.Drawing.Size(62, 22)
        Me.ScreenMenu.Text = "画面(&A)"
        '
        'ScreenListMenuItem
        '
        Me.ScreenListMenuItem.Image = CType(resources.GetObject("MnuAAas.Image"), System.Drawing.Image)
        Me.ScreenListMenuItem.Name = "MnuAAas"
        Me.ScreenListMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.ScreenListMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ScreenListMenuItem.Text = "一覧選択(&S)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(236, 6)
        '
        'ScreenFormatMenuItem
        '
        Me.ScreenFormatMenuItem.Image = CType(resources.GetObject("MnuAAaf.Image"), System.Drawing.Image)
        Me.ScreenFormatMenuItem.Name = "MnuAAaf"
        Me.ScreenFormatMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.ScreenFormatMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ScreenFormatMenuItem.Text = "書式入力(&F)"
        '
        'ScreenCoverMenuItem
        '
        Me.ScreenCoverMenuItem.Image = CType(resources.GetObject("MnuAAao.Image"), System.Drawing.Image)
        Me.ScreenCoverMenuItem.Name = "MnuAAao"
        Me.ScreenCoverMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ScreenCoverMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ScreenCoverMenuItem.Text = "表書入力(&O)"
        '
        'ScreenDetailMenuItem
        '
        Me.ScreenDetailMenuItem.Image = CType(resources.GetObject("MnuAAam.Image"), System.Drawing.Image)
        Me.ScreenDetailMenuItem.Name = "MnuAAam"
        Me.ScreenDetailMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ScreenDetailMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ScreenDetailMenuItem.Text = "明細入力(&M)"
        '
        'ScreenRemarksMenuItem
        '
        Me.ScreenRemarksMenuItem.Image = CType(resources.GetObject("MnuAAar.Image"), System.Drawing.Image)
        Me.ScreenRemarksMenuItem.Name = "MnuAAar"
        Me.ScreenRemarksMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.ScreenRemarksMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ScreenRemarksMenuItem.Text = "備考入力(&R)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(236, 6)
        '
        'MnuAEnd
        '
        Me.MnuAEnd.Image = CType(resources.GetObject("MnuAEnd.Image"), System.Drawing.Image)
        Me.MnuAEnd.Name = "MnuAEnd"
        Me.MnuAEnd.Size = New System.Drawing.Size(239, 22)
        Me.MnuAEnd.Text = "終了(&X)"
        '
        'UtilityMenu
        '
        Me.UtilityMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UtilityCombinedInvoicePrintMenuItem, Me.UtilityCombinedInvoiceInputMenuItem, Me.MenuBilSeparator, Me.UtilityMasterCallMenuItem, Me.UtilityMasterRegisterMenuItem, Me.UtilityMasterEditMenuItem, Me.NumberSeparator, Me.UtilitySimpleNumberingMenuItem, Me.UtilitySerialNumberingMenuItem, Me.MnuSepZip, Me.UtilityZipToAddressMenuItem, Me.UtilityAddressToZipMenuItem, Me.ToolStripSeparator28, Me.UtilityCustomerCallMenuItem, Me.UtilityCustomerRegisterMenuItem, Me.UtilityCustomerEditMenuItem, Me.ToolStripSeparator29, Me.UtilityMailMenuItem, Me.UtilityOwnMailerMenuItem, Me.UtilityBrowseMenuItem, Me.ToolStripSeparator30, Me.UtilitySetAllDatesMenuItem, Me.UtilityClearAllDatesMenuItem, Me.UnitPriceSeparator, Me.UtilityApplyUnitPriceMenuItem})
        Me.UtilityMenu.Name = "MnuU"
        Me.UtilityMenu.Size = New System.Drawing.Size(63, 22)
        Me.UtilityMenu.Text = "機能(&U)"
        '
        'UtilityCombinedInvoicePrintMenuItem
        '
        Me.UtilityCombinedInvoicePrintMenuItem.Image = CType(resources.GetObject("MnuUBip.Image"), System.Drawing.Image)
        Me.UtilityCombinedInvoicePrintMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityCombinedInvoicePrintMenuItem.Name = "MnuUBip"
        Me.UtilityCombinedInvoicePrintMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityCombinedInvoicePrintMenuItem.Text = "合計請求書印刷(&P)"
        '
        'UtilityCombinedInvoiceInputMenuItem
        '
        Me.UtilityCombinedInvoiceInputMenuItem.Image = CType(resources.GetObject("MnuUBii.Image"), System.Drawing.Image)
        Me.UtilityCombinedInvoiceInputMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityCombinedInvoiceInputMenuItem.Name = "MnuUBii"
        Me.UtilityCombinedInvoiceInputMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityCombinedInvoiceInputMenuItem.Text = "合計請求書入力(&I)"
        '
        'MenuBilSeparator
        '
        Me.MenuBilSeparator.Name = "MnuSepBil"
        Me.MenuBilSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'UtilityMasterCallMenuItem
        '
        Me.UtilityMasterCallMenuItem.Image = CType(resources.GetObject("MnuUMsc.Image"), System.Drawing.Image)
        Me.UtilityMasterCallMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityMasterCallMenuItem.Name = "MnuUMsc"
        Me.UtilityMasterCallMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.UtilityMasterCallMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityMasterCallMenuItem.Text = "マスタ呼出(&C)"
        '
        'UtilityMasterRegisterMenuItem
        '
        Me.UtilityMasterRegisterMenuItem.Image = CType(resources.GetObject("MnuUMsr.Image"), System.Drawing.Image)
        Me.UtilityMasterRegisterMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityMasterRegisterMenuItem.Name = "MnuUMsr"
        Me.UtilityMasterRegisterMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.UtilityMasterRegisterMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityMasterRegisterMenuItem.Text = "マスタ登録(&R)"
        '
        'UtilityMasterEditMenuItem
        '
        Me.UtilityMasterEditMenuItem.Image = CType(resources.GetObject("MnuUMse.Image"), System.Drawing.Image)
        Me.UtilityMasterEditMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityMasterEditMenuItem.Name = "MnuUMse"
        Me.UtilityMasterEditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.UtilityMasterEditMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityMasterEditMenuItem.Text = "マスタ編集(&E)"
        '
        'NumberSeparator
        '
        Me.NumberSeparator.Name = "MnuSepNbr"
        Me.NumberSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'UtilitySimpleNumberingMenuItem
        '
        Me.UtilitySimpleNumberingMenuItem.Image = CType(resources.GetObject("MnuUNbk.Image"), System.Drawing.Image)
        Me.UtilitySimpleNumberingMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilitySimpleNumberingMenuItem.Name = "MnuUNbk"
        Me.UtilitySimpleNumberingMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilitySimpleNumberingMenuItem.Text = "簡易自動連番(&K)"
        '
        'UtilitySerialNumberingMenuItem
        '
        Me.UtilitySerialNumberingMenuItem.Image = CType(resources.GetObject("MnuUNbt.Image"), System.Drawing.Image)
        Me.UtilitySerialNumberingMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilitySerialNumberingMenuItem.Name = "MnuUNbt"
        Me.UtilitySerialNumberingMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilitySerialNumberingMenuItem.Text = "通し自動連番(&T)"
        '
        'MnuSepZip
        '
        Me.MnuSepZip.Name = "MnuSepZip"
        Me.MnuSepZip.Size = New System.Drawing.Size(258, 6)
        '
        'UtilityZipToAddressMenuItem
        '
        Me.UtilityZipToAddressMenuItem.Image = CType(resources.GetObject("MnuUZpa.Image"), System.Drawing.Image)
        Me.UtilityZipToAddressMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityZipToAddressMenuItem.Name = "MnuUZpa"
        Me.UtilityZipToAddressMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.UtilityZipToAddressMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityZipToAddressMenuItem.Text = "郵便番号→住所変換(&Z)"
        '
        'UtilityAddressToZipMenuItem
        '
        Me.UtilityAddressToZipMenuItem.Image = CType(resources.GetObject("MnuUZpz.Image"), System.Drawing.Image)
        Me.UtilityAddressToZipMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityAddressToZipMenuItem.Name = "MnuUZpz"
        Me.UtilityAddressToZipMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.UtilityAddressToZipMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityAddressToZipMenuItem.Text = "住所→郵便番号変換(&A)"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(258, 6)
        '
        'UtilityCustomerCallMenuItem
        '
        Me.UtilityCustomerCallMenuItem.Image = CType(resources.GetObject("MnuUKmc.Image"), System.Drawing.Image)
        Me.UtilityCustomerCallMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityCustomerCallMenuItem.Name = "MnuUKmc"
        Me.UtilityCustomerCallMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityCustomerCallMenuItem.Text = "顧客マスタ呼出(&F)"
        '
        'UtilityCustomerRegisterMenuItem
        '
        Me.UtilityCustomerRegisterMenuItem.Image = CType(resources.GetObject("MnuUKmr.Image"), System.Drawing.Image)
        Me.UtilityCustomerRegisterMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityCustomerRegisterMenuItem.Name = "MnuUKmr"
        Me.UtilityCustomerRegisterMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityCustomerRegisterMenuItem.Text = "顧客マスタ登録(&G)"
        '
        'UtilityCustomerEditMenuItem
        '
        Me.UtilityCustomerEditMenuItem.Image = CType(resources.GetObject("MnuUKme.Image"), System.Drawing.Image)
        Me.UtilityCustomerEditMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityCustomerEditMenuItem.Name = "MnuUKme"
        Me.UtilityCustomerEditMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityCustomerEditMenuItem.Text = "顧客マスタ編集(&H)"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(258, 6)
        '
        'UtilityMailMenuItem
        '
        Me.UtilityMailMenuItem.Image = CType(resources.GetObject("MnuUMal.Image"), System.Drawing.Image)
        Me.UtilityMailMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityMailMenuItem.Name = "MnuUMal"
        Me.UtilityMailMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityMailMenuItem.Text = "メーラ起動(&M)"
        '
        'UtilityOwnMailerMenuItem
        '
        Me.UtilityOwnMailerMenuItem.Image = CType(resources.GetObject("MnuUMlx.Image"), System.Drawing.Image)
        Me.UtilityOwnMailerMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityOwnMailerMenuItem.Name = "MnuUMlx"
        Me.UtilityOwnMailerMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityOwnMailerMenuItem.Text = "独自メーラ起動(&U)"
        '
        'UtilityBrowseMenuItem
        '
        Me.UtilityBrowseMenuItem.Image = CType(resources.GetObject("MnuUBrw.Image"), System.Drawing.Image)
        Me.UtilityBrowseMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityBrowseMenuItem.Name = "MnuUBrw"
        Me.UtilityBrowseMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityBrowseMenuItem.Text = "ブラウザ起動(&B)"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(258, 6)
        '
        'UtilitySetAllDatesMenuItem
        '
        Me.UtilitySetAllDatesMenuItem.Image = CType(resources.GetObject("MnuUDts.Image"), System.Drawing.Image)
        Me.UtilitySetAllDatesMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilitySetAllDatesMenuItem.Name = "MnuUDts"
        Me.UtilitySetAllDatesMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilitySetAllDatesMenuItem.Text = "日付全設定(&D)"
        '
        'UtilityClearAllDatesMenuItem
        '
        Me.UtilityClearAllDatesMenuItem.Image = CType(resources.GetObject("MnuUDtc.Image"), System.Drawing.Image)
        Me.UtilityClearAllDatesMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityClearAllDatesMenuItem.Name = "MnuUDtc"
        Me.UtilityClearAllDatesMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityClearAllDatesMenuItem.Text = "日付全消去(&L)"
        '
        'UnitPriceSeparator
        '
        Me.UnitPriceSeparator.Name = "MnuSepTnk"
        Me.UnitPriceSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'UtilityApplyUnitPriceMenuItem
        '
        Me.UtilityApplyUnitPriceMenuItem.Image = CType(resources.GetObject("MnuUTnk.Image"), System.Drawing.Image)
        Me.UtilityApplyUnitPriceMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.UtilityApplyUnitPriceMenuItem.Name = "MnuUTnk"
        Me.UtilityApplyUnitPriceMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UtilityApplyUnitPriceMenuItem.Text = "単価反映(&N)"
        '
        'MoveMenu
        '
        Me.MoveMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveFirstMenuItem, Me.MoveJumpBackMenuItem, Me.MovePreviousMenuItem, Me.ToolStripSeparator32, Me.MoveNextMenuItem, Me.MoveJumpAheadMenuItem, Me.MoveLastMenuItem, Me.SearchSeparator, Me.MovePreviousMatchMenuItem, Me.MoveNextMatchMenuItem})
        Me.MoveMenu.Name = "MnuM"
        Me.MoveMenu.Size = New System.Drawing.Size(64, 22)
        Me.MoveMenu.Text = "移動(&M)"
        '
        'MoveFirstMenuItem
        '
        Me.MoveFirstMenuItem.Image = CType(resources.GetObject("MnuMFst.Image"), System.Drawing.Image)
        Me.MoveFirstMenuItem.Name = "MnuMFst"
        Me.MoveFirstMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveFirstMenuItem.Text = "最初の書類に移動(&F)"
        '
        'MoveJumpBackMenuItem
        '
        Me.MoveJumpBackMenuItem.Image = CType(resources.GetObject("MnuMJpb.Image"), System.Drawing.Image)
        Me.MoveJumpBackMenuItem.Name = "MnuMJpb"
        Me.MoveJumpBackMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveJumpBackMenuItem.Text = "前の書類にジャンプ移動(&B)"
        '
        'MovePreviousMenuItem
        '
        Me.MovePreviousMenuItem.Image = CType(resources.GetObject("MnuMPre.Image"), System.Drawing.Image)
        Me.MovePreviousMenuItem.Name = "MnuMPre"
        Me.MovePreviousMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MovePreviousMenuItem.Text = "前の書類に移動(&P)"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(285, 6)
        '
        'MoveNextMenuItem
        '
        Me.MoveNextMenuItem.Image = CType(resources.GetObject("MnuMNxt.Image"), System.Drawing.Image)
        Me.MoveNextMenuItem.Name = "MnuMNxt"
        Me.MoveNextMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveNextMenuItem.Text = "後の書類に移動(&N)"
        '
        'MoveJumpAheadMenuItem
        '
        Me.MoveJumpAheadMenuItem.Image = CType(resources.GetObject("MnuMJpa.Image"), System.Drawing.Image)
        Me.MoveJumpAheadMenuItem.Name = "MnuMJpa"
        Me.MoveJumpAheadMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveJumpAheadMenuItem.Text = "後の書類にジャンプ移動(&A)"
        '
        'MoveLastMenuItem
        '
        Me.MoveLastMenuItem.Image = CType(resources.GetObject("MnuMLas.Image"), System.Drawing.Image)
        Me.MoveLastMenuItem.Name = "MnuMLas"
        Me.MoveLastMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveLastMenuItem.Text = "最後の書類に移動)&L)"
        '
        'SearchSeparator
        '
        Me.SearchSeparator.Name = "MnuSepSch"
        Me.SearchSeparator.Size = New System.Drawing.Size(285, 6)
        '
        'MovePreviousMatchMenuItem
        '
        Me.MovePreviousMatchMenuItem.Image = CType(resources.GetObject("MnuMScm.Image"), System.Drawing.Image)
        Me.MovePreviousMatchMenuItem.Name = "MnuMScm"
        Me.MovePreviousMatchMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MovePreviousMatchMenuItem.Text = "前の条件検索に合致した書類に移動(&M)"
        '
        'MoveNextMatchMenuItem
        '
        Me.MoveNextMatchMenuItem.Image = CType(resources.GetObject("MnuMScu.Image"), System.Drawing.Image)
        Me.MoveNextMatchMenuItem.Name = "MnuMScu"
        Me.MoveNextMatchMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MoveNextMatchMenuItem.Text = "後の条件検索に合致した書類に移動(&U)"
        '
        'RowEditMenu
        '
        Me.RowEditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RowCutMenuItem, Me.RowCopyMenuItem, Me.RowPasteMenuItem, Me.RowDeleteMenuItem, Me.RowClearMenuItem, Me.ToolStripSeparator34, Me.RowMultiMenuItem, Me.ToolStripSeparator35, Me.RowInsertNormalMenuItem, Me.RowInsertDiscountMenuItem, Me.RowInsertSubtotalMenuItem, Me.RowInsertMiddleTotalMenuItem, Me.RowInsertLargeTotalMenuItem, Me.RowInsertMemoMenuItem, Me.RowInsertSundriesMenuItem, Me.RowInsertOffsetMenuItem, Me.ToolStripSeparator38, Me.RowEditMemoMenuItem, Me.ToolStripSeparator39, Me.RowPageBreakMenuItem, Me.ToolStripSeparator37, Me.RowMoveAfterLastMenuItem})
        Me.RowEditMenu.Name = "MnuR"
        Me.RowEditMenu.Size = New System.Drawing.Size(74, 22)
        Me.RowEditMenu.Text = "行編集(&R)"
        '
        'RowCutMenuItem
        '
        Me.RowCutMenuItem.Image = CType(resources.GetObject("MnuRRct.Image"), System.Drawing.Image)
        Me.RowCutMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowCutMenuItem.Name = "MnuRRct"
        Me.RowCutMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowCutMenuItem.Text = "明細行切り取り(&T)"
        '
        'RowCopyMenuItem
        '
        Me.RowCopyMenuItem.Image = CType(resources.GetObject("MnuRRcp.Image"), System.Drawing.Image)
        Me.RowCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowCopyMenuItem.Name = "MnuRRcp"
        Me.RowCopyMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowCopyMenuItem.Text = "明細行コピー(&C)"
        '
        'RowPasteMenuItem
        '
        Me.RowPasteMenuItem.Image = CType(resources.GetObject("MnuRRps.Image"), System.Drawing.Image)
        Me.RowPasteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowPasteMenuItem.Name = "MnuRRps"
        Me.RowPasteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.RowPasteMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowPasteMenuItem.Text = "明細行貼り付け(&P)"
        '
        'RowDeleteMenuItem
        '
        Me.RowDeleteMenuItem.Image = CType(resources.GetObject("MnuRRdl.Image"), System.Drawing.Image)
        Me.RowDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowDeleteMenuItem.Name = "MnuRRdl"
        Me.RowDeleteMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.RowDeleteMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowDeleteMenuItem.Text = "明細行削除(&D)"
        '
        'RowClearMenuItem
        '
        Me.RowClearMenuItem.Image = CType(resources.GetObject("MnuRRcl.Image"), System.Drawing.Image)
        Me.RowClearMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowClearMenuItem.Name = "MnuRRcl"
        Me.RowClearMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowClearMenuItem.Text = "明細行クリア(&E)"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(220, 6)
        '
        'RowMultiMenuItem
        '
        Me.RowMultiMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RowMultiCutMenuItem, Me.RowMultiCopyMenuItem, Me.RowMultiDeleteMenuItem, Me.RowMultiClearMenuItem})
        Me.RowMultiMenuItem.Image = CType(resources.GetObject("MnuRRxx.Image"), System.Drawing.Image)
        Me.RowMultiMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMultiMenuItem.Name = "MnuRRxx"
        Me.RowMultiMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowMultiMenuItem.Text = "複数明細行処理(&X)"
        '
        'RowMultiCutMenuItem
        '
        Me.RowMultiCutMenuItem.Image = CType(resources.GetObject("MnuRRxt2.Image"), System.Drawing.Image)
        Me.RowMultiCutMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMultiCutMenuItem.Name = "MnuRRxt2"
        Me.RowMultiCutMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RowMultiCutMenuItem.Text = "複数明細行切り取り(&T)"
        '
        'RowMultiCopyMenuItem
        '
        Me.RowMultiCopyMenuItem.Image = CType(resources.GetObject("MnuRRxc2.Image"), System.Drawing.Image)
        Me.RowMultiCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMultiCopyMenuItem.Name = "MnuRRxc2"
        Me.RowMultiCopyMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RowMultiCopyMenuItem.Text = "複数明細行コピー(&C)"
        '
        'RowMultiDeleteMenuItem
        '
        Me.RowMultiDeleteMenuItem.Image = CType(resources.GetObject("MnuRRxd2.Image"), System.Drawing.Image)
        Me.RowMultiDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMultiDeleteMenuItem.Name = "MnuRRxd2"
        Me.RowMultiDeleteMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RowMultiDeleteMenuItem.Text = "複数明細行削除(&D)"
        '
        'RowMultiClearMenuItem
        '
        Me.RowMultiClearMenuItem.Image = CType(resources.GetObject("MnuRRxl2.Image"), System.Drawing.Image)
        Me.RowMultiClearMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMultiClearMenuItem.Name = "MnuRRxl2"
        Me.RowMultiClearMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.RowMultiClearMenuItem.Text = "複数明細行クリア(&E)"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(220, 6)
        '
        'RowInsertNormalMenuItem
        '
        Me.RowInsertNormalMenuItem.Image = CType(resources.GetObject("MnuRRno.Image"), System.Drawing.Image)
        Me.RowInsertNormalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertNormalMenuItem.Name = "MnuRRno"
        Me.RowInsertNormalMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.RowInsertNormalMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertNormalMenuItem.Text = "通常行挿入(&I)"
        '
        'RowInsertDiscountMenuItem
        '
        Me.RowInsertDiscountMenuItem.Image = CType(resources.GetObject("MnuRRmi.Image"), System.Drawing.Image)
        Me.RowInsertDiscountMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertDiscountMenuItem.Name = "MnuRRmi"
        Me.RowInsertDiscountMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertDiscountMenuItem.Text = "値引行挿入(&N)"
        '
        'RowInsertSubtotalMenuItem
        '
        Me.RowInsertSubtotalMenuItem.Image = CType(resources.GetObject("MnuRRss.Image"), System.Drawing.Image)
        Me.RowInsertSubtotalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertSubtotalMenuItem.Name = "MnuRRss"
        Me.RowInsertSubtotalMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertSubtotalMenuItem.Text = "小計行挿入(&S)"
        '
        'RowInsertMiddleTotalMenuItem
        '
        Me.RowInsertMiddleTotalMenuItem.Image = CType(resources.GetObject("MnuRRsm.Image"), System.Drawing.Image)
        Me.RowInsertMiddleTotalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertMiddleTotalMenuItem.Name = "MnuRRsm"
        Me.RowInsertMiddleTotalMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertMiddleTotalMenuItem.Text = "中計行挿入(&M)"
        '
        'RowInsertLargeTotalMenuItem
        '
        Me.RowInsertLargeTotalMenuItem.Image = CType(resources.GetObject("MnuRRsl.Image"), System.Drawing.Image)
        Me.RowInsertLargeTotalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertLargeTotalMenuItem.Name = "MnuRRsl"
        Me.RowInsertLargeTotalMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertLargeTotalMenuItem.Text = "大計行挿入(&L)"
        '
        'RowInsertMemoMenuItem
        '
        Me.RowInsertMemoMenuItem.Image = CType(resources.GetObject("MnuRRme.Image"), System.Drawing.Image)
        Me.RowInsertMemoMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertMemoMenuItem.Name = "MnuRRme"
        Me.RowInsertMemoMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertMemoMenuItem.Text = "メモ行挿入(&O)"
        '
        'RowInsertSundriesMenuItem
        '
        Me.RowInsertSundriesMenuItem.Image = CType(resources.GetObject("MnuRRzp.Image"), System.Drawing.Image)
        Me.RowInsertSundriesMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertSundriesMenuItem.Name = "MnuRRzp"
        Me.RowInsertSundriesMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertSundriesMenuItem.Text = "雑費行挿入(&Z)"
        '
        'RowInsertOffsetMenuItem
        '
        Me.RowInsertOffsetMenuItem.Image = CType(resources.GetObject("MnuRRkl.Image"), System.Drawing.Image)
        Me.RowInsertOffsetMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowInsertOffsetMenuItem.Name = "MnuRRkl"
        Me.RowInsertOffsetMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowInsertOffsetMenuItem.Text = "相殺行挿入(&K)"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(220, 6)
        '
        'RowEditMemoMenuItem
        '
        Me.RowEditMemoMenuItem.Image = CType(resources.GetObject("MnuRRmx.Image"), System.Drawing.Image)
        Me.RowEditMemoMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RowEditMemoMenuItem.Name = "MnuRRmx"
        Me.RowEditMemoMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowEditMemoMenuItem.Text = "メモ行編集(&Q)"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(220, 6)
        '
        'RowPageBreakMenuItem
        '
        Me.RowPageBreakMenuItem.Image = CType(resources.GetObject("MnuRNxp.Image"), System.Drawing.Image)
        Me.RowPageBreakMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowPageBreakMenuItem.Name = "MnuRNxp"
        Me.RowPageBreakMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowPageBreakMenuItem.Text = "改ページ(&G)"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(220, 6)
        '
        'RowMoveAfterLastMenuItem
        '
        Me.RowMoveAfterLastMenuItem.Image = CType(resources.GetObject("MnuRNxr.Image"), System.Drawing.Image)
        Me.RowMoveAfterLastMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RowMoveAfterLastMenuItem.Name = "MnuRNxr"
        Me.RowMoveAfterLastMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.RowMoveAfterLastMenuItem.Text = "最後の次行に移動(&V)"
        '
        'SettingsMenu
        '
        Me.SettingsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsInitMenu, Me.ToolStripSeparator36, Me.SettingsHeaderMenu, Me.ToolStripSeparator40, Me.SettingsPrintMenu, Me.MenuPwdSeparator, Me.MenuPwdItem, Me.SettingsClearLockWarningsSeparator, Me.SettingsClearLockWarningsMenu, Me.ToolStripSeparator41, Me.SettingsPersonalSealMenuItem, Me.SettingsCompanySealMenuItem})
        Me.SettingsMenu.Name = "MnuS"
        Me.SettingsMenu.Size = New System.Drawing.Size(62, 22)
        Me.SettingsMenu.Text = "設定(&S)"
        '
        'SettingsInitMenu
        '
        Me.SettingsInitMenu.Image = CType(resources.GetObject("MnuSIni.Image"), System.Drawing.Image)
        Me.SettingsInitMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsInitMenu.Name = "MnuSIni"
        Me.SettingsInitMenu.Size = New System.Drawing.Size(208, 22)
        Me.SettingsInitMenu.Text = "初期値設定(&I)"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(205, 6)
        '
        'SettingsHeaderMenu
        '
        Me.SettingsHeaderMenu.Image = CType(resources.GetObject("MnuSHed.Image"), System.Drawing.Image)
        Me.SettingsHeaderMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsHeaderMenu.Name = "MnuSHed"
        Me.SettingsHeaderMenu.Size = New System.Drawing.Size(208, 22)
        Me.SettingsHeaderMenu.Text = "項目設定(&H)"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(205, 6)
        '
        'SettingsPrintMenu
        '
        Me.SettingsPrintMenu.Image = CType(resources.GetObject("MnuSPrs.Image"), System.Drawing.Image)
        Me.SettingsPrintMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsPrintMenu.Name = "MnuSPrs"
        Me.SettingsPrintMenu.Size = New System.Drawing.Size(208, 22)
        Me.SettingsPrintMenu.Text = "印刷値設定(&P)"
        '
        'MenuPwdSeparator
        '
        Me.MenuPwdSeparator.Name = "MnuSepPwd"
        Me.MenuPwdSeparator.Size = New System.Drawing.Size(205, 6)
        '
        'MenuPwdItem
        '
        Me.MenuPwdItem.Image = CType(resources.GetObject("MnuSPwd.Image"), System.Drawing.Image)
        Me.MenuPwdItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MenuPwdItem.Name = "MnuSPwd"
        Me.MenuPwdItem.Size = New System.Drawing.Size(208, 22)
        Me.MenuPwdItem.Text = "簡易パスワード設定(&W)"
        '
        'SettingsClearLockWarningsSeparator
        '
        Me.SettingsClearLockWarningsSeparator.Name = "MnuSepUcl"
        Me.SettingsClearLockWarningsSeparator.Size = New System.Drawing.Size(205, 6)
        '
        'SettingsClearLockWarningsMenu
        '
        Me.SettingsClearLockWarningsMenu.Image = CType(resources.GetObject("MnuSUcl.Image"), System.Drawing.Image)
        Me.SettingsClearLockWarningsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsClearLockWarningsMenu.Name = "MnuSUcl"
        Me.SettingsClearLockWarningsMenu.Size = New System.Drawing.Size(208, 22)
        Me.SettingsClearLockWarningsMenu.Text = "排他警告全クリア(&C)"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(205, 6)
        '
        'SettingsPersonalSealMenuItem
        '
        Me.SettingsPersonalSealMenuItem.Image = CType(resources.GetObject("MnuSEsbM.Image"), System.Drawing.Image)
        Me.SettingsPersonalSealMenuItem.Name = "MnuSEsbM"
        Me.SettingsPersonalSealMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SettingsPersonalSealMenuItem.Text = "『電子印鑑番』認印作成"
        '
        'SettingsCompanySealMenuItem
        '
        Me.SettingsCompanySealMenuItem.Image = CType(resources.GetObject("MnuSEsbK.Image"), System.Drawing.Image)
        Me.SettingsCompanySealMenuItem.Name = "MnuSEsbK"
        Me.SettingsCompanySealMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SettingsCompanySealMenuItem.Text = "『電子印鑑番』角印作成"
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.TopScreenBarPanel)
        Me.PnlTop1.Controls.Add(Me.XpnTop1)
        Me.PnlTop1.Controls.Add(Me.SecondaryToolStrip)
        Me.PnlTop1.Controls.Add(Me.ToolBar)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PnlTop1.Location = New System.Drawing.Point(0, 26)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(1081, 206)
        Me.PnlTop1.TabIndex = 9
        '
        'TopScreenBarPanel
        '
        Me.TopScreenBarPanel.Controls.Add(Me.TopScreenBarSheet)
        Me.TopScreenBarPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopScreenBarPanel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TopScreenBarPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ToBottomLeft, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.TopScreenBarPanel.Location = New System.Drawing.Point(0, 136)
        Me.TopScreenBarPanel.Name = "XpnZ061"
        Me.TopScreenBarPanel.Size = New System.Drawing.Size(1081, 56)
        Me.TopScreenBarPanel.TabIndex = 6
        Me.TopScreenBarPanel.Visible = False
        '
        'TopScreenBarSheet
        '
        Me.TopScreenBarSheet.Data = CType(resources.GetObject("XtaZ061.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.TopScreenBarSheet.Location = New System.Drawing.Point(8, 0)
        Me.TopScreenBarSheet.Name = "XtaZ061"
        Me.TopScreenBarSheet.Size = New System.Drawing.Size(530, 48)
        Me.TopScreenBarSheet.TabIndex = 1
        Me.TopScreenBarSheet.TabStop = False
        '
        'XpnTop1
        '
        Me.XpnTop1.Controls.Add(Me.CheckPanel)
        Me.XpnTop1.Controls.Add(Me.XtaNav1)
        Me.XpnTop1.Controls.Add(Me.GroupPicture)
        Me.XpnTop1.Controls.Add(Me.GroupLabel)
        Me.XpnTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpnTop1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XpnTop1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ToBottomLeft, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XpnTop1.Location = New System.Drawing.Point(0, 86)
        Me.XpnTop1.Name = "XpnTop1"
        Me.XpnTop1.Size = New System.Drawing.Size(1081, 50)
        Me.XpnTop1.TabIndex = 5
        '
        'CheckPanel
        '
        Me.CheckPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckPanel.BackColor = System.Drawing.Color.Transparent
        Me.CheckPanel.Controls.Add(Me.ConfirmRowDeleteCheckBox)
        Me.CheckPanel.Controls.Add(Me.ConfirmDocumentDeleteCheckBox)
        Me.CheckPanel.Location = New System.Drawing.Point(921, 4)
        Me.CheckPanel.Name = "PnlChk1"
        Me.CheckPanel.Size = New System.Drawing.Size(160, 40)
        Me.CheckPanel.TabIndex = 5
        '
        'ConfirmRowDeleteCheckBox
        '
        Me.ConfirmRowDeleteCheckBox.AutoSize = True
        Me.ConfirmRowDeleteCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConfirmRowDeleteCheckBox.ForeColor = System.Drawing.Color.White
        Me.ConfirmRowDeleteCheckBox.Location = New System.Drawing.Point(2, 20)
        Me.ConfirmRowDeleteCheckBox.Name = "ChkDlm1"
        Me.ConfirmRowDeleteCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.ConfirmRowDeleteCheckBox.TabIndex = 1
        Me.ConfirmRowDeleteCheckBox.TabStop = False
        Me.ConfirmRowDeleteCheckBox.Text = "明細行入力削除確認"
        Me.ConfirmRowDeleteCheckBox.UseVisualStyleBackColor = True
        '
        'ConfirmDocumentDeleteCheckBox
        '
        Me.ConfirmDocumentDeleteCheckBox.AutoSize = True
        Me.ConfirmDocumentDeleteCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConfirmDocumentDeleteCheckBox.ForeColor = System.Drawing.Color.White
        Me.ConfirmDocumentDeleteCheckBox.Location = New System.Drawing.Point(2, 2)
        Me.ConfirmDocumentDeleteCheckBox.Name = "ChkDls1"
        Me.ConfirmDocumentDeleteCheckBox.Size = New System.Drawing.Size(144, 16)
        Me.ConfirmDocumentDeleteCheckBox.TabIndex = 0
        Me.ConfirmDocumentDeleteCheckBox.TabStop = False
        Me.ConfirmDocumentDeleteCheckBox.Text = "一覧選択書類削除確認"
        Me.ConfirmDocumentDeleteCheckBox.UseVisualStyleBackColor = True
        '
        'XtaNav1
        '
        Me.XtaNav1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtaNav1.Data = CType(resources.GetObject("XtaNav1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaNav1.Location = New System.Drawing.Point(585, 8)
        Me.XtaNav1.Name = "XtaNav1"
        Me.XtaNav1.Size = New System.Drawing.Size(320, 32)
        Me.XtaNav1.TabIndex = 4
        Me.XtaNav1.TabStop = False
        '
        'GroupPicture
        '
        Me.GroupPicture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupPicture.Image = CType(resources.GetObject("PicGrp1.Image"), System.Drawing.Image)
        Me.GroupPicture.Location = New System.Drawing.Point(8, 8)
        Me.GroupPicture.Name = "PicGrp1"
        Me.GroupPicture.Size = New System.Drawing.Size(32, 32)
        Me.GroupPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.GroupPicture.TabIndex = 3
        Me.GroupPicture.TabStop = False
        '
        'GroupLabel
        '
        Me.GroupLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupLabel.BackColor = System.Drawing.Color.Transparent
        Me.GroupLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupLabel.ForeColor = System.Drawing.Color.White
        Me.GroupLabel.Location = New System.Drawing.Point(40, 8)
        Me.GroupLabel.Name = "LblGrp1"
        Me.GroupLabel.Size = New System.Drawing.Size(529, 32)
        Me.GroupLabel.TabIndex = 1
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecondaryToolStrip
        '
        Me.SecondaryToolStrip.AutoSize = False
        Me.SecondaryToolStrip.BackColor = System.Drawing.Color.Lavender
        Me.SecondaryToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SecondaryToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarCombinedInvoicePrintButton, Me.ToolbarCombinedInvoiceInputButton, Me.ToolbarBilSeparator, Me.ToolbarRowCutButton, Me.ToolbarRowCopyButton, Me.ToolbarRowPasteButton, Me.ToolbarRowDeleteButton, Me.ToolbarRowClearButton, Me.ToolStripSeparator11, Me.ToolbarRowMultiSplitButton, Me.ToolStripSeparator12, Me.ToolbarRowInsertNormalButton, Me.ToolbarRowInsertDiscountButton, Me.ToolbarRowInsertSubtotalButton, Me.ToolbarRowInsertMiddleTotalButton, Me.ToolbarRowInsertLargeTotalButton, Me.ToolbarRowInsertMemoButton, Me.ToolbarRowInsertSundriesButton, Me.ToolbarRowInsertOffsetButton, Me.ToolStripSeparator13, Me.ToolbarRowEditMemoButton, Me.ToolStripSeparator14, Me.ToolbarRowPageBreakButton, Me.ToolStripSeparator16, Me.ToolbarRowMoveAfterLastButton, Me.UnitPriceSeparator2, Me.ToolbarApplyUnitPriceButton, Me.PageSeparator2, Me.ToolbarCopyPageButton, Me.ToolbarPastePageButton, Me.ToolbarClearPageButton, Me.ToolStripSeparator17})
        Me.SecondaryToolStrip.Location = New System.Drawing.Point(0, 43)
        Me.SecondaryToolStrip.Name = "TolAaa2"
        Me.SecondaryToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.SecondaryToolStrip.Size = New System.Drawing.Size(1081, 43)
        Me.SecondaryToolStrip.TabIndex = 4
        '
        'ToolbarCombinedInvoicePrintButton
        '
        Me.ToolbarCombinedInvoicePrintButton.Image = CType(resources.GetObject("TolBip.Image"), System.Drawing.Image)
        Me.ToolbarCombinedInvoicePrintButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCombinedInvoicePrintButton.Name = "TolBip"
        Me.ToolbarCombinedInvoicePrintButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCombinedInvoicePrintButton.Text = "合印"
        Me.ToolbarCombinedInvoicePrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCombinedInvoicePrintButton.ToolTipText = "合計請求書印刷"
        '
        'ToolbarCombinedInvoiceInputButton
        '
        Me.ToolbarCombinedInvoiceInputButton.Image = CType(resources.GetObject("TolBii.Image"), System.Drawing.Image)
        Me.ToolbarCombinedInvoiceInputButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCombinedInvoiceInputButton.Name = "TolBii"
        Me.ToolbarCombinedInvoiceInputButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCombinedInvoiceInputButton.Text = "合入"
        Me.ToolbarCombinedInvoiceInputButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCombinedInvoiceInputButton.ToolTipText = "合計請求書入力"
        '
        'ToolbarBilSeparator
        '
        Me.ToolbarBilSeparator.Name = "TolSepBil"
        Me.ToolbarBilSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowCutButton
        '
        Me.ToolbarRowCutButton.Image = CType(resources.GetObject("TolRct.Image"), System.Drawing.Image)
        Me.ToolbarRowCutButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowCutButton.Name = "TolRct"
        Me.ToolbarRowCutButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowCutButton.Text = "行切"
        Me.ToolbarRowCutButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowCutButton.ToolTipText = "明細行切り取り"
        '
        'ToolbarRowCopyButton
        '
        Me.ToolbarRowCopyButton.Image = CType(resources.GetObject("TolRcp.Image"), System.Drawing.Image)
        Me.ToolbarRowCopyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowCopyButton.Name = "TolRcp"
        Me.ToolbarRowCopyButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowCopyButton.Text = "行複"
        Me.ToolbarRowCopyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowCopyButton.ToolTipText = "明細行コピー"
        '
        'ToolbarRowPasteButton
        '
        Me.ToolbarRowPasteButton.Image = CType(resources.GetObject("TolRps.Image"), System.Drawing.Image)
        Me.ToolbarRowPasteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowPasteButton.Name = "TolRps"
        Me.ToolbarRowPasteButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowPasteButton.Text = "行貼"
        Me.ToolbarRowPasteButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowPasteButton.ToolTipText = "明細行貼り付け (Ctrl+Ｅ)"
        '
        'ToolbarRowDeleteButton
        '
        Me.ToolbarRowDeleteButton.Image = CType(resources.GetObject("TolRdl.Image"), System.Drawing.Image)
        Me.ToolbarRowDeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowDeleteButton.Name = "TolRdl"
        Me.ToolbarRowDeleteButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowDeleteButton.Text = "行削"
        Me.ToolbarRowDeleteButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowDeleteButton.ToolTipText = "明細行削除"
        '
        'ToolbarRowClearButton
        '
        Me.ToolbarRowClearButton.Image = CType(resources.GetObject("TolRcl.Image"), System.Drawing.Image)
        Me.ToolbarRowClearButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowClearButton.Name = "TolRcl"
        Me.ToolbarRowClearButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowClearButton.Text = "行ク"
        Me.ToolbarRowClearButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowClearButton.ToolTipText = "明細行クリア"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowMultiSplitButton
        '
        Me.ToolbarRowMultiSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarRowMultiCutMenuItem, Me.ToolbarRowMultiCopyMenuItem, Me.ToolbarRowMultiDeleteMenuItem, Me.ToolbarRowMultiClearMenuItem})
        Me.ToolbarRowMultiSplitButton.Image = CType(resources.GetObject("TolRxx.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowMultiSplitButton.Name = "TolRxx"
        Me.ToolbarRowMultiSplitButton.Size = New System.Drawing.Size(48, 40)
        Me.ToolbarRowMultiSplitButton.Text = "複行"
        Me.ToolbarRowMultiSplitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowMultiSplitButton.ToolTipText = "複数明細行処理"
        '
        'ToolbarRowMultiCutMenuItem
        '
        Me.ToolbarRowMultiCutMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiCutMenuItem.Image = CType(resources.GetObject("TolRxt2.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiCutMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiCutMenuItem.Name = "TolRxt2"
        Me.ToolbarRowMultiCutMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiCutMenuItem.Text = "複数明細行切り取り"
        '
        'ToolbarRowMultiCopyMenuItem
        '
        Me.ToolbarRowMultiCopyMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiCopyMenuItem.Image = CType(resources.GetObject("TolRxc2.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiCopyMenuItem.Name = "TolRxc2"
        Me.ToolbarRowMultiCopyMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiCopyMenuItem.Text = "複数明細行コピー"
        '
        'ToolbarRowMultiDeleteMenuItem
        '
        Me.ToolbarRowMultiDeleteMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiDeleteMenuItem.Image = CType(resources.GetObject("TolRxd2.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiDeleteMenuItem.Name = "TolRxd2"
        Me.ToolbarRowMultiDeleteMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiDeleteMenuItem.Text = "複数明細行削除"
        '
        'ToolbarRowMultiClearMenuItem
        '
        Me.ToolbarRowMultiClearMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiClearMenuItem.Image = CType(resources.GetObject("TolRxl2.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiClearMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiClearMenuItem.Name = "TolRxl2"
        Me.ToolbarRowMultiClearMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiClearMenuItem.Text = "複数明細行クリア"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowInsertNormalButton
        '
        Me.ToolbarRowInsertNormalButton.Image = CType(resources.GetObject("TolRno.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertNormalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertNormalButton.Name = "TolRno"
        Me.ToolbarRowInsertNormalButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertNormalButton.Text = "通常"
        Me.ToolbarRowInsertNormalButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertNormalButton.ToolTipText = "通常行挿入 (Ctrl+I)"
        '
        'ToolbarRowInsertDiscountButton
        '
        Me.ToolbarRowInsertDiscountButton.Image = CType(resources.GetObject("TolRmi.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertDiscountButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertDiscountButton.Name = "TolRmi"
        Me.ToolbarRowInsertDiscountButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertDiscountButton.Text = "値引"
        Me.ToolbarRowInsertDiscountButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertDiscountButton.ToolTipText = "値引行挿入"
        '
        'ToolbarRowInsertSubtotalButton
        '
        Me.ToolbarRowInsertSubtotalButton.Image = CType(resources.GetObject("TolRss.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertSubtotalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertSubtotalButton.Name = "TolRss"
        Me.ToolbarRowInsertSubtotalButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertSubtotalButton.Text = "小計"
        Me.ToolbarRowInsertSubtotalButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertSubtotalButton.ToolTipText = "小計行挿入"
        '
        'ToolbarRowInsertMiddleTotalButton
        '
        Me.ToolbarRowInsertMiddleTotalButton.Image = CType(resources.GetObject("TolRsm.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertMiddleTotalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertMiddleTotalButton.Name = "TolRsm"
        Me.ToolbarRowInsertMiddleTotalButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertMiddleTotalButton.Text = "中計"
        Me.ToolbarRowInsertMiddleTotalButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertMiddleTotalButton.ToolTipText = "中計行挿入"
        '
        'ToolbarRowInsertLargeTotalButton
        '
        Me.ToolbarRowInsertLargeTotalButton.Image = CType(resources.GetObject("TolRsl.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertLargeTotalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertLargeTotalButton.Name = "TolRsl"
        Me.ToolbarRowInsertLargeTotalButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertLargeTotalButton.Text = "大計"
        Me.ToolbarRowInsertLargeTotalButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertLargeTotalButton.ToolTipText = "大計行挿入"
        '
        'ToolbarRowInsertMemoButton
        '
        Me.ToolbarRowInsertMemoButton.Image = CType(resources.GetObject("TolRme.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertMemoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertMemoButton.Name = "TolRme"
        Me.ToolbarRowInsertMemoButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertMemoButton.Text = "メモ"
        Me.ToolbarRowInsertMemoButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertMemoButton.ToolTipText = "メモ行挿入"
        '
        'ToolbarRowInsertSundriesButton
        '
        Me.ToolbarRowInsertSundriesButton.Image = CType(resources.GetObject("TolRzp.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertSundriesButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertSundriesButton.Name = "TolRzp"
        Me.ToolbarRowInsertSundriesButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertSundriesButton.Text = "雑費"
        Me.ToolbarRowInsertSundriesButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertSundriesButton.ToolTipText = "雑費行挿入"
        '
        'ToolbarRowInsertOffsetButton
        '
        Me.ToolbarRowInsertOffsetButton.Image = CType(resources.GetObject("TolRkl.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertOffsetButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertOffsetButton.Name = "TolRkl"
        Me.ToolbarRowInsertOffsetButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertOffsetButton.Text = "相殺"
        Me.ToolbarRowInsertOffsetButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertOffsetButton.ToolTipText = "相殺行挿入"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowEditMemoButton
        '
        Me.ToolbarRowEditMemoButton.Image = CType(resources.GetObject("TolRmx.Image"), System.Drawing.Image)
        Me.ToolbarRowEditMemoButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowEditMemoButton.Name = "TolRmx"
        Me.ToolbarRowEditMemoButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowEditMemoButton.Text = "メ編"
        Me.ToolbarRowEditMemoButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowEditMemoButton.ToolTipText = "メモ行編集"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowPageBreakButton
        '
        Me.ToolbarRowPageBreakButton.Image = CType(resources.GetObject("TolNxp.Image"), System.Drawing.Image)
        Me.ToolbarRowPageBreakButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowPageBreakButton.Name = "TolNxp"
        Me.ToolbarRowPageBreakButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowPageBreakButton.Text = "改頁"
        Me.ToolbarRowPageBreakButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowPageBreakButton.ToolTipText = "改ページ"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowMoveAfterLastButton
        '
        Me.ToolbarRowMoveAfterLastButton.Image = CType(resources.GetObject("TolNxr.Image"), System.Drawing.Image)
        Me.ToolbarRowMoveAfterLastButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowMoveAfterLastButton.Name = "TolNxr"
        Me.ToolbarRowMoveAfterLastButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowMoveAfterLastButton.Text = "後移"
        Me.ToolbarRowMoveAfterLastButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowMoveAfterLastButton.ToolTipText = "最後の次行に移動"
        '
        'UnitPriceSeparator2
        '
        Me.UnitPriceSeparator2.Name = "TolSepTnk"
        Me.UnitPriceSeparator2.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarApplyUnitPriceButton
        '
        Me.ToolbarApplyUnitPriceButton.Image = CType(resources.GetObject("TolTnk.Image"), System.Drawing.Image)
        Me.ToolbarApplyUnitPriceButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarApplyUnitPriceButton.Name = "TolTnk"
        Me.ToolbarApplyUnitPriceButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarApplyUnitPriceButton.Text = "単価"
        Me.ToolbarApplyUnitPriceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarApplyUnitPriceButton.ToolTipText = "単価反映"
        '
        'PageSeparator2
        '
        Me.PageSeparator2.Name = "TolSepPge"
        Me.PageSeparator2.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarCopyPageButton
        '
        Me.ToolbarCopyPageButton.Image = CType(resources.GetObject("TolPcp.Image"), System.Drawing.Image)
        Me.ToolbarCopyPageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCopyPageButton.Name = "TolPcp"
        Me.ToolbarCopyPageButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCopyPageButton.Text = "頁複"
        Me.ToolbarCopyPageButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCopyPageButton.ToolTipText = "「備考入力」ページコピー"
        '
        'ToolbarPastePageButton
        '
        Me.ToolbarPastePageButton.Image = CType(resources.GetObject("TolPps.Image"), System.Drawing.Image)
        Me.ToolbarPastePageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarPastePageButton.Name = "TolPps"
        Me.ToolbarPastePageButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarPastePageButton.Text = "頁貼"
        Me.ToolbarPastePageButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarPastePageButton.ToolTipText = "「備考入力」ページ貼り付け"
        '
        'ToolbarClearPageButton
        '
        Me.ToolbarClearPageButton.Image = CType(resources.GetObject("TolPcl.Image"), System.Drawing.Image)
        Me.ToolbarClearPageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarClearPageButton.Name = "TolPcl"
        Me.ToolbarClearPageButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarClearPageButton.Text = "頁ク"
        Me.ToolbarClearPageButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarClearPageButton.ToolTipText = "「備考入力」ページクリア"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 43)
        '
        'ToolBar
        '
        Me.ToolBar.AutoSize = False
        Me.ToolBar.BackColor = System.Drawing.Color.Lavender
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolButton, Me.ToolStripSeparator01, Me.PrintToolButton, Me.PrintPreviewToolButton, Me.TolPdf, Me.ToolStripSeparator02, Me.FileNewToolButton, Me.ToolStripSeparator03, Me.FileCopyToolButton, Me.FileMoveToolButton, Me.FileDeleteToolButton, Me.ToolStripSeparator04, Me.FileMultiSplitButton, Me.ToolStripSeparator05, Me.CutToolButton, Me.CopyToolButton, Me.PasteToolButton, Me.toolStripSeparator06, Me.FindToolButton, Me.FindNextToolButton, Me.ToolStripSeparator07, Me.GroupInfoToolButton, Me.PageTotalToolButton, Me.ToolStripSeparator08, Me.MasterCallToolButton, Me.MasterRegisterToolButton, Me.MasterEditToolButton, Me.ToolStripSeparator09, Me.InitialValuesToolButton, Me.PrintSettingsToolButton, Me.ToolStripSeparator10})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "TolAaa1"
        Me.ToolBar.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBar.Size = New System.Drawing.Size(1081, 43)
        Me.ToolBar.TabIndex = 1
        '
        'SaveToolButton
        '
        Me.SaveToolButton.Image = CType(resources.GetObject("TolSve.Image"), System.Drawing.Image)
        Me.SaveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolButton.Name = "TolSve"
        Me.SaveToolButton.Size = New System.Drawing.Size(36, 40)
        Me.SaveToolButton.Text = "保存"
        Me.SaveToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SaveToolButton.ToolTipText = "保存 (Ctrl+S)"
        '
        'ToolStripSeparator01
        '
        Me.ToolStripSeparator01.Name = "ToolStripSeparator01"
        Me.ToolStripSeparator01.Size = New System.Drawing.Size(6, 43)
        '
        'PrintToolButton
        '
        Me.PrintToolButton.Image = CType(resources.GetObject("TolPrt.Image"), System.Drawing.Image)
        Me.PrintToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolButton.Name = "TolPrt"
        Me.PrintToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PrintToolButton.Text = "印刷"
        Me.PrintToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintToolButton.ToolTipText = "印刷 (Ctrl+P)"
        '
        'PrintPreviewToolButton
        '
        Me.PrintPreviewToolButton.Image = CType(resources.GetObject("TolPrv.Image"), System.Drawing.Image)
        Me.PrintPreviewToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolButton.Name = "TolPrv"
        Me.PrintPreviewToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PrintPreviewToolButton.Text = "プレ"
        Me.PrintPreviewToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintPreviewToolButton.ToolTipText = "印刷プレビュ (Ctrl+Shift+P)"
        '
        'TolPdf
        '
        Me.TolPdf.Image = CType(resources.GetObject("TolPdf.Image"), System.Drawing.Image)
        Me.TolPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TolPdf.Name = "TolPdf"
        Me.TolPdf.Size = New System.Drawing.Size(35, 40)
        Me.TolPdf.Text = "PDF"
        Me.TolPdf.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TolPdf.ToolTipText = "ＰＤＦ出力"
        '
        'ToolStripSeparator02
        '
        Me.ToolStripSeparator02.Name = "ToolStripSeparator02"
        Me.ToolStripSeparator02.Size = New System.Drawing.Size(6, 43)
        '
        'FileNewToolButton
        '
        Me.FileNewToolButton.Image = CType(resources.GetObject("TolFnw.Image"), System.Drawing.Image)
        Me.FileNewToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileNewToolButton.Name = "TolFnw"
        Me.FileNewToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FileNewToolButton.Text = "書新"
        Me.FileNewToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FileNewToolButton.ToolTipText = "書類ファイル新規作成 (Ctrl+N)"
        '
        'ToolStripSeparator03
        '
        Me.ToolStripSeparator03.Name = "ToolStripSeparator03"
        Me.ToolStripSeparator03.Size = New System.Drawing.Size(6, 43)
        '
        'FileCopyToolButton
        '
        Me.FileCopyToolButton.Image = CType(resources.GetObject("TolFcp.Image"), System.Drawing.Image)
        Me.FileCopyToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileCopyToolButton.Name = "TolFcp"
        Me.FileCopyToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FileCopyToolButton.Text = "書複"
        Me.FileCopyToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FileCopyToolButton.ToolTipText = "書類ファイルコピー"
        '
        'FileMoveToolButton
        '
        Me.FileMoveToolButton.Image = CType(resources.GetObject("TolFmv.Image"), System.Drawing.Image)
        Me.FileMoveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileMoveToolButton.Name = "TolFmv"
        Me.FileMoveToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FileMoveToolButton.Text = "書移"
        Me.FileMoveToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FileMoveToolButton.ToolTipText = "書類ファイル移動"
        '
        'FileDeleteToolButton
        '
        Me.FileDeleteToolButton.Image = CType(resources.GetObject("TolFdl.Image"), System.Drawing.Image)
        Me.FileDeleteToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileDeleteToolButton.Name = "TolFdl"
        Me.FileDeleteToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FileDeleteToolButton.Text = "書削"
        Me.FileDeleteToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FileDeleteToolButton.ToolTipText = "書類ファイル削除 (Ctrl+L)"
        '
        'ToolStripSeparator04
        '
        Me.ToolStripSeparator04.Name = "ToolStripSeparator04"
        Me.ToolStripSeparator04.Size = New System.Drawing.Size(6, 43)
        '
        'FileMultiSplitButton
        '
        Me.FileMultiSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMultiCopyToolMenuItem, Me.FileMultiMoveToolMenuItem, Me.FileMultiDeleteToolMenuItem})
        Me.FileMultiSplitButton.Image = CType(resources.GetObject("TolFlx.Image"), System.Drawing.Image)
        Me.FileMultiSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileMultiSplitButton.Name = "TolFlx"
        Me.FileMultiSplitButton.Size = New System.Drawing.Size(48, 40)
        Me.FileMultiSplitButton.Text = "複書"
        Me.FileMultiSplitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FileMultiSplitButton.ToolTipText = "複数書類ファイル処理"
        '
        'FileMultiCopyToolMenuItem
        '
        Me.FileMultiCopyToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.FileMultiCopyToolMenuItem.Image = CType(resources.GetObject("TolFcx2.Image"), System.Drawing.Image)
        Me.FileMultiCopyToolMenuItem.Name = "TolFcx2"
        Me.FileMultiCopyToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.FileMultiCopyToolMenuItem.Text = "複数書類ファイルコピー"
        '
        'FileMultiMoveToolMenuItem
        '
        Me.FileMultiMoveToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.FileMultiMoveToolMenuItem.Image = CType(resources.GetObject("TolFmx2.Image"), System.Drawing.Image)
        Me.FileMultiMoveToolMenuItem.Name = "TolFmx2"
        Me.FileMultiMoveToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.FileMultiMoveToolMenuItem.Text = "複数書類ファイル移動"
        '
        'FileMultiDeleteToolMenuItem
        '
        Me.FileMultiDeleteToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.FileMultiDeleteToolMenuItem.Image = CType(resources.GetObject("TolFdx2.Image"), System.Drawing.Image)
        Me.FileMultiDeleteToolMenuItem.Name = "TolFdx2"
        Me.FileMultiDeleteToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.FileMultiDeleteToolMenuItem.Text = "複数書類ファイル削除"
        '
        'ToolStripSeparator05
        '
        Me.ToolStripSeparator05.Name = "ToolStripSeparator05"
        Me.ToolStripSeparator05.Size = New System.Drawing.Size(6, 43)
        '
        'CutToolButton
        '
        Me.CutToolButton.Image = CType(resources.GetObject("TolCut.Image"), System.Drawing.Image)
        Me.CutToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolButton.Name = "TolCut"
        Me.CutToolButton.Size = New System.Drawing.Size(36, 40)
        Me.CutToolButton.Text = "切取"
        Me.CutToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CutToolButton.ToolTipText = "切り取り (Ctrl+X)"
        '
        'CopyToolButton
        '
        Me.CopyToolButton.Image = CType(resources.GetObject("TolCpy.Image"), System.Drawing.Image)
        Me.CopyToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolButton.Name = "TolCpy"
        Me.CopyToolButton.Size = New System.Drawing.Size(36, 40)
        Me.CopyToolButton.Text = "複写"
        Me.CopyToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CopyToolButton.ToolTipText = "コピー (Ctrl+C)"
        '
        'PasteToolButton
        '
        Me.PasteToolButton.Image = CType(resources.GetObject("TolPst.Image"), System.Drawing.Image)
        Me.PasteToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolButton.Name = "TolPst"
        Me.PasteToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PasteToolButton.Text = "貼付"
        Me.PasteToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PasteToolButton.ToolTipText = "貼り付け (Ctrl+V)"
        '
        'toolStripSeparator06
        '
        Me.toolStripSeparator06.Name = "toolStripSeparator06"
        Me.toolStripSeparator06.Size = New System.Drawing.Size(6, 43)
        '
        'FindToolButton
        '
        Me.FindToolButton.Image = CType(resources.GetObject("TolFnd.Image"), System.Drawing.Image)
        Me.FindToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindToolButton.Name = "TolFnd"
        Me.FindToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FindToolButton.Text = "検索"
        Me.FindToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindToolButton.ToolTipText = "検索 (Ctrl+F)"
        '
        'FindNextToolButton
        '
        Me.FindNextToolButton.Image = CType(resources.GetObject("TolFne.Image"), System.Drawing.Image)
        Me.FindNextToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindNextToolButton.Name = "TolFne"
        Me.FindNextToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FindNextToolButton.Text = "次検"
        Me.FindNextToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindNextToolButton.ToolTipText = "次を検索 (F3)"
        '
        'ToolStripSeparator07
        '
        Me.ToolStripSeparator07.Name = "ToolStripSeparator07"
        Me.ToolStripSeparator07.Size = New System.Drawing.Size(6, 43)
        '
        'GroupInfoToolButton
        '
        Me.GroupInfoToolButton.Image = CType(resources.GetObject("TolGrj.Image"), System.Drawing.Image)
        Me.GroupInfoToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupInfoToolButton.Name = "TolGrj"
        Me.GroupInfoToolButton.Size = New System.Drawing.Size(36, 40)
        Me.GroupInfoToolButton.Text = "グ情"
        Me.GroupInfoToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GroupInfoToolButton.ToolTipText = "グループ情報表示"
        '
        'PageTotalToolButton
        '
        Me.PageTotalToolButton.Image = CType(resources.GetObject("TolSmp.Image"), System.Drawing.Image)
        Me.PageTotalToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageTotalToolButton.Name = "TolSmp"
        Me.PageTotalToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PageTotalToolButton.Text = "頁計"
        Me.PageTotalToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PageTotalToolButton.ToolTipText = "ページ合計額表示"
        '
        'ToolStripSeparator08
        '
        Me.ToolStripSeparator08.Name = "ToolStripSeparator08"
        Me.ToolStripSeparator08.Size = New System.Drawing.Size(6, 43)
        '
        'MasterCallToolButton
        '
        Me.MasterCallToolButton.Image = CType(resources.GetObject("TolMsc.Image"), System.Drawing.Image)
        Me.MasterCallToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MasterCallToolButton.Name = "TolMsc"
        Me.MasterCallToolButton.Size = New System.Drawing.Size(36, 40)
        Me.MasterCallToolButton.Text = "マ呼"
        Me.MasterCallToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MasterCallToolButton.ToolTipText = "マスタ呼出 (F4)"
        '
        'MasterRegisterToolButton
        '
        Me.MasterRegisterToolButton.Image = CType(resources.GetObject("TolMsr.Image"), System.Drawing.Image)
        Me.MasterRegisterToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MasterRegisterToolButton.Name = "TolMsr"
        Me.MasterRegisterToolButton.Size = New System.Drawing.Size(36, 40)
        Me.MasterRegisterToolButton.Text = "マ登"
        Me.MasterRegisterToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MasterRegisterToolButton.ToolTipText = "マスタ登録 (Shift+F4)"
        '
        'MasterEditToolButton
        '
        Me.MasterEditToolButton.Image = CType(resources.GetObject("TolMse.Image"), System.Drawing.Image)
        Me.MasterEditToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MasterEditToolButton.Name = "TolMse"
        Me.MasterEditToolButton.Size = New System.Drawing.Size(36, 40)
        Me.MasterEditToolButton.Text = "マ編"
        Me.MasterEditToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MasterEditToolButton.ToolTipText = "マスタ編集 (Ctrl+M)"
        '
        'ToolStripSeparator09
        '
        Me.ToolStripSeparator09.Name = "ToolStripSeparator09"
        Me.ToolStripSeparator09.Size = New System.Drawing.Size(6, 43)
        '
        'InitialValuesToolButton
        '
        Me.InitialValuesToolButton.Image = CType(resources.GetObject("TolIni.Image"), System.Drawing.Image)
        Me.InitialValuesToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InitialValuesToolButton.Name = "TolIni"
        Me.InitialValuesToolButton.Size = New System.Drawing.Size(36, 40)
        Me.InitialValuesToolButton.Text = "初設"
        Me.InitialValuesToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.InitialValuesToolButton.ToolTipText = "初期値設定"
        '
        'PrintSettingsToolButton
        '
        Me.PrintSettingsToolButton.Image = CType(resources.GetObject("TolPrs.Image"), System.Drawing.Image)
        Me.PrintSettingsToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintSettingsToolButton.Name = "TolPrs"
        Me.PrintSettingsToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PrintSettingsToolButton.Text = "印設"
        Me.PrintSettingsToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintSettingsToolButton.ToolTipText = "印刷値設定"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 43)
        '
        'LeftExpandPanel
        '
        Me.LeftExpandPanel.Controls.Add(Me.BtnCst1)
        Me.LeftExpandPanel.Controls.Add(Me.PicExp1)
        Me.LeftExpandPanel.Controls.Add(Me.ScreenBarSheet)
        Me.LeftExpandPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftExpandPanel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LeftExpandPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ToBottomLeft, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.LeftExpandPanel.Location = New System.Drawing.Point(0, 232)
        Me.LeftExpandPanel.Name = "XpnLft1"
        Me.LeftExpandPanel.Size = New System.Drawing.Size(93, 471)
        Me.LeftExpandPanel.TabIndex = 13
        '
        'BtnCst1
        '
        Me.BtnCst1.Image = CType(resources.GetObject("BtnCst1.Image"), System.Drawing.Image)
        Me.BtnCst1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCst1.Location = New System.Drawing.Point(8, 392)
        Me.BtnCst1.Name = "BtnCst1"
        Me.BtnCst1.Size = New System.Drawing.Size(76, 56)
        Me.BtnCst1.TabIndex = 17
        Me.BtnCst1.TabStop = False
        Me.BtnCst1.Text = "特殊処理"
        Me.BtnCst1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCst1.UseVisualStyleBackColor = True
        Me.BtnCst1.Visible = False
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(8, 360)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 16
        Me.PicExp1.TabStop = False
        Me.PicExp1.Visible = False
        '
        'ScreenBarSheet
        '
        Me.ScreenBarSheet.Data = CType(resources.GetObject("XtaAaa1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ScreenBarSheet.Location = New System.Drawing.Point(15, 2)
        Me.ScreenBarSheet.Name = "XtaAaa1"
        Me.ScreenBarSheet.Size = New System.Drawing.Size(64, 345)
        Me.ScreenBarSheet.TabIndex = 0
        Me.ScreenBarSheet.TabStop = False
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.BottomToolStrip)
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Location = New System.Drawing.Point(93, 640)
        Me.BottomPanel.Name = "PnlBtm1"
        Me.BottomPanel.Size = New System.Drawing.Size(988, 63)
        Me.BottomPanel.TabIndex = 15
        Me.BottomPanel.Visible = False
        '
        'BottomToolStrip
        '
        Me.BottomToolStrip.AutoSize = False
        Me.BottomToolStrip.BackColor = System.Drawing.Color.Lavender
        Me.BottomToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BottomToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarCombinedInvoicePrintZButton, Me.ToolbarCombinedInvoiceInputZButton, Me.ToolStripSeparator2, Me.ToolbarRowCutZButton, Me.ToolbarRowCopyZButton, Me.ToolbarRowPasteZButton, Me.ToolbarRowDeleteZButton, Me.ToolbarRowClearZButton, Me.ToolStripSeparator8, Me.ToolbarRowMultiZSplitButton, Me.ToolStripSeparator18, Me.ToolbarRowInsertNormalZButton, Me.ToolbarRowInsertDiscountZButton, Me.ToolbarRowInsertSubtotalZButton, Me.ToolbarRowInsertMiddleTotalZButton, Me.ToolbarRowInsertLargeTotalZButton, Me.ToolbarRowInsertMemoZButton, Me.ToolbarRowInsertSundriesZButton, Me.ToolbarRowInsertOffsetZButton, Me.ToolStripSeparator19, Me.ToolbarRowEditMemoZButton, Me.ToolStripSeparator20, Me.ToolbarRowPageBreakZButton, Me.ToolStripSeparator21, Me.ToolbarRowMoveAfterLastZButton, Me.ToolStripSeparator26, Me.ToolbarApplyUnitPriceZButton, Me.ToolStripSeparator27, Me.ToolbarCopyPageZButton, Me.ToolbarPastePageZButton, Me.ToolbarClearPageZButton, Me.ToolStripSeparator31, Me.ToolbarRowInsertTransportZButton, Me.ToolbarTransportRowSettingsZButton, Me.ToolStripSeparator33})
        Me.BottomToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStrip.Name = "TolZ061"
        Me.BottomToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.BottomToolStrip.Size = New System.Drawing.Size(988, 43)
        Me.BottomToolStrip.TabIndex = 5
        '
        'ToolbarCombinedInvoicePrintZButton
        '
        Me.ToolbarCombinedInvoicePrintZButton.Image = CType(resources.GetObject("TolBipZ.Image"), System.Drawing.Image)
        Me.ToolbarCombinedInvoicePrintZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCombinedInvoicePrintZButton.Name = "TolBipZ"
        Me.ToolbarCombinedInvoicePrintZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCombinedInvoicePrintZButton.Text = "合印"
        Me.ToolbarCombinedInvoicePrintZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCombinedInvoicePrintZButton.ToolTipText = "合計請求書印刷"
        '
        'ToolbarCombinedInvoiceInputZButton
        '
        Me.ToolbarCombinedInvoiceInputZButton.Image = CType(resources.GetObject("TolBiiZ.Image"), System.Drawing.Image)
        Me.ToolbarCombinedInvoiceInputZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCombinedInvoiceInputZButton.Name = "TolBiiZ"
        Me.ToolbarCombinedInvoiceInputZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCombinedInvoiceInputZButton.Text = "合入"
        Me.ToolbarCombinedInvoiceInputZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCombinedInvoiceInputZButton.ToolTipText = "合計請求書入力"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowCutZButton
        '
        Me.ToolbarRowCutZButton.Image = CType(resources.GetObject("TolRctZ.Image"), System.Drawing.Image)
        Me.ToolbarRowCutZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowCutZButton.Name = "TolRctZ"
        Me.ToolbarRowCutZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowCutZButton.Text = "行切"
        Me.ToolbarRowCutZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowCutZButton.ToolTipText = "明細行切り取り"
        '
        'ToolbarRowCopyZButton
        '
        Me.ToolbarRowCopyZButton.Image = CType(resources.GetObject("TolRcpZ.Image"), System.Drawing.Image)
        Me.ToolbarRowCopyZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowCopyZButton.Name = "TolRcpZ"
        Me.ToolbarRowCopyZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowCopyZButton.Text = "行複"
        Me.ToolbarRowCopyZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowCopyZButton.ToolTipText = "明細行コピー"
        '
        'ToolbarRowPasteZButton
        '
        Me.ToolbarRowPasteZButton.Image = CType(resources.GetObject("TolRpsZ.Image"), System.Drawing.Image)
        Me.ToolbarRowPasteZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowPasteZButton.Name = "TolRpsZ"
        Me.ToolbarRowPasteZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowPasteZButton.Text = "行貼"
        Me.ToolbarRowPasteZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowPasteZButton.ToolTipText = "明細行貼り付け (Ctrl+Ｅ)"
        '
        'ToolbarRowDeleteZButton
        '
        Me.ToolbarRowDeleteZButton.Image = CType(resources.GetObject("TolRdlZ.Image"), System.Drawing.Image)
        Me.ToolbarRowDeleteZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowDeleteZButton.Name = "TolRdlZ"
        Me.ToolbarRowDeleteZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowDeleteZButton.Text = "行削"
        Me.ToolbarRowDeleteZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowDeleteZButton.ToolTipText = "明細行削除"
        '
        'ToolbarRowClearZButton
        '
        Me.ToolbarRowClearZButton.Image = CType(resources.GetObject("TolRclZ.Image"), System.Drawing.Image)
        Me.ToolbarRowClearZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowClearZButton.Name = "TolRclZ"
        Me.ToolbarRowClearZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowClearZButton.Text = "行ク"
        Me.ToolbarRowClearZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowClearZButton.ToolTipText = "明細行クリア"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowMultiZSplitButton
        '
        Me.ToolbarRowMultiZSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarRowMultiCutZMenuItem, Me.ToolbarRowMultiCopyZMenuItem, Me.ToolbarRowMultiDeleteZMenuItem, Me.ToolbarRowMultiClearZMenuItem})
        Me.ToolbarRowMultiZSplitButton.Image = CType(resources.GetObject("TolRxxZ.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiZSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowMultiZSplitButton.Name = "TolRxxZ"
        Me.ToolbarRowMultiZSplitButton.Size = New System.Drawing.Size(48, 40)
        Me.ToolbarRowMultiZSplitButton.Text = "複行"
        Me.ToolbarRowMultiZSplitButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowMultiZSplitButton.ToolTipText = "複数明細行処理"
        '
        'ToolbarRowMultiCutZMenuItem
        '
        Me.ToolbarRowMultiCutZMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiCutZMenuItem.Image = CType(resources.GetObject("TolRxt2Z.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiCutZMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiCutZMenuItem.Name = "TolRxt2Z"
        Me.ToolbarRowMultiCutZMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiCutZMenuItem.Text = "複数明細行切り取り"
        '
        'ToolbarRowMultiCopyZMenuItem
        '
        Me.ToolbarRowMultiCopyZMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiCopyZMenuItem.Image = CType(resources.GetObject("TolRxc2Z.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiCopyZMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiCopyZMenuItem.Name = "TolRxc2Z"
        Me.ToolbarRowMultiCopyZMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiCopyZMenuItem.Text = "複数明細行コピー"
        '
        'ToolbarRowMultiDeleteZMenuItem
        '
        Me.ToolbarRowMultiDeleteZMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiDeleteZMenuItem.Image = CType(resources.GetObject("TolRxd2Z.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiDeleteZMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiDeleteZMenuItem.Name = "TolRxd2Z"
        Me.ToolbarRowMultiDeleteZMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiDeleteZMenuItem.Text = "複数明細行削除"
        '
        'ToolbarRowMultiClearZMenuItem
        '
        Me.ToolbarRowMultiClearZMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ToolbarRowMultiClearZMenuItem.Image = CType(resources.GetObject("TolRxl2Z.Image"), System.Drawing.Image)
        Me.ToolbarRowMultiClearZMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolbarRowMultiClearZMenuItem.Name = "TolRxl2Z"
        Me.ToolbarRowMultiClearZMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ToolbarRowMultiClearZMenuItem.Text = "複数明細行クリア"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowInsertNormalZButton
        '
        Me.ToolbarRowInsertNormalZButton.Image = CType(resources.GetObject("TolRnoZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertNormalZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertNormalZButton.Name = "TolRnoZ"
        Me.ToolbarRowInsertNormalZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertNormalZButton.Text = "通常"
        Me.ToolbarRowInsertNormalZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertNormalZButton.ToolTipText = "通常行挿入 (Ctrl+I)"
        '
        'ToolbarRowInsertDiscountZButton
        '
        Me.ToolbarRowInsertDiscountZButton.Image = CType(resources.GetObject("TolRmiZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertDiscountZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertDiscountZButton.Name = "TolRmiZ"
        Me.ToolbarRowInsertDiscountZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertDiscountZButton.Text = "値引"
        Me.ToolbarRowInsertDiscountZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertDiscountZButton.ToolTipText = "値引行挿入"
        '
        'ToolbarRowInsertSubtotalZButton
        '
        Me.ToolbarRowInsertSubtotalZButton.Image = CType(resources.GetObject("TolRssZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertSubtotalZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertSubtotalZButton.Name = "TolRssZ"
        Me.ToolbarRowInsertSubtotalZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertSubtotalZButton.Text = "小計"
        Me.ToolbarRowInsertSubtotalZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolbarRowInsertMiddleTotalZButton
        '
        Me.ToolbarRowInsertMiddleTotalZButton.Image = CType(resources.GetObject("TolRsmZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertMiddleTotalZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertMiddleTotalZButton.Name = "TolRsmZ"
        Me.ToolbarRowInsertMiddleTotalZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertMiddleTotalZButton.Text = "中計"
        Me.ToolbarRowInsertMiddleTotalZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertMiddleTotalZButton.ToolTipText = "中計行挿入"
        '
        'ToolbarRowInsertLargeTotalZButton
        '
        Me.ToolbarRowInsertLargeTotalZButton.Image = CType(resources.GetObject("TolRslZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertLargeTotalZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertLargeTotalZButton.Name = "TolRslZ"
        Me.ToolbarRowInsertLargeTotalZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertLargeTotalZButton.Text = "大計"
        Me.ToolbarRowInsertLargeTotalZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertLargeTotalZButton.ToolTipText = "大計行挿入"
        '
        'ToolbarRowInsertMemoZButton
        '
        Me.ToolbarRowInsertMemoZButton.Image = CType(resources.GetObject("TolRmeZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertMemoZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertMemoZButton.Name = "TolRmeZ"
        Me.ToolbarRowInsertMemoZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertMemoZButton.Text = "メモ"
        Me.ToolbarRowInsertMemoZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertMemoZButton.ToolTipText = "メモ行挿入"
        '
        'ToolbarRowInsertSundriesZButton
        '
        Me.ToolbarRowInsertSundriesZButton.Image = CType(resources.GetObject("TolRzpZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertSundriesZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertSundriesZButton.Name = "TolRzpZ"
        Me.ToolbarRowInsertSundriesZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertSundriesZButton.Text = "雑費"
        Me.ToolbarRowInsertSundriesZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertSundriesZButton.ToolTipText = "雑費行挿入"
        '
        'ToolbarRowInsertOffsetZButton
        '
        Me.ToolbarRowInsertOffsetZButton.Image = CType(resources.GetObject("TolRklZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertOffsetZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertOffsetZButton.Name = "TolRklZ"
        Me.ToolbarRowInsertOffsetZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertOffsetZButton.Text = "相殺"
        Me.ToolbarRowInsertOffsetZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertOffsetZButton.ToolTipText = "相殺行挿入"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowEditMemoZButton
        '
        Me.ToolbarRowEditMemoZButton.Image = CType(resources.GetObject("TolRmxZ.Image"), System.Drawing.Image)
        Me.ToolbarRowEditMemoZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowEditMemoZButton.Name = "TolRmxZ"
        Me.ToolbarRowEditMemoZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowEditMemoZButton.Text = "メ編"
        Me.ToolbarRowEditMemoZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowEditMemoZButton.ToolTipText = "メモ行編集"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowPageBreakZButton
        '
        Me.ToolbarRowPageBreakZButton.Image = CType(resources.GetObject("TolNxpZ.Image"), System.Drawing.Image)
        Me.ToolbarRowPageBreakZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowPageBreakZButton.Name = "TolNxpZ"
        Me.ToolbarRowPageBreakZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowPageBreakZButton.Text = "改頁"
        Me.ToolbarRowPageBreakZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowPageBreakZButton.ToolTipText = "改ページ"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowMoveAfterLastZButton
        '
        Me.ToolbarRowMoveAfterLastZButton.Image = CType(resources.GetObject("TolNxrZ.Image"), System.Drawing.Image)
        Me.ToolbarRowMoveAfterLastZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowMoveAfterLastZButton.Name = "TolNxrZ"
        Me.ToolbarRowMoveAfterLastZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowMoveAfterLastZButton.Text = "後移"
        Me.ToolbarRowMoveAfterLastZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowMoveAfterLastZButton.ToolTipText = "最後の次行に移動"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarApplyUnitPriceZButton
        '
        Me.ToolbarApplyUnitPriceZButton.Image = CType(resources.GetObject("TolTnkZ.Image"), System.Drawing.Image)
        Me.ToolbarApplyUnitPriceZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarApplyUnitPriceZButton.Name = "TolTnkZ"
        Me.ToolbarApplyUnitPriceZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarApplyUnitPriceZButton.Text = "単価"
        Me.ToolbarApplyUnitPriceZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarApplyUnitPriceZButton.ToolTipText = "単価反映"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarCopyPageZButton
        '
        Me.ToolbarCopyPageZButton.Image = CType(resources.GetObject("TolPcpZ.Image"), System.Drawing.Image)
        Me.ToolbarCopyPageZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarCopyPageZButton.Name = "TolPcpZ"
        Me.ToolbarCopyPageZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarCopyPageZButton.Text = "頁複"
        Me.ToolbarCopyPageZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarCopyPageZButton.ToolTipText = "「備考入力」ページコピー"
        '
        'ToolbarPastePageZButton
        '
        Me.ToolbarPastePageZButton.Image = CType(resources.GetObject("TolPpsZ.Image"), System.Drawing.Image)
        Me.ToolbarPastePageZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarPastePageZButton.Name = "TolPpsZ"
        Me.ToolbarPastePageZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarPastePageZButton.Text = "頁貼"
        Me.ToolbarPastePageZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarPastePageZButton.ToolTipText = "「備考入力」ページ貼り付け"
        '
        'ToolbarClearPageZButton
        '
        Me.ToolbarClearPageZButton.Image = CType(resources.GetObject("TolPclZ.Image"), System.Drawing.Image)
        Me.ToolbarClearPageZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarClearPageZButton.Name = "TolPclZ"
        Me.ToolbarClearPageZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarClearPageZButton.Text = "頁ク"
        Me.ToolbarClearPageZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarClearPageZButton.ToolTipText = "「備考入力」ページクリア"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarRowInsertTransportZButton
        '
        Me.ToolbarRowInsertTransportZButton.Image = CType(resources.GetObject("TolRunZ.Image"), System.Drawing.Image)
        Me.ToolbarRowInsertTransportZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRowInsertTransportZButton.Name = "TolRunZ"
        Me.ToolbarRowInsertTransportZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRowInsertTransportZButton.Text = "運交"
        Me.ToolbarRowInsertTransportZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRowInsertTransportZButton.ToolTipText = "運交行挿入"
        '
        'ToolbarTransportRowSettingsZButton
        '
        Me.ToolbarTransportRowSettingsZButton.Image = CType(resources.GetObject("TolRusZ.Image"), System.Drawing.Image)
        Me.ToolbarTransportRowSettingsZButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarTransportRowSettingsZButton.Name = "TolRusZ"
        Me.ToolbarTransportRowSettingsZButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarTransportRowSettingsZButton.Text = "運設"
        Me.ToolbarTransportRowSettingsZButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarTransportRowSettingsZButton.ToolTipText = "運交行設定"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(6, 43)
        '
        'HiddenPanel
        '
        Me.HiddenPanel.BackColor = System.Drawing.Color.Gray
        Me.HiddenPanel.Controls.Add(Me.Z141Sheet)
        Me.HiddenPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HiddenPanel.Location = New System.Drawing.Point(880, 232)
        Me.HiddenPanel.Name = "PnlHid1"
        Me.HiddenPanel.Size = New System.Drawing.Size(201, 408)
        Me.HiddenPanel.TabIndex = 17
        Me.HiddenPanel.Visible = False
        '
        'Z141Sheet
        '
        Me.Z141Sheet.Data = CType(resources.GetObject("XtaZ141.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.Z141Sheet.Location = New System.Drawing.Point(8, 8)
        Me.Z141Sheet.Name = "XtaZ141"
        Me.Z141Sheet.Size = New System.Drawing.Size(184, 272)
        Me.Z141Sheet.TabIndex = 45
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1081, 729)
        Me.Controls.Add(Me.HiddenPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.LeftExpandPanel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "aaa1"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.TopScreenBarPanel.ResumeLayout(False)
        CType(Me.TopScreenBarSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XpnTop1.ResumeLayout(False)
        Me.CheckPanel.ResumeLayout(False)
        Me.CheckPanel.PerformLayout()
        CType(Me.XtaNav1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondaryToolStrip.ResumeLayout(False)
        Me.SecondaryToolStrip.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.LeftExpandPanel.ResumeLayout(False)
        Me.LeftExpandPanel.PerformLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScreenBarSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.BottomToolStrip.ResumeLayout(False)
        Me.BottomToolStrip.PerformLayout()
        Me.HiddenPanel.ResumeLayout(False)
        CType(Me.Z141Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
