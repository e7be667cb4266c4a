' Prepares and fills the detail grid on DetailForm, moves its rows and the ListForm rows to and
' from delimited Shift_JIS text files, and runs the master-file dialogs. FormatClassSheet,
' FormatPageSheet and HideTaxColumns set column formats, page labels and which tax columns are
' visible. The export and import routines go through only the visible detail columns, so one
' column choice governs both. SelectCategory returns a category to CallMaster, EditMaster and
' aZzc_MasReg through Master.nCtg; those routines then call LoadFile, SaveFile and ShowScreen on
' the shared Master state. Page labels written by FormatPageSheet are what bZzc_AamPgeTop detects.
Option Strict Off
Option Explicit On

Imports Invoicing.SheetHelper
Imports Invoicing.MessageDialogs

Partial Module AppConfig

    ''' <summary>
    ''' Returns the 1-based row of the lowest row in RemarksForm.RemarksSheet whose second column has
    ''' text, or 0 when that column is empty in every row.
    ''' </summary>
    Public Function nZzc_AarRowS() As Integer

        Dim nRet As Integer = 0
        Dim n As Integer = 0
        Dim o As Integer = 0

        With RemarksForm
            aXta_DoEvents(.RemarksSheet)
            With .RemarksSheet

                ' LastDataPosition.Row is 0-based and Position takes a 0-based row, so adding 1
                ' here and subtracting 1 below makes n a 1-based row number.
                o = .LastDataPosition.Row + 1

                For n = o To 1 Step -1

                    ' Moving CellPosition to read each cell leaves the sheet's current cell on the
                    ' last row checked.
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, n - 1)
                    If .CellText <> "" Then
                        nRet = n
                        Exit For
                    End If

                Next
            End With
        End With

        If nRet < 1 Then nRet = 0
        Return nRet

    End Function

    ''' <summary>
    ''' Returns the chosen category, -1 for the all-categories entry, or 0 when the dialog is left
    ''' without a choice.
    ''' </summary>
    Public Function SelectCategory(ByVal bAll As Boolean) As Integer
        '/ ********************************************************************************
        '/ * 機能     : 選択処理
        '/ * 構文     : Function SelectCategory(ByVal bAll As Boolean) As Integer
        '/ ********************************************************************************
        Dim nRet As Integer = 0

        ResetSelection()

        Selection.Kind = "ctg"
        ' Passing the current Local.Category preselects the category chosen last time, because a
        ' successful pick is stored back into Local.Category below.
        Selection.Selection = Local.Category
        Selection.bAll = bAll

        ShowScreen("sel1", "")

        With Selection
            ' Exiting here returns 0. CallMaster, EditMaster and aZzc_MasReg treat 0 as a cancel
            ' and skip to their cleanup label.
            If .IsEntered = False Then
                Exit Function
            End If

            Select Case .Selection
                ' The entry one past nCtgS stands for all categories. It returns -1
                ' without changing Local.Category.
                Case (o1Max.nCtgS + 1)

                    nRet = -1

                Case Else
                    nRet = .Selection
                    Local.Category = nRet
            End Select

        End With

        Return nRet

    End Function

    ''' <summary>
    ''' Builds the master file path from Master.nKnd. nCtg only matters for kinds 3001 to 3999.
    ''' bRetExi is passed by reference to b_Dir1, so whatever b_Dir1 sets reaches the caller.
    ''' </summary>
    Public Function BuildMasterFilePath(ByVal nCtg As Integer, ByRef bRetExi As Boolean) As String
        '/ ********************************************************************************
        '/ * 機能     : マスタファイル取得文字列取得処理
        '/ * 構文     : Function BuildMasterFilePath(ByVal nCtg As Integer, ByRef bRetExi As Boolean) As String
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim qRet As String = ""
        Dim qKnd As String = ""

        With Master

            Select Case .nKnd
                Case 3001 To 3999
                    '取引先マスタの場合

                    qKnd = .nKnd.ToString
                    ' Adding 1000 keeps categories 0 to 999 at four digits, so taking the last
                    ' three gives a fixed-width suffix. For kind 3001 and category 5, "1005"
                    ' yields "005" and qKnd becomes "3001005".
                    qKnd = qKnd & q_StrRit((nCtg + 1000).ToString, 3, 0)

                Case Else
                    qKnd = .nKnd.ToString
            End Select

        End With

        ' No separator is inserted, so DbNotice is joined directly to the file name, giving for
        ' example DbNotice followed by mib6xm3001005.msx.
        qRet = o1App.DbNotice & "mib6xm" & qKnd & ".msx"
        ' b_Dir1's own return value is discarded. The path is returned whether or not the file
        ' exists.
        b0Dmy = b_Dir1(qRet, bRetExi, 0, "")

        Return qRet

    End Function

    ''' <summary>
    ''' Maps a 1-based profile number to the matching name field, qNme01 to qNme20, of PersonState.
    ''' </summary>
    Public Function GetProfileName(ByVal nSel As Integer) As String
        Dim qRet As String = ""

        Select Case nSel
            ' Values outside 1 to nPrfS, and any value above 20, return an empty string.
            Case 1 To o1Max.nPrfS

                Select Case nSel
                    Case 1
                        qRet = PersonState.qNme01
                    Case 2
                        qRet = PersonState.qNme02
                    Case 3
                        qRet = PersonState.qNme03
                    Case 4
                        qRet = PersonState.qNme04
                    Case 5
                        qRet = PersonState.qNme05
                    Case 6
                        qRet = PersonState.qNme06
                    Case 7
                        qRet = PersonState.qNme07
                    Case 8
                        qRet = PersonState.qNme08
                    Case 9
                        qRet = PersonState.qNme09
                    Case 10
                        qRet = PersonState.qNme10
                    Case 11
                        qRet = PersonState.qNme11
                    Case 12
                        qRet = PersonState.qNme12
                    Case 13
                        qRet = PersonState.qNme13
                    Case 14
                        qRet = PersonState.qNme14
                    Case 15
                        qRet = PersonState.qNme15
                    Case 16
                        qRet = PersonState.qNme16
                    Case 17
                        qRet = PersonState.qNme17
                    Case 18
                        qRet = PersonState.qNme18
                    Case 19
                        qRet = PersonState.qNme19
                    Case 20
                        qRet = PersonState.qNme20

                End Select

        End Select

        Return qRet

    End Function

    Private Sub FormatClassSheet()
        '/ ********************************************************************************
        '/ * 機能     : 明細初期書式処理
        '/ * 構文     : Sub FormatClassSheet()
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim nCol As Integer = 0
        ' Despite its name, this holds the number of detail rows. Every range below spans rows 0
        ' to nColS - 1, which is a whole column.
        Dim nColS As Integer = o1Max.nAamRowS

        With DetailForm.DataSheet

            ' Setting MaxRows to 0 first drops the existing rows before the sheet is sized to the
            ' full detail row count.
            .MaxRows = 0
            .MaxRows = nColS

            ' nCol is 1-based, so each Range uses nCol - 1. Columns 3, 4, 6 and 9 match no case
            ' and keep their current format.
            For nCol = 2 To 20

                Select Case nCol
                    Case 2

                        ' Every row of column 2 starts with the first entry of AamPropTexts and
                        ' its matching colour from AamPropColorTable.
                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellText = AamPropTexts(1)
                        .CellBackColor = AamPropColorTable(1)

                    Case 5, 7
                        '項目名

                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellBackColor = AamBackNeutral


                    Case 10, 11, 14, 15, 16
                        '数量など

                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellBackColor = AamBackBeige

                    Case 12

                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellBackColor = AamBackIvory

                    Case 13

                        ' TransformEditor is switched on only while the zero value is written, and
                        ' off again afterwards.
                        .TransformEditor = True

                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellValue = "0"
                        .CellBackColor = System.Drawing.Color.Honeydew

                        .TransformEditor = False

                    ' These columns are locked for the whole detail range, so they cannot be typed
                    ' into.
                    Case 8, 17, 18, 19, 20

                        .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(nCol - 1, 0, nCol - 1, nColS - 1)
                        .CellBackColor = AamBackColorTable(1)
                        .CellLock = True

                End Select

            Next

        End With

    End Sub

    ''' <summary>
    ''' Writes a page and line label into the first column of every detail row. The page sizes come
    ''' from the first-page and later-page line counts on FormatForm.GeneralSheet.
    ''' </summary>
    Private Sub FormatPageSheet()
        '/ ********************************************************************************
        '/ * 機能     : 明細ページピッチ設定処理
        '/ * 構文     : Sub FormatPageSheet()
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim nLinCnt As Integer = 0
        Dim nLinPge1 As Integer = 0
        Dim nLinPge2 As Integer = 0
        Dim nPge As Integer = 0
        Dim nRow As Integer = 0
        Dim qChr As String = ""

        With FormatForm
            ' With nLinPge1 of 0 or 1, the test below is true on the first row, so page 1 holds a
            ' single row.
            nLinPge1 = nXta_Get(.GeneralSheet, 1, 14)    '一頁明細行数（最初）
            nLinPge2 = nXta_Get(.GeneralSheet, 1, 15)    '一頁明細行数（以降）
        End With

        nPge = 1

        For nRow = 1 To o1Max.nAamRowS

            nLinCnt = nLinCnt + 1

            ' Only the first line of each page carries the full-width prefix, such as Ｐ2－.
            ' bZzc_AamPgeTop tests for this prefix to find page tops.
            If nLinCnt = 1 Then
                qChr = qChr & "Ｐ" & nPge.ToString & "－"
            End If

            qChr = qChr & nLinCnt.ToString & " " & vbNewLine

            ' Page 1 breaks after nLinPge1 lines. Later pages break when the count reaches
            ' nLinPge1 + nLinPge2. With 10 and 15, rows 1 to 10 are P1 and rows 11 to 35 are P2.
            Select Case nPge
                Case 1
                    If nLinCnt >= nLinPge1 Then
                        nPge = nPge + 1
                        nLinCnt = 0
                    End If
                Case Else
                    If nLinCnt >= (nLinPge1 + nLinPge2) Then
                        nPge = nPge + 1
                        nLinCnt = 0
                    End If
            End Select

        Next

        With DetailForm
            With .DataSheet

                .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(0, 0, 0, o1Max.nAamRowS - 1)
                .CellBackColor = System.Drawing.Color.Lavender

            End With

            ' qChr holds one line per detail row, in row order, and is passed to aXta_SetClpFlx
            ' for column 1, rows 1 to nAamRowS.
            aXta_SetClpFlx(.DataSheet, 1, 1, 1, o1Max.nAamRowS, qChr, 1, False)

        End With

    End Sub

    ''' <summary>
    ''' Shows or hides the two tax columns, indexes 12 and 13, according to the tax-type combo on
    ''' GeneralSheet. Both export and import skip hidden columns, so this also sets the file's
    ''' column layout.
    ''' </summary>
    Private Sub HideTaxColumns()
        '/ ********************************************************************************
        '/ * 機能     : 明細用書式設定処理
        '/ * 構文     : Sub HideTaxColumns()
        '/ * 機能説明 : 非課税内消税で列非表示とする
        '/ ********************************************************************************
        Dim nAamTaxKbn As Integer = 0

        ' When either flag is off, the columns keep whatever Hidden state they already have.
        If Features.bTax = False Or Header.bAamTax1Use = False Then
            Exit Sub
        End If

        With FormatForm
            nAamTaxKbn = nXta_Cbo(.GeneralSheet, 1, 6)
        End With

        With DetailForm.DataSheet
            ' Only the combo value 3 hides the columns. Any other value shows them again.
            Select Case nAamTaxKbn
                Case 3
                    .Columns(12).Hidden = True '内消金列
                    .Columns(13).Hidden = True '内消率列
                Case Else
                    .Columns(12).Hidden = False '内消金列
                    .Columns(13).Hidden = False '内消率列
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Splits one text line into fields in a 1-based array. Every data mark is stripped first, then
    ''' the rest is split on the field mark.
    ''' </summary>
    Private Sub aZzc_ClpAryCol(ByVal qClp As String, _
                               ByVal qMrkFld As String, _
                               ByVal qMrkDat As String, _
                               ByRef nRetDatS As Integer, _
                               ByRef qRetDatA() As String)
        '/ ********************************************************************************
        '/ * 機能     : クリップボード文字列を配列に設定する処理
        '/ * 構文     : Sub aZzc_ClpAryCol(ByVal qClp As String, _
        '/ '                               ByVal qMrkFld As String, _
        '/ '                               ByVal qMrkDat As String, _
        '/ '                               ByRef nRetDatS As Integer, _
        '/ '                               ByRef qRetDatA() As String)
        '/ * 機能説明 : 
        '/ * 　qClp: クリップボード文字列
        '/ * 　qMrkFld: フィールドマークデータ
        '/ * 　qMrkDat: データマークデータ
        '/ * 　nRetDatS: データセル数
        '/ * 　qRetDatA: データセル配列
        '/ ********************************************************************************
        Dim nDatCnt As Integer = 0
        Dim qDatStr As String = ""
        Dim qDatA() As String

        Try
            ' String.Replace throws when qMrkDat is Nothing or empty. The catch then splits the
            ' line unchanged.
            qDatStr = qClp.Replace(qMrkDat, "")
        Catch exc As Exception
            qDatStr = qClp
        End Try

        Try

            ' Data marks are removed before splitting, so a field mark inside a marked value still
            ' splits it. With a comma field mark and a double-quote data mark, "a","b" becomes the
            ' two cells a and b, and nRetDatS is 2.
            qDatA = Split(qDatStr, qMrkFld)
            nRetDatS = qDatA.Length
            ' The array is sized two past the field count. Fields occupy indexes 1 to nRetDatS,
            ' and index 0 and the last slot stay empty.
            ReDim qRetDatA(qDatA.Length + 1)

            For Each qDat As String In qDatA
                nDatCnt += 1
                qRetDatA(nDatCnt) = qDat
            Next

        Catch exc As Exception
            ' A count of -1 makes ImportDetailFile's test nDatCnt > nDataS true at once, so that
            ' row gets no cells written.
            nRetDatS = -1
        End Try

    End Sub

    ''' <summary>
    ''' Writes DetailForm rows DialogData.nRowStt to nRowEnd to Local.FilePath. Each visible column
    ''' from 2 to 23 is wrapped in qMrkDat, columns are joined by qMrkFld, and each row ends with a
    ''' line break.
    ''' </summary>
    Private Sub ExportDetailFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ ********************************************************************************
        '/ * 機能     : 明細エクスポート処理
        '/ * 構文     : Sub ExportDetailFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim bLinTop As Boolean = False
        Dim bHed As Boolean = False
        Dim nErrNum As Integer = 0
        Dim nRow As Integer = 0
        Dim nCol As Integer = 0
        Dim qTxt As String = ""
        Dim qLin As String = ""
        Dim qErrDsc As String = ""
        Dim qClpHed As String = ""
        Dim qVal As String = ""
        Dim StBdr As New System.Text.StringBuilder

        ' When header output is on, column captions are written once, before the first data row.
        If Local.bExpHed = True Then
            bHed = True
        End If

        Try
            With DetailForm.DataSheet
                ' If nRowStt is greater than nRowEnd, no rows and no header are built, and an
                ' empty file is still written.
                For nRow = DialogData.nRowStt To DialogData.nRowEnd
                    bLinTop = True
                    qLin = ""
                    For nCol = 2 To 23
                        ' Hidden columns are left out of both the header and the data, so the
                        ' file's column count follows HideTaxColumns.
                        If .Columns(nCol - 1).Hidden = False Then
                            If bLinTop = True Then
                                bLinTop = False
                            Else
                                qClpHed = qClpHed & qMrkFld
                                qLin = qLin & qMrkFld
                            End If
                            If bHed = True Then
                                qClpHed = qClpHed & qMrkDat & .ColumnHeaders(nCol - 1).Caption & qMrkDat
                            End If
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                            qVal = .CellText

                            Select Case nCol
                                ' For these columns, with Local.bDelCma set, thousands separators
                                ' are removed. For example, 1,200 is written as 1200.
                                Case 5, 7, 8, 10, 14, 15, 16, 17, 18, 19, 20
                                    If Local.bDelCma = True Then
                                        qVal = q_StrRpl(qVal, ",", "", 0)
                                    End If
                            End Select

                            qLin = qLin & qMrkDat & qVal & qMrkDat
                        End If
                    Next
                    ' bHed is cleared once the header is appended, so every later row writes data
                    ' only.
                    If bHed = True Then
                        qClpHed = qClpHed & vbNewLine
                        StBdr.Append(qClpHed)
                        bHed = False
                    End If
                    qLin = qLin & vbNewLine
                    StBdr.Append(qLin)
                Next
                qTxt = StBdr.ToString
            End With

        Catch exc As Exception
            nErrNum = Err.Number
            qErrDsc = Err.Description
            ErrorDialogs.a_ErrDsp(nErrNum, "エクスポートエラー", qErrDsc)
            Exit Sub
        End Try

        Do
            Try
                ' The False argument overwrites any existing file. Shift_JIS is also what
                ' ImportDetailFile reads.
                Using stWrt As New System.IO.StreamWriter(Local.FilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    stWrt.Write(qTxt)
                End Using
            Catch exc As Exception
                With Err()
                    ' The loop retries the write until it succeeds or b_ErrRetry returns False. A
                    ' False return ends the routine without the completion message.
                    If ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) = False Then
                        Exit Sub
                    End If
                End With
                Continue Do
            End Try
            Exit Do
        Loop

        '完了のメッセージ処理

        q0Msg = "エクスポート処理を完了しました。"
        q0Ttl = "■ エクスポート ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

    End Sub

    ''' <summary>
    ''' Appends the lines of Local.FilePath after the last used detail row. Fields are placed one
    ''' per visible column from 2 to 23, in order, which matches what ExportDetailFile writes.
    ''' </summary>
    Private Sub ImportDetailFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ ********************************************************************************
        '/ * 機能     : 明細データのインポート処理
        '/ * 構文     : Sub ImportDetailFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim bMaxOv As Boolean = False
        Dim nAamRowS As Integer = 0
        Dim nDatCnt As Integer = 0
        Dim nDataS As Integer = 0
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim nRowD As Integer = 0
        Dim nRowS As Integer = 0
        Dim qTxt As String = ""
        Dim qLin() As String = {""}
        Dim qDatA() As String = {""}

        Do
            Try
                Using stRdr As New System.IO.StreamReader(Local.FilePath, System.Text.Encoding.GetEncoding("shift_jis"))
                    qTxt = stRdr.ReadToEnd
                    ' Dropping one trailing line break stops the final newline from being counted
                    ' as an extra empty row.
                    If q_StrRit(qTxt, 2, 0) = vbNewLine Then
                        qTxt = q_StrLft(qTxt, Len(qTxt) - 2, 0)
                    End If
                    nRowS = n_TxtRowS(qTxt)
                End Using
            Catch exc As Exception
                With Err()
                    If ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) = False Then
                        Exit Sub
                    End If
                End With
                Continue Do
            End Try
            Exit Do
        Loop

        ' Every line is taken as data, so a header line from an export with bExpHed set is
        ' imported as an ordinary row.
        a_ClpAryRow(qTxt, 0, qLin)

        ' Import starts at the row after nAamRowS. The variables are reused with swapped meaning
        ' below: nCol counts file lines and nRow counts sheet columns.
        nAamRowS = nZzc_AamRowS(False)

        With DetailForm.DataSheet
            ' With no lines, the confirmation and sheet work are skipped. The completion message
            ' still appears and Changed is still set.
            If nRowS > 0 Then
                q0Msg = "現在の明細行に、" & nRowS.ToString & "行のインポートデータを追加します。" & _
                                  vbNewLine & vbNewLine & _
                                  "よろしいですか？"

                q0Ttl = "■ 明細入力インポート ■"
                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                    Exit Sub
                End If

                aZzc_Msg(True, "ファイル処理中です・・・")

                '画面復元等
                StartForm.LeftExpandPanel.Focus()
                .Redraw = False

                ' Any exception during filling is swallowed. Rows written before it stay, and
                ' formatting and recalculation still run up to nRowD.
                Try

                    For nCol = 1 To nRowS

                        nRowD = nAamRowS + nCol

                        If nRowD > o1Max.nAamRowS Then
                            bMaxOv = True
                            nRowD = o1Max.nAamRowS
                            Exit For
                        End If

                        aZzc_ClpAryCol(qLin(nCol), qMrkFld, qMrkDat, nDataS, qDatA)

                        nDatCnt = 0

                        For nRow = 2 To 23
                            If .Columns(nRow - 1).Hidden = False Then
                                nDatCnt = nDatCnt + 1
                                ' A line with fewer fields than visible columns leaves the
                                ' remaining cells of that row unchanged.
                                If nDatCnt > nDataS Then
                                    Exit For
                                End If
                                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nRow - 1, nRowD - 1)
                                .CellText = qDatA(nDatCnt)
                            End If
                        Next

                    Next

                Catch exc As Exception

                End Try

                With DetailForm
                    ' Formats, recalculates and moves to only the newly added rows, nAamRowS + 1
                    ' to nRowD.
                    FormatPropertyRange(.DataSheet, nAamRowS + 1, nRowD)
                    CalculateRowAmounts(False, True, -1, True)
                    aXta_Mve(.DataSheet, 3, nRowD)
                End With
                .Redraw = True
                .Focus()
            End If
        End With

        If bMaxOv = True Then
            '最大明細行数を超える場合のメッセージ
            q0Msg = "インポートデータが多かったため、最大最大明細行数（" & Format(o1Max.nAamRowS, "###,###,##0") & "）までデータをインポートしました。"
        Else
            '完了のメッセージ処理
            q0Msg = "インポート処理を完了しました。"
        End If

        ' After the message closes, Changed is set to True, including when the file had no lines.
        q0Ttl = "■ インポート ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        '変更フラグをオン
        Changed = True

    End Sub

    ''' <summary>
    ''' Same text format as ExportDetailFile, but for ListForm.DataSheet. Columns 3 to 19 are always
    ''' written, with no hidden-column check, and commas are stripped only in columns 15 to 18.
    ''' </summary>
    Private Sub ExportSummaryFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ ********************************************************************************
        '/ * 機能     : 対象データ選択ｴｸｽﾎﾟｰﾄ処理
        '/ * 構文     : Sub ExportSummaryFile(ByVal qMrkFld As String, ByVal qMrkDat As String)
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim bLinTop As Boolean = False
        Dim bHed As Boolean = False
        Dim nErrNum As Integer = 0
        Dim nRow As Integer = 0
        Dim nCol As Integer = 0
        Dim qTxt As String = ""
        Dim qLin As String = ""
        Dim qErrDsc As String = ""
        Dim qClpHed As String = ""
        Dim qVal As String = ""
        Dim StBdr As New System.Text.StringBuilder

        If Local.bExpHed = True Then
            bHed = True
        End If

        Try
            With ListForm.DataSheet
                For nRow = DialogData.nRowStt To DialogData.nRowEnd
                    bLinTop = True
                    qLin = ""
                    For nCol = 3 To 19
                        If bLinTop = True Then
                            bLinTop = False
                        Else
                            qClpHed = qClpHed & qMrkFld
                            qLin = qLin & qMrkFld
                        End If
                        If bHed = True Then
                            qClpHed = qClpHed & qMrkDat & .ColumnHeaders(nCol - 1).Caption & qMrkDat
                        End If
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol - 1, nRow - 1)
                        qVal = .CellText

                        Select Case nCol
                            Case 15 To 18
                                If Local.bDelCma = True Then
                                    qVal = q_StrRpl(qVal, ",", "", 0)
                                End If
                        End Select

                        qLin = qLin & qMrkDat & qVal & qMrkDat
                    Next
                    If bHed = True Then
                        qClpHed = qClpHed & vbNewLine
                        StBdr.Append(qClpHed)
                        bHed = False
                    End If
                    qLin = qLin & vbNewLine
                    StBdr.Append(qLin)
                Next
                qTxt = StBdr.ToString
            End With

        Catch exc As Exception
            nErrNum = Err.Number
            qErrDsc = Err.Description
            ErrorDialogs.a_ErrDsp(nErrNum, "エクスポートエラー", qErrDsc)
            Exit Sub
        End Try

        Do
            Try
                Using stWrt As New System.IO.StreamWriter(Local.FilePath, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    stWrt.Write(qTxt)
                End Using
            Catch exc As Exception
                With Err()
                    If ErrorDialogs.b_ErrRetry(.Number, "ファイルエラー", .Description) = False Then
                        Exit Sub
                    End If
                End With
                Continue Do
            End Try
            Exit Do
        Loop

        '完了のメッセージ処理

        q0Msg = "エクスポート処理を完了しました。"
        q0Ttl = "■ エクスポート ■"
        n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

    End Sub

    ''' <summary>
    ''' nRowA holds 1-based row numbers from index 1 to nDelS.
    ''' </summary>
    Private Sub aZzc_FilDel(ByVal nDelS As Integer, ByVal nRowA() As Integer)
        '/ ********************************************************************************
        '/ * 機能     : 発注書集約画面の行削除処理
        '/ * 構文     : Sub aZzc_FilDel(ByVal nDelS As Integer, ByVal nRowA() As Integer)
        '/ ********************************************************************************
        Dim n As Integer = 0

        With ListForm.DataSheet
            .Redraw = False
            ' Walking the list from its end removes later entries first. When nRowA is ascending,
            ' the rows still to be removed keep their indexes.
            For n = nDelS To 1 Step -1
                .RemoveRow(nRowA(n) - 1)
            Next
            .MaxRows -= nDelS
            .Redraw = True
        End With

    End Sub

    ''' <summary>
    ''' Chooses a category where needed, loads the master file and opens the master screen. Every
    ''' exit passes through no_mas so the wait message is cleared.
    ''' </summary>
    Private Sub CallMaster()

        Select Case Master.nKnd
            Case 3001 To 3999

                ' Kinds 3001 to 3999 default to category 1 and only ask when more than one
                ' category exists. Here the all-categories entry is offered.
                Master.nCtg = 1
                If o1Max.nCtgS > 1 Then
                    Master.nCtg = SelectCategory(True)
                    If Master.nCtg = 0 Then
                        GoTo no_mas
                    End If
                End If
        End Select

        ' This check sits outside the Select, so for other kinds it reads whatever Master.nCtg
        ' already holds.
        If Master.nCtg = -1 Then
            'マスタ呼出で＜全カテゴリ＞選択
            q0Msg = "＜全カテゴリ＞選択は、長時間要する場合があります。" & vbNewLine & vbNewLine & _
                    "全カテゴリ選択で、よろしいですか？"

            q0Ttl = "■ 全カテゴリ選択 ■"
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
                GoTo no_mas
            End If
        End If

        aZzc_Msg(True, "しばらくお待ちください…")

        If LoadFile("mas", "") = False Then
            GoTo no_mas
        End If

        ' The master screen opens only when the loaded file has at least one record.
        If Master.nRowS = 0 Then
            '選択対象がない場合のメッセージ処理

            q0Msg = "マスタ呼出する " & Master.Header & " のデータがありません。"
            q0Ttl = "■ マスタ呼出 ■"
            n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 10, True)

            GoTo no_mas
        End If

        '選択データ画面の起動処理
        ShowScreen("mas1", "")

no_mas:

        aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    ''' <summary>
    ''' Same sequence as CallMaster, but the all-categories entry is not offered. The screen also
    ''' opens when the loaded master has no records.
    ''' </summary>
    Private Sub EditMaster()
        '/ ********************************************************************************
        '/ * 機能     : マスタ編集処理
        '/ * 構文     : Sub EditMaster()
        '/ * 機能説明 : 
        '/ ********************************************************************************

        Select Case Master.nKnd
            Case 3001 To 3999
                '取引先マスタの場合

                Master.nCtg = 1
                If o1Max.nCtgS > 1 Then
                    Master.nCtg = SelectCategory(False)
                    If Master.nCtg = 0 Then
                        GoTo no_mas
                    End If
                End If

        End Select

        aZzc_Msg(True, "しばらくお待ちください…")

        If LoadFile("mas", "") = False Then
            GoTo no_mas
        End If

        ShowScreen("mas1", "")

no_mas:

        aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    ''' <summary>
    ''' Adds one record in front of the loaded master text and saves it. A qReg that is blank after
    ''' TrimEnd does nothing.
    ''' </summary>
    Private Sub aZzc_MasReg(ByVal qReg As String)
        '/ ********************************************************************************
        '/ * 機能     : マスタ登録処理
        '/ * 構文     : Sub aZzc_MasReg(ByVal qReg As String)
        '/ * 機能説明 : 
        '/ ********************************************************************************
        Dim StBdr As System.Text.StringBuilder
        Dim qMsgA() As String
        Dim StBdr1 As System.Text.StringBuilder

        If qReg.TrimEnd = "" Then
            GoTo no_mas
        End If

        StBdr = New System.Text.StringBuilder

        With Master

            Select Case .nKnd
                Case 3001 To 3999
                    '取引先マスタの場合

                    .nCtg = 1
                    If o1Max.nCtgS > 1 Then
                        .nCtg = SelectCategory(False)
                        If .nCtg = 0 Then
                            GoTo no_mas
                        End If
                    End If

                    ' For category 2 and text ABC, this gives 2, a tab, then ABC. Only the Case
                    ' Else branch appends a line break.
                    qReg = .nCtg.ToString & vbTab & qReg
                Case Else
                    qReg = qReg & vbNewLine
            End Select

        End With

        aZzc_Msg(True, "しばらくお待ちください…")

        If LoadFile("mas", "") = False Then
            GoTo no_mas
        End If

        With Master
            ' Registration is refused once the count reaches nMasS, so with a limit of 1,000
            ' and 1,000 records nothing is added.
            If .nRowS >= o1Max.nMasS Then
                ReDim qMsgA(4)
                qMsgA(0) = "既存のマスタ登録数（"
                qMsgA(1) = Format(.nRowS, "###,###,##0")
                qMsgA(2) = "）が、最大マスタ登録数（"
                qMsgA(3) = Format(o1Max.nMasS, "###,###,##0")
                qMsgA(4) = "）に達していますので、これ以上マスタ登録できません。"
                q0Msg = String.Concat(qMsgA)
                q0Ttl = "■ マスタ登録 ■"
                n0Dmy = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                GoTo no_mas
            End If

            ' nRowS and qClpAll are changed before SaveFile, so a failed save leaves them holding
            ' the new record.
            .nRowS = .nRowS + 1
            ' StBdr1 refers to the same empty builder as StBdr, so the result is qReg followed by
            ' the existing qClpAll. The new record goes first.
            StBdr1 = StBdr
            StBdr1.Append(qReg)
            StBdr1.Append(.qClpAll)
            .qClpAll = StBdr1.ToString
            StBdr1 = Nothing

            If SaveFile("mas", "") = False Then
                GoTo no_mas
            End If

            ' The completion message appears only when Local.DialogFinished is True after the
            ' save.
            If Local.DialogFinished = True Then
                '完了のメッセージ処理
                q0Msg = "マスタ登録いたしました。"
                q0Ttl = "■ マスタ登録 ■"
                n0Dmy = n_MsgBox(1, q0Msg, q0Ttl, 10, True)
            End If

        End With

no_mas:

        aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    ''' <summary>
    ''' Returns True when the first column of row nRow starts with the full-width Ｐ that
    ''' FormatPageSheet writes on the first line of each page. Otherwise it returns the default
    ''' False.
    ''' </summary>
    Private Function bZzc_AamPgeTop(ByVal nRow As Integer) As Boolean

        Dim bRet As Boolean

        With DetailForm
            If q_StrLft(qXta_Get(.DataSheet, 1, nRow, 1, False), 1, 0) = "Ｐ" Then
                bRet = True
            End If
        End With

        Return bRet

    End Function

End Module
