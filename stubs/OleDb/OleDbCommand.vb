' Stand-in for System.Data.OleDb's command, parameters and data adapter (Jet 4.0), which Mono does
' not implement; see OleDbConnection.vb. A statement is translated from Jet SQL (JetSql.vb) and run
' by SQLite at once. "?" parameters bind by position, their names are ignored, as with OLE DB.
Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Private ReadOnly Parametri As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Property CommandText As String

        Public Property Connection As OleDbConnection

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return Parametri
            End Get
        End Property

        ''' <summary>
        ''' Any statement: a SELECT gives its rows, the others run and give an empty reader.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            If Connection Is Nothing OrElse Connection.Sqlite Is Nothing Then Throw New InvalidOperationException("La proprietà Connection non è stata inizializzata o la connessione è chiusa.")
            Dim Valori As New Collections.Generic.List(Of Object)
            For Each Parametro As OleDbParameter In Parametri.Elenco
                Valori.Add(Parametro.Value)
            Next
            Dim Legati As New Collections.Generic.List(Of Object)
            Using Comando As New Global.Mono.Data.Sqlite.SqliteCommand(JetSql.Traduci(CommandText, Connection.Sqlite, Valori, Legati), Connection.Sqlite)
                For Each Valore As Object In Legati
                    Comando.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter With {.Value = Valore})
                Next
                Using Lettore = Comando.ExecuteReader()
                    Return New OleDbDataReader(Lettore)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The number of rows that an INSERT, UPDATE or DELETE changed.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            Return ExecuteReader().RecordsAffected
        End Function

        ''' <summary>
        ''' The first value of the first row; Nothing for CREATE, ALTER, INSERT, UPDATE and DELETE.
        ''' </summary>
        Public Function ExecuteScalar() As Object
            Dim Lettore As OleDbDataReader = ExecuteReader()
            If Lettore.Read() Then Return Lettore(0)
            Return Nothing
        End Function
    End Class

    Public Class OleDbParameter
        Friend Sub New()
        End Sub

        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Elenco As New Collections.Generic.List(Of OleDbParameter)

        Friend Sub New()
        End Sub

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim Parametro As New OleDbParameter With {.Value = value}
            Elenco.Add(Parametro)
            Return Parametro
        End Function

        ''' <summary>
        ''' The type is not kept: the value's own type and the column it goes to decide the
        ''' conversion.
        ''' </summary>
        Public Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return AddWithValue(parameterName, Nothing)
        End Function
    End Class

    ''' <summary>
    ''' Only the declared type of the variables that receive ExecuteScalar, which is Nothing for the
    ''' statements the program runs that way.
    ''' </summary>
    Public Class OleDbDataAdapter
    End Class

End Namespace
