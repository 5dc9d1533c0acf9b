''' <summary>
''' TabPage2 "Trasmissione Singolo Documento": righe, anteprime, invio al sostituto del Sistema TS e
''' registrazione dell'operazione. L'invio richiede stubs/SistemaTS in esecuzione.
''' </summary>
Public Class SingoloTests
    Private Const CF As String = "RSSMRA80A01H501U"

    ''' <summary>Compila il documento e aggiunge due righe con il pulsante del tab.</summary>
    Private Sub Compila(f As Object, numero As String)
        ' Dati del proprietario accettati dal sostituto del Sistema TS.
        Imposta(f, "CodFiscP", "BNCGNN75C12F205V")
        Imposta(f, "PivaP", "01234567897")
        Imposta(f, "UsernameP", "utente")
        Imposta(f, "PasswordP", "password")
        Imposta(f, "PinCodeP", "1234567890")
        ' TextBox20 takes the fiscal code, TextBox21 the device number and TextBox23 the document
        ' number.
        Campo(f, "TextBox20").Text = CF
        Campo(f, "TextBox21").Text = "123"
        Campo(f, "TextBox23").Text = numero
        Campo(f, "DateTimePicker1").Value = New Date(2026, 3, 5)
        Campo(f, "DateTimePicker3").Value = New Date(2026, 3, 5)
        ' The two rows are 2 × 12,50 (AD) and 1 × 3,00 (AA), for a total of 28,00.
        Riga(f, "Occhiali", 2, 12.5D, "AD")
        Riga(f, "Custodia", 1, 3D, "AA")
    End Sub

    ''' <summary>
    ''' Sets the description, quantity, price and type fields, then clicks Button1 to add them as
    ''' one row.
    ''' </summary>
    Private Sub Riga(f As Object, descrizione As String, quantita As Decimal, prezzo As Decimal, tipo As String)
        Campo(f, "TextBox1").Text = descrizione
        Campo(f, "NumericUpDown1").Value = quantita
        Campo(f, "NumericUpDown2").Value = prezzo
        Campo(f, "TextBox2").Text = tipo
        Clicca(f, "Button1")
    End Sub

    Private Function Conta(testo As String, parte As String) As Integer
        ' Counts non-overlapping matches from the length lost when they are removed. For example,
        ' "ab" in "xabab" gives lengths 5 and 1, so (5 - 1) \ 2 = 2. An empty part makes the
        ' integer division by zero throw.
        Return (testo.Length - testo.Replace(parte, "").Length) \ parte.Length
    End Function

    ''' <summary>Ultimo esito registrato: ID e protocollo.</summary>
    Private Function UltimoEsito() As Object()
        Dim righe = Sql("SELECT ID, Protocollo FROM SistemaTSEsito ORDER BY ID DESC")
        ' Rows come newest first. With no rows, ID 0 and an empty protocol are returned, so
        ' callers can still compare them.
        Return If(righe.Count = 0, New Object() {0, ""}, righe(0))
    End Function

    Public Sub InserisceRigheEMostraAnteprime()
        Dim f = NuovoForm()
        Compila(f, "501")
        Dim xml As String = Campo(f, "TextBox8").Text
        ' Quantity 2 becomes two separate 12.50 entries next to one 3.00 entry, and the XML uses a
        ' decimal point.
        Verifica(Conta(xml, "<importo>12.50</importo>") = 2 AndAlso Conta(xml, "<importo>3.00</importo>") = 1, "una voce per unità, importi col punto: " & xml)
        ' The plain fiscal code must not appear in the XML, yet cfCittadino must not be empty.
        Verifica(xml.Contains("<cfCittadino>") AndAlso Not xml.Contains(CF) AndAlso Not xml.Contains("<cfCittadino></cfCittadino>"), "codice fiscale cifrato")
        Verifica(xml.Contains("<dataEmissione>2026-03-05</dataEmissione>") AndAlso xml.Contains("<flagOperazione>I</flagOperazione>"), "data e operazione I")
        Dim scontrino As String = Campo(f, "TextBox10").Text
        ' The preview total is 2 × 12,50 + 3,00 = 28,00, written with a decimal comma.
        Verifica(scontrino.Contains("C. F. " & CF) AndAlso scontrino.Contains("28,00") AndAlso scontrino.Contains("Scontrino n° 501"), "anteprima: " & scontrino)
        ' Rimborso: la scelta dell'operazione aggiorna l'XML; la riga selezionata si toglie.
        Campo(f, "RadioButton3").Checked = True
        Verifica(Campo(f, "TextBox8").Text.Contains("<flagOperazione>R</flagOperazione>") AndAlso Campo(f, "TextBox8").Text.Contains("<idRimborso>"), "operazione R")
        Dim griglia As DataGridView = Campo(f, "DataGridView2")
        ' griglia(1, 1) is column 1 of the second row, the AA row. Removing it drops the only 3.00
        ' entry.
        griglia.CurrentCell = griglia(1, 1)
        Clicca(f, "Button2")
        Verifica(griglia.RowCount = 1 AndAlso Not Campo(f, "TextBox8").Text.Contains("<importo>3.00</importo>"), "riga tolta")
    End Sub

    Public Sub AggiornaAnteprimaEConfermaCF()
        Dim f = NuovoForm()
        Compila(f, "505")
        Campo(f, "TextBox20").Text = "RSSMRA80A01H501X"
        Campo(f, "TextBox23").Text = "506"
        ' Button10 rebuilds both previews from the edited code and number.
        Clicca(f, "Button10")
        Verifica(Campo(f, "TextBox10").Text.Contains("C. F. RSSMRA80A01H501X"), "anteprima con il nuovo codice")
        Verifica(Campo(f, "TextBox8").Text.Contains("<numDocumento>506</numDocumento>"), "XML aggiornato")
        ' Button6 first checks the code ending in X, then the valid one. The two messages must
        ' arrive in that order, and the second check also refreshes the receipt preview.
        Clicca(f, "Button6")
        Campo(f, "TextBox20").Text = CF
        Clicca(f, "Button6")
        AttendiChe(Function() Messaggi.Count >= 2, "due messaggi")
        Verifica(Messaggi(0).EndsWith("Codice Fiscale NON Corretto!") AndAlso Messaggi(1).EndsWith("Codice Fiscale Corretto."), String.Join(" | ", Messaggi))
        Verifica(Campo(f, "TextBox10").Text.Contains("C. F. " & CF), "anteprima aggiornata dalla conferma")
    End Sub

    Public Sub InviaEMemorizza()
        ' Sales row 9101 matches document 502 on device 123 with the same code and date. This lets
        ' the send be tied to it in SistemaTSGestione.
        Sql("INSERT INTO StoricoListaVendite (IDLista, Descrizione, Quantita, Prezzo, DataLista, NumeroCassa, NumScontrino, CH, TesseraSanitaria, TipoSpesa, Cancellato) VALUES (9101, 'Occhiali', 2, 12.5, ?, '123', '502', 'S', ?, 'AD', 0)", New Date(2026, 3, 5), CF)
        Dim f = NuovoForm()
        ' With Nettuna 250 selected and CheckBox41 checked, the send is expected to add the
        ' document to StoricoTempNettuna250.
        Campo(f, "ComboBox5").SelectedItem = "Nettuna 250"
        Campo(f, "CheckBox41").Checked = True
        Compila(f, "502")
        Clicca(f, "Button3")
        ' The newest outcome row gives the ID and the protocol that the three following checks
        ' look for.
        Dim esito = UltimoEsito()
        Verifica(Messaggi.Any(Function(m) m.Contains("PROT." & esito(1))), "messaggio con il protocollo: " & String.Join(" | ", Messaggi))
        Verifica(Sql("SELECT TipoDiOperazione FROM SistemaTSGestione WHERE IDEsito=? AND IDDocumento=9101", esito(0)).Count = 1, "operazione registrata sullo scontrino")
        Verifica(Sql("SELECT ID FROM StoricoTempNettuna250 WHERE Protocollo=? AND NumeroDocumento='502'", esito(1)).Count = 1, "documento nell'elenco della cassa")
        ' After a successful send, the fiscal code box and the rows must be cleared.
        Verifica(Campo(f, "TextBox20").Text = "" AndAlso Campo(f, "DataGridView2").RowCount = 0, "tab ripulito")
        ' L'elenco di TabPage3 mostra lo scontrino con il protocollo.
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton6").Checked = True
        Clicca(f, "Button11")
        Dim elenco As DataGridView = Campo(f, "DataGridView1")
        Verifica(elenco.Rows.Cast(Of DataGridViewRow).Any(Function(r) r.Cells(7).Value & "" = "9101" AndAlso r.Cells(6).Value & "" = esito(1)), "riga in TabPage3")
    End Sub

    Public Sub InviaVariazioneEMostraRighe()
        ' Leftovers for 9102 are deleted first, so the count of exactly two operations holds when
        ' the test runs again.
        Sql("DELETE FROM StoricoListaVendite WHERE IDLista=9102")
        Sql("DELETE FROM SistemaTSGestione WHERE IDDocumento=9102")
        Sql("INSERT INTO StoricoListaVendite (IDLista, Descrizione, Quantita, Prezzo, DataLista, NumeroCassa, NumScontrino, CH, TesseraSanitaria, TipoSpesa, Cancellato) VALUES (9102, 'Occhiali', 2, 12.5, ?, '123', '507', 'S', ?, 'AD', 0)", New Date(2026, 3, 5), CF)
        Dim f = NuovoForm()
        Compila(f, "507")
        Clicca(f, "Button3")
        ' The first send cleared the tab, so Compila adds both rows again. The second row is then
        ' renamed Lenti, and RadioButton2 makes the second send the Variazione listed later.
        Compila(f, "507")
        Dim griglia As DataGridView = Campo(f, "DataGridView2")
        griglia(1, 1).Value = "Lenti"
        Campo(f, "RadioButton2").Checked = True
        Clicca(f, "Button3")
        Verifica(Sql("SELECT TipoDiOperazione FROM SistemaTSGestione WHERE IDDocumento=9102").Count = 2, "due operazioni: " & String.Join(" | ", Messaggi))
        Campo(f, "RadioButton9").Checked = True
        Campo(f, "RadioButton6").Checked = True
        Clicca(f, "Button11")
        Dim elenco As DataGridView = Campo(f, "DataGridView1")
        Dim righe = elenco.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells(7).Value & "" = "9102").ToList()
        ' The operation names are sorted before joining, so the check does not depend on grid
        ' order.
        Verifica(String.Join(",", righe.Select(Function(r) r.Cells(4).Value & "").OrderBy(Function(o) o)) = "Inserimento,Variazione", "operazioni nell'elenco")
        Dim variazione = righe.First(Function(r) r.Cells(4).Value & "" = "Variazione")
        elenco.CurrentCell = variazione.Cells(1)
        ' Clicking the variation row by reflection fills DataGridView3 with that operation's rows.
        ' They must be the original Occhiali with quantity 2 and the renamed Lenti with quantity
        ' 1.
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(elenco, New Object() {New DataGridViewCellEventArgs(1, variazione.Index)})
        Dim dettaglio As DataGridView = Campo(f, "DataGridView3")
        Dim voci = dettaglio.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value).Trim() & " " & r.Cells(2).Value).ToList()
        Verifica(String.Join(",", voci) = "Occhiali 2,Lenti 1", "righe variate: " & String.Join(",", voci))
    End Sub

    Public Sub InviaRimborso()
        Dim f = NuovoForm()
        Compila(f, "503")
        Campo(f, "RadioButton3").Checked = True
        ' These boxes give the refunded document's details, and the check below finds them by 0077
        ' and 123.
        Campo(f, "TextBox9").Text = "123"
        Campo(f, "TextBox11").Text = "0077"
        Campo(f, "TextBox13").Text = "01234567890"
        Campo(f, "DateTimePicker2").Value = New Date(2026, 3, 1)
        Clicca(f, "Button3")
        Dim esito = UltimoEsito()
        Dim operazione = Sql("SELECT ID FROM SistemaTSGestione WHERE IDEsito=? AND TipoDiOperazione='R'", esito(0))
        Verifica(operazione.Count = 1, "rimborso registrato: " & String.Join(" | ", Messaggi))
        ' Nothing is deleted first, so ">= 1" allows rows with the same numbers left by earlier
        ' runs.
        Verifica(Sql("SELECT ID FROM SistemaTSRimborso WHERE NumDocRimborso='0077' AND NumCassaRimborso='123'").Count >= 1, "documento di rimborso")
    End Sub

    Public Sub RifiutaXMLNonValido()
        Dim f = NuovoForm()
        ' The last outcome ID before the attempt. If it is unchanged afterwards, no send was
        ' recorded.
        Dim prima = UltimoEsito()(0)
        ' Nessuna riga: l'XML non ha voci di spesa e lo schema lo respinge.
        Campo(f, "TextBox20").Text = CF
        Campo(f, "TextBox21").Text = "123"
        Campo(f, "TextBox23").Text = "504"
        Clicca(f, "Button3")
        Verifica(Messaggi.Any(Function(m) m.Contains("File XML non conforme")), "messaggio: " & String.Join(" | ", Messaggi))
        ' The document number 504 must still be in TextBox23, because the tab is left as it was.
        Verifica(UltimoEsito()(0) = prima AndAlso Campo(f, "TextBox23").Text = "504", "nulla inviato, dati lasciati")
    End Sub
End Class
