Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient.SqlConnection
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Drawing.Printing

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes OpzioniCassa, and when the probe fails, creates the table with a register name, a
    ''' text value and an int value per row. It then inserts one default register row with an empty
    ''' text value and 0. The seed is written only on creation, so later starts never add a second
    ''' default row.
    ''' </summary>
    Private Sub TABOpzioniCassa()
        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(ID) FROM OpzioniCassa"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "create table OpzioniCassa (ID COUNTER primary key, NomeCassa text(255),Valore01 text(255),Valore02 int)"
            Dim myCommanda As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdaptera As OleDb.OleDbDataAdapter = myCommanda.ExecuteScalar()

            SQL = "INSERT INTO OpzioniCassa (NomeCassa, Valore01, Valore02) VALUES ('RCH Touch Me','',0)"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            myCommand.ExecuteScalar()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            ' Disposes the local connection in every path, since nothing uses it after this
            ' method.
            oledbConnection.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates only a history table for this device; unlike TABBig3Touch, no working Temp table is
    ''' paired with it.
    ''' </summary>
    Private Sub TABSmartyEPM()
        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(ID) FROM StoricoTempSmartyEPM"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            ' Same column set as the StoricoTemp history tables created by TABBig3Touch and the
            ' methods that follow it, CodEsito included.
            Dim SQL As String = "create table StoricoTempSmartyEPM (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter As OleDb.OleDbDataAdapter = myCommand.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            oledbConnection.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Upgrades the history table that TABRCHTouchMe creates without CodEsito. Counting CodEsito
    ''' throws while the column is missing, and the Catch then adds the column and fills it. Once
    ''' the column exists the count succeeds and nothing changes. The table itself must exist, which
    ''' is why AggiornaDB calls TABRCHTouchMe first; otherwise the ALTER in the Catch fails and the
    ''' error reaches Load.
    ''' </summary>
    Private Sub TABRCHTouchMeEsito()
        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(CodEsito) FROM StoricoTempRCHTuchMe"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "alter table StoricoTempRCHTuchMe add column CodEsito text(255)"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter As OleDb.OleDbDataAdapter = myCommand.ExecuteScalar()

            ' Back-fills every row present at upgrade time with 'Da Richiedere', so none is left
            ' with a null outcome code.
            SQL = "UPDATE StoricoTempRCHTuchMe SET CodEsito='Da Richiedere'"
            Dim myCommand1 As New OleDb.OleDbCommand(SQL, oledbConnection)
            myCommand1.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            oledbConnection.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the long operation label 'Inserimento' to the short code 'I' in SistemaTSGestione.
    ''' The WHERE clause means later starts update zero rows once every row is converted. There is
    ''' no Catch, so an error here passes through AggiornaDB into the Load handler; the Finally
    ''' still closes the connection.
    ''' </summary>
    Private Sub TABSistemaTSGestioneFIX()

        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "UPDATE SistemaTSGestione SET TipoDiOperazione='I' WHERE TipoDiOperazione='Inserimento'"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter As OleDb.OleDbDataAdapter = myCommand.ExecuteScalar()
        Finally
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs two independent probes on one connection object: first the history table, then the
    ''' working table TouchMeTemp. Each table is created only if its own count query fails.
    ''' </summary>
    Private Sub TABRCHTouchMe()

        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(ID) FROM StoricoTempRCHTuchMe"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "create table StoricoTempRCHTuchMe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255))"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter As OleDb.OleDbDataAdapter = myCommand.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            ' The first Finally only closes the connection, so the second Try can reopen the same
            ' object; Dispose comes in the last Finally.
            oledbConnection.Close()
        End Try


        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL1 As String = "SELECT count(ID) FROM TouchMeTemp"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL1, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            ' This working table uses its own column names (citizen fiscal code, document number,
            ' amount, issue date, device), unlike the per-device Temp tables.
            Dim SQL As String = "create table TouchMeTemp (ID COUNTER primary key ,cfCittadino text(255),numDocumento text(255),importo double,dataEmissione date ,dispositivo text(255))"
            Dim myCommand1 As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter1 As OleDb.OleDbDataAdapter = myCommand1.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            oledbConnection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Creates InvioDaXML on first run. FileXML is a Memo column so that whole XML documents fit,
    ''' which the text(255) fields could not hold.
    ''' </summary>
    Private Sub TABInvioDaXML()

        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(ID) FROM InvioDaXML"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "create table InvioDaXML (ID COUNTER primary key, Protocollo text(255), FileXML Memo, DataOperazione Date, Operazione Text(255))"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter As OleDb.OleDbDataAdapter = myCommand.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            oledbConnection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the Cancellato int column to StoricoListaVendite when the probe on that column fails,
    ''' then sets it on every existing row. This method never creates StoricoListaVendite, so the
    ''' table must already be in Database.mdb; otherwise the ALTER in the Catch fails and the error
    ''' reaches Load.
    ''' </summary>
    Private Sub TABStoricoListaVenditeDelete()

        Dim oledbConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "SELECT count(Cancellato) FROM StoricoListaVendite"
            Dim oledbCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            ' Apro il DataReader
            Dim oledbDataReader As OleDb.OleDbDataReader = oledbCommand.ExecuteReader()
            oledbDataReader.Read()
            ' Leggo il campo 'Somma'
            Dim Somma = oledbDataReader(0)
            oledbDataReader.Close()
            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If

        Catch ex As Exception
            If oledbConnection.State = ConnectionState.Closed Then
                oledbConnection.Open()
            End If
            Dim SQL As String = "alter table StoricoListaVendite add column Cancellato int"
            Dim myCommand11 As New OleDb.OleDbCommand(SQL, oledbConnection)
            Dim myAdapter11 As OleDb.OleDbDataAdapter = myCommand11.ExecuteScalar()

            ' Existing rows get 0 so that each holds a defined value once the column exists.
            SQL = "UPDATE StoricoListaVendite SET Cancellato=0"
            Dim myCommand As New OleDb.OleDbCommand(SQL, oledbConnection)
            myCommand.ExecuteScalar()

            If oledbConnection.State = ConnectionState.Open Then
                oledbConnection.Close()
            End If
        Finally
            oledbConnection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the Sound folder exists and fetches Welcome.wav only when it is missing, so the
    ''' download happens once and later starts play the local copy.
    ''' </summary>
    Private Sub downloadAudio()
        ' Imposto il Percorso della Cartella Suoni e Immagini
        If Not Directory.Exists(Application.StartupPath & "\Sound\") Then
            Directory.CreateDirectory(Application.StartupPath & "\Sound\")
        End If
        ' Se il file non c'è lo scarico da Web
        If Not File.Exists(Application.StartupPath & "\Sound\Welcome.wav") Then
            Dim url1 As String = "http://www.software-updates.example/public/Software/TORVALIONegozio/Sound/Welcome.wav"
            TCP00.DownloadFile(url1, Application.StartupPath & "\Sound\Welcome.wav")
            TCP00.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Reads the volume serial number of drive C: through the Windows GetVolumeInformation call and
    ''' shows it in SerialC. The two Space(255) buffers match the 255 lengths passed, so the call
    ''' has room to write the volume name and file system type. Neither buffer nor the return value
    ''' is used afterwards.
    ''' </summary>
    Private Sub ValoriHardware()
        Dim SerialNumber As Integer
        Dim Ritorno As Integer
        Dim Nome As String = Space(255)
        Dim Tipo As String = Space(255)
        Ritorno = GetVolumeInformation("C:\", Nome, 255, SerialNumber, 0, 0, Tipo, 255)
        SerialC.Text = SerialNumber
    End Sub

    ''' <summary>
    ''' Second half of startup, run once the form is first displayed. It fills labels and defaults,
    ''' refreshes downloadable files and stops on old systems. It then closes the splash, restores
    ''' the window and loads owner, register, option and license data into the controls.
    ''' </summary>
    Private Sub SistemaTSRapido_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Label44.Text = NameType & " Sistema TS"
        Label45.Text = "Versione " & Vers
        ' SerialC was filled by ValoriHardware during Load, so this label shows the C: volume
        ' serial.
        Label46.Text = "Modalità DEMO - PC " & SerialC.Text
        ' Imposto gli Anni Standard
        NumericUpDown3.Value = Date.Today.Year
        NumericUpDown4.Value = Date.Today.Year
        NumericUpDown5.Value = Date.Today.Year

        ' Verifico lo Stato della Connessione INTERNET
        StatoConnessioneInternet()
        ' StatoConnessioneInternet refreshes Connessione just before ConnessioneInternet runs.
        ConnessioneInternet()
        ' Carico file SanitelCF.cer
        ' <start> - Web Service Interfaccia Sistema TS
        ' Se il certificato non esiste lo carico da Web
        If Not File.Exists(Application.StartupPath & "\SanitelCF.cer") Then
            ' The certificate and, below, the assistance tool are downloaded only when missing; a
            ' failed download resets the cursor and leaves the file absent.
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim url As String = "http://www.software-updates.example/public/Software/SistemaTS/SanitelCF.cer"
                TCP00.DownloadFile(url, Application.StartupPath & "\SanitelCF.cer")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        End If

        If Not File.Exists(Application.StartupPath & "\TORVALIOAssistenza.exe") Then
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim url2 As String = "http://www.software-updates.example/public/Software/TORVALIOAssistenza.exe"
                TCP00.DownloadFile(url2, Application.StartupPath & "\TORVALIOAssistenza.exe")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        End If




        ' <end> - Web Service Interfaccia Sistema TS
        'Carico i nuovi schemi XML v6_6 xsd02 per il nuovo invio sospesi da Gennaio 2013
        ' E tracciati Gennaio 2016
        If File.Exists(Application.StartupPath & "\schema.xsd") Then
            ' schema.xsd is refreshed on every start: the current copy is saved as schema.xsd.bak
            ' and removed, so the next block always downloads a fresh one.
            File.Copy(Application.StartupPath & "\schema.xsd", Application.StartupPath & "\schema.xsd.bak", True)
            File.Delete(Application.StartupPath & "\schema.xsd")
        End If

        If Not File.Exists(Application.StartupPath & "\schema.xsd") Then
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim url5 As String = "http://www.software-updates.example/public/Software/SistemaTS/schema.xsd"
                TCP00.DownloadFile(url5, Application.StartupPath & "\schema.xsd")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                ' If the download fails, the backup made above is copied back, so a schema that
                ' existed before survives an offline start.
                If File.Exists(Application.StartupPath & "\schema.xsd.bak") Then
                    File.Copy(Application.StartupPath & "\schema.xsd.bak", Application.StartupPath & "\schema.xsd", True)
                End If
            End Try
        End If

        ' <start> - Utilizzo per Certificazione SmartyEPM
        'Carico il MySql.Data.dll
        If Not File.Exists(Application.StartupPath & "\MySql.Data.dll") Then
            ' MySql.Data.dll is placed next to the executable only when it is missing; failures
            ' are ignored apart from resetting the cursor.
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim url8 As String = "http://www.software-updates.example/public/Software/MySql.Data.dll"
                TCP00.DownloadFile(url8, Application.StartupPath & "\MySql.Data.dll")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        End If
        ' <end> - Utilizzo per Certificazione SmartyEPM


        ' Imposto la Data Mandante per Convalide e Annullamenti Sospesi
        DateTimePicker3.Value = DateTimePicker1.Value
        TextBox8.ForeColor = Color.DarkRed

        ' Imposto lo Step Iniziale del Tool nel Tab Control dei Menu
        TabControl1.SelectedTab = TabPage1


        ' Verifico la Versione del S.O. XP/WIN7
        If OSVersion > 5 Then
            PictureBox6.Visible = False
        Else
            PictureBox6.Visible = True
            MsgBox("Dal 15 Luglui 2019 il Portale Tessera Sanitaria" & vbCrLf &
                   "supporta solamente il protocollo di trasmissione TLS1.2" & vbCrLf & vbCrLf &
                   "Questo protocollo non è supportato da Windows XP", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If

        ' Apro il resto del programma
        Presentazione.Close()
        WindowState = FormWindowState.Normal
        ' With a 1 ms interval, Timer2 ticks almost at once after this handler returns and the
        ' message loop resumes.
        Timer2.Interval = 1
        Timer2.Start()

        ' Carico i Dati del Proprietario
        CaricaDatiProprietario()

        ' Carico i Dati della Casse e Carico la Cassa Corrente
        CercaCassa()

        ' Imposto la Label di Avviso di Regione
        CheckBox2.Text = "Codice Regione " & CodRegione
        ' These captions are built from CodRegione, CodASL, CodSSA and PivaP, so those values must
        ' already be set when this runs.
        CheckBox3.Text = "Codice ASL " & CodASL
        CheckBox8.Text = "Codice SSA " & CodSSA
        CheckBox10.Text = "P.Iva " & PivaP
        ' Testo per SSA
        ToolTip1.SetToolTip(TextBox29, "'SSA' Struttura Sanitaria Accreditata (Codice Proprietario)")
        ' Testo per IDDocumento
        ToolTip1.SetToolTip(TextBox21, "Campo che identifica il reggistratore di cassa. In caso di Fatture o Ricevute Fiscali assume in valore '1'")
        ' Compilo le Casse del Manager Gestione
        RiempiComboCasse()
        ' Compilo le Casse della Spedizione Singolo Scontrino
        RiempiComboCasseSingoloInvio()

        ' Carica la Cassa di Default
        CaricaCassa()

        ' Carico il Path del Database
        TextBox61.Text = Application.StartupPath & "\Database.mdb"

        Panel23.AutoScroll = True
        Panel23.VerticalScroll.Visible = True
        Panel23.HorizontalScroll.Visible = False

        ' Riempo i Formati delle Date
        RiempoFormatoData()
        ' Riempo il Tipo di Attività
        RiempiTipoDiAttività()
        ' Riempo Opzioni Tipo Spesa
        riempiopzioniSpesa()
        ' riempiopzioniSpesa calls RiempiTipoDiSpesa itself only when saved options exist; this
        ' call also covers the case where it returned early with no rows.
        RiempiTipoDiSpesa()
        ' Visualizzo lo Scontrino in Gestione
        VisualScontrinoGestione()

        ' Visualizzo lo Scontrino in Inserimento Diretto
        VisualXMLGestione()

        ' Visualizzo lo Scontrino in Spedizione da XML
        VisualScontrinoInvio()
        VisualXMLInvio()

        ' Controllo Licenza
        ControlloLicenza()

        ' Tutte le volta che carica il software verifica se lo storico è on-line
        ControlloOnLine()

        'Preleva l'ID Numerico della Licenza
        Try
            Dim SQL As String
            ' Reads the license identifier from NLic row ID 0, which TabNLic seeds. objConnection
            ' must already be open. If it is closed or the row cannot be read, the Catch shows the
            ' same placeholder that TabNLic inserts.
            SQL = "SELECT * FROM NLic WHERE ID=0"
            Dim myCommand As New OleDb.OleDbCommand(SQL, objConnection)
            ' Apro il DataReader
            Dim myReader As OleDb.OleDbDataReader = myCommand.ExecuteReader()
            myReader.Read()
            ' Leggo i Risultati e li assegno nelle tabelle
            TextBoxLic.Text = myReader(1)
            myReader.Close()
        Catch ex As Exception
            TextBoxLic.Text = "0000000000"
        End Try

        'Controlla la Check 
        If File.Exists(Application.StartupPath & "\STStemp.txt") Then
            Dim fileI As New StreamReader(Application.StartupPath & "\STStemp.txt")
            Dim INStrCheck As String = ""
            INStrCheck = fileI.ReadLine()
            ' The reader is closed before the file is appended to or its attributes are changed.
            fileI.Close()
            If INStrCheck = "RALRANOR set" Then
                ' File.AppendAllText adds no line break, so the encoded path follows directly
                ' after whatever the file already ends with.
                File.AppendAllText(Application.StartupPath & "\STStemp.txt", Codec(Application.StartupPath))
                File.SetAttributes(Application.StartupPath & "\STStemp.txt", FileAttributes.Hidden)
            Else
                File.SetAttributes(Application.StartupPath & "\STStemp.txt", FileAttributes.Normal)
            End If
        End If

        ' VaggAssist's result is stored in NumeroAssistenza before AssistenzaRemota runs.
        NumeroAssistenza = VaggAssist()
        AssistenzaRemota()

        ' The two panel sizes are applied last, after all content has been loaded.
        Panel23.Size = New Size(926, 130)
        Panel32.Size = New Size(1157, 138)
    End Sub

    ''' <summary>
    ''' Shifts every character code up by 3 using Asc and Chr, and DeCodec reverses the shift.
    ''' Example: "C:\" has codes 67, 58 and 92, which become 70, 61 and 95, giving "F=_". An empty
    ''' input returns an empty string. With no As clause, the result is typed Object.
    ''' </summary>
    Function Codec(ByVal stringa As String)
        Dim stringa1 As String = ""
        For conta1 As Integer = 0 To stringa.Length - 1
            stringa1 = stringa1 + Chr(Asc(stringa.Substring(conta1, 1)) + 3)
        Next
        Return stringa1
    End Function

    ''' <summary>
    ''' Lowers each character code by 3 as the inverse of Codec, so "F=_" gives back "C:\".
    ''' </summary>
    Function DeCodec(ByVal stringa As String)
        Dim stringa1 As String = ""
        For conta1 As Integer = 0 To stringa.Length - 1
            stringa1 = stringa1 + Chr(Asc(stringa.Substring(conta1, 1)) - 3)
        Next
        Return stringa1
    End Function

    ''' <summary>
    ''' Restores the spending-type options from the newest row of SistemaTSOpzioni: twelve flag
    ''' columns drive checkboxes, and column 13 sets TipologiaAttività. With no rows it closes the
    ''' connection and returns, leaving the controls as they are. Any error jumps to ErroreRoutine,
    ''' which closes what is open, tells the user and appends a line to Error.log.
    ''' </summary>
    Private Sub riempiopzioniSpesa()
        On Error GoTo ErroreRoutine

        ' Verifico il Database è Aperto
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Recupero il Conto Record Opzioni
        Dim SQL As String = ""
        SQL = "SELECT count(*) FROM SistemaTSOpzioni"
        Dim myCommand1 As New OleDb.OleDbCommand(SQL, objConnection)
        'Apro il datareader
        Dim myReader1 As OleDb.OleDbDataReader
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        'Leggo i risultati e li assegno nelle tabelle
        Dim Righe As Integer
        Righe = myReader1(0)
        myReader1.Close()
        ' Zero rows means no options were ever saved, so the checkboxes keep their current state.
        If Righe = 0 Then
            'Chiudo la Connessione con il db
            objConnection.Close()
            Exit Sub
        End If


        'Recupero l'Ultima Opzione del Database
        SQL = "SELECT * FROM SistemaTSOpzioni Order By ID Desc"
        Dim myCommand As New OleDb.OleDbCommand(SQL, objConnection)
        'Apro il datareader
        Dim myReader As OleDb.OleDbDataReader = myCommand.ExecuteReader()
        myReader.Read()
        ' Leggo i Risultati e li assegno nelle tabelle
        If myReader(1) = 1 Then CheckBox32.Checked = True Else CheckBox32.Checked = False
        If myReader(2) = 1 Then CheckBox31.Checked = True Else CheckBox31.Checked = False
        If myReader(3) = 1 Then CheckBox30.Checked = True Else CheckBox30.Checked = False
        If myReader(4) = 1 Then CheckBox29.Checked = True Else CheckBox29.Checked = False
        If myReader(5) = 1 Then CheckBox28.Checked = True Else CheckBox28.Checked = False
        If myReader(6) = 1 Then CheckBox27.Checked = True Else CheckBox27.Checked = False
        If myReader(7) = 1 Then CheckBox21.Checked = True Else CheckBox21.Checked = False
        If myReader(8) = 1 Then CheckBox22.Checked = True Else CheckBox22.Checked = False
        If myReader(9) = 1 Then CheckBox23.Checked = True Else CheckBox23.Checked = False
        If myReader(10) = 1 Then CheckBox24.Checked = True Else CheckBox24.Checked = False
        If myReader(11) = 1 Then CheckBox25.Checked = True Else CheckBox25.Checked = False
        If myReader(12) = 1 Then CheckBox26.Checked = True Else CheckBox26.Checked = False
        ' The activity type is stored before ImpostaTipologiaAttività and RiempiTipoDiSpesa run.
        TipologiaAttività = myReader(13)
        ImpostaTipologiaAttività()

        'Ripristino lo Stato dei Pulsanti
        RiempiTipoDiSpesa()
        myReader.Close()

        'Chiudo la Connessione con il db
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

ErroreRoutine:

        ' Reached only through On Error, because the normal path ends with Exit Sub. A reader not
        ' yet created is still Nothing and is skipped; open readers are closed before the
        ' connection.
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If myReader1 IsNot Nothing AndAlso Not myReader1.IsClosed Then myReader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line writes day/month/year and hour:minute without zero padding, then the
            ' error number, Err.Erl, the form name and the error description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub


End Class
