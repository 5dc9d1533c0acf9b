' Imports cash-register receipts from exported files and hands each complete receipt (fiscal code,
' receipt number, register identifier, total, date) to InserisciScontrinodaFile. One loader reads
' rows of an Excel worksheet; the others scan text exports line by line, with a flag that switches
' between looking for the start of a receipt and collecting its fields until all are present. The
' radio-button handlers set the shared form fields TabCassa, NomeCassa, VerificaS01 to VerificaS05
' and StringadiControllo, plus the instruction labels, for the chosen register model. Each loader
' ends the same way: it closes objConnection if open, shows the shared counters ContatoreInseriti,
' ContatoreStoricoListaVendite and ContatoreStoricoTempCassa in a message box, zeroes them and
' stops Timer3.
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one receipt per worksheet row: column 1 number, 2 date text, 3 total, 4 register
    ''' identifier, 5 fiscal code; rows that fail the checks below are skipped without any message.
    ''' </summary>
    Private Sub CaricaFileDaScontribiXLS(ByVal percorsofile As String)
        Dim Contatore As Integer = 0   'contatore del ciclo
        Dim cf As String = ""               'stringa che contiene il codice fiscale da inserire
        Dim NScontrino As String = ""       'stringa che contiene il numero di scontrino da inserire
        Dim dataok As Date = Date.Today   'data corretta, se lavora normale sceglie la data che legge, altrimenti la data odierna 
        Dim DataStringa As String = ""        'stringa che riceve la data
        Dim Targa As String = ""        'targa che contiene la matricola del registratore
        Dim TotaleScontrino As String = ""

        Dim DataCorretta As Boolean = False
        ' Opened here so that it stays open for every InserisciScontrinodaFile call in the loop,
        ' and closed again after the import.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim myExcel As Object
        Dim myExcelWorkbook As Object
        Dim myExcelWorksheet As Object
        ' CreateObject starts its own Excel instance through COM, so Excel must be installed; all
        ' calls on these Object variables are late-bound, which requires Option Strict Off.
        myExcel = CreateObject("Excel.Application")
        myExcelWorkbook = myExcel.Workbooks.Open(percorsofile)
        myExcelWorksheet = myExcelWorkbook.Worksheets(1)

        Try
        myExcelWorksheet.activate()
        Dim intCounter As Integer
        Dim Riga As Integer
        intCounter = 1


        ' Counts rows down column A until the first empty cell, so any rows after a gap are
        ' ignored; if A1 is empty the For below runs from 1 to 0 and reads nothing.
        Do While Not myExcelWorksheet.Cells(intCounter, 1).Value Is Nothing
            intCounter = intCounter + 1
        Loop

        ' Row 1 is read as data, so a heading row drops out only if it fails the checks below.
        For Riga = 1 To intCounter - 1
            NScontrino = myExcelWorksheet.Cells(Riga, 1).Value
            DataStringa = myExcelWorksheet.Cells(Riga, 2).Value
            TotaleScontrino = myExcelWorksheet.Cells(Riga, 3).Value
            cf = myExcelWorksheet.Cells(Riga, 5).Value
            Targa = myExcelWorksheet.Cells(Riga, 4).Value


            ' A row is kept only if the fiscal code is exactly 16 characters, the date text is at
            ' least 10 characters and contains a slash, and the total is numeric once commas are
            ' removed; the number and register identifier are not checked.
            DataCorretta = True
            If cf Is Nothing OrElse cf.Length <> 16 Then DataCorretta = False
            If DataStringa Is Nothing OrElse Not DataStringa.Contains("/") OrElse DataStringa.Length < 10 Then DataCorretta = False
            ' Commas are removed only for this test: a total of 1,250.00 is tested as 1250.00 but
            ' passed on still holding the comma.
            If TotaleScontrino Is Nothing OrElse Not IsNumeric(TotaleScontrino.ToString.Replace(",", "")) Then DataCorretta = False

            If DataCorretta = True Then
                ' Keeps characters 0-1, 3-4 and 6-9 of the date text, dropping anything after
                ' position 10 such as a time; the rebuilt string is converted to Date implicitly
                ' with the current culture, which decides the day and month order.
                dataok = DataStringa.Substring(0, 2) & "/" & DataStringa.Substring(3, 2) & "/" & DataStringa.Substring(6, 4)

                InserisciScontrinodaFile(cf, NScontrino, Targa, TotaleScontrino, dataok)
                Contatore = Contatore + 1
            End If
        Next

        Finally
        ' Runs even if reading a row throws, so Excel is closed and quit in every case once the
        ' Try is entered.
        myExcelWorkbook.close()
        myExcel.quit()
        End Try



        ' Reached only when the loop ends without an exception; after one, the connection close,
        ' the summary and the counter resets below are skipped.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' ContatoreCassaTotale holds the progress bar maximum while the modal summary is open and
        ' is zeroed once it is dismissed.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da File : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ' The counters are form-level and persist between calls, so they are zeroed after
        ' reporting to make the next import start its totals from zero.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub RadioButton34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton34.CheckedChanged
        ' CheckedChanged fires both for the button being checked and for the one being unchecked,
        ' so the grid is cleared either way and the settings are applied only on checking.
        DataGridView6.Rows.Clear()
        If RadioButton34.Checked = True Then
            PictureBox8.Image = PictureBox27.Image
            TabCassa = "StoricoTempHondaRCH"

            NomeCassa = "Honda RCH"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Honda RCH"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            ' These marker strings match the ones CaricaFileDaHondaRCH looks for: twenty spaces
            ' before EURO open a receipt, TOTALE lmn carries the total and C.F. carries the fiscal
            ' code.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "N"
            VerificaS04 = "C.F."
            VerificaS05 = "OP#"
            StringadiControllo = "TOTALE lmn"

            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub CaricaFileDaHondaRCH(ByVal file1 As String)
        Dim cf As String = ""         'stringa che contiene il codice fiscale da inserire
        Dim Contatore As Integer = 0   'contatore del ciclo
        Dim Contatore2 As Integer    'contatore del ciclo
        Dim Scontrino As String = ""       'stringa che contiene il numero di scontrino da inserire
        Dim Targa As String = ""       'targa che contiene la matricola del registratore
        Dim CopiadelFile As String = "NO"   'se SI vuol dire che sta passando tutte le linee dello scontrino, se NO è alla ricerca del C.F.
        Dim dataok As Date = Date.Today     'data corretta, se lavora normale sceglie la data che legge, altrimenti la data odierna
        Dim TotaleNumericoScontrino As String = ""

        ' The split text below is written with AppendAllText, which adds to an existing file, so
        ' the temporary file from an earlier import is deleted first.
        If System.IO.File.Exists(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT") Then
            System.IO.File.Delete(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT")
        End If

        Dim objReader As New System.IO.StreamReader(file1)
        Dim StringaTotaleFatta As String = ""

        Dim filedaEstrarre As String = file1
        ' A first line longer than 24 characters means the export has no line breaks, so the
        ' rest of the file is cut into 24-character lines in a temporary file. This first line
        ' is consumed here and is not part of the cut text, unless it is the whole file. The
        ' file must hold at least one line, since ReadLine returns Nothing at end of file.
        Dim PrimaLinea As String = objReader.ReadLine
        If PrimaLinea.ToString.Length > 24 Then
            Dim testuale As String = (objReader.ReadToEnd())
            If testuale = "" Then testuale = PrimaLinea

            Dim Lunghezzatesto As Integer = testuale.Length

            Dim numeroaCapo As Integer = 0

            ' Each pass takes 24 characters and then advances 24 plus the loop's own step of 1, so
            ' chunks start at 0, 25, 50 and the character between chunks is skipped; with 60
            ' characters, Substring(50, 24) throws and the last 10 characters are dropped.
            For numeroaCapo = 0 To Lunghezzatesto
                Try
                    StringaTotaleFatta = StringaTotaleFatta & testuale.Substring(numeroaCapo, 24) & vbCrLf
                    numeroaCapo = numeroaCapo + 24
                Catch ex As Exception
                    Exit For
                End Try

            Next
            ' From here on the second pass reads the split temporary file; when the first line was
            ' 24 characters or shorter it reads the original file instead.
            System.IO.File.AppendAllText(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT", StringaTotaleFatta)
            filedaEstrarre = Application.StartupPath & "/FileTemporaneoHondaRCH.TXT"
        End If
        objReader.Close()


        CopiadelFile = "NO"

        ContatoreCassaTotale = 0
        Dim objReader2 As New System.IO.StreamReader(filedaEstrarre)
        Try

        Contatore2 = 0
        Dim line As String = ""
        ' CopiadelFile NO means looking for a receipt start, SI means collecting fields;
        ' Contatore2 is 1 only when collection began at a EURO heading rather than at a C.F. line.
        Do
            line = objReader2.ReadLine()

            If Not line Is Nothing Then
                Contatore = Contatore + 1
                ' Wraps the shared counter back to zero once it passes ten below the progress bar
                ' maximum.
                If ContatoreCassaTotale > ProgressBar1.Maximum - 10 Then ContatoreCassaTotale = 0

                If (CopiadelFile = "SI") Then
                    If (line.Contains("C.F.")) Then
                        ' Expects a five-character prefix such as C.F. and a space, followed by
                        ' the 16-character code; a shorter line makes Substring throw, which ends
                        ' the import after the reader is closed in Finally.
                        cf = line.Substring(5, 16)

                        ' A receipt that began at a C.F. line discards its earlier fields when
                        ' another C.F. line arrives; one that began at a EURO heading keeps the
                        ' fields gathered since that heading and just clears the marker.
                        If Contatore2 = 0 Then
                            Scontrino = ""
                            Targa = ""
                            TotaleNumericoScontrino = ""
                        Else
                            Contatore2 = 0
                        End If
                    End If


                    If (line.Contains("TOTALE lmn")) Then
                        ' Removes the label and all spaces, so a line such as TOTALE lmn followed
                        ' by padding and 12,50 gives 12,50; text that IsNumeric rejects leaves the
                        ' total empty, and the receipt cannot complete without another total line.
                        TotaleNumericoScontrino = line.Replace("TOTALE lmn", "").Replace(" ", "")
                        If Not IsNumeric(TotaleNumericoScontrino) Then TotaleNumericoScontrino = ""
                    End If

                    ' The N. layout takes a 4-character number from position 3 and an 8-character
                    ' date from position 8; the NR. layout shifts both by one character. NR. does
                    ' not contain N., so a line matches only one layout unless it holds both
                    ' markers.
                    If (line.Contains(":") And line.Contains("N.")) Then
                        Scontrino = line.Substring(3, 4)
                        ' The 8 characters are converted to Date implicitly; text that is not a
                        ' date throws and ends the import.
                        dataok = line.Substring(8, 8)
                    End If
                    If (line.Contains(":") And line.Contains("NR.")) Then
                        Scontrino = line.Substring(4, 4)
                        dataok = line.Substring(9, 8)
                    End If

                    If (line.Contains("*** ")) Then
                        ' The register identifier is the 3 characters at position 16 of the line
                        ' holding three asterisks and a space.
                        Targa = line.Substring(16, 3)
                    End If

                    ' The date is not part of this test, so a receipt with no date line is sent
                    ' with the last date read, or today's date if none was read yet.
                    If Not Scontrino = "" And Not cf = "" And Not Targa = "" And Not TotaleNumericoScontrino = "" Then
                        InserisciScontrinodaFile(cf, Scontrino, Targa, TotaleNumericoScontrino, dataok)
                        cf = ""
                        Scontrino = ""
                        Targa = ""
                        TotaleNumericoScontrino = ""
                        CopiadelFile = "NO"
                    End If
                Else
                    If (line.Contains("C.F.")) Then
                        cf = line.Substring(5, 16)

                        CopiadelFile = "SI"
                    End If

                    ' The cf test stops a C.F. line that also holds this heading from wiping the
                    ' code just read above.
                    If (line.Contains("                    EURO") And cf = "") Then
                        CopiadelFile = "SI"
                        Scontrino = ""
                        Targa = ""
                        TotaleNumericoScontrino = ""
                        cf = ""
                        Contatore2 = 1
                    End If

                End If

            End If
        Loop While Not line Is Nothing
        Finally
        ' Runs on both normal end and exception, so the reader is released before any error
        ' propagates.
        objReader2.Close()
        End Try


        ' Only closes the connection; this loader never opens it.
        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Honda RCH : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub Panel23_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel23.MouseEnter
    End Sub

    Private Sub Panel23_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel23.MouseLeave
    End Sub

    Private Sub Panel23_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel23.Paint
    End Sub

    Private Sub RadioButton35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton35.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton35.Checked = True Then
            PictureBox8.Image = PictureBox28.Image
            ' Sets the same shared fields as the Honda handler, with markers for this register:
            ' EURO, TOTALE followed by a space, CF. and a space, LK and N.
            TabCassa = "StoricoTempWINCORNIXDORFLINK"
            NomeCassa = "WINCOR NIXDORF LINK"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file ODT contenente gli scontrini da inviare" & vbCrLf & "2 - Aprire il file con OpenOffice ed Esportarlo in TXT. Poi selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "CF. "
            VerificaS04 = "LK"
            VerificaS05 = "N."
            StringadiControllo = "TOTALE "

            ComboBox4.Text = NomeCassa

        End If
    End Sub

    Private Sub RadioButton36_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton36.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton36.Checked = True Then
            PictureBox8.Image = PictureBox29.Image
            ' The markers here mirror the text Nettuna loaders look for: t_fiscale,
            ' N.SCONTR.FISCALE, colon, TOTALE EURO and CASSA, with TOTALE EURO as the control
            ' string.
            TabCassa = "StoricoTempNettuna250"

            NomeCassa = "Nettuna 250"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"


            VerificaS01 = "t_fiscale"
            VerificaS02 = "N.SCONTR.FISCALE"
            VerificaS03 = ":"
            VerificaS04 = "TOTALE EURO"
            VerificaS05 = "CASSA"
            StringadiControllo = "TOTALE EURO"

            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Reads the file twice: the first pass finds the register identifier, the second collects
    ''' receipts that start at an EURO heading and completes each one when number, fiscal code,
    ''' total and a parsed date are all present.
    ''' </summary>
    Private Sub CaricaFileDaNettuna300TXT(ByVal percorsofile As String)
        Dim cf As String = ""         'stringa che contiene il codice fiscale da inserire
        Dim Contatore As Integer = 0   'contatore del ciclo
        Dim Scontrino As String = ""       'stringa che contiene il numero di scontrino da inserire
        Dim Targa As String = ""       'targa che contiene la matricola del registratore
        Dim CopiadelFile As String = "NO"   'se SI vuol dire che sta passando tutte le linee dello scontrino, se NO è alla ricerca del C.F.
        Dim dataok As Date = Date.Today     'data corretta, se lavora normale sceglie la data che legge, altrimenti la data odierna
        Dim TotaleScontrino As String = ""        'stringa che contiene il totale dello scontrino

        Dim objReader2 As New System.IO.StreamReader(percorsofile)
        Try
        Dim line2 As String = ""
        Do
            line2 = objReader2.ReadLine()
            If Not line2 Is Nothing Then
                If (line2.Contains("MATR.")) Then
                    ' Takes the 3 characters at position 21 of the first MATR. line and stops
                    ' scanning, so a later MATR. line is ignored.
                    Targa = line2.Substring(21, 3)
                    Exit Do
                End If
            End If
        Loop While Not line2 Is Nothing
        Finally
        objReader2.Close()
        End Try

        ' Without a MATR. line the identifier falls back to 2, so receipts can still complete.
        If Targa = "" Then Targa = "2"

        Dim objReader As New System.IO.StreamReader(percorsofile)
        Try
        Dim line As String = ""
        Do
            line = objReader.ReadLine()

            If Not line Is Nothing Then
                Contatore = Contatore + 1

                If (CopiadelFile = "SI") Then
                    ' A new heading while collecting discards a receipt that never completed; the
                    ' register identifier is kept, since it holds for the whole file.
                    If (line.Contains("                  EURO  ")) Then
                        cf = ""
                        Scontrino = ""
                        TotaleScontrino = ""
                        ' dataletta is a form-level field, so it is cleared at each heading and
                        ' after each insert to keep a date from one receipt or import from
                        ' completing another.
                        dataletta = 0
                    End If
                    If (line.Contains("TOTALE EURO")) Then
                        TotaleScontrino = line.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If


                    ' A line with a colon and a dash is taken as the date line; its first 10
                    ' characters are converted to Date, and a failed conversion is caught and
                    ' leaves the date marked unread.
                    If line.Contains(":") And line.Contains("-") Then
                        Try
                            dataok = line.Substring(0, 10)
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If

                    ''''''''''''''''QUESTO E'LO SCONTRINO
                    If (line.Contains("N.SCONTR.FISCALE")) Then
                        ' Removing the label and every space leaves just the number, for example
                        ' N.SCONTR.FISCALE   0042 gives 0042.
                        Scontrino = line.Replace("N.SCONTR.FISCALE", "").Replace(" ", "")
                    End If

                    If (line.Contains("C.F. ")) Then
                        ' Matched on C.F. with a trailing space, but the removal drops the label
                        ' and every space, leaving only the code.
                        cf = line.Replace("C.F.", "").Replace(" ", "")
                    End If


                    ''********SCONTRINO COMPLETO**********************************************************

                    If Not Scontrino = "" And Not cf = "" And Not Targa = "" And Not TotaleScontrino = "" And dataletta = 1 Then
                        ' Reached only when number, fiscal code, register identifier, total and a
                        ' successfully parsed date are all present.
                        InserisciScontrinodaFile(cf, Scontrino, Targa, TotaleScontrino, dataok)
                        cf = ""
                        Scontrino = ""
                        TotaleScontrino = ""

                        CopiadelFile = "NO"
                        dataletta = 0
                    End If
                Else
                    ' This heading needs two trailing spaces after EURO, unlike the Nettuna 250
                    ' loader.
                    If (line.Contains("                  EURO  ")) Then
                        CopiadelFile = "SI"
                    End If

                End If

            End If
        Loop While Not line Is Nothing
        Finally
        objReader.Close()
        End Try

        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 300 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Same receipt scan as the Nettuna 300 loader, except that the heading match has no trailing
    ''' spaces and the MATR. scan covers the whole file.
    ''' </summary>
    Private Sub CaricaFileDaNettuna250(ByVal percorsofile As String)
        Dim cf As String = ""         'stringa che contiene il codice fiscale da inserire
        Dim Contatore As Integer = 0   'contatore del ciclo
        Dim Scontrino As String = ""       'stringa che contiene il numero di scontrino da inserire
        Dim Targa As String = ""       'targa che contiene la matricola del registratore
        Dim CopiadelFile As String = "NO"   'se SI vuol dire che sta passando tutte le linee dello scontrino, se NO è alla ricerca del C.F.
        Dim dataok As Date = Date.Today     'data corretta, se lavora normale sceglie la data che legge, altrimenti la data odierna
        Dim TotaleScontrino As String = ""        'stringa che contiene il totale dello scontrino

        Dim objReader2 As New System.IO.StreamReader(percorsofile)
        Try
        Dim line2 As String = ""
        Do
            line2 = objReader2.ReadLine()
            If Not line2 Is Nothing Then
                If (line2.Contains("MATR.")) Then
                    ' The scan does not stop at the first match, so the last MATR. line in the
                    ' file sets the identifier; with none, it stays empty and no receipt can
                    ' complete, since there is no default.
                    Targa = line2.Substring(21, 3)
                End If
            End If
        Loop While Not line2 Is Nothing
        Finally
        objReader2.Close()
        End Try

        Dim objReader As New System.IO.StreamReader(percorsofile)
        Try
        Dim line As String = ""
        Do
            line = objReader.ReadLine()

            If Not line Is Nothing Then
                Contatore = Contatore + 1

                If (CopiadelFile = "SI") Then
                    ' Without trailing spaces this also matches headings that the Nettuna 300
                    ' loader would skip.
                    If (line.Contains("                  EURO")) Then
                        cf = ""
                        Scontrino = ""
                        TotaleScontrino = ""
                        dataletta = 0
                    End If
                    If (line.Contains("TOTALE EURO")) Then
                        TotaleScontrino = line.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If


                    If line.Contains(":") And line.Contains("-") Then
                        Try
                            dataok = line.Substring(0, 10)
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If

                    ''''''''''''''''QUESTO E'LO SCONTRINO
                    If (line.Contains("N.SCONTR.FISCALE")) Then
                        Scontrino = line.Replace("N.SCONTR.FISCALE", "").Replace(" ", "")
                    End If

                    If (line.Contains("C.F. ")) Then
                        cf = line.Replace("C.F.", "").Replace(" ", "")
                    End If


                    ''********SCONTRINO COMPLETO**********************************************************

                    If Not Scontrino = "" And Not cf = "" And Not Targa = "" And Not TotaleScontrino = "" And dataletta = 1 Then
                        InserisciScontrinodaFile(cf, Scontrino, Targa, TotaleScontrino, dataok)
                        cf = ""
                        Scontrino = ""
                        TotaleScontrino = ""

                        CopiadelFile = "NO"
                        dataletta = 0
                    End If
                Else
                    If (line.Contains("                  EURO")) Then
                        CopiadelFile = "SI"
                    End If

                End If

            End If
        Loop While Not line Is Nothing
        Finally
        objReader.Close()
        End Try

        If objConnection.State = System.Data.ConnectionState.Open Then objConnection.Close()

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 250 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub RadioButton37_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton37.CheckedChanged
        ' Clears the grid on every change; only the newly checked button applies its settings.
        DataGridView6.Rows.Clear()
        If RadioButton37.Checked = True Then
            PictureBox8.Image = PictureBox30.Image
            TabCassa = "StoricoTempNettuna3000"

            NomeCassa = "Nettuna 3000"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file CSV contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file CSV e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"


            ' For this register the markers are column headings, Matricola, Descrizione, Prezzo,
            ' Num.Scontrino and Data, with a colon as the control string.
            VerificaS01 = "Matricola"
            VerificaS02 = "Descrizione"
            VerificaS03 = "Prezzo"
            VerificaS04 = "Num.Scontrino"
            VerificaS05 = "Data"
            StringadiControllo = ":"

            ComboBox4.Text = NomeCassa
        End If
    End Sub

End Class
