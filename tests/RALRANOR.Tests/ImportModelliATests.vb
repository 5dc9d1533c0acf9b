''' <summary>
''' Importazione (TabPage11) dei modelli di Panel23 da RadioButton15 a RadioButton44 non coperti da
''' ImportTests: un file minimo nel tracciato del lettore già esistente, per lo stesso percorso
''' (Sfoglia, Importa due volte, CERCA). I modelli con due tracciati importano anche l'altro (per RCH Touch Me e
''' Nettuna Jet quello che ImportTests non prova).
''' </summary>
Public Class ImportModelliATests
    Inherits ImportTests

    ' Nettuna, testo: matricola dalla riga MATR. (colonne 21, 22 o 26 secondo il lettore: qui "111").
    Private Shared ReadOnly NettunaTxt As String() = {"CASSA 1   MATR. 72IDB11111111", "t_fiscale 01", _
        Space(19) & "EURO  ", _
        "05-03-2025 10:30" & Space(9), _
        "N.SCONTR.FISCALE" & Space(4) & "0042", _
        "C.F. " & CF, _
        "TOTALE EURO       12,50"}

    ' Nettuna, CSV: una riga per articolo, sommate per data e numero di scontrino.
    Private Shared ReadOnly NettunaCsv As String() = {"Matricola;Prezzo;Descrizione;Codice Fiscale;Data;Ora;Num.Scontrino", _
        "72000123;5.00;FARMACO;" & CF & ";05/03/2025;10:30;42", _
        "72000123;7.50;VISITA;" & CF & ";05/03/2025;10:30;42"}

    ' Forma A: lettura riga per riga.

    Public Sub RCHTouchMeTxt()
        ' Importa writes each sample to a temporary file, picks it, imports it twice and then
        ' searches. The expected "42|123|12,50" is number, device and total. So the zeros of
        ' NR.0042 must be dropped and the device 123 taken from the closing starred line.
        Importa("RadioButton15", ".txt", {"OP# 01", _
            Space(20) & "EURO", _
            "NR.0042  05/03/2025 10:30", _
            "C.F. " & CF, _
            "TOTALE lmn          12,50", _
            "*** RCH TOUCH   123 ***"}, "42|123|12,50")
    End Sub

    Public Sub SmartyEPM()
        ' Here the receipt number follows SC.N. on the date line, and the device comes from the
        ' closing two-letter line; the expected 123 equals the last three digits of 72000123.
        Importa("RadioButton16", ".txt", {Space(20) & "EURO", _
            "05-03-25 10:30 SC.N.0042", _
            "C.F.    " & CF, _
            "TOTALE EURO   12,50", _
            "     SM 72000123"}, "42|123|12,50")
    End Sub

    ''' <summary>
    ''' Runs the text reader and then the CSV reader of one model. Each Importa call opens a new
    ''' form and empties the model's table first, so the second run starts from zero and can again
    ''' expect one insert.
    ''' </summary>
    Public Sub Nettuna700()
        Importa("RadioButton21", ".txt", NettunaTxt, "42|111|12,50")
        ' The two CSV rows of receipt 42, 5.00 and 7.50, must be summed into one document of
        ' 12,50, with device 123 from the Matricola column rather than the 111 of the text sample.
        Importa("RadioButton21", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    Public Sub DitronNesso()
        ' Here the total comes before the line with date and SF number, and the fiscal code is
        ' wrapped in stars, yet the expected row is the same as for the other samples.
        Importa("RadioButton24", ".txt", {"OP. 01   REG. 01", _
            "       TN 72000123", _
            Space(20) & "EURO", _
            "TOTALE  12,50", _
            "05-03-2025 10:30 SF.0042", _
            "*** " & CF & " ***"}, "42|123|12,50")
    End Sub

    Public Sub DitronQuadra()
        ' The fiscal code follows on its own line after the C.F. / P.IVA label, and the EURO
        ' header is indented 36 spaces.
        Importa("RadioButton25", ".txt", {"OP. 01", _
            " QU 72000123", _
            Space(36) & "EURO", _
            "TOTALE  12,50", _
            "05-03-2025 10:30  SCONTR.FISC.0042", _
            "C.F. / P.IVA DEL CLIENTE", _
            "*** " & CF & " ***"}, "42|123|12,50")
    End Sub

    Public Sub XMLMultiplo()
        ' In the XML form the expected number, device and total come from numDocumento,
        ' dispositivo and importo; importo 12.50 with a dot must show as 12,50 in the grid.
        Importa("RadioButton26", ".xml", {"<precompilata>", _
            "<proprietario><cfProprietario>" & CF & "</cfProprietario></proprietario>", _
            "<documentoSpesa><idSpesa><pIva>12345678901</pIva><dataEmissione>2025-03-05</dataEmissione>", _
            "<numDocumentoFiscale><dispositivo>123</dispositivo><numDocumento>42</numDocumento></numDocumentoFiscale></idSpesa>", _
            "<dataPagamento>2025-03-05</dataPagamento><flagOperazione>I</flagOperazione><cfCittadino>" & CF & "</cfCittadino>", _
            "<voceSpesa><tipoSpesa>AD</tipoSpesa><importo>12.50</importo></voceSpesa></documentoSpesa>", _
            "</precompilata>"}, "42|123|12,50")
        ' Due voci di spesa nello stesso documento: il totale è la loro somma.
        Importa("RadioButton26", ".xml", {"<precompilata>", _
            "<proprietario><cfProprietario>" & CF & "</cfProprietario></proprietario>", _
            "<documentoSpesa><idSpesa><pIva>12345678901</pIva><dataEmissione>2025-03-05</dataEmissione>", _
            "<numDocumentoFiscale><dispositivo>123</dispositivo><numDocumento>42</numDocumento></numDocumentoFiscale></idSpesa>", _
            "<dataPagamento>2025-03-05</dataPagamento><flagOperazione>I</flagOperazione><cfCittadino>" & CF & "</cfCittadino>", _
            "<voceSpesa><tipoSpesa>AD</tipoSpesa><importo>12.50</importo></voceSpesa>", _
            "<voceSpesa><tipoSpesa>AA</tipoSpesa><importo>7.50</importo></voceSpesa></documentoSpesa>", _
            "</precompilata>"}, "42|123|20,00")
    End Sub

    Public Sub KUBEF()
        ' The number follows SF. after ten spaces; the expected device 123 is read from the KU
        ' line, whose value has seven digits rather than eight.
        Importa("RadioButton28", ".txt", {"OP: 01", _
            Space(28) & "EURO", _
            "05/03/25 10:30 SF." & Space(10) & "0042", _
            "COD.F: " & CF, _
            "TOTALE EURO      12,50", _
            Space(22) & "KU 7200123"}, "42|123|12,50")
    End Sub

    Public Sub MCTOverGlobe()
        ' The first line carries an eleven-digit C.F. before the EURO header. The expected row
        ' still holds CF, so the later C.F. line must be the one taken for the document.
        Importa("RadioButton29", ".txt", {"C.F. 01234567890", _
            Space(28) & "EURO", _
            "C.F. " & CF, _
            "TOTALE lmn          12,50", _
            "NR.0042  10:30   05/03/25", _
            "*** RCH GLOBE 123 ***"}, "42|123|12,50")
    End Sub

    Public Sub DitronMI320EJ()
        ' Same order as the REG. 01 sample above, but with a model line before EURO and no closing
        ' stars after the fiscal code.
        Importa("RadioButton30", ".txt", {"OP. 01   REG. 01", _
            "     DITRON  DT 72000123", _
            Space(20) & "EURO", _
            "TOTALE  12,50", _
            "05-03-2025 10:30 SF.0042", _
            "*** " & CF}, "42|123|12,50")
    End Sub

    Public Sub DitronProgress()
        ' This run pads the receipt number to four digits; the next one, otherwise identical, ends
        ' the line with 42, and both must yield 42.
        Importa("RadioButton31", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OPER. 1", _
            "SCONTR. FISCALE N. 0042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
        ' Un numero di scontrino di due cifre, a fine riga.
        Importa("RadioButton31", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OPER. 1", _
            "SCONTR. FISCALE N. 42", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub Nettuna300()
        ' Same pair of text and CSV samples as the other models sharing these fields; only the
        ' radio button differs.
        Importa("RadioButton32", ".txt", NettunaTxt, "42|111|12,50")
        Importa("RadioButton32", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    ''' <summary>Honda RCH: dopo la prima riga, record di 24 caratteri senza a capo (ognuno seguito da un separatore).</summary>
    Public Sub HondaRCH()
        ' Each record here is at most 24 characters long. PadRight never truncates, so a longer
        ' record would shift every later boundary in the joined line.
        Dim record = {Space(20) & "EURO", "C.F. " & CF, "TOTALE lmn        12,50", "NR. 0042 05/03/25 10:30", "*** RCH HONDA   123"}
        ' The first line is padded to 48 characters; the second joins the five records, each
        ' padded to 24 and followed by a space, 125 characters in all.
        Importa("RadioButton34", ".txt", {"RCH HONDA OP# 01".PadRight(48), _
            String.Concat(record.Select(Function(r) r.PadRight(24) & " "))}, "42|123|12,50")
        ' Tutto il file su una sola riga.
        Importa("RadioButton34", ".txt", {String.Concat({"RCH HONDA OP# 01"}.Concat(record).Select(Function(r) r.PadRight(24) & " "))}, "42|123|12,50")
    End Sub

    ''' <summary>WINCOR NIXDORF: testo esportato dall'ODT, con i campi su righe da spezzare.</summary>
    Public Sub WINCORNIXDORFLINK()
        ' The EURO header shares the first line with the model code after 20 spaces, and date,
        ' time and N.0042 share the next line.
        Importa("RadioButton35", ".txt", {"NEGOZIO LK 72000123" & Space(20) & "EURO", _
            "05/03/25 10:30 N.0042", _
            "CF. " & CF, _
            "TOTALE   12,50"}, "42|123|12,50")
    End Sub

    Public Sub Nettuna250()
        ' Only the text sample is imported for this model.
        Importa("RadioButton36", ".txt", NettunaTxt, "42|111|12,50")
    End Sub

    Public Sub Nettuna3000()
        ' Text first, then CSV; the expected devices differ, 111 and 123, because each sample
        ' carries its own serial.
        Importa("RadioButton37", ".txt", NettunaTxt, "42|111|12,50")
        Importa("RadioButton37", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    Public Sub Chicago3i()
        ' The fiscal code has no prefix and follows the CODICE FISCALE CLIENTE label; the device
        ' comes from the indented CR line at the end.
        Importa("RadioButton38", ".txt", {Space(20) & "EURO", _
            "05-03-2025 10:30 SF.0042", _
            "CODICE FISCALE CLIENTE", _
            CF, _
            "TOTALE EURO     12,50", _
            Space(4) & "IDT CR 72000123"}, "42|123|12,50")
    End Sub

    Public Sub Nettuna600()
        ' As for the other pairs, the expected device changes with the sample, not with the model.
        Importa("RadioButton40", ".txt", NettunaTxt, "42|111|12,50")
        Importa("RadioButton40", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    Public Sub NettunaJetCsv()
        ' Only the CSV form is imported here; the text form of this radio button is imported in
        ' ImportTests.
        Importa("RadioButton39", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    Public Sub Nettuna7000()
        ' Only the CSV sample is imported here; its rows are summed per receipt into 12,50.
        Importa("RadioButton41", ".csv", NettunaCsv, "42|123|12,50")
    End Sub

    Public Sub CorisTechzero5()
        ' The device 123 comes from the closing starred line, which has no trailing stars here.
        Importa("RadioButton42", ".txt", {Space(20) & "EURO", _
            "N.0042  05/03/25 10:30", _
            "C.F. " & CF, _
            "TOTALE lmn      12,50", _
            "*** R6 CORIS    123"}, "42|123|12,50")
    End Sub

    ' Forma B: tabella (esportazione a colonne Big 2 Touch; il testo a tabulazioni che il programma scrive come .xls).

    Public Sub BigIITouch()
        ' Each row holds the printed line in the first pipe field, then receipt number, line
        ' number, date, time and closure; the expected number, device and total also appear in the
        ' printed text.
        Importa("RadioButton20", ".txt", {"Battuta|Numero dello scontrino fiscale|Numero della battuta|Data|Ora|Numero della chiusura", _
            Space(28) & "EURO|42|1|05/03/2025|10:30|7", _
            "05/03/25 10:30 SF.0042|42|2|05/03/2025|10:30|7", _
            "COD.FISC.: " & CF & "|42|3|05/03/2025|10:30|7", _
            "TOTALE EURO   12,50|42|4|05/03/2025|10:30|7", _
            Space(22) & "BT 72000123|42|5|05/03/2025|10:30|7"}, "42|123|12,50")
    End Sub

    Public Sub ScontriniXLS()
        ' Scrivi writes plain UTF-8 text whatever the extension, so this .xls is a tab-separated
        ' text file with a header row; its one data row already holds 12,50 with a comma.
        Importa("RadioButton33", ".xls", {"NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale", _
            "42" & vbTab & "05/03/2025" & vbTab & "12,50" & vbTab & "123" & vbTab & CF}, "42|123|12,50")
    End Sub
End Class
