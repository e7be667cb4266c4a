' Stand-in for the parts of the GrapeCity.Win.ElTabelleSheet.Sheet grid the code reaches through
' it: Columns(i), Rows(i), ColumnHeaders(i, j), RowHeaders(i, j), CornerHeaders(i, j), and what
' the stand-in keeps per column, row and cell beside the DataGridView it is built on.
Namespace GrapeCity.Win.ElTabelleSheet

    ''' <summary>Cell types (Text, Number, Date and Label are text box cells).</summary>
    Friend Enum CellKind
        Text = 0
        Number = 1
        [Date] = 2
        Check = 3
        Combo = 4
        Button = 5
        Label = 6
    End Enum

    ''' <summary>Type settings of a column (its cells' defaults) or of one cell.</summary>
    Friend Class CellFormat
        Public Kind As CellKind = CellKind.Text
        Public Items As String() = New String() {}
        Public ButtonText As String = ""
        Public MaxLength As Integer
        Public Decimals As Integer = -1

        Public Function Clone() As CellFormat
            Return DirectCast(MemberwiseClone(), CellFormat)
        End Function
    End Class

    ''' <summary>A header caption and its looks.</summary>
    Friend Class HeaderData
        Public Caption As String = ""
        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty
        Public Font As Font
        Public Align As AlignHorizontal = AlignHorizontal.Center
        Public GradientDirection As GradientDirection
        Public GradientStyle As GradientStyle
    End Class

    ''' <summary>Kept in DataGridViewColumn.Tag.</summary>
    Friend Class ColInfo
        Public Format As New CellFormat
        Public Lock As Boolean
        Public Headers As New Dictionary(Of Integer, HeaderData)
    End Class

    ''' <summary>Kept in DataGridViewRow.Tag.</summary>
    Friend Class RowInfo
        Public Lock As Boolean
        Public Headers As New Dictionary(Of Integer, HeaderData)
    End Class

    ''' <summary>Kept in DataGridViewCell.Tag (only for cells with own settings).</summary>
    Friend Class CellInfo
        Public Format As CellFormat             ' Nothing: the column's
        Public Lock As Boolean?                 ' Nothing: the column's or row's
        Public Enabled As Boolean = True
        Public Border(3) As BorderLine          ' left, top, right, bottom
    End Class

    ''' <summary>A header cell (column, row or corner header).</summary>
    Public Class HeaderCell
        Private ReadOnly m_oSht As Sheet
        Private ReadOnly m_oDat As HeaderData

        Friend Sub New(ByVal sheet As Sheet, ByVal data As HeaderData)
            m_oSht = sheet
            m_oDat = data
        End Sub

        Public Property Caption As String
            Get
                Return m_oDat.Caption
            End Get
            Set(value As String)
                m_oDat.Caption = If(value, "")
                m_oSht.aRepaint()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return m_oDat.BackColor
            End Get
            Set(value As Color)
                m_oDat.BackColor = value
                m_oSht.aRepaint()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_oDat.ForeColor
            End Get
            Set(value As Color)
                m_oDat.ForeColor = value
                m_oSht.aRepaint()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return If(m_oDat.Font, m_oSht.ColumnHeadersDefaultCellStyle.Font)
            End Get
            Set(value As Font)
                m_oDat.Font = value
                m_oSht.aRepaint()
            End Set
        End Property

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return m_oDat.Align
            End Get
            Set(value As AlignHorizontal)
                m_oDat.Align = value
                m_oSht.aRepaint()
            End Set
        End Property

        ''' <summary>Kept; headers are drawn plainly.</summary>
        Public Property GradientDirection As GradientDirection
            Get
                Return m_oDat.GradientDirection
            End Get
            Set(value As GradientDirection)
                m_oDat.GradientDirection = value
            End Set
        End Property

        ''' <summary>Kept; headers are drawn plainly.</summary>
        Public Property GradientStyle As GradientStyle
            Get
                Return m_oDat.GradientStyle
            End Get
            Set(value As GradientStyle)
                m_oDat.GradientStyle = value
            End Set
        End Property
    End Class

    ''' <summary>Column headers: Item(column, header row).</summary>
    Public Class ColumnHeaderCollection
        Private ReadOnly m_oSht As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            m_oSht = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal column As Integer, Optional ByVal row As Integer = 0) As HeaderCell
            Get
                Return New HeaderCell(m_oSht, m_oSht.oColHed(column, row))
            End Get
        End Property
    End Class

    ''' <summary>Row headers: Item(row, header column).</summary>
    Public Class RowHeaderCollection
        Private ReadOnly m_oSht As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            m_oSht = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, Optional ByVal column As Integer = 0) As HeaderCell
            Get
                Return New HeaderCell(m_oSht, m_oSht.oRowHed(row, column))
            End Get
        End Property
    End Class

    ''' <summary>Corner header cells: Item(header column, header row).</summary>
    Public Class CornerHeaderCollection
        Private ReadOnly m_oSht As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            m_oSht = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal column As Integer, ByVal row As Integer) As HeaderCell
            Get
                Return New HeaderCell(m_oSht, m_oSht.oCorHed(column, row))
            End Get
        End Property
    End Class

    ''' <summary>A column of the sheet.</summary>
    Public Class Column
        Private ReadOnly m_oSht As Sheet
        Private ReadOnly m_nIdx As Integer

        Friend Sub New(ByVal sheet As Sheet, ByVal index As Integer)
            m_oSht = sheet
            m_nIdx = index
        End Sub

        Private ReadOnly Property oCol As DataGridViewColumn
            Get
                Return m_oSht.oGridCol(m_nIdx)
            End Get
        End Property

        Public Property Width As Integer
            Get
                Return oCol.Width
            End Get
            Set(value As Integer)
                oCol.Width = Math.Max(value, oCol.MinimumWidth)
            End Set
        End Property

        Public Property Hidden As Boolean
            Get
                Return Not oCol.Visible
            End Get
            Set(value As Boolean)
                m_oSht.aColVis(m_nIdx, Not value)
            End Set
        End Property

        Public Property AlignHorizontal As AlignHorizontal
            Get
                Return Sheet.eAlign(oCol.DefaultCellStyle.Alignment)
            End Get
            Set(value As AlignHorizontal)
                oCol.DefaultCellStyle.Alignment = Sheet.eAlign(value)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return oCol.DefaultCellStyle.BackColor
            End Get
            Set(value As Color)
                oCol.DefaultCellStyle.BackColor = value
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly m_oSht As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            m_oSht = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                m_oSht.oGridCol(index)
                Return New Column(m_oSht, index)
            End Get
        End Property
    End Class

    ''' <summary>A row of the sheet.</summary>
    Public Class Row
        Private ReadOnly m_oSht As Sheet
        Private ReadOnly m_nIdx As Integer

        Friend Sub New(ByVal sheet As Sheet, ByVal index As Integer)
            m_oSht = sheet
            m_nIdx = index
        End Sub

        Public Property Hidden As Boolean
            Get
                Return Not m_oSht.oGridRow(m_nIdx).Visible
            End Get
            Set(value As Boolean)
                m_oSht.aRowVis(m_nIdx, Not value)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return m_oSht.oGridRow(m_nIdx).Height
            End Get
            Set(value As Integer)
                m_oSht.oGridRow(m_nIdx).Height = Math.Max(value, m_oSht.oGridRow(m_nIdx).MinimumHeight)
            End Set
        End Property

        ''' <summary>True when the row, or a cell of it, is selected.</summary>
        Public ReadOnly Property Selected As Boolean
            Get
                Return m_oSht.bRowSel(m_nIdx)
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly m_oSht As Sheet

        Friend Sub New(ByVal sheet As Sheet)
            m_oSht = sheet
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                m_oSht.oGridRow(index)
                Return New Row(m_oSht, index)
            End Get
        End Property

        ''' <summary>Gives every row (and rows added later) the height.</summary>
        Public Sub SetAllRowsHeight(ByVal height As Integer)
            m_oSht.aRowHeiAll(height)
        End Sub
    End Class


End Namespace
