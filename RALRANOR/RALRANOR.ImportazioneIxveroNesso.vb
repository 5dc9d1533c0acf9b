' Imports till export files into the database and lets the user edit or delete the imported
' documents shown in DataGridView6. Two semicolon-file loaders write straight into their own temp
' tables. The spreadsheet loader and the receipt-text loader pull out fiscal code, document
' number, device, total and date, and pass each complete record to InserisciScontrinodaFile. They
' then show the shared counters and reset them, and stop Timer3. Every database step uses the
' shared objConnection: it is opened only when closed and closed again afterwards. TabCassa and
' the ID in TextBox55 select the row that is updated or deleted, and RiempiListaDaTABCassa then
' reloads the list.
Option Explicit On
Imports System.IO
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits Form

    ''' <summary>
    ''' Each line is split on ";" and needs at least seven fields, with fields 0, 1 and 6 numeric;
    ''' other lines are skipped. Field 2 is never read. Each accepted line becomes one row in
    ''' Nettuna600Temp. Dispositivo is the last three characters of field 0, so "12345" gives "345".
    ''' A numeric field 0 shorter than three characters makes Substring throw, and the Finally block
    ''' still closes the connection and the file.
    ''' </summary>
    Private Sub TravasaInDatabaseNettuna600(ByVal percorsofile As String)

        Dim Line As String

        Dim Dispositivo As String = ""
        Dim Fiscale As String = ""
        Dim Prezzo As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim NumeroScontrino, MaxLenght As Integer
        Dim CodiceFiscaleFINALE As String

        CodiceFiscaleFINALE = ""
        NumeroScontrino = 0
        MaxLenght = 0

        ' FreeFile picks the next free handle for the legacy VB file functions. FileOpen runs
        ' before the Try, so if the open fails there is no handle left to close.
        Dim numero As Integer = FreeFile()
        FileOpen(numero, percorsofile, OpenMode.Input)
        Try
        ' The Finally block closes the connection even if it was already open on entry, so later
        ' callers cannot expect it to stay open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(numero) = True
            Line = LineInput(numero).ToString

            Dim elements() As String = Line.Split(";")
            If elements.Count > 6 AndAlso (IsNumeric(elements(1)) = True And IsNumeric(elements(0)) = True And IsNumeric(elements(6)) = True) Then
                Dispositivo = elements(0).ToString.Substring((elements(0).Length) - 3, 3)
                ' The decimal point becomes a comma, so "12.50" is stored as "12,50".
                Prezzo = elements(1).Replace(".", ",")
                Fiscale = elements(3)
                ' CDate reads the date and time fields using the current culture. A field it
                ' cannot convert throws and ends the whole import.
                Data = CDate(elements(4))
                Ora = CDate(elements(5))
                NumeroScontrino = CInt(elements(6))

                ' Inserimento in Database
                Dim SqlStr As String
                ' The date is written as a #month/day/year# literal, so day 5 of month 3 becomes
                ' #3/5/year#. Only the fiscal code goes through the "?" placeholder. OleDb binds
                ' by position, so the parameter name has no effect.
                SqlStr = "INSERT INTO Nettuna600Temp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & NumeroScontrino & ")"

                Dim LetturaTAB As New OleDb.OleDbCommand(SqlStr, objConnection)
                LetturaTAB.Parameters.AddWithValue("@CodiceFiscale", Fiscale)
                Dim tabellaDati1Temp As OleDb.OleDbDataAdapter
                tabellaDati1Temp = LetturaTAB.ExecuteScalar()

            End If

        Loop

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(numero)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the same semicolon layout and applies the same checks and conversions as
    ''' TravasaInDatabaseNettuna600. The only difference is the target table, NettunaJetTemp.
    ''' </summary>
    Private Sub TravasaInDatabaseNettunaJet(ByVal percorsofile As String)

        Dim Line As String

        Dim Dispositivo As String = ""
        Dim Fiscale As String = ""
        Dim Prezzo As String = ""
        Dim Data As Date
        Dim Ora As Date
        Dim NumeroScontrino, MaxLenght As Integer
        Dim CodiceFiscaleFINALE As String

        CodiceFiscaleFINALE = ""
        NumeroScontrino = 0
        MaxLenght = 0

        Dim numero As Integer = FreeFile()
        FileOpen(numero, percorsofile, OpenMode.Input)
        Try
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Do Until EOF(numero) = True
            Line = LineInput(numero).ToString

            Dim elements() As String = Line.Split(";")
            If elements.Count > 6 AndAlso (IsNumeric(elements(1)) = True And IsNumeric(elements(0)) = True And IsNumeric(elements(6)) = True) Then
                Dispositivo = elements(0).ToString.Substring((elements(0).Length) - 3, 3)
                Prezzo = elements(1).Replace(".", ",")
                Fiscale = elements(3)
                Data = CDate(elements(4))
                Ora = CDate(elements(5))
                NumeroScontrino = CInt(elements(6))

                ' Inserimento in Database
                Dim SqlStr As String
                SqlStr = "INSERT INTO NettunaJetTemp (Dispositivo,Prezzo,CodiceFiscale,Data,Ora,NumeroScontrino) VALUES ('" & Dispositivo & "','" & Prezzo & "',?,#" & Data.Month & "/" & Data.Day & "/" & Data.Year & "#,#" & Ora & "#," & NumeroScontrino & ")"

                Dim LetturaTAB As New OleDb.OleDbCommand(SqlStr, objConnection)
                LetturaTAB.Parameters.AddWithValue("@CodiceFiscale", Fiscale)
                Dim tabellaDati1Temp As OleDb.OleDbDataAdapter
                tabellaDati1Temp = LetturaTAB.ExecuteScalar()

            End If

        Loop

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(numero)
        End Try
    End Sub

    ''' <summary>
    ''' Copies columns 1 to 5 of the grid's current row into the edit controls. Column 2 must hold a
    ''' date and column 5 a number within NumericUpDown6's range, or the assignment throws. A grid
    ''' with no current row also fails here.
    ''' </summary>
    Private Sub ImpostaSelezioneRiga()
        TextBox63.Text = DataGridView6.Item(1, DataGridView6.CurrentRow.Index).Value
        DateTimePicker6.Value = DataGridView6.Item(2, DataGridView6.CurrentRow.Index).Value
        TextBox65.Text = DataGridView6.Item(3, DataGridView6.CurrentRow.Index).Value
        TextBox66.Text = DataGridView6.Item(4, DataGridView6.CurrentRow.Index).Value
        NumericUpDown6.Value = DataGridView6.Item(5, DataGridView6.CurrentRow.Index).Value

        ' The radio buttons follow the status text held in TextBox56, not the grid cell.
        If TextBox56.Text.Contains("Da Inoltrare") Then
            RadioButton23.Checked = True
        Else
            RadioButton22.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: a document must be selected, the device must be numeric, and
    ''' the row must still be untransmitted. Only after all three does the method ask for
    ''' confirmation.
    ''' </summary>
    Private Sub Button37_Click(sender As Object, e As EventArgs) Handles Button37.Click
        If TextBox56.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", 48 + 0)
            Exit Sub
        End If

        If IsNumeric(TextBox66.Text) = False Then
            MsgBox("Dispositivo non valido!", 48 + 0)
            Exit Sub
        End If

        ' Only rows whose column 6 reads exactly "Da Inoltrare" can be edited. Any other status is
        ' treated as already transmitted.
        If DataGridView6.Item(6, DataGridView6.CurrentRow.Index).Value <> "Da Inoltrare" Then
            MsgBox("Attenzione! Non è possibile modificare un documento già trasmesso!!!" & vbNewLine & "Effettuare la Variazione o la Cancellazione da 'Trasmissione singolo Documento'.", 16 + 0)
            Exit Sub
        End If

        Dim Test As Integer
        Test = MsgBox("Modificare il Documento Selezionato?", MsgBoxStyle.YesNo)
        If Test = MsgBoxResult.Yes Then
            ModificaRigaSelezionata()
        End If

    End Sub

    ''' <summary>
    ''' Writes the edit controls back into the row of TabCassa whose ID is in TextBox55. When
    ''' CheckBox18 is ticked, the table is forced to StoricoTempIxvero; otherwise it keeps whatever
    ''' the till selection last set, such as StoricoTempDitronNesso.
    ''' </summary>
    Private Sub ModificaRigaSelezionata()

        ' Salva la modifica
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SqlStr2 As String
        Dim Data As String

        ' The picker value is turned into month/day/year so it can go inside the #...# date
        ' literal below.
        Data = DateTimePicker6.Value.Month & "/" & DateTimePicker6.Value.Day & "/" & DateTimePicker6.Value.Year

        ' Single quotes in the text fields are doubled so they stay inside their literals, so
        ' D'ANGELO is written as D''ANGELO. The total's decimal point is turned into a comma, as
        ' the loaders do with prices.
        SqlStr2 = "UPDATE " & TabCassa & " SET CodiceFiscale='" & TextBox63.Text.Replace("'", "''") & "', NumeroDocumento='" & TextBox65.Text.Replace("'", "''") & "', NumeroDispositivo='" & TextBox66.Text.Replace("'", "''") & "', DataEmissione=#" & Data & "#, TotaleLMN='" & NumericUpDown6.Value.ToString.Replace(".", ",") & "' WHERE ID=?"

        Dim LetturaTAB As New OleDb.OleDbCommand(SqlStr2, objConnection)
        LetturaTAB.Parameters.AddWithValue("@ID", TextBox55.Text)
        Dim tabellaDati1 As OleDb.OleDbDataAdapter
        tabellaDati1 = LetturaTAB.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Il documento è stato modificato.", MsgBoxStyle.Information)

        ' The list is reloaded so the grid shows the saved values.
        RiempiListaDaTABCassa()

    End Sub

    ''' <summary>
    ''' Reads the first sheet of a workbook through late-bound Excel automation. The expected
    ''' columns are number, date and total in 1 to 3 and the fiscal code in 5. Column 4 is not read.
    ''' Every row that passes the checks goes to InserisciScontrinodaFile with device "1".
    ''' </summary>
    Private Sub CaricaFileIxvero(ByVal percorsofile As String)

        Dim Contatore As Integer = 0

        Dim Fiscale As String = "NO"
        Dim CodiceFiscaleFINALE As String = ""
        Dim NumeroDocumentoFINALE As String = ""
        Dim DataDocumentoFINALE As Date = Date.Today
        Dim DataDocumentoSTR As String = ""
        Dim NumeroDispositivoFINALE As String = "1"
        Dim TotaleFINALE As String = ""

        Dim trovatoFiscale As Boolean = False
        ' READ EXCEL FILE EXPORTATO DAL REG CASSA
        Dim RIGAcorrete As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Excel is started and the workbook opened before the Try. The Finally block closes the
        ' workbook and quits Excel even if a row throws.
        Dim ExcelObj = CreateObject("Excel.Application")
        Dim xlWb As Object
        Dim xlsh As Object
        xlWb = ExcelObj.Workbooks.Open(percorsofile)
        Try
        xlsh = xlWb.Worksheets(1)
        xlsh.activate()
        ' SERVE PER SAPERE QUANTE RIGHE SONO POPOLATE
        RIGAcorrete = 1
        ' Counting stops at the first empty cell in column A, so a blank row ends the import
        ' there. If A1 to A10 are filled, RIGAcorrete ends at 11 and rows 1 to 10 are read.
        Do While xlsh.Cells(RIGAcorrete, 1).Value IsNot Nothing
            RIGAcorrete = RIGAcorrete + 1
        Loop

        For contaRIGHE = 1 To (RIGAcorrete - 1)
            ' BLOCCO CHE RIGUARDA I CODICI FISCALI

            NumeroDocumentoFINALE = xlsh.Cells(contaRIGHE, 1).Value

            DataDocumentoSTR = xlsh.Cells(contaRIGHE, 2).Value

            TotaleFINALE = xlsh.Cells(contaRIGHE, 3).Value

            CodiceFiscaleFINALE = xlsh.Cells(contaRIGHE, 5).Value

            ' A row is accepted only if it has a 16-character fiscal code, a date string of at
            ' least 10 characters containing "/", and a total that is numeric once commas are
            ' removed. A heading row normally fails these checks and is skipped.
            trovatoFiscale = True

            If CodiceFiscaleFINALE Is Nothing OrElse CodiceFiscaleFINALE.Length <> 16 Then
                trovatoFiscale = False
            End If

            If DataDocumentoSTR Is Nothing OrElse DataDocumentoSTR.Contains("/") = False OrElse DataDocumentoSTR.Length < 10 Then
                trovatoFiscale = False
            End If

            ' Removing the commas lets a value such as "1,234.50" pass as "1234.50". The original
            ' text, commas included, is what gets passed on.
            If TotaleFINALE Is Nothing OrElse IsNumeric(TotaleFINALE.ToString.Replace(",", "")) = False Then
                trovatoFiscale = False
            End If

            If trovatoFiscale = True Then

                ' The date string is read as dd/mm/yyyy at fixed positions 0-1, 3-4 and 6-9.
                ' Anything after the tenth character, such as a time, is dropped.
                DataDocumentoFINALE = CDate(DataDocumentoSTR.Substring(0, 2) & "/" & DataDocumentoSTR.Substring(3, 2) & "/" & DataDocumentoSTR.Substring(6, 4))

                InserisciScontrinodaFile(CodiceFiscaleFINALE, NumeroDocumentoFINALE, NumeroDispositivoFINALE, TotaleFINALE, DataDocumentoFINALE)
                Contatore = Contatore + 1
            End If
        Next

        Finally
        xlWb.close()
        ExcelObj.quit()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try

        ContatoreCassaTotale = ProgressBar1.Maximum
        ' The message reports the shared counters, not the local Contatore. They are reset to zero
        ' straight afterwards, ready for the next import.
        MsgBox("Totale Fatture Inserite  : " & ContatoreInseriti & vbNewLine & "Totale Fatture Già Inserite Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Fatture Già Inserite da File : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Ticking switches the screen to spreadsheet-invoice mode. It also makes
    ''' ModificaRigaSelezionata and EliminaDocumento work on StoricoTempIxvero. The four till radio
    ''' buttons are disabled unless RadioButton27 is checked, and unticking enables them again.
    ''' </summary>
    Private Sub CheckBox18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox18.CheckedChanged

        If CheckBox18.Checked = True Then
            Label57.Text = "File esportato da Fatture"
            Label56.Text = "Questa funzione permette l'invio rapido SOLO delle FATTURE (Dispositivo=1) esportate in formato xls"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Esportare il file xls nel seguente schema: (NumeroDocumento,DataDocumento,Importo,Nominativo,CodiceFiscale)" & vbNewLine & "2 - Selezionare il file xls e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & vbNewLine & "NB: RISPETTARE LO SCHEMA XLS: (NumeroDocumento,DataDocumento,Importo,Nominativo,CodiceFiscale)"
            PictureBox8.Image = PictureBox16.Image

            NomeCassa = "Fatture XLS"

            If RadioButton27.Checked = False Then
                RadioButton15.Enabled = False
                RadioButton16.Enabled = False
                RadioButton20.Enabled = False
                RadioButton21.Enabled = False
            End If

        Else
            RadioButton15.Enabled = True
            RadioButton16.Enabled = True
            RadioButton20.Enabled = True
            RadioButton21.Enabled = True

        End If


    End Sub

    Private Sub NumericUpDown6_Leave(sender As Object, e As EventArgs) Handles NumericUpDown6.Leave

        If IsNumeric(NumericUpDown6.Value) = False Then
            NumericUpDown6.Value = 0.00
        End If

    End Sub

    Private Sub NumericUpDown6_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown6.ValueChanged

    End Sub

    Private Sub Button39_Click(sender As Object, e As EventArgs) Handles Button39.Click

        ' Only a 16-character code is sent to controlloCODFISC. Any other length is reported as
        ' wrong without calling it.
        If TextBox63.Text.Length = 16 Then

            If controlloCODFISC(TextBox63.Text) = True Then
                MsgBox(TextBox63.Text & vbNewLine & vbNewLine & "Codice Fiscale Corretto.", MsgBoxStyle.Information)
            Else
                MsgBox(TextBox63.Text & vbNewLine & vbNewLine & "Codice Fiscale NON Corretto!", MsgBoxStyle.Exclamation)
            End If

        Else
            MsgBox(TextBox63.Text & vbNewLine & vbNewLine & "Codice Fiscale NON Corretto!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub TextBox63_Leave(sender As Object, e As EventArgs) Handles TextBox63.Leave
        ' The code is upper-cased on leaving the box, so both the check and the saved value use
        ' capitals.
        TextBox63.Text = TextBox63.Text.ToUpper()
    End Sub

    Private Sub TextBox63_TextChanged(sender As Object, e As EventArgs) Handles TextBox63.TextChanged

    End Sub

    ''' <summary>
    ''' A non-empty column 8 counts as transmitted and blocks deletion. The edit button checks
    ''' column 6 instead. Deletion needs two separate Yes answers, and the list is then reloaded.
    ''' </summary>
    Private Sub Button38_Click(sender As Object, e As EventArgs) Handles Button38.Click
        If DataGridView6.Item(8, DataGridView6.CurrentRow.Index).Value <> "" Then
            MsgBox("Attenzione! Non è possibile Eliminare un documento già trasmesso!!!" & vbNewLine & "Effettuare la Cancellazione da 'Trasmissione singolo Documento'.", 16 + 0)
            Exit Sub
        End If

        Dim Test As Integer
        Test = MsgBox("Eliminare Definitivamente il documento selezionato?" & vbNewLine & "Sarà richiesta una seconda conferma prima di proseguire.", MsgBoxStyle.YesNo)
        If Test = MsgBoxResult.Yes Then

            Test = MsgBox("2° Conferma." & vbNewLine & "Eliminare Definitivamente il documento selezionato?", MsgBoxStyle.YesNo)
            If Test = MsgBoxResult.Yes Then
                EliminaDocumento()
                RiempiListaDaTABCassa()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Picks the table the same way as ModificaRigaSelezionata and deletes the row whose ID is in
    ''' TextBox55. DELETE * is the Access/Jet form of the statement.
    ''' </summary>
    Private Sub EliminaDocumento()

        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim SqlStr2 As String
        SqlStr2 = "DELETE * FROM " & TabCassa & " WHERE ID=?"
        Dim LetturaTAB As New OleDb.OleDbCommand(SqlStr2, objConnection)
        LetturaTAB.Parameters.AddWithValue("@ID", TextBox55.Text)
        Dim tabellaDati1 As OleDb.OleDbDataAdapter
        tabellaDati1 = LetturaTAB.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Il documento è stato Eliminato.", MsgBoxStyle.Information)
    End Sub

    Private Sub RadioButton24_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton24.CheckedChanged

        ' The grid is cleared on every change of this button, including when it is unticked.
        DataGridView6.Rows.Clear()

        If RadioButton24.Checked = True Then


            PictureBox8.Image = PictureBox17.Image

            ' Selecting this till sets the table, the display name, the help texts and the shared
            ' marker strings VerificaS01 to VerificaS05 and StringadiControllo for this receipt
            ' format.
            TabCassa = "StoricoTempDitronNesso"
            NomeCassa = "Ditron Nesso"

            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Nesso"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "*** "
            VerificaS04 = "REG."
            VerificaS05 = "OP."

            StringadiControllo = "TOTALE"

            ComboBox4.Text = NomeCassa

        End If

    End Sub

    ''' <summary>
    ''' Reads a receipt text file in two stages. A first scan finds the device number. A second pass
    ''' walks the receipts, switching Fiscale to "SI" at an EURO header line, and collects total,
    ''' number, date and fiscal code. Each time all four are set, the receipt is inserted and
    ''' Fiscale returns to "NO".
    ''' </summary>
    Private Sub CaricaFileDaDitronNesso(ByVal file As String)

        Dim Contatore As Integer = 0

        Dim Fiscale As String = "NO"
        Dim CodiceFiscaleFINALE As String = ""
        Dim NumeroDocumentoFINALE As String = ""
        Dim DataDocumentoFINALE As Date = Date.Today
        Dim NumeroDispositivoFINALE As String = ""
        Dim TotaleFINALE As String = ""
        Dim RigaCorrente As String
        Dim oStreamReader As StreamReader
        oStreamReader = New StreamReader(file)
        Dim nuovaRiga As String = ""
        ' A second reader on the same file is used for the device scan, so oStreamReader still
        ' starts from the first line for the main pass.
        Dim oStreamReaderPerNumeroDispositivo As New StreamReader(file)
        Try
        Dim NumeroDispositivoTempRowReader = ""
        Do
            NumeroDispositivoTempRowReader = oStreamReaderPerNumeroDispositivo.ReadLine

            If NumeroDispositivoTempRowReader IsNot Nothing Then
                ' The first line containing " TN " gives the device. "TN" and all spaces are
                ' removed and the last three characters are kept, so " TN 99 123456" gives "456".
                ' A result shorter than three characters makes Substring throw.
                If NumeroDispositivoTempRowReader.Contains(" TN ") Then
                    NumeroDispositivoFINALE = NumeroDispositivoTempRowReader.Replace("TN", "")
                    NumeroDispositivoFINALE = NumeroDispositivoFINALE.Replace(" ", "")
                    NumeroDispositivoFINALE = NumeroDispositivoFINALE.Substring((NumeroDispositivoFINALE.Length) - 3, 3)

                    Exit Do
                End If
            End If

        Loop Until NumeroDispositivoTempRowReader Is Nothing

        ' This reader is closed here and again in the Finally block. The second Close has no
        ' further effect.
        oStreamReaderPerNumeroDispositivo.Close()

        ' If no " TN " line exists, the file is scanned again for an " ID " line, which is trimmed
        ' the same way. If neither is found the device stays empty, and no receipt can then be
        ' inserted.
        If NumeroDispositivoFINALE = "" Then
            Dim oStreamReaderTEMP0000 As New StreamReader(file)
            Try
            Dim TempRowReader As String = ""
            Do
                TempRowReader = oStreamReaderTEMP0000.ReadLine

                If TempRowReader IsNot Nothing Then
                    If TempRowReader.Contains(" ID ") Then
                        NumeroDispositivoFINALE = TempRowReader.Replace("ID", "")
                        NumeroDispositivoFINALE = NumeroDispositivoFINALE.Replace(" ", "")
                        NumeroDispositivoFINALE = NumeroDispositivoFINALE.Substring((NumeroDispositivoFINALE.Length) - 3, 3)

                        Exit Do
                    End If
                End If

            Loop Until TempRowReader Is Nothing

            Finally
            oStreamReaderTEMP0000.Close()
            End Try
        End If

        Do
            RigaCorrente = oStreamReader.ReadLine

            If RigaCorrente IsNot Nothing Then
                Contatore = Contatore + 1

                ' BLOCCO CHE RIGUARDA I CODICI FISCALI
                If Fiscale = "SI" Then
                    ' Inside a receipt, a further EURO header clears the fields already collected
                    ' and keeps Fiscale at "SI".
                    If RigaCorrente.Contains("                            EURO") = True Or RigaCorrente.Contains("                    EURO") = True Then ' inizio contare da questa riga

                        Fiscale = "SI"
                        CodiceFiscaleFINALE = ""

                        NumeroDocumentoFINALE = ""


                        TotaleFINALE = ""

                    End If

                    If RigaCorrente.Contains("TOTALE ") = True Then

                        ' The character right after "TOTALE " is removed, then the label and all
                        ' spaces. So "TOTALE X  12,50" gives "12,50". The TOTALE line also clears
                        ' the number and fiscal code, so those lines must come after it for the
                        ' receipt to complete.
                        TotaleFINALE = RigaCorrente.Remove(7, 1)
                        TotaleFINALE = TotaleFINALE.Replace("TOTALE ", "")
                        TotaleFINALE = TotaleFINALE.Replace(" ", "")

                        CodiceFiscaleFINALE = ""
                        NumeroDocumentoFINALE = ""

                    End If


                    ' RIGA DATE NUM SCONTRINO
                    If RigaCorrente.Contains("SF.") = True And RigaCorrente.Contains(":") = True And RigaCorrente.Contains("-") = True And RigaCorrente.Contains("DATA") = False And RigaCorrente.Contains("#") = False And RigaCorrente.Contains("SIGILLO") = False Then
                        ' The number is read from fixed columns 20 to 23 with spaces removed, and
                        ' the date from the first 10 characters through CDate. The line filters
                        ' keep header and seal lines out of this step.
                        NumeroDocumentoFINALE = RigaCorrente.Substring(20, 4)
                        NumeroDocumentoFINALE = NumeroDocumentoFINALE.Replace(" ", "")

                        DataDocumentoFINALE = CDate(RigaCorrente.Substring(0, 10))
                    End If

                    If RigaCorrente.Contains("*** ") = True And RigaCorrente.Contains(" ***") = True Then
                        ' The fiscal code is the 16 characters right after the leading "*** ".
                        CodiceFiscaleFINALE = RigaCorrente.Substring(4, 16)
                    End If

                    ' A receipt is inserted only once all four values are set. Afterwards the
                    ' fields are cleared and Fiscale goes back to "NO", so nothing more is
                    ' collected until the next EURO header.
                    If NumeroDocumentoFINALE <> "" And CodiceFiscaleFINALE <> "" And NumeroDispositivoFINALE <> "" And TotaleFINALE <> "" Then

                        InserisciScontrinodaFile(CodiceFiscaleFINALE, NumeroDocumentoFINALE, NumeroDispositivoFINALE, TotaleFINALE, DataDocumentoFINALE)
                        CodiceFiscaleFINALE = ""
                        NumeroDocumentoFINALE = ""
                        TotaleFINALE = ""
                        Fiscale = "NO"
                    End If

                Else
                    If RigaCorrente.Contains("                            EURO") = True Or RigaCorrente.Contains("                    EURO") = True Then ' inizio contare da questa riga
                        Fiscale = "SI"
                    End If

                End If

            End If
        Loop Until RigaCorrente Is Nothing

        Finally
        oStreamReaderPerNumeroDispositivo.Close()
        oStreamReader.Close()
        End Try

        ' This method never opens objConnection itself. It only closes it if it is open once
        ' parsing has ended.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum
        ' As with the spreadsheet import, the shared counters are shown and then reset, and Timer3
        ' is stopped.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Nesso : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

End Class
