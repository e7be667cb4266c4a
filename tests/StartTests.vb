Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports Invoicing

' The start of the main program (AppStartup.Main): trial screen, start menu, single start, and the
' save on exit that the next start reads back.
Public Class StartTests

    Private Shared Sub Pump(nMs As Integer)
        Dim dEnd = Now.AddMilliseconds(nMs)
        Do While Now < dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function NewFolder() As String
        Dim qDir = Path.Combine(Path.GetTempPath(), "st-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qDir)
        Return qDir
    End Function

    ' Starts mib6.exe of the output folder as a user would, with HOME (its registry) and TMPDIR (its
    ' single-start lock) in qHome.
    Private Shared Function StartProgram(qHome As String) As Process
        Dim oInf As New ProcessStartInfo("mono", "mib6.exe") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False}
        oInf.EnvironmentVariables("TMPDIR") = qHome
        oInf.EnvironmentVariables("HOME") = qHome
        Return Process.Start(oInf)
    End Function

    ' Runs xdotool on the tests' display and gives what it printed.
    Private Shared Function Xdo(ParamArray qArg() As String) As String
        Dim oInf As New ProcessStartInfo("xdotool", String.Join(" ", qArg.Select(Function(q) """" & q & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using oPrc = Process.Start(oInf)
            Dim qOut = oPrc.StandardOutput.ReadToEnd()
            oPrc.WaitForExit()
            Return qOut.Trim()
        End Using
    End Function

    ' Waits until a window titled qTtl is shown (bShown) or gone.
    Private Shared Sub AwaitWindow(qTtl As String, bShown As Boolean)
        Dim dEnd = Now.AddSeconds(60)
        Do Until Xdo("search", "--onlyvisible", "--name", "", "getwindowname", "%@").Split(ChrW(10)).Contains(qTtl) = bShown
            Assert.True(Now < dEnd, qTtl & If(bShown, " was not shown", " stayed"))
            Threading.Thread.Sleep(300)
        Loop
    End Sub

    ' Trial screen: the edition button sets the edition, aZza_Set derives the trial limits from it;
    ' a wrong licence key is refused and the program stays a trial.
    <Fact>
    Public Sub TrialEditionChoiceSetsTheTrialLimits()
        ProgramFixture.CallStart("aZza_Ini", 1)
        Using oFrm As New TrialSelectionForm
            oFrm.Show() : Pump(300)
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ")
            oFrm.BtnSel2.PerformClick()
            oFrm.TxtLic1.Text = "0000-0000-0000"
            oFrm.BtnLic1.PerformClick() : Pump(500)
            Assert.Contains("ライセンスキー不正", DialogAnswerer.Seen.Single())
            Assert.Equal("end", AppStartup.FlowState)
            oFrm.BtnBak3.PerformClick()
            oFrm.BtnSel1.PerformClick()
            oFrm.BtnLit1.PerformClick() : Pump(200)
        End Using
        Assert.Equal("", AppStartup.FlowState)
        Assert.Equal(0, AppConfig.o1App.nKndApp)
        Assert.Equal("lit", AppConfig.o1App.Edition)
        ProgramFixture.CallStart("aZza_Set")
        Assert.Equal("『見積番ライト 6.0・体験版』", AppConfig.o1App.qAppNme)
        Assert.Equal(3, AppConfig.o1Max.nGrpS)
        Assert.Equal(40, AppConfig.o1Max.nAamRowS)
        Assert.Equal(20, AppConfig.o1Max.nAasRowS)
        Assert.Equal(50, AppConfig.o1Max.nMasS)
        Assert.True(AppConfig.Features.bSir)
        Assert.False(AppConfig.Features.bBil)
        Assert.Equal(AppConfig.o1Max.nGrpS + 1, UBound(AppStartup.FileNames))
        ' The beginner edition keeps its single group in the trial too.
        AppConfig.o1App.Edition = "bgn"
        ProgramFixture.CallStart("aZza_Set")
        Assert.Equal(1, AppConfig.o1Max.nGrpS)
        Assert.Equal(20, AppConfig.o1Max.nAasRowS)
    End Sub

    ' Start menu: 稼働 creates the main and group databases with their tables and first rows in
    ' the database folder; a later 稼働 opens them and reads the stored settings back.
    <Fact>
    Public Sub StartButtonCreatesTheDatabasesThenOpensThem()
        ProgramFixture.StartTrial("hyp")
        Dim qDir = NewFolder()
        Try
            AppConfig.o1App.DbNotice = MessageDialogs.q_AddYen(qDir)
            For nRun = 1 To 2
                If nRun = 2 Then BillingLoader.Header.qAamHin1 = ""
                Using oFrm As New StartupForm
                    oFrm.Show() : Pump(300)
                    oFrm.BtnStt1.PerformClick() : Pump(200)
                End Using
                Assert.Equal("", AppStartup.FlowState)
            Next
            For n = 0 To 3
                Assert.True(File.Exists(Path.Combine(qDir, "mib6x00" & n & ".mdb")), "group " & n)
            Next
            Assert.False(File.Exists(Path.Combine(qDir, "mib6x004.mdb")))
            Assert.NotEqual("", BillingLoader.Header.qAamHin1)
            ' The default masters: the inspection document's first sentence is its row 3 master (2181).
            Assert.Contains("検収を完了", MessageDialogs.q_PwdDec(File.ReadAllText(Path.Combine(qDir, "mib6xm2181.msx"))))
            Using oCon As New SqliteConnection("Data Source=" & Path.Combine(qDir, "mib6x000.mdb"))
                oCon.Open()
                For Each qTbl In {"TblIni", "TblHed", "TblPrs"}
                    Using oCmd As New SqliteCommand("SELECT COUNT(*) FROM " & qTbl, oCon)
                        Assert.True(CLng(oCmd.ExecuteScalar()) > 0, qTbl & " has no first row")
                    End Using
                Next
                Using oCmd As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master WHERE name IN ('TblMas','TblPwd','TblUni')", oCon)
                    Assert.Equal(3L, CLng(oCmd.ExecuteScalar()))
                End Using
            End Using
            Using oCon As New SqliteConnection("Data Source=" & Path.Combine(qDir, "mib6x002.mdb"))
                oCon.Open()
                Using oCmd As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master WHERE name IN ('TblAax','TblBil')", oCon)
                    Assert.Equal(2L, CLng(oCmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
            AppConfig.aZzc_SetMdb()
        End Try
    End Sub

    ' Main window: on an empty group it says so and creates the first document, which the list
    ' shows and group 1's database holds; the window stands on the screen.
    <Fact>
    Public Sub MainWindowCreatesTheFirstDocumentOfAnEmptyGroup()
        ProgramFixture.StartTrial("hyp")
        Dim qDir = NewFolder()
        Try
            AppConfig.o1App.DbNotice = MessageDialogs.q_AddYen(qDir)
            AppConfig.aZzc_SetMdb()
            Assert.True(BillingLoader.OpenMdbWithRetry(New GrapeCity.Win.Buttons.GcLabel))
            If ScreenRouter.StartForm.Visible Then ScreenRouter.StartForm.Close() : Pump(200)
            DialogAnswerer.Reset()
            Dim oFrm = ProgramFixture.ShowMainWindow()
            Assert.Contains("書類ファイルを一つ新規作成します", DialogAnswerer.Seen.Single())
            Assert.Equal(1, ScreenRouter.ListForm.DataSheet.MaxRows)
            Assert.Equal(AppStartup.GroupNames(1), oFrm.GroupLabel.Text)
            Assert.True(Screen.PrimaryScreen.Bounds.Contains(oFrm.Bounds), oFrm.Bounds.ToString())
            Using oCon As New SqliteConnection("Data Source=" & Path.Combine(qDir, "mib6x001.mdb"))
                oCon.Open()
                Using oCmd As New SqliteCommand("SELECT COUNT(*) FROM TblAax", oCon)
                    Assert.Equal(1L, CLng(oCmd.ExecuteScalar()))
                End Using
            End Using
            oFrm.Close() : Pump(200)
        Finally
            AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
            AppConfig.aZzc_SetMdb()
        End Try
    End Sub

    ' Single start: a second mib6.exe started while one runs is refused and ends by itself.
    <Fact>
    Public Sub SecondCopyIsRefused()
        Dim qTmp = NewFolder()
        Using oFst = StartProgram(qTmp)
            Try
                Dim dEnd = Now.AddSeconds(30)
                Do Until File.Exists(Path.Combine(qTmp, "mib6-" & Environment.UserName & ".lck")) OrElse Now > dEnd
                    Threading.Thread.Sleep(200)
                Loop
                Threading.Thread.Sleep(2000)
                Using oSnd = StartProgram(qTmp)
                    ' The refusal message closes itself after ten seconds, then the copy ends.
                    Assert.True(oSnd.WaitForExit(40000), "the second copy was not refused")
                End Using
                Assert.False(oFst.HasExited, "the first copy ended")
            Finally
                If Not oFst.HasExited Then oFst.Kill()
            End Try
        End Using
    End Sub

    ' Exit and next start: what Main saves after the main window closes (local file, mail body,
    ' registry) is what the next start's registry read and file loads bring back.
    <Fact>
    Public Sub ExitSaveIsLoadedByTheNextStart()
        ProgramFixture.StartTrial("hyp")
        ' The files are shared with the other tests: keep what was there and put it back after.
        Dim qFil = {AppStartup.LclFilePath, AppStartup.MalFilePath, MessageDialogs.q_AddYen(AppConfig.o1App.DbNotice) & "mib6xz06.glo"}
        Dim oOld = qFil.Select(Function(q) If(File.Exists(q), File.ReadAllBytes(q), Nothing)).ToArray()
        Try
            BillingLoader.Local.MailAddress = "user@example.test"
            BillingLoader.Local.MailPassword = "pa ss"
            BillingLoader.Local.TaxRate = 10
            AppStartup.q1MlxBody = "一行目" & vbCrLf & "二行目"
            AppConfig.o1App.nGrpNow = 2
            AppConfig.o1App.nMdiWin = 1
            AppConfig.o1App.MdiWidth = 1000
            ' The exit steps of Main, in its order.
            AppConfig.aZzc_BakResA("bak")
            Assert.True(BillingLoader.SaveFile("lcl", ""))
            Assert.True(BillingLoader.SaveFile("mal", ""))
            Assert.True(BillingLoader.SaveFile("z06", ""))
            AppStartup.aZza_RegSet(41)
            Assert.True(File.Exists(AppStartup.LclFilePath))

            ' The next start: defaults, registry, then the files.
            AppStartup.q1MlxBody = ""
            ProgramFixture.CallStart("aZza_Ini", 1)
            Assert.Equal(1, AppConfig.o1App.nGrpNow)
            ProgramFixture.CallStart("aZza_RegGet")
            AppConfig.o1App.Edition = "hyp"
            ProgramFixture.CallStart("aZza_Set")
            ProgramFixture.CallStart("aZza_Ini", 2)
            Assert.Equal("", BillingLoader.Local.MailAddress)
            Assert.True(BillingLoader.LoadFile("lcl", ""))
            Assert.True(BillingLoader.LoadFile("mal", ""))
            Assert.True(BillingLoader.LoadFile("z06", ""))
            Assert.Equal(2, AppConfig.o1App.nGrpNow)
            Assert.Equal(1, AppConfig.o1App.nMdiWin)
            Assert.Equal(1000, AppConfig.o1App.MdiWidth)
            Assert.Equal("user@example.test", BillingLoader.Local.MailAddress)
            Assert.Equal("pa ss", BillingLoader.Local.MailPassword)
            Assert.Equal(10D, CDec(BillingLoader.Local.TaxRate))
            Assert.Equal("一行目" & vbCrLf & "二行目", AppStartup.q1MlxBody)
        Finally
            For n = 0 To 2
                If oOld(n) Is Nothing Then File.Delete(qFil(n)) Else File.WriteAllBytes(qFil(n), oOld(n))
            Next
            AppConfig.o1App.nGrpNow = 1
            AppStartup.aZza_RegSet(41)
        End Try
    End Sub

    ' Trial screen, typed as a user would into a mib6.exe of its own: the first three wrong licence
    ' keys are refused with their message, the fourth ends the program (Main's LblEnd and End). The
    ' licence kind is never stored.
    <Fact>
    Public Sub FourthWrongLicenceKeyEndsTheProgram()
        Dim qHome = NewFolder()
        Using oPrc = StartProgram(qHome)
            Try
                AwaitWindow("『見積番 6.0』－「初期選択」", True)
                Xdo("key", "alt+l")
                For n = 1 To 4
                    Dim qTtl = If(n < 4, "■ ライセンスキー不正 ■", "■ 強制終了 ■")
                    Xdo("type", "1234-5678-900" & n)
                    Xdo("key", "alt+c")
                    AwaitWindow(qTtl, True)
                    Xdo("key", "Return")
                    AwaitWindow(qTtl, False)
                Next
                Assert.True(oPrc.WaitForExit(30000), "the program did not end")
            Finally
                If Not oPrc.HasExited Then oPrc.Kill()
            End Try
        End Using
        ' It stored its folder at the start, but no licence kind.
        Dim qReg = Path.Combine(qHome, ".mono/registry/CurrentUser/software/vb and vba program settings/mib6/")
        Assert.True(Directory.Exists(qReg & "zzz"))
        Assert.False(Directory.Exists(qReg & "app"))
    End Sub

    ' Trial screen: the site, purchase, edition and price buttons ask first (キャンセル opens
    ' nothing), then hand the page to the browser; with none on the PATH that fails with the
    ' code's message. The guide button starts mib6exp.exe; 終了 closes the screen with "end".
    <Fact>
    Public Sub TrialScreenSiteGuideAndQuitButtons()
        Dim qPth = Environment.GetEnvironmentVariable("PATH")
        Using oFrm As New TrialSelectionForm
            oFrm.Show() : Pump(300)
            Try
                Environment.SetEnvironmentVariable("PATH", NewFolder())
                DialogAnswerer.Reset()
                DialogAnswerer.Answer("キャンセル")
                oFrm.BtnSit1.PerformClick()
                Assert.Contains("ブラウザを起動してよろしいですか", DialogAnswerer.Seen.Single())
                For Each oBtn In {oFrm.BtnSit1, oFrm.BuyLicenseButton, oFrm.BtnSpe1, oFrm.BtnPrc1}
                    DialogAnswerer.Reset()
                    DialogAnswerer.Answer("ＯＫ", "ＯＫ")
                    ' The edition and price buttons are on the trial tab.
                    If oBtn Is oFrm.BtnSpe1 Then oFrm.BtnSel1.PerformClick()
                    oBtn.PerformClick()
                    Assert.Equal(2, DialogAnswerer.Seen.Count)
                    Assert.StartsWith("■ ブラウザ起動エラー ■", DialogAnswerer.Seen(1))
                Next
            Finally
                Environment.SetEnvironmentVariable("PATH", qPth)
            End Try
            ' The guide is installed beside the program.
            Dim qExp = Beside("mib6exp.exe")
            oFrm.BtnBak2.PerformClick()
            oFrm.BtnExp0.PerformClick()
            Dim nIds = Running(qExp)
            For Each nId In nIds
                Process.GetProcessById(nId).Kill()
            Next
            Assert.Single(nIds)
            AppStartup.FlowState = ""
            oFrm.BtnEnd1.PerformClick() : Pump(200)
            Assert.True(oFrm.IsDisposed)
        End Using
        Assert.Equal("end", AppStartup.FlowState)
    End Sub

    ' The program's registry values under section qSec.
    Private Shared Function RegValues(qSec As String) As String()
        Using oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\VB and VBA Program Settings\mib6\" & qSec)
            Return If(oKey Is Nothing, {}, oKey.GetValueNames().OrderBy(Function(q) q).ToArray())
        End Using
    End Function

    ' Start menu: ライセンス削除 in the trial (no licence file to delete). Declined at the second
    ' question it changes nothing; confirmed twice it deletes the local and mail files and the
    ' program's registry values but "ver", says the program ends and closes the menu with "end".
    <Fact>
    Public Sub LicenceRemovalDeletesTheFilesAndRegistryValues()
        ProgramFixture.StartTrial("hyp")
        Dim qFil = {AppStartup.LclFilePath, AppStartup.MalFilePath}
        Dim oOld = qFil.Select(Function(q) If(File.Exists(q), File.ReadAllBytes(q), Nothing)).ToArray()
        Try
            Assert.True(BillingLoader.SaveFile("lcl", "") And BillingLoader.SaveFile("mal", ""))
            For Each n In {11, 21, 31, 41}
                AppStartup.aZza_RegSet(n)
            Next
            Using oFrm As New StartupForm
                oFrm.Show() : Pump(300)
                DialogAnswerer.Reset()
                DialogAnswerer.Answer("ＯＫ", "キャンセル")
                oFrm.BtnLix1.PerformClick()
                Assert.Contains("本当に、ライセンスを削除してよろしいですか", DialogAnswerer.Seen(1))
                Assert.True(File.Exists(qFil(0)) And File.Exists(qFil(1)))
                Assert.Contains("knd", RegValues("app"))
                AppStartup.FlowState = ""
                DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ")
                oFrm.BtnLix1.PerformClick() : Pump(200)
                Assert.Contains("ライセンスを削除しました", DialogAnswerer.Seen(4))
                Assert.True(oFrm.IsDisposed)
            End Using
            Assert.Equal("end", AppStartup.FlowState)
            Assert.False(File.Exists(qFil(0)) Or File.Exists(qFil(1)))
            Assert.Equal({"ver"}, RegValues("app"))
            Assert.Equal({"app"}, RegValues("zzz"))
        Finally
            For n = 0 To 1
                If oOld(n) IsNot Nothing Then File.WriteAllBytes(qFil(n), oOld(n))
            Next
            AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
        End Try
    End Sub

    ' Start menu in the trial: 製品番号 is off and its screen doesn't open by itself; バージョン情報
    ' shows the trial edition; 終了 closes the menu with "end". The product number screen, which
    ' only the licensed kinds reach, refuses a number without the "516" head and keeps nothing.
    <Fact>
    Public Sub StartMenuVersionQuitAndProductNumber()
        ProgramFixture.StartTrial("ace")
        DialogAnswerer.Reset()
        DialogAnswerer.Answer("取消")
        Using oFrm As New StartupForm
            oFrm.Show() : Pump(500)
            Assert.Equal(1, DialogAnswerer.Pending)
            Assert.False(oFrm.BtnApn1.Enabled)
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("閉じる")
            oFrm.BtnVer1.PerformClick()
            Assert.Contains("『見積番エース 6.0・体験版』", DialogAnswerer.Seen.Single())
            AppStartup.FlowState = ""
            oFrm.BtnEnd1.PerformClick() : Pump(200)
            Assert.True(oFrm.IsDisposed)
        End Using
        Assert.Equal("end", AppStartup.FlowState)
        DialogAnswerer.Reset()
        AppConfig.o1App.AppTitle = ""
        WhenShown(Of WaitCursorDialog)(Function(f) True,
            Sub(oApn)
                oApn.TxtApn1.Text = "123-4567"
                DialogAnswerer.Answer("ＯＫ", "取消")
                oApn.BtnEnt1.PerformClick()
            End Sub)
        ScreenRouter.ShowScreen("apn1", "")
        Assert.Contains("製品番号は「516」で始まります", DialogAnswerer.Seen(0))
        Assert.Equal("", AppConfig.o1App.AppTitle)
    End Sub

End Class
