' Turns rows of an Excel worksheet, opened through COM automation, into a "precompilata" XML text
' with one proprietario header and one documentoSpesa block per valid row. It then saves that text
' to a timestamped file in a chosen folder and writes any row-read problems to a companion text
' file. Finally it can hand the file to the import tab, where a timer and a background worker do
' the work. The other handlers fill in column presets, set up the form for the Nettuna 300
' register, and copy a selected document into the single-entry form.
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.IO
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.ServiceModel
Imports System.Data.OleDb
Imports System.IO.Compression
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    Private Sub CreaFileXML()

        ' Built by string concatenation, so the header values are written exactly as the fields
        ' hold them.
        Dim myXML As String = "<precompilata>" & vbNewLine
        myXML = myXML & vbTab & "<proprietario>" & vbNewLine
        myXML = myXML & vbTab & vbTab & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
        myXML = myXML & vbTab & vbTab & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
        myXML = myXML & vbTab & vbTab & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        myXML = myXML & vbTab & vbTab & "<cfProprietario>" & CodFiscP & "</cfProprietario>" & vbNewLine
        myXML = myXML & vbTab & "</proprietario>" & vbNewLine


        ' RigheProblematiche is shared form state: it is reset here and collects one line per
        ' failed cell read, and its content decides later whether an error file is written.
        RigheProblematiche = ""
        Dim ContaLinee As Integer = 0

        Dim myNumCol As String = ""
        Dim myCF As String = ""
        Dim myData As String = ""
        Dim myPiva As String = ""
        Dim myPrezzoTotale As String = ""

        Dim xcolumn5 As Integer = 0
        Dim xcolumn4 As Integer = 0
        Dim xcolumn3 As Integer = 0
        Dim xcolumn2 As Integer = 0
        Dim xcolumn1 As Integer = 0
        Dim ControlloNumero As Boolean = True
        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' When the dialog is cancelled, the path is cleared so the Exists check below fails and
        ' the method exits.
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If Not System.IO.Directory.Exists(FolderBrowserDialog2.SelectedPath) Then
            Exit Sub
        End If
        Try
            ' Each textbox holds a column letter, for example "H" or "AD" as set by Button44.
            ' CalcolaColonna's result is used as the column index in Cells.
            xcolumn1 = CalcolaColonna(TextBox70.Text)
            xcolumn2 = CalcolaColonna(TextBox71.Text)
            xcolumn3 = CalcolaColonna(TextBox72.Text) 'Data
            xcolumn4 = CalcolaColonna(TextBox73.Text)
            ' The fifth column is optional; when its textbox is blank, xcolumn5 stays 0 and is
            ' never read.
            If Not TextBox74.Text.Replace(" ", "") = "" Then
                xcolumn5 = CalcolaColonna(TextBox74.Text)
            End If

            Dim xlApp As Object
            xlApp = CreateObject("Excel.Application")
            Dim xlWb As Object = Nothing
            Try
            ' The Try/Finally that starts here makes sure the workbook is closed and Excel quits
            ' even if reading fails.
            xlWb = xlApp.Workbooks.Open(TextBox68.Text)
            Dim xlWs As Object = xlWb.Worksheets(1)
            xlWs.activate()
            Dim ENDRIGA As Integer = 1
            ' The row count comes from the date column alone. If rows 1–3 hold dates and row 4 is
            ' empty, ENDRIGA ends at 4 and rows 1–3 are processed, so a gap in that column cuts
            ' the scan short.
            While xlWs.Cells(ENDRIGA, xcolumn3).Value IsNot Nothing
                ENDRIGA = ENDRIGA + 1
            End While
            ProgressBar4.Maximum = ENDRIGA


            ProgressBar4.Value = 0

            ' Row 1 is included. A header row there fails the date or codice fiscale checks and is
            ' simply skipped.
            For RigaAttuale As Integer = 1 To ENDRIGA - 1
                ' ControlloNumero starts true for each row, and any failed check below clears it
                ' so the row produces no XML.
                ControlloNumero = True
                Try
                    ' An empty cell gives a Nothing Value, and calling ToString on it throws. The
                    ' catch records the row number and uses an empty string instead.
                    myNumCol = xlWs.Cells(RigaAttuale, xcolumn2).Value.ToString.TrimEnd(" ")
                Catch ex As Exception
                    RigheProblematiche = RigheProblematiche & "Problema nella riga " & RigaAttuale & vbNewLine
                    myNumCol = ""
                End Try
                Try
                    ' Date cells that come back with a midnight time part have " 00:00:00"
                    ' stripped, leaving only the date text.
                    myData = xlWs.Cells(RigaAttuale, xcolumn3).Value.ToString.Replace(" 00:00:00", "").TrimEnd(" ")
                Catch ex As Exception
                    RigheProblematiche = RigheProblematiche & "Problema nella riga " & RigaAttuale & vbNewLine
                    myData = ""
                End Try
                Try
                    ' Dots become commas, so "12.5" is stored as "12,5".
                    myPrezzoTotale = xlWs.Cells(RigaAttuale, xcolumn4).Value.ToString.Replace(".", ",").ToString.TrimEnd(" ")
                Catch ex As Exception
                    RigheProblematiche = RigheProblematiche & "Problema nella riga " & RigaAttuale & vbNewLine
                    myPrezzoTotale = ""
                End Try
                Try
                    ' Every space is removed from the codice fiscale, not just trailing ones,
                    ' before its length is checked.
                    myCF = xlWs.Cells(RigaAttuale, xcolumn1).Value.ToString.TrimEnd(" ").Replace(" ", "")
                Catch ex As Exception
                    RigheProblematiche = RigheProblematiche & "Problema nella riga " & RigaAttuale & vbNewLine
                    myCF = ""
                End Try

                If Not TextBox74.Text.Replace(" ", "") = "" Then

                    Try
                        myPiva = xlWs.Cells(RigaAttuale, xcolumn5).Value.ToString.Replace(".", ",")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & RigaAttuale & vbNewLine
                        myPiva = ""
                    End Try
                    ' When the fifth column is set, the two values are added. For example, "10,5"
                    ' and "2" give 12.5, which is stored back as text in the current culture's
                    ' format. If either is not numeric, the row is rejected.
                    If IsNumeric(myPrezzoTotale) And IsNumeric(myPiva) Then
                        myPrezzoTotale = CDbl(myPrezzoTotale) * CInt(1) + CDbl(myPiva) * CInt(1) * CInt(1)
                    Else
                        ControlloNumero = False
                    End If
                End If


                ''controlla se cè  il cf
                If myCF = Nothing Then
                    ControlloNumero = False

                ElseIf Not myCF.Length = 16 Then
                    ControlloNumero = False
                End If

                ' Commas are removed only for this numeric test; the importo written later keeps
                ' its comma.
                If Not IsNumeric(myPrezzoTotale.ToString.Replace(",", "")) Then
                    ControlloNumero = False
                End If

                Dim dataDocumento As DateTime
                ' With separators removed, the date must be all digits, and the raw text must be 6
                ' to 10 characters long. Both "05/03/2024" (10) and "050324" (6) pass.
                If IsNumeric(myData.Replace("/", "").Replace("-", "")) And myData.Length > 5 And myData.Length < 11 Then

                    'GG/MM/AAAA GG/MM/AA AAAA/MM/GG GGMMAAAA GGMMAA AAAAMMGG

                    Select Case ComboBox1.Text
                        Case "GG/MM/AAAA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(3, 2) & "/" & myData.Substring(6, 4))
                        Case "GG/MM/AA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(3, 2) & "/" & myData.Substring(6, 2))
                        Case "AAAA/MM/GG"
                            dataDocumento = CDate(myData.Substring(8, 2) & "/" & myData.Substring(5, 2) & "/" & myData.Substring(0, 4))
                        Case "GG-MM-AAAA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(3, 2) & "/" & myData.Substring(6, 4))
                        Case "GG-MM-AA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(3, 2) & "/" & myData.Substring(6, 2))
                        Case "AAAA-MM-GG"
                            dataDocumento = CDate(myData.Substring(8, 2) & "/" & myData.Substring(5, 2) & "/" & myData.Substring(0, 4))
                        Case "GGMMAAAA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(2, 2) & "/" & myData.Substring(4, 4))
                        Case "GGMMAA"
                            dataDocumento = CDate(myData.Substring(0, 2) & "/" & myData.Substring(2, 2) & "/" & myData.Substring(4, 2))
                        Case "AAAAMMGG"
                            dataDocumento = CDate(myData.Substring(6, 2) & "/" & myData.Substring(4, 2) & "/" & myData.Substring(0, 4))
                        Case "AAMMGG"
                            dataDocumento = CDate(myData.Substring(4, 2) & "/" & myData.Substring(2, 2) & "/" & myData.Substring(0, 2))
                    End Select
                Else

                    ControlloNumero = False
                End If
                ' Only rows that passed every check are written and counted in ContaLinee and the
                ' progress bar.
                If ControlloNumero Then


                    Dim mymeseDoc As String = ""
                    Dim mygiorno As String = ""
                    ' The zero prefixes make dataEmissione and dataPagamento come out as
                    ' 2024-03-05 and not 2024-3-5.
                    If dataDocumento.Month < 10 Then
                        mymeseDoc = "0"
                    End If
                    If dataDocumento.Day < 10 Then
                        mygiorno = "0"
                    End If

                    ' The same date is written as both dataEmissione and dataPagamento. The pIva
                    ' is the owner's PivaP, and tipoSpesa is the form-wide TipoSpesaTipologia.
                    myXML = myXML & "<documentoSpesa>" & vbNewLine
                    'id spesa
                    myXML = myXML & vbTab & "<idSpesa>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & "<pIva>" & PivaP & "</pIva>" & vbNewLine 'la stessa del file xml
                    myXML = myXML & vbTab & vbTab & "<dataEmissione>" & dataDocumento.Year & "-" & mymeseDoc & dataDocumento.Month & "-" & mygiorno & dataDocumento.Day & "</dataEmissione>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & "<numDocumentoFiscale>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & vbTab & "<dispositivo>1</dispositivo>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & vbTab & "<numDocumento>" & myNumCol & "</numDocumento>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & "</numDocumentoFiscale>" & vbNewLine
                    myXML = myXML & vbTab & "</idSpesa>" & vbNewLine
                    myXML = myXML & vbTab & "<dataPagamento>" & dataDocumento.Year & "-" & mymeseDoc & dataDocumento.Month & "-" & mygiorno & dataDocumento.Day & "</dataPagamento>" & vbNewLine
                    ' Every generated document is flagged "I".
                    myXML = myXML & vbTab & "<flagOperazione>" & "I" & "</flagOperazione>" & vbNewLine
                    myXML = myXML & vbTab & "<cfCittadino>" & myCF & "</cfCittadino>" & vbNewLine
                    myXML = myXML & vbTab & "<voceSpesa>" & vbNewLine
                    myXML = myXML & vbTab & vbTab & " <tipoSpesa>" & TipoSpesaTipologia & "</tipoSpesa>" & vbNewLine '' tipologia di spesa
                    myXML = myXML & vbTab & vbTab & " <importo>" & myPrezzoTotale & "</importo>" & vbNewLine
                    myXML = myXML & vbTab & "</voceSpesa>" & vbNewLine
                    myXML = myXML & "</documentoSpesa>" & vbNewLine
                    ContaLinee = ContaLinee + 1
                    ProgressBar4.Value += 1
                End If
            Next
            ' The root is closed only after all rows are written; an exception before this point
            ' skips the save entirely.
            myXML = myXML & "</precompilata>"
            Finally
                If xlWb IsNot Nothing Then xlWb.close()
                xlApp.quit()
            End Try

            Dim nomeDocXML As String

            Dim mymese As String = ""
            Dim myaltro As String = ""
            Dim myaltro2 As String = ""
            Dim myaltro3 As String = ""
            Dim myaltro4 As String = ""
            ' Each date and time part below 10 gets a "0" prefix, so the name is always
            ' yyyyMMddHHmmss. For example, month 3, day 5 and hour 9 become 03, 05 and 09.
            If DateTime.Today.Month < 10 Then
                mymese = "0"
            End If
            If DateTime.Today.Day < 10 Then
                myaltro = "0"
            End If
            If DateTime.Now.Hour < 10 Then
                myaltro2 = "0"
            End If
            If DateTime.Now.Minute < 10 Then
                myaltro3 = "0"
            End If
            If DateTime.Now.Second < 10 Then
                myaltro4 = "0"
            End If
            ' Today and Now are read separately for each part, so the name is built from several
            ' clock readings.
            nomeDocXML = FolderBrowserDialog2.SelectedPath & "\" & "FileXML_" & DateTime.Today.Year & mymese & DateTime.Today.Month & myaltro & DateTime.Today.Day & myaltro2 & DateTime.Now.Hour & myaltro3 & DateTime.Now.Minute & myaltro4 & DateTime.Now.Second & ".xml"
            ' AppendAllText creates the file if it is missing, and appends to it if the name
            ' already exists.
            File.AppendAllText(nomeDocXML, myXML)

            MsgBox("File Creato e pronto per essere importato!", MsgBoxStyle.Information)

            If Not RigheProblematiche = "" Then

                ' The error file uses the same timestamp as the XML, so the two files can be
                ' paired.
                Dim nomedocProblemi As String = FolderBrowserDialog2.SelectedPath & "\" & "FileXLS_Errori_" & DateTime.Today.Year & mymese & DateTime.Today.Month & myaltro & DateTime.Today.Day & myaltro2 & DateTime.Now.Hour & myaltro3 & DateTime.Now.Minute & myaltro4 & DateTime.Now.Second & ".txt"

                MsgBox("Attenzione ci sono stati dei problemi nell'impostazione." & vbNewLine & "I dettagli sono salvati nel file : " & nomedocProblemi, MsgBoxStyle.Exclamation)
                File.AppendAllText(nomedocProblemi, RigheProblematiche)
            End If

            ProgressBar4.Value = 0

            ' Accepting switches to the import tab and sets the file path. The second progress bar
            ' is sized from NumeroScontriniFile before the timer and the background worker start.
            If MsgBox("Importare ora il file generato?", vbYesNo) = vbYes Then
                TabControl1.SelectedTab = TabPage11
                TextBox50.Text = nomeDocXML
                RadioButton26.Checked = True
                ProgressBar1.Value = 0
                ProgressBar1.Maximum = (NumeroScontriniFile(TextBox50.Text))
                Timer3.Interval = 1
                Timer3.Start()
                BackgroundWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            ' Any failure, including a date that CDate cannot parse, ends the whole run with the
            ' exception text shown and no file written.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Marking every key press handled blocks typed text, so the date format is normally set
        ' from the list or by code such as Button44.
        e.Handled = True

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click

        ' Fills the column letters and date format with a fixed preset, overwriting whatever the
        ' user entered.
        TextBox70.Text = "H"
        TextBox71.Text = "AD"
        TextBox72.Text = "AB"
        TextBox73.Text = "AE"
        TextBox74.Text = "AF"
        ComboBox1.Text = "GGMMAAAA"
    End Sub

    Private Sub RadioButton32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton32.CheckedChanged
        ' The grid is cleared on every state change, including when this option is unchecked; the
        ' setup below runs only when it becomes checked.
        DataGridView6.Rows.Clear()
        If RadioButton32.Checked Then
            PictureBox8.Image = PictureBox25.Image
            TabCassa = "StoricoTempNettuna300"
            NomeCassa = "Nettuna 300"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Nettuna 300"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These header texts and the ":" control string are stored in form fields used
            ' elsewhere for this register's CSV format.
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"
            ComboBox4.Text = NomeCassa
        End If


    End Sub

    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        ' Nothing happens unless a document is selected in TextBox56.
        If TextBox56.Text = "" Then
            MsgBox("Nessun Documento Selezionato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Confirming opens the single-entry tab and copies the selected document's values into it.
        ' Quantity is set to 1, the type to "AD" with a fixed description, and the register to
        ' ComboBox4's value. InserisciRigaSingolo then adds the row, leaving the original list
        ' entry unchanged.
        If MsgBox("Preparare il documento per l'invio della variazione?" & vbNewLine & "NB:L'operazione di Invio in questo elenco non verrà modificata.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            TabControl1.SelectedTab = TabPage2
            RadioButton2.Checked = True
            TextBox20.Text = TextBox63.Text
            TextBox23.Text = TextBox65.Text
            DateTimePicker1.Value = DateTimePicker6.Value
            TextBox21.Text = TextBox66.Text
            NumericUpDown2.Value = NumericUpDown6.Value
            NumericUpDown1.Value = 1
            TextBox1.Text = "Descrizione"
            TextBox2.Text = "AD"
            ComboBox5.SelectedItem = CType(ComboBox4.Text, String)
            CheckBox41.Checked = True
            InserisciRigaSingolo()
        End If

    End Sub

End Class
