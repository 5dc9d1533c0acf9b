' Imports cash-register text exports for several register models and hands each completed receipt,
' or invoice, to InserisciScontrinodaFile. Each CaricaFileDa routine reads the file line by line
' with a "NO"/"SI" string flag. A model-specific marker line opens a record. Later lines fill the
' document number, date, 16-character code, register serial and total. When all of them are
' non-empty the record is passed on, the fields are cleared and the flag returns to "NO".
' Afterwards each routine closes objConnection if it is open, shows and zeroes the form-level
' counters and stops Timer3. The RadioButton handlers pick the model by clearing DataGridView6 and
' setting TabCassa, NomeCassa, the logo, the help labels that Button40 displays and the marker
' strings.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Resources
Imports System.Threading

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses the Quadra layout in two passes over the same file. A first reader finds the register
    ''' serial once. A second reader then walks the receipts, each opened by a line containing
    ''' "EURO", and inserts one record per receipt. Because the TOTALE line clears the code and
    ''' number read so far, those two must appear after the total within a receipt for it to be
    ''' inserted.
    ''' </summary>
    Private Sub CaricaFileDaDitronQuadra(ByVal file As String)
        Dim ContatoreRighe As Integer = 0
        Dim datafile As Date
        Dim Matricola1 As String
        Dim Numdocumentofiscale As String
        Dim cfletto As String
        ' "NO" means the reader is between receipts and only looks for the opening "EURO" line.
        ' "SI" means fields of an open receipt are being collected.
        Dim switchdatiscontrino As String = "NO"
        cfletto = ""
        Numdocumentofiscale = ""
        datafile = Date.Today

        Dim StreamReader As System.IO.StreamReader
        Dim StreamReader1 As System.IO.StreamReader
        Matricola1 = ""
        Dim datoquadra As String = ""
        ' Both readers are opened before the Try, so if the second constructor throws, the first
        ' is not closed by the Finally below.
        StreamReader = New IO.StreamReader(file)
        Dim UnaRigaDelFile As String = "" : Dim UnaRigaDelFile1 As String = ""
        StreamReader1 = New IO.StreamReader(file)
        Try
        UnaRigaDelFile1 = ""
        'matricola---------------------------------------------
        Do
            ' The serial pre-pass stops at the first line containing " QU ". The serial found
            ' there is used for every receipt in the file.
            UnaRigaDelFile1 = StreamReader1.ReadLine
            If UnaRigaDelFile1 IsNot Nothing Then
                If UnaRigaDelFile1.Contains(" QU ") Then
                    ' Every "QU" and every space is removed, and then the last three characters
                    ' are kept. For example, " QU 99123456" becomes "99123456" and then "456". A
                    ' remainder shorter than three characters makes Substring throw, which leaves
                    ' through the Finally.
                    Matricola1 = UnaRigaDelFile1.Replace("QU", "").Replace(" ", "")
                    Matricola1 = Matricola1.Substring(Matricola1.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until UnaRigaDelFile1 Is Nothing
        StreamReader1.Close()


        ' Main pass. If no " QU " line was found, Matricola1 stays empty and the insert condition
        ' below can never be met, so nothing is inserted.
        Do
            UnaRigaDelFile = StreamReader.ReadLine
            If UnaRigaDelFile IsNot Nothing Then

                ContatoreRighe = ContatoreRighe + 1
                'controllo anormalità
                If switchdatiscontrino = "SI" Then

                    ' A new "EURO" line inside an open receipt abandons whatever was collected and
                    ' starts the receipt again from that line.
                    If UnaRigaDelFile.Contains("EURO") Then
                        switchdatiscontrino = "SI"
                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""

                    End If

                    If UnaRigaDelFile.Contains("TOTALE ") Then
                        ' Drops the character at index 7, the one right after the "TOTALE "
                        ' prefix, then removes the prefix and all spaces. For example, "TOTALE
                        ' 25,00" becomes "TOTALE  25,00" and then "25,00". A line shorter than
                        ' eight characters throws here.
                        datoquadra = UnaRigaDelFile.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                        cfletto = ""
                        Numdocumentofiscale = ""
                    End If
                    If Not UnaRigaDelFile.Contains("DATA") Then
                        If Not UnaRigaDelFile.Contains("SIGILLO") Then
                            ' The fiscal-receipt line is recognised by ":", "-" and "SCONTR.FISC."
                            ' together, and lines containing DATA or SIGILLO are excluded. The
                            ' number and date are then read from fixed columns.
                            If UnaRigaDelFile.Contains(":") And UnaRigaDelFile.Contains("-") And UnaRigaDelFile.Contains("SCONTR.FISC.") Then

                                ' Takes the four characters at columns 30 to 33 with spaces
                                ' removed, so the line must be at least 34 characters long.
                                Numdocumentofiscale = UnaRigaDelFile.Substring(30, 4).Replace(" ", "")
                                ' The first ten characters are converted implicitly to Date, using
                                ' the current culture. Text that cannot be read as a date throws
                                ' InvalidCastException.
                                datafile = UnaRigaDelFile.Substring(0, 10)
                            End If
                        End If
                    End If

                    If UnaRigaDelFile.Contains("~") Then
                        ' A tilde line counts as the code only if exactly 16 characters remain
                        ' after removing every tilde and space. Any other length leaves cfletto
                        ' unchanged.
                        If UnaRigaDelFile.Replace("~", "").Replace(" ", "").Length = 16 Then
                            cfletto = UnaRigaDelFile.Replace("~", "").Replace(" ", "")

                        End If
                    End If
                    ' Alternative source of the code: a heading line followed by the code on the
                    ' next line, with asterisks and spaces removed.
                    If UnaRigaDelFile.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        ' The following line is consumed here, so it is never tested for the other
                        ' markers. At end of file ReadLine returns Nothing and no code is read.
                        UnaRigaDelFile = StreamReader.ReadLine
                        If UnaRigaDelFile IsNot Nothing Then cfletto = UnaRigaDelFile.Replace("*", "").Replace(" ", "")

                    End If

                    ' All four fields must be non-empty. The code is upper-cased only for this
                    ' format before insertion.
                    If Numdocumentofiscale <> "" And cfletto <> "" And Matricola1 <> "" And datoquadra <> "" Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(cfletto.ToUpper, Numdocumentofiscale, Matricola1, datoquadra, datafile)


                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""
                        ' Returning to "NO" means a further "EURO" line is needed before the next
                        ' receipt's fields are collected.
                        switchdatiscontrino = "NO"
                    End If

                Else
                    If UnaRigaDelFile.Contains("EURO") Then
                        switchdatiscontrino = "SI"
                    End If
                End If ' switchdatiscontrino anormalità
            End If
        Loop Until UnaRigaDelFile Is Nothing
        Finally
        StreamReader1.Close()
        StreamReader.Close()
        End Try

        ' ImpFattura is a form-level flag. In this file only the MI320EJ routine sets it to 1,
        ' around its invoice pass.
        ImpFattura = 0
        ' --- fine de programma
        If objConnection.State = ConnectionState.Open Then
            ' This closing and summary step is reached only when parsing finished without an
            ' exception. A throw above skips the message, the counter reset and Timer3.Stop.
            objConnection.Close()
        End If
        ' The total counter is set to the progress bar maximum before the summary, then zeroed
        ' with the others once the message box is dismissed.
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' Reports three form-level counters. None of them is changed in this routine, so their
        ' values come from InserisciScontrinodaFile or other form code.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Quadra : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        ' Stops the timer that runs during the import. This step is the same in every CaricaFileDa
        ' routine in this file.
        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when this option is checked and when it is unchecked, so the grid
    ''' is cleared on either change. The rest of the handler runs only when the option becomes
    ''' checked.
    ''' </summary>
    Private Sub RadioButton25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton25.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton25.Checked = True Then
            PictureBox8.Image = PictureBox18.Image

            ' TabCassa and NomeCassa are form-level values naming the chosen register. NomeCassa
            ' is also reused in the labels and in ComboBox4.
            TabCassa = "StoricoTempDitronQuadra"
            NomeCassa = "Ditron Quadra"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Quadra"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Marker strings for this layout, kept in form-level fields. The leading spaces are
            ' part of the "EURO" marker.
            VerificaS01 = "                                    EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = "***"
            VerificaS04 = "SCONTR.FISC."
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa

        End If

    End Sub
    ''' <summary>
    ''' Selects the multi-document XML source. Unlike the register options, it sets XML tag markers
    ''' and leaves ComboBox4 unchanged.
    ''' </summary>
    Private Sub RadioButton26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton26.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton26.Checked = True Then

            PictureBox8.Image = PictureBox19.Image

            TabCassa = "StoricoTempXMLMultiplo"
            NomeCassa = "Xml Multiplo"
            Label57.Text = "File " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido dei documenti esportati da un altro applicativo SW in un UNICO XML"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Provvedere all'estrazione del file XML contenente dei documenti da inviare" & vbCrLf & "2 - Selezionare il file XML e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "<precompilata"
            VerificaS02 = "<proprietario>"
            VerificaS03 = "<cfProprietario>"
            VerificaS04 = "<cfCittadino>"
            VerificaS05 = "<documentoSpesa>"
            StringadiControllo = "<documentoSpesa>"

        End If

    End Sub
    ''' <summary>
    ''' Keeps CheckBox18 in step with this option: it is checked when the option is checked and
    ''' cleared when the option is cleared. It also clears the grid on every change.
    ''' </summary>
    Private Sub RadioButton27_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton27.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton27.Checked = True Then
            CheckBox18.Checked = True

        Else
            CheckBox18.Checked = False

        End If

    End Sub
    ''' <summary>
    ''' Selects the KUBE F layout. Here the control string is the full "TOTALE EURO" label, not just
    ''' "TOTALE".
    ''' </summary>
    Private Sub RadioButton28_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton28.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton28.Checked = True Then
            PictureBox8.Image = PictureBox20.Image

            TabCassa = "StoricoTempKUBEF"
            NomeCassa = "KUBE F"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa KUBE F"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE EURO"
            VerificaS03 = "SF."
            VerificaS04 = "COD.F:"
            VerificaS05 = "OP:"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa

        End If

    End Sub
    ''' <summary>
    ''' Shows the description and instructions most recently placed in Label56 and Label58 by the
    ''' option handlers.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click

        MsgBox(Label56.Text & vbCrLf & vbCrLf & Label58.Text, MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Parses the KUBE F layout in two sequential passes over the file. The first pass opens a
    ''' record on an "OP: " line and needs the serial line inside each record. The second pass opens
    ''' a record on a "Cod. Fisc. " line and reuses the last serial seen in the first pass. Together
    ''' they accept receipts written in either style.
    ''' </summary>
    Private Sub CaricaFileDaKUBEF(ByVal file As String)
        Dim ContatoreRighe As Integer = 0
        Dim datafile As Date
        Dim Matricola1 As String
        Dim Numdocumentofiscale As String
        Dim cfletto As String
        Dim switchdatiscontrino As String = "NO"
        ' Holds the last serial read in the first pass. It survives the per-record resets of
        ' Matricola1 so that the second pass can use it.
        Dim Matricola0 As String = ""
        cfletto = ""
        Numdocumentofiscale = ""
        datafile = Date.Today

        Dim StreamReader As System.IO.StreamReader
        Dim StreamReader1 As System.IO.StreamReader
        Matricola1 = ""
        Dim datoquadra As String = ""
        StreamReader = New IO.StreamReader(file)
        Try
        Dim UnaRigaDelFile As String = ""

        'matricola---------------------------------------------

        Do
            UnaRigaDelFile = StreamReader.ReadLine
            If UnaRigaDelFile IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1
                'controllo anormalità
                If switchdatiscontrino = "SI" Then
                    ' An "OP: " line inside an open record restarts it and clears all four fields,
                    ' including the serial.
                    If UnaRigaDelFile.Contains("OP: ") Then
                        switchdatiscontrino = "SI"
                        cfletto = ""
                        Numdocumentofiscale = ""
                        Matricola1 = ""
                        datoquadra = ""
                    End If
                    If UnaRigaDelFile.Contains("TOTALE EURO") Then
                        ' For example, "TOTALE EURO     12,50" gives "12,50" once the label and
                        ' all spaces are removed.
                        datoquadra = UnaRigaDelFile.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If UnaRigaDelFile.Contains(":") And UnaRigaDelFile.Contains("SF.") Then
                        ' The number is taken from columns 28 to 31 with no trimming or numeric
                        ' check. The date comes from the first eight characters, converted
                        ' implicitly to Date using the current culture.
                        Numdocumentofiscale = UnaRigaDelFile.Substring(28, 4)
                        datafile = UnaRigaDelFile.Substring(0, 8)
                    End If

                    If UnaRigaDelFile.Contains("COD.F: ") Then
                        ' The 16 characters right after the seven-character "COD.F: " prefix are
                        ' taken as they stand. This assumes the prefix starts the line.
                        cfletto = UnaRigaDelFile.Substring(7, 16)
                    End If
                    ' The serial line is recognised by 22 spaces followed by "KU". The serial is
                    ' the three characters at columns 29 to 31.
                    If UnaRigaDelFile.Contains("                      KU") Then
                        Matricola1 = UnaRigaDelFile.Substring(29, 3)
                        Matricola0 = Matricola1
                    End If


                    ' Insertion clears Matricola1 too, so every record in this pass needs its own
                    ' serial line.
                    If Numdocumentofiscale <> "" And cfletto <> "" And Matricola1 <> "" And datoquadra <> "" Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(cfletto, Numdocumentofiscale, Matricola1, datoquadra, datafile)
                        cfletto = ""
                        Numdocumentofiscale = ""
                        Matricola1 = ""
                        datoquadra = ""
                        switchdatiscontrino = "NO"
                    End If

                Else
                    If UnaRigaDelFile.Contains("OP: ") Then
                        switchdatiscontrino = "SI"
                    End If
                End If ' switchdatiscontrino anormalità
            End If


        Loop Until UnaRigaDelFile Is Nothing
        Finally
        StreamReader.Close()
        End Try

        'inizio seconda parte per le matricole
        Matricola1 = Matricola0

        ' From here Matricola1 holds the saved serial. The second pass never clears it, so it
        ' applies to every record this pass inserts. If no serial line was seen, it is empty and
        ' this pass inserts nothing.
        ContatoreCassaTotale = 0

        ' The second pass starts with the flag reset and a fresh reader, so records left open at
        ' the end of the first pass do not carry over.
        switchdatiscontrino = "NO"
        StreamReader1 = New IO.StreamReader(file)
        Try

        Dim UnaRigaDelFile2 As String = ""
        UnaRigaDelFile2 = ""
        Do
            UnaRigaDelFile2 = StreamReader1.ReadLine
            If UnaRigaDelFile2 IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1

                If switchdatiscontrino = "SI" Then
                    ' In this style the opening line itself carries the code, with the label and
                    ' all spaces removed. A new code line inside an open record restarts it.
                    If UnaRigaDelFile2.Contains("Cod. Fisc. ") Then
                        switchdatiscontrino = "SI"
                        cfletto = UnaRigaDelFile2.Replace("Cod. Fisc. ", "").Replace(" ", "")
                        Numdocumentofiscale = ""
                        datoquadra = ""
                    End If
                    If UnaRigaDelFile2.Contains("TOTALE EURO") Then

                        datoquadra = UnaRigaDelFile2.Replace("TOTALE EURO", "").Replace(" ", "")

                    End If

                    ' The same fixed columns as in the first pass are used for the number and
                    ' date.
                    If UnaRigaDelFile2.Contains(":") And UnaRigaDelFile2.Contains("SF.") Then

                        Numdocumentofiscale = UnaRigaDelFile2.Substring(28, 4)
                        datafile = UnaRigaDelFile2.Substring(0, 8)
                    End If

                    If Numdocumentofiscale <> "" And cfletto <> "" And Matricola1 <> "" And datoquadra <> "" Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(cfletto, Numdocumentofiscale, Matricola1, datoquadra, datafile)
                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""
                        switchdatiscontrino = "NO"
                    End If

                Else
                    ' Between records, a code line both opens the record and supplies its code.
                    If UnaRigaDelFile2.Contains("Cod. Fisc. ") Then

                        cfletto = UnaRigaDelFile2.Replace("Cod. Fisc. ", "").Replace(" ", "")
                        Numdocumentofiscale = ""
                        datoquadra = ""
                        switchdatiscontrino = "SI"
                    End If
                End If
            End If

        Loop Until UnaRigaDelFile2 Is Nothing
        Finally
        StreamReader1.Close()
        End Try

        ' --- fine de programma


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da KUBE F : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Selects the MCT Over Globe layout, whose total label is "TOTALE lmn".
    ''' </summary>
    Private Sub RadioButton29_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton29.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton29.Checked = True Then

            PictureBox8.Image = PictureBox21.Image

            TabCassa = "StoricoTempMCTOverGlobe"
            NomeCassa = "MCT Over Globe"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa MCT Over Globe"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F."
            VerificaS05 = "*** "
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa

        End If
    End Sub
    ''' <summary>
    ''' Parses the MCT Over Globe layout in one pass and tolerates malformed records. Every failed
    ''' extraction or non-numeric total discards the current record, adds one to errdati and returns
    ''' the flag to "NO". That count is shown in the summary as corrupted receipts.
    ''' </summary>
    Private Sub CaricaFileDaMCTOverGlobe(ByVal file1 As String)
        Dim file2 As String
        Dim ContatoreRighe As Integer = 0
        ' Counts discarded records. It is reported only when it is greater than zero.
        Dim errdati As Integer = 0
        Dim datafile As Date
        Dim Matricola1 As String
        Dim Numdocumentofiscale As String
        Dim switchdatiscontrino As String = "NO"
        file2 = ""
        Numdocumentofiscale = ""
        datafile = Date.Today

        Dim StreamReader As System.IO.StreamReader
        Matricola1 = ""
        Dim datoquadra1 As String = ""
        ' The reader is opened before the Try, so only exceptions thrown after it is opened pass
        ' through the Finally that closes it.
        StreamReader = New IO.StreamReader(file1)
        Try
        Dim UnaRigaDelFile As String = ""
        UnaRigaDelFile = ""
        Do
            UnaRigaDelFile = StreamReader.ReadLine
            If UnaRigaDelFile IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1
                'controllo anormalità
                If switchdatiscontrino = "SI" Then
                    ' Hyphens are stripped along with the label and spaces. The result must pass
                    ' IsNumeric, otherwise the record is abandoned.
                    If UnaRigaDelFile.Contains("TOTALE lmn") Then
                        Try
                            datoquadra1 = UnaRigaDelFile.Replace("TOTALE lmn", "").Replace(" ", "").Replace("-", "")
                            If Not IsNumeric(datoquadra1) Then
                                file2 = ""
                                Numdocumentofiscale = ""
                                Matricola1 = ""
                                datoquadra1 = ""
                                errdati = errdati + 1
                                switchdatiscontrino = "NO"
                                ' dataletta is a form-level field, not a local. It must equal 1,
                                ' meaning a date was read for the current record, before an insert
                                ' is allowed.
                                dataletta = 0
                            End If
                        Catch ex As Exception
                            file2 = ""
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                            errdati = errdati + 1
                            switchdatiscontrino = "NO"
                            dataletta = 0
                        End Try
                    End If

                    ' The document line is identified by ":" and "NR.". The number is read from
                    ' columns 3 to 6 and the date from columns 17 to 24. Each read has its own
                    ' Catch, so a short line discards the record instead of aborting the import.
                    If UnaRigaDelFile.Contains(":") And UnaRigaDelFile.Contains("NR.") Then

                        Try
                            Numdocumentofiscale = UnaRigaDelFile.Substring(3, 4)
                        Catch ex As Exception
                            file2 = ""
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                            errdati = errdati + 1
                            switchdatiscontrino = "NO"
                            dataletta = 0
                        End Try

                        Try

                            datafile = UnaRigaDelFile.Substring(17, 8)
                            ' Set only after the date conversion succeeds. A conversion failure
                            ' jumps to the Catch, which resets the flag to 0.
                            dataletta = 1
                        Catch ex As Exception
                            file2 = ""
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                            errdati = errdati + 1
                            switchdatiscontrino = "NO"
                            dataletta = 0
                        End Try
                    End If

                    ' The code is read as the 16 characters starting at column 5. The number,
                    ' serial and total are cleared here, so they must follow the code line within
                    ' the record.
                    If UnaRigaDelFile.Contains("C.F.") Then

                        Try
                            ' The "C.F." line that opened the record from the "NO" state was only
                            ' used to switch the flag. The code is therefore read only from a
                            ' "C.F." line met while the flag is already "SI".
                            file2 = UnaRigaDelFile.Substring(5, 16)
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                        Catch ex As Exception
                            file2 = ""
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                            errdati = errdati + 1
                            switchdatiscontrino = "NO"
                            dataletta = 0
                        End Try

                    End If
                    If UnaRigaDelFile.Contains("***") Then
                        Try
                            ' After removing asterisks and spaces, the last three characters are
                            ' kept as the serial. For example, "*** 12345678 ***" becomes
                            ' "12345678" and then "678".
                            Matricola1 = UnaRigaDelFile.Replace("*", "").Replace(" ", "")
                            Matricola1 = Matricola1.Substring(Matricola1.Length - 3, 3)
                        Catch ex As Exception
                            file2 = ""
                            Numdocumentofiscale = ""
                            Matricola1 = ""
                            datoquadra1 = ""
                            errdati = errdati + 1
                            switchdatiscontrino = "NO"
                            dataletta = 0
                        End Try

                    End If

                    ' The five conditions include dataletta = 1. Insertion resets dataletta to 0,
                    ' so the next record must read its own date.
                    If Numdocumentofiscale <> "" And file2 <> "" And Matricola1 <> "" And datoquadra1 <> "" And dataletta = 1 Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(file2, Numdocumentofiscale, Matricola1, datoquadra1, datafile)
                        file2 = ""
                        Numdocumentofiscale = ""
                        Matricola1 = ""
                        datoquadra1 = ""
                        switchdatiscontrino = "NO"
                        dataletta = 0
                    End If
                Else
                    ' Between records, only a "C.F." line reopens collection.
                    If UnaRigaDelFile.Contains("C.F.") Then
                        switchdatiscontrino = "SI"
                    End If
                End If ' switchdatiscontrino anormalità
            End If
        Loop Until UnaRigaDelFile Is Nothing
        Finally
        StreamReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        Dim MsgErrdati As String = ""
        ' The corrupted-receipt line is added to the summary only when at least one record was
        ' discarded.
        If errdati > 0 Then
            MsgErrdati = vbCrLf & vbCrLf & "Scontrini Corrotti nel file " & errdati
        End If
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da MCT Over Globe : " & ContatoreStoricoTempCassa & MsgErrdati, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    ''' <summary>
    ''' Selects the Ditron MI320EJ layout, the only option whose description also mentions invoices.
    ''' </summary>
    Private Sub RadioButton30_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton30.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton30.Checked = True Then

            PictureBox8.Image = PictureBox22.Image

            TabCassa = "StoricoTempDitronMI320EJ"
            NomeCassa = "Ditron MI320EJ"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini e delle fatture con codice fiscale emessi dal reggistratore di cassa Ditron MI320EJ"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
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
    ''' Parses the MCT Over Touch layout in one pass. A record opens on a line of 28 spaces followed
    ''' by "EURO". If another such line arrives while a record is still open, the unfinished record
    ''' is dropped and counted in errdati. The summary reports that count as receipts without a
    ''' code.
    ''' </summary>
    Private Sub CaricaFileDaMCTOverTouch(ByVal file1 As String)
        Dim file2 As String
        Dim ContatoreRighe As Integer = 0
        Dim errdati As Integer = 0
        Dim datafile As Date
        Dim Matricola1 As String
        Dim Numdocumentofiscale As String
        Dim switchdatiscontrino As String = "NO"
        file2 = ""
        Numdocumentofiscale = ""
        datafile = Date.Today

        Dim StreamReader As System.IO.StreamReader
        Matricola1 = ""
        Dim datoquadra1 As String = ""
        ' The reader is opened before the Try, so only exceptions thrown after it is opened pass
        ' through the Finally that closes it.
        StreamReader = New IO.StreamReader(file1)
        Try
        Dim UnaRigaDelFile As String = ""
        UnaRigaDelFile = ""
        Do
            UnaRigaDelFile = StreamReader.ReadLine
            If UnaRigaDelFile IsNot Nothing Then
                ContatoreRighe = ContatoreRighe + 1
                'controllo anormalità
                If switchdatiscontrino = "SI" Then
                    ' Only a repeated opening line inside an open record adds to errdati. The
                    ' opening line that comes while the flag is "NO" goes through the Else branch
                    ' and is not counted.
                    If UnaRigaDelFile.Contains("                            EURO") Then
                        file2 = ""
                        Numdocumentofiscale = ""
                        Matricola1 = ""
                        datoquadra1 = ""
                        errdati = errdati + 1
                        switchdatiscontrino = "SI"
                    End If
                    ' The label and all spaces are removed. No numeric check is made, unlike the
                    ' Globe routine.
                    If UnaRigaDelFile.Contains("TOTALE lmn") Then
                        datoquadra1 = UnaRigaDelFile.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If
                    ' The document line needs "/", ":" and "NR." together.
                    If UnaRigaDelFile.Contains("/") And UnaRigaDelFile.Contains(":") And UnaRigaDelFile.Contains("NR.") Then
                        datafile = UnaRigaDelFile.Substring(0, 8)
                        ' The first 15 characters are dropped, then "NR." and all spaces are
                        ' removed. Whatever is left is the document number, for example "0042"
                        ' from "NR. 0042".
                        Numdocumentofiscale = UnaRigaDelFile.Remove(0, 15).Replace("NR.", "").Replace(" ", "")
                    End If
                    ' The code is whatever remains once "C.F.:" and all spaces are removed. Its
                    ' length is not checked.
                    If UnaRigaDelFile.Contains("C.F.:") Then
                        file2 = UnaRigaDelFile.Replace("C.F.:", "").Replace(" ", "")
                    End If
                    ' The serial line contains " R8 ". The serial is the three characters at
                    ' columns 22 to 24.
                    If UnaRigaDelFile.Contains(" R8 ") Then
                        Matricola1 = UnaRigaDelFile.Substring(22, 3)
                    End If


                    ' The four fields are cleared after insertion, so each record needs its own
                    ' serial line as well.
                    If Numdocumentofiscale <> "" And file2 <> "" And Matricola1 <> "" And datoquadra1 <> "" Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(file2, Numdocumentofiscale, Matricola1, datoquadra1, datafile)
                        file2 = ""
                        Numdocumentofiscale = ""
                        Matricola1 = ""
                        datoquadra1 = ""
                        switchdatiscontrino = "NO"
                    End If
                Else
                    ' Between records, only the padded "EURO" line opens collection.
                    If UnaRigaDelFile.Contains("                            EURO") Then
                        switchdatiscontrino = "SI"
                    End If
                End If ' switchdatiscontrino anormalità
            End If
        Loop Until UnaRigaDelFile Is Nothing
        Finally
        StreamReader.Close()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' The extra summary line is added only when errdati is greater than zero.
        Dim MsgErrdati As String = ""
        If errdati > 0 Then
            MsgErrdati = vbCrLf & vbCrLf & "Scontrini privi di CF nel file " & errdati
        End If
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da MCT Over Touch : " & ContatoreStoricoTempCassa & MsgErrdati, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0

        Timer3.Stop()

    End Sub

    ''' <summary>
    ''' Parses the Ditron MI320EJ layout. A pre-pass finds the serial on a " DT " line, and a
    ''' receipt pass works like the Quadra one. If the user agrees, a third pass then reads invoices
    ''' opened by a tilde-spaced marker line. For invoices the serial is fixed at "1" and ImpFattura
    ''' is set to 1.
    ''' </summary>
    Private Sub CaricaFileDaDitronMI320EJ(ByVal file1 As String)
        Dim ContatoreRighe As Integer = 0
        Dim datafile As Date
        Dim Matricola1 As String
        Dim Numdocumentofiscale As String
        Dim cfletto As String
        Dim switchdatiscontrino As String = "NO"

        cfletto = ""
        Numdocumentofiscale = ""
        datafile = Date.Today

        Dim StreamReader As System.IO.StreamReader
        Dim StreamReader1 As System.IO.StreamReader
        Matricola1 = ""
        Dim datoquadra As String = ""
        StreamReader = New IO.StreamReader(file1)
        Dim UnaRigaDelFile As String = "" : Dim UnaRigaDelFile1 As String = ""

        'matricola---------------------------------------------

        StreamReader1 = New IO.StreamReader(file1)
        Try
        UnaRigaDelFile1 = ""
        Do
            UnaRigaDelFile1 = StreamReader1.ReadLine
            If UnaRigaDelFile1 IsNot Nothing Then
                ' The first line containing " DT " supplies the serial. Every "DT" and every space
                ' is removed, then the last three characters are kept.
                If UnaRigaDelFile1.Contains(" DT ") Then
                    Matricola1 = UnaRigaDelFile1.Replace("DT", "").Replace(" ", "")
                    Matricola1 = Matricola1.Substring(Matricola1.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until UnaRigaDelFile1 Is Nothing
        StreamReader1.Close()

        '------------------------------------------------------

        Do
            UnaRigaDelFile = StreamReader.ReadLine
            If UnaRigaDelFile IsNot Nothing Then

                ContatoreRighe = ContatoreRighe + 1
                'controllo anormalità
                If switchdatiscontrino = "SI" Then

                    If UnaRigaDelFile.Contains("EURO") Then
                        switchdatiscontrino = "SI"
                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""

                    End If

                    ' Lines containing "CASSA" are skipped even when they contain "TOTALE ".
                    ' Otherwise the value is cut exactly as in the Quadra routine: the character
                    ' at index 7 is dropped, then the prefix and all spaces are removed.
                    If UnaRigaDelFile.Contains("TOTALE ") And Not UnaRigaDelFile.Contains("CASSA") Then

                        datoquadra = UnaRigaDelFile.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                        cfletto = ""
                        Numdocumentofiscale = ""
                    End If
                    If UnaRigaDelFile.Contains(":") And UnaRigaDelFile.Contains("-") And UnaRigaDelFile.Contains("SF.") Then
                        If Not UnaRigaDelFile.Contains("DATA") Then
                            If Not UnaRigaDelFile.Contains("SIGILLO") Then
                                ' The number comes from columns 20 to 23 with spaces removed. A
                                ' non-numeric result is blanked, so that line cannot complete a
                                ' record.
                                Numdocumentofiscale = UnaRigaDelFile.Substring(20, 4).Replace(" ", "")
                                If Not IsNumeric(Numdocumentofiscale) Then
                                    Numdocumentofiscale = ""
                                End If
                                ' The first ten characters are converted implicitly to Date. This
                                ' happens even when the number was rejected on the line above.
                                datafile = UnaRigaDelFile.Substring(0, 10)
                            End If
                        End If
                    End If

                    If UnaRigaDelFile.Contains("*** ") Then
                        ' The 16 characters after the four-character "*** " prefix are taken as
                        ' the code. Any space inside them means the field is not a full code, and
                        ' it is discarded.
                        cfletto = UnaRigaDelFile.Substring(4, 16)
                        If cfletto.Contains(" ") Then
                            cfletto = ""
                        End If
                    End If


                    ' The serial from the pre-pass is kept across receipts. Only the code, number
                    ' and total are cleared after each insertion.
                    If Numdocumentofiscale <> "" And cfletto <> "" And Matricola1 <> "" And datoquadra <> "" Then
                        'inserimento nella Tempcassa 
                        InserisciScontrinodaFile(cfletto, Numdocumentofiscale, Matricola1, datoquadra, datafile)
                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""
                        switchdatiscontrino = "NO"
                    End If

                Else
                    If UnaRigaDelFile.Contains("EURO") Then
                        switchdatiscontrino = "SI"
                    End If
                End If ' switchdatiscontrino anormalità
            End If
        Loop Until UnaRigaDelFile Is Nothing
        Finally
        StreamReader1.Close()
        StreamReader.Close()
        End Try
        ' ImpFattura is raised before the invoice question and lowered again after the optional
        ' pass. Anything called while it is 1 sees the invoice mode.
        ImpFattura = 1
        'qui importa x avere una copia speculare file--------------------------------------
        cfletto = ""
        ' Clears the receipt-pass leftovers so that a half-filled receipt cannot combine with
        ' invoice lines.
        Numdocumentofiscale = ""
        datoquadra = ""
        switchdatiscontrino = "NO"

        Dim StreamReader0 As System.IO.StreamReader
        Dim UnaRigaDelFile0 As String
        ' Answering No skips the invoice pass. ImpFattura is still reset and the same summary is
        ' shown.
        If MsgBox("Importare anche eventuali Fatture?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ContatoreCassaTotale = 0
            ' A fresh reader starts the invoice pass from the beginning of the file.
            StreamReader0 = New IO.StreamReader(file1)
            Try
            UnaRigaDelFile0 = ""
            Do
                UnaRigaDelFile0 = StreamReader0.ReadLine
                If UnaRigaDelFile0 IsNot Nothing Then
                    ContatoreRighe = ContatoreRighe + 1
                    ' Set on every line, so the serial condition is always met for invoices and
                    ' each one is inserted with the serial "1".
                    Matricola1 = "1"
                    If switchdatiscontrino = "SI" Then
                        ' A new invoice marker inside an open invoice restarts it. The number is
                        ' taken from columns 20 to 23 of the marker line itself.
                        If UnaRigaDelFile0.Contains("~F~A~T~T~U~R~A") Then
                            switchdatiscontrino = "SI"
                            cfletto = ""
                            Numdocumentofiscale = UnaRigaDelFile0.Substring(20, 4).Replace(" ", "")
                            datoquadra = ""
                        End If

                        If UnaRigaDelFile0.Contains("TOT.FATTURA") Then

                            ' Drops the character at index 13, two positions past the end of the
                            ' 11-character label, then removes the label and all spaces. For
                            ' example, "TOT.FATTURA   150,00" becomes "TOT.FATTURA  150,00" and
                            ' then "150,00".
                            datoquadra = UnaRigaDelFile0.Remove(13, 1).Replace("TOT.FATTURA", "").Replace(" ", "")

                        End If

                        ' The date is read from any line with ":" and "-" that has no DATA or
                        ' SIGILLO and does not start with a space. Both Contains checks guarantee
                        ' the line is non-empty before its first character is read.
                        If UnaRigaDelFile0.Contains(":") And UnaRigaDelFile0.Contains("-") Then
                            If Not UnaRigaDelFile0.Contains("DATA") Then
                                If Not UnaRigaDelFile0.Contains("SIGILLO") Then
                                    If Not UnaRigaDelFile0(0) = " " Then
                                        datafile = UnaRigaDelFile0.Substring(0, 10)
                                    End If
                                End If
                            End If
                        End If


                        ' The code must be exactly 16 characters once " C.F.:" and all spaces are
                        ' removed. Any other length leaves it empty.
                        If UnaRigaDelFile0.Contains(" C.F.:") Then
                            cfletto = UnaRigaDelFile0.Replace(" C.F.:", "").Replace(" ", "")
                            If cfletto.Length <> 16 Then
                                cfletto = ""
                            End If
                        End If


                        If Numdocumentofiscale <> "" And cfletto <> "" And Matricola1 <> "" And datoquadra <> "" Then
                            'inserimento nella Tempcassa 
                            InserisciScontrinodaFile(cfletto, Numdocumentofiscale, Matricola1, datoquadra, datafile)
                            cfletto = ""
                            Numdocumentofiscale = ""
                            datoquadra = ""
                            switchdatiscontrino = "NO"
                        End If

                    Else
                        ' Between invoices, the marker line opens collection and supplies the
                        ' document number in one step.
                        If UnaRigaDelFile0.Contains("~F~A~T~T~U~R~A") Then
                            switchdatiscontrino = "SI"
                            Numdocumentofiscale = UnaRigaDelFile0.Substring(20, 4).Replace(" ", "")
                        End If
                    End If
                End If
            Loop Until UnaRigaDelFile0 Is Nothing
            Finally
            StreamReader0.Close()
            End Try
        End If
        ' -----------------------------------------------------
        ImpFattura = 0
        ' --- fine de programma
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The summary says "Documenti" because the counters may include invoices as well as
        ' receipts.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Documenti Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Documenti Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Documenti Già Inseriti da MI320EJ : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
End Class
