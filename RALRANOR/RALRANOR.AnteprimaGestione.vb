' Builds two previews of the selected expense document from form fields and the rows of
' DataGridView3: a fixed-width text receipt in TextBox41 and an XML document for the 730
' precompilata in TestoXML and TextBox42. Button12_Click rebuilds the XML, writes it to a
' temporary file for ValidateXML, and then saves it in a folder the user picks.
' ConnessioneInternet stores the result of ConnectionOn in TextBoxInternetCheck as "1" or "0".
' Button17_Click reads that value before RichiediDPF sends the protocol in TextBox39 to the
' receipt web service, then saves and opens the returned PDF.
Imports System.Net
Imports System.IO
Imports System.ServiceModel


Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Each header line is centred on column Int1 by adding 22 - length/2 leading spaces. The
    ''' division gives a Double that is rounded to even when stored in the Integer: length 10 gives
    ''' 17 spaces, length 11 gives 16.5, which becomes 16, and length 13 gives 15.5, which becomes
    ''' 16. A line longer than 44 characters makes mezzo negative, so the loop adds no spaces.
    ''' </summary>
    Private Sub VisualScontrinoGestione()
        Dim Spazio, Trattino, Distanza As String
        Dim SommaTotale As Double
        Dim Int1, NumeroTrattini, i1, i2, i3, i4, i5, i6, i7, i8 As Integer
        SommaTotale = 0
        Spazio = ""
        Trattino = ""
        Distanza = ""
        ' 22 is half of the receipt width. The dashed separator lines are 43 characters long.
        Int1 = 22
        TextBox41.Text = ""

        Trattino &= vbCrLf

        NumeroTrattini = RagSociale.Length
        Dim mezzo As Integer = (Int1 - (NumeroTrattini / 2))
        For i1 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= RagSociale & vbCrLf

        NumeroTrattini = (Indirizzo & " N°" & Nciv).Length
        mezzo = (Int1 - (NumeroTrattini / 2))
        For i2 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= Indirizzo & " N°" & Nciv & vbCrLf

        NumeroTrattini = (CAP & " " & Comune & " " & Provincia).Length
        mezzo = (Int1 - (NumeroTrattini / 2))
        For i3 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= CAP & " " & Comune & " " & Provincia & vbCrLf

        NumeroTrattini = ("P.IVA " & PivaP).Length
        mezzo = (Int1 - (NumeroTrattini / 2))
        For i4 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= "P.IVA " & PivaP & vbCrLf

        NumeroTrattini = ("C.F. " & CodFiscP).Length
        mezzo = (Int1 - (NumeroTrattini / 2))
        For i5 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= "C.F. " & CodFiscP & vbCrLf

        NumeroTrattini = ("Telefono " & Telefono).Length
        mezzo = (Int1 - (NumeroTrattini / 2))
        For i6 = 0 To mezzo - 1 Step 1
            Trattino &= " "
        Next
        Trattino &= "Telefono " & Telefono & vbCrLf

        ' The health-registry line is added only when TipologiaAttività is exactly "Ottico".
        If TipologiaAttività = "Ottico" Then
            NumeroTrattini = ("Reg. Min. San. ITCA-" & RegMinSanITCA).Length
            mezzo = (Int1 - (NumeroTrattini / 2))
            For i7 = 0 To mezzo - 1 Step 1
                Trattino &= " "
            Next
            Trattino &= "Reg. Min. San. ITCA-" & RegMinSanITCA & vbCrLf
        End If

        Trattino &= vbCrLf

        Trattino &= "-------------------------------------------" & vbCrLf
        Trattino &= "          C. F. " & TesseraS & vbCrLf
        Trattino &= "-------------------------------------------" & vbCrLf
        Trattino &= vbCrLf
        Trattino &= "                                       EURO" & vbCrLf

        ' Each row uses column 1 for the description, 2 for the quantity, 3 for the unit price and
        ' 4 for the expense type. The quantity is padded so that quantity plus spaces is always 6
        ' characters. A quantity of length 1 gets 5 spaces and one of length 4 gets 2. For any
        ' other length, Distanza keeps whatever value it was last given.
        For i8 = 0 To DataGridView3.RowCount - 1 Step 1
            Select Case DataGridView3.Item(2, i8).Value.ToString.Length           'qta
                Case 4
                    Distanza = "  "
                Case 3
                    Distanza = "   "
                Case 2
                    Distanza = "    "
                Case 1
                    Distanza = "     "
            End Select
            Trattino &= " Q.tà " & DataGridView3.Item(2, i8).Value & Distanza & " Tipo Spesa (" & DataGridView3.Item(4, i8).Value & ")" & vbCrLf

            ' The price is right-aligned in a 7-character field: "12.50" (5 characters) gets 2
            ' spaces and "1250.00" gets none. Other lengths reuse the previous Distanza.
            Select Case DataGridView3.Item(3, i8).Value.ToString.Length          'PREZZO
                Case 7
                    Distanza = ""
                Case 6
                    Distanza = " "
                Case 5
                    Distanza = "  "
                Case 4
                    Distanza = "   "
            End Select
            Trattino &= " " & DataGridView3.Item(1, i8).Value & " €" & Distanza & DataGridView3.Item(3, i8).Value & vbCrLf
            ' The row amount is quantity times unit price, converted at run time from the cell
            ' values. For example, quantity 2 at 12.50 adds 25 to SommaTotale.
            SommaTotale += DataGridView3.Item(2, i8).Value * DataGridView3.Item(3, i8).Value
        Next
        Trattino &= "-------------------------------------------" & vbCrLf

        ' The total's padding follows the same 7-character scheme as the row prices, so the euro
        ' amounts line up in one column.
        Select Case ControlloDecimali(SommaTotale).ToString.Length
            Case 7
                Distanza = ""
            Case 6
                Distanza = " "
            Case 5
                Distanza = "  "
            Case 4
                Distanza = "   "
        End Select
        Trattino &= " Totale                            €" & Distanza & ControlloDecimali(Math.Round(SommaTotale, 2)) & vbCrLf
        Trattino &= vbCrLf
        Trattino &= vbCrLf
        ' Takes the first ten characters of DataDoc's culture-formatted string. This is the date
        ' part when the format is like dd/MM/yyyy.
        Trattino &= " Data " & DataDoc.ToString.Substring(0, 10) & vbCrLf
        Trattino &= vbCrLf

        ' Cassa "1" marks the document as an invoice, which prints only its number. Any other
        ' value prints the receipt number, the cash desk and the closing greeting.
        If Cassa <> "1" Then
            Trattino &= " Scontrino n° " & NumScontrino & vbCrLf
            Trattino &= " Cassa : " & Cassa & vbCrLf
            Trattino &= vbCrLf
            Trattino &= "           Grazie e arrivederci"
        Else
            Trattino &= " Fattura n° " & NumScontrino & vbCrLf
        End If

        TextBox41.Text = Trattino
    End Sub
    ''' <summary>
    ''' The XML is assembled as plain text with tab indentation, and field values are inserted as
    ''' they are. Both codice-fiscale fields pass through Crittografa before insertion. TestoXML
    ''' keeps the result for the export in Button12_Click.
    ''' </summary>
    Private Sub VisualXMLGestione()
        Dim SpazioMese, SpazioGiorno, Flag730TipoSpesa As String
        SpazioMese = ""
        SpazioGiorno = ""
        Flag730TipoSpesa = "NO"
        TextBox42.Text = ""

        Dim Tab As String
        Dim i1, i2 As Integer
        Tab = vbTab
        If CheckBox44.Checked = True Then Flag730TipoSpesa = "SI"

        TestoXML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>" & vbCrLf
        TestoXML &= "<precompilata xsi:noNamespaceSchemaLocation=" & Chr(34) & "730_precompilata.xsd" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & ">" & vbCrLf
        TestoXML &= Tab & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbCrLf
        TestoXML &= Tab & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbCrLf
        TestoXML &= Tab & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbCrLf

        TestoXML &= Tab & "<proprietario>" & vbCrLf
        ' The region, ASL and SSA codes are written only when Struttura equals 1. Otherwise the
        ' proprietario element holds only the tax code.
        If Struttura = 1 Then
            TestoXML &= Tab & Tab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
            TestoXML &= Tab & Tab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
            TestoXML &= Tab & Tab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        End If
        TestoXML &= Tab & Tab & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbCrLf
        TestoXML &= Tab & "</proprietario>" & vbCrLf

        TestoXML &= Tab & "<documentoSpesa>" & vbCrLf
        TestoXML &= Tab & Tab & "<idSpesa>" & vbCrLf
        TestoXML &= Tab & Tab & Tab & "<pIva>" & PivaP & "</pIva>" & vbCrLf

        ' Month and day are zero-padded by hand to give yyyy-MM-dd. For example, month 3 and day 5
        ' become "-03-05".
        If DataDoc.Month < 10 Then SpazioMese = "0" Else SpazioMese = ""
        If DataDoc.Day < 10 Then SpazioGiorno = "0" Else SpazioGiorno = ""
        TestoXML &= Tab & Tab & Tab & "<dataEmissione>" & DataDoc.Year & "-" & SpazioMese & DataDoc.Month & "-" & SpazioGiorno & DataDoc.Day & "</dataEmissione>" & vbCrLf


        TestoXML &= Tab & Tab & Tab & "<numDocumentoFiscale>" & vbCrLf
        TestoXML &= Tab & Tab & Tab & Tab & "<dispositivo>" & Cassa & "</dispositivo>" & vbCrLf
        TestoXML &= Tab & Tab & Tab & Tab & "<numDocumento>" & NumScontrino & "</numDocumento>" & vbCrLf
        TestoXML &= Tab & Tab & Tab & "</numDocumentoFiscale>" & vbCrLf
        TestoXML &= Tab & Tab & "</idSpesa>" & vbCrLf

        ' Only the first character of Operazione is used as the operation flag. "R" adds the
        ' idRimborso block describing the refunded document. DataRim is written as it is, without
        ' the padding used for the other dates.
        If Operazione(0) = "R" Then
            TestoXML &= Tab & Tab & "<idRimborso>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & "<pIva>" & PivaR & "</pIva>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & "<dataEmissione>" & DataRim & "</dataEmissione>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & "<numDocumentoFiscale>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & Tab & "<dispositivo>" & CassaR & "</dispositivo>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & Tab & "<numDocumento>" & NumDocR & "</numDocumento>" & vbCrLf
            TestoXML &= Tab & Tab & Tab & "</numDocumentoFiscale>" & vbCrLf
            TestoXML &= Tab & Tab & "</idRimborso>" & vbCrLf
        End If

        If DataPagAnt.Month < 10 Then SpazioMese = "0" Else SpazioMese = ""
        If DataPagAnt.Day < 10 Then SpazioGiorno = "0" Else SpazioGiorno = ""
        TestoXML &= Tab & Tab & "<dataPagamento>" & DataPagAnt.Year & "-" & SpazioMese & DataPagAnt.Month & "-" & SpazioGiorno & DataPagAnt.Day & "</dataPagamento>" & vbCrLf
        ' The early-payment flag is written only when CheckBox9 is ticked. Otherwise the element
        ' is left out.
        If CheckBox9.Checked = True Then TestoXML &= Tab & Tab & "<flagPagamentoAnticipato>" & "1" & "</flagPagamentoAnticipato>" & vbCrLf

        TestoXML &= Tab & Tab & "<flagOperazione>" & Operazione(0) & "</flagOperazione>" & vbCrLf
        TestoXML &= Tab & Tab & "<cfCittadino>" & Crittografa(TesseraS) & "</cfCittadino>" & vbCrLf


        ' One voceSpesa is written for each unit of quantity, each carrying the unit price. A row
        ' with quantity 3 at 12,50 therefore produces three voceSpesa elements with importo 12.50.
        For i1 = 0 To DataGridView3.RowCount - 1 Step 1
            For i2 = 0 To DataGridView3.Item(2, i1).Value - 1 Step 1
                TestoXML &= Tab & Tab & "<voceSpesa>" & vbCrLf
                Try
                    ' An empty type falls back to "AA". Removing double spaces makes a value made
                    ' only of pairs of spaces count as empty. If the cell Value is Nothing,
                    ' ToString throws, and the Catch writes "AA" too.
                    If DataGridView3.Item(4, i1).Value.ToString.Replace("  ", "") <> "" Then
                        TestoXML &= (Tab & Tab & Tab & "<tipoSpesa>" & DataGridView3.Item(4, i1).Value & "</tipoSpesa>") & vbCrLf
                    Else
                        TestoXML &= Tab & Tab & Tab & "<tipoSpesa>AA</tipoSpesa>" & vbCrLf
                    End If
                Catch ex As Exception
                    TestoXML &= Tab & Tab & Tab & "<tipoSpesa>AA</tipoSpesa>" & vbCrLf
                End Try

                ' Only the TK and SR types get a flagTipoSpesa element: TK gives 1 and SR gives 2.
                ' All other types omit it.
                If DataGridView3.Item(4, i1).Value = "TK" Or DataGridView3.Item(4, i1).Value = "SR" Then            'ed 3.1.1 FLAG 730 TIPOSPESA
                    If DataGridView3.Item(4, i1).Value = "TK" Then
                        TestoXML &= Tab & Tab & Tab & "<flagTipoSpesa>" & "1" & "</flagTipoSpesa>" & vbCrLf
                    Else
                        TestoXML &= Tab & Tab & Tab & "<flagTipoSpesa>" & "2" & "</flagTipoSpesa>" & vbCrLf
                    End If
                End If
                ' The decimal comma is turned into a dot, so "12,50" is written as "12.50".
                TestoXML &= Tab & Tab & Tab & "<importo>" & DataGridView3.Item(3, i1).Value.ToString.Replace(",", ".") & "</importo>" & vbCrLf
                TestoXML &= Tab & Tab & "</voceSpesa>" & vbCrLf
            Next
        Next
        TestoXML &= Tab & "</documentoSpesa>" & vbCrLf
        TestoXML &= "</precompilata>"
        TextBox42.Text = TestoXML
    End Sub
    ''' <summary>
    ''' TextBoxInternetCheck holds "1" or "0", and Button17_Click tests that text. The picture box
    ''' shows its initial image when online and its error image on red when offline.
    ''' </summary>
    Private Sub ConnessioneInternet()
        If ConnectionOn() = True Then
            TextBoxInternetCheck.Text = 1
            PictureBox9.Image = PictureBox9.InitialImage
            PictureBox9.BackColor = Color.Transparent
        Else
            TextBoxInternetCheck.Text = 0
            PictureBox9.Image = PictureBox9.ErrorImage
            PictureBox9.BackColor = Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Returns False straight away if no network is available. A successful ping returns True
    ''' without any HTTP request. If the ping fails, an HTTP response from the same host counts as
    ''' connected. Any exception, including one thrown by the ping, returns False without trying the
    ''' request.
    ''' </summary>
    Function ConnectionOn() As Boolean        'verifica connessione internet
        'It will check the url for connection
        Dim remoteUrl As New Uri("http://www.netcheck.example/")
        Dim myWebRequest As WebRequest
        Dim myWebResponse As WebResponse

        'Create a web request for the specified Url
        myWebRequest = WebRequest.Create(remoteUrl)
        If My.Computer.Network.IsAvailable Then
            Try
                'Check Ping Status
                If My.Computer.Network.Ping("www.netcheck.example") Then
                    Return True
                End If

                'Get response for requested Url
                myWebResponse = myWebRequest.GetResponse()
                myWebResponse.Close()
                ' Good to go
                myWebRequest = Nothing
                Return True
            Catch ex As Exception
                'Fail
                myWebRequest = Nothing
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The connectivity check runs first and stops with a message when offline. A request is then
    ''' sent only if TextBox39 holds a protocol that is neither empty nor the text "Errore".
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ConnessioneInternet()
        Cursor = Cursors.WaitCursor
        If TextBoxInternetCheck.Text = "0" Then MsgBox("Impossibile procedere. Nessun Collegamento Internet!", MsgBoxStyle.Exclamation) : Cursor = Cursors.Default : Exit Sub
        If TextBox39.Text <> "" And TextBox39.Text <> "Errore" Then
            RichiediDPF()
        Else
            MsgBox("Non è stato Selezionato nessun Invio che sia andato a buon fine!", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Uses a streamed, MTOM-encoded basic HTTP binding over transport security, with a send
    ''' timeout of 90 seconds. An invalid endpoint string shows the error and stops before any
    ''' client is created.
    ''' </summary>
    Private Sub RichiediDPF()
        Dim b As New BasicHttpBinding
        With b
            .TransferMode = TransferMode.Streamed
            .MessageEncoding = WSMessageEncoding.Mtom
            .Security.Mode = BasicHttpSecurityMode.Transport
            .SendTimeout = New TimeSpan(0, 1, 30)
        End With
        Dim endPoint As EndpointAddress
        Try
            endPoint = New EndpointAddress(sTestEndpointPDF)
        Catch exc As Exception
            MessageBox.Show(exc.Message)
            Exit Sub
        End Try

        Dim wsRicevutaPdf730 As New WsRicevutaPdf730.RicevutaPdf730Client(b, endPoint)

        ' Adds the user's credentials to every call through the basic-authentication endpoint
        ' behaviour. The PIN is sent only after passing through CifraPinCode.
        wsRicevutaPdf730.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
        Dim RisultatoRichiestaPdf As New WsRicevutaPdf730.datiOutput
        Dim dati As New WsRicevutaPdf730.datiInput
        dati.pinCode = CifraPinCode(PinCodeP)
        dati.protocollo = TextBox39.Text
        'controllo certificati https
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate
        Try
            RisultatoRichiestaPdf = wsRicevutaPdf730.RicevutaPdf(dati)
            ' An esitoChiamata of 0 means success. The PDF bytes are written to
            ' SistemaTS\Ric_<protocol>.pdf under the program folder, and FileMode.Create replaces
            ' any earlier file. If that folder does not exist, the exception is caught by the
            ' outer Try and its message is shown.
            If RisultatoRichiestaPdf.esitoChiamata = 0 Then
                Dim byteArrayCertificato() As Byte = RisultatoRichiestaPdf.esitiPositivi.dettagliEsito.pdf
                Dim fstCertificato As New FileStream(Application.StartupPath & "\SistemaTS\Ric_" & TextBox39.Text & ".pdf", FileMode.Create)
                fstCertificato.Write(byteArrayCertificato, 0, byteArrayCertificato.Length)
                fstCertificato.Close()
                Try
                    Process.Start(Application.StartupPath & "\SistemaTS\Ric_" & TextBox39.Text & ".pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                MessageBox.Show("Errore durante lo scaricamento del file!", ".::Informazione::.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The reminder about F5 is shown only after the credentials page has been opened. If
    ''' Process.Start fails, the message is shown instead.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Process.Start(LinkCredenziali)
            MsgBox("Prima di compilare i campi per la richiesta delle credenziali, premere il tasto 'F5'.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbCrLf & "(https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf)", MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("http://www.supporto.example")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.supporto.example'")
        End Try
    End Sub
    ''' <summary>
    ''' The XML is rebuilt first, so the export always reflects the current form state. When
    ''' TextBoxDemo is "0", the export is blocked but the preview is still refreshed.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        VisualXMLGestione()

        If TextBoxDemo.Text = "0" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere all'esportazione.", MsgBoxStyle.Information)
        Else
            Dim path As String
            path = Application.StartupPath & "\tempXML.xml"
            ' The file is deleted before AppendAllText so that it holds only the current XML. The
            ' export stops at this point if ValidateXML rejects the temporary file.
            If File.Exists(path) = True Then File.Delete(path)
            File.AppendAllText(path, TestoXML)
            If ValidateXML(path) = False Then MsgBox("File XML non conforme, controllare i dati inseriti!", MsgBoxStyle.Critical) : Exit Sub

            Cursor = Cursors.WaitCursor
            ' Cancelling the folder dialog or choosing an empty path exports nothing and shows no
            ' message.
            If FolderBrowserDialog2.ShowDialog() = DialogResult.OK AndAlso FolderBrowserDialog2.SelectedPath <> "" Then
                ' The file is named after the selected document, like the sent one. The date's "/"
                ' characters are replaced because they are not allowed in file names, and an
                ' earlier export of the same document is replaced.
                Dim FileEsportato As String = FolderBrowserDialog2.SelectedPath & "\" & TesseraS & "_" & Operazione & "_" & NumScontrino & "_" & Cassa & "_" & DataDoc.ToString.Substring(0, 10).Replace("/", "-") & ".xml"
                If File.Exists(FileEsportato) = True Then File.Delete(FileEsportato)
                File.AppendAllText(FileEsportato, TestoXML)
                MsgBox("File Esportato.", MsgBoxStyle.Information)
            End If
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Launches the assistance program from the program folder with the argument "open". Any
    ''' failure to start it is ignored without a message.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Try
            Process.Start(Application.StartupPath & "/TORVALIOAssistenza.exe", "open")
        Catch ex As Exception
        End Try
    End Sub
End Class
