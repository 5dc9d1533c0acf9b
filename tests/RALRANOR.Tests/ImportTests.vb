''' <summary>
''' Importazione dei file dei registratori di cassa (TabPage11): per ogni modello un file minimo nel
''' suo tracciato, scelto con Sfoglia (Button22, VerificaFile) e importato due volte con Button24 (la
''' seconda non aggiunge nulla); CERCA (Button25) elenca un solo documento, con codice fiscale, data,
''' numero, dispositivo e totale giusti; un documento senza codice fiscale non entra (RCHcsv, RCHGlobe,
''' Big3Touch). I modelli sono raggruppati per forma del lettore.
''' </summary>
Public Class ImportTests
    ''' <summary>
    ''' Fiscal code put into every sample; Importa expects it in the first searched column of the
    ''' single grid row.
    ''' </summary>
    Protected Const CF As String = "RSSMRA80A01H501U"

    ''' <summary>Sfoglia (Button22) sul file indicato; la finestra di scelta viene confermata (Apri) sul percorso.</summary>
    Protected Sub Scegli(f As Object, percorso As String)
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing while Button22 shows a
        ' modal box and can confirm it every 50 ms.
        Dim dialoghi As New Timer With {.Interval = 50}
        AddHandler dialoghi.Tick, Sub()
                                      ' The forms are copied with ToList before clicking, because
                                      ' accepting a dialog closes it and would change OpenForms
                                      ' during the loop.
                                      For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "DialogForm").ToList()
                                          d.AcceptButton.PerformClick()
                                      Next
                                  End Sub
        dialoghi.Start()
        Try
            ' The path goes into OpenFileDialog3 before Button22 runs, so the browse step works on
            ' this file.
            CType(Campo(f, "OpenFileDialog3"), OpenFileDialog).FileName = percorso
            Clicca(f, "Button22")
        Finally
            ' Disposing in Finally stops the timer even if Button22 throws, so no later dialog is
            ' confirmed by accident.
            dialoghi.Dispose()
        End Try
    End Sub

    Protected Function Scrivi(estensione As String, righe() As String, Optional utf16 As Boolean = False) As String
        ' The name is fixed to cassa plus the extension, so each call overwrites the previous
        ' sample; the extension is what tells .txt, .csv, .xml and .xls samples apart.
        Dim percorso = Path.Combine(Path.GetTempPath(), "cassa" & estensione)
        ' Every line, the last included, ends with CR LF.
        Dim testo = String.Join(vbCrLf, righe) & vbCrLf
        ' GetBytes adds no byte-order mark, so both the UTF-16 little-endian file and the UTF-8
        ' file start directly with text.
        File.WriteAllBytes(percorso, If(utf16, Text.Encoding.Unicode.GetBytes(testo), Text.Encoding.UTF8.GetBytes(testo)))
        Return percorso
    End Function

    ''' <summary>
    ''' Sceglie il modello, svuota la sua tabella, sceglie il file e lo importa due volte; poi CERCA.
    ''' atteso: "numero|dispositivo|totale" del documento del 05/03/2025 con codice fiscale CF.
    ''' </summary>
    Protected Sub Importa(rb As String, estensione As String, righe() As String, atteso As String, Optional utf16 As Boolean = False)
        ' A new form per call keeps the model choice, path and grid of one import out of the next.
        Dim f = NuovoForm()
        ' The model is chosen first, since FileNonConforme shows that the chosen model decides
        ' which file Sfoglia accepts.
        Campo(f, rb).Checked = True
        ' Empties the table named by the form's TabCassa for this model, so the first run can
        ' expect exactly one insert.
        Sql("DELETE FROM " & Campo(f, "TabCassa"))
        Dim percorso = Scrivi(estensione, righe, utf16)
        Scegli(f, percorso)
        ' Sfoglia must report the file as conforming and leave its path in TextBox50 before any
        ' import starts.
        Verifica(Messaggi.Contains("File conforme al formato.") AndAlso Campo(f, "TextBox50").Text = percorso, "Sfoglia: " & String.Join(" / ", Messaggi))
        Dim riepiloghi As New List(Of String)
        For volta = 1 To 2
            ' Messages are cleared before each run, so the summary found afterwards belongs to
            ' this run.
            Messaggi.Clear()
            ' For RadioButton49 only, a Yes reply is queued before each click.
            If rb = "RadioButton49" Then Risposte.Enqueue(DialogResult.Yes)
            Clicca(f, "Button24")
            ' The import runs on BackgroundWorker1, so the test waits both for the summary message
            ' and for the worker to be idle.
            AttendiChe(Function() Messaggi.Any(Function(m) m.Contains("Inseriti  : ")) AndAlso Not Campo(f, "BackgroundWorker1").IsBusy, "importazione " & volta & ": " & String.Join(" / ", Messaggi))
            riepiloghi.Add(Messaggi.First(Function(m) m.Contains("Inseriti  : ")))
        Next
        ' The CR LF after the count keeps Inseriti : 1 from matching 10 or 12. The second run must
        ' insert 0, and its summary must end with a count of 1.
        Verifica(riepiloghi(0).Contains("Inseriti  : 1" & vbCrLf) AndAlso riepiloghi(1).Contains("Inseriti  : 0" & vbCrLf) AndAlso riepiloghi(1).EndsWith(" : 1"), String.Join(" / ", riepiloghi))
        ' RadioButton14 is checked before CERCA (Button25) fills DataGridView6.
        Campo(f, "RadioButton14").Checked = True
        Clicca(f, "Button25")
        Dim griglia As DataGridView = Campo(f, "DataGridView6")
        ' Cells 1 to 5 of each row are joined with | and rows with commas. & "" turns an empty
        ' cell into an empty string, so any extra row or blank field shows in the compared text.
        Dim elenco = String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", Enumerable.Range(1, 5).Select(Function(c) r.Cells(c).Value & ""))))
        ' Exactly one row must match; for the usual sample it reads CF, the date, then
        ' 42|123|12,50.
        Verifica(elenco = CF & "|05/03/2025|" & atteso, elenco)
    End Sub

    ''' <summary>
    ''' Un file di un altro modello viene rifiutato da VerificaFile con il suo messaggio: il modello
    ''' scelto dopo ha sostituito i marcatori del precedente, e il percorso viene svuotato.
    ''' </summary>
    Public Sub FileNonConforme()
        Dim f = NuovoForm()
        ' RadioButton52 is checked and then replaced by RadioButton50, so the sample below, the
        ' same one used with RadioButton52, no longer matches the chosen model.
        Campo(f, "RadioButton52").Checked = True
        Campo(f, "RadioButton50").Checked = True
        Scegli(f, Scrivi(".txt", {"##  TN 72MEY000123", Space(43) & "EURO", "05/03/2025 10:30", "SCONTRINO FISCALE     000042", "C.F.: " & CF, "TOTALE               12,50"}))
        ' The rejection message must start with its prefix, and TextBox50 must be left empty.
        Verifica(Messaggi.Any(Function(m) m.StartsWith("File non conforme al formato.")) AndAlso Campo(f, "TextBox50").Text = "", String.Join(" / ", Messaggi))
    End Sub

    ' Forma A: lettura riga per riga (intestazione EURO o DOCUMENTO COMMERCIALE, campi, inserimento).

    Public Sub NettunaJetTXT()
        ' Receipt number 42 comes after spaces without leading zeros; device 234 matches the end
        ' of the MATR. value.
        Importa("RadioButton39", ".txt", {"MATR. 72IDB001234", _
            Space(18) & "EURO", _
            "N.SCONTR.FISCALE    42", _
            "05-03-2025 10:30", _
            "C.F. " & CF, _
            "TOTALE EURO       12,50"}, "42|234|12,50")
    End Sub

    ''' <summary>Nettuna 7000 Plus, CSV: righe sommate per scontrino; una riga di sei campi viene saltata.</summary>
    Public Sub Nettuna7000Plus()
        ' 5.00 and 7.50 for receipt 42 sum to 12,50; the last row has six fields and no fiscal
        ' code, and leaving it out keeps the total at 12,50.
        Importa("RadioButton48", ".csv", {"Matricola;Prezzo;Descrizione;Codice Fiscale;Data;Ora;Num.Scontrino", _
            "72000123;5.00;FARMACO;" & CF & ";05/03/2025;10:30;42", _
            "72000123;7.50;VISITA;" & CF & ";05/03/2025;10:30;42", _
            "72000123;12.50;TOTALE;;05/03/2025;10:30"}, "42|123|12,50")
    End Sub

    Public Sub SystemConnectionEleganceP8V()
        ' Header and total words are run together here, DOCUMENTOCOMMERCIALE and
        ' TOTALECOMPLESSIVO; 0001-0042 is expected as 42 and the device as 345.
        Importa("RadioButton49", ".txt", {"MATR. 99MEY012345", _
            "DOCUMENTOCOMMERCIALE", _
            "05/03/2025 10:30", _
            "DOCUMENTO N. 0001-0042", _
            "C.F. CLIENTE " & CF, _
            "TOTALECOMPLESSIVO 12,50"}, "42|345|12,50")
    End Sub

    Public Sub DitronRS40EJ()
        ' No operator line sits between EURO and the SCONTR. FISCALE line.
        Importa("RadioButton50", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "SCONTR. FISCALE N. 0042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub DitronMikroPOSEJ()
        ' The five-digit 00042 must still give 42.
        Importa("RadioButton67", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OPER. 1", _
            "SCONTR. FISCALE N. 00042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub DitronRS400()
        ' The number 0042 comes before SCO.FISC. on the date line.
        Importa("RadioButton81", ".txt", {"     DITRON  LK 72000123", _
            Space(26) & "EURO", _
            "05-03-2025 10:30" & Space(10) & "0042 SCO.FISC.", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub RCHGlobe()
        ' Two receipts share one file; 41 has no fiscal code, and the first run's Inseriti : 1
        ' shows that only receipt 42 was stored.
        Importa("RadioButton51", ".txt", {Space(28) & "EURO", _
            "NR.0041  05/03/2025 10:20", _
            "TOTALE lmn          5,00", _
            Space(28) & "EURO", _
            "NR.0042  05/03/2025 10:30", _
            "C.F. " & CF, _
            "TOTALE lmn" & Space(10) & "12,50", _
            "*** RCH GLOBE   123 ***"}, "42|123|12,50")
    End Sub

    Public Sub RCHGlobeFatture()
        ' An invoice instead of a receipt: number 7 comes from FATTURA N. and the fiscal code
        ' follows C.FISC.; with no device in the file the expected device is 1.
        Importa("RadioButton51", ".txt", {Space(28) & "EURO", _
            "FATTURA N. 7", _
            "05/03/2025 10:30", _
            "C.FISC. " & CF, _
            "TOTALE lmn" & Space(10) & "122,00"}, "7|1|122,00")
    End Sub

    Public Sub RCHTILL()
        ' The last argument makes Scrivi write this file as UTF-16.
        Importa("RadioButton57", ".txt", {Space(28) & "EURO", _
            "NR.0042  05/03/2025 10:30", _
            "C.F. " & CF, _
            "TOTALE lmn" & Space(10) & "12,50", _
            "*** RCH TILL    123 ***"}, "42|123|12,50", True)
    End Sub

    Public Sub MCTOverTouch()
        ' The number follows date and time on one line, and the device comes from the R8 line.
        Importa("RadioButton60", ".txt", {Space(28) & "EURO", _
            "05/03/25 10:30 NR.0042", _
            "C.F.: " & CF, _
            "TOTALE lmn" & Space(10) & "12,50", _
            Space(19) & "R8 123"}, "42|123|12,50")
    End Sub

    Public Sub HondaRCHR()
        ' Five records, each at most 24 characters, so padding to 24 keeps one record per slot in
        ' the joined form below.
        Dim righe = {Space(20) & "EURO", _
            "C.F. " & CF, _
            "TOTALE lmn 12,50", _
            "SF.0042  05/03/25 10:30", _
            "*** RCH HONDA   123"}
        Importa("RadioButton80", ".txt", righe, "42|123|12,50")
        ' L'esportazione senza a capo: record di 24 caratteri, ognuno seguito da un separatore.
        Importa("RadioButton80", ".txt", {String.Concat(righe.Select(Function(r) r.PadRight(24) & " "))}, "42|123|12,50")
    End Sub

    ''' <summary>
    ''' Number 000042 becomes 42, and serial 72MEY000123 gives device 123.
    ''' </summary>
    Public Sub MicrelecM110()
        Importa("RadioButton52", ".txt", {"##  TN 72MEY000123", _
            Space(43) & "EURO", _
            "05/03/2025 10:30", _
            "SCONTRINO FISCALE     000042", _
            "C.F.: " & CF, _
            "TOTALE" & Space(15) & "12,50"}, "42|123|12,50")
    End Sub

    Public Sub MicrelecMi310()
        ' Same sample as the RadioButton52 test, under another radio button.
        Importa("RadioButton61", ".txt", {"##  TN 72MEY000123", _
            Space(43) & "EURO", _
            "05/03/2025 10:30", _
            "SCONTRINO FISCALE     000042", _
            "C.F.: " & CF, _
            "TOTALE" & Space(15) & "12,50"}, "42|123|12,50")
    End Sub

    Public Sub MIAMIecr3i()
        ' The fiscal code stands on its own line after the CODICE FISCALE CLIENTE label, and the
        ' number follows SF without a dot.
        Importa("RadioButton59", ".txt", {"      IDT MI 72000123", _
            Space(20) & "EURO", _
            "05-03-2025 10:30 SF00042", _
            "CODICE FISCALE CLIENTE", _
            CF, _
            "TOTALE EURO" & Space(10) & "12,50"}, "42|123|12,50")
    End Sub

    Public Sub CustomMax()
        ' The serial ends in X and the total has trailing spaces.
        Importa("RadioButton79", ".txt", {"       CUSTOM  MX 72000123X", _
            Space(28) & "EURO", _
            "05/03/25 10:30 SF." & Space(10) & "0042", _
            "CF." & Space(13) & CF, _
            "TOTALE" & Space(18) & "12,50   "}, "42|123|12,50")
    End Sub

    Public Sub MicrelecHelios()
        ' Like the DOCUMENTO COMMERCIALE sample with time before date in ImportModelliCTests,
        ' minus the payment line.
        Importa("RadioButton92", ".txt", {"DOCUMENTO COMMERCIALE", _
            Space(9) & "## MICRELEC      123", _
            "       10:30  05/03/2025", _
            "DOCUMENTO N." & Space(16) & "0042  ", _
            "C.F. CLIENTE " & CF, _
            "TOTALE COMPLESSIVO     12,50"}, "42|123|12,50")
    End Sub

    Public Sub OlivettiForm200Plus()
        ' DOCUMENTO NUM and TOT.COMPLESSIVO are the labels here; device 234 as for the other MATR.
        ' 72IDB001234 sample.
        Importa("RadioButton93", ".txt", {"MATR. 72IDB001234", _
            " DOCUMENTO COMMERCIALE  ", _
            "05-03-2025 10:30" & Space(9), _
            "DOCUMENTO NUM       0042", _
            "C.F. " & CF, _
            "TOT.COMPLESSIVO      12,50"}, "42|234|12,50")
    End Sub

    Public Sub DTRDCASHRTPLUS()
        ' Same EDM sample as in ImportModelliCTests, under another radio button.
        Importa("RadioButton94", ".txt", {"EDM" & Space(15) & "123", _
            "  DOCUMENTO COMMERCIALE  ", _
            "     DOCUMENTO N. 0001-0042", _
            Space(8) & "05-03-2025 10:30", _
            "NO Cliente" & Space(11), _
            CF, _
            "TOTALE COMPLESSIVO    12,50", _
            "------------"}, "42|123|12,50")
    End Sub

    ' Forma B: righe di tabella (CSV con intestazione, esportazione a colonne Big Touch).

    Public Sub RCHcsv()
        ' Row 41 has an empty cfCittadino and must not be stored; the device 1 comes from the
        ' dispositivo column.
        Importa("RadioButton15", ".csv", {"dataEmissione;dispositivo;numDocumento;cfCittadino;importo", _
            "05/03/2025;1;41;;5.00", _
            "05/03/2025;1;42;" & CF & ";12.50"}, "42|1|12,50")
    End Sub

    Public Sub MicrelecEDOPlus()
        ' This CSV has no device column, and the expected device is 1.
        Importa("RadioButton91", ".csv", {"NUMERO;DATA E ORA;TOTALE EURO;CODICE FISCALE CLIENTE", _
            "0042;05/03/2025 10:30;12,50;" & CF}, "42|1|12,50")
    End Sub

    Public Sub Big3Touch()
        ' Receipts 41 and 42 share the file; 41 has no fiscal code, so only 42 is listed, with its
        ' total read from the first field of its TOTALE row.
        Importa("RadioButton99", ".txt", {"Battuta|Numero dello scontrino fiscale|Numero della battuta|Data|Ora|Numero della chiusura", _
            Space(28) & "EURO|42|1|05/03/2025|10:30|7", _
            "05/03/25 10:20 SF.0041|41|1|05/03/2025|10:20|7", _
            "TOTALE EURO   5,00|41|2|05/03/2025|10:20|7", _
            "05/03/25 10:30 SF.0042|42|2|05/03/2025|10:30|7", _
            "COD.FISC.: " & CF & "|42|3|05/03/2025|10:30|7", _
            "TOTALE EURO   12,50|42|4|05/03/2025|10:30|7", _
            Space(22) & "BT 72000123|42|5|05/03/2025|10:30|7"}, "42|123|12,50")
    End Sub
End Class
