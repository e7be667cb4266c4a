''' <summary>
''' Converts stored master records, held as clipboard-style text, from the version 4 or version 5
''' grid layout into the version 6 layout, using hidden spreadsheet grids as work space. Load picks
''' the path from q0Lnk. Each conversion routine walks one global record array, pastes a record's
''' text into the old-layout sheet, copies column blocks to their new positions on the V6 sheet,
''' fills one V6 column with a fixed text for that master kind, and writes the V6 text back into the
''' same record. The sheets are shared and reused for every record, so the routines run one after
''' another inside Load. Once shown, the form closes itself.
''' </summary>
Public Class RateConversionForm

    Private Sub RateConversionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        a_FrmHid(Me)

        ' The sheets serve only as conversion buffers: data arrives from and returns to the global
        ' arrays, so they never need to be seen.
        CustomerMasterV5Sheet.Visible = False
        CustomerMasterV6Sheet.Visible = False

        DetailMasterV4Sheet.Visible = False
        DetailMasterV5Sheet.Visible = False
        DetailMasterV6Sheet.Visible = False

        ' Only "ver4" and "ver5" do any work; any other value of q0Lnk leaves every record
        ' untouched and the form still closes when shown. The V4 path has no customer-master step,
        ' because no V4 customer sheet exists here.
        Select Case q0Lnk
            Case "ver4"
                aXxv_Aam4to6()
            ' The customer master is converted before the detail masters. The two steps use
            ' separate arrays and separate sheets, so neither reads the other's output.
            Case "ver5"
                aXxv_Aao5to6()
                aXxv_Aam5to6()
        End Select

    End Sub

    ''' <summary>
    ''' All conversion runs synchronously in Load, so the work is finished once the form is shown
    ''' and it closes without user input, through DialogResult as SheetPrintForm does.
    ''' </summary>
    Private Sub RateConversionForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each call converts a different global array, but all of them reuse DetailMasterV4Sheet and
    ''' DetailMasterV6Sheet. Each routine therefore resizes both sheets before every record instead
    ''' of relying on what the previous routine left behind.
    ''' </summary>
    Private Sub aXxv_Aam4to6()  'AAMマスタ  4to6

        aXxv_Aam4to6Nor()       '通常売上マスター
        aXxv_Aam4to6Neb()       '値引売上マスター

        aXxv_Aam4to6Sms()       '小数売上マスター
        aXxv_Aam4to6Smm()       '小箱売上マスター
        aXxv_Aam4to6Sml()       '小袋売上マスター

        aXxv_Aam4to6Mmo()       '前月売上マスター

    End Sub

    Private Sub aXxv_Aam4to6Mmo()   '前月売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        ' Category indexes start at 1 and run to o1Max.nCtgS inclusive, so the arrays must be
        ' sized to at least that bound.
        For i = 1 To o1Max.nCtgS
            ' Categories with no stored rows are skipped. This guard also keeps kk at 1 or more,
            ' which the Range(1, 0, 1, kk - 1) call below needs to form a valid range.
            If o1CnvMmoAT(i).nMasRowS > 0 Then

                kk = o1CnvMmoAT(i).nMasRowS

                ' Shrinking to zero before growing to kk discards every row left over from the
                ' previous record. The rows filled next start empty, so V6 columns that no paste
                ' reaches do not carry stale text from another category.
                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                ' The record's stored text is loaded into the old-layout sheet so that its columns
                ' can be cut out individually.
                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvMmoAT(i).MasterClipboard, False)

                ' This layout has only two source columns. V4 column 1 stays in column 1 and V4
                ' column 2 moves to column 3. Column 2 is left free for the fixed text written
                ' below.
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 2, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 3, kk, s_Spd, 1, False)

                ' Range(1, 0, 1, kk - 1) is zero-based: column index 1 is the second column, which
                ' every paste above skips, and rows 0 to kk - 1 cover the kk pasted rows.
                ' Assigning CellText to the range writes the same text into all of them.
                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(6)
                    ' The record's text is replaced in place by the full V6 grid. After this the
                    ' array holds V6-layout text, and running the conversion again would read it
                    ' with the old column positions.
                    o1CnvMmoAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' This layout follows the same steps as the one above but with a different column map. V4
    ''' columns 1, 2-3, 5 and 6 go to V6 columns 1, 3-4, 7 and 9. V4 column 4 is not carried over,
    ''' and AamPropTexts(2) marks the rows.
    ''' </summary>
    Private Sub aXxv_Aam4to6Neb()   '値引売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvNebAT(i).nMasRowS > 0 Then

                kk = o1CnvNebAT(i).nMasRowS

                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvNebAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                ' qXta_Clp takes a start column, start row, end column and end row, so this copies
                ' the two-column block 2-3 for every row. The paste shifts the whole block right
                ' by one, into columns 3-4.
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 5, 1, 5, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 7, 1, 7, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(2)
                    o1CnvNebAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' This layout carries the most columns. V4 columns 1, 2-3, 4-5, 6 and 7-8 go to V6 columns 1,
    ''' 3-4, 6-7, 9 and 15-16. V6 columns 5, 8 and 10-14 are left empty, and column 2 gets
    ''' AamPropTexts(1).
    ''' </summary>
    Private Sub aXxv_Aam4to6Nor()   '通常売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvNorAT(i).nMasRowS > 0 Then

                kk = o1CnvNorAT(i).nMasRowS

                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvNorAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 4, 1, 5, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 6, 1, 7, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)
                ' The last block jumps to columns 15-16 and leaves the columns between them empty.
                ' The V5 version of this routine fills V6 columns 13-14 from an extra tax column.
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 7, 1, 8, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 15, 1, 16, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(1)
                    o1CnvNorAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' This routine, the two below it and their V5 counterparts share one column map: source
    ''' columns 1, 2-3 and 6 go to V6 columns 1, 3-4 and 9, and source columns 4-5 are dropped. They
    ''' differ only in which array they convert and which AamPropTexts index marks the rows (5, 4
    ''' and 3).
    ''' </summary>
    Private Sub aXxv_Aam4to6Sml()   '小袋売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmlAT(i).nMasRowS > 0 Then

                kk = o1CnvSmlAT(i).nMasRowS

                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvSmlAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    ' The index chosen here is what tells the three identically shaped layouts
                    ' apart once they are in V6 form.
                    .CellText = AamPropTexts(5)
                    o1CnvSmlAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    Private Sub aXxv_Aam4to6Smm()   '小箱売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmmAT(i).nMasRowS > 0 Then

                kk = o1CnvSmmAT(i).nMasRowS

                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvSmmAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(4)
                    o1CnvSmmAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' The index is 3 here, compared with 4 and 5 in the two routines above; the column handling is
    ''' identical.
    ''' </summary>
    Private Sub aXxv_Aam4to6Sms()   '小数売上マスターV4

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmsAT(i).nMasRowS > 0 Then

                kk = o1CnvSmsAT(i).nMasRowS

                DetailMasterV4Sheet.MaxRows = 0
                DetailMasterV4Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV4Sheet, o1CnvSmsAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV4Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV4Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(3)
                    o1CnvSmsAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' Each call here matches the corresponding V4 routine above and uses the same arrays and
    ''' marker indexes. Only the source sheet differs, DetailMasterV5Sheet, plus the extra tax step
    ''' in the first call.
    ''' </summary>
    Private Sub aXxv_Aam5to6()      'AAMマスタ  5to6

        aXxv_Aam5to6Nor()       '通常売上マスター
        aXxv_Aam5to6Neb()       '値引売上マスター

        aXxv_Aam5to6Sms()       '小数売上マスター
        aXxv_Aam5to6Smm()       '小箱売上マスター
        aXxv_Aam5to6Sml()       '小袋売上マスター

        aXxv_Aam5to6Mmo()       '前月売上マスター

    End Sub

    ''' <summary>
    ''' V5 keeps this layout's two columns where V4 had them, so the mapping is the same as in the
    ''' V4 routine: 1 to 1 and 2 to 3.
    ''' </summary>
    Private Sub aXxv_Aam5to6Mmo()   '前月売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvMmoAT(i).nMasRowS > 0 Then

                kk = o1CnvMmoAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvMmoAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 2, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 3, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(6)
                    o1CnvMmoAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' This mapping is the same as the V4 one: 1, 2-3, 5 and 6 go to 1, 3-4, 7 and 9.
    ''' </summary>
    Private Sub aXxv_Aam5to6Neb()   '値引売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvNebAT(i).nMasRowS > 0 Then

                kk = o1CnvNebAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvNebAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 5, 1, 5, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 7, 1, 7, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(2)
                    o1CnvNebAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' Compared with V4, this V5 layout has an extra tax-rate column at column 7. That column is
    ''' split into two V6 columns, 13 and 14, and the following block 8-9 lands where V4's 7-8 did,
    ''' in 15-16. The split goes through the local arrays below because it depends on each cell's
    ''' value.
    ''' </summary>
    Private Sub aXxv_Aam5to6Nor()   '通常売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String
        Dim s_Zri() As String
        Dim s_Zre() As String

        For i = 1 To o1Max.nCtgS
            If o1CnvNorAT(i).nMasRowS > 0 Then

                kk = o1CnvNorAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvNorAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 4, 1, 5, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 6, 1, 7, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)
                '------------------------------------------------------12to13------
                ReDim s_Zri(kk + 1)
                ReDim s_Zre(kk + 1)

                With DetailMasterV5Sheet
                    For j = 1 To kk
                        ' Position(6, j - 1) is zero-based, so it reads the seventh V5 column in
                        ' row j. The existing 12to13 marker likewise names V6 columns by
                        ' zero-based index, which are 13 and 14 in the paste numbering.
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(6, j - 1)
                        ' j_Cchg turns the cell text into a Decimal. The result is used only to
                        ' choose one of three cases, and the rate written out is the original
                        ' text, not the converted number.
                        Dim dshce As Decimal = j_Cchg(.CellText)
                        ' A value of zero gets the "－" label and an empty rate cell.
                        If dshce = 0 Then
                            s_Zri(j) = "－"
                            s_Zre(j) = ""
                        ElseIf dshce = -1 Then
                            s_Zri(j) = "非課税"
                            s_Zre(j) = ""
                        Else
                            s_Zri(j) = "税率設定"
                            s_Zre(j) = .CellText
                        End If
                    Next
                End With
                ' The second pass writes the label into zero-based column 12 and the rate into
                ' column 13 for each row. Both passes must cover the same kk rows so that the
                ' array slots line up with the rows.
                With DetailMasterV6Sheet
                    For j = 1 To kk
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(12, j - 1)
                        .CellText = s_Zri(j)
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(13, j - 1)
                        .CellText = s_Zre(j)
                    Next
                End With
                '------------------------------------------------------12to13------
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 8, 1, 9, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 15, 1, 16, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(1)
                    o1CnvNorAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' This routine has the same three-block map as its V4 counterpart, 1, 2-3 and 6 to 1, 3-4 and
    ''' 9, with rows marked by AamPropTexts(5).
    ''' </summary>
    Private Sub aXxv_Aam5to6Sml()   '小袋売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmlAT(i).nMasRowS > 0 Then

                kk = o1CnvSmlAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvSmlAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(5)
                    o1CnvSmlAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' The map is identical to the routine above; only the array and AamPropTexts(4) differ.
    ''' </summary>
    Private Sub aXxv_Aam5to6Smm()   '小箱売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmmAT(i).nMasRowS > 0 Then

                kk = o1CnvSmmAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvSmmAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(4)
                    o1CnvSmmAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' The map is again identical; this routine converts o1CnvSmsAT and marks rows with
    ''' AamPropTexts(3).
    ''' </summary>
    Private Sub aXxv_Aam5to6Sms()   '小数売上マスターV5

        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim s_Spd As String

        For i = 1 To o1Max.nCtgS
            If o1CnvSmsAT(i).nMasRowS > 0 Then

                kk = o1CnvSmsAT(i).nMasRowS

                DetailMasterV5Sheet.MaxRows = 0
                DetailMasterV5Sheet.MaxRows = kk
                DetailMasterV6Sheet.MaxRows = 0
                DetailMasterV6Sheet.MaxRows = kk

                aXta_SetClpSpd(DetailMasterV5Sheet, o1CnvSmsAT(i).MasterClipboard, False)

                s_Spd = qXta_Clp(DetailMasterV5Sheet, 1, 1, 1, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 1, 1, 1, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 2, 1, 3, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 3, 1, 4, kk, s_Spd, 1, False)
                s_Spd = qXta_Clp(DetailMasterV5Sheet, 6, 1, 6, kk, 1)
                aXta_SetClpFlx(DetailMasterV6Sheet, 9, 1, 9, kk, s_Spd, 1, False)

                With DetailMasterV6Sheet
                    .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(1, 0, 1, kk - 1)
                    .CellText = AamPropTexts(3)
                    ' As in every routine, the converted V6 text overwrites the record's source
                    ' text in the same array slot.
                    o1CnvSmsAT(i).MasterClipboard = qXta_Clp(DetailMasterV6Sheet, 1, 1, .MaxColumns, kk, 1)
                End With

            End If
        Next

    End Sub

    ''' <summary>
    ''' Unlike the detail-master routines, this one converts a single record rather than looping
    ''' over categories, and it uses its own pair of customer sheets.
    ''' </summary>
    Private Sub aXxv_Aao5to6()      'AAOマスタ  5to6

        Dim s_Spd As String
        ' The record is always read from fixed index 2000 of o1CnvMasAT, and the converted text is
        ' written back to that same slot.
        Dim j As Integer = 2000
        Dim kk As Integer

        kk = o1CnvMasAT(j).nMasRowS
        ' MaxRows is set directly, with no reset to zero first, because these sheets hold only
        ' this one record during the form's lifetime.
        CustomerMasterV5Sheet.MaxRows = kk
        CustomerMasterV6Sheet.MaxRows = kk
        aXta_SetClpSpd(CustomerMasterV5Sheet, o1CnvMasAT(j).MasterClipboard, False)

        ' The V5 columns move right by one, two and three positions in three blocks: 1-3 go to
        ' 2-4, 4-6 to 6-8, and 7 to 10. V6 columns 1, 5 and 9 are not written here.
        s_Spd = qXta_Clp(CustomerMasterV5Sheet, 1, 1, 3, kk, 1)
        aXta_SetClpFlx(CustomerMasterV6Sheet, 2, 1, 4, kk, s_Spd, 1, False)
        s_Spd = qXta_Clp(CustomerMasterV5Sheet, 4, 1, 6, kk, 1)
        aXta_SetClpFlx(CustomerMasterV6Sheet, 6, 1, 8, kk, s_Spd, 1, False)
        s_Spd = qXta_Clp(CustomerMasterV5Sheet, 7, 1, 7, kk, 1)
        aXta_SetClpFlx(CustomerMasterV6Sheet, 10, 1, 10, kk, s_Spd, 1, False)

        ' The full V6 customer grid, every column up to MaxColumns, replaces the V5 text in slot
        ' 2000.
        o1CnvMasAT(j).MasterClipboard = qXta_Clp(CustomerMasterV6Sheet, 1, 1, CustomerMasterV6Sheet.MaxColumns, kk, 1)

    End Sub

End Class
