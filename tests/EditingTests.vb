Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Invoicing

' Editing a document (issue 13): detail rows, special rows, amounts and tax, memo lines, pages,
' unit prices, remarks pages, dates, numbering, postcodes, customer extras.
Public Class EditingTests

    ' The main window of a fresh hyper-edition trial, on the 明細入力 screen of a document.
    Private Shared Function OpenDetail() As MainForm
        ProgramFixture.StartTrial("hyp")
        Dim oMf = ProgramFixture.ShowMainWindow()
        oMf.ToolsItem4MenuItem.PerformClick()
        Application.DoEvents()
        Return oMf
    End Function

    Private Shared ReadOnly Property Aam As Sheet
        Get
            Return ScreenRouter.MediaForm.DataSheet
        End Get
    End Property

    <Fact>
    Public Sub Explore()
        Dim oMf = OpenDetail()
        Console.WriteLine("kind=" & AppStartup.AaaKind & " rows=" & Aam.MaxRows)
        SheetHelper.aXta_SetTxt(Aam, 3, 1, "ねじ", 1)
        SheetHelper.aXta_SetNum(Aam, 5, 1, "3")
        SheetHelper.aXta_SetNum(Aam, 7, 1, "105.5")
        SheetHelper.aXta_SetNum(Aam, 16, 1, "80")
        For c = 1 To 20
            Console.Write(c & "=" & SheetHelper.qXta_Get(Aam, c, 1, 1, False) & " | ")
        Next
        Console.WriteLine()
        For r = 6 To 22
            Console.WriteLine("aaf2 r" & r & " c4=" & SheetHelper.nXta_Cbo(ScreenRouter.FilterForm.DetailSheet, 4, r))
        Next
        For r = 1 To 18
            Console.WriteLine("aaf1 r" & r & " =" & SheetHelper.qXta_Get(ScreenRouter.FilterForm.GeneralSheet, 1, r, 1, False) & " cbo=" & SheetHelper.nXta_Cbo(ScreenRouter.FilterForm.GeneralSheet, 1, r))
        Next
        Console.WriteLine("cptfra=" & BillingLoader.Local.nCboCptFra & " ara=" & BillingLoader.Local.AraRateEnabled)
        For i = 1 To 9
            Console.WriteLine("prop" & i & "=" & AppStartup.AamPropTexts(i))
        Next
        Console.WriteLine("seen: " & String.Join(" // ", DialogAnswerer.Seen))
    End Sub

End Class
