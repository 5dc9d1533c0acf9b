' Stand-in dei controlli che il Sistema TS fa sul file inviato: da file.xml dello zip ricevuto con un
' protocollo calcola una riga di esito per ogni documentoSpesa, nel formato del CSV di DettaglioErrori
' (campi separati da ";"; campo 0 il codice fiscale del proprietario in chiaro, campo 9 il codice
' di esito: "000" se il documento supera i controlli, altrimenti il codice E del primo difetto, campo
' 10 la descrizione). Campi: cfProprietario;pIva;dataEmissione;dispositivo;numDocumento;
' dataPagamento;flagOperazione;numeroVoci;importoTotale;codice;descrizione
Imports System.Globalization
Imports System.IO.Compression
Imports System.Text.RegularExpressions

''' <summary>
''' Esiti reads the zip and returns a single E01 row when file.xml is missing, cannot be read or has
''' another root. Otherwise each documentoSpesa goes through one ElseIf chain in a fixed order, so
''' reordering the checks changes which code a faulty document gets. Testo turns any absent element
''' into "", so missing fields fail a check instead of throwing. The owner's code is passed through
''' Servizi.Decifra once and compared on every document. The total sums only the amounts that parse
''' as positive.
''' </summary>
Public Module Controlli

    Private ReadOnly TipiSpesa As String() = {"TK", "FC", "FV", "SV", "SP", "AD", "AS", "SR", "CT", "PI", "IC", "AA"}

    Public Function Esiti(zip As Byte(), cfProprietario As String) As List(Of String())
        Dim righe As New List(Of String())
        Dim radice As XElement = Nothing
        Try
            Using archivio As New ZipArchive(New MemoryStream(zip), ZipArchiveMode.Read)
                Dim voce = archivio.GetEntry("file.xml")
                If voce IsNot Nothing Then
                    Using s = voce.Open()
                        radice = XDocument.Load(s).Root
                    End Using
                End If
            End Using
        Catch
            radice = Nothing
        End Try
        If radice Is Nothing OrElse radice.Name.LocalName <> "precompilata" Then
            righe.Add({cfProprietario, "", "", "", "", "", "", "0", "0.00", "E01", "File file.xml assente nello zip o non leggibile"})
            Return righe
        End If
        Dim cfNelFile = Servizi.Decifra(Testo(radice.Element("proprietario"), "cfProprietario"))
        For Each doc In radice.Elements("documentoSpesa")
            Dim idSpesa = doc.Element("idSpesa")
            Dim voci = doc.Elements("voceSpesa").ToList()
            Dim totale As Decimal = 0
            Dim importiValidi = voci.Count > 0
            For Each v In voci
                Dim importo As Decimal
                If Decimal.TryParse(Testo(v, "importo"), NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, importo) AndAlso importo > 0 Then
                    totale += importo
                Else
                    importiValidi = False
                End If
            Next
            Dim codice = "000", descrizione = "Documento accolto"
            Dim flag = Testo(doc, "flagOperazione")
            If cfNelFile Is Nothing OrElse cfNelFile <> cfProprietario Then
                codice = "E02" : descrizione = "Codice fiscale del proprietario nel file non decifrabile o diverso da quello dell'invio"
            ElseIf Not PartitaIvaValida(Testo(idSpesa, "pIva")) Then
                codice = "E03" : descrizione = "Partita IVA non valida"
            ElseIf Not DataValida(Testo(idSpesa, "dataEmissione")) Then
                codice = "E04" : descrizione = "Data di emissione non valida o futura"
            ElseIf Testo(idSpesa?.Element("numDocumentoFiscale"), "dispositivo") = "" OrElse Testo(idSpesa?.Element("numDocumentoFiscale"), "numDocumento") = "" Then
                codice = "E05" : descrizione = "Dispositivo o numero del documento mancante"
            ElseIf Not DataValida(Testo(doc, "dataPagamento")) Then
                codice = "E06" : descrizione = "Data di pagamento non valida o futura"
            ElseIf Not {"I", "V", "R", "C"}.Contains(flag) OrElse (flag = "R" AndAlso Testo(doc.Element("idRimborso")?.Element("numDocumentoFiscale"), "numDocumento") = "") Then
                codice = "E07" : descrizione = "Tipo di operazione non valido o dati del rimborso mancanti"
            ElseIf Not CodiceFiscaleValido(Servizi.Decifra(Testo(doc, "cfCittadino"))) Then
                codice = "E08" : descrizione = "Codice fiscale del cittadino non decifrabile o non valido"
            ElseIf Not importiValidi OrElse voci.Any(Function(v) Not TipiSpesa.Contains(Testo(v, "tipoSpesa"))) Then
                codice = "E09" : descrizione = "Voci di spesa assenti, tipo di spesa o importo non validi"
            End If
            righe.Add({cfProprietario, Testo(idSpesa, "pIva"), Testo(idSpesa, "dataEmissione"),
                       Testo(idSpesa?.Element("numDocumentoFiscale"), "dispositivo"), Testo(idSpesa?.Element("numDocumentoFiscale"), "numDocumento"),
                       Testo(doc, "dataPagamento"), flag, voci.Count.ToString(), totale.ToString("0.00", CultureInfo.InvariantCulture),
                       codice, descrizione})
        Next
        If righe.Count = 0 Then righe.Add({cfProprietario, "", "", "", "", "", "", "0", "0.00", "E01", "Nessun documentoSpesa nel file"})
        Return righe
    End Function

    Private Function Testo(el As XElement, nome As String) As String
        If el Is Nothing OrElse el.Element(nome) Is Nothing Then Return ""
        Return el.Element(nome).Value.Trim()
    End Function

    Private Function DataValida(testo As String) As Boolean
        Dim d As Date
        Return Date.TryParseExact(testo, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) AndAlso d <= Date.Today
    End Function

    Private Function PartitaIvaValida(piva As String) As Boolean
        If Not Regex.IsMatch(piva, "^[0-9]{11}$") Then Return False
        Dim somma = 0
        For i = 0 To 9
            Dim c = AscW(piva(i)) - 48
            If i Mod 2 = 1 Then
                c *= 2
                If c > 9 Then c -= 9
            End If
            somma += c
        Next
        Return (10 - somma Mod 10) Mod 10 = AscW(piva(10)) - 48
    End Function

    Private Function CodiceFiscaleValido(cf As String) As Boolean
        If cf Is Nothing Then Return False
        cf = cf.ToUpperInvariant()
        If Not Regex.IsMatch(cf, "^[A-Z]{6}[0-9LMNPQRSTUV]{2}[A-Z][0-9LMNPQRSTUV]{2}[A-Z][0-9LMNPQRSTUV]{3}[A-Z]$") Then Return False
        Dim dispari = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim somma = 0
        For i = 0 To 14
            Dim c = cf(i)
            Dim n = If(Char.IsDigit(c), AscW(c) - 48, AscW(c) - 65)
            somma += If(i Mod 2 = 0, dispari(n), n)
        Next
        Return ChrW(65 + somma Mod 26) = cf(15)
    End Function

End Module
