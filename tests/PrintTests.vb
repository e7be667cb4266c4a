Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Print, preview and PDF: 印刷 / 印刷プレビュ / ＰＤＦ出力 through PrintOptionsForm, the list
' and budget sheet, 印刷値設定 and the combined invoice.
Public Class PrintTests

    ' The main window of a fresh hyper-edition trial on the 明細入力 screen, with two detail rows.
    Private Shared Function OpenDocument() As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        oMf.ScreenDetailMenuItem.PerformClick()
        Application.DoEvents()
        Dim oAam = ScreenRouter.DetailForm.DataSheet
        SheetHelper.aXta_SetTxt(oAam, 3, 1, "六角ボルト", 1)
        SheetHelper.aXta_SetNum(oAam, 5, 1, "3")
        SheetHelper.aXta_SetNum(oAam, 7, 1, "120")
        SheetHelper.aXta_SetTxt(oAam, 3, 2, "平座金", 1)
        SheetHelper.aXta_SetNum(oAam, 5, 2, "10")
        SheetHelper.aXta_SetNum(oAam, 7, 2, "15")
        SheetHelper.aXta_SetTxt(ScreenRouter.CoverForm.CustomerSheet, 1, 6, "見本商事株式会社", 1)
        Return oMf
    End Function

    ' The text of a PDF file as pdftotext reads it.
    Private Shared Function PdfText(qPdf As String) As String
        Dim oInf As New ProcessStartInfo("pdftotext", "-layout """ & qPdf & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8}
        Using oPrc = Process.Start(oInf)
            Dim qTxt = oPrc.StandardOutput.ReadToEnd()
            oPrc.WaitForExit()
            Return qTxt
        End Using
    End Function

    ' A fresh folder that the program's file dialogs start in.
    Private Shared Function NewFolder() As String
        Dim qDir = Path.Combine(Path.GetTempPath(), "prt-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qDir)
        BillingLoader.Local.FolderPath = qDir
        Return qDir
    End Function

    ' What a printed or exported document of OpenDocument must show: header, addressee, both
    ' detail rows, the total and the trial stamp.
    Private Shared Sub AssertDocumentText(qTxt As String)
        For Each q In {"御見積書", "見本商事株式会社", "六角ボルト", "平座金", "\510", "体験版 印字サンプル"}
            Assert.True(qTxt.Contains(q), "missing """ & q & """ in:" & vbLf & qTxt)
        Next
    End Sub

    <Fact>
    Public Sub PdfOutputWritesTheDocument()
        Dim oMf = OpenDocument()
        Dim qDir = NewFolder()
        DialogAnswerer.Reset()
        ' 印刷前 → ＰＤＦ出力, the save dialog with the offered name, the closing message.
        DialogAnswerer.Answer("ＰＤＦ出力", "Save", "ＯＫ")
        oMf.FileExportPdfMenuItem.PerformClick()
        Dim qPdf = Path.Combine(qDir, "書類.pdf")
        Assert.True(File.Exists(qPdf), String.Join(" // ", DialogAnswerer.Seen))
        AssertDocumentText(PdfText(qPdf))
        Assert.Equal(qPdf, ScreenRouter.CoverForm.PdfAttachmentBox.Text)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheDocumentAtTheKeptZoom()
        Dim oMf = OpenDocument()
        Dim qPdf = Path.Combine(NewFolder(), "preview.pdf")
        Dim nPges = 0
        Dim dZoom = 0.0
        BillingLoader.Local.bPrvCustom = True : BillingLoader.Local.dPrvZoom = 0.75
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("プレビュ")
        WhenShown(Of PreviewDialog)(Function(f) f.BtnPrt1.Enabled,
            Sub(f)
                nPges = f.XpdPrv1.Pages.Count
                dZoom = f.XpvPrv1.PreviewPane.ZoomFactor
                f.XpdPrv1.Export(qPdf, False)
                f.XpvPrv1.PreviewPane.ZoomFactor = 1.5
                f.BtnClo1.PerformClick()
            End Sub)
        oMf.FilePrintPreviewMenuItem.PerformClick()
        Assert.True(nPges >= 1, "the preview showed no page")
        Assert.Equal(0.75, dZoom, 3)
        AssertDocumentText(PdfText(qPdf))
        ' The zoom the preview was left at is kept for the next one.
        Assert.Equal(1.5, BillingLoader.Local.dPrvZoom, 3)
    End Sub

    ' Runs a command and gives its output ("" when it can't run).
    Private Shared Function Run(qCmd As String, qArg As String) As String
        Try
            Dim oInf As New ProcessStartInfo(qCmd, qArg) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using oPrc = Process.Start(oInf)
                Dim qOut = oPrc.StandardOutput.ReadToEnd()
                oPrc.WaitForExit()
                Return qOut
            End Using
        Catch ex As System.ComponentModel.Win32Exception
            Return ""
        End Try
    End Function

    ' A CUPS queue that prints into PDF files (cups-pdf), set up here when CUPS and cups-pdf are
    ' installed: the scheduler is started if it isn't running and a queue added if there is none.
    ' "" without CUPS.
    Private Shared Function PdfQueue() As String
        If Not File.Exists("/usr/lib/cups/backend/cups-pdf") Then Return ""
        If Run("lpstat", "-r").Contains("not running") Then
            Run("cupsd", "")
            Threading.Thread.Sleep(2000)
        End If
        If Not Run("lpstat", "-v").Contains("cups-pdf:") Then Run("lpadmin", "-p mib6pdf -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd")
        For Each qLin In Run("lpstat", "-v").Split(CChar(vbLf))
            If qLin.Contains("cups-pdf:") Then Return qLin.Split(" "c)(2).TrimEnd(":"c)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub PrintGoesToThePickedPrinter()
        Dim qQue = PdfQueue()
        Dim oMf = OpenDocument()
        ' cups-pdf writes into PDF in the home folder of the user who prints.
        Dim qOut = Path.Combine(Run("getent", "passwd " & Environment.UserName).Split(":"c)(5), "PDF")
        Dim dStt = Now.AddSeconds(-1)
        ' The printer is picked as ChangePrinter leaves it: by name, not as the system default.
        ' Without CUPS the job takes the code's own path for no printer.
        If qQue <> "" Then Assert.True(MessageDialogs.b_PrtSetWMI(qQue), "no printer " & qQue)
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("印刷")
        oMf.FilePrintMenuItem.PerformClick()
        Assert.False(Application.OpenForms.OfType(Of Invoicing.PrintDialog)().Any(), "the print screen stayed open")
        If qQue = "" Then Return
        Dim qPdf As String = Nothing
        Dim dEnd = Now.AddSeconds(60)
        Do While qPdf Is Nothing AndAlso Now < dEnd
            Threading.Thread.Sleep(500)
            If Directory.Exists(qOut) Then qPdf = Directory.GetFiles(qOut, "*.pdf").FirstOrDefault(Function(f) File.GetLastWriteTime(f) >= dStt AndAlso New FileInfo(f).Length > 0)
        Loop
        Assert.True(qPdf IsNot Nothing, "nothing printed on " & qQue)
        Threading.Thread.Sleep(1000)
        ' Text read back from a printed (PostScript) page keeps only some of the glyphs' letters.
        Dim qTxt = PdfText(qPdf)
        For Each q In {"見本商事株式会社", "六角ボルト", "体験版"}
            Assert.True(qTxt.Contains(q), "missing """ & q & """ in:" & vbLf & qTxt)
        Next
        Assert.Contains(qQue, Run("lpstat", "-W completed -o " & qQue))
        ' A printed word is as wide as in the document's PDF.
        Dim qDir = NewFolder()
        DialogAnswerer.Answer("ＰＤＦ出力", "Save", "ＯＫ")
        oMf.FileExportPdfMenuItem.PerformClick()
        Assert.InRange(WordWidth(qPdf, "見本商事株式会社") / WordWidth(Path.Combine(qDir, "書類.pdf"), "見本商事株式会社"), 0.97, 1.03)
    End Sub

    ' The width in points of the first word qWrd in a PDF, as pdftotext -bbox reads it.
    Private Shared Function WordWidth(qPdf As String, qWrd As String) As Double
        Dim oMat = Text.RegularExpressions.Regex.Match(Run("pdftotext", "-bbox """ & qPdf & """ -"), "xMin=""([\d.]+)""[^>]*xMax=""([\d.]+)""[^>]*>" & qWrd & "<")
        Return Double.Parse(oMat.Groups(2).Value) - Double.Parse(oMat.Groups(1).Value)
    End Function

    ' 印刷値設定 of a fresh trial's main window, worked through fAct once the form shows its sheets.
    Private Shared Sub WithPrintSettings(fAct As Action(Of PrintSettingsForm))
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        BillingLoader.Local.DialogFinished = True
        NewFolder()
        DialogAnswerer.Reset()
        WhenShown(Of PrintSettingsForm)(Function(f) f.FormatSheet.Visible, fAct)
        oMf.SettingsPrintMenu.PerformClick()
        Assert.False(Application.OpenForms.OfType(Of PrintSettingsForm)().Any(), "印刷値設定 stayed open")
    End Sub

    Private Shared Function FormatName(f As PrintSettingsForm) As String
        Return SheetHelper.qXta_Get(f.FormatSheet, 1, 2, 1, False)
    End Function

    <Fact>
    Public Sub PrintSettingsAreSavedToTheDatabaseAndTheLocalFile()
        WithPrintSettings(
            Sub(f)
                SheetHelper.aXta_SetTxt(f.FormatSheet, 1, 2, "試験書式", 1)
                SheetHelper.aXta_SetTxt(f.LocalSheet, 1, 35, "【 以下なし 】", 1)
                DialogAnswerer.Answer("ＯＫ")
                f.BtnSve1.PerformClick()
                f.BtnClo1.PerformClick()
            End Sub)
        BillingLoader.PersonState.qNme01 = "" : BillingLoader.Local.PrintBottomIka = ""
        Assert.True(BillingLoader.LoadFile("prs", ""))
        Assert.True(BillingLoader.LoadFile("lcl", ""))
        Assert.Equal("試験書式", BillingLoader.PersonState.qNme01)
        Assert.Equal("【 以下なし 】", BillingLoader.Local.PrintBottomIka)
    End Sub

    <Fact>
    Public Sub PrintSettingsLayoutGoesThroughFileClipboardResetAndPreview()
        Dim qOut = "", qPst = "", qInn = "", qRst = "", nPges = 0
        Dim qDef = "", qDmy = ""
        AppStartup.InitPrinterSettings(1, 1, qDef, qDmy)
        WithPrintSettings(
            Sub(f)
                SheetHelper.aXta_SetTxt(f.FormatSheet, 1, 2, "出力した書式", 1)
                ' 出力: confirm, the save dialog with form.tsv, the done message.
                DialogAnswerer.Answer("ＯＫ", "Save", "ＯＫ")
                f.BtnOut1.PerformClick()
                qOut = File.ReadAllText(Path.Combine(BillingLoader.Local.FolderPath, "form.tsv"), Text.Encoding.GetEncoding("shift_jis"))
                DialogAnswerer.Answer("ＯＫ")
                f.CopyButton.PerformClick()
                SheetHelper.aXta_SetTxt(f.FormatSheet, 1, 2, "変えた書式", 1)
                DialogAnswerer.Answer("ＯＫ")
                f.BtnPst1.PerformClick()
                qPst = FormatName(f)
                SheetHelper.aXta_SetTxt(f.FormatSheet, 1, 2, "変えた書式", 1)
                ' 入力: confirm, the open dialog with form.tsv, the done message.
                DialogAnswerer.Answer("ＯＫ", "Open", "ＯＫ")
                f.BtnInn1.PerformClick()
                qInn = FormatName(f)
                DialogAnswerer.Answer("ＯＫ", "ＯＫ")
                f.BtnRst1.PerformClick()
                qRst = FormatName(f)
                WhenShown(Of PreviewDialog)(Function(p) p.BtnPrt1.Enabled,
                    Sub(p)
                        nPges = p.XpdPrv1.Pages.Count
                        p.BtnClo1.PerformClick()
                    End Sub)
                f.PreviewButton.PerformClick()
                ' Close without saving.
                DialogAnswerer.Answer("いいえ")
                f.BtnClo1.PerformClick()
            End Sub)
        Assert.Contains("出力した書式", qOut)
        Assert.Equal("出力した書式", qPst)
        Assert.Equal("出力した書式", qInn)
        Assert.Equal(qDef, qRst)
        Assert.True(nPges >= 1, "the preview showed no page: " & String.Join(" // ", DialogAnswerer.Seen))
    End Sub

    ' Chooses qSel in the selection screen (sel1) once it shows.
    Private Shared Sub PickWhenShown(qSel As String)
        WhenShown(Of SelectionForm)(Function(f) f.SelectionSheet.Visible,
            Sub(f)
                For r = 1 To f.SelectionSheet.MaxRows
                    If SheetHelper.qXta_Get(f.SelectionSheet, 1, r, 1, False).TrimEnd() = qSel Then SheetHelper.aXta_Mve(f.SelectionSheet, 1, r)
                Next
                f.BtnEnt1.PerformClick()
            End Sub)
    End Sub

    ' A saved document with two detail rows and the combined invoice ID qBil, and the main window
    ' back on the list, where 合計請求書 is offered.
    Private Shared Function OpenBilledDocument(qBil As String) As MainForm
        Dim oMf = OpenDocument()
        SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 4, qBil, 1)
        oMf.FileSaveMenuItem.PerformClick()
        oMf.ScreenListMenuItem.PerformClick()
        Application.DoEvents()
        BillingLoader.Local.DialogFinished = True
        NewFolder()
        DialogAnswerer.Reset()
        Return oMf
    End Function

    ' 合計請求書印刷 (new) for qBil: the documents of that ID ticked, the addressee and title
    ' entered, then fAct on the amount tab.
    Private Shared Sub NewCombinedInvoice(oMf As MainForm, qBil As String, fAct As Action(Of CombinedInvoiceForm))
        PickWhenShown(qBil)
        WhenShown(Of CombinedInvoiceForm)(Function(f) f.SelectionSheet.Visible,
            Sub(f)
                For r = 1 To f.SelectionSheet.MaxRows
                    SheetHelper.aXta_SetBol(f.SelectionSheet, 1, r, True)
                Next
                f.SelectionNextButton.PerformClick()
                SheetHelper.aXta_SetTxt(f.CustomerSheet, 1, 6, "合計商事株式会社", 1)
                SheetHelper.aXta_SetTxt(f.DocumentTextSheet, 4, 2, "御請求書", 1)
                f.HeaderNextButton.PerformClick()
                fAct(f)
            End Sub)
        oMf.UtilityCombinedInvoicePrintMenuItem.PerformClick()
        Assert.False(Application.OpenForms.OfType(Of CombinedInvoiceForm)().Any(), "合計請求書 stayed open")
    End Sub

    <Fact>
    Public Sub CombinedInvoiceIsSavedAndOutputAfterTheSaveItAsksFor()
        Dim qBil = "P" & Now.ToString("HHmmssfff")
        Dim oMf = OpenBilledDocument(qBil)
        Dim qPdf = Path.Combine(BillingLoader.Local.FolderPath, "書類.pdf")
        Dim bPdfUnsaved = True, qPrv = ""
        ' 会社名「御中」 off: the name gets the personal honorific.
        BillingLoader.Local.SirCopyEnabled = False
        NewCombinedInvoice(oMf, qBil,
            Sub(f)
                ' An adjustment row: the total follows it.
                SheetHelper.aXta_SetTxt(f.AmountSheet, 1, 3, "端数調整", 1)
                SheetHelper.aXta_SetNum(f.AmountSheet, 3, 3, "-10")
                ' ＰＤＦ出力 before saving asks to save first; declining outputs nothing.
                DialogAnswerer.Answer("キャンセル")
                f.AmountPdfButton.PerformClick()
                bPdfUnsaved = File.Exists(qPdf)
                ' Saving as asked (and its message), then the save dialog and the done message.
                DialogAnswerer.Answer("ＯＫ", "ＯＫ", "Save", "ＯＫ")
                f.AmountPdfButton.PerformClick()
                WhenShown(Of PreviewDialog)(Function(p) p.BtnPrt1.Enabled,
                    Sub(p)
                        Dim qTmp = Path.Combine(BillingLoader.Local.FolderPath, "preview.pdf")
                        p.XpdPrv1.Export(qTmp, False)
                        qPrv = PdfText(qTmp)
                        p.BtnClo1.PerformClick()
                    End Sub)
                f.AmountPreviewButton.PerformClick()
                ' 全印刷: the combined invoice, then each picked document as 請求書.
                DialogAnswerer.Answer("ＯＫ")
                f.AmountPrintAllButton.PerformClick()
                f.BtnClo3.PerformClick()
            End Sub)
        Assert.False(bPdfUnsaved, "PDF written before the save")
        Dim qTxt = PdfText(qPdf)
        For Each q In {"御請求書", "合計商事株式会社様", "別紙請求書", "端数調整", "500円", "体験版 印字サンプル"}
            Assert.True(qTxt.Contains(q), "missing """ & q & """ in:" & vbLf & qTxt)
        Next
        Assert.Contains("合計商事株式会社", qPrv)
        Assert.Equal(4, PrintComposer.Settings.nKndDoc)
        BillingLoader.CurrentBill.qIdz = ""
        Assert.True(BillingLoader.LoadFile("bil", ""))
        Assert.NotEqual("", BillingLoader.CurrentBill.qIdz)
        Assert.Equal(500D, BillingLoader.CurrentBill.jMnySum)
        Assert.Equal(510D, BillingLoader.CurrentBill.jMnyOth)
    End Sub

    <Fact>
    Public Sub CombinedInvoiceReceiptIsLoadedAndSaved()
        Dim qBil = "R" & Now.ToString("HHmmssfff")
        Dim oMf = OpenBilledDocument(qBil)
        NewCombinedInvoice(oMf, qBil,
            Sub(f)
                DialogAnswerer.Answer("ＯＫ")
                f.BtnSve1.PerformClick()
                f.BtnClo3.PerformClick()
            End Sub)
        ' 合計請求書入力 loads it on the receipt tab.
        Dim qShown = ""
        PickWhenShown(qBil)
        WhenShown(Of CombinedInvoiceForm)(Function(f) f.ReceiptSheet.Visible,
            Sub(f)
                qShown = SheetHelper.qXta_Get(f.ReceiptSheet, 1, 4, 1, False)
                SheetHelper.aXta_SetNum(f.ReceiptSheet, 1, 5, "300")
                DialogAnswerer.Answer("ＯＫ")
                f.BtnSve2.PerformClick()
                f.BtnClo4.PerformClick()
            End Sub)
        oMf.UtilityCombinedInvoiceInputMenuItem.PerformClick()
        Assert.Equal("510", qShown.Replace(",", ""))
        BillingLoader.CurrentBill.jInnMny = 0
        Assert.True(BillingLoader.LoadFile("bil", ""))
        Assert.Equal(300D, BillingLoader.CurrentBill.jInnMny)
    End Sub

    ' ＰＤＦ出力 from the main window with row nKnd of 印刷前 (1-9 documents, 10 一覧, 11 実行予算書)
    ' and the page range nStt to nEnd, after fMore on 印刷前 when given; the text of the PDF written
    ' ("" when bWritten says none is to be written).
    Private Shared Function PdfOf(oMf As MainForm, nKnd As Integer, nStt As Integer, nEnd As Integer,
                                  Optional fMore As Action(Of PrintOptionsForm) = Nothing, Optional bWritten As Boolean = True) As String
        Dim qPdf = Path.Combine(NewFolder(), "書類.pdf")
        DialogAnswerer.Reset()
        WhenShown(Of PrintOptionsForm)(Function(f) f.KindSheet.Visible,
            Sub(f)
                SheetHelper.aXta_Mve(f.KindSheet, 1, nKnd)
                SheetHelper.aXta_SetNum(f.XtaNum1, 1, 1, nStt.ToString())
                SheetHelper.aXta_SetNum(f.XtaNum1, 1, 2, nEnd.ToString())
                fMore?.Invoke(f)
                DialogAnswerer.Answer("Save", "ＯＫ")
                f.PdfButton.PerformClick()
            End Sub)
        oMf.FileExportPdfMenuItem.PerformClick()
        Assert.True(File.Exists(qPdf) = bWritten, String.Join(" // ", DialogAnswerer.Seen))
        DialogAnswerer.Reset()
        Return If(bWritten, PdfText(qPdf), "")
    End Function

    <Fact>
    Public Sub ListAndBudgetSheetArePrinted()
        Dim oMf = OpenDocument()
        oMf.FileSaveMenuItem.PerformClick()
        Dim qBgt = PdfOf(oMf, 11, 0, 99999)
        For Each q In {"実行予算書", "六角ボルト", "平座金", "体験版 印字サンプル"}
            Assert.True(qBgt.Contains(q), "budget sheet: missing """ & q & """ in:" & vbLf & qBgt)
        Next
        oMf.ScreenListMenuItem.PerformClick()
        Application.DoEvents()
        Dim qIti = PdfOf(oMf, 10, 0, 99999)
        For Each q In {"見本商事株式会社", "510", "体験版 印字サンプル"}
            Assert.True(qIti.Contains(q), "list: missing """ & q & """ in:" & vbLf & qIti)
        Next
    End Sub

    ' The document's 合計請求書ＩＤ prints where the layout places it.
    <Fact>
    Public Sub CombinedInvoiceIdIsPrintedOnTheDocument()
        Dim oMf = OpenDocument()
        SheetHelper.aXta_SetTxt(ScreenRouter.FormatForm.GeneralSheet, 1, 4, "ID4711", 1)
        Dim qLin = BillingLoader.PersonState.qClp01.Split({vbCrLf}, StringSplitOptions.None)
        qLin(28) = "1" & vbTab & vbTab & vbTab & "10.0" & vbTab & "10.0" & vbTab & vbTab & vbTab & vbTab & "000000000" & vbTab & vbTab & "10"
        BillingLoader.PersonState.qClp01 = String.Join(vbCrLf, qLin)
        Assert.Contains("ID4711", PdfOf(oMf, 1, 0, 99999))
    End Sub

    ' Runs fAct with one detail row on each page: OpenDocument's two rows make two pages.
    Private Shared Sub OnTwoPages(fAct As Action)
        Dim oAaf = ScreenRouter.FormatForm.GeneralSheet
        Dim q14 = SheetHelper.qXta_Get(oAaf, 1, 14, 1, False), q15 = SheetHelper.qXta_Get(oAaf, 1, 15, 1, False)
        SheetHelper.aXta_SetNum(oAaf, 1, 14, "1")
        SheetHelper.aXta_SetNum(oAaf, 1, 15, "1")
        Try
            fAct()
        Finally
            SheetHelper.aXta_SetNum(oAaf, 1, 14, q14)
            SheetHelper.aXta_SetNum(oAaf, 1, 15, q15)
        End Try
    End Sub

    <Fact>
    Public Sub PageRangePrintsOnlyThePagesAskedFor()
        Dim oMf = OpenDocument()
        Dim qTxt = ""
        OnTwoPages(Sub() qTxt = PdfOf(oMf, 1, 2, 2))
        Assert.Contains("平座金", qTxt)
        Assert.DoesNotContain("六角ボルト", qTxt)
    End Sub

    ' On 印刷前, 「ページ指定」する (shown for the one customer) ticked, then on ページ指定 the start
    ' page nStt and page count nPgeS entered and 決定 (bEnt) or 取消 pressed.
    Private Shared Sub ChoosePages(f As PrintOptionsForm, nStt As Integer, nPgeS As Integer, bEnt As Boolean)
        If f.PageRangeCheckBox.Visible Then f.PageRangeCheckBox.Checked = True
        WhenShown(Of PageRangeForm)(Function(p) p.NumPgeS.Value = 99,
            Sub(p)
                p.NumPge1.Value = nStt : p.NumPgeS.Value = nPgeS
                If bEnt Then p.BtnEnt1.PerformClick() Else p.BtnEsc1.PerformClick()
            End Sub)
    End Sub

    ' The customer's page choice (obmetec, z161): its start page and page count number the pages
    ' (from the second start page on, page 1 shows start − 1, as PrintComposer counts); 取消 stops the job.
    <Fact>
    Public Sub CustomerPageChoiceNumbersThePagesOrStopsTheJob()
        Dim oMf = OpenDocument()
        Dim qTxt = ""
        AppStartup.CustomerName = "obmetec"
        Try
            OnTwoPages(Sub()
                           qTxt = PdfOf(oMf, 1, 0, 99999, Sub(f) ChoosePages(f, 5, 12, True))
                           PdfOf(oMf, 1, 0, 99999, Sub(f) ChoosePages(f, 5, 12, False), False)
                       End Sub)
        Finally
            AppStartup.CustomerName = ""
        End Try
        Assert.True(qTxt.Contains("Page: 4/12") AndAlso qTxt.Contains("Page: 5/12"), qTxt)
    End Sub

End Class
