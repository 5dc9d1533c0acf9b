' Reads receipt text exports from several cash-register models, plus a manual entry form, and
' turns each customer receipt into a row in the table named by the form field TabCassa. Each
' CaricaFileDa method reads its file line by line with a two-state flag. A model-specific start
' marker sets inserito to "SI", and the lines that follow fill the tax code, document number,
' device, total and date. Once the four string fields are all non-empty, the receipt goes to
' InserisciScontrinodaFile and the flag drops back to "NO". Some parsers first pre-scan the file
' with a second reader so the device is known from the first receipt onward. The RadioButton
' handlers pick the model by setting TabCassa, NomeCassa, the instruction labels and the
' VerificaS01-S05 markers; after an import the shared connection is closed, the form counters are
' shown and zeroed, and Timer3 is stopped.
Imports System.Data.OleDb

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    'Variabile di Connessione

    'QUESTO SUB SERVE ALLA LETTURA DEL FILE DITRON IDEAL 
    Private Sub CaricaFileDaDitronIdeal(ByVal file As String)
        ' The locals shadow the form-level StringadiControllo set by the radio handlers; here it
        ' holds the receipt total as text.
        Dim stringa1 As String

        Dim A As Integer = 0
        Dim StringadiControllo As String = ""
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        Dim lettore1 As System.IO.StreamReader
        ' lettore2 starts as Nothing so the Finally block can tell whether it was ever opened;
        ' lettore1 is opened before the Try, so a missing file throws before any cleanup is
        ' needed.
        Dim lettore2 As System.IO.StreamReader = Nothing
        Dim stringa4 As String
        lettore1 = New System.IO.StreamReader(file) ' apro il file che voglio leggere
        Try
        stringa1 = ""
        lettore2 = New System.IO.StreamReader(file) ' apro il file che voglio leggere
        stringa4 = ""


        ' First pass, on the second reader. It stops at the first line that gives a device number:
        ' an " HD " or " ID " line keeps its last three characters once the label and all spaces
        ' are removed, e.g. " HD  X9123" becomes "X9123" and then "123". If no line matches,
        ' strDispositivo stays empty and the main pass never inserts anything, because the device
        ' is one of the required fields.
        Do
            'CERCO IL DISPOSITIVO
            stringa4 = lettore2.ReadLine()
            If stringa4 IsNot Nothing Then
                If stringa4.Contains(" HD ") Then
                    strDispositivo = stringa4.Replace("HD", "").Replace(" ", "")
                    strDispositivo = strDispositivo.Substring(strDispositivo.Length - 3, 3)
                    Exit Do
                End If
                If stringa4.Contains(" ID ") Then
                    strDispositivo = stringa4.Replace("ID", "").Replace(" ", "")
                    strDispositivo = strDispositivo.Substring(strDispositivo.Length - 3, 3)
                    Exit Do
                End If
                If stringa4.Contains("DATA  : ") And stringa4.Contains("-") Then
                    ' The line after a date line holds the device at columns 20-22. A date line
                    ' that ends the file gives Nothing here, and the scan ends.
                    stringa4 = lettore2.ReadLine()
                    If stringa4 IsNot Nothing AndAlso (stringa4.Contains("            ") And stringa4.Contains("         ")) Then
                        strDispositivo = stringa4.Substring(20, 3)
                        Exit Do
                    End If
                End If
            End If
        Loop Until stringa4 Is Nothing
        lettore2.Close()

        ' Second pass over the same file. inserito stays "NO" until a start marker line (the EURO
        ' header or the DOCUMENTO COMMERCIALE banner) appears, and only then are fields collected.
        Do
            stringa1 = lettore1.ReadLine() ' leggo una riga del file
            If stringa1 IsNot Nothing Then
                A = A + 1
                If inserito = "SI" Then


                    ' A start marker met while still collecting means the previous receipt never
                    ' completed. Its partial fields are dropped so values from two receipts never
                    ' combine; strDispositivo is kept because it is file-wide.
                    If stringa1.Contains("                            EURO") Or stringa1.Contains("     DOCUMENTO COMMERCIALE      ") Then
                        inserito = "SI"
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                    End If

                    ' Example: "TOTALE         12,50" loses the character at index 7, then the
                    ' label, then all spaces, leaving "12,50". A "TOTALE COMPLESSIVO" line also
                    ' matches here and comes out as "OMPLESSIVO..." once its C is removed, so the
                    ' next check must stay after this one to overwrite it. Because this line also
                    ' clears the tax code and the number, the total must come before those lines
                    ' in the receipt.
                    If stringa1.Contains("TOTALE ") Then
                        StringadiControllo = stringa1.Remove(7, 1).Replace("TOTALE ", "").Replace(" ", "")
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                    End If

                    If stringa1.Contains("TOTALE COMPLESSIVO") Then
                        StringadiControllo = stringa1.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""

                    End If

                    ' Header line carrying "SF.": the number is at columns 20-23 with spaces
                    ' removed and the date is in the first ten characters. This CDate is not
                    ' guarded: a header that does not start with a date throws, the Finally closes
                    ' both readers, and the method exits before the summary.
                    If stringa1.Contains(":") And stringa1.Contains("SF.") And stringa1.Contains("-") And Not stringa1.Contains("DATA") And Not stringa1.Contains("#") And Not stringa1.Contains("SIGILLO") Then
                        NrFatturaOrig = stringa1.Substring(20, 4).Replace(" ", "")
                        DataFattura = CDate(stringa1.Substring(0, 10))
                    End If

                    ' Alternative header with no "SF" and no dot: the number is at columns 23-26
                    ' and the date at columns 8-17. A date that fails to parse falls back to the
                    ' fixed date in the Catch instead of stopping the import.
                    If stringa1.Contains(":") And Not stringa1.Contains(".") And Not stringa1.Contains("SF") And stringa1.Contains("        ") And stringa1.Contains("-") And stringa1.Contains("        ") And Not stringa1.Contains("DATA") And Not stringa1.Contains("#") And Not stringa1.Contains("SIGILLO") Then
                        NrFatturaOrig = stringa1.Substring(23, 4)
                        Try
                            DataFattura = CDate(stringa1.Substring(8, 10))
                        Catch ex As Exception
                            DataFattura = #1/1/2000#
                        End Try

                    End If

                    ' The tax code is on the line after this caption, at columns 8-23; a line
                    ' shorter than 24 characters leaves it empty. The line read here is not
                    ' checked against the start marker, total or header tests on this pass.
                    If stringa1.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        stringa1 = lettore1.ReadLine
                        If stringa1 IsNot Nothing AndAlso stringa1.Length >= 24 Then CodiceFiscaleCliente = stringa1.Substring(8, 16)
                    End If

                    ' Fires only when the line just read above is itself another caption line, and
                    ' then moves one more line down to read the code.
                    If stringa1 IsNot Nothing AndAlso stringa1.Contains("C.F. / P.IVA DEL CLIENTE") Then
                        stringa1 = lettore1.ReadLine
                        If stringa1 IsNot Nothing AndAlso stringa1.Length >= 24 Then CodiceFiscaleCliente = stringa1.Substring(8, 16)

                    End If


                    ' DataFattura is not among the tested fields and keeps its last value, which
                    ' is today's date until a header sets it. After the insert the state returns
                    ' to "NO", so every line up to the next start marker is ignored.
                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not StringadiControllo = "" Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, StringadiControllo, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        inserito = "NO"
                    End If

                Else

                    If stringa1.Contains("                            EURO") Or stringa1.Contains("     DOCUMENTO COMMERCIALE      ") Then
                        inserito = "SI"
                    End If

                End If

            End If
        Loop Until stringa1 Is Nothing
        Finally
        lettore1.Close()
        If lettore2 IsNot Nothing Then lettore2.Close()
        End Try
        ' Closes the shared connection if the insert calls left it open. The message then reports
        ' the form counters as they stand after the pass.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ideal : " _
               & ContatoreStoricoTempCassa, vbInformation)

        ' Zeroing the counters here means each import reports only its own totals.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub


    ''' <summary>
    ''' This handler runs on both check and uncheck, so the grid is cleared either way; the settings
    ''' are applied only when the button is checked. TabCassa names the table that
    ''' InserisciRigaSelezionata writes to.
    ''' </summary>
    Private Sub RadioButton87_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton87.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton87.Checked = True Then
            PictureBox8.Image = PictureBox105.Image
            TabCassa = "StoricoTempItalRetailTouch"
            NomeCassa = "Ital Retail Touch"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa

            Label58.Text = "Istruzioni:" & vbCrLf & _
                                     "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & _
                                    "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & _
                                    "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"


            ' The VerificaS markers and the form-level StringadiControllo are set only here. The
            ' CaricaFileDa methods match their own literals and use a local of the same name.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "COD.FISC.: "
            VerificaS04 = "Battuta"
            VerificaS05 = "-------"
            StringadiControllo = "                            EURO"
            ComboBox4.Text = NomeCassa
        End If

    End Sub

    ''' <summary>
    ''' Same two-pass structure as CaricaFileDaDitronIdeal, but only the EURO header starts a
    ''' receipt and every field sits at a fixed column.
    ''' </summary>
    Private Sub CaricaFileDaItalRetailTouch(ByVal file As String)
        Dim stringa1 As String

        Dim A As Integer = 0
        Dim StringadiControllo As String = ""
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        Dim lettore1 As System.IO.StreamReader
        Dim lettore2 As System.IO.StreamReader = Nothing
        Dim stringa4 As String
        lettore1 = New System.IO.StreamReader(file) ' apro il file che voglio leggere
        Try
        stringa1 = ""
        lettore2 = New System.IO.StreamReader(file) ' apro il file che voglio leggere
        stringa4 = ""




        ' The device comes from the first line containing " TO1B", at columns 29-31; a shorter
        ' line makes Substring throw.
        Do
            'CERCO IL DISPOSITIVO
            stringa4 = lettore2.ReadLine()
            If stringa4 IsNot Nothing Then
                If stringa4.Contains(" TO1B") Then
                    strDispositivo = stringa4.Substring(29, 3)
                    Exit Do
                End If
            End If

        Loop Until stringa4 Is Nothing

        lettore2.Close()

        Do
            stringa1 = lettore1.ReadLine() ' leggo una riga del file
            If stringa1 IsNot Nothing Then
                A = A + 1
                If inserito = "SI" Then


                    If stringa1.Contains("                            EURO") Then
                        inserito = "SI"
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                    End If

                    If stringa1.Contains("TOTALE EURO") Then
                        ' The total is the ten characters from column 22, with any spaces kept. As
                        ' in the other parser, this line clears the tax code and the number, so it
                        ' must come before them.
                        StringadiControllo = stringa1.Substring(22, 10)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                    End If

                    ' The number is four characters at column 44 with spaces removed, and the date
                    ' is the first nine characters. A header that does not start with a
                    ' nine-character date CDate accepts throws out of the import.
                    If stringa1.Contains("SF.") And stringa1.Contains(":") And Not stringa1.Contains("DATA") And Not stringa1.Contains("#") And Not stringa1.Contains("SIGILLO") Then
                        NrFatturaOrig = stringa1.Substring(44, 4).Replace(" ", "")
                        DataFattura = CDate(stringa1.Substring(0, 9))
                    End If


                    If stringa1.Contains("COD.FISC.: ") Then
                        ' "COD.FISC.: " is eleven characters long, so the sixteen-character code
                        ' follows it directly; a line shorter than 27 characters throws.
                        CodiceFiscaleCliente = stringa1.Substring(11, 16)
                    End If

                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not StringadiControllo = "" Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, StringadiControllo, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        inserito = "NO"
                    End If

                Else

                    If stringa1.Contains("                            EURO") Then
                        inserito = "SI"

                    End If

                End If

            End If
        Loop Until stringa1 Is Nothing
        Finally
        lettore1.Close()
        If lettore2 IsNot Nothing Then lettore2.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Ital Retail Touch : " _
               & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    'QUESTO SUB SERVE ALLA LETTURA DEL FILE EDIT EPM

    Private Sub CaricaFileDaEditEPM(ByVal file1 As String)
        ' Uses one reader only: the device is found inside the receipts instead of by a pre-scan.
        Dim stringa1 As String

        Dim A As Integer = 0
        Dim StringadiControllo As String = ""
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        Dim lettore1 As System.IO.StreamReader
        lettore1 = New System.IO.StreamReader(file1) ' apro il file che voglio leggere
        Try
        stringa1 = ""

        Do
            stringa1 = lettore1.ReadLine() ' leggo una riga del file
            If stringa1 IsNot Nothing Then
                A = A + 1
                If inserito = "SI" Then


                    If stringa1.Contains("TOTALE EURO") Then
                        StringadiControllo = stringa1.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    ' Header line with "SC.N.": the number is at columns 20-23 and the date is in
                    ' the first eight characters.
                    If stringa1.Contains("-") And stringa1.Contains("SC.N.") Then
                        NrFatturaOrig = stringa1.Substring(20, 4)
                        DataFattura = CDate(stringa1.Substring(0, 8))
                    End If
                    If stringa1.Contains("C.F.") Then
                        CodiceFiscaleCliente = stringa1.Replace("C.F.", "").Replace(" ", "")
                    End If

                    ' The device comes from the first " ZR " line (the last three characters once
                    ' the label and spaces are gone) and is kept for the rest of the file because
                    ' nothing clears it. Until that line appears, no receipt is inserted or
                    ' discarded, and later field values simply overwrite earlier ones.
                    If stringa1.Contains("     ZR ") And strDispositivo = "" Then
                        strDispositivo = stringa1.Replace("     ZR ", "").Replace(" ", "")
                        strDispositivo = strDispositivo.Substring(strDispositivo.Length - 3, 3)
                    End If

                    ' A receipt whose number, total and device are known but whose tax code has
                    ' not appeared is abandoned. So the C.F. line must come before the last of
                    ' those three lines, or the receipt is lost.
                    If Not strDispositivo = "" And Not NrFatturaOrig = "" And Not StringadiControllo = "" And CodiceFiscaleCliente = "" Then
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        inserito = "NO"
                    End If

                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not StringadiControllo = "" Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, StringadiControllo, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        inserito = "NO"
                    End If

                Else

                    ' The start marker has twenty spaces before EURO. While collecting, no start
                    ' marker is tested, so only an insert or the discard above ends a receipt.
                    If stringa1.Contains("                    EURO") Then
                        inserito = "SI"
                    End If

                End If

            End If
        Loop Until stringa1 Is Nothing
        Finally
        lettore1.Close()
        End Try
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Edit EPM : " _
               & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Unlike the handler for RadioButton87, this one does not clear the grid and does not set
    ''' ComboBox4.
    ''' </summary>
    Private Sub RadioButton88_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton88.CheckedChanged

        If RadioButton88.Checked = True Then
            PictureBox8.Image = PictureBox106.Image
            TabCassa = "StoricoTempEditEPM"
            NomeCassa = "Edit EPM"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa

            Label58.Text = "Istruzioni:" & vbCrLf & _
            "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & _
           "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & _
           "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"


            VerificaS01 = "                    EURO"
            VerificaS02 = "SC.N."
            VerificaS03 = "TOTALE EURO"
            VerificaS04 = "C.F.    "
            VerificaS05 = " ZR "
            StringadiControllo = "TOTALE EURO"

        End If

    End Sub

    'QUESTO SUB SERVE ALLA LETTURA DEL FILE NETTUNA TXT RTCH

    Private Sub CaricaFileDaNettuna3000TXT(ByVal percorsofile As String)
        ' A device pre-scan that tries two column offsets, then the main pass. The main pass also
        ' needs the form-level dataletta flag at 1, meaning a date line parsed for the current
        ' receipt.
        Dim stringa1 As String

        Dim A As Integer = 0
        Dim StringadiControllo As String = ""
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        Dim lettore1 As System.IO.StreamReader = Nothing
        Dim lettore2 As System.IO.StreamReader
        Dim stringa4 As String
        lettore2 = New System.IO.StreamReader(percorsofile) ' apro il file che voglio leggere
        Try
        stringa4 = ""

        ' First try: the device is at columns 26-28 of a "MATR." line. If the line is too short,
        ' the exception is swallowed and the scan moves on to the next line.
        Do

            'LEGGO IL DISPOSITIVO
            stringa4 = lettore2.ReadLine()
            If stringa4 IsNot Nothing Then
                If stringa4.Contains("MATR.") Then
                    Try

                        strDispositivo = stringa4.Substring(26, 3)
                        Exit Do
                    Catch ex As Exception

                    End Try
                End If
            End If

        Loop Until stringa4 Is Nothing
        lettore2.Close()

        ' Runs only when the first scan found nothing and reads offset 21. There is no Try here,
        ' so a short "MATR." line ends the import through the Finally.
        If strDispositivo = "" Then
            lettore2 = New System.IO.StreamReader(percorsofile) ' apro il file che voglio leggere
            stringa4 = ""

            Do

                'LEGGO IL DISPOSITIVO
                stringa4 = lettore2.ReadLine()
                If stringa4 IsNot Nothing Then
                    If stringa4.Contains("MATR.") Then
                        strDispositivo = stringa4.Substring(21, 3)


                        Exit Do
                    End If
                End If

            Loop Until stringa4 Is Nothing
            lettore2.Close()
        End If

        lettore1 = New System.IO.StreamReader(percorsofile) ' apro il file che voglio leggere
        stringa1 = ""
        Do
            stringa1 = lettore1.ReadLine() ' leggo una riga del file
            If stringa1 IsNot Nothing Then
                A = A + 1
                If inserito = "SI" Then


                    ' A start marker met while collecting discards the partial receipt and clears
                    ' dataletta as well.
                    If stringa1.Contains("                  EURO  ") Or stringa1.Contains(" DOCUMENTO COMMERCIALE  ") Then
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        dataletta = 0

                    End If

                    If stringa1.Contains("TOTALE EURO") Then
                        StringadiControllo = stringa1.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    If stringa1.Contains("TOT.COMPLESSIVO") Then
                        StringadiControllo = stringa1.Replace("TOT.COMPLESSIVO", "").Replace(" ", "")
                    End If

                    ' A date line contains ":", "-" and nine spaces in a row. If its first ten
                    ' characters fail to parse, dataletta drops to 0, even over a date parsed
                    ' earlier for the same receipt.
                    If stringa1.Contains(":") And stringa1.Contains("-") And stringa1.Contains("         ") Then
                        Try

                            DataFattura = CDate(stringa1.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try

                    End If

                    ' The number has two layouts: the text after "N.SCONTR.FISCALE" with spaces
                    ' removed, or four characters at column 20 of a "DOCUMENTO NUM" line.
                    ' Whichever comes later in the receipt wins.
                    If stringa1.Contains("N.SCONTR.FISCALE") Then
                        NrFatturaOrig = stringa1.Replace("N.SCONTR.FISCALE", "").Replace(" ", "")
                    End If

                    If stringa1.Contains("DOCUMENTO NUM") Then
                        NrFatturaOrig = stringa1.Substring(20, 4)

                    End If

                    If stringa1.Contains("C.F.") Then
                        CodiceFiscaleCliente = stringa1.Replace("C.F.", "").Replace(" ", "")
                    End If


                    ' dataletta = 1 is a fifth condition, so a receipt whose date failed to parse
                    ' is not inserted with the date left from an earlier one.
                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not StringadiControllo = "" And dataletta = 1 Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, StringadiControllo, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        StringadiControllo = ""
                        inserito = "NO"
                        dataletta = 0
                    End If

                Else

                    If stringa1.Contains("                  EURO  ") Or stringa1.Contains(" DOCUMENTO COMMERCIALE  ") Then
                        inserito = "SI"
                    End If

                End If

            End If
        Loop Until stringa1 Is Nothing
        lettore1.Close()
        Finally
            ' Runs also when a line throws mid-pass, closing both readers before the exception
            ' leaves the method.
            If lettore1 IsNot Nothing Then lettore1.Close()
            lettore2.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Nettuna 3000 : " _
               & ContatoreStoricoTempCassa, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Checks the manual entry in order: a numeric device, a non-empty number, a sixteen-character
    ''' tax code, a non-zero total, then a confirmation. The first failure shows a warning and
    ''' nothing is written.
    ''' </summary>
    Private Sub Button72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button72.Click
        If Not IsNumeric(TextBox66.Text) Then
            MsgBox("Dispositivo non valido!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox65.Text = "" Then
            MsgBox("Numero Documento non valido!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Only the length is tested, not the characters, so any sixteen characters pass.
        If TextBox63.Text = "" Or Not TextBox63.Text.Length = 16 Then
            MsgBox("Codice Fiscale non valido!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If NumericUpDown6.Value = 0 Then
            MsgBox("Totale Documento pari a €0,00!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Inserire il Documento?", vbYesNo) = MsgBoxResult.No Then
            Exit Sub

        End If

        InserisciRigaSelezionata()
    End Sub

    'CODICE PER L'INSERIMENTO MANUALE DEL DOCUMENTO SCELTO

    Private Sub InserisciRigaSelezionata()
        ' Because TabCassa is a form field, this redirect stays in force for later inserts and
        ' imports until a radio handler sets TabCassa again.
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader

        Dim SQL As String
        Dim NumeroDocumento As String

        'IMPORTA I DATI NELLA TAB SU SQL SERVER 2008
        SQL = "INSERT INTO " & TabCassa & " (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo)"
        ' The table name is joined into the SQL text from TabCassa, while the form values go
        ' through parameters.
        SQL = SQL & " VALUES "

        ' DataQ is day/month/year with no zero padding: day 5 of month 3 gives "5/3/" followed by
        ' the four-digit year. It is passed as text.
        Dim DataQ As String = DateTimePicker6.Value.Day & "/" & DateTimePicker6.Value.Month & "/" & DateTimePicker6.Value.Year

        ' The number is stored as typed when CheckBox18 or RadioButton26 is checked, when
        ' ImpFattura is 1, or when it is not numeric. Otherwise Int removes the leading zeros, so
        ' "0042" is stored as "42".
        If CheckBox18.Checked = True Or RadioButton26.Checked = True Or ImpFattura = 1 Or Not IsNumeric(TextBox65.Text) Then
            NumeroDocumento = TextBox65.Text
        Else
            NumeroDocumento = CStr(Int(TextBox65.Text))
        End If
        ' Only the first five columns come from the form; the other three get literal values.
        SQL = SQL & "(?,?,?,?,?,0,'01/01/1900','')"

        ' OleDb binds "?" placeholders by position, so the five AddWithValue calls must stay in
        ' the order of the column list; the "@" names are not used for matching.
        objCommand = New OleDbCommand(SQL, objConnection)
        objCommand.Parameters.AddWithValue("@CodiceFiscale", TextBox63.Text)
        objCommand.Parameters.AddWithValue("@NumeroDocumento", NumeroDocumento)
        objCommand.Parameters.AddWithValue("@NumeroDispositivo", TextBox66.Text)
        objCommand.Parameters.AddWithValue("@DataEmissione", DataQ)
        ' The total is passed as its string form, so the decimal separator follows the current
        ' culture.
        objCommand.Parameters.AddWithValue("@TotaleLMN", CStr(NumericUpDown6.Value))
        ' ExecuteReader runs the INSERT, and the reader it returns is never read.
        objReader = objCommand.ExecuteReader

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        MsgBox("Il documento è stato inserito.", vbInformation)
        RiempiListaDaTABCassa()

    End Sub

    Private Sub RadioButton89_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton89.CheckedChanged
        If RadioButton89.Checked = True Then
            PictureBox8.Image = PictureBox107.Image
            TabCassa = "StoricoTempSpotMCT"
            NomeCassa = "Spot MCT"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa

            Label58.Text = "Istruzioni:" & vbCrLf & _
                                    "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & _
                                   "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & _
                                   "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"

            VerificaS01 = "** REGISTRATORE TELEMATICO **"
            VerificaS02 = "DOCUMENTO N."
            VerificaS03 = "TOTALE COMPLESSIVO"
            VerificaS04 = "C.F. Cliente"
            VerificaS05 = "*** "
            StringadiControllo = "TOTALE lmn"
        End If
    End Sub

    'QUESTO SUB SERVE ALLA LETTURA DEL FILE SPOT MCT 
    Private Sub CaricaFileDaSpotMCT(ByVal file1 As String)
        ' Uses a single reader. Unlike the other parsers, the device is read for each receipt and
        ' cleared along with the other fields. SenzaCF counts receipts abandoned because a new
        ' "DOCUMENTO COMMERCIALE" arrived before all four fields were filled.
        Dim stringa1 As String
        Dim SenzaCF As Integer = 0
        Dim A As Integer = 0
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        Dim StringadiControllo As String = ""
        Dim lettore1 As System.IO.StreamReader
        lettore1 = New System.IO.StreamReader(file1) ' apro il file che voglio leggere
        Try
        stringa1 = ""
        Do
            stringa1 = lettore1.ReadLine() ' leggo una riga del file
            If stringa1 IsNot Nothing Then
                A = A + 1
                If inserito = "SI" Then
                    If stringa1.Contains("DOCUMENTO COMMERCIALE") Then
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        strDispositivo = ""
                        StringadiControllo = ""
                        ' One count per abandoned block. Such a block may lack any of the four
                        ' fields, not only the tax code, and a block still open at end of file is
                        ' not counted.
                        SenzaCF = SenzaCF + 1
                        inserito = "SI"
                    End If

                    If stringa1.Contains("TOTALE COMPLESSIVO") Then
                        StringadiControllo = stringa1.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If


                    ' Any line with both "-" and ":" is taken as the date line: ten characters
                    ' from column 7, with dashes turned into slashes. A matching line that is not
                    ' a date makes CDate throw and ends the import.
                    If stringa1.Contains("-") And stringa1.Contains(":") Then
                        DataFattura = CDate(stringa1.Substring(7, 10).Replace("-", "/"))
                    End If

                    If stringa1.Contains("DOCUMENTO N. ") Then
                        NrFatturaOrig = stringa1.Substring(23, 4)
                    End If

                    If stringa1.Contains("C.F. Cliente") Then
                        CodiceFiscaleCliente = stringa1.Replace("C.F. Cliente", "").Replace(" ", "")
                    End If

                    ' The device is three characters at column 20 of a line containing eight
                    ' spaces followed by "*** ".
                    If stringa1.Contains("        *** ") Then
                        strDispositivo = stringa1.Substring(20, 3)
                    End If


                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not StringadiControllo = "" Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, StringadiControllo, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        strDispositivo = ""
                        StringadiControllo = ""
                        inserito = "NO"
                    End If

                Else

                    If stringa1.Contains("DOCUMENTO COMMERCIALE") Then
                        inserito = "SI"
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        strDispositivo = ""
                        StringadiControllo = ""
                    End If

                End If

            End If


        Loop Until stringa1 Is Nothing
        Finally
        lettore1.Close()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        Dim Senza As String
        Senza = ""
        ' The extra count line is added to the message only when at least one block was abandoned.
        If SenzaCF > 0 Then
            Senza = vbNewLine & vbNewLine & "Scontrini privi di CF nel file " & SenzaCF
        End If
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Spot MCT : " _
               & ContatoreStoricoTempCassa & Senza, vbInformation)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub


End Class
