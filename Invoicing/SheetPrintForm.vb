Option Strict Off
Option Explicit On

Public Class SheetPrintForm

    Private Sub SheetPrintForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        XtaPrf1.Visible = False
        XtaIti1.Visible = False
        XtaZik1.Visible = False
        XtaBil1.Visible = False

        a_FrmHid(Me)

        ' Only the sheet matching q0Lnk is filled from qClp; any other value leaves all four
        ' sheets untouched.
        Select Case q0Lnk
            Case "iti"

                SheetHelper.aXta_SetClpFlx(XtaIti1, 1, 1, XtaIti1.MaxColumns, XtaIti1.MaxRows, PrintComposer.Settings.qClp, 1, False)
                SheetHelper.aXta_PrfSet(XtaIti1, PrintComposer.Settings.qClp)

            Case "zik"
                SheetHelper.aXta_SetClpFlx(XtaZik1, 1, 1, XtaZik1.MaxColumns, XtaZik1.MaxRows, PrintComposer.Settings.qClp, 1, False)
                SheetHelper.aXta_PrfSet(XtaZik1, PrintComposer.Settings.qClp)

            Case "bil"
                SheetHelper.aXta_SetClpFlx(XtaBil1, 1, 1, XtaBil1.MaxColumns, XtaBil1.MaxRows, PrintComposer.Settings.qClp, 1, False)
                SheetHelper.aXta_PrfSet(XtaBil1, PrintComposer.Settings.qClp)

            Case "prf"
                ' Only this one customer name gets the extra list on XtaPrf1.
                Select Case AppStartup.CustomerName
                    Case "株式会社サンプル工業"
                        ' Indexes 0 and 10 stay unset; entries 1 to 9 are filled, and 9 is passed
                        ' with them.
                        Dim c(10) As String

                        c(1) = "すごく細い"
                        c(2) = "細い"
                        c(3) = "少し細い"
                        c(4) = "普通"
                        c(5) = "少し太い"
                        c(6) = "太い"
                        c(7) = "すごく太い"

                        c(8) = "0.18mm"
                        c(9) = "0.25mm"

                        SheetHelper.aXta_SetCboA(XtaPrf1, 1, 6, 1, 7, c, 9, False)
                End Select

                SheetHelper.aXta_SetClpFlx(XtaPrf1, 1, 1, XtaPrf1.MaxColumns, XtaPrf1.MaxRows, PrintComposer.Settings.qClp, 1, False)
                SheetHelper.aXta_PrfSet(XtaPrf1, PrintComposer.Settings.qClp)
        End Select
    End Sub

    Private Sub SheetPrintForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' All work is done in Load, so the form closes as soon as it is first shown. It closes
        ' through DialogResult: Mono ignores Close while a window manager still keeps the caller
        ' (another modal form) active, which left the print waiting on this hidden form.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
