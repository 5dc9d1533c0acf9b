' Stand-in dei server che il programma raggiunge e che qui non si possono avere:
'  - i servizi web del Sistema TS (HTTPS): invio del file (inviaFileMtom), ricevuta PDF (RicevutaPdf)
'    e dettaglio degli esiti (DettaglioErrori), in Servizi.vb;
'  - gli host di download del fornitore e l'host "netcheck" (HTTP): schema.xsd, SanitelCF.cer,
'    Welcome.wav, V.txt, Assistenza.txt e i due programmi TORVALIO*.exe, in questo file.
' I nomi degli host puntano a 127.0.0.1 tramite /etc/hosts (start.sh); il programma tiene i suoi URL.
'
' Impostazioni (variabili d'ambiente, tutte facoltative):
'  SISTEMATS_PORTA_HTTP (80), SISTEMATS_PORTA_HTTPS (443)
'  SISTEMATS_DATI       cartella degli invii ricevuti (bin/dati)
'  SISTEMATS_CERT       cartella con SanitelCF.cer e SanitelCF.pfx (bin/cert)
'  SISTEMATS_PROGRAMMI  cartella con i due programmi TORVALIO*.exe (bin/programmi)
'  SISTEMATS_UTENTE, SISTEMATS_PASSWORD, SISTEMATS_PINCODE: le credenziali accettate; se mancano
'                       basta che siano presenti (utente e password non vuoti, PIN decifrabile)
'  SISTEMATS_VERSIONE   versione pubblicata in V.txt (1000135); il file <dati>/versione, se c'e',
'                       la sostituisce ed e' riletto a ogni richiesta
'  SISTEMATS_ASSISTENZA numero pubblicato in Assistenza.txt (1)
Imports System.Net
Imports System.Threading

Public Module Programma

    Public Base As String = AppDomain.CurrentDomain.BaseDirectory
    Public CartellaDati As String = Impostazione("SISTEMATS_DATI", Path.Combine(Base, "dati"))
    Public CartellaCert As String = Impostazione("SISTEMATS_CERT", Path.Combine(Base, "cert"))
    Public CartellaProgrammi As String = Impostazione("SISTEMATS_PROGRAMMI", Path.Combine(Base, "programmi"))

    Public Function Impostazione(nome As String, predefinito As String) As String
        Dim valore = Environment.GetEnvironmentVariable(nome)
        If String.IsNullOrEmpty(valore) Then Return predefinito
        Return valore
    End Function

    Public Function Main(args As String()) As Integer
        If args.Length = 3 AndAlso args(0) = "--verifica-certificato" Then Return VerificaCertificato(args(1), args(2))
        Directory.CreateDirectory(CartellaDati)
        Dim http As New HttpListener()
        http.Prefixes.Add("http://*:" & Impostazione("SISTEMATS_PORTA_HTTP", "80") & "/")
        Dim https As New HttpListener()
        https.Prefixes.Add("https://*:" & Impostazione("SISTEMATS_PORTA_HTTPS", "443") & "/")
        http.Start()
        https.Start()
        Registra("Stand-in Sistema TS in ascolto: " & String.Join(" ", http.Prefixes) & " " & String.Join(" ", https.Prefixes))
        Dim t As New Thread(Sub() Ascolta(https, AddressOf Servizi.Gestisci))
        t.IsBackground = True
        t.Start()
        Ascolta(http, AddressOf Scarica)
        Return 0
    End Function

    ''' <summary>
    ''' 0 when Mono's HttpListener can use this .cer/.pvk pair: it joins them the same way. With some
    ''' keys written by openssl the join silently loses the private key and every TLS handshake fails;
    ''' start.sh then makes a new key.
    ''' </summary>
    Private Function VerificaCertificato(cer As String, pvk As String) As Integer
        Dim chiave = Mono.Security.Authenticode.PrivateKey.CreateFromFile(pvk).RSA
        Dim cert = New System.Security.Cryptography.X509Certificates.X509Certificate2(cer)
        Return If(System.Security.Cryptography.X509Certificates.RSACertificateExtensions.CopyWithPrivateKey(cert, chiave).HasPrivateKey, 0, 1)
    End Function

    Private Sub Ascolta(listener As HttpListener, gestore As Action(Of HttpListenerContext))
        Do
            Dim ctx = listener.GetContext()
            ThreadPool.QueueUserWorkItem(
                Sub()
                    Try
                        gestore(ctx)
                    Catch ex As Exception
                        Registra("Errore su " & ctx.Request.Url.ToString() & ": " & ex.ToString())
                        Try
                            Rispondi(ctx, 500, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(ex.Message))
                        Catch
                        End Try
                    End Try
                End Sub)
        Loop
    End Sub

    Public Sub Registra(testo As String)
        Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & testo)
    End Sub

    Public Sub Rispondi(ctx As HttpListenerContext, stato As Integer, tipo As String, contenuto As Byte())
        ctx.Response.StatusCode = stato
        ' Connection: close: ogni richiesta ha la sua connessione.
        ctx.Response.KeepAlive = False
        ctx.Response.ContentType = tipo
        ctx.Response.ContentLength64 = contenuto.Length
        ctx.Response.OutputStream.Write(contenuto, 0, contenuto.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    ''' <summary>Plain HTTP: the download hosts and the netcheck host, told apart by path.</summary>
    Private Sub Scarica(ctx As HttpListenerContext)
        Dim percorso = ctx.Request.Url.AbsolutePath
        Registra(ctx.Request.HttpMethod & " " & ctx.Request.Url.ToString())
        Dim file As String = Nothing
        Dim testo As String = Nothing
        Dim tipo = "application/octet-stream"
        If percorso = "/" Then
            testo = "Collegamento attivo" & vbCrLf
        ElseIf percorso.EndsWith("/SistemaTS/schema.xsd", StringComparison.OrdinalIgnoreCase) Then
            file = Path.Combine(Base, "schema.xsd")
            tipo = "text/xml"
        ElseIf percorso.EndsWith("/SistemaTS/SanitelCF.cer", StringComparison.OrdinalIgnoreCase) Then
            file = Path.Combine(CartellaCert, "SanitelCF.cer")
            tipo = "application/pkix-cert"
        ElseIf percorso.EndsWith("/Sound/Welcome.wav", StringComparison.OrdinalIgnoreCase) Then
            Rispondi(ctx, 200, "audio/wav", Silenzio())
            Return
        ElseIf percorso.EndsWith("/IFCSSTSIFCS/V.txt", StringComparison.OrdinalIgnoreCase) Then
            Dim fileVersione = Path.Combine(CartellaDati, "versione")
            If IO.File.Exists(fileVersione) Then
                testo = IO.File.ReadAllText(fileVersione).Trim() & vbCrLf
            Else
                testo = Impostazione("SISTEMATS_VERSIONE", "1000135") & vbCrLf
            End If
        ElseIf percorso.EndsWith("/Software/Assistenza.txt", StringComparison.OrdinalIgnoreCase) Then
            testo = Impostazione("SISTEMATS_ASSISTENZA", "1") & vbCrLf
        ElseIf percorso.EndsWith("/TORVALIOAssistenza.exe", StringComparison.OrdinalIgnoreCase) Then
            file = Path.Combine(CartellaProgrammi, "TORVALIOAssistenza.exe")
        ElseIf percorso.EndsWith("/IFCSSTSIFCS/TORVALIOAggiornamentiRALRANOR.exe", StringComparison.OrdinalIgnoreCase) Then
            file = Path.Combine(CartellaProgrammi, "TORVALIOAggiornamentiRALRANOR.exe")
        End If
        If testo IsNot Nothing Then
            Rispondi(ctx, 200, "text/plain", Encoding.ASCII.GetBytes(testo))
        ElseIf file IsNot Nothing AndAlso IO.File.Exists(file) Then
            Rispondi(ctx, 200, tipo, IO.File.ReadAllBytes(file))
        Else
            Rispondi(ctx, 404, "text/plain", Encoding.ASCII.GetBytes("Non trovato"))
        End If
    End Sub

    ''' <summary>A valid WAV file: a tenth of a second of silence, 8 kHz mono 8 bit.</summary>
    Private Function Silenzio() As Byte()
        Dim campioni = 800
        Using ms As New MemoryStream(), w As New BinaryWriter(ms)
            w.Write(Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + campioni) : w.Write(Encoding.ASCII.GetBytes("WAVE"))
            w.Write(Encoding.ASCII.GetBytes("fmt ")) : w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1))
            w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Encoding.ASCII.GetBytes("data")) : w.Write(campioni)
            For i = 1 To campioni
                w.Write(CByte(128))
            Next
            w.Flush()
            Return ms.ToArray()
        End Using
    End Function

End Module
