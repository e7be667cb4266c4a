<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplanationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplanationForm))
        Me.XplBak1 = New GrapeCity.Win.Containers.GcContainer()
        Me.XtaExp1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BrwExp1 = New System.Windows.Forms.WebBrowser()
        Me.BtnSit2 = New System.Windows.Forms.Button()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.PicExp1 = New System.Windows.Forms.PictureBox()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.XlbBtm1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.TmrFst1 = New System.Windows.Forms.Timer(Me.components)
        Me.XplBak1.SuspendLayout()
        CType(Me.XtaExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XplBak1
        '
        Me.XplBak1.Controls.Add(Me.XtaExp1)
        Me.XplBak1.Controls.Add(Me.PnlTop1)
        Me.XplBak1.Controls.Add(Me.XlbBtm1)
        Me.XplBak1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.PathToCenter, GrapeCity.Win.Common.GradientDirection.ToCenter, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XplBak1.Location = New System.Drawing.Point(8, 8)
        Me.XplBak1.Name = "XplBak1"
        Me.XplBak1.Size = New System.Drawing.Size(768, 664)
        Me.XplBak1.TabIndex = 44
        '
        'XtaExp1
        '
        Me.XtaExp1.Data = CType(resources.GetObject("XtaExp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaExp1.Location = New System.Drawing.Point(8, 152)
        Me.XtaExp1.Name = "XtaExp1"
        Me.XtaExp1.Size = New System.Drawing.Size(744, 472)
        Me.XtaExp1.TabIndex = 44
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BrwExp1)
        Me.PnlTop1.Controls.Add(Me.BtnSit2)
        Me.PnlTop1.Controls.Add(Me.BtnSit1)
        Me.PnlTop1.Controls.Add(Me.PicExp1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(768, 144)
        Me.PnlTop1.TabIndex = 43
        '
        'BrwExp1
        '
        Me.BrwExp1.AllowWebBrowserDrop = False
        Me.BrwExp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrwExp1.IsWebBrowserContextMenuEnabled = False
        Me.BrwExp1.Location = New System.Drawing.Point(264, 0)
        Me.BrwExp1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BrwExp1.Name = "BrwExp1"
        Me.BrwExp1.ScrollBarsEnabled = False
        Me.BrwExp1.Size = New System.Drawing.Size(504, 136)
        Me.BrwExp1.TabIndex = 51
        Me.BrwExp1.TabStop = False
        Me.BrwExp1.Url = New System.Uri("", System.UriKind.Relative)
        Me.BrwExp1.Visible = False
        Me.BrwExp1.WebBrowserShortcutsEnabled = False
        '
        'BtnSit2
        '
        Me.BtnSit2.Image = CType(resources.GetObject("BtnSit2.Image"), System.Drawing.Image)
        Me.BtnSit2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit2.Location = New System.Drawing.Point(56, 96)
        Me.BtnSit2.Name = "BtnSit2"
        Me.BtnSit2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit2.Size = New System.Drawing.Size(160, 40)
        Me.BtnSit2.TabIndex = 48
        Me.BtnSit2.Text = "お問い合わせ(&Q)"
        Me.BtnSit2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit2.UseVisualStyleBackColor = True
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(56, 52)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(160, 40)
        Me.BtnSit1.TabIndex = 47
        Me.BtnSit1.Text = "『見積番』サイト(&M)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(128, 16)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 43
        Me.PicExp1.TabStop = False
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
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
        Me.XlbBtm1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Rectangle, GrapeCity.Win.Common.GradientDirection.ToRight, System.Drawing.Color.RoyalBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)))
        Me.XlbBtm1.Location = New System.Drawing.Point(0, 640)
        Me.XlbBtm1.Name = "XlbBtm1"
        Me.XlbBtm1.Size = New System.Drawing.Size(768, 24)
        Me.XlbBtm1.TabIndex = 0
        Me.XlbBtm1.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.XlbBtm1.TextVAlign = GrapeCity.Win.Common.TextVAlign.Far
        '
        'TmrFst1
        '
        '
        'ExplanationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 714)
        Me.Controls.Add(Me.XplBak1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ExplanationForm"
        Me.XplBak1.ResumeLayout(False)
        CType(Me.XtaExp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XplBak1 As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents XlbBtm1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents XtaExp1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PicExp1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtnSit2 As System.Windows.Forms.Button
    Friend WithEvents BtnSit1 As System.Windows.Forms.Button
    Friend WithEvents TmrFst1 As System.Windows.Forms.Timer
    Friend WithEvents BrwExp1 As System.Windows.Forms.WebBrowser
End Class
