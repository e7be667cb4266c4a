' Tests of the program's mail and web features, driven through its menus and forms. Each test
' prepares a hyper-edition trial document with OpenDocument, registers form handlers with
' WhenShown, queues dialog replies in DialogAnswerer, and then clicks the menu item; queued
' replies are used in order by the dialogs that follow. SmtpReceiver runs on a background thread
' and records what the program sends. Parts splits that raw text back into headers and decoded
' contents so the tests can assert on them. The local settings file and PATH are process-wide, so
' tests that change them put them back in Finally blocks.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Mail and web pages: 独自メーラ起動 (MailForm sending through SMTP), メーラ起動 and
' ブラウザ起動 (the desktop's mail program and browser) and the help menu's site pages.
Public Class MailTests

    ' A small SMTP server on 127.0.0.1 (port nPrt, or any free one): it offers AUTH LOGIN and keeps
    ' the login, the envelope recipients and the text of the last mail received.
    Private Class SmtpReceiver
        Implements IDisposable
        Private ReadOnly oLsn As TcpListener
        ''' <summary>
        ''' Filled across every connection and never cleared, so recipients of later mails are
        ''' appended after earlier ones.
        ''' </summary>
        Public ReadOnly Rcpt As New List(Of String)
        Public Login As String = ""
        ''' <summary>
        ''' Stays Nothing until a DATA command completes, and each later mail overwrites it; tests
        ''' read Nothing as "no mail reached the server".
        ''' </summary>
        Public Data As String = Nothing

        ''' <summary>
        ''' Port 0 lets the system pick a free port; passing a known port binds it again after an
        ''' earlier receiver was disposed, as the retry test does.
        ''' </summary>
        Public Sub New(Optional nPrt As Integer = 0)
            oLsn = New TcpListener(IPAddress.Loopback, nPrt)
            ' Start comes before the thread, so Port can be read at once and a client that
            ' connects early waits in the backlog.
            oLsn.Start()
            ' A background thread does not keep the test process alive while it is blocked in
            ' AcceptTcpClient.
            Dim oThr As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            oThr.Start()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                ' Reads the port actually bound, so a request for 0 reports the port the system
                ' chose.
                Return DirectCast(oLsn.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Invalid Base64 throws here, which ends Serve through its Catch.
        ''' </summary>
        Private Shared Function B64(q As String) As String
            Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(q))
        End Function

        Private Sub Serve()
            Try
                Do
                    ' Clients are served one at a time; the next Accept happens only after QUIT or
                    ' a closed connection disposes this one.
                    Using oCli = oLsn.AcceptTcpClient(), oStm = oCli.GetStream(),
                          oRd As New StreamReader(oStm, Text.Encoding.UTF8),
                          oWr As New StreamWriter(oStm, New Text.UTF8Encoding(False)) With {.NewLine = vbCrLf, .AutoFlush = True}
                        oWr.WriteLine("220 localhost ESMTP")
                        Do
                            Dim q = oRd.ReadLine()
                            ' ReadLine returns Nothing when the client closes; the inner loop ends
                            ' and the outer loop accepts the next client.
                            If q Is Nothing Then Exit Do
                            ' Upper-casing is used only for matching; q keeps its case for the
                            ' stored address.
                            Dim qCmd = q.ToUpperInvariant()
                            If qCmd.StartsWith("EHLO") Then
                                ' The embedded CrLf sends two reply lines, and the hyphen marks
                                ' the first as a continuation, so the client sees AUTH LOGIN
                                ' offered.
                                oWr.WriteLine("250-localhost" & vbCrLf & "250 AUTH LOGIN")
                            ElseIf qCmd.StartsWith("AUTH LOGIN") Then
                                oWr.WriteLine("334 VXNlcm5hbWU6")
                                ' Each challenge is answered by one Base64 line; Login ends up as
                                ' user, colon, password, as the first test asserts with "me:秘密pw".
                                Login = B64(oRd.ReadLine())
                                oWr.WriteLine("334 UGFzc3dvcmQ6")
                                Login &= ":" & B64(oRd.ReadLine())
                                oWr.WriteLine("235 OK")
                            ElseIf qCmd.StartsWith("RCPT TO:") Then
                                Rcpt.Add(q.Substring(8).Trim(" "c, "<"c, ">"c))
                                oWr.WriteLine("250 OK")
                            ElseIf qCmd = "DATA" Then
                                oWr.WriteLine("354 go on")
                                Dim oTxt As New Text.StringBuilder
                                Dim qLin = oRd.ReadLine()
                                Do Until qLin = "."
                                    ' Undoes dot-stuffing (a line sent as "..x" is kept as ".x")
                                    ' and restores each CrLf, so Parts can find the blank line
                                    ' after the headers.
                                    oTxt.Append(If(qLin.StartsWith(".."), qLin.Substring(1), qLin) & vbCrLf)
                                    qLin = oRd.ReadLine()
                                Loop
                                Data = oTxt.ToString()
                                oWr.WriteLine("250 OK")
                            ElseIf qCmd = "QUIT" Then
                                oWr.WriteLine("221 bye")
                                Exit Do
                            Else
                                ' Every other command, such as MAIL FROM, is accepted without
                                ' checks.
                                oWr.WriteLine("250 OK")
                            End If
                        Loop
                    End Using
                Loop
            Catch ex As Exception
                ' The listener was stopped.
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping the listener makes the blocked AcceptTcpClient throw, which ends Serve and
            ' frees the port for a later receiver.
            oLsn.Stop()
        End Sub
    End Class

    ' The parts of a received mail, decoded: the headers (encoded words decoded, lines unfolded)
    ' and the content of each part; a multipart mail's own headers come first, with no content.
    Private Shared Function Parts(qMsg As String) As List(Of KeyValuePair(Of String, Byte()))
        Dim oRet As New List(Of KeyValuePair(Of String, Byte()))
        Dim nSep = qMsg.IndexOf(vbCrLf & vbCrLf)
        ' Unfolds headers: a CrLf followed by spaces or tabs joins the continuation onto the
        ' previous line.
        Dim qHed = Regex.Replace(qMsg.Substring(0, nSep), "\r\n[ \t]+", " ")
        ' Adjacent encoded words are joined first, because the whitespace between them is not part
        ' of the text; then each utf-8 B or Q word is decoded, with "_" turned into a space for Q.
        qHed = Regex.Replace(Regex.Replace(qHed, "\?=\s+=\?", "?==?"), "=\?utf-8\?([BQ])\?([^?]*)\?=",
            Function(m) If(m.Groups(1).Value.ToUpper() = "B", Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(2).Value)),
                           QuotedPrintable(m.Groups(2).Value.Replace("_", " "))), RegexOptions.IgnoreCase)
        ' The body starts after the four characters of the blank-line separator.
        Dim qBdy = qMsg.Substring(nSep + 4)
        Dim oBnd = Regex.Match(qHed, "boundary=""?([^"";\r\n]+)", RegexOptions.IgnoreCase)
        If oBnd.Success Then
            ' The container's headers come first with empty content, so in the first test index 0
            ' holds the mail headers and indexes 1 to 3 hold the text, the PDF and the attached
            ' file.
            oRet.Add(New KeyValuePair(Of String, Byte())(qHed, {}))
            ' Skip(1) drops the preamble before the first delimiter; a piece starting with "--" is
            ' the closing delimiter. Each part's leading line break is trimmed and the part is
            ' parsed recursively, which flattens nested multiparts into one list.
            For Each qPrt In qBdy.Split({"--" & oBnd.Groups(1).Value}, StringSplitOptions.None).Skip(1)
                If qPrt.StartsWith("--") Then Exit For
                oRet.AddRange(Parts(qPrt.TrimStart(ChrW(13), ChrW(10))))
            Next
            Return oRet
        End If
        Dim oBin As Byte()
        If Regex.IsMatch(qHed, "Content-Transfer-Encoding:\s*base64", RegexOptions.IgnoreCase) Then
            ' Whitespace is removed before decoding, so the bytes match the attached file exactly.
            oBin = Convert.FromBase64String(Regex.Replace(qBdy, "\s", ""))
        ElseIf Regex.IsMatch(qHed, "Content-Transfer-Encoding:\s*quoted-printable", RegexOptions.IgnoreCase) Then
            ' Soft line breaks ("=" at a line end) are removed before the escapes are decoded.
            oBin = Text.Encoding.UTF8.GetBytes(QuotedPrintable(qBdy.Replace("=" & vbCrLf, "")))
        Else
            ' Other bodies are kept as received, trailing CrLf included, which is why the test
            ' trims the text part.
            oBin = Text.Encoding.UTF8.GetBytes(qBdy)
        End If
        oRet.Add(New KeyValuePair(Of String, Byte())(qHed, oBin))
        Return oRet
    End Function

    ''' <summary>
    ''' Each "=XX" becomes one byte and every other character its UTF-8 bytes; decoding all bytes at
    ''' once rejoins characters spread over several escapes. For example, "=41" gives byte 0x41, the
    ''' letter A.
    ''' </summary>
    Private Shared Function QuotedPrintable(q As String) As String
        Dim oBin As New List(Of Byte)
        Dim i = 0
        Do While i < q.Length
            If q(i) = "="c AndAlso i + 2 < q.Length Then
                oBin.Add(Convert.ToByte(q.Substring(i + 1, 2), 16)) : i += 3
            Else
                oBin.AddRange(Text.Encoding.UTF8.GetBytes(q(i))) : i += 1
            End If
        Loop
        Return Text.Encoding.UTF8.GetString(oBin.ToArray())
    End Function

    ' A hyper-edition trial (the edition with the own mailer) on 表書入力, its document addressed
    ' to 見本一郎 (personal honorific) at qTo, in a fresh folder for the program's file dialogs.
    Private Shared Function OpenDocument(qTo As String) As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        oMf.ScreenCoverMenuItem.PerformClick()
        ' DoEvents lets the cover screen come up before its sheets are written.
        Application.DoEvents()
        ' The test expects the mail body to open with row 6's name plus 様, and row 10 supplies the
        ' recipient address.
        SheetHelper.aXta_SetTxt(ScreenRouter.CoverForm.CustomerSheet, 1, 6, "見本一郎", 1)
        SheetHelper.aXta_SetTxt(ScreenRouter.CoverForm.CustomerSheet, 1, 10, qTo, 1)
        SheetHelper.aXta_SetBol(ScreenRouter.FormatForm.GeneralSheet, 1, 12, False)
        ' A unique folder per run keeps the PDF and the attachment from clashing with leftovers of
        ' other runs.
        BillingLoader.Local.FolderPath = Path.Combine(Path.GetTempPath(), "mlx-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(BillingLoader.Local.FolderPath)
        Return oMf
    End Function

    ' 独自メーラ起動 as a user runs it: the SMTP settings typed into 初期値設定's mailer tab, then the
    ' menu item, ＰＤＦ出力 for the attachment, a second file chosen with 参照, and 送信.
    <Fact>
    Public Sub OwnMailerSendsTheDocumentPdfToTheLocalServer()
        ' Saving the settings writes this file, so its earlier bytes are kept and restored, or the
        ' file is deleted, in the Finally block.
        Dim oOld = If(File.Exists(AppStartup.LclFilePath), File.ReadAllBytes(AppStartup.LclFilePath), Nothing)
        Try
            Using oSmtp As New SmtpReceiver
                Dim oMf = OpenDocument("to@example.test")
                DialogAnswerer.Reset()
                WhenShown(Of InitialValuesForm)(Function(f) f.LocalSheet.Visible,
                    Sub(f)
                        Dim qRow = {"me@example.test", "見本太郎", "御見積書の送付", "", "127.0.0.1", oSmtp.Port.ToString(), "me", "秘密pw"}
                        For nRow = 1 To 8
                            ' Row 4 is a check box, so the loop skips it and SetBol sets it.
                            If nRow <> 4 Then SheetHelper.aXta_SetTxt(f.MailSheet, 1, nRow, qRow(nRow - 1), 1)
                        Next
                        SheetHelper.aXta_SetBol(f.MailSheet, 1, 4, True)
                        SheetHelper.aXta_SetBol(f.MailSheet, 1, 9, True)
                        f.TxtMal1.Text = "いつもお世話になっております。" & vbCrLf & "御見積書をお送りします。"
                        DialogAnswerer.Answer("ＯＫ")
                        f.BtnSve1.PerformClick()
                        f.BtnClo1.PerformClick()
                    End Sub)
                oMf.SettingsInitMenu.PerformClick()
                ' The mailer then runs on the settings as a restart reads them back (the password
                ' stored encoded).
                Assert.False(File.ReadAllText(AppStartup.LclFilePath).Contains("秘密pw"))
                ' Reloading from the file makes the mailer run on the stored settings rather than
                ' on the values still held in memory.
                BillingLoader.LoadFile("lcl", "")

                Dim qPdf = Path.Combine(BillingLoader.Local.FolderPath, "書類.pdf")
                Dim qTxt = Path.Combine(BillingLoader.Local.FolderPath, "仕様.txt")
                File.WriteAllText(qTxt, "仕様")
                Dim qChosen = ""
                DialogAnswerer.Reset()
                DialogAnswerer.Answer("ＯＫ", "ＰＤＦ出力", "Save", "ＯＫ")
                WhenShown(Of MailForm)(Function(f) f.MessageSheet.Visible,
                    Sub(f)
                        SheetHelper.aXta_SetTxt(f.MessageSheet, 1, 8, qTxt.Replace("/", "\"), 1)
                        DialogAnswerer.Answer("Open", "ＯＫ", "ＯＫ")
                        Press(f.MessageSheet, 2, 8)
                        If DialogAnswerer.Pending > 2 Then
                            ' 参照 opened no dialog: close without sending, so that the checks below fail.
                            DialogAnswerer.Reset() : DialogAnswerer.Answer("いいえ") : f.Close() : Return
                        End If
                        qChosen = SheetHelper.qXta_Get(f.MessageSheet, 1, 8, 1, False)
                        f.BtnSnd1.PerformClick()
                    End Sub)
                oMf.UtilityOwnMailerMenuItem.PerformClick()
                ' The cell was typed with backslashes, so equality with qTxt shows the value was
                ' written back by the file dialog opened by 参照.
                Assert.Equal(qTxt, qChosen)
                ' The message lists every dialog seen, to show where the run stopped.
                Assert.True(oSmtp.Data IsNot Nothing, String.Join(" // ", DialogAnswerer.Seen))
                Assert.Contains("送信しました", DialogAnswerer.Seen.Last())
                ' The document's address comes first, then the sender's.
                Assert.Equal({"to@example.test", "me@example.test"}, oSmtp.Rcpt.ToArray())
                Assert.Equal("me:秘密pw", oSmtp.Login)
                Dim oPrt = Parts(oSmtp.Data)
                Assert.Contains("Subject: 御見積書の送付", oPrt(0).Key)
                Assert.Contains("From: ""見本太郎"" <me@example.test>", oPrt(0).Key)
                ' TrimEnd removes the line break that Parts keeps at the end of the body.
                Assert.Equal("見本一郎様" & vbCrLf & vbCrLf & "いつもお世話になっております。" & vbCrLf & "御見積書をお送りします。",
                             Text.Encoding.UTF8.GetString(oPrt(1).Value).TrimEnd())
                ' Compared with the file that ＰＤＦ出力 saved into the document folder.
                Assert.Equal(File.ReadAllBytes(qPdf), oPrt(2).Value)
                Assert.Equal("仕様", Text.Encoding.UTF8.GetString(oPrt(3).Value))
            End Using
        Finally
            If oOld Is Nothing Then File.Delete(AppStartup.LclFilePath) Else File.WriteAllBytes(AppStartup.LclFilePath, oOld)
        End Try
    End Sub

    ' 送信 with no address is refused with the error and sends nothing to the server (中止 keeps the
    ' form open); with no server on the port the retry dialog comes, and 再試行 sends once the
    ' server is there.
    <Fact>
    Public Sub OwnMailerRefusesAnEmptyAddressAndRetriesTheServer()
        Dim oMf = OpenDocument("")
        ' This receiver only reserves a free port number; it is disposed inside the form so the
        ' port is closed before the second send.
        Dim oFirst As New SmtpReceiver
        Dim nPrt = oFirst.Port
        BillingLoader.Local.MailAddress = "me@example.test"
        BillingLoader.Local.MailSmtpHost = "127.0.0.1"
        BillingLoader.Local.qMlxPort = nPrt.ToString()
        BillingLoader.Local.MailUser = ""
        BillingLoader.Local.MailBccEnabled = False
        Dim oSmtp As SmtpReceiver = Nothing
        Dim qSeen As New List(Of String)
        Dim bOpen = False
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("キャンセル")
        WhenShown(Of MailForm)(Function(f) f.MessageSheet.Visible,
            Sub(f)
                DialogAnswerer.Answer("ＯＫ", "中止")
                f.BtnSnd1.PerformClick()
                qSeen.AddRange(DialogAnswerer.Seen)
                bOpen = f.Visible
                ' The port now refuses connections, so the next send raises the retry dialog.
                oFirst.Dispose()
                SheetHelper.aXta_SetTxt(f.MessageSheet, 1, 1, "to@example.test", 1)
                WhenShown(Of ErrorDialogs)(Function(e) e.RetryButton.Visible,
                    Sub(e)
                        ' The new receiver binds the same port before 再試行 is pressed, so the retry
                        ' finds a server.
                        oSmtp = New SmtpReceiver(nPrt)
                        e.RetryButton.PerformClick()
                    End Sub)
                DialogAnswerer.Reset()
                DialogAnswerer.Answer("ＯＫ", "ＯＫ")
                f.BtnSnd1.PerformClick()
            End Sub)
        oMf.UtilityOwnMailerMenuItem.PerformClick()
        Try
            Assert.True(bOpen, "the form closed after the refused send")
            ' Seen accumulates from the reset onward, so index 2 is the third message shown, after
            ' the ones answered キャンセル and ＯＫ.
            Assert.Contains("メール送信エラー", qSeen(2))
            ' Proves the refused send never reached the first server.
            Assert.Null(oFirst.Data)
            Assert.True(oSmtp IsNot Nothing, "no retry dialog: " & String.Join(" // ", DialogAnswerer.Seen))
            Assert.Equal({"to@example.test"}, oSmtp.Rcpt.ToArray())
            Assert.Contains("送信しました", DialogAnswerer.Seen.Last())
        Finally
            ' oSmtp is still Nothing if the retry dialog never appeared.
            oSmtp?.Dispose()
        End Try
    End Sub

    ' メーラ起動, ブラウザ起動 and the help menu's site pages: each asks first; with no mail program
    ' or browser on the PATH the hand-over fails with the code's message.
    <Fact>
    Public Sub MailProgramAndBrowserHandOverFailCleanly()
        Dim oMf = OpenDocument("to@example.test")
        ' Row 11 holds the URL that ブラウザ起動 opens.
        SheetHelper.aXta_SetTxt(ScreenRouter.CoverForm.CustomerSheet, 1, 11, "www.example.test", 1)
        Dim qPth = Environment.GetEnvironmentVariable("PATH")
        Try
            ' PATH points at the empty document folder, so neither a mail program nor a browser
            ' can be found.
            Environment.SetEnvironmentVariable("PATH", BillingLoader.Local.FolderPath)
            DialogAnswerer.Reset()
            ' The replies are used in order: confirm the mail program, close its error, confirm
            ' the browser, close its error.
            DialogAnswerer.Answer("ＯＫ", "閉じる", "ＯＫ", "ＯＫ")
            oMf.UtilityMailMenuItem.PerformClick()
            oMf.UtilityBrowseMenuItem.PerformClick()
            Assert.Equal(4, DialogAnswerer.Seen.Count)
            Assert.Contains("「to@example.test」を宛先にして", DialogAnswerer.Seen(0))
            Assert.StartsWith("■ メーラ起動エラー ■", DialogAnswerer.Seen(1))
            Assert.Contains("ＵＲＬ： www.example.test", DialogAnswerer.Seen(2))
            Assert.StartsWith("■ ブラウザ起動エラー ■", DialogAnswerer.Seen(3))
            ' No address: asked whether to start the mail program all the same; キャンセル starts none.
            SheetHelper.aXta_SetTxt(ScreenRouter.CoverForm.CustomerSheet, 1, 10, "", 1)
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("キャンセル")
            oMf.UtilityMailMenuItem.PerformClick()
            Assert.Contains("宛先空欄で", DialogAnswerer.Seen.Single())
            ' The help menu's site pages ask first too.
            For Each oItm In {oMf.HelpSiteMenu, oMf.HelpUpdateMenuItem, oMf.HelpInquiryMenuItem}
                DialogAnswerer.Reset()
                DialogAnswerer.Answer("キャンセル")
                oItm.PerformClick()
                Assert.StartsWith("■ サイト表示 ■", DialogAnswerer.Seen.Single())
            Next
        Finally
            ' PATH belongs to the whole process, so it is restored even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", qPth)
            DialogAnswerer.Reset()
        End Try
    End Sub

End Class
