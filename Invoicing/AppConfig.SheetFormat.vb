' Applies settings from the billing header, local options and the format form's grid to the detail
' form's data sheet. The settings cover layout and borders, key handling, numeric column formats,
' and column visibility, captions and text formats. Numeric formatting is built in two passes:
' digit counts and input flags are first read from fixed rows of the format form into arrays
' indexed by target column, and those arrays are then applied to the detail sheet. The three
' formatting routines clear MessageDialogs.b0Evt while they work and set it to True when they
' finish, not back to the value it held on entry.
Partial Friend Module AppConfig
    '******************************************************************************
    '******************************************************************************
    Public Sub FormatLayout(ByVal bRedRaw As Boolean, ByVal bCls As Boolean, ByVal bPge As Boolean, ByVal bTaxNon As Boolean)
        ' Cleared for the whole layout pass and set to True at the end, whatever it held before.
        MessageDialogs.b0Evt = False
        With ScreenRouter.DetailForm.DataSheet
            ' Redraw is turned off and back on only when bRedRaw is True; when it is False, the
            ' sheet's Redraw state is left as the caller set it.
            If bRedRaw Then .Redraw = False
            ' Protection is switched on every call, whatever the flags.
            .Protect = True
            ' The three optional steps run in a fixed order (class, page, then tax columns), each
            ' only when its flag is True.
            If bCls Then FormatClassSheet()
            If bPge Then FormatPageSheet()
            If bTaxNon Then HideTaxColumns()
            ' The hair-thin dark gray border on all edges is drawn on every call, after the
            ' optional steps. Its far corner uses 22 and o1Max.nAamRowS - 1, so the bordered area
            ' follows that value each time the layout is refreshed.
            .SetBorder(New GrapeCity.Win.ElTabelleSheet.Range(0, 0, 22, o1Max.nAamRowS - 1), New GrapeCity.Win.ElTabelleSheet.BorderLine(System.Drawing.Color.DarkGray, GrapeCity.Win.ElTabelleSheet.BorderLineStyle.Hair), GrapeCity.Win.ElTabelleSheet.Borders.All)
            If bRedRaw Then .Redraw = True
        End With
        MessageDialogs.b0Evt = True
    End Sub
    '******************************************************************************
    Public Sub ConfigureKeyboard()
        With ScreenRouter.DetailForm.DataSheet
            ' ProcessTabKey mirrors bChkAamTab directly, so calling this again after the setting
            ' changes is enough to update it.
            If BillingLoader.Local.bChkAamTab Then
                .ProcessTabKey = True
            Else
                .ProcessTabKey = False
            End If
            ' With entry enabled, Return maps to EditNextCell and Shift+Return to EditLinefeed.
            ' When entry is disabled, both shortcuts are removed by key, so neither key carries
            ' these actions.
            If BillingLoader.Local.AamEntryEnabled Then
                .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Return, GrapeCity.Win.ElTabelleSheet.KeyAction.EditNextCell))
                .ShortCuts.Add(New GrapeCity.Win.ElTabelleSheet.ShortCut(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Return, GrapeCity.Win.ElTabelleSheet.KeyAction.EditLinefeed))
            Else
                .ShortCuts.Remove(System.Windows.Forms.Keys.Return) : .ShortCuts.Remove(System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Return)
            End If
        End With
    End Sub
    '******************************************************************************
    Public Sub FormatNumbers()
        MessageDialogs.b0Evt = False
        ' Both arrays are indexed by the detail sheet column they will format (0 to 21). Slots
        ' that are never filled stay at 0 and False.
        Dim cInp1(21) As Boolean
        Dim nKeta(21) As Integer
        Dim o As Integer = 0
        With ScreenRouter.FormatForm
            ' Only rows 7, 9, 10, 12 and 16 to 22 are read, and each row feeds column row minus 2;
            ' for example, row 9 feeds column 7. Other rows are skipped, and if MaxRows is below
            ' 22, the later columns keep 0 and False.
            For o = 7 To .DetailSheet.MaxRows
                Select Case o
                    Case 7
                        ' Column 4 of the row gives the digit setting as the returned value minus
                        ' one (a return of 3 gives 2), and column 5 gives the input flag.
                        nKeta(5) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(5) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 9
                        nKeta(7) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(7) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 10
                        nKeta(8) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(8) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 12
                        nKeta(10) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(10) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 16
                        nKeta(14) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(14) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 17
                        nKeta(15) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(15) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 18
                        nKeta(16) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(16) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 19
                        nKeta(17) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(17) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 20
                        nKeta(18) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(18) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 21
                        nKeta(19) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(19) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                    Case 22
                        nKeta(20) = SheetHelper.nXta_Cbo(.DetailSheet, 4, o) - 1 : cInp1(20) = SheetHelper.bXta_Get(.DetailSheet, 5, o)
                End Select
            Next
        End With
        ' Eleven columns are formatted, each with a range from minus the limit to plus the limit.
        ' Columns 8, 17 and 19 take the amount digits and limit; the rest take the quantity ones.
        With ScreenRouter.DetailForm
            ' For example, with KetaQuantityLimit at 9999, column 5 accepts -9999 to 9999 and uses
            ' nKeta(5) and cInp1(5) taken from format row 7.
            o = 5 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 7 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 8 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaAmount, nKeta(o), AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, True, False, 1)
            o = 10 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 14 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 15 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 16 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 17 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaAmount, nKeta(o), AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, True, False, 1)
            o = 18 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
            o = 19 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaAmount, nKeta(o), AppStartup.KetaAmountLimit * -1, AppStartup.KetaAmountLimit, False, True, False, 1)
            o = 20 : SheetHelper.aXta_FmtNum(.DataSheet, o, -1, True, cInp1(o), AppStartup.KetaQuantity, nKeta(o), AppStartup.KetaQuantityLimit * -1, AppStartup.KetaQuantityLimit, False, True, False, 1)
        End With
        MessageDialogs.b0Evt = True
    End Sub
    '******************************************************************************
    Public Sub FormatTextColumns()
        MessageDialogs.b0Evt = False
        With ScreenRouter.DetailForm.DataSheet
            ' Each optional column is hidden when its header Use flag is False. Columns 1, 2, 4, 6
            ' and 7 are not touched here and keep whatever Hidden state they already had.
            .Columns(3).Hidden = Not BillingLoader.Header.bAamHin2Use
            .Columns(5).Hidden = Not BillingLoader.Header.bAamTni1Use
            .Columns(8).Hidden = Not BillingLoader.Header.bAamTekUse
            .Columns(9).Hidden = Not BillingLoader.Header.bAamSuu2Use
            .Columns(10).Hidden = Not BillingLoader.Header.bAamTni2Use
            .Columns(11).Hidden = Not BillingLoader.Header.bAamOboeUse
            ' Both tax columns depend on the single bAamTax1Use flag, and both are also hidden
            ' when Features.bTax is off.
            .Columns(12).Hidden = (Not BillingLoader.Header.bAamTax1Use) Or (Features.bTax = False)
            .Columns(13).Hidden = (Not BillingLoader.Header.bAamTax1Use) Or (Features.bTax = False)
            ' Not binds tighter than Or, so this reads as (Not bAamHyoUse) Or (bCost = False).
            ' Columns 14 to 19 are therefore shown only when both their own flag and
            ' Features.bCost are True.
            .Columns(14).Hidden = Not BillingLoader.Header.bAamHyoUse Or (Features.bCost = False)
            .Columns(15).Hidden = Not BillingLoader.Header.bAamGenTUse Or (Features.bCost = False)
            .Columns(16).Hidden = Not BillingLoader.Header.bAamGenKUse Or (Features.bCost = False)
            .Columns(17).Hidden = Not BillingLoader.Header.bAamAraTUse Or (Features.bCost = False)
            .Columns(18).Hidden = Not BillingLoader.Header.bAamAraKUse Or (Features.bCost = False)
            .Columns(19).Hidden = Not BillingLoader.Header.bAamAraRUse Or (Features.bCost = False)

        End With
        With ScreenRouter.DetailForm.DataSheet
            ' Captions are copied from the header strings for columns 1 to 19, whether the column
            ' is hidden or not, so a column that is shown later already carries its caption.
            .ColumnHeaders(1).Caption = BillingLoader.Header.qAamPrp
            .ColumnHeaders(2).Caption = BillingLoader.Header.qAamHin1
            .ColumnHeaders(3).Caption = BillingLoader.Header.qAamHin2
            .ColumnHeaders(4).Caption = BillingLoader.Header.qAamSuu1
            .ColumnHeaders(5).Caption = BillingLoader.Header.qAamTni1
            .ColumnHeaders(6).Caption = BillingLoader.Header.qAamTnk
            .ColumnHeaders(7).Caption = BillingLoader.Header.qAamKin
            .ColumnHeaders(8).Caption = BillingLoader.Header.qAamTek
            .ColumnHeaders(9).Caption = BillingLoader.Header.qAamSuu2
            .ColumnHeaders(10).Caption = BillingLoader.Header.qAamTni2
            .ColumnHeaders(11).Caption = BillingLoader.Header.qAamOboe
            .ColumnHeaders(12).Caption = BillingLoader.Header.qAamTax1
            .ColumnHeaders(13).Caption = BillingLoader.Header.qAamTax2
            .ColumnHeaders(14).Caption = BillingLoader.Header.qAamHyo
            .ColumnHeaders(15).Caption = BillingLoader.Header.qAamGenT
            .ColumnHeaders(16).Caption = BillingLoader.Header.qAamGenK
            .ColumnHeaders(17).Caption = BillingLoader.Header.qAamAraT
            .ColumnHeaders(18).Caption = BillingLoader.Header.qAamAraK
            .ColumnHeaders(19).Caption = BillingLoader.Header.qAamAraR
        End With
        With ScreenRouter.DetailForm
            ' The column numbers passed here run one above the matching ColumnHeaders index; for
            ' example, Hin1 has header 2 and text column 3, and FormatNumbers pairs its columns
            ' the same way. Each column gets its header's Ime flag, with 60 and False as the
            ' remaining arguments.
            SheetHelper.aXta_FmtTxt(.DataSheet, 3, -1, BillingLoader.Header.bAamHin1Ime, 60, False)
            SheetHelper.aXta_FmtTxt(.DataSheet, 4, -1, BillingLoader.Header.bAamHin2Ime, 60, False)
            SheetHelper.aXta_FmtTxt(.DataSheet, 6, -1, BillingLoader.Header.bAamTni1Ime, 60, False)
            SheetHelper.aXta_FmtTxt(.DataSheet, 9, -1, BillingLoader.Header.bAamTekIme, 60, False)
            SheetHelper.aXta_FmtTxt(.DataSheet, 11, -1, BillingLoader.Header.bAamTni2Ime, 60, False)
            SheetHelper.aXta_FmtTxt(.DataSheet, 12, -1, BillingLoader.Header.bAamOboeIme, 60, False)
        End With
        ' As in the other formatting routines, the flag is set to True here regardless of its
        ' value on entry.
        MessageDialogs.b0Evt = True
    End Sub

    '******************************************************************************

End Module
