' Makes sure the tables the form needs exist in Database.mdb, which sits in the application's
' startup folder, and creates any that are missing. Each private Sub opens its own Jet OLE DB
' connection and runs a COUNT query on one table as a probe. If that query throws for any reason,
' the Catch block treats the table as absent and runs CREATE TABLE statements on the same
' connection; one method also runs ALTER, INSERT and UPDATE. The count itself is thrown away: only
' whether the query succeeds matters. The methods share nothing except the database file, so they
' can run in any order.
Imports System.Data.OleDb
Imports System.Diagnostics.FileVersionInfo
Imports MadMilkman.Ini
Imports System.ServiceModel
Imports System.Data
Imports System.IO.Compression
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes SystemConnectionEleganceP8vTemp and, when that probe fails, creates it together with
    ''' StoricoTempSystemConnectionEleganceP8v. The history table is never checked on its own: if
    ''' the Temp table already exists, the method does nothing, even when the history table is
    ''' absent.
    ''' </summary>
    Private Sub TABSystemConnectionElegance()
        ' The path is built from Application.StartupPath, so the .mdb must sit beside the
        ' executable; every method in this file repeats this same connection string.
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            ' A newly constructed connection is Closed, so on this path the check always leads to
            ' Open.
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' The COUNT query is only an existence probe. Jet raises an exception when the table
            ' is missing, and that sends control to Catch. An empty table still returns a single
            ' row holding 0, so the probe succeeds and nothing is created.
            Dim query As String = "SELECT count(ID) FROM SystemConnectionEleganceP8vTemp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            ' The result of Read is not tested, because an aggregate with no GROUP BY yields
            ' exactly one row; the value read into lettura goes no further than this method.
            reader.Read()
            lettura = reader(0)
            reader.Close()
            ' On the success path the connection is closed here, and Finally then disposes it.
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            ' If the probe failed after Open, the connection is still Open and is reused. If Open
            ' itself failed, this call retries it, and a second failure escapes to the caller.
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            ' Temp layout shared by every device Temp table in this file: a COUNTER key ID,
            ' Dispositivo and CodiceFiscale as text(255), Prezzo as double, Data and Ora as two
            ' separate Date columns, and NumeroScontrino as int.
            Dim stringa As String = "create table SystemConnectionEleganceP8vTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            ' The DDL is run through ExecuteScalar. A CREATE returns no row, so nothing from this
            ' call's result is used.
            sqlDa = sqlComm.ExecuteScalar()
            ' The history table is created right after the Temp table, on the same open
            ' connection. If the first CREATE throws, for example because the Temp table exists
            ' but could not be read, this statement never runs.
            stringa = "create table StoricoTempSystemConnectionEleganceP8v (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            ' Finally disposes the connection on every path, including when a statement in Catch
            ' throws.
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same probe-and-create scheme to Nettuna7000pTemp and StoricoTempNettuna7000p. As
    ''' above, only the Temp table is probed.
    ''' </summary>
    Private Sub TABNettuna7000p()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' If the probe fails on this table, both CREATE statements in Catch run, in order.
            Dim query As String = "SELECT count(ID) FROM Nettuna7000pTemp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            ' The Temp table must be created first: if this statement fails, the history CREATE
            ' below is skipped.
            Dim stringa As String = "create table Nettuna7000pTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempNettuna7000p (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Probes CANCELLAZIONE and creates it alone if it is missing; unlike the device methods, it
    ''' creates no companion table.
    ''' </summary>
    Private Sub TABCANCELLAZIONIMULTIPLE()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' count(*) needs no particular column, so this probe depends only on whether the table
            ' exists.
            Dim query As String = "SELECT count(*) FROM CANCELLAZIONE"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            ' Columns: COUNTER key ID, Cassa, IDDocumento as int, VecchioProtocollo,
            ' DataCancellazione as Date, Protocollo and CodEsito. No rows are seeded, so a new
            ' table starts empty.
            Dim stringa As String = "create table CANCELLAZIONE (ID COUNTER primary key,Cassa text(255),IDDocumento int,VecchioProtocollo text(255),DataCancellazione Date,Protocollo text(255),CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Works in two phases on SistemaTSOpzioni. The first creates the table with one seed row if it
    ''' is missing. The second, which runs every time, adds the TipologiaAttività column if it is
    ''' missing and fills it. The order matters, because the ALTER in phase two needs the table that
    ''' phase one guarantees.
    ''' </summary>
    Private Sub TABOpzioniSTStipiDiSpesa()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' First probe: this fails only when SistemaTSOpzioni is missing, which leads to the
            ' CREATE and the seed INSERT.
            Dim query As String = "SELECT count(*) FROM SistemaTSOpzioni"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            ' Twelve int option columns from OptTK to OptAA, with no defaults; the INSERT below
            ' supplies their only values.
            Dim stringa As String = "create table SistemaTSOpzioni (ID COUNTER primary key,OptTK int,OptFC int,OptFV int,OptSV int,OptSP int,OptAD int,OptAS int,OptSR int,OptCT int,OptPI int,OptIC int,OptAA int)"

            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()

            ' Seeds exactly one row, with every option 0 except OptAD and OptAA, which are 1. The
            ' row is added only when the table is created in this pass, so an existing table keeps
            ' whatever rows it already has.
            stringa = "INSERT INTO SistemaTSOpzioni  (OptTK,OptFC,OptFV,OptSV,OptSP,OptAD,OptAS,OptSR,OptCT,OptPI,OptIC,OptAA) VALUES (0,0,0,0,0,1,0,0,0,0,0,1)"

            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            ' This Finally calls Close, not Dispose, because the same conni is reopened by the
            ' second Try block below; Dispose waits until the end of that block.
            conni.Close()
        End Try
        ' Second phase, reached whenever the first phase did not throw out of the method. A table
        ' created moments ago also lacks TipologiaAttività, so on a first run both phases end up
        ' doing work.
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' Counting a named column fails when that column does not exist, and that failure is
            ' what leads to the ALTER below.
            Dim query As String = "SELECT count(TipologiaAttività) FROM SistemaTSOpzioni"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            ' Adding the column leaves it Null in every existing row until the UPDATE that
            ' follows.
            Dim stringa As String = "Alter table SistemaTSOpzioni add column TipologiaAttività text(255)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            ' With no WHERE clause, every row gets 'Ottico'. Example on a new database: phase one
            ' creates the table and its seed row, this probe fails, the column is added, and the
            ' table ends with one row whose TipologiaAttività is 'Ottico'.
            stringa = "Update SistemaTSOpzioni SET TipologiaAttività='Ottico'"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Creates a history table only. StoricoTempCorisTechzero5 is both the table probed and the
    ''' table created, so here the probe checks exactly what the Catch block builds.
    ''' </summary>
    Private Sub TABCorisTechzero5()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' The probe targets the StoricoTemp table because this method has no Temp table.
            Dim query As String = "SELECT count(ID) FROM StoricoTempCorisTechzero5"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            ' The same ten-column history layout as every StoricoTemp table here: COUNTER key ID,
            ' then CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN as
            ' Double, Inviato as Int, DataOperazione, Protocollo and CodEsito.
            Dim stringa As String = "create table StoricoTempCorisTechzero5 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Handles the pair Nettuna7000Temp and StoricoTempNettuna7000. These are separate from the
    ''' 7000p tables handled earlier, despite the similar name.
    ''' </summary>
    Private Sub TABNettuna7000()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' Only the Temp table is probed; StoricoTempNettuna7000 is created solely in the same
            ' pass as Nettuna7000Temp.
            Dim query As String = "SELECT count(ID) FROM Nettuna7000Temp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            Dim stringa As String = "create table Nettuna7000Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempNettuna7000 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Handles the pair Nettuna600Temp and StoricoTempNettuna600 the same way: if the Temp table is
    ''' missing, both tables are created, Temp first.
    ''' </summary>
    Private Sub TABNettuna600()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' Any failure of this probe sends control into the Catch block below.
            Dim query As String = "SELECT count(ID) FROM Nettuna600Temp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            Dim stringa As String = "create table Nettuna600Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempNettuna600 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Handles the pair NettunaJetTemp and StoricoTempNettunaJet; only NettunaJetTemp decides
    ''' whether anything is created.
    ''' </summary>
    Private Sub TABNettunaJet()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM NettunaJetTemp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            ' If NettunaJetTemp already exists while the probe failed for another reason, this
            ' CREATE throws and the history table is not created.
            Dim stringa As String = "create table NettunaJetTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempNettunaJet (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Handles the pair Chicago3iTemp and StoricoTempChicago3i, keyed on the Temp table's absence
    ''' as in the other paired methods.
    ''' </summary>
    Private Sub TABChicago3i()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM Chicago3iTemp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            Dim stringa As String = "create table Chicago3iTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempChicago3i (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Handles the pair Nettuna3000Temp and StoricoTempNettuna3000. The connection is disposed in
    ''' Finally whether or not the creation succeeds.
    ''' </summary>
    Private Sub TABNettuna3000()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM Nettuna3000Temp"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim sqlComm2 As OleDbCommand
            Dim sqlDa2 As OleDbDataAdapter
            Dim stringa As String = "create table Nettuna3000Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            stringa = "create table StoricoTempNettuna3000 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm2 = New OleDbCommand(stringa, conni)
            sqlDa2 = sqlComm2.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' History table only: probes and creates StoricoTempNettuna250, so there is no companion Temp
    ''' table for this device.
    ''' </summary>
    Private Sub TABNettuna250()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            ' The probe and the CREATE name the same table, so a missing history table is always
            ' detected here.
            Dim query As String = "SELECT count(ID) FROM StoricoTempNettuna250"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim stringa As String = "create table StoricoTempNettuna250 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' History table only, for StoricoTempWINCORNIXDORFLINK, using the same probe and layout as the
    ''' other history-only methods.
    ''' </summary>
    Private Sub TABWINCORNIXDORFLINK()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM StoricoTempWINCORNIXDORFLINK"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            ' The open connection left by a failed probe is reused here; Open runs again only if
            ' the probe failed while opening.
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim stringa As String = "create table StoricoTempWINCORNIXDORFLINK (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' History table only, for StoricoTempHondaRCH. On an empty table the count is 0, so existing
    ''' but empty tables are left as they are.
    ''' </summary>
    Private Sub TABHondaRCH()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM StoricoTempHondaRCH"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim stringa As String = "create table StoricoTempHondaRCH (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' History table only, for StoricoTempScontriniXLS. As in every method here, an exception
    ''' thrown by CREATE reaches the caller after the connection is disposed.
    ''' </summary>
    Private Sub TABScontriniXLS()
        Dim conni As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader
            Dim lettura As Object
            Dim query As String = "SELECT count(ID) FROM StoricoTempScontriniXLS"
            command = New OleDbCommand(query, conni)
            reader = command.ExecuteReader()
            reader.Read()
            lettura = reader(0)
            reader.Close()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Catch ex As Exception
            If conni.State = ConnectionState.Closed Then
                conni.Open()
            End If
            Dim sqlComm As OleDbCommand
            Dim sqlDa As OleDbDataAdapter
            Dim stringa As String = "create table StoricoTempScontriniXLS (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            sqlComm = New OleDbCommand(stringa, conni)
            ' A single DDL statement; once the table exists, later calls stop at the probe and
            ' change nothing.
            sqlDa = sqlComm.ExecuteScalar()
            If conni.State = ConnectionState.Open Then
                conni.Close()
            End If
        Finally
            conni.Dispose()
        End Try
    End Sub

End Class
