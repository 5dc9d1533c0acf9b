Imports System.Reflection

''' <summary>
''' TabPage11, elenco del registratore di cassa: ricerca con i filtri, selezione e modifica,
''' eliminazione, impostazioni su tutte le righe da inoltrare, cassa predefinita. Le righe sono
''' inserite come le scrive un'importazione (Nettuna 3000).
''' </summary>
Public Class CassaTests
    Private Const CFValido As String = "RSSMRA80A01H501U"
    ''' <summary>
    ''' This differs from CFValido only in the final check character, so the CheckBox43 filter must
    ''' keep it and drop both valid rows.
    ''' </summary>
    Private Const CFErrato As String = "RSSMRA80A01H501X"

    ''' <summary>Apre il form sulla cassa Nettuna 3000 con tre documenti: 101 e 102 da inoltrare, 103 inoltrato.</summary>
    Private Function Prepara() As Object
        ' The table is emptied first so every expected list counts on these three documents only.
        Sql("DELETE FROM StoricoTempNettuna3000")
        Riga(CFValido, "101", "001", New Date(2025, 6, 10), 10.5, 0, "")
        Riga(CFErrato, "102", "002", New Date(2026, 2, 3), 20, 0, "")
        ' Only 103 has Inviato 1 and a protocol, so the edit, delete, device and state tests all
        ' expect it to stay untouched.
        Riga(CFValido, "103", "001", New Date(2026, 2, 4), 30, 1, "P103")
        Dim f = NuovoForm()
        Campo(f, "RadioButton37").Checked = True
        Campo(f, "RadioButton14").Checked = True
        Return f
    End Function

    Private Sub Riga(cf As String, numero As String, dispositivo As String, data As Date, totale As Double, inviato As Integer, protocollo As String)
        ' DataOperazione is fixed at '01/01/1900', as an import writes it; the seven arguments
        ' fill the placeholders in column order.
        Sql("INSERT INTO StoricoTempNettuna3000 (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo) VALUES (?,?,?,?,?,?,'01/01/1900',?)", cf, numero, dispositivo, data, totale, inviato, protocollo)
    End Sub

    ''' <summary>CERCA, poi i numeri di documento dell'elenco.</summary>
    Private Function Cerca(f As Object) As String
        Clicca(f, "Button25")
        Return Elenco(f)
    End Function

    Private Function Elenco(f As Object) As String
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' Column 3 holds the document number, and `& ""` turns an empty cell into an empty string,
        ' so the join never fails.
        Return String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value & ""))
    End Function

    Private Sub ClicRiga(f As Object, numero As String)
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' First throws if no row has that number, so a missing document stops the test here.
        Dim r = griglia.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells(3).Value & "" = numero)
        griglia.CurrentCell = r.Cells(1)
        ' OnCellClick is protected, so it is invoked through reflection to raise CellClick as a
        ' real click would; changing CurrentCell alone does not raise it.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(griglia, New Object() {New DataGridViewCellEventArgs(1, r.Index)})
    End Sub

    Public Sub CercaConIFiltri()
        Dim f = Prepara()
        Verifica(Cerca(f) = "101,102,103", "tutti: " & Elenco(f))
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' Values are compared as the grid formats them: the date as dd/MM/yyyy, and the amount
        ' with a comma and two decimals, so 10.5 shows as "10,50". Column 6 holds the state text
        ' and column 8 the protocol.
        Verifica(griglia(2, 0).Value = "10/06/2025" AndAlso griglia(5, 0).Value = "10,50" AndAlso griglia(6, 0).Value = "Da Inoltrare" AndAlso griglia(6, 2).Value = "Inoltrato" AndAlso griglia(8, 2).Value = "P103", "colonne")
        Campo(f, "CheckBox14").Checked = False
        ' With CheckBox14 cleared, only 103, the row with Inviato 1, remains.
        Verifica(Cerca(f) = "103", "solo inoltrati")
        Campo(f, "CheckBox14").Checked = True
        Campo(f, "CheckBox42").Checked = True
        Campo(f, "TextBox52").Text = CFErrato
        Verifica(Cerca(f) = "102", "una tessera")
        Campo(f, "CheckBox42").Checked = False
        Campo(f, "CheckBox43").Checked = True
        Verifica(Cerca(f) = "102", "codici fiscali errati")
        Campo(f, "CheckBox43").Checked = False
        Campo(f, "RadioButton13").Checked = True
        Campo(f, "NumericUpDown4").Value = 2026
        ' Year 2026 keeps 102 (3 Feb) and 103 (4 Feb) and drops 101 from 2025.
        Verifica(Cerca(f) = "102,103", "anno 2026")
        Campo(f, "RadioButton12").Checked = True
        Campo(f, "DateTimePicker4").Value = New Date(2026, 2, 1)
        Campo(f, "DateTimePicker7").Value = New Date(2026, 2, 3)
        ' The range 1 to 3 Feb 2026 keeps 102, dated on its last day, and drops 103 on 4 Feb, so
        ' the end date counts as included.
        Verifica(Cerca(f) = "102", "periodo")
        Campo(f, "RadioButton14").Checked = True
        Campo(f, "CheckBox20").Checked = True
        Campo(f, "TextBox67").Text = "001"
        ' Device 001 matches 101 and 103; 102 is on 002.
        Verifica(Cerca(f) = "101,103", "dispositivo")
        Campo(f, "CheckBox33").Checked = True
        Campo(f, "NumericUpDown7").Value = 30D
        ' Adding the total 30 leaves only 103, whose TotaleLMN is 30.
        Verifica(Cerca(f) = "103", "dispositivo e totale")
        Campo(f, "CheckBox20").Checked = False
        Campo(f, "CheckBox33").Checked = False
        Campo(f, "CheckBox19").Checked = True
        Campo(f, "TextBox64").Text = "101"
        Verifica(Cerca(f) = "101", "numero")
    End Sub

    Public Sub SelezionaEModifica()
        Dim f = Prepara()
        Cerca(f)
        ClicRiga(f, "101")
        Verifica(Campo(f, "TextBox56").Text = "Da Inoltrare" AndAlso Campo(f, "TextBox63").Text = CFValido AndAlso Campo(f, "TextBox66").Text = "001", "campi della riga")
        Campo(f, "TextBox65").Text = "201"
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button37")
        ' The edited number appears in first place, so the grid is reloaded from the table after
        ' the update.
        Verifica(Elenco(f) = "201,102,103", "modificato: " & Elenco(f))
        ' Un documento inoltrato non si modifica.
        ClicRiga(f, "103")
        Campo(f, "TextBox65").Text = "301"
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button37")
        Verifica(Messaggi.Any(Function(m) m.Contains("Non è possibile modificare un documento già trasmesso")), "rifiuto")
        ' Exactly one row still has number 103, so the refused edit wrote nothing.
        Verifica(Sql("SELECT ID FROM StoricoTempNettuna3000 WHERE NumeroDocumento='103'").Count = 1, "inoltrato invariato")
    End Sub

    Public Sub EliminaUnoETuttiDaInoltrare()
        Dim f = Prepara()
        Cerca(f)
        ClicRiga(f, "102")
        ' Deleting one document asks for confirmation twice, so two Yes answers are queued before
        ' the click.
        Risposte.Enqueue(DialogResult.Yes)
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button38")
        Verifica(Elenco(f) = "101,103", "eliminato 102")
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button51")
        ' One Yes on Button51 removes every row still to be forwarded, and only the forwarded 103
        ' is left in the table.
        Verifica(Elenco(f) = "103" AndAlso Sql("SELECT ID FROM StoricoTempNettuna3000").Count = 1, "resta solo l'inoltrato")
    End Sub

    Public Sub ImpostaStatoDispositivoENumerazione()
        Dim f = Prepara()
        Cerca(f)
        Campo(f, "TextBox75").Text = "009"
        Clicca(f, "Button50")
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' Column 4 is the device. Only rows to be forwarded take 009: rows 0 and 1 change, and row
        ' 2 (103) keeps 001.
        Verifica(griglia(4, 0).Value = "009" AndAlso griglia(4, 1).Value = "009" AndAlso griglia(4, 2).Value = "001", "dispositivo sulle righe da inoltrare")
        Campo(f, "TextBox82").Text = "A"
        Clicca(f, "Button63")
        Clicca(f, "Button65")
        ' "A" is added before and after the number of each row still to be forwarded, so 101
        ' becomes A101A, while 103 is skipped.
        Verifica(Elenco(f) = "A101A,A102A,103", "prefisso e suffisso: " & Elenco(f))
        Clicca(f, "Button66")
        ' Button66 strips the text again and gives back the plain numbers.
        Verifica(Elenco(f) = "101,102,103", "rimosso: " & Elenco(f))
        ClicRiga(f, "101")
        Campo(f, "RadioButton22").Checked = True
        Clicca(f, "Button29")
        Verifica(griglia(6, 0).Value = "Inoltrato", "stato impostato")
        ' Un documento con protocollo non cambia stato.
        ClicRiga(f, "103")
        Campo(f, "RadioButton23").Checked = True
        Clicca(f, "Button29")
        ' 103 has a protocol, so the change of state is refused with a message and its state text
        ' stays "Inoltrato".
        Verifica(griglia(6, 2).Value = "Inoltrato" AndAlso Messaggi.Any(Function(m) m.Contains("già trasmesso")), "inoltrato invariato")
    End Sub

    Public Sub CassaPredefinitaDopoIlRiavvio()
        ' The current cash register name is saved and written back only after the second form has
        ' read it, so the change reaches g without carrying into later tests.
        Dim prima = Sql("SELECT NomeCassa FROM OpzioniCassa")(0)(0)
        Dim f = NuovoForm()
        Campo(f, "RadioButton89").Checked = True
        Clicca(f, "Button31")
        f.Close()
        Attendi(200)
        Dim g = NuovoForm()
        Sql("UPDATE OpzioniCassa SET NomeCassa=?", prima)
        ' After the restart RadioButton89 is checked again and TabCassa names the Spot MCT table,
        ' so Button31's choice was stored and reloaded at start-up.
        Verifica(Campo(g, "RadioButton89").Checked AndAlso Campo(g, "TabCassa") = "StoricoTempSpotMCT", "Spot MCT ripristinata")
    End Sub
End Class
