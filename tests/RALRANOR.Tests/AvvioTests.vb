''' <summary>L'avvio del programma: Load e Shown, con le tabelle create da AggiornaDB.</summary>
Public Class AvvioTests
    Public Sub AvvioCreaDatabase()
        If File.Exists(Application.StartupPath & "/Database.mdb") Then File.Delete(Application.StartupPath & "/Database.mdb")
        Dim f = NuovoForm()
        Verifica(f.Visible AndAlso f.WindowState <> FormWindowState.Minimized, "finestra visibile e non ridotta")
        Verifica(Sql("SELECT COUNT(*) FROM InvioDaXML").Count = 1, "tabella InvioDaXML creata da AggiornaDB")
        Verifica(Sql("SELECT COUNT(*) FROM SistemaTSGestione").Count = 1, "tabella dello schema")
    End Sub
End Class
