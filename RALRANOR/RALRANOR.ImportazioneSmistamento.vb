' Imports cash-register receipt files chosen by the user and passes each parsed receipt to
' InserisciScontrinodaFile. The BackgroundWorker1 DoWork handler picks a loader from CheckBox18,
' the model radio buttons and, for some models, the file extension or the a700SD / O7000p flags.
' The Hydra, Texas 3i and Coris parsers read the file line by line with a small state machine. A
' EURO header line arms collection, and marker lines then fill the fiscal code, receipt number,
' terminal and amount; once all are set, the receipt is inserted and the fields cleared. The
' Nettuna 7000 loader instead rebuilds receipts with SQL over the Access table Nettuna7000Temp.
' When they finish normally, each of these four loaders closes the shared objConnection, reports
' and zeroes the class-level counters and stops Timer3.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Compression

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the loader from the form state: with CheckBox18 checked, the path in TextBox50 goes
    ''' only to CaricaFileIxvero; otherwise each model radio button below is tested in turn, and
    ''' every checked one runs its own loader on the same path.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        'Elaborazione di caricamento dati da bruciatura CD

        If CheckBox18.Checked = True Then
            'Caricamento File da CD
            CaricaFileIxvero(TextBox50.Text)
        Else
            'Caricamento data la marca



            If RadioButton15.Checked = True Then

                ' The last four characters, lowercased, decide the format, so "FILE.CSV" counts as
                ' ".csv"; a path shorter than four characters makes Substring throw. The same test
                ' is used for every model below that accepts two formats.
                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                    'Caricamento file NOME CASSA:RALRANOR CSV
                    CaricaFileDaRCHcsv(TextBox50.Text)
                Else

                    'Caricamento file NOME CASSA:RCH
                    CaricaFileDaRCH(TextBox50.Text)

                End If





            End If

            If RadioButton16.Checked = True Then


                CaricaFileDaSmartyEPM(TextBox50.Text) 'Caricamento file NOME CASSA:SMARTY EPM PHOENIX
            End If



            'Caricamento file NOME CASSA:Bigeasy II touch
            If RadioButton20.Checked = True Then


                CaricaFileDaBigIITouch(TextBox50.Text)
            End If

            'Caricamento file NOME CASSA:NETTUNA 7000
            If RadioButton21.Checked = True Then


                ' a700SD is a class-level flag not set in this handler; True sends the file to
                ' CaricaFileDaNettuna700daSD, False to CaricaFileDaNettuna700.
                If a700SD = True Then
                    CaricaFileDaNettuna700daSD(TextBox50.Text)

                Else

                    CaricaFileDaNettuna700(TextBox50.Text)

                End If

            End If

            ' Nettuna 300 has one loader for .csv and one for .txt; any other extension loads
            ' nothing. Nettuna 3000, Nettuna 600, Nettuna 7000 P and Micrelec EDO Plus below
            ' follow the same rule.
            If RadioButton32.Checked = True Then

                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                    CaricaFileDaNettuna300(TextBox50.Text) 'Caricamento file NOME CASSA:Nettuna 300 CSV
                End If

                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                    CaricaFileDaNettuna300TXT(TextBox50.Text) ' 'Caricamento file NOME CASSA:Nettuna 300 TXT
                End If
            End If
            'Caricamento file NOME CASSA:DITRON NESSO
            If RadioButton24.Checked = True Then


                CaricaFileDaDitronNesso(TextBox50.Text)

            End If

            'Caricamento file NOME CASSA:DITRON QUADRA
            If RadioButton25.Checked = True Then


                CaricaFileDaDitronQuadra(TextBox50.Text)

            End If

            'Caricamento file NOME CASSA:XML MULTIPLO
            If RadioButton26.Checked = True Then


                CaricaFileDaXMLMultiplo(TextBox50.Text)

            End If


            'Caricamento file NOME CASSA:KUBEF
            If RadioButton28.Checked = True Then


                CaricaFileDaKUBEF(TextBox50.Text)
            End If

            'Caricamento file NOME CASSA:MCT Over Globe
            If RadioButton29.Checked = True Then


                CaricaFileDaMCTOverGlobe(TextBox50.Text)

            End If

            'Caricamento file NOME CASSA:Ditron MI-320-EJ 
            If RadioButton30.Checked = True Then


                CaricaFileDaDitronMI320EJ(TextBox50.Text)
            End If

            'Caricamento file NOME CASSA:Ditron   Progress-on-screen-EJ-vAudit 
            If RadioButton31.Checked = True Then


                CaricaFileDaDitronProgress(TextBox50.Text)

            End If

            'Caricamento file NOME CASSA:SCONTRIBI XLS
            If RadioButton33.Checked = True Then


                CaricaFileDaScontribiXLS(TextBox50.Text)

            End If


            'Caricamento file NOME CASSA: Honda RCH
            If RadioButton34.Checked = True Then


                CaricaFileDaHondaRCH(TextBox50.Text)
            End If


            'Caricamento file NOME CASSA: WINCOR NIXDORF 
            If RadioButton35.Checked = True Then

                CaricaFileDaWINCORNIXDORFLINK(TextBox50.Text)
            End If

            'Caricamento file NOME CASSA: Nettuna 250
            If RadioButton36.Checked = True Then


                CaricaFileDaNettuna250(TextBox50.Text)
            End If


            'Caricamento file NOME CASSA: Nettuna 3000
            If RadioButton37.Checked = True Then


                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                    CaricaFileDaNettuna3000(TextBox50.Text)
                End If

                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                    CaricaFileDaNettuna3000TXT(TextBox50.Text)
                End If
            End If

            'Caricamento file NOME CASSA: chicago 3i
            If RadioButton38.Checked = True Then


                CaricaFileDaChicago3i(TextBox50.Text)
            End If

            'Caricamento file NOME CASSA: Ditron Jet 2 9100
            If RadioButton39.Checked = True Then

                ' Here only .txt is tested: any other extension, not just .csv, goes to
                ' CaricaFileDaNettunaJet.
                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then

                    CaricaFileDaNettunaJetTXT(TextBox50.Text)

                Else

                    CaricaFileDaNettunaJet(TextBox50.Text)

                End If
            End If

            'Caricamento file NOME CASSA: NETTUNA 600
            If RadioButton40.Checked = True Then

                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                    CaricaFileDaNettuna600(TextBox50.Text)
                End If
                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                    CaricaFileDaNettuna600TXT(TextBox50.Text)
                End If

            End If

            'Caricamento file NOME CASSA: NETTUNA 7000
            If RadioButton41.Checked = True Then


                CaricaFileDaNettuna7000(TextBox50.Text)

            End If
            'Caricamento file NOME CASSA: CORIS TECHZERO 5
            If RadioButton42.Checked = True Then


                CaricaFileDaCorisTechzero5(TextBox50.Text)
            End If



            If RadioButton48.Checked = True Then 'Caricamento file NETTUNA 7000 P
                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                    CaricaFileDaNettuna7000p(TextBox50.Text) 'Caricamento file NOME CASSA:NETTUNA 7000 P CSV
                End If


                If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                    CaricaFileDaNettuna7000pTXT(TextBox50.Text) 'Caricamento file NOME CASSA:NETTUNA 7000 P TXT
                End If


            End If



        'Caricamento file NOME CASSA: system_connection
        If RadioButton49.Checked = True Then

            ' Although this is indented at the outer level, this test and every one after it is
            ' still inside the Else, which only closes at the second End If near the end, so none
            ' of them run when CheckBox18 is checked.
            CaricaFileDaSystemConnectionEleganceP8V(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Ditron RS40-EJ
        If RadioButton50.Checked = True Then

            CaricaFileDaDitronRS40EJ(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: RCH GLOBE
        If RadioButton51.Checked = True Then
            ' The O7000p flag chooses CaricaFileDaRCHGlobe when False and
            ' CaricaFileDaRCHGlobeFatture when True.
            If O7000p = False Then
                CaricaFileDaRCHGlobe(TextBox50.Text)
            Else
                CaricaFileDaRCHGlobeFatture(TextBox50.Text)
            End If
        End If

        'Caricamento file NOME CASSA: Micrelec M110
        If RadioButton52.Checked = True Then


            CaricaFileDaMicrelecM110(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Rch Globe  TILL
        If RadioButton57.Checked = True Then

            CaricaFileDaRCHTILL(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Miami ecr 3i
        If RadioButton59.Checked = True Then

            CaricaFileDaMIAMIecr3i(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: MCT Over Touch
        If RadioButton60.Checked = True Then

            CaricaFileDaMCTOverTouch(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Micrelec M310
        If RadioButton61.Checked = True Then

            CaricaFileDaMicrelecMi310(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Texas 3i Retail
        If RadioButton62.Checked = True Then

            CaricaFileDaTexas3iRetail(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Micrelec Hydra
        If RadioButton63.Checked = True Then
            CaricaFileMicrelecHydra(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Ditron Progress On Screen/EJ
        If RadioButton64.Checked = True Then

            CaricaFileDaDitronProgressEJ(TextBox50.Text)


        End If


        'Caricamento file NOME CASSA: Ditron FP600 
        If RadioButton65.Checked = True Then

            CaricaFileDaDitronFP600(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: Ditron Graphics
        If RadioButton66.Checked = True Then

            CaricaFileDaDitronGraphicsEJ(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Ditron  MikroPOSEJ
        If RadioButton67.Checked = True Then


            CaricaFileDaDitronMikroPOSEJ(TextBox50.Text)


        End If


        'Caricamento file NOME CASSA: CustomMax
        If RadioButton79.Checked = True Then

            CaricaFileDaCustomMax(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: Honda RCHR
        If RadioButton80.Checked = True Then

            CaricaFileDaHondaRCHR(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: Ditron RS400
        If RadioButton81.Checked = True Then


            CaricaFileDaDitronRS400(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: Ditron Touch
        If RadioButton82.Checked = True Then

            CaricaFileDaDitronTouch(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: Emotiq NOTA
        If RadioButton83.Checked = True Then

            CaricaFileDaEmotiqNota(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Custom Big Plus
        If RadioButton84.Checked = True Then


            CaricaFileDaCustomBigPlus(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: RCH Globe Asso
        If RadioButton85.Checked = True Then


            CaricaFileDaRCHAsso(TextBox50.Text)


        End If


        'Caricamento file NOME CASSA: Ditron Ideal
        If RadioButton86.Checked = True Then


            CaricaFileDaDitronIdeal(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: Italretail Touch
        If RadioButton87.Checked = True Then

            CaricaFileDaItalRetailTouch(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Edit EPM
        If RadioButton88.Checked = True Then

            CaricaFileDaEditEPM(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: Spot MCT
        If RadioButton89.Checked = True Then

            CaricaFileDaSpotMCT(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: CKS CAH MAXI
        If RadioButton90.Checked = True Then

            CaricaFileDaCKSCAHMAXI(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA:MICRELEC EDO PLUS
        If RadioButton91.Checked = True Then

            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                CaricaFileDaMicrelecEDOPlus(TextBox50.Text)
            End If

            If TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                CaricaFileDaMicrelecEDOPlusTXT(TextBox50.Text)
            End If



        End If


        'Caricamento file NOME CASSA: MICRELEC HELIOS
        If RadioButton92.Checked = True Then

            CaricaFileDaMicrelecHelios(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: OLIVETTI FORM 200 PLUS
        If RadioButton93.Checked = True Then

            CaricaFileDaOlivettiForm200Plus(TextBox50.Text)

        End If


        'Caricamento file NOME CASSA: DTR DCASH RT PLUS SRP350UE
        If RadioButton94.Checked = True Then

            CaricaFileDaDTRDCASHRTPLUS(TextBox50.Text)


        End If


        'Caricamento file NOME CASSA: ITALRETAIL NICE
        If RadioButton95.Checked = True Then

            CaricaFileDaItalRetailNice(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: DCASH PLUS WIFI
        If RadioButton96.Checked = True Then


            CaricaFileDaDCASHPLUSWIFI(TextBox50.Text)


        End If

        'Caricamento file NOME CASSA: DITRON ITX
        If RadioButton97.Checked = True Then


            CaricaFileDaDitronITX(TextBox50.Text)


        End If


        'Caricamento file NOME CASSA: RCH PrintF
        If RadioButton98.Checked = True Then


            CaricaFileDaRCHPrintF(TextBox50.Text)

        End If

        'Caricamento file NOME CASSA: Big 3 Touch
        If RadioButton99.Checked = True Then


            CaricaFileDaBig3Touch(TextBox50.Text)


        End If
        End If


        ' This test sits outside the If/Else, so the message also appears after the CheckBox18
        ' branch whenever RadioButton34 is still checked.
        If RadioButton34.Checked = True Then
            MsgBox("Operazione Terminata.", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Reads the file twice: a first reader only finds the terminal number, and a second one parses
    ''' receipts. Modello only labels the closing message box.
    ''' </summary>
    Private Sub CaricaFileMicrelecHydra(file1 As String, Optional ByVal Modello As String = "Micrelec Hydra")

        Dim codfisc As String
        Dim contaprodotti As Integer = 0
        Dim DataTesuo As Date
        Dim ritornoacapo As String = "NO"
        codfisc = ""
        Dim numscontr As String = ""
        DataTesuo = Date.Today
        Dim numtermina As String = ""
        Dim paymenttype As String = ""
        ' Both readers are opened before the Try, so a missing or locked file throws here and
        ' nothing below, including the summary, runs.
        Dim sr As StreamReader = New StreamReader(file1)

        Dim line As String = ""
        Dim sr1 As StreamReader = New StreamReader(file1)
        Try

        Dim line1 As String = ""
        Do
            line1 = sr1.ReadLine()
            If Not line1 Is Nothing Then
                ' The terminal number is the last three characters left after removing the marker
                ' and all spaces, e.g. "##  TN 00 042" becomes "00042" and then "042". Only the
                ' first such line counts; without one, numtermina stays empty and no receipt can
                ' ever be inserted.
                If line1.Contains("##  TN ") Then
                    numtermina = line1.Replace("##  TN ", "").Replace(" ", "")
                    numtermina = numtermina.Substring(numtermina.Length - 3, 3)
                    Exit Do
                End If

            End If
        Loop Until line1 Is Nothing
        sr1.Close()

        ' Second pass: ritornoacapo is the state flag. In "NO", lines are only checked for the
        ' EURO header; in "SI", each line may fill one field, and the receipt is sent as soon as
        ' every field is set.
        Do


            line = sr.ReadLine()

            If Not line Is Nothing Then
                contaprodotti = contaprodotti + 1

                If ritornoacapo = "SI" Then


                    ' A header seen while already collecting starts a new receipt, dropping the
                    ' partial fields of one that never completed; dataletta is a class-level
                    ' field, not a local.
                    If line.Contains("                                           EURO") Then
                        ritornoacapo = "SI"
                        codfisc = ""
                        numscontr = ""

                        paymenttype = ""
                        dataletta = 0
                    End If

                    ' The amount is the text after the last space, e.g. "TOTALE      12,50" gives
                    ' "12,50" once the leading space is removed; lines containing CASSA are
                    ' skipped even if they contain TOTALE.
                    If line.Contains("TOTALE ") And Not line.Contains("CASSA ") Then

                        paymenttype = line.Substring(line.LastIndexOf(" "), line.Length - line.LastIndexOf(" ")).Replace(" ", "")

                    End If


                    ' A timestamp line starts with a 10-character date; lines containing AZZERAM,
                    ' SIGILLO, INIZ. or DATA also hold ':' and '/' and are excluded. CDate follows
                    ' the machine's current culture for day/month order, and a failed parse clears
                    ' dataletta, which blocks the insert.
                    If line.Contains(":") And line.Contains("/") And Not line.Contains("AZZERAM") And Not line.Contains("SIGILLO") And Not line.Contains("INIZ.") And Not line.Contains("DATA") Then

                        Try

                            DataTesuo = CDate(line.Substring(0, 10))

                            dataletta = 1


                        Catch ex As Exception


                            dataletta = 0

                        End Try

                    End If

                    If line.Contains("SCONTRINO FISCALE") Then

                        ' The receipt number is the six characters from index 22; a shorter line
                        ' throws, and since this Try has only a Finally, the exception leaves the
                        ' method after the readers are closed.
                        numscontr = line.Substring(22, 6)

                    End If

                    If line.Contains("C.F.: ") Then
                        codfisc = line.Replace("C.F.: ", "").Replace(" ", "")
                    End If

                    ' Besides the four fields, a date must have been read for this receipt; the
                    ' fiscal code is uppercased. Returning to "NO" makes the rest of the receipt
                    ' be ignored until the next header.
                    If numscontr <> "" And codfisc <> "" And numtermina <> "" And paymenttype <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(codfisc.ToUpper, numscontr, numtermina, paymenttype, DataTesuo)
                        codfisc = ""
                        numscontr = ""
                        paymenttype = ""
                        ritornoacapo = "NO"
                        dataletta = 0
                    End If

                Else

                    If line.Contains("                                           EURO") Then


                        ritornoacapo = "SI"


                    End If
                End If

            End If
        Loop Until line Is Nothing
        Finally
        sr1.Close()
        sr.Close()
        End Try
        ' objConnection is the form's shared connection; it is closed here only if still open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The counters are class-level and are not incremented in this method;
        ' ContatoreCassaTotale holds the progress bar maximum while the message is shown, then all
        ' are zeroed so the next import starts from 0.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da " & Modello & " : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Same two-pass scheme as the Hydra parser, with "IDT TE " marking the terminal and a 20-space
    ''' EURO header. There is no date-read flag here, so a receipt without a date line gets today's
    ''' date or the last date parsed earlier in the file.
    ''' </summary>
    Private Sub CaricaFileDaTexas3iRetail(file1 As String)

        Dim codfisc As String
        Dim contaprodotti As Integer = 0
        Dim DataTesuo As Date
        Dim ritornoacapo As String = "NO"
        codfisc = ""
        Dim numscontr As String = ""
        DataTesuo = Date.Today
        Dim numtermina As String = ""

        Dim paymenttype As String = ""

        Dim sr As StreamReader = New StreamReader(file1)

        Dim line As String = ""
        Dim sr1 As StreamReader = New StreamReader(file1)
        Try

        Dim line1 As String = ""
        Do
            line1 = sr1.ReadLine()
            If Not line1 Is Nothing Then
                If line1.Contains("IDT TE ") Then
                    numtermina = line1.Replace("IDT TE ", "").Replace(" ", "")
                    numtermina = numtermina.Substring(numtermina.Length - 3, 3)
                    Exit Do
                End If

            End If
        Loop Until line1 Is Nothing
        sr1.Close()

        Do


            line = sr.ReadLine()

            If Not line Is Nothing Then
                contaprodotti = contaprodotti + 1

                If ritornoacapo = "SI" Then


                    If line.Contains("                    EURO") Then
                        ritornoacapo = "SI"
                        codfisc = ""
                        numscontr = ""

                        paymenttype = ""

                    End If

                    ' Removing "TOTALE EURO" and every space leaves the amount, e.g. "TOTALE EURO
                    ' 8,90" gives "8,90".
                    If line.Contains("TOTALE EURO") And Not line.Contains("CASSA ") Then

                        paymenttype = line.Replace("TOTALE EURO", "").Replace(" ", "")

                    End If


                    ' The line with ':', '-' and SF gives the date from its first 10 characters
                    ' and the receipt number from the 5 characters at index 19. CDate is not
                    ' guarded here, so an unparsable date ends the whole import.
                    If line.Contains(":") And line.Contains("-") And line.Contains("SF") Then

                        DataTesuo = CDate(line.Substring(0, 10))

                        numscontr = line.Substring(19, 5)

                    End If

                    If line.Contains("CODICE FISCALE CLIENTE") Then
                        ' The fiscal code is printed on the line after this label, so one extra
                        ' line is read; the main loop never examines it and it does not add to
                        ' contaprodotti.
                        line = sr.ReadLine()
                        codfisc = line.Replace(" ", "")
                    End If

                    ' No date flag is required here; the fiscal code is uppercased before
                    ' insertion.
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
        sr1.Close()
        sr.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Texas 3i Retail : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Single pass with no pre-scan: the terminal comes from each receipt's "*** R6" line, so
    ''' numtermina is cleared with the other fields at every header and after every insert.
    ''' </summary>
    Private Sub CaricaFileDaCorisTechzero5(ByVal percorsofile As String)
        Dim codfisc As String
        Dim contaprodotti As Integer = 0
        Dim DataTesuo As Date
        Dim ritornoacapo As String = "NO"
        codfisc = ""
        Dim numscontr As String = ""
        DataTesuo = Date.Today
        Dim numtermina As String = ""

        Dim paymenttype As String = ""

        Dim sr As StreamReader = New StreamReader(percorsofile)
        Try


        Dim line As String = ""


        Do


            line = sr.ReadLine()

            If Not line Is Nothing Then
                contaprodotti = contaprodotti + 1

                If ritornoacapo = "SI" Then


                    If line.Contains("                    EURO") Then
                        codfisc = ""
                        numscontr = ""
                        numtermina = ""
                        paymenttype = ""

                    End If

                    ' The amount follows the literal "TOTALE lmn", with all spaces removed.
                    If line.Contains("TOTALE lmn") Then

                        paymenttype = line.Replace("TOTALE lmn", "").Replace(" ", "")

                    End If


                    ' A line with ':', '/' and "N." gives the receipt number from characters 2-5
                    ' and the date from the 8 characters at index 8; CDate is unguarded, so a bad
                    ' date stops the import.
                    If line.Contains(":") And line.Contains("/") And line.Contains("N.") Then

                        DataTesuo = CDate(line.Substring(8, 8))

                        numscontr = line.Substring(2, 4)

                    End If


                    If line.Contains("*** R6") Then

                        ' The terminal number is the three characters at index 16 of the "*** R6"
                        ' line.
                        numtermina = line.Substring(16, 3)

                    End If


                    If line.Contains("C.F. ") Then
                        codfisc = line.Replace("C.F.", "").Replace(" ", "")
                    End If

                    ' Unlike the Hydra and Texas parsers, the fiscal code is passed without
                    ' uppercasing; clearing numtermina means each receipt needs its own R6 line.
                    If numscontr <> "" And codfisc <> "" And numtermina <> "" And paymenttype <> "" Then
                        InserisciScontrinodaFile(codfisc, numscontr, numtermina, paymenttype, DataTesuo)
                        codfisc = ""
                        numscontr = ""
                        paymenttype = ""
                        numtermina = ""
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Coris Tech zero5 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Rebuilds receipts from the Access table Nettuna7000Temp: it empties the table, calls
    ''' TravasaInDatabaseNettuna7000 with the file path, then loops over each distinct Data. For
    ''' each distinct NumeroScontrino on that date, it reads device, date and number from a row,
    ''' sums Prezzo and takes CodiceFiscale from the highest-ID row.
    ''' </summary>
    Private Sub CaricaFileDaNettuna7000(ByVal percorsofile As String)
        Dim num2 As Integer
        Dim FCDb As OleDbCommand
        Dim lista3 As OleDbCommand

        Dim codfisc As String
        Dim com2 As Integer = 0


        Dim ritornoacapo As String = "NO"

        codfisc = ""
        Dim numscontr As String = ""
        Dim DataTesuo As Date
        DataTesuo = Date.Today
        Dim datascontrino As String = ""

        Dim inverocarta As String = ""
        Dim totalefinale As String = ""

        Dim num As Integer
        Dim sqlfidunica As String
        Dim ds As OleDbDataAdapter
        Dim reader As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The table is emptied first so that rows left from an earlier run are not grouped with
        ' this file's receipts; DELETE * is Jet/Access syntax.
        sqlfidunica = "DELETE * FROM Nettuna7000Temp"
        FCDb = New OleDbCommand(sqlfidunica, objConnection)
        ds = FCDb.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        TravasaInDatabaseNettuna7000(percorsofile)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The distinct count is fetched first so the loop below knows how many rows to Read from
        ' reader7; the return value of Read is not checked.
        sqlfidunica = "SELECT Count(*) FROM (SELECT Distinct(Data) FROM Nettuna7000Temp)"


        lista3 = New OleDbCommand(sqlfidunica, objConnection)


        reader = lista3.ExecuteReader()
        reader.Read()
        num2 = reader(0)


        reader.Close()

        If num2 > 0 Then

            sqlfidunica = "SELECT Distinct(Data) FROM Nettuna7000Temp"
            Dim cmd7 As OleDbCommand

            Dim reader7 As OleDbDataReader
            cmd7 = New OleDbCommand(sqlfidunica, objConnection)
            reader7 = cmd7.ExecuteReader()


            For i = 0 To num2 - 1
                reader7.Read()

                Dim data1 As Date = reader7(0)

                ' Jet date literals between # are read as month/day/year, so 5 March 2024 becomes
                ' "3/5/2024" and the filter #3/5/2024# matches whatever the machine's culture.
                Dim Data7 As String = data1.Month & "/" & data1.Day & "/" & data1.Year

                Dim reader8 As OleDbDataReader

                sqlfidunica = "SELECT Count(*) FROM (SELECT Distinct(NumeroScontrino) FROM Nettuna7000Temp WHERE Data=#" & Data7 & "#)"
                Dim cmd8 As OleDbCommand


                cmd8 = New OleDbCommand(sqlfidunica, objConnection)
                reader8 = cmd8.ExecuteReader()
                reader8.Read()
                num = reader8(0)
                reader8.Close()


                If num > 0 Then

                    sqlfidunica = "SELECT Distinct(NumeroScontrino) FROM Nettuna7000Temp WHERE Data=#" & Data7 & "#"

                    Dim cmd9 As OleDbCommand
                    Dim reader9 As OleDbDataReader

                    cmd9 = New OleDbCommand(sqlfidunica, objConnection)
                    reader9 = cmd9.ExecuteReader()

                    For d = 0 To num - 1

                        reader9.Read()




                        Try

                            inverocarta = ""


                            ' OleDb binds ? placeholders by position, so the parameter name is
                            ' ignored and reader9(0), the current receipt number, fills it. Only
                            ' the first returned row is used, supplying Dispositivo, Data and
                            ' NumeroScontrino.
                            sqlfidunica = "SELECT Dispositivo,CodiceFiscale,Data,NumeroScontrino FROM Nettuna7000Temp WHERE Data=#" & Data7 & "# AND NumeroScontrino=?"
                            Dim cmd10 As OleDbCommand
                            Dim reader10 As OleDbDataReader
                            cmd10 = New OleDbCommand(sqlfidunica, objConnection)
                            cmd10.Parameters.AddWithValue("@NumeroScontrino", reader9(0))
                            reader10 = cmd10.ExecuteReader()
                            reader10.Read()
                            inverocarta = reader10(0)
                            datascontrino = reader10(2)
                            numscontr = reader10(3)


                            reader10.Close()
                            totalefinale = ""
                            ' The receipt total is the sum of Prezzo over all of the receipt's
                            ' rows, e.g. rows of 2.00 and 3.50 give 5.50, stored as a string.
                            sqlfidunica = "SELECT SUM(Prezzo) FROM Nettuna7000Temp WHERE Data=#" & Data7 & "# AND NumeroScontrino=?"
                            Dim cmd20 As OleDbCommand
                            Dim reader20 As OleDbDataReader
                            cmd20 = New OleDbCommand(sqlfidunica, objConnection)
                            cmd20.Parameters.AddWithValue("@NumeroScontrino", reader9(0))
                            reader20 = cmd20.ExecuteReader()
                            reader20.Read()
                            totalefinale = reader20(0)
                            reader20.Close()

                            codfisc = ""
                            ' Ordering by ID descending makes the first row read the one with the
                            ' highest ID, so the fiscal code comes from that row.
                            sqlfidunica = "SELECT CodiceFiscale,ID FROM Nettuna7000Temp WHERE Data=#" & Data7 & "# AND NumeroScontrino=? ORDER BY ID Desc"
                            Dim cmd50 As OleDbCommand
                            Dim reader50 As OleDbDataReader
                            cmd50 = New OleDbCommand(sqlfidunica, objConnection)
                            cmd50.Parameters.AddWithValue("@NumeroScontrino", reader9(0))
                            reader50 = cmd50.ExecuteReader()
                            reader50.Read()
                            codfisc = reader50(0)
                            reader50.Close()

                        Catch ex As Exception
                            ' Any failed read or conversion, such as a missing row or a null
                            ' column assigned to a String, lands here; clearing inverocarta makes
                            ' the check below skip this receipt even if the device had already
                            ' been read.
                            inverocarta = ""
                        End Try
                        ritornoacapo = "SI"
                        If inverocarta = "" Then ritornoacapo = "NO"

                        If ritornoacapo = "SI" Then

                            com2 = com2 + 1


                            ' The device is passed in the terminal position, and the summed price
                            ' is passed where the text parsers pass the TOTALE amount; CDate turns
                            ' the stored Data back into a Date.
                            InserisciScontrinodaFile(codfisc, numscontr, inverocarta, totalefinale, CDate(datascontrino))
                            codfisc = ""
                            numscontr = ""
                            totalefinale = ""

                            ritornoacapo = "NO"
                        End If
                    Next
                    reader9.Close()

                End If



            Next
            reader7.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        ' Same reporting and zeroing of the shared counters, and stopping of Timer3, as in the
        ' line-based parsers.
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 7000 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

End Class
