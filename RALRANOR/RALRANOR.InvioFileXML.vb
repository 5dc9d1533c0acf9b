Imports System.Data.OleDb
Imports System.IO
Imports RALRANOR.WsScontrino730
Imports RALRANOR.ClasseBasicAut

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "TAB 4  -  INVIO FILE XML"

    ''' <summary>
    ''' Sends a ready-made XML file the way InvioDati sends the document it builds (validate, zip,
    ''' send), then records the send in InvioDaXML: protocol, the file's text, today's date and the
    ''' file's operation flag. Returns the protocol, "" when nothing was sent.
    ''' </summary>
    Private Function InvioDatiDaFileXML(ByVal PercorsoFile As String) As String

        Dim objProprietarioG As New proprietario
        Dim ricevutaInvioG As New ricevutaInvio
        Dim req As New inviaFileMtomRequest
        Dim res As New inviaFileMtomResponse

        'Valido l'xml selezionato
        If Not ValidateXML(PercorsoFile) Then
            MsgBox("File XML non valido!" & vbNewLine & sErrori, MsgBoxStyle.Exclamation)
            Return ""
        End If

        Try
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf RemoteCertificateValidationCallback
            Dim Client As New InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", EndPointInvio)

            'Carico Proprietario
            objProprietarioG.cfProprietario = CodFiscP
            If Struttura = 1 Then
                objProprietarioG.codiceAsl = CodASL
                objProprietarioG.codiceRegione = CodRegione
                objProprietarioG.codiceSSA = CodSSA
            End If
            req.datiProprietario = objProprietarioG
            req.nomeFileAllegato = "scontrinoXML.zip"
            req.opzionale1 = ""
            req.opzionale2 = ""
            req.opzionale3 = ""

            Call ZipSystem(PercorsoFile)
            req.documento = IO.File.ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
            req.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            Client.Endpoint.Behaviors.Add(New BasicAuthenticationBehavior(UsernameP, PasswordP))
            Client.ClientCredentials.UserName.UserName = UsernameP
            Client.ClientCredentials.UserName.Password = PasswordP

            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            res = Client.inviaFileMtom(req)
            ricevutaInvioG = res.Return

            MsgBox("ESITO:" & ricevutaInvioG.codiceEsito & " " & ricevutaInvioG.descrizioneEsito & " IDERR. " + ricevutaInvioG.idErrore + vbNewLine + "DATA ACC. " & ricevutaInvioG.dataAccoglienza + " PROT." + ricevutaInvioG.protocollo & " " & ricevutaInvioG.nomeFileAllegato, MsgBoxStyle.Information)

            'Registro l'invio nell'elenco degli invii da XML
            Dim TestoFile As String = IO.File.ReadAllText(PercorsoFile)
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim sqlCmd As New OleDbCommand("INSERT INTO InvioDaXML (Protocollo, FileXML, DataOperazione, Operazione, CodER) VALUES (?, ?, ?, ?, ?)", objConnection)
            sqlCmd.Parameters.AddWithValue("@Protocollo", ricevutaInvioG.protocollo)
            sqlCmd.Parameters.AddWithValue("@FileXML", TestoFile)
            sqlCmd.Parameters.AddWithValue("@DataOperazione", Date.Today)
            sqlCmd.Parameters.AddWithValue("@Operazione", RecuperoStringa(TestoFile.ToUpper, "<FLAGOPERAZIONE>", "</FLAGOPERAZIONE>"))
            sqlCmd.Parameters.AddWithValue("@CodER", "")
            sqlCmd.ExecuteNonQuery()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            Return ricevutaInvioG.protocollo

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
            Return ""
        End Try

    End Function

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click ' Seleziona File XML
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""
        If File.Exists(OpenFileDialog1.FileName) = True Then TextBox45.Text = OpenFileDialog1.FileName Else TextBox45.Text = ""
        CaricaFileXMLSingolo()
    End Sub

    ''' <summary>
    ''' Shows the file of TextBox45 (TextBox46) and its receipt (TextBox47), and ticks Panel15's
    ''' boxes where the file's codes are the structure's, as DataGridView7_CellClick does.
    ''' </summary>
    Private Sub CaricaFileXMLSingolo()
        If File.Exists(TextBox45.Text) = True Then
            TextBox46.Text = File.ReadAllText(TextBox45.Text)
            ' The receipt is built in TextBox48, the list's box, which is then put back as it was.
            Dim Testo48 As String = TextBox48.Text
            Try
                MostraScontrinoDaElenco(TextBox46.Text)
                TextBox47.Text = TextBox48.Text
            Catch ex As Exception
                TextBox47.Text = "Documento Valido ma non riproducibile..."
            End Try
            TextBox48.Text = Testo48
            SpuntaCodiceFile(CheckBox2, "Codice Regione", "CODICEREGIONE", CodRegione)
            SpuntaCodiceFile(CheckBox3, "Codice ASL", "CODICEASL", CodASL)
            SpuntaCodiceFile(CheckBox8, "Codice SSA", "CODICESSA", CodSSA)
            SpuntaCodiceFile(CheckBox10, "P.Iva", "PIVA", PivaP)
        Else
            TextBox46.Text = ""
            TextBox47.Text = ""
            CheckBox2.Text = "Codice Regione " & CodRegione
            CheckBox3.Text = "Codice ASL " & CodASL
            CheckBox8.Text = "Codice SSA " & CodSSA
            CheckBox10.Text = "P.Iva " & PivaP
            For Each Casella As CheckBox In {CheckBox2, CheckBox3, CheckBox8, CheckBox10}
                Casella.Checked = False
                Casella.ForeColor = Color.Red
            Next
        End If
    End Sub

    Private Sub SpuntaCodiceFile(ByVal Casella As CheckBox, ByVal Nome As String, ByVal Tag As String, ByVal ValoreStruttura As String)
        Dim ValoreFile As String = RecuperoStringa(TextBox46.Text.ToUpper, "<" & Tag & ">", "</" & Tag & ">")
        Casella.Text = Nome & " " & ValoreFile
        Casella.Checked = (ValoreStruttura.ToUpper = ValoreFile)
        Casella.ForeColor = If(Casella.Checked, Color.Blue, Color.Red)
    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click ' Invia il File XML selezionato
        Me.Cursor = Cursors.WaitCursor
        InvioDatiDaFileXML(TextBox45.Text)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click ' Invia il File selezionato dell'elenco
        If DataGridView7.RowCount > 0 Then
            Me.Cursor = Cursors.WaitCursor
            DataGridView7(3, DataGridView7.CurrentRow.Index).Value = InvioDatiDaFileXML(DataGridView7(2, DataGridView7.CurrentRow.Index).Value)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Button70_Click(sender As Object, e As EventArgs) Handles Button70.Click ' Invia tutti i File dell'elenco
        ProgressBar6.Value = 0
        Me.Cursor = Cursors.WaitCursor
        For n = 0 To DataGridView7.RowCount - 1
            DataGridView7(3, n).Value = InvioDatiDaFileXML(DataGridView7(2, n).Value)
            ProgressBar6.Value += 1
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click ' Cerca
        RiempiDaXML()
    End Sub

    ''' <summary>
    ''' The PDF receipt of the send selected in the log, by Button17's request, which reads the
    ''' protocol from TextBox39; TabPage3's protocol is put back afterwards.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click ' Ritira il PDF dell'operazione selezionata
        If DataGridView4.RowCount > 0 Then
            Dim ProtocolloTab3 As String = TextBox39.Text
            TextBox39.Text = DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value & ""
            Button17_Click(sender, e)
            TextBox39.Text = ProtocolloTab3
        End If
    End Sub

#End Region

End Class
