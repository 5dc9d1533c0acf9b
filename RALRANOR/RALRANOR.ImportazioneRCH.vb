Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' RCH Touch Me, CSV export: a header row with the columns dataEmissione, dispositivo,
    ''' numDocumento, cfCittadino and importo (the names Button22 checks), in any order, then one
    ''' row per document, split on ";" (on "," when the header has no ";"). Follows the Nettuna CSV
    ''' loaders (rows with numeric fields only), inserting each row as it is read. Dates are read
    ''' the way Excel reads a CSV (M/d/yyyy first), which the day/month swap that
    ''' InserisciScontrinodaFile applies to RadioButton15 .csv files expects.
    ''' </summary>
    Private Sub CaricaFileDaRCHcsv(ByVal percorsofile As String)
        Dim Separatore As String = ";"
        Dim Colonne As New List(Of String)
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim LaCassa As String = ""
        Dim Importo As String = ""
        Dim Datascontrino As Date = Date.Today

        Dim objReader As New System.IO.StreamReader(percorsofile)
        Try
        Dim strNextLine As String = ""
        Do
            strNextLine = objReader.ReadLine()
            If strNextLine IsNot Nothing Then
                If Colonne.Count = 0 Then
                    If strNextLine.Contains("dataEmissione") Then
                        If Not strNextLine.Contains(";") Then Separatore = ","
                        For Each Nome As String In strNextLine.Split(Separatore)
                            Colonne.Add(Nome.Replace("""", "").Trim)
                        Next
                    End If
                Else
                    Dim Campi() As String = strNextLine.Replace("""", "").Split(Separatore)
                    If Campi.Length >= Colonne.Count Then
                        CF = Campi(Colonne.IndexOf("cfCittadino")).Trim
                        NumeroScontrino = Campi(Colonne.IndexOf("numDocumento")).Trim
                        LaCassa = Campi(Colonne.IndexOf("dispositivo")).Trim
                        Importo = Campi(Colonne.IndexOf("importo")).Trim.Replace(".", ",")
                        Dim Testo As String = Campi(Colonne.IndexOf("dataEmissione")).Trim
                        Dim DataLetta As Boolean = Date.TryParseExact(Testo, {"M/d/yyyy", "M/d/yyyy H:mm", "M/d/yyyy H:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Datascontrino)
                        If Not DataLetta And IsDate(Testo) Then
                            Datascontrino = CDate(Testo)
                            DataLetta = True
                        End If
                        If CF <> "" And IsNumeric(Importo) And DataLetta Then
                            InserisciScontrinodaFile(CF.ToUpper, NumeroScontrino, LaCassa, Importo, Datascontrino)
                        End If
                    End If
                End If
            End If
        Loop Until strNextLine Is Nothing
        Finally
        objReader.Close()
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH Touch Me : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Olivetti Nettuna Jet, TXT journal: 18 spaces + EURO opens a receipt; "TOTALE EURO", a date
    ''' line with ":" and "-" (date in the first 10 characters), "N.SCONTR.FISCALE", "C.F."; the
    ''' device is the last 3 characters of the "MATR." line. Follows CaricaFileDaNettuna250 (same
    ''' markers) with the device read as CaricaFileDaNettuna700daSD reads it.
    ''' </summary>
    Private Sub CaricaFileDaNettunaJetTXT(ByVal percorsofile As String)
        Dim cf As String = ""
        Dim Contatore As Integer = 0
        Dim Scontrino As String = ""
        Dim Targa As String = ""
        Dim CopiadelFile As String = "NO"
        Dim dataok As Date = Date.Today
        Dim TotaleScontrino As String = ""

        Dim objReader2 As New System.IO.StreamReader(percorsofile)
        Try
        Dim line2 As String = ""
        Do
            line2 = objReader2.ReadLine()
            If Not line2 Is Nothing Then
                If (line2.Contains("MATR.")) Then
                    Targa = line2.Replace("MATR.", "").Replace(" ", "")
                    Targa = Targa.Substring(Targa.Length - 3, 3)
                    Exit Do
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
                            dataok = CDate(line.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If (line.Contains("N.SCONTR.FISCALE")) Then
                        Scontrino = line.Replace("N.SCONTR.FISCALE", "").Replace(" ", "")
                    End If
                    If (line.Contains("C.F.")) Then
                        cf = line.Replace("C.F.", "").Replace(" ", "")
                    End If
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna Jet : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' System Connection Elegance Plus 8V, TXT journal in the RT layout, whose labels may be
    ''' printed with or without spaces (as VerificaFile accepts them): each line is read with its
    ''' spaces removed. "DOCUMENTOCOMMERCIALE" opens a receipt; "TOTALECOMPLESSIVO" total, a line
    ''' starting with the date and holding ":" (date in its first 10 characters),
    ''' "DOCUMENTON." number (the part after "-" when it has one), "C.F.CLIENTE" tax code; the
    ''' device is the last 3 characters of the first "MATR." line. Follows
    ''' CaricaFileDaMicrelecEDOPlusTXT (RT layout).
    ''' </summary>
    Private Sub CaricaFileDaSystemConnectionEleganceP8V(ByVal file1 As String)
        Dim Verifica01 As String = "NO"
        Dim NumeroCF As Integer = 0
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""
        Dim LineFromFile As String = ""

        Dim streamReaderVerifica As New System.IO.StreamReader(file1)
        Try
        Do
            LineFromFile = streamReaderVerifica.ReadLine
            If LineFromFile IsNot Nothing AndAlso LineFromFile.Replace(" ", "").Contains("MATR.") Then
                Reparto = LineFromFile.Replace(" ", "").Replace("MATR.", "")
                Reparto = Reparto.Substring(Reparto.Length - 3, 3)
                Exit Do
            End If
        Loop Until LineFromFile Is Nothing
        Finally
        streamReaderVerifica.Close()
        End Try

        Dim streamReader As New System.IO.StreamReader(file1)
        Try
        Do
            LineFromFile = streamReader.ReadLine
            If LineFromFile IsNot Nothing Then
                LineFromFile = LineFromFile.Replace(" ", "")
                If Verifica01 = "SI" Then
                    If LineFromFile.Contains("DOCUMENTOCOMMERCIALE") = True Then
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                        NumeroCF = NumeroCF + 1
                        dataletta = 0
                    End If
                    If LineFromFile.Contains("TOTALECOMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALECOMPLESSIVO", "")
                    End If
                    If LineFromFile.Length >= 10 AndAlso LineFromFile.Contains(":") = True AndAlso IsDate(LineFromFile.Substring(0, 10)) Then
                        DataScontrino = CDate(LineFromFile.Substring(0, 10))
                        dataletta = 1
                    End If
                    If LineFromFile.Contains("DOCUMENTON.") = True Then
                        NumeroScontrino = LineFromFile.Substring(LineFromFile.IndexOf("DOCUMENTON.") + 11)
                        NumeroScontrino = NumeroScontrino.Substring(NumeroScontrino.IndexOf("-") + 1)
                    End If
                    If LineFromFile.Contains("C.F.CLIENTE") = True Then
                        CF = LineFromFile.Replace("C.F.CLIENTE", "")
                    End If
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(CF.ToUpper, NumeroScontrino, Reparto, Totale, DataScontrino)
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                        Verifica01 = "NO"
                        dataletta = 0
                    End If
                Else
                    If LineFromFile.Contains("DOCUMENTOCOMMERCIALE") = True Then
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                        dataletta = 0
                    End If
                End If
            End If
        Loop Until LineFromFile Is Nothing
        Finally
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da System Connection Elegance Plus 8V : " & ContatoreStoricoTempCassa & "" & SVerifCF, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Ditron RS40EJ, electronic-journal TXT: 20 spaces + EURO opens a receipt; "TOTALE " total
    ''' (the character after the label dropped), date in the first 10 characters of a line with
    ''' ":" and "-", "SCONTR. FISCALE N. " number, tax code on the line after "C.F. / P.IVA DEL
    ''' CLIENTE"; the device is the last 3 characters of the first " DK " line. Read by
    ''' CaricaFileDaDitronProgressEJ, with this model's name in the summary.
    ''' </summary>
    Private Sub CaricaFileDaDitronRS40EJ(ByVal file1 As String)
        CaricaFileDaDitronProgressEJ(file1, "Ditron RS40EJ")
    End Sub

    ''' <summary>
    ''' RCH Globe, TXT journal: 28 spaces + EURO opens a receipt; "TOTALE lmn" total, a line with
    ''' ":" and "NR." holding the number (characters 3-6) and the date (characters 9-18), "C.F."
    ''' with the tax code from column 5, "***" with the device at columns 16-18. Follows
    ''' CaricaFileDaRCH, with the 28-space header of CaricaFileDaMCTOverGlobe.
    ''' </summary>
    Private Sub CaricaFileDaRCHGlobe(ByVal file As String)
        Dim CODFIS As String = ""
        Dim VarData As Date = Today
        Dim CodDIs As String = ""
        Dim NumSc As String = ""
        Dim trovadatotot As String = ""
        Dim tovalore As String = "NO"
        Dim Scontrino As String = ""
        Dim reader As New System.IO.StreamReader(file)
        Try
        Do
            Scontrino = reader.ReadLine()
            If Scontrino IsNot Nothing Then
                If tovalore = "SI" Then
                    If (Scontrino.Contains("                            EURO")) Then
                        CODFIS = ""
                        NumSc = ""
                        CodDIs = ""
                        trovadatotot = ""
                    End If
                    If Scontrino.Contains("TOTALE lmn") Then
                        trovadatotot = Scontrino.Replace("TOTALE lmn", "").Replace(" ", "")
                        If IsNumeric(trovadatotot) = False Then
                            trovadatotot = ""
                        End If
                    End If
                    If (Scontrino.Contains(":") And Scontrino.Contains("NR.")) Then
                        NumSc = Scontrino.Substring(3, 4)
                        VarData = CDate(Scontrino.Substring(9, 10))
                    End If
                    If (Scontrino.Contains("C.F.")) Then
                        CODFIS = Scontrino.Substring(5, 16)
                    End If
                    If (Scontrino.Contains("***")) Then
                        CodDIs = Scontrino.Substring(16, 3)
                    End If
                    If (NumSc <> "" And CODFIS <> "" And CodDIs <> "" And trovadatotot <> "") Then
                        InserisciScontrinodaFile(CODFIS, NumSc, CodDIs, trovadatotot, VarData)
                        CODFIS = ""
                        NumSc = ""
                        CodDIs = ""
                        trovadatotot = ""
                        tovalore = "NO"
                    End If
                Else
                    If (Scontrino.Contains("                            EURO")) Then
                        tovalore = "SI"
                    End If
                End If
            End If
        Loop While (Scontrino IsNot Nothing)
        Finally
        reader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH Globe : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' RCH Globe invoices (the file holds "FATTURA"): "FATTURA N." opens an invoice and carries
    ''' its number after the label; "C.FISC." tax code, "TOTALE lmn" total, date in the first 10
    ''' characters of a line with "/" and ":". Follows the invoice pass of
    ''' CaricaFileDaDitronMI320EJ: ImpFattura = 1, device "1", number kept as text.
    ''' </summary>
    Private Sub CaricaFileDaRCHGlobeFatture(ByVal file1 As String)
        Dim datafile As Date = Date.Today
        Dim Matricola1 As String = "1"
        Dim Numdocumentofiscale As String = ""
        Dim cfletto As String = ""
        Dim datoquadra As String = ""
        Dim switchdatiscontrino As String = "NO"
        Dim UnaRigaDelFile0 As String = ""

        ImpFattura = 1
        Dim StreamReader0 As New System.IO.StreamReader(file1)
        Try
        Do
            UnaRigaDelFile0 = StreamReader0.ReadLine
            If UnaRigaDelFile0 IsNot Nothing Then
                If UnaRigaDelFile0.Contains("FATTURA N.") Then
                    switchdatiscontrino = "SI"
                    cfletto = ""
                    datoquadra = ""
                    dataletta = 0
                    Numdocumentofiscale = UnaRigaDelFile0.Substring(UnaRigaDelFile0.IndexOf("FATTURA N.") + 10).Replace(" ", "")
                End If
                If switchdatiscontrino = "SI" Then
                    If UnaRigaDelFile0.Contains("TOTALE lmn") Then
                        datoquadra = UnaRigaDelFile0.Replace("TOTALE lmn", "").Replace(" ", "")
                    End If
                    If UnaRigaDelFile0.Contains(":") And UnaRigaDelFile0.Contains("/") Then
                        Try
                            datafile = CDate(UnaRigaDelFile0.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If UnaRigaDelFile0.Contains("C.FISC.") Then
                        cfletto = UnaRigaDelFile0.Replace("C.FISC.", "").Replace(" ", "")
                        If cfletto.Length <> 16 Then
                            cfletto = ""
                        End If
                    End If
                    If Numdocumentofiscale <> "" And cfletto <> "" And datoquadra <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(cfletto, Numdocumentofiscale, Matricola1, datoquadra, datafile)
                        cfletto = ""
                        Numdocumentofiscale = ""
                        datoquadra = ""
                        switchdatiscontrino = "NO"
                        dataletta = 0
                    End If
                End If
            End If
        Loop Until UnaRigaDelFile0 Is Nothing
        Finally
        StreamReader0.Close()
        End Try
        ImpFattura = 0
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Documenti Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Documenti Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Documenti Già Inseriti da RCH Globe : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Micrelec M110, TXT journal in the Hydra layout: 43 spaces + EURO opens a receipt; "TOTALE "
    ''' last token, date in the first 10 characters of a line with ":" and "/", "SCONTRINO
    ''' FISCALE" number at columns 22-27, "C.F.: "; the device is the last 3 characters of the first
    ''' "##  TN " line. Read by CaricaFileMicrelecHydra, with this model's name in the summary.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecM110(ByVal file1 As String)
        CaricaFileMicrelecHydra(file1, "Micrelec M110")
    End Sub

    ''' <summary>
    ''' Micrelec Mi310, TXT journal in the Hydra layout (see CaricaFileDaMicrelecM110). Read
    ''' by CaricaFileMicrelecHydra, with this model's name in the summary.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecMi310(ByVal file1 As String)
        CaricaFileMicrelecHydra(file1, "Micrelec Mi310")
    End Sub

    ''' <summary>
    ''' RCH TILL, TXT journal saved in a two-byte encoding: as NumeroScontriniFile does, every
    ''' occurrence of the file's second character is removed, the text goes through Sistemato01
    ''' into TILLTemp.txt, and that is read. 28 spaces + EURO opens a receipt; "TOTALE lmn" total, a
    ''' line with ":" and "NR." holding the number (characters 3-6) and the date (characters 9-18),
    ''' "C.F." with the tax code from column 5, "***" with the device at columns 16-18. Follows
    ''' CaricaFileDaRCHGlobe and the temp-file pattern of CaricaFileDaXMLMultiplo.
    ''' </summary>
    Private Sub CaricaFileDaRCHTILL(ByVal file1 As String)
        Dim Par2 As String = System.IO.File.ReadAllText(file1)
        If System.IO.File.Exists(Application.StartupPath & "\TILLTemp.txt") Then
            System.IO.File.Delete(Application.StartupPath & "\TILLTemp.txt")
        End If
        Par2 = Par2.Replace(Par2(1), "")
        Par2 = Sistemato01(Par2)
        System.IO.File.AppendAllText(Application.StartupPath & "\TILLTemp.txt", Par2)

        Dim CODFIS As String = ""
        Dim VarData As Date = Today
        Dim CodDIs As String = ""
        Dim NumSc As String = ""
        Dim trovadatotot As String = ""
        Dim tovalore As String = "NO"
        Dim Scontrino As String = ""
        Dim reader As New System.IO.StreamReader(Application.StartupPath & "\TILLTemp.txt")
        Try
        Do
            Scontrino = reader.ReadLine()
            If Scontrino IsNot Nothing Then
                If tovalore = "SI" Then
                    If (Scontrino.Contains("                            EURO")) Then
                        CODFIS = ""
                        NumSc = ""
                        CodDIs = ""
                        trovadatotot = ""
                    End If
                    If Scontrino.Contains("TOTALE lmn") Then
                        trovadatotot = Scontrino.Replace("TOTALE lmn", "").Replace(" ", "")
                        If IsNumeric(trovadatotot) = False Then
                            trovadatotot = ""
                        End If
                    End If
                    If (Scontrino.Contains(":") And Scontrino.Contains("NR.")) Then
                        NumSc = Scontrino.Substring(3, 4)
                        VarData = CDate(Scontrino.Substring(9, 10))
                    End If
                    If (Scontrino.Contains("C.F.")) Then
                        CODFIS = Scontrino.Substring(5, 16)
                    End If
                    If (Scontrino.Contains("***")) Then
                        CodDIs = Scontrino.Substring(16, 3)
                    End If
                    If (NumSc <> "" And CODFIS <> "" And CodDIs <> "" And trovadatotot <> "") Then
                        InserisciScontrinodaFile(CODFIS, NumSc, CodDIs, trovadatotot, VarData)
                        CODFIS = ""
                        NumSc = ""
                        CodDIs = ""
                        trovadatotot = ""
                        tovalore = "NO"
                    End If
                Else
                    If (Scontrino.Contains("                            EURO")) Then
                        tovalore = "SI"
                    End If
                End If
            End If
        Loop While (Scontrino IsNot Nothing)
        Finally
        reader.Close()
        End Try
        System.IO.File.Delete(Application.StartupPath & "\TILLTemp.txt")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da RCH TILL : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' MIAMI ecr 3i, TXT journal in the 3i layout: 20 spaces + EURO opens a receipt; "TOTALE EURO"
    ''' total, a line with ":", "-" and "SF" holding the date (first 10 characters) and the number
    ''' (characters 19-23), tax code on the line after "CODICE FISCALE CLIENTE"; the device is the
    ''' last 3 characters of the first "IDT " line. Follows CaricaFileDaTexas3iRetail.
    ''' </summary>
    Private Sub CaricaFileDaMIAMIecr3i(ByVal file1 As String)
        Dim codfisc As String = ""
        Dim DataTesuo As Date = Date.Today
        Dim ritornoacapo As String = "NO"
        Dim numscontr As String = ""
        Dim numtermina As String = ""
        Dim paymenttype As String = ""
        Dim line As String = ""

        Dim sr1 As New System.IO.StreamReader(file1)
        Try
        Do
            line = sr1.ReadLine()
            If Not line Is Nothing AndAlso line.Contains("IDT ") Then
                numtermina = line.Replace("IDT ", "").Replace(" ", "")
                numtermina = numtermina.Substring(numtermina.Length - 3, 3)
                Exit Do
            End If
        Loop Until line Is Nothing
        Finally
        sr1.Close()
        End Try

        Dim sr As New System.IO.StreamReader(file1)
        Try
        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                If ritornoacapo = "SI" Then
                    If line.Contains("                    EURO") Then
                        codfisc = ""
                        numscontr = ""
                        paymenttype = ""
                    End If
                    If line.Contains("TOTALE EURO") And Not line.Contains("CASSA ") Then
                        paymenttype = line.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If line.Contains(":") And line.Contains("-") And line.Contains("SF") Then
                        DataTesuo = CDate(line.Substring(0, 10))
                        numscontr = line.Substring(19, 5)
                    End If
                    If line.Contains("CODICE FISCALE CLIENTE") Then
                        line = sr.ReadLine()
                        codfisc = line.Replace(" ", "")
                    End If
                    If numscontr <> "" And codfisc <> "" And numtermina <> "" And paymenttype <> "" Then
                        InserisciScontrinodaFile(codfisc.ToUpper, numscontr, numtermina, paymenttype, DataTesuo)
                        codfisc = ""
                        numscontr = ""
                        paymenttype = ""
                        ritornoacapo = "NO"
                    End If
                Else
                    If line.Contains("                    EURO") Then
                        ritornoacapo = "SI"
                    End If
                End If
            End If
        Loop Until line Is Nothing
        Finally
        sr.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da MIAMI ecr 3i : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
End Class
