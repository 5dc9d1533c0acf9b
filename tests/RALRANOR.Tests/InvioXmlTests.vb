''' <summary>
''' TabPage8 "Invio e Visualizza XML": invio di un file XML (TabPage9) o di una cartella
''' (TabPage17) al sostituto del Sistema TS, elenco degli invii in InvioDaXML (TabPage10).
''' Richiede stubs/SistemaTS in esecuzione. I file sono l'XML che il programma scrive in TabPage2.
''' </summary>
Public Class InvioXmlTests
    ''' <summary>
    ''' Shared, so one timer serves every instance. Program creates a new instance for each test,
    ''' and the If in Prepara starts the timer only once per run.
    ''' </summary>
    Private Shared WithEvents Chiusore As Timer
    Private Const CF As String = "RSSMRA80A01H501U"

    ''' <summary>Job 1: scelta (Button19) e invio (Button20) di un file; l'invio è nell'elenco col protocollo.</summary>
    Public Sub InviaUnFile()
        Dim f = Prepara()
        Dim percorso = ScriviDocumento(f, "601")
        ' FileName is set in advance, so the dialog that Button19 opens returns this path once the
        ' timer accepts it.
        Campo(f, "OpenFileDialog1").FileName = percorso
        Clicca(f, "Button19")
        ' Button19 is expected to show the path in TextBox45, the raw file text in TextBox46 and a
        ' receipt preview in TextBox47.
        Verifica(Campo(f, "TextBox45").Text = percorso AndAlso Campo(f, "TextBox46").Text = File.ReadAllText(percorso), "file mostrato")
        Verifica(Campo(f, "TextBox47").Text.Contains("Scontrino n° 601"), "scontrino: " & Campo(f, "TextBox47").Text)
        Dim piva As CheckBox = Campo(f, "CheckBox10")
        ' The file holds the same VAT number that Prepara sets for the owner. CheckBox10 is
        ' therefore expected to be checked, blue, and labelled with that number.
        Verifica(piva.Checked AndAlso piva.ForeColor = Drawing.Color.Blue AndAlso piva.Text = "P.Iva 01234567897", "P.Iva uguale: spuntata in blu")
        Clicca(f, "Button20")
        ' Prepara emptied InvioDaXML, so Single fails if this send wrote no row or more than one.
        Dim riga = Sql("SELECT Protocollo, FileXML, DataOperazione, Operazione FROM InvioDaXML").Single()
        Verifica(CStr(riga(0)) <> "" AndAlso Messaggi.Any(Function(m) m.Contains("PROT." & CStr(riga(0)))), "protocollo: " & String.Join(" | ", Messaggi))
        ' The stored row must keep the whole file text, today's date and operation I.
        Verifica(CStr(riga(1)) = File.ReadAllText(percorso) AndAlso CDate(riga(2)) = Today AndAlso CStr(riga(3)) = "I", "riga registrata")
    End Sub

    ''' <summary>Job 2: una cartella di due file (Button60), tutti inviati (Button70): due protocolli nell'elenco.</summary>
    Public Sub InviaUnaCartella()
        Dim f = Prepara()
        ScriviDocumento(f, "602")
        ScriviDocumento(f, "603")
        ' Prepara recreated the folder, so it holds only the two files just written.
        Campo(f, "FolderBrowserDialog2").SelectedPath = Cartella()
        Clicca(f, "Button60")
        Clicca(f, "Button70")
        Dim griglia As DataGridView = Campo(f, "DataGridView7")
        Dim protocolli = Sql("SELECT Protocollo FROM InvioDaXML").Select(Function(r) CStr(r(0))).ToList()
        ' ProgressBar6 at 2 and two protocols in InvioDaXML both count the files sent. Each grid
        ' row's column 3 must then be one of those protocols.
        Verifica(protocolli.Count = 2 AndAlso Campo(f, "ProgressBar6").Value = 2, "due invii: " & String.Join(" | ", Messaggi))
        Verifica(griglia.Rows.Cast(Of DataGridViewRow).All(Function(r) protocolli.Contains(CStr(r.Cells(3).Value))), "protocolli nell'elenco dei file")
    End Sub

    ''' <summary>Job 3: ricerca per anno e per tipo (Button28), clic sulla riga, richiesta dell'esito (Button33).</summary>
    Public Sub CercaNellElencoEdEsito()
        Dim f = Prepara()
        Dim percorso = ScriviDocumento(f, "604")
        ' The form's InvioDatiDaFileXML is called directly, and its return value is kept as the
        ' protocol of a send dated today.
        Dim protocollo As String = Chiama(f, "InvioDatiDaFileXML", percorso)
        Dim testo = File.ReadAllText(percorso)
        ' Rows 900 (operation I) and 901 (operation V) share the same XML and a fixed earlier
        ' date. This gives the year and type filters rows to tell apart from today's send.
        Sql("INSERT INTO InvioDaXML (Protocollo, FileXML, DataOperazione, Operazione, CodER) VALUES (?,?,?,?,?)", "900", testo, New Date(2025, 6, 1), "I", "")
        Sql("INSERT INTO InvioDaXML (Protocollo, FileXML, DataOperazione, Operazione, CodER) VALUES (?,?,?,?,?)", "901", testo, New Date(2025, 6, 1), "V", "")
        Dim griglia As DataGridView = Campo(f, "DataGridView4")
        Dim Cerca = Function() As String
                        Clicca(f, "Button28")
                        Return String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                    End Function
        Campo(f, "RadioButton18").Checked = True
        Campo(f, "NumericUpDown5").Value = 2025
        ' The expected order 901,900 lists the variation first. Unchecking CheckBox13 then drops
        ' it, so only 900 is left.
        Verifica(Cerca() = "901,900", "anno 2025")
        Campo(f, "CheckBox13").Checked = False
        Verifica(Cerca() = "900", "anno 2025 senza Variazione")
        ' With the current year selected, only the row written by InvioDatiDaFileXML is listed.
        Campo(f, "NumericUpDown5").Value = Today.Year
        Verifica(Cerca() = protocollo, "anno corrente")
        ' The CellClick handler is called directly, not through a real click. The first visible
        ' cell of row 0 is made current first, so the handler finds a selected row.
        griglia.CurrentCell = griglia.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        Chiama(f, "DataGridView4_CellClick", griglia, New DataGridViewCellEventArgs(0, 0))
        Verifica(Campo(f, "TextBox49").Text = testo AndAlso Campo(f, "TextBox48").Text.Contains("Scontrino n° 604"), "XML e scontrino della riga")
        ' Messages are cleared so that the check below sees only what the outcome request reports.
        Messaggi.Clear()
        Clicca(f, "Button33")
        Verifica(Messaggi.Contains("Richiesta Terminata. Esito: 000") AndAlso Campo(f, "TextBox59").Text = "Controllo Superato", "esito: " & String.Join(" | ", Messaggi))
        ' The outcome 000 must also be written back to CodER of that protocol's row.
        Verifica(CStr(Sql("SELECT CodER FROM InvioDaXML WHERE Protocollo=?", protocollo).Single()(0)) = "000", "esito registrato")
    End Sub

    ''' <summary>Un file inviato da TabPage9, scelto nell'elenco di TabPage10: Button21 ne scrive la ricevuta PDF.</summary>
    Public Sub RitiraPdfDellInvioSelezionato()
        Dim f = Prepara()
        Campo(f, "OpenFileDialog1").FileName = ScriviDocumento(f, "606")
        Clicca(f, "Button19")
        Clicca(f, "Button20")
        Dim protocollo = CStr(Sql("SELECT Protocollo FROM InvioDaXML").Single()(0))
        ' The receipt is expected in a SistemaTS folder under the start path, named
        ' Ric_<protocol>.pdf.
        Dim ricevuta = Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocollo & ".pdf")
        ' TextBox39 gets a marker value, so the last check can show that Button21 does not
        ' overwrite it.
        Campo(f, "TextBox39").Text = "Errore"
        Clicca(f, "Button28")
        Dim griglia As DataGridView = Campo(f, "DataGridView4")
        ' Button28 listed only the row of this send, because Prepara emptied InvioDaXML, so row 0
        ' is that send.
        griglia.CurrentCell = griglia.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        Clicca(f, "Button21")
        ' The PDF's text must contain the protocol.
        Verifica(File.Exists(ricevuta) AndAlso File.ReadAllText(ricevuta).Contains(protocollo), "ricevuta scritta: " & String.Join(" | ", Messaggi))
        Verifica(Campo(f, "TextBox39").Text = "Errore", "protocollo di TabPage3 lasciato")
    End Sub

    ''' <summary>Job 4: un XML non valido è rifiutato; con CheckBox40 è mostrato, ma non inviato (Button61).</summary>
    Public Sub XmlNonValidoRifiutato()
        Dim f = Prepara()
        Dim percorso = ScriviDocumento(f, "605")
        ' Renaming the importo element to prezzo makes the document fail validation while it stays
        ' readable text.
        File.WriteAllText(percorso, File.ReadAllText(percorso).Replace("<importo>12.50</importo>", "<prezzo>12.50</prezzo>"))
        Campo(f, "TextBox79").Text = Cartella()
        ' RiempiElencoFileXML lists the folder in DataGridView7. doc605.xml is the only file
        ' there, so row 0 is that file.
        Chiama(f, "RiempiElencoFileXML")
        Dim griglia As DataGridView = Campo(f, "DataGridView7")
        griglia.CurrentCell = griglia.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        Chiama(f, "DataGridView7_CellClick", griglia, New DataGridViewCellEventArgs(1, 0))
        ' The expected result is exactly one message, nothing shown in TextBox80, and TextBox79
        ' still pointing at the folder.
        Verifica(Messaggi.SequenceEqual({"File XML non valido!"}) AndAlso Campo(f, "TextBox80").Text = "" AndAlso Campo(f, "TextBox79").Text = Cartella(), "rifiutato, cartella tenuta")
        Campo(f, "CheckBox40").Checked = True
        Chiama(f, "DataGridView7_CellClick", griglia, New DataGridViewCellEventArgs(1, 0))
        ' With CheckBox40 checked, the same click shows the invalid XML, and CheckBox39 turns blue
        ' because the VAT number matches.
        Verifica(Campo(f, "TextBox80").Text.Contains("<prezzo>12.50</prezzo>") AndAlso Campo(f, "CheckBox39").ForeColor = Drawing.Color.Blue, "mostrato con CheckBox40, P.Iva uguale in blu")
        Messaggi.Clear()
        Clicca(f, "Button61")
        ' Button61 still refuses the file with a single message and writes no row to InvioDaXML.
        Verifica(Messaggi.Count = 1 AndAlso Messaggi(0).StartsWith("File XML non valido!") AndAlso Sql("SELECT ID FROM InvioDaXML").Count = 0, "invio rifiutato: " & String.Join(" | ", Messaggi))
    End Sub

    ' Il form con i dati del proprietario accettati dal sostituto, la cartella dei file vuota e
    ' l'elenco degli invii vuoto. I dialoghi di scelta si chiudono subito e tengono il percorso.
    Private Function Prepara() As Object
        If Chiusore Is Nothing Then
            Chiusore = New Timer With {.Interval = 50}
            Chiusore.Start()
        End If
        ' The folder is rebuilt empty before each test, so folder listings and folder sends see
        ' only that test's files.
        If Directory.Exists(Cartella()) Then Directory.Delete(Cartella(), True)
        Directory.CreateDirectory(Cartella())
        Dim f = NuovoForm()
        ' InvioDaXML is emptied so that the Single and Count checks see only the current test's
        ' sends.
        Sql("DELETE FROM InvioDaXML")
        Imposta(f, "CodFiscP", "BNCGNN75C12F205V")
        Imposta(f, "PivaP", "01234567897")
        Imposta(f, "UsernameP", "utente")
        Imposta(f, "PasswordP", "password")
        Imposta(f, "PinCodeP", "1234567890")
        Return f
    End Function

    ' L'XML di un documento di TabPage2 (una riga AD da 12,50), salvato nella cartella.
    Private Function ScriviDocumento(f As Object, numero As String) As String
        ' The rows of DataGridView2 are cleared first. Each document therefore has one AD row of
        ' 12,50, even when this is called twice on the same form.
        Campo(f, "DataGridView2").Rows.Clear()
        Campo(f, "TextBox20").Text = CF
        Campo(f, "TextBox21").Text = "123"
        Campo(f, "TextBox23").Text = numero
        Campo(f, "DateTimePicker1").Value = Today.AddDays(-1)
        Campo(f, "DateTimePicker3").Value = Today.AddDays(-1)
        Campo(f, "TextBox1").Text = "Occhiali"
        Campo(f, "NumericUpDown2").Value = 12.5D
        Campo(f, "TextBox2").Text = "AD"
        ' Button1 adds the row. The XML is then read from the form's TestoXML value and saved as
        ' doc<number>.xml in the folder.
        Clicca(f, "Button1")
        Dim percorso = Path.Combine(Cartella(), "doc" & numero & ".xml")
        File.WriteAllText(percorso, Campo(f, "TestoXML"))
        Return percorso
    End Function

    Private Shared Function Cartella() As String
        Return Path.Combine(Application.StartupPath, "InvioXml")
    End Function

    Private Shared Sub Chiusore_Tick(sender As Object, e As EventArgs) Handles Chiusore.Tick
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim nome = finestra.GetType().Name
            ' Forms are matched by type name, and the button the form sets as AcceptButton is
            ' pressed, just as in InoltroTests.
            If nome = "DialogForm" Then finestra.AcceptButton.PerformClick()
        Next
    End Sub
End Class
