<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnitPriceForm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnitPriceForm))
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer
        Me.XtbTnk1 = New GrapeCity.Win.Containers.GcTabControl
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage
        Me.XtaTnk1 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage
        Me.XtaTnk2 = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel
        Me.BtnHlp1 = New System.Windows.Forms.Button
        Me.XplBak1.SuspendLayout()
        Me.XtbTnk1.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.XtaTnk1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.XtaTnk2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.XtbTnk1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Inverse, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(834, 296)
        Me.XplBak1.TabIndex = 44
        '
        'XtbTnk1
        '
        Me.XtbTnk1.Appearance = GrapeCity.Win.Containers.TabAppearance.Inverse
        Me.XtbTnk1.Cursor = System.Windows.Forms.Cursors.Default
        Me.XtbTnk1.HotTrack = True
        Me.XtbTnk1.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Color
        Me.XtbTnk1.Location = New System.Drawing.Point(16, 72)
        Me.XtbTnk1.Name = "XtbTnk1"
        Me.XtbTnk1.Size = New System.Drawing.Size(804, 176)
        Me.XtbTnk1.SizeMode = GrapeCity.Win.Containers.TabSizeMode.Fixed
        Me.XtbTnk1.TabIndentation = 80
        Me.XtbTnk1.TabIndex = 45
        Me.XtbTnk1.TabPages.Add(Me.GcTabPage1)
        Me.XtbTnk1.TabPages.Add(Me.GcTabPage2)
        Me.XtbTnk1.TabSpace = 40
        Me.XtbTnk1.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.None, GrapeCity.Win.Common.TextHAlign.Default, GrapeCity.Win.Common.TextVAlign.Default, GrapeCity.Win.Common.ImageAlign.Default, GrapeCity.Win.Common.TextWrapMode.Default, GrapeCity.Win.Common.EllipsisMode.Default, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(300, 25))
        Me.XtbTnk1.TransparentBackground = True
        Me.XtbTnk1.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.XtaTnk1)
        Me.GcTabPage1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Direct, System.Drawing.Color.Lavender, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(796, 143)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "現在行の値で単価反映(&N)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'XtaTnk1
        '
        Me.XtaTnk1.Data = CType(resources.GetObject("XtaTnk1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaTnk1.Location = New System.Drawing.Point(16, 16)
        Me.XtaTnk1.Name = "XtaTnk1"
        Me.XtaTnk1.Size = New System.Drawing.Size(765, 114)
        Me.XtaTnk1.TabIndex = 45
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.XtaTnk2)
        Me.GcTabPage2.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Direct, System.Drawing.Color.Lavender, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 29)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(796, 143)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "全行の値で単価反映(&A)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'XtaTnk2
        '
        Me.XtaTnk2.Data = CType(resources.GetObject("XtaTnk2.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaTnk2.Location = New System.Drawing.Point(16, 16)
        Me.XtaTnk2.Name = "XtaTnk2"
        Me.XtaTnk2.Size = New System.Drawing.Size(465, 114)
        Me.XtaTnk2.TabIndex = 46
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnHlp1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(834, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 16)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 8
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'XlbBtm1
        '
        Me.XlbBtm1.BackColor = System.Drawing.Color.MidnightBlue
        Me.XlbBtm1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XlbBtm1.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbBtm1.ForeColor = System.Drawing.Color.White
        Me.XlbBtm1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ToRight, GrapeCity.Win.Common.GradientDirection.Forward, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 272)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(834, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.TextHAlign = GrapeCity.Win.Common.TextHAlign.Far
        Me.XlbBtm1.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        '
        'BtnHlp1
        '
        Me.BtnHlp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnHlp1.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.BtnHlp1.Location = New System.Drawing.Point(784, 8)
        Me.BtnHlp1.Name = "BtnHlp1"
        Me.BtnHlp1.Size = New System.Drawing.Size(42, 40)
        Me.BtnHlp1.TabIndex = 64
        Me.BtnHlp1.UseVisualStyleBackColor = True
        '
        'UnitPriceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 324)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "tnk1"
        Me.ShowInTaskbar = False
        Me.XplBak1.ResumeLayout(False)
        Me.XtbTnk1.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.XtaTnk1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.XtaTnk2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
	Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
	Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
	Friend WithEvents XtbTnk1 As GrapeCity.Win.Containers.GcTabControl
	Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents XtaTnk1 As GrapeCity.Win.ElTabelleSheet.Sheet
	Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents XtaTnk2 As GrapeCity.Win.ElTabelleSheet.Sheet
	Friend WithEvents BtnClo1 As System.Windows.Forms.Button
	Friend WithEvents BtnHlp1 As System.Windows.Forms.Button
#End Region 
End Class
