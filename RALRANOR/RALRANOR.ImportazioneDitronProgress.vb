' Imports a text export of receipts from a Ditron Progress register and sends each complete
' receipt to InserisciScontrinodaFile. The radio-button handler stores this register's table name,
' display name and marker strings in form fields. The loader then reads the file twice: once to
' find a three-character code, and once as a two-state scan that gathers the receipt number,
' customer code, total and date. After the scan it closes objConnection, shows the counters,
' resets them to zero and stops Timer3. Other handlers fill a list of date formats, pick the
' source file and guard the creation of an XLS file.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    Private Sub RadioButton31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton31.CheckedChanged
        ' The grid is cleared before Checked is tested, so it also empties when this option is
        ' being unchecked.
        DataGridView6.Rows.Clear()
        If RadioButton31.Checked = True Then
            PictureBox8.Image = PictureBox23.Image
            TabCassa = "StoricoTempDitronProgress"
            NomeCassa = "Ditron Progress"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Progress"
            Label58.Text = "Istruzioni:" & vbNewLine & _
                            "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & _
                            "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & _
                            "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTR. FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE "

            ComboBox4.Text = NomeCassa
        End If
    End Sub
    Private Sub CaricaFileDaDitronProgress(ByVal file1 As String)
        Dim contariga As Integer = 0
        Dim datascontrinoconvertita As Date
        Dim codicefisccollegato As String
        Dim codicecliente As String
        Dim D7 As String
        Dim IniziaAsicroinzare As String
        IniziaAsicroinzare = "NO"
        codicecliente = ""
        codicefisccollegato = ""
        datascontrinoconvertita = Date.Today
        D7 = ""
        Dim importoFile As String = ""
        Dim objreader As System.IO.StreamReader
        objreader = New System.IO.StreamReader(file1)
        Dim sFileText As String = ""
        Dim objreader2 As System.IO.StreamReader
        ' A second reader over the same file is used for a pre-scan, so the main reader still
        ' starts at the first line.
        objreader2 = New System.IO.StreamReader(file1)
        Dim sFileText2 As String = ""
        Try

        Do
            sFileText2 = objreader2.ReadLine
            If Not sFileText2 Is Nothing Then
                If sFileText2.Contains(" DK ") Then
                    ' DK and all spaces are removed, and the last three characters are kept; for
                    ' example " DK  12345 " gives "12345" and then "345". A remainder shorter than
                    ' three characters makes Substring throw, and Finally closes both readers as
                    ' the exception leaves the method.
                    D7 = sFileText2.Replace("DK", "").Replace(" ", "")
                    D7 = D7.Substring(D7.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until sFileText2 Is Nothing
        objreader2.Close()

        ' IniziaAsicroinzare stays "NO" until a line containing two spaces followed by EURO. From
        ' then on, the later lines fill the receipt fields.
        Do
            sFileText = objreader.ReadLine
            If Not sFileText Is Nothing Then
                contariga += 1
                If IniziaAsicroinzare = "SI" Then
                    ' A new EURO header while collecting drops any partial data, so a receipt
                    ' without a customer code cannot lend its values to the next one.
                    If sFileText.Contains("  EURO") = True Then
                        IniziaAsicroinzare = "SI"
                        codicecliente = ""
                        codicefisccollegato = ""
                        importoFile = ""
                        dataletta = 0
                    End If
                    If sFileText.Contains("TOTALE ") = True And sFileText.Contains("CASSA ") = False Then
                        ' The character at index 7 is removed before stripping, so "TOTALE  12,50"
                        ' becomes "TOTALE 12,50" and then "12,50". Lines that also contain "CASSA
                        ' " are ignored.
                        importoFile = sFileText.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                    End If
                    ' A line with ":" and "-" but no SIGILLO or DATA is taken as the date line,
                    ' and its first ten characters are parsed with CDate. If parsing fails or the
                    ' line is too short, dataletta is set to 0, which blocks any insert.
                    If sFileText.Contains(":") = True And sFileText.Contains("-") = True And sFileText.Contains("SIGILLO") = False And sFileText.Contains("DATA") = False Then
                        Try
                            'scansione data e ora
                            datascontrinoconvertita = CDate(sFileText.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If sFileText.Contains("SCONTR. FISCALE N. ") = True Then
                        ' "SCONTR. FISCALE N. " is 19 characters long, so up to four characters
                        ' after it are read as the receipt number.
                        codicefisccollegato = sFileText.Substring(19, Math.Min(4, sFileText.Length - 19)).Replace(" ", "")
                    End If
                    If sFileText.Contains("C.F. / P.IVA DEL CLIENTE") = True Then
                        ' The customer code is on the line after its heading. Reading it here
                        ' moves the shared reader past that line.
                        sFileText = objreader.ReadLine
                        If sFileText IsNot Nothing Then codicecliente = sFileText.Replace("*", "").Replace(" ", "")
                    End If
                    ' The test runs after every line, so the order of the parts within a receipt
                    ' does not matter. D7 is never reset, so if there is no DK line nothing is
                    ' inserted.
                    If codicefisccollegato <> "" And codicecliente <> "" And D7 <> "" And importoFile <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(codicecliente.ToUpper, codicefisccollegato, D7, importoFile, datascontrinoconvertita)
                        codicefisccollegato = ""
                        codicecliente = ""
                        importoFile = ""
                        IniziaAsicroinzare = "NO"
                        dataletta = 0
                    End If
                Else
                    If sFileText.Contains("  EURO") = True Then
                        IniziaAsicroinzare = "SI"
                    End If
                End If
            End If
        Loop Until sFileText Is Nothing
        Finally
        objreader.Close()
        objreader2.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The counters are reported and then zeroed, so the next import starts from zero.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Progress : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    Private Sub RiempoFormatoData()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("GG/MM/AAAA")
        ComboBox1.Items.Add("GG/MM/AA")
        ComboBox1.Items.Add("AAAA/MM/GG")
        ComboBox1.Items.Add("GG-MM-AAAA")
        ComboBox1.Items.Add("GG-MM-AA")
        ComboBox1.Items.Add("AAAA-MM-GG")
        ComboBox1.Items.Add("GGMMAAAA")
        ComboBox1.Items.Add("GGMMAA")
        ComboBox1.Items.Add("AAAAMMGG")
        ComboBox1.Items.Add("AAMMGG")
        ' SelectionStart is the caret position, so a caret at 0 selects the first format.
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
    End Sub

    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        ' A cancelled dialog clears FileName, so the File.Exists test below empties TextBox68.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then OpenFileDialog1.FileName = ""
        If File.Exists(OpenFileDialog1.FileName) = True Then
            TextBox68.Text = OpenFileDialog1.FileName
        Else
            TextBox68.Text = ""
        End If
    End Sub

    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        ' All four text boxes need at least one non-space character. The Or operator evaluates
        ' every operand.
        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Creare il file XLS secondo i dati indicati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CreaFileXLS()
        End If
    End Sub
End Class
