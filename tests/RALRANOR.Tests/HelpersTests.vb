''' <summary>
''' I lavori che usano i membri di aiuto: lo scontrino ricostruito da un XML inviato,
''' il controllo di un file XML scelto nella cartella, il controllo del codice fiscale.
''' </summary>
Public Class HelpersTests

    ' Un documento con due voci di spesa, come il programma lo invia.
    Private Const DocumentoXML As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf &
        "<precompilata><proprietario><codiceRegione>090</codiceRegione><codiceAsl>201</codiceAsl><codiceSSA>888888</codiceSSA><cfProprietario>RSSMRA80A01H501U</cfProprietario></proprietario>" & vbCrLf &
        "<documentoSpesa><idSpesa><pIva>12345678901</pIva><dataEmissione>2024-03-05</dataEmissione><numDocumentoFiscale><dispositivo>3</dispositivo><numDocumento>7</numDocumento></numDocumentoFiscale></idSpesa>" &
        "<dataPagamento>2024-03-05</dataPagamento><flagOperazione>I</flagOperazione><cfCittadino>QUJDREVG</cfCittadino>" &
        "<voceSpesa><tipoSpesa>AD</tipoSpesa><importo>12.50</importo></voceSpesa><voceSpesa><tipoSpesa>SR</tipoSpesa><importo>100.00</importo></voceSpesa></documentoSpesa></precompilata>"

    ' Uno schema ridotto: importo deve essere un numero decimale col punto.
    Private Const Schema As String = "<xs:schema xmlns:xs=""http://www.w3.org/2001/XMLSchema"">" &
        "<xs:element name=""precompilata""><xs:complexType><xs:sequence>" &
        "<xs:element name=""proprietario""><xs:complexType><xs:sequence><xs:any processContents=""skip"" maxOccurs=""unbounded""/></xs:sequence></xs:complexType></xs:element>" &
        "<xs:element name=""documentoSpesa"" maxOccurs=""unbounded""><xs:complexType><xs:sequence>" &
        "<xs:element name=""idSpesa""><xs:complexType><xs:sequence><xs:any processContents=""skip"" maxOccurs=""unbounded""/></xs:sequence></xs:complexType></xs:element>" &
        "<xs:element name=""dataPagamento"" type=""xs:date""/><xs:element name=""flagOperazione"" type=""xs:string""/><xs:element name=""cfCittadino"" type=""xs:string""/>" &
        "<xs:element name=""voceSpesa"" maxOccurs=""unbounded""><xs:complexType><xs:sequence><xs:element name=""tipoSpesa"" type=""xs:string""/><xs:element name=""importo"" type=""xs:decimal""/></xs:sequence></xs:complexType></xs:element>" &
        "</xs:sequence></xs:complexType></xs:element></xs:sequence></xs:complexType></xs:element></xs:schema>"

    ''' <summary>Elenco degli XML inviati: il clic su un documento ne ricostruisce lo scontrino.</summary>
    Public Sub ScontrinoDaElencoInviati()
        Dim f = NuovoForm()
        ' InvioDaXML is emptied so that grid row 0 is this document.
        Sql("DELETE FROM InvioDaXML")
        Sql("INSERT INTO InvioDaXML (Protocollo, FileXML, DataOperazione, Operazione, CodER) VALUES (?,?,?,?,?)", "PROT1", DocumentoXML, Today, "I", "")
        Campo(f, "RadioButton19").Checked = True
        Campo(f, "CheckBox12").Checked = True
        Chiama(f, "RiempiDaXML")
        Dim griglia As DataGridView = Campo(f, "DataGridView4")
        ' The current cell must be a visible one, because DataGridView throws when CurrentCell is
        ' set to a hidden cell.
        griglia.CurrentCell = griglia.Rows(0).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        ' The click handler is called directly with row 0's event arguments, which rebuilds the
        ' receipt into TextBox48.
        Chiama(f, "DataGridView4_CellClick", griglia, New DataGridViewCellEventArgs(0, 0))
        Dim scontrino As String = Campo(f, "TextBox48").Text
        Verifica(scontrino.Contains("Tipo Spesa (AD)") AndAlso scontrino.Contains("Tipo Spesa (SR)"), "due voci: " & scontrino)
        ' Item amounts keep the XML's point, 12.50 and 100.00, and are right-aligned to one width:
        ' "12.50" gets two leading spaces and "100.00" one.
        Verifica(scontrino.Contains(" Articolo 1          €  12.50") AndAlso scontrino.Contains(" Articolo 2          € 100.00"), "importi allineati: " & scontrino)
        ' The total is summed from the items, 12.50 + 100.00 = 112.50, and printed with a comma as
        ' 112,50, unlike the item lines.
        Verifica(scontrino.Contains(" Totale                            € 112,50"), "totale: " & scontrino)
        ' The header takes dataEmissione, numDocumento 7 and dispositivo 3 from the XML.
        Verifica(scontrino.Contains(" Data 2024-03-05") AndAlso scontrino.Contains(" Scontrino n° 7") AndAlso scontrino.Contains(" Cassa : 3"), "testata: " & scontrino)
    End Sub

    ''' <summary>Un file XML valido scelto nella cartella: scontrino e confronto dei codici della testata.</summary>
    Public Sub FileXMLSelezionato()
        Dim f = NuovoForm()
        Dim cartella = PreparaCartella(f)
        Imposta(f, "CodRegione", "090")
        ' The region code 090 equals the file's codiceRegione, and the ASL code 999 differs from
        ' its 201, so one check box must be ticked and the other not.
        Imposta(f, "CodASL", "999")
        Clicca1(f, cartella, "doc1.xml")
        Verifica(Campo(f, "TextBox80").Text = DocumentoXML, "testo XML mostrato")
        Verifica(Campo(f, "TextBox81").Text.Contains(" Totale                            € 112,50"), "scontrino: " & Campo(f, "TextBox81").Text)
        Verifica(Campo(f, "CheckBox36").Text = "Codice Regione 090" AndAlso Campo(f, "CheckBox36").Checked, "regione uguale")
        Verifica(Campo(f, "CheckBox37").Text = "Codice ASL 201" AndAlso Not Campo(f, "CheckBox37").Checked, "ASL diversa")
        Verifica(Campo(f, "Label102").Text = "Operazione Primo Invio", "operazione")
    End Sub

    ''' <summary>Un file valido quando manca lo schema: "File XML non valido!" (un file che lo schema rifiuta è in InvioXmlTests).</summary>
    Public Sub FileXMLNonValido()
        Dim f = NuovoForm()
        Dim cartella = PreparaCartella(f)
        ' The schema that PreparaCartella wrote is deleted, so the same valid file must now be
        ' rejected.
        File.Delete(Application.StartupPath & "/schema.xsd")
        Clicca1(f, cartella, "doc1.xml")
        Verifica(Messaggi.Any(Function(m) m.Contains("File XML non valido!")), "senza schema il file non è valido")
    End Sub

    ''' <summary>Button39: forma e carattere di controllo del codice fiscale.</summary>
    Public Sub ControlloCodiceFiscale()
        Dim f = NuovoForm()
        Dim casi As New Dictionary(Of String, Boolean) From {
            {"RSSMRA80A01H501U", True}, {"RSSMRA80A01H50MM", True},
            {"RSSMRA80A01H501X", False}, {"RSSMRA80Z01H501U", False}, {"RSSMRA80A01H501", False}}
        For Each caso In casi
            ' Clearing the messages for each case makes Messaggi(0) belong to that case.
            Messaggi.Clear()
            Campo(f, "TextBox63").Text = caso.Key
            Clicca(f, "Button39")
            AttendiChe(Function() Messaggi.Count > 0, "messaggio per " & caso.Key)
            ' EndsWith allows text before the verdict in the message.
            Verifica(Messaggi(0).EndsWith(If(caso.Value, "Codice Fiscale Corretto.", "Codice Fiscale NON Corretto!")), caso.Key & ": " & Messaggi(0))
        Next
    End Sub

    ' La cartella con un documento valido (doc1), lo schema accanto al programma e l'elenco dei file caricato.
    Private Function PreparaCartella(f As Object) As String
        Dim cartella = Path.Combine(Path.GetTempPath(), "helpers5_xml")
        ' The folder is recreated empty, so doc1.xml is the only file listed.
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        File.WriteAllText(Path.Combine(cartella, "doc1.xml"), DocumentoXML)
        ' The schema is written beside the program, in Application.StartupPath, where the check
        ' looks for it.
        File.WriteAllText(Application.StartupPath & "/schema.xsd", Schema)
        Campo(f, "TextBox79").Text = cartella
        ' The list is filled after TextBox79 is set, so it reads this folder.
        Chiama(f, "RiempiElencoFileXML")
        Return cartella
    End Function

    Private Sub Clicca1(f As Object, cartella As String, nome As String)
        Dim griglia As DataGridView = Campo(f, "DataGridView7")
        ' Column 1 holds the file name. First throws if the file is not listed, and the row index
        ' is kept for the event arguments.
        Dim riga = griglia.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = nome).Index
        ' The current cell must be visible, so the row's first visible cell is chosen before the
        ' handler runs.
        griglia.CurrentCell = griglia.Rows(riga).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        Chiama(f, "DataGridView7_CellClick", griglia, New DataGridViewCellEventArgs(1, riga))
    End Sub
End Class
