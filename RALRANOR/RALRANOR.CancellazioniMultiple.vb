' Builds and shows cancellation records for a till, fills a grid of pending cancellations from a
' database, imports receipts from a till journal text file, prints two picture boxes, and merges
' lists of files into one. RiempiCancellazioni fills DataGridView6, and
' MostraXMLRCHperCancellazioneMultiplo reads columns 1 to 5 of one of its rows back out, so it
' needs that grid filled first. The database code shares objConnection: each routine opens it only
' when it is closed and closes it again at the end. RiempiElencoFile lists files in DataGridView5
' and sets ProgressBar3's maximum, and GeneraFileUnico then reads every listed path and advances
' that bar once per row.
Imports CodiceFiscale
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO.Compression
Imports System.Xml
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the XML for one row iiLista of DataGridView6 and puts it in both TestoXML and
    ''' TextBox53. Column 2 must be text that CDate can parse. The placeholder rows from
    ''' RiempiCancellazioni carry "01/01/1900", so they parse as well.
    ''' </summary>
    Private Sub MostraXMLRCHperCancellazioneMultiplo(ByVal iiLista As Integer)
        Dim dataRR As Date
        Dim giornoRR As String = ""
        Dim meseRR As String = ""
        Dim dispositivoRR As String
        Dim numdocumentoRR As String
        Dim tt As String = ""

        giornoRR = ""
        meseRR = ""
        TextBox53.Text = ""
        ' tt is a tab character. The number of tt before a tag sets that tag's nesting depth in
        ' the output.
        tt = Chr(9)
        TestoXML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>" & vbNewLine
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=" & Chr(34) & "730_precompilata.xsd" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & ">" & vbNewLine
        TestoXML = TestoXML & tt & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbNewLine
        TestoXML = TestoXML & tt & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbNewLine
        TestoXML = TestoXML & tt & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbNewLine
        TestoXML = TestoXML & tt & "<proprietario>" & vbNewLine
        ' The region, ASL and SSA codes are written only when Struttura is 1. Any other value
        ' leaves proprietario holding just cfProprietario.
        If Struttura = 1 Then
            TestoXML = TestoXML & tt & tt & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbNewLine
            TestoXML = TestoXML & tt & tt & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbNewLine
            TestoXML = TestoXML & tt & tt & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbNewLine
        End If
        TestoXML = TestoXML & tt & tt & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbNewLine
        TestoXML = TestoXML & tt & "</proprietario>" & vbNewLine
        TestoXML = TestoXML & tt & "<documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & tt & tt & "<idSpesa>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & "<pIva>" & PivaP & "</pIva>" & vbNewLine
        'data
        dataRR = CDate(Me.DataGridView6.Item(2, iiLista).Value)
        'dispositivo
        dispositivoRR = DataGridView6.Item(4, iiLista).Value
        'numdocumento
        numdocumentoRR = DataGridView6.Item(3, iiLista).Value
        ' Pads single-digit months and days with a leading zero, so 5 March 2021 becomes
        ' "2021-03-05". The year is written unpadded.
        If dataRR.Month < 10 Then
            meseRR = "0"
        Else
            meseRR = ""
        End If
        If dataRR.Day < 10 Then
            giornoRR = "0"
        Else
            giornoRR = ""
        End If
        TestoXML = TestoXML & tt & tt & tt & "<dataEmissione>" & dataRR.Year & "-" & meseRR & dataRR.Month & "-" & giornoRR & dataRR.Day & "</dataEmissione>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & "<numDocumentoFiscale>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & tt & "<dispositivo>" & dispositivoRR & "</dispositivo>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & tt & "<numDocumento>" & numdocumentoRR & "</numDocumento>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & "</numDocumentoFiscale>" & vbNewLine
        TestoXML = TestoXML & tt & tt & "</idSpesa>" & vbNewLine
        ' The same grid date is used as both dataEmissione and dataPagamento.
        TestoXML = TestoXML & tt & tt & "<dataPagamento>" & dataRR.Year & "-" & meseRR & dataRR.Month & "-" & giornoRR & dataRR.Day & "</dataPagamento>" & vbNewLine
        ' flagOperazione is fixed to C for every record this method builds.
        TestoXML = TestoXML & tt & tt & "<flagOperazione>C</flagOperazione>" & vbNewLine
        TestoXML = TestoXML & tt & tt & "<cfCittadino>" & Crittografa(Me.DataGridView6.Item(1, iiLista).Value) & "</cfCittadino>" & vbNewLine
        TestoXML = TestoXML & tt & tt & "<voceSpesa>" & vbNewLine
        TestoXML = TestoXML & tt & tt & tt & "<tipoSpesa>" & TipoSpesaTipologia & "</tipoSpesa>" & vbNewLine
        ' The amount goes through ControlloDecimali, and then any comma becomes a dot, so "12,50"
        ' is written as "12.50".
        TestoXML = TestoXML & tt & tt & tt & "<importo>" & ControlloDecimali(Me.DataGridView6.Item(5, iiLista).Value).ToString.Replace(",", ".") & "</importo>" & vbNewLine
        TestoXML = TestoXML & tt & tt & "</voceSpesa>" & vbNewLine
        TestoXML = TestoXML & tt & "</documentoSpesa>" & vbNewLine
        TestoXML = TestoXML & "</precompilata>"
        TextBox53.Text = TestoXML
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView6 from every CANCELLAZIONE row whose Cassa equals TabCassa. Each row's
    ''' ID is looked up in the table named by TabCassa. When the ID is found, the row shows the
    ''' receipt data in dark violet. When it is not found, a dark red placeholder shows the protocol
    ''' number instead. Selezionabile stays 0 while the grid is rebuilt and is set to 1 only at the
    ''' end.
    ''' </summary>
    Private Sub RiempiCancellazioni()
        Selezionabile = 0
        DataGridView6.Rows.Clear()

        Dim cmdTotali As OleDbCommand
        Dim i As Integer = 0
        Dim rowTot As Integer
        ' The connection is opened only if it is closed, and it is closed at the end if it is
        ' open. It is therefore left closed even when the caller had it open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim rdrTOT As OleDbDataReader
        ' TabCassa is used twice: here as the parameter value for the Cassa column, and below as
        ' the table name concatenated into the SQL.
        Dim SelectTotali = "SELECT Count(*) FROM CANCELLAZIONE WHERE Cassa=?"


        cmdTotali = New OleDbCommand(SelectTotali, objConnection)
        cmdTotali.Parameters.AddWithValue("?", TabCassa)

        rdrTOT = cmdTotali.ExecuteReader()
        rdrTOT.Read()
        rowTot = rdrTOT(0)


        rdrTOT.Close()
        ' When the count is zero, the grid stays empty and no reader is opened.
        If rowTot > 0 Then

            SelectTotali = "SELECT * FROM CANCELLAZIONE WHERE Cassa=?"
            Dim cmdTotali2 = New OleDbCommand(SelectTotali, objConnection)
            cmdTotali2.Parameters.AddWithValue("?", TabCassa)
            Dim rdrTOT2 = cmdTotali2.ExecuteReader()

            ' Loops over the earlier Count(*) rather than testing Read(), so the count and this
            ' reader must see the same rows. Each new row is reached as Rows(rw), the row just
            ' added, because the grid is cleared above.
            For rw As Integer = 0 To rowTot - 1

                ' Columns read from CANCELLAZIONE are 2 for ID, 3 for the protocol, 4 for the date
                ' text, 5 for grid column 8 and 6 for a status code.
                rdrTOT2.Read()
                i = rdrTOT2(2) 'ID
                ' i is an Integer, so the concatenated WHERE clause only ever holds digits.
                SelectTotali = "SELECT Count(*) FROM " & TabCassa & " WHERE ID=" & i

                Dim cmdTotali3 = New OleDbCommand(SelectTotali, objConnection)
                Dim rdrTOT3 = cmdTotali3.ExecuteReader()
                rdrTOT3.Read()
                Dim rowTot1 As Integer = rdrTOT3(0)

                rdrTOT3.Close()

                ' The count is checked first, so the Read on the full query below is known to land
                ' on a row.
                If rowTot1 > 0 Then
                    SelectTotali = "SELECT * FROM " & TabCassa & " WHERE ID=" & i
                    Dim cmdTotali4 As New OleDbCommand(SelectTotali, objConnection)
                    Dim rdrTOT4 As OleDbDataReader = cmdTotali4.ExecuteReader()
                    rdrTOT4.Read()
                    Me.DataGridView6.Rows.Add(1)
                    Me.DataGridView6.Rows(rw).DefaultCellStyle.ForeColor = Color.DarkViolet
                    Me.DataGridView6.Item(0, rw).Value = i
                    Me.DataGridView6.Item(1, rw).Value = rdrTOT4(1)
                    ' Substring(0, 10) keeps the first ten characters of the date's string form,
                    ' for example "05/03/2021 00:00:00" becomes "05/03/2021". A value shorter than
                    ' ten characters throws.
                    Me.DataGridView6.Item(2, rw).Value = rdrTOT4(4).ToString.Substring(0, 10)
                    Me.DataGridView6.Item(3, rw).Value = rdrTOT4(2)
                    Me.DataGridView6.Item(4, rw).Value = rdrTOT4(3)
                    ' Grid mapping: column 1 takes field 1, column 3 takes field 2, column 4 takes
                    ' field 3 and column 5 takes field 5 after ControlloDecimali. These are the
                    ' columns MostraXMLRCHperCancellazioneMultiplo reads back as fiscal code,
                    ' document number, device and amount.
                    Me.DataGridView6.Item(5, rw).Value = ControlloDecimali(rdrTOT4(5))
                    Me.DataGridView6.Item(6, rw).Value = "CANCELLAZIONE"
                    Me.DataGridView6.Item(6, rw).Style.ForeColor = Color.Red
                    Me.DataGridView6.Item(7, rw).Value = rdrTOT2(4).ToString.Substring(0, 10)
                    Me.DataGridView6.Item(8, rw).Value = rdrTOT2(5)
                    Me.DataGridView6.Item(9, rw).Value = rdrTOT2(6)
                    ' The status colour is decided by the first test that matches, in the order E
                    ' or S gives red, W gives blue, D gives orange, and anything else gives green.
                    ' So "WD" turns blue and "DS" turns red.
                    If rdrTOT2(6).ToString.Contains("E") Or rdrTOT2(6).ToString.Contains("S") Then
                        Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Red
                    Else
                        If rdrTOT2(6).ToString.Contains("W") Then
                            Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Blue
                        Else
                            If rdrTOT2(6).ToString.Contains("D") Then
                                Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Orange
                            Else
                                Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Green
                            End If
                        End If
                    End If
                    ' When column 8 is empty, the status text in column 9 is blanked, but the
                    ' colour set above stays on the cell.
                    If Me.DataGridView6.Item(8, rw).Value = "" Then
                        Me.DataGridView6.Item(9, rw).Value = ""
                    End If
                    rdrTOT4.Close()
                Else
                    ' Placeholder for an ID no longer present in the till table. It has fixed
                    ' values, a date of "01/01/1900" and an amount of "0,00", and column 0 is left
                    ' empty.
                    Me.DataGridView6.Rows.Add(1)
                    Me.DataGridView6.Rows(rw).DefaultCellStyle.ForeColor = Color.DarkRed
                    Me.DataGridView6.Item(1, rw).Value = "Protocollo Invio " & rdrTOT2(3)
                    Me.DataGridView6.Item(2, rw).Value = "01/01/1900"
                    Me.DataGridView6.Item(3, rw).Value = "---"
                    Me.DataGridView6.Item(4, rw).Value = "000"
                    Me.DataGridView6.Item(5, rw).Value = "0,00"
                    Me.DataGridView6.Item(6, rw).Value = "CANCELLAZIONE"
                    Me.DataGridView6.Item(6, rw).Style.ForeColor = Color.Red
                    Me.DataGridView6.Item(7, rw).Value = rdrTOT2(4).ToString.Substring(0, 10)
                    Me.DataGridView6.Item(8, rw).Value = rdrTOT2(5)
                    Me.DataGridView6.Item(9, rw).Value = rdrTOT2(6)
                    If rdrTOT2(6).ToString.Contains("E") Or rdrTOT2(6).ToString.Contains("S") Then
                        Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Red
                    Else
                        If rdrTOT2(6).ToString.Contains("W") Then
                            Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Blue
                        Else
                            If rdrTOT2(6).ToString.Contains("D") Then
                                Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Orange
                            Else
                                Me.DataGridView6.Item(9, rw).Style.ForeColor = Color.Green
                            End If
                        End If
                    End If
                End If
            Next
            rdrTOT2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Selezionabile = 1
    End Sub

    ''' <summary>
    ''' Clears DataGridView6. Checking CheckBox35 hides nine panels and buttons, and unchecking it
    ''' shows them again.
    ''' </summary>
    Private Sub CheckBox35_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox35.CheckedChanged
        DataGridView6.Rows.Clear()
        If CheckBox35.Checked = True Then
            Panel40.Visible = False
            Panel41.Visible = False
            Button52.Visible = False
            Panel17.Visible = False
            Panel18.Visible = False
            Panel19.Visible = False
            Panel33.Visible = False
            Button26.Visible = False
            Button64.Visible = False
        Else
            Panel40.Visible = True
            Panel41.Visible = True
            Button52.Visible = True
            Panel17.Visible = True
            Panel18.Visible = True
            Panel19.Visible = True
            Panel33.Visible = True
            Button26.Visible = True
            Button64.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Previews PictureBox55 through PrintDocument1. RadioButton55 chooses landscape or portrait,
    ''' and TextBox76 supplies the printer name when it is not empty.
    ''' </summary>
    Private Sub Button53_Click(sender As Object, e As EventArgs) Handles Button53.Click

        PrintPreviewDialog1 = New PrintPreviewDialog()
        If RadioButton55.Checked = True Then
            PrintDocument1.DefaultPageSettings.Landscape = True
        Else
            PrintDocument1.DefaultPageSettings.Landscape = False
        End If
        PrintPreviewDialog1.Document = PrintDocument1
        If TextBox76.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = TextBox76.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The result of ShowDialog is not checked, so TextBox76 receives whatever printer name
    ''' PrinterSettings holds after the dialog closes, whether it was confirmed or not.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As EventArgs) Handles Button54.Click
        PrintDialog1 = New PrintDialog()
        If TextBox76.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = TextBox76.Text
        End If
        PrintDialog1.ShowDialog()
        TextBox76.Text = PrintDialog1.PrinterSettings.PrinterName
    End Sub

    ''' <summary>
    ''' The image is stretched into a fixed rectangle in the page's default units: 1080 by 800
    ''' offset to (40, 10) for landscape, or 800 by 1100 at the origin for portrait. It prints as
    ''' one page because HasMorePages is never set.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If RadioButton55.Checked = True Then
            e.Graphics.DrawImage(PictureBox55.Image, 40, 10, 1080, 800)
        Else

            e.Graphics.DrawImage(PictureBox55.Image, 0, 0, 800, 1100)
        End If

    End Sub

    ''' <summary>
    ''' Previews PictureBox56 through PrintDocument2, using the same optional printer name from
    ''' TextBox76.
    ''' </summary>
    Private Sub Button55_Click(sender As Object, e As EventArgs) Handles Button55.Click
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintPreviewDialog1.Document = PrintDocument2
        If TextBox76.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = TextBox76.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Draws PictureBox56 into the same 800 by 1100 portrait rectangle used for PictureBox55.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        e.Graphics.DrawImage(PictureBox56.Image, 0, 0, 800, 1100)

    End Sub

    ''' <summary>
    ''' Each Leave handler in this group trims trailing spaces only. Leading spaces are kept.
    ''' </summary>
    Private Sub TextBox32_Leave(sender As Object, e As EventArgs) Handles TextBox32.Leave
        TextBox32.Text = TextBox32.Text.TrimEnd(" "c)
    End Sub

    Private Sub TextBox32_TextChanged(sender As Object, e As EventArgs) Handles TextBox32.TextChanged

    End Sub

    Private Sub TextBox31_Leave(sender As Object, e As EventArgs) Handles TextBox31.Leave
        TextBox31.Text = TextBox31.Text.TrimEnd(" "c)
    End Sub

    Private Sub TextBox31_TextChanged(sender As Object, e As EventArgs) Handles TextBox31.TextChanged

    End Sub

    Private Sub TextBox30_Leave(sender As Object, e As EventArgs) Handles TextBox30.Leave
        TextBox30.Text = TextBox30.Text.TrimEnd(" "c)
    End Sub

    Private Sub TextBox30_TextChanged(sender As Object, e As EventArgs) Handles TextBox30.TextChanged

    End Sub

    Private Sub TextBox26_Leave(sender As Object, e As EventArgs) Handles TextBox26.Leave
        TextBox26.Text = TextBox26.Text.TrimEnd(" "c)
    End Sub

    Private Sub TextBox26_TextChanged(sender As Object, e As EventArgs) Handles TextBox26.TextChanged

    End Sub

    Private Sub TextBox24_Leave(sender As Object, e As EventArgs) Handles TextBox24.Leave
        TextBox24.Text = TextBox24.Text.TrimEnd(" "c)
    End Sub

    Private Sub TextBox24_TextChanged(sender As Object, e As EventArgs) Handles TextBox24.TextChanged

    End Sub

    ''' <summary>
    ''' Reads the file twice. The first pass takes the device code from the first line containing
    ''' "MATR.", as the three characters starting at index 22. If that line is shorter than 25
    ''' characters it throws after the reader closes. If no such line exists, the device stays
    ''' empty, the check below never passes, and nothing is inserted. The second pass collects
    ''' receipt fields and passes each complete receipt to InserisciScontrinodaFile.
    ''' </summary>
    Private Sub CaricaFileDaNettuna600TXT(ByVal percorsofile As String)
        Dim conteggioriga As Integer = 0
        Dim segnala As String = "NO"
        Dim RigaLetta As String
        Dim LeggiData As Date
        Dim LeggiCFCasella As String
        Dim LeggiNScontrUnicoCasella As String
        Dim LeggiTotEuroCasella As String
        LeggiCFCasella = ""
        LeggiNScontrUnicoCasella = ""
        LeggiData = Date.Today
        LeggiTotEuroCasella = ""
        Dim LeggiDispositivoCasella As String
        Dim ReadMatrFile As StreamReader
        '1 - LEGGI LA MATRICOLA DEL DISPOSITIVO 
        ReadMatrFile = New StreamReader(percorsofile)
        Try
        Dim rigaletta1 As String
        rigaletta1 = ""
        LeggiDispositivoCasella = ""
        Do
            rigaletta1 = ReadMatrFile.ReadLine
            If rigaletta1 IsNot Nothing AndAlso rigaletta1.Contains("MATR.") Then
                LeggiDispositivoCasella = rigaletta1.Substring(22, 3)
                Exit Do
            End If
        Loop Until rigaletta1 Is Nothing
        Finally
        ReadMatrFile.Close()
        End Try

        '2 - INSERISCI GLI SCONTRINI IN CASSA TEMPORANEA
        ReadMatrFile = New StreamReader(percorsofile)
        Try


        RigaLetta = ""
        ' This works as a two-state scan. segnala is "NO" until a line containing the spaced
        ' "EURO" header appears. While it is "SI", the fields are gathered from later lines.
        Do
            RigaLetta = ReadMatrFile.ReadLine
            If RigaLetta IsNot Nothing Then
                'Aumento il contatore riga
                conteggioriga = conteggioriga + 1
                If segnala = "SI" Then
                    ' A header line met while still collecting throws away the fields of the
                    ' incomplete receipt and starts a new one.
                    If RigaLetta.Contains("                   EURO") Then
                        LeggiCFCasella = ""
                        LeggiNScontrUnicoCasella = ""

                        LeggiTotEuroCasella = ""
                        dataletta = 0
                    End If

                    ' Removes the label and all spaces, so "TOTALE EURO    12,50" becomes "12,50".
                    If RigaLetta.Contains("TOTALE EURO") Then LeggiTotEuroCasella = RigaLetta.Replace("TOTALE EURO", "").Replace(" ", "")
                    'data
                    If RigaLetta.Contains(":") And RigaLetta.Contains("-") Then
                        'metto in sicurezza per evitare errori di lettura
                        Try
                            LeggiData = CDate(RigaLetta.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If

                    ' The label and every space are removed, so "N.SCONTR.FISCALE  0012" becomes
                    ' "0012".
                    If RigaLetta.Contains("N.SCONTR.FISCALE") Then LeggiNScontrUnicoCasella = RigaLetta.Replace("N.SCONTR.FISCALE", "").Replace(" ", "")
                    'CF Cliente
                    If RigaLetta.Contains("C.F. ") Then LeggiCFCasella = RigaLetta.Replace("C.F.", "").Replace(" ", "")
                    ' All five conditions are checked on every line, so the fields can arrive in
                    ' any order. The insert fires on whichever line completes the set, then
                    ' everything resets and the scan waits for the next header.
                    If LeggiNScontrUnicoCasella <> "" And LeggiCFCasella <> "" And LeggiDispositivoCasella <> "" And LeggiTotEuroCasella <> "" And dataletta = 1 Then
                        InserisciScontrinodaFile(LeggiCFCasella, LeggiNScontrUnicoCasella, LeggiDispositivoCasella, LeggiTotEuroCasella, LeggiData)
                        LeggiCFCasella = ""
                        LeggiNScontrUnicoCasella = ""

                        LeggiTotEuroCasella = ""
                        segnala = "NO"
                        dataletta = 0
                    End If
                Else
                    ' The header line only switches segnala to "SI". Its own content is not parsed
                    ' as a field.
                    If RigaLetta.Contains("                   EURO") Then
                        segnala = "SI"
                    End If
                End If
            End If
        Loop Until RigaLetta Is Nothing
        Finally
        ReadMatrFile.Close()
        End Try
        ' The connection is closed here if InserisciScontrinodaFile left it open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' Reports the three counters and then resets them to zero, so the next import starts
        ' counting from zero.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Nettuna 600 : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()


    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, the selected path is cleared, Directory.Exists fails, and
    ''' TextBox77 is emptied. The list is rebuilt in either case.
    ''' </summary>
    Private Sub Button56_Click(sender As Object, e As EventArgs) Handles Button56.Click
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If Directory.Exists(FolderBrowserDialog2.SelectedPath) = True Then
            TextBox77.Text = FolderBrowserDialog2.SelectedPath
        Else
            TextBox77.Text = ""
        End If
        RiempiElencoFile()
    End Sub

    ''' <summary>
    ''' The extension comes from whichever of RadioButton43, 44, 45 or 58 is checked. If none is
    ''' checked, percfile is empty and no file matches. Files whose path contains "IFCS_File_UNICO("
    ''' are skipped, so merged output from GeneraFileUnico is never listed. NumericUpDown8 counts
    ''' the rows added and becomes ProgressBar3's maximum.
    ''' </summary>
    Private Sub RiempiElencoFile()
        DataGridView5.Rows.Clear()
        NumericUpDown8.Value = 0
        Dim percfile As String = ""
        If RadioButton43.Checked = True Then percfile = ".txt"
        If RadioButton44.Checked = True Then percfile = ".csv"
        If RadioButton45.Checked = True Then percfile = ".xls"
        If RadioButton58.Checked = True Then percfile = ".log"
        If TextBox77.Text <> "" Then
            'primo livello
            If RadioButton46.Checked = True Then
                Dim rootFiles As String()

                rootFiles = Directory.GetFiles(TextBox77.Text)

                For ii As Integer = 0 To rootFiles.Count - 1
                    ' Compares the last four characters in lower case, so "C:\Dati\a.TXT" matches
                    ' ".txt". The name column removes the folder prefix and the separator after
                    ' it, giving "a.txt". Column 0 holds the index in rootFiles, so it can skip
                    ' numbers.
                    If rootFiles(ii).Substring(rootFiles(ii).Length - 4, 4).ToLower = percfile And rootFiles(ii).Contains("IFCS_File_UNICO(") = False Then
                        DataGridView5.Rows.Add(1)
                        DataGridView5.Item(0, DataGridView5.Rows.Count - 1).Value = ii
                        DataGridView5.Item(1, DataGridView5.Rows.Count - 1).Value = rootFiles(ii).ToString.Replace(TextBox77.Text, "").Remove(0, 1)
                        DataGridView5.Item(2, DataGridView5.Rows.Count - 1).Value = rootFiles(ii).ToString
                        NumericUpDown8.Value = NumericUpDown8.Value + 1
                    End If
                Next
            Else
                'secondo livello
                Dim rootDirectory As String()
                Dim mioPercorso As String = ""
                ' Second level: only files inside the immediate subfolders are listed. Files
                ' directly in the chosen folder, and anything deeper, are not.
                rootDirectory = Directory.GetDirectories(TextBox77.Text)
                For ii As Integer = 0 To rootDirectory.Count - 1
                    mioPercorso = rootDirectory(ii)
                    Dim sottocartellafile As String()
                    sottocartellafile = Directory.GetFiles(mioPercorso)
                    For jj As Integer = 0 To sottocartellafile.Count - 1
                        If sottocartellafile(jj).Substring(sottocartellafile(jj).Length - 4, 4).ToLower = percfile And sottocartellafile(jj).Contains("IFCS_File_UNICO(") = False Then
                            DataGridView5.Rows.Add(1)
                            ' Column 0 takes jj, the index within that subfolder, so the same
                            ' number can repeat across subfolders.
                            DataGridView5.Item(0, DataGridView5.Rows.Count - 1).Value = jj
                            DataGridView5.Item(1, DataGridView5.Rows.Count - 1).Value = sottocartellafile(jj).ToString.Replace(TextBox77.Text, "").Remove(0, 1)
                            DataGridView5.Item(2, DataGridView5.Rows.Count - 1).Value = sottocartellafile(jj).ToString
                            NumericUpDown8.Value = NumericUpDown8.Value + 1
                        End If
                    Next
                Next
            End If
        End If
        ProgressBar3.Value = 0
        ProgressBar3.Maximum = CInt(NumericUpDown8.Value)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked, so
    ''' switching options rebuilds the list twice.
    ''' </summary>
    Private Sub RadioButton43_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton43.CheckedChanged
        RiempiElencoFile()
    End Sub

    Private Sub RadioButton44_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton44.CheckedChanged
        RiempiElencoFile()
    End Sub

    Private Sub RadioButton45_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton45.CheckedChanged
        RiempiElencoFile()
    End Sub

    Private Sub PictureBox58_Click(sender As Object, e As EventArgs) Handles PictureBox58.Click
        MsgBox("Nella cartella selezionata verrà generato un unico file che contiene tutti i file della lista", MsgBoxStyle.Information)
    End Sub

    Private Sub Button57_Click(sender As Object, e As EventArgs) Handles Button57.Click
        Cursor.Current = Cursors.WaitCursor
        GeneraFileUnico()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Concatenates the full text of every path in column 2 of DataGridView5, adding a newline
    ''' after each one. The result is written to the chosen folder as IFCS_File_UNICO(ext)_ followed
    ''' by a timestamp. ProgressBar3 advances once per row against the maximum set by
    ''' RiempiElencoFile. One extension button must be checked, because Remove(0, 1) on an empty
    ''' percfile throws.
    ''' </summary>
    Private Sub GeneraFileUnico()
        If TextBox77.Text = "" Then Exit Sub
        Dim testo As String = ""
        Dim fileunico As String
        Dim telaggiungo As String = ""
        ProgressBar3.Value = 0
        Dim percfile As String = ""
        If RadioButton43.Checked = True Then percfile = ".txt"
        If RadioButton44.Checked = True Then percfile = ".csv"
        If RadioButton45.Checked = True Then percfile = ".xls"
        If RadioButton58.Checked = True Then percfile = ".log"
        Dim giorno As String = ""
        Dim mese As String = ""
        Dim ora As String = ""
        Dim minuto As String = ""
        Dim secondo As String = ""

        ' Each date and time part is padded to two digits. For example, 7 May 2024 09:05:03 gives
        ' "20240507090503".
        If Date.Today.Month < 10 Then mese = "0"
        If Date.Today.Day < 10 Then giorno = "0"
        If Date.Now.Hour < 10 Then ora = "0"
        If Date.Now.Minute < 10 Then minuto = "0"
        If Date.Now.Second < 10 Then secondo = "0"
        fileunico = TextBox77.Text & "\IFCS_File_UNICO(" & percfile.Remove(0, 1) & ")_" & Date.Today.Year & mese & Date.Today.Month & giorno & Date.Today.Day & ora & Date.Now.Hour & minuto & Date.Now.Minute & secondo & Date.Now.Second & percfile

        For ii As Integer = 0 To DataGridView5.RowCount - 1
            telaggiungo = ""
            telaggiungo = System.IO.File.ReadAllText(DataGridView5.Item(2, ii).Value)
            testo = testo & telaggiungo & vbNewLine
            ProgressBar3.Value = ProgressBar3.Value + 1

        Next
        ' AppendAllText creates the file, or appends to it if a file with the same timestamped
        ' name already exists.
        System.IO.File.AppendAllText(fileunico, testo)
        MsgBox("File Creato!", MsgBoxStyle.Information)
        ProgressBar3.Value = 0
    End Sub

    Private Sub RadioButton47_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton47.CheckedChanged
        RiempiElencoFile()
    End Sub

    Private Sub RadioButton46_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton46.CheckedChanged
        RiempiElencoFile()
    End Sub

    Private Sub PictureBox59_Click(sender As Object, e As EventArgs) Handles PictureBox59.Click
        MsgBox("1) File di Primo Livello:" & vbNewLine & "Seleziona tutti i file all'interno della cartella selezionata." & vbNewLine & vbNewLine & "2) File di Secondo Livello:" & vbNewLine & "Seleziona tutti i file all'interno delle cartelle contenute nella cartella selezionata." & vbNewLine & "(Non seleziona i file contenuti direttamente nella cartella selezionata)", MsgBoxStyle.Information)
    End Sub

End Class
