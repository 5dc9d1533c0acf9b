Imports System.Reflection

''' <summary>
''' TabPage11, inoltro dall'elenco del registratore di cassa contro il sostituto stubs/SistemaTS:
''' invio di una riga e di tutte, cancellazione, esiti (CSV) e ricevute PDF di una riga e di tutte,
''' rifiuti. Le righe sono importate da un file o inserite come le scrive un'importazione.
''' </summary>
Public Class InoltroTests
    ''' <summary>
    ''' CFValido and CFErrato differ only in the last character. In EsitiDiUnaRigaEDiTutte the first
    ''' is expected to get outcome 000 and the second E08.
    ''' </summary>
    Private Const CFValido As String = "RSSMRA80A01H501U"
    Private Const CFErrato As String = "RSSMRA80A01H501X"
    ''' <summary>
    ''' Declared WithEvents so that Chiusore_Tick can handle it. The timer is created by the first
    ''' call to Cartella and then ticks every 50 ms for the rest of the instance's life.
    ''' </summary>
    Private WithEvents Chiusore As Timer

    ''' <summary>Dati del proprietario validi per il sostituto, come in WebTests.</summary>
    Private Sub Proprietario(f As Object)
        Imposta(f, "CodFiscP", "BNCGNN75C12F205V")
        Imposta(f, "PivaP", "01234567897")
        Imposta(f, "UsernameP", "utente")
        Imposta(f, "PasswordP", "password")
        Imposta(f, "PinCodeP", "1234567890")
    End Sub

    ''' <summary>Il form sulla cassa Nettuna 3000 con i documenti indicati (numero, codice fiscale), da inoltrare.</summary>
    Private Function Prepara(ParamArray documenti()() As String) As Object
        ' Each call empties StoricoTempNettuna3000 and the CANCELLAZIONE rows of that cash
        ' register. Row counts, protocols and deletions in a test therefore see only the documents
        ' passed to that call.
        Dim f = NuovoForm()
        Sql("DELETE FROM StoricoTempNettuna3000")
        Sql("DELETE FROM CANCELLAZIONE WHERE Cassa='StoricoTempNettuna3000'")
        For Each d In documenti
            ' Each document is a pair of number and fiscal code, so d(1) fills CodiceFiscale and
            ' d(0) fills NumeroDocumento, following the order of the ? parameters. Rows start
            ' unsent (Inviato=0), with an empty protocol and outcome, a 12.5 total and a fixed
            ' emission date.
            Sql("INSERT INTO StoricoTempNettuna3000 (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo, CodEsito) VALUES (?,?,'001',?,12.5,0,'01/01/1900','','')", d(1), d(0), New Date(2026, 3, 5))
        Next
        ' Owner data and both radio buttons are set before Button25 loads the list. Later tests
        ' click Button25 again after changing the table by SQL, so the grid shows those changes.
        Proprietario(f)
        Campo(f, "RadioButton37").Checked = True
        Campo(f, "RadioButton14").Checked = True
        Clicca(f, "Button25")
        Return f
    End Function

    ''' <summary>Le colonne indicate di ogni riga dell'elenco, "|" fra le colonne e "," fra le righe.</summary>
    Private Function Elenco(f As Object, ParamArray colonne() As Integer) As String
        ' Each cell is joined with & "", so a Nothing value becomes an empty string. For two rows
        ' and columns 6 and 8 the result looks like "Inoltrato|P1,Inoltrato|P2", which callers
        ' split on ",".
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        Return String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", colonne.Select(Function(c) r.Cells(c).Value & ""))))
    End Function

    ''' <summary>
    ''' Finds the row whose column 3 holds the document number and makes its column 1 current. It
    ''' then raises the grid's protected OnCellClick by reflection, so the form's CellClick handler
    ''' runs as it would on a real click.
    ''' </summary>
    Private Sub ClicRiga(f As Object, numero As String)
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' First throws when no row has that number, so a missing document fails the test at this
        ' point.
        Dim r = griglia.Rows.Cast(Of DataGridViewRow).First(Function(x) x.Cells(3).Value & "" = numero)
        griglia.CurrentCell = r.Cells(1)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(griglia, New Object() {New DataGridViewCellEventArgs(1, r.Index)})
    End Sub

    ''' <summary>INVIA TUTTI (Button23) e attesa della fine del lavoro in BackgroundWorker2.</summary>
    Private Sub InviaTutti(f As Object)
        Clicca(f, "Button23")
        ' The wait needs both the final message and BackgroundWorker2 no longer busy. Because of
        ' that, later checks read the grid and the database only after the worker has finished.
        ' The second argument carries the messages seen so far, for the failure text.
        AttendiChe(Function() Messaggi.Any(Function(m) m.StartsWith("Invio Terminato!")) AndAlso Not Campo(f, "BackgroundWorker2").IsBusy, "invio di tutti: " & String.Join(" | ", Messaggi))
    End Sub

    ''' <summary>Cartella delle ricevute, vuota, scelta in FolderBrowserDialog2 (il dialogo viene confermato).</summary>
    Private Function Cartella(f As Object) As String
        ' The folder is deleted and created again on every call. A later count of its files
        ' therefore sees only the PDFs written by the current test.
        Dim percorso = Path.Combine(Path.GetTempPath(), "ricevute_inoltro")
        If Directory.Exists(percorso) Then Directory.Delete(percorso, True)
        Directory.CreateDirectory(percorso)
        ' SelectedPath is set in advance, so when Chiusore accepts the folder dialog, the dialog
        ' returns this folder.
        Campo(f, "FolderBrowserDialog2").SelectedPath = percorso
        ' The timer is created only once per instance, and later calls reuse the running timer.
        If Chiusore Is Nothing Then
            Chiusore = New Timer With {.Interval = 50}
            Chiusore.Start()
        End If
        Return percorso
    End Function

    Private Sub Chiusore_Tick(sender As Object, e As EventArgs) Handles Chiusore.Tick
        ' A Windows Forms timer ticks on the UI thread, and it keeps ticking while a modal
        ' dialog's loop runs. ToList copies OpenForms first, so a click that closes a form does
        ' not change the collection being enumerated.
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim nome = finestra.GetType().Name
            If nome = "DialogForm" Then finestra.AcceptButton.PerformClick()
        Next
    End Sub

    Public Sub ImportaEInoltraUnaRiga()
        Dim f = NuovoForm()
        Proprietario(f)
        Campo(f, "RadioButton39").Checked = True
        ' After RadioButton39 is set, the table named by the form's TabCassa value is emptied. The
        ' import count "Inseriti  : 1" then refers only to this file.
        Sql("DELETE FROM " & Campo(f, "TabCassa"))
        Dim file = Path.Combine(Path.GetTempPath(), "inoltro.txt")
        ' In the receipt text, the line with N.SCONTR.FISCALE gives document number 42, and the
        ' TOTALE line gives 12,50 with a decimal comma. Both values are checked after the row is
        ' selected.
        IO.File.WriteAllLines(file, {"MATR. 72IDB001234", Space(18) & "EURO", "N.SCONTR.FISCALE    42", "05-03-2025 10:30", "C.F. " & CFValido, "TOTALE EURO       12,50"})
        Campo(f, "TextBox50").Text = file
        Clicca(f, "Button24")
        ' The check waits for the insert count and also for BackgroundWorker1 to stop, so the rows
        ' are in the table before Button25 reloads the list.
        AttendiChe(Function() Messaggi.Any(Function(m) m.Contains("Inseriti  : 1")) AndAlso Not Campo(f, "BackgroundWorker1").IsBusy, "importazione: " & String.Join(" | ", Messaggi))
        Campo(f, "RadioButton14").Checked = True
        Clicca(f, "Button25")
        ClicRiga(f, "42")
        ' Clicking the row fills TextBox53 with the row's XML (operation I, document 42) and
        ' TextBox51 with the receipt preview.
        Verifica(Campo(f, "TextBox53").Text.Contains("<flagOperazione>I</flagOperazione>") AndAlso Campo(f, "TextBox53").Text.Contains("<numDocumento>42</numDocumento>"), "XML della riga: " & Campo(f, "TextBox53").Text)
        Verifica(Campo(f, "TextBox51").Text.Contains("C. F. " & CFValido) AndAlso Campo(f, "TextBox51").Text.Contains("12,50"), "ricevuta della riga: " & Campo(f, "TextBox51").Text)
        Clicca(f, "Button64")
        Dim riga = Elenco(f, 6, 8, 9)
        ' The Like pattern needs the status Inoltrato, a protocol that starts with a digit, and an
        ' outcome still marked Da Richiedere. The protocol, which is the second field, must also
        ' follow "PROT." in a message. For example, "Inoltrato|123|Da Richiedere" gives 123.
        Verifica(riga Like "Inoltrato|#*|Da Richiedere" AndAlso Messaggi.Any(Function(m) m.Contains("PROT." & riga.Split("|"c)(1))), "riga inoltrata: " & riga & " / " & String.Join(" | ", Messaggi))
        ' Column 7, the operation date, must show today's date in dd/MM/yyyy form after the send.
        Verifica(Elenco(f, 7) = Date.Today.ToString("dd/MM/yyyy"), "data dell'operazione")
    End Sub

    Public Sub InoltraTutteLeRighe()
        ' Both documents use the valid code. After the batch, both rows must read Inoltrato with a
        ' protocol that starts with a digit, and the two protocols must differ.
        Dim f = Prepara({"1", CFValido}, {"2", CFValido})
        InviaTutti(f)
        Verifica(Messaggi.Contains("Invio Terminato! Documenti Inoltrati: 2"), String.Join(" | ", Messaggi))
        Dim righe = Elenco(f, 6, 8).Split(","c)
        Verifica(righe.Length = 2 AndAlso righe.All(Function(r) r Like "Inoltrato|#*") AndAlso righe(0) <> righe(1), "protocolli: " & String.Join(",", righe))
    End Sub

    Public Sub CancellaUnaRigaInoltrata()
        Dim f = Prepara({"3", CFValido})
        ' The row is marked as sent with protocol 12345 directly in the table, and Button25
        ' reloads the list. The deletion therefore works on a forwarded document without a real
        ' send first.
        Sql("UPDATE StoricoTempNettuna3000 SET Inviato=1, Protocollo='12345'")
        Clicca(f, "Button25")
        ClicRiga(f, "3")
        ' Yes is queued in Risposte before Button52, so it is ready for the confirmation that the
        ' deletion asks for.
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button52")
        Dim canc = Sql("SELECT VecchioProtocollo, Protocollo, CodEsito FROM CANCELLAZIONE WHERE Cassa='StoricoTempNettuna3000'")
        ' Exactly one CANCELLAZIONE row is expected. It must hold the old protocol 12345, a new
        ' protocol that starts with a digit, and an outcome still to be requested.
        Verifica(canc.Count = 1 AndAlso canc(0)(0) = "12345" AndAlso canc(0)(1) Like "#*" AndAlso canc(0)(2) = "Da Richiedere", "riga di CANCELLAZIONE: " & String.Join(" | ", Messaggi))
        Verifica(Campo(f, "TextBox53").Text.Contains("<flagOperazione>C</flagOperazione>"), "XML di cancellazione")
        ' With CheckBox35 checked, the reloaded list must show number 3, the type CANCELLAZIONE
        ' and the new protocol instead of 12345.
        Campo(f, "CheckBox35").Checked = True
        Clicca(f, "Button25")
        Verifica(Elenco(f, 3, 6, 8) = "3|CANCELLAZIONE|" & canc(0)(1), "elenco delle cancellazioni: " & Elenco(f, 3, 6, 8))
        ' L'esito della cancellazione di un documento valido.
        ClicRiga(f, "3")
        ' Button30 requests the outcome of the selected deletion and writes the code into
        ' TextBox58.
        Clicca(f, "Button30")
        Verifica(Campo(f, "TextBox58").Text = "000", "esito della cancellazione: " & Campo(f, "TextBox58").Text)
    End Sub

    Public Sub EsitiDiUnaRigaEDiTutte()
        ' Document 5 uses CFErrato. The batch outcome request is therefore expected to give E08
        ' for it and 000 for document 4.
        Dim f = Prepara({"4", CFValido}, {"5", CFErrato})
        InviaTutti(f)
        ' Tutte, senza riga scelta e con il CodER lasciato da un invio singolo.
        Imposta(f, "CodER", "000")
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button68")
        Verifica(Elenco(f, 3, 9) = "4|000,5|E08", "esiti di tutte: " & Elenco(f, 3, 9))
        ' Una riga: lo stesso protocollo chiesto di nuovo, quando il suo .csv c'è già.
        Sql("UPDATE StoricoTempNettuna3000 SET CodEsito='Da Richiedere' WHERE NumeroDocumento='4'")
        Clicca(f, "Button25")
        ClicRiga(f, "4")
        ' TextBox58 holds the code and TextBox57 its wording, and the code 000 must read Controllo
        ' Superato.
        Clicca(f, "Button30")
        Verifica(Campo(f, "TextBox58").Text = "000" AndAlso Campo(f, "TextBox57").Text = "Controllo Superato", "esito di una riga: " & Campo(f, "TextBox58").Text)
        ' Clicking row 5 without Button30 shows its stored outcome, NON Accolto, in words without
        ' a new request.
        ClicRiga(f, "5")
        Verifica(Campo(f, "TextBox57").Text = "NON Accolto", "esito in parole: " & Campo(f, "TextBox57").Text)
    End Sub

    Public Sub RicevutePdfDiUnaRigaEDiTutte()
        Dim f = Prepara({"6", CFValido}, {"7", CFValido})
        InviaTutti(f)
        ' Me. is needed because the local variable cartella has the same name as the helper, and
        ' VB names ignore case.
        Dim cartella = Me.Cartella(f)
        ' The protocols are read in grid order. The test relies on the grid listing document 6
        ' first, so protocolli(0) is document 6 and protocolli(1) is document 7.
        Dim protocolli = Elenco(f, 8).Split(","c)
        ClicRiga(f, "6")
        Clicca(f, "Button27")
        ' After the single-row request, the folder must hold only one file, Esito_<protocol>.pdf,
        ' for document 6.
        Verifica(IO.File.Exists(Path.Combine(cartella, "Esito_" & protocolli(0) & ".pdf")) AndAlso Directory.GetFiles(cartella).Length = 1, "PDF di una riga: " & String.Join(" | ", Messaggi))
        Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button67")
        ' After Button67, document 7's PDF must exist. The last message must count one ready PDF
        ' and none not ready, even though both documents were sent.
        Verifica(IO.File.Exists(Path.Combine(cartella, "Esito_" & protocolli(1) & ".pdf")) AndAlso Messaggi.Last() = "Operazione completata! PDF pronti:1 - NON pronti:0", "PDF di tutte: " & String.Join(" | ", Messaggi))
    End Sub

    Public Sub RifiutiSenzaRigaOSenzaInoltro()
        Dim f = Prepara({"8", CFValido})
        ' Button64 is clicked before any row is selected, so the send is refused.
        Clicca(f, "Button64")
        Verifica(Messaggi.Contains("Nessun Documento Selezionato!"), "inoltro senza riga: " & String.Join(" | ", Messaggi))
        ClicRiga(f, "8")
        ' Row 8 was never sent, so the deletion request is refused.
        Clicca(f, "Button52")
        Verifica(Messaggi.Contains("Attenzione! Il documento selezionato non è stato ancora inoltrato!"), "cancellazione di una riga da inoltrare")
        Clicca(f, "Button26")
        Verifica(Messaggi.Contains("Nella Versione DEMO non è consentito Procedere all'esportazione."), "esportazione in DEMO")
        ' The row status still reads Da Inoltrare, so none of the three refused actions changed
        ' it.
        Verifica(Elenco(f, 6) = "Da Inoltrare", "nulla inviato")
    End Sub
End Class
