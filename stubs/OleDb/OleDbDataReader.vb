' Stand-in for System.Data.OleDb.OleDbDataReader (Access .mdb files through the Jet OLE DB provider),
' which can't be had on Linux. It holds the rows of a query that the OleDbCommand stand-in has read
' from SQLite through Mono.Data.Sqlite, with each value typed by its column's declared type
' (decimal -> Decimal, bit -> Boolean, int -> Integer, double -> Double, nchar/ntext -> String,
' NULL -> DBNull).
Imports System.Collections.Generic
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader

        Private ReadOnly oNme As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly oRow As New List(Of Object())
        Private nRow As Integer = -1
        Private bCls As Boolean = False

        Friend Sub New(ByVal oRdr As SqliteDataReader)
            Dim nCol As Integer
            For nCol = 0 To oRdr.FieldCount - 1
                If Not oNme.ContainsKey(oRdr.GetName(nCol)) Then oNme.Add(oRdr.GetName(nCol), nCol)
            Next
            While oRdr.Read()
                Dim oVal(oRdr.FieldCount - 1) As Object
                For nCol = 0 To oRdr.FieldCount - 1
                    oVal(nCol) = oLit_Val(oRdr, nCol)
                Next
                oRow.Add(oVal)
            End While
        End Sub

        ''' <summary>Moves to the next row; False when there is none left or the reader is closed.</summary>
        Public Function Read() As Boolean
            If bCls Then Throw New InvalidOperationException("The reader is closed.")
            If nRow < oRow.Count Then nRow += 1
            Return nRow < oRow.Count
        End Function

        ''' <summary>The value of the named column in the current row (the name is not case-sensitive).</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                If bCls Then Throw New InvalidOperationException("The reader is closed.")
                If nRow < 0 OrElse nRow >= oRow.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Dim nCol As Integer
                If Not oNme.TryGetValue(name, nCol) Then Throw New IndexOutOfRangeException(name)
                Return oRow(nRow)(nCol)
            End Get
        End Property

        ''' <summary>Closes the reader; calling it again does nothing.</summary>
        Public Sub Close()
            bCls = True
            oRow.Clear()
        End Sub

        ''' <summary>One value of the current SQLite row, typed by the declared type of its column; NULL gives DBNull.</summary>
        Friend Shared Function oLit_Val(ByVal oRdr As SqliteDataReader, ByVal nCol As Integer) As Object
            If oRdr.IsDBNull(nCol) Then Return DBNull.Value
            Return oRdr.GetValue(nCol)
        End Function
    End Class

End Namespace
