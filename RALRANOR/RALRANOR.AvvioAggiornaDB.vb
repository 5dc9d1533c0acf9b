Imports System.Net
Imports System.IO
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Net.Mail
Imports System.Math
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when the form loads, before it is shown. It sets the security protocol, shows the
    ''' splash form and brings the Database.mdb schema up to date. It then refreshes helper files
    ''' from the update server, picks the web service endpoints and reads the disk serial.
    ''' SistemaTSRapido_Shown finishes startup and relies on the values set here.
    ''' </summary>
    Private Sub SistemaTSRapido_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set first so that every later connection in this process that goes through
        ' ServicePointManager negotiates TLS 1.2.
        Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        ' The main window stays minimized behind the splash form while startup work runs;
        ' SistemaTSRapido_Shown sets it back to Normal when it closes the splash.
        Me.WindowState = FormWindowState.Minimized
        Presentazione.Show()
        ' downloadAudio makes sure Sound\Welcome.wav exists before the next line plays it;
        ' Background mode keeps playback from blocking the rest of the load.
        downloadAudio()
        My.Computer.Audio.Play(Application.StartupPath & "\Sound\Welcome.wav", AudioPlayMode.Background)
        ' Repeats until the splash form reports Created, because Idx is set back to 1 on every
        ' pass and so never reaches the upper bound of 3.
        For Idx As Integer = 0 To 3
            If Presentazione.Created = True Then
                Exit For
            End If
            Idx = 1
        Next
        ' The schema upgrades must finish before anything below, or in SistemaTSRapido_Shown,
        ' queries Database.mdb.
        AggiornaDB()
        ' If the config file is absent it is fetched into place, a new instance of the program is
        ' started and this one closes. If the download throws, the cursor is reset and startup
        ' continues without the file.
        If File.Exists(Application.StartupPath & "\RALRANOR.exe.config") = False Then
            Try
                Cursor.Current = Cursors.WaitCursor
                TCP00.DownloadFile("http://www.updates.example/public/Software/SistemaTS/RALRANOR.exe.zip", Application.StartupPath & "\RALRANOR.exe.config")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()

                Process.Start(Application.StartupPath & "\RALRANOR.exe")
                Close()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        End If
        ' The helper executable is refreshed on every start. If it is missing it is downloaded
        ' straight to its final path; if it is present the Else branch replaces it.
        Dim percorso As String = Application.StartupPath & "\TORVALIOAggiornamentiRALRANOR.exe"
        If File.Exists(percorso) = False Then
            Try
                Cursor.Current = Cursors.WaitCursor
                TCP00.DownloadFile("http://www.updates.example/public/Software/IFCSSTSIFCS/TORVALIOAggiornamentiRALRANOR.exe", Application.StartupPath & "\TORVALIOAggiornamentiRALRANOR.exe")
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        Else
            Try
                Cursor.Current = Cursors.WaitCursor
                ' The new copy goes to a .tmp file first, and the old one is deleted and replaced
                ' only after the download returns, so a network failure leaves the existing helper
                ' in place.
                TCP00.DownloadFile("http://www.updates.example/public/Software/IFCSSTSIFCS/TORVALIOAggiornamentiRALRANOR.exe", percorso & ".tmp")
                File.Delete(percorso)
                File.Move(percorso & ".tmp", percorso)
                Cursor.Current = Cursors.Default
                TCP00.Dispose()
            Catch ex As Exception
                Cursor.Current = Cursors.Default
            End Try
        End If
        ' Must run after AggiornaDB and before any web service call, because it fills the EndPoint
        ' fields that those calls read.
        SistemaTSEdnPoint()

        ' Replaces the NameType placeholder in the window title with the value of Distributore.
        Me.Text = Me.Text.Replace("NameType", Distributore)

        ' Fills SerialC, which SistemaTSRapido_Shown puts into Label46, so it has to run during
        ' Load.
        ValoriHardware()

        ' Creates the SistemaTS working folder under the program folder on first run; later starts
        ' skip this.
        If Directory.Exists(Application.StartupPath & "\SistemaTS\") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\SistemaTS\")
        End If

    End Sub

    ''' <summary>
    ''' Returns the entry and send screens to their starting state. It clears both input areas,
    ''' empties the text fields and the grid, sets the date pickers to today and zeroes NewIDL and
    ''' EsitoID. It then redraws the receipt and XML send views on top of the cleared values.
    ''' </summary>
    Private Sub Resetstart()
        CancInserimento()
        CancSelezione()
        CercaCassa()
        TextBox20.Text = ""
        TextBox21.Text = ""
        CercaCassa()
        TextBox23.Text = ""
        CheckBox1.Checked = False
        RadioButton1.Checked = True
        TextBox9.Text = ""
        TextBox11.Text = ""
        DateTimePicker1.Value = Date.Today.Date
        DateTimePicker2.Value = Date.Today.Date

        DataGridView2.Rows.Clear()
        NewIDL = 0
        EsitoID = 0
        VisualScontrinoInvio()
        VisualXMLInvio()
        Button6.Focus()
    End Sub

    ''' <summary>
    ''' Stores the result of the Windows InternetGetConnectedState call in Connessione; the call
    ''' also writes its connection flags into StatoInternet.
    ''' </summary>
    Private Sub StatoConnessioneInternet()
        Connessione = InternetGetConnectedState(StatoInternet, Nothing)
    End Sub

    ''' <summary>
    ''' Copies one set of five endpoints into the EndPoint fields: sending, PDF, error details, send
    ''' outcome and document. Only the exact string "Test" selects the test set. Any other value of
    ''' SituazioneSistemaTS, including an empty one, selects production.
    ''' </summary>
    Private Sub SistemaTSEdnPoint()
        If SituazioneSistemaTS = "Test" Then
            EndPointInvio = EndPointTestInvio
            EndPointPDF = EndPointTestPDF
            EndPointDettaglioErrori = EndPointTestDettaglioErrori
            EndPointEsitoInvio = EndPointTestEsitoInvio
            EndPointDocumento = EndPointTestDocumento
        Else
            EndPointInvio = EndPointProduzioneInvio
            EndPointPDF = EndPointProduzionePDF
            EndPointDettaglioErrori = EndPointProduzioneDettaglioErrori
            EndPointEsitoInvio = EndPointProduzioneEsitoInvio
            EndPointDocumento = EndPointProduzioneDocumento
        End If
        ' The PDF and error-detail endpoints are mirrored into sTestEndpointPDF and
        ' sTestEndPointDettaglio, so those two fields follow whichever set was chosen above.
        sTestEndpointPDF = EndPointPDF
        sTestEndPointDettaglio = EndPointDettaglioErrori

    End Sub

    ''' <summary>
    ''' The user is offered a database export only when Aggiorna is 0; with any other value the form
    ''' closes without asking.
    ''' </summary>
    Private Sub RALRANOR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Aggiorna = 0 Then
            If MsgBox("Si desidera esportare il database prima di chiudere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                EsportaDB()
            End If
        End If
        ' Disposes the form from inside its own closing handler, after the optional export has
        ' finished.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs every schema step in sequence on each start. Each step probes for its table or column
    ''' and creates or alters it only when the probe fails, so repeated starts leave an upgraded
    ''' database as it is. Some steps depend on earlier ones, so order matters.
    ''' </summary>
    Private Sub AggiornaDB()
        Me.TabNLic()
        Me.TABStoricoListaVenditeDelete()
        Me.TABInvioDaXML()
        ' Must stay before TABRCHTouchMeEsito, because this step creates the history table without
        ' CodEsito and that later step adds the column.
        Me.TABRCHTouchMe()
        Me.TABSistemaTSGestioneFIX()
        Me.TABRCHTouchMeEsito()
        Me.TABSmartyEPM()
        Me.TABOpzioniCassa()
        Me.TABInvioDaXMLCodER()
        Me.TABBigIITouch()
        Me.TABNettuna700()
        Me.TABIxvero()
        Me.TABDitronNesso()
        Me.TABDitronQuadra()
        Me.TABXMLMultiplo()
        Me.FixVenditeGestione()
        Me.TABCustomKUBEF()
        Me.TABMCTOverGlobe()
        Me.TABDitronMI320EJ()
        Me.TABDitronProgress()
        Me.TABNettuna300()
        Me.TABScontriniXLS()
        Me.TABHondaRCH()
        Me.TABWINCORNIXDORFLINK()
        Me.TABNettuna250()
        Me.TABNettuna3000()
        Me.TABChicago3i()
        Me.TABNettunaJet()
        Me.TABNettuna600()
        Me.TABNettuna7000()
        Me.TABCorisTechzero5()
        Me.TABOpzioniSTStipiDiSpesa()
        Me.TABCANCELLAZIONIMULTIPLE()
        Me.TABNettuna7000p()
        Me.TABSystemConnectionElegance()
        Me.TABDitronRS40EJ()
        Me.TABRCHGlobe()
        Me.TABMicrelecM110()
        Me.TABRCHTILL()
        Me.TABMIAMIecr3i()
        Me.TABMCTOverTouch()
        Me.TABMicrelecMi310()
        Me.TABTexas3iRetail()
        Me.TABMicrelecHydra()
        Me.TABDitronProgressEJ()
        Me.TABDitronFP600()
        Me.TABDitronGraphicsEJ()
        Me.TABDitronMikroPOSEJ()
        Me.TABCustomMAX()
        Me.TABHondaRCHR()
        Me.TABDitronRS400()
        Me.TABDitronTouch()
        Me.TABEmotiqNota()
        Me.TABCustomBigPlus()
        Me.TABRCHAsso()
        Me.TABDitronIdeal()
        Me.TABItalRetailTouch()
        Me.TABEditEPM()
        Me.TABSpotMCT()
        Me.TABCKSCAHMAXI()
        Me.TABMicrelecEDOPlus()
        Me.TABMicrelecHelios()
        Me.TABOlivettiForm200Plus()
        Me.TabNumeroAssistenza()
        Me.TABDTRDCASHRTPLUS()
        Me.TABItalRetailNice()
        Me.TABDCASHPLUSWIFI()
        Me.TABDitronITX()
        Me.TABRCHPrintF()
        Me.TABBig3Touch()
    End Sub

    ''' <summary>
    ''' Creates this device's working table and its history table the first time it runs. The count
    ''' query is only a probe and its result is discarded. If the table is absent the query throws,
    ''' and the Catch issues both CREATE TABLE statements. The next five methods repeat this pattern
    ''' with their own table pairs.
    ''' </summary>
    Private Sub TABBig3Touch()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM Big3TouchTemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            ' Any failure of the probe, not only a missing table, sends control to the Catch,
            ' which then tries to create the tables. An error raised inside the Catch reaches the
            ' Load handler.
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            ' The working table holds device, price, fiscal code, date, time and receipt number.
            ' The history table below has the same columns as the other StoricoTemp tables,
            ' Inviato, Protocollo and CodEsito included.
            Dim sql = "create table Big3TouchTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            ' ExecuteScalar returns Nothing for a CREATE TABLE statement, so the adapter variable
            ' stays empty; the call serves only to run the statement.
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempBig3Touch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            ' Closing an OleDbConnection that is already closed has no effect, so this is a no-op
            ' after the explicit closes above.
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same probe-and-create pattern as TABBig3Touch, with its own working and history
    ''' tables.
    ''' </summary>
    Private Sub TABRCHPrintF()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM RCHPrintFTemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "create table RCHPrintFTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempRCHPrintF (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same probe-and-create pattern as TABBig3Touch, with its own working and history
    ''' tables.
    ''' </summary>
    Private Sub TABDitronITX()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM DitronITXTemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "create table DitronITXTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempDitronITX (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same probe-and-create pattern as TABBig3Touch, with its own working and history
    ''' tables.
    ''' </summary>
    Private Sub TABDCASHPLUSWIFI()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM DCASHPLUSWIFITemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "create table DCASHPLUSWIFITemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempDCASHPLUSWIFI (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same probe-and-create pattern as TABBig3Touch, with its own working and history
    ''' tables.
    ''' </summary>
    Private Sub TABItalRetailNice()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM ItalRetailNiceTemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "create table ItalRetailNiceTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempItalRetailNice (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same probe-and-create pattern as TABBig3Touch, with its own working and history
    ''' tables.
    ''' </summary>
    Private Sub TABDTRDCASHRTPLUS()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "SELECT count(ID) FROM DTRDCASHRTPLUSTemp"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            Dim sql = "create table DTRDCASHRTPLUSTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sql = "create table StoricoTempDTRDCASHRTPLUS (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sql, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures the NLic table exists, and when it creates the table, inserts row ID 0 with a
    ''' placeholder CI value. SistemaTSRapido_Shown reads that row's second column into TextBoxLic
    ''' and shows the same placeholder when the read fails.
    ''' </summary>
    Private Sub TabNLic()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim sqlF As String
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            sqlF = "SELECT count(*) FROM NLic"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            sqlF = "create table NLic (ID int primary key, CI text(255))"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            ' The seed row is inserted only in the same run that creates the table, so an existing
            ' license value is not overwritten on later starts.
            sqlF = "INSERT INTO NLic (ID,CI) VALUES (0,'0000000000')"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures TABNumeroAssistenza exists, and when it creates the table, seeds row ID 0 with the
    ''' starting value 1000000. Databases that already have the table keep their stored value.
    ''' </summary>
    Private Sub TabNumeroAssistenza()
        Dim DbCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim sqlF As String
        Try
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            sqlF = "SELECT count(*) FROM TABNumeroAssistenza"
            Dim rsCMD As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim rs As OleDbDataReader = rsCMD.ExecuteReader()
            rs.Read()
            Dim Risultato = rs.Item(0)
            rs.Close()
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Catch ex As Exception
            If DbCon.State = ConnectionState.Closed Then DbCon.Open()
            sqlF = "create table TABNumeroAssistenza (ID int primary key, NumeroAssistenza int)"
            Dim SqlCommand1 As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim adapter1 As OleDbDataAdapter = SqlCommand1.ExecuteScalar
            sqlF = "INSERT INTO TABNumeroAssistenza (ID,NumeroAssistenza) VALUES (0,1000000)"
            Dim SqlCommand2 As OleDbCommand = New OleDbCommand(sqlF, DbCon)
            Dim adapter2 As OleDbDataAdapter = SqlCommand2.ExecuteScalar
            If DbCon.State = ConnectionState.Open Then DbCon.Close()
        Finally
            DbCon.Close()
        End Try
    End Sub

End Class
