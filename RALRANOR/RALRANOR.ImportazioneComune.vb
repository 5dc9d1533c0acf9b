Imports System
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Threading
Imports RALRANOR.RALRANOR


Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


    Private Sub CaricaFileDaNettuna700daSD(ByVal file As String)
        Dim CODFIS As String
        Dim stringa As String
        Dim linee As Integer = 0
        Dim VarData As Date
        Dim CodDIs As String
        Dim NumSc As String

        Dim reader As StreamReader
        Dim reader2 As StreamReader
        Dim tovalore As String = "NO"
        CODFIS = ""
        NumSc = ""
        VarData = Today
        CodDIs = ""
        Dim scontrino As String
        Dim trovadatotot As String = ""

        reader = New StreamReader(file)
        scontrino = ""

        ' The first pass finds the device code before any receipt is parsed. The "MATR." line must
        ' keep at least three characters once the tag and spaces are removed; "MATR. AB 123" gives
        ' "123".
        reader2 = New StreamReader(file)
        Try
        stringa = ""
        Do
            stringa = reader2.ReadLine()
            If stringa IsNot Nothing Then
                If stringa.Contains("MATR.") = True Then
                    CodDIs = stringa.Replace("MATR.", "").Replace(" ", "")
                    CodDIs = CodDIs.Substring(CodDIs.Length - 3, 3)
                    Exit Do
                End If
            End If
        Loop While (stringa IsNot Nothing)
        reader2.Close()

        Do
            scontrino = reader.ReadLine()
            If scontrino IsNot Nothing Then
                linee = linee + 1

                ' tovalore is "NO" until a line holds the EURO marker. After that, fields are
                ' gathered in any line order until all five are known; the receipt is then
                ' inserted and the state returns to "NO".
                If tovalore = "SI" Then
                    ' A new EURO header before the receipt is complete throws away the partial
                    ' fields. CodDIs is kept because it belongs to the whole file.
                    If scontrino.Contains("                  EURO") = True Then
                        CODFIS = ""
                        NumSc = ""
                        trovadatotot = ""
                        dataletta = 0
                    End If
                    If scontrino.Contains("TOTALE EURO") Then
                        trovadatotot = scontrino.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If
                    If scontrino.Contains("N.SCONTR.FISC") Then
                        ' The receipt number comes from fixed columns 17 to 23, with spaces
                        ' removed.
                        NumSc = scontrino.Substring(17, 7).Replace(" ", "")
                    End If
                    ' Only a line holding both '-' and ':' can carry the date. A date that cannot
                    ' be parsed leaves dataletta at 0, which blocks the insert until a valid date
                    ' line appears.
                    If (scontrino.Contains("-") And scontrino.Contains(":")) Then
                        Try
                            VarData = CDate(scontrino.Substring(0, 10))

                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If (scontrino.Contains("C.F.")) Then
                        CODFIS = scontrino.Replace("C.F.", "").Replace(" ", "")
                    End If
                    If (NumSc <> "" And CODFIS <> "" And CodDIs <> "" And trovadatotot <> "" And dataletta = 1) Then
                        InserisciScontrinodaFile(CODFIS, NumSc, CodDIs, trovadatotot, VarData)
                        CODFIS = ""
                        NumSc = ""
                        trovadatotot = ""
                        tovalore = "NO"
                        dataletta = 0
                    End If
                Else
                    If (scontrino.Contains("                  EURO")) Then
                        tovalore = "SI"
                    End If
                End If
            End If
        Loop While (scontrino IsNot Nothing)

        Finally
        reader2.Close()
        reader.Close()
        End Try
        ' InserisciScontrinodaFile opens the connection as needed, and it is closed once here
        ' after the whole file.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite &
               vbCrLf & "Totale Scontrini Già Inseriti da Nettuna 700 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ' The counters are fields, so they are zeroed after the summary to keep the next import
        ' from adding to them.
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub CaricaFileDaRCH(ByVal file As String)
        Dim CODFIS As String
        Dim linee As Integer = 0
        Dim VarData As Date
        Dim CodDIs As String
        Dim NumSc As String

        Dim trovadatotot As String

        Dim reader As StreamReader
        Dim tovalore As String = "NO"
        CODFIS = ""
        NumSc = ""
        VarData = Today
        CodDIs = ""
        Dim Scontrino As String
        reader = New StreamReader(file)
        Try
        trovadatotot = ""
        Scontrino = ""
        Do
            Scontrino = reader.ReadLine()
            If Scontrino IsNot Nothing Then
                linee = linee + 1

                If tovalore = "SI" Then
                    ' Here the header also clears CodDIs, because each receipt carries its own
                    ' device line.
                    If (Scontrino.Contains("EURO")) Then
                        CODFIS = ""
                        NumSc = ""
                        CodDIs = ""
                        trovadatotot = ""
                    End If
                    If Scontrino.Contains("TOTALE lmn") Then
                        trovadatotot = Scontrino.Replace("TOTALE lmn", "").Replace(" ", "")
                        ' A non-numeric total is discarded, so the receipt waits for a valid
                        ' TOTALE line.
                        If IsNumeric(trovadatotot) = False Then
                            trovadatotot = ""
                        End If
                    End If
                    If (Scontrino.Contains(":") And Scontrino.Contains("NR.")) Then
                        ' Fixed positions: number in characters 3 to 6, date in characters 9 to
                        ' 18.
                        NumSc = Scontrino.Substring(3, 4)
                        VarData = CDate(Scontrino.Substring(9, 10))
                    End If
                    If (Scontrino.Contains("C.F.")) Then
                        ' The tax code is taken as the 16 characters starting at column 5.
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
                    If (Scontrino.Contains("EURO")) Then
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite &
               vbCrLf & "Totale Scontrini Già Inseriti da RCH : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        ' dataletta is a form field shared with the Nettuna parser, so it is cleared before each
        ' run.
        dataletta = 0
        ' Only one import can run at a time on the single BackgroundWorker.
        If BackgroundWorker1.IsBusy Then
            MsgBox("Il processo è già avviato!", MsgBoxStyle.Information)
            Exit Sub
        End If
        If RadioButton49.Checked Then
            If MsgBox("Questa particolare cassa richiede MOLTO tempo." & vbCrLf & "Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        If Not TextBox50.Text = "" Then
            ProgressBar1.Value = 0
            ' The count becomes the progress bar maximum. For some registers it is only an upper
            ' bound, not a receipt count.
            ProgressBar1.Maximum = NumeroScontriniFile(TextBox50.Text)
            Timer3.Interval = 1
            Timer3.Start()
            BackgroundWorker1.RunWorkerAsync()
        Else
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
        End If
    End Sub


    Private Sub InserisciScontrinodaFile(ByVal CodiceFiscaleSC As String, ByVal NumeroSC As String, ByVal DispositivoSC As String, ByVal TotaleSC As String, ByVal DataSC As Date)

        'Metto Check su Ixvero Meldevo perchè in certi casi il file non arriva addirittura mezza giornata
        If CheckBox18.Checked = True Then
            ' With CheckBox18 checked this table replaces whatever TabCassa held before.
            TabCassa = "StoricoTempIxvero"
        End If
        NumeroSC = NumeroSC.TrimStart(" ")
        DispositivoSC = DispositivoSC.TrimStart(" ")
        Dim myCommand As OleDbCommand
        Dim myCommand2 As OleDbCommand
        Dim sql As String


        Dim myReader As OleDbDataReader
        Dim myReader2 As OleDbDataReader
        Dim VarQTAiva As Integer
        Dim VarQTAprod As Integer

        VarQTAprod = 0
        VarQTAiva = 0
        sql = ""
        'Verifica Se ci sono scontrini dentro Listavendite
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        VarQTAprod = 0
        VarQTAiva = 0
        ' In VB And binds tighter than Or, so the .csv test applies only to RadioButton15;
        ' RadioButton33 and RadioButton27 always take this branch.
        If RadioButton33.Checked Or RadioButton27.Checked Or RadioButton15.Checked And TextBox50.Text.Contains(".csv") Then
            Try
                ' CDate reads this month/day/year string with the current culture, so a day-first
                ' culture swaps day and month (3 February gives "2/3/..." and is read as 2 March).
                ' A day above 12 makes the parse fail, and the Catch keeps the original date.
                DataSC = CDate(DataSC.Month & "/" & DataSC.Day & "/" & DataSC.Year)
            Catch ex As Exception

            End Try
        End If


        ' OLE DB ignores parameter names and binds by position, so the Add calls must follow the
        ' order of the ? marks.
        sql = "SELECT Count(*) FROM StoricoListaVendite WHERE DataLista=? AND NumScontrino=? AND NumeroCassa=?"
        myCommand = New OleDbCommand(sql, objConnection)
        myCommand.Parameters.Add("@DataLista", OleDbType.Date).Value = DataSC.Date
        ' A numeric number is stored and looked up without leading zeros ("0042" becomes "42").
        ' All three statements must apply the same rule or duplicates go undetected.
        If (CheckBox18.Checked = True) Or (RadioButton26.Checked = True) Or (ImpFattura = 1) Or (IsNumeric(NumeroSC) = False) Then
            myCommand.Parameters.AddWithValue("@NumScontrino", NumeroSC)
        Else
            myCommand.Parameters.AddWithValue("@NumScontrino", CStr(Int(NumeroSC)))
        End If
        myCommand.Parameters.AddWithValue("@NumeroCassa", DispositivoSC)
        myReader = myCommand.ExecuteReader()
        myReader.Read()

        VarQTAprod = myReader(0)
        myReader.Close()
        If VarQTAprod > 0 Then
            ContatoreStoricoListaVendite = ContatoreStoricoListaVendite + 1
        End If
        sql = "SELECT Count(*) FROM " & TabCassa & " WHERE DataEmissione=? AND NumeroDocumento=? AND NumeroDispositivo=?"
        myCommand2 = New OleDbCommand(sql, objConnection)
        myCommand2.Parameters.Add("@DataEmissione", OleDbType.Date).Value = DataSC.Date
        If (CheckBox18.Checked = True) Or (RadioButton26.Checked = True) Or (ImpFattura = 1) Or (IsNumeric(NumeroSC) = False) Then
            myCommand2.Parameters.AddWithValue("@NumeroDocumento", NumeroSC)
        Else
            myCommand2.Parameters.AddWithValue("@NumeroDocumento", CStr(Int(NumeroSC)))
        End If
        myCommand2.Parameters.AddWithValue("@NumeroDispositivo", DispositivoSC)
        myReader2 = myCommand2.ExecuteReader()
        myReader2.Read()

        VarQTAiva = myReader2(0)
        myReader2.Close()
        If VarQTAiva > 0 Then
            Me.ContatoreStoricoTempCassa = Me.ContatoreStoricoTempCassa + 1
        End If

        ' A receipt is inserted only when it is missing from both tables; one found in both still
        ' counts once in each counter.
        If (VarQTAiva = 0) And (VarQTAprod = 0) Then
            'TESTATE
            sql = "INSERT INTO " & TabCassa & " (CodiceFiscale, NumeroDocumento, NumeroDispositivo, DataEmissione, TotaleLMN, Inviato, DataOperazione, Protocollo)"
            sql = sql & " VALUES "
            ' New rows start as not sent, with an empty protocol and a fixed placeholder operation
            ' date.
            sql = sql & "(?,?,?,?,?,0,'01/01/1900','')"
            myCommand = New OleDbCommand(sql, objConnection)
            myCommand.Parameters.AddWithValue("@CodiceFiscale", CodiceFiscaleSC)
            If (CheckBox18.Checked = True) Or (RadioButton26.Checked = True) Or (ImpFattura = 1) Or (IsNumeric(NumeroSC) = False) Then
                myCommand.Parameters.AddWithValue("@NumeroDocumento", NumeroSC)
            Else
                myCommand.Parameters.AddWithValue("@NumeroDocumento", CStr(Int(NumeroSC)))
            End If
            myCommand.Parameters.AddWithValue("@NumeroDispositivo", DispositivoSC)
            ' The stored date keeps any time part, while the lookups compare only DataSC.Date.
            myCommand.Parameters.Add("@DataEmissione", OleDbType.Date).Value = DataSC
            myCommand.Parameters.AddWithValue("@TotaleLMN", TotaleSC)
            myReader = myCommand.ExecuteReader()
            myReader.Close()
            Me.ContatoreInseriti = Me.ContatoreInseriti + 1
        End If
        Me.ContatoreCassaTotale = Me.ContatoreCassaTotale + 1

    End Sub
    Private Function NumeroScontriniFile(ByVal file1 As String) As Integer
        Dim importerigaM02 As String
        Dim reader As StreamReader

        Dim reader2 As StreamReader
        Dim imp As Integer
        ' An XML export counts one receipt per line holding <documentoSpesa>, read after
        ' Sistemato01 has processed the text.
        If RadioButton26.Checked = True Then
            Dim Par1 As String
            Dim NumSC As Integer
            Dim objReader2 As StreamReader
            Dim strLine2 As String
            NumSC = 0
            Par1 = System.IO.File.ReadAllText(file1)
            ' The temp file is deleted first because AppendAllText would otherwise add to an older
            ' copy.
            If System.IO.File.Exists(Application.StartupPath & "\XMLMultiploTemp.txt") Then
                System.IO.File.Delete(Application.StartupPath & "\XMLMultiploTemp.txt")
            End If
            Par1 = Sistemato01(Par1)
            System.IO.File.AppendAllText(Application.StartupPath & "\XMLMultiploTemp.txt", Par1)
            objReader2 = New StreamReader(Application.StartupPath & "\XMLMultiploTemp.txt")
            strLine2 = ""
            Do
                strLine2 = objReader2.ReadLine()

                If (strLine2 IsNot Nothing) Then
                    If strLine2.Contains("<documentoSpesa>") Then
                        NumSC = NumSC + 1
                    End If
                End If

            Loop While (strLine2 IsNot Nothing)
            objReader2.Close()
            Return NumSC
        End If
        If (CheckBox18.Checked = True) Or (RadioButton27.Checked = True) Or (RadioButton33.Checked = True) Then
            Dim xlApp2 As Object = CreateObject("Excel.Application")
            Dim xlBook2 As Object = xlApp2.Workbooks.Open(file1)
            Dim xlSheet2 As Object = xlBook2.Worksheets(1)
            Dim riga As Integer
            xlSheet2.activate()

            riga = 1
            ' The scan stops at the first empty cell in column A and returns that row number. A
            ' header plus 10 rows fills rows 1 to 11 and returns 12.
            Do While xlSheet2.Cells(riga, 1).Value Is Nothing = False
                riga = riga + 1
            Loop


            xlBook2.close()
            xlApp2.quit()
            Return riga
        End If
        imp = 0

        reader = New StreamReader(file1)
        importerigaM02 = ""

        Do
            importerigaM02 = reader.ReadLine()

            If importerigaM02 IsNot Nothing Then
                ' The default count is the number of lines holding StringadiControllo.
                If importerigaM02.Contains(StringadiControllo) = True Then
                    imp = imp + 1
                End If
            End If
        Loop While (importerigaM02 IsNot Nothing)
        reader.Close()
        If RadioButton34.Checked = True Then
            Dim reader3 As StreamReader
            Dim Par01 As String
            Dim Par02 As String
            Dim NumC As Integer
            Dim nug9 As String

            reader3 = New StreamReader(file1)
            Par01 = ""
            Par02 = ""
            ' For this register the count from the split file replaces the plain line count.
            imp = 0
            nug9 = reader3.ReadToEnd
            reader3.Close()
            NumC = nug9.Length
            ' Pieces are 24 characters, but w also gains 1 from Next, so each piece starts 25
            ' characters after the previous one. Characters 0 to 23 are kept, then 25 to 48, and a
            ' tail shorter than 24 ends the loop.
            For w As Integer = 0 To NumC

                Try
                    Par01 = Par01 & nug9.Substring(w, 24) & vbCrLf
                    w = w + 24
                Catch ex As Exception
                    Exit For
                End Try

            Next
            System.IO.File.AppendAllText(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT", Par01)
            reader2 = New StreamReader(Application.StartupPath & "/FileTemporaneoHondaRCH.TXT")
            importerigaM02 = ""

            Do
                importerigaM02 = reader2.ReadLine()

                If importerigaM02 IsNot Nothing Then
                    If importerigaM02.Contains(StringadiControllo) = True Then
                        imp = imp + 1
                    End If
                End If
            Loop While (importerigaM02 IsNot Nothing)
            reader2.Close()

        End If

        If (RadioButton49.Checked = True) Or (RadioButton15.Checked = True) Then
            Dim reader3 As StreamReader
            Dim Par01 As String
            Dim Par02 As String

            Dim nug9 As String

            reader3 = New StreamReader(file1)
            Par01 = ""
            Par02 = ""
            nug9 = reader3.ReadToEnd
            ' For these registers the file length in characters stands in for the count.
            imp = nug9.Length

            reader3.Close()

        End If

        If RadioButton57.Checked = True Then
            'Vecchio Schema
            Dim nscontrinitill As Integer
            nscontrinitill = 0
            Dim Par2 As String
            Par2 = System.IO.File.ReadAllText(file1)

            If System.IO.File.Exists(Application.StartupPath & "\TILLTemp.txt") Then
                System.IO.File.Delete(Application.StartupPath & "\TILLTemp.txt")
            End If

            ' Every occurrence of the second character of the file is removed; "x;1;2" becomes
            ' "x12". The file needs at least two characters.
            Par2 = Par2.Replace(Par2(1), "")
            Par2 = Sistemato01(Par2)
            System.IO.File.AppendAllText(Application.StartupPath & "\TILLTemp.txt", Par2)

            reader = New StreamReader(Application.StartupPath & "\TILLTemp.txt")

            importerigaM02 = ""

            Do
                importerigaM02 = reader.ReadLine()

                If importerigaM02 IsNot Nothing Then
                    ' Each line holding the padded EURO marker counts as one receipt.
                    If importerigaM02.Contains("                            EURO") = True Then
                        nscontrinitill = nscontrinitill + 1
                    End If
                End If
            Loop While (importerigaM02 IsNot Nothing)
            reader.Close()
            File.Delete(Application.StartupPath & "\TILLTemp.txt")
            Return nscontrinitill
        End If
        Return imp
    End Function


End Class
