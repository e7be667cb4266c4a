''' <summary>
''' Anywhere service, copy step (fst5). The router has already set o1App.DkoPath to the chosen
''' drive plus "\DokoMib6\". Running it makes that folder, puts the licence kept by the fourth step
''' into it, and hands the copy of the program over to the Anywhere tool (DkoExeName) in the
''' program folder. A failure in any step is reported and the form stays open.
''' </summary>
Public Class FifthStepDialog

#Region "Constants"

    Private Const z2FrmTtl As String = "どこでも『見積番』の作成"

#End Region

#Region "Form"

    Private Sub FifthStepDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)                                                        'hidden

        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)                         'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ

    End Sub

    Private Sub FifthStepDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        TxtPth1.Text = AppConfig.o1App.DkoPath                              '作成先

        a_FrmCtr(Me, False)

        ' The router opens this screen with the wait cursor; it goes back to normal once the form
        ' is ready for input.
        Me.Cursor = System.Windows.Forms.Cursors.Default
        BtnEnt1.Focus()

    End Sub

#End Region

#Region "Button"

    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click

        If bFs5_Exe() Then Me.Close()                                      '作成

    End Sub

    Private Sub BtnMan1_Click(sender As Object, e As EventArgs) Handles BtnMan1.Click

        AppConfig.OpenSiteInBrowser(True, AppStartup.DkoManualUrl)         '説明ページ

    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click

        Me.Close()

    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Returns True once the Anywhere tool has been started with the program folder and the
    ''' target folder. Returns False when the user cancels or a step fails.
    ''' </summary>
    Private Function bFs5_Exe() As Boolean

        Dim bExi As Boolean = False
        Dim nErr As Integer = 0
        Dim qErr As String = ""
        Dim qDst As String = AppConfig.o1App.DkoPath
        Dim qLic As String = MessageDialogs.q_AppPth(False) & AppStartup.DkoFolderPath & AppStartup.DkoLicenseFileName

        bFs5_Exe = False

        q0Msg = "「" & qDst & "」に、どこでも『見積番』を作成します。" & vbCrLf & vbCrLf & "よろしいですか？"
        q0Ttl = "■ どこでも『見積番』 ■"
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then Exit Function

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' 1. The target folder.
        If MessageDialogs.b_FolMak(qDst, nErr, qErr) = False Then GoTo bFs5_Exe_Err

        ' 2. The licence kept by the fourth step, when there is one.
        If MessageDialogs.b_Dir1(qLic, bExi, nErr, qErr) = False Then GoTo bFs5_Exe_Err
        If bExi Then
            If MessageDialogs.b_FilCpy(True, qLic, qDst & AppStartup.DkoLicenseFileName, nErr, qErr) = False Then GoTo bFs5_Exe_Err
        End If

        ' 3. The Anywhere tool copies the program from the program folder into the target folder.
        Try
            System.Diagnostics.Process.Start(MessageDialogs.q_AppPth(True) & AppStartup.DkoExeName _
                                            , """" & MessageDialogs.q_AppPth(False) & """ """ & qDst & """")
        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Err() reflects the exception caught here, so its number and text describe the launch
            ' failure.
            With Err()
                q0Msg = "どこでも『見積番』の作成ソフト（" & AppStartup.DkoExeName & "）の起動中にエラーがありました。" & vbNewLine & vbNewLine & _
                    "エラー内容(" & .Number & ")： " & .Description
                q0Ttl = "■ 起動エラー ■"
                n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
            End With
            Exit Function
        End Try

        Me.Cursor = System.Windows.Forms.Cursors.Default

        ' Recorded with the path; aZza_RegSet(31) stores both after the start menu closes.
        AppConfig.o1App.DkoExpanded = True

        q0Msg = "どこでも『見積番』の作成を開始しました。" & vbCrLf & vbCrLf & "作成先：" & qDst
        q0Ttl = "■ どこでも『見積番』 ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        bFs5_Exe = True
        Exit Function

bFs5_Exe_Err:
        Me.Cursor = System.Windows.Forms.Cursors.Default
        q0Msg = "どこでも『見積番』の作成先「" & qDst & "」へ書き込めませんでした。" & vbCrLf & vbCrLf & _
                "エラー内容(" & nErr & ")： " & qErr
        q0Ttl = "■ ファイルエラー ■"
        n0Dmy = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

    End Function

#End Region

End Class
