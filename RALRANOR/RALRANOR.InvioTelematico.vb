Imports System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Net.Security
Imports System.Net.Mail
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports RALRANOR.WsScontrino730
Imports RALRANOR.ClasseBasicAut
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.IO
Imports System.IO.Compression

Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml
Imports System.Data

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


#Region "SP TS"

    ''' <summary>
    ''' Records the operation just sent, called by Button3_Click only after InvioDati returns a
    ''' non-zero outcome ID. It finds the sales list ID, writes one SistemaTSGestione row, and then
    ''' either adds a SistemaTSRimborso row for an "R" operation or copies the grid lines for a "V"
    ''' operation, keyed on the new management row. The shared connection is opened here and closed
    ''' at the end.
    ''' </summary>
    Private Sub SalvaOperazione(ByVal EsitoID)
        Dim PresenzaNC As Integer
        Dim PresenzaCL As Integer
        Dim PresenzaSC As Integer
        Dim strAppoggio As String = ""
        Dim IDDocRimb As Integer = 0

        ' TextBox11 is both the key passed to PresenzaScontrino and the NumDocRimborso value
        ' written for a refund.
        Dim sCodiceFiscale As String = TextBox11.Text

        ' Only "SI" is read back as an advance payment when a listed operation is loaded, so this
        ' column holds "SI" or "NO".
        Dim sPagAnticipata As String = "NO"
        If CheckBox1.Checked Then sPagAnticipata = "SI"

        ' Every query in this method runs on the shared objConnection, so it must be open before
        ' the first reader.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The sales list is matched on receipt number (TextBox23), document date and register
        ' (TextBox21). The date is written as a #month/day/year# literal, so day 5 of month 3
        ' becomes #3/5/year#.
        Try
            'Recupero l'ID dell'operazione
            Dim strCommandD As String = "SELECT IDLista FROM StoricoListaVendite WHERE NumScontrino='" & TextBox23.Text.Replace("'", "''") & "' AND DataLista=#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "#" & _
"  AND NumeroCassa='" & TextBox21.Text.Replace("'", "''") & "'"
            Dim comando1d As New OleDb.OleDbCommand(strCommandD, objConnection)
            Dim drd As OleDbDataReader = comando1d.ExecuteReader
            drd.Read()
            ' Only the first matching row is used. With no match, Read returns False, reading
            ' column 0 throws, and NewIDL becomes 0.
            NewIDL = drd(0)
            drd.Close()
        Catch ex As Exception
            ' A 0 here still lets the operation row be inserted below, with IDDocumento 0.
            NewIDL = 0
        End Try

        Dim stringaSQL As String

        Try

            'verifico se è stato pagato anticipatamente
            'Costruisco la stringa SQL da eseguire
            stringaSQL = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
            stringaSQL += " VALUES "
            ' TipoDiOperazione is the first letter of Operazione, which ImpostaOperazione sets to
            ' I, V, R or C. Both dates take the first ten characters of the picker's text, so a
            ' value shown as "05/03/yyyy 00:00:00" is stored as "05/03/yyyy".
            stringaSQL = stringaSQL & "('" & Operazione.Chars(0) & "','" & DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & TextBox20.Text.Replace("'", "''") & "','Scontrino'," & NewIDL & ",'" & sPagAnticipata & "'," & EsitoID & ",'" & DateTimePicker3.Value.ToString.Substring(0, 10) & "')"
            'Creao il comando
            Dim comando As New OleDb.OleDbCommand(stringaSQL, objConnection)
            'eseguo l'INSERT
            Dim cmdDataAdapter1 As OleDbDataAdapter = comando.ExecuteScalar
        Catch ex As Exception

            ' If the first insert fails for any reason, the same row is written again with IDEsito
            ' -1. A failure of this second insert is not caught and leaves the method.
            stringaSQL = "INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,TipoDocumento,IDDocumento,PagAnticipato,IDEsito,DataPagamento)"
            stringaSQL += " VALUES "
            stringaSQL = stringaSQL & "('" & Operazione.Chars(0) & "','" & DateTimePicker1.Value.ToString.Substring(0, 10) & "','" & TextBox20.Text.Replace("'", "''") & "','Scontrino'," & NewIDL & ",'" & sPagAnticipata & "',-1,'" & DateTimePicker3.Value.ToString.Substring(0, 10) & "')"
            'Creao il comando
            Dim comando As New OleDb.OleDbCommand(stringaSQL, objConnection)
            'eseguo l'INSERT
            Dim cmdDataAdapter As OleDbDataAdapter = comando.ExecuteScalar
        End Try


        'inserisco il dato della NC solo se è un rimborso
        If Operazione.Chars(0) = "R" Then
            'Vado a recuperare l'ID dell'operazione appena inserita che mi serve come riferimento


            'Carico il numero scontrino appena inserito nella variabile
            Dim strCommand As String = "SELECT IDDocumento FROM SistemaTSGestione WHERE TipoDocumento='Scontrino' AND IDDocumento=" & NewIDL
            ' The filter is on IDDocumento itself, so when the row exists this read gives back
            ' NewIDL. With no row, reading column 0 throws out of the method.
            Dim comando1 As New OleDb.OleDbCommand(strCommand, objConnection)
            Dim dr As OleDbDataReader = comando1.ExecuteReader
            dr.Read()
            Dim IDDocInvio As Integer = dr(0)
            dr.Close()

            'carico l'id dello scontrino
            PresenzaCL = PresenzaScontrino(sCodiceFiscale)


            ' A non-zero ID from PresenzaScontrino records the refunded document as type
            ' "Scontrino" with that ID.
            If PresenzaCL <> 0 Then
                strAppoggio = "Scontrino"
                IDDocRimb = PresenzaCL
            End If

            'vado a verificare che ci sia un accettazione
            If PresenzaNC = 0 And PresenzaSC = 0 And PresenzaCL = 0 Then
                ' PresenzaNC and PresenzaSC keep their starting 0 in this method, so this case is
                ' reached exactly when PresenzaCL is 0. The refunded document is then stored as
                ' "Sconosciuto" with ID 0.
                strAppoggio = "Sconosciuto"
                IDDocRimb = 0
            End If

            ' The last four columns are listed as date, register, document number and Piva.
            ' SelezionaDaLista reads SistemaTSRimborso with SELECT * at positions 4 to 7 in that
            ' same order.
            stringaSQL = "INSERT INTO SistemaTSRimborso (IDDocInvio,IDDocRimborso,TipoDocRimborso,"
            stringaSQL &= "DataRimborso,NumCassaRimborso,NumDocRimborso,Piva)"
            stringaSQL += " VALUES "
            stringaSQL &= "(" & IDDocInvio & "," & IDDocRimb & ",'" & strAppoggio & "',"
            stringaSQL &= "'" & DateTimePicker2.Value.Date.ToString.Substring(0, 10) & "','" & TextBox9.Text.Replace("'", "''") & "','" & TextBox11.Text.Replace("'", "''") & "','" & TextBox13.Text.Replace("'", "''") & "')"

            'Creao il comando
            Dim comando2 As New OleDb.OleDbCommand(stringaSQL, objConnection)
            'eseguo l'INSERT
            Dim cmdDataAdapter2 As OleDbDataAdapter = comando2.ExecuteScalar
        End If

        'una variazione memorizza le righe inviate, legate all'operazione appena inserita
        If Operazione.Chars(0) = "V" Then
            ' The largest ID in SistemaTSGestione is taken as the row just inserted. It becomes
            ' the IDOperazione that the variation views look up through grid column 8.
            Dim comandoV As New OleDb.OleDbCommand("SELECT Max(ID) FROM SistemaTSGestione", objConnection)
            Dim drV As OleDbDataReader = comandoV.ExecuteReader
            drV.Read()
            Dim IDOperazioneV As Integer = drV(0)
            drV.Close()
            ' One history row is written per grid row. The '?' markers are positional, so the
            ' value array must follow the column list. CH is always 'S'.
            For R As Integer = 0 To DataGridView2.RowCount - 1
                Dim comando3 As New OleDb.OleDbCommand("INSERT INTO StoricoListaVenditeVariazione (IDLista,Descrizione,Quantita,Prezzo,DataLista,NumeroCassa,NumScontrino,CH,TesseraSanitaria,TipoSpesa,IDOperazione) VALUES (?,?,?,?,?,?,?,'S',?,?,?)", objConnection)
                ' CDbl parses the grid's quantity and its price text, such as "12,50", under the
                ' current culture.
                For Each valore In New Object() {NewIDL, DataGridView2(1, R).Value, CDbl(DataGridView2(2, R).Value), CDbl(DataGridView2(3, R).Value), DateTimePicker1.Value.Date, TextBox21.Text, TextBox23.Text, TextBox20.Text, DataGridView2(4, R).Value, IDOperazioneV}
                    comando3.Parameters.AddWithValue("?", valore)
                Next
                comando3.ExecuteNonQuery()
            Next
        End If
        ' The connection is closed only on this normal path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns the ID of a StoricoListaVendite row whose NumScontrino matches, or 0 when none does.
    ''' It counts the matches first, then reads the ID with a second query.
    ''' </summary>
    Function PresenzaScontrino(ByVal NumScontrino As String) As Integer

        Dim strCommand As String = "SELECT Count(*) FROM StoricoListaVendite WHERE NumScontrino=?"
        Dim comando As New OleDb.OleDbCommand(strCommand, objConnection)
        ' OleDb binds parameters by the order of the '?' markers, so the "@NumScontrino" name
        ' plays no part in matching.
        comando.Parameters.AddWithValue("@NumScontrino", NumScontrino)
        Dim dr As OleDbDataReader = comando.ExecuteReader
        dr.Read()

        ' Column 0 of the first query is the Count(*) result.
        If dr(0) > 0 Then
            'carico le informazioni
            dr.Close()
            strCommand = "SELECT ID FROM StoricoListaVendite WHERE NumScontrino=?"
            Dim comando1 As New OleDb.OleDbCommand(strCommand, objConnection)
            comando1.Parameters.AddWithValue("@NumScontrino", NumScontrino)
            Dim dr1 As OleDbDataReader = comando1.ExecuteReader
            dr1.Read()
            ' When several rows match, the ID of the first row returned is used. The query sets no
            ' order.
            PresenzaScontrino = dr1(0)
            dr1.Close()

        Else
            dr.Close()
            PresenzaScontrino = 0
        End If

    End Function

    ''' <summary>
    ''' Builds SistemaTS\scontrinoXML.zip, the archive InvioDati reads and sends. It copies the XML
    ''' into SistemaSTzip as file.xml and zips the whole folder, so any other file left in that
    ''' folder would also go into the archive.
    ''' </summary>
    Private Sub ZipSystem(ByVal FileXML As String)

        If Not System.IO.Directory.Exists(Application.StartupPath & "\SistemaSTzip\") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaSTzip\")
        End If

        ' File.Copy without the overwrite flag fails when the target exists, so the old copy is
        ' removed first.
        If IO.File.Exists(Application.StartupPath & "\SistemaSTzip\file.xml") Then
            IO.File.Delete(Application.StartupPath & "\SistemaSTzip\file.xml")
        End If

        IO.File.Copy(FileXML, Application.StartupPath & "\SistemaSTzip\file.xml")


        Dim zipPath As String = Application.StartupPath & "\SistemaSTzip\"
        Dim targetZip As String = Application.StartupPath & "\SistemaTS\scontrinoXML.zip"

        ' ZipFile.CreateFromDirectory fails when the target archive exists, hence this deletion.
        If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
            IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
        End If

        ZipFile.CreateFromDirectory(zipPath, targetZip)

    End Sub

    ''' <summary>
    ''' Extracts an outcome archive into SistemaTS.
    ''' </summary>
    Private Sub UnZipSystem(ByVal FileXML As String)

        Dim cod As String
        Dim targetZip As String

        cod = FileXML
        targetZip = Application.StartupPath & "\SistemaTS\"

        ' The archive SistemaTS\Errore-730MEF-prot.<protocol>.zip holds <protocol>.csv.
        Dim csvProtocollo As String = cod.Replace("Errore-730MEF-prot.", "").Replace(".zip", ".csv")
        ' The CSV path is the archive path with the prefix removed and ".zip" turned into ".csv".
        ' For example, "...\SistemaTS\Errore-730MEF-prot.123.zip" gives "...\SistemaTS\123.csv".
        ' That file is deleted because extraction does not overwrite existing files.
        If IO.File.Exists(csvProtocollo) Then
            IO.File.Delete(csvProtocollo)
        End If

        ZipFile.ExtractToDirectory(cod, targetZip)

    End Sub


    ''' <summary>
    ''' Writes TestoXML to a file, validates and zips it, sends it through the MTOM client, shows
    ''' the receipt, and stores the outcome in SistemaTSEsito. It can also log the document in the
    ''' register table. It returns the ID of the stored outcome, or 0 on a validation failure, user
    ''' cancel or any exception.
    ''' </summary>
    Public Function InvioDati()

        Dim idInvio As Integer = 0

        Dim objProprietarioG As New proprietario


        Dim ricevutaInvioG As New ricevutaInvio

        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf RemoteCertificateValidationCallback

        ' The client uses the endpoint configuration "InvioTelematicoSS730pMtomPort" with the
        ' address held in EndPointInvio.
        Dim Client As New InvioTelematicoSS730pMtomClient("InvioTelematicoSS730pMtomPort", EndPointInvio)

        ' Prepara la richiesta
        Dim req As New inviaFileMtomRequest
        Dim res As New inviaFileMtomResponse

        Try
            'Carico Proprietario
            objProprietarioG.cfProprietario = CodFiscP
            ' Only when Struttura is 1 are the ASL, region and SSA codes sent alongside the
            ' owner's tax code.
            If Struttura = 1 Then
                objProprietarioG.codiceAsl = CodASL
                objProprietarioG.codiceRegione = CodRegione
                objProprietarioG.codiceSSA = CodSSA
            End If

            req.datiProprietario = objProprietarioG


            ' Aggiunge un documento
            req.nomeFileAllegato = "scontrinoXML.zip"

            req.opzionale1 = ""
            req.opzionale2 = ""
            req.opzionale3 = ""

            ' The file name is built from tax code, operation letter, receipt number, register and
            ' the first ten characters of the date, with "/" turned into "-". A date such as
            ' "05/03/yyyy" therefore ends the name as "05-03-yyyy.xml".
            Dim NomeFile As String = Application.StartupPath & "\SistemaTS\" & (TextBox20.Text & "_" & Operazione & "_" & TextBox23.Text & "_" & TextBox21.Text & "_" & DateTimePicker1.Value.ToString.Substring(0, 10) & ".xml").Replace("/", "-")
            ' AppendAllText adds to an existing file, so removing it first leaves exactly the
            ' current TestoXML in it.
            If IO.File.Exists(NomeFile) Then
                IO.File.Delete(NomeFile)
            End If

            IO.File.AppendAllText(NomeFile, TestoXML)

            'Valido l'xml che ho creato
            If Not ValidateXML(NomeFile) Then
                ' sErrori is shown under the message, and 0 tells the caller to record nothing.
                MsgBox("File XML non conforme, controllare i dati inseriti!" & vbNewLine & sErrori, MsgBoxStyle.Critical)
                InvioDati = 0
                Exit Function
            End If

            ' When OSVersion is above 5, the archive is built in code. Otherwise the user has to
            ' produce ScontrinoTemp.zip by hand in CompressionTemp.
            If OSVersion > 5 Then
                Call ZipSystem(NomeFile)
            Else

                'Creo la cartella necessaria alla compressione

                If Not System.IO.Directory.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\") Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                End If

                'Verifico Cartella e creo eventualmente
                'Pulisco la cartella da eventuali file
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")
                End If
                If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                    IO.File.Delete(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip")
                End If
                IO.File.Copy(NomeFile, Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.xml")
                MsgBox("Ora si aprirà una cartella." & vbNewLine & vbNewLine & "Comprimere MANUALMENTE in formato Zip il file ScontrinoTemp.xml presente nella cartella" & vbNewLine & vbNewLine & "(da 'ScontrinoTemp.xml' generare 'ScontrinoTemp.zip').", MsgBoxStyle.Information, "Windows XP non supportato.")

                Dim ii As Integer = 0
                ' ii is set back to 0 and raised to 1 on every pass, so the loop ends only through
                ' Exit Do once ScontrinoTemp.zip exists, or through Exit Function on Cancel or No.
                Do

                    Process.Start(Application.StartupPath & "\SistemaTS\CompressionTemp\")
                    If MsgBox("Cliccare OK SOLO dopo aver ultimato MANUALMENTE la compressione.", MsgBoxStyle.OkCancel, "Windows XP non supportato.") = MsgBoxResult.Cancel Then
                        MsgBox("Operazione interrotta dall'utente", MsgBoxStyle.Information)
                        InvioDati = 0
                        Exit Function
                    Else
                        ' The user's archive replaces any earlier scontrinoXML.zip, so both
                        ' branches send the same file path.
                        If IO.File.Exists(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip") Then
                            If IO.File.Exists(Application.StartupPath & "\SistemaTS\scontrinoXML.zip") Then
                                IO.File.Delete(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            End If
                            IO.File.Copy(Application.StartupPath & "\SistemaTS\CompressionTemp\ScontrinoTemp.zip", Application.StartupPath & "\SistemaTS\scontrinoXML.zip")
                            Exit Do
                        Else
                            If MsgBox("Attenzione! Non è presente il file ScontrinoTemp.zip" & vbNewLine & "Riprovare?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then

                                MsgBox("Operazione interrotta dall'utente", MsgBoxStyle.Information)

                                InvioDati = 0
                                Exit Function

                            End If
                        End If
                    End If
                    ii = 0
                    ii += 1
                Loop Until ii > 5


            End If


            ' The sent bytes are the zip file, not the XML itself.
            req.documento = IO.File.ReadAllBytes(Application.StartupPath & "\SistemaTS\scontrinoXML.zip")

            req.pincodeInvianteCifrato = CifraPinCode(PinCodeP)

            Client.Endpoint.Behaviors.Add(New BasicAuthenticationBehavior(UsernameP, PasswordP))

            Client.ClientCredentials.UserName.UserName = UsernameP
            Client.ClientCredentials.UserName.Password = PasswordP


            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            res = Client.inviaFileMtom(req)

            ' The receipt fields below are read from res.Return.
            ricevutaInvioG = res.Return

            '' Verifica la risposta in base al codice di esito
            MsgBox("ESITO:" & ricevutaInvioG.codiceEsito & " " & ricevutaInvioG.descrizioneEsito & " IDERR. " + ricevutaInvioG.idErrore + vbNewLine + "DATA ACC. " & ricevutaInvioG.dataAccoglienza + " PROT." + ricevutaInvioG.protocollo & " " & ricevutaInvioG.nomeFileAllegato, MsgBoxStyle.Information)

            ' Query

            Dim CodEsito As String = ricevutaInvioG.codiceEsito.ToString.Replace("'", "''")
            ' Quotes are doubled because these values are concatenated into SQL text. Calling
            ' ToString on a field that is Nothing throws, and the catch then returns 0.
            Dim DesEsito As String = ricevutaInvioG.descrizioneEsito.ToString.Replace("'", "''")
            Dim IDErrore As String = ricevutaInvioG.idErrore.ToString.Replace("'", "''")
            Dim DataEsito As String = ricevutaInvioG.dataAccoglienza.ToString.Replace("'", "''")
            Dim Protocollo As String = ricevutaInvioG.protocollo.ToString.Replace("'", "''")
            Dim FileAllegato As String = ricevutaInvioG.nomeFileAllegato.ToString.Replace("'", "''")

            ' sProtocollo is the shared value used for the error-detail request and the register
            ' row.
            sProtocollo = ricevutaInvioG.protocollo

            'Recupero il DettaglioErrore
            If OSVersion > 5 Then
                ' Counts t2 from 0 up to 50001 before asking for the error detail.
                Dim t1 As Integer = 0
                Dim t2 As Integer = 0

                Do
                    t1 = t2
                    t2 = t2 + 1
                Loop Until t2 > 50000

                Call RecuperaDettaglioErrore(sProtocollo)
            Else
                ' On this branch CodER gets a fixed text, and DesER keeps whatever value it
                ' already holds.
                CodER = "XP non supportato"
            End If

            'inserimento del dettaglio dell'errore

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' An empty CodER stores the description as "Invio Dati Accolto" instead of the
            ' service's own text.
            If CodER = "" Then
                DesEsito = "Invio Dati Accolto"
            End If

            ' A value that is not a date is replaced by today's date, so the CDate call below
            ' cannot fail on it.
            If IsDate(DataEsito) = False Then
                DataEsito = Date.Today
            End If

            ' Text longer than 255 characters becomes its first 250 characters plus "...", which
            ' is 253 in all.
            If DesER.Length > 255 Then
                DesER = DesER.Substring(0, 250) + "..."
            End If

            'inserire una query di insert
            Dim stringaSQL = "INSERT INTO SistemaTSEsito (Protocollo,Descrizione,DataEsito,"
            stringaSQL += "CodiceEsito,CodiceErrore,FileAllegato,CodER,DesER)"
            stringaSQL += " VALUES "
            ' Only the outcome date goes through a parameter, typed as Date. The other values are
            ' quoted inline.
            stringaSQL = stringaSQL & " ('" & Protocollo & "','" & DesEsito & "',?,"
            stringaSQL = stringaSQL & "'" & CodEsito & "','" & IDErrore & "','" & FileAllegato & "','" & CodER.Replace("'", "''") & "','" & DesER.Replace("'", "''") & "')"

            'Creao il comando
            Dim comando As New OleDb.OleDbCommand(stringaSQL, objConnection)
            comando.Parameters.Add("@DataEsito", OleDbType.Date).Value = CDate(DataEsito)
            'eseguo l'INSERT
            Dim cmdDataAdapter1 As OleDbDataAdapter = comando.ExecuteScalar

            '' Gestione soluzione della Presenza Cassa
            ' Aggiunto per vendita dello scontrino parlante

            If CheckBox41.Checked Then
                ' CheckBox18 redirects the insert to StoricoTempIxvero. Otherwise TabCassa keeps
                ' the table name it already holds.
                If CheckBox18.Checked Then
                    TabCassa = "StoricoTempIxvero"
                End If

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                ' The total's text gets "," as its decimal mark, so 12.5 is written as "12,5"
                ' where the culture prints a point.
                Dim cifreTL As String = NumericUpDown9.Value.ToString.Replace(".", ",")

                ' Day and month are not padded, so day 5 of month 3 gives "5/3/year".
                Dim DataDelDoc As String = (DateTimePicker1.Value.Day) & "/" & (DateTimePicker1.Value.Month) & "/" & (DateTimePicker1.Value.Year)

                stringaSQL = "INSERT INTO " & TabCassa & " (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo)"
                stringaSQL += " VALUES "
                ' In these cases, or when TextBox23 is not numeric, the document number is stored
                ' as typed. Only numeric text reaches Int below, which drops leading zeros, so
                ' "0012" is stored as 12.
                If CheckBox18.Checked = True Or RadioButton26.Checked = True Or ImpFattura = 1 Or IsNumeric(TextBox65.Text) = False Then

                    'Eseguo l'inserimento dello scontrino nel database STCassa
                    stringaSQL = stringaSQL & "('" & TextBox20.Text.Replace("'", "''") & "','" & TextBox23.Text.Replace("'", "''") & "','" & TextBox21.Text.Replace("'", "''") & "','" & DataDelDoc & "','" & cifreTL & "',1,'" & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & "','" & sProtocollo.Replace("'", "''") & "')"
                Else
                    'Eseguo l'inserimento dello scontrino nel database STCassa
                    stringaSQL = stringaSQL & "('" & TextBox20.Text.Replace("'", "''") & "','" & Int(TextBox23.Text) & "','" & TextBox21.Text.Replace("'", "''") & "','" & DataDelDoc & "','" & cifreTL & "',1,'" & Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year & "','" & sProtocollo.Replace("'", "''") & "')"
                End If

                'Creao il comando
                Dim comando2 As New OleDb.OleDbCommand(stringaSQL, objConnection)
                'eseguo l'INSERT
                Dim cmdDataAdapter2 As OleDbDataReader = comando2.ExecuteReader
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' The outcome row is found again by protocol. Column 0 of the first row returned
            ' becomes the ID handed back to Button3_Click. With no row, the read throws and the
            ' result is 0.
            stringaSQL = "SELECT * FROM SistemaTSEsito WHERE Protocollo='" & Protocollo & "'"
            'Creao il comando
            Dim comando1 As New OleDb.OleDbCommand(stringaSQL, objConnection)
            'eseguo la SELECT
            Dim cmdDataAdapter As OleDbDataReader = comando1.ExecuteReader
            cmdDataAdapter.Read()
            idInvio = cmdDataAdapter(0)
            cmdDataAdapter.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            'Restituisce il valore ID dell'esito
            InvioDati = idInvio

        Catch ex As Exception
            ' Every failure in the send ends here. The cursor is reset before the message is
            ' shown, and 0 stops Button3_Click from recording the operation.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical)
            InvioDati = 0
        End Try

    End Function

#End Region

End Class
