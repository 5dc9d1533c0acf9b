' Part of the stand-in for System.Data.OleDb with Jet 4.0 (see OleDbConnection.vb): turns the Jet
' SQL that the program writes into SQLite SQL, and its values into what Jet would store.
' - COUNTER becomes an autonumber that never reuses a number; text and Memo columns compare
'   without regard to case, as Jet does.
' - #...# date literals are read month first (day first when the month cannot be), as Jet reads
'   them; "DELETE * FROM" loses its "*".
' - Text going into a Date, Double or int column is read as Jet reads it under the regional
'   settings (Italian: day first, comma decimals); text that cannot be read fails as in Jet.
' - Every date is stored as yyyy-MM-dd HH:mm:ss, so equality and ranges compare right. A time
'   with no date is on 30/12/1899, as in Jet.
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql
        Friend Const FormatoData As String = "yyyy-MM-dd HH:mm:ss"

        Private Enum Pezzo
            Spazio
            Parola
            Testo
            Data
            Parametro
            Simbolo
        End Enum

        Private Enum Genere
            Testo
            Data
            Numero
            Intero
        End Enum

        Private Class Elemento
            Public Tipo As Pezzo
            Public Testo As String
            Public Valore As String
            Public Colonna As String
        End Class

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The statements of a schema file: lines starting with -- are dropped, ";" ends each one.
        ''' </summary>
        Friend Shared Function Istruzioni(ByVal Testo As String) As Collections.Generic.List(Of String)
            Dim Righe As New Text.StringBuilder
            For Each Riga As String In Testo.Replace(vbCr, "").Split(CChar(vbLf))
                If Not Riga.TrimStart().StartsWith("--") Then Righe.AppendLine(Riga)
            Next
            Dim Elenco As New Collections.Generic.List(Of String)
            Dim Corrente As New Text.StringBuilder
            For Each e As Elemento In Dividi(Righe.ToString())
                If e.Tipo = Pezzo.Simbolo AndAlso e.Testo = ";" Then
                    If Corrente.ToString().Trim() <> "" Then Elenco.Add(Corrente.ToString().Trim())
                    Corrente.Clear()
                Else
                    Corrente.Append(e.Testo)
                End If
            Next
            If Corrente.ToString().Trim() <> "" Then Elenco.Add(Corrente.ToString().Trim())
            Return Elenco
        End Function

        ''' <summary>
        ''' The SQLite text of a Jet statement. Valori are the command's parameters in order;
        ''' Legati receives them converted, one for each "?".
        ''' </summary>
        Friend Shared Function Traduci(ByVal Sql As String, ByVal Connessione As Global.Mono.Data.Sqlite.SqliteConnection, ByVal Valori As Collections.Generic.List(Of Object), ByVal Legati As Collections.Generic.List(Of Object)) As String
            Dim Elementi = Dividi(Sql)
            Dim Sig = Elementi.FindAll(Function(e) e.Tipo <> Pezzo.Spazio)
            If Sig.Count = 0 Then Return Sql
            Dim Verbo As String = Sig(0).Testo.ToUpperInvariant()
            If Verbo = "CREATE" OrElse Verbo = "ALTER" Then Return TraduciDdl(Sig, Elementi)

            ' The columns of the tables the statement names, with their declared types.
            Dim Tipi As New Collections.Generic.Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim Ordine As New Collections.Generic.List(Of String)
            For i As Integer = 0 To Sig.Count - 2
                Dim Chiave As String = Sig(i).Testo.ToUpperInvariant()
                ' Only a table named right after FROM, INTO or UPDATE has its columns looked up. A
                ' table after JOIN, or after a comma in the FROM list, gives no column types, so
                ' values meeting its columns are passed on unconverted. Jet, by contrast, converts
                ' them by the field's type.
                If Sig(i).Tipo = Pezzo.Parola AndAlso (Chiave = "FROM" OrElse Chiave = "INTO" OrElse Chiave = "UPDATE") AndAlso Sig(i + 1).Tipo = Pezzo.Parola Then
                    Dim Prima As Boolean = Ordine.Count = 0
                    Using Comando As New Global.Mono.Data.Sqlite.SqliteCommand("PRAGMA table_info(""" & Sig(i + 1).Valore.Replace("""", """""") & """)", Connessione)
                        Using Lettore = Comando.ExecuteReader()
                            While Lettore.Read()
                                If Prima Then Ordine.Add(Lettore.GetString(1))
                                If Not Tipi.ContainsKey(Lettore.GetString(1)) Then Tipi.Add(Lettore.GetString(1), If(Lettore.IsDBNull(2), "", Lettore.GetString(2)))
                            End While
                        End Using
                    End Using
                End If
            Next

            ' INSERT INTO t [(columns)] VALUES (values): each single value goes to its column.
            If Verbo = "INSERT" Then
                Dim Nomi As New Collections.Generic.List(Of String)
                Dim k As Integer = 3
                If Sig.Count > k AndAlso Sig(k).Testo = "(" Then
                    k += 1
                    While k < Sig.Count AndAlso Sig(k).Testo <> ")"
                        If Sig(k).Tipo = Pezzo.Parola Then Nomi.Add(Sig(k).Valore)
                        k += 1
                    End While
                    k += 1
                Else
                    Nomi = Ordine
                End If
                If k + 1 < Sig.Count AndAlso Sig(k).Testo.ToUpperInvariant() = "VALUES" AndAlso Sig(k + 1).Testo = "(" Then
                    Dim Posto As Integer = 0
                    Dim Inizio As Integer = k + 2
                    Dim Livello As Integer = 0
                    For j As Integer = k + 2 To Sig.Count - 1
                        If Sig(j).Testo = "(" Then Livello += 1
                        If Livello = 0 AndAlso (Sig(j).Testo = "," OrElse Sig(j).Testo = ")") Then
                            If j = Inizio + 1 AndAlso Posto < Nomi.Count Then Sig(Inizio).Colonna = Nomi(Posto)
                            Posto += 1
                            Inizio = j + 1
                            If Sig(j).Testo = ")" Then Exit For
                        End If
                        If Sig(j).Testo = ")" Then Livello -= 1
                    Next
                End If
            End If

            ' column = value, column < value ... in SET and WHERE.
            For i As Integer = 2 To Sig.Count - 1
                ' Only a value right after a comparison with a column word on its left gets that
                ' column's type. A value in IN, BETWEEN or LIKE, or on the left of the comparison,
                ' gets none: a text literal stays text, and a ? is bound as given, with a Date
                ' still turned into yyyy-MM-dd text. Jet, by contrast, converts such values to the
                ' field's type.
                If Sig(i).Colonna Is Nothing AndAlso Sig(i - 2).Tipo = Pezzo.Parola AndAlso
                   (Sig(i - 1).Testo = "=" OrElse Sig(i - 1).Testo = "<>" OrElse Sig(i - 1).Testo = "<" OrElse Sig(i - 1).Testo = ">" OrElse Sig(i - 1).Testo = "<=" OrElse Sig(i - 1).Testo = ">=") Then
                    Sig(i).Colonna = Sig(i - 2).Valore
                End If
            Next

            Dim Uscita As New Text.StringBuilder
            Dim Indice As Integer = 0
            For i As Integer = 0 To Elementi.Count - 1
                Dim e As Elemento = Elementi(i)
                Dim g As Genere? = Nothing
                If e.Colonna IsNot Nothing AndAlso Tipi.ContainsKey(e.Colonna) Then g = GenereDi(Tipi(e.Colonna))
                Select Case e.Tipo
                    Case Pezzo.Simbolo
                        ' DELETE * FROM
                        Dim p As Integer = Sig.IndexOf(e)
                        If Not (e.Testo = "*" AndAlso p > 0 AndAlso Sig(p - 1).Testo.ToUpperInvariant() = "DELETE") Then Uscita.Append(e.Testo)
                    Case Pezzo.Data
                        Dim Data As Date? = LeggiData(e.Valore, True)
                        If Not Data.HasValue Then Throw New InvalidOperationException("Errore di sintassi nella data nell'espressione della query '" & e.Testo & "'.")
                        Uscita.Append("'" & Canonica(Data.Value) & "'")
                    Case Pezzo.Testo
                        Dim Valore As Object = If(g.HasValue, Converti(e.Valore, g.Value), e.Valore)
                        If TypeOf Valore Is String AndAlso CStr(Valore) = e.Valore Then
                            Uscita.Append(e.Testo)
                        ElseIf TypeOf Valore Is String Then
                            Uscita.Append("'" & CStr(Valore).Replace("'", "''") & "'")
                        Else
                            Uscita.Append(CType(Valore, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture))
                        End If
                    Case Pezzo.Parametro
                        If Indice >= Valori.Count Then Throw New InvalidOperationException("Nessun valore specificato per alcuni parametri necessari.")
                        Legati.Add(Converti(Valori(Indice), g))
                        Indice += 1
                        Uscita.Append("?")
                    Case Else
                        Uscita.Append(e.Testo)
                End Select
            Next
            Return Uscita.ToString()
        End Function

        ''' <summary>
        ''' CREATE TABLE and ALTER TABLE ... ADD COLUMN: COUNTER is an autonumber key, text and
        ''' Memo columns compare without regard to case. Other types stay as written, so Date
        ''' columns read back as Date.
        ''' </summary>
        Private Shared Function TraduciDdl(ByVal Sig As Collections.Generic.List(Of Elemento), ByVal Elementi As Collections.Generic.List(Of Elemento)) As String
            For i As Integer = 2 To Sig.Count - 1
                Dim Tipo As String = Sig(i).Testo.ToUpperInvariant()
                Dim Prima As String = Sig(i - 2).Testo.ToUpperInvariant()
                If Sig(i).Tipo <> Pezzo.Parola OrElse Sig(i - 1).Tipo <> Pezzo.Parola OrElse Not (Prima = "(" OrElse Prima = "," OrElse Prima = "COLUMN" OrElse Prima = "ADD") Then Continue For
                If Tipo = "COUNTER" Then
                    Sig(i).Testo = "INTEGER PRIMARY KEY AUTOINCREMENT"
                    If i + 2 < Sig.Count AndAlso Sig(i + 1).Testo.ToUpperInvariant() = "PRIMARY" AndAlso Sig(i + 2).Testo.ToUpperInvariant() = "KEY" Then
                        Sig(i + 1).Testo = ""
                        Sig(i + 2).Testo = ""
                    End If
                ElseIf Tipo = "TEXT" OrElse Tipo = "MEMO" Then
                    If Tipo = "MEMO" Then Sig(i).Testo = "TEXT"
                    Dim Ultimo As Integer = i
                    If i + 3 < Sig.Count AndAlso Sig(i + 1).Testo = "(" AndAlso Sig(i + 3).Testo = ")" Then Ultimo = i + 3
                    Sig(Ultimo).Testo &= " COLLATE NOCASE"
                End If
            Next
            Dim Uscita As New Text.StringBuilder
            For Each e As Elemento In Elementi
                Uscita.Append(e.Testo)
            Next
            Return Uscita.ToString()
        End Function

        Private Shared Function GenereDi(ByVal Dichiarato As String) As Genere
            Dim t As String = Dichiarato.ToUpperInvariant()
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return Genere.Data
            If t.Contains("INT") OrElse t.Contains("COUNTER") OrElse t.Contains("LONG") OrElse t.Contains("BYTE") Then Return Genere.Intero
            If t.Contains("DOUB") OrElse t.Contains("REAL") OrElse t.Contains("FLOA") OrElse t.Contains("SINGLE") OrElse t.Contains("CURRENCY") OrElse t.Contains("DECIMAL") OrElse t.Contains("NUMERIC") Then Return Genere.Numero
            Return Genere.Testo
        End Function

        ''' <summary>
        ''' A value as Jet stores it in a column of the given kind (none: the column is unknown).
        ''' </summary>
        Private Shared Function Converti(ByVal Valore As Object, ByVal g As Genere?) As Object
            If Valore Is Nothing OrElse TypeOf Valore Is DBNull Then Return DBNull.Value
            If TypeOf Valore Is Date Then
                If g.HasValue AndAlso g.Value = Genere.Testo Then Return CStr(Valore)
                Return Canonica(CDate(Valore))
            End If
            If TypeOf Valore Is String Then
                If Not g.HasValue OrElse g.Value = Genere.Testo Then Return Valore
                If g.Value = Genere.Data Then
                    Dim Data As Date? = LeggiData(CStr(Valore), Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.StartsWith("M"))
                    If Not Data.HasValue Then Throw New InvalidOperationException("Tipo di dati non corrispondente nell'espressione criterio.")
                    Return Canonica(Data.Value)
                End If
                Dim Numero As Double
                If Not Double.TryParse(CStr(Valore).Trim(), Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands Or Globalization.NumberStyles.AllowCurrencySymbol, Globalization.CultureInfo.CurrentCulture, Numero) Then
                    Throw New InvalidOperationException("Tipo di dati non corrispondente nell'espressione criterio.")
                End If
                If g.Value = Genere.Intero AndAlso Numero = Math.Floor(Numero) AndAlso Math.Abs(Numero) < Long.MaxValue Then Return CLng(Numero)
                Return Numero
            End If
            If TypeOf Valore Is Boolean Then Valore = If(CBool(Valore), -1, 0)
            If g.HasValue AndAlso g.Value = Genere.Testo Then Return CStr(Valore)
            ' Decimal and Single values are stored as Double here, so a Decimal amount can lose
            ' its exact digits, whereas Jet keeps Currency and Decimal fields exact.
            If TypeOf Valore Is Decimal OrElse TypeOf Valore Is Single Then Return CDbl(Valore)
            Return Valore
        End Function

        Friend Shared Function Canonica(ByVal Data As Date) As String
            If Data.Date = Date.MinValue Then Data = New Date(1899, 12, 30).Add(Data.TimeOfDay)
            Return Data.ToString(FormatoData, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' A date as Jet reads text: a/b/y month first in #...# literals, otherwise in the order of
        ''' the regional settings (Italian: day first), swapped when the month would be over 12;
        ''' y-m-d; a time alone (on 30/12/1899). Separators / - . and times with : or . are
        ''' accepted. Nothing when the text is no date.
        ''' </summary>
        Private Shared Function LeggiData(ByVal Testo As String, ByVal MesePrima As Boolean) As Date?
            Dim t As String = Testo.Trim()
            Dim Ora As TimeSpan = TimeSpan.Zero
            Dim Solo = Text.RegularExpressions.Regex.Match(t, "^(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?\s*(AM|PM)?$", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Solo.Success Then
                If Not LeggiOra(t, Ora) Then Return Nothing
                Return New Date(1899, 12, 30).Add(Ora)
            End If
            Dim m = Text.RegularExpressions.Regex.Match(t, "^(\d{1,4})[/.-](\d{1,2})[/.-](\d{1,4})(?:(?:\s+|T)(.+))?$")
            If m.Success Then
                Dim a As Integer = CInt(m.Groups(1).Value), b As Integer = CInt(m.Groups(2).Value), c As Integer = CInt(m.Groups(3).Value)
                Dim Anno, Mese, Giorno As Integer
                If m.Groups(1).Value.Length > 2 Then
                    Anno = a : Mese = b : Giorno = c
                Else
                    Anno = c
                    If m.Groups(3).Value.Length <= 2 Then Anno += If(c < 30, 2000, 1900)
                    If MesePrima Then
                        Mese = a : Giorno = b
                    Else
                        Giorno = a : Mese = b
                    End If
                    If Mese > 12 AndAlso Giorno <= 12 Then
                        Dim Scambio As Integer = Mese : Mese = Giorno : Giorno = Scambio
                    End If
                End If
                If Anno < 100 OrElse Anno > 9999 OrElse Mese < 1 OrElse Mese > 12 OrElse Giorno < 1 OrElse Giorno > Date.DaysInMonth(Anno, Mese) Then Return Nothing
                If m.Groups(4).Success AndAlso Not LeggiOra(m.Groups(4).Value, Ora) Then Return Nothing
                Return New Date(Anno, Mese, Giorno).Add(Ora)
            End If
            Dim Altro As Date
            If Date.TryParse(t, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, Altro) Then Return Altro
            Return Nothing
        End Function

        Private Shared Function LeggiOra(ByVal Testo As String, ByRef Ora As TimeSpan) As Boolean
            Dim m = Text.RegularExpressions.Regex.Match(Testo.Trim(), "^(\d{1,2})[:.](\d{1,2})(?:[:.](\d{1,2})(?:[.,]\d+)?)?\s*(AM|PM)?$", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Return False
            Dim h As Integer = CInt(m.Groups(1).Value), mi As Integer = CInt(m.Groups(2).Value)
            Dim s As Integer = If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)
            If m.Groups(4).Success Then
                If h < 1 OrElse h > 12 Then Return False
                h = (h Mod 12) + If(m.Groups(4).Value.ToUpperInvariant() = "PM", 12, 0)
            End If
            If h > 23 OrElse mi > 59 OrElse s > 59 Then Return False
            Ora = New TimeSpan(h, mi, s)
            Return True
        End Function

        ''' <summary>
        ''' Splits the text into words, '...' strings, #...# dates, "?" markers, blanks and symbols,
        ''' so that "?", "#" and ";" inside a string are left alone.
        ''' </summary>
        Private Shared Function Dividi(ByVal Sql As String) As Collections.Generic.List(Of Elemento)
            Dim Elenco As New Collections.Generic.List(Of Elemento)
            Dim i As Integer = 0
            While i < Sql.Length
                Dim c As Char = Sql(i)
                Dim j As Integer = i + 1
                Dim e As New Elemento
                If Char.IsWhiteSpace(c) Then
                    e.Tipo = Pezzo.Spazio
                    While j < Sql.Length AndAlso Char.IsWhiteSpace(Sql(j))
                        j += 1
                    End While
                ElseIf c = "'"c Then
                    e.Tipo = Pezzo.Testo
                    Dim Contenuto As New Text.StringBuilder
                    While j < Sql.Length
                        If Sql(j) = "'"c Then
                            If j + 1 < Sql.Length AndAlso Sql(j + 1) = "'"c Then
                                Contenuto.Append("'"c)
                                j += 2
                                Continue While
                            End If
                            j += 1
                            Exit While
                        End If
                        Contenuto.Append(Sql(j))
                        j += 1
                    End While
                    e.Valore = Contenuto.ToString()
                ElseIf c = "#"c AndAlso Sql.IndexOf("#"c, i + 1) > 0 Then
                    e.Tipo = Pezzo.Data
                    j = Sql.IndexOf("#"c, i + 1) + 1
                    e.Valore = Sql.Substring(i + 1, j - i - 2)
                ElseIf c = "?"c Then
                    e.Tipo = Pezzo.Parametro
                ElseIf c = "["c AndAlso Sql.IndexOf("]"c, i) > 0 Then
                    e.Tipo = Pezzo.Parola
                    j = Sql.IndexOf("]"c, i) + 1
                    e.Valore = Sql.Substring(i + 1, j - i - 2)
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    e.Tipo = Pezzo.Parola
                    While j < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(j)) OrElse Sql(j) = "_"c)
                        j += 1
                    End While
                Else
                    e.Tipo = Pezzo.Simbolo
                    If j < Sql.Length AndAlso (Sql.Substring(i, 2) = "<>" OrElse Sql.Substring(i, 2) = "<=" OrElse Sql.Substring(i, 2) = ">=") Then j += 1
                End If
                e.Testo = Sql.Substring(i, j - i)
                If e.Tipo = Pezzo.Parola AndAlso e.Valore Is Nothing Then e.Valore = e.Testo
                Elenco.Add(e)
                i = j
            End While
            Return Elenco
        End Function
    End Class

End Namespace
