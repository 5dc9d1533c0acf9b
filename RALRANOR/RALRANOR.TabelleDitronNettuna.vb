' Makes sure the Access database Database.mdb in the application's startup folder has the tables
' and columns that other code reads, and creates whatever is missing. Every method opens its own
' Jet 4.0 OLE DB connection and runs a count query against one table or column. Any exception from
' that probe sends control to the Catch block, which runs CREATE TABLE or ALTER TABLE statements.
' Most methods pair a device Temp table with a StoricoTemp history table. The methods share no
' state, and none of them needs a table that another one creates.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits Form

    ''' <summary>
    ''' Makes sure Nettuna300Temp and StoricoTempNettuna300 exist. The count stored in S is never
    ''' read afterwards; the only thing that matters is whether the probe query throws.
    ''' </summary>
    Private Sub TABNettuna300()
        ' A new connection is built on every call, so no connection is shared between the methods
        ' of this class. Each method opens and closes its own.
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            ' A connection that was just constructed is always Closed, so this Open runs every
            ' time. If Open itself fails, that failure also lands in the Catch below.
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' count(ID) throws when the table does not exist, and also when it exists without an
            ' ID column. An empty table still returns one row holding 0, so it counts as present
            ' and nothing is created.
            Query = "SELECT count(ID) FROM Nettuna300Temp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            ' On the success path the connection is closed here and then disposed in Finally.
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            ' When the probe query threw, the connection is still open from the Try block, so this
            ' check skips the reopen and reuses it. It opens again only when the original failure
            ' came from Open.
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' Temp table layout shared by most of the device tables in this file. COUNTER is Jet's
            ' auto-increment type and becomes the primary key. Data and Ora are two separate Date
            ' columns.
            Query = "create table Nettuna300Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            ' Only the Temp table is probed, so this table is created only together with it. If it
            ' already exists while the Temp table is missing, this CREATE throws out of the Catch,
            ' after the Finally has released the connection.
            Query = "create table StoricoTempNettuna300 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ' Finally disposes the connection on every path, including the case where a CREATE
            ' inside the Catch throws and the exception leaves the method.
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure DitronProgressTemp and StoricoTempDitronProgress exist, using the same
    ''' probe-then-create flow as TABNettuna300.
    ''' </summary>
    Private Sub TABDitronProgress()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' Only the Temp table is probed. Whether the history table exists is inferred from
            ' that result and never checked directly.
            Query = "SELECT count(ID) FROM DitronProgressTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table DitronProgressTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            ' History layout used by every StoricoTemp table in this file. It holds CodiceFiscale,
            ' NumeroDocumento, NumeroDispositivo, DataEmissione, a Double TotaleLMN, an Int
            ' Inviato, DataOperazione, and the Protocollo and CodEsito text fields.
            Query = "create table StoricoTempDitronProgress (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure DitronMI320EJTemp and StoricoTempDitronMI320EJ exist.
    ''' </summary>
    Private Sub TABDitronMI320EJ()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe is against DitronMI320EJTemp. A missing table makes ExecuteReader throw
            ' before Read is reached.
            Query = "SELECT count(ID) FROM DitronMI320EJTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' The two CREATE statements run without a transaction. If the second one fails, the
            ' Temp table stays created, the next probe succeeds, and this method never creates the
            ' history table.
            Query = "create table DitronMI320EJTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempDitronMI320EJ (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure MCTOverGlobeTemp and StoricoTempMCTOverGlobe exist, with the same flow and
    ''' layouts as the other device pairs.
    ''' </summary>
    Private Sub TABMCTOverGlobe()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe on MCTOverGlobeTemp decides whether both CREATE statements below run.
            Query = "SELECT count(ID) FROM MCTOverGlobeTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table MCTOverGlobeTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempMCTOverGlobe (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure KUBEFTemp and StoricoTempKUBEF exist. These table names are the ones used here,
    ''' not the method's own name.
    ''' </summary>
    Private Sub TABCustomKUBEF()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe targets KUBEFTemp; that table and its history partner are created only in
            ' the Catch.
            Query = "SELECT count(ID) FROM KUBEFTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table KUBEFTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempKUBEF (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' TabFix2 works only as a marker. When the probe finds it missing, TabFix2 is created and a
    ''' one-time relinking of SistemaTSGestione rows follows in the same Catch. On later calls the
    ''' probe succeeds and nothing else runs. This method never writes rows into TabFix2.
    ''' </summary>
    Private Sub FixVenditeGestione()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' A successful count here means the relinking below has already been attempted once.
            Query = "SELECT count(ID) FROM TabFix2"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            ' Any exception from the relinking below is not handled here; it propagates to the
            ' caller.
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' The marker is created before the relinking runs. If the relinking fails partway,
            ' TabFix2 already exists, so the next call skips the work that was not done.
            Query = "create table TabFix2 (ID COUNTER primary key, Descrizione text(255), Numero int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            ' This count decides how many times the loop calls Read on the second reader. Both
            ' queries use the same WHERE clause, so the count and the row set agree.
            Query = "SELECT Count(*) FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
            CMD = New OleDbCommand(Query, ConnString)
            Dim myReader As OleDbDataReader
            myReader = CMD.ExecuteReader()
            myReader.Read()
            Dim Conteggio As Integer
            Conteggio = myReader(0)
            myReader.Close()

            ' With a count of 0, the row reader is never opened and only TabFix2 is created.
            If Conteggio > 0 Then
                Dim ID As Integer = 0
                Dim Codice As String = ""
                Dim Data As Date
                Dim myCommand2 As OleDbCommand
                Dim myReader2 As OleDbDataReader
                Dim IDLista As Integer
                IDLista = 0
                Query = "SELECT * FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
                myCommand2 = New OleDbCommand(Query, ConnString)
                myReader2 = myCommand2.ExecuteReader()
                ' Columns are read by position. Column 2 is the date-time and column 3 is the
                ' code, which is matched against TesseraSanitaria in the list lookup and against
                ' CodiceFiscale in the UPDATE.
                For n = 0 To Conteggio - 1
                    myReader2.Read()
                    ID = myReader2(0)
                    Data = myReader2(2)
                    Codice = myReader2(3)

                    ' OleDb binds ? placeholders by position, so the parameter names given below
                    ' are ignored. The order of the Add calls must match the order of the ? marks.
                    Query = "SELECT * FROM StoricoListaVendite WHERE TesseraSanitaria=? AND DataLista=?"
                    Dim myCMD3 As OleDbCommand
                    myCMD3 = New OleDbCommand(Query, ConnString)
                    myCMD3.Parameters.AddWithValue("@TesseraSanitaria", Codice)
                    ' Only the day part of Data is bound. For example, a value of 10:30 on some
                    ' day is sent as midnight of that day, so it matches only lists whose
                    ' DataLista holds no time part.
                    myCMD3.Parameters.Add("@DataLista", OleDbType.Date).Value = Data.Date
                    Dim myReader3 As OleDbDataReader
                    myReader3 = myCMD3.ExecuteReader()
                    ' The first matching list row is taken. If no list exists for that card and
                    ' day, IDLista stays 0 and the UPDATE below leaves those rows unlinked.
                    IDLista = 0
                    ' Column 1 of the first matching StoricoListaVendite row becomes the IDLista
                    ' value written into IDDocumento.
                    If myReader3.Read() Then IDLista = myReader3(1)
                    myReader3.Close()

                    ' IDLista is an Integer, so concatenating it keeps the SQL well formed, while
                    ' the code and date stay parameters. The UPDATE reaches every still-unlinked
                    ' row with that code and the same DataOperazione, not only the current row.
                    ' For example, if two rows share a code and an instant, the first pass links
                    ' both. The second pass then matches nothing, because IDDocumento is no longer
                    ' 0.
                    Query = "UPDATE SistemaTSGestione SET IDDocumento=" & IDLista & " WHERE IDDocumento=0 AND TipoDiOperazione='I' AND CodiceFiscale=? AND DataOperazione=?"
                    Dim myCMD2 As OleDbCommand
                    myCMD2 = New OleDbCommand(Query, ConnString)
                    myCMD2.Parameters.AddWithValue("@CodiceFiscale", Codice)
                    ' The full Data value, time included, is bound here. This differs from the
                    ' day-only value used in the list lookup.
                    myCMD2.Parameters.Add("@DataOperazione", OleDbType.Date).Value = Data
                    Dim adapter2 As OleDbDataAdapter
                    adapter2 = myCMD2.ExecuteScalar()
                Next
                ' myReader2 stays open during the whole loop, while the list lookups and UPDATEs
                ' run on the same connection. It is closed only once every counted row has been
                ' read.
                myReader2.Close()
            End If

            ' The connection is closed here after the repair, or after creating TabFix2 when there
            ' was nothing to relink.
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure XMLMultiploTemp and StoricoTempXMLMultiplo exist, using the shared Temp and
    ''' history layouts.
    ''' </summary>
    Private Sub TABXMLMultiplo()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe on XMLMultiploTemp works the same way as the other count probes in this
            ' class.
            Query = "SELECT count(ID) FROM XMLMultiploTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table XMLMultiploTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempXMLMultiplo (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure DitronQuadraTemp and StoricoTempDitronQuadra exist.
    ''' </summary>
    Private Sub TABDitronQuadra()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' Only DitronQuadraTemp is probed; its history table is created together with it.
            Query = "SELECT count(ID) FROM DitronQuadraTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table DitronQuadraTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempDitronQuadra (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure DitronNessoTemp and StoricoTempDitronNesso exist.
    ''' </summary>
    Private Sub TABDitronNesso()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe on DitronNessoTemp decides whether both tables are created.
            Query = "SELECT count(ID) FROM DitronNessoTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table DitronNessoTemp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempDitronNesso (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ixvero has only the history table. The probe checks that table itself, so a missing table
    ''' is always created here and never collides with an existing one.
    ''' </summary>
    Private Sub TABIxvero()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            Query = "SELECT count(ID) FROM StoricoTempIxvero"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' This is the only CREATE in this method, so there is no Temp table for this device.
            ' After it succeeds, the probe above passes on every later call.
            Query = "create table StoricoTempIxvero (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure Nettuna700Temp and StoricoTempNettuna700 exist, in the same form as the
    ''' Nettuna300 pair.
    ''' </summary>
    Private Sub TABNettuna700()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' The probe targets Nettuna700Temp; the history table is created only alongside it.
            Query = "SELECT count(ID) FROM Nettuna700Temp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            Query = "create table Nettuna700Temp (ID COUNTER primary key, Dispositivo text(255), Prezzo double, CodiceFiscale text(255), Data Date, Ora Date, NumeroScontrino int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempNettuna700 (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure BigIITouchTemp and StoricoTempBigIITouch exist. The flow is the same, but the
    ''' Temp table has its own layout.
    ''' </summary>
    Private Sub TABBigIITouch()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            Query = "SELECT count(ID) FROM BigIITouchTemp"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' Instead of Dispositivo, Prezzo and CodiceFiscale, this Temp table stores Battuta
            ' text with NumeroScontrino, NumeroBattuta and NumeroChiusur integers. The history
            ' table below keeps the shared layout.
            Query = "create table BigIITouchTemp (ID COUNTER primary key, Battuta text(255), NumeroScontrino int, NumeroBattuta int, Data Date, Ora Date, NumeroChiusur int)"
            Dim CMD = New OleDbCommand(Query, ConnString)
            Dim adapter As OleDbDataAdapter
            adapter = CMD.ExecuteScalar()

            Query = "create table StoricoTempBigIITouch (ID COUNTER primary key, CodiceFiscale text(255), NumeroDocumento text(255), NumeroDispositivo text(255), DataEmissione Date, TotaleLMN Double, Inviato Int, DataOperazione Date, Protocollo Text(255), CodEsito text(255))"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()

            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ConnString.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the CodER column to InvioDaXML when that column is missing. Unlike the other methods,
    ''' it alters an existing table instead of creating one.
    ''' </summary>
    Private Sub TABInvioDaXMLCodER()
        Dim ConnString = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Try
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim myCommand As OleDbCommand
            Dim myReader As OleDbDataReader
            Dim S As Object
            Dim Query As String
            ' count(CodER) throws when the column does not exist. It also throws when InvioDaXML
            ' itself is missing; in that case the ALTER below throws out of the Catch as well, and
            ' Finally still disposes the connection.
            Query = "SELECT count(CodER) FROM InvioDaXML"
            myCommand = New OleDbCommand(Query, ConnString)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            S = myReader(0)
            myReader.Close()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Catch ex As Exception
            If ConnString.State = ConnectionState.Closed Then
                ConnString.Open()
            End If
            Dim Query As String
            ' ADD COLUMN leaves every existing row Null in the new column until the UPDATE below
            ' runs.
            Query = "alter table InvioDaXML add column CodER text(255)"
            Dim CMD2 = New OleDbCommand(Query, ConnString)
            Dim adapter2 As OleDbDataAdapter
            adapter2 = CMD2.ExecuteScalar()
            ' Sets every existing row to an empty string, so no Null is left in CodER after the
            ' column is added. Rows inserted later are not touched by this statement.
            Query = "UPDATE InvioDaXML SET CodER=''"
            Dim CMD3 = New OleDbCommand(Query, ConnString)
            CMD3.ExecuteScalar()
            If ConnString.State = ConnectionState.Open Then
                ConnString.Close()
            End If
        Finally
            ' The connection is disposed whether the column already existed, was added, or the
            ' ALTER failed.
            ConnString.Dispose()
        End Try
    End Sub
End Class
