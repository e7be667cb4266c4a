''' <summary>
''' Print and PDF output (pri1). The document set up in PrintComposer.Settings is rendered into
''' the form's own document and then printed (flow 11) or written as a PDF file (flow 13). This
''' is the program's own screen, not System.Windows.Forms.PrintDialog.
''' </summary>
Public Class PrintDialog

#Region "Constants"

    Private Const z2FlwPdf As Integer = 13                                  'ＰＤＦ出力の流れ番号
    Private Const z2KndPrn As Integer = 1                                   'aZzc_PrnPdf：印刷
    Private Const z2KndPdf As Integer = 2                                   'aZzc_PrnPdf：PDF出力

#End Region

#Region "Form"

    Private Sub PrintDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)                                                        'hidden

        ' The caption names the output the flow asks for.
        If PrintComposer.Settings.nKndFlw = z2FlwPdf Then
            ApplyFormStyle(Me, XplBak1, True, "ＰＤＦ出力")
            XlbBtm1.Text = "ＰＤＦ出力中です。しばらくお待ちください…"
        Else
            ApplyFormStyle(Me, XplBak1, True, "印刷")
            XlbBtm1.Text = "印刷中です。しばらくお待ちください…"
        End If

    End Sub

    Private Sub PrintDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        a_FrmCtr(Me, False)
        ' The form is painted before the render starts, so the message shows while it runs.
        Me.Refresh()

        aPri_Out()                                                          '出力

        aZzc_Msg(False, "しばらくお待ちください…")                          'ﾒｯｾｰｼﾞ表示制御

        ' The screen has done its work once the output returns, whether it succeeded or the
        ' user cancelled the file choice; it closes through DialogResult as SheetPrintForm does.
        Me.DialogResult = DialogResult.Cancel

    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Renders the document and hands it to aZzc_PrnPdf: 2 (PDF) for flow 13, 1 (print) for every
    ''' other flow.
    ''' </summary>
    Private Sub aPri_Out()

        Dim nKnd As Integer = z2KndPrn

        If PrintComposer.Settings.nKndFlw = z2FlwPdf Then nKnd = z2KndPdf

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        PrintComposer.RenderDocument(XpvPri1, XpdPri1)                      '書類の作成
        XpvPri1.Document = XpdPri1

        Me.Cursor = System.Windows.Forms.Cursors.Default

        AppConfig.aZzc_PrnPdf(XpvPri1, XpdPri1, nKnd)                       '印刷／ＰＤＦ出力

    End Sub

#End Region

End Class
