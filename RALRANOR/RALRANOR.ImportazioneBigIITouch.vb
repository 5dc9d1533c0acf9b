' Reads a cash register's exported receipt journal into the temporary BigIITouchTemp table, then
' regroups the stored rows by closure and receipt number to rebuild each receipt's printer number,
' total, tax code, date and end number, and passes complete receipts to InserisciScontrinodaFile.
' The rest of the file exports a timestamped copy of Database.mdb, checks a candidate database and
' swaps it in, and sets up the import panel for the Nettuna 700 register. Every phase opens the
' shared objConnection if it is closed and closes it again afterwards. A replacement database must
' first be accepted by Button36_Click, which fills TextBox62, before Button35_Click will copy it
' over the current one.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Data
Imports System.ServiceModel

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "Funzioni BigIITouch"

    ''' <summary>
    ''' Imports the file at percorsofile and ends with a summary message of the Contatore counters.
    ''' The temporary table is emptied before loading, so each call starts from only the rows of
    ''' this file.
    ''' </summary>
    Private Sub CaricaFileDaBigIITouch(ByVal percorsofile As String)

        Dim VecchiaCassa As String = "NO"
        Dim NuovoFiscale As String = ""
        Dim NuovoSequenza As Integer = 0
        Dim NuovoNumeroIncasso As String = ""
        Dim NuovaData As Date = Date.Today
        Dim NumeroFineRiga As String = ""

        Dim sqlaggiorna As String = ""

        ' The connection is closed again right after the delete, so it is closed when
        ' TravasaInDatabaseBigIITouch starts; that method closes it in its Finally, which is why
        ' it is reopened afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlaggiorna = "DELETE * FROM BigIITouchTemp"
        Dim cmdTotaleInseribile4 As New OleDbCommand(sqlaggiorna, objConnection)
        Dim daTotaleInseribile4 As OleDbDataAdapter
        daTotaleInseribile4 = cmdTotaleInseribile4.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TravasaInDatabaseBigIITouch(percorsofile)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The number of distinct closures fixes how many times the distinct-closure reader below
        ' is advanced. Both queries run on the same unchanged table, so the count and the list
        ' match.
        sqlaggiorna = "SELECT Count(*) FROM (SELECT Distinct(NumeroChiusur) FROM BigIITouchTemp)"
        Dim cmdele1 As New OleDbCommand(sqlaggiorna, objConnection)
        Dim drele1 As OleDbDataReader
        drele1 = cmdele1.ExecuteReader()
        drele1.Read()
        Dim NumeroChiusuraTotali As Integer = drele1.Item(0)
        drele1.Close()

        ' With an empty file, or one with no matching lines, the count is 0 and no receipt is
        ' processed, but the summary message is still shown.
        If NumeroChiusuraTotali > 0 Then
            sqlaggiorna = "SELECT Distinct(NumeroChiusur) FROM BigIITouchTemp"
            Dim cmdele As New OleDbCommand(sqlaggiorna, objConnection)
            Dim drele As OleDbDataReader
            drele = cmdele.ExecuteReader()

            For k = 0 To NumeroChiusuraTotali - 1

                drele.Read()

                ' The closure number is put straight into the SQL text. This works because
                ' TravasaInDatabaseBigIITouch stores only lines whose closure field is numeric.
                sqlaggiorna = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & ")"
                Dim cmdele34 As New OleDbCommand(sqlaggiorna, objConnection)
                Dim drele34 As OleDbDataReader
                drele34 = cmdele34.ExecuteReader()
                drele34.Read()
                Dim NumeroScontriniTotali As Integer = drele34.Item(0)
                drele34.Close()

                If NumeroScontriniTotali > 0 Then

                    sqlaggiorna = "SELECT Distinct(NumeroScontrino) FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & ""
                    Dim cmdele8 As New OleDbCommand(sqlaggiorna, objConnection)
                    Dim drele8 As OleDbDataReader
                    drele8 = cmdele8.ExecuteReader()

                    Dim NumeroStampante As String = ""
                    Dim drele3 As OleDbDataReader = Nothing

                    Try
                        ' The printer number is read once per closure, from the first row whose
                        ' text contains two spaces followed by BT, and is shared by every receipt
                        ' of that closure.
                        sqlaggiorna = "SELECT Battuta FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND Battuta LIKE '%  BT%'"
                        Dim cmdele3 As New OleDbCommand(sqlaggiorna, objConnection)
                        drele3 = cmdele3.ExecuteReader()
                        drele3.Read()

                        ' Removing "BT" and all spaces and keeping the last three characters turns
                        ' a text of "   BT 01234" into "01234" and then "234". If no row matches,
                        ' Read returns False and reading Item fails. If fewer than three
                        ' characters remain, Substring fails. Either failure lands in the Catch,
                        ' so NumeroStampante is empty.
                        NumeroStampante = drele3.Item(0).ToString.Replace("BT", "").Replace(" ", "")
                        NumeroStampante = NumeroStampante.Substring(NumeroStampante.Length - 3, 3)
                        drele3.Close()
                    Catch ex As Exception
                        If drele3 IsNot Nothing Then
                            drele3.Close()
                        End If
                        NumeroStampante = ""
                    End Try

                    ' Each pass handles one distinct receipt number of the current closure.
                    ' VecchiaCassa starts as "SI" and is set to "NO" whenever a required piece is
                    ' missing.
                    For i = 0 To NumeroScontriniTotali - 1
                        drele8.Read()

                        VecchiaCassa = "SI"

                        ' An empty printer number means no receipt of this closure can be
                        ' inserted, because VecchiaCassa is already "NO" before the other lookups
                        ' run.
                        If NumeroStampante = "" Then
                            VecchiaCassa = "NO"
                        End If

                        NuovoSequenza = NuovoSequenza + 1

                        NuovoNumeroIncasso = ""

                        ' Each lookup first counts the matching rows. This avoids reading Item
                        ' from a reader that returned no row. When several rows match, only the
                        ' first one read is used.
                        sqlaggiorna = "SELECT Count(*) FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%TOTALE EURO%'"
                        Dim cmdele6 As New OleDbCommand(sqlaggiorna, objConnection)
                        Dim drele6 As OleDbDataReader
                        drele6 = cmdele6.ExecuteReader()
                        drele6.Read()

                        If drele6.Item(0) > 0 Then
                            sqlaggiorna = "SELECT Battuta FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%TOTALE EURO%'"
                            Dim cmdele7 As New OleDbCommand(sqlaggiorna, objConnection)
                            Dim drele7 As OleDbDataReader
                            drele7 = cmdele7.ExecuteReader()
                            drele7.Read()
                            ' Removing the marker and all spaces leaves only the amount, so
                            ' "TOTALE EURO      12,50" becomes "12,50".
                            NuovoNumeroIncasso = drele7.Item(0).ToString.Replace("TOTALE EURO", "").Replace(" ", "")
                            drele7.Close()
                        Else
                            VecchiaCassa = "NO"
                        End If

                        drele6.Close()

                        NuovoFiscale = ""

                        sqlaggiorna = "SELECT Count(*) FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%COD.FISC.:%'"
                        Dim cmdele4 As New OleDbCommand(sqlaggiorna, objConnection)
                        Dim drele4 As OleDbDataReader
                        drele4 = cmdele4.ExecuteReader()
                        drele4.Read()

                        If drele4.Item(0) > 0 Then
                            sqlaggiorna = "SELECT Battuta FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%COD.FISC.:%'"
                            Dim cmdele5 As New OleDbCommand(sqlaggiorna, objConnection)
                            Dim drele5 As OleDbDataReader
                            drele5 = cmdele5.ExecuteReader()
                            drele5.Read()
                            ' The marker, including its trailing space, is removed, and then the
                            ' remaining spaces are removed. That leaves the code as one unbroken
                            ' string.
                            NuovoFiscale = drele5.Item(0).ToString.Replace("COD.FISC.: ", "").Replace(" ", "")
                            drele5.Close()
                        Else
                            VecchiaCassa = "NO"
                        End If

                        drele4.Close()

                        ' The date and end number are reset for each receipt, so a receipt without
                        ' an SF. row cannot inherit the values of the previous one. That receipt
                        ' is skipped anyway, because VecchiaCassa becomes "NO".
                        NuovaData = "01/01/1999"
                        NumeroFineRiga = ""

                        sqlaggiorna = "SELECT Count(*) FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%SF.%'"
                        Dim cmdele9 As New OleDbCommand(sqlaggiorna, objConnection)
                        Dim drele9 As OleDbDataReader
                        drele9 = cmdele9.ExecuteReader()
                        drele9.Read()
                        If drele9.Item(0) > 0 Then
                            sqlaggiorna = "SELECT Battuta FROM BigIITouchTemp WHERE NumeroChiusur=" & drele.Item(0) & " AND NumeroScontrino=" & drele8.Item(0) & " AND Battuta LIKE '%SF.%'"
                            Dim cmdele2 As New OleDbCommand(sqlaggiorna, objConnection)
                            Dim drele2 As OleDbDataReader
                            drele2 = cmdele2.ExecuteReader()
                            drele2.Read()
                            Dim myStrArray() As String
                            Dim StringaDaDividere As String
                            StringaDaDividere = drele2.Item(0).ToString
                            ' The text is split on every dot. The first 8 characters before the
                            ' first dot are converted to the date, and the segment between the
                            ' first and second dot becomes NumeroFineRiga. For example, parts [x,
                            ' "0045", ...] give "0045".
                            myStrArray = StringaDaDividere.Split(".")
                            NuovaData = myStrArray(0).ToString.Substring(0, 8)
                            NumeroFineRiga = myStrArray(1)
                            drele2.Close()
                        Else
                            VecchiaCassa = "NO"
                        End If
                        drele9.Close()

                        ' A receipt is inserted only when all four pieces were found: printer
                        ' number, TOTALE EURO row, COD.FISC.: row and SF. row. The values are then
                        ' cleared for the next receipt.
                        If VecchiaCassa = "SI" Then
                            InserisciScontrinodaFile(NuovoFiscale, NumeroFineRiga, NumeroStampante, NuovoNumeroIncasso, NuovaData)
                            NuovoFiscale = ""
                            NumeroFineRiga = ""
                            NuovoNumeroIncasso = ""
                            VecchiaCassa = "NO"
                        End If

                    Next

                    drele8.Close()
                End If

            Next

            drele.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The counters are shown in the message, then cleared with Nothing so that the next import
        ' starts from their default values. Timer3 is also stopped.
        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti _
 & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite _
 & vbNewLine & "Totale Scontrini Già Inseriti da BIG 2 Touch : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = Nothing
        ContatoreStoricoListaVendite = Nothing
        ContatoreStoricoTempCassa = Nothing
        ContatoreCassaTotale = Nothing
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Loads the text file line by line into BigIITouchTemp. Only the lines that
    ''' CaricaFileDaBigIITouch later searches for are kept. The Finally closes both the connection
    ''' and the file even when a line fails to convert.
    ''' </summary>
    Private Sub TravasaInDatabaseBigIITouch(ByVal percorsofile As String)
        ' NomeCassa here is a local variable with the same name as the form's NomeCassa, so
        ' assigning the printed text to it does not change the register name set in
        ' RadioButton21_CheckedChanged.
        Dim NomeCassa As String
        Dim NumCassa As Integer
        Dim NumeroScontrino As Integer
        Dim NumeroBattuta As Integer
        Dim Data As Date
        Dim Ora As Date
        Dim VediDaInviare As Boolean = False
        ' FreeFile gives an unused file number. FileOpen runs before the Try, so a file that
        ' cannot be opened exits here without reaching FileClose.
        Dim FF As Integer = FreeFile()

        FileOpen(FF, percorsofile, OpenMode.Input)
        Try

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Each line is split on tab when it contains one, otherwise on "|". Field 0 is the printed
        ' text, 1 and 2 the receipt and line numbers, 3 and 4 date and time, 5 the closure number.
        While Not (EOF(FF))
            Dim linea As String = LineInput(FF).ToString

            Dim words() As String
            If linea.Contains(vbTab) Then
                words = linea.Split(vbTab)
            Else
                words = linea.Split("|")
            End If

            If words.Count > 1 Then
                ' Lines whose receipt, line or closure field is not numeric are skipped. This
                ' drops header lines and keeps the later string-built queries on numeric values.
                If IsNumeric(words(1)) And IsNumeric(words(2)) And IsNumeric(words(5)) Then

                    NomeCassa = words(0)
                    NumeroScontrino = words(1)
                    NumeroBattuta = words(2)
                    Data = words(3)
                    Ora = words(4)
                    NumCassa = words(5)

                    VediDaInviare = False

                    ' Only four kinds of lines are kept: the printer line, whose BT follows a long
                    ' run of spaces, the tax code line, the total line, and the SF. line, which
                    ' must also contain a colon.
                    If NomeCassa.Contains("                      BT") Then
                        VediDaInviare = True
                    End If


                    If NomeCassa.Contains("COD.FISC.: ") Then
                        VediDaInviare = True
                    End If

                    If NomeCassa.Contains("TOTALE EURO") Then
                        VediDaInviare = True
                    End If

                    If NomeCassa.Contains("SF.") And NomeCassa.Contains(":") Then
                        VediDaInviare = True
                    End If

                    If VediDaInviare Then
                        ' The OLE DB placeholders are positional, so the parameters must be added
                        ' in the same order as the column list, whatever names they are given.
                        Dim sqlaggiorna As String = "INSERT INTO BigIITouchTemp "
                        sqlaggiorna = sqlaggiorna & "(Battuta,NumeroScontrino,NumeroBattuta,Data,Ora,NumeroChiusur) " _
                            & "VALUES (?,?,?,?,?,?)"
                        Dim cmdInviaSchedaCassa As New OleDbCommand(sqlaggiorna, objConnection)
                        cmdInviaSchedaCassa.Parameters.AddWithValue("@Battuta", NomeCassa)
                        cmdInviaSchedaCassa.Parameters.AddWithValue("@NumeroScontrino", NumeroScontrino)
                        cmdInviaSchedaCassa.Parameters.AddWithValue("@NumeroBattuta", NumeroBattuta)
                        ' Data keeps only the date part of the parsed field, while Ora keeps its
                        ' whole value.
                        cmdInviaSchedaCassa.Parameters.Add("@Data", OleDbType.Date).Value = Data.Date
                        cmdInviaSchedaCassa.Parameters.Add("@Ora", OleDbType.Date).Value = Ora
                        cmdInviaSchedaCassa.Parameters.AddWithValue("@NumeroChiusur", NumCassa)
                        Dim daInviaSchedaCassa As OleDbDataAdapter
                        daInviaSchedaCassa = cmdInviaSchedaCassa.ExecuteScalar
                    End If

                End If
            End If

        End While

        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        FileClose(FF)
        End Try
    End Sub

#End Region

#Region "Maschera Importazione ed esportazione dei Dati"
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        EsportaDB()
    End Sub

    ''' <summary>
    ''' Copies Database.mdb from the program folder into a folder the user chooses. The copy name
    ''' carries a zero-padded timestamp.
    ''' </summary>
    Private Sub EsportaDB()

        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim PercorsoEsportazione As String = FolderBrowserDialog1.SelectedPath
        ' With no folder chosen (dialog cancelled) nothing is exported, instead of the drive root.
        If System.IO.Directory.Exists(PercorsoEsportazione) = False Then Exit Sub

        Try

            Dim GiornoString As String = ""
            Dim MeseString As String = ""
            Dim OraString As String = ""
            Dim MinutoString As String = ""
            Dim SecondoString As String = ""

            ' Each component below 10 gets a "0" prefix, so 5 March at 09:07:02 gives
            ' Database_20240305090702.mdb, for example.
            If Date.Today.Month < 10 Then
                MeseString = "0"
            End If

            If Date.Today.Day < 10 Then
                GiornoString = "0"
            End If

            If Date.Now.Hour < 10 Then
                OraString = "0"
            End If

            If Date.Now.Minute < 10 Then
                MinutoString = "0"
            End If

            If Date.Now.Second < 10 Then
                SecondoString = "0"
            End If

            ' File.Copy is called without overwrite, so a file with the same name already in the
            ' folder raises an error. The Catch then shows the "NON Esportato" message, and so
            ' does a missing source file.
            System.IO.File.Copy(Application.StartupPath & "\Database.mdb", PercorsoEsportazione & "\Database_" & Date.Today.Year & MeseString & Date.Today.Month & GiornoString & Date.Today.Day & OraString & Date.Now.Hour & MinutoString & Date.Now.Minute & SecondoString & Date.Now.Second & ".mdb")
            MsgBox("Database Esportato.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Database NON Esportato.", MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a database file. A cancelled dialog clears FileName, so File.Exists fails
    ''' and TextBox62 is emptied. A file is stored in TextBox62 only if VerificaFileDB accepts it,
    ''' and Button35_Click reads it from there.
    ''' </summary>
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click

        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""
        Dim PercorsoEsportazione As String = OpenFileDialog1.FileName

        If System.IO.File.Exists(PercorsoEsportazione) Then
            If VerificaFileDB(PercorsoEsportazione) Then
                TextBox62.Text = PercorsoEsportazione
                MsgBox("File conforme.", MsgBoxStyle.Information)
            Else
                TextBox62.Text = ""
                MsgBox("File non conforme.", MsgBoxStyle.Critical)
            End If

        Else
            TextBox62.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Opens the file through the Jet 4.0 OLE DB provider and runs a Count on StoricoListaVendite,
    ''' SistemaTSdati and TABAGG. The counts are not used; the file passes if all three queries run.
    ''' Any error, such as a missing table or a file that is not a Jet database, closes the
    ''' connection and returns False.
    ''' </summary>
    Private Function VerificaFileDB(ByVal DBdaImportare As String) As Boolean
        Dim objNuovoconnection As OleDb.OleDbConnection = Nothing
        Try
            objNuovoconnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DBdaImportare + ";Persist Security Info=False")
            If objNuovoconnection.State = ConnectionState.Closed Then
                objNuovoconnection.Open()
            End If

            Dim sqliminore As String = ""

            sqliminore = "SELECT Count(*) FROM StoricoListaVendite"
            Dim cmdiminore1 As New OleDbCommand(sqliminore, objNuovoconnection)
            Dim driminore1 As OleDbDataReader
            driminore1 = cmdiminore1.ExecuteReader()
            driminore1.Read()
            driminore1.Close()


            sqliminore = "SELECT Count(*) FROM SistemaTSdati"
            Dim cmdiminore2 As New OleDbCommand(sqliminore, objNuovoconnection)
            Dim driminore2 As OleDbDataReader
            driminore2 = cmdiminore2.ExecuteReader()
            driminore2.Read()
            driminore2.Close()

            sqliminore = "SELECT Count(*) FROM TABAGG"
            Dim cmdiminore3 As New OleDbCommand(sqliminore, objNuovoconnection)
            Dim driminore3 As OleDbDataReader
            driminore3 = cmdiminore3.ExecuteReader()
            driminore3.Read()
            driminore3.Close()


            If objNuovoconnection.State = ConnectionState.Open Then
                objNuovoconnection.Close()
            End If

            Return True
        Catch ex As Exception
            If objNuovoconnection IsNot Nothing Then
                objNuovoconnection.Close()
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the current database with the one in TextBox62, after the user confirms.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click

        If TextBox62.Text = "" Then
            MsgBox("Nessun Database Selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Sostituire il Database attuale con quello selezionato? " & "(" & TextBox62.Text & ")", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim GiornoString As String = ""
            Dim MeseString As String = ""
            Dim OraString As String = ""
            Dim MinutoString As String = ""
            Dim SecondoString As String = ""

            If Date.Today.Month < 10 Then
                MeseString = "0"
            End If

            If Date.Today.Day < 10 Then
                GiornoString = "0"
            End If

            If Date.Now.Hour < 10 Then
                OraString = "0"
            End If

            If Date.Now.Minute < 10 Then
                MinutoString = "0"
            End If

            If Date.Now.Second < 10 Then
                SecondoString = "0"
            End If

            ' The current Database.mdb is first copied to a timestamped name in the program
            ' folder, with overwrite allowed. Only then is it overwritten by the selected file, so
            ' the previous data survives as that copy.
            System.IO.File.Copy(Application.StartupPath & "\Database.mdb", Application.StartupPath & "\Database_" & Date.Today.Year & MeseString & Date.Today.Month & GiornoString & Date.Today.Day & OraString & Date.Now.Hour & MinutoString & Date.Now.Minute & SecondoString & Date.Now.Second & ".mdb", True)
            System.IO.File.Copy(TextBox62.Text, Application.StartupPath & "\Database.mdb", True)

            ' The reload runs after the copy so that it works on the new file. The checkbox
            ' captions are built from CodRegione, CodASL, CodSSA and PivaP after
            ' CaricaDatiProprietario and CercaCassa have run.
            CaricaDatiProprietario()
            CercaCassa()
            CheckBox2.Text = "Codice Regione " + CodRegione
            CheckBox3.Text = "Codice ASL " + CodASL
            CheckBox8.Text = "Codice SSA " + CodSSA
            CheckBox10.Text = "P.Iva " + PivaP
            CaricaCassa()
            AggiornaDB()
            MsgBox("Database Importato.", MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' The grid is cleared on every change, including when the button is unchecked. The remaining
    ''' setup runs only when the button becomes checked.
    ''' </summary>
    Private Sub RadioButton21_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton21.CheckedChanged

        DataGridView6.Rows.Clear()

        If RadioButton21.Checked = True Then

            PictureBox8.Image = PictureBox15.Image

            ' TabCassa and NomeCassa are form-wide values. NomeCassa is used in the labels and
            ' ComboBox4 below.
            TabCassa = "StoricoTempNettuna700"

            NomeCassa = "Nettuna 700"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 700"

            Label58.Text = "Istruzioni:" & vbNewLine _
& "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbNewLine _
& "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine _
& "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            ' The expected column headings are stored in VerificaS01 to VerificaS05, and the colon
            ' in StringadiControllo.
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"

            ComboBox4.Text = NomeCassa

        End If

    End Sub

#End Region

End Class
