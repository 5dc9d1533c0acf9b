' Imports semicolon-separated export files into the Access database through OleDb and turns their
' lines into receipts. Each import first empties a staging table. A TravasaInDatabase method then
' copies every accepted line of the file into that table. A CaricaFileDaNettuna method groups the
' staged rows by date and receipt number and calls InserisciScontrinodaFile once per receipt. All
' methods share the form-level objConnection, opening it when closed and closing it when done, and
' an import ends by showing and resetting the totals counters and stopping Timer3.
Imports System.IO
Imports System
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TextBox
Imports System.ServiceModel
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO.Compression
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Staged import for the 700 variant: clears Nettuna700Temp, fills it from percorsofile, then
    ''' walks it one date and one receipt number at a time. For each receipt it reads one staged row
    ''' plus the sum of Prezzo over all its rows, so several lines of one receipt become a single
    ''' InserisciScontrinodaFile call carrying the total.
    ''' </summary>
    Private Sub CaricaFileDaNettuna700(ByVal percorsofile As String)

        ' Incremented once per receipt handed to InserisciScontrinodaFile.
        Dim jj As Integer = 0
        ' Holds "SI" or "NO" to decide whether the current receipt is forwarded; it goes back to
        ' "NO" after each forward.
        Dim ScontrinoGiaPresente As String = "NO"
        Dim Dispositivo As String = ""
        Dim CodiceFiscale As String = ""

        Dim Data As Date = Date.Today
        Dim Ora As String = ""
        Dim NumeroScontrino As String = ""

        Dim PrezzoTarget As String = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The staging table is emptied first so only the lines of the file being imported are
        ' grouped below; rows left from an earlier import would otherwise be forwarded again.
        Dim sqlNettunaDelete As String = "DELETE * FROM Nettuna700Temp"
        Dim cmdNettunaDelete As OleDbCommand
        cmdNettunaDelete = New OleDbCommand(sqlNettunaDelete, objConnection)
        Dim readerNettunaDelete As OleDbDataAdapter

        readerNettunaDelete = cmdNettunaDelete.ExecuteScalar

        ' Closed here because TravasaInDatabaseNettuna700 opens the connection itself and closes
        ' it in its Finally, so it is reopened afterwards for the queries below.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TravasaInDatabaseNettuna700(percorsofile)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The count of distinct dates fixes how many times the loop below calls Read on the
        ' matching SELECT Distinct, so both queries must select the same set.
        Dim sqlNettunaCount As String = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna700Temp)"
        Dim cmdNettunaCount As OleDbCommand
        cmdNettunaCount = New OleDbCommand(sqlNettunaCount, objConnection)
        Dim readerNettunaCount As OleDbDataReader
        readerNettunaCount = cmdNettunaCount.ExecuteReader

        readerNettunaCount.Read()

        Dim quantiGiorniNettuna300 As Integer = readerNettunaCount(0)
        readerNettunaCount.Close()


        If quantiGiorniNettuna300 > 0 Then
            Dim sqlNettunaDate As String = "SELECT Distinct(Data) FROM Nettuna700Temp"
            Dim cmdNettunaDate As OleDbCommand
            cmdNettunaDate = New OleDbCommand(sqlNettunaDate, objConnection)
            Dim readerNettunaDate As OleDbDataReader


            readerNettunaDate = cmdNettunaDate.ExecuteReader

            Dim DataCorrenteNettuna300 As Date
            Dim StringaDataCorrenteNettuna300 As String

            For ch As Integer = 0 To quantiGiorniNettuna300 - 1
                readerNettunaDate.Read()

                DataCorrenteNettuna300 = readerNettunaDate(0)
                ' Access date literals between # are read month first, so the date is rebuilt as
                ' month/day/year; day 5 of month 3 becomes "3/5/" followed by the year.
                StringaDataCorrenteNettuna300 = DataCorrenteNettuna300.Month & "/" & DataCorrenteNettuna300.Day & "/" & DataCorrenteNettuna300.Year
                ' Counts the distinct receipt numbers of this date; zero skips the inner loop.
                Dim sqlNettunaNumero As String = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna700Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "#)"
                Dim cmdNettunaNumero As OleDbCommand
                cmdNettunaNumero = New OleDbCommand(sqlNettunaNumero, objConnection)
                Dim readerNettunaNumero As OleDbDataReader
                readerNettunaNumero = cmdNettunaNumero.ExecuteReader

                readerNettunaNumero.Read()

                Dim quantiScontriniNettuna300 As Integer = readerNettunaNumero(0)
                readerNettunaNumero.Close()

                If quantiScontriniNettuna300 > 0 Then
                    ' Receipt numbers go unquoted into the queries below, matching the numeric
                    ' NumeroScontrino values written by TravasaInDatabaseNettuna700.
                    Dim sqlNettunaInsert As String = "SELECT Distinct(NumeroScontrino) FROM Nettuna700Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "#"
                    Dim cmdNettunaInsert As OleDbCommand
                    cmdNettunaInsert = New OleDbCommand(sqlNettunaInsert, objConnection)
                    Dim readerNettunaInsert As OleDbDataReader
                    readerNettunaInsert = cmdNettunaInsert.ExecuteReader
                    ' The date and receipt readers stay open while the per-receipt commands run on
                    ' the same connection.
                    For EL As Integer = 0 To quantiScontriniNettuna300 - 1

                        readerNettunaInsert.Read()

                        Try

                            ' Cleared first so that a failure anywhere in the Try leaves it empty
                            ' and the receipt is skipped.
                            NumeroScontrino = ""
                            ' Only the first matching row is read, and its four columns are copied
                            ' into the locals by position, in the order they are listed in the
                            ' SELECT.
                            sqlNettunaInsert = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna700Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "# AND NumeroScontrino=" & readerNettunaInsert(0) & ""

                            Dim command As OleDbCommand
                            Dim reader As OleDbDataReader

                            command = New OleDbCommand(sqlNettunaInsert, objConnection)
                            reader = command.ExecuteReader
                            ' If no row matches, Read returns False and the indexed access below
                            ' throws, which the Catch turns into a skipped receipt.
                            reader.Read()
                            ' A DBNull column also throws when assigned to a String, ending in the
                            ' same Catch.
                            NumeroScontrino = reader(0)
                            Dispositivo = reader(1)
                            Ora = reader(2)
                            CodiceFiscale = reader(3)
                            reader.Close()


                            PrezzoTarget = ""

                            ' Totals Prezzo over every staged line of this date and receipt. For
                            ' example, lines of 2 and 1.5 give 3.5. A null sum throws on the
                            ' assignment to PrezzoTarget and skips the receipt.
                            sqlNettunaInsert = "SELECT SUM(Prezzo) FROM Nettuna700Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "# AND NumeroScontrino=" & readerNettunaInsert(0) & ""

                            Dim commandPrezzo As OleDbCommand
                            Dim readerPrezzo As OleDbDataReader

                            commandPrezzo = New OleDbCommand(sqlNettunaInsert, objConnection)
                            readerPrezzo = commandPrezzo.ExecuteReader
                            readerPrezzo.Read()
                            PrezzoTarget = readerPrezzo(0)
                            readerPrezzo.Close()


                        Catch ex As Exception
                            ' Any error in the two lookups lands here, and the empty number marks
                            ' the receipt as not to be forwarded.
                            NumeroScontrino = ""
                        End Try

                        ' A receipt is forwarded only when NumeroScontrino was filled, which
                        ' happens only when both lookups succeeded.
                        ScontrinoGiaPresente = "SI"

                        If NumeroScontrino = "" Then
                            ScontrinoGiaPresente = "NO"
                        End If


                        If ScontrinoGiaPresente = "SI" Then
                            jj = jj + 1
                            ' One call per date and receipt number pair. Ora carries the value
                            ' read from the third selected column.
                            InserisciScontrinodaFile(Dispositivo, CodiceFiscale, NumeroScontrino, PrezzoTarget, Ora)
                            ' Reset so values of one receipt cannot carry into the next call.
                            Dispositivo = ""
                            CodiceFiscale = ""
                            PrezzoTarget = ""
                            ScontrinoGiaPresente = "NO"
                        End If

                    Next
                    readerNettunaInsert.Close()
                End If
            Next
            readerNettunaDate.Close()
        End If

        ' Both reader loops are closed by now, so the shared connection can be released.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Set to the progress bar maximum here and set back to zero a few lines below, after the
        ' summary.
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' The three counters are shown as they stand; this method itself never increments them.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 700 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)


        ' Counters are zeroed so the next import starts from zero.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        ' Timer3 is stopped only after the import and the summary have finished.
        Timer3.Stop()



    End Sub
    ''' <summary>
    ''' Same steps as CaricaFileDaNettuna700, but on Nettuna300Temp filled by
    ''' TravasaInDatabaseNettuna300; only the table names and the summary text differ.
    ''' </summary>
    Private Sub CaricaFileDaNettuna300(ByVal percorsofile As String)

        Dim jj As Integer = 0
        Dim ScontrinoGiaPresente As String = "NO"
        Dim Dispositivo As String = ""
        Dim CodiceFiscale As String = ""

        Dim Data As Date = Date.Today
        Dim Ora As String = ""
        Dim NumeroScontrino As String = ""

        Dim PrezzoTarget As String = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Emptied before filling so that only this file's lines are grouped.
        Dim sqlNettunaDelete As String = "DELETE * FROM Nettuna300Temp"
        Dim cmdNettunaDelete As OleDbCommand
        cmdNettunaDelete = New OleDbCommand(sqlNettunaDelete, objConnection)
        Dim readerNettunaDelete As OleDbDataAdapter

        readerNettunaDelete = cmdNettunaDelete.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The fill opens and closes the shared connection itself, hence the close before and the
        ' reopen after.
        TravasaInDatabaseNettuna300(percorsofile)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlNettunaCount As String = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna300Temp)"
        Dim cmdNettunaCount As OleDbCommand
        cmdNettunaCount = New OleDbCommand(sqlNettunaCount, objConnection)
        Dim readerNettunaCount As OleDbDataReader
        readerNettunaCount = cmdNettunaCount.ExecuteReader

        readerNettunaCount.Read()

        Dim quantiGiorniNettuna300 As Integer = readerNettunaCount(0)
        readerNettunaCount.Close()


        If quantiGiorniNettuna300 > 0 Then
            Dim sqlNettunaDate As String = "SELECT Distinct(Data) FROM Nettuna300Temp"
            Dim cmdNettunaDate As OleDbCommand
            cmdNettunaDate = New OleDbCommand(sqlNettunaDate, objConnection)
            Dim readerNettunaDate As OleDbDataReader


            readerNettunaDate = cmdNettunaDate.ExecuteReader

            Dim DataCorrenteNettuna300 As Date
            Dim StringaDataCorrenteNettuna300 As String

            For ch As Integer = 0 To quantiGiorniNettuna300 - 1
                readerNettunaDate.Read()

                DataCorrenteNettuna300 = readerNettunaDate(0)
                ' Same month/day/year literal rule as in the 700 import.
                StringaDataCorrenteNettuna300 = DataCorrenteNettuna300.Month & "/" & DataCorrenteNettuna300.Day & "/" & DataCorrenteNettuna300.Year
                Dim sqlNettunaNumero As String = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna300Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "#)"
                Dim cmdNettunaNumero As OleDbCommand
                cmdNettunaNumero = New OleDbCommand(sqlNettunaNumero, objConnection)
                Dim readerNettunaNumero As OleDbDataReader
                readerNettunaNumero = cmdNettunaNumero.ExecuteReader

                readerNettunaNumero.Read()

                Dim quantiScontriniNettuna300 As Integer = readerNettunaNumero(0)
                readerNettunaNumero.Close()

                If quantiScontriniNettuna300 > 0 Then
                    Dim sqlNettunaInsert As String = "SELECT Distinct(NumeroScontrino) FROM Nettuna300Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "#"
                    Dim cmdNettunaInsert As OleDbCommand
                    cmdNettunaInsert = New OleDbCommand(sqlNettunaInsert, objConnection)
                    Dim readerNettunaInsert As OleDbDataReader
                    readerNettunaInsert = cmdNettunaInsert.ExecuteReader
                    For EL As Integer = 0 To quantiScontriniNettuna300 - 1

                        readerNettunaInsert.Read()

                        Try

                            NumeroScontrino = ""
                            ' First matching row only, copied by position; a missing row or null
                            ' column throws into the Catch.
                            sqlNettunaInsert = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna300Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "# AND NumeroScontrino=" & readerNettunaInsert(0) & ""

                            Dim command As OleDbCommand
                            Dim reader As OleDbDataReader

                            command = New OleDbCommand(sqlNettunaInsert, objConnection)
                            reader = command.ExecuteReader
                            reader.Read()
                            NumeroScontrino = reader(0)
                            Dispositivo = reader(1)
                            Ora = reader(2)
                            CodiceFiscale = reader(3)
                            reader.Close()


                            PrezzoTarget = ""

                            ' Sums Prezzo across the receipt's lines; a null sum skips the
                            ' receipt.
                            sqlNettunaInsert = "SELECT SUM(Prezzo) FROM Nettuna300Temp WHERE Data=#" & StringaDataCorrenteNettuna300 & "# AND NumeroScontrino=" & readerNettunaInsert(0) & ""

                            Dim commandPrezzo As OleDbCommand
                            Dim readerPrezzo As OleDbDataReader

                            commandPrezzo = New OleDbCommand(sqlNettunaInsert, objConnection)
                            readerPrezzo = commandPrezzo.ExecuteReader
                            readerPrezzo.Read()
                            PrezzoTarget = readerPrezzo(0)
                            readerPrezzo.Close()


                        Catch ex As Exception
                            NumeroScontrino = ""
                        End Try

                        ' Forwarded only if both lookups succeeded and left NumeroScontrino
                        ' filled.
                        ScontrinoGiaPresente = "SI"

                        If NumeroScontrino = "" Then
                            ScontrinoGiaPresente = "NO"
                        End If


                        If ScontrinoGiaPresente = "SI" Then
                            jj = jj + 1
                            ' One call per date and receipt pair, with locals reset right after.
                            InserisciScontrinodaFile(Dispositivo, CodiceFiscale, NumeroScontrino, PrezzoTarget, Ora)
                            Dispositivo = ""
                            CodiceFiscale = ""
                            PrezzoTarget = ""
                            ScontrinoGiaPresente = "NO"
                        End If

                    Next
                    readerNettunaInsert.Close()
                End If
            Next
            readerNettunaDate.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' Same summary as the 700 import, with the counters as left by InserisciScontrinodaFile.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 300 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)


        ' Counters are zeroed for the next import.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Reads the file line by line with FileOpen and LineInput and inserts each accepted line as
    ''' one row of Nettuna300Temp. A line is accepted only with at least seven semicolon-separated
    ''' fields where fields 0, 1 and 6 are numeric; other lines are skipped silently. Conversion or
    ''' database errors propagate to the caller after the Finally closes both the connection and the
    ''' file.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna300(ByVal percorsofile As String)

        ' FreeFile gives an unused file number, which FileClose in the Finally releases.
        Dim FileNumber As Integer = FreeFile()

        Dim Dispositivo As String = ""
        Dim Prezzo As String = ""
        Dim CodiceFiscale As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim Numeroscontrino As Integer = 0

        Dim Quantita As Integer = 0

        'Apro File
        FileOpen(FileNumber, percorsofile, OpenMode.Input)
        ' The file is opened before the Try, so a failing FileOpen leaves nothing to close.
        Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(FileNumber)

            'Lettura riga
            Dim FileReadText As String = LineInput(FileNumber).ToString

            Dim items() As String = FileReadText.Split(New [Char]() {";"c})

            ' AndAlso checks the field count first, so indexes up to 6 exist before IsNumeric
            ' reads them.
            If items.Count > 6 AndAlso (IsNumeric(items(1)) And IsNumeric(items(0)) And IsNumeric(items(6))) Then

                ' Keeps the last three characters of field 0, so "0012345" gives "345". A numeric
                ' field shorter than three characters makes Substring throw.
                Dispositivo = items(0).ToString.Substring(items(0).Length - 3, 3)

                ' Dots become commas in the price text, so "12.50" is stored as "12,50".
                Prezzo = items(1).Replace(".", ",")
                CodiceFiscale = items(3)
                ' Fields 4 and 5 are converted to Date using the current culture, and a value that
                ' does not convert throws and ends the fill. Field 2 is not read.
                Data = items(4)
                Ora = items(5)
                Numeroscontrino = items(6)

                ' The date is written as a month/day/year literal, the same form the grouping
                ' queries compare Data against. CodiceFiscale is the only bound value; OleDb binds
                ' parameters by position to the single ?, so the parameter name plays no part.
                Dim sqlNettuna As String = "INSERT INTO Nettuna300Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & Numeroscontrino & ")"
                Dim cmdNettuna As OleDbCommand
                cmdNettuna = New OleDbCommand(sqlNettuna, objConnection)
                cmdNettuna.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscale)
                Dim readerNettuna As OleDbDataAdapter

                ' ExecuteScalar runs the INSERT, which returns no row.
                readerNettuna = cmdNettuna.ExecuteScalar

            End If



        Loop

        Finally
        ' Runs on success and on error, closing the connection and then the file.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(FileNumber)
        End Try


    End Sub
    ''' <summary>
    ''' Same line parsing and insert as TravasaInDatabaseNettuna300, writing to Nettuna700Temp for
    ''' CaricaFileDaNettuna700.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna700(ByVal percorsofile As String)

        Dim FileNumber As Integer = FreeFile()

        Dim Dispositivo As String = ""
        Dim Prezzo As String = ""
        Dim CodiceFiscale As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim Numeroscontrino As Integer = 0

        Dim Quantita As Integer = 0

        'Apro File
        FileOpen(FileNumber, percorsofile, OpenMode.Input)
        Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(FileNumber)

            'Lettura riga
            Dim FileReadText As String = LineInput(FileNumber).ToString

            Dim items() As String = FileReadText.Split(New [Char]() {";"c})

            ' Lines need seven or more fields with fields 0, 1 and 6 numeric; others are skipped.
            If items.Count > 6 AndAlso (IsNumeric(items(1)) And IsNumeric(items(0)) And IsNumeric(items(6))) Then

                ' Last three characters of field 0; shorter values throw.
                Dispositivo = items(0).ToString.Substring(items(0).Length - 3, 3)

                Prezzo = items(1).Replace(".", ",")
                CodiceFiscale = items(3)
                Data = items(4)
                Ora = items(5)
                Numeroscontrino = items(6)

                ' The date goes in as a month/day/year literal; CodiceFiscale is bound to the
                ' single positional ?.
                Dim sqlNettuna As String = "INSERT INTO Nettuna700Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & Numeroscontrino & ")"
                Dim cmdNettuna As OleDbCommand
                cmdNettuna = New OleDbCommand(sqlNettuna, objConnection)
                cmdNettuna.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscale)
                Dim readerNettuna As OleDbDataAdapter

                readerNettuna = cmdNettuna.ExecuteScalar

            End If



        Loop

        Finally
        ' The connection and file are released even when a line throws.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(FileNumber)
        End Try

    End Sub
    ''' <summary>
    ''' Same line parsing and insert, writing to Nettuna3000Temp.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna3000(ByVal percorsofile As String)

        Dim FileNumber As Integer = FreeFile()

        Dim Dispositivo As String = ""
        Dim Prezzo As String = ""
        Dim CodiceFiscale As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim Numeroscontrino As Integer = 0

        Dim Quantita As Integer = 0

        'Apro File
        FileOpen(FileNumber, percorsofile, OpenMode.Input)
        Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(FileNumber)

            'Lettura riga
            Dim FileReadText As String = LineInput(FileNumber).ToString

            Dim items() As String = FileReadText.Split(New [Char]() {";"c})

            ' Same acceptance rule: at least seven fields, with fields 0, 1 and 6 numeric.
            If items.Count > 6 AndAlso (IsNumeric(items(1)) And IsNumeric(items(0)) And IsNumeric(items(6))) Then

                Dispositivo = items(0).ToString.Substring(items(0).Length - 3, 3)

                Prezzo = items(1).Replace(".", ",")
                CodiceFiscale = items(3)
                Data = items(4)
                Ora = items(5)
                Numeroscontrino = items(6)

                ' Same literal and parameter layout as the other fills, into Nettuna3000Temp.
                Dim sqlNettuna As String = "INSERT INTO Nettuna3000Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & Numeroscontrino & ")"
                Dim cmdNettuna As OleDbCommand
                cmdNettuna = New OleDbCommand(sqlNettuna, objConnection)
                cmdNettuna.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscale)
                Dim readerNettuna As OleDbDataAdapter

                readerNettuna = cmdNettuna.ExecuteScalar

            End If



        Loop

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(FileNumber)
        End Try

    End Sub
    ''' <summary>
    ''' Same line parsing and insert, writing to Nettuna7000Temp.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna7000(ByVal percorsofile As String)

        Dim FileNumber As Integer = FreeFile()

        Dim Dispositivo As String = ""
        Dim Prezzo As String = ""
        Dim CodiceFiscale As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim Numeroscontrino As Integer = 0

        Dim Quantita As Integer = 0

        'Apro File
        FileOpen(FileNumber, percorsofile, OpenMode.Input)
        Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(FileNumber)

            'Lettura riga
            Dim FileReadText As String = LineInput(FileNumber).ToString

            Dim items() As String = FileReadText.Split(New [Char]() {";"c})

            ' Same acceptance rule as the other fills.
            If items.Count > 6 AndAlso (IsNumeric(items(1)) And IsNumeric(items(0)) And IsNumeric(items(6))) Then

                Dispositivo = items(0).ToString.Substring(items(0).Length - 3, 3)

                Prezzo = items(1).Replace(".", ",")
                CodiceFiscale = items(3)
                Data = items(4)
                Ora = items(5)
                Numeroscontrino = items(6)

                ' Same literal and parameter layout, into Nettuna7000Temp.
                Dim sqlNettuna As String = "INSERT INTO Nettuna7000Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & Numeroscontrino & ")"
                Dim cmdNettuna As OleDbCommand
                cmdNettuna = New OleDbCommand(sqlNettuna, objConnection)
                cmdNettuna.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscale)
                Dim readerNettuna As OleDbDataAdapter

                readerNettuna = cmdNettuna.ExecuteScalar

            End If



        Loop

        Finally
        ' The connection and file are closed whether the loop ended normally or by an exception.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(FileNumber)
        End Try

    End Sub

End Class
