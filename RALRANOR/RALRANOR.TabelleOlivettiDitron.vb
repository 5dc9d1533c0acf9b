' Makes sure that, for each register model handled here, a pair of Access tables exists in
' Database.mdb beside the executable. One is a Temp table with the columns Dispositivo, Prezzo,
' CodiceFiscale, Data, Ora and NumeroScontrino; the other is a StoricoTemp table with per-document
' columns and Inviato, Protocollo and CodEsito. Each private method opens its own OleDb connection
' through the Jet 4.0 provider and probes its model's Temp table with a COUNT query. It treats any
' exception from that probe as a missing table and creates both tables over the same connection.
' The methods share no state and touch only their own tables, so they can run in any order and be
' repeated; every path ends in Finally, which disposes the connection.
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.ServiceModel
Imports System.CodeDom.Compiler
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Partial Public Class RALRANOR
    Inherits Form

    ''' <summary>
    ''' Probes OlivettiForm200PlusTemp and, when the probe throws, creates it together with
    ''' StoricoTempOlivettiForm200Plus. Every other method in this class repeats these exact steps
    ''' with its own table names, so a change to the schema or connection string made here has to be
    ''' copied into each of them.
    ''' </summary>
    Private Sub TABOlivettiForm200Plus()

        ' The path is built from Application.StartupPath, so Database.mdb must sit in the
        ' executable's folder. The Jet 4.0 OLE DB provider is available only to 32-bit processes,
        ' so Open fails in a 64-bit host.
        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            ' Declared without a type, so it is Object and receives the boxed count; what decides
            ' the rest of the method is whether the query throws, not the number it returns.
            Dim conta
            ' A newly constructed connection is Closed, so this branch always opens it here.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' This is the existence test. Jet raises an OleDbException when the table is unknown,
            ' and that sends control to Catch. An existing table, even an empty one, returns a
            ' count instead, for example 0 for no rows, and nothing is created.
            Dim strSelect As String = "SELECT count(ID) FROM OlivettiForm200PlusTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            ' COUNT without GROUP BY always yields exactly one row, so Read returns True and index
            ' 0 holds the count.
            myReader1.Read()
            conta = myReader1(0)
            ' The reader is closed before its connection; on this success path the method ends
            ' with no table created.
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            ' Any exception lands here, not only a missing table. If ExecuteReader failed, the
            ' connection is still open from the probe, and this check avoids a second Open, which
            ' would throw. If Open itself failed, for example because Database.mdb is absent, this
            ' Open fails again and the exception leaves the method once Finally has run.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' COUNTER is Jet's autonumber type, and text(255) is the longest Jet text column. Data
            ' and Ora are separate Date columns, each able to hold both a date and a time.
            Dim sqlStr As String = "create table OlivettiForm200PlusTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            ' ExecuteScalar serves only to run the DDL statement; a CREATE TABLE returns no row.
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' The history table is created second, and only because the Temp probe failed. If
            ' StoricoTempOlivettiForm200Plus already exists, this statement throws out of the
            ' Catch and leaves the new Temp table in place. Later calls then find the Temp table
            ' and never reach this line. A missing history table on its own never triggers
            ' creation.
            sqlStr = "create table StoricoTempOlivettiForm200Plus (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            ' Runs on every path, including an exception thrown from inside Catch; disposing the
            ' connection also closes it if an error left it open.
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same probe-then-create sequence, for MicrelecHeliosTemp and StoricoTempMicrelecHelios. It
    ''' opens a connection of its own, so it does not depend on any other table method having run
    ''' first.
    ''' </summary>
    Private Sub TABMicrelecHelios()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' An empty MicrelecHeliosTemp returns a count of 0 and is treated as present; only an
            ' exception from this query leads to CREATE TABLE.
            Dim strSelect As String = "SELECT count(ID) FROM MicrelecHeliosTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table MicrelecHeliosTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' NumeroDocumento, NumeroDispositivo, Protocollo and CodEsito are text(255), Inviato
            ' is a Jet INT (a 32-bit integer), and TotaleLMN is a double.
            sqlStr = "create table StoricoTempMicrelecHelios (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures MicrelecEDOPlusTemp and StoricoTempMicrelecEDOPlus exist, deciding only on whether
    ''' counting rows in MicrelecEDOPlusTemp throws.
    ''' </summary>
    Private Sub TABMicrelecEDOPlus()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM MicrelecEDOPlusTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            ' Control arrives here with the connection open if the probe failed after Open, or
            ' closed if Open failed; the check makes sure Open is attempted only in the second
            ' case.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table MicrelecEDOPlusTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' Runs over the same open connection as the first CREATE, so both tables land in the
            ' same Database.mdb file.
            sqlStr = "create table StoricoTempMicrelecEDOPlus (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures CKSCAHMAXITemp and StoricoTempCKSCAHMAXI exist, using the same count probe and
    ''' two-table creation as the other methods.
    ''' </summary>
    Private Sub TABCKSCAHMAXI()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The table name is part of a literal string, so renaming the Temp table means
            ' changing this probe and the CREATE below together; otherwise the probe fails on
            ' every call.
            Dim strSelect As String = "SELECT count(ID) FROM CKSCAHMAXITemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' Column names and types are identical across all Temp tables created in this class;
            ' only the table name changes from model to model.
            Dim sqlStr As String = "create table CKSCAHMAXITemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempCKSCAHMAXI (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures SpotMCTTemp and StoricoTempSpotMCT exist. A second call after a successful first one
    ''' only runs the count probe.
    ''' </summary>
    Private Sub TABSpotMCT()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' A COUNT over ID is enough to check existence; its result is stored but does not
            ' change the path taken.
            Dim strSelect As String = "SELECT count(ID) FROM SpotMCTTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' If creating SpotMCTTemp throws, for example because of a locked database, the
            ' exception leaves the Catch before StoricoTempSpotMCT is tried, and Finally still
            ' disposes the connection.
            Dim sqlStr As String = "create table SpotMCTTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempSpotMCT (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures EditEPMTemp and StoricoTempEditEPM exist, following the same sequence as the methods
    ''' above.
    ''' </summary>
    Private Sub TABEditEPM()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM EditEPMTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            ' Closing here ends the success path; the Dispose in Finally then runs on an already
            ' closed connection.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table EditEPMTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' StoricoTempEditEPM gets its own autonumber ID, independent of the ID sequence in
            ' EditEPMTemp.
            sqlStr = "create table StoricoTempEditEPM (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures DitronIdealTemp and StoricoTempDitronIdeal exist, creating both only when counting
    ''' DitronIdealTemp throws.
    ''' </summary>
    Private Sub TABDitronIdeal()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM DitronIdealTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            ' If the reader were left open, the later Close would still release the connection,
            ' but closing it first keeps the order reader-then-connection on this path.
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table DitronIdealTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' Same history columns as every StoricoTemp table in this class: DataEmissione and
            ' DataOperazione are Date, and Inviato is an integer.
            sqlStr = "create table StoricoTempDitronIdeal (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures ItalRetailTouchTemp and StoricoTempItalRetailTouch exist, probing the Temp table
    ''' with a COUNT and creating both tables on failure.
    ''' </summary>
    Private Sub TABItalRetailTouch()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM ItalRetailTouchTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            ' The probe's reader is never assigned when ExecuteReader throws, so nothing needs
            ' closing before the CREATE statements reuse the connection.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table ItalRetailTouchTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' Created only after ItalRetailTouchTemp succeeds, so a failure in the first CREATE
            ' leaves this table uncreated until a later call finds the Temp table still missing.
            sqlStr = "create table StoricoTempItalRetailTouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures RCHAssoTemp and StoricoTempRCHAsso exist, using the same probe-and-create steps.
    ''' </summary>
    Private Sub TABRCHAsso()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' Jet raises an error for an unknown table name, and that error is the only signal
            ' this method uses to decide that creation is needed.
            Dim strSelect As String = "SELECT count(ID) FROM RCHAssoTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' NumeroScontrino is a 32-bit Jet INT and Prezzo a double, matching every other Temp
            ' table created here.
            Dim sqlStr As String = "create table RCHAssoTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempRCHAsso (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures CustomBigPlusTemp and StoricoTempCustomBigPlus exist; like the others, it builds its
    ''' own connection and disposes it in Finally.
    ''' </summary>
    Private Sub TABCustomBigPlus()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM CustomBigPlusTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' Jet commits each CREATE TABLE on its own, since no transaction wraps the two
            ' statements; if the second one fails, CustomBigPlusTemp stays created.
            Dim sqlStr As String = "create table CustomBigPlusTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempCustomBigPlus (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures EmotiqNotaTemp and StoricoTempEmotiqNota exist, by the same probe and creation
    ''' order.
    ''' </summary>
    Private Sub TABEmotiqNota()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM EmotiqNotaTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' Column lists match the other Temp tables, so only the table name differs between
            ' this statement and its counterparts.
            Dim sqlStr As String = "create table EmotiqNotaTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempEmotiqNota (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures DitronTouchTemp and StoricoTempDitronTouch exist; an existing DitronTouchTemp, empty
    ''' or not, leaves the database unchanged.
    ''' </summary>
    Private Sub TABDitronTouch()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM DitronTouchTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table DitronTouchTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            ' Runs only inside Catch after DitronTouchTemp is created, so this history table is
            ' never created on its own.
            sqlStr = "create table StoricoTempDitronTouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures DitronRS400Temp and StoricoTempDitronRS400 exist, by the same count probe and two
    ''' CREATE TABLE statements.
    ''' </summary>
    Private Sub TABDitronRS400()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM DitronRS400Temp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            ' Any probe error, not only a missing DitronRS400Temp, reaches this point; an error
            ' other than a missing table can still make the CREATE below fail.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim sqlStr As String = "create table DitronRS400Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempDitronRS400 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Ensures HondaRCHRTemp and StoricoTempHondaRCHR exist, following the identical sequence of
    ''' the methods above.
    ''' </summary>
    Private Sub TABHondaRCHR()

        Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            Dim conta
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim strSelect As String = "SELECT count(ID) FROM HondaRCHRTemp"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(strSelect, conn)
            Dim myReader1 As OleDbDataReader = myCmd1.ExecuteReader
            myReader1.Read()
            conta = myReader1(0)
            myReader1.Close()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Catch ex As Exception
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' The CREATE runs over the connection opened just above, and Jet adds the table
            ' directly to Database.mdb.
            Dim sqlStr As String = "create table HondaRCHRTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim myCmd As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter As OleDbDataAdapter = myCmd.ExecuteScalar()
            sqlStr = "create table StoricoTempHondaRCHR (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim myCmd1 As OleDbCommand = New OleDbCommand(sqlStr, conn)
            Dim sqlAdapter1 As OleDbDataAdapter = myCmd1.ExecuteScalar()
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        Finally
            ' Disposes the connection whether the method ended by probe success, by creation, or
            ' by an exception from either branch.
            conn.Dispose()
        End Try
    End Sub
End Class
