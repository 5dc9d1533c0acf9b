' Imports receipts from a cash register export and turns each receipt into one inserted document.
' It also writes the receipt grid out as a tab-separated file and holds the settings and help
' handlers of the same form page. On import the temporary table is cleared, filled by
' TravasaInDatabaseNettuna3000, then walked date by date and receipt by receipt, and every receipt
' with a non-empty CFCliente goes to InserisciScontrinodaFile. The radio buttons pick a register
' model by setting shared form fields (TabCassa, NomeCassa, the VerificaS marker strings) that
' code reading the export file relies on. objConnection is one shared connection, opened and
' closed around each phase rather than held open.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills Nettuna3000Temp from the file, then groups its rows by Data and NumeroScontrino so
    ''' that each receipt is inserted once with the summed Prezzo as its total. It finishes by
    ''' reporting the shared counters and zeroing them.
    ''' </summary>
    Private Sub CaricaFileDaNettuna3000(ByVal percorsofile As String)
        'Carica il File Nettuna 3000
        Dim ControlloStorico As String = "NO"
        Dim CFCliente As String = ""
        Dim StrSQL As String
        Dim objCommand As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim objReader As OleDbDataReader
        Dim objReader2 As OleDbDataReader
        Dim objReader3 As OleDbDataReader
        Dim NumScontrino As String = ""
        Dim dtData As Date = Date.Today
        Dim Data2 As String
        Dim Dispositivo As String = ""
        Dim Totale As String = ""
        Dim CountData As Integer
        Dim CountScontrino As Integer
        Dim ArrayData As String = ""
        Dim CountRecord As Integer = 0
        Dim x As Integer
        Dim y As Integer

        'apro connessione database
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If


        'pulisco la tabella temporanea
        StrSQL = "DELETE * FROM Nettuna3000Temp"
        objCommand = New OleDbCommand(StrSQL, objConnection)
        ' The DELETE is run only for its effect on the table; objAdapter is never read afterwards.
        objAdapter = CType(objCommand.ExecuteScalar, OleDbDataAdapter)

        'chiudo connessione database
        If (objConnection.State = ConnectionState.Open) Then
            ' The connection is closed before the transfer call and reopened right after it, so
            ' the transfer starts with it closed.
            objConnection.Close()
        End If

        'Rilevo il contenuto del file e lo inserisco nel database
        Call TravasaInDatabaseNettuna3000(percorsofile)

        'cerco tutti i giorni
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If


        ' The distinct dates are counted first because the loop below reads the date reader a
        ' fixed CountData times instead of looping on Read returning False.
        StrSQL = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna3000Temp)"
        objCommand2 = New OleDbCommand(StrSQL, objConnection)
        objReader2 = objCommand2.ExecuteReader

        objReader2.Read()

        ' With an empty table the count is 0 and the whole date loop is skipped.
        CountData = CInt(objReader2(0))

        objReader2.Close()
        'se vi sono scontrini da inviare procedo :)
        If CountData > 0 Then

            'Prendo tutte le date e mi sposto scontrino su scontrino
            StrSQL = "SELECT Distinct(Data) FROM Nettuna3000Temp"
            objCommand = New OleDbCommand(StrSQL, objConnection)
            ' This reader stays open for the whole outer loop while the receipt queries run on the
            ' same connection; it is closed only after the last date.
            objReader = objCommand.ExecuteReader

            For x = 0 To CountData - 1 'mi muovo data su data

                objReader.Read()

                dtData = objReader(0)

                ' Builds a month/day/year string without padding for the #...# literal, which the
                ' database reads month first; for example day 5 of month 3 becomes "3/5/" followed
                ' by the year, so day and month are not swapped.
                Data2 = dtData.Month & "/" & dtData.Day & "/" & dtData.Year

                ' Same count-then-iterate pattern as for dates: it counts the distinct receipt
                ' numbers on this date, and that count bounds the reads of objReader2 below.
                StrSQL = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna3000Temp WHERE Data=#" & Data2 & "#)"
                objCommand2 = New OleDbCommand(StrSQL, objConnection)
                objReader2 = objCommand2.ExecuteReader

                objReader2.Read()

                CountScontrino = CInt(objReader2(0))

                objReader2.Close()

                If CountScontrino > 0 Then 'Vi sono scontrini in questo giorno!

                    ' objReader2 is reused: the count reader was closed above, and now it lists
                    ' this date's receipt numbers.
                    StrSQL = "SELECT Distinct(NumeroScontrino) FROM Nettuna3000Temp WHERE Data=#" & Data2 & "#"
                    objCommand2 = New OleDbCommand(StrSQL, objConnection)
                    objReader2 = objCommand2.ExecuteReader

                    For y = 0 To CountScontrino - 1 'mi muovo scontrino su scontrino!

                        objReader2.Read()

                        Try

                            'Prendo Codice Fiscale Cliente
                            CFCliente = ""
                            ' The "?" is a positional OleDb parameter, so the single AddWithValue
                            ' below fills it whatever its name; the value is the current receipt
                            ' number as read, with its original type.
                            StrSQL = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna3000Temp WHERE Data=#" & Data2 & "# AND NumeroScontrino=?"
                            objCommand = New OleDbCommand(StrSQL, objConnection)
                            objCommand.Parameters.AddWithValue("@NumeroScontrino", objReader2(0))
                            objReader3 = objCommand.ExecuteReader
                            ' Only the first row of the receipt is read, so device, fiscal code
                            ' and date come from that row alone.
                            objReader3.Read()

                            ' Values are taken by column position in the SELECT order; a DBNull in
                            ' any of them cannot be assigned to a String and throws, which leads
                            ' to the Catch and skips the receipt.
                            CFCliente = objReader3(0)
                            Dispositivo = objReader3(1)
                            ' The date is kept as text here and turned back into a Date with CDate
                            ' when the receipt is inserted.
                            ArrayData = objReader3(2)
                            NumScontrino = objReader3(3)

                            objReader3.Close()

                            'Prendo il prezzo!
                            Totale = ""

                            ' Total of the receipt is the sum of Prezzo over all its rows, e.g.
                            ' lines of 2.50 and 1.00 give 3.5; with no matching rows SUM gives
                            ' Null, the assignment throws and the receipt is skipped.
                            StrSQL = "SELECT SUM(Prezzo) FROM Nettuna3000Temp WHERE Data=#" & Data2 & "# AND NumeroScontrino=?"
                            objCommand = New OleDbCommand(StrSQL, objConnection)
                            objCommand.Parameters.AddWithValue("@NumeroScontrino", objReader2(0))
                            objReader3 = objCommand.ExecuteReader
                            objReader3.Read()

                            Totale = objReader3(0)

                            objReader3.Close()

                        Catch ex As Exception

                            ' The reader is closed here so the next command on the shared
                            ' connection can run; the empty CFCliente then marks the receipt as
                            ' not to be inserted.
                            If objReader3 IsNot Nothing AndAlso Not objReader3.IsClosed Then
                                objReader3.Close()
                            End If
                            CFCliente = ""

                        End Try


                        'Controllo se lo scontrino è gia inserito 
                        ControlloStorico = "SI" 'lo metto come gia inserito e successivamente correggo

                        If CFCliente = "" Then 'Dispositivo non è un numero o partita iva non inserita
                            ControlloStorico = "NO"
                        End If


                        ' Reached for every receipt number; only receipts that kept a fiscal code
                        ' get this far.
                        If ControlloStorico = "SI" Then

                            'CONTROLLO è SUPERATO
                            'BISOGNA AGGIUNGERE NEI DOCUMENTI NELLO STORICO!!!
                            CountRecord = CountRecord + 1

                            ' Values still hold those read for this receipt, because a failed read
                            ' clears CFCliente and the receipt never reaches this call.
                            Call InserisciScontrinodaFile(Dispositivo, NumScontrino, CFCliente, Totale, CDate(ArrayData))

                            ' Reset so that no value from this receipt carries into the next one.
                            Dispositivo = ""
                            NumScontrino = ""
                            Totale = ""
                            ControlloStorico = "NO"

                        End If

                    Next

                    ' Must be closed before the next date, since objReader2 is reused there for
                    ' the count query.
                    objReader2.Close()

                End If


            Next

            objReader.Close()

        End If

        'chiudo connessione database
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        ' The counters are form fields that this method does not change before the message; they
        ' are shown, then zeroed so the next import starts counting from zero.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 3000 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        ' Stops Timer3 once the import has ended.
        Timer3.Stop()
    End Sub

    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        ' An empty grid only warns; nothing is exported.
        If DataGridView6.RowCount > 0 Then
            Call EsportaElencoXLS()
        Else
            MsgBox("Elenco vuoto!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Writes one tab-separated text line per grid row under a header line. It uses grid columns 1
    ''' to 9 (column 0 is not written) and saves the result with an .xls extension in the chosen
    ''' folder, so that spreadsheet programs open it as a table.
    ''' </summary>
    Private Sub EsportaElencoXLS()
        Dim MyString As String = "Tessera Sanitaria" & vbTab & "Data Documento" & vbTab & "Numero Documento" & vbTab & "Dispositivo" & vbTab & "Totale" & vbTab & "Operazione" & vbTab & "Data Operazione" & vbTab & "Protocollo" & vbTab & "Esito" & vbCrLf
        Dim i As Integer = 0
        Dim Codice As String = ""
        Dim CodiceFiscale As String = ""
        Dim DataDocumento As String = ""
        Dim NumDocumento As String = ""
        Dim Dispositivo As String = ""
        Dim Totale As String = ""
        Dim Data As String = ""
        Dim Percorso As String = ""
        Dim ProtocolloRALRANOR As String = ""
        Dim Esito As String = ""
        Dim ControlloCodiceFiscale As Boolean = True


        ' Cancelling the dialog exports nothing, even though any earlier SelectedPath is kept.
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' If the selected folder does not exist, nothing is written and no message is shown.
        If System.IO.Directory.Exists(FolderBrowserDialog2.SelectedPath) Then

            'creo la stringa
            For i = 0 To DataGridView6.RowCount - 1
                ' Every cell is read with Value.ToString, so a row with an empty cell (Nothing)
                ' makes the export throw.
                Codice = DataGridView6(1, i).Value.ToString
                DataDocumento = DataGridView6(2, i).Value.ToString
                NumDocumento = DataGridView6(3, i).Value.ToString
                Dispositivo = DataGridView6(4, i).Value.ToString
                Totale = DataGridView6(5, i).Value.ToString
                Data = DataGridView6(6, i).Value.ToString
                Percorso = DataGridView6(7, i).Value.ToString
                ' The protocol column is written with a leading dot in front of the cell text.
                ProtocolloRALRANOR = "." & DataGridView6(8, i).Value.ToString
                Esito = DataGridView6(9, i).Value.ToString
                ' Each data line starts with a space before the code, and the total is passed
                ' through ControlloDecimali before it is written.
                MyString = MyString & " " & Codice & vbTab & DataDocumento & vbTab & NumDocumento & vbTab & Dispositivo & vbTab & ControlloDecimali(Totale) & vbTab & Data & vbTab & Percorso & vbTab & ProtocolloRALRANOR & vbTab & Esito & vbCrLf
            Next

            Dim Mese As String = ""
            Dim Giorno As String = ""
            Dim Ora As String = ""
            Dim Minuto As String = ""
            Dim Secondo As String = ""

            ' Each date and time part below 10 gets a "0" prefix, so the name always has
            ' fixed-width fields, e.g. month 3 and hour 9 are written as "03" and "09".
            If Date.Today.Month < 10 Then
                Mese = "0"
            End If

            If Date.Today.Day < 10 Then
                Giorno = "0"
            End If


            If Date.Now.Hour < 10 Then
                Ora = "0"
            End If

            If Date.Now.Minute < 10 Then
                Minuto = "0"
            End If


            If Date.Now.Second < 10 Then
                Secondo = "0"
            End If

            'mi sposto nella cartella richiesta
            Dim CorrectXLS As String = FolderBrowserDialog2.SelectedPath & "\ElencoXLS_" & Date.Today.Year & Mese & Date.Today.Month & Giorno & Date.Today.Day & Ora & Date.Now.Hour & Minuto & Date.Now.Minute & Secondo & Date.Now.Second & ".xls"
            ' AppendAllText creates the file if it is missing; a second export within the same
            ' second finds the same name and appends to that file.
            File.AppendAllText(CorrectXLS, MyString)
            MsgBox("File Creato!", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub TabPage11_Click(sender As System.Object, e As System.EventArgs) Handles TabPage11.Click


    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and for the one being set, so the
    ''' grid is emptied on every switch. Only the newly checked button then sets the model state:
    ''' table name, display name, help texts and the marker strings stored for the code that parses
    ''' the export file.
    ''' </summary>
    Private Sub RadioButton38_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton38.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton38.Checked = True Then
            PictureBox8.Image = PictureBox31.Image
            TabCassa = "StoricoTempChicago3i"
            NomeCassa = "Chicago 3i"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Chicago 3i"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            ' These markers and StringadiControllo are only stored here; nothing in this handler
            ' reads them.
            VerificaS01 = "                    EURO"
            VerificaS02 = "CODICE FISCALE CLIENTE"
            VerificaS03 = ":"
            VerificaS04 = "TOTALE EURO"
            VerificaS05 = "IDT CR"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Same layout as the other model handlers; this model and the two that follow share identical
    ''' marker strings and differ only in TabCassa, name and picture.
    ''' </summary>
    Private Sub RadioButton39_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton39.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton39.Checked = True Then
            PictureBox8.Image = PictureBox32.Image
            TabCassa = "StoricoTempNettunaJet"
            NomeCassa = "Nettuna Jet"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna Jet"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton40_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton40.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton40.Checked = True Then
            PictureBox8.Image = PictureBox33.Image
            TabCassa = "StoricoTempNettuna600"
            NomeCassa = "Nettuna 600"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 600"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton41_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton41.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton41.Checked = True Then
            PictureBox8.Image = PictureBox34.Image
            TabCassa = "StoricoTempNettuna7000"
            NomeCassa = "Nettuna 7000"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 7000"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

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
    ''' Uses its own set of markers, with StringadiControllo equal to VerificaS01.
    ''' </summary>
    Private Sub RadioButton42_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton42.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton42.Checked = True Then
            PictureBox8.Image = PictureBox35.Image
            TabCassa = "StoricoTempCorisTechzero5"
            NomeCassa = "Coris Tech zero5"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Coris Tech zero5"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "*** "
            VerificaS04 = "N."
            VerificaS05 = ":"
            StringadiControllo = "                    EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' After confirmation it saves the options, reloads the expense types and the view settings,
    ''' then refills the grid. CheckBox35 chooses between the deletions list and the list from the
    ''' register table. ProgressBar2 is reset only when the grid is not empty afterwards.
    ''' </summary>
    Private Sub Button48_Click(sender As System.Object, e As System.EventArgs) Handles Button48.Click

        If MsgBox("Salvare le Tipologie Di Spesa selezionate?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call SalvaTipologie()
            Call RiempiTipoDiSpesa()

            Call VisualScontrinoInvio()
            Call VisualXMLInvio()

            If DataGridView6.RowCount > 0 Then
                If CheckBox35.Checked = True Then
                    Call RiempiCancellazioni()
                Else
                    Call RiempiListaDaTABCassa()
                End If

                ProgressBar2.Maximum = DataGridView6.RowCount
                ProgressBar2.Value = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns each expense-type checkbox into a 0/1 flag and writes all of them, plus
    ''' TipologiaAttività, in one UPDATE. Any runtime error jumps to Buona, where it is shown and
    ''' appended to Error.log.
    ''' </summary>
    Private Sub SalvaTipologie()
        On Error GoTo Buona

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim OptCostoTK As Integer = 0
        Dim OptCostoFC As Integer = 0
        Dim OptCostoFV As Integer = 0
        Dim OptCostoSV As Integer = 0
        Dim OptCostoSP As Integer = 0
        Dim OptCostoAD As Integer = 0
        Dim OptCostoAS As Integer = 0
        Dim OptCostoSR As Integer = 0
        Dim OptCostoCT As Integer = 0
        Dim OptCostoPI As Integer = 0
        Dim OptCostoIC As Integer = 0
        Dim OptCostoAA As Integer = 0

        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim StringaINSERT As String

        ' Each flag stays 0 unless its checkbox is checked; the checkbox numbers do not follow the
        ' order of the flags, so the mapping must be kept as written.
        If CheckBox32.Checked = True Then
            OptCostoTK = 1
        End If

        If CheckBox31.Checked = True Then
            OptCostoFC = 1
        End If

        If CheckBox30.Checked = True Then
            OptCostoFV = 1
        End If

        If CheckBox29.Checked = True Then
            OptCostoSV = 1
        End If

        If CheckBox28.Checked = True Then
            OptCostoSP = 1
        End If

        If CheckBox27.Checked = True Then
            OptCostoAD = 1
        End If

        If CheckBox21.Checked = True Then
            OptCostoAS = 1
        End If

        If CheckBox22.Checked = True Then
            OptCostoSR = 1
        End If

        If CheckBox23.Checked = True Then
            OptCostoCT = 1
        End If

        If CheckBox24.Checked = True Then
            OptCostoPI = 1
        End If

        If CheckBox25.Checked = True Then
            OptCostoIC = 1
        End If

        If CheckBox26.Checked = True Then
            OptCostoAA = 1
        End If

        ' The UPDATE has no WHERE clause, so it sets the same values on every row of
        ' SistemaTSOpzioni.
        StringaINSERT = "UPDATE SistemaTSOpzioni SET OptTK=" & OptCostoTK & ",OptFC=" & OptCostoFC & ",OptFV=" & OptCostoFV & ",OptSV=" & OptCostoSV & ",OptSP=" & OptCostoSP & ",OptAD=" & OptCostoAD & ",OptAS=" & OptCostoAS & ",OptSR=" & OptCostoSR & ",OptCT=" & OptCostoCT & ",OptPI=" & OptCostoPI & ",OptIC=" & OptCostoIC & ",OptAA=" & OptCostoAA & ",TipologiaAttività=?"
        objCommand = New OleDbCommand(StringaINSERT, objConnection)
        ' If(...) replaces a Nothing TipologiaAttività with an empty string, so the positional
        ' parameter always gets a value.
        objCommand.Parameters.AddWithValue("@TipologiaAttivita", If(TipologiaAttività, ""))
        objAdapter = CType(objCommand.ExecuteScalar, OleDbDataAdapter)

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        MsgBox("Opzioni Tipologia di Spesa Salvate.", MsgBoxStyle.Information)

' A successful run also falls through to this label; Err.Number is then 0 and nothing more
' happens.
Buona:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '**** LOG Gestione Errori****
            Dim Riga As String = Application.StartupPath & "\Error.log"
            ' Log line with unpadded day, month, hour and minute, followed by the error number,
            ' Erl, form name and description; AppendAllText creates Error.log in the startup
            ' folder if it is missing.
            Dim DataOra As String = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(Riga, DataOra)
            '**** LOG ****
        Else
            '... no action.
        End If

    End Sub

    ''' <summary>
    ''' This click handler and the ones below only show a help message for a settings field; none of
    ''' them changes any state.
    ''' </summary>
    Private Sub PictureBox42_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox42.Click
        MsgBox("E' il Codice Fiscale del legale rappresentante dell'attività.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox43_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox43.Click
        MsgBox("E' la Partita Iva dell'attività.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox37_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox37.Click
        ' The owner code is split as 3-3-6 digits: this field is the middle group, the region code
        ' is the first group and the SSA code is the last six.
        MsgBox("Il Codice Asl è composto dalle seconde 3 cifre (YYY) del Codice Proprietario xxx-YYY-zzzzzz" & vbCrLf & "Istruzini per reperirlo:" & vbCrLf & "1) Accedere al portale tessera sanitaria con  le credenziali." & vbCrLf & "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbCrLf & "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox36_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox36.Click
        MsgBox("Il Codice Regione è composto dalle prime 3 cifre (XXX) del Codice Proprietario XXX-yyy-zzzzzz" & vbCrLf & "Istruzini per reperirlo:" & vbCrLf & "1) Accedere al portale tessera sanitaria con  le credenziali." & vbCrLf & "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbCrLf & "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox38_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox38.Click
        MsgBox("Il Codice SSA è composto dalle ultime 6 cifre (ZZZZZZ) del Codice Proprietario xxx-yyy-ZZZZZZ" & vbCrLf & "Istruzini per reperirlo:" & vbCrLf & "1) Accedere al portale tessera sanitaria con  le credenziali." & vbCrLf & "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbCrLf & "3)Scaricare il file in PDF, all'interno c'è il Codice Proprietario.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox39_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox39.Click
        MsgBox("Il Pincode è un numero assegnato dal Sistema Tessera Sanitaria" & vbCrLf & "Istruzini per reperirlo:" & vbCrLf & "1) Accedere al portale tessera sanitaria con  le credenziali." & vbCrLf & "2)Cliccare su 'Profilo Utente' (parte sinistra dello schermo) e poi su 'Stampa Pincode' (in alto a destra dello schemro)" & vbCrLf & "3)Scaricare il file in PDF, all'interno c'è il Pincode.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox40_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox40.Click
        MsgBox("E' il Codice Identificativo fornito tramite PEC con il quale si accede al Portale Progetto Tessera Sanitaria.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox41_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox41.Click
        MsgBox("E' la Parola Chiave con la quale si accede al Portale Progetto Tessera Sanitaria." & vbCrLf & "Attenzione! La parola chiave scade periodicamente. Accertarsi della sua validità.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox44_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox44.Click
        MsgBox("I dati da inserire in questo riquadro sono utili per una più familiare visualizzazione dei documenti fiscali.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox45_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox45.Click
        ' The device number is 1 for invoices and fiscal receipts, and the last three digits of
        ' the register serial number for receipts issued by the register.
        MsgBox("Il Numero del Dispositivo va valorizzato '1' se si tratta di Fattura o Ricevuta Fiscale," & vbCrLf & "con gli ultimi 3 numeri della matricola della cassa se si tratta di Scontrino.", MsgBoxStyle.Information)

    End Sub

    Private Sub PictureBox46_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox46.Click
        MsgBox("La Descrizione ha come unico fine quello di rendere più comprensibile la lettura del documento in chiaro.", MsgBoxStyle.Information)

    End Sub
End Class
