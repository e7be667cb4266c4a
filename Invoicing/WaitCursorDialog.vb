''' <summary>
''' Product number entry (apn1). The number is kept in o1App.AppTitle and stored in the registry
''' through aZza_RegSet(61). Only a number that starts with ApnHeader ("516") is accepted.
''' </summary>
Public Class WaitCursorDialog

#Region "Constants"

    Private Const z2FrmTtl As String = "製品番号"

#End Region

#Region "Form"

    Private Sub WaitCursorDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)                                                        'hidden

        ApplyFormStyle(Me, XplBak1, True, z2FrmTtl)                         'ﾌｫｰﾑ/枠色設定/ﾀｲﾄﾙ

    End Sub

    Private Sub WaitCursorDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' The stored number is shown so that a registered user sees it and can correct it.
        TxtApn1.Text = AppConfig.o1App.AppTitle
        TxtApn1.Focus()
        TxtApn1.SelectAll()

        a_FrmCtr(Me, False)

        ' The router opens this screen with the wait cursor; it goes back to normal once the form
        ' is ready for input.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region "Button"

    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click

        If bApn_SetDat() = False Then Exit Sub                             'データセット

        Me.Close()

    End Sub

    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click

        ' Nothing is stored on this path.
        Me.Close()

    End Sub

#End Region

#Region "Private"

    ''' <summary>
    ''' Checks the typed number and stores it. Returns False, with the form left open, when the
    ''' number does not start with ApnHeader.
    ''' </summary>
    Private Function bApn_SetDat() As Boolean

        Dim qApn As String = ""

        bApn_SetDat = False

        ' Surrounding blanks are dropped before the check and before the number is stored.
        qApn = TxtApn1.Text.Trim()

        If MessageDialogs.q_StrLft(qApn, Len(AppStartup.ApnHeader), 0) <> AppStartup.ApnHeader Then
            q0Msg = "製品番号が正しくありません。" & vbCrLf & vbCrLf _
                  & "製品番号は「" & AppStartup.ApnHeader & "」で始まります。ご確認のうえ、入力してください。"
            q0Ttl = "■ 製品番号 ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            TxtApn1.Focus()
            TxtApn1.SelectAll()
            Exit Function
        End If

        AppConfig.o1App.AppTitle = qApn
        AppStartup.aZza_RegSet(61)

        q0Msg = "製品番号を登録しました。"
        q0Ttl = "■ 製品番号 ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        bApn_SetDat = True

    End Function

#End Region

End Class
