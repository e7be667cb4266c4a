' Loads one saved document from the Access database and spreads its fields over the sheets of
' FormatForm, CoverForm, DetailForm and RemarksForm; it also loads the newest bill row for
' CurrentBill.qBilId into CurrentBill. Each loader opens a connection through AccessDb.bMdb_Open
' and reads a single row. In LoadAaxDocument the values are copied into local buffers and the
' connection is closed before any sheet is written. Errors reach the caller through the ByRef
' nRetErr/qRetErr pair, and the Boolean result is False on any failure. During a document load,
' MessageDialogs.b0Evt is held False and is restored on every exit path.
Imports GrapeCity.Win.PlusPak
Imports GrapeCity.Win.ElTabelleSheet
Imports System.Runtime.InteropServices

Partial Module BillingLoader

    ''' <summary>
    ''' Returns True only when the record was found and all four forms were filled. A missing record
    ''' or too many detail rows gives nRetErr -1 with a message, and an exception gives the Err
    ''' number and description. Every exit passes through RtnNow.
    ''' </summary>
    Private Function LoadAaxDocument(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        ' b0Evt stays False for the whole load and is set back to True at RtnNow, whether the load
        ' succeeds or fails.
        MessageDialogs.b0Evt = False
        LoadAaxDocument = False
        Dim nRowMax As Integer = 0 'SheetMax
        Dim nRowMaxAar As Integer = 0 'SheetMax
        Dim nSwk As Integer = 0 'Swk
        Dim nSwk1 As Integer = 0 'Swk
        Dim nSwk3 As Integer = 0 'Swk
        Dim qSwkAaf1() As String
        Dim qSwkAao1() As String
        Dim qSwkAam1() As String
        Dim qClpAaf2 As String = ""
        Dim qClpAao2 As String = ""
        Dim qClpAar As String = ""
        Dim qIdzAax As String = ""
        Dim qSQL As String = ""
        Dim bFound As Boolean = False
        Dim oCmd As OleDb.OleDbCommand = Nothing
        Dim oCon As OleDb.OleDbConnection = Nothing
        Dim oRec As OleDb.OleDbDataReader = Nothing
        ' Static, so it keeps its value across calls. It is cleared only after a successful load,
        ' so the one-time combo list and RemarksSheet sizing run again after any call that failed
        ' before success.
        Static IsLoaded As Boolean = True
        With ListForm
            ' The record key is taken from ListForm.DataSheet through qXta_Idz with argument 0.
            qIdzAax = SheetHelper.qXta_Idz(.DataSheet, 0)
        End With
        ' Buffers are read from index 1, matching the sheet rows and columns they feed; index 0 is
        ' left unused. qSwkAam1 indexes 2 through 23 map to DataSheet columns of the same number.
        ReDim qSwkAaf1(FormatForm.GeneralSheet.MaxRows + 1), qSwkAao1(CoverForm.CustomerSheet.MaxRows + 1), qSwkAam1(24)
        ' OleDb binds ? placeholders by position, so the name given to AddWithValue is only a
        ' label.
        qSQL = "SELECT * FROM TblAax WHERE [qIdz]=?;"
        Try
            oCon = New OleDb.OleDbConnection
            oCmd = New OleDb.OleDbCommand
            '
            'テーブル：MST：メイン　レコード取得
            If AccessDb.bMdb_Open(oCon, FileNames(o1App.nGrpNow), "<DB_PASSWORD>", nRetErr, qRetErr) = False Then
                GoTo RtnNow
            End If
            With oCmd
                .Connection = oCon
                .CommandText = qSQL
                .CommandType = CommandType.Text
                ' If() passes an empty string instead of Nothing, so the parameter always carries
                ' a value.
                .Parameters.AddWithValue("@qIdz", If(qIdzAax, ""))
                oRec = .ExecuteReader
                With oRec
                    ' Only the first matching row is read; bFound records whether there was one.
                    If .Read Then
                        qSwkAaf1(1) = oRec.Item("qAnken")
                        qSwkAaf1(2) = oRec.Item("qOboe1")
                        qSwkAaf1(3) = oRec.Item("qOboe2")
                        qSwkAaf1(4) = oRec.Item("qBilId")
                        qSwkAaf1(5) = oRec.Item("bChkEra")
                        qSwkAaf1(6) = oRec.Item("nCboTaxKnd")
                        qSwkAaf1(7) = oRec.Item("nCboTaxFra")
                        qSwkAaf1(8) = oRec.Item("dRteTax")
                        qSwkAaf1(9) = oRec.Item("nCboFraKnd")
                        qSwkAaf1(10) = oRec.Item("nCboFraMny")
                        qSwkAaf1(11) = oRec.Item("nSelPrf")
                        qSwkAaf1(12) = oRec.Item("bChkSirCop")
                        qSwkAaf1(13) = oRec.Item("nSelCop")
                        qSwkAaf1(14) = oRec.Item("nAamRowS")
                        qSwkAaf1(15) = oRec.Item("nAamAddS")
                        qSwkAaf1(16) = oRec.Item("bChkNebGen")
                        qSwkAaf1(17) = oRec.Item("bChkNebAra")
                        qSwkAaf1(18) = oRec.Item("nCboRsl")
                        qSwkAaf1(19) = oRec.Item("nCboInn")
                        ' The qClp values are whole blocks of text that are later pasted into a
                        ' sheet range by aXta_SetClpFlx.
                        qClpAaf2 = oRec.Item("qClpAaf2")
                        qSwkAao1(1) = oRec.Item("qNbr")
                        qSwkAao1(2) = oRec.Item("qZip")
                        qSwkAao1(3) = oRec.Item("qAdr1")
                        qSwkAao1(4) = oRec.Item("qAdr2")
                        qSwkAao1(5) = oRec.Item("qAdr3")
                        qSwkAao1(6) = oRec.Item("qNme1")
                        qSwkAao1(7) = oRec.Item("qNme2")
                        qSwkAao1(8) = oRec.Item("qNme3")
                        qSwkAao1(9) = oRec.Item("qTel")
                        qSwkAao1(10) = oRec.Item("qMal")
                        qSwkAao1(11) = oRec.Item("qUrl")
                        qSwkAao1(12) = oRec.Item("qOboeAao")
                        qClpAao2 = oRec.Item("qClpAao2")
                        ' Stored count of detail rows. It bounds the paste into DataSheet and is
                        ' checked against o1Max.nAamRowS before anything is written there.
                        nRowMax = oRec.Item("nClpAamRowS")
                        qSwkAam1(2) = oRec.Item("qClpAamPrp")
                        qSwkAam1(3) = oRec.Item("qClpAamHin1")
                        qSwkAam1(4) = oRec.Item("qClpAamHin2")
                        qSwkAam1(5) = oRec.Item("qClpAamSuu1")
                        qSwkAam1(6) = oRec.Item("qClpAamTni1")
                        qSwkAam1(7) = oRec.Item("qClpAamTnk")
                        qSwkAam1(8) = oRec.Item("qClpAamKin")
                        qSwkAam1(9) = oRec.Item("qClpAamTek")
                        qSwkAam1(10) = oRec.Item("qClpAamSuu2")
                        qSwkAam1(11) = oRec.Item("qClpAamTni2")
                        qSwkAam1(12) = oRec.Item("qClpAamOboe")
                        qSwkAam1(13) = oRec.Item("qClpAamTax1")
                        qSwkAam1(14) = oRec.Item("qClpAamTax2")
                        qSwkAam1(15) = oRec.Item("qClpAamHyo")
                        qSwkAam1(16) = oRec.Item("qClpAamGenTnk")
                        qSwkAam1(17) = oRec.Item("qClpAamGenKin")
                        qSwkAam1(18) = oRec.Item("qClpAamAraTnk")
                        qSwkAam1(19) = oRec.Item("qClpAamAraKin")
                        qSwkAam1(20) = oRec.Item("qClpAamAraRte")
                        qSwkAam1(21) = oRec.Item("qClpAamExt1")
                        qSwkAam1(22) = oRec.Item("qClpAamExt2")
                        qSwkAam1(23) = oRec.Item("qClpAamExt3")
                        nRowMaxAar = oRec.Item("nClpAarRowS")
                        qClpAar = oRec.Item("qClpAar")
                        ' LoadSheetClip gets the reader while it is still on the current row, so
                        ' the call must come before .Close.
                        LoadSheetClip(oRec)
                        bFound = True
                    End If
                    .Close()
                End With
                .Dispose()
            End With
            With oCon
                .Close()
                .Dispose()
            End With
            ' The connection is already closed here, so a missing record leaves every form
            ' untouched.
            If Not bFound Then
                nRetErr = -1
                qRetErr = "該当するデータが見つかりません。"
                GoTo RtnNow
            End If
            '
            With FormatForm
                .GeneralSheet.Redraw = False
                ' The combo list for column 1, rows 18 to 19, is filled from MarkTexts only while
                ' IsLoaded is still True.
                If IsLoaded Then
                    SheetHelper.aXta_SetCboA(.GeneralSheet, 1, 18, 1, 19, MarkTexts, 0, False)
                End If
                ' Each row is written according to the cell kind that qXta_Cel reports. "chk"
                ' becomes a Boolean, "cbo" a combo index, and "num" is set as is. "lbl" stores an
                ' index as a tag together with display text, and anything else is written as
                ' trimmed text.
                For nSwk1 = 1 To .GeneralSheet.MaxRows
                    Select Case SheetHelper.qXta_Cel(.GeneralSheet, 1, nSwk1, True)
                        Case "chk"
                            SheetHelper.aXta_SetBol(.GeneralSheet, 1, nSwk1, MessageDialogs.b_Cchg(qSwkAaf1(nSwk1)))
                        Case "cbo"
                            SheetHelper.aXta_SetCbo(.GeneralSheet, 1, nSwk1, MessageDialogs.n_Cchg(qSwkAaf1(nSwk1)))
                        Case "num"
                            SheetHelper.aXta_SetNum(.GeneralSheet, 1, nSwk1, qSwkAaf1(nSwk1))
                        Case "lbl"
                            nSwk3 = MessageDialogs.n_Cchg(qSwkAaf1(nSwk1))
                            ' RowHeaders is zero-based, so row nSwk1 uses header nSwk1 - 1; row
                            ' 11, for example, reads header 10. The caption decides which lookup
                            ' supplies the label text for the index.
                            Select Case .GeneralSheet.RowHeaders(nSwk1 - 1).Caption
                                Case "印刷書式"
                                    SheetHelper.aXta_SetTag(.GeneralSheet, 1, nSwk1, nSwk3, AppConfig.GetProfileName(nSwk3))
                                Case "自社情報"
                                    SheetHelper.aXta_SetTag(.GeneralSheet, 1, nSwk1, nSwk3, CompanyStyles(nSwk3).qStl)
                            End Select
                        Case Else
                            SheetHelper.aXta_SetTxt(.GeneralSheet, 1, nSwk1, qSwkAaf1(nSwk1).TrimEnd(), 1)
                    End Select
                Next nSwk1

                ' For one specific CustomerName, the tax kind on row 6 is forced to combo index 2,
                ' overriding the stored value, and the cell at Position(0, 5) is then disabled.
                Select Case CustomerName
                    Case "長沼商事株式会社"
                        Dim oXta As Sheet
                        Local.TaxKindIndex = 2
                        SheetHelper.aXta_SetCbo(.GeneralSheet, 1, 6, Local.TaxKindIndex)
                        oXta = .GeneralSheet
                        oXta.CellPosition = New Position(0, 5)
                        oXta.CellEnabled = False
                        oXta = Nothing
                End Select

                .GeneralSheet.Redraw = True
                ' The detail block is pasted over columns 1 to MaxColumns - 1 and over every row
                ' of DetailSheet.
                SheetHelper.aXta_SetClpFlx(.DetailSheet, 1, 1, .DetailSheet.MaxColumns - 1, .DetailSheet.MaxRows, qClpAaf2, 1, False)
            End With 'End FormatForm
            '------------------------------------------------------------

            '
            'テーブル：Aao1：芯　レイアウト：Xta=Xta　印字
            With CoverForm
                .CustomerSheet.Redraw = False
                For nSwk1 = 1 To .CustomerSheet.MaxRows
                    ' TrimEnd removes trailing padding from the stored fixed-width text before it
                    ' is shown.
                    SheetHelper.aXta_SetTxt(.CustomerSheet, 1, nSwk1, qSwkAao1(nSwk1).TrimEnd, 1)
                Next nSwk1
                .CustomerSheet.Redraw = True
                ' Document text is pasted into columns 1 to 9; the PDF attachment box is cleared
                ' so no earlier attachment name remains.
                SheetHelper.aXta_SetClpFlx(.DocumentTextSheet, 1, 1, 9, .DocumentTextSheet.MaxRows, qClpAao2, 1, False)
                .PdfAttachmentBox.Text = ""
            End With 'End CoverForm
            '------------------------------------------------------------

            '
            'テーブル：Aam1：明細　レイアウト：Xta=Xta　印字
            With DetailForm
                .DataSheet.Redraw = False
                'Aam磨き
                If nRowMax > o1Max.nAamRowS Then
                    nRetErr = -1
                    qRetErr = "明細行数が、最大明細行数をオーバーしています。" & vbCrLf & vbCrLf & _
                                 "下位エディションに変更されたか、体験版の可能性があります。"
                    GoTo RtnNow
                End If
                ' The layout is applied first, and the stored columns are then pasted over it.
                AppConfig.FormatLayout(False, True, True, True)
                If nRowMax > 0 Then
                    ' Each column from 2 to 23 gets its own string from qSwkAam1, pasted over rows
                    ' 1 to nRowMax. When nRowMax is 0, nothing is pasted.
                    For nSwk = 2 To 23
                        SheetHelper.aXta_SetClpFlx(.DataSheet, nSwk, 1, nSwk, nRowMax, qSwkAam1(nSwk), 1, True)
                    Next nSwk
                End If

                AppConfig.FormatNumbers()

                AppConfig.FormatPropertyRange(DetailForm.DataSheet, 1, nRowMax)

                ' n1ActRowAam is the next free detail row, capped at the maximum. With a maximum
                ' of 50, nRowMax 10 gives 11, while nRowMax 50 gives 50.
                Select Case nRowMax
                    Case Is >= o1Max.nAamRowS : n1ActRowAam = o1Max.nAamRowS
                    Case Else : n1ActRowAam = nRowMax + 1
                End Select
                .DataSheet.Redraw = True
            End With 'End DetailForm
            '------------------------------------------------------------

            'テーブル：Aar1：飛伝　レイアウト：Xta=Xta　印字
            With RemarksForm
                .RemarksSheet.Redraw = False
                If IsLoaded = True Then
                    ' The row count is sized once. For example, nAamRowS 100, nAamMin 20 and
                    ' nAarOneRowS 3 give (100 \ 20) * 3 = 15. Integer division drops any
                    ' remainder.
                    .RemarksSheet.MaxRows = (o1Max.nAamRowS \ o1Max.nAamMin) * o1Max.nAarOneRowS
                End If

                ' Column 2 is cleared on every load so that remarks from a previous document do
                ' not survive when the new one has fewer rows.
                SheetHelper.aXta_Cls(.RemarksSheet, 2, 1, 2, .RemarksSheet.MaxRows, False)

                If nRowMaxAar > 0 Then
                    SheetHelper.aXta_SetClpFlx(.RemarksSheet, 2, 1, 2, nRowMaxAar, qClpAar, 1, False)
                End If
                ' This uses the same capping rule as n1ActRowAam, but the limit is the sheet's
                ' current MaxRows.
                Select Case nRowMaxAar
                    Case Is >= .RemarksSheet.MaxRows : n1ActRowAar = .RemarksSheet.MaxRows
                    Case Else : n1ActRowAar = nRowMaxAar + 1
                End Select
                .RemarksSheet.Redraw = True
            End With 'End RemarksForm
            '------------------------------------------------------------
        Catch oEx As Exception
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If oRec IsNot Nothing Then oRec.Close()
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If oCon IsNot Nothing Then oCon.Dispose()
            GoTo RtnNow
        End Try
        ' Reached only on success, so the one-time setup guarded by IsLoaded is skipped from now
        ' on.
        IsLoaded = False
        LoadAaxDocument = True
RtnNow:
        MessageDialogs.b0Evt = True
    End Function

    ''' <summary>
    ''' Fills CurrentBill from the TblBil row for CurrentBill.qBilId. Rows are ordered by nDtePrc
    ''' descending and only the first is read, so the row with the greatest nDtePrc wins. When no
    ''' row matches, CurrentBill is left unchanged but the result is still True.
    ''' </summary>
    Private Function LoadBillRecord(Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Boolean
        LoadBillRecord = False
        Dim qSQL As String = ""
        Dim oCmd As OleDb.OleDbCommand = Nothing
        Dim oCon As OleDb.OleDbConnection = Nothing
        Dim oRec As OleDb.OleDbDataReader = Nothing

        Try
            qSQL = "SELECT * FROM TblBil WHERE [qBilId]=? ORDER BY [nDtePrc]DESC;"

            oCon = New OleDb.OleDbConnection
            oCmd = New OleDb.OleDbCommand
            'テーブル：MST：メイン
            If AccessDb.bMdb_Open(oCon, FileNames(o1App.nGrpNow), "<DB_PASSWORD>", nRetErr, qRetErr) = False Then
                GoTo RtnNow
            End If

            With oCmd
                .Connection = oCon
                .CommandText = qSQL
                .CommandType = CommandType.Text
                ' If() keeps the parameter non-null when qBilId is Nothing.
                .Parameters.AddWithValue("@qBilId", If(CurrentBill.qBilId, ""))
                oRec = .ExecuteReader
                If oRec.Read Then
                    CurrentBill.qIdz = oRec.Item("qIdz")
                    CurrentBill.qClpSel = oRec.Item("qClpSel")
                    CurrentBill.qClpAao1 = oRec.Item("qClpAao1")
                    CurrentBill.nSelCop = oRec.Item("nSelCop")
                    CurrentBill.nDteBil = oRec.Item("nDteBil")
                    CurrentBill.qClpAao2 = oRec.Item("qClpAao2")
                    CurrentBill.qClpMnyHed = oRec.Item("qClpMnyHed")
                    ' CStr converts the field before TrimEnd removes trailing padding from the
                    ' number text.
                    CurrentBill.qMnyNum = CStr(oRec.Item("qMnyNum")).TrimEnd
                    CurrentBill.jMnyZan = oRec.Item("jMnyZan")
                    CurrentBill.jMnyOth = oRec.Item("jMnyOth")
                    CurrentBill.jMny3 = oRec.Item("jMny3")
                    CurrentBill.jMny4 = oRec.Item("jMny4")
                    CurrentBill.jMny5 = oRec.Item("jMny5")
                    CurrentBill.jMny6 = oRec.Item("jMny6")
                    CurrentBill.jMny7 = oRec.Item("jMny7")
                    CurrentBill.jMnySum = oRec.Item("jMnySum")
                    CurrentBill.nDtePrc = oRec.Item("nDtePrc")
                    CurrentBill.nSelS = oRec.Item("nSelS")
                    CurrentBill.jInnMny = oRec.Item("jInnMny")
                    CurrentBill.jInnAdj = oRec.Item("jInnAdj")
                    CurrentBill.jInnNxt = oRec.Item("jInnNxt")
                    CurrentBill.qInnOboe = oRec.Item("qInnOboe")
                End If
                oRec.Close()
                .Dispose()
            End With
            With oCon
                .Close()
                .Dispose()
            End With
        Catch oEx As Exception
            ' On an exception the Err number and description are returned, whatever has been
            ' opened is released, and the result stays False.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            If oRec IsNot Nothing Then oRec.Close()
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If oCon IsNot Nothing Then oCon.Dispose()
            GoTo RtnNow
        End Try
        LoadBillRecord = True
RtnNow:
    End Function
End Module
