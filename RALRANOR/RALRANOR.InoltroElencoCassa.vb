Imports System.Data.OleDb
Imports System.IO
Imports RALRANOR.WsScontrino730
Imports RALRANOR.ClasseBasicAut
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "TAB 11 - Inoltro dall'Elenco del Registratore di Cassa"

    ''' <summary>
    ''' The inserimento XML of row iiLista in TestoXML and TextBox53: the same document as
    ''' MostraXMLRCHperCancellazioneMultiplo, with flag I.
    ''' </summary>
    Private Sub MostraXMLRCHperInserimentoMultiplo(ByVal iiLista As Integer)
        MostraXMLRCHperCancellazioneMultiplo(iiLista)
        TestoXML = TestoXML.Replace("<flagOperazione>C</flagOperazione>", "<flagOperazione>I</flagOperazione>")
        TextBox53.Text = TestoXML
    End Sub

    ''' <summary>
    ''' The receipt of row iiLista in TextBox51, laid out as VisualScontrinoInvio: the owner's lines
    ''' centred around column 22, the tax code, the expense type, the total, date, number and device.
    ''' </summary>
    Private Sub MostraScontrinoRCH(ByVal iiLista As Integer)
        Dim Testo As String = vbCrLf
        Dim Intestazione As New List(Of String) From {RagSociale, Indirizzo & " N°" & Nciv, CAP & " " & Comune & " " & Provincia, "P.IVA " & PivaP, "C.F. " & CodFiscP, "Telefono " & Telefono}
        If TipologiaAttività = "Ottico" Then
            Intestazione.Add("Reg. Min. San. ITCA-" & RegMinSanITCA)
        End If
        For Each Riga As String In Intestazione
            Dim Spazi As Integer = (22 - (Riga.Length / 2))
            Testo = Testo & Space(Math.Max(Spazi, 0)) & Riga & vbCrLf
        Next
        Testo = Testo & vbCrLf & "-------------------------------------------" & vbCrLf
        Testo = Testo & "          C. F. " & DataGridView6.Item(1, iiLista).Value & vbCrLf
        Testo = Testo & "-------------------------------------------" & vbCrLf & vbCrLf
        Testo = Testo & "                                       EURO" & vbCrLf
        Testo = Testo & " Tipo Spesa (" & TipoSpesaTipologia & ")" & vbCrLf
        Testo = Testo & "-------------------------------------------" & vbCrLf
        Testo = Testo & " Totale                            €" & (DataGridView6.Item(5, iiLista).Value & "").PadLeft(7) & vbCrLf & vbCrLf & vbCrLf
        Testo = Testo & " Data " & DataGridView6.Item(2, iiLista).Value & vbCrLf & vbCrLf
        Testo = Testo & " Scontrino n° " & DataGridView6.Item(3, iiLista).Value & vbCrLf
        Testo = Testo & " Cassa : " & DataGridView6.Item(4, iiLista).Value & vbCrLf & vbCrLf
        Testo = Testo & "           Grazie e arrivederci"
        TextBox51.Text = Testo
    End Sub

    ''' <summary>
    ''' The file name of row iiLista, as InvioDati names the single document: tax code, flag,
    ''' number, device and date, with "/" turned into "-".
    ''' </summary>
    Private Function NomeFileRigaCassa(ByVal iiLista As Integer, ByVal Flag As String) As String
        Return (DataGridView6.Item(1, iiLista).Value & "_" & Flag & "_" & DataGridView6.Item(3, iiLista).Value & "_" & DataGridView6.Item(4, iiLista).Value & "_" & DataGridView6.Item(2, iiLista).Value & ".xml").Replace("/", "-")
    End Function

    ''' <summary>
    ''' Sends TestoXML the way InvioDati does: written to SistemaTS\NomeFile, checked by ValidateXML,
    ''' zipped by ZipSystem and sent with inviaFileMtom. Returns the service's receipt, or Nothing
    ''' after a message when the file is not valid or the call fails.
    ''' </summary>
    Private Function InviaXMLCassa(ByVal NomeFile As String) As ricevutaInvio
        Try
            NomeFile = Application.StartupPath & "\SistemaTS\" & NomeFile
            If IO.File.Exists(NomeFile) Then
                IO.File.Delete(NomeFile)
            End If
            IO.File.AppendAllText(NomeFile, TestoXML)
            If Not ValidateXML(NomeFile) Then
                MsgBox("File XML non conforme, controllare i dati inseriti!" & vbNewLine & sErrori, MsgBoxStyle.Critical)
                Return Nothing
            End If
            Call ZipSystem(NomeFile)

            Dim objProprietarioG As New proprietario
            objProprietarioG.cfProprietario = CodFiscP
            If Struttura = 1 Then
                objProprietarioG.codiceAsl = CodASL
                objProprietarioG.codiceRegione = CodRegione
                objProprietarioG.codiceSSA = CodSSA
            End If
            Dim req As New inviaFileMtomRequest
            req.datiProprietario = objProprietarioG
            req.nomeFileAllegato = "scontrinoXML.zip"
            req.opzionale1 = ""
            req.opzionale2 = ""
            req.opzionale3 = ""
            req.documento = IO.File.ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
            req.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            Dim Client As New InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", EndPointInvio)
            Client.Endpoint.Behaviors.Add(New BasicAuthenticationBehavior(UsernameP, PasswordP))
            Client.ClientCredentials.UserName.UserName = UsernameP
            Client.ClientCredentials.UserName.Password = PasswordP
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            Return Client.inviaFileMtom(req).Return
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the inserimento of row iiLista and, when the service gives a protocol, records it on the
    ''' row with today's date, status 1 and the outcome still "Da Richiedere". The XML is built on the
    ''' window's thread, because BackgroundWorker2 calls this too. Returns the receipt, or Nothing.
    ''' </summary>
    Private Function InoltraRigaCassa(ByVal iiLista As Integer) As ricevutaInvio
        Me.Invoke(New Action(Of Integer)(AddressOf MostraXMLRCHperInserimentoMultiplo), iiLista)
        Dim Ricevuta As ricevutaInvio = InviaXMLCassa(NomeFileRigaCassa(iiLista, "I"))
        If Ricevuta IsNot Nothing AndAlso Ricevuta.protocollo & "" <> "" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Comando As New OleDbCommand("UPDATE " & TabCassa & " SET Inviato=1, DataOperazione=?, Protocollo=?, CodEsito=? WHERE ID=?", objConnection)
            Comando.Parameters.AddWithValue("@DataOperazione", Date.Today)
            Comando.Parameters.AddWithValue("@Protocollo", Ricevuta.protocollo)
            Comando.Parameters.AddWithValue("@CodEsito", "Da Richiedere")
            Comando.Parameters.AddWithValue("@ID", DataGridView6.Item(0, iiLista).Value)
            Comando.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        Return Ricevuta
    End Function

    ''' <summary>
    ''' INOLTRO: sends the selected row, still to send, and shows the service's answer as InvioDati.
    ''' </summary>
    Private Sub Button64_Click(sender As Object, e As EventArgs) Handles Button64.Click
        If TextBox56.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", 48 + 0)
            Exit Sub
        End If
        If TextBox56.Text <> "Da Inoltrare" Then
            MsgBox("Attenzione! Il documento selezionato è già stato inoltrato!", 16 + 0)
            Exit Sub
        End If
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim Ricevuta As ricevutaInvio = InoltraRigaCassa(DataGridView6.CurrentRow.Index)
        Me.Cursor = Cursors.Default
        If Ricevuta Is Nothing Then
            Exit Sub
        End If
        MsgBox("ESITO:" & Ricevuta.codiceEsito & " " & Ricevuta.descrizioneEsito & " IDERR. " + Ricevuta.idErrore + vbNewLine + "DATA ACC. " & Ricevuta.dataAccoglienza + " PROT." + Ricevuta.protocollo & " " & Ricevuta.nomeFileAllegato, MsgBoxStyle.Information)
        If Ricevuta.protocollo & "" <> "" Then
            TextBox56.Text = "Inoltrato"
            TextBox54.Text = Ricevuta.protocollo
            TextBox58.Text = "Da Richiedere"
        End If
        RiempiListaDaTABCassa()
    End Sub

    ''' <summary>
    ''' Sends every listed row still to send on BackgroundWorker2; Timer4 shows the count on
    ''' ProgressBar2, as Timer3 does for the imports.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        If BackgroundWorker2.IsBusy = True Then
            MsgBox("Impossibile procedere! Il processo di INVIO MULTIPLO è già avviato!", vbInformation)
            Exit Sub
        End If
        If DataGridView6.RowCount = 0 Then
            MsgBox("Elenco Vuoto!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        ContatoreCassaInvio = 0
        ProgressBar2.Maximum = DataGridView6.RowCount
        ProgressBar2.Value = 0
        Timer4.Interval = 1
        Timer4.Start()
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The number of rows that got a protocol is the worker's result.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim Inoltrati As Integer = 0
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                Dim Ricevuta As ricevutaInvio = InoltraRigaCassa(i)
                If Ricevuta IsNot Nothing AndAlso Ricevuta.protocollo & "" <> "" Then
                    Inoltrati = Inoltrati + 1
                End If
            End If
            ContatoreCassaInvio = i + 1
        Next
        e.Result = Inoltrati
    End Sub

    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        Timer4.Interval = 500
        ProgressBar2.Value = ContatoreCassaInvio
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Timer4.Stop()
        ProgressBar2.Value = 0
        RiempiListaDaTABCassa()
        MsgBox("Invio Terminato! Documenti Inoltrati: " & e.Result, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' CANCELLAZIONE: sends the cancellation (flag C) of the selected sent row and records it in
    ''' CANCELLAZIONE with the old and the new protocol.
    ''' </summary>
    Private Sub Button52_Click(sender As Object, e As EventArgs) Handles Button52.Click
        If TextBox56.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", 48 + 0)
            Exit Sub
        End If
        If TextBox54.Text = "" Then
            MsgBox("Attenzione! Il documento selezionato non è stato ancora inoltrato!", 16 + 0)
            Exit Sub
        End If
        If MsgBox("Inviare la Cancellazione del Documento Selezionato?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        Dim iiLista As Integer = DataGridView6.CurrentRow.Index
        MostraXMLRCHperCancellazioneMultiplo(iiLista)
        Me.Cursor = Cursors.WaitCursor
        Dim Ricevuta As ricevutaInvio = InviaXMLCassa(NomeFileRigaCassa(iiLista, "C"))
        Me.Cursor = Cursors.Default
        If Ricevuta Is Nothing Then
            Exit Sub
        End If
        MsgBox("ESITO:" & Ricevuta.codiceEsito & " " & Ricevuta.descrizioneEsito & " IDERR. " + Ricevuta.idErrore + vbNewLine + "DATA ACC. " & Ricevuta.dataAccoglienza + " PROT." + Ricevuta.protocollo & " " & Ricevuta.nomeFileAllegato, MsgBoxStyle.Information)
        If Ricevuta.protocollo & "" = "" Then
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As New OleDbCommand("INSERT INTO CANCELLAZIONE (Cassa, IDDocumento, VecchioProtocollo, DataCancellazione, Protocollo, CodEsito) VALUES (?,?,?,?,?,?)", objConnection)
        Comando.Parameters.AddWithValue("@Cassa", TabCassa)
        Comando.Parameters.AddWithValue("@IDDocumento", DataGridView6.Item(0, iiLista).Value)
        Comando.Parameters.AddWithValue("@VecchioProtocollo", TextBox54.Text)
        Comando.Parameters.AddWithValue("@DataCancellazione", Date.Today)
        Comando.Parameters.AddWithValue("@Protocollo", Ricevuta.protocollo)
        Comando.Parameters.AddWithValue("@CodEsito", "Da Richiedere")
        Comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Exports the inserimento XML shown in TextBox53 (the button is hidden in the cancellation view),
    ''' as Button12 exports the list's document: refused in DEMO,
    ''' checked by ValidateXML, then written into the chosen folder under the row's file name.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        If TextBox56.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", 48 + 0)
            Exit Sub
        End If
        If TextBoxDemo.Text = "0" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'esportazione.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim path As String = Application.StartupPath & "\tempXML.xml"
        If File.Exists(path) = True Then File.Delete(path)
        File.AppendAllText(path, TextBox53.Text)
        If ValidateXML(path) = False Then MsgBox("File XML non conforme, controllare i dati inseriti!", MsgBoxStyle.Critical) : Exit Sub
        If FolderBrowserDialog2.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog2.SelectedPath <> "" Then
            Dim FileEsportato As String = FolderBrowserDialog2.SelectedPath & "\" & NomeFileRigaCassa(DataGridView6.CurrentRow.Index, "I")
            If File.Exists(FileEsportato) = True Then File.Delete(FileEsportato)
            File.AppendAllText(FileEsportato, TextBox53.Text)
            MsgBox("File Esportato.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Fetches the PDF receipt of the selected row's protocol into the chosen folder, as Button67
    ''' does for every row.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        If TextBox54.Text = "" Then
            MsgBox("Non è stato Selezionato nessun Invio che sia andato a buon fine!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If Directory.Exists(FolderBrowserDialog2.SelectedPath) = True Then
            PDFpronti = 0
            PDFnonpronti = 0
            Call RichiediDPFRichiestaMiltipla(FolderBrowserDialog2.SelectedPath, TextBox54.Text)
            MsgBox("Operazione completata! PDF pronti:" & PDFpronti & " - NON pronti:" & PDFnonpronti, MsgBoxStyle.Information)
        End If
    End Sub

#End Region

End Class
