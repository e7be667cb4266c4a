''' <summary>
''' Print preview (prv1). The document set up in PrintComposer.Settings is rendered and shown in
''' the preview control; the print button sends the same document to the printer through
''' aZzc_PrnPdf(…, 1).
''' </summary>
Public Class PreviewDialog

#Region "Constants"

    Private Const z2FrmTtl As String = "印刷プレビュ"
    Private Const z2KndPrn As Integer = 1                                   'aZzc_PrnPdf：印刷

#End Region

#Region "Form"

    Private Sub PreviewDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim nWid As Integer = 0
        Dim nHei As Integer = 0

        a_FrmHid(Me)                                                        'hidden

        ApplyFormStyle(Me, XplBak1, False, z2FrmTtl)                        'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ

        ' The preview takes 95% of the working area, as the other large screens do.
        a_SizScreen(1, nWid, nHei)
        Me.Width = CInt(nWid * 0.95)
        Me.Height = CInt(nHei * 0.95)

        ' Printing is offered only once the document has been rendered.
        BtnPrt1.Enabled = False

    End Sub

    Private Sub PreviewDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        a_FrmCtr(Me, False)
        Me.Refresh()

        ' The document is rendered once ShowDialog's own loop runs, when Mono holds this dialog as
        ' the modal window. Rendered inside Shown, a window manager's activation of the main window
        ' (the render's SheetPrintForm hands it back on closing) made Mono pass activation between
        ' the main window and the preview without end, and the render's DoEvents never returned.
        BeginInvoke(New MethodInvoker(AddressOf aPrv_Doc))

    End Sub

    Private Sub aPrv_Doc()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        PrintComposer.RenderDocument(XpvPrv1, XpdPrv1)                      '書類の作成
        XpvPrv1.Document = XpdPrv1
        ' With プレビュ倍率指定 ticked on the print options the preview opens at the zoom kept from
        ' the last preview; otherwise the control fits the page itself.
        If BillingLoader.Local.bPrvCustom Then XpvPrv1.PreviewPane.ZoomFactor = BillingLoader.Local.dPrvZoom

        Me.Cursor = System.Windows.Forms.Cursors.Default

        BtnPrt1.Enabled = True
        BtnPrt1.Focus()

        aZzc_Msg(False, "しばらくお待ちください…")                          'ﾒｯｾｰｼﾞ表示制御

    End Sub

    Private Sub PreviewDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' The zoom the user left the preview at is kept for the next one (saved with the local file).
        If BillingLoader.Local.bPrvCustom Then BillingLoader.Local.dPrvZoom = XpvPrv1.PreviewPane.ZoomFactor

    End Sub

#End Region

#Region "Button"

    Private Sub BtnPrt1_Click(sender As Object, e As EventArgs) Handles BtnPrt1.Click

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        AppConfig.aZzc_PrnPdf(XpvPrv1, XpdPrv1, z2KndPrn)                   '印刷

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub BtnClo1_Click(sender As Object, e As EventArgs) Handles BtnClo1.Click

        Me.Close()

    End Sub

#End Region

End Class
