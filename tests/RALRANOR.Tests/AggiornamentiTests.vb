''' <summary>
''' Controllo degli aggiornamenti (Button14, V.txt) e assistenza remota (Button13) contro il sostituto
''' stubs/SistemaTS e i programmi sostituti che il programma scarica da esso.
''' </summary>
Public Class AggiornamentiTests

    ''' <summary>Il file che imposta la versione pubblicata in V.txt dal sostituto (stubs/SistemaTS/bin/dati/versione).</summary>
    Private Function FileVersione() As String
        Dim d As New DirectoryInfo(Application.StartupPath)
        While Not Directory.Exists(Path.Combine(d.FullName, "stubs", "SistemaTS"))
            d = d.Parent
        End While
        Return Path.Combine(d.FullName, "stubs", "SistemaTS", "bin", "dati", "versione")
    End Function

    Public Sub Button14OffreLAggiornamentoSoloConUnaVersioneNuova()
        Dim avvio = Path.Combine(Application.StartupPath, "TORVALIOAggiornamentiRALRANOR.log")
        If File.Exists(avvio) Then File.Delete(avvio)
        Dim f = NuovoForm()
        Clicca(f, "Button14")
        Verifica(Not Messaggi.Any(Function(m) m.Contains("aggiornamento")), "nessuna offerta con la stessa versione: " & String.Join(" | ", Messaggi))
        File.WriteAllText(FileVersione(), "1000136")
        Try
            Risposte.Enqueue(DialogResult.OK)
            Risposte.Enqueue(DialogResult.Yes)
            Clicca(f, "Button14")
            Verifica(Messaggi.Any(Function(m) m.Contains("E' disponibile l'aggiornamento alla versione 6.1.36")), "offerta: " & String.Join(" | ", Messaggi))
            AttendiChe(Function() File.Exists(avvio), "programma di aggiornamento avviato")
            Verifica(f.IsDisposed OrElse Not f.Visible, "programma chiuso")
        Finally
            File.Delete(FileVersione())
        End Try
    End Sub

    Public Sub Button13AvviaLAssistenza()
        Dim avvio = Path.Combine(Application.StartupPath, "TORVALIOAssistenza.log")
        If File.Exists(avvio) Then File.Delete(avvio)
        Dim f = NuovoForm()
        Clicca(f, "Button13")
        AttendiChe(Function() File.Exists(avvio), "programma di assistenza avviato")
    End Sub

    ''' <summary>
    ''' All'avvio, con il programma di aggiornamento e lo schema non scaricabili (il sostituto
    ''' risponde 404), restano quelli scaricati prima.
    ''' </summary>
    Public Sub AvvioSenzaDownloadTieneProgrammaESchema()
        NuovoForm()
        Pulisci()
        Dim bin = Path.GetDirectoryName(Path.GetDirectoryName(FileVersione()))
        Dim pubblicati = {Path.Combine(bin, "programmi", "TORVALIOAggiornamentiRALRANOR.exe"), Path.Combine(bin, "schema.xsd")}
        For Each p In pubblicati : File.Move(p, p & ".via") : Next
        Try
            NuovoForm()
        Finally
            For Each p In pubblicati : File.Move(p & ".via", p) : Next
        End Try
        Verifica(File.Exists(Path.Combine(Application.StartupPath, "TORVALIOAggiornamentiRALRANOR.exe")), "programma di aggiornamento tenuto")
        Verifica(File.Exists(Path.Combine(Application.StartupPath, "schema.xsd")), "schema tenuto")
    End Sub

    ''' <summary>All'avvio (AssistenzaRemota) un numero di assistenza pubblicato più alto di quello del database.</summary>
    Public Sub AvvioScaricaLAssistenzaNuova()
        Dim programma = Path.Combine(Application.StartupPath, "TORVALIOAssistenza.exe")
        NuovoForm()
        Pulisci()
        Sql("UPDATE TABNumeroAssistenza SET NumeroAssistenza=0 WHERE ID=0")
        File.WriteAllText(programma, "vecchio")
        NuovoForm()
        AttendiChe(Function() File.ReadAllText(programma).StartsWith("MZ"), "programma di assistenza scaricato")
        Verifica(CInt(Sql("SELECT NumeroAssistenza FROM TABNumeroAssistenza WHERE ID=0")(0)(0)) = 1, "numero di assistenza registrato")
    End Sub
End Class
