' Imports receipts with a tax code from cash-register export files, and splits or inspects XML
' spending-document files. A semicolon CSV export is first copied row by row into the temporary
' table Nettuna7000pTemp. It is then grouped by date and receipt number, so that each receipt
' reaches InserisciScontrinodaFile once, with device, tax code, summed price and date. A text
' receipt journal is scanned line by line by a small state machine that collects the same values.
' Both importers then show, and reset to zero, the form-level counters. An XML file is split into
' one file per documentoSpesa, and a folder of XML files is listed in a grid whose clicked row is
' checked against the configured codes.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    'Variabili controllo invio scontrini da file

#Region "Invio da Nettuna 7000 Plus"
    ''' <summary>
    ''' Runs on both checking and unchecking. Only the checked branch configures the form for this
    ''' register's CSV export: image, working table name, labels and the form-level structure-check
    ''' strings VerificaS01 to VerificaS05 and StringadiControllo.
    ''' </summary>
    Private Sub RadioButton48_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton48.CheckedChanged
        ' The grid is cleared on every change, so switching register type discards any rows
        ' already listed.
        DataGridView6.Rows.Clear()
        'Caricamento Cassa Olivetti
        If RadioButton48.Checked Then
            PictureBox8.Image = PictureBox60.Image
            TabCassa = "StoricoTempNettuna7000p"
            NomeCassa = "Nettuna 7000 Plus"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 7000 Plus"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            'Controllo Struttura
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Builds one submission per receipt from a CSV export, using nested queries over
    ''' Nettuna7000pTemp. The outer loop walks the distinct dates. The inner loop walks the distinct
    ''' receipt numbers of that date. Each receipt takes its device, date and number from the first
    ''' row returned, its total from SUM(Prezzo), and its tax code from the row with the highest ID.
    ''' For example, rows for receipt 42 priced 10,50 and 2,50 give Contatore 13. All readers share
    ''' objConnection, which is opened and closed around each phase.
    ''' </summary>
    Private Sub CaricaFileDaNettuna7000p(percorsofile As String)
        Dim Contatore, Dispositivo, NumeroScontrino, CodiceFiscale, DataScontrino As String
        Dim Data As New DateTime
        Dim NumeroMassimoScontrini As Integer
        Dim Controllo As String = "NO"
        CodiceFiscale = ""
        NumeroScontrino = ""

        Data = Date.Today
        DataScontrino = ""
        Dispositivo = ""
        Contatore = ""

        'Svuota la tabella temporanea
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As String
        query = "DELETE * FROM Nettuna7000pTemp"
        Dim comando As New OleDbCommand(query, objConnection)
        Dim adapter As OleDbDataAdapter
        ' ExecuteScalar only runs the DELETE here; the statement returns no rows.
        adapter = comando.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'Invia il contenuto del file .csv nel database in Nettuna7000pTemp
        TravasaInDatabaseNettuna7000p(percorsofile)

        'Individua quante date differenti sono contenute nel file
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' This count is the exact number of Read calls made on the date reader below; the return
        ' value of Read is never checked.
        query = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna7000pTemp)"
        Dim comando2 As New OleDbCommand(query, objConnection)
        Dim lettore As OleDbDataReader
        lettore = comando2.ExecuteReader
        lettore.Read()
        NumeroMassimoScontrini = lettore.Item(0)
        lettore.Close()

        Dim idscontrino As String

        If NumeroMassimoScontrini > 0 Then 'Se è stata trovata almeno una data
            Dim comando3 As OleDbCommand
            Dim PrendiData As OleDbDataReader
            'Prendi le date utilizzate nel database
            query = "SELECT Distinct(Data) FROM Nettuna7000pTemp"
            comando3 = New OleDbCommand(query, objConnection)
            PrendiData = comando3.ExecuteReader
            'Lancia una query per ogni data presente nel database
            For a1 = 0 To NumeroMassimoScontrini - 1 Step 1
                PrendiData.Read()
                Data = PrendiData.Item(0)
                ' Date literals between # are read by Access SQL in month/day/year order. For
                ' example, 3 May 2024 becomes #5/3/2024#, whatever the machine's regional
                ' settings.
                idscontrino = Data.Month & "/" & Data.Day & "/" & Data.Year

                ' Counts the distinct receipt numbers for this date, and bounds the inner loop in
                ' the same way as the date count.
                query = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna7000pTemp WHERE Data=#" & idscontrino & "#)"
                Dim comando4 As New OleDbCommand(query, objConnection)
                Dim PrendiScontrino As OleDbDataReader
                PrendiScontrino = comando4.ExecuteReader
                PrendiScontrino.Read()
                Dim NumeroMassimoCodiciFiscali As Integer = PrendiScontrino.Item(0)
                PrendiScontrino.Close()

                If NumeroMassimoCodiciFiscali > 0 Then 'Se è stato trovato almeno uno scontrino per la data specifica
                    'Prendi i numeri di scontrino utilizzati nel database
                    query = "SELECT Distinct(NumeroScontrino) FROM Nettuna7000pTemp WHERE Data=#" & idscontrino & "#"
                    Dim firstCmd As New OleDbCommand(query, objConnection)
                    Dim PrendiNumerodiScontrino As OleDbDataReader
                    PrendiNumerodiScontrino = firstCmd.ExecuteReader
                    Dim numerodiscontrino As Integer

                    For numeroscontrini = 0 To NumeroMassimoCodiciFiscali - 1 Step 1
                        PrendiNumerodiScontrino.Read()

                        ' Any failure while reading this receipt, such as a null field or a
                        ' missing row, lands in the Catch. The Catch empties Dispositivo, so the
                        ' receipt is skipped rather than submitted with partial values.
                        Try
                            Dispositivo = ""
                            ' The receipt number comes straight from the reader and is written
                            ' unquoted, which matches the numeric NumeroScontrino column filled by
                            ' TravasaInDatabaseNettuna7000p.
                            query = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna7000pTemp WHERE Data=#" & idscontrino & "# AND NumeroScontrino=" & PrendiNumerodiScontrino.Item(0) & ""
                            Dim firstCmd2 As New OleDbCommand(query, objConnection)
                            Dim PrendiCodiceFiscale As OleDbDataReader
                            PrendiCodiceFiscale = firstCmd2.ExecuteReader
                            PrendiCodiceFiscale.Read()
                            Dispositivo = PrendiCodiceFiscale.Item(0)
                            DataScontrino = PrendiCodiceFiscale.Item(2)
                            NumeroScontrino = PrendiCodiceFiscale.Item(3)
                            PrendiCodiceFiscale.Close()

                            Contatore = ""
                            ' The line prices of the receipt are summed in the database. The
                            ' result is converted to a string in Contatore, which
                            ' InserisciScontrinodaFile receives as the total.
                            query = "SELECT SUM(Prezzo) FROM Nettuna7000pTemp WHERE Data=#" & idscontrino & "# AND NumeroScontrino=" & PrendiNumerodiScontrino.Item(0) & ""
                            Dim firstcmd3 As New OleDbCommand(query, objConnection)
                            Dim PrendiPrezzo As OleDbDataReader
                            PrendiPrezzo = firstcmd3.ExecuteReader
                            PrendiPrezzo.Read()
                            Contatore = PrendiPrezzo.Item(0)
                            PrendiPrezzo.Close()

                            CodiceFiscale = ""
                            ' Ordering by ID descending makes the single Read return the row with
                            ' the highest ID for this receipt.
                            query = "SELECT CodiceFiscale,ID FROM Nettuna7000pTemp WHERE Data=#" & idscontrino & "# AND NumeroScontrino=" & PrendiNumerodiScontrino.Item(0) & " ORDER BY ID Desc"
                            Dim firstcmd4 As New OleDbCommand(query, objConnection)
                            Dim PrendiID As OleDbDataReader
                            PrendiID = firstcmd4.ExecuteReader
                            PrendiID.Read()
                            CodiceFiscale = PrendiID.Item(0)
                            PrendiID.Close()

                        Catch ex As Exception
                            Dispositivo = ""
                        End Try
                        Controllo = "SI"
                        ' A receipt is submitted only when a device was read. An empty device from
                        ' the Catch, or from the data itself, leaves Controllo at NO.
                        If Dispositivo = "" Then Controllo = "NO"

                        If Controllo = "SI" Then
                            'Scontrino Inserito
                            numerodiscontrino += 1

                            ' DataScontrino holds the Data column as text; CDate converts it back
                            ' to a date using the current culture.
                            InserisciScontrinodaFile(CodiceFiscale, NumeroScontrino, Dispositivo, Contatore, CDate(DataScontrino))

                            CodiceFiscale = ""
                            NumeroScontrino = ""
                            Contatore = ""
                            Controllo = "NO"
                        End If
                    Next
                    PrendiNumerodiScontrino.Close()
                End If
            Next
            PrendiData.Close()
        End If

        ' Closed only after every reader above has been closed, because they all share
        ' objConnection.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'Scontrini Duplicati presenti nel file
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da " & "Nettuna 7000 Plus" & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ' The counters are zeroed after reporting, so the next import starts its totals from zero.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Copies one CSV file into Nettuna7000pTemp, one INSERT per data row. Field 0 gives the device
    ''' (its last three characters), field 1 the price, field 3 the tax code, field 4 the date,
    ''' field 5 the time and field 6 the receipt number. The file is opened before the Try, so the
    ''' Finally closes both the file handle and the connection, including when a row throws.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna7000p(percorsofile As String)
        Dim Dispositivo, ID, Prezzo As String
        Dim DataCol, OraCol As DateTime
        Dim NumeroScontrinoCol, NumeroScontrino As Integer
        Dim FileNum As Integer = FreeFile()

        Prezzo = ""
        Dispositivo = ""

        ID = ""

        'Apri il file e leggi riga per riga
        NumeroScontrinoCol = 0
        NumeroScontrino = 0

        ' FileOpen, LineInput and EOF are the Visual Basic file functions, and they work on the
        ' handle number obtained from FreeFile.
        FileOpen(FileNum, percorsofile, OpenMode.Input)
        Try
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Do Until EOF(FileNum) = True
            Dim line As String = LineInput(FileNum).ToString
            ' Fields are separated by semicolons. Only rows with at least seven fields, whose
            ' first, second and seventh fields are numeric, are stored, which drops headers and
            ' text lines.
            Dim fields() As String = line.Split(Char.Parse(";"))

            If fields.Count > 6 Then
                If IsNumeric(fields(1)) And IsNumeric(fields(0)) And IsNumeric(fields(6)) Then
                    ' For example, 99012345 gives device 345. A numeric field shorter than three
                    ' characters makes Substring throw, which ends the whole import after the
                    ' Finally runs.
                    Dispositivo = fields(0).ToString.Substring(fields(0).Length - 3, 3)
                    ' The decimal point becomes a comma, so 10.50 is stored as 10,50 inside the
                    ' quoted literal.
                    Prezzo = fields(1).Replace(".", ",")
                    ID = fields(3)
                    ' The text fields are converted implicitly to DateTime using the current
                    ' culture; a value that cannot be converted throws and stops the loop.
                    DataCol = fields(4)
                    OraCol = fields(5)
                    NumeroScontrinoCol = CInt(fields(6))

                    'Scrive la riga nel database
                    Dim Query As String
                    ' The date is written as a month/day/year literal, as in the reading queries.
                    ' The tax code is the only value passed as a parameter.
                    Query = "INSERT INTO Nettuna7000pTemp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & DataCol.Month & "/" & DataCol.Day & "/" & DataCol.Year & "#,#" & OraCol & "#," & NumeroScontrinoCol & ")"
                    Dim comando As New OleDbCommand(Query, objConnection)
                    ' OleDb parameters are positional, so the name "?" is ignored and the value
                    ' fills the single ? in the statement.
                    comando.Parameters.AddWithValue("?", ID)
                    Dim adapter As OleDbDataAdapter
                    adapter = comando.ExecuteScalar
                End If
            End If
        Loop
        Finally
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        FileClose(FileNum)
        End Try
    End Sub
#End Region

#Region "Invio dati File TXT (Olivetti Texcart)"
    ''' <summary>
    ''' Imports receipts from a plain-text journal in three passes over the same file. The first two
    ''' passes look for the device code: first the line after a DISPOS line when it contains DEL,
    ''' otherwise any MATRICOLA: line, taking three characters from position 33. The third pass is a
    ''' two-state scan. It waits for the EURO header line, then gathers the total, date, receipt
    ''' number and tax code, submits once all are present, and returns to waiting.
    ''' </summary>
    Private Sub CaricaFileDaNettuna7000pTXT(percorsofile As String)
        Dim linea1 As String
        Dim NumeroScontrino, CodiceFiscale, Dispositivo As String
        Dim NumeroScontrinoMax As Integer = 0
        Dim data As New DateTime
        Dim Controllo As String = "NO"
        Dim PrendiTotaleScontrino As String = ""

        CodiceFiscale = ""
        NumeroScontrino = ""

        data = Date.Today
        Dispositivo = ""

        Dim LineaControllo As String
        Dim objReader As New System.IO.StreamReader(percorsofile)

        LineaControllo = ""
        Dim objReader2 As New System.IO.StreamReader(percorsofile)
        Try
        Dim linea2 As String = ""

        'Legge il contenuto del file e recupera il dispositivo
        Do
            LineaControllo = objReader.ReadLine()
            If Not LineaControllo Is Nothing Then
                If LineaControllo.Contains("DISPOS") Then
                    LineaControllo = objReader.ReadLine()
                    If LineaControllo.Contains("DEL") Then
                        ' Substring(33, 3) needs a line of at least 36 characters; a shorter line
                        ' throws out of the method after the Finally closes both readers.
                        Dispositivo = LineaControllo.Substring(33, 3)
                        Exit Do
                    End If
                End If
            End If
        Loop Until LineaControllo Is Nothing
        objReader.Close()

        ' The second reader scans from the start of the file, and is only used when the first pass
        ' found no device.
        If Dispositivo = "" Then
            Do
                linea2 = objReader2.ReadLine()
                If Not linea2 Is Nothing Then
                    If linea2.Contains("MATRICOLA:") Then
                        Dispositivo = linea2.Substring(33, 3)
                        Exit Do
                    End If
                End If
            Loop Until linea2 Is Nothing
        End If
        Finally
        objReader.Close()
        objReader2.Close()
        End Try

        Dim objReader3 As New System.IO.StreamReader(percorsofile)
        Try
        linea1 = ""
        Do
            linea1 = objReader3.ReadLine()

            If Not linea1 Is Nothing Then
                NumeroScontrinoMax += 1
                If Controllo = "SI" Then
                    'Se siamo prima della firma elettronica
                    If linea1.Contains("                              EURO") Then
                        CodiceFiscale = ""
                        NumeroScontrino = ""
                        PrendiTotaleScontrino = ""
                        dataletta = 0
                    End If
                    If linea1.Contains("TOTALE EURO") Then
                        ' For example, TOTALE EURO followed by padding and 12,50 leaves 12,50.
                        PrendiTotaleScontrino = linea1.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    ' A line with both ":" and "-" and no DEL is taken as the date and time line.
                    ' Its first ten characters are converted using the current culture. dataletta
                    ' is a form-level field, set to 1 only when the conversion succeeds.
                    If linea1.Contains(":") And linea1.Contains("-") And Not linea1.Contains("DEL") Then
                        Try
                            data = linea1.Substring(0, 10)
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If

                    If linea1.Contains("NUMERO SCONTRINO FISCALE") Then
                        ' The label and all spaces are removed, leaving only the number; for
                        ' example, NUMERO SCONTRINO FISCALE followed by 0042 gives 0042.
                        NumeroScontrino = linea1.Replace("NUMERO SCONTRINO FISCALE", "").Replace(" ", "")
                    End If

                    ' The test needs "C.F. " with a trailing space, but the replacement removes
                    ' "C.F." and every space, leaving the bare code.
                    If linea1.Contains("C.F. ") Then
                        CodiceFiscale = linea1.Replace("C.F.", "").Replace(" ", "")
                    End If

                    'Se è stato rilevato un codice fiscale ed un numero di scontrino, e la data è stata rilevata allora possiamo continare il controllo
                    If NumeroScontrino <> "" And CodiceFiscale <> "" And Dispositivo <> "" And PrendiTotaleScontrino <> "" And dataletta = 1 Then
                        'SCONTRINO INSERITO
                        InserisciScontrinodaFile(CodiceFiscale, NumeroScontrino, Dispositivo, PrendiTotaleScontrino, data)

                        CodiceFiscale = ""
                        NumeroScontrino = ""
                        PrendiTotaleScontrino = ""
                        ' After submitting, the scan goes back to waiting for the next EURO
                        ' header, and ignores lines until then.
                        Controllo = "NO"
                        dataletta = 0
                    End If
                Else
                    'Verifica che il file sia scritto come ci aspettiamo
                    If linea1.Contains("                              EURO") Then
                        Controllo = "SI"
                    End If
                End If
            End If
        Loop Until linea1 Is Nothing

        Finally
        objReader3.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'Scontrini Duplicati presenti nel file
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da " & "Nettuna 7000 Plus" & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
#End Region

#Region "Invio dati da File XML"
    ''' <summary>
    ''' A cancelled folder dialog clears SelectedPath, so Directory.Exists fails and no split files
    ''' are written.
    ''' </summary>
    Private Sub Button59_Click(sender As Object, e As EventArgs) Handles Button59.Click ' Dividi File XML
        ProgressBar5.Value = 0
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If Directory.Exists(FolderBrowserDialog2.SelectedPath) = True Then
            DividiFile()
        End If
    End Sub

    ''' <summary>
    ''' Splits the XML file named in TextBox78 into one file per documentoSpesa. If tags are run
    ''' together, a copy with one tag per line is written to DividiXML.txt in the startup folder,
    ''' and that copy is read instead. Every output file is the header followed by one document and
    ''' a closing &lt;/precompilata&gt; line.
    ''' </summary>
    Private Sub DividiFile()
        If TextBox78.Text = "" Then Exit Sub
        Dim NumeroDocumentiSpesa As Integer = 0
        Dim InizioFile As String = ""
        ' The old working copy is deleted first, so a later check only finds it if this run
        ' created it.
        If System.IO.File.Exists(Application.StartupPath & "\DividiXML.txt") Then System.IO.File.Delete(Application.StartupPath & "\DividiXML.txt")

        Dim NuovoAnno() As String
        Dim ricerca As String = System.IO.File.ReadAllText(TextBox78.Text)
        If ricerca.Contains("><") Then
            ' For example, <a><b> becomes <a> and <b> on separate lines; the splitting below works
            ' strictly line by line.
            ricerca = ricerca.Replace("><", ">" & vbNewLine & "<")
            System.IO.File.AppendAllText(Application.StartupPath & "\DividiXML.txt", ricerca)
        End If

        Dim PercorsoLetturaFile As String = TextBox78.Text
        If System.IO.File.Exists(Application.StartupPath & "\DividiXML.txt") = True Then PercorsoLetturaFile = Application.StartupPath & "\DividiXML.txt"

        NuovoAnno = System.IO.File.ReadAllLines(PercorsoLetturaFile)
        Dim objReader As New System.IO.StreamReader(PercorsoLetturaFile)
        Dim nuovariga As String = ""
        Do
            nuovariga = objReader.ReadLine()
            If Not nuovariga Is Nothing Then
                ' Opening tags are counted case-insensitively. The count sizes the progress bar,
                ' the array and the number of output files.
                If nuovariga.ToLower.Contains("<documentospesa>") Then
                    NumeroDocumentiSpesa += 1
                End If
            End If
        Loop Until nuovariga Is Nothing
        objReader.Close()

        ProgressBar5.Maximum = NumeroDocumentiSpesa
        ' Visual Basic arrays are declared by upper bound, so the valid indexes run from 0 to
        ' NumeroDocumentiSpesa.
        Dim nuovaconta(NumeroDocumentiSpesa) As String

        ' The lines before the first <documentoSpesa> are the header (with the proprietario) that
        ' is repeated at the top of every output file; with the opzionale lines it is 11 lines.
        Dim a2 As Integer = 0
        Do While a2 < NuovoAnno.Length AndAlso Not NuovoAnno(a2).ToLower.Contains("<documentospesa>")
            InizioFile = InizioFile & NuovoAnno(a2) & vbNewLine
            a2 += 1
        Loop

        'Inserisce tutte le righe da <documentoSpesa> fino a </documentoSpesa> all'interno di nuovaconta()
        Dim contatorecicli As Integer = 0
        Dim contatorexml, ciclo As Integer
        contatorexml = a2
        Do
            Try

                ' The closing tag is matched with its exact case. Lines found between one closing
                ' tag and the next opening tag are added to the following document.
                If Not NuovoAnno(contatorexml).Contains("</documentoSpesa>") Then
                    nuovaconta(contatorecicli) = nuovaconta(contatorecicli) & NuovoAnno(contatorexml) & vbNewLine
                Else
                    nuovaconta(contatorecicli) = nuovaconta(contatorecicli) & NuovoAnno(contatorexml) & vbNewLine
                    ' </precompilata> is added after every document, so each output file ends with
                    ' that line after its copy of the header.
                    nuovaconta(contatorecicli) = nuovaconta(contatorecicli) & "</precompilata>" & vbNewLine

                    contatorecicli += 1
                    ProgressBar5.Value += 1
                    ' Collection stops after the last counted document. Reading past the end of
                    ' the lines throws, and the Catch also leaves the loop.
                    If contatorecicli = NumeroDocumentiSpesa Then Exit Do

                End If
                contatorexml += 1

            Catch ex As Exception
                Exit Do
            End Try
        Loop Until NuovoAnno Is Nothing

        ' The progress bar is reset here and filled a second time while the files are written.
        ProgressBar5.Value = 0
        Dim RigaDaScrivere As String
        RigaDaScrivere = ""

        'Prende tutte le righe salvate nell'array e crea i file
        For ciclo = 0 To NumeroDocumentiSpesa - 1
            RigaDaScrivere = InizioFile
            RigaDaScrivere += nuovaconta(ciclo)
            ' Files are named IFCS_XML(0).xml, IFCS_XML(1).xml and so on. A file with the same
            ' name already in the folder is replaced.
            System.IO.File.WriteAllText(FolderBrowserDialog2.SelectedPath & "\IFCS_XML(" & ciclo & ").xml", RigaDaScrivere)
            ProgressBar5.Value += 1
        Next
        MsgBox("File Suddiviso in " & NumeroDocumentiSpesa & " files.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' A cancelled dialog clears the file name, and TextBox78 is then emptied, which makes
    ''' DividiFile return immediately.
    ''' </summary>
    Private Sub Button58_Click(sender As Object, e As EventArgs) Handles Button58.Click ' Seleziona File da dividere
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""
        If File.Exists(OpenFileDialog1.FileName) = True Then TextBox78.Text = OpenFileDialog1.FileName Else TextBox78.Text = ""
    End Sub

    Private Sub PictureBox62_Click(sender As Object, e As EventArgs) Handles PictureBox62.Click ' Info
        MsgBox("Permette di generare un file per ogni documento contenuto nel file selezionato e li salva tutti in una cartella.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Choosing a folder fills the grid; cancelling empties the path and sets the progress maximum
    ''' to zero.
    ''' </summary>
    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click ' Seleziona Cartella Files
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If Directory.Exists(FolderBrowserDialog2.SelectedPath) = True Then
            TextBox79.Text = FolderBrowserDialog2.SelectedPath
            RiempiElencoFileXML()
        Else
            TextBox79.Text = ""
            ProgressBar6.Maximum = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the files in the TextBox79 folder whose names end in .xml in any case, and leaves out
    ''' names containing IFCS_File_UNICO(. Column 0 holds the file's index in the full directory
    ''' listing, column 1 its name relative to the folder, and column 2 its full path.
    ''' </summary>
    Private Sub RiempiElencoFileXML()
        DataGridView7.Rows.Clear()
        Dim Estensione As String = ".xml"
        If TextBox79.Text <> "" Then
            Dim Percorso As String() = Directory.GetFiles(TextBox79.Text)
            For a1 = 0 To Percorso.Count - 1
                If Percorso(a1).Substring(Percorso(a1).Length - 4, 4).ToLower = Estensione Then
                    If Percorso(a1).Contains("IFCS_File_UNICO(") = False Then
                        DataGridView7.Rows.Add(1)
                        ' Skipped files still use up an index, so the numbers in column 0 can
                        ' jump, for example 0, 2, 3.
                        DataGridView7(0, DataGridView7.Rows.Count - 1).Value = a1
                        ' Removing the folder path leaves a leading backslash, for example \a.xml,
                        ' which Remove(0, 1) drops to give a.xml.
                        DataGridView7(1, DataGridView7.Rows.Count - 1).Value = Percorso(a1).ToString.Replace(TextBox79.Text, "").Remove(0, 1)
                        DataGridView7(2, DataGridView7.Rows.Count - 1).Value = Percorso(a1).ToString
                        ' NumericUpDown8 is incremented for each listed file and is not reset
                        ' here, so it keeps growing across repeated listings.
                        NumericUpDown8.Value += 1
                    End If
                End If
            Next
        End If
        ProgressBar6.Value = 0
        ProgressBar6.Maximum = DataGridView7.Rows.Count
    End Sub

    ''' <summary>
    ''' Shows the file of the clicked row. The file must exist and, unless CheckBox40 is checked,
    ''' pass ValidateXML. Its text is then loaded and rendered. The region, ASL, SSA and VAT codes
    ''' are extracted from it and each is compared with the configured value: a match is shown
    ''' checked in blue, a difference unchecked in red. The operation flag is translated into a
    ''' label.
    ''' </summary>
    Private Sub DataGridView7_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView7.CellClick
        If System.IO.File.Exists(DataGridView7(2, DataGridView7.CurrentRow.Index).Value) = True Then
            If ValidateXML(DataGridView7(2, DataGridView7.CurrentRow.Index).Value) = False And CheckBox40.Checked = False Then
                MsgBox("File XML non valido!", MsgBoxStyle.Exclamation)
                TextBox80.Text = ""
                TextBox81.Text = ""
                Exit Sub
            End If

            CaricaXMLCSelezionato()
            Try
                ' A document that passed validation but fails to render still keeps its raw text
                ' in TextBox80, and the code checks below still run.
                CaricaScontrinoXMLCSelezionato()
            Catch ex As Exception
                TextBox81.Text = "Documento Valido ma non riproducibile..."
            End Try

            ' Both sides are upper-cased, so the tag search and the comparison ignore case.
            CheckBox36.Text = "Codice Regione " & RecuperoStringa(TextBox80.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>")
            If CodRegione.ToUpper = RecuperoStringa(TextBox80.Text.ToUpper, "<CODICEREGIONE>", "</CODICEREGIONE>") Then
                CheckBox36.Checked = True
                CheckBox36.ForeColor = Color.Blue
            Else
                CheckBox36.Checked = False
                CheckBox36.ForeColor = Color.Red
            End If

            CheckBox37.Text = "Codice ASL " & RecuperoStringa(TextBox80.Text.ToUpper, "<CODICEASL>", "</CODICEASL>")
            If CodASL.ToUpper = RecuperoStringa(TextBox80.Text.ToUpper, "<CODICEASL>", "</CODICEASL>") Then
                CheckBox37.Checked = True
                CheckBox37.ForeColor = Color.Blue
            Else
                CheckBox37.Checked = False
                CheckBox37.ForeColor = Color.Red
            End If

            CheckBox38.Text = "Codice SSA " & RecuperoStringa(TextBox80.Text.ToUpper, "<CODICESSA>", "</CODICESSA>")
            If CodSSA.ToUpper = RecuperoStringa(TextBox80.Text.ToUpper, "<CODICESSA>", "</CODICESSA>") Then
                CheckBox38.Checked = True
                CheckBox38.ForeColor = Color.Blue
            Else
                CheckBox38.Checked = False
                CheckBox38.ForeColor = Color.Red
            End If

            CheckBox39.Text = "P.Iva " & RecuperoStringa(TextBox80.Text.ToUpper, "<PIVA>", "</PIVA>")
            If PivaP.ToUpper = RecuperoStringa(TextBox80.Text.ToUpper, "<PIVA>", "</PIVA>") Then
                CheckBox39.Checked = True
                CheckBox39.ForeColor = Color.Blue
            Else
                CheckBox39.Checked = False
                CheckBox39.ForeColor = Color.Red
            End If

            Dim flagoperazione As String = ""
            ' A flag other than I, V, R or C leaves the label as Operazione followed by a space.
            Select Case RecuperoStringa(TextBox80.Text.ToUpper, "<FLAGOPERAZIONE>", "</FLAGOPERAZIONE>")
                Case "I"
                    flagoperazione = "Primo Invio"
                Case "V"
                    flagoperazione = "Variazione"
                Case "R"
                    flagoperazione = "Rimborso"
                Case "C"
                    flagoperazione = "Cancellazione"
            End Select
            Label102.Text = "Operazione " & flagoperazione
        Else
            ' With no file at the row's path, the boxes are cleared, and the configured codes are
            ' shown in red with nothing to compare.
            TextBox80.Text = ""
            TextBox81.Text = ""
            CheckBox36.Text = "Codice Regione " & CodRegione
            CheckBox37.Text = "Codice ASL " & CodASL
            CheckBox38.Text = "Codice SSA " & CodSSA
            CheckBox39.Text = "P.Iva " & PivaP
            CheckBox36.ForeColor = Color.Red
            CheckBox37.ForeColor = Color.Red
            CheckBox38.ForeColor = Color.Red
            CheckBox39.ForeColor = Color.Red
            Label102.Text = "Operazione"
        End If
    End Sub

    Private Sub DataGridView7_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView7.CellContentClick

    End Sub

    ''' <summary>
    ''' The text loaded here is what the code comparisons in the cell click read back from
    ''' TextBox80.
    ''' </summary>
    Private Sub CaricaXMLCSelezionato()
        TextBox80.Text = System.IO.File.ReadAllText(DataGridView7(2, DataGridView7.CurrentRow.Index).Value)
    End Sub
#End Region

End Class
