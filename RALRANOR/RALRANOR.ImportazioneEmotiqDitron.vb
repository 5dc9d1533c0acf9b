' Parses text exports of receipts from several cash-register formats. For each receipt that yields
' a customer tax code, a receipt number, a three-character register code and a total, it passes
' those values and the receipt date to InserisciScontrinodaFile. Each parser walks the file line
' by line with a two-state flag. In "NO" it waits for a format-specific EURO header line. In "SI"
' it collects fields from marker lines, and once every required field is filled it inserts the
' receipt, clears the fields and returns to "NO". Four of the parsers first scan the file with a
' second reader to take the register code from one marker line. Afterwards each parser closes the
' shared objConnection if it is open, reports and zeroes the three shared counters, and stops
' Timer3. The RadioButton handlers pick a register model by clearing the result grid and setting
' shared labels, the table name and the marker fields.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.ServiceModel
Imports System.Timers
Imports System.Threading
Imports System.Data.OleDb
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads either a line-based export or one without line breaks, which it first rewrites into
    ''' 24-character lines in a temporary file. The register code comes from a '*** ' line inside
    ''' the receipt rather than from a prior scan, and it is never cleared after an insert.
    ''' </summary>
    Private Sub CaricaFileDaHondaRCHR(file1 As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String = ""
        Dim Data As Date = Date.Today
        Dim Reg As String = ""
        Dim CF As String = ""
        Dim Prezzo As String = ""

        ' The temporary file is written with AppendAllText, so any copy left by an earlier run is
        ' deleted first; otherwise its old lines would be parsed again ahead of the new ones.
        If System.IO.File.Exists(Application.StartupPath + "/FileTemporaneoHondaRCH.TXT") = True Then
            System.IO.File.Delete(Application.StartupPath + "/FileTemporaneoHondaRCH.TXT")
        End If
        Dim file As System.IO.StreamReader
        Dim ContenutoFile As String = ""
        Dim TrasformaFileSenzaPagine As String = ""
        Dim stringLenght As Integer = 0
        Dim percorsofile As String
        Dim ControlloDataLetta As String = "NO"
        file = New System.IO.StreamReader(file1)
        TrasformaFileSenzaPagine = ""
        ContenutoFile = ""
        stringLenght = 0
        ' This ReadLine consumes the first line. A first line over 24 characters marks an export
        ' without line breaks. Only the text after it is cut into 24-character lines, so the first
        ' line itself never reaches the temporary file, unless it is the whole file. Otherwise the
        ' original file is parsed from its start.
        Dim PrimaRiga As String = file.ReadLine()
        If PrimaRiga.ToString.Length > 24 Then
            ContenutoFile = file.ReadToEnd()
            If ContenutoFile = "" Then ContenutoFile = PrimaRiga
            stringLenght = ContenutoFile.Length
            ' Each pass copies 24 characters, then the body adds 24 and Next adds 1, so pieces
            ' start at 0, 25, 50 and so on. For a 60-character text the pieces are 0–23 and 25–48.
            ' At 50 only 10 characters remain, so Substring throws and the loop ends, and a short
            ' final piece is never written.
            For ip = 0 To stringLenght
                Try
                    TrasformaFileSenzaPagine &= ContenutoFile.Substring(ip, 24) & vbNewLine
                    ip = ip + 24
                Catch ex As Exception
                    Exit For
                End Try
            Next
            System.IO.File.AppendAllText(Application.StartupPath + "/FileTemporaneoHondaRCH.TXT", TrasformaFileSenzaPagine)
            percorsofile = Application.StartupPath + "/FileTemporaneoHondaRCH.TXT"
        Else
            percorsofile = file1
        End If
        file.Close()

        ControlloDataLetta = "NO"
        ' ContatoreCassaTotale is shared progress state; it starts at zero here and is checked
        ' once per line, restarting from zero whenever it passes ProgressBar1.Maximum minus 10.
        ContatoreCassaTotale = 0
        ' Whichever file was chosen is read in one pass; the Finally closes the reader even when a
        ' parse step throws.
        Dim sr As New StreamReader(percorsofile)
        Dim line As String = ""

        Try
        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                ContatoreRiga = ContatoreRiga + 1


                If ContatoreCassaTotale > (ProgressBar1.Maximum - 10) Then
                    ContatoreCassaTotale = 0
                End If

                ' In the "SI" state each marker line fills one field, in any order, and the
                ' receipt is inserted on the line that sets the last of the four required fields.
                If ControlloDataLetta = "SI" Then
                    ' A repeated header clears the partial fields only while no tax code has been
                    ' seen. Once a tax code is found, the fields survive further header lines
                    ' until the receipt is inserted.
                    If line.Contains("                    EURO") And CodFis = "" Then
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                    End If
                    If line.Contains("C.F. ") Then
                        ' The tax code is the rest of the line with the label and every space
                        ' removed.
                        CodFis = line.Replace("C.F. ", "").Replace(" ", "")
                    End If
                    If line.Contains("TOTALE lmn") Then
                        Prezzo = line.Replace("TOTALE lmn ", "").Replace(" ", "")
                    End If
                    If line.Contains(":") And line.Contains("SF.") Then
                        ' Four characters from index 3 give the receipt number, and eight from
                        ' index 9 give the date. CDate is outside any Catch, so a line whose eight
                        ' characters are not a date ends the method with an exception after the
                        ' Finally closes the reader, skipping the summary and the counter reset.
                        Reg = line.Substring(3, 4)
                        Data = CDate(line.Substring(9, 8))
                    End If
                    If line.Contains("*** ") Then
                        ' The register code is the three characters at index 16 of the '*** '
                        ' line. Because it is not cleared after an insert, one such line serves
                        ' every following receipt until another replaces it.
                        CF = line.Substring(16, 3)
                    End If
                    ' The date is not required here: if no date line was read for this receipt,
                    ' the previous receipt's date is passed, or today's for the first.
                    If Reg <> "" And CodFis <> "" And CF <> "" And Prezzo <> "" Then
                        InserisciScontrinodaFile(CodFis, Reg, CF, Prezzo, Data)
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                        ControlloDataLetta = "NO"
                    End If

                Else
                    If line.Contains("                    EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                    End If
                End If
            End If
        Loop Until line Is Nothing
        Finally
            sr.Close()
        End Try

        ' Closes the shared objConnection only when it is open; the empty Then branch leaves any
        ' other state untouched.
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If

        ' Moves the shared progress counter to ProgressBar1.Maximum before the summary; it is set
        ' back to zero right after.
        ContatoreCassaTotale = ProgressBar1.Maximum

        ' The three counters are shared fields, not updated in this method's parse loop. Zeroing
        ' them after the message, and stopping Timer3, means the next import reports only its own
        ' receipts.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Honda RCH R : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    ''' <summary>
    ''' Takes the register code from the first line containing ' LK ' in a separate pass, then
    ''' parses receipts whose header has 26 spaces before EURO. A receipt is inserted only after its
    ''' date line parsed without error, which is flagged through the shared dataletta field.
    ''' </summary>
    Private Sub CaricaFileDaDitronRS400(file1 As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String
        Dim Data As Date = Date.Today
        Dim Reg As String
        Dim CF As String = ""
        Dim stringarangenta As String = ""

        Dim ControlloDataLetta As String = "NO"
        CodFis = ""
        Reg = ""
        Data = Date.Today
        CF = ""
        Dim sr As New StreamReader(file1)
        Dim line As String = ""

        ' A second reader on the same file finds the register code before the main reader starts.
        ' With no ' LK ' line, CF stays empty and no receipt can be inserted.
        Dim sr2 As New StreamReader(file1)
        Try
        Dim line2 As String = ""
        Do
            line2 = sr2.ReadLine()
            If Not line2 Is Nothing Then
                If line2.Contains(" LK ") Then
                    ' Removing 'LK' and all spaces, then keeping the last three characters, turns
                    ' 'X LK 123' into 'X123' and then '123'; a result shorter than three
                    ' characters makes Substring throw.
                    CF = line2.Replace("LK", "").Replace(" ", "")
                    CF = CF.Substring(CF.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until line2 Is Nothing
        sr2.Close()


        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                ContatoreRiga = ContatoreRiga + 1

                If ControlloDataLetta = "SI" Then

                    ' A header seen again in the "SI" state always discards a half-read receipt,
                    ' so its fields cannot mix with the next one.
                    If line.Contains("                          EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        dataletta = 0
                    End If

                    If line.Contains("TOTALE ") And Not line.Contains("CASSA ") Then
                        ' The character at index 7 is dropped before the label and spaces are
                        ' removed, so 'TOTALE  12,50' becomes 'TOTALE 12,50' and then '12,50'.
                        ' Lines containing 'CASSA ' are excluded.
                        stringarangenta = line.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                    End If
                    If line.Contains(":") And line.Contains("-") And line.Contains("SCO.FISC.") Then
                        Try
                            ' The date is the first ten characters once spaces are removed, and
                            ' the number is the four characters at index 26 of the original line.
                            ' If either step throws, dataletta is 0 and the receipt waits for a
                            ' later date line that parses.
                            Data = CDate(line.Replace(" ", "").Substring(0, 10))
                            Reg = line.Substring(26, 4).Replace(" ", "")
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If line.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        ' The tax code is on the line after the label. This ReadLine consumes that
                        ' line, so it is not checked for any other marker. After a label on the last
                        ' line no code is read.
                        line = sr.ReadLine()
                        If line IsNot Nothing Then CodFis = line.Replace("*", "").Replace(" ", "")
                    End If
                    ' "SI" is only entered through a header, which zeroes dataletta, so a value
                    ' left by an earlier import or receipt cannot satisfy this test.
                    If Reg <> "" And CodFis <> "" And CF <> "" And stringarangenta <> "" And dataletta = 1 Then
                        ' The tax code is upper-cased before the insert; the other fields are
                        ' passed exactly as read.
                        InserisciScontrinodaFile(CodFis.ToUpper, Reg, CF, stringarangenta, Data)
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        ControlloDataLetta = "NO"
                        dataletta = 0
                    End If

                Else
                    If line.Contains("                          EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        dataletta = 0
                    End If
                End If
            End If
        Loop Until line Is Nothing

        Finally
        sr2.Close()
        sr.Close()
        End Try


        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum


        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ditron RS400 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    ''' <summary>
    ''' Takes the register code from the first ' NO ' line, then ignores everything before the
    ''' fourth line containing 'SCONTRINI PARLANTI'. From that line on, receipts are parsed with a
    ''' 28-space EURO header and a date flag held in dataletta.
    ''' </summary>
    Private Sub CaricaFileDaEmotiqNota(file1 As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String
        Dim Data As Date = Date.Today
        Dim Reg As String
        Dim CF As String = ""
        Dim stringarangenta As String = ""
        Dim CasCustomBigPlus As Integer

        Dim ControlloDataLetta As String = "NO"
        CodFis = ""
        Reg = ""
        Data = Date.Today
        CF = ""
        CasCustomBigPlus = 0
        Dim sr As New StreamReader(file1)
        Dim line As String = ""

        Dim sr2 As New StreamReader(file1)
        Try
        Dim line2 As String = ""
        Do
            line2 = sr2.ReadLine()
            If Not line2 Is Nothing Then
                If line2.Contains(" NO ") Then
                    ' Same rule as the other scans: 'NO' and spaces are removed and the last three
                    ' characters kept, so 'AB NO 456' gives '456'.
                    CF = line2.Replace("NO", "").Replace(" ", "")
                    CF = CF.Substring(CF.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until line2 Is Nothing
        sr2.Close()


        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then

                ' The count keeps growing after parsing has started, so the test below stays true
                ' once it passes 3; a file with three or fewer such lines yields no receipts.
                If line.Contains("SCONTRINI PARLANTI") Then
                    CasCustomBigPlus = CasCustomBigPlus + 1
                End If

                If CasCustomBigPlus > 3 Then
                    ContatoreRiga = ContatoreRiga + 1

                    If ControlloDataLetta = "SI" Then

                        If line.Contains("                            EURO") Then
                            ControlloDataLetta = "SI"
                            CodFis = ""
                            Reg = ""
                            stringarangenta = ""
                            dataletta = 0
                        End If

                        If line.Contains("TOTALE ") And Not line.Contains("CASSA ") Then
                            stringarangenta = line.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                        End If
                        If line.Contains("SCONTR. N.") And line.Contains(":") Then
                            ' The receipt number is five characters at index 27, taken outside the
                            ' Try. A marker line shorter than 32 characters therefore throws out
                            ' of the method, and only the date parse is caught.
                            Reg = line.Substring(27, 5)
                            Try
                                Data = CDate(line.Replace(" ", "").Substring(0, 10))
                                dataletta = 1
                            Catch ex As Exception
                                dataletta = 0
                            End Try
                        End If
                        If line.Contains("CODICE FISCALE:") Then
                            ' The tax code is whatever follows the label with all spaces removed;
                            ' it is upper-cased at insert time.
                            CodFis = line.Replace("CODICE FISCALE:", "").Replace(" ", "")
                        End If
                        If Reg <> "" And CodFis <> "" And CF <> "" And stringarangenta <> "" And dataletta = 1 Then
                            InserisciScontrinodaFile(CodFis.ToUpper, Reg, CF, stringarangenta, Data)
                            CodFis = ""
                            Reg = ""
                            stringarangenta = ""
                            ControlloDataLetta = "NO"
                            dataletta = 0
                        End If

                    Else
                        If line.Contains("                            EURO") Then
                            ControlloDataLetta = "SI"
                            CodFis = ""
                            Reg = ""
                            stringarangenta = ""
                            dataletta = 0
                        End If
                    End If
                End If
            End If
        Loop Until line Is Nothing

        Finally
        sr2.Close()
        sr.Close()
        End Try


        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum


        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Emotiq Nota : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    ''' <summary>
    ''' Takes the register code from the first ' DK ' line, then parses receipts headed by a
    ''' 20-space EURO line. The receipt number has its own labelled line, and the date is read from
    ''' any line holding both ':' and '-'.
    ''' </summary>
    Private Sub CaricaFileDaDitronTouch(file1 As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String
        Dim Data As Date = Date.Today
        Dim Reg As String
        Dim CF As String = ""
        Dim stringarangenta As String = ""

        Dim ControlloDataLetta As String = "NO"
        CodFis = ""
        Reg = ""
        Data = Date.Today
        CF = ""
        Dim sr As New StreamReader(file1)
        Dim line As String = ""

        Dim sr2 As New StreamReader(file1)
        Try
        Dim line2 As String = ""
        Do
            line2 = sr2.ReadLine()
            If Not line2 Is Nothing Then
                If line2.Contains(" DK ") Then
                    CF = line2.Replace("DK", "").Replace(" ", "")
                    CF = CF.Substring(CF.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop Until line2 Is Nothing
        sr2.Close()


        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                ContatoreRiga = ContatoreRiga + 1

                If ControlloDataLetta = "SI" Then

                    If line.Contains("                    EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        dataletta = 0
                    End If

                    If line.Contains("TOTALE ") And Not line.Contains("CASSA ") Then
                        stringarangenta = line.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                    End If
                    If line.Contains("SCONTR. FISCALE N.") Then
                        ' The number is the rest of the line after the label with spaces removed,
                        ' so its length is not fixed.
                        Reg = line.Replace("SCONTR. FISCALE N.", "").Replace(" ", "")
                    End If
                    ' Every line with ':' and '-' is tried as a date. A later such line that is
                    ' not a date sets dataletta back to 0, which holds the receipt until another
                    ' date line parses.
                    If line.Contains(":") And line.Contains("-") Then
                        Try
                            Data = CDate(line.Replace(" ", "").Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If line.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        line = sr.ReadLine()
                        If line IsNot Nothing Then CodFis = line.Replace("*", "").Replace(" ", "")
                    End If
                    If Reg <> "" And CodFis <> "" And CF <> "" And stringarangenta <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(CodFis.ToUpper, Reg, CF, stringarangenta, Data)
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        ControlloDataLetta = "NO"
                        dataletta = 0
                    End If

                Else
                    If line.Contains("                    EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        stringarangenta = ""
                        dataletta = 0
                    End If
                End If
            End If
        Loop Until line Is Nothing

        Finally
        sr2.Close()
        sr.Close()
        End Try


        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If


        ContatoreCassaTotale = ProgressBar1.Maximum


        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ditron Touch : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub RadioButton82_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton82.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so the grid is cleared whenever
        ' the selection moves; only the newly checked button sets the shared fields.
        DataGridView6.Rows.Clear()
        If RadioButton82.Checked = True Then
            PictureBox8.Image = PictureBox100.Image
            TabCassa = "StoricoTempDitronTouch"
            NomeCassa = "Ditron Touch"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Touch"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' VerificaS01 holds the same 20-space EURO header that CaricaFileDaDitronTouch
            ' searches for; none of the parsing methods above reads the VerificaS fields or
            ' StringadiControllo.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = "-"
            VerificaS04 = "SCONTR. FISCALE N."
            VerificaS05 = "OPER."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub
    Private Sub RadioButton83_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton83.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton83.Checked = True Then
            PictureBox8.Image = PictureBox101.Image
            TabCassa = "StoricoTempEmotiqNota"
            NomeCassa = "Emotiq Nota"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Emotiq Nota"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These markers are the 28-space header and the 'CODICE FISCALE:', 'SCONTRINI
            ' PARLANTI' and 'SCONTR. N.' labels that CaricaFileDaEmotiqNota looks for.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = "CODICE FISCALE:"
            VerificaS04 = "SCONTRINI PARLANTI"
            VerificaS05 = "SCONTR. N."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub
    Private Sub RadioButton84_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton84.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton84.Checked = True Then
            PictureBox8.Image = PictureBox102.Image
            TabCassa = "StoricoTempCustomBigPlus"
            NomeCassa = "Custom Big Plus"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Custom Big Plus"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The header, total and tax-code markers match the texts that
            ' CaricaFileDaCustomBigPlus looks for.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = " SF."
            VerificaS04 = "CF."
            VerificaS05 = ":"
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub
    ''' <summary>
    ''' Takes a register code from the first ' BD ' line and parses receipts headed by a 28-space
    ''' EURO line, cutting the total, number, date and tax code at fixed columns. There is no date
    ''' flag, so a bad date ends the method with an exception.
    ''' </summary>
    Private Sub CaricaFileDaCustomBigPlus(percorsofile As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String
        Dim Data As Date = Date.Today
        Dim Reg As String
        Dim CF As String = ""
        Dim Prezzo As String = ""

        Dim ControlloDataLetta As String = "NO"
        CodFis = ""
        Reg = ""
        Prezzo = ""
        Data = Date.Today
        CF = ""
        Dim sr As New StreamReader(percorsofile)
        Dim line As String = ""

        Dim sr2 As New StreamReader(percorsofile)
        Try
        Dim line2 As String = ""
        Do
            line2 = sr2.ReadLine()
            If Not line2 Is Nothing Then
                If line2.Contains(" BD ") Then
                    CF = line2.Replace("BD", "").Replace(" ", "")
                    ' Here the code is the three characters before the last one: 'X BD 1234'
                    ' becomes 'X1234', and Substring(1, 3) gives '123'.
                    CF = CF.Substring(CF.Length - 4, 3)
                    Exit Do
                End If
            End If
        Loop Until line2 Is Nothing
        sr2.Close()

        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                ContatoreRiga = ContatoreRiga + 1

                If ControlloDataLetta = "SI" Then

                    If line.Contains("                            EURO") Then
                        ControlloDataLetta = "SI"
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                    End If

                    ' A TOTALE line must also contain 16 spaces; the amount is the eight
                    ' characters at index 24, kept with any padding spaces.
                    If line.Contains("TOTALE") And line.Contains("                ") Then
                        Prezzo = line.Substring(24, 8)
                    End If
                    If line.Contains("SF.") Then
                        ' The number is four characters at index 28 with spaces removed, and the
                        ' date is the first eight characters. CDate is not caught, so an 'SF.'
                        ' line without a date there throws out of the method after the readers are
                        ' closed.
                        Reg = line.Substring(28, 4).Replace(" ", "")
                        Data = CDate(line.Substring(0, 8))
                    End If

                    If line.Contains("CF.") Then
                        ' The tax code is the 16 characters from index 16, and unlike in the
                        ' label-based formats it is not upper-cased.
                        CodFis = line.Substring(16, 16)
                    End If

                    If Reg <> "" And CodFis <> "" And CF <> "" And Prezzo <> "" Then
                        InserisciScontrinodaFile(CodFis, Reg, CF, Prezzo, Data)
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                        ControlloDataLetta = "NO"
                    End If

                Else
                    ' The header does not clear the fields here. They are already empty at this
                    ' point, because every insert and every header met in the "SI" state clears
                    ' them.
                    If line.Contains("                            EURO") Then
                        ControlloDataLetta = "SI"
                    End If
                End If
            End If
        Loop Until line Is Nothing
        Finally
        sr2.Close()
        sr.Close()
        End Try
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Custom Big Plus : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
    ''' <summary>
    ''' Single-pass parser in which each receipt starts at a line with at least 20 spaces before
    ''' EURO, or at 'DOCUMENTO COMMERCIALE'. The register code comes from a '***' line inside the
    ''' receipt and is cleared with the other fields, so each receipt needs its own '***' line.
    ''' </summary>
    Private Sub CaricaFileDaRCHPrintF(file As String)
        Dim ContatoreRiga As Integer = 0
        Dim CodFis As String
        Dim Data As Date = Date.Today
        Dim Reg As String
        Dim CF As String = ""
        Dim Prezzo As String = ""

        Dim ControlloDataLetta As String = "NO"
        CodFis = ""
        Reg = ""
        Prezzo = ""
        Data = Date.Today
        CF = ""
        Dim sr As New StreamReader(file)
        Try
        Dim line As String = ""

        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                ContatoreRiga = ContatoreRiga + 1

                If ControlloDataLetta = "SI" Then

                    ' In the "SI" state only the 28-space header or 'DOCUMENTO COMMERCIALE'
                    ' discards a partial receipt; a header with fewer spaces leaves the fields as
                    ' they are.
                    If line.Contains("                            EURO") Or line.Contains("DOCUMENTO COMMERCIALE") Then
                        CodFis = ""
                        Reg = ""
                        CF = ""
                        Prezzo = ""
                    End If

                    ' Three total labels are accepted, and whichever total line comes last before
                    ' the receipt completes sets the amount.
                    If line.Contains("TOTALE EURO") Then
                        Prezzo = line.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If line.Contains("TOTALE lmn ") Then
                        Prezzo = line.Replace("TOTALE lmn ", "").Replace(" ", "")
                    End If
                    If line.Contains("TOTALE COMPLESSIVO") Then
                        Prezzo = line.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' Any line with ':' other than these three kinds is tried as the date line.
                    ' The date is the ten characters at columns 15 to 24; a line that holds no
                    ' date there leaves the date read before.
                    If line.Contains(":") And Not line.Contains("Documento di riferimento") And Not line.Contains("%") And Not line.Contains("DGFE") Then
                        Try
                            Data = CDate(line.Substring(15, 10))
                        Catch ex As Exception
                        End Try
                    End If
                    If line.Contains("DOCUMENTO N.") Then
                        ' Nine characters at index 26, not trimmed, so any padding spaces stay in
                        ' the number passed to the insert.
                        Reg = line.Substring(26, 9)
                    End If

                    If line.Contains("C.F. Cliente") Then
                        CodFis = line.Replace("C.F. Cliente", "").Replace(" ", "")
                    End If

                    If line.Contains("***") Then
                        ' Three characters at index 28; a '***' line shorter than 31 characters
                        ' throws out of the method.
                        CF = line.Substring(28, 3)
                    End If

                    ' The date is not required, so a receipt whose date line was missing or
                    ' unreadable takes the previous receipt's date, or today's for the first.
                    If Reg <> "" And CodFis <> "" And CF <> "" And Prezzo <> "" Then
                        InserisciScontrinodaFile(CodFis, Reg, CF, Prezzo, Data)
                        CodFis = ""
                        Reg = ""
                        CF = ""
                        Prezzo = ""
                        ControlloDataLetta = "NO"
                    End If

                Else
                    If line.Contains("                            EURO") Or line.Contains("                    EURO") Or line.Contains("DOCUMENTO COMMERCIALE") Then
                        ControlloDataLetta = "SI"
                    End If
                End If
            End If
        Loop Until line Is Nothing
        Finally
        sr.Close()
        End Try
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da RCH Print F : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub RadioButton85_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton85.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton85.Checked = True Then
            PictureBox8.Image = PictureBox103.Image
            TabCassa = "StoricoTempRCHAsso"
            NomeCassa = "RCH Asso"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa RCH Asso"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' All five marker fields are set to the asterisk text, with or without surrounding
            ' spaces, rather than to separate labels.
            VerificaS01 = " *** "
            VerificaS02 = " *** "
            VerificaS03 = " *** "
            VerificaS04 = " *** "
            VerificaS05 = "***"
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton86_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton86.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton86.Checked = True Then
            PictureBox8.Image = PictureBox104.Image
            TabCassa = "StoricoTempDitronIdeal"
            NomeCassa = "Ditron Ideal"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa Ditron Ideal"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbNewLine & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These markers reuse the 28-space header and the 'C.F. / P.IVA DEL CLIENTE' label
            ' that the two parsers taking the tax code from the following line also search for.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS04 = "REG."
            VerificaS05 = "OP."
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub
End Class
