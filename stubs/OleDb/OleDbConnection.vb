' Stand-in for System.Data.OleDb with the Microsoft Jet 4.0 provider (Access .mdb files), which Mono
' does not implement. These classes are compiled into the program: VB prefers them to the same
' names in System.Data, so the code keeps its OleDb calls. SQLite does the work through
' Mono.Data.Sqlite, and Database.mdb is an SQLite file under the same name. Only the members the
' program calls are declared. JetSql.vb translates the Jet SQL the program writes.
' When the program's Database.mdb is missing, it is created from Database.sql, the schema file that
' ships beside the program, with the tables that no code of the program creates.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private ReadOnly Percorso As String
        Friend Sqlite As Global.Mono.Data.Sqlite.SqliteConnection

        ''' <summary>
        ''' Only Data Source counts. Jet paths use backslashes, as in StartupPath &amp;
        ''' "\Database.mdb": they become slashes here. Nothing is opened yet.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            For Each Parte As String In connectionString.Split(";"c)
                Dim Uguale As Integer = Parte.IndexOf("="c)
                If Uguale > 0 AndAlso Parte.Substring(0, Uguale).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Percorso = Parte.Substring(Uguale + 1).Trim().Replace("\"c, "/"c)
                End If
            Next
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        ''' <summary>
        ''' A missing file fails as with Jet, except the program's own Database.mdb, which is then
        ''' created from Database.sql.
        ''' </summary>
        Public Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("La connessione non è stata chiusa. Lo stato corrente della connessione è aperto.")
            Dim File As String = TrovaFile(Percorso)
            If Not Global.System.IO.File.Exists(File) AndAlso Global.System.IO.Path.GetFileName(File).Equals("Database.mdb", StringComparison.OrdinalIgnoreCase) Then
                CreaDatabase(File)
            End If
            Dim Connessione As New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & File & ";FailIfMissing=True;Default Timeout=30")
            Connessione.Open()
            Sqlite = Connessione
        End Sub

        Public Sub Close()
            If Sqlite Is Nothing Then Return
            Sqlite.Close()
            Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose()
            Close()
        End Sub

        ''' <summary>
        ''' The path as given, or the file of the same name in another letter case, as Windows
        ''' would find it.
        ''' </summary>
        Private Shared Function TrovaFile(ByVal Percorso As String) As String
            If String.IsNullOrEmpty(Percorso) OrElse Global.System.IO.File.Exists(Percorso) Then Return Percorso
            Dim Cartella As String = Global.System.IO.Path.GetDirectoryName(Percorso)
            If String.IsNullOrEmpty(Cartella) OrElse Not Global.System.IO.Directory.Exists(Cartella) Then Return Percorso
            For Each Trovato As String In Global.System.IO.Directory.GetFiles(Cartella)
                If Global.System.IO.Path.GetFileName(Trovato).Equals(Global.System.IO.Path.GetFileName(Percorso), StringComparison.OrdinalIgnoreCase) Then Return Trovato
            Next
            Return Percorso
        End Function

        ''' <summary>
        ''' Runs each statement of Database.sql (beside the program) into a new file, then gives it
        ''' the database's name, so a failure leaves no half-made database behind.
        ''' </summary>
        Private Shared Sub CreaDatabase(ByVal File As String)
            Dim Schema As String = Global.System.IO.Path.Combine(Global.System.Windows.Forms.Application.StartupPath, "Database.sql")
            Dim Testo As String = Global.System.IO.File.ReadAllText(Schema)
            Dim Provvisorio As String = File & ".tmp"
            If Global.System.IO.File.Exists(Provvisorio) Then Global.System.IO.File.Delete(Provvisorio)
            Using Connessione As New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & Provvisorio)
                Connessione.Open()
                Using Transazione = Connessione.BeginTransaction()
                    For Each Istruzione As String In JetSql.Istruzioni(Testo)
                        Dim Legati As New Collections.Generic.List(Of Object)
                        Using Comando As New Global.Mono.Data.Sqlite.SqliteCommand(JetSql.Traduci(Istruzione, Connessione, New Collections.Generic.List(Of Object), Legati), Connessione, Transazione)
                            Comando.ExecuteNonQuery()
                        End Using
                    Next
                    Transazione.Commit()
                End Using
            End Using
            Global.System.IO.File.Move(Provvisorio, File)
        End Sub
    End Class

End Namespace
