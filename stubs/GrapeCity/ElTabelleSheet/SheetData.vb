' Stand-in for GrapeCity.Win.ElTabelleSheet.SheetData, the layout of a sheet that each form's
' .resx holds (designer: Me.XtaAbc1.Data = CType(resources.GetObject("XtaAbc1.Data"), SheetData)).
' Here the layout is readable text, turned into a SheetData by its TypeConverter (from String):
'   <data name="XtaExp1.Data" type="GrapeCity.Win.ElTabelleSheet.SheetData, GrapeCity"><value>...</value></data>
' One setting per line; blank lines and lines starting with # are ignored. Each line holds
' ;-separated Key=Value pairs, the first naming what it is about. Indexes are 0-based.
'   Sheet;MaxColumns=5;MaxRows=20;ColumnHeaderRows=1;RowHeaderColumns=1;ColumnHeaderVisible=True;
'         RowHeaderVisible=True;FontName=MS UI Gothic;FontSize=9;RowHeight=18;RowHeaderWidth=40
'   Column=2;Caption=name;Width=120;Type=Text;Align=Left;Lock=False;Hidden=False;MaxLength=40;
'         BackColor=#F0F0F0;ForeColor=#000000
'   Column=3;Type=Number;Decimals=2          Column=4;Type=Combo;Items=a|b|c
'   Column=5;Type=Check                      Column=6;Type=Button;Text=...
'   Row=0;Caption=1;Height=18;Hidden=False;Lock=False
'   Cell=1,0;Type=Text;Text=fixed caption;Lock=True;BackColor=#F0F0F0;ForeColor=#000000;Bold=True
'         (Cell=column,row; Items= and Value= also work; Value is a combo index or a check state)
'   Header=2,1;Caption=...                   (column header cell: column 2, header row 1)
'   RowHeader=0,3;Caption=...                (row header cell: header column 0, row 3)
'   Corner=0,0;Caption=...                   (corner header cell: header column, header row)
' Types: Text, Number, Check, Combo, Button, Date, Label (read-only text). Every key but the first
' is optional; what is left out keeps the sheet's defaults (Text cells, width 64, unlocked,
' visible; a sheet without layout has 5 columns and 10 rows). Header, RowHeader and Corner lines
' also take BackColor, ForeColor and Align. Text of a Button or Label column or cell is its caption.
' Colours are #RRGGBB or a colour name. Values hold no ; or line break.
Imports System.ComponentModel
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelleSheet

    <TypeConverter(GetType(SheetDataConverter)), Serializable()>
    Public Class SheetData

        Private ReadOnly m_qTxt As String

        Public Sub New(ByVal text As String)
            m_qTxt = If(text, "")
        End Sub

        ''' <summary>The layout text.</summary>
        Public Overrides Function ToString() As String
            Return m_qTxt
        End Function

        ''' <summary>Builds the sheet from the layout.</summary>
        Friend Sub aApply(ByVal oSht As Sheet)
            Dim oLns As New List(Of Dictionary(Of String, String))
            Dim oKys As New List(Of String)
            For Each qLin As String In m_qTxt.Replace(vbCr, "").Split(ChrW(10))
                Dim q As String = qLin.Trim
                If q = "" OrElse q.StartsWith("#") Then Continue For
                Dim oDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Dim qFst As String = Nothing
                For Each qPr As String In q.Split(";"c)
                    Dim n As Integer = qPr.IndexOf("="c)
                    Dim qK As String = If(n < 0, qPr, qPr.Substring(0, n)).Trim
                    Dim qV As String = If(n < 0, "", qPr.Substring(n + 1).Trim)
                    If qK = "" Then Continue For
                    If qFst Is Nothing Then qFst = qK
                    oDic(qK) = qV
                Next
                If qFst Is Nothing Then Continue For
                oLns.Add(oDic)
                oKys.Add(qFst)
            Next

            oSht.Redraw = False
            oSht.aLayBgn()
            Try
                ' The sheet line first: it sizes the grid.
                For i As Integer = 0 To oLns.Count - 1
                    If String.Equals(oKys(i), "Sheet", StringComparison.OrdinalIgnoreCase) Then aSheet(oSht, oLns(i))
                Next
                For i As Integer = 0 To oLns.Count - 1
                    Dim d As Dictionary(Of String, String) = oLns(i)
                    Select Case oKys(i).ToLowerInvariant
                        Case "column" : aColumn(oSht, d)
                        Case "row" : aRow(oSht, d)
                    End Select
                Next
                For i As Integer = 0 To oLns.Count - 1
                    Dim d As Dictionary(Of String, String) = oLns(i)
                    Select Case oKys(i).ToLowerInvariant
                        Case "cell" : aCell(oSht, d)
                        Case "header" : aHeader(oSht, d, 0)
                        Case "rowheader" : aHeader(oSht, d, 1)
                        Case "corner" : aHeader(oSht, d, 2)
                    End Select
                Next
            Finally
                oSht.aLayEnd()
                oSht.Redraw = True
            End Try
        End Sub

        Private Shared Sub aSheet(ByVal oSht As Sheet, ByVal d As Dictionary(Of String, String))
            Dim q As String = Nothing
            If d.TryGetValue("ColumnHeaderRows", q) Then oSht.ColumnHeaderRows = nInt(q, 1)
            If d.TryGetValue("RowHeaderColumns", q) Then oSht.RowHeaderColumns = nInt(q, 1)
            If d.TryGetValue("MaxColumns", q) Then oSht.MaxColumns = nInt(q, oSht.MaxColumns)
            If d.TryGetValue("RowHeight", q) Then oSht.DefaultRowHeight = nInt(q, oSht.DefaultRowHeight)
            If d.TryGetValue("MaxRows", q) Then oSht.MaxRows = nInt(q, oSht.MaxRows)
            If d.TryGetValue("ColumnHeaderVisible", q) Then oSht.ColumnHeadersVisible = bBol(q)
            If d.TryGetValue("RowHeaderVisible", q) Then oSht.RowHeadersVisible = bBol(q)
            If d.TryGetValue("RowHeaderWidth", q) Then oSht.RowHeadersWidth = Math.Max(4, nInt(q, oSht.RowHeadersWidth))
            Dim qFnt As String = Nothing, qSiz As String = Nothing
            d.TryGetValue("FontName", qFnt)
            d.TryGetValue("FontSize", qSiz)
            If qFnt IsNot Nothing OrElse qSiz IsNot Nothing Then
                Dim sSiz As Single = oSht.Font.Size
                If qSiz IsNot Nothing Then Single.TryParse(qSiz, NumberStyles.Float, CultureInfo.InvariantCulture, sSiz)
                oSht.Font = New Font(If(qFnt, oSht.Font.FontFamily.Name), sSiz)
            End If
        End Sub

        Private Shared Sub aColumn(ByVal oSht As Sheet, ByVal d As Dictionary(Of String, String))
            Dim nCol As Integer = nInt(d("Column"), -1)
            If nCol < 0 OrElse nCol >= oSht.MaxColumns Then Exit Sub
            Dim q As String = Nothing
            Dim oFmt As CellFormat = oFmtOf(d, Nothing)
            If oFmt IsNot Nothing Then oSht.aColKind(nCol, oFmt)
            If d.TryGetValue("Caption", q) Then oSht.oColHed(nCol, 0).Caption = q
            If d.TryGetValue("Width", q) Then oSht.Columns(nCol).Width = nInt(q, 64)
            If d.TryGetValue("Align", q) Then oSht.Columns(nCol).AlignHorizontal = eAli(q)
            If d.TryGetValue("Hidden", q) Then oSht.Columns(nCol).Hidden = bBol(q)
            If d.TryGetValue("BackColor", q) Then oSht.Columns(nCol).BackColor = cClr(q)
            If d.TryGetValue("ForeColor", q) Then oSht.oGridCol(nCol).DefaultCellStyle.ForeColor = cClr(q)
            If d.TryGetValue("Lock", q) Then oSht.aColLock(nCol, bBol(q))
        End Sub

        Private Shared Sub aRow(ByVal oSht As Sheet, ByVal d As Dictionary(Of String, String))
            Dim nRow As Integer = nInt(d("Row"), -1)
            If nRow < 0 OrElse nRow >= oSht.MaxRows Then Exit Sub
            Dim q As String = Nothing
            If d.TryGetValue("Caption", q) Then oSht.oRowHed(nRow, 0).Caption = q
            If d.TryGetValue("Height", q) Then oSht.Rows(nRow).Height = nInt(q, oSht.DefaultRowHeight)
            If d.TryGetValue("Hidden", q) Then oSht.Rows(nRow).Hidden = bBol(q)
            If d.TryGetValue("Lock", q) Then oSht.aRowLock(nRow, bBol(q))
        End Sub

        Private Shared Sub aCell(ByVal oSht As Sheet, ByVal d As Dictionary(Of String, String))
            Dim nCol, nRow As Integer
            If Not bPair(d("Cell"), nCol, nRow) Then Exit Sub
            If nCol < 0 OrElse nRow < 0 OrElse nCol >= oSht.MaxColumns OrElse nRow >= oSht.MaxRows Then Exit Sub
            Dim q As String = Nothing
            Dim oFmt As CellFormat = oFmtOf(d, oSht.oCelFmt(nCol, nRow))
            If oFmt IsNot Nothing Then oSht.aCelType(nCol, nRow, oFmt)
            oSht.CellPosition = New Position(nCol, nRow)
            If d.TryGetValue("Text", q) AndAlso (oFmt Is Nothing OrElse (oFmt.Kind <> CellKind.Button AndAlso oFmt.Kind <> CellKind.Label)) Then oSht.CellText = q
            If d.TryGetValue("Value", q) Then oSht.CellValue = q
            If d.TryGetValue("BackColor", q) Then oSht.CellBackColor = cClr(q)
            If d.TryGetValue("ForeColor", q) Then oSht.CellForeColor = cClr(q)
            If d.TryGetValue("Lock", q) Then oSht.CellLock = bBol(q)
            If d.TryGetValue("Align", q) Then oSht.oGridRow(nRow).Cells(nCol).Style.Alignment = Sheet.eAlign(eAli(q))
            If d.TryGetValue("Bold", q) AndAlso bBol(q) Then oSht.oGridRow(nRow).Cells(nCol).Style.Font = New Font(oSht.Font, FontStyle.Bold)
        End Sub

        ' nKnd: 0 column header, 1 row header, 2 corner.
        Private Shared Sub aHeader(ByVal oSht As Sheet, ByVal d As Dictionary(Of String, String), ByVal nKnd As Integer)
            Dim n1, n2 As Integer
            Dim qKey As String = If(nKnd = 0, "Header", If(nKnd = 1, "RowHeader", "Corner"))
            If Not bPair(d(qKey), n1, n2) OrElse n1 < 0 OrElse n2 < 0 Then Exit Sub
            Dim o As HeaderData
            Select Case nKnd
                Case 0
                    If n1 >= oSht.MaxColumns Then Exit Sub
                    o = oSht.oColHed(n1, n2)
                Case 1
                    If n2 >= oSht.MaxRows Then Exit Sub
                    o = oSht.oRowHed(n2, n1)
                Case Else
                    o = oSht.oCorHed(n1, n2)
            End Select
            Dim q As String = Nothing
            If d.TryGetValue("Caption", q) Then o.Caption = q
            If d.TryGetValue("BackColor", q) Then o.BackColor = cClr(q)
            If d.TryGetValue("ForeColor", q) Then o.ForeColor = cClr(q)
            If d.TryGetValue("Align", q) Then o.Align = eAli(q)
        End Sub

        ' The cell type of a line (Nothing when it names none).
        Private Shared Function oFmtOf(ByVal d As Dictionary(Of String, String), ByVal oBas As CellFormat) As CellFormat
            Dim q As String = Nothing
            Dim oFmt As CellFormat = Nothing
            If d.TryGetValue("Type", q) Then
                oFmt = New CellFormat
                Select Case q.Trim.ToLowerInvariant
                    Case "number" : oFmt.Kind = CellKind.Number
                    Case "date" : oFmt.Kind = CellKind.Date
                    Case "check" : oFmt.Kind = CellKind.Check
                    Case "combo" : oFmt.Kind = CellKind.Combo
                    Case "button" : oFmt.Kind = CellKind.Button
                    Case "label" : oFmt.Kind = CellKind.Label
                    Case Else : oFmt.Kind = CellKind.Text
                End Select
            ElseIf d.ContainsKey("Items") OrElse d.ContainsKey("MaxLength") OrElse d.ContainsKey("Decimals") Then
                oFmt = If(oBas, New CellFormat).Clone()
            End If
            If oFmt Is Nothing Then Return Nothing
            If d.TryGetValue("Items", q) Then oFmt.Items = If(q = "", New String() {}, q.Split("|"c))
            If d.TryGetValue("MaxLength", q) Then oFmt.MaxLength = nInt(q, 0)
            If d.TryGetValue("Decimals", q) Then oFmt.Decimals = nInt(q, -1)
            If (oFmt.Kind = CellKind.Button OrElse oFmt.Kind = CellKind.Label) AndAlso d.TryGetValue("Text", q) Then oFmt.ButtonText = q
            Return oFmt
        End Function

        Private Shared Function nInt(ByVal q As String, ByVal nDef As Integer) As Integer
            Dim n As Integer
            If Integer.TryParse(If(q, "").Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, n) Then Return n
            Return nDef
        End Function

        Private Shared Function bBol(ByVal q As String) As Boolean
            q = If(q, "").Trim
            Return q.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse q = "1"
        End Function

        Private Shared Function bPair(ByVal q As String, ByRef n1 As Integer, ByRef n2 As Integer) As Boolean
            Dim a As String() = If(q, "").Split(","c)
            If a.Length <> 2 Then Return False
            n1 = nInt(a(0), -1)
            n2 = nInt(a(1), -1)
            Return True
        End Function

        Private Shared Function eAli(ByVal q As String) As AlignHorizontal
            Select Case If(q, "").Trim.ToLowerInvariant
                Case "left" : Return AlignHorizontal.Left
                Case "center" : Return AlignHorizontal.Center
                Case "right" : Return AlignHorizontal.Right
                Case Else : Return AlignHorizontal.NotSet
            End Select
        End Function

        Private Shared Function cClr(ByVal q As String) As Color
            q = If(q, "").Trim
            If q.StartsWith("#") AndAlso q.Length = 7 Then
                Return Color.FromArgb(Convert.ToInt32(q.Substring(1, 2), 16), Convert.ToInt32(q.Substring(3, 2), 16), Convert.ToInt32(q.Substring(5, 2), 16))
            End If
            Return Color.FromName(q)
        End Function

    End Class

    ''' <summary>Turns the layout text of a .resx into a SheetData.</summary>
    Public Class SheetDataConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then Return New SheetData(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace
