Imports NPOI.SS.UserModel

''' <summary>
''' I lavori che aprono fogli di calcolo attraverso "Excel.Application": le importazioni
''' da xls, i convertitori della scheda Utility (Panel34) e l'esportazione dell'elenco.
''' I fogli li scrive il test, con NPOI o come testo separato da tabulazioni.
''' </summary>
Public Class ExcelTests
    Private Shared WithEvents Chiusore As Timer
    Private Const CF1 As String = "RSSMRA80A01H501U"
    Private Const CF2 As String = "MRTMTT25D09F205Z"

    ''' <summary>Fatture da un xls vero (CheckBox18): righe in StoricoTempIxvero con date e totali giusti.</summary>
    Public Sub ImportaFattureDaXls()
        Dim f = Prepara()
        Dim foglio = Path.Combine(Cartella(), "fatture.xls")
        ScriviXls(foglio, {New Object() {"NumeroDocumento", "DataDocumento", "Importo", "Nominativo", "CodiceFiscale"},
                           New Object() {"F1", #3/5/2024#, 12.5, "Mario Rossi", CF1},
                           New Object() {"F2", "15/03/2024", "100,00", "Matteo Moretti", CF2},
                           New Object() {"Totale", "", 112.5}})
        ' Un modello ancora scelto (Micrelec M110) non legge anche lui il file.
        Campo(f, "RadioButton52").Checked = True
        Campo(f, "CheckBox18").Checked = True
        Importa(f, foglio)
        Verifica(Messaggi.Where(Function(m) m.StartsWith("Totale ")).Count() = 1 AndAlso Messaggi.Any(Function(m) m.StartsWith("Totale Fatture Inserite  : 2")), "riepilogo: " & String.Join(" | ", Messaggi))
        VerificaRighe("StoricoTempIxvero", {"F1", #3/5/2024#, 12.5, CF1, "1"}, {"F2", #3/15/2024#, 100.0, CF2, "1"})
    End Sub

    ''' <summary>Scontrini dal modello "Scontrini XLS" (RadioButton33), nel testo che il programma scrive.</summary>
    Public Sub ImportaScontriniXls()
        Dim f = Prepara()
        Dim foglio = Path.Combine(Cartella(), "scontrini.xls")
        File.WriteAllText(foglio, "NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale" & vbNewLine &
                                  " 12" & vbTab & "05/03/2024" & vbTab & "12,50" & vbTab & "3" & vbTab & CF1 & vbNewLine &
                                  " 13" & vbTab & "13/03/2024" & vbTab & "7,00" & vbTab & "3" & vbTab & CF2 & vbNewLine)
        Campo(f, "RadioButton33").Checked = True
        Importa(f, foglio)
        VerificaRighe("StoricoTempScontriniXLS", {"12", #3/5/2024#, 12.5, CF1, "3"}, {"13", #3/13/2024#, 7.0, CF2, "3"})
    End Sub

    ''' <summary>Convertitore xls (Scontrini, Button46), poi importazione del file creato.</summary>
    Public Sub ConvertiXlsScontrini()
        Dim f = PreparaConversione()
        Risposte.Enqueue(DialogResult.OK) : Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button46")
        AttendiImportazione(f)
        VerificaRighe("StoricoTempScontriniXLS", {"12", #3/5/2024#, 12.5, CF1, "3"}, {"13", #3/13/2024#, 7.0, CF2, "3"})
    End Sub

    ''' <summary>Convertitore xls (Fatture, Button42): il file nello schema che CaricaFileIxvero legge, poi importato.</summary>
    Public Sub ConvertiXlsFatture()
        Dim f = PreparaConversione()
        Risposte.Enqueue(DialogResult.Yes) : Risposte.Enqueue(DialogResult.OK) : Risposte.Enqueue(DialogResult.Yes)
        Clicca(f, "Button42")
        AttendiImportazione(f)
        Dim creato = Directory.GetFiles(Cartella(), "FileXLS_*.xls").Single()
        Verifica(File.ReadAllLines(creato)(0) = "NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale", "intestazione")
        VerificaRighe("StoricoTempIxvero", {"12", #3/5/2024#, 12.5, CF1, "1"}, {"13", #3/13/2024#, 7.0, CF2, "1"})
    End Sub

    ''' <summary>Convertitori xml (Button43 Fatture, come Button73 Scontrini): rifiutati nella versione DEMO.</summary>
    Public Sub ConvertiXmlRifiutatoInDemo()
        Dim f = PreparaConversione()
        Clicca(f, "Button43")
        Verifica(Messaggi.SequenceEqual({"Nella Versione DEMO non è consentito Procedere alla creazione di questo file."}), "DEMO: " & String.Join(" | ", Messaggi))
        Verifica(Directory.GetFiles(Cartella()).Length = 1, "nessun file creato")
    End Sub

    ''' <summary>Esporta Elenco xls (Button47): una riga per documento dell'elenco.</summary>
    Public Sub EsportaElencoXls()
        Dim f = Prepara()
        Sql("INSERT INTO StoricoTempIxvero (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo) VALUES (?,?,?,?,?,0,'01/01/1900','')", CF1, "F1", "1", #3/5/2024#, 12.5)
        Campo(f, "CheckBox18").Checked = True
        Campo(f, "CheckBox11").Checked = True
        Campo(f, "CheckBox14").Checked = True
        Campo(f, "RadioButton14").Checked = True
        Chiama(f, "RiempiListaDaTABCassa")
        Clicca(f, "Button47")
        Dim righe = File.ReadAllLines(Directory.GetFiles(Cartella(), "ElencoXLS_*.xls").Single())
        Verifica(righe.Length = 2 AndAlso righe(1).StartsWith(" " & CF1 & vbTab & "05/03/2024" & vbTab & "F1" & vbTab & "1" & vbTab & "12,50" & vbTab), "riga esportata: " & String.Join(" | ", righe))
    End Sub

    ' Il form, con la cartella di uscita svuotata e scelta in FolderBrowserDialog2 (il dialogo viene
    ' confermato sulla cartella), e le tabelle di destinazione vuote.
    Private Function Prepara() As Object
        If Chiusore Is Nothing Then
            Chiusore = New Timer With {.Interval = 50}
            Chiusore.Start()
        End If
        If Directory.Exists(Cartella()) Then Directory.Delete(Cartella(), True)
        Directory.CreateDirectory(Cartella())
        Dim f = NuovoForm()
        For Each tabella In {"StoricoTempIxvero", "StoricoTempScontriniXLS", "StoricoTempXMLMultiplo"}
            Sql("DELETE FROM " & tabella)
        Next
        Campo(f, "FolderBrowserDialog2").SelectedPath = Cartella()
        Return f
    End Function

    ' Il foglio di partenza dei convertitori: A codice fiscale, B numero, C data (cella data), D importo.
    Private Function PreparaConversione() As Object
        Dim f = Prepara()
        Dim foglio = Path.Combine(Cartella(), "origine.xls")
        ScriviXls(foglio, {New Object() {"CodiceFiscale", "Numero", "Data", "Importo"},
                           New Object() {CF1, "12", #3/5/2024#, 12.5},
                           New Object() {CF2, "13", #3/13/2024#, 7}})
        Campo(f, "TextBox68").Text = foglio
        Campo(f, "TextBox69").Text = "3"
        Campo(f, "TextBox70").Text = "A"
        Campo(f, "TextBox71").Text = "B"
        Campo(f, "TextBox72").Text = "C"
        Campo(f, "TextBox73").Text = "D"
        Campo(f, "TextBox74").Text = ""
        Campo(f, "ComboBox1").Text = "GG/MM/AAAA"
        Return f
    End Function

    Private Shared Function Cartella() As String
        Return Path.Combine(Path.GetTempPath(), "helpers5_excel")
    End Function

    Private Sub Importa(f As Object, foglio As String)
        Campo(f, "TextBox50").Text = foglio
        Clicca(f, "Button24")
        AttendiImportazione(f)
    End Sub

    Private Sub AttendiImportazione(f As Object)
        Dim lavoro As System.ComponentModel.BackgroundWorker = Campo(f, "BackgroundWorker1")
        AttendiChe(Function() Not lavoro.IsBusy AndAlso Messaggi.Any(Function(m) m.StartsWith("Totale ")), "importazione finita: " & String.Join(" | ", Messaggi))
    End Sub

    ' Ogni riga attesa: numero, data, totale, codice fiscale, dispositivo; in ordine di data.
    Private Sub VerificaRighe(tabella As String, ParamArray attese As Object()())
        Dim righe = Sql("SELECT NumeroDocumento, DataEmissione, TotaleLMN, CodiceFiscale, NumeroDispositivo FROM " & tabella & " ORDER BY DataEmissione")
        Dim testo = String.Join(" | ", righe.Select(Function(r) String.Join(";", r)))
        Verifica(righe.Count = attese.Length, tabella & ": " & testo)
        For i = 0 To attese.Length - 1
            Verifica(CStr(righe(i)(0)) = attese(i)(0) AndAlso CDate(righe(i)(1)).Date = attese(i)(1) AndAlso CDbl(righe(i)(2)) = attese(i)(2) AndAlso
                     CStr(righe(i)(3)) = attese(i)(3) AndAlso CStr(righe(i)(4)) = attese(i)(4), tabella & ": " & testo)
        Next
    End Sub

    ' Un xls vero: testo, numeri e date (cella numerica in formato data, come in Excel).
    Private Shared Sub ScriviXls(percorso As String, righe As Object()())
        Dim libro As IWorkbook = New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim foglio = libro.CreateSheet("Foglio1")
        Dim stileData = libro.CreateCellStyle()
        stileData.DataFormat = libro.CreateDataFormat().GetFormat("dd/mm/yyyy")
        For r = 0 To righe.Length - 1
            Dim riga = foglio.CreateRow(r)
            For c = 0 To righe(r).Length - 1
                Dim cella = riga.CreateCell(c)
                Dim v = righe(r)(c)
                If TypeOf v Is Date Then
                    cella.SetCellValue(CDate(v))
                    cella.CellStyle = stileData
                ElseIf TypeOf v Is String Then
                    cella.SetCellValue(CStr(v))
                Else
                    cella.SetCellValue(CDbl(v))
                End If
            Next
        Next
        Using flusso As New FileStream(percorso, FileMode.Create)
            libro.Write(flusso)
        End Using
    End Sub

    ' Conferma (OK) i dialoghi di scelta cartella sul SelectedPath impostato.
    Private Shared Sub Chiusore_Tick(sender As Object, e As EventArgs) Handles Chiusore.Tick
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim nome = finestra.GetType().Name
            If nome = "DialogForm" Then finestra.AcceptButton.PerformClick()
        Next
    End Sub
End Class
