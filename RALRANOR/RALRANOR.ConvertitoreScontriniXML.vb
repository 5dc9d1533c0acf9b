' Builds a spending-report XML file from the rows of an Excel worksheet, and sets up the form when
' one cash-register type is picked. CreaFileXMLscontrini opens the workbook through late-bound COM
' and reads up to five user-chosen columns per row. It checks each row and appends a documentSpesa
' block to one growing string, which is wrapped in the owner header read from CodRegione, CodASL,
' CodSSA and CodFiscP. The string is then written to a timestamped file, with a separate log for
' unreadable rows, and the BackgroundWorker import can be started on it.
' RadioButton91_CheckedChanged fills the shared fields TabCassa, NomeCassa and VerificaS01–S05
' with this register's values.
Imports System.ServiceModel
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.DateTime
Imports System.Math
Imports System.Windows.Forms.DataFormats
Imports System.Convert
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Threading

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Requires the source path in TextBox68 and an output folder, and reads column letters from
    ''' TextBox70–74, the device id from TextBox69 and the date layout from ComboBox1; it resets the
    ''' shared RigheProblematiche log and fills it as rows fail.
    ''' </summary>
    Private Sub CreaFileXMLscontrini()

        Dim DataOraStampa As Date
        Dim NumeroRighe As Integer
        Dim VarFlag As Boolean

        ' The whole document is held in memory and written in one call at the end, so nothing
        ' reaches disk if a later step throws.
        Dim TestoDaScrivereNelFile As String = "<precompilata>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<proprietario>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<cfProprietario>" & CodFiscP & "</cfProprietario>" & vbCrLf
        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "</proprietario>" & vbCrLf
        RigheProblematiche = ""
        NumeroRighe = 0


        Dim NumDoc As String = ""
        Dim DataOrar As String = ""
        Dim ImportoTo As String = ""
        Dim CodFisc As String = ""
        Dim ImportoTotale As String = ""
        Dim ColonnaDocumento As Integer = 0
        Dim ColonnaData As Integer = 0
        Dim ColonnaTotalePros As Integer = 0
        Dim ColonnaCodFiscInserito As Integer = 0
        Dim ColonnaCodFisc As Integer = 0
        Dim RigaFinale As Integer
        VarFlag = True 'Setto la variabile a True all'inizio

        ' With no source file chosen the method stops before any dialog or Excel instance is
        ' opened.
        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Cancelling the dialog blanks the path, so Directory.Exists below is false and the method
        ' ends without a message.
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""

        If Directory.Exists(FolderBrowserDialog2.SelectedPath) Then


            ' Declared outside the Try so the Catch can still close the workbook and quit Excel
            ' after a failure part-way through.
            Dim MyXLS As Object = Nothing
            Dim MyWB As Object = Nothing
            Try

                ' Each column letter is turned into the numeric index that Cells(row, column)
                ' needs; the extra-amount column is optional and stays 0 when its box is blank.
                ColonnaCodFisc = CalcolaColonna(TextBox70.Text)
                ColonnaDocumento = CalcolaColonna(TextBox71.Text)
                ColonnaData = CalcolaColonna(TextBox72.Text)
                ColonnaTotalePros = CalcolaColonna(TextBox73.Text)
                If TextBox74.Text.Replace(" ", "") <> "" Then
                    ColonnaCodFiscInserito = CalcolaColonna(TextBox74.Text)
                End If

                Dim MyWS As Object

                ' Late binding through CreateObject needs Excel installed on the machine, and
                ' every call on these objects is resolved at run time.
                MyXLS = CreateObject("Excel.Application")
                MyWB = MyXLS.Workbooks.Open(TextBox68.Text)
                MyWS = MyWB.Worksheets(1)
                MyWS.activate()
                ' The row count comes from the date column only: scanning stops at its first empty
                ' cell, so if rows 1–4 hold dates and row 5 is empty, RigaFinale becomes 5 and
                ' rows 1 to 4 are read, even if other columns continue below.
                RigaFinale = 1
                While MyWS.Cells(RigaFinale, ColonnaData).Value IsNot Nothing
                    RigaFinale += 1
                End While

                ' The bar advances only for rows actually written, and at most RigaFinale − 1 rows
                ' are written, so Value can never pass Maximum.
                ProgressBar4.Maximum = RigaFinale
                ProgressBar4.Value = 0
                ' Row 1 is processed like any other, so a heading row in the sheet is simply
                ' rejected by the checks below.
                For I As Integer = 1 To RigaFinale - 1 'Cella iniziale
                    VarFlag = True 'Setto la variabile a True all'inizio della lettura della riga
                    Try
                        ' An empty cell gives Nothing, so .ToString throws and the row is logged;
                        ' a row with several bad cells is logged once per cell.
                        NumDoc = MyWS.Cells(I, ColonnaDocumento).Value.ToString.TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & I & vbNewLine
                        NumDoc = ""
                    End Try
                    ' Stripping a midnight time keeps a date-only cell short enough to pass the
                    ' 6–10 character length check further down.
                    Try
                        '1 - Leggo la data dello scontrino

                        DataOrar = MyWS.Cells(I, ColonnaData).Value.ToString.Replace(" 00:00:00", "").TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & I & vbNewLine
                        DataOrar = ""
                    End Try
                    Try
                        ' Dots become commas so the amount reads with a comma decimal separator;
                        ' the numeric test below ignores commas.
                        ImportoTo = MyWS.Cells(I, ColonnaTotalePros).Value.ToString.Replace(".", ",").ToString.TrimEnd(" ")

                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & I & vbNewLine
                        ImportoTo = ""
                    End Try

                    Try
                        ' All spaces are removed, not just trailing ones, so a code typed in
                        ' groups still reaches the 16-character check.
                        CodFisc = (MyWS.Cells(I, ColonnaCodFisc).Value.ToString).TrimEnd(" ").Replace(" ", "")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & I & vbNewLine
                        CodFisc = ""
                    End Try

                    'Eseguo i Diversi Controlli e Trasformazioni dei dati
                    If TextBox74.Text.Replace(" ", "") <> "" Then
                        ' Like the four reads above, an empty cell here lists the row as a problem
                        ' and leaves the field empty, so the row is skipped.
                        Try
                            ImportoTotale = MyWS.Cells(I, ColonnaCodFiscInserito).Value.ToString.Replace(".", ",")
                        Catch ex As Exception
                            RigheProblematiche = RigheProblematiche & "Problema nella riga " & I & vbNewLine
                            ImportoTotale = ""
                        End Try
                        ' Both strings are added as numbers through late-bound conversion; under a
                        ' comma-decimal culture "10,50" and "2,00" give 12,5, and the sum is
                        ' stored back as text.
                        If IsNumeric(ImportoTo) And IsNumeric(ImportoTotale) Then
                            ImportoTo = ImportoTo * 1 + (ImportoTotale * 1) * (1)
                        Else
                            VarFlag = False
                        End If

                    End If
                    ' In Visual Basic an empty string also equals Nothing, so a blank tax code
                    ' fails here as well as a missing one.
                    If CodFisc = Nothing Then
                        VarFlag = False
                    ElseIf CodFisc.Length <> 16 Then
                        VarFlag = False
                    End If


                    ' Only digits and commas survive this test, so an amount such as "12,50"
                    ' passes while text or a blank is rejected.
                    If Not IsNumeric(ImportoTo.ToString.Replace(",", "")) Then
                        VarFlag = False
                    End If

                    ' After dropping slashes and dashes the date must be all digits and 6 to 10
                    ' characters long, e.g. an 8-character GGMMAAAA value or a 10-character
                    ' GG/MM/AAAA value.
                    If IsNumeric(DataOrar.Replace("/", "").Replace("-", "")) = True And DataOrar.Length > 5 And DataOrar.Length < 11 Then
                        ' Each case cuts day, month and year from fixed positions and joins them
                        ' as day/month/year; assigning that string to a Date converts it with the
                        ' current culture's date order.
                        Select Case ComboBox1.Text
                            Case "GG/MM/AAAA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(3, 2) & "/" & DataOrar.Substring(6, 4)
                            Case "GG/MM/AA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(3, 2) & "/" & DataOrar.Substring(6, 2)
                            Case "AAAA/MM/GG"
                                ' Year-first layouts put the day at offset 8 and the month at
                                ' offset 5, so a 10-character AAAA-MM-GG value is reordered to
                                ' GG/MM/AAAA.
                                DataOraStampa = DataOrar.Substring(8, 2) & "/" & DataOrar.Substring(5, 2) & "/" & DataOrar.Substring(0, 4)
                            Case "GG-MM-AAAA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(3, 2) & "/" & DataOrar.Substring(6, 4)
                            Case "GG-MM-AA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(3, 2) & "/" & DataOrar.Substring(6, 2)
                            Case "AAAA-MM-GG"
                                DataOraStampa = DataOrar.Substring(8, 2) & "/" & DataOrar.Substring(5, 2) & "/" & DataOrar.Substring(0, 4)
                            Case "GGMMAAAA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(2, 2) & "/" & DataOrar.Substring(4, 4)
                            Case "GGMMAA"
                                DataOraStampa = DataOrar.Substring(0, 2) & "/" & DataOrar.Substring(2, 2) & "/" & DataOrar.Substring(4, 2)
                            Case "AAAAMMGG"
                                DataOraStampa = DataOrar.Substring(6, 2) & "/" & DataOrar.Substring(4, 2) & "/" & DataOrar.Substring(0, 4)
                            Case "AAMMGG"
                                DataOraStampa = DataOrar.Substring(4, 2) & "/" & DataOrar.Substring(2, 2) & "/" & DataOrar.Substring(0, 2)
                        End Select
                    Else
                        VarFlag = False
                    End If

                    ' Only rows that passed every check are written; rejected rows are dropped
                    ' without a log entry unless a cell read also failed.
                    If VarFlag = True Then
                        Dim MeseRiferimento As String = ""
                        Dim GiornoRiferimento As String = ""

                        ' Month and day are zero-padded by hand, so month 3 and day 7 are written
                        ' as 03 and 07 in the yyyy-MM-dd form used by both date elements.
                        If DataOraStampa.Month < 10 Then
                            MeseRiferimento = "0"
                        End If
                        If DataOraStampa.Day < 10 Then
                            GiornoRiferimento = "0"
                        End If


                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & "<documentoSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<idSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbCrLf

                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<dataEmissione>" &
                            DataOraStampa.Year & "-" &
                            MeseRiferimento & DataOraStampa.Month & "-" &
                            GiornoRiferimento & DataOraStampa.Day & "</dataEmissione>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "<numDocumentoFiscale>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & vbTab & "<dispositivo>" & TextBox69.Text & "</dispositivo>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & vbTab & "<numDocumento>" & NumDoc & "</numDocumento>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & "</numDocumentoFiscale>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "</idSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<dataPagamento>" & DataOraStampa.Year & "-" & MeseRiferimento & DataOraStampa.Month & "-" & GiornoRiferimento & DataOraStampa.Day & "</dataPagamento>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<flagOperazione>I</flagOperazione>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<cfCittadino>" & CodFisc & "</cfCittadino>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "<voceSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & " <tipoSpesa>" & TipoSpesaTipologia & "</tipoSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & vbTab & " <importo>" & ImportoTo & "</importo>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & vbTab & "</voceSpesa>" & vbCrLf
                        TestoDaScrivereNelFile = TestoDaScrivereNelFile & "</documentoSpesa>" & vbCrLf

                        ' NumeroRighe counts written documents only; it is not used again in this
                        ' method.
                        NumeroRighe += 1
                        ProgressBar4.Value += 1
                    End If
                Next

                ' The root element is closed and Excel released before the file is written, so the
                ' instance is gone even if the user never answers the later prompts.
                TestoDaScrivereNelFile = TestoDaScrivereNelFile & "</precompilata>"
                MyWB.close()
                MyWB = Nothing
                MyXLS.quit()
                MyXLS = Nothing
                Dim NomeFileDaCreare As String

                Dim MeseG As String = ""
                Dim GiornoG As String = ""
                Dim OraG As String = ""
                Dim minG As String = ""
                Dim dataG As String = ""

                If Date.Today.Month < 10 Then
                    MeseG = "0"
                End If
                If Date.Today.Day < 10 Then
                    GiornoG = "0"
                End If
                If Date.Now.Hour < 10 Then
                    OraG = "0"
                End If
                If Date.Now.Minute < 10 Then
                    minG = "0"
                End If
                If Date.Now.Second < 10 Then
                    dataG = "0"
                End If

                ' The name is the folder plus FileXML_ followed by a zero-padded date and time,
                ' e.g. month 3 and second 5 give 03 and 05, so repeated runs in different seconds
                ' do not collide.
                NomeFileDaCreare = FolderBrowserDialog2.SelectedPath & "\" & "FileXML" & "_" & Date.Today.Year & MeseG & Date.Today.Month & GiornoG & Date.Today.Day & "_" & OraG & Date.Now.Hour & minG & Date.Now.Minute & dataG & Date.Now.Second & ".xml"
                ' AppendAllText creates the file when absent; a file of the same name would be
                ' extended, not replaced.
                File.AppendAllText(NomeFileDaCreare, TestoDaScrivereNelFile)

                MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

                ' The error log reuses the same padded time parts, with an FileXLS_Errori_ prefix
                ' and a .txt extension, and is written only when some cell failed to read.
                If RigheProblematiche <> "" Then
                    Dim NomeLogErrori As String
                    NomeLogErrori = FolderBrowserDialog2.SelectedPath & "\" & "FileXLS_Errori_" & Date.Today.Year & MeseG & Date.Today.Month & GiornoG & Date.Today.Day & "_" & OraG & Date.Now.Hour & minG & Date.Now.Minute & dataG & Date.Now.Second & ".txt"
                    MsgBox("Attenzione ci sono stati dei problemi nell'impostazione." & vbCrLf & "I dettagli sono salvati nel file : " & NomeLogErrori, MsgBoxStyle.Exclamation)
                    File.AppendAllText(NomeLogErrori, RigheProblematiche)
                End If
                ProgressBar4.Value = 0
                ' Choosing Yes switches to the import tab, points TextBox50 at the new file and
                ' selects RadioButton26 before the import starts.
                If MsgBox("Importare ora il file generato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TabControl1.SelectedTab = TabPage11
                    TextBox50.Text = NomeFileDaCreare
                    RadioButton26.Checked = True
                    ProgressBar1.Value = 0
                    ' The bar's maximum is set from the file's document count before the worker
                    ' starts, so progress updates during the import stay in range.
                    ProgressBar1.Maximum = NumeroScontriniFile(TextBox50.Text)

                    Timer3.Interval = 1
                    Timer3.Start()
                    BackgroundWorker1.RunWorkerAsync()
                End If


            Catch ex As Exception
                ' Each cleanup call has its own Try, so a failure closing the workbook still lets
                ' Excel quit before the error text is shown.
                Try
                    If MyWB IsNot Nothing Then MyWB.close()
                Catch
                End Try
                Try
                    If MyXLS IsNot Nothing Then MyXLS.quit()
                Catch
                End Try
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs also when the button is cleared, but changes nothing then; when it is checked, it sets
    ''' the logo, TabCassa, NomeCassa and the three instruction labels for this register.
    ''' </summary>
    Private Sub RadioButton91_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton91.CheckedChanged
        If RadioButton91.Checked = True Then
            PictureBox8.Image = PictureBox111.Image
            TabCassa = "StoricoTempMicrelecEDOPlus"
            NomeCassa = "Microlec EDOPlus"
            Label57.Text = "File CSV esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Microlec EDOPlus"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            ' Five expected text values and the ":" separator are stored in shared fields for use
            ' outside this handler.
            VerificaS01 = "NUMERO"
            VerificaS02 = "DATA E ORA"
            VerificaS03 = "TOTALE EURO"
            VerificaS04 = "TOTALE "
            VerificaS05 = "CODICE FISCALE CLIENTE"
            StringadiControllo = ":"

        End If
    End Sub

End Class
