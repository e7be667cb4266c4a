<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormatSettingsForm))
        Me.MainTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.PageIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GeneralSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.DetailSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.MainTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.GeneralSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.ExcelStyle
        Me.MainTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainTabs.HotTrack = True
        Me.MainTabs.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.UnderlineFromCenter
        Me.MainTabs.ImageList = Me.PageIcons
        Me.MainTabs.Location = New System.Drawing.Point(16, 16)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.Size = New System.Drawing.Size(816, 464)
        Me.MainTabs.SizeMode = GrapeCity.Win.Containers.TabSizeMode.Fixed
        Me.MainTabs.TabIndentation = 25
        Me.MainTabs.TabIndex = 5
        Me.MainTabs.TabPages.Add(Me.GcTabPage1)
        Me.MainTabs.TabPages.Add(Me.GcTabPage2)
        Me.MainTabs.TabSpace = 25
        Me.MainTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(140, 25))
        '
        'PageIcons
        '
        Me.PageIcons.ImageStream = CType(resources.GetObject("ImlAaf1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.PageIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.PageIcons.Images.SetKeyName(0, "aafS.ico")
        Me.PageIcons.Images.SetKeyName(1, "aamS.ico")
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.GeneralSheet)
        Me.GcTabPage1.ImageKey = "aafS.ico"
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(808, 431)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "  一般書式"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'GeneralSheet
        '
        Me.GeneralSheet.Data = CType(resources.GetObject("XtaAaf1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GeneralSheet.Location = New System.Drawing.Point(8, 8)
        Me.GeneralSheet.Name = "XtaAaf1"
        Me.GeneralSheet.Size = New System.Drawing.Size(776, 408)
        Me.GeneralSheet.TabIndex = 0
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.DetailSheet)
        Me.GcTabPage2.ImageKey = "aamS.ico"
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(808, 431)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "  明細書式"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'DetailSheet
        '
        Me.DetailSheet.Data = CType(resources.GetObject("XtaAaf2.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DetailSheet.Location = New System.Drawing.Point(8, 8)
        Me.DetailSheet.Name = "XtaAaf2"
        Me.DetailSheet.Size = New System.Drawing.Size(464, 384)
        Me.DetailSheet.TabIndex = 0
        '
        'FormatSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.MainTabs)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormatSettingsForm"
        Me.MainTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.GeneralSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.DetailSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GeneralSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DetailSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PageIcons As System.Windows.Forms.ImageList
End Class
