' The launcher (setup1): setup1.exe starts the program named on the first line of setup.lst.
Public Class LauncherTests

    ' Copies setup1.exe into a folder of its own and runs it there under Mono, as a user would.
    Private Shared Function RunLauncher(qDir As String) As Integer
        Dim qBin As String = AppDomain.CurrentDomain.BaseDirectory
        For Each qFil In Directory.GetFiles(qBin, "setup1.exe*").Concat(Directory.GetFiles(qBin, "System.*.dll"))
            File.Copy(qFil, Path.Combine(qDir, Path.GetFileName(qFil)))
        Next
        Dim oInf As New ProcessStartInfo("mono", "setup1.exe") With {.WorkingDirectory = qDir, .UseShellExecute = False}
        Using oPrc = Process.Start(oInf)
            Assert.True(oPrc.WaitForExit(60000), "setup1 did not close")
            Return oPrc.ExitCode
        End Using
    End Function

    Private Shared Function NewFolder() As String
        Dim qDir = Path.Combine(Path.GetTempPath(), "setup1-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(qDir)
        Return qDir
    End Function

    <Fact>
    Public Sub StartsTheProgramNamedInSetupLst()
        Dim qDir = NewFolder()
        ' The program's name is Japanese, so the list must be read as Shift-JIS.
        Dim qScr = Path.Combine(qDir, "見積起動.sh")
        File.WriteAllText(qScr, "#!/bin/sh" & vbLf & "touch ""$(dirname ""$0"")/started""" & vbLf)
        Process.Start("chmod", "+x """ & qScr & """").WaitForExit()
        File.WriteAllText(Path.Combine(qDir, "setup.lst"), "見積起動.sh" & vbCrLf & "second line" & vbCrLf,
                          System.Text.Encoding.GetEncoding("shift_jis"))

        Assert.Equal(0, RunLauncher(qDir))

        Dim qMrk = Path.Combine(qDir, "started")
        Dim dEnd = Now.AddSeconds(20)
        Do Until File.Exists(qMrk) OrElse Now > dEnd
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(qMrk), "the program named in setup.lst was not started")
    End Sub

    <Fact>
    Public Sub ClosesWithoutSetupLst()
        Dim qDir = NewFolder()
        ' With no list the launcher just closes.
        Assert.Equal(0, RunLauncher(qDir))
    End Sub

End Class
