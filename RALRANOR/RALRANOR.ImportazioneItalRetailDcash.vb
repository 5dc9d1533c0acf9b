' Reads receipt text exports from several cash-register formats and turns each receipt that
' carries a CF into a call to InserisciScontrinodaFile, with one parsing routine per format. Each
' radio-button handler selects a format: it swaps the logo, sets TabCassa, NomeCassa and the help
' labels, and stores marker strings in VerificaS01 to VerificaS05 and StringadiControllo, which
' the routines in this file do not read. Each parsing routine walks the file line by line with a
' two-state flag, Verifica01. The flag goes to "SI" on a receipt header and back to "NO" once
' number, CF, Reparto and total are all known and the row has been inserted. After a parse that
' completes without an exception, each routine closes objConnection if it is open, shows the
' counters, zeroes them and stops Timer3.
Imports Microsoft.VisualBasic.FileIO
Imports System.ServiceModel.Security
Imports System.Data.OleDb
Imports System.Math
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    'PulsarioInvio ITALRETAILNICE TXT
    Private Sub RadioButton95_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton95.CheckedChanged
        ' This runs on both check and uncheck, so the list is emptied whenever the selection moves
        ' to or from this register; the rest only runs for the button that became checked.
        DataGridView6.Rows.Clear()
        If RadioButton95.Checked = True Then

            PictureBox8.Image = PictureBox116.Image
            ' TabCassa and NomeCassa are form-level fields; NomeCassa also feeds Label57 and
            ' ComboBox4 below.
            TabCassa = "StoricoTempItalRetailNice"
            NomeCassa = "Ital Retail Nice"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ital Retail Nice"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These are marker strings for this format; the parsing routines here match their own
            ' literal strings instead.
            VerificaS01 = "CF. "
            VerificaS02 = "      DOCUMENTO COMMERCIALE     "
            VerificaS03 = "TOTALE COMPLESSIVO"
            VerificaS04 = "DOC."
            VerificaS05 = "TOTALE "
            StringadiControllo = "RESTO       "

            ComboBox4.Text = NomeCassa

        End If
    End Sub

    ''' <summary>
    ''' Parses the export chosen by RadioButton95 in two passes over the same file. Pass one finds a
    ''' single Reparto for the whole file; pass two walks the receipts and inserts each one that has
    ''' a number, CF and total. An exception from reading, Substring or the date conversion leaves
    ''' through the Finally, so the summary message and counter reset after it are skipped.
    ''' </summary>
    Private Sub CaricaFileDaItalRetailNice(ByVal file As String)


        ' Parser state: "NO" while between receipts, "SI" from a header line until that receipt
        ' has been inserted.
        Dim Verifica01 As String = "NO"
        Dim LineCounter As Integer = 0

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        ' Stays at today's date until a date line is parsed, and it is not reset after an insert,
        ' so a receipt with no date line of its own gets the previous receipt's date.
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""

        Dim LineFromFile As String
        Dim streamReader As New StreamReader(file)

        Dim LineFromFileVerifica As String = ""
        ' A second reader on the same file is needed because the Reparto scan must finish before
        ' the main pass starts again from the first line.
        Dim streamReaderVerifica As New StreamReader(file)
        Try

        LineFromFile = ""

        Do
            LineFromFileVerifica = streamReaderVerifica.ReadLine

            If LineFromFileVerifica Is Nothing = False Then
                ' The first line with an eleven-space run and the word BENI supplies Reparto from
                ' zero-based columns 19 to 21. If no line matches, Reparto stays empty and the
                ' insert test can never pass, so nothing is imported.
                If LineFromFileVerifica.Contains("           ") = True And LineFromFileVerifica.Contains("          ") = True And LineFromFileVerifica.Contains("BENI") = True Then
                    Reparto = LineFromFileVerifica.Substring(19, 3)
                    Exit Do
                End If

            End If

        Loop Until LineFromFileVerifica Is Nothing

        ' Closed as soon as the scan ends; the Close in Finally repeats it for the case where the
        ' scan itself throws.
        streamReaderVerifica.Close()

        Do

            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then

                LineCounter = LineCounter + 1

                'Controlla se e' all'interno dell'intestazione dello scontrino o meno
                If Verifica01 = "SI" Then

                    'Controllo per intestazione errata e nuovo documento
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("      DOCUMENTO COMMERCIALE     ") = True Then
                        ' A header met while still inside a receipt means the previous one never
                        ' completed, so its partial CF, number and total are dropped. Reparto is
                        ' kept because it belongs to the whole file.
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                    End If

                    ' Remove(7, 1) drops the character right after 'TOTALE ' before the label and
                    ' all spaces go; e.g. 'TOTALE              12,50' loses one space and then
                    ' becomes '12,50'. A TOTALE COMPLESSIVO line also matches here and is
                    ' overwritten by the next test.
                    If LineFromFile.Contains("TOTALE ") = True And LineFromFile.Contains("             ") Then
                        Totale = LineFromFile.Remove(7, 1).Replace("TOTALE", "").Replace(" ", "")
                    End If
                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' If the last character of the total is not a digit, it is removed once; e.g.
                    ' '12,50*' becomes '12,50'. The empty check keeps the Length - 1 index from
                    ' failing.
                    If Totale <> "" Then
                        If IsNumeric(Totale(Totale.Length - 1)) = False Then
                            Totale = Totale.Remove(Totale.Length - 1, 1)
                        End If
                    End If
                    ' Number from columns 28 to 31 and date from the first eight characters of an
                    ' 'SF.' line that also has '/', ':' and an eleven-space run; lines with DATA,
                    ' # or SIGILLO are excluded. The string-to-Date assignment uses the current
                    ' culture and throws if the text is not a date; Substring throws on lines
                    ' shorter than 32 characters.
                    If LineFromFile.Contains("SF.") = True And LineFromFile.Contains("/") = True And LineFromFile.Contains("           ") = True And LineFromFile.Contains(":") = True And LineFromFile.Contains("DATA") = False And LineFromFile.Contains("#") = False And LineFromFile.Contains("SIGILLO") = False Then
                        NumeroScontrino = LineFromFile.Substring(28, 4)
                        DataScontrino = LineFromFile.Substring(0, 8)
                    End If
                    ' The same columns are read from lines carrying '     DOC.', the other layout
                    ' of the number-and-date line.
                    If LineFromFile.Contains("     DOC.") = True And LineFromFile.Contains("/") = True And LineFromFile.Contains(":") = True Then
                        NumeroScontrino = LineFromFile.Substring(28, 4)
                        DataScontrino = LineFromFile.Substring(0, 8)
                    End If
                    ' CF is the rest of the line with the 'CF.' label, spaces and NUL characters
                    ' removed.
                    If LineFromFile.Contains("CF.     ") = True Then
                        CF = LineFromFile.Replace("CF.", "").Replace(" ", "").Replace(Chr(0), "")
                    End If


                    If LineFromFile.Contains("CF.     ") = True Then
                        CF = LineFromFile.Replace("CF.", "").Replace(" ", "").Replace(Chr(0), "")
                    End If
                    If CF <> "" Then
                        ' Cut to sixteen characters, so text after the code on the same line is
                        ' lost; e.g. a 19-character result keeps its first 16.
                        If CF.Length > 16 Then
                            CF = CF.Substring(0, 16)
                        End If
                    End If


                    'Verifica tutte le variabili
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        'Chiama la funzione di inserimento in tabella
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)

                        'Reimposta le variabili
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""

                        ' Back to "NO", so lines after this receipt are ignored until the next
                        ' header. Reparto and DataScontrino are not reset.
                        Verifica01 = "NO"
                    End If
                Else
                    ' A line with EURO after 28 spaces, or the padded DOCUMENTO COMMERCIALE title,
                    ' opens a receipt. The header's own text is not searched for fields, because
                    ' the inside branch only runs from the next line.
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("      DOCUMENTO COMMERCIALE     ") = True Then ' TROVATA RIGA ****************
                        Verifica01 = "SI"
                    End If
                End If

            End If
        Loop Until LineFromFile Is Nothing

        Finally
            'Chiude il file aperto
            streamReaderVerifica.Close()
            streamReader.Close()
        End Try
        ' Closes the form's shared connection if it is still open once the inserts are done.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' ContatoreCassaTotale is set to the progress bar maximum, then zeroed below with the
        ' other counters once the summary has been shown.
        ContatoreCassaTotale = ProgressBar1.Maximum

        ' Shows ContatoreInseriti, ContatoreStoricoListaVendite and ContatoreStoricoTempCassa;
        ' they are zeroed right after, so the next import starts from nothing.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ital Retail Nice : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    'PulsarioInvio DCASHPLUSWIFI TXT
    Private Sub RadioButton96_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton96.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton96.Checked = True Then

            PictureBox8.Image = PictureBox117.Image
            TabCassa = "StoricoTempDCASHPLUSWIFI"
            NomeCassa = "DCASH PLUS WIFI"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa DCASH PLUS WIFI"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "NO Cliente           "
            VerificaS02 = "------------"
            VerificaS03 = "-"
            VerificaS04 = ":"
            VerificaS05 = "TOTALE "
            StringadiControllo = "     DOCUMENTO N. "

            ComboBox4.Text = NomeCassa

        End If
    End Sub

    ''' <summary>
    ''' Parses the export chosen by RadioButton96 in the same two-pass way. The total comes only
    ''' from TOTALE COMPLESSIVO, the number from a DOCUMENTO N. line, and the CF from the line after
    ''' the NO Cliente label.
    ''' </summary>
    Private Sub CaricaFileDaDCASHPLUSWIFI(ByVal file As String)

        Dim Verifica01 As String = "NO"
        Dim LineCounter As Integer = 0

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""

        Dim LineFromFile As String
        Dim streamReader As New StreamReader(file)

        Dim LineFromFileVerifica As String = ""
        Dim streamReaderVerifica As New StreamReader(file)
        Try

        LineFromFile = ""

        Do
            LineFromFileVerifica = streamReaderVerifica.ReadLine

            If LineFromFileVerifica Is Nothing = False Then
                ' Reparto comes from columns 18 to 20 of the first line with an eleven-space run
                ' and EDM; if no line matches, no receipt is inserted.
                If LineFromFileVerifica.Contains("          ") = True And LineFromFileVerifica.Contains("           ") = True And LineFromFileVerifica.Contains("EDM") = True Then
                    Reparto = LineFromFileVerifica.Substring(18, 3)
                    Exit Do
                End If

            End If

        Loop Until LineFromFileVerifica Is Nothing

        streamReaderVerifica.Close()

        Do

            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then

                LineCounter = LineCounter + 1

                'Controlla se e' all'interno dell'intestazione dello scontrino o meno
                If Verifica01 = "SI" Then

                    'Controllo per intestazione errata e nuovo documento
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("  DOCUMENTO COMMERCIALE  ") = True Then
                        ' A new header inside an unfinished receipt drops its partial fields; the
                        ' title here has two-space padding, not the wider padding of the previous
                        ' format.
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                    End If

                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If

                    If LineFromFile.Contains("  DOCUMENTO N.") = True Then
                        ' Four characters at columns 23 to 26 become the number, kept as text with
                        ' any leading zeros.
                        NumeroScontrino = LineFromFile.Substring(23, 4)
                    End If
                    ' Date line filter: it must have '-', ':' and an eight-space run, and must not
                    ' have a sixteen-space run, '--' or 'DA' (which also covers DATA). Ten
                    ' characters from column 8 are converted to a Date with the current culture.
                    If LineFromFile.Contains("                ") = False And LineFromFile.Contains("DA") = False And LineFromFile.Contains("DATA") = False And LineFromFile.Contains("        ") = True And LineFromFile.Contains("--") = False And LineFromFile.Contains("-") = True And LineFromFile.Contains(":") = True And LineFromFile.Contains("        ") = True Then
                        DataScontrino = LineFromFile.Substring(8, 10)
                    End If
                    If LineFromFile.Contains("NO Cliente       ") = True Then
                        ' The reader advances one line and that line, stripped of spaces, is the
                        ' CF. LineFromFile now holds it, so the loop's end test sees that line and
                        ' not the label.
                        LineFromFile = streamReader.ReadLine
                        CF = LineFromFile.Replace(" ", "")
                    End If

                    'Verifica tutte le variabili
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        'Chiama la funzione di inserimento in tabella
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)

                        'Reimposta le variabili
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""

                        ' Back to waiting for a header; Reparto stays, as it was found once for
                        ' the whole file.
                        Verifica01 = "NO"
                    End If
                Else
                    ' Opening test for this format: EURO after 28 spaces or the two-space-padded
                    ' DOCUMENTO COMMERCIALE title.
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("  DOCUMENTO COMMERCIALE  ") = True Then ' TROVATA RIGA ****************
                        Verifica01 = "SI"
                    End If
                End If

            End If
        Loop Until LineFromFile Is Nothing

        Finally
            'Chiude il file aperto
            streamReaderVerifica.Close()
            streamReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da DCASH PLUS WIFI : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

    'PulsarioInvio DitronITX TXT
    Private Sub RadioButton97_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton97.CheckedChanged
        ' Unlike the other handlers here, this one neither clears DataGridView6 nor sets
        ' ComboBox4.
        If RadioButton97.Checked = True Then

            PictureBox8.Image = PictureBox119.Image
            TabCassa = "StoricoTempDitronITX"
            NomeCassa = "Ditron IT X"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron IT-X"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                    EURO"
            VerificaS02 = "SF."
            VerificaS03 = "TOTALE "
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = "*** "
            StringadiControllo = "TOTALE "

        End If
    End Sub

    ''' <summary>
    ''' Single-pass parser for the format chosen by RadioButton97. Reparto is read per receipt from
    ''' a TN line and reset with the other fields. NumeroCF counts receipts that were abandoned
    ''' before they were complete.
    ''' </summary>
    Private Sub CaricaFileDaDitronITX(ByVal file1 As String)

        Dim Verifica01 As String = "NO"
        Dim LineCounter As Integer = 0

        ' Counts headers met while a receipt is still open, meaning receipts dropped without an
        ' insert; the summary reports this count under the no-CF label.
        Dim NumeroCF As Integer = 0

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""

        Dim LineFromFile As String
        Dim streamReader As New StreamReader(file1)
        Try

        LineFromFile = ""

        Do

            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then

                LineCounter = LineCounter + 1

                'Controlla se e' all'interno dell'intestazione dello scontrino o meno
                If Verifica01 = "SI" Then

                    'Controllo per intestazione errata e nuovo documento
                    If LineFromFile.Contains("                    EURO") = True Then
                        ' An unfinished receipt is discarded here, including its Reparto, and
                        ' counted in NumeroCF.
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                        NumeroCF = NumeroCF + 1
                        Verifica01 = "SI"

                    End If

                    If LineFromFile.Contains("TOTALE ") = True Then
                        ' The label and all spaces go, then Remove(0, 1) drops the first remaining
                        ' character; e.g. 'TOTALE    X12,50' gives 'X12,50' and then '12,50'. A
                        ' line that is only 'TOTALE ' leaves an empty string, and Remove then
                        ' throws.
                        Totale = LineFromFile.Replace("TOTALE ", "").Replace(" ", "").Remove(0, 1)
                    End If

                    If LineFromFile.Contains("-") = True And LineFromFile.Contains(":") = True And LineFromFile.Contains("SF.") = True Then
                        ' Lines with '-', ':' and 'SF.' carry both values: a ten-character date
                        ' from column 0, converted with the current culture, and the number from
                        ' columns 20 to 23 with spaces removed, so '  42' becomes '42'.
                        DataScontrino = LineFromFile.Substring(0, 10)
                        NumeroScontrino = LineFromFile.Substring(20, 4).Replace(" ", "")
                    End If

                    If LineFromFile.Contains("C.F. / P.IVA DEL CLIENTE") = True Then
                        ' Reads ahead one line for the CF and strips asterisks and spaces, e.g.
                        ' '**AB12**' becomes 'AB12'. At end of file, CF keeps its value.
                        LineFromFile = streamReader.ReadLine
                        If LineFromFile IsNot Nothing Then CF = LineFromFile.Replace("*", "").Replace(" ", "")
                    End If

                    If LineFromFile.Contains("        TN ") = True Then
                        ' Reparto is three characters from column 16 of a line containing '
                        ' TN '.
                        Reparto = LineFromFile.Substring(16, 3)
                    End If

                    'Verifica tutte le variabili
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        'Chiama la funzione di inserimento in tabella
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)

                        'Reimposta le variabili
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""

                        ' After an insert, the next receipt must supply all four fields again.
                        Verifica01 = "NO"
                    End If

                Else
                    ' Opening a receipt also clears every field, so nothing from before the header
                    ' can complete it.
                    If LineFromFile.Contains("                    EURO") = True Then ' TROVATA RIGA ****************
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                    End If
                End If
            End If
        Loop Until LineFromFile Is Nothing

        Finally
            'Chiude il file aperto
            streamReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        Dim SVerifCF As String = ""

        ' The extra line is added only when at least one receipt was dropped.
        If NumeroCF > 0 Then
            SVerifCF = vbNewLine + vbNewLine + "Scontrini privi di CF nel file " & NumeroCF
        End If

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ditron IT X : " & ContatoreStoricoTempCassa & "" & SVerifCF, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Single-pass parser laid out like the previous routine. DOCUMENTO COMMERCIALE opens a
    ''' receipt, and NumeroCF counts receipts abandoned before completion.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecEDOPlusTXT(ByVal file1 As String)

        Dim Verifica01 As String = "NO"
        Dim LineCounter As Integer = 0

        Dim NumeroCF As Integer = 0

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""

        Dim LineFromFile As String
        Dim streamReader As New StreamReader(file1)
        Try

        LineFromFile = ""

        Do

            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then

                LineCounter = LineCounter + 1

                'Controlla se e' all'interno dell'intestazione dello scontrino o meno
                If Verifica01 = "SI" Then

                    'Controllo per intestazione errata e nuovo documento
                    If LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                        NumeroCF = NumeroCF + 1
                        Verifica01 = "SI"

                    End If

                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If

                    ' AndAlso checks the length before character 6 is indexed, so a short line
                    ' cannot fail here. The line must also have '/' and ':', a space at index 6
                    ' and no seventeen-space run; the date is ten characters from column 14.
                    If LineFromFile.Length > 6 AndAlso (LineFromFile.Contains("/") = True And LineFromFile.Contains(":") = True And LineFromFile(6) = " " And LineFromFile.Contains("                 ") = False) Then
                        DataScontrino = LineFromFile.Substring(14, 10)
                    End If
                    If LineFromFile.Contains("DOCUMENTO N. ") = True Then
                        ' Number from six characters at column 28 with spaces removed; the line
                        ' must be at least 34 characters long or Substring throws.
                        NumeroScontrino = LineFromFile.Substring(28, 6).Replace(" ", "")
                    End If

                    If LineFromFile.Contains("C.F. CLIENTE ") = True Then
                        ' CF follows 'C.F. CLIENTE ' on the same line; spaces are removed.
                        CF = LineFromFile.Replace("C.F. CLIENTE ", "").Replace(" ", "")
                    End If

                    If LineFromFile.Contains("         ## ") = True Then
                        ' Reparto comes from columns 26 to 28 of a line containing '         ## '.
                        Reparto = LineFromFile.Substring(26, 3)
                    End If

                    'Verifica tutte le variabili
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        'Chiama la funzione di inserimento in tabella
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)

                        'Reimposta le variabili
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""

                        Verifica01 = "NO"
                    End If

                Else
                    ' Opening a receipt clears all four fields.
                    If LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then ' TROVATA RIGA ****************
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                    End If
                End If
            End If
        Loop Until LineFromFile Is Nothing

        Finally
        'Chiude il file aperto
        streamReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        Dim SVerifCF As String = ""

        If NumeroCF > 0 Then
            SVerifCF = vbNewLine + vbNewLine + "Scontrini privi di CF nel file " & NumeroCF
        End If

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Micrelec EDO Plus : " & ContatoreStoricoTempCassa & "" & SVerifCF, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub

    'PulsarioInvio RCHAsso TXT
    Private Sub RadioButton98_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton98.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton98.Checked = True Then

            PictureBox8.Image = PictureBox120.Image
            TabCassa = "StoricoTempRCHPrintF"
            NomeCassa = "RCH Print F"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa RCH Print F"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = " *** "
            VerificaS02 = " *** "
            VerificaS03 = " *** "
            VerificaS04 = " *** "
            VerificaS05 = "***"
            StringadiControllo = "TOTALE COMPLESSIVO"

            ComboBox4.Text = NomeCassa

        End If


    End Sub

    ''' <summary>
    ''' Single-pass parser for the format chosen by RadioButton98. It accepts three total labels,
    ''' three kinds of number line and two CF layouts; when several tests match one line, the later
    ''' test wins. Reparto is reset per receipt and read from '***' lines.
    ''' </summary>
    Private Sub CaricaFileDaRCHAsso(ByVal file As String)

        Dim Verifica01 As String = "NO"
        Dim LineCounter As Integer = 0

        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""

        Dim LineFromFile As String
        Dim streamReader As New StreamReader(file)
        Try

        LineFromFile = ""

        Do

            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then

                LineCounter = LineCounter + 1

                'Controlla se e' all'interno dell'intestazione dello scontrino o meno
                If Verifica01 = "SI" Then

                    'Controllo per intestazione errata e nuovo documento
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then
                        ' Fields, Reparto included, are cleared when a header appears inside an
                        ' open receipt; Verifica01 stays "SI".
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                    End If


                    ' Each total label is stripped along with all spaces; a line that matches more
                    ' than one label keeps the value from the last test that matched.
                    If LineFromFile.Contains("TOTALE EURO") = True Then
                        Totale = LineFromFile.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If LineFromFile.Contains("TOTALE lmn ") = True Then
                        Totale = LineFromFile.Replace("TOTALE lmn ", "").Replace(" ", "")
                    End If
                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' 'SF.' line: number from columns 3 to 6, date from eight characters at column
                    ' 17, converted with the current culture.
                    If LineFromFile.Contains(":") = True And LineFromFile.Contains("SF.") = True Then
                        NumeroScontrino = LineFromFile.Substring(3, 4)
                        DataScontrino = LineFromFile.Substring(17, 8)
                    End If
                    ' 'NR.' line: same number columns, with the date from column 9.
                    If LineFromFile.Contains(":") = True And LineFromFile.Contains("NR.") = True Then
                        NumeroScontrino = LineFromFile.Substring(3, 4)
                        DataScontrino = LineFromFile.Substring(9, 8)
                    End If
                    ' DOCUMENTO N. sets only the number, from columns 23 to 26.
                    If LineFromFile.Contains("DOCUMENTO N.") = True Then
                        NumeroScontrino = LineFromFile.Substring(23, 4)
                    End If
                    ' Any line with ':' and '-' sets the date from ten characters at column 7.
                    ' This runs after the SF. and NR. tests, so on a line that also has '-' this
                    ' date replaces theirs.
                    If LineFromFile.Contains(":") = True And LineFromFile.Contains("-") = True Then
                        DataScontrino = LineFromFile.Substring(7, 10)
                    End If

                    If LineFromFile.Contains("cod. Fiscale / P. IVA") = True Then
                        LineFromFile = streamReader.ReadLine
                        ' The CF is up to sixteen characters from column 9 of the next line, with
                        ' padding trimmed. After this, LineFromFile holds that next line, so
                        ' the "C.F." test below looks at it and not at the label line.
                        CF = Mid(LineFromFile, 10, 16).Trim()
                    End If
                    If LineFromFile.Contains("C.F.") = True Then
                        CF = LineFromFile.Replace("C.F.", "").Replace(" ", "")
                    End If

                    ' A line with '    *** ' and no nine-space run takes columns 16 to 18; every
                    ' other '***' line takes columns 20 to 22. For example, any '***' line
                    ' containing a nine-space run uses column 20.
                    If LineFromFile.Contains("***") = True Then
                        If LineFromFile.Contains("    *** ") = True And LineFromFile.Contains("         ") = False Then
                            Reparto = LineFromFile.Substring(16, 3)
                        Else
                            Reparto = LineFromFile.Substring(20, 3)
                        End If
                    End If

                    'Verifica tutte le variabili
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        'Chiama la funzione di inserimento in tabella
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)

                        'Reimposta le variabili
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""

                        Verifica01 = "NO"
                    End If

                Else
                    ' EURO after at least twenty spaces opens a receipt (the 28-space form
                    ' contains the 20-space one), and so does DOCUMENTO COMMERCIALE.
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("                    EURO") = True Or LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then
                        Verifica01 = "SI"
                    End If
                End If

            End If
        Loop Until LineFromFile Is Nothing

        Finally
            'Chiude il file aperto
            streamReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da RCH ASSO : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub

    Private Sub PictureBox121_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox121.Click
        ' PiattaformaValvaDor is the form's default instance. Closing it first means Show brings
        ' up a fresh instance rather than the one already open. All three picture boxes do the
        ' same thing.
        PiattaformaValvaDor.Close()
        PiattaformaValvaDor.Show()
    End Sub

    Private Sub PictureBox122_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox122.Click
        PiattaformaValvaDor.Close()
        PiattaformaValvaDor.Show()
    End Sub

    Private Sub PictureBox123_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox123.Click
        PiattaformaValvaDor.Close()
        PiattaformaValvaDor.Show()
    End Sub

    'PulsarioInvio Big3Touch
    Private Sub RadioButton99_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton99.CheckedChanged
        ' As in the other handlers, the grid is cleared before the checked test.
        DataGridView6.Rows.Clear()
        If RadioButton99.Checked = True Then

            PictureBox8.Image = PictureBox124.Image
            TabCassa = "StoricoTempBig3Touch"
            NomeCassa = "Big 3 Touch"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Big 3 Touch"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file XLS e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & vbNewLine & "NB: Saranno importati solo gli scontrini delle giornate di cui è stata effettuata la chiusura."
            VerificaS01 = "Battuta"
            VerificaS02 = "Numero dello scontrino fiscale"
            VerificaS03 = "Numero della battuta"
            VerificaS04 = "Numero della chiusura"
            ' VerificaS05 here holds the same 28-space EURO header text that several parsers above
            ' match literally.
            VerificaS05 = "                            EURO"
            StringadiControllo = "TOTALE EURO"

            ComboBox4.Text = NomeCassa


        End If
    End Sub

End Class
