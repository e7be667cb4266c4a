' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection and OleDbParameter (Access
' .mdb files through the Jet OLE DB provider), which can't be had on Linux. Each call runs the given
' SQL text unchanged on the SQLite connection behind the OleDbConnection stand-in, through
' Mono.Data.Sqlite; "?" markers take the parameters by their order, as with OleDb.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Private ReadOnly oPrm As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        ''' <summary>May be set before the connection opens; the open connection is taken when the command runs.</summary>
        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        Public Property CommandType As CommandType = CommandType.Text
        ''' <summary>Kept only: in SQLite every command of the connection runs in its open transaction.</summary>
        Public Property Transaction As OleDbTransaction

        ''' <summary>Kept across changes of CommandText, as with OleDb.</summary>
        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return oPrm
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using oCmd As SqliteCommand = oLit_Cmd()
                Return oCmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>The first column of the first row; DBNull for NULL, Nothing when there is no row.</summary>
        Public Function ExecuteScalar() As Object
            Using oCmd As SqliteCommand = oLit_Cmd()
                Using oRdr As SqliteDataReader = oCmd.ExecuteReader()
                    If Not oRdr.Read() OrElse oRdr.FieldCount = 0 Then Return Nothing
                    Return OleDbDataReader.oLit_Val(oRdr, 0)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Runs the query and reads all its rows at once, so no SQLite statement stays open behind the
        ''' reader: a reader the program leaves open holds no lock on the file.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Using oCmd As SqliteCommand = oLit_Cmd()
                Using oRdr As SqliteDataReader = oCmd.ExecuteReader()
                    Return New OleDbDataReader(oRdr)
                End Using
            End Using
        End Function

        ''' <summary>Releases nothing: the program sets Connection and CommandText again and goes on using the command.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Function oLit_Cmd() As SqliteCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            Dim oCmd As SqliteCommand = Connection.Lite.CreateCommand()
            oCmd.CommandText = CommandText
            oCmd.CommandType = CommandType
            For Each oOne As OleDbParameter In oPrm.Items
                oCmd.Parameters.Add(New SqliteParameter() With {.Value = If(oOne.Value, DBNull.Value)})
            Next
            Return oCmd
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Friend ReadOnly Items As New Global.System.Collections.Generic.List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim oOne As New OleDbParameter(parameterName, value)
            Items.Add(oOne)
            Return oOne
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub

        Public Property ParameterName As String
        Public Property Value As Object
    End Class

End Namespace
