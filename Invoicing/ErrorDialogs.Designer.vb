<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorDialogs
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
        Me.IconPicture = New System.Windows.Forms.PictureBox
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.DetailBox = New System.Windows.Forms.TextBox
        Me.RetryButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IconPicture
        '
        Me.IconPicture.Location = New System.Drawing.Point(16, 16)
        Me.IconPicture.Name = "IconPicture"
        Me.IconPicture.Size = New System.Drawing.Size(32, 32)
        Me.IconPicture.TabIndex = 0
        Me.IconPicture.TabStop = False
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(64, 16)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(400, 40)
        Me.MessageLabel.TabIndex = 1
        Me.MessageLabel.UseMnemonic = False
        '
        'DetailBox
        '
        Me.DetailBox.Location = New System.Drawing.Point(16, 64)
        Me.DetailBox.Multiline = True
        Me.DetailBox.Name = "DetailBox"
        Me.DetailBox.ReadOnly = True
        Me.DetailBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DetailBox.Size = New System.Drawing.Size(448, 88)
        Me.DetailBox.TabIndex = 2
        Me.DetailBox.TabStop = False
        '
        'RetryButton
        '
        Me.RetryButton.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.RetryButton.Location = New System.Drawing.Point(264, 164)
        Me.RetryButton.Name = "RetryButton"
        Me.RetryButton.Size = New System.Drawing.Size(96, 28)
        Me.RetryButton.TabIndex = 3
        Me.RetryButton.Text = "再試行(&R)"
        Me.RetryButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(368, 164)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(96, 28)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "中止(&C)"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ErrorDialogs
        '
        Me.AcceptButton = Me.RetryButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(480, 206)
        Me.Controls.Add(Me.IconPicture)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.DetailBox)
        Me.Controls.Add(Me.RetryButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorDialogs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "■ エラー ■"
        Me.TopMost = True
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents DetailBox As System.Windows.Forms.TextBox
    Friend WithEvents RetryButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
