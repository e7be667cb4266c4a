Imports System.Reflection
Imports System.Windows.Forms
Imports Invoicing

' The start menu's (fst2, StartupForm) maintenance jobs: group and network folder before the start,
' backups and restores, conversion of old data, forced update and the start's update checks, DB
' optimisation and the Anywhere setup screens, each through the menu's own buttons.
Public Class StartMenuTests

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sm-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ' The start menu as ScreenRouter.aZzb_Fst2 shows it, but not modal, once it has loaded.
    Private Shared Function ShowMenu() As StartupForm
        Dim oFrm As New StartupForm
        oFrm.Show()
        For n = 1 To 15
            Application.DoEvents() : Threading.Thread.Sleep(20)
        Next
        Return oFrm
    End Function

    ' A trial started with its databases in qDir (the program folder when none), and the start
    ' menu shown over it.
    Private Shared Function OpenMenu(Optional qDir As String = Nothing) As StartupForm
        ProgramFixture.StartTrial("hyp")
        If qDir IsNot Nothing Then
            AppConfig.o1App.DbNotice = MessageDialogs.q_AddYen(qDir)
            AppConfig.aZzc_SetMdb()
            Assert.True(BillingLoader.OpenMdbWithRetry(New GrapeCity.Win.Buttons.GcLabel))
        End If
        DialogAnswerer.Reset()
        Return ShowMenu()
    End Function

    Private Shared Sub CloseMenu(oFrm As StartupForm)
        oFrm.Dispose()
        AppConfig.o1App.DbNotice = MessageDialogs.q_AppPth(True)
        AppConfig.aZzc_SetMdb()
    End Sub

    ' Answers the next folder or file window (Mono's common dialog) with qPath as a user would pick
    ' it, then queues qThen for the message boxes after it.
    Private Shared Sub PickPath(qPath As String, ParamArray qThen() As String)
        Const nFld = BindingFlags.NonPublic Or BindingFlags.Instance
        OnModal(Function(f) f.GetType().Name = "DialogForm",
                Sub(f)
                    Dim oDlg = f.GetType().GetField("owner", nFld).GetValue(f)
                    Dim oBtn As FieldInfo = GetType(FolderBrowserDialog).GetField("okButton", nFld)
                    If TypeOf oDlg Is FolderBrowserDialog Then
                        CType(oDlg, FolderBrowserDialog).SelectedPath = qPath
                    Else
                        CType(GetType(FileDialog).GetField("fileNameComboBox", nFld).GetValue(oDlg), ComboBox).Text = qPath
                        oBtn = GetType(FileDialog).GetField("openSaveButton", nFld)
                    End If
                    DialogAnswerer.Answer(qThen)
                    CType(oBtn.GetValue(oDlg), Button).PerformClick()
                End Sub)
    End Sub

    ' Picks the row of the selection window (sel1) whose first column is qText and presses 決定;
    ' "" presses 取消.
    Private Shared Sub PickInSelection(qText As String)
        OnModal(Function(f) TypeOf f Is SelectionForm AndAlso (qText = "" OrElse CType(f, SelectionForm).SelectionSheet.Visible),
                Sub(f)
                    Dim oSel = CType(f, SelectionForm)
                    If qText = "" Then oSel.BtnEsc1.PerformClick() : Return
                    Dim oSht = oSel.SelectionSheet
                    For n = 1 To oSht.MaxRows
                        oSht.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, n - 1)
                        If oSht.CellText = qText Then SheetHelper.aXta_Mve(oSht, 1, n) : Exit For
                    Next
                    oSel.BtnEnt1.PerformClick()
                End Sub)
    End Sub

    Private Shared Function Reg(qKey As String) As String
        Dim qVal = ""
        Assert.True(MessageDialogs.b_Reg(1, "mib6", "app", qKey, qVal))
        Return qVal
    End Function

    ' 1. Group before the start: the selection shows the groups, the pick becomes the group the
    ' start opens and the one stored at exit; 取消 keeps it. The trial's single user leaves the
    ' network folder off.
    <Fact>
    Public Sub GroupChosenBeforeTheStart()
        Dim oFrm = OpenMenu()
        Try
            Assert.True(oFrm.BtnGrp1.Enabled)
            Assert.False(oFrm.BtnNtf1.Enabled)
            PickInSelection(AppStartup.GroupNames(3))
            oFrm.BtnGrp1.PerformClick()
            PickInSelection("")
            oFrm.BtnGrp1.PerformClick()
            Assert.Equal(3, AppConfig.o1App.nGrpNow)
            Assert.Equal(AppStartup.GroupNames(3), oFrm.GroupLabel.Text)
            AppStartup.aZza_RegSet(41)
            Assert.Equal("3", Reg("grp"))
        Finally
            AppConfig.o1App.nGrpNow = 1
            AppStartup.aZza_RegSet(41)
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 2. Manual backup copies the databases into the chosen folder; manual restore brings them
    ' back from there, and キャンセル at its last question copies nothing.
    <Fact>
    Public Sub ManualBackupAndRestoreGoThroughTheChosenFolder()
        Dim qDb = NewFolder(), qUsb = NewFolder()
        Dim oFrm = OpenMenu(qDb)
        Try
            DialogAnswerer.Answer("ＯＫ")
            PickPath(qUsb, "ＯＫ", "ＯＫ")
            oFrm.BtnBak1.PerformClick()
            Assert.Contains("手動バックアップを完了", DialogAnswerer.Seen.Last())
            Assert.True(File.Exists(Path.Combine(qUsb, "mib6x003.mdb")))

            File.Delete(Path.Combine(qDb, "mib6x003.mdb"))
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            PickPath(qUsb, "キャンセル")
            oFrm.BtnRes1.PerformClick()
            Assert.False(File.Exists(Path.Combine(qDb, "mib6x003.mdb")))
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            PickPath(qUsb, "ＯＫ", "ＯＫ")
            oFrm.BtnRes1.PerformClick()
            Assert.Contains("手動リストアを完了", DialogAnswerer.Seen.Last())
            Assert.True(File.Exists(Path.Combine(qDb, "mib6x003.mdb")))
        Finally
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 2. Automatic backup at exit (after a save) copies each database to .bak and stamps the day,
    ' which the registry keeps; within the chosen interval it is not repeated. The menu's
    ' automatic restore says so when there is no backup, and otherwise copies the backups back.
    <Fact>
    Public Sub AutomaticBackupAtExitAndAutomaticRestore()
        Dim qDb = NewFolder()
        Dim oFrm = OpenMenu(qDb)
        Try
            Assert.True(oFrm.BtnRex1.Enabled)
            DialogAnswerer.Answer("ＯＫ")
            oFrm.BtnRex1.PerformClick()
            Assert.Contains("自動バックアップしたＤＢファイルが存在しません", DialogAnswerer.Seen.Single())

            AppConfig.o1App.UpdateLevel = 0
            BillingLoader.Local.nCboBakAuto = 2                    'every 3 days
            Assert.True(BillingLoader.SaveFile("ini", ""))
            AppConfig.aZzc_BakResA("bak")
            Assert.True(File.Exists(Path.Combine(qDb, "mib6x003.bak")))
            Assert.Equal(MessageDialogs.n_Dte("now"), AppConfig.o1App.UpdateLevel)
            AppStartup.aZza_RegSet(41)
            Assert.Equal(AppConfig.o1App.UpdateLevel.ToString(), Reg("upd"))
            File.Delete(Path.Combine(qDb, "mib6x003.bak"))
            AppConfig.aZzc_BakResA("bak")
            Assert.False(File.Exists(Path.Combine(qDb, "mib6x003.bak")))

            File.Delete(Path.Combine(qDb, "mib6x002.mdb"))
            DialogAnswerer.Reset()
            DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ")
            oFrm.BtnRex1.PerformClick()
            Assert.Contains("本日に自動バックアップ", DialogAnswerer.Seen(1))
            Assert.Contains("自動リストア（復元）を完了", DialogAnswerer.Seen(2))
            Assert.True(File.Exists(Path.Combine(qDb, "mib6x002.mdb")))
        Finally
            AppConfig.o1App.UpdateLevel = 0
            AppStartup.aZza_RegSet(41)
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 3. Conversion: a folder without a 4.0/5.0 database is reported by name and the user is
    ' asked for another; キャンセル ends it with the databases untouched.
    <Fact>
    Public Sub ConversionReportsAFolderWithoutOldData()
        Dim qDb = NewFolder(), qOld = NewFolder()
        Dim oFrm = OpenMenu(qDb)
        Try
            Dim dStamp = File.GetLastWriteTimeUtc(Path.Combine(qDb, "mib6x001.mdb"))
            PickPath(qOld, "キャンセル")
            oFrm.ConvertButton.PerformClick()
            Assert.Contains("「" & qOld & "」フォルダには、旧『見積番』のファイルが存在しません", DialogAnswerer.Seen.Single())
            Assert.Equal(dStamp, File.GetLastWriteTimeUtc(Path.Combine(qDb, "mib6x001.mdb")))
            Assert.Equal("いずれかのボタンをクリックしてください。", oFrm.StatusLabel.Text)
        Finally
            CloseMenu(oFrm)
        End Try
    End Sub

    ' Runs qSql on the SQLite file qFile with the values oVals as @p0, @p1, … and returns its first value.
    Private Shared Function Sql(qFile As String, qSql As String, ParamArray oVals() As Object) As Object
        Using oCon As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & qFile), oCmd = oCon.CreateCommand()
            oCon.Open()
            oCmd.CommandText = qSql
            For n = 0 To oVals.Length - 1 : oCmd.Parameters.AddWithValue("@p" & n, oVals(n)) : Next
            Return oCmd.ExecuteScalar()
        End Using
    End Function

    ' An old-format table in qFile with the columns qCols as the converter reads them (q… text, the
    ' others numbers; '' or 0 where no value is given) and one row of oVals.
    Private Shared Sub OldTable(qFile As String, qTbl As String, qCols As String, ParamArray oVals() As Object)
        Dim qCol = qCols.Split(" "c)
        Sql(qFile, "CREATE TABLE " & qTbl & " (" & String.Join(",", qCol.Select(Function(c) c & If(c.StartsWith("q"), " ntext DEFAULT ''", " int DEFAULT 0"))) & ")")
        Sql(qFile, "INSERT INTO " & qTbl & " (" & String.Join(",", qCol.Take(oVals.Length)) & ") VALUES (" & String.Join(",", oVals.Select(Function(v, n) "@p" & n)) & ")", oVals)
    End Sub

    ' 3. Conversion of 4.0 data with masters: it runs past the hidden rate conversion screen to its
    ' message, and the group name, the master and the document are in the new databases.
    <Fact>
    Public Sub ConversionOfOldDataWithMasters()
        Dim qDb = NewFolder(), qOld = NewFolder()
        Dim qMas = Path.Combine(qOld, "mib40x00.mdb"), qIdu = "000000000001"
        OldTable(qMas, "grp", "qIdu lSs qGrp", qIdu, 1, "旧グループ")
        OldTable(qMas, "cop", "qIdu lSs qSty qCop1 qCop2 qCop3 qCop4 qCop5 qCop6 qCop7 qCop8 qCop9", qIdu, 1, "旧スタイル")
        OldTable(qMas, "ctg", "qIdu lKnd qCtg", qIdu, 1, "旧カテゴリ")
        OldTable(qMas, "mas", "qIdu lKnd lCtg lRowS qClp", qIdu, 301, 1, 1, "001" & vbTab & "旧品名")
        OldTable(Path.Combine(qOld, "mib40x01.mdb"), "doc", "qIdu qAnken cMnyInc cMnyNon cMnyTax lAamPgeS lDteUpd qOboe1 qOboe2 " &
                 "lDteEra lTaxKnd cTaxRat lPx3 lCop lAamLin lNebGen lNebAra lRsl lSuuKta lTnkKta lKinKta lRitKta qNbr qZip qAdr1 qAdr2 " &
                 "qNme1 qNme2 qNme3 qClpAaoMit qClpAaoUke qClpAaoNou qClpAaoSei qClpAaoRyo qClpAaoTyu qClpAaoZyu qClpAaoSon qClpAamPrp " &
                 "qClpAamHin1 qClpAamHin2 qClpAamSuu qClpAamTni qClpAamTnk qClpAamKin qClpAamTek qClpAamHyo qClpAamGenTnk " &
                 "qClpAamGenKin qClpAamAraTnk qClpAamAraKin qClpAamAraRit qClpAab", qIdu, "旧案件", 10800, 0, 0, 0, 0, "", "", 0, 2)
        Dim oFrm = OpenMenu(qDb)
        Try
            PickPath(qOld, "ＯＫ", "ＯＫ")
            oFrm.ConvertButton.PerformClick()
            Assert.Contains("コンバージョン失敗数： 0", DialogAnswerer.Seen.Last())
            Assert.Contains("軽微なエラー数： 0", DialogAnswerer.Seen.Last())
            Assert.StartsWith("旧グループ", BillingLoader.Ini.qClpGrp)
            Assert.Contains("旧品名", CStr(Sql(Path.Combine(qDb, "mib6x000.mdb"), "SELECT qClpDiv FROM TblMas WHERE nKnd=@p0 AND nCtg=@p1 AND nMasDivSs=@p2", CInt(AppConfig.MasKnd.aNor), 1, 1)))
            Assert.Equal(10800D, Sql(Path.Combine(qDb, "mib6x001.mdb"), "SELECT jSumInc FROM TblAax WHERE qAnken=@p0", "旧案件"))
            ' Old tax kind 2 (one of 1 to 3) becomes 消費税種類 1, as in the 5.0 conversion.
            Assert.Equal(1, CInt(Sql(Path.Combine(qDb, "mib6x001.mdb"), "SELECT nCboTaxKnd FROM TblAax WHERE qAnken=@p0", "旧案件")))
            ' The old files are closed again: this process holds none of them open.
            Dim oLs As New ProcessStartInfo("ls", "-l /proc/" & Process.GetCurrentProcess().Id & "/fd") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using oPrc = Process.Start(oLs)
                Assert.DoesNotContain(qOld, oPrc.StandardOutput.ReadToEnd())
            End Using
        Finally
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 4. Forced update and the start's update and dictionary checks with no network (web requests
    ' go to a port on this machine where nothing listens): キャンセル does nothing, ＯＫ ends in the
    ' "could not update" message with the menu still open; the checks find nothing, start nothing
    ' and download nothing.
    <Fact>
    Public Sub UpdatesFailCleanlyWithoutTheNetwork()
        Dim oLsn As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oLsn.Start()
        Dim nPort = CType(oLsn.LocalEndpoint, Net.IPEndPoint).Port
        oLsn.Stop()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & nPort)
        Dim oFrm = OpenMenu()
        Try
            DialogAnswerer.Answer("キャンセル")
            oFrm.BtnUpd1.PerformClick()
            DialogAnswerer.Answer("ＯＫ", "ＯＫ")
            oFrm.BtnUpd1.PerformClick()
            Assert.Equal(3, DialogAnswerer.Seen.Count)
            Assert.Contains("更新できませんでした", DialogAnswerer.Seen(2))
            Assert.True(oFrm.Visible)

            Assert.False(MessageDialogs.b_Upx(1, "mib6", "6.0.7.01", "mib6.exe", "『見積番』", AppStartup.UpxBaseUrl, AppStartup.UpxFileName, ""))
            Assert.False(MessageDialogs.b_Upx(2, "mib6", "6.0.7.01", "mib6.exe", "『見積番』", AppStartup.UpxBaseUrl, AppStartup.UpxFileName, ""))
            Assert.Equal(0, ProgramFixture.CallStart("nZza_ZipAdrUpd", AppStartup.UpyBaseUrl, AppStartup.UpyFileName, MessageDialogs.q_AppPth(True), 0, ""))
            Assert.Empty(Directory.GetFiles(MessageDialogs.q_AppPth(True), "zip*"))
            Assert.Equal(3, DialogAnswerer.Seen.Count)
        Finally
            Net.WebRequest.DefaultWebProxy = Nothing
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 5. DB optimisation: キャンセル does nothing; ＯＫ hands the database folder (its name holds a
    ' space) to dbx1.exe beside the program, which compacts the databases there: the one whose
    ' print layout row was deleted gets smaller and still opens.
    <Fact>
    Public Sub DbOptimisationCompactsTheDatabases()
        Dim qDb = Directory.CreateDirectory(Path.Combine(NewFolder(), "db folder")).FullName
        Dim oFrm = OpenMenu(qDb)
        Dim qMdb = Path.Combine(qDb, "mib6x000.mdb")
        Try
            Sql(qMdb, "DELETE FROM TblPrs")
            Dim nLen = New FileInfo(qMdb).Length
            Beside("dbx1.exe")
            DialogAnswerer.Answer("キャンセル", "ＯＫ", "ＯＫ")
            oFrm.BtnPak1.PerformClick()
            oFrm.BtnPak1.PerformClick()
            Assert.Equal(3, DialogAnswerer.Seen.Count)
            Assert.Contains("ＤＢファイル最適化を終了しました", DialogAnswerer.Seen.Last())
            Assert.Equal("いずれかのボタンをクリックしてください。", oFrm.StatusLabel.Text)
            Assert.True(New FileInfo(qMdb).Length < nLen)
            Assert.True(BillingLoader.OpenMdbWithRetry(New GrapeCity.Win.Buttons.GcLabel))
        Finally
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 5. Anywhere: off in the trial, and its licence step refuses any licence file, so the
    ' service stays unusable and no licence copy is kept.
    <Fact>
    Public Sub AnywhereLicenceIsRefused()
        Dim oFrm = OpenMenu()
        Dim qLic = Path.Combine(NewFolder(), AppStartup.DkoLicenseFileName)
        Try
            Assert.False(oFrm.AnywhereButton.Enabled)
            File.WriteAllText(qLic, "H" & vbCrLf & "20991231")
            OnModal(Function(f) TypeOf f Is FourthStepDialog,
                    Sub(f)
                        PickPath(qLic, "ＯＫ")
                        CType(f, FourthStepDialog).BtnLic1.PerformClick()
                        CType(f, FourthStepDialog).BtnClo1.PerformClick()
                    End Sub)
            ScreenRouter.ShowScreen("fst4", "")
            Assert.Contains("不正ファイル", DialogAnswerer.Seen.Single())
            Assert.False(AppConfig.IsDkoUsable())
            Assert.False(File.Exists(MessageDialogs.q_AppPth(False) & AppStartup.DkoFolderPath & AppStartup.DkoLicenseFileName))
        Finally
            CloseMenu(oFrm)
        End Try
    End Sub

    ' 2. Automatic restore: a master file that can't be copied back is reported instead of the
    ' completion message, and the other master files are still brought back.
    <Fact>
    Public Sub AutomaticRestoreReportsAFailedCopy()
        Dim qDb = NewFolder()
        Dim oFrm = OpenMenu(qDb)
        Try
            AppConfig.o1App.UpdateLevel = 0
            BillingLoader.Local.nCboBakAuto = 2                    'every 3 days
            AppConfig.aZzc_BakResA("bak")
            File.WriteAllText(Path.Combine(qDb, "mib6xm9998.bak"), "a")
            File.WriteAllText(Path.Combine(qDb, "mib6xm9999.bak"), "b")
            ' Folders stand where its copy goes (Mono copies onto a folder into it), so it fails.
            Directory.CreateDirectory(Path.Combine(qDb, "mib6xm9998.msx", "mib6xm9998.bak"))
            DialogAnswerer.Answer("ＯＫ", "ＯＫ", "ＯＫ")
            oFrm.BtnRex1.PerformClick()
            Assert.Contains("自動リストア（復元）中に、エラーがありました", DialogAnswerer.Seen(2))
            Assert.True(File.Exists(Path.Combine(qDb, "mib6xm9999.msx")))
        Finally
            AppConfig.o1App.UpdateLevel = 0
            AppStartup.aZza_RegSet(41)
            CloseMenu(oFrm)
        End Try
    End Sub

End Class
