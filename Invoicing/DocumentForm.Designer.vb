<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DocumentForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentForm))
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.CustomerSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.DocumentTextSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.DocumentTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.TabIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage5 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage6 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage7 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage8 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GcTabPage9 = New GrapeCity.Win.Containers.GcTabPage()
        Me.HiddenPanel = New System.Windows.Forms.Panel()
        Me.PdfAttachmentBox = New System.Windows.Forms.TextBox()
        Me.PnlTop1.SuspendLayout()
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        CType(Me.DocumentTextSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocumentTabs.SuspendLayout()
        Me.HiddenPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.CustomerSheet)
        Me.PnlTop1.Location = New System.Drawing.Point(8, 16)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(832, 288)
        Me.PnlTop1.TabIndex = 1
        '
        'CustomerSheet
        '
        Me.CustomerSheet.Data = CType(resources.GetObject("DetailSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerSheet.Location = New System.Drawing.Point(8, 8)
        Me.CustomerSheet.Name = "XtaAao1"
        Me.CustomerSheet.Size = New System.Drawing.Size(800, 272)
        Me.CustomerSheet.TabIndex = 1
        '
        'BottomPanel
        '
        Me.BottomPanel.Controls.Add(Me.DocumentTextSheet)
        Me.BottomPanel.Controls.Add(Me.DocumentTabs)
        Me.BottomPanel.Location = New System.Drawing.Point(8, 328)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Size = New System.Drawing.Size(816, 268)
        Me.BottomPanel.TabIndex = 2
        '
        'DocumentTextSheet
        '
        Me.DocumentTextSheet.Data = CType(resources.GetObject("ItemSheet.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DocumentTextSheet.Location = New System.Drawing.Point(0, 24)
        Me.DocumentTextSheet.Name = "XtaAao2"
        Me.DocumentTextSheet.Size = New System.Drawing.Size(778, 240)
        Me.DocumentTextSheet.TabIndex = 7
        '
        'DocumentTabs
        '
        Me.DocumentTabs.Appearance = CType(13, GrapeCity.Win.Containers.TabAppearance)
        Me.DocumentTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.DocumentTabs.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DocumentTabs.HotTrack = True
        Me.DocumentTabs.HotTrackEffect = CType(2, GrapeCity.Win.Containers.HotTrackEffect)
        Me.DocumentTabs.ImageList = Me.TabIcons
        Me.DocumentTabs.Location = New System.Drawing.Point(0, 0)
        Me.DocumentTabs.Name = "DocumentTabs"
        Me.DocumentTabs.Size = New System.Drawing.Size(778, 24)
        Me.DocumentTabs.TabIndex = 6
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage1)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage2)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage3)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage4)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage5)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage6)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage7)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage8)
        Me.DocumentTabs.TabPages.Add(Me.GcTabPage9)
        Me.DocumentTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(80, 21))
        '
        'TabIcons
        '
        Me.TabIcons.ImageStream = CType(resources.GetObject("TabIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TabIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.TabIcons.Images.SetKeyName(0, "blue.ico")
        Me.TabIcons.Images.SetKeyName(1, "red.ico")
        Me.TabIcons.Images.SetKeyName(2, "black.ico")
        '
        'GcTabPage1
        '
        Me.GcTabPage1.ImageIndex = 0
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(770, 0)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "見積書"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'GcTabPage2
        '
        Me.GcTabPage2.ImageIndex = 0
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "注文請書"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'GcTabPage3
        '
        Me.GcTabPage3.ImageIndex = 0
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "納品書"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'GcTabPage4
        '
        Me.GcTabPage4.ImageIndex = 0
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage4.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "請求書"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'GcTabPage5
        '
        Me.GcTabPage5.ImageIndex = 0
        Me.GcTabPage5.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage5.Name = "GcTabPage5"
        Me.GcTabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage5.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage5.TabIndex = 4
        Me.GcTabPage5.Text = "領収書"
        Me.GcTabPage5.UseVisualStyleBackColor = True
        '
        'GcTabPage6
        '
        Me.GcTabPage6.ImageIndex = 1
        Me.GcTabPage6.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage6.Name = "GcTabPage6"
        Me.GcTabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage6.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage6.TabIndex = 5
        Me.GcTabPage6.Text = "注文書"
        Me.GcTabPage6.UseVisualStyleBackColor = True
        '
        'GcTabPage7
        '
        Me.GcTabPage7.ImageIndex = 1
        Me.GcTabPage7.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage7.Name = "GcTabPage7"
        Me.GcTabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage7.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage7.TabIndex = 6
        Me.GcTabPage7.Text = "受領書"
        Me.GcTabPage7.UseVisualStyleBackColor = True
        '
        'GcTabPage8
        '
        Me.GcTabPage8.ImageIndex = 1
        Me.GcTabPage8.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage8.Name = "GcTabPage8"
        Me.GcTabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage8.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage8.TabIndex = 7
        Me.GcTabPage8.Text = "検収書"
        Me.GcTabPage8.UseVisualStyleBackColor = True
        '
        'GcTabPage9
        '
        Me.GcTabPage9.ImageIndex = 2
        Me.GcTabPage9.Location = New System.Drawing.Point(4, 24)
        Me.GcTabPage9.Name = "GcTabPage9"
        Me.GcTabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage9.Size = New System.Drawing.Size(770, -4)
        Me.GcTabPage9.TabIndex = 8
        Me.GcTabPage9.Text = "その他"
        Me.GcTabPage9.UseVisualStyleBackColor = True
        '
        'HiddenPanel
        '
        Me.HiddenPanel.BackColor = System.Drawing.Color.Gray
        Me.HiddenPanel.Controls.Add(Me.PdfAttachmentBox)
        Me.HiddenPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HiddenPanel.Location = New System.Drawing.Point(877, 0)
        Me.HiddenPanel.Name = "HiddenPanel"
        Me.HiddenPanel.Size = New System.Drawing.Size(69, 632)
        Me.HiddenPanel.TabIndex = 3
        Me.HiddenPanel.Visible = False
        '
        'PdfAttachmentBox
        '
        Me.PdfAttachmentBox.Location = New System.Drawing.Point(8, 216)
        Me.PdfAttachmentBox.Multiline = True
        Me.PdfAttachmentBox.Name = "PdfAttachmentBox"
        Me.PdfAttachmentBox.Size = New System.Drawing.Size(48, 48)
        Me.PdfAttachmentBox.TabIndex = 2
        Me.PdfAttachmentBox.Tag = "添付ＰＤＦ用"
        '
        'DocumentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(946, 632)
        Me.ControlBox = False
        Me.Controls.Add(Me.HiddenPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.PnlTop1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DocumentForm"
        Me.PnlTop1.ResumeLayout(False)
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        CType(Me.DocumentTextSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocumentTabs.ResumeLayout(False)
        Me.HiddenPanel.ResumeLayout(False)
        Me.HiddenPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlTop1 As Panel
    Friend WithEvents CustomerSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BottomPanel As Panel
    Friend WithEvents DocumentTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents TabIcons As ImageList
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage5 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage6 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage7 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage8 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage9 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents DocumentTextSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents HiddenPanel As System.Windows.Forms.Panel
    Friend WithEvents PdfAttachmentBox As System.Windows.Forms.TextBox
End Class
