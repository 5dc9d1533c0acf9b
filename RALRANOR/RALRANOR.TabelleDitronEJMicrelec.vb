' Makes sure that, for each of fourteen table prefixes, a pair of tables exists in the Access file
' Database.mdb in the application's startup folder. Every method follows one pattern. It opens its
' own Jet connection and probes the prefix's ...Temp table with a COUNT query. If that probe
' throws for any reason, it creates both the ...Temp table and the matching StoricoTemp... table.
' The methods share no state and dispose their connection on every path, so they can run in any
' order and any number of times. Only the ...Temp table is probed, so the two tables of a pair are
' expected to appear together.
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Probes CustomMAXTemp and creates it, together with StoricoTempCustomMAX, when the probe
    ''' fails. Any exception from the probe leads to creation, not only a missing table. If the file
    ''' itself cannot be opened, the second Open in the Catch throws as well, and that exception
    ''' leaves the method after Finally disposes the connection.
    ''' </summary>
    Private Sub TABCustomMAX()
        ' The Jet 4.0 OLE DB provider is only available to 32-bit processes. The database path is
        ' built from Application.StartupPath, so Database.mdb must sit next to the executable.
        ' Persist Security Info=False keeps any credentials out of ConnectionString once the
        ' connection is open.
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            ' A freshly constructed connection is always Closed, so on this path the check always
            ' leads to Open.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            ' The query is an existence test. Jet raises an error when the table is missing, and
            ' that error is what sends control to the Catch block.
            sql = "SELECT count(ID) FROM CustomMAXTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' A COUNT query always yields exactly one row, so Read succeeds and dr(0) holds the
            ' count. An empty table gives 0 and raises no error, so it counts as present and
            ' nothing is created.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            ' The reader must be closed before the connection is closed or reused for another
            ' command.
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' The connection can already be Open here when Open succeeded but the SELECT failed,
            ' which is the normal missing-table case. The check avoids a second Open, which would
            ' throw on an open connection.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            ' ID is a Jet COUNTER, an auto-incrementing primary key. Data and Ora are both Date
            ' columns, because Jet keeps date and time in the same type. The text columns hold at
            ' most 255 characters.
            sql1 = "create table CustomMAXTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            ' ExecuteScalar is used only to run the DDL statement. CREATE TABLE returns no result
            ' set, so the value assigned is Nothing. Storing that Object in a variable typed
            ' OleDbDataAdapter compiles only with Option Strict Off.
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' This companion table has its own COUNTER key and uses the same column layout as the
            ' other StoricoTemp tables in this file. It is never probed, only created when
            ' CustomMAXTemp is found missing.
            sql2 = "create table StoricoTempCustomMAX (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            ' Jet DDL here runs outside any transaction. If this statement throws, for instance
            ' because StoricoTempCustomMAX already exists, the CustomMAXTemp table created just
            ' before it stays in place, and the exception propagates to the caller.
            da2 = cmd2.ExecuteScalar
            ' This close runs only if both CREATE statements succeeded. When one throws, the
            ' connection is released in the Finally block.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            ' Dispose runs on every path, including when an exception escapes the Catch block, so
            ' no connection to the .mdb file is left open.
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Probes DitronMikroPOSEJTemp and, on any failure of the probe, creates it together with
    ''' StoricoTempDitronMikroPOSEJ, using the same column layouts as the other methods.
    ''' </summary>
    Private Sub TABDitronMikroPOSEJ()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            ' If the table exists but holds no rows, the count is 0 and the method ends here
            ' without touching the schema.
            sql = "SELECT count(ID) FROM DitronMikroPOSEJTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' When the table is missing, Open has already succeeded in the Try block, so this
            ' branch is skipped and the same open connection runs both CREATE statements.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table DitronMikroPOSEJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            ' The table creation takes effect immediately in the .mdb file; nothing needs to be
            ' committed.
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempDitronMikroPOSEJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            ' When this second CREATE throws, the Close below is skipped; only Finally releases
            ' the connection.
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same probe-and-create sequence for DitronGraphicsEJTemp and
    ''' StoricoTempDitronGraphicsEJ. After the first call creates them, later calls only run the
    ''' COUNT query.
    ''' </summary>
    Private Sub TABDitronGraphicsEJ()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM DitronGraphicsEJTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' The count read here does not steer anything; the only decision is whether this query
            ' throws.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' On a second call after a failed creation, the probe fails again and the Catch tries
            ' both CREATE statements again.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table DitronGraphicsEJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempDitronGraphicsEJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            ' Disposing also closes the connection if one of the CREATE statements threw while it
            ' was open.
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Creates DitronFP600Temp and StoricoTempDitronFP600 when the COUNT probe on DitronFP600Temp
    ''' fails. The probe's outcome alone decides whether anything is created.
    ''' </summary>
    Private Sub TABDitronFP600()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM DitronFP600Temp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            ' Reading column 0 of the single row succeeds for any row count, including zero.
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' The same connection object is reused after the failed query. It is reopened only if
            ' the failure happened before Open completed.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table DitronFP600Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' A failure of this statement after DitronFP600Temp was created leaves the pair
            ' incomplete. A later call will not repair it, because the probe now succeeds.
            sql2 = "create table StoricoTempDitronFP600 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the probe-and-create sequence to DitronProgressEJTemp and its
    ''' StoricoTempDitronProgressEJ companion. Each method builds, opens and disposes its own
    ''' connection rather than sharing one.
    ''' </summary>
    Private Sub TABDitronProgressEJ()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM DitronProgressEJTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            ' Conteggio only holds the count within this block and is not passed anywhere.
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            ' Column names and types must match what other code reads and writes in these tables.
            ' Changing them here only affects databases where the table does not exist yet.
            sql1 = "create table DitronProgressEJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempDitronProgressEJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ensures MicrelecHydraTemp and StoricoTempMicrelecHydra exist. Creation happens only when the
    ''' COUNT probe on MicrelecHydraTemp throws.
    ''' </summary>
    Private Sub TABMicrelecHydra()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM MicrelecHydraTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' A locked or unreadable database file makes this query throw too, and that is also
            ' handled by attempting creation.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' If Open itself failed in the Try block, it is attempted again here, and a second
            ' failure propagates out of the method.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table MicrelecHydraTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempMicrelecHydra (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for Texas3iRetailTemp and StoricoTempTexas3iRetail: an existing table of any
    ''' size leaves the schema unchanged, and a failing probe triggers both CREATE statements.
    ''' </summary>
    Private Sub TABTexas3iRetail()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM Texas3iRetailTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            ' A missing table never reaches this line, because ExecuteReader throws first.
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table Texas3iRetailTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' The StoricoTemp table gets its own ID counter, independent of the one in
            ' Texas3iRetailTemp.
            sql2 = "create table StoricoTempTexas3iRetail (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Probes MicrelecMi310Temp and, on failure, creates it along with StoricoTempMicrelecMi310,
    ''' closing and disposing the connection before returning.
    ''' </summary>
    Private Sub TABMicrelecMi310()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM MicrelecMi310Temp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' ExecuteReader runs the COUNT query. Running out of records is not the failure that
            ' triggers creation; only an exception is.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            ' NumeroScontrino is an int column and Prezzo a double; Jet maps these SQL type names
            ' to its Long and Double field types.
            sql1 = "create table MicrelecMi310Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempMicrelecMi310 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ensures the MCTOverTouchTemp and StoricoTempMCTOverTouch pair exists, using the shared
    ''' probe-then-create sequence.
    ''' </summary>
    Private Sub TABMCTOverTouch()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM MCTOverTouchTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' Every path that reaches Catch has already attempted Open once, whether or not that
            ' attempt succeeded.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table MCTOverTouchTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' Inviato is an integer column; what its values mean is decided by the code that fills
            ' it, not here.
            sql2 = "create table StoricoTempMCTOverTouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the probe-and-create sequence for MIAMIecr3iTemp and StoricoTempMIAMIecr3i. A call on a
    ''' database that already has MIAMIecr3iTemp only reads a count.
    ''' </summary>
    Private Sub TABMIAMIecr3i()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM MIAMIecr3iTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            ' For a table with, say, 12 rows, dr(0) returns 12 and the method proceeds straight to
            ' closing the connection.
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table MIAMIecr3iTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            ' A CREATE on a table name that already exists throws. That can only happen here if
            ' the probe failed for a reason other than a missing table.
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempMIAMIecr3i (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ensures RCHTILLTemp and StoricoTempRCHTILL exist. Creation is triggered only when the COUNT
    ''' probe on RCHTILLTemp throws.
    ''' </summary>
    Private Sub TABRCHTILL()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM RCHTILLTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' The single-row COUNT result is consumed and the reader closed before the connection
            ' is closed.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table RCHTILLTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' Protocollo and CodEsito are 255-character text columns; longer values would be
            ' rejected by Jet on insert.
            sql2 = "create table StoricoTempRCHTILL (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Applies the probe-and-create sequence to MicrelecM110Temp and StoricoTempMicrelecM110. On
    ''' success or failure of the probe, the connection ends disposed.
    ''' </summary>
    Private Sub TABMicrelecM110()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM MicrelecM110Temp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' The usual missing-table case leaves the connection open from the Try block, so no
            ' reopen happens.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table MicrelecM110Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempMicrelecM110 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ensures RCHGlobeTemp and StoricoTempRCHGlobe exist. Like its siblings, it checks only the
    ''' first table and creates both together.
    ''' </summary>
    Private Sub TABRCHGlobe()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM RCHGlobeTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            ' When RCHGlobeTemp is present, this query succeeds and no DDL is run.
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table RCHGlobeTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            sql2 = "create table StoricoTempRCHGlobe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            ' If this CREATE succeeds, the Close below runs and Finally disposes an already closed
            ' connection, which is harmless.
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Probes DitronRS40EJTemp and, when the probe throws, creates it and StoricoTempDitronRS40EJ
    ''' with the same layouts as every other pair in this file.
    ''' </summary>
    Private Sub TABDitronRS40EJ()
        Dim con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim sql As String
            sql = "SELECT count(ID) FROM DitronRS40EJTemp"
            Dim cmd As New OleDbCommand(sql, con)
            Dim dr As OleDbDataReader
            Dim Conteggio As Object
            dr = cmd.ExecuteReader
            dr.Read()
            Conteggio = dr(0)
            dr.Close()
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Catch ex As Exception
            ' The Catch block runs regardless of the exception type, so the same creation path
            ' handles a missing table and any other probe failure.
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            Dim cmd1 As OleDbCommand
            Dim sql1 As String
            sql1 = "create table DitronRS40EJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            cmd1 = New OleDbCommand(sql1, con)
            Dim da1 As OleDbDataAdapter
            da1 = cmd1.ExecuteScalar
            Dim cmd2 As OleDbCommand
            Dim sql2 As String
            ' As in the other methods, a failure here propagates to the caller after Finally
            ' disposes the connection, with DitronRS40EJTemp already created.
            sql2 = "create table StoricoTempDitronRS40EJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            cmd2 = New OleDbCommand(sql2, con)
            Dim da2 As OleDbDataAdapter
            da2 = cmd2.ExecuteScalar
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        Finally
            con.Dispose()
        End Try
    End Sub
End Class
