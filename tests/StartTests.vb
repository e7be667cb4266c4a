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
    ' shows and group 1's database holds.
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
            Assert.Equal(1, ScreenRouter.SearchForm.DataSheet.MaxRows)
            Assert.Equal(AppStartup.GroupNames(1), oFrm.GroupLabel.Text)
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
        Dim qBin = AppDomain.CurrentDomain.BaseDirectory
        Dim qTmp = NewFolder()
        Dim oStart = Function()
                         Dim oInf As New ProcessStartInfo("mono", "mib6.exe") With {.WorkingDirectory = qBin, .UseShellExecute = False}
                         oInf.EnvironmentVariables("TMPDIR") = qTmp
                         oInf.EnvironmentVariables("HOME") = qTmp
                         Return Process.Start(oInf)
                     End Function
        Using oFst = oStart()
            Try
                Dim dEnd = Now.AddSeconds(30)
                Do Until File.Exists(Path.Combine(qTmp, "mib6-" & Environment.UserName & ".lck")) OrElse Now > dEnd
                    Threading.Thread.Sleep(200)
                Loop
                Threading.Thread.Sleep(2000)
                Using oSnd = oStart()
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

End Class
