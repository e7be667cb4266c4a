Public Class StartupForm2

    Private Sub StartupForm2_Load(sender As System.Object, _
                          e As System.EventArgs) Handles Me.Load

        MessageDialogs.a_FrmHid(Me)              'フォームの非表示
    End Sub

    Private Sub StartupForm2_Shown(sender As Object, _
                           e As System.EventArgs) Handles MyBase.Shown

        ' Closes as soon as it is first shown, so it only lives through Load and Shown; through
        ' DialogResult, as Mono ignores Close while a window manager keeps the caller active.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
