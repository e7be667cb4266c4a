Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Settings, password, help and information: 初期値設定, 項目設定, 簡易パスワード設定,
' the format screen's choices, バージョン情報, データ容量表示, help, folders and e-stamps.
Public Class SettingsTests

    ' Types the texts into column 1 of a sheet, one row each, from row 1.
    Private Shared Sub Put(oXta As Sheet, ParamArray qTxt() As String)
        For i = 0 To qTxt.Length - 1
            SheetHelper.aXta_SetTxt(oXta, 1, i + 1, qTxt(i), 1)
        Next
    End Sub

    ' 簡易パスワード設定 from the menu with the current, new and confirmation passwords; pressed
    ' 決定 (or パスワード削除 when bDel) once per row set.
    ' Set when a password row of 簡易パスワード設定 was locked.
    Private Shared bPwdLck As Boolean

    Private Shared Sub SavePassword(oMf As MainForm, bDel As Boolean, ParamArray qRows()() As String)
        WhenShown(Of PasswordForm)(Function(f) f.SaveSheet.Visible,
            Sub(f)
                bPwdLck = bPwdLck OrElse DirectCast(f.SaveSheet, DataGridView).Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Cells(0).ReadOnly)
                For Each qRow In qRows
                    Put(f.SaveSheet, qRow)
                    If bDel Then f.DeletePasswordButton.PerformClick() Else f.BtnEnt1.PerformClick()
                Next
            End Sub)
        oMf.MenuPwdItem.PerformClick()
    End Sub

    ' The password check of the start with the passwords typed in turn; True when it let in.
    Private Shared Function StartCheck(ParamArray qPwd() As String) As Boolean
        WhenShown(Of PasswordForm)(Function(f) f.CheckSheet.Visible,
            Sub(f)
                For Each q In qPwd
                    SheetHelper.aXta_SetTxt(f.CheckSheet, 1, 2, q, 1)
                    f.BtnEnt1.PerformClick()
                Next
                If f.Visible Then f.BtnEsc1.PerformClick()
            End Sub)
        Return AppConfig.HandlePassword("chk")
    End Function

    <Fact>
    Public Sub PasswordIsSetChangedDeletedAndAskedAtStart()
        bPwdLck = False
        Try
            Dim oMf = MainWindow("hyp")
            DialogAnswerer.Reset()
            ' Set: a confirmation that differs is refused, then the matching one is saved.
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            SavePassword(oMf, False, {"", "abc1", "abc2"}, {"", "abc1", "abc1"})
            Assert.Contains("新しいパスワードと確認用パスワードが違います", DialogAnswerer.Seen(0))
            Assert.Contains("正常に保存しました", DialogAnswerer.Seen(1))
            ' The start asks for it: a wrong one refuses, 終了 ends; the right one lets in.
            DialogAnswerer.Answer("ＯＫ")
            Assert.False(StartCheck("abc9"))
            Assert.True(StartCheck("abc1"))
            ' Change: the old password is asked for.
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            SavePassword(oMf, False, {"abc9", "xyz2", "xyz2"}, {"abc1", "xyz2", "xyz2"})
            Assert.Contains("現在のパスワードが違います", DialogAnswerer.Seen(0))
            Assert.True(StartCheck("xyz2"))
            ' Delete: after it the start asks for nothing.
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            SavePassword(oMf, True, {"xyz2", "", ""})
            Assert.Contains("パスワードを削除しました", DialogAnswerer.Seen(1))
            Assert.True(AppConfig.HandlePassword("chk"))
            Assert.False(Application.OpenForms.OfType(Of PasswordForm)().Any())
            ' A user types into the three rows: none may be locked.
            Assert.False(bPwdLck, "the password rows of 簡易パスワード設定 can't be typed in")
        Finally
            ' A password left stored would stop every later start.
            AppConfig.Password.qPwdSve = ""
            BillingLoader.SaveFile("pwd", "")
        End Try
    End Sub

    ' The password of the start typed where the prompt puts the cursor and sent with Enter (which
    ' presses 決定) is checked as typed: a wrong one is refused, the right one lets in.
    <Fact>
    Public Sub PasswordTypedAndEnteredIsCheckedAsTyped()
        ProgramFixture.StartTrial("hyp")
        ' Stored as 簡易パスワード設定's 決定 stores it.
        AppConfig.Password.qPwdSve = "abc1"
        BillingLoader.SaveFile("pwd", "")
        Dim TypeAndEnter = Function(q As String)
                               WhenShown(Of PasswordForm)(Function(f) f.CheckSheet.Visible,
                                   Sub(f)
                                       Dim oXta As DataGridView = f.CheckSheet
                                       oXta.BeginEdit(True)
                                       oXta.EditingControl.Text = q
                                       Dim m = Message.Create(oXta.EditingControl.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)  'WM_KEYDOWN
                                       oXta.EditingControl.PreProcessMessage(m)
                                       If f.Visible Then f.BtnEsc1.PerformClick()
                                   End Sub)
                               Return AppConfig.HandlePassword("chk")
                           End Function
        Try
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ")
            Assert.False(TypeAndEnter("abc9"))
            Assert.Contains("パスワードが違います", DialogAnswerer.Seen.Single())
            Assert.True(TypeAndEnter("abc1"))
        Finally
            AppConfig.Password.qPwdSve = ""
            BillingLoader.SaveFile("pwd", "")
        End Try
    End Sub

    ' One of the answered windows said q.
    Private Shared Sub Said(q As String, Optional qSeen As List(Of String) = Nothing)
        qSeen = If(qSeen, DialogAnswerer.Seen)
        Assert.True(qSeen.Any(Function(s) s.Contains(q)), "no window said " & q & ": " & String.Join(" // ", qSeen))
    End Sub

    ' A trial of edition qEdi with its main window started anew on the list.
    Private Shared Function MainWindow(qEdi As String) As MainForm
        ProgramFixture.StartTrial(qEdi)
        AppStartup.Changed = False
        CloseMainWindow()
        Return ProgramFixture.ShowMainWindow()
    End Function

    ' Closes the main window, so that the next ShowMainWindow starts it anew.
    Private Shared Sub CloseMainWindow()
        If Not ScreenRouter.StartForm.Visible Then Return
        ScreenRouter.StartForm.Close()
        For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
    End Sub

    <Fact>
    Public Sub InitialValuesAreSavedAndInForceAfterARestart()
        Dim oMf = MainWindow("hyp")
        ' The local file and TblIni are shared with the other tests: put them back after.
        Dim oLcl = If(File.Exists(AppStartup.LclFilePath), File.ReadAllBytes(AppStartup.LclFilePath), Nothing)
        Dim oIni = BillingLoader.Ini
        Try
            ' An old tax rate offers 初期値設定 when the main window starts (the group has a
            ' document now, so ＯＫ answers that offer).
            BillingLoader.Local.TaxRate = 5
            CloseMainWindow()
            Dim qSeen As New List(Of String)
            ' The input/output folder as an older setting kept it, with Windows separators.
            Dim qDir = Path.GetTempPath().TrimEnd("/"c)
            Dim bLck As Boolean
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ")
            WhenShown(Of InitialValuesForm)(Function(f) f.LocalSheet.Visible,
                Sub(f)
                    ' The number rows (行飛び数, 税率, 明細行数) are typed in.
                    bLck = {1, 2, 8, 14, 15}.Any(Function(r) DirectCast(f.LocalSheet, DataGridView).Rows(r - 1).Cells(0).ReadOnly)
                    ' The local tab's 選択 buttons (印刷書式, 自社情報) and 参照 of the folder.
                    Choose(f.LocalSheet, 11, 2) : Choose(f.LocalSheet, 13, 2)
                    SheetHelper.aXta_SetTxt(f.LocalSheet, 1, 23, qDir.Replace("/", "\"), 1)
                    DialogAnswerer.Answer("OK")
                    Press(f.LocalSheet, 2, 23)
                    SheetHelper.aXta_SetCbo(f.LocalSheet, 1, 6, 2)
                    SheetHelper.aXta_SetNum(f.LocalSheet, 1, 8, "10")
                    SheetHelper.aXta_SetBol(f.LocalSheet, 1, 21, True)
                    SheetHelper.aXta_SetBol(f.LocalSheet, 1, 25, True)
                    SheetHelper.aXta_SetTxt(f.GroupSheet, 1, 1, "営業一課", 1)
                    ' 自社情報: a paste before any copy is refused; copy column 1 to 2, clear 1.
                    SheetHelper.aXta_SetTxt(f.CompanySheet, 1, 2, "見本商事株式会社", 1)
                    DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ", "ＯＫ", "ＯＫ")
                    Press(f.CompanySheet, 2, 13)
                    Press(f.CompanySheet, 1, 12)
                    Press(f.CompanySheet, 2, 13)
                    Press(f.CompanySheet, 1, 14)
                    f.BtnSve1.PerformClick()
                    qSeen = DialogAnswerer.Seen.ToList()
                    f.BtnClo1.PerformClick()
                End Sub)
            oMf = ProgramFixture.ShowMainWindow()
            Assert.False(bLck, "a number row of the local tab can't be typed in")
            Said("旧税率", qSeen) : Said("貼り付ける自社情報データがありません", qSeen) : Said("保存しました", qSeen)
            Assert.Equal("営業一課", oMf.GroupLabel.Text)

            ' A restart reads them back from the local file and TblIni.
            CloseMainWindow()
            ProgramFixture.StartTrial("hyp")
            Assert.Equal(10D, CDec(BillingLoader.Local.TaxRate))
            Assert.Equal({2, 2}, {BillingLoader.Local.SelectedProfileIndex, BillingLoader.Local.SelectedCopyIndex})
            Assert.Equal(qDir, BillingLoader.Local.FolderPath)
            Assert.Equal("見本商事株式会社", AppConfig.CompanyStyles(2).CopyValue01)
            Assert.Equal("", AppConfig.CompanyStyles(1).CopyValue01)
            oMf = ProgramFixture.ShowMainWindow()
            Assert.Equal("営業一課", oMf.GroupLabel.Text)
            Assert.True(ScreenRouter.DetailForm.DataSheet.ProcessTabKey)
            ' A new document takes the chosen print format and company information, and its
            ' detail rows are taxed outside (外税) at the new rate.
            oMf.FileNewMenuItem.PerformClick() : Application.DoEvents()
            oMf.ScreenFormatMenuItem.PerformClick() : Application.DoEvents()
            Assert.Equal(2, SheetHelper.nXta_Tag(ScreenRouter.FormatForm.GeneralSheet, 1, 11))
            Assert.Equal(2, SheetHelper.nXta_Tag(ScreenRouter.FormatForm.GeneralSheet, 1, 13))
            oMf.ScreenDetailMenuItem.PerformClick() : Application.DoEvents()
            SheetHelper.aXta_SetNum(ScreenRouter.DetailForm.DataSheet, 5, 1, "1")
            SheetHelper.aXta_SetNum(ScreenRouter.DetailForm.DataSheet, 7, 1, "1000")
            Dim jInc, jNon, jTax As Decimal
            AppConfig.aZzc_AamSumTtl(-1, jInc, jNon, jTax)
            Assert.Equal(100D, jTax)
            ' The other tests take the list's last document: remove this one.
            AppStartup.Changed = False
            oMf.ScreenListMenuItem.PerformClick() : Application.DoEvents()
            Assert.True(AppConfig.bZzc_FilDel(False))
        Finally
            CloseMainWindow()
            If oLcl Is Nothing Then File.Delete(AppStartup.LclFilePath) Else File.WriteAllBytes(AppStartup.LclFilePath, oLcl)
            BillingLoader.Ini = oIni
            BillingLoader.SaveFile("ini", "")
        End Try
    End Sub

    <Fact>
    Public Sub ItemHeadingsAreSavedAndShownOnTheDetailSheet()
        Dim oMf = MainWindow("hyp")
        Dim oHed = BillingLoader.Header
        Try
            BillingLoader.Local.DialogFinished = True
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ")
            WhenShown(Of ItemSettingsForm)(Function(f) f.ItemSheet.Visible,
                Sub(f)
                    SheetHelper.aXta_SetTxt(f.ItemSheet, 2, 5, "商品名", 1)
                    SheetHelper.aXta_SetTxt(f.ItemSheet, 2, 7, "個数", 1)
                    f.BtnSve1.PerformClick()
                    f.BtnClo1.PerformClick()
                End Sub)
            oMf.SettingsHeaderMenu.PerformClick()
            Said("保存しました")
            Dim oAam = ScreenRouter.DetailForm.DataSheet
            Assert.Equal("商品名", oAam.ColumnHeaders(2).Caption)
            Assert.Equal("個数", oAam.ColumnHeaders(4).Caption)
            ' TblHed holds them for the next start.
            BillingLoader.Header = oHed
            Assert.True(BillingLoader.LoadFile("hed", ""))
            Assert.Equal("商品名", BillingLoader.Header.qAamHin1)
            Assert.Equal("個数", BillingLoader.Header.qAamSuu1)
        Finally
            BillingLoader.Header = oHed
            BillingLoader.SaveFile("hed", "")
            AppConfig.FormatText()
        End Try
    End Sub

    ' バージョン情報 of a trial of edition qEdi: the limits column as shown, the name and version
    ' labels; the icon click is answered.
    Private Shared Function AboutShows(qEdi As String) As String()
        Dim oMf = MainWindow(qEdi)
        Dim qRet As String() = Nothing
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("ＯＫ")
        WhenShown(Of AboutForm)(Function(f) f.VersionSheet.Visible,
            Sub(f)
                qRet = {f.NameLabel.Text, f.BottomLabel.Text, SheetHelper.qXta_Get(f.VersionSheet, 2, 1, 1, False),
                        SheetHelper.qXta_Get(f.VersionSheet, 2, 4, 1, False), SheetHelper.qXta_Get(f.VersionSheet, 2, 6, 1, False)}
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(f.IconPicture, {EventArgs.Empty})
                f.CloseButton.PerformClick()
            End Sub)
        oMf.HelpVersionMenu.PerformClick()
        CloseMainWindow()
        Return qRet
    End Function

    <Fact>
    Public Sub VersionInformationShowsEditionLimitsAndVersion()
        Dim qHyp = AboutShows("hyp")
        ' A trial: 3 groups, 40 detail rows, the edition's 40 categories.
        Assert.Equal({"『見積番ハイパ 6.0・体験版』", "詳細バージョン番号： [6.0.7.01]", "3", "40", "40"}, qHyp)
        Said("詳細バージョン番号： 6.0.7.01.a")
        ' The basic edition shows dashes for the groups and categories it lacks.
        Assert.Equal({"『見積番ビギン 6.0・体験版』", "詳細バージョン番号： [6.0.7.01]", "-", "40", "-"}, AboutShows("bgn"))
        ProgramFixture.StartTrial("hyp")
    End Sub

    <Fact>
    Public Sub DataCapacityCountsTheDatabaseAndMasterFiles()
        Dim oMf = MainWindow("hyp")
        Dim qDir = Path.Combine(Path.GetTempPath(), "cpc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qDir)
        Try
            ' 1.5 MB of databases and 2 MB of masters count; other files don't.
            File.WriteAllBytes(Path.Combine(qDir, "mib6x000.mdb"), New Byte(999999) {})
            File.WriteAllBytes(Path.Combine(qDir, "mib6x001.mdb"), New Byte(499999) {})
            File.WriteAllBytes(Path.Combine(qDir, "mib6xm1.msx"), New Byte(1999999) {})
            File.WriteAllBytes(Path.Combine(qDir, "mib6x001.bak"), New Byte(4999999) {})
            AppConfig.o1App.DbNotice = qDir
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ")
            oMf.HelpDataCapacityMenuItem.PerformClick()
            Said("データ容量は、約 3ＭＢ")
        Finally
            AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
            Directory.Delete(qDir, True)
        End Try
    End Sub

    ' Presses the 選択 button (column 2) of row nRow and picks row nPck of the selection screen;
    ' gives the picked row's text.
    Private Shared Function Choose(oXta As Sheet, nRow As Integer, nPck As Integer) As String
        Dim qTxt = ""
        WhenShown(Of SelectionForm)(Function(f) f.SelectionSheet.Visible,
            Sub(f)
                qTxt = SheetHelper.qXta_Get(f.SelectionSheet, 1, nPck, 1, False)
                SheetHelper.aXta_Mve(f.SelectionSheet, 1, nPck)
                f.BtnEnt1.PerformClick()
            End Sub)
        Press(oXta, 2, nRow)
        Return qTxt
    End Function

    <Fact>
    Public Sub FormatChoicesAreSavedWithTheDocument()
        Dim oMf = MainWindow("hyp")
        oMf.FileNewMenuItem.PerformClick() : Application.DoEvents()
        oMf.ScreenFormatMenuItem.PerformClick() : Application.DoEvents()
        Dim oAaf = ScreenRouter.FormatForm.GeneralSheet
        ' 印刷書式 (row 11) and 自社情報 (row 13): the second of each.
        Dim qPrf = Choose(oAaf, 11, 2)
        Dim qCop = Choose(oAaf, 13, 2)
        Assert.NotEqual("", qPrf)
        Assert.Equal(qCop, SheetHelper.qXta_Get(oAaf, 1, 13, 1, False))
        oMf.FileSaveMenuItem.PerformClick() : Application.DoEvents()
        ' Back to the list and into the document again: read from its saved row.
        oMf.ScreenListMenuItem.PerformClick() : Application.DoEvents()
        SheetHelper.aXta_SetTag(oAaf, 1, 11, 1, "") : SheetHelper.aXta_SetTag(oAaf, 1, 13, 1, "")
        oMf.ScreenFormatMenuItem.PerformClick() : Application.DoEvents()
        Assert.Equal(2, SheetHelper.nXta_Tag(oAaf, 1, 11))
        Assert.Equal(qPrf, SheetHelper.qXta_Get(oAaf, 1, 11, 1, False))
        Assert.Equal(2, SheetHelper.nXta_Tag(oAaf, 1, 13))
        Assert.Equal(qCop, SheetHelper.qXta_Get(oAaf, 1, 13, 1, False))
    End Sub

    <Fact>
    Public Sub HelpFoldersAndStampsHandOverToTheirStandIns()
        ProgramFixture.StartTrial("hyp")
        AppStartup.CustomerName = "ミドリ商会"
        Dim qDir = Environment.CurrentDirectory
        Try
            CloseMainWindow()
            Dim oMf = ProgramFixture.ShowMainWindow()
            ' F1: the HTML Help hand-over, which Mono passes over without a viewer.
            oMf.HelpContentsMenu.PerformClick()
            ' This customer's 角印作成 starts esb1.exe beside the program with /kak; the program goes on.
            Dim qEsb = Beside("esb1.exe")
            oMf.SettingsCompanySealMenuItem.PerformClick()
            Dim nIds = Running(qEsb & vbNullChar & "/kak")
            For Each nId In nIds
                Process.GetProcessById(nId).Kill()
            Next
            Assert.Single(nIds)
            Assert.True(oMf.Visible)
            ' The folder commands end the program after asking: キャンセル keeps it; ＯＫ hands the
            ' folder to EXPLORER.EXE, found in the current folder (the program's, as the README
            ' starts it), and the main window closes.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("キャンセル")
            oMf.HelpFolderMenu.PerformClick()
            Assert.True(oMf.Visible)
            For Each fItm In New Func(Of MainForm, ToolStripItem)() {Function(f) f.HelpFolderMenu, Function(f) f.HelpExeFolderMenuItem, Function(f) f.HelpNetworkFolderMenu}
                oMf = ProgramFixture.ShowMainWindow()
                DialogAnswerer.Answer("ＯＫ")
                fItm(oMf).PerformClick()
                Assert.True(oMf.IsDisposed)
            Next
            Assert.Equal(4, DialogAnswerer.Seen.Count)
        Finally
            Environment.CurrentDirectory = qDir
            AppStartup.CustomerName = ""
        End Try
    End Sub

    ' The environment settings (TblIni) with a fractional rate where the decimal separator is a
    ' comma: the save goes through and the rate is read back.
    <Fact>
    Public Sub FractionalRateIsSavedWithACommaDecimalSeparator()
        ProgramFixture.StartTrial("hyp")
        Dim oIni = BillingLoader.Ini
        Dim oCul = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            BillingLoader.Ini.dRteZap = 12.5
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("中止")
            Assert.True(BillingLoader.SaveFile("ini", ""))
            BillingLoader.Ini.dRteZap = 0
            Assert.True(BillingLoader.LoadFile("ini", ""))
            Assert.Equal(12.5, BillingLoader.Ini.dRteZap)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oCul
            DialogAnswerer.Reset()
            BillingLoader.Ini = oIni
            BillingLoader.SaveFile("ini", "")
        End Try
    End Sub

    ' 初期値設定: a mail body edited only with the Delete key (no KeyPress) asks to save on closing.
    <Fact>
    Public Sub MailBodyEditedWithDeleteAsksToSave()
        Dim oMf = MainWindow("hyp")
        DialogAnswerer.Reset()
        WhenShown(Of InitialValuesForm)(Function(f) f.LocalSheet.Visible,
            Sub(f)
                f.TxtMal1.Text = "本文"
                f.TxtMal1.Focus()
                f.TxtMal1.Select(0, 0)
                ' WM_KEYDOWN of Delete, as the key reaches the box.
                Dim oMsg = Message.Create(f.TxtMal1.Handle, &H100, New IntPtr(Keys.Delete), IntPtr.Zero)
                GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.TxtMal1, {oMsg})
                DialogAnswerer.Answer("いいえ")
                f.BtnClo1.PerformClick()
            End Sub)
        oMf.SettingsInitMenu.PerformClick()
        Said("まだ保存されていません")
    End Sub

End Class
