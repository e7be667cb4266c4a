' Stand-in for GrapeCity.Win.ElTabelleSheet.Sheet, the spreadsheet-like grid of every screen.
' It is a DataGridView with the Sheet's own model on top:
' - 0-based Position(column, row) and Range; MaxRows/MaxColumns size the grid; InsertRow/RemoveRow
'   keep MaxRows (rows move down and off the end, or up with a blank row added at the end);
' - the "current cell" model: CellPosition or CellRange chooses the cells, then CellText, CellValue,
'   CellBackColor, CellForeColor, CellLock, CellEnabled and CellEditor read the first cell of it or
'   set every cell of it; ActivePosition is the cell the user is on;
' - cell types Text, Number, Date, Label (text box cells), Check, Combo and Button; a column's type
'   is its cells' default (SheetData layout, or CellEditor on a whole column range);
' - several column header rows and row header columns drawn by the sheet itself;
' - the events the code handles: CellNotify (Changed, ButtonClicked, DoubleClick), LeaveCell,
'   ValueChanged (any value change, by the user or the code), ColumnWidthChanged (by the user),
'   CellClick, CellDoubleClick; KeyDown/KeyPress/KeyUp and GotFocus/LostFocus also while a cell is
'   being typed in;
' - keys: the ShortCuts table maps keys to KeyActions; a removed key does nothing in the sheet.
' Values: text cells hold String, number and date cells the text typed (CellValue gives a number
' cell's Decimal), check cells Boolean, combo cells the item text (CellValue gives the 0-based item
' index, -1 none), button cells their caption.
' Partial: SheetHelper of the program may add members in Sheet.SheetHelper.vb.
Imports System.ComponentModel

Namespace GrapeCity.Win.ElTabelleSheet

    Partial Public Class Sheet
        Inherits DataGridView

#Region "Fields"

        Private Const n_DefColWid As Integer = 64
        Private Const n_DefRowHei As Integer = 18

        Private m_oTgt As New Range(0, 0, 0, 0)         ' cells of the Cell* properties
        Private m_nHedRows As Integer = 1               ' column header rows
        Private m_nHedCols As Integer = 1               ' row header columns
        Private m_nRowHei As Integer = n_DefRowHei
        Private m_bRedraw As Boolean = True
        Private m_bProtect As Boolean = True
        Private m_oData As SheetData
        Private ReadOnly m_oCorHed As New Dictionary(Of Integer, HeaderData)
        Private ReadOnly m_oShortCuts As New ShortCutCollection()
        Private ReadOnly m_oColl As ColumnCollection
        Private ReadOnly m_oRowl As RowCollection
        Private ReadOnly m_oColHedl As ColumnHeaderCollection
        Private ReadOnly m_oRowHedl As RowHeaderCollection
        Private ReadOnly m_oCorHedl As CornerHeaderCollection
        Private m_oActBdr As BorderLine
        Private m_bKeepHil As Boolean = True
        Private m_oEdtOld As Object                     ' value of the cell when its editing began
        Private m_oEdtCtl As Control                    ' the editing control whose events are forwarded
        Private m_bHasFoc As Boolean
        Private m_bEdit As Boolean                      ' a cell is being edited by the user
        Private m_nInGrdKey As Integer                  ' > 0 while the grid handles a key message
        Private m_bMseDwn As Boolean                    ' a mouse button is down on the grid
        Private m_oTopPnd As Position                   ' TopLeft set before the sheet was shown
        Private ReadOnly m_oRszCol As New List(Of Integer)  ' columns the user is resizing
        Private m_nInit As Integer                      ' > 0 while the grid is being rebuilt
        Private m_oDspCols As DataGridViewColumn()      ' the columns once disposed (Mono's grid clears its own)

#End Region

#Region "Events"

        ''' <summary>The user changed a cell, pressed a button cell or double-clicked a cell.</summary>
        Public Event CellNotify(ByVal sender As Object, ByVal e As CellNotifyEventArgs)
        ''' <summary>The active cell is being left (its value is already in the cell).</summary>
        Public Event LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs)
        ''' <summary>A cell's value changed (by the user or the code).</summary>
        Public Event ValueChanged(ByVal sender As Object, ByVal e As ValueChangedEventArgs)
        ''' <summary>The user changed a column width.</summary>
        Public Shadows Event ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs)
        Public Shadows Event CellClick(ByVal sender As Object, ByVal e As ClickEventArgs)
        Public Shadows Event CellDoubleClick(ByVal sender As Object, ByVal e As ClickEventArgs)
        ''' <summary>Keys of the sheet, also while a cell is being typed in; Handled stops what the
        ''' sheet would do with the key.</summary>
        Public Shadows Event KeyDown As KeyEventHandler
        Public Shadows Event KeyPress As KeyPressEventHandler
        Public Shadows Event KeyUp As KeyEventHandler
        ''' <summary>The sheet (the grid or a cell being typed in) got or lost the focus.</summary>
        Public Shadows Event GotFocus As EventHandler
        Public Shadows Event LostFocus As EventHandler

#End Region

#Region "Construction"

        Public Sub New()
            m_oColl = New ColumnCollection(Me)
            m_oRowl = New RowCollection(Me)
            m_oColHedl = New ColumnHeaderCollection(Me)
            m_oRowHedl = New RowHeaderCollection(Me)
            m_oCorHedl = New CornerHeaderCollection(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = False
            AllowUserToResizeRows = False
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            SelectionMode = DataGridViewSelectionMode.CellSelect
            MultiSelect = True
            EnableHeadersVisualStyles = False
            BackgroundColor = SystemColors.AppWorkspace
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            ColumnHeadersDefaultCellStyle.BackColor = SystemColors.Control
            RowHeadersDefaultCellStyle.BackColor = SystemColors.Control
            DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
            RowTemplate.Height = n_DefRowHei
            RowHeadersWidth = 40
            aHedHei()
            MaxColumns = 5
            MaxRows = 10
        End Sub

#End Region

#Region "Grid access (used by the parts)"

        Friend Function oGridCol(ByVal index As Integer) As DataGridViewColumn
            If m_oDspCols IsNot Nothing Then Return m_oDspCols(index)
            If index < 0 OrElse index >= MyBase.Columns.Count Then Throw New ArgumentOutOfRangeException("column", index, "No such column.")
            Return MyBase.Columns(index)
        End Function

        Friend Function oGridRow(ByVal index As Integer) As DataGridViewRow
            If index < 0 OrElse index >= MyBase.Rows.Count Then Throw New ArgumentOutOfRangeException("row", index, "No such row.")
            Return MyBase.Rows(index)
        End Function

        Friend Function oColInfo(ByVal column As Integer) As ColInfo
            Dim oCol As DataGridViewColumn = oGridCol(column)
            Dim oInf As ColInfo = TryCast(oCol.Tag, ColInfo)
            If oInf Is Nothing Then
                oInf = New ColInfo
                oCol.Tag = oInf
            End If
            Return oInf
        End Function

        Friend Function oRowInfo(ByVal row As Integer) As RowInfo
            Dim oRow As DataGridViewRow = oGridRow(row)
            Dim oInf As RowInfo = TryCast(oRow.Tag, RowInfo)
            If oInf Is Nothing Then
                oInf = New RowInfo
                oRow.Tag = oInf
            End If
            Return oInf
        End Function

        Friend Function oCelInfo(ByVal column As Integer, ByVal row As Integer) As CellInfo
            Dim oCel As DataGridViewCell = oGridRow(row).Cells(column)
            Dim oInf As CellInfo = TryCast(oCel.Tag, CellInfo)
            If oInf Is Nothing Then
                oInf = New CellInfo
                oCel.Tag = oInf
            End If
            Return oInf
        End Function

        ''' <summary>The type settings in force for a cell (its own, else its column's).</summary>
        Friend Function oCelFmt(ByVal column As Integer, ByVal row As Integer) As CellFormat
            Dim oInf As CellInfo = TryCast(oGridRow(row).Cells(column).Tag, CellInfo)
            If oInf IsNot Nothing AndAlso oInf.Format IsNot Nothing Then Return oInf.Format
            Return oColInfo(column).Format
        End Function

        Friend Function oColHed(ByVal column As Integer, ByVal row As Integer) As HeaderData
            Dim oDic As Dictionary(Of Integer, HeaderData) = oColInfo(column).Headers
            Dim o As HeaderData = Nothing
            If Not oDic.TryGetValue(row, o) Then
                o = New HeaderData
                oDic(row) = o
            End If
            Return o
        End Function

        Friend Function oRowHed(ByVal row As Integer, ByVal column As Integer) As HeaderData
            Dim oDic As Dictionary(Of Integer, HeaderData) = oRowInfo(row).Headers
            Dim o As HeaderData = Nothing
            If Not oDic.TryGetValue(column, o) Then
                o = New HeaderData
                oDic(column) = o
            End If
            Return o
        End Function

        Friend Function oCorHed(ByVal column As Integer, ByVal row As Integer) As HeaderData
            Dim o As HeaderData = Nothing
            Dim nKey As Integer = row * 1000 + column
            If Not m_oCorHed.TryGetValue(nKey, o) Then
                o = New HeaderData
                m_oCorHed(nKey) = o
            End If
            Return o
        End Function

        ''' <summary>While a layout is applied no ValueChanged is told.</summary>
        Friend Sub aLayBgn()
            m_nInit += 1
        End Sub

        Friend Sub aLayEnd()
            m_nInit -= 1
        End Sub

        Friend Sub aRepaint()
            If m_bRedraw Then Invalidate()
        End Sub

        Friend Shared Function eAlign(ByVal a As DataGridViewContentAlignment) As AlignHorizontal
            Select Case a
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter : Return AlignHorizontal.Center
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight : Return AlignHorizontal.Right
                Case DataGridViewContentAlignment.NotSet : Return AlignHorizontal.NotSet
                Case Else : Return AlignHorizontal.Left
            End Select
        End Function

        Friend Shared Function eAlign(ByVal a As AlignHorizontal) As DataGridViewContentAlignment
            Select Case a
                Case AlignHorizontal.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case AlignHorizontal.Right : Return DataGridViewContentAlignment.MiddleRight
                Case AlignHorizontal.Left : Return DataGridViewContentAlignment.MiddleLeft
                Case Else : Return DataGridViewContentAlignment.NotSet
            End Select
        End Function

        ''' <summary>Shows or hides a column (the active cell moves off a column being hidden).</summary>
        Friend Sub aColVis(ByVal column As Integer, ByVal bVis As Boolean)
            Dim oCol As DataGridViewColumn = oGridCol(column)
            If oCol.Visible = bVis Then Exit Sub
            If Not bVis AndAlso CurrentCellAddress.X = column Then aCurOff()
            oCol.Visible = bVis
        End Sub

        ''' <summary>Shows or hides a row (the active cell moves off a row being hidden).</summary>
        Friend Sub aRowVis(ByVal row As Integer, ByVal bVis As Boolean)
            Dim oRow As DataGridViewRow = oGridRow(row)
            If oRow.Visible = bVis Then Exit Sub
            If Not bVis AndAlso CurrentCellAddress.Y = row Then aCurOff()
            oRow.Visible = bVis
        End Sub

        ' Takes the active cell away before its row or column is hidden.
        Private Sub aCurOff()
            Try
                EndEdit()
                CurrentCell = Nothing
            Catch ex As InvalidOperationException
            End Try
        End Sub

        Friend Sub aRowHeiAll(ByVal height As Integer)
            m_nRowHei = Math.Max(height, 2)
            RowTemplate.Height = m_nRowHei
            For Each oRow As DataGridViewRow In MyBase.Rows
                oRow.Height = m_nRowHei
            Next
            aHedHei()
        End Sub

        Friend Function bRowSel(ByVal row As Integer) As Boolean
            Dim oRow As DataGridViewRow = oGridRow(row)
            If oRow.Selected Then Return True
            For Each oCel As DataGridViewCell In oRow.Cells
                If oCel.Selected Then Return True
            Next
            Return False
        End Function

        ' Height of the column header: one row height per header row.
        Private Sub aHedHei()
            ColumnHeadersHeight = Math.Max(4, m_nHedRows * m_nRowHei + 1)
        End Sub

#End Region

#Region "Size"

        ''' <summary>Number of columns.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property MaxColumns As Integer
            Get
                If m_oDspCols IsNot Nothing Then Return m_oDspCols.Length
                Return MyBase.Columns.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value = MyBase.Columns.Count Then Exit Property
                m_nInit += 1
                Try
                    If value < MyBase.Columns.Count AndAlso CurrentCellAddress.X >= value Then aCurOff()
                    While MyBase.Columns.Count > value
                        MyBase.Columns.RemoveAt(MyBase.Columns.Count - 1)
                    End While
                    While MyBase.Columns.Count < value
                        Dim oCol As New DataGridViewColumn(New DataGridViewTextBoxCell())
                        oCol.Width = n_DefColWid
                        oCol.SortMode = DataGridViewColumnSortMode.NotSortable
                        oCol.Tag = New ColInfo
                        MyBase.Columns.Add(oCol)
                    End While
                Finally
                    m_nInit -= 1
                End Try
            End Set
        End Property

        ''' <summary>Number of rows.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property MaxRows As Integer
            Get
                Return MyBase.Rows.Count
            End Get
            Set(value As Integer)
                value = Math.Max(0, value)
                If value = MyBase.Rows.Count Then Exit Property
                m_nInit += 1
                Try
                    If value < MyBase.Rows.Count AndAlso CurrentCellAddress.Y >= value Then aCurOff()
                    While MyBase.Rows.Count > value
                        MyBase.Rows.RemoveAt(MyBase.Rows.Count - 1)
                    End While
                    If MyBase.Rows.Count < value AndAlso MyBase.Columns.Count > 0 Then
                        Dim nFrom As Integer = MyBase.Rows.Count
                        MyBase.Rows.Add(value - nFrom)
                        For nRow As Integer = nFrom To value - 1
                            aRowNew(nRow)
                        Next
                    End If
                Finally
                    m_nInit -= 1
                End Try
            End Set
        End Property

        ''' <summary>Inserts count blank rows before row; as many rows fall off the end (MaxRows
        ''' stays).</summary>
        Public Sub InsertRow(ByVal row As Integer, Optional ByVal count As Integer = 1)
            Dim nMax As Integer = MyBase.Rows.Count
            If row < 0 OrElse row >= nMax OrElse count <= 0 Then Exit Sub
            count = Math.Min(count, nMax - row)
            Dim pt As Point = CurrentCellAddress
            m_nInit += 1
            Try
                EndEdit()
                aCurOff()
                For i As Integer = 1 To count
                    MyBase.Rows.RemoveAt(MyBase.Rows.Count - 1)
                Next
                MyBase.Rows.Insert(row, count)
                For nRow As Integer = row To row + count - 1
                    aRowNew(nRow)
                Next
            Finally
                m_nInit -= 1
            End Try
            aCurBak(pt)
        End Sub

        ' The active cell stays where it was (row and column numbers) after rows moved.
        Private Sub aCurBak(ByVal pt As Point)
            If pt.X < 0 OrElse pt.Y < 0 Then Exit Sub
            ActivePosition = New Position(pt.X, pt.Y)
        End Sub

        ''' <summary>Removes a row; the rows below move up and a blank row is added at the end
        ''' (MaxRows stays).</summary>
        Public Sub RemoveRow(ByVal row As Integer)
            If row < 0 OrElse row >= MyBase.Rows.Count Then Exit Sub
            Dim pt As Point = CurrentCellAddress
            m_nInit += 1
            Try
                EndEdit()
                aCurOff()
                MyBase.Rows.RemoveAt(row)
                MyBase.Rows.Add()
                aRowNew(MyBase.Rows.Count - 1)
            Finally
                m_nInit -= 1
            End Try
            aCurBak(pt)
        End Sub

        ' A new row: its height and the cell types of the columns.
        Private Sub aRowNew(ByVal row As Integer)
            Dim oRow As DataGridViewRow = MyBase.Rows(row)
            oRow.Height = m_nRowHei
            oRow.Tag = New RowInfo
            For nCol As Integer = 0 To MyBase.Columns.Count - 1
                Dim oFmt As CellFormat = oColInfo(nCol).Format
                If oFmt.Kind <> CellKind.Text Then aCelKind(nCol, row, oFmt)
                aCelRo(nCol, row)
            Next
        End Sub

#End Region

#Region "Cell types"

        ''' <summary>Makes a column's type the default of its cells and gives it to every cell.</summary>
        Friend Sub aColKind(ByVal column As Integer, ByVal oFmt As CellFormat)
            Dim oInf As ColInfo = oColInfo(column)
            oInf.Format = oFmt.Clone()
            Dim oCol As DataGridViewColumn = oGridCol(column)
            Select Case oFmt.Kind
                Case CellKind.Number : oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case CellKind.Check, CellKind.Button : oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End Select
            For nRow As Integer = 0 To MyBase.Rows.Count - 1
                Dim oCi As CellInfo = TryCast(MyBase.Rows(nRow).Cells(column).Tag, CellInfo)
                If oCi IsNot Nothing Then oCi.Format = Nothing
                aCelKind(column, nRow, oInf.Format)
                aCelRo(column, nRow)
            Next
        End Sub

        ''' <summary>Gives one cell a type of its own.</summary>
        Friend Sub aCelType(ByVal column As Integer, ByVal row As Integer, ByVal oFmt As CellFormat)
            oCelInfo(column, row).Format = oFmt.Clone()
            aCelKind(column, row, oFmt)
            aCelRo(column, row)
        End Sub

        ' Puts a DataGridView cell of the right class in place (value, style and settings kept
        ' where they fit the new type).
        Private Sub aCelKind(ByVal column As Integer, ByVal row As Integer, ByVal oFmt As CellFormat)
            Dim oRow As DataGridViewRow = MyBase.Rows(row)
            Dim oOld As DataGridViewCell = oRow.Cells(column)
            Dim oNew As DataGridViewCell = Nothing
            Dim oVal As Object = oOld.Value
            Select Case oFmt.Kind
                Case CellKind.Check
                    If TypeOf oOld IsNot DataGridViewCheckBoxCell Then oNew = New DataGridViewCheckBoxCell()
                    oVal = bBool(oVal)
                Case CellKind.Combo
                    Dim oCbo As DataGridViewComboBoxCell = TryCast(oOld, DataGridViewComboBoxCell)
                    If oCbo Is Nothing Then
                        oCbo = New DataGridViewComboBoxCell()
                        oCbo.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                        oCbo.FlatStyle = FlatStyle.Flat
                        oNew = oCbo
                    End If
                    oCbo.Items.Clear()
                    oCbo.Items.AddRange(oFmt.Items)
                    If oVal IsNot Nothing AndAlso Array.IndexOf(oFmt.Items, CStr(oVal.ToString)) < 0 Then oVal = Nothing
                Case CellKind.Button
                    If TypeOf oOld IsNot DataGridViewButtonCell Then oNew = New DataGridViewButtonCell()
                    oVal = oFmt.ButtonText
                Case Else
                    If TypeOf oOld IsNot DataGridViewTextBoxCell Then
                        oNew = New DataGridViewTextBoxCell()
                        If TypeOf oOld Is DataGridViewCheckBoxCell OrElse TypeOf oOld Is DataGridViewButtonCell Then oVal = Nothing
                    End If
                    If oFmt.Kind = CellKind.Label AndAlso oFmt.ButtonText <> "" Then oVal = oFmt.ButtonText
                    If oFmt.MaxLength > 0 Then DirectCast(If(oNew, oOld), DataGridViewTextBoxCell).MaxInputLength = oFmt.MaxLength
            End Select
            m_nInit += 1
            Try
                If oNew IsNot Nothing Then
                    oNew.Tag = oOld.Tag
                    If oOld.HasStyle Then oNew.Style = oOld.Style
                    ' Mono's grid inserts on a plain assignment without removing the old cell.
                    oRow.Cells.RemoveAt(column)
                    oRow.Cells.Insert(column, oNew)
                End If
                oRow.Cells(column).Value = oVal
            Finally
                m_nInit -= 1
            End Try
        End Sub

        ' Read-only state: a label, a disabled cell or a locked cell of a protected sheet.
        Private Sub aCelRo(ByVal column As Integer, ByVal row As Integer)
            Dim oCel As DataGridViewCell = MyBase.Rows(row).Cells(column)
            Dim oInf As CellInfo = TryCast(oCel.Tag, CellInfo)
            Dim bLck As Boolean = oColInfo(column).Lock OrElse oRowInfo(row).Lock
            If oInf IsNot Nothing AndAlso oInf.Lock.HasValue Then bLck = oInf.Lock.Value
            Dim bRo As Boolean = (m_bProtect AndAlso bLck) OrElse oCelFmt(column, row).Kind = CellKind.Label OrElse (oInf IsNot Nothing AndAlso Not oInf.Enabled)
            If oCel.ReadOnly <> bRo Then oCel.ReadOnly = bRo
        End Sub

        ''' <summary>Locks or unlocks a whole column (layout).</summary>
        Friend Sub aColLock(ByVal column As Integer, ByVal bLck As Boolean)
            oColInfo(column).Lock = bLck
            For nRow As Integer = 0 To MyBase.Rows.Count - 1
                aCelRo(column, nRow)
            Next
        End Sub

        ''' <summary>Locks or unlocks a whole row (layout).</summary>
        Friend Sub aRowLock(ByVal row As Integer, ByVal bLck As Boolean)
            oRowInfo(row).Lock = bLck
            For nCol As Integer = 0 To MyBase.Columns.Count - 1
                aCelRo(nCol, row)
            Next
        End Sub

        Private Shared Function bBool(ByVal o As Object) As Boolean
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return False
            If TypeOf o Is Boolean Then Return CBool(o)
            Dim q As String = o.ToString.Trim
            If q = "" Then Return False
            Dim b As Boolean
            If Boolean.TryParse(q, b) Then Return b
            Dim d As Decimal
            If Decimal.TryParse(q, d) Then Return d <> 0D
            Return False
        End Function

#End Region

#Region "Cell values"

        ''' <summary>Text of a cell: the text typed, the item of a combo cell, True/False of a check
        ''' cell, the caption of a button cell.</summary>
        Friend Function qCelTxt(ByVal column As Integer, ByVal row As Integer) As String
            Dim oCel As DataGridViewCell = oGridRow(row).Cells(column)
            Dim o As Object = oCel.Value
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return ""
            If TypeOf o Is Boolean Then Return If(CBool(o), "True", "False")
            Return o.ToString
        End Function

        ''' <summary>Writes text into a cell in the way of its type (a combo cell picks the item of
        ''' that text; a check cell is ticked by True or a non-zero number).</summary>
        Friend Sub aCelTxt(ByVal column As Integer, ByVal row As Integer, ByVal qTxt As String)
            Dim oCel As DataGridViewCell = oGridRow(row).Cells(column)
            qTxt = If(qTxt, "")
            Select Case oCelFmt(column, row).Kind
                Case CellKind.Check
                    aCelPut(oCel, bBool(qTxt))
                Case CellKind.Combo
                    Dim oCbo As DataGridViewComboBoxCell = TryCast(oCel, DataGridViewComboBoxCell)
                    If oCbo IsNot Nothing AndAlso Not oCbo.Items.Contains(qTxt) Then
                        aCelPut(oCel, Nothing)
                    Else
                        aCelPut(oCel, If(qTxt = "", Nothing, qTxt))
                    End If
                Case Else
                    aCelPut(oCel, qTxt)
            End Select
        End Sub

        ''' <summary>Value of a cell: String (text, date, label, button), Decimal or Nothing
        ''' (number), Boolean (check), the 0-based item index or -1 (combo).</summary>
        Friend Function oCelVal(ByVal column As Integer, ByVal row As Integer) As Object
            Dim oCel As DataGridViewCell = oGridRow(row).Cells(column)
            Select Case oCelFmt(column, row).Kind
                Case CellKind.Check
                    Return bBool(oCel.Value)
                Case CellKind.Combo
                    Dim oCbo As DataGridViewComboBoxCell = TryCast(oCel, DataGridViewComboBoxCell)
                    If oCbo Is Nothing OrElse oCel.Value Is Nothing Then Return -1
                    Return oCbo.Items.IndexOf(oCel.Value)
                Case CellKind.Number
                    Dim q As String = qCelTxt(column, row).Replace(",", "").Trim
                    Dim d As Decimal
                    If q = "" Then Return Nothing
                    If Decimal.TryParse(q, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return d
                    Return q
                Case Else
                    Return qCelTxt(column, row)
            End Select
        End Function

        ''' <summary>Sets the value of a cell (see oCelVal; a combo cell takes an item index).</summary>
        Friend Sub aCelVal(ByVal column As Integer, ByVal row As Integer, ByVal oVal As Object)
            Dim oCel As DataGridViewCell = oGridRow(row).Cells(column)
            Select Case oCelFmt(column, row).Kind
                Case CellKind.Check
                    aCelPut(oCel, bBool(oVal))
                Case CellKind.Combo
                    Dim oCbo As DataGridViewComboBoxCell = TryCast(oCel, DataGridViewComboBoxCell)
                    Dim n As Integer = -1
                    If oVal IsNot Nothing AndAlso Not Integer.TryParse(oVal.ToString, n) Then n = -1
                    If oCbo Is Nothing OrElse n < 0 OrElse n >= oCbo.Items.Count Then
                        aCelPut(oCel, Nothing)
                    Else
                        aCelPut(oCel, oCbo.Items(n))
                    End If
                Case Else
                    If oVal Is Nothing OrElse TypeOf oVal Is DBNull Then
                        aCelPut(oCel, "")
                    ElseIf TypeOf oVal Is Decimal OrElse TypeOf oVal Is Double OrElse TypeOf oVal Is Single Then
                        aCelPut(oCel, Convert.ToDecimal(oVal).ToString(Globalization.CultureInfo.InvariantCulture))
                    Else
                        aCelPut(oCel, oVal.ToString)
                    End If
            End Select
        End Sub

        ' Puts a value into a cell (the value being typed there is dropped first).
        Private Sub aCelPut(ByVal oCel As DataGridViewCell, ByVal oVal As Object)
            If IsCurrentCellInEditMode AndAlso CurrentCellAddress.X = oCel.ColumnIndex AndAlso CurrentCellAddress.Y = oCel.RowIndex Then
                CancelEdit()
                EndEdit()
            End If
            If Object.Equals(oCel.Value, oVal) Then Exit Sub
            oCel.Value = oVal
        End Sub

        ''' <summary>The cells the Cell* properties work on, within the sheet (Nothing: none).</summary>
        Private Iterator Function oTgtCells() As IEnumerable(Of Point)
            Dim c2 As Integer = Math.Min(m_oTgt.LastColumn, MyBase.Columns.Count - 1)
            Dim r2 As Integer = Math.Min(m_oTgt.LastRow, MyBase.Rows.Count - 1)
            For r As Integer = Math.Max(0, m_oTgt.FirstRow) To r2
                For c As Integer = Math.Max(0, m_oTgt.FirstColumn) To c2
                    Yield New Point(c, r)
                Next
            Next
        End Function

#End Region

#Region "Current cell properties"

        ''' <summary>Chooses one cell for the Cell* properties.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellPosition As Position
            Get
                Return New Position(m_oTgt.FirstColumn, m_oTgt.FirstRow)
            End Get
            Set(value As Position)
                m_oTgt = New Range(value.Column, value.Row, value.Column, value.Row)
            End Set
        End Property

        ''' <summary>Chooses a block of cells for the Cell* properties.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellRange As Range
            Get
                Return m_oTgt
            End Get
            Set(value As Range)
                m_oTgt = value
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellText As String
            Get
                Return qCelTxt(m_oTgt.FirstColumn, m_oTgt.FirstRow)
            End Get
            Set(value As String)
                For Each p As Point In oTgtCells()
                    aCelTxt(p.X, p.Y, value)
                Next
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellValue As Object
            Get
                Return oCelVal(m_oTgt.FirstColumn, m_oTgt.FirstRow)
            End Get
            Set(value As Object)
                For Each p As Point In oTgtCells()
                    aCelVal(p.X, p.Y, value)
                Next
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellBackColor As Color
            Get
                Return oGridRow(m_oTgt.FirstRow).Cells(m_oTgt.FirstColumn).InheritedStyle.BackColor
            End Get
            Set(value As Color)
                For Each p As Point In oTgtCells()
                    MyBase.Rows(p.Y).Cells(p.X).Style.BackColor = value
                Next
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellForeColor As Color
            Get
                Return oGridRow(m_oTgt.FirstRow).Cells(m_oTgt.FirstColumn).InheritedStyle.ForeColor
            End Get
            Set(value As Color)
                For Each p As Point In oTgtCells()
                    MyBase.Rows(p.Y).Cells(p.X).Style.ForeColor = value
                Next
            End Set
        End Property

        ''' <summary>Locked cells can't be typed in while Protect is True.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellLock As Boolean
            Get
                Dim oInf As CellInfo = TryCast(oGridRow(m_oTgt.FirstRow).Cells(m_oTgt.FirstColumn).Tag, CellInfo)
                If oInf IsNot Nothing AndAlso oInf.Lock.HasValue Then Return oInf.Lock.Value
                Return oColInfo(m_oTgt.FirstColumn).Lock OrElse oRowInfo(m_oTgt.FirstRow).Lock
            End Get
            Set(value As Boolean)
                For Each p As Point In oTgtCells()
                    oCelInfo(p.X, p.Y).Lock = value
                    aCelRo(p.X, p.Y)
                Next
            End Set
        End Property

        ''' <summary>A disabled cell is greyed and can't be changed.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellEnabled As Boolean
            Get
                Dim oInf As CellInfo = TryCast(oGridRow(m_oTgt.FirstRow).Cells(m_oTgt.FirstColumn).Tag, CellInfo)
                Return oInf Is Nothing OrElse oInf.Enabled
            End Get
            Set(value As Boolean)
                For Each p As Point In oTgtCells()
                    oCelInfo(p.X, p.Y).Enabled = value
                    aCelRo(p.X, p.Y)
                    InvalidateCell(p.X, p.Y)
                Next
            End Set
        End Property

        ''' <summary>Cell type of the chosen cells. A range over all rows of columns makes it
        ''' those columns' type.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CellEditor As Editors.Editor
            Get
                Dim oFmt As CellFormat = oCelFmt(m_oTgt.FirstColumn, m_oTgt.FirstRow)
                Select Case oFmt.Kind
                    Case CellKind.Number : Return New Editors.NumberEditor With {.DecimalPlaces = oFmt.Decimals}
                    Case CellKind.Date : Return New Editors.DateEditor()
                    Case CellKind.Check : Return New Editors.CheckBoxEditor()
                    Case CellKind.Combo : Return New Editors.ComboEditor(CType(oFmt.Items.Clone(), String()))
                    Case CellKind.Button : Return New Editors.ButtonEditor(oFmt.ButtonText)
                    Case CellKind.Label : Return New Editors.LabelEditor(qCelTxt(m_oTgt.FirstColumn, m_oTgt.FirstRow))
                    Case Else : Return New Editors.TextEditor With {.MaxLength = oFmt.MaxLength}
                End Select
            End Get
            Set(value As Editors.Editor)
                If value Is Nothing Then Exit Property
                Dim oFmt As New CellFormat With {.Kind = value.Kind}
                If TypeOf value Is Editors.ComboEditor Then oFmt.Items = CType(DirectCast(value, Editors.ComboEditor).Items.Clone(), String())
                If TypeOf value Is Editors.ButtonEditor Then oFmt.ButtonText = DirectCast(value, Editors.ButtonEditor).Text
                If TypeOf value Is Editors.LabelEditor Then oFmt.ButtonText = DirectCast(value, Editors.LabelEditor).Text
                If TypeOf value Is Editors.TextEditor Then oFmt.MaxLength = DirectCast(value, Editors.TextEditor).MaxLength
                If TypeOf value Is Editors.NumberEditor Then oFmt.Decimals = DirectCast(value, Editors.NumberEditor).DecimalPlaces
                If m_oTgt.FirstRow <= 0 AndAlso m_oTgt.LastRow >= MyBase.Rows.Count - 1 AndAlso MyBase.Rows.Count > 1 Then
                    For c As Integer = Math.Max(0, m_oTgt.FirstColumn) To Math.Min(m_oTgt.LastColumn, MyBase.Columns.Count - 1)
                        aColKind(c, oFmt)
                    Next
                Else
                    For Each p As Point In oTgtCells()
                        aCelType(p.X, p.Y, oFmt)
                    Next
                End If
            End Set
        End Property

        ''' <summary>The cell the user is on (0, 0 when there is none).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ActivePosition As Position
            Get
                Dim pt As Point = CurrentCellAddress
                If pt.X < 0 OrElse pt.Y < 0 Then Return New Position(0, 0)
                Return New Position(pt.X, pt.Y)
            End Get
            Set(value As Position)
                If value Is Nothing Then Exit Property
                If value.Column < 0 OrElse value.Row < 0 OrElse value.Column >= MyBase.Columns.Count OrElse value.Row >= MyBase.Rows.Count Then Exit Property
                Dim oCel As DataGridViewCell = MyBase.Rows(value.Row).Cells(value.Column)
                If Not oCel.Visible Then Exit Property
                Try
                    CurrentCell = oCel
                Catch ex As InvalidOperationException
                End Try
            End Set
        End Property

        ''' <summary>The last row and column holding data (-1 when the sheet is empty).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property LastDataPosition As Position
            Get
                Dim nRow As Integer = -1, nCol As Integer = -1
                For r As Integer = 0 To MyBase.Rows.Count - 1
                    For c As Integer = 0 To MyBase.Columns.Count - 1
                        If bCelDat(c, r) Then
                            nRow = r
                            nCol = Math.Max(nCol, c)
                        End If
                    Next
                Next
                Return New Position(nCol, nRow)
            End Get
        End Property

        ' True when a cell holds data (a button caption and an unticked check are none).
        Private Function bCelDat(ByVal column As Integer, ByVal row As Integer) As Boolean
            Dim oCel As DataGridViewCell = MyBase.Rows(row).Cells(column)
            Dim o As Object = oCel.Value
            If TypeOf oCel Is DataGridViewButtonCell Then Return False
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return False
            If TypeOf o Is Boolean Then Return CBool(o)
            Return o.ToString <> ""
        End Function

#End Region

#Region "Headers, columns, rows"

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Shadows ReadOnly Property Columns As ColumnCollection
            Get
                Return m_oColl
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Shadows ReadOnly Property Rows As RowCollection
            Get
                Return m_oRowl
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property ColumnHeaders As ColumnHeaderCollection
            Get
                Return m_oColHedl
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property RowHeaders As RowHeaderCollection
            Get
                Return m_oRowHedl
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CornerHeaders As CornerHeaderCollection
            Get
                Return m_oCorHedl
            End Get
        End Property

        ''' <summary>Number of column header rows.</summary>
        Friend Property ColumnHeaderRows As Integer
            Get
                Return m_nHedRows
            End Get
            Set(value As Integer)
                m_nHedRows = Math.Max(1, value)
                aHedHei()
            End Set
        End Property

        ''' <summary>Number of row header columns.</summary>
        Friend Property RowHeaderColumns As Integer
            Get
                Return m_nHedCols
            End Get
            Set(value As Integer)
                m_nHedCols = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>Height of new rows (layout RowHeight).</summary>
        Friend Property DefaultRowHeight As Integer
            Get
                Return m_nRowHei
            End Get
            Set(value As Integer)
                aRowHeiAll(value)
            End Set
        End Property

        ''' <summary>Columns 0 to n-1 stay in place when the sheet scrolls sideways.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property FreezeColumns As Integer
            Get
                Dim n As Integer = 0
                While n < MyBase.Columns.Count AndAlso MyBase.Columns(n).Frozen
                    n += 1
                End While
                Return n
            End Get
            Set(value As Integer)
                For c As Integer = 0 To MyBase.Columns.Count - 1
                    MyBase.Columns(c).Frozen = (c < value)
                Next
            End Set
        End Property

        ''' <summary>Scrolls so that the cell is the top-left one shown.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property TopLeft As Position
            Get
                Return New Position(Math.Max(0, FirstDisplayedScrollingColumnIndex), Math.Max(0, FirstDisplayedScrollingRowIndex))
            End Get
            Set(value As Position)
                If value Is Nothing Then Exit Property
                Dim oFrm As Form = FindForm()
                If Not IsHandleCreated OrElse oFrm Is Nothing OrElse Not oFrm.Visible Then
                    m_oTopPnd = value
                    Exit Property
                End If
                m_oTopPnd = Nothing
                Try
                    If value.Row >= 0 AndAlso value.Row < MyBase.Rows.Count AndAlso MyBase.Rows(value.Row).Visible Then FirstDisplayedScrollingRowIndex = value.Row
                    If value.Column >= 0 AndAlso value.Column < MyBase.Columns.Count AndAlso MyBase.Columns(value.Column).Visible AndAlso Not MyBase.Columns(value.Column).Frozen Then FirstDisplayedScrollingColumnIndex = value.Column
                Catch ex As InvalidOperationException
                End Try
                aScrTo(value.Column, value.Row)
                aRepaint()
            End Set
        End Property

        ' Moves the scroll bars so that the cell is at the top left (the grid follows its bars).
        Private Sub aScrTo(ByVal nCol As Integer, ByVal nRow As Integer)
            Dim n As Integer = 0
            If nRow >= 0 AndAlso nRow < MyBase.Rows.Count AndAlso VerticalScrollBar.Visible Then
                For r As Integer = 0 To nRow - 1
                    If MyBase.Rows(r).Visible Then n += MyBase.Rows(r).Height
                Next
                aBarVal(VerticalScrollBar, n)
            End If
            n = 0
            ' (The bar counts the columns after the frozen ones only. Mono's grid scrolls frozen
            ' columns too, so they stay in view while the top-left cell is the first column after them.)
            If nCol >= 0 AndAlso nCol < MyBase.Columns.Count AndAlso HorizontalScrollBar.Visible AndAlso Not MyBase.Columns(nCol).Frozen Then
                For c As Integer = FreezeColumns To nCol - 1
                    If MyBase.Columns(c).Visible Then n += MyBase.Columns(c).Width
                Next
                aBarVal(HorizontalScrollBar, n)
            End If
        End Sub

        ' Sets a scroll bar as if its thumb was dragged there (the grid follows its Scroll event).
        Private Shared Sub aBarVal(ByVal oBar As ScrollBar, ByVal n As Integer)
            n = Math.Max(oBar.Minimum, Math.Min(n, oBar.Maximum - oBar.LargeChange + 1))
            Dim nOld As Integer = oBar.Value
            If nOld = n Then Exit Sub
            oBar.Value = n
            Dim eOri As ScrollOrientation = If(TypeOf oBar Is VScrollBar, ScrollOrientation.VerticalScroll, ScrollOrientation.HorizontalScroll)
            Dim oMth As Reflection.MethodInfo = GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If oMth IsNot Nothing Then oMth.Invoke(oBar, New Object() {New ScrollEventArgs(ScrollEventType.ThumbPosition, nOld, n, eOri)})
        End Sub

#End Region

#Region "Sheet settings"

        ''' <summary>The layout (SheetData) of the designer; setting it builds the sheet.</summary>
        <Browsable(False)>
        Public Property Data As SheetData
            Get
                Return m_oData
            End Get
            Set(value As SheetData)
                m_oData = value
                If value IsNot Nothing Then value.aApply(Me)
            End Set
        End Property

        ''' <summary>False: drawing stops until it is set True again.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Redraw As Boolean
            Get
                Return m_bRedraw
            End Get
            Set(value As Boolean)
                If m_bRedraw = value Then Exit Property
                m_bRedraw = value
                If value Then
                    ResumeLayout()
                    Invalidate()
                Else
                    SuspendLayout()
                End If
            End Set
        End Property

        ''' <summary>True: locked cells can't be typed in.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Protect As Boolean
            Get
                Return m_bProtect
            End Get
            Set(value As Boolean)
                If m_bProtect = value Then Exit Property
                m_bProtect = value
                For r As Integer = 0 To MyBase.Rows.Count - 1
                    For c As Integer = 0 To MyBase.Columns.Count - 1
                        aCelRo(c, r)
                    Next
                Next
            End Set
        End Property

        ''' <summary>Keys the sheet handles itself and what they do.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property ShortCuts As ShortCutCollection
            Get
                Return m_oShortCuts
            End Get
        End Property

        ''' <summary>True: Tab moves between cells; False: Tab moves to the next control.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ProcessTabKey As Boolean = True

        ''' <summary>True: Left/Right leave a cell being typed in.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ExitOnArrows As Boolean

        ''' <summary>Back colour of selected cells.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property HighlightColor As Color
            Get
                Return DefaultCellStyle.SelectionBackColor
            End Get
            Set(value As Color)
                DefaultCellStyle.SelectionBackColor = value
                DefaultCellStyle.SelectionForeColor = If(value.GetBrightness() < 0.5F, Color.White, Color.Black)
            End Set
        End Property

        ''' <summary>False: the selection is shown only while the sheet has the focus.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property KeepHighlighted As Boolean
            Get
                Return m_bKeepHil
            End Get
            Set(value As Boolean)
                m_bKeepHil = value
                aRepaint()
            End Set
        End Property

        ''' <summary>Frame drawn around the active cell (Nothing: none).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ActiveBorder As BorderLine
            Get
                Return m_oActBdr
            End Get
            Set(value As BorderLine)
                m_oActBdr = value
                aRepaint()
            End Set
        End Property

        ''' <summary>Kept (the sheet always shows cells).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ViewMode As ViewMode

        ''' <summary>Kept (typing replaces the text of the cell).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property EditType As EditType

        ''' <summary>Kept (the wheel scrolls).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property MouseWheelAction As MouseWheelAction

        ''' <summary>Kept (values are written to cells of any type).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property TransformEditor As Boolean

        ''' <summary>Draws border lines on the sides of the cells of a range.</summary>
        Public Sub SetBorder(ByVal range As Range, ByVal line As BorderLine, ByVal borders As Borders)
            Dim c2 As Integer = Math.Min(range.LastColumn, MyBase.Columns.Count - 1)
            Dim r2 As Integer = Math.Min(range.LastRow, MyBase.Rows.Count - 1)
            Dim oLin As BorderLine = If(line IsNot Nothing AndAlso line.Style <> BorderLineStyle.None, line, Nothing)
            For r As Integer = Math.Max(0, range.FirstRow) To r2
                For c As Integer = Math.Max(0, range.FirstColumn) To c2
                    Dim oInf As CellInfo = oCelInfo(c, r)
                    If (borders And If(c = range.FirstColumn, Borders.Left, Borders.InsideVertical)) <> 0 Then oInf.Border(0) = oLin
                    If (borders And If(r = range.FirstRow, Borders.Top, Borders.InsideHorizontal)) <> 0 Then oInf.Border(1) = oLin
                    If (borders And If(c = range.LastColumn, Borders.Right, Borders.InsideVertical)) <> 0 Then oInf.Border(2) = oLin
                    If (borders And If(r = range.LastRow, Borders.Bottom, Borders.InsideHorizontal)) <> 0 Then oInf.Border(3) = oLin
                Next
            Next
            aRepaint()
        End Sub

        ''' <summary>Adds the cells of a range to the selection.</summary>
        Public Sub UIAddSelection(ByVal range As Range)
            Dim c2 As Integer = Math.Min(range.LastColumn, MyBase.Columns.Count - 1)
            Dim r2 As Integer = Math.Min(range.LastRow, MyBase.Rows.Count - 1)
            For r As Integer = Math.Max(0, range.FirstRow) To r2
                For c As Integer = Math.Max(0, range.FirstColumn) To c2
                    MyBase.Rows(r).Cells(c).Selected = True
                Next
            Next
        End Sub

        ''' <summary>Clears the selection.</summary>
        Public Sub UIClearAllSelection()
            ClearSelection()
        End Sub

#End Region

#Region "Key actions"

        ''' <summary>Runs a key action as if its key was pressed.</summary>
        Public Shadows Sub KeyAction(ByVal action As KeyAction)
            Dim pt As Point = CurrentCellAddress
            Select Case action
                Case ElTabelleSheet.KeyAction.EditLinefeed
                    Dim oTxt As TextBox = TryCast(EditingControl, TextBox)
                    If oTxt IsNot Nothing Then
                        oTxt.Multiline = True
                        oTxt.SelectedText = vbCrLf
                        CurrentCell.Style.WrapMode = DataGridViewTriState.True
                    End If
                    Exit Sub
                Case ElTabelleSheet.KeyAction.EndEdit
                    aEndEdt(False)
                    Exit Sub
            End Select
            aEndEdt(False)
            If MyBase.Rows.Count = 0 OrElse MyBase.Columns.Count = 0 Then Exit Sub
            If pt.X < 0 OrElse pt.Y < 0 Then
                aMoveTo(nVisCol(0, 1), nVisRow(0, 1))
                Exit Sub
            End If
            Dim nCol As Integer = pt.X, nRow As Integer = pt.Y
            Select Case action
                Case ElTabelleSheet.KeyAction.Up : nRow = nVisRow(pt.Y - 1, -1)
                Case ElTabelleSheet.KeyAction.Down, ElTabelleSheet.KeyAction.NextRow : nRow = nVisRow(pt.Y + 1, 1)
                Case ElTabelleSheet.KeyAction.Left, ElTabelleSheet.KeyAction.MovePrevious : nCol = nVisCol(pt.X - 1, -1)
                Case ElTabelleSheet.KeyAction.Right, ElTabelleSheet.KeyAction.MoveNext : nCol = nVisCol(pt.X + 1, 1)
                Case ElTabelleSheet.KeyAction.EditNextCell, ElTabelleSheet.KeyAction.NextCell
                    nCol = nVisCol(pt.X + 1, 1)
                    If nCol < 0 Then
                        nRow = nVisRow(pt.Y + 1, 1)
                        nCol = If(nRow < 0, -1, nVisCol(0, 1))
                    End If
                Case ElTabelleSheet.KeyAction.PreviousCell
                    nCol = nVisCol(pt.X - 1, -1)
                    If nCol < 0 Then
                        nRow = nVisRow(pt.Y - 1, -1)
                        nCol = If(nRow < 0, -1, nVisCol(MyBase.Columns.Count - 1, -1))
                    End If
                Case ElTabelleSheet.KeyAction.FirstColumn : nCol = nVisCol(0, 1)
                Case ElTabelleSheet.KeyAction.LastColumn : nCol = nVisCol(MyBase.Columns.Count - 1, -1)
                Case ElTabelleSheet.KeyAction.FirstRow : nRow = nVisRow(0, 1)
                Case ElTabelleSheet.KeyAction.LastRow : nRow = nVisRow(MyBase.Rows.Count - 1, -1)
                Case ElTabelleSheet.KeyAction.FirstCell
                    nCol = nVisCol(0, 1)
                    nRow = nVisRow(0, 1)
                Case ElTabelleSheet.KeyAction.LastCell
                    nCol = nVisCol(MyBase.Columns.Count - 1, -1)
                    nRow = nVisRow(MyBase.Rows.Count - 1, -1)
                Case ElTabelleSheet.KeyAction.PageUp : nRow = nVisRow(Math.Max(0, pt.Y - Math.Max(1, DisplayedRowCount(False))), 1)
                Case ElTabelleSheet.KeyAction.PageDown : nRow = nVisRow(Math.Min(MyBase.Rows.Count - 1, pt.Y + Math.Max(1, DisplayedRowCount(False))), -1)
            End Select
            If nCol < 0 OrElse nRow < 0 Then Exit Sub
            aMoveTo(nCol, nRow)
        End Sub

        ' Ends the typing in a cell (bCancel: drops what was typed); the focus stays in the sheet.
        Private Sub aEndEdt(ByVal bCancel As Boolean)
            If Not IsCurrentCellInEditMode Then Exit Sub
            Dim bFoc As Boolean = ContainsFocus
            If bCancel Then CancelEdit()
            EndEdit()
            If bFoc AndAlso Not Focused Then Focus()
        End Sub

        ' The first visible column from n on in direction d (-1 none).
        Private Function nVisCol(ByVal n As Integer, ByVal d As Integer) As Integer
            While n >= 0 AndAlso n < MyBase.Columns.Count
                If MyBase.Columns(n).Visible Then Return n
                n += d
            End While
            Return -1
        End Function

        ' The first visible row from n on in direction d (-1 none).
        Private Function nVisRow(ByVal n As Integer, ByVal d As Integer) As Integer
            While n >= 0 AndAlso n < MyBase.Rows.Count
                If MyBase.Rows(n).Visible Then Return n
                n += d
            End While
            Return -1
        End Function

        Private Sub aMoveTo(ByVal nCol As Integer, ByVal nRow As Integer)
            If nCol < 0 OrElse nRow < 0 Then Exit Sub
            Try
                CurrentCell = MyBase.Rows(nRow).Cells(nCol)
            Catch ex As InvalidOperationException
            End Try
        End Sub

#End Region

#Region "Keyboard"

        ' Keys the sheet processes itself before the grid: KeyDown is raised first (Enter first
        ' ends the typing, so the handlers see the typed value in the cell; they may set Handled,
        ' or take the focus to another screen, which ends the key), then the key runs its
        ' ShortCut; a key the sheet owns but that is not bound does nothing.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            Dim nCod As Keys = keyData And Keys.KeyCode
            Dim bNav As Boolean
            Select Case nCod
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Tab
                    bNav = True
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End
                    ' While a text is typed in, these move in the text unless ExitOnArrows.
                    bNav = Not (IsCurrentCellInEditMode AndAlso TypeOf EditingControl Is TextBox) OrElse (ExitOnArrows AndAlso (keyData And Keys.Modifiers) = Keys.None AndAlso (nCod = Keys.Left OrElse nCod = Keys.Right))
                Case Keys.Escape
                    bNav = IsCurrentCellInEditMode
            End Select
            If Not bNav Then Return MyBase.ProcessCmdKey(msg, keyData)
            If Not (Focused OrElse ContainsFocus) Then Return MyBase.ProcessCmdKey(msg, keyData)

            Dim e As New KeyEventArgs(keyData)
            If nCod = Keys.Enter Then aEndEdt(False)
            RaiseEvent KeyDown(Me, e)
            If e.Handled OrElse Not (Focused OrElse ContainsFocus) Then Return True
            If nCod = Keys.Escape Then
                aEndEdt(True)
                Return True
            End If
            If nCod = Keys.Tab Then
                If Not ProcessTabKey Then
                    EndEdit()
                    Dim oFrm As Control = If(CType(FindForm(), Control), Parent)
                    If oFrm IsNot Nothing Then oFrm.SelectNextControl(Me, (keyData And Keys.Shift) = 0, True, True, True)
                    Return True
                End If
                KeyAction(If((keyData And Keys.Shift) <> 0, ElTabelleSheet.KeyAction.PreviousCell, ElTabelleSheet.KeyAction.NextCell))
                Return True
            End If
            Dim oSc As ShortCut = m_oShortCuts.oGet(keyData)
            If oSc IsNot Nothing Then
                For Each a As KeyAction In oSc.Actions
                    KeyAction(a)
                Next
                Return True
            End If
            If nCod = Keys.Enter Then Return True
            If m_oShortCuts.bOwn(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ' A form's Disposed handlers still read the columns' widths, as the control keeps them.
        Protected Overrides Sub Dispose(disposing As Boolean)
            Dim oCols = MyBase.Columns.Cast(Of DataGridViewColumn)().ToArray()
            MyBase.Dispose(disposing)
            If disposing Then m_oDspCols = oCols
        End Sub

        ' Keys typed while a cell is being edited reach the sheet's own key events; number cells
        ' take digits, sign, point and separators only.
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            If m_oEdtCtl IsNot e.Control Then
                If m_oEdtCtl IsNot Nothing Then
                    RemoveHandler m_oEdtCtl.KeyDown, AddressOf aEdtKeyDown
                    RemoveHandler m_oEdtCtl.KeyPress, AddressOf aEdtKeyPress
                    RemoveHandler m_oEdtCtl.KeyUp, AddressOf aEdtKeyUp
                    RemoveHandler m_oEdtCtl.LostFocus, AddressOf aEdtFocus
                    RemoveHandler m_oEdtCtl.GotFocus, AddressOf aEdtFocus
                End If
                m_oEdtCtl = e.Control
                ' The form's ActiveControl is then the cell editor: it answers with the sheet's name.
                m_oEdtCtl.Name = Name
                AddHandler m_oEdtCtl.KeyDown, AddressOf aEdtKeyDown
                AddHandler m_oEdtCtl.KeyPress, AddressOf aEdtKeyPress
                AddHandler m_oEdtCtl.KeyUp, AddressOf aEdtKeyUp
                AddHandler m_oEdtCtl.LostFocus, AddressOf aEdtFocus
                AddHandler m_oEdtCtl.GotFocus, AddressOf aEdtFocus
            End If
            Dim oTxt As TextBox = TryCast(e.Control, TextBox)
            If oTxt IsNot Nothing Then
                Dim pt As Point = CurrentCellAddress
                Dim oFmt As CellFormat = oCelFmt(pt.X, pt.Y)
                oTxt.MaxLength = If(oFmt.MaxLength > 0, oFmt.MaxLength, 32767)
                oTxt.ImeMode = ImeMode
            End If
        End Sub

        ' The grid's own keys: KeyDown and KeyPress are told before the grid acts on them.
        ' The cells take the sheet's font (Mono's grid doesn't pass a changed font on by itself).
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            DefaultCellStyle.Font = Font
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If e.Handled Then Exit Sub
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            RaiseEvent KeyPress(Me, e)
            If e.Handled Then Exit Sub
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
            RaiseEvent KeyUp(Me, e)
            If e.Handled Then Exit Sub
            MyBase.OnKeyUp(e)
        End Sub

        ' A key the grid gets is handed on to its editor too (the key that opens it): the sheet
        ' tells it once, as the grid's.
        Protected Overrides Function ProcessKeyEventArgs(ByRef m As Message) As Boolean
            m_nInGrdKey += 1
            Try
                Return MyBase.ProcessKeyEventArgs(m)
            Finally
                m_nInGrdKey -= 1
            End Try
        End Function

        ' Keys typed into a cell's editor.
        Private Sub aEdtKeyDown(sender As Object, e As KeyEventArgs)
            If m_nInGrdKey = 0 Then RaiseEvent KeyDown(Me, e)
        End Sub

        Private Sub aEdtKeyPress(sender As Object, e As KeyPressEventArgs)
            If m_nInGrdKey = 0 Then RaiseEvent KeyPress(Me, e)
            If e.Handled Then Exit Sub
            Dim pt As Point = CurrentCellAddress
            If pt.X < 0 OrElse pt.Y < 0 Then Exit Sub
            If oCelFmt(pt.X, pt.Y).Kind = CellKind.Number AndAlso Not Char.IsControl(e.KeyChar) AndAlso "0123456789-+.,".IndexOf(e.KeyChar) < 0 Then e.Handled = True
        End Sub

        Private Sub aEdtKeyUp(sender As Object, e As KeyEventArgs)
            If m_nInGrdKey = 0 Then RaiseEvent KeyUp(Me, e)
        End Sub

        Private Sub aEdtFocus(sender As Object, e As EventArgs)
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf aFocChk))
        End Sub

        ' GotFocus/LostFocus tell of the sheet as a whole: moving between the grid and a cell
        ' being typed in raises neither.
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            aFocChk()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf aFocChk)) Else aFocChk()
        End Sub

        Private Sub aFocChk()
            Dim bHas As Boolean = Focused OrElse ContainsFocus
            If bHas = m_bHasFoc Then Exit Sub
            m_bHasFoc = bHas
            If bHas Then
                RaiseEvent GotFocus(Me, EventArgs.Empty)
            Else
                RaiseEvent LostFocus(Me, EventArgs.Empty)
            End If
            If Not m_bKeepHil Then Invalidate()
        End Sub

#End Region

#Region "Grid events to sheet events"

        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If e.Cancel Then Exit Sub
            m_oEdtOld = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            m_bEdit = True
        End Sub

        ' A value the user typed that did not reach the cell before the edit ended is still told.
        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            m_bEdit = False
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= MyBase.Rows.Count Then Exit Sub
            aUsrChg(e.ColumnIndex, e.RowIndex)
        End Sub

        ' CellNotify Changed when the value of a cell the user edits differs from its value when
        ' the edit began.
        Private Sub aUsrChg(ByVal nCol As Integer, ByVal nRow As Integer)
            Dim oNew As Object = MyBase.Rows(nRow).Cells(nCol).Value
            If bSame(m_oEdtOld, oNew) Then Exit Sub
            m_oEdtOld = oNew
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.Changed, New Position(nCol, nRow)))
        End Sub

        ' A tick or a pick is taken into the cell at once.
        Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If Not IsCurrentCellDirty Then Exit Sub
            Dim oCel As DataGridViewCell = CurrentCell
            If TypeOf oCel Is DataGridViewCheckBoxCell OrElse TypeOf oCel Is DataGridViewComboBoxCell Then
                CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        ' Same value: the same text (blank for empty), or the same number (12.5 and 12.50).
        Private Shared Function bSame(ByVal o1 As Object, ByVal o2 As Object) As Boolean
            Dim q1 As String = If(o1 Is Nothing OrElse TypeOf o1 Is DBNull, "", o1.ToString)
            Dim q2 As String = If(o2 Is Nothing OrElse TypeOf o2 Is DBNull, "", o2.ToString)
            If q1 = q2 Then Return True
            Dim d1, d2 As Decimal
            Dim oCul As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Return Decimal.TryParse(q1, Globalization.NumberStyles.Number, oCul, d1) AndAlso Decimal.TryParse(q2, Globalization.NumberStyles.Number, oCul, d2) AndAlso d1 = d2
        End Function

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse m_nInit > 0 Then Exit Sub
            Dim bUsr As Boolean = m_bEdit AndAlso CurrentCellAddress.X = e.ColumnIndex AndAlso CurrentCellAddress.Y = e.RowIndex
            ' An edit that ends with the text it began with (blank for empty) changes nothing.
            If bUsr AndAlso bSame(m_oEdtOld, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then Exit Sub
            RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(New Position(e.ColumnIndex, e.RowIndex)))
            If bUsr Then aUsrChg(e.ColumnIndex, e.RowIndex)
        End Sub

        ' The cell being left gets what was typed into it before LeaveCell is told.
        Protected Overrides Sub OnCellLeave(e As DataGridViewCellEventArgs)
            MyBase.OnCellLeave(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse m_nInit > 0 Then Exit Sub
            If IsCurrentCellInEditMode AndAlso IsCurrentCellDirty Then
                Try
                    CommitEdit(DataGridViewDataErrorContexts.Commit)
                Catch ex As InvalidOperationException
                End Try
            End If
            RaiseEvent LeaveCell(Me, New LeaveCellEventArgs(New Position(e.ColumnIndex, e.RowIndex), Nothing))
        End Sub

        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim oCel As DataGridViewCell = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex)
            If TypeOf oCel Is DataGridViewButtonCell AndAlso Not oCel.ReadOnly Then
                RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.ButtonClicked, New Position(e.ColumnIndex, e.RowIndex)))
            End If
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            RaiseEvent CellClick(Me, New ClickEventArgs(New Position(e.ColumnIndex, e.RowIndex), e.Button))
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim oPos As New Position(e.ColumnIndex, e.RowIndex)
            RaiseEvent CellDoubleClick(Me, New ClickEventArgs(oPos, e.Button))
            RaiseEvent CellNotify(Me, New CellNotifyEventArgs(CellNotifyEvents.DoubleClick, oPos))
        End Sub

        ' Only a width the user drags is reported, once the mouse button is let go.
        Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            If m_nInit > 0 OrElse Not m_bMseDwn Then Exit Sub
            If Not m_oRszCol.Contains(e.Column.Index) Then m_oRszCol.Add(e.Column.Index)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            m_bMseDwn = True
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_bMseDwn = False
            Dim oCol As New List(Of Integer)(m_oRszCol)
            m_oRszCol.Clear()
            For Each n As Integer In oCol
                If n < MyBase.Columns.Count Then RaiseEvent ColumnWidthChanged(Me, New ResizedEventArgs(n, MyBase.Columns(n).Width))
            Next
        End Sub

        ' A value that does not fit its cell (a combo text no longer in the list) is shown blank.
        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            e.Cancel = True
        End Sub

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not m_bRedraw Then Exit Sub
            MyBase.OnPaint(e)
            ' A TopLeft set before the sheet was shown scrolls it once it is.
            If m_oTopPnd IsNot Nothing Then
                Dim oPos As Position = m_oTopPnd
                m_oTopPnd = Nothing
                BeginInvoke(New MethodInvoker(Sub() TopLeft = oPos))
            End If
        End Sub

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim oInf As CellInfo = TryCast(MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Tag, CellInfo)
            If oInf IsNot Nothing AndAlso Not oInf.Enabled Then e.CellStyle.ForeColor = SystemColors.GrayText
            ' A number cell with its decimals given shows its number with them.
            Dim oFmt As CellFormat = oCelFmt(e.ColumnIndex, e.RowIndex)
            If oFmt.Kind = CellKind.Number AndAlso oFmt.Decimals >= 0 AndAlso e.Value IsNot Nothing Then
                Dim d As Decimal
                If Decimal.TryParse(e.Value.ToString.Replace(",", ""), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
                    e.Value = d.ToString("F" & oFmt.Decimals, Globalization.CultureInfo.InvariantCulture)
                    e.FormattingApplied = True
                End If
            End If
            If Not m_bKeepHil AndAlso Not m_bHasFoc Then
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled Then Exit Sub
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
                aPaintHed(e)
                e.Handled = True
                Exit Sub
            End If
            Dim oCel As DataGridViewCell = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Dim oInf As CellInfo = TryCast(oCel.Tag, CellInfo)
            Dim bAct As Boolean = m_oActBdr IsNot Nothing AndAlso CurrentCellAddress.X = e.ColumnIndex AndAlso CurrentCellAddress.Y = e.RowIndex
            ' Mono's text box cell draws no text when a line is taller than the cell less its
            ' borders and 3 pixels (a 9 pt Latin line in an 18 pixel row): the sheet draws it.
            Dim bTxt As Boolean = TypeOf oCel Is DataGridViewTextBoxCell AndAlso Not oCel.IsInEditMode AndAlso (e.PaintParts And DataGridViewPaintParts.ContentForeground) <> 0
            If (oInf Is Nothing OrElse (oInf.Border(0) Is Nothing AndAlso oInf.Border(1) Is Nothing AndAlso oInf.Border(2) Is Nothing AndAlso oInf.Border(3) Is Nothing)) AndAlso Not bAct AndAlso Not bTxt Then Exit Sub
            e.Paint(e.ClipBounds, If(bTxt, e.PaintParts And Not DataGridViewPaintParts.ContentForeground, DataGridViewPaintParts.All))
            Dim rc As Rectangle = e.CellBounds
            If bTxt Then aPaintTxt(e)
            If oInf IsNot Nothing Then
                aLine(e.Graphics, oInf.Border(0), rc.Left, rc.Top, rc.Left, rc.Bottom - 1)
                aLine(e.Graphics, oInf.Border(1), rc.Left, rc.Top, rc.Right - 1, rc.Top)
                aLine(e.Graphics, oInf.Border(2), rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                aLine(e.Graphics, oInf.Border(3), rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End If
            If bAct Then
                Using p As Pen = m_oActBdr.oPen()
                    If p IsNot Nothing Then e.Graphics.DrawRectangle(p, rc.Left + 1, rc.Top + 1, rc.Width - 3, rc.Height - 3)
                End Using
            End If
            e.Handled = True
        End Sub

        ' The text of a text box cell, over the whole cell (within its grid lines), in its style.
        Private Shared Sub aPaintTxt(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim q As String = If(e.FormattedValue Is Nothing, "", e.FormattedValue.ToString)
            If q = "" Then Exit Sub
            Dim oSty As DataGridViewCellStyle = e.CellStyle
            Dim flg As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            flg = flg Or If(oSty.WrapMode = DataGridViewTriState.True, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine)
            Select Case eAlign(oSty.Alignment)
                Case AlignHorizontal.Center : flg = flg Or TextFormatFlags.HorizontalCenter
                Case AlignHorizontal.Right : flg = flg Or TextFormatFlags.Right
            End Select
            Dim rc As New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            Dim c As Color = If((e.State And DataGridViewElementStates.Selected) <> 0, oSty.SelectionForeColor, oSty.ForeColor)
            TextRenderer.DrawText(e.Graphics, q, oSty.Font, rc, c, flg)
        End Sub

        Private Shared Sub aLine(ByVal g As Graphics, ByVal oLin As BorderLine, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
            If oLin Is Nothing Then Exit Sub
            Using p As Pen = oLin.oPen()
                If p IsNot Nothing Then g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            If m_oActBdr IsNot Nothing Then Invalidate()
        End Sub

        ' Mono's grid rebinds when a BindingContext appears above it (a combo cell anywhere in the
        ' window asks for one) and moves its current cell to the first cell; a sheet has no data
        ' source, so the cell the user is on stays.
        Protected Overrides Sub OnBindingContextChanged(e As EventArgs)
            Dim pt As Point = CurrentCellAddress
            m_nInit += 1
            Try
                MyBase.OnBindingContextChanged(e)
                If DataSource Is Nothing AndAlso pt <> CurrentCellAddress Then aCurBak(pt)
            Finally
                m_nInit -= 1
            End Try
        End Sub

        ' Column headers (one band per header row), row headers (one band per header column) and
        ' the corner, drawn from the sheet's header captions.
        Private Sub aPaintHed(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim g As Graphics = e.Graphics
            Dim rc As Rectangle = e.CellBounds
            Dim oDef As DataGridViewCellStyle = If(e.RowIndex < 0 AndAlso e.ColumnIndex >= 0, ColumnHeadersDefaultCellStyle, RowHeadersDefaultCellStyle)
            Using br As New SolidBrush(oDef.BackColor)
                g.FillRectangle(br, rc)
            End Using
            If e.RowIndex < 0 AndAlso e.ColumnIndex >= 0 Then
                Dim oInf As ColInfo = oColInfo(e.ColumnIndex)
                For h As Integer = 0 To m_nHedRows - 1
                    Dim rcH As New Rectangle(rc.Left, rc.Top + (rc.Height * h) \ m_nHedRows, rc.Width, (rc.Height * (h + 1)) \ m_nHedRows - (rc.Height * h) \ m_nHedRows)
                    Dim o As HeaderData = Nothing
                    oInf.Headers.TryGetValue(h, o)
                    aPaintHedCel(g, rcH, o, oDef)
                Next
            ElseIf e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
                Dim oInf As RowInfo = oRowInfo(e.RowIndex)
                For h As Integer = 0 To m_nHedCols - 1
                    Dim rcH As New Rectangle(rc.Left + (rc.Width * h) \ m_nHedCols, rc.Top, (rc.Width * (h + 1)) \ m_nHedCols - (rc.Width * h) \ m_nHedCols, rc.Height)
                    Dim o As HeaderData = Nothing
                    oInf.Headers.TryGetValue(h, o)
                    aPaintHedCel(g, rcH, o, oDef)
                Next
            Else
                For h As Integer = 0 To m_nHedRows - 1
                    For v As Integer = 0 To m_nHedCols - 1
                        Dim o As HeaderData = Nothing
                        If Not m_oCorHed.TryGetValue(h * 1000 + v, o) Then Continue For
                        Dim rcH As New Rectangle(rc.Left + (rc.Width * v) \ m_nHedCols, rc.Top + (rc.Height * h) \ m_nHedRows, rc.Width \ m_nHedCols, rc.Height \ m_nHedRows)
                        aPaintHedCel(g, rcH, o, oDef)
                    Next
                Next
                g.DrawRectangle(SystemPens.ControlDark, rc.Left, rc.Top, rc.Width - 1, rc.Height - 1)
            End If
        End Sub

        Private Sub aPaintHedCel(ByVal g As Graphics, ByVal rc As Rectangle, ByVal o As HeaderData, ByVal oDef As DataGridViewCellStyle)
            If o IsNot Nothing AndAlso Not o.BackColor.IsEmpty Then
                Using br As New SolidBrush(o.BackColor)
                    g.FillRectangle(br, rc)
                End Using
            End If
            g.DrawRectangle(SystemPens.ControlDark, rc.Left, rc.Top, rc.Width - 1, rc.Height - 1)
            If o Is Nothing OrElse o.Caption = "" Then Exit Sub
            Dim flg As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            Select Case o.Align
                Case AlignHorizontal.Left : flg = flg Or TextFormatFlags.Left
                Case AlignHorizontal.Right : flg = flg Or TextFormatFlags.Right
                Case Else : flg = flg Or TextFormatFlags.HorizontalCenter
            End Select
            Dim rcT As New Rectangle(rc.Left + 2, rc.Top, rc.Width - 4, rc.Height)
            TextRenderer.DrawText(g, o.Caption, If(o.Font, If(oDef.Font, Font)), rcT, If(o.ForeColor.IsEmpty, If(oDef.ForeColor.IsEmpty, ForeColor, oDef.ForeColor), o.ForeColor), flg)
        End Sub

#End Region

    End Class

End Namespace
