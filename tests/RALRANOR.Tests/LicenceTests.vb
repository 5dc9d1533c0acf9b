''' <summary>Controllo della licenza: il server non risponde, quindi il programma resta in DEMO.</summary>
Public Class LicenceTests
    Public Sub AggiornaLicenzaRifiutataRestaDemoEBloccaEsportazione()
        Dim f = NuovoForm()
        Verifica(Campo(f, "TextBoxDemo").Text = "0", "DEMO dopo l'avvio")
        ' Stato lasciato da una verifica precedente: il nuovo rifiuto deve riportare in DEMO.
        Campo(f, "TextBoxDemo").Text = "1"
        Messaggi.Clear()
        Dim tempo = Diagnostics.Stopwatch.StartNew()
        Clicca(f, "Button14")
        Verifica(tempo.Elapsed.TotalSeconds < 15, "Aggiorna termina presto")
        Verifica(Messaggi.Count = 1 AndAlso Messaggi(0).Contains("Situazione Licenza Ultimato"), "solo il messaggio finale, nessun errore")
        Verifica(Campo(f, "TextBoxDemo").Text = "0", "resta in DEMO")
        Verifica(Campo(f, "Label46").Text.Contains("DEMO") AndAlso Campo(f, "Label49").Text = "Licenza da Attivare" AndAlso Campo(f, "Label50").Text <> "MSG", "stato mostrato in Panel6")

        Clicca(f, "Button12")
        Verifica(Messaggi.Any(Function(m) m.Contains("Nella Versione DEMO non è consentito")), "esportazione rifiutata")
    End Sub
End Class
