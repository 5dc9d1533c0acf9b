''' <summary>L'avvio del programma: Load e Shown, con le tabelle create da AggiornaDB.</summary>
Public Class AvvioTests
    Public Sub AvvioCreaDatabase()
        ' Deleting the database file first makes start-up build it from nothing, so the table
        ' checks below pass only if AggiornaDB creates InvioDaXML and SistemaTSGestione.
        If File.Exists(Application.StartupPath & "/Database.mdb") Then File.Delete(Application.StartupPath & "/Database.mdb")
        Dim f = NuovoForm()
        Verifica(f.Visible AndAlso f.WindowState <> FormWindowState.Minimized, "finestra visibile e non ridotta")
        Verifica(Sql("SELECT COUNT(*) FROM InvioDaXML").Count = 1, "tabella InvioDaXML creata da AggiornaDB")
        Verifica(Sql("SELECT COUNT(*) FROM SistemaTSGestione").Count = 1, "tabella dello schema")
        ' Il collegamento una tantum delle vendite (TabFix2 assente): una vendita senza lista non ferma le altre.
        Pulisci()
        Sql("DROP TABLE TabFix2")
        ' This 10:30 operation is inserted first and gets the lower ID, so it leads the ORDER BY
        ' ID result; no StoricoListaVendite row carries its card.
        Sql("INSERT INTO SistemaTSGestione (TipoDiOperazione, DataOperazione, CodiceFiscale, IDDocumento) VALUES ('I', ?, 'SENZALISTA', 0)", New Date(2025, 3, 5, 10, 30, 0))
        Sql("INSERT INTO SistemaTSGestione (TipoDiOperazione, DataOperazione, CodiceFiscale, IDDocumento) VALUES ('I', ?, 'CONLISTA', 0)", New Date(2025, 3, 5, 11, 0, 0))
        Sql("INSERT INTO StoricoListaVendite (IDLista, DataLista, TesseraSanitaria) VALUES (77, ?, 'CONLISTA')", New Date(2025, 3, 5))
        NuovoForm()
        ' Each row becomes "code=IDDocumento". The expected "SENZALISTA=0 CONLISTA=77" means the
        ' operation without a list keeps 0 while the other takes the IDLista 77 inserted for its
        ' card.
        Dim collegati = Sql("SELECT CodiceFiscale, IDDocumento FROM SistemaTSGestione ORDER BY ID").Select(Function(r) r(0) & "=" & r(1))
        Verifica(String.Join(" ", collegati) = "SENZALISTA=0 CONLISTA=77", String.Join(" ", collegati))
    End Sub
End Class
