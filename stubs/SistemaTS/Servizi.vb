' Stand-in dei servizi web del Sistema TS (SOAP 1.1 su HTTPS) che il programma chiama:
'  inviaFileMtom   (InvioTelematicoSS730pMtomWeb)  riceve lo zip, rilascia un protocollo nuovo;
'  RicevutaPdf     (Ricevute730ServiceWeb)         la ricevuta PDF di un protocollo rilasciato qui;
'  DettaglioErrori (EsitoStatoInviiWEB)            zip con <protocollo>.csv, righe calcolate dal
'                                                  file.xml inviato con quel protocollo (Controlli.vb).
' Le operazioni si riconoscono dal nome locale dell'elemento nel Body; gli elementi si leggono per
' nome locale. Le credenziali Basic e il PIN (cifrato con SanitelCF.cer, letto con la chiave che
' start.sh ha generato) sono controllati a ogni chiamata. La risposta e' MTOM (multipart/related,
' binari come parti xop:Include) se la richiesta era MTOM, altrimenti text/xml.
Imports System.IO.Compression
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml

Public Module Servizi

    Private Const NsXop As String = "http://www.w3.org/2004/08/xop/include"
    Private ReadOnly NsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Blocco As New Object()
    Private ChiaveSanitel As RSA

    Public Sub Gestisci(ctx As HttpListenerContext)
        Dim corpoHttp As Byte()
        Using ms As New MemoryStream()
            ctx.Request.InputStream.CopyTo(ms)
            corpoHttp = ms.ToArray()
        End Using
        Dim tipo = If(ctx.Request.ContentType, "")
        Dim mtom = tipo.StartsWith("multipart/related", StringComparison.OrdinalIgnoreCase)
        Dim busta = If(mtom, LeggiMtom(tipo, corpoHttp), XDocument.Parse(Encoding.UTF8.GetString(corpoHttp)))
        Dim corpo = busta.Root.Elements().First(Function(e) e.Name.LocalName = "Body").Elements().First()
        Registra("POST " & ctx.Request.Url.ToString() & " " & corpo.Name.LocalName & If(mtom, " (MTOM)", ""))

        Dim utente = UtenteBasic(ctx.Request.Headers("Authorization"))
        If utente Is Nothing Then
            Registra("  credenziali Basic non valide: 401")
            ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""SistemaTS""")
            Rispondi(ctx, 401, "text/plain", Encoding.ASCII.GetBytes("Credenziali non valide"))
            Return
        End If

        Dim allegati As New Dictionary(Of String, Byte())
        Dim risposta As XElement
        Select Case corpo.Name.LocalName
            Case "inviaFileMtom"
                risposta = InviaFile(corpo, utente)
            Case "RicevutaPdf"
                risposta = RicevutaPdf(corpo, utente, mtom, allegati)
            Case "DettaglioErrori"
                risposta = DettaglioErrori(corpo, utente, mtom, allegati)
            Case Else
                risposta = New XElement(NsSoap + "Fault", New XElement("faultcode", "soap:Client"),
                                        New XElement("faultstring", "Operazione sconosciuta: " & corpo.Name.LocalName))
        End Select
        Dim stato = If(risposta.Name.LocalName = "Fault", 500, 200)

        Dim xml = New XElement(NsSoap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", NsSoap.NamespaceName),
                               New XElement(NsSoap + "Body", risposta))
        Dim testo = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & xml.ToString(SaveOptions.DisableFormatting))
        If Not mtom Then
            Rispondi(ctx, stato, "text/xml; charset=utf-8", testo)
            Return
        End If
        Dim confine = "uuid:" & Guid.NewGuid().ToString()
        Using ms As New MemoryStream()
            Dim scrivi = Sub(s As String)
                             Dim b = Encoding.ASCII.GetBytes(s)
                             ms.Write(b, 0, b.Length)
                         End Sub
            scrivi("--" & confine & vbCrLf &
                   "Content-Type: application/xop+xml; charset=utf-8; type=""text/xml""" & vbCrLf &
                   "Content-Transfer-Encoding: binary" & vbCrLf &
                   "Content-ID: <root.message@sistemats>" & vbCrLf & vbCrLf)
            ms.Write(testo, 0, testo.Length)
            For Each a In allegati
                scrivi(vbCrLf & "--" & confine & vbCrLf &
                       "Content-Type: application/octet-stream" & vbCrLf &
                       "Content-Transfer-Encoding: binary" & vbCrLf &
                       "Content-ID: <" & a.Key & ">" & vbCrLf & vbCrLf)
                ms.Write(a.Value, 0, a.Value.Length)
            Next
            scrivi(vbCrLf & "--" & confine & "--" & vbCrLf)
            Rispondi(ctx, stato, "multipart/related; type=""application/xop+xml""; start=""<root.message@sistemats>""; start-info=""text/xml""; boundary=""" & confine & """", ms.ToArray())
        End Using
    End Sub

    ' ---------------------------------------------------------------- operazioni

    Private Function InviaFile(corpo As XElement, utente As String) As XElement
        Dim cfProprietario = Valore(corpo, "cfProprietario")
        Dim nomeFile = Valore(corpo, "nomeFileAllegato")
        Dim documento = Convert.FromBase64String(Valore(corpo, "documento"))
        Dim codice = "000", descrizione = "Invio accolto: file in elaborazione", protocollo = ""
        If Not PinValido(Valore(corpo, "pincodeInvianteCifrato")) Then
            codice = "E02" : descrizione = "Pincode inviante non valido"
        ElseIf cfProprietario = "" Then
            codice = "E03" : descrizione = "Codice fiscale del proprietario assente"
        ElseIf documento.Length = 0 Then
            codice = "E04" : descrizione = "Documento allegato assente"
        End If
        Dim data = Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
        If codice = "000" Then
            protocollo = NuovoProtocollo()
            Dim cartella = Path.Combine(CartellaDati, protocollo)
            Directory.CreateDirectory(cartella)
            IO.File.WriteAllBytes(Path.Combine(cartella, "documento.zip"), documento)
            IO.File.WriteAllLines(Path.Combine(cartella, "invio.txt"), {utente, cfProprietario, nomeFile, data})
        End If
        Registra("  inviaFileMtom: " & codice & " protocollo " & protocollo)
        Return New XElement("inviaFileMtomResponse",
                            New XElement("return",
                                         New XElement("codiceEsito", codice),
                                         New XElement("descrizioneEsito", descrizione),
                                         New XElement("idErrore", If(codice = "000", "", codice)),
                                         New XElement("dataAccoglienza", data),
                                         New XElement("protocollo", protocollo),
                                         New XElement("nomeFileAllegato", nomeFile)))
    End Function

    Private Function RicevutaPdf(corpo As XElement, utente As String, mtom As Boolean, allegati As Dictionary(Of String, Byte())) As XElement
        Dim protocollo = Valore(corpo, "protocollo")
        Dim invio = LeggiInvio(protocollo, utente)
        Dim esito = 0
        If Not PinValido(Valore(corpo, "pinCode")) Then
            esito = 2
        ElseIf invio Is Nothing Then
            esito = 1
        End If
        Registra("  RicevutaPdf " & protocollo & ": esitoChiamata " & esito)
        Dim dati As New XElement("datiOutput", New XElement("esitoChiamata", esito))
        If esito = 0 Then
            Dim righe = Controlli.Esiti(IO.File.ReadAllBytes(Path.Combine(CartellaDati, protocollo, "documento.zip")), invio(1))
            Dim testo As New List(Of String) From {
                "Sistema TS - Ricevuta di invio (stand-in di prova)", "",
                "Protocollo: " & protocollo,
                "Data accoglienza: " & invio(3),
                "File allegato: " & invio(2),
                "Proprietario: " & invio(1),
                "Documenti di spesa: " & righe.Count,
                "Documenti accolti: " & righe.Where(Function(r) r(9) = "000").Count()}
            dati.Add(New XElement("esitiPositivi", New XElement("dettagliEsito",
                                  Binario("pdf", Pdf(testo), mtom, allegati))))
        End If
        Return New XElement("RicevutaPdfResponse", dati)
    End Function

    Private Function DettaglioErrori(corpo As XElement, utente As String, mtom As Boolean, allegati As Dictionary(Of String, Byte())) As XElement
        Dim protocollo = Valore(corpo, "protocollo")
        Dim invio = LeggiInvio(protocollo, utente)
        Dim esito = 0
        If Not PinValido(Valore(corpo, "pinCode")) Then
            esito = 2
        ElseIf invio Is Nothing Then
            esito = 1
        End If
        Registra("  DettaglioErrori " & protocollo & ": esitoChiamata " & esito)
        Dim dati As New XElement("DatiOutputRichiesta", New XElement("esitoChiamata", esito))
        If esito = 0 Then
            Dim righe = Controlli.Esiti(IO.File.ReadAllBytes(Path.Combine(CartellaDati, protocollo, "documento.zip")), invio(1))
            Dim csv = String.Join(vbCrLf, righe.Select(Function(r) String.Join(";", r))) & vbCrLf
            Dim zip As Byte()
            Using ms As New MemoryStream()
                Using archivio As New ZipArchive(ms, ZipArchiveMode.Create, True)
                    Using w As New StreamWriter(archivio.CreateEntry(protocollo & ".csv").Open(), New UTF8Encoding(False))
                        w.Write(csv)
                    End Using
                End Using
                zip = ms.ToArray()
            End Using
            dati.Add(New XElement("esitiPositivi", New XElement("dettagliEsito", Binario("csv", zip, mtom, allegati))))
        End If
        Return New XElement("DettaglioErroriResponse", dati)
    End Function

    ' ---------------------------------------------------------------- aiuti

    ''' <summary>The sender's record for a protocol issued here to the same user, or Nothing.</summary>
    Private Function LeggiInvio(protocollo As String, utente As String) As String()
        If protocollo = "" OrElse Not protocollo.All(AddressOf Char.IsDigit) Then Return Nothing
        Dim file = Path.Combine(CartellaDati, protocollo, "invio.txt")
        If Not IO.File.Exists(file) Then Return Nothing
        Dim righe = IO.File.ReadAllLines(file)
        If righe(0) <> utente Then Return Nothing
        Return righe
    End Function

    Private Function NuovoProtocollo() As String
        SyncLock Blocco
            Dim file = Path.Combine(CartellaDati, "contatore")
            Dim n = If(IO.File.Exists(file), Integer.Parse(IO.File.ReadAllText(file).Trim()), 0) + 1
            IO.File.WriteAllText(file, n.ToString())
            Return Date.Now.ToString("yyMMddHHmmss") & (n Mod 100000).ToString("00000")
        End SyncLock
    End Function

    Private Function Valore(el As XElement, nome As String) As String
        Dim trovato = el.Descendants().FirstOrDefault(Function(d) d.Name.LocalName = nome)
        Return If(trovato Is Nothing, "", trovato.Value.Trim())
    End Function

    Private Function Binario(nome As String, dati As Byte(), mtom As Boolean, allegati As Dictionary(Of String, Byte())) As XElement
        If Not mtom Then Return New XElement(nome, Convert.ToBase64String(dati))
        Dim id = nome & "." & Guid.NewGuid().ToString("N") & "@sistemats"
        allegati.Add(id, dati)
        Return New XElement(nome, New XElement(XName.Get("Include", NsXop), New XAttribute("href", "cid:" & Uri.EscapeDataString(id))))
    End Function

    ''' <summary>The user of a Basic Authorization header when it is accepted, otherwise Nothing.</summary>
    Private Function UtenteBasic(intestazione As String) As String
        If intestazione Is Nothing OrElse Not intestazione.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Dim coppia As String
        Try
            coppia = Encoding.UTF8.GetString(Convert.FromBase64String(intestazione.Substring(6).Trim()))
        Catch
            Return Nothing
        End Try
        Dim i = coppia.IndexOf(":"c)
        If i <= 0 OrElse i = coppia.Length - 1 Then Return Nothing
        Dim utente = coppia.Substring(0, i), password = coppia.Substring(i + 1)
        Dim utenteAtteso = Environment.GetEnvironmentVariable("SISTEMATS_UTENTE")
        Dim passwordAttesa = Environment.GetEnvironmentVariable("SISTEMATS_PASSWORD")
        ' When SISTEMATS_UTENTE or SISTEMATS_PASSWORD is unset or empty, that half of the check is
        ' skipped. Any non-empty user and password then pass here, unlike the Sistema TS services,
        ' which accept only the credentials of a registered account.
        If Not String.IsNullOrEmpty(utenteAtteso) AndAlso utente <> utenteAtteso Then Return Nothing
        If Not String.IsNullOrEmpty(passwordAttesa) AndAlso password <> passwordAttesa Then Return Nothing
        Return utente
    End Function

    Private Function PinValido(cifrato As String) As Boolean
        Dim pin = Decifra(cifrato)
        If String.IsNullOrEmpty(pin) Then Return False
        Dim atteso = Environment.GetEnvironmentVariable("SISTEMATS_PINCODE")
        ' With SISTEMATS_PINCODE unset or empty, any PIN that decrypts to non-empty text is
        ' accepted. The Sistema TS services instead check it against the PIN code issued to the
        ' sending user.
        Return String.IsNullOrEmpty(atteso) OrElse pin = atteso
    End Function

    ''' <summary>Text encrypted by the program with SanitelCF.cer (RSA PKCS#1 v1.5, Base64), or Nothing.</summary>
    Public Function Decifra(cifrato As String) As String
        Try
            SyncLock Blocco
                If ChiaveSanitel Is Nothing Then
                    Dim cert As New X509Certificate2(Path.Combine(CartellaCert, "SanitelCF.pfx"), "", X509KeyStorageFlags.Exportable)
                    ChiaveSanitel = CType(cert.PrivateKey, RSA)
                End If
                Return Encoding.ASCII.GetString(ChiaveSanitel.Decrypt(Convert.FromBase64String(cifrato), RSAEncryptionPadding.Pkcs1))
            End SyncLock
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>The SOAP envelope of a multipart/related (XOP) request, with xop:Include replaced by Base64 text.</summary>
    Private Function LeggiMtom(tipo As String, corpo As Byte()) As XDocument
        If Parametro(tipo, "boundary") = "" Then
            ' Mono's WCF client puts the MIME headers (with boundary and start) at the top of the body.
            For Each riga In Encoding.ASCII.GetString(corpo, 0, Cerca(corpo, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), 0)).Split({vbCrLf}, StringSplitOptions.None)
                If riga.StartsWith("Content-Type:", StringComparison.OrdinalIgnoreCase) Then tipo = riga.Substring(13)
            Next
        End If
        Dim confine = Parametro(tipo, "boundary")
        Dim inizio = Parametro(tipo, "start")
        Dim parti As New List(Of KeyValuePair(Of String, Byte()))
        Dim delim = Encoding.ASCII.GetBytes("--" & confine)
        Dim pos = Cerca(corpo, delim, 0)
        Do While pos >= 0
            Dim da = pos + delim.Length
            If da + 1 < corpo.Length AndAlso corpo(da) = 45 AndAlso corpo(da + 1) = 45 Then Exit Do
            da += 2
            Dim prossimo = Cerca(corpo, delim, da)
            If prossimo < 0 Then Exit Do
            Dim fineTesta = Cerca(corpo, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), da)
            Dim testa = Encoding.ASCII.GetString(corpo, da, fineTesta - da)
            Dim id = ""
            For Each riga In testa.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                If riga.StartsWith("Content-ID:", StringComparison.OrdinalIgnoreCase) Then id = riga.Substring(11).Trim().Trim("<"c, ">"c)
            Next
            Dim inizioDati = fineTesta + 4
            Dim fineDati = prossimo - 2
            Dim dati(Math.Max(fineDati - inizioDati, 0) - 1) As Byte
            Array.Copy(corpo, inizioDati, dati, 0, dati.Length)
            parti.Add(New KeyValuePair(Of String, Byte())(id, dati))
            pos = prossimo
        Loop
        Dim radice = parti.FirstOrDefault(Function(p) inizio <> "" AndAlso p.Key = inizio.Trim("<"c, ">"c))
        If radice.Value Is Nothing Then radice = parti(0)
        Dim busta = XDocument.Parse(Encoding.UTF8.GetString(radice.Value))
        For Each inclusione In busta.Descendants(XName.Get("Include", NsXop)).ToList()
            Dim rif = Uri.UnescapeDataString(CStr(inclusione.Attribute("href")).Substring(4))
            Dim parte = parti.First(Function(p) p.Key = rif)
            inclusione.Parent.Value = Convert.ToBase64String(parte.Value)
        Next
        Return busta
    End Function

    Private Function Parametro(tipo As String, nome As String) As String
        For Each p In tipo.Split(";"c)
            Dim kv = p.Trim()
            If kv.StartsWith(nome & "=", StringComparison.OrdinalIgnoreCase) Then Return kv.Substring(nome.Length + 1).Trim(""""c)
        Next
        Return ""
    End Function

    Private Function Cerca(dati As Byte(), cosa As Byte(), da As Integer) As Integer
        For i = da To dati.Length - cosa.Length
            Dim j = 0
            Do While j < cosa.Length AndAlso dati(i + j) = cosa(j)
                j += 1
            Loop
            If j = cosa.Length Then Return i
        Next
        Return -1
    End Function

    ''' <summary>A one-page PDF (Helvetica) with the given lines of ASCII text.</summary>
    Private Function Pdf(righe As List(Of String)) As Byte()
        Dim testo As New StringBuilder("BT /F1 12 Tf 50 790 Td 16 TL" & vbLf)
        For Each r In righe
            testo.Append("(" & r.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
        Next
        testo.Append("ET")
        Dim oggetti = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>",
            "<< /Length " & testo.Length & " >>" & vbLf & "stream" & vbLf & testo.ToString() & vbLf & "endstream"}
        Dim pdfTesto As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posizioni As New List(Of Integer)
        For i = 0 To oggetti.Length - 1
            posizioni.Add(pdfTesto.Length)
            pdfTesto.Append((i + 1) & " 0 obj" & vbLf & oggetti(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = pdfTesto.Length
        pdfTesto.Append("xref" & vbLf & "0 " & (oggetti.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each p In posizioni
            pdfTesto.Append(p.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdfTesto.Append("trailer" & vbLf & "<< /Size " & (oggetti.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return Encoding.ASCII.GetBytes(pdfTesto.ToString())
    End Function

End Module
