' Part of the stand-in for GrapeCity.Win.ElTabelleSheet.Sheet (see Sheet.vb): the few members the
' program's SheetHelper module needs beyond the Sheet API the forms use: the number of header
' rows and header columns, and the font of the Cell* cells.
Namespace GrapeCity.Win.ElTabelleSheet

    Partial Public Class Sheet

        ''' <summary>Number of column header rows (layout ColumnHeaderRows).</summary>
        Public ReadOnly Property ColumnHeaderRowCount As Integer
            Get
                Return m_nHedRows
            End Get
        End Property

        ''' <summary>Number of row header columns (layout RowHeaderColumns).</summary>
        Public ReadOnly Property RowHeaderColumnCount As Integer
            Get
                Return m_nHedCols
            End Get
        End Property

        ''' <summary>Font of the cells chosen by CellPosition or CellRange.</summary>
        <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property CellFont As Font
            Get
                Return oGridRow(m_oTgt.FirstRow).Cells(m_oTgt.FirstColumn).InheritedStyle.Font
            End Get
            Set(value As Font)
                For Each p As Point In oTgtCells()
                    MyBase.Rows(p.Y).Cells(p.X).Style.Font = value
                Next
            End Set
        End Property

    End Class

End Namespace
