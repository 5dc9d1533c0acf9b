' Runs batch operations over the receipts listed in DataGridView6, and imports receipts from cash
' register journal exports. The two batch buttons walk the grid row by row and take the protocol
' from column 8. One downloads each receipt PDF from a SOAP service into a chosen folder; the
' other stores each operation's outcome in the CodEsito column of the table named by TabCassa.
' Each register radio button clears the grid and sets the shared fields TabCassa, NomeCassa and
' the marker strings, so the batch update writes to whichever table was set last. The Ditron
' parsers read a text journal twice: first for the station code, then line by line with a
' two-state flag. Each receipt goes to InserisciScontrinodaFile once its number, fiscal code,
' amount and date are all found.
Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Security
Imports System.Net.Security
Imports System.Net
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Image
Imports MySql.Data.MySqlClient

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


#Region "PDF"

    ''' <summary>
    ''' Downloads the PDF receipt for every grid row into one folder the user picks, and reports how
    ''' many were ready. The progress bar is raised once per row, so its Maximum must be at least
    ''' the row count, or the increment throws.
    ''' </summary>
    Private Sub Button67_Click(sender As System.Object, e As System.EventArgs) Handles Button67.Click
        Dim risposta As Integer = MsgBox("L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo)
        If risposta = MsgBoxResult.No Then
            Exit Sub
        End If

        ProgressBar7.Value = 0
        If DataGridView6.RowCount > 0 Then

            'apro cartella
            If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
            ' A cancel empties the path, so the folder test alone decides whether to run, and a
            ' cancel ends without a message.
            If Directory.Exists(FolderBrowserDialog2.SelectedPath) = True Then
                ' Both counters are form fields that RichiediDPFRichiestaMiltipla raises. Zeroing
                ' them here makes the final message count only this run.
                PDFpronti = 0
                PDFnonpronti = 0
                For IndexRiga As Integer = 0 To DataGridView6.RowCount - 1
                    ' Column 8 holds the protocol. Each call handles its own errors with a message
                    ' box, so one failing row does not stop the loop, but every failure waits for
                    ' the user to dismiss it.
                    Call RichiediDPFRichiestaMiltipla(FolderBrowserDialog2.SelectedPath, DataGridView6(8, IndexRiga).Value)
                    ProgressBar7.Value += 1
                Next
                ' A protocol whose PDF file already exists in the folder is counted in neither
                ' total, so the two numbers can add up to less than the row count.
                MsgBox("Operazione completata! PDF pronti:" & PDFpronti & " - NON pronti:" & PDFnonpronti, MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
        End If
        ProgressBar7.Value = 0
    End Sub

    ''' <summary>
    ''' Asks the receipt service for one protocol's PDF and writes it as Esito_&lt;protocol&gt;.pdf
    ''' in Cartella. It raises PDFpronti when a new file is written and PDFnonpronti when the
    ''' service answers with a nonzero outcome. A new binding and client are built on every call, so
    ''' each row opens its own connection.
    ''' </summary>
    Private Sub RichiediDPFRichiestaMiltipla(ByVal Cartella As String, ByVal ProtocolloM As String)
        Dim binding As New BasicHttpBinding()
        ' Streamed MTOM transfer carries the PDF bytes as a binary attachment rather than base64
        ' text. Transport security means the endpoint must be an https address.
        binding.TransferMode = TransferMode.Streamed
        binding.MessageEncoding = WSMessageEncoding.Mtom
        binding.Security.Mode = BasicHttpSecurityMode.Transport
        ' One minute and thirty seconds for sending each request.
        binding.SendTimeout = New TimeSpan(0, 1, 30)

        Dim endpoint As EndpointAddress

        Try
            ' An endpoint string that is not a valid URI throws here. The message is shown and
            ' this row is skipped, so in a batch the same error appears once per row.
            endpoint = New EndpointAddress(sTestEndpointPDF)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Dim clientDPF As New WsRicevutaPdf730.RicevutaPdf730Client(binding, endpoint)

        ' Add Basic Authentication to the behaviors of the client
        clientDPF.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))

        Dim esito730 As New WsRicevutaPdf730.datiOutput()
        Dim chiamataInput730 As New WsRicevutaPdf730.datiInput()
        ' The pin is passed through CifraPinCode before it goes into the request; the protocol
        ' goes in as it is.
        chiamataInput730.pinCode = CifraPinCode(PinCodeP)
        chiamataInput730.protocollo = ProtocolloM

        Try

            esito730 = clientDPF.RicevutaPdf(chiamataInput730)

            ' Only esitoChiamata 0 leads to reading the PDF bytes from
            ' esitiPositivi.dettagliEsito. Any other value is counted as not ready and nothing is
            ' written.
            If esito730.esitoChiamata = 0 Then
                ' scrittura file su disco


                If Not File.Exists(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf") Then
                    PDFpronti = PDFpronti + 1
                    Dim myByteArray() As Byte = esito730.esitiPositivi.dettagliEsito.pdf

                    ' FileMode.Create would truncate an existing file, but the existence test
                    ' above means an earlier download is never overwritten or downloaded again.
                    Dim fs As New FileStream(Cartella & "\" & "Esito_" & ProtocolloM & ".pdf", FileMode.Create)
                    fs.Write(myByteArray, 0, myByteArray.Length)

                    fs.Close()

                End If
            Else
                PDFnonpronti = PDFnonpronti + 1
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the outcome for one protocol with RecuperaDettaglioErroreCassa and writes it to
    ''' CodEsito on every row of TabCassa that has that protocol. The connection is opened if closed
    ''' and closed afterwards. In VB, Nothing = "" is True, so a Nothing protocol from an empty grid
    ''' cell is also skipped.
    ''' </summary>
    Private Sub RichiediCVSmultiplo(ByVal ProtocolloM As String)

        ' TabCassa is a field, so once CheckBox18 switches it to StoricoTempIxvero it stays
        ' there after the box is unchecked, until a register radio button sets it again.
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If

        Dim EsitoPresentazione As String = "Da Richiedere"

        ' A row without a protocol is not requested, and keeps whatever CodEsito it already had.
        If Not ProtocolloM = "" Then
            EsitoPresentazione = RecuperaDettaglioErroreCassa(ProtocolloM)

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim comando As OleDbCommand
            Dim adapter As OleDbDataAdapter
            Dim SQLquery As String

            ' The table name is concatenated because OleDb cannot bind identifiers. The values
            ' themselves are bound as parameters.
            SQLquery = "UPDATE " & TabCassa & " SET CodEsito=? WHERE Protocollo=?"

            ' OleDb binds parameters by position, not by name. The two AddWithValue calls must
            ' stay in the same order as the two question marks, and the "@" names are ignored.
            comando = New OleDbCommand(SQLquery, objConnection)
            ' If(x, "") turns Nothing into an empty string, because a parameter left as Nothing
            ' would have no value to send.
            comando.Parameters.AddWithValue("@CodEsito", If(EsitoPresentazione, ""))
            comando.Parameters.AddWithValue("@Protocollo", If(ProtocolloM, ""))
            adapter = comando.ExecuteScalar()


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the stored outcome of every listed operation, then reloads the list. The reload
    ''' comes after the loop, so the rows read by index stay the same during it. CheckBox35 picks
    ''' which list is rebuilt.
    ''' </summary>
    Private Sub Button68_Click(sender As System.Object, e As System.EventArgs) Handles Button68.Click
        Dim risposta As Integer = MsgBox("L'operazione potrebbe richiedere molto tempo. Procedere?", MsgBoxStyle.YesNo)
        If risposta = MsgBoxResult.No Then
            Exit Sub
        End If
        ProgressBar7.Value = 0
        If DataGridView6.RowCount > 0 Then
            For IndexRiga As Integer = 0 To DataGridView6.RowCount - 1
                ' The progress bar rises once per row and needs a Maximum of at least the row
                ' count.
                Call RichiediCVSmultiplo(DataGridView6(8, IndexRiga).Value)
                ProgressBar7.Value += 1
            Next
            MsgBox("Operazione completata!", MsgBoxStyle.Information)
            If CheckBox35.Checked Then
                RiempiCancellazioni()
            Else
                RiempiListaDaTABCassa()
            End If
        Else
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
        End If
        ProgressBar7.Value = 0
    End Sub

    ''' <summary>
    ''' These picture boxes each show one fixed explanation of an operation; they change no state.
    ''' </summary>
    Private Sub PictureBox85_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox85.Click
        MsgBox("Esporta il documento selezionato in formato XML crittografato.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox86_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox86.Click
        MsgBox("Richiede, se disponibile, il file CSV con all'interno l'esito dell'operazione." + vbCrLf + "Se il file non è dispopnibile, l'esito verrà contrassegnato come 'Da Richiedere'.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox87_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox87.Click
        MsgBox("Ritira, se disponibile, la ricevuta in PDF con all'interno l'esito dell'operazione." + vbCrLf + "La ricevutà potrebbe non essere disponibile in tempi brevi dall'invio dell'operazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox88_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox88.Click
        MsgBox("Richiede, se disponibili, Tutti il file CSV delle operazioni visualizzate nell'elenco, con all'interno l'esito dell'operazione." + vbCrLf + "Se il file non è dispopnibile, l'esito verrà contrassegnato come 'Da Richiedere'.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox89_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox89.Click
        MsgBox("Ritira, se disponibili, all'interno di una cartella desiderata Tutte le ricevute in PDF con all'interno l'esito dell'operazione." + vbCrLf + "La ricevutà potrebbe non essere disponibile in tempi brevi dall'invio dell'operazione.", MsgBoxStyle.Information)
    End Sub

    Private Sub ProgressBar2_Click(sender As System.Object, e As System.EventArgs)

    End Sub


#End Region

#Region "FILERegistratoriCassa"

#Region "Texas 3i Retail"
    ''' <summary>
    ''' CheckedChanged fires both for the button being unchecked and for the one being checked. The
    ''' grid is cleared on every switch, and the settings are applied only by the handler of the
    ''' button now checked.
    ''' </summary>
    Private Sub RadioButton62_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton62.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton62.Checked = True Then
            PictureBox8.Image = PictureBox90.Image
            TabCassa = "StoricoTempTexas3iRetail"
            NomeCassa = "Texas 3i Retail"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Marker strings for this register's printout. The Ditron parsers below match their
            ' own literal markers and do not read these fields.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE EURO"
            VerificaS03 = " TE "
            VerificaS04 = "CODICE FISCALE CLIENTE"
            VerificaS05 = "SF"
            StringadiControllo = "                    EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

#End Region

#Region "Micrelec Hydra"
    Private Sub Timer6_Tick(sender As System.Object, e As System.EventArgs) Handles Timer6.Tick

    End Sub

    ''' <summary>
    ''' Same pattern as the Texas handler: the grid is cleared on every change and the settings are
    ''' applied only when this button becomes checked.
    ''' </summary>
    Private Sub RadioButton63_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton63.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton63.Checked = True Then
            PictureBox8.Image = PictureBox91.Image
            TabCassa = "StoricoTempMicrelecHydra"
            NomeCassa = "Micrelec Hydra"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                                           EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " TN "
            VerificaS04 = "C.F.: "
            VerificaS05 = ":"
            StringadiControllo = "                                           EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

#End Region

#Region "Ditron Progress EJ"
    ''' <summary>
    ''' Selects the Ditron Progress EJ settings: table, name, the instruction text for a TXT export,
    ''' and the marker strings.
    ''' </summary>
    Private Sub RadioButton64_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton64.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton64.Checked = True Then
            PictureBox8.Image = PictureBox92.Image
            TabCassa = "StoricoTempDitronProgressEJ"
            NomeCassa = "Ditron Progress EJ"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa

            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTR. FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa

        End If
    End Sub


    ''' <summary>
    ''' Imports receipts from a Progress EJ text journal. A first pass finds the station code. A
    ''' second pass runs a two-state scan where a line with twenty spaces plus EURO opens a receipt.
    ''' While a receipt is open, each line may fill the total, the date, the receipt number or the
    ''' fiscal code. Those checks run on every line, so their order in the printout does not matter.
    ''' Modello only changes the label in the final message.
    ''' </summary>
    Private Sub CaricaFileDaDitronProgressEJ(ByVal file1 As String, Optional ByVal Modello As String = "Progress")
        Dim contatore As Integer = 0
        Dim DataProgress As Date = Today

        Dim leggireg As String = "NO"
        Dim codicecliente As String = ""
        Dim scontrinoNum As String = ""


        Dim ImportoProgress As String = ""
        ' Two independent readers open the same file: this one for the receipt scan, fileReader33
        ' for the station search. Both are closed in the Finally.
        Dim readerrawdatafiledeb As New StreamReader(file1)
        Dim rigaR As String = ""
        Dim numerostazionechiamatadebito As String = ""


        Dim fileReader33 As New StreamReader(file1)
        Try
        Dim rigaa As String = ""

        Do
            rigaa = fileReader33.ReadLine
            ' The first line containing " DK " gives the station code: all "DK" text and spaces
            ' are removed and the last three characters are kept. For example, "  DK 12345678"
            ' becomes "12345678", then "678". A remainder shorter than three characters makes
            ' Substring throw. The Finally closes both readers and the exception leaves the
            ' method.
            If rigaa IsNot Nothing AndAlso rigaa.Contains(" DK ") Then
                numerostazionechiamatadebito = rigaa.Replace("DK", "").Replace(" ", "")
                numerostazionechiamatadebito = numerostazionechiamatadebito.Substring(numerostazionechiamatadebito.Length - 3, 3)
                Exit Do

            End If
        Loop Until rigaa Is Nothing
        fileReader33.Close()



        Do
            rigaR = readerrawdatafiledeb.ReadLine
            If rigaR Is Nothing Then Exit Do
            ' contatore counts the lines read but decides nothing.
            contatore = contatore + 1

            ' leggireg is "NO" between receipts and "SI" inside one. Only an open receipt collects
            ' fields.
            If leggireg = "SI" Then


                ' Seeing the opening marker again while a receipt is open starts over. Partial
                ' fields from a receipt that never completed are discarded, not merged into the
                ' next one. dataletta is a form field, not a local, so it is cleared here too.
                If rigaR.Contains("                    EURO") Then
                    leggireg = "SI"
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    dataletta = 0
                End If

                ' Remove(7, 1) drops the character right after the seven-character "TOTALE "
                ' label, and the rest is stripped of the label and spaces. For example, "TOTALE
                ' 12,50" becomes "TOTALE 12,50", then "12,50". A line of only "TOTALE " has no
                ' index 7 and throws. Lines that also contain "CASSA " are not taken as the
                ' amount.
                If rigaR.Contains("TOTALE ") And Not rigaR.Contains("CASSA ") Then
                    ImportoProgress = rigaR.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                End If

                ' A line with both ":" and "-" that does not mention SIGILLO or DATA is taken as
                ' the date line. Its first ten characters, such as dd-mm-yyyy, are parsed by CDate
                ' under the current culture. A failed parse, including a line shorter than ten
                ' characters, is caught and leaves the date unread.
                If rigaR.Contains(":") And rigaR.Contains("-") And Not rigaR.Contains("SIGILLO") And Not rigaR.Contains("DATA") Then
                    Try
                        DataProgress = CDate(rigaR.Substring(0, 10))
                        dataletta = 1
                    Catch ex As Exception
                        dataletta = 0
                    End Try
                End If

                If rigaR.Contains("SCONTR. FISCALE N. ") Then
                    ' The label "SCONTR. FISCALE N. " is 19 characters long, so this takes up to
                    ' four characters that follow it and assumes the label starts in column 0.
                    scontrinoNum = rigaR.Substring(19, Math.Min(4, rigaR.Length - 19)).Replace(" ", "")

                End If

                If rigaR.Contains("C.F. / P.IVA DEL CLIENTE") Then
                    ' The fiscal code is on the line after the label, and reading it here means
                    ' that line is never tested for the other markers. If the label is the file's
                    ' last line, ReadLine returns Nothing and no code is read.
                    rigaR = readerrawdatafiledeb.ReadLine
                    If rigaR IsNot Nothing Then codicecliente = rigaR.Replace("*", "").Replace(" ", "")
                End If

                ' The insert happens on the first line where all five values are present.
                ' Afterwards the state returns to "NO", so lines up to the next opening marker,
                ' such as a second TOTALE, are ignored.
                If Not scontrinoNum = "" And Not codicecliente = "" And Not numerostazionechiamatadebito = "" And Not ImportoProgress = "" And dataletta = 1 Then
                    ' The fiscal code is upper-cased. The amount goes as text, exactly as cut from
                    ' the line.
                    InserisciScontrinodaFile(codicecliente.ToUpper, scontrinoNum, numerostazionechiamatadebito, ImportoProgress, DataProgress)
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    leggireg = "NO"
                    dataletta = 0
                End If

            Else
                If rigaR.Contains("                    EURO") Then
                    leggireg = "SI"

                End If
            End If

        Loop Until rigaR Is Nothing
        Finally
        fileReader33.Close()
        readerrawdatafiledeb.Close()
        End Try
        ' Closes the shared connection if it is still open after the inserts.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        ' Reports the three import counters, then zeroes them so that the next import starts from
        ' zero, and stops Timer3.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da " & Modello & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

#End Region

#Region "Ditron FP600"

    ''' <summary>
    ''' Selects the Ditron FP600 settings. Its receipt label is the longer "SCONTRINO FISCALE N."
    ''' and its EURO marker has fewer leading spaces than the Progress one.
    ''' </summary>
    Private Sub RadioButton65_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton65.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton65.Checked = True Then
            PictureBox8.Image = PictureBox93.Image
            TabCassa = "StoricoTempDitronFP600"
            NomeCassa = "Ditron FP600"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                          EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTRINO FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa

        End If
    End Sub

    ''' <summary>
    ''' Same two-pass scan as the Progress EJ import, with FP600 markers. The station comes from the
    ''' first " FP " line. A receipt opens on any line containing two spaces before EURO, which is
    ''' looser than the twenty-space Progress marker. The receipt number follows the 21-character
    ''' FP600 label. Spaces are removed from the date line before its first ten characters are
    ''' parsed.
    ''' </summary>
    Private Sub CaricaFileDaDitronFP600(ByVal file1 As String)
        Dim contatore As Integer = 0
        Dim DataProgress As Date = Today

        Dim leggireg As String = "NO"
        Dim codicecliente As String = ""
        Dim scontrinoNum As String = ""


        Dim ImportoProgress As String = ""
        Dim readerrawdatafiledeb As New StreamReader(file1)
        Dim rigaR As String = ""
        Dim numerostazionechiamatadebito As String = ""


        Dim fileReader33 As New StreamReader(file1)
        Try
        Dim rigaa As String = ""

        Do
            rigaa = fileReader33.ReadLine
            ' The last three characters left after removing "FP" and spaces form the station code.
            ' Fewer than three throws out of the method.
            If rigaa IsNot Nothing AndAlso rigaa.Contains(" FP ") Then
                numerostazionechiamatadebito = rigaa.Replace("FP", "").Replace(" ", "")
                numerostazionechiamatadebito = numerostazionechiamatadebito.Substring(numerostazionechiamatadebito.Length - 3, 3)
                Exit Do

            End If
        Loop Until rigaa Is Nothing
        fileReader33.Close()



        Do
            rigaR = readerrawdatafiledeb.ReadLine
            If rigaR Is Nothing Then Exit Do
            contatore = contatore + 1

            If leggireg = "SI" Then


                If rigaR.Contains("  EURO") Then
                    leggireg = "SI"
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    dataletta = 0
                End If

                If rigaR.Contains("TOTALE ") And Not rigaR.Contains("CASSA ") Then
                    ImportoProgress = rigaR.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                End If

                If rigaR.Contains(":") And rigaR.Contains("-") And Not rigaR.Contains("SIGILLO") And Not rigaR.Contains("DATA") Then
                    Try


                        ' Removing spaces first lets a date printed with spacing inside it still
                        ' fill the first ten characters.
                        DataProgress = CDate(rigaR.Replace(" ", "").Substring(0, 10))

                        dataletta = 1
                    Catch ex As Exception
                        dataletta = 0
                    End Try
                End If

                If rigaR.Contains("SCONTRINO FISCALE N. ") Then
                    ' "SCONTRINO FISCALE N. " is 21 characters long; the four that follow it are the number.
                    scontrinoNum = rigaR.Substring(21, 4).Replace(" ", "")

                End If

                If rigaR.Contains("C.F. / P.IVA DEL CLIENTE") Then
                    ' Reading the next line here means the fiscal code line is never tested for
                    ' the other markers.
                    rigaR = readerrawdatafiledeb.ReadLine
                    If rigaR IsNot Nothing Then codicecliente = rigaR.Replace("*", "").Replace(" ", "")
                End If

                If Not scontrinoNum = "" And Not codicecliente = "" And Not numerostazionechiamatadebito = "" And Not ImportoProgress = "" And dataletta = 1 Then
                    InserisciScontrinodaFile(codicecliente.ToUpper, scontrinoNum, numerostazionechiamatadebito, ImportoProgress, DataProgress)
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    leggireg = "NO"
                    dataletta = 0
                End If

            Else
                If rigaR.Contains("  EURO") Then
                    leggireg = "SI"

                End If
            End If

        Loop Until rigaR Is Nothing
        Finally
        fileReader33.Close()
        readerrawdatafiledeb.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        ' The message names FP600 directly instead of taking a Modello parameter.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da FP600 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

#End Region

#Region "Ditron Graphics EJ"


    ''' <summary>
    ''' Selects the Ditron Graphics EJ settings. They differ from the Progress ones only in the
    ''' table, the name and VerificaS03/VerificaS05.
    ''' </summary>
    Private Sub RadioButton66_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton66.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton66.Checked = True Then
            PictureBox8.Image = PictureBox94.Image
            TabCassa = "StoricoTempDitronGraphicsEJ"
            NomeCassa = "Ditron Graphics EJ"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa

            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " DK "
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa

        End If
    End Sub


    ''' <summary>
    ''' Same two-pass scan as the Progress EJ import, with three differences. A receipt opens on any
    ''' line with two spaces before EURO. Spaces are removed from the date line before parsing. The
    ''' receipt number may have up to five characters instead of four.
    ''' </summary>
    Private Sub CaricaFileDaDitronGraphicsEJ(ByVal file1 As String, Optional ByVal Modello As String = "Graphics EJ")
        Dim contatore As Integer = 0
        Dim DataProgress As Date = Today

        Dim leggireg As String = "NO"
        Dim codicecliente As String = ""
        Dim scontrinoNum As String = ""


        Dim ImportoProgress As String = ""
        Dim readerrawdatafiledeb As New StreamReader(file1)
        Dim rigaR As String = ""
        Dim numerostazionechiamatadebito As String = ""


        Dim fileReader33 As New StreamReader(file1)
        Try
        Dim rigaa As String = ""

        Do
            rigaa = fileReader33.ReadLine
            ' The station code is the last three characters of the first " DK " line once "DK" and
            ' spaces are removed, as in the Progress parser.
            If rigaa IsNot Nothing AndAlso rigaa.Contains(" DK ") Then
                numerostazionechiamatadebito = rigaa.Replace("DK", "").Replace(" ", "")
                numerostazionechiamatadebito = numerostazionechiamatadebito.Substring(numerostazionechiamatadebito.Length - 3, 3)
                Exit Do

            End If
        Loop Until rigaa Is Nothing
        fileReader33.Close()



        Do
            rigaR = readerrawdatafiledeb.ReadLine
            If rigaR Is Nothing Then Exit Do
            contatore = contatore + 1

            If leggireg = "SI" Then


                If rigaR.Contains("  EURO") Then
                    leggireg = "SI"
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    dataletta = 0
                End If

                If rigaR.Contains("TOTALE ") And Not rigaR.Contains("CASSA ") Then
                    ImportoProgress = rigaR.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                End If

                If rigaR.Contains(":") And rigaR.Contains("-") And Not rigaR.Contains("SIGILLO") And Not rigaR.Contains("DATA") Then
                    Try


                        DataProgress = CDate(rigaR.Replace(" ", "").Substring(0, 10))

                        dataletta = 1
                    Catch ex As Exception
                        dataletta = 0
                    End Try
                End If

                If rigaR.Contains("SCONTR. FISCALE N. ") Then
                    ' Math.Min keeps Substring in range when fewer than five characters follow the
                    ' 19-character label. The label must still start in column 0.
                    scontrinoNum = rigaR.Substring(19, Math.Min(5, rigaR.Length - 19)).Replace(" ", "")

                End If

                If rigaR.Contains("C.F. / P.IVA DEL CLIENTE") Then
                    rigaR = readerrawdatafiledeb.ReadLine
                    If rigaR IsNot Nothing Then codicecliente = rigaR.Replace("*", "").Replace(" ", "")
                End If

                ' All five values must be present. The station code found in the first pass is
                ' shared by every receipt in the file.
                If Not scontrinoNum = "" And Not codicecliente = "" And Not numerostazionechiamatadebito = "" And Not ImportoProgress = "" And dataletta = 1 Then

                    InserisciScontrinodaFile(codicecliente.ToUpper, scontrinoNum, numerostazionechiamatadebito, ImportoProgress, DataProgress)
                    codicecliente = ""
                    scontrinoNum = ""
                    ImportoProgress = ""
                    leggireg = "NO"
                    dataletta = 0

                End If

            Else
                If rigaR.Contains("  EURO") Then

                    leggireg = "SI"

                End If
            End If

        Loop Until rigaR Is Nothing
        Finally
        fileReader33.Close()
        readerrawdatafiledeb.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        ' Reports the counters and zeroes them, then stops Timer3, as in the other imports.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da " & Modello & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

#End Region

#Region "Ditron MikroPOS EJ"

    ''' <summary>
    ''' Selects the Ditron MikroPOS EJ settings. Its marker strings are the same as the Graphics EJ
    ''' ones; only the table, the name and the picture differ.
    ''' </summary>
    Private Sub RadioButton67_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton67.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton67.Checked = True Then
            PictureBox8.Image = PictureBox95.Image
            TabCassa = "StoricoTempDitronMikroPOSEJ"
            NomeCassa = "Ditron MikroPOS EJ"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " DK "
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa
        End If
    End Sub


#End Region

#End Region
End Class
