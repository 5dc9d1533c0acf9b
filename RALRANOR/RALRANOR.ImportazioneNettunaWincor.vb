' Imports sales receipts from several sources, which are two temporary database tables, two
' cash-register text exports and a multi-document XML file, and hands each complete receipt to
' InserisciScontrinodaFile. The two Nettuna readers empty a temporary table and refill it through
' TravasaInDatabaseNettuna600 or TravasaInDatabaseNettunaJet. They then walk it by distinct date
' and distinct receipt number on the shared objConnection. The text and XML readers run a
' line-by-line state machine that collects fields until a receipt is complete. Every reader ends
' by showing the shared counters, zeroing them and stopping Timer3, whose tick copies
' ContatoreCassaTotale into ProgressBar1.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports System.Xml
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Threading
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties Nettuna600Temp, fills it from the given file and then groups its rows into receipts.
    ''' Each row is one line of a receipt, and the rows sharing a date and a receipt number form one
    ''' receipt. For each such group, the first row supplies the header fields, the rows' Prezzo
    ''' values are summed into the amount, and the result is passed to InserisciScontrinodaFile.
    ''' </summary>
    Private Sub CaricaFileDaNettuna600(ByVal percorsofile As String)

        Dim ContatoreInseritiLoc As Integer = 0

        Dim ScontrinoInserito As String = "NO"


        Dim LaCassa As String = ""
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Datascontrino As Date = Date.Today
        Dim Importo As String = ""

        Dim Query As String = ""
        Dim LoScontrino As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The table is emptied first so rows left by an earlier import are not grouped with the
        ' new file's rows.
        Query = "DELETE * FROM Nettuna600Temp"
        Dim Conta As New OleDbCommand(Query, objConnection)
        Dim DBAdapter As OleDb.OleDbDataAdapter = Conta.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        TravasaInDatabaseNettuna600(percorsofile)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The day count is read first because the loop below calls Read exactly that many times on
        ' the distinct-date reader.
        Query = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna600Temp)"
        Dim GGTrovate As New OleDbCommand(Query, objConnection)
        Dim GGTrovaterecord As OleDb.OleDbDataReader = GGTrovate.ExecuteReader
        GGTrovaterecord.Read()
        Dim IntGGTrovate As Integer = GGTrovaterecord.Item(0)
        GGTrovaterecord.Close()


        If IntGGTrovate > 0 Then

            Query = "SELECT Distinct(Data) FROM Nettuna600Temp"
            Dim GiorniTrovati As New OleDbCommand(Query, objConnection)
            Dim GiorniTrovatiRecord As OleDb.OleDbDataReader = GiorniTrovati.ExecuteReader
            For IntGG = 0 To IntGGTrovate - 1

                GiorniTrovatiRecord.Read()

                Dim DataDaPassare As Date = GiorniTrovatiRecord.Item(0)
                ' Jet date literals between # are read month first, so day 5 of month 2 becomes
                ' #2/5/year# whatever the machine's culture.
                Dim ddp As String = DataDaPassare.Month & "/" & DataDaPassare.Day & "/" & DataDaPassare.Year

                ' This count of distinct receipt numbers for the day bounds the inner loop, which
                ' reads the distinct-number reader that many times.
                Query = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna600Temp WHERE Data=#" & ddp & "#)"
                Dim TrovateVendite600 As New OleDbCommand(Query, objConnection)
                Dim TrovateVendite600Record As OleDb.OleDbDataReader = TrovateVendite600.ExecuteReader()
                TrovateVendite600Record.Read()
                Dim Tot600 As Integer = TrovateVendite600Record.Item(0)
                TrovateVendite600Record.Close()


                If Tot600 > 0 Then

                    Query = "SELECT Distinct(NumeroScontrino) FROM Nettuna600Temp WHERE Data=#" & ddp & "#"
                    Dim Articoli1216 As New OleDbCommand(Query, objConnection)
                    Dim record1216 As OleDb.OleDbDataReader = Articoli1216.ExecuteReader()
                    For i = 0 To Tot600 - 1

                        record1216.Read()
                        Dim record As OleDb.OleDbDataReader = Nothing
                        Dim record1 As OleDb.OleDbDataReader = Nothing
                        Try
                            LoScontrino = ""

                            ' OleDb binds ? placeholders by position, so the name given to
                            ' AddWithValue is ignored and only the order of the parameters
                            ' matters.
                            Query = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna600Temp WHERE Data=#" & ddp & "# AND NumeroScontrino=?"
                            Dim Articoli As New OleDbCommand(Query, objConnection)
                            Articoli.Parameters.AddWithValue("@NumeroScontrino", record1216.Item(0))
                            record = Articoli.ExecuteReader()
                            record.Read()

                            ' LoScontrino takes the Dispositivo column and LaCassa takes
                            ' CodiceFiscale, and they reach InserisciScontrinodaFile in that order
                            ' below.
                            LoScontrino = record.Item(0)
                            LaCassa = record.Item(1)
                            Datascontrino = record.Item(2)
                            NumeroScontrino = record.Item(3)
                            record.Close()

                            Importo = ""
                            ' The amount is the sum of Prezzo over every row of this receipt on
                            ' this day, so rows of 3,00 and 4,50 give 7,5 once the sum is
                            ' converted to a string in a comma-decimal culture.
                            Query = "SELECT SUM(Prezzo) FROM Nettuna600Temp WHERE Data=#" & ddp & "# AND NumeroScontrino=?"
                            Dim Articoli1 As New OleDbCommand(Query, objConnection)
                            Articoli1.Parameters.AddWithValue("@NumeroScontrino", record1216.Item(0))
                            record1 = Articoli1.ExecuteReader()
                            record1.Read()

                            Importo = record1.Item(0)

                            record1.Close()
                        Catch ex As Exception
                            ' Any failure in either query blanks LoScontrino, which also covers a
                            ' null column or null sum that cannot be converted, and so the receipt
                            ' is skipped. The open readers are closed so the next command on the
                            ' same connection can run.
                            LoScontrino = ""
                            If record IsNot Nothing AndAlso Not record.IsClosed Then record.Close()
                            If record1 IsNot Nothing AndAlso Not record1.IsClosed Then record1.Close()
                        End Try

                        ' A receipt is inserted only when a Dispositivo value was read, because an
                        ' empty LoScontrino turns the flag back to NO.
                        ScontrinoInserito = "SI"

                        If LoScontrino = "" Then
                            ScontrinoInserito = "NO"
                        End If

                        If ScontrinoInserito = "SI" Then

                            ContatoreInseritiLoc += 1

                            ' The first argument is the CodiceFiscale value and the third is the
                            ' Dispositivo value.
                            InserisciScontrinodaFile(LaCassa, NumeroScontrino, LoScontrino, Importo, Datascontrino)
                            LaCassa = ""
                            NumeroScontrino = ""
                            Importo = ""
                            ScontrinoInserito = "NO"
                        End If
                    Next
                    record1216.Close()

                End If
            Next

            GiorniTrovatiRecord.Close()


        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Setting the counter to the bar's maximum lets Timer3 ticks show a full bar while the
        ' modal message box is open, because the timer still ticks during that modal loop.
        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf _
               & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf _
               & "Totale Scontrini Già Inseriti da Nettuna 600 : " & ContatoreStoricoTempCassa, vbInformation)
        ' The shared counters are zeroed after the summary so the next import starts counting from
        ' zero.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Follows the same steps as CaricaFileDaNettuna600, using NettunaJetTemp filled by
    ''' TravasaInDatabaseNettunaJet. It groups rows by date and receipt number, takes the header
    ''' from the first row and sums Prezzo into the amount.
    ''' </summary>
    Private Sub CaricaFileDaNettunaJet(ByVal percorsofile As String)

        Dim ContatoreInseritiLoc As Integer = 0

        Dim ScontrinoInserito As String = "NO"

        Dim LaCassa As String = ""
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Datascontrino As Date = Date.Today
        Dim Importo As String = ""

        Dim Query As String = ""
        Dim LoScontrino As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Query = "DELETE * FROM NettunaJetTemp"
        Dim Conta As New OleDbCommand(Query, objConnection)
        Dim DBAdapter As OleDb.OleDbDataAdapter = Conta.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        TravasaInDatabaseNettunaJet(percorsofile)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Query = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM NettunaJetTemp)"
        Dim GGTrovate As New OleDbCommand(Query, objConnection)
        Dim GGTrovaterecord As OleDb.OleDbDataReader = GGTrovate.ExecuteReader
        GGTrovaterecord.Read()
        Dim IntGGTrovate As Integer = GGTrovaterecord.Item(0)
        GGTrovaterecord.Close()


        If IntGGTrovate > 0 Then

            Query = "SELECT Distinct(Data) FROM NettunaJetTemp"
            Dim GiorniTrovati As New OleDbCommand(Query, objConnection)
            Dim GiorniTrovatiRecord As OleDb.OleDbDataReader = GiorniTrovati.ExecuteReader
            For IntGG = 0 To IntGGTrovate - 1

                GiorniTrovatiRecord.Read()

                Dim DataDaPassare As Date = GiorniTrovatiRecord.Item(0)
                Dim ddp As String = DataDaPassare.Month & "/" & DataDaPassare.Day & "/" & DataDaPassare.Year

                ' The distinct-number count for each day bounds the number of Read calls made on
                ' record1216 below.
                Query = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM NettunaJetTemp WHERE Data=#" & ddp & "#)"
                Dim TrovateVendite600 As New OleDbCommand(Query, objConnection)
                Dim TrovateVendite600Record As OleDb.OleDbDataReader = TrovateVendite600.ExecuteReader()
                TrovateVendite600Record.Read()
                Dim Tot600 As Integer = TrovateVendite600Record.Item(0)
                TrovateVendite600Record.Close()


                If Tot600 > 0 Then

                    Query = "SELECT Distinct(NumeroScontrino) FROM NettunaJetTemp WHERE Data=#" & ddp & "#"
                    Dim Articoli1216 As New OleDbCommand(Query, objConnection)
                    Dim record1216 As OleDb.OleDbDataReader = Articoli1216.ExecuteReader()
                    For i = 0 To Tot600 - 1

                        record1216.Read()
                        Try
                            LoScontrino = ""

                            Query = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM NettunaJetTemp WHERE Data=#" & ddp & "# AND NumeroScontrino=?"
                            Dim Articoli As New OleDbCommand(Query, objConnection)
                            Articoli.Parameters.AddWithValue("@NumeroScontrino", record1216.Item(0))
                            Dim record As OleDb.OleDbDataReader = Articoli.ExecuteReader()
                            record.Read()

                            ' Dispositivo goes into LoScontrino and CodiceFiscale into LaCassa, as
                            ' in the Nettuna 600 import.
                            LoScontrino = record.Item(0)
                            LaCassa = record.Item(1)
                            Datascontrino = record.Item(2)
                            NumeroScontrino = record.Item(3)
                            record.Close()

                            Importo = ""
                            Query = "SELECT SUM(Prezzo) FROM NettunaJetTemp WHERE Data=#" & ddp & "# AND NumeroScontrino=?"
                            Dim Articoli1 As New OleDbCommand(Query, objConnection)
                            Articoli1.Parameters.AddWithValue("@NumeroScontrino", record1216.Item(0))
                            Dim record1 As OleDb.OleDbDataReader = Articoli1.ExecuteReader()
                            record1.Read()

                            Importo = record1.Item(0)

                            record1.Close()
                        Catch ex As Exception
                            ' On any failure the receipt is dropped by blanking LoScontrino, so
                            ' the flag check below skips it.
                            LoScontrino = ""
                        End Try

                        ScontrinoInserito = "SI"

                        If LoScontrino = "" Then
                            ScontrinoInserito = "NO"
                        End If

                        If ScontrinoInserito = "SI" Then

                            ContatoreInseritiLoc += 1

                            InserisciScontrinodaFile(LaCassa, NumeroScontrino, LoScontrino, Importo, Datascontrino)
                            LaCassa = ""
                            NumeroScontrino = ""
                            Importo = ""
                            ScontrinoInserito = "NO"
                        End If
                    Next
                    record1216.Close()

                End If
            Next

            GiorniTrovatiRecord.Close()


        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf _
               & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf _
               & "Totale Scontrini Già Inseriti da Nettuna Jet : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Parses a Chicago 3i text export line by line. The EURO header line opens a receipt. While a
    ''' receipt is open, the code collects the total, the date and receipt number, the fiscal code
    ''' and the register id, and it inserts the receipt once all four fields are non-empty.
    ''' </summary>
    Private Sub CaricaFileDaChicago3i(ByVal percorsofile As String)

        Dim ContatoreInseritiLoc As Integer = 0

        Dim ScontrinoInserito As String = "NO"

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Datascontrino As Date = Date.Today
        Dim La_Cassa As String = ""
        Dim Importo As String = ""

        Dim objReader As New System.IO.StreamReader(percorsofile)
        ' The Finally block closes the file reader even when a Substring or date conversion throws
        ' partway through.
        Try
        Dim strNextLine As String = ""
        Do
            strNextLine = objReader.ReadLine()
            If strNextLine IsNot Nothing Then


                ContatoreInseritiLoc += 1

                ' ScontrinoInserito means "inside a receipt" here. It is NO until a header line is
                ' seen and returns to NO after each insert.
                If ScontrinoInserito = "SI" Then

                    ' A header line seen inside a receipt clears the collected fields, so an
                    ' incomplete receipt is dropped when the next one begins.
                    If strNextLine.Contains("                  EURO") Then
                        CF = ""

                        NumeroScontrino = ""


                        La_Cassa = ""


                        Importo = ""
                    End If

                    If strNextLine.Contains("TOTALE EURO") Then
                        ' The label and every space are removed, so "TOTALE EURO    12,50" yields
                        ' "12,50".
                        Importo = strNextLine.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    ' The date line is identified by containing ":", "SF" and "-" and being longer
                    ' than 20 characters. Its first 10 characters are converted to a Date using
                    ' the current culture, and the four characters at index 20 become the receipt
                    ' number.
                    If strNextLine.Contains(":") And strNextLine.Contains("SF") And strNextLine.Contains("-") And strNextLine.Length > 20 Then
                        Datascontrino = strNextLine.Substring(0, 10)
                        NumeroScontrino = strNextLine.Substring(20, 4)
                    End If

                    If strNextLine.Contains("CODICE FISCALE CLIENTE") Then
                        ' The fiscal code sits on the line after its label, so one extra line is
                        ' consumed here. The label must not be the last line of the file.
                        strNextLine = objReader.ReadLine()
                        CF = strNextLine.Replace(" ", "")
                    End If

                    If strNextLine.Contains("IDT CR") Then
                        ' The three characters at index 16 of the IDT CR line give the register
                        ' id, so that line must be at least 19 characters long.
                        La_Cassa = strNextLine.Substring(16, 3)
                    End If

                    If NumeroScontrino <> "" And CF <> "" And La_Cassa <> "" And Importo <> "" Then
                        ' The fiscal code is passed first and the register id third.
                        InserisciScontrinodaFile(CF, NumeroScontrino, La_Cassa, Importo, Datascontrino)
                        CF = ""

                        NumeroScontrino = ""


                        La_Cassa = ""


                        Importo = ""
                        ScontrinoInserito = "NO"
                    End If
                Else
                    ' Outside a receipt only the header line is checked, so any text before the
                    ' first header is ignored.
                    If strNextLine.Contains("                  EURO") Then


                        ScontrinoInserito = "SI"
                    End If

                End If


            End If
        Loop Until strNextLine Is Nothing

        Finally
        objReader.Close()
        End Try


        ' No query runs in this method, and the shared connection is only closed here if some
        ' earlier code left it open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf _
               & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf _
               & "Totale Scontrini Già Inseriti da Chicago 3i : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Parses a Wincor Nixdorf Link export whose receipt fields may share a line. Line breaks are
    ''' first inserted before or after known markers, and the result is written to a temporary file
    ''' in the startup folder and read back line by line. The receipt is then assembled like the
    ''' Chicago 3i one, with "LK " lines opening a receipt.
    ''' </summary>
    Private Sub CaricaFileDaWINCORNIXDORFLINK(ByVal file1 As String)

        Dim ContatoreInseritiLoc As Integer = 0

        Dim ScontrinoInserito As String = "NO"

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Datascontrino As Date = Date.Today
        Dim La_Cassa As String = ""

        Dim Importo As String = ""

        Dim TESTO As String = ""
        Dim objreader2 As New System.IO.StreamReader(file1)
        TESTO = objreader2.ReadToEnd()
        objreader2.Close()

        ' Each Replace pushes a marker onto its own line so the checks below can match a single
        ' field per line. For example, "EURO" ends up alone on a line and each ",00" amount ends
        ' its line.
        TESTO = TESTO.Replace("<nowiki>", vbCrLf).Replace("</nowiki>", vbCrLf)
        TESTO = TESTO.Replace("LK ", vbCrLf & "LK ").Replace("EURO", vbCrLf & "EURO" & vbCrLf)
        TESTO = TESTO.Replace("SUBTOTALE", vbCrLf & "SUBTOTALE").Replace("RIPRISTINI", vbCrLf & "RIPRISTINI")
        TESTO = TESTO.Replace("TOT.", vbCrLf & "TOT.").Replace(",00", ",00" & vbCrLf)
        TESTO = TESTO.Replace("NUM.", vbCrLf & "NUM.").Replace(",00", ",00" & vbCrLf)

        ' The file is deleted first because AppendAllText would otherwise add to the previous
        ' run's text.
        If File.Exists(Application.StartupPath & "/fileTempWINCORNIXDORFLINK.txt") = True Then
            File.Delete(Application.StartupPath & "/fileTempWINCORNIXDORFLINK.txt")
        End If

        File.AppendAllText(Application.StartupPath & "/fileTempWINCORNIXDORFLINK.txt", TESTO)


        Dim objReader As New System.IO.StreamReader(Application.StartupPath & "/fileTempWINCORNIXDORFLINK.txt")
        Dim strNextLine As String = ""

        Dim Totale As String = ""
        Do
            strNextLine = objReader.ReadLine()
            If strNextLine IsNot Nothing Then


                ContatoreInseritiLoc += 1

                If ScontrinoInserito = "SI" Then

                    ' An LK line inside a receipt starts a new one. It takes the register id from
                    ' the three characters at index 8 and clears the other fields.
                    If strNextLine.Contains("LK") Then
                        La_Cassa = strNextLine.Substring(8, 3)

                        CF = ""

                        NumeroScontrino = ""

                        Totale = ""
                    End If

                    If strNextLine.Contains("TOTALE ") And Not strNextLine.Contains("SUB") Then
                        ' Remove(7, 2) drops the two characters right after "TOTALE ", and then
                        ' the label and all spaces are stripped, leaving the amount text. The line
                        ' must be longer than 8 characters.
                        Totale = strNextLine.Remove(7, 2).Replace("TOTALE ", "").Replace(" ", "")
                    End If

                    ' The date line contains "/", ":" and "N." but neither "DEL" nor "NUM.". The
                    ' four characters at index 17 are the receipt number, and the first 8
                    ' characters are converted to a Date in the current culture.
                    If strNextLine.Contains("/") And strNextLine.Contains(":") And strNextLine.Contains("N.") And Not strNextLine.Contains("DEL") And Not strNextLine.Contains("NUM.") Then
                        NumeroScontrino = strNextLine.Substring(17, 4)
                        Datascontrino = strNextLine.Substring(0, 8)

                    End If

                    If strNextLine.Contains("CF. ") Then
                        CF = strNextLine.Replace("CF. ", "")
                    End If


                    ' All four fields must be non-empty. The fiscal code is passed first and the
                    ' register id third, as in the Chicago 3i import.
                    If NumeroScontrino <> "" And CF <> "" And La_Cassa <> "" And Totale <> "" Then


                        InserisciScontrinodaFile(CF, NumeroScontrino, La_Cassa, Totale, Datascontrino)
                        CF = ""

                        NumeroScontrino = ""

                        La_Cassa = ""

                        Totale = ""
                        ScontrinoInserito = "NO"
                    End If
                Else
                    ' The opening LK line already supplies the register id, so a receipt can be
                    ' completed without another LK line.
                    If strNextLine.Contains("LK ") Then
                        La_Cassa = strNextLine.Substring(8, 3)


                        ScontrinoInserito = "SI"
                    End If

                End If


            End If
        Loop Until strNextLine Is Nothing

        objReader.Close()

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf _
               & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf _
               & "Totale Scontrini Già Inseriti da WINCOR NIXDORF LINK : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Adds a line break after chosen opening or closing tags of the spending-document XML. As a
    ''' result each value element such as importo, dataEmissione, numDocumento, dispositivo or
    ''' cfCittadino ends a line, and the line-based parser in CaricaFileDaXMLMultiplo can read one
    ''' value per line.
    ''' </summary>
    Private Function Sistemato01(ByVal Testo As String) As String


        Testo = Testo.Replace("</pIva>", "</pIva>" & vbCrLf)
        Testo = Testo.Replace("</dataEmissione>", "</dataEmissione>" & vbCrLf)
        Testo = Testo.Replace("<numDocumentoFiscale>", "<numDocumentoFiscale>" & vbCrLf)
        Testo = Testo.Replace("</dispositivo>", "</dispositivo>" & vbCrLf)
        Testo = Testo.Replace("</numDocumento>", "</numDocumento>" & vbCrLf)
        Testo = Testo.Replace("</idSpesa>", "</idSpesa>" & vbCrLf)
        Testo = Testo.Replace("<idSpesa>", "<idSpesa>" & vbCrLf)
        Testo = Testo.Replace("</dataPagamento>", "</dataPagamento>" & vbCrLf)
        Testo = Testo.Replace("</flagPagamentoAnticipato>", "</flagPagamentoAnticipato>" & vbCrLf)
        Testo = Testo.Replace("</flagOperazione>", "</flagOperazione>" & vbCrLf)
        Testo = Testo.Replace("</cfCittadino>", "</cfCittadino>" & vbCrLf)
        Testo = Testo.Replace("<voceSpesa>", "<voceSpesa>" & vbCrLf)
        Testo = Testo.Replace("</tipoSpesa>", "</tipoSpesa>" & vbCrLf)
        Testo = Testo.Replace("</importo>", "</importo>" & vbCrLf)
        Testo = Testo.Replace("<documentoSpesa>", "<documentoSpesa>" & vbCrLf)
        Testo = Testo.Replace("</documentoSpesa>", "</documentoSpesa>" & vbCrLf)

        Return Testo
    End Function

    ''' <summary>
    ''' Reads an XML file holding several documentoSpesa elements. It reflows the file with
    ''' Sistemato01 into a temporary file and parses that file line by line. Each document's importo
    ''' values are summed, and the document is inserted when its closing tag is reached with the
    ''' number, device, fiscal code and at least one amount present.
    ''' </summary>
    Private Sub CaricaFileDaXMLMultiplo(ByVal file1 As String)

        Dim ContatoreInseritiLoc As Integer = 0

        Dim ScontrinoInserito As String = "NO"


        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Datascontrino As Date = Date.Today
        Dim GG As String = ""
        Dim MM As String = ""
        Dim AA As String = ""

        Dim LaCassa As String = ""
        Dim Importo As String = ""

        Dim Importo_prima_di_sistemare As String = ""

        Dim strNextLine As String = ""
        Dim Testo_XML As String = ""
        Dim ImportotxT As String = ""

        Dim ImportoCalc As Double = 0

        Testo_XML = File.ReadAllText(file1)


        ' The temporary file is removed first because AppendAllText appends to any existing
        ' content.
        If File.Exists(Application.StartupPath & "\XMLMultiploTemp.txt") = True Then
            File.Delete(Application.StartupPath & "\XMLMultiploTemp.txt")
        End If


        File.AppendAllText(Application.StartupPath & "\XMLMultiploTemp.txt", Sistemato01(Testo_XML))

        Dim objReader2 As New System.IO.StreamReader(Application.StartupPath & "\XMLMultiploTemp.txt")
        strNextLine = ""
        Do
            strNextLine = objReader2.ReadLine()
            If strNextLine IsNot Nothing Then


                ContatoreInseritiLoc += 1

                If ScontrinoInserito = "SI" Then

                    ' A new opening tag inside a document clears the collected fields, so an
                    ' unfinished document does not leak values into the next one.
                    If strNextLine.Contains("<documentoSpesa>") Then
                        ScontrinoInserito = "SI"
                        CF = ""

                        NumeroScontrino = ""

                        LaCassa = ""


                        Importo_prima_di_sistemare = ""
                        ImportoCalc = 0
                    End If

                    If strNextLine.Contains("<importo>") Then
                        ' The dot is turned into a comma and multiplying by 1 forces a numeric
                        ' conversion in the current culture. With a comma-decimal culture, amounts
                        ' 10.50 and 2.00 add up to 12.5.
                        Importo_prima_di_sistemare = strNextLine.Replace("<importo>", "").Replace("</importo>", "").Replace(" ", "").Replace(vbTab, "").Replace(".", ",")
                        ImportoCalc += Importo_prima_di_sistemare * 1
                    End If

                    If strNextLine.Contains("<dataEmissione>") Then
                        ' The value is expected as YYYY-MM-DD, with the year at index 0, the month
                        ' at index 5 and the day at index 8. It is rebuilt as DD/MM/YYYY and
                        ' converted to a Date using the current culture.
                        AA = strNextLine.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(0, 4)
                        MM = strNextLine.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(5, 2)
                        GG = strNextLine.Replace("<dataEmissione>", "").Replace("</dataEmissione>", "").Replace(" ", "").Replace(vbTab, "").Substring(8, 2)
                        Datascontrino = GG & "/" & MM & "/" & AA
                    End If

                    If strNextLine.Contains("<numDocumento>") Then
                        NumeroScontrino = strNextLine.Replace("<numDocumento>", "").Replace("</numDocumento>", "").Replace(" ", "").Replace(vbTab, "")
                    End If

                    If strNextLine.Contains("<dispositivo>") Then
                        LaCassa = strNextLine.Replace("<dispositivo>", "").Replace("</dispositivo>", "").Replace(" ", "").Replace(vbTab, "")
                    End If

                    If strNextLine.Contains("<cfCittadino>") Then
                        CF = strNextLine.Replace("<cfCittadino>", "").Replace("</cfCittadino>", "").Replace(" ", "").Replace(vbTab, "")
                    End If

                    ' Insertion waits for the closing documentoSpesa line, so every importo of the
                    ' document has been added to ImportoCalc by then.
                    If NumeroScontrino <> "" And CF <> "" And LaCassa <> "" And Importo_prima_di_sistemare <> "" And strNextLine.Contains("</documentoSpesa>") Then


                        ' The fiscal code is upper-cased, and the summed amount is converted with
                        ' ToString in the current culture.
                        InserisciScontrinodaFile(CF.ToUpper, NumeroScontrino, LaCassa, ImportoCalc.ToString(), Datascontrino)
                        CF = ""

                        NumeroScontrino = ""

                        LaCassa = ""


                        Importo_prima_di_sistemare = ""
                        ImportoCalc = 0
                        ScontrinoInserito = "NO"
                    End If
                Else
                    ' Outside a document only the opening tag is looked for. After each insert the
                    ' state returns to NO until the next opening tag.
                    If strNextLine.Contains("<documentoSpesa>") Then

                        ScontrinoInserito = "SI"
                    End If

                End If

            End If
        Loop Until strNextLine Is Nothing

        objReader2.Close()


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf _
               & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf _
               & "Totale Scontrini Già Inseriti da XML Multiplo : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Each tick sets the interval to 500 ms and mirrors ContatoreCassaTotale into ProgressBar1.
    ''' The counter must stay between the bar's Minimum and Maximum or setting Value throws.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Timer3.Interval = 500

        ProgressBar1.Value = ContatoreCassaTotale
    End Sub

    ''' <summary>
    ''' Refuses to start while BackgroundWorker2 is busy. Otherwise CheckBox35 selects whether
    ''' RiempiCancellazioni or RiempiListaDaTABCassa runs, and ProgressBar2 is then sized to
    ''' DataGridView6's row count as it stands after that call.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        If BackgroundWorker2.IsBusy = True Then

            MsgBox("Impossibile procedere! Il processo di INVIO MULTIPLO è già avviato!", vbInformation)
        Else
            If CheckBox35.Checked = True Then
                RiempiCancellazioni()
            Else
                RiempiListaDaTABCassa()
            End If

            ProgressBar2.Maximum = DataGridView6.RowCount
            ProgressBar2.Value = 0

        End If
    End Sub


    ''' <summary>
    ''' Resets the register selection inputs, clearing the text boxes, setting NumericUpDown6 to 0
    ''' and setting DateTimePicker6 to today.
    ''' </summary>
    Private Sub CancSelezionecasse()

        TextBox55.Text = ""
        TextBox56.Text = ""
        TextBox63.Text = ""
        TextBox65.Text = ""
        TextBox66.Text = ""
        NumericUpDown6.Value = 0
        DateTimePicker6.Value = Date.Today
    End Sub


End Class
