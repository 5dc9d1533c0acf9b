''' <summary>Esporta Database e Importa Database: il file intero esce e torna.</summary>
Public Class DatabaseTests
    ''' <summary>
    ''' Esporta (Button34) in una cartella, toglie una riga, poi Sfoglia (Button36) e Importa
    ''' (Button35) il file esportato: la riga torna. Le finestre di scelta vengono confermate
    ''' (OK) sul percorso impostato, tranne un'esportazione annullata.
    ''' </summary>
    Public Sub EsportaImporta()
        Dim f = NuovoForm()
        Sql("DELETE FROM TabZipXP WHERE PercorsoProgrammaZIP=?", "C:\Zip\prova.exe")
        Sql("INSERT INTO TabZipXP (PercorsoProgrammaZIP) VALUES (?)", "C:\Zip\prova.exe")
        Dim cartella = Path.Combine(Path.GetTempPath(), "esporta" & Now.Ticks)
        Directory.CreateDirectory(cartella)
        Dim dialoghi As New Timer With {.Interval = 50}
        Dim annulla = False
        AddHandler dialoghi.Tick, Sub()
                                      For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "DialogForm").ToList()
                                          If annulla Then d.DialogResult = DialogResult.Cancel Else d.AcceptButton.PerformClick()
                                      Next
                                  End Sub
        dialoghi.Start()
        Try
            CType(Campo(f, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            Clicca(f, "Button34")
            Dim esportati = Directory.GetFiles(cartella, "Database_*.mdb")
            Verifica(esportati.Length = 1, "un file esportato")
            ' Con Annulla non si esporta, neppure nella cartella scelta la volta prima.
            Dim mostrati = Messaggi.Count
            annulla = True
            Clicca(f, "Button34")
            annulla = False
            Verifica(Messaggi.Count = mostrati, "nessuna esportazione dopo Annulla: " & String.Join(" / ", Messaggi))
            Sql("DELETE FROM TabZipXP WHERE PercorsoProgrammaZIP=?", "C:\Zip\prova.exe")
            CType(Campo(f, "OpenFileDialog1"), OpenFileDialog).FileName = esportati(0)
            Clicca(f, "Button36")
            Risposte.Enqueue(DialogResult.Yes)
            Clicca(f, "Button35")
        Finally
            dialoghi.Dispose()
            Directory.Delete(cartella, True)
        End Try
        Verifica(Messaggi.Contains("Database Esportato.") AndAlso Messaggi.Contains("File conforme.") AndAlso Messaggi.Contains("Database Importato."), String.Join(" / ", Messaggi))
        Verifica(Sql("SELECT COUNT(*) FROM TabZipXP WHERE PercorsoProgrammaZIP=?", "C:\Zip\prova.exe")(0)(0) = 1, "la riga torna con l'importazione")
    End Sub
End Class
