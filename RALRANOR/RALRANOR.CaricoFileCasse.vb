' Lists stored receipt records from the InvioDaXML table in a grid, filtered by date and operation
' code, and rebuilds a fixed-width receipt text from the XML of the selected row. For
' cash-register export files, Button22_Click picks five marker strings (VerificaS01–VerificaS05
' and StringadiControllo) from the selected format radio button and the file extension.
' VerificaFile then checks that the chosen file contains those markers, so the markers must be set
' before it runs. A line-by-line parser reads a text receipt dump, collects fiscal code, receipt
' number, input number and amount, and passes each complete receipt to InserisciScontrinodaFile.
' The shared objConnection is opened on demand by the grid loader and closed at the end of the
' parser, which also reports and zeroes the insertion counters.
Imports System.Threading
Imports System.IO
Imports System.Linq
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Xml
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Threading.Thread

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form



#Region "TAB 4  -  INVIO e VISUALIZZA XML e PDF"

    ''' <summary>
    ''' Builds one filter string that is appended after "WHERE 1" in two queries: a count, then the
    ''' row read. The count drives the fill loop, so both queries must use the same clause.
    ''' </summary>
    Private Sub RiempiDaXML()
        Dim ClausolaParametri As String = ""
        Dim comando As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim q As String

        Dim totale As Integer
        Dim command As OleDbCommand
        Dim myReaderPDF As OleDbDataReader

        ' RadioButton19 applies no date limit; " AND 1 " keeps the clause well formed.
        If RadioButton19.Checked = True Then
            ClausolaParametri = ClausolaParametri & " AND 1 "
        ElseIf RadioButton18.Checked = True Then
            ' Selects a whole year: with NumericUpDown5 at 2023 this gives
            ' DataOperazione>#31/12/2022# AND DataOperazione<#01/01/2024#.
            ClausolaParametri = ClausolaParametri & " AND (DataOperazione>#31/12/" & NumericUpDown5.Value - 1 & "# AND DataOperazione<#01/01/" & NumericUpDown5.Value + 1 & "#) "
        Else
            ' Builds the literal as month/day/year, so 5 March 2024 becomes "3/5/2024".
            Dim Datapittura As String = DateTimePicker5.Value.Month & "/" & DateTimePicker5.Value.Day & "/" & DateTimePicker5.Value.Year
            ClausolaParametri = ClausolaParametri & " AND DataOperazione=#" & Datapittura & "# "
        End If

        ' Each unchecked box excludes one Operazione code (I, V, C, R); with all four unchecked,
        ' no operation passes.
        If CheckBox12.Checked = False Then
            ClausolaParametri = ClausolaParametri & " AND Operazione<>'I'"
        End If
        If CheckBox13.Checked = False Then
            ClausolaParametri = ClausolaParametri & " AND Operazione<>'V'"
        End If
        If CheckBox15.Checked = False Then
            ClausolaParametri = ClausolaParametri & " AND Operazione<>'C'"
        End If
        If CheckBox16.Checked = False Then
            ClausolaParametri = ClausolaParametri & " AND Operazione<>'R'"
        End If

        ' Clears the grid and both preview boxes so no row or text from the previous search stays
        ' visible.
        DataGridView4.Rows.Clear()
        TextBox49.Text = ""
        TextBox48.Text = ""
        ' Opens the shared connection only when it is closed and leaves it open afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

REM DETERMINO QUANTI DOCUMENTI CI SONO DA MOSTRARE
        totale = 0
        ' Counts first because the fill loop below calls Read exactly totale times without
        ' checking its return value.
        q = "SELECT count(*) FROM InvioDaXML WHERE 1 " & ClausolaParametri
        comando = New OleDbCommand(q, objConnection)
        myReader = comando.ExecuteReader
        myReader.Read()
        totale = myReader(0)
        myReader.Close()

        ' When nothing matches, the second query is skipped and the message reports 0.
        If totale > 0 Then

REM CARICO LA LISTA DEI DOCUMENTI DA MOSTRARE
            q = "SELECT * FROM InvioDaXML WHERE 1 " & ClausolaParametri & " ORDER BY ID DESC"
            command = New OleDbCommand(q, objConnection)
            myReaderPDF = command.ExecuteReader

            ' Row n of the grid matches the n-th record, newest first (ORDER BY ID DESC).
            For n = 0 To totale - 1


REM riempie DataGridView
                myReaderPDF.Read()

                ' Adds one row, which the Item(column, n) assignments below then fill.
                DataGridView4.Rows.Add(1)
                ' Column map: grid 0 = field 0, 1 = field 3, 2 = field 1, 3 = field 4, 4 = field 2
                ' (the XML text used on click), 5 = field 5 (status text).
                DataGridView4.Item(0, n).Value = myReaderPDF(0)
                ' Keeps the first 10 characters of field 3's text form; "05/03/2024 00:00:00"
                ' shows as "05/03/2024". A shorter value throws.
                DataGridView4.Item(1, n).Value = myReaderPDF(3).ToString.Substring(0, 10)
                DataGridView4.Item(2, n).Value = myReaderPDF(1)
                DataGridView4.Item(3, n).Value = myReaderPDF(4)
                DataGridView4.Item(4, n).Value = myReaderPDF(2)
                DataGridView4.Item(5, n).Value = myReaderPDF(5)

                ' Status colour order: E or S gives red first, then W blue, then D orange, else
                ' green. For example, "WD" is blue because W is tested before D.
                If myReaderPDF(5).ToString.Contains("E") Or myReaderPDF(5).ToString.Contains("S") Then
                    DataGridView4.Item(5, n).Style.ForeColor = System.Drawing.Color.Red()
                Else
                    If myReaderPDF(5).ToString.Contains("W") Then
                        DataGridView4.Item(5, n).Style.ForeColor = System.Drawing.Color.Blue()
                    Else
                        If myReaderPDF(5).ToString.Contains("D") Then
                            DataGridView4.Item(5, n).Style.ForeColor = System.Drawing.Color.Orange()
                        Else
                            DataGridView4.Item(5, n).Style.ForeColor = System.Drawing.Color.Green()
                        End If

                    End If
                End If
            Next

            ' Closes the reader so the connection can run other commands.
            myReaderPDF.Close()


        End If

        MsgBox("Documenti trovati : " & DataGridView4.RowCount, MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Column 4 holds the record's XML. It is shown raw in TextBox49 and then rebuilt as a receipt
    ''' in TextBox48. The row comes from CurrentRow, not from e.RowIndex.
    ''' </summary>
    Private Sub DataGridView4_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        MostraXMLdaElenco(DataGridView4.Item(4, DataGridView4.CurrentRow.Index).Value)
        ' Only the receipt rebuild is guarded. Any failure there, such as a missing tag or a bad
        ' amount, leaves a fixed notice in TextBox48.
        Try
            MostraScontrinoDaElenco(DataGridView4.Item(4, DataGridView4.CurrentRow.Index).Value)
        Catch ex As Exception
            TextBox48.Text = "Documento Valido ma non riproducibile..."
        End Try

        ' Copies the status text of the row into TextBox60.
        TextBox60.Text = DataGridView4.Item(5, DataGridView4.CurrentRow.Index).Value

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub MostraXMLdaElenco(ByVal testo As Object)
        TextBox49.Text = testo
    End Sub

    ''' <summary>
    ''' Builds a text receipt with header lines from the form's company fields, the decrypted
    ''' customer fiscal code, one line per expense item, a total, a date and a numbering footer. It
    ''' works through the helpers RecuperoStringa, DECrittografa, ContaRigheScontrino,
    ''' RicavaTipoSpesa, RicavaCostoSpesa and ControlloDecimali.
    ''' </summary>
    Private Sub MostraScontrinoDaElenco(ByVal testo As Object)

        Dim DatadaXML As String

        Dim Totale As Double = 0
        Dim Scontrino As String = ""
        Dim importo As String = ""
        Dim Clausola As String = ""
        ' Larghezza is half the receipt width; each header line is centred on that column.
        Dim Larghezza As Integer = 22
        Dim SpazioCard As Integer

        Dim NomeRiga As Integer


        TextBox48.Text = ""

        Scontrino = vbCrLf
        REM RAGIONE SOCIALE
        SpazioCard = RagSociale.Length
        ' Leading spaces = 22 − length/2, rounded to Integer. A 15-character name gives 22 − 7.5 =
        ' 14.5, which rounds to 14 spaces. Text longer than 44 characters gives a negative count,
        ' and the loop adds nothing.
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & RagSociale & vbCrLf
        REM INDIRIZZO CIVICO
        SpazioCard = (Indirizzo & " N°" & Nciv).Length
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & Indirizzo & " N°" & Nciv & vbCrLf
        REM CAP COMUNE PROVINCIA
        SpazioCard = (CAP & " " & Comune & " " & Provincia).Length
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & CAP & " " & Comune & " " & Provincia & vbCrLf
        REM PARTITA IVA
        SpazioCard = ("P.IVA " & PivaP).Length
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & "P.IVA " & PivaP & vbCrLf
        REM CODICE FISCALE DITTA
        SpazioCard = ("C.F. " & CodFiscP).Length
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & "C.F. " & CodFiscP & vbCrLf
        REM TELEFONO
        SpazioCard = ("Telefono " & Telefono).Length
        NomeRiga = Larghezza - SpazioCard / 2
        For n = 0 To NomeRiga - 1
            Scontrino = Scontrino & " "
        Next
        Scontrino = Scontrino & "Telefono " & Telefono & vbCrLf
        ' The registry line is added only when TipologiaAttività is exactly "Ottico".
        If TipologiaAttività = "Ottico" Then
            REM CODICE ITCA
            SpazioCard = ("Reg. Min. San. ITCA-" & RegMinSanITCA).Length
            NomeRiga = Larghezza - SpazioCard / 2
            For n = 0 To NomeRiga - 1
                Scontrino = Scontrino & " "
            Next
            Scontrino = Scontrino & "Reg. Min. San. ITCA-" & RegMinSanITCA & vbCrLf
        End If
        Scontrino = Scontrino & vbCrLf
        REM C.F. CLIENTE
        DatadaXML = DECrittografa(RecuperoStringa(testo, "<cfCittadino>", "</cfCittadino>"))
        Scontrino = Scontrino & "-------------------------------------------" & vbCrLf
        Scontrino = Scontrino & "          C. F. " & DatadaXML & vbCrLf
        Scontrino = Scontrino & "-------------------------------------------" & vbCrLf
        Scontrino = Scontrino & vbCrLf
        ' Header for the right-hand amount column.
        Scontrino = Scontrino & "                                       EURO" & vbCrLf

        REM creo file temp e ci trasferisco il contenuto
        If File.Exists(Application.StartupPath & "\FileTempDaElenco.xml") Then
            File.Delete(Application.StartupPath & "\FileTempDaElenco.xml")
        End If
        File.AppendAllText(Application.StartupPath & "\FileTempDaElenco.xml", testo)

        ' The item helpers read the XML from this temp file by path, and each item is addressed by
        ' its zero-based index n.
        Dim totaleRigheScontrino As Integer = ContaRigheScontrino(Application.StartupPath & "\FileTempDaElenco.xml")

        For n = 0 To totaleRigheScontrino - 1
            Scontrino = Scontrino & " Q.tà 1      Tipo Spesa (" & RicavaTipoSpesa(Application.StartupPath & "\FileTempDaElenco.xml", n) & ")" & vbCrLf
            ' Pads amounts to 7 characters so they right-align. "12.50" (length 5) gets two spaces
            ' and "1234.50" (length 7) gets none. Lengths outside 4–7 keep whatever importo held
            ' from the previous item.
            Select Case RicavaCostoSpesa(Application.StartupPath & "\FileTempDaElenco.xml", n).Length
                Case 7
                    importo = ""
                Case 6
                    importo = " "
                Case 5
                    importo = "  "
                Case 4
                    importo = "   "
            End Select
            Scontrino = Scontrino & " Articolo " & n + 1 & "          €" & importo & RicavaCostoSpesa(Application.StartupPath & "\FileTempDaElenco.xml", n) & vbCrLf
            ' Replaces the dot with a comma and multiplies by 1 to force a numeric conversion.
            ' Under a culture with a comma decimal separator, "12.50" becomes 12.5.
            Totale = Totale + RicavaCostoSpesa(Application.StartupPath & "\FileTempDaElenco.xml", n).Replace(".", ",") * 1
        Next

        Scontrino = Scontrino & "-------------------------------------------" & vbCrLf
        ' Padding uses the length of ControlloDecimali(Totale), while the printed figure uses the
        ' value rounded to 2 decimals first.
        Select Case ControlloDecimali(Totale).ToString.Length
            Case 7
                importo = ""
            Case 6
                importo = " "
            Case 5
                importo = "  "
            Case 4
                importo = "   "
        End Select
        Scontrino = Scontrino & " Totale                            €" & importo & ControlloDecimali(Math.Round(Totale, 2)) & vbCrLf
        Scontrino = Scontrino & vbCrLf
        Scontrino = Scontrino & vbCrLf
        REM DATA
        Scontrino = Scontrino & " Data " & RecuperoStringa(testo.ToUpper, "<DATAEMISSIONE>", "</DATAEMISSIONE>") & vbCrLf
        Scontrino = Scontrino & vbCrLf

        ' Dispositivo "1" prints an invoice number. Any other value prints a receipt number, the
        ' register number and a closing greeting.
        If RecuperoStringa(testo.ToUpper, "<DISPOSITIVO>", "</DISPOSITIVO>") <> "1" Then
            Scontrino = Scontrino & " Scontrino n° " & RecuperoStringa(testo.ToUpper, "<NUMDOCUMENTO>", "</NUMDOCUMENTO>") & vbCrLf
            Scontrino = Scontrino & " Cassa : " & RecuperoStringa(testo.ToUpper, "<DISPOSITIVO>", "</DISPOSITIVO>") & vbCrLf
            Scontrino = Scontrino & vbCrLf
            Scontrino = Scontrino & "           Grazie e arrivederci"
        Else
            Scontrino = Scontrino & " Fattura n° " & RecuperoStringa(testo.ToUpper, "<NUMDOCUMENTO>", "</NUMDOCUMENTO>") & vbCrLf
        End If

        TextBox48.Text = Scontrino

    End Sub

#End Region

    ''' <summary>
    ''' Lets the user pick a register export file, sets the marker strings for the selected format
    ''' and extension, and validates the file with VerificaFile. A cancelled dialog clears FileName,
    ''' so File.Exists fails and TextBox50 is emptied.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        ' Resets the progress bar for a new load.
        ProgressBar1.Value = 0

        If RadioButton20.Checked = True Then
            ' RadioButton20 widens the dialog filter to all files; otherwise the filter already
            ' set on the dialog applies.
            OpenFileDialog3.Filter = "All Files (*.*)|*.*"
        End If

        If OpenFileDialog3.ShowDialog() <> DialogResult.OK Then OpenFileDialog3.FileName = ""

        If File.Exists(OpenFileDialog3.FileName) Then

            TextBox50.Text = OpenFileDialog3.FileName

            ' The format blocks run in order, and a later match overwrites an earlier one. For a
            ' .csv with RadioButton48, the block at 311 applies. If no block matches, the marker
            ' fields keep the values from the previous selection. The last four characters are
            ' compared in lower case, so ".TXT" matches.
            If (RadioButton37.Checked = True Or RadioButton32.Checked = True Or RadioButton40.Checked) And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                VerificaS01 = "t_fiscale"
                VerificaS02 = "N.SCONTR.FISCALE"
                VerificaS03 = ":"
                VerificaS04 = "TOTALE EURO"
                VerificaS05 = "CASSA"
                StringadiControllo = ":"
            End If
            If RadioButton48.Checked = True And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                VerificaS01 = "t_fiscale"
                VerificaS02 = "NUMERO SCONTRINO FISCALE"
                VerificaS03 = ":"
                VerificaS04 = "TOTALE EURO"
                VerificaS05 = "CASSA"
                StringadiControllo = ":"
            End If
            If RadioButton39.Checked = True And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                VerificaS01 = "                  EURO"
                VerificaS02 = "C.F."
                VerificaS03 = ":"
                VerificaS04 = "N.SCONTR.FISCALE"
                VerificaS05 = "TOTALE EURO"
                StringadiControllo = "TOTALE EURO"
            End If
            If RadioButton15.Checked = True And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                VerificaS01 = "dataEmissione"
                VerificaS02 = "dispositivo"
                VerificaS03 = "numDocumento"
                VerificaS04 = "cfCittadino"
                VerificaS05 = "importo"
                StringadiControllo = "importo"
            End If
            If (RadioButton32.Checked Or RadioButton40.Checked Or RadioButton48.Checked) And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".csv" Then
                VerificaS01 = "Matricola"
                VerificaS02 = "Descrizione"
                VerificaS03 = "Prezzo"
                VerificaS04 = "Num.Scontrino"
                VerificaS05 = "Data"
                StringadiControllo = ":"
            End If

            If RadioButton91.Checked = True And TextBox50.Text.Substring(TextBox50.Text.Length - 4, 4).ToLower = ".txt" Then
                VerificaS01 = "DOCUMENTO N."
                VerificaS02 = "C.F. CLIENTE"
                VerificaS03 = "DOCUMENTO COMMERCIALE"
                VerificaS04 = "TOTALE COMPLESSIVO"
                VerificaS05 = "PAGAMENTO ELETTRONICO"
                StringadiControllo = "DOCUMENTO COMMERCIALE"
            End If

            ' On failure TextBox50 is cleared, so later steps find no file path.
            If VerificaFile(TextBox50.Text) = False Then
                MsgBox("File non conforme al formato." & vbCrLf & "Contattare l'assistenza al 300.12.34.567", MsgBoxStyle.Exclamation)
                TextBox50.Text = ""
            Else
                MsgBox("File conforme al formato.", MsgBoxStyle.Information)
            End If
        Else

            TextBox50.Text = ""

        End If

    End Sub

#Region "MODULO CARICO DATI MEDIANTE INSERIMENTO FILE PER CASSE ESTERNE"

    ''' <summary>
    ''' Reads the whole file and returns False at the first missing marker. Checks are cumulative:
    ''' CheckBox18 is tested regardless of the radio buttons, and several blocks can run. The
    ''' generic VerificaS check applies only when none of the specific options is set. Any
    ''' exception, such as a read error, is shown and returns False.
    ''' </summary>
    Private Function VerificaFile(ByVal Percorso As String) As Boolean

        Dim testoFile As String

        Try

            testoFile = File.ReadAllText(Percorso)


        ' The XML option requires all four element names somewhere in the text.
        If CheckBox18.Checked = True Then
            REM VERIFICA FILE XML 
            If testoFile.Contains("NumeroDocumento") = False Then Return False
            If testoFile.Contains("DataDocumento") = False Then Return False
            If testoFile.Contains("CodiceFiscale") = False Then Return False
            If testoFile.Contains("Importo") = False Then Return False

        End If
        ' For RadioButton49 each marker is accepted either as written or with its spaces removed,
        ' so "TOTALE EURO" also matches "TOTALEEURO".
        If RadioButton49.Checked = True Then
            REM VERIFICA BALANCE
            If testoFile.Contains(VerificaS01) = False And testoFile.Contains(VerificaS01.Replace(" ", "")) = False Then Return False
            If testoFile.Contains(VerificaS02) = False And testoFile.Contains(VerificaS02.Replace(" ", "")) = False Then Return False
            If testoFile.Contains(VerificaS03) = False And testoFile.Contains(VerificaS03.Replace(" ", "")) = False Then Return False
            If testoFile.Contains(VerificaS04) = False And testoFile.Contains(VerificaS04.Replace(" ", "")) = False Then Return False
            If testoFile.Contains(VerificaS05) = False And testoFile.Contains(VerificaS05.Replace(" ", "")) = False Then Return False
        End If
        If RadioButton21.Checked = True Then

            REM VERIFICA 700 STAR CHECKOUT
            If testoFile.Contains("MATR.") Then
                a700SD = True
                If testoFile.Contains("MATR.") = False Then Return False
                If testoFile.Contains("                  EURO") = False Then Return False
                If testoFile.Contains("C.F.") = False Then Return False
                If testoFile.Contains("TOTALE EURO") = False Then Return False
                If testoFile.Contains("N.SCONTR.FISC") = False Then Return False

            Else
                a700SD = False

                REM VERIFICA SD
                If testoFile.Contains(VerificaS01) = False Then Return False
                If testoFile.Contains(VerificaS02) = False Then Return False
                If testoFile.Contains(VerificaS03) = False Then Return False
                If testoFile.Contains(VerificaS04) = False Then Return False
                If testoFile.Contains(VerificaS05) = False Then Return False

            End If

        End If

        If RadioButton51.Checked = True Then
            REM VERIFICA FOXY O 7000p
            If testoFile.Contains("FATTURA") Then ' È FOXY
                O7000p = True
                If testoFile.Contains("TOTALE lmn") = False Then Return False

                If testoFile.Contains(" R") = False Then Return False
                If testoFile.Contains("FATTURA N.") = False Then Return False

                If testoFile.Contains("                            EURO") = False Then Return False

                If testoFile.Contains("C.FISC.") = False Then Return False

            Else
                O7000p = False

                REM VERIFICO 7000p
                If testoFile.Contains(VerificaS01) = False Then Return False
                If testoFile.Contains(VerificaS02) = False Then Return False
                If testoFile.Contains(VerificaS03) = False Then Return False
                If testoFile.Contains(VerificaS04) = False Then Return False
                If testoFile.Contains(VerificaS05) = False Then Return False
            End If

        End If

        If RadioButton57.Checked = True Then
            REM VERIFICA KYNYX O JAZZ
            If testoFile.Replace(testoFile(1), "").Contains(VerificaS01) = False Then Return False
            If testoFile.Replace(testoFile(1), "").Contains(VerificaS02) = False Then Return False
            If testoFile.Replace(testoFile(1), "").Contains(VerificaS03) = False Then Return False
            If testoFile.Replace(testoFile(1), "").Contains(VerificaS04) = False Then Return False
            If testoFile.Replace(testoFile(1), "").Contains(VerificaS05) = False Then Return False
        End If

        'verifiche per le opzioni :
        If CheckBox18.Checked = False And RadioButton49.Checked = False And RadioButton21.Checked = False And RadioButton51.Checked = False And RadioButton57.Checked = False Then
            If testoFile.Contains(VerificaS01) = False Then Return False
            If testoFile.Contains(VerificaS02) = False Then Return False
            If testoFile.Contains(VerificaS03) = False Then Return False
            If testoFile.Contains(VerificaS04) = False Then Return False
            If testoFile.Contains(VerificaS05) = False Then Return False
        End If

        Return True

        Catch ex As Exception

            ' Shows the full exception text, including the stack trace.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' A two-state line parser. With Prtglb "NO" it waits for a line containing "EURO". With "SI"
    ''' it collects four fields from fixed positions. When all four are known it inserts the
    ''' receipt, resets the fields and waits for the next "EURO" line.
    ''' </summary>
    Private Sub CaricaFileDaSmartyEPM(ByVal file As String)
        Dim RigaLetta1 As Integer = 0
        Dim CodFiscSGnrl As String
        Dim NumScontrSGnrl As String
        Dim DataScontrSGnrl As Date
        Dim Prtglb As String = "NO"
        CodFiscSGnrl = ""
        NumScontrSGnrl = ""
        DataScontrSGnrl = Date.Today
        Dim NumInputPrtg As String = ""
        Dim ImportoSGnrl As String = ""
        Dim RDC As New System.IO.StreamReader(file)
        Dim rigaletta As String
        rigaletta = ""

        Try
        ' ReadLine returns Nothing at end of file; the null check keeps the last pass from
        ' touching a missing line.
        Do
            rigaletta = RDC.ReadLine()
            If rigaletta IsNot Nothing Then


                RigaLetta1 = RigaLetta1 + 1

                If Prtglb = "SI" Then
                    'analizzo le parti dello scontrino

                    If rigaletta.Contains("TOTALE EURO") Then
                        ' Amount = the line without "TOTALE EURO" and without any spaces, so
                        ' "TOTALE EURO      12,50" gives "12,50".
                        ImportoSGnrl = rigaletta.Replace("TOTALE EURO", "").Replace(" ", "")
                    End If

                    If rigaletta.Contains("-") = True And rigaletta.Contains("SC.N.") = True Then
                        ' Fixed columns: characters 20–23 hold the number and 0–7 the date,
                        ' converted implicitly to Date. The line needs at least 24 characters or
                        ' Substring throws.
                        NumScontrSGnrl = rigaletta.Substring(20, 4)
                        DataScontrSGnrl = rigaletta.Substring(0, 8)
                    End If

                    ' The fiscal code is the 16 characters starting at position 8.
                    If rigaletta.Contains("C.F.") = True Then CodFiscSGnrl = rigaletta.Substring(8, 16)

                    ' The input number is the 3 characters starting at position 13.
                    If rigaletta.Contains("     SM ") = True Then NumInputPrtg = rigaletta.Substring(13, 3)


                    ' Tested before the insert check on the same line. If the other three fields
                    ' are known and the fiscal code is still empty, the receipt is dropped, so the
                    ' C.F. line must come before the last of the other three.
                    If NumInputPrtg <> "" And NumScontrSGnrl <> "" And ImportoSGnrl <> "" And CodFiscSGnrl = "" Then

                        'scontrino senza codice fiscale: non va inserito
                        CodFiscSGnrl = ""
                        NumScontrSGnrl = ""
                        NumInputPrtg = ""
                        ImportoSGnrl = ""
                        Prtglb = "NO"
                    End If


                    ' All four fields present: insert, then reset so the next receipt starts from
                    ' empty fields.
                    If NumScontrSGnrl <> "" And CodFiscSGnrl <> "" And NumInputPrtg <> "" And ImportoSGnrl <> "" Then
                        InserisciScontrinodaFile(CodFiscSGnrl, NumScontrSGnrl, NumInputPrtg, ImportoSGnrl, DataScontrSGnrl)
                        CodFiscSGnrl = ""
                        NumScontrSGnrl = ""
                        NumInputPrtg = ""
                        ImportoSGnrl = ""
                        Prtglb = "NO"
                    End If

                Else

                    ' Only in the waiting state does a line containing "EURO" start collection for
                    ' a receipt.
                    If rigaletta.Contains("EURO") = True Then
                        Prtglb = "SI"
                    End If


                End If
            End If
        Loop Until rigaletta Is Nothing

        Finally
        ' Closes the reader even when parsing throws; the exception still propagates.
        RDC.Close()
        End Try

        ' Closes the shared connection if it is open, so the next grid load reopens it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ContatoreCassaTotale = ProgressBar1.Maximum

        ' Reports the three counters, then zeroes them along with ContatoreCassaTotale so the next
        ' load starts from zero, and stops Timer3.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da Smarty EPM : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub

#End Region


End Class
