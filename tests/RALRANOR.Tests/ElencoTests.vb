Imports System.Reflection

''' <summary>
''' TabPage3 "Esito Singole Trasmissioni": ricerca con i filtri, dettaglio di una riga, eliminazione
''' dall'elenco (l'esportazione per il delegato, rifiutata in DEMO, è in LicenceTests). I dati sono
''' scontrini come li scrive il programma del negozio e operazioni registrate.
''' </summary>
Public Class ElencoTests
    Private Const CartaA As String = "ELNTST80A01H501A"
    ''' <summary>
    ''' Cerca keeps only these two cards, so rows left in the tables by other tests do not change
    ''' the comparisons.
    ''' </summary>
    Private Const CartaB As String = "ELNTST80A01H501B"

    ''' <summary>Due scontrini (2025 carta A, inserimento; 2026 carta B, cancellazione) e l'esito del primo.</summary>
    Private Sub Dati()
        ' Deleting the rows with IDs 8001 and 8002 first lets Dati run again without duplicates.
        Sql("DELETE FROM StoricoListaVendite WHERE IDLista IN (8001, 8002)")
        Sql("DELETE FROM SistemaTSGestione WHERE IDDocumento IN (8001, 8002)")
        Sql("INSERT INTO StoricoListaVendite (IDLista, Descrizione, Quantita, Prezzo, DataLista, NumeroCassa, NumScontrino, CH, TesseraSanitaria, TipoSpesa, Cancellato) VALUES (8001, 'Lenti', 1, 40, ?, '005', '11', 'S', ?, 'AD', 0)", New Date(2025, 6, 10), CartaA)
        Sql("INSERT INTO StoricoListaVendite (IDLista, Descrizione, Quantita, Prezzo, DataLista, NumeroCassa, NumScontrino, CH, TesseraSanitaria, TipoSpesa, Cancellato) VALUES (8002, 'Montatura', 1, 60, ?, '005', '12', 'S', ?, 'AD', 0)", New Date(2026, 2, 3), CartaB)
        Sql("INSERT INTO SistemaTSEsito (Protocollo, Descrizione, DataEsito, CodiceEsito, CodiceErrore, FileAllegato, CodER, DesER) VALUES ('80000001', 'Invio Dati Accolto', ?, '104', '', 'scontrinoXML.zip', 'E01', 'Errore di prova')", New Date(2025, 6, 11))
        ' The newest result with this protocol is read back with ORDER BY ID DESC, so the
        ' operation links to the row just inserted even if older runs left the same protocol.
        Dim idEsito = Sql("SELECT ID FROM SistemaTSEsito WHERE Protocollo='80000001' ORDER BY ID DESC")(0)(0)
        Sql("INSERT INTO SistemaTSGestione (TipoDiOperazione, DataOperazione, CodiceFiscale, TipoDocumento, IDDocumento, PagAnticipato, IDEsito, DataPagamento) VALUES ('I', ?, ?, 'Scontrino', 8001, 'NO', ?, ?)", New Date(2025, 6, 10), CartaA, idEsito, New Date(2025, 6, 10))
        ' The 2026 cancellation has IDEsito 0, meaning no result, which MostraDocumentoXMLEdEsito
        ' relies on for card B.
        Sql("INSERT INTO SistemaTSGestione (TipoDiOperazione, DataOperazione, CodiceFiscale, TipoDocumento, IDDocumento, PagAnticipato, IDEsito, DataPagamento) VALUES ('C', ?, ?, 'Scontrino', 8002, 'NO', 0, ?)", New Date(2026, 2, 3), CartaB, New Date(2026, 2, 3))
    End Sub

    ''' <summary>Le carte di prova presenti nell'elenco dopo Button11.</summary>
    Private Function Cerca(f As Object) As String
        Clicca(f, "Button11")
        Dim elenco As DataGridView = Campo(f, "DataGridView1")
        ' Filtering to the two cards and sorting them makes the string independent of the grid's
        ' order; A sorts before B.
        Return String.Join(",", elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "").Where(Function(c) c = CartaA OrElse c = CartaB).OrderBy(Function(c) c))
    End Function

    ''' <summary>Seleziona la riga della carta indicata con un clic, come l'utente.</summary>
    Private Sub ClicRiga(f As Object, carta As String)
        Dim elenco As DataGridView = Campo(f, "DataGridView1")
        Dim riga = elenco.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value & "" = carta)
        elenco.CurrentCell = riga.Cells(1)
        ' OnCellClick is protected, so it is invoked by reflection to run the form's CellClick
        ' handling for that row.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(elenco, New Object() {New DataGridViewCellEventArgs(1, riga.Index)})
    End Sub

    Public Sub CercaConIFiltri()
        Dati()
        Dim f = NuovoForm()
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton6").Checked = True
        Verifica(Cerca(f) = CartaA & "," & CartaB, "tutti")
        Campo(f, "RadioButton8").Checked = True
        Campo(f, "NumericUpDown3").Value = 2025
        ' Year 2025 keeps only card A's receipt from 10 June 2025.
        Verifica(Cerca(f) = CartaA, "anno 2025")
        Campo(f, "RadioButton7").Checked = True
        Campo(f, "DateTimePicker0").Value = New Date(2026, 2, 3)
        ' The single day 3 Feb 2026 keeps only card B.
        Verifica(Cerca(f) = CartaB, "giorno 03/02/2026")
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton5").Checked = True
        Campo(f, "TextBox40").Text = CartaA
        Verifica(Cerca(f) = CartaA, "una carta")
        Campo(f, "RadioButton6").Checked = True
        Campo(f, "CheckBox7").Checked = False
        ' Clearing CheckBox7 drops card B, whose operation is the 'C' cancellation.
        Verifica(Cerca(f) = CartaA, "senza cancellazioni")
    End Sub

    Public Sub MostraDocumentoXMLEdEsito()
        Dati()
        Dim f = NuovoForm()
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton6").Checked = True
        Cerca(f)
        ClicRiga(f, CartaA)
        Verifica(Campo(f, "TextBox41").Text.Contains(CartaA), "documento")
        Verifica(Campo(f, "TextBox42").Text.Contains("<flagOperazione>I</flagOperazione>"), "XML")
        Verifica(Campo(f, "TextBox39").Text = "80000001" AndAlso Campo(f, "TextBox38").Text = "104", "protocollo e codice invio")
        ' The expected "NON Accolto" differs from the stored Descrizione "Invio Dati Accolto", so
        ' this checks the form's own reading of the result, not the saved text.
        Verifica(Campo(f, "TextBox35").Text = "NON Accolto", "esito in parole: " & Campo(f, "TextBox35").Text)
        Verifica(Campo(f, "TextBox33").Text = "PINCODE ERRATO", "codice invio spiegato: " & Campo(f, "TextBox33").Text)
        ' Una riga senza esito non ha protocollo da chiedere.
        ClicRiga(f, CartaB)
        ' Card B's operation has IDEsito 0, so the protocol box shows "Errore".
        Verifica(Campo(f, "TextBox39").Text = "Errore", "nessun protocollo")
    End Sub

    Public Sub EliminaDallElenco()
        Dati()
        Dim f = NuovoForm()
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton6").Checked = True
        Cerca(f)
        ClicRiga(f, CartaB)
        Risposte.Enqueue(DialogResult.Yes)
        ' The second confirmation is answered No, so nothing may be removed.
        Risposte.Enqueue(DialogResult.No)
        Clicca(f, "Button18")
        Verifica(Cerca(f) = CartaA & "," & CartaB, "seconda conferma negata: resta")
        ClicRiga(f, CartaB)
        Risposte.Enqueue(DialogResult.Yes)
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button18")
        ' Deletion sets Cancellato to 1 on the sale row instead of deleting it, and the next
        ' search no longer lists it.
        Verifica(Sql("SELECT ID FROM StoricoListaVendite WHERE IDLista=8002 AND Cancellato=1").Count = 1, "segnato Cancellato")
        Verifica(Cerca(f) = CartaA, "tolto dall'elenco")
    End Sub
End Class
