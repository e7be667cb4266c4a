''' <summary>
''' Anywhere service, licence step (fst4). Opened from the start menu while IsDkoUsable is False.
''' The user reads the service page (DkoManualUrl) or registers the licence file (dko1.lic) bought
''' for the service. A file that b_Dko1Lod accepts, with a known edition key and a date not yet
''' passed, sets o1App.nDkoUse and is kept under the program folder's DkoFolderPath for the copy
''' made in the fifth step; any other file is refused and nothing changes.
''' </summary>
Public Class FourthStepDialog

#Region "Constants"

    Private Const z2FrmTtl As String = "どこでも『見積番』の準備"

#End Region

#Region "Form"

    Private Sub FourthStepDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)                                                        'hidden

        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)                         'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ

    End Sub

    Private Sub FourthStepDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        a_FrmCtr(Me, False)

        ' The router opens this screen with the wait cursor; it goes back to normal once the form
        ' is ready for input.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        BtnLic1.Focus()

    End Sub

#End Region

#Region "Button"

    Private Sub BtnLic1_Click(sender As Object, e As EventArgs) Handles BtnLic1.Click

        ' The form closes only after a licence has been accepted; the caller then asks
        ' IsDkoUsable again and opens the fifth step.
        If bFs4_Lic() Then Me.Close()

    End Sub

    Private Sub BtnMan1_Click(sender As Object, e As EventArgs) Handles BtnMan1.Click

        AppConfig.OpenSiteInBrowser(True, AppStartup.DkoManualUrl)         '説明ページ

    End Sub

    Private Sub BtnClo1_Click(sender As Object, e As EventArgs) Handles BtnClo1.Click

        Me.Close()

    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Reads the licence file the user picks. Returns True only when the licence is accepted and
    ''' kept; every refusal is reported and leaves o1App unchanged.
    ''' </summary>
    Private Function bFs4_Lic() As Boolean

        Dim nErr As Integer = 0
        Dim nUsr As Integer = 0
        Dim qErr As String = ""
        Dim qFil As String = ""
        Dim qFol As String = ""
        Dim qKey As String = ""

        bFs4_Lic = False

        Using oDlg As New System.Windows.Forms.OpenFileDialog
            oDlg.Title = "ライセンスファイルの指定"
            oDlg.Filter = "ライセンスファイル (" & AppStartup.DkoLicenseFileName & ")|" & AppStartup.DkoLicenseFileName & "|すべてのファイル (*.*)|*.*"
            oDlg.FileName = AppStartup.DkoLicenseFileName
            If oDlg.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Function
            qFil = oDlg.FileName
        End Using

        ' The same rule as CheckAnywhereLicense: the key names one of the four editions and the
        ' date loaded with it must be today or later.
        If MessageDialogs.b_Dko1Lod(qFil, qKey, nUsr, nErr, qErr) = False Then
            q0Msg = "指定のファイルは、どこでも『見積番』のライセンスファイルとして読み込めませんでした（不正ファイル）。"
            If qErr <> "" Then q0Msg = q0Msg & vbCrLf & vbCrLf & "エラー内容(" & nErr & ")： " & qErr
            q0Ttl = "■ 使用不可 ■"
            n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            Exit Function
        End If
        Select Case qKey
            Case "H", "h", "A", "a", "L", "l", "B", "b"
            Case Else
                q0Msg = "指定のファイルは、どこでも『見積番』のライセンスファイルではありません（不正ファイル）。"
                q0Ttl = "■ 使用不可 ■"
                n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
                Exit Function
        End Select
        If nUsr < MessageDialogs.n_Dte("now") Then
            q0Msg = "どこでも『見積番』の使用期限外です。"
            q0Ttl = "■ 使用不可 ■"
            n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            Exit Function
        End If

        ' The licence is kept beside the program as "<program folder>\DokoMib6\dko1.lic", not as
        ' "<program folder>\dko1.lic", which would turn this copy itself into an Anywhere copy at
        ' the next start.
        qFol = MessageDialogs.q_AppPth(False) & AppStartup.DkoFolderPath
        If MessageDialogs.b_FolMak(qFol, nErr, qErr) = False _
        OrElse MessageDialogs.b_FilCpy(True, qFil, qFol & AppStartup.DkoLicenseFileName, nErr, qErr) = False Then
            q0Msg = "ライセンスファイルを保存できませんでした。" & vbCrLf & vbCrLf & _
                    "エラー内容(" & nErr & ")： " & qErr
            q0Ttl = "■ ファイルエラー ■"
            n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            Exit Function
        End If

        AppConfig.o1App.nDkoUse = nUsr                                      '使用期限

        q0Msg = "どこでも『見積番』のライセンスを登録しました。"
        q0Ttl = "■ どこでも『見積番』 ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        bFs4_Lic = True

    End Function

#End Region

End Class
