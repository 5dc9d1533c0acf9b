' Looks up the error details for a submitted protocol number through the DettaglioErrori730 web
' service and turns them into a short code string. It also copies that string into a results table
' and into a status label, and it handles the choice of cash register model.
' RecuperaDettaglioErroreCassa does the work: it calls the service, writes the returned zip to the
' SistemaTS folder, unpacks it and scans the CSV for rows with the current tax code. Three button
' handlers call it and save the result to three different tables. The radio handlers set the
' shared TabCassa, NomeCassa and marker strings that the rest of the form reads. Every database
' step opens objConnection if it is closed and closes it again afterwards.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel

Imports System.ServiceModel.Description
Imports RALRANOR.ClasseBasicAut
Imports RALRANOR.WsDettaglioErrori

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the error codes from field 9 of each CSV row whose first field equals CodFiscP,
    ''' joined with " - ". It returns "Da Richiedere" on a non-zero service outcome and on any
    ''' exception. When no row matches, it can return an empty string.
    ''' </summary>
    Public Function RecuperaDettaglioErroreCassa(ByVal nroProtocollo As String) As String
        Dim risultato As String = ""

        Try

            Dim URLstring As String = EndPointDettaglioErrori
            ' The client takes a configuration endpoint name plus the address held in
            ' EndPointDettaglioErrori. UsernameP and PasswordP reach the call twice, through the
            ' behavior added below and through ClientCredentials, so both must change together if
            ' the account changes.
            Dim Esorta As New WsDettaglioErrori.DettaglioErrori730Client("DettaglioErrori730Port", URLstring)
            Esorta.Endpoint.Behaviors.Add(New BasicAuthenticationBehavior(UsernameP, PasswordP))

            '- Esorta Login
            Esorta.ClientCredentials.UserName.UserName = UsernameP
            Esorta.ClientCredentials.UserName.Password = PasswordP
            ' ServerCertificateValidationCallback is process-wide, so clearing it here removes any
            ' custom callback set elsewhere. Every later HTTPS connection in the process then uses
            ' the default certificate validation.
            ServicePointManager.ServerCertificateValidationCallback = Nothing

            ' **************** DEFINIZIONE INPUT DEL SERVIZIO ******************
            Dim datiIN As WsDettaglioErrori.datiInput = New WsDettaglioErrori.datiInput
            ' The PIN is passed through CifraPinCode before it is sent, while the protocol number
            ' is sent exactly as the caller passed it.
            datiIN.pinCode = CifraPinCode(PinCodeP)
            datiIN.protocollo = nroProtocollo

            '  **************** REQUEST AL SERVIZIO ******************
            Dim REQUESTesorta As WsDettaglioErrori.DettaglioErroriRequest = New WsDettaglioErrori.DettaglioErroriRequest
            REQUESTesorta.DatiInputRichiesta = datiIN

            ' **************** RISPOSTA DAL SERVIZIO ******************
            Dim RESPONSEesorta As New WsDettaglioErrori.DettaglioErroriResponse()

            RESPONSEesorta = Esorta.WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(REQUESTesorta)
            Dim DatiOut As WsDettaglioErrori.datiOutput = New WsDettaglioErrori.datiOutput
            DatiOut = RESPONSEesorta.DatiOutputRichiesta

            ' An esitoChiamata of 0 is the only outcome that reads the payload; any other value
            ' yields "Da Richiedere" without touching disk.
            If DatiOut.esitoChiamata = 0 Then
                ' The csv field holds the bytes of a zip archive, not plain CSV text, which is why
                ' it is written out and unpacked before reading.
                Dim FileZipBytes As Byte() = RESPONSEesorta.DatiOutputRichiesta.esitiPositivi.dettagliEsito.csv
                ' FileMode.Create overwrites a zip left by an earlier request for the same
                ' protocol. If the SistemaTS folder does not exist, the exception reaches the
                ' outer Catch and the result is "Da Richiedere".
                Dim FileStreamZip As New FileStream(Application.StartupPath + "\SistemaTS\Errore-730MEF-prot." + nroProtocollo + ".zip", FileMode.Create, FileAccess.Write)
                FileStreamZip.Write(FileZipBytes, 0, FileZipBytes.Length)
                FileStreamZip.Close()

                ' The reader below expects "<protocol>.csv" in SistemaTS after this call. If that
                ' file is absent, FileOpen throws and the inner Catch returns "Da Richiedere".
                UnZipSystem(Application.StartupPath + "\SistemaTS\Errore-730MEF-prot." + nroProtocollo + ".zip")

                risultato = ""
                Try
                    ' FreeFile hands out a legacy file number that must be released with
                    ' FileClose, which the Finally block does.
                    Dim FileNumber As Integer = FreeFile() ' Ottiene il primo file 
                    FileOpen(FileNumber, Application.StartupPath + "\SistemaTS\" + nroProtocollo + ".csv", OpenMode.Input)
                    Try

                    While Not EOF(FileNumber)
                        Dim lineFromFile As String = LineInput(FileNumber).ToString
                        ' Fields are split on semicolons only, so a quoted field that contains a
                        ' semicolon shifts the later indexes.
                        Dim elencoParole As String() = lineFromFile.Split(New Char() {";"c})
                        ' Every line read after the first collected code adds " - ", matching
                        ' or not.
                        If risultato = "" Then
                        Else
                            risultato = risultato & " - "
                        End If
                        ' Field 9 is read only for matching rows, so short non-matching rows are
                        ' harmless. A matching row with fewer than ten fields throws and the whole
                        ' result becomes "Da Richiedere". Example: rows (match "E01"), (other
                        ' code), (match "W02") give "E01 -  - W02".
                        If elencoParole(0) = CodFiscP Then
                            risultato = risultato + elencoParole(9).ToString
                        End If
                    End While

                    Finally
                    ' Runs before the inner Catch and before the Return, so the file number is
                    ' released on success and on a parse failure alike.
                    FileClose(FileNumber) ' Chiude il File
                    End Try

                    ' The joined codes are returned as they stand; the TextChanged handlers read
                    ' them by looking for the letters W, E and S.
                    Return risultato

                Catch ex As Exception
                    ' Any failure while reading the unpacked CSV, including a missing file or a
                    ' short matching row, is reported as "Da Richiedere" rather than as a partial
                    ' result.
                    risultato = "Da Richiedere"
                    Return risultato
                End Try
            Else
                risultato = "Da Richiedere"
                Return risultato
            End If

        Catch exNOF As System.ServiceModel.EndpointNotFoundException
            risultato = "Da Richiedere"
            Return risultato
        Catch exWCF As System.ServiceModel.CommunicationException
            risultato = "Da Richiedere"
            Return risultato
        Catch ex As Exception
            risultato = "Da Richiedere"
            Return risultato
        End Try
        Return risultato
    End Function

    ''' <summary>
    ''' The checks run in order and later ones overwrite earlier ones. "W01 - E02" first sets
    ''' "Accolto con Segnalazione", then "NON Accolto", so a rejection letter outranks a warning.
    ''' Text matching no check leaves TextBox57 unchanged.
    ''' </summary>
    Private Sub TextBox58_TextChanged(sender As Object, e As EventArgs) Handles TextBox58.TextChanged
        If TextBox58.Text = "Da Richiedere" Then
            TextBox57.Text = ""
        End If
        If TextBox58.Text = "" Then
            TextBox57.Text = ""
        End If
        If TextBox58.Text = "000" Then
            TextBox57.Text = "Controllo Superato"
        End If
        If TextBox58.Text.Contains("W") Then
            TextBox57.Text = "Accolto con Segnalazione"
        End If
        If TextBox58.Text.Contains("E") Then
            TextBox57.Text = "NON Accolto"
        End If
        If TextBox58.Text.Contains("S") Then
            TextBox57.Text = "NON Accolto"
        End If
        ' "Da Richiedere" contains no capital W, E or S under the case-sensitive Contains, so only
        ' this last check restores the marker after the first check cleared TextBox57.
        If TextBox58.Text.Contains("Da Richiedere") Then
            TextBox57.Text = "Da Richiedere"
        End If
    End Sub

    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click
        RichiediCVSsingolo()
    End Sub

    Private Sub RichiediCVSsingolo()

        ' The override stays in TabCassa after this call, until a radio handler assigns another
        ' table.
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If

        Dim CodErr As String = "Da Richiedere"

        ' An empty protocol box does nothing at all, with no service call and no message.
        If TextBox54.Text = "" Then
        Else
            CodErr = RecuperaDettaglioErroreCassa(TextBox54.Text)
            ' Assigning TextBox58 raises TextBox58_TextChanged, which fills in the status
            ' description in TextBox57.
            TextBox58.Text = CodErr

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' TabCassa is joined into the SQL text, while the values go through OleDb positional
            ' "?" parameters. Those parameters are bound by the order of Add calls, not by name,
            ' so CodEsito must be added before Protocollo.
            Dim sqlStringaA As String = "UPDATE " + TabCassa + " SET CodEsito=? WHERE Protocollo=?"
            Dim sqlCmdA As New OleDbCommand(sqlStringaA, objConnection)
            sqlCmdA.Parameters.AddWithValue("@CodEsito", CodErr)
            sqlCmdA.Parameters.AddWithValue("@Protocollo", TextBox54.Text)
            Dim sqlAdptA As OleDbDataAdapter = sqlCmdA.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Richiesta Terminata. Esito: " + CodErr, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked, so the grid is cleared whenever
        ' the selection moves, while only the newly checked button sets the state.
        DataGridView6.Rows.Clear()
        If RadioButton15.Checked = True Then
            PictureBox8.Image = PictureBox10.Image
            TabCassa = "StoricoTempRCHTuchMe"
            NomeCassa = "RCH Touch Me"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " + NomeCassa
            Label58.Text = "Istruzioni:" + vbCrLf + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" + vbCrLf + "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbCrLf + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These marker strings are specific to this register's export format, and their
            ' leading and trailing spaces are part of the values. Here StringadiControllo repeats
            ' VerificaS02.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F."
            VerificaS05 = "OP#"
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton16_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton16.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton16.Checked = True Then
            PictureBox8.Image = PictureBox11.Image
            TabCassa = "StoricoTempSmartyEPM"
            NomeCassa = "Smarty EPM"

            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " + NomeCassa
            Label58.Text = "Istruzioni:" + vbCrLf + "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" + vbCrLf + "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbCrLf + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' For this model StringadiControllo equals VerificaS03 rather than VerificaS02.
            VerificaS01 = "                    EURO"
            VerificaS02 = "SC.N."
            VerificaS03 = "TOTALE EURO"
            VerificaS04 = "C.F.    "
            VerificaS05 = "  SM "
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' No WHERE clause, so every row of OpzioniCassa receives the name. If(NomeCassa, "")
        ' stores an empty string when no model has been chosen yet.
        Dim sqlStringa As String = "UPDATE OpzioniCassa SET NomeCassa=?"
        Dim sqlCmd As New OleDbCommand(sqlStringa, objConnection)
        sqlCmd.Parameters.AddWithValue("@NomeCassa", If(NomeCassa, ""))
        Dim sqlAdpt As OleDbDataAdapter = sqlCmd.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox(NomeCassa + " impostata come Cassa Basse.", MsgBoxStyle.Information)

    End Sub

    Private Sub CaricaCassa()
        Dim Cassa As String = ""

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Only the first row read is used, which is the one with the highest ID. Column 1 is the
        ' second column, and the table needs at least one row for the read below to succeed.
        Dim sqlStringa As String = "SELECT * FROM OpzioniCassa ORDER BY ID Desc"
        Dim sqlCmd As New OleDbCommand(sqlStringa, objConnection)
        Dim sqlRead As OleDbDataReader = sqlCmd.ExecuteReader()

        sqlRead.Read()
        Cassa = sqlRead(1)

        sqlRead.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The names must match exactly the NomeCassa values that Button31 stores. An unknown name
        ' selects no radio button.
        Select Case Cassa
            Case "RCH Touch Me"
                ' Setting Checked raises that button's CheckedChanged handler, so restoring the
                ' saved model also restores TabCassa, NomeCassa, the labels and the marker
                ' strings.
                RadioButton15.Checked = True
            Case "Smarty EPM"
                RadioButton16.Checked = True
            Case "Big 2 Touch"
                RadioButton20.Checked = True
            Case "Nettuna 700"
                RadioButton21.Checked = True
            Case "Ditron Nesso"
                RadioButton24.Checked = True
            Case "Ditron Quadra"
                RadioButton25.Checked = True
            Case "Xml Multiplo"
                RadioButton26.Checked = True
            Case "KUBE F"
                RadioButton28.Checked = True
            Case "Fatture XLS"
                RadioButton27.Checked = True
            Case "MCT Over Globe"
                RadioButton29.Checked = True
            Case "Ditron MI320EJ"
                RadioButton30.Checked = True
            Case "Ditron Progress"
                RadioButton31.Checked = True
            Case "Nettuna 300"
                RadioButton32.Checked = True
            Case "Scontrini XLS"
                RadioButton33.Checked = True
            Case "Honda RCH"
                RadioButton34.Checked = True
            Case "WINCOR NIXDORF LINK"
                RadioButton35.Checked = True
            Case "Nettuna 250"
                RadioButton36.Checked = True
            Case "Nettuna 3000"
                RadioButton37.Checked = True
            Case "Chicago 3i"
                RadioButton38.Checked = True
            Case "Nettuna Jet"
                RadioButton39.Checked = True
            Case "Nettuna 600"
                RadioButton40.Checked = True
            Case "Nettuna 7000"
                RadioButton41.Checked = True
            Case "Coris Tech zero5"
                RadioButton42.Checked = True
            Case "Nettuna 7000 Plus"
                RadioButton48.Checked = True
            Case "System Connection Elegance Plus 8V"
                RadioButton49.Checked = True
            Case "Ditron RS40EJ"
                RadioButton50.Checked = True
            Case "RCH Globe"
                RadioButton51.Checked = True
            Case "Micrelec M110"
                RadioButton52.Checked = True
            Case "RCH TILL"
                RadioButton57.Checked = True
            Case "MIAMI ecr 3i"
                RadioButton59.Checked = True
            Case "MCT Over Touch"
                RadioButton60.Checked = True
            Case "Micrelec Mi310"
                RadioButton61.Checked = True
            Case "Texas 3i Retail"
                RadioButton62.Checked = True
            Case "Micrelec Hydra"
                RadioButton63.Checked = True
            Case "Ditron Progress EJ"
                RadioButton64.Checked = True
            Case "Ditron FP600"
                RadioButton65.Checked = True
            Case "Ditron Graphics EJ"
                RadioButton66.Checked = True
            Case "Ditron MikroPOS EJ"
                RadioButton67.Checked = True
            Case "Custom MAX"
                RadioButton79.Checked = True
            Case "Honda RCH R"
                RadioButton80.Checked = True
            Case "Ditron RS400"
                RadioButton81.Checked = True
            Case "Ditron Touch"
                RadioButton82.Checked = True
            Case "Emotiq Nota"
                RadioButton83.Checked = True
            Case "Custom Big Plus"
                RadioButton84.Checked = True
            Case "RCH Asso"
                RadioButton85.Checked = True
            Case "Ditron Ideal"
                RadioButton86.Checked = True
            Case "Ital Retail Touch"
                RadioButton87.Checked = True
            Case "Edit EPM"
                RadioButton88.Checked = True
            Case "Spot MCT"
                RadioButton89.Checked = True
            Case "CK SCAH MAXI"
                RadioButton90.Checked = True
            Case "Microlec EDOPlus"
                RadioButton91.Checked = True
            Case "Microlec Helios"
                RadioButton92.Checked = True
            Case "Olivetti Form 200 Plus"
                RadioButton93.Checked = True
            Case "DTR DCASH RT PLUS"
                RadioButton94.Checked = True
            Case "Ital Retail Nice"
                RadioButton95.Checked = True
            Case "DCASH PLUS WIFI"
                RadioButton96.Checked = True
            Case "Ditron IT X"
                RadioButton97.Checked = True
            Case "RCH Print F"
                RadioButton98.Checked = True
            Case "Big 3 Touch"
                RadioButton99.Checked = True
        End Select
        ' The saved name is also pushed into ComboBox4; if that assignment throws, the Catch sets
        ' SelectedIndex from the SelectionStart value instead.
        Try
            ComboBox4.SelectedItem = Cassa
        Catch ex As Exception
            ComboBox4.SelectedIndex = ComboBox4.SelectionStart
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as RichiediCVSsingolo, but it reads TextBox39 and writes to SistemaTSEsito. It
    ''' does not depend on TabCassa, and its result shows in TextBox34, which has no status handler
    ''' in this class.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        Dim CodErr As String = ""

        If TextBox39.Text = "" Then
        Else
            CodErr = RecuperaDettaglioErroreCassa(TextBox39.Text)
            TextBox34.Text = CodErr

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' The CodER value is added before Protocollo to match the order of the positional "?"
            ' markers.
            Dim sqlStringaA As String = "UPDATE SistemaTSEsito SET CodER=? WHERE Protocollo=?"
            Dim sqlCmdA As New OleDbCommand(sqlStringaA, objConnection)
            sqlCmdA.Parameters.AddWithValue("@CodER", CodErr)
            sqlCmdA.Parameters.AddWithValue("@Protocollo", TextBox39.Text)
            Dim sqlAdptA As OleDbDataAdapter = sqlCmdA.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Richiesta Terminata. Esito: " + CodErr, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        Dim CodErr As String = ""
        ' The protocol comes from column 2 of the grid's current row, and a blank cell skips the
        ' request entirely.
        If DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value <> "" Then
            CodErr = RecuperaDettaglioErroreCassa(DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value)
            ' Assigning TextBox60 raises TextBox60_TextChanged, which updates TextBox59.
            TextBox60.Text = CodErr

            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' Results from this grid go to InvioDaXML, keyed by the same protocol value read from
            ' the current row.
            Dim sqlStringaA As String = "UPDATE InvioDaXML SET CodER=? WHERE Protocollo=?"
            Dim sqlCmdA As New OleDbCommand(sqlStringaA, objConnection)
            sqlCmdA.Parameters.AddWithValue("@CodER", CodErr)
            sqlCmdA.Parameters.AddWithValue("@Protocollo", CStr(DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value))
            Dim sqlAdptA As OleDbDataAdapter = sqlCmdA.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Richiesta Terminata. Esito: " + CodErr, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same ordered mapping as the TextBox58 handler, but with no final "Da Richiedere" check, so
    ''' that marker leaves TextBox59 empty.
    ''' </summary>
    Private Sub TextBox60_TextChanged(sender As Object, e As EventArgs) Handles TextBox60.TextChanged
        If TextBox60.Text = "Da Richiedere" Then
            TextBox59.Text = ""
        End If
        If TextBox60.Text = "" Then
            TextBox59.Text = ""
        End If
        If TextBox60.Text = "000" Then
            TextBox59.Text = "Controllo Superato"
        End If
        If TextBox60.Text.Contains("W") Then
            TextBox59.Text = "Accolto con Segnalazione"
        End If
        If TextBox60.Text.Contains("E") Then
            TextBox59.Text = "NON Accolto"
        End If
        If TextBox60.Text.Contains("S") Then
            TextBox59.Text = "NON Accolto"
        End If
    End Sub

    Private Sub RadioButton20_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton20.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton20.Checked = True Then
            PictureBox8.Image = PictureBox12.Image
            TabCassa = "StoricoTempBigIITouch"
            NomeCassa = "Big 2 Touch"
            Label57.Text = "File esportato da " + NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " + NomeCassa
            ' This model imports an XLS export, and the instructions warn that only days with a
            ' completed closing are imported.
            Label58.Text = "Istruzioni:" + vbCrLf + "1 - Richiedere al proprio tecnico l'estrazione del file XLS contenente gli scontrini da inviare" + vbCrLf + "2 - Selezionare il file XLS e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" + vbCrLf + "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" + vbCrLf + "NB: Saranno importati solo gli scontrini delle giornate di cui è stata effettuata la chiusura."
            VerificaS01 = "Battuta"
            VerificaS02 = "Numero dello scontrino fiscale"
            VerificaS03 = "Numero della battuta"
            VerificaS04 = "Numero della chiusura"
            VerificaS05 = "                            EURO"
            ' For this model StringadiControllo matches none of the five VerificaS values set just
            ' above.
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

End Class
