' Stand-in for System.Data.OleDb's data reader (Jet 4.0), which Mono does not implement; see
' OleDbConnection.vb. All rows are read when the statement runs, so any number of readers stay
' open side by side, and statements may change the rows they read. As with Jet: a value read with
' no current row throws, NULL is DBNull, whole numbers are Integer (Jet's Long) and Date columns
' give Date.
Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Private ReadOnly Righe As New Collections.Generic.List(Of Object())
        Private ReadOnly Colonne As Integer
        Private Posizione As Integer = -1
        Private Chiuso As Boolean
        Friend ReadOnly RecordsAffected As Integer

        Friend Sub New(ByVal Lettore As Global.Mono.Data.Sqlite.SqliteDataReader)
            Colonne = Lettore.FieldCount
            While Lettore.Read()
                Dim Riga(Colonne - 1) As Object
                For i As Integer = 0 To Colonne - 1
                    Dim Valore As Object = Lettore.GetValue(i)
                    If TypeOf Valore Is Long AndAlso CLng(Valore) >= Integer.MinValue AndAlso CLng(Valore) <= Integer.MaxValue Then
                        Valore = CInt(Valore)
                    ElseIf TypeOf Valore Is String AndAlso String.IsNullOrEmpty(Lettore.GetDataTypeName(i)) Then
                        ' An expression over a Date column (e.g. Max) loses the column's type: the
                        ' stored form tells the date.
                        Dim Data As Date
                        If Date.TryParseExact(CStr(Valore), JetSql.FormatoData, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Data) Then Valore = Data
                    End If
                    Riga(i) = Valore
                Next
                Righe.Add(Riga)
            End While
            RecordsAffected = Lettore.RecordsAffected
        End Sub

        Public Function Read() As Boolean
            If Chiuso Then Throw New InvalidOperationException("Tentativo non valido di chiamare Read quando il lettore è chiuso.")
            If Posizione < Righe.Count Then Posizione += 1
            Return Posizione < Righe.Count
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                If Chiuso Then Throw New InvalidOperationException("Tentativo non valido di leggere quando il lettore è chiuso.")
                If ordinal < 0 OrElse ordinal >= Colonne Then Throw New IndexOutOfRangeException()
                If Posizione < 0 OrElse Posizione >= Righe.Count Then Throw New InvalidOperationException("Non esistono dati per la riga/colonna.")
                Return Righe(Posizione)(ordinal)
            End Get
        End Property

        Public Sub Close()
            Chiuso = True
        End Sub

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Chiuso
            End Get
        End Property
    End Class

End Namespace
