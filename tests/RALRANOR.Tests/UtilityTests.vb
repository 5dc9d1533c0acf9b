''' <summary>
''' Scheda Utility: unire i file di una cartella (Panel45), dividere un XML (Panel48),
''' stampare i moduli (Panel44) sulla coda PDF di stubs/Stampante (i PDF vanno in ~/PDF).
''' Le finestre di scelta vengono confermate (OK) sul percorso impostato; l'anteprima di stampa viene chiusa e il documento che mostrava stampato.
''' </summary>
Public Class UtilityTests
    Private Shared WithEvents Chiusore As Timer

    ''' <summary>Sfoglia (Button56) e Genera un UNICO File (Button57): tre .txt in uno, il .csv resta fuori; senza cartella nulla.</summary>
    Public Sub UnisciFile()
        Dim f = Prepara()
        For Each n In {"a", "b", "c"}
            File.WriteAllText(Path.Combine(Cartella(), n & ".txt"), "riga " & n)
        Next
        File.WriteAllText(Path.Combine(Cartella(), "d.csv"), "riga d")
        ' Senza cartella scelta non si crea nulla.
        Clicca(f, "Button57")
        Verifica(Messaggi.Count = 0, "senza cartella: " & String.Join(" | ", Messaggi))
        Clicca(f, "Button56")
        Clicca(f, "Button57")
        Dim unici = Directory.GetFiles(Cartella(), "IFCS_File_UNICO(txt)_*.txt")
        Verifica(unici.Length = 1 AndAlso Messaggi.Contains("File Creato!"), "un file unico: " & String.Join(" | ", Messaggi))
        Dim testo = File.ReadAllText(unici(0))
        Verifica({"riga a", "riga b", "riga c"}.All(Function(r) testo.Contains(r)) AndAlso Not testo.Contains("riga d"), testo)
    End Sub

    ''' <summary>
    ''' Button58 e Button59: un XML con l'intestazione di 11 righe (opzionali e codici) e quattro
    ''' documenti diventa quattro file, ognuno valido per lo schema e con il proprietario, anche divisi due volte.
    ''' </summary>
    Public Sub DividiXML()
        Dim f = Prepara()
        Dim origine = Path.Combine(Path.GetTempPath(), "utility16_quattro.xml")
        Dim testo = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<precompilata>" & vbCrLf &
            vbTab & "<opzionale1>1</opzionale1>" & vbCrLf & vbTab & "<opzionale2>2</opzionale2>" & vbCrLf & vbTab & "<opzionale3>3</opzionale3>" & vbCrLf &
            vbTab & "<proprietario>" & vbCrLf & vbTab & vbTab & "<codiceRegione>080</codiceRegione>" & vbCrLf & vbTab & vbTab & "<codiceAsl>101</codiceAsl>" & vbCrLf &
            vbTab & vbTab & "<codiceSSA>000123</codiceSSA>" & vbCrLf & vbTab & vbTab & "<cfProprietario>CIFRATO</cfProprietario>" & vbCrLf & vbTab & "</proprietario>" & vbCrLf
        For n = 1 To 4
            testo &= vbTab & "<documentoSpesa>" & vbCrLf & vbTab & vbTab & "<idSpesa>" & vbCrLf & "<pIva>01234567890</pIva>" & vbCrLf & "<dataEmissione>2024-03-05</dataEmissione>" & vbCrLf &
                "<numDocumentoFiscale>" & vbCrLf & "<dispositivo>1</dispositivo>" & vbCrLf & "<numDocumento>" & n & "</numDocumento>" & vbCrLf & "</numDocumentoFiscale>" & vbCrLf & "</idSpesa>" & vbCrLf &
                "<dataPagamento>2024-03-05</dataPagamento>" & vbCrLf & "<flagOperazione>I</flagOperazione>" & vbCrLf & "<cfCittadino>CIFRATO</cfCittadino>" & vbCrLf &
                "<voceSpesa>" & vbCrLf & "<tipoSpesa>FC</tipoSpesa>" & vbCrLf & "<importo>12.50</importo>" & vbCrLf & "</voceSpesa>" & vbCrLf & vbTab & "</documentoSpesa>" & vbCrLf
        Next
        File.WriteAllText(origine, testo & "</precompilata>" & vbCrLf)
        Campo(f, "OpenFileDialog1").FileName = origine
        Clicca(f, "Button58")
        Clicca(f, "Button59")
        ' Una seconda divisione nella stessa cartella sostituisce i file.
        Clicca(f, "Button59")
        Verifica(Directory.GetFiles(Cartella(), "IFCS_XML(*).xml").Length = 4, "quattro file: " & String.Join(" | ", Messaggi))
        For n = 0 To 3
            Dim parte = Path.Combine(Cartella(), "IFCS_XML(" & n & ").xml")
            Verifica(Chiama(f, "ValidateXML", parte), parte & ": " & CStr(Campo(f, "sErrori")))
            Dim contenuto = File.ReadAllText(parte)
            Verifica(contenuto.Contains("<cfProprietario>CIFRATO</cfProprietario>") AndAlso contenuto.Contains("<numDocumento>" & (n + 1) & "</numDocumento>"), contenuto)
        Next
    End Sub

    ''' <summary>
    ''' Opzioni di Stampa (Button54, confermata) prende la stampante predefinita; i due
    ''' modelli di Button53 e il modulo di Button55, stampati dal pulsante dell'anteprima, diventano tre PDF.
    ''' </summary>
    Public Sub StampaModuli()
        Dim f = Prepara()
        Dim pdf = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim prima = If(Directory.Exists(pdf), Directory.GetFiles(pdf, "*.pdf").Length, 0)
        Clicca(f, "Button54")
        Verifica(Campo(f, "TextBox76").Text = "PDF", "stampante scelta: " & Campo(f, "TextBox76").Text)
        Clicca(f, "Button53")
        Campo(f, "RadioButton56").Checked = True
        Clicca(f, "Button53")
        Clicca(f, "Button55")
        AttendiChe(Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf, "*.pdf").Length >= prima + 3, "tre PDF in " & pdf)
    End Sub

    ' Il form, con la cartella di lavoro svuotata e scelta in FolderBrowserDialog2.
    Private Function Prepara() As Object
        If Chiusore Is Nothing Then
            Chiusore = New Timer With {.Interval = 50}
            Chiusore.Start()
        End If
        If Directory.Exists(Cartella()) Then Directory.Delete(Cartella(), True)
        Directory.CreateDirectory(Cartella())
        Dim f = NuovoForm()
        Campo(f, "FolderBrowserDialog2").SelectedPath = Cartella()
        Return f
    End Function

    Private Shared Function Cartella() As String
        Return Path.Combine(Path.GetTempPath(), "utility16")
    End Function

    ' Conferma le finestre di scelta e stampa dall'anteprima.
    Private Shared Sub Chiusore_Tick(sender As Object, e As EventArgs) Handles Chiusore.Tick
        For Each d In Application.OpenForms.Cast(Of Form)().ToList()
            If d.GetType().Name = "DialogForm" Then d.AcceptButton.PerformClick()
            If d.GetType().Name = "PrintPreviewDialog" Then CType(d.Controls("Stampa"), Button).PerformClick()
        Next
    End Sub
End Class
