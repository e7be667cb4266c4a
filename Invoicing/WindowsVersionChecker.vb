' Start-up check of the Windows version the program is made for.
Module WindowsVersionChecker

    ''' <summary>
    ''' True when the program runs on a Windows version from jVerL to jVerH (major.minor, e.g.
    ''' 5.1 to 10.0) with a build number from nBldL to nBldH. Otherwise, when bMsg is set, the user
    ''' is told which systems qNme runs on (qOsx) and where to ask (qUrl), and the result is False.
    ''' On a system other than Windows (Mono on Linux) there is no Windows version to check, and
    ''' the result is True.
    ''' </summary>
    Public Function bSrt_WinVer(ByVal jVerL As Decimal, ByVal jVerH As Decimal, _
            ByVal nBldL As Integer, ByVal nBldH As Integer, _
            ByVal qNme As String, ByVal qOsx As String, _
            ByVal bMsg As Boolean, ByVal qUrl As String) As Boolean

        Dim oOs As OperatingSystem = Environment.OSVersion
        Dim jVer As Decimal = 0D
        Dim nBld As Integer = 0

        bSrt_WinVer = True

        ' Only Windows NT reports a Windows version.
        If oOs.Platform <> PlatformID.Win32NT Then Exit Function

        MessageDialogs.q0Dmy = MessageDialogs.q_OsVer(jVer)
        nBld = oOs.Version.Build

        If jVer >= jVerL AndAlso jVer <= jVerH AndAlso nBld >= nBldL AndAlso nBld <= nBldH Then Exit Function

        bSrt_WinVer = False

        If bMsg Then
            MessageDialogs.q0Msg = qNme & "は、このバージョンのWindowsでは稼働できません。" & vbCrLf & vbCrLf & _
                                   "稼働対象ＯＳ： " & qOsx & vbCrLf & _
                                   "ご使用のＯＳ： " & oOs.VersionString & vbCrLf & vbCrLf & _
                                   "お問い合わせ： " & qUrl
            MessageDialogs.q0Ttl = "■ 稼働対象外ＯＳ ■"
            MessageDialogs.n0Dmy = MessageDialogs.n_MsgBox(4, MessageDialogs.q0Msg, MessageDialogs.q0Ttl, 30, True)
        End If

    End Function

End Module
