''' <summary>
''' Servizi web del Sistema TS: invio (InvioDati), ricevuta PDF (Button17, Button16) ed esito
''' (Button32) contro il sostituto stubs/SistemaTS, che deve essere in esecuzione.
''' </summary>
Public Class WebTests
    ''' <summary>
    ''' Tax code of the citizen used for accepted sends; the rejected send in the protocol test uses
    ''' a code that differs only in its last character.
    ''' </summary>
    Private Const CF As String = "RSSMRA80A01H501U"
    ''' <summary>Protocollo di un invio fatto da InvioDati in questa esecuzione dei test.</summary>
    Private Shared Inviato As String

    ''' <summary>Dati del proprietario validi per il sostituto (P.IVA con la cifra di controllo giusta).</summary>
    Private Sub Proprietario(f As Object)
        Imposta(f, "CodFiscP", "BNCGNN75C12F205V")
        Imposta(f, "PivaP", "01234567897")
        Imposta(f, "UsernameP", "utente")
        Imposta(f, "PasswordP", "password")
        Imposta(f, "PinCodeP", "1234567890")
    End Sub

    ''' <summary>Compila un documento di una riga e lo invia con InvioDati; restituisce l'ID dell'esito.</summary>
    Private Function Invia(f As Object, cittadino As String, numero As String) As Integer
        Proprietario(f)
        Campo(f, "TextBox20").Text = cittadino
        Campo(f, "TextBox21").Text = "7"
        Campo(f, "TextBox23").Text = numero
        Campo(f, "DateTimePicker1").Value = New Date(2026, 3, 5)
        Campo(f, "DateTimePicker3").Value = New Date(2026, 3, 5)
        Campo(f, "TextBox1").Text = "Occhiali"
        Campo(f, "NumericUpDown1").Value = 1
        Campo(f, "NumericUpDown2").Value = 12.5D
        Campo(f, "TextBox2").Text = "AD"
        ' The order matters: Button1 adds the row to the document, VisualXMLInvio builds the XML
        ' from it, and only then does InvioDati send that XML.
        Clicca(f, "Button1")
        Chiama(f, "VisualXMLInvio")
        ' The value InvioDati returns is the ID of the row in SistemaTSEsito, which the callers
        ' use to read the protocol and the outcome.
        Return Chiama(f, "InvioDati")
    End Function

    ''' <summary>
    ''' On the first call it sends one document and keeps its protocol in the shared Inviato, so the
    ''' receipt and outcome tests all reuse the same protocol from this run; the form is closed and
    ''' Pulisci runs before the first test continues.
    ''' </summary>
    Private Function Protocollo() As String
        If Inviato Is Nothing Then
            Dim f = NuovoForm()
            Dim id = Invia(f, CF, "701")
            ' Sql returns rows of columns, so (0)(0) is the Protocollo of the single row with that
            ' ID.
            Inviato = CStr(Sql("SELECT Protocollo FROM SistemaTSEsito WHERE ID=?", id)(0)(0))
            f.Close()
            Pulisci()
        End If
        Return Inviato
    End Function

    Private Function Ricevuta(prot As String) As String
        ' Expected receipt location, for example protocol 123 gives
        ' StartupPath\SistemaTS\Ric_123.pdf.
        Return Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & prot & ".pdf")
    End Function

    ''' <summary>
    ''' An accepted send must store a numeric protocol, show it in a message as PROT. followed by
    ''' the number, and record outcome 000 with the description Documento accolto.
    ''' </summary>
    Public Sub InvioDatiRegistraProtocolloEdEsito()
        Dim f = NuovoForm()
        Dim id = Invia(f, CF, "702")
        Verifica(id > 0, "esito registrato: " & String.Join(" | ", Messaggi))
        Dim riga = Sql("SELECT Protocollo, CodER, DesER FROM SistemaTSEsito WHERE ID=?", id)(0)
        Verifica(IsNumeric(riga(0)) AndAlso Messaggi.Any(Function(m) m.Contains("PROT." & riga(0))), "protocollo mostrato e registrato: " & String.Join(" | ", Messaggi))
        Verifica(riga(1) = "000" AndAlso riga(2) = "Documento accolto", "esito del dettaglio: " & riga(1) & " " & riga(2))
        ' Un codice fiscale del cittadino errato: il dettaglio riporta il codice E del difetto.
        Dim errato = Sql("SELECT CodER, DesER FROM SistemaTSEsito WHERE ID=?", Invia(f, "RSSMRA80A01H501X", "703"))(0)
        ' The second send reuses the same form; its own row must hold E08 and a description that
        ' mentions the citizen.
        Verifica(errato(0) = "E08" AndAlso errato(1).ToString.Contains("cittadino"), "esito con errore: " & errato(0) & " " & errato(1))
    End Sub

    Public Sub Button17ScaricaLaRicevutaDellInvioSelezionato()
        Dim prot = Protocollo()
        ' Deleting any old receipt first means the later existence check shows that this click
        ' wrote the file.
        If File.Exists(Ricevuta(prot)) Then File.Delete(Ricevuta(prot))
        Dim f = NuovoForm()
        Proprietario(f)
        Campo(f, "TextBox39").Text = prot
        Clicca(f, "Button17")
        Verifica(File.Exists(Ricevuta(prot)), "ricevuta scritta: " & String.Join(" | ", Messaggi))
        ' The stub's PDF must start with the %PDF- header and contain the protocol text.
        Verifica(File.ReadAllText(Ricevuta(prot)).StartsWith("%PDF-") AndAlso File.ReadAllText(Ricevuta(prot)).Contains(prot), "PDF del protocollo")
        ' Un protocollo che il servizio non ha rilasciato: esitoChiamata diverso da 0.
        Campo(f, "TextBox39").Text = "999"
        Clicca(f, "Button17")
        ' No file may appear for the unknown protocol, so a failed download leaves nothing behind.
        Verifica(Messaggi.Contains("Errore durante lo scaricamento del file!") AndAlso Not File.Exists(Ricevuta("999")), "errore per protocollo sconosciuto: " & String.Join(" | ", Messaggi))
    End Sub

    Public Sub Button16RifiutaLaRicevutaInDemo()
        Dim prot = Protocollo()
        ' Removing the receipt beforehand makes the later check that no file exists meaningful in
        ' DEMO mode.
        If File.Exists(Ricevuta(prot)) Then File.Delete(Ricevuta(prot))
        Dim f = NuovoForm()
        Proprietario(f)
        Campo(f, "TextBox44").Text = prot
        Clicca(f, "Button16")
        Verifica(Messaggi.Contains("Nella Versione DEMO non è consentito Procedere."), "rifiuto in DEMO: " & String.Join(" | ", Messaggi))
        Verifica(Not File.Exists(Ricevuta(prot)), "nessuna ricevuta in DEMO")
    End Sub

    Public Sub Button32MostraERegistraLEsito()
        Dim prot = Protocollo()
        ' Resetting CodER to 'Da Richiedere' ensures the 000 read afterward was written by
        ' Button32.
        Sql("UPDATE SistemaTSEsito SET CodER='Da Richiedere' WHERE Protocollo=?", prot)
        Dim f = NuovoForm()
        Proprietario(f)
        Campo(f, "TextBox39").Text = prot
        Clicca(f, "Button32")
        Verifica(Campo(f, "TextBox34").Text = "000" AndAlso Messaggi.Contains("Richiesta Terminata. Esito: 000"), "esito mostrato: " & String.Join(" | ", Messaggi))
        Verifica(Sql("SELECT CodER FROM SistemaTSEsito WHERE Protocollo=?", prot)(0)(0) = "000", "esito registrato")
        Campo(f, "TextBox39").Text = "999"
        Clicca(f, "Button32")
        ' For the unknown protocol 999, TextBox34 must change from the earlier 000 to Da
        ' Richiedere.
        Verifica(Campo(f, "TextBox34").Text = "Da Richiedere", "protocollo sconosciuto: " & Campo(f, "TextBox34").Text)
    End Sub
End Class
