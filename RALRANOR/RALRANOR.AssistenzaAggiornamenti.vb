Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.ServiceModel

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks for a newer remote-assistance package and fetches its executable when needed. It
    ''' reads the Connessione and StatoInternet flags right after calling ConnessioneInternet(), and
    ''' proceeds only when connected with one of the four accepted status codes. Every exception
    ''' inside the Try is swallowed, so a failed download or a bad number leaves the stored
    ''' assistance number unchanged.
    ''' </summary>
    Private Sub AssistenzaRemota()
        '-----Dichiaro l'OleDbconnection
        Dim ObjConnetionAS As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        'Controllo Stato Connessione----
        ConnessioneInternet()
        '---------------------------------
        If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then
            '------------------------------------------
            Dim UrlPacchetto As String
            ' The first line of this remote text file holds the latest assistance number. Lines
            ' are split on CRLF only, with empty entries dropped, so risultato(0) is the first
            ' non-empty line.
            UrlPacchetto = "http://www.vendor-downloads.example/public/Software/Assistenza.txt"
            Dim sr As System.Net.WebClient
            sr = New System.Net.WebClient
            Dim risultato() As String
            Try
                'Copio il contenuto del file in url
                Dim result As String
                ' The whole response is decoded as ASCII before splitting. Bytes above 127 become
                ' '?', which is harmless because only the leading number is used.
                result = Encoding.ASCII.GetString(sr.DownloadData(New Uri(UrlPacchetto)))
                'splitto i diversi rigi nell'array "risultato"
                risultato = result.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                ' The package is refreshed when the remote number is higher or when the helper
                ' executable is missing from the startup folder. For example, a local 4 and a
                ' remote "6" trigger the update. If the remote value is not numeric, Int throws
                ' and the Catch ends the procedure silently.
                If NumeroAssistenza < Int(risultato(0).ToString) Or System.IO.File.Exists(Application.StartupPath & "\TORVALIOAssistenza.exe") = False Then
                    'Registro il nuovo Numero di Assistenza
                    If ObjConnetionAS.State = ConnectionState.Closed Then
                        ObjConnetionAS.Open()
                    End If
                    ' The integer part of the remote number is written into the single row with
                    ' ID=0. The local number therefore catches up before the download starts, so
                    ' the next check will not repeat it unless the executable is missing.
                    Dim Stringam As Object = "UPDATE TABNumeroAssistenza SET NumeroAssistenza=" & Int(risultato(0).ToString) & " WHERE ID=0"
                    Dim RsCerca211 As New OleDbCommand(Stringam, ObjConnetionAS)
                    Dim RdCerca211 As OleDbDataAdapter
                    ' The UPDATE is run through ExecuteScalar, and its result is not used.
                    RdCerca211 = RsCerca211.ExecuteScalar
                    ' The local connection is closed right after the write. The Finally block
                    ' disposes it whether or not the write succeeded.
                    If ObjConnetionAS.State = ConnectionState.Open Then
                        ObjConnetionAS.Close()
                    End If
                    '----Scarico il programma per l'Assistenza Remota----
                    If BackgroundWorker10.IsBusy = False Then
                        ' RunWorkerAsync raises an exception if the worker is already running. The
                        ' IsBusy check lets a second call here pass without starting another
                        ' download.
                        Call BackgroundWorker10.RunWorkerAsync()
                    End If
                End If
            Catch ex As Exception
            Finally
                ObjConnetionAS.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so the download does not block the form. It writes the
    ''' helper executable into the startup folder, replacing any existing copy.
    ''' </summary>
    Private Sub BackgroundWorker10_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker10.DoWork
        Dim UrlPacchetto As String
        UrlPacchetto = "http://www.vendor-downloads.example/public/Software/TORVALIOAssistenza.exe"
        TCP02.DownloadFile(UrlPacchetto, Application.StartupPath & "\TORVALIOAssistenza.exe")
    End Sub
    ''' <summary>
    ''' Compares the installed version number with the first line of a remote version file and
    ''' offers to run the updater. RichiestaAGG acts as a busy flag: while it is 1, further calls
    ''' (from the Timer2 tick or from Button14) do nothing. This keeps a second prompt from opening
    ''' while the first one is still on screen.
    ''' </summary>
    Private Sub CercaAGG()
        If RichiestaAGG = 0 Then
            Dim UrlPacchetto As String
            UrlPacchetto = "http://www.vendor-downloads.example/public/Software/IFCSSTSIFCS/V.txt"
            Dim sr As System.Net.WebClient
            sr = New System.Net.WebClient
            Dim risultato() As String
            Try
                'Copio il contenuto del file in url
                Dim result As String
                ' Same download-and-split pattern as AssistenzaRemota. Any network, parse or
                ' formatting failure lands in the Catch, which clears the busy flag.
                result = Encoding.ASCII.GetString(sr.DownloadData(New Uri(UrlPacchetto)))
                'splitto i diversi rigi nell'array "risultato"
                risultato = result.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                ' Only a strictly higher remote number triggers the prompt. An equal or lower
                ' number leaves RichiestaAGG at 0 and does nothing.
                If NumeroV < Int(risultato(0).ToString) Then
                    RichiestaAGG = 1
                    ' Version text is built from digit positions of the number. For NumeroV =
                    ' 1021305, the text is "1021305". Substring(1,3) gives "021", and 6 + "021" is
                    ' added numerically to 27. Substring(4,1) gives "3" and Substring(5,2) gives
                    ' "05", so the result is "27.3.05". Numbers shorter than seven digits make
                    ' Substring throw, which the Catch handles.
                    If MsgBox("State utilizzando la versione " & 6 + NumeroV.ToString.Substring(1, 3) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & " " & vbCrLf & "E' disponibile l'aggiornamento alla versione " & 6 + risultato(0).Substring(1, 3) & "." & risultato(0).Substring(4, 1) & "." & risultato(0).Substring(5, 2) & " " & vbCrLf & "Si desidera aggiornare il software ora?", vbYesNo) = vbYes Then
                        ' The flag is cleared before AutoAGG runs, because AutoAGG closes the form
                        ' and does not return to reset it.
                        RichiestaAGG = 0
                        AutoAGG()
                    Else
                        ' When the user declines, the flag is also cleared, so the next timer tick
                        ' asks again.
                        RichiestaAGG = 0
                    End If
                End If
            Catch ex As Exception
                RichiestaAGG = 0
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Starts the external updater and closes this form so the updater can replace the program
    ''' files.
    ''' </summary>
    Private Sub AutoAGG()
        Dim myProcess
        Try
            'Start the process.                
            myProcess = Shell(Application.StartupPath & "/TORVALIOAggiornamentiRALRANOR.exe", vbNormalFocus, False)
        Catch ex As Exception
            ' If Shell fails, the same executable is started through Process.Start, with "open"
            ' passed as its argument string.
            Process.Start(Application.StartupPath & "/TORVALIOAggiornamentiRALRANOR.exe", "open")
        End Try
        ' Aggiorna is set before Close, so it already reads 1 while the form's closing events run.
        Aggiorna = 1
        Call Close()
    End Sub
    ''' <summary>
    ''' Refreshes the licence state under a wait cursor, confirms to the user, and then runs the
    ''' same update check as the 30-minute timer.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Me.Cursor = Cursors.WaitCursor
        ControlloLicenza()
        Me.Cursor = Cursors.Default
        MsgBox("Aggiornamnto Situazione Licenza Ultimato.", vbInformation)
        CercaAGG()
    End Sub
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Process.Start(LinkSoftware)
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.vendor-site.example'")
        End Try
    End Sub
    ''' <summary>
    ''' Cycles Button4's text colour White → Yellow → LightGreen → White, once per second. A colour
    ''' outside this set stops the cycle, which is why TabPage1_Leave resets it to White.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' TabPage1_Enter starts the timer with a 1 ms interval so the first colour change is
        ' immediate. Each tick then sets the interval back to one second.
        Timer1.Interval = 1000
        If Button4.ForeColor = Color.White Then
            Button4.ForeColor = Color.Yellow
        ElseIf Button4.ForeColor = Color.Yellow Then
            Button4.ForeColor = Color.LightGreen
        ElseIf Button4.ForeColor = Color.LightGreen Then
            Button4.ForeColor = Color.White
        End If
    End Sub
    Private Sub TabPage1_Enter(sender As Object, e As EventArgs) Handles TabPage1.Enter
        Timer1.Interval = 1
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Stopping the timer and restoring White means the next visit to the tab starts the cycle from
    ''' its first colour.
    ''' </summary>
    Private Sub TabPage1_Leave(sender As Object, e As EventArgs) Handles TabPage1.Leave
        Button4.ForeColor = Color.White
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Maps an outcome code to a readable status. The checks run in order and are not exclusive, so
    ''' the last matching rule wins. For example, "W12E" matches both "W" and "E" and ends as "NON
    ''' Accolto". Text that matches no rule, such as "123", leaves the previous status in place.
    ''' Contains is case-sensitive, so "Da Richiedere" matches none of the single-letter checks.
    ''' </summary>
    Private Sub TextBox34_TextChanged(sender As Object, e As EventArgs) Handles TextBox34.TextChanged
        If TextBox34.Text = "" Then
            TextBox35.Text = ""
        End If
        If TextBox34.Text = "000" Then
            TextBox35.Text = "Controllo Superato"
        End If
        If TextBox34.Text.Contains("W") Then
            TextBox35.Text = "Accolto con Segnalazione"
        End If
        If TextBox34.Text.Contains("E") Then
            TextBox35.Text = "NON Accolto"
        End If
        If TextBox34.Text.Contains("S") Then
            TextBox35.Text = "NON Accolto"
        End If
        If TextBox34.Text.Contains("Da Richiedere") Then
            TextBox35.Text = "Da Richiedere"
        End If
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        Try
            Process.Start(LinkSoftware)
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.vendor-site.example'")
        End Try
    End Sub

    ''' <summary>
    ''' The first tick uses the interval set on the control. Every later tick comes after 30 minutes
    ''' and repeats the update check.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Timer2.Interval = 1800000 '1800000=30 minuti
        CercaAGG()
    End Sub

    ''' <summary>
    ''' Stores the chosen compression program's path in TextBox43 and persists it through
    ''' SalvaProgZip. Nothing is saved if the dialog is cancelled or the file no longer exists.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs)
        If OpenFileDialog1.ShowDialog() = DialogResult.OK AndAlso System.IO.File.Exists(OpenFileDialog1.FileName) Then
            TextBox43.Text = OpenFileDialog1.FileName
            Call SalvaProgZip()
            MsgBox("Impostazione Memorizzata", vbInformation)
        End If
    End Sub
    ''' <summary>
    ''' Appends a new row rather than updating one. CaricaProgZip reads the row with the highest ID,
    ''' so the most recent choice is the one used. The shared objConnection is opened only if
    ''' closed, and it is closed again afterwards.
    ''' </summary>
    Private Sub SalvaProgZip()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        '-----------Aggiorno su Datebase-----------
        Dim RsCerca211 As String = "INSERT INTO TabZipXP (PercorsoProgrammaZIP) VALUES (?)"
        Dim RsCerca2 As New OleDbCommand(RsCerca211, objConnection)
        ' The path is bound as an OleDb positional parameter, so quotes or other special
        ' characters in it do not alter the SQL.
        RsCerca2.Parameters.AddWithValue("@PercorsoProgrammaZIP", TextBox43.Text)
        Dim RdCerca2 As OleDbDataAdapter
        RdCerca2 = RsCerca2.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads the most recently saved compression program path into TextBox43. If the table is
    ''' empty, it shows the notice that Windows XP needs one selected.
    ''' </summary>
    Private Sub CaricaProgZip()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim NumeroRecord As Integer
        Dim Stringa2 As String = "SELECT count(*) FROM TabZipXP"
        Dim RS2 As New OleDbCommand(Stringa2, objConnection)
        Dim RD2 As OleDbDataReader = RS2.ExecuteReader
        RD2.Read()
        ' Counting first avoids calling Read on an empty result set, where the RD(1) read below
        ' would fail.
        NumeroRecord = RD2(0)
        RD2.Close()
        If NumeroRecord > 0 Then
            Stringa2 = "SELECT * FROM TabZipXP ORDER BY ID Desc"
            Dim RS As New OleDbCommand(Stringa2, objConnection)
            Dim RD As OleDbDataReader = RS.ExecuteReader
            RD.Read()
            ' Column index 1 is read as the stored path, which assumes that column follows ID in
            ' TabZipXP.
            TextBox43.Text = RD(1).ToString
            RD.Close()
        Else
            MsgBox("Attenzione! Windows XP ha bisogno della selezione del programma di Compressione nel formato ZIP", vbInformation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Compresses one file into GZip format at Destinazione, reporting success or failure with a
    ''' message box rather than an exception.
    ''' </summary>
    Public Sub ComprimiXP(ByVal origine As String, ByVal Destinazione As String)
        If System.IO.File.Exists(origine) = False Then
            MessageBox.Show("File da comprimere inestisistente")
        Else
            'variabile dove memorizziamo il file da comprimere
            Dim MioFileByte() As Byte = Nothing
            ' variabili di sistema
            Dim f1, f2 As System.IO.FileStream
            Dim z As System.IO.Compression.GZipStream
            f1 = Nothing
            f2 = Nothing
            z = Nothing
            Try
                f1 = New FileStream(origine, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' ReDim sets the upper bound, so the buffer has Length + 1 bytes. The count
                ' returned by Read, not the array size, decides how many bytes are compressed.
                ReDim MioFileByte(f1.Length)
                Dim MioFileLU As Integer = f1.Read(MioFileByte, 0, MioFileByte.Length)
                f2 = New FileStream(Destinazione, FileMode.Create, FileAccess.Write)
                ' leaveOpen is True, so closing the GZipStream does not close f2. This is why f2
                ' is closed separately in Finally.
                z = New System.IO.Compression.GZipStream(f2, System.IO.Compression.CompressionMode.Compress, True)
                z.Write(MioFileByte, 0, MioFileLU)
                MessageBox.Show("Operazione terminata")
            Catch ex As Exception
                MessageBox.Show("Errore: " & ex.Message, "Funzione: Comprimi", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Finally
                'se non sono diverse da nulla allora sono piene
                If Not (f1) Is Nothing Then
                    f1.Close()
                End If
                ' z must be closed before f2. Closing the GZipStream flushes the remaining
                ' compressed data and the GZip trailer into f2, so closing f2 first would leave a
                ' truncated archive.
                If Not (z) Is Nothing Then
                    z.Close()
                End If
                If Not (f2) Is Nothing Then
                    f2.Close()
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Restores a GZip file made by ComprimiXP. The output buffer is sized up front from the length
    ''' stored in the archive trailer, and the decompressed bytes are then written to Destinazione
    ''' in one call.
    ''' </summary>
    Public Sub DecomprimiXP(ByVal Origine As String, ByVal Destinazione As String)
        If System.IO.File.Exists(Origine) = False Then
            MessageBox.Show("File da decomprimere inestisistente")
        Else
            Dim fIn As FileStream = Nothing
            Dim f1 As FileStream = Nothing
            Dim Zip As GZipStream = Nothing
            Dim bytes As Byte() = Nothing
            Try
                fIn = New FileStream(Origine, FileMode.Open)
                Zip = New GZipStream(fIn, CompressionMode.Decompress, True)
                Dim Lunghezzaingressocontato As Integer
                Dim misura() As Byte
                ReDim bytes(4)
                ' By the GZip format, the last four bytes hold the uncompressed size modulo 2^32,
                ' little-endian, which matches BitConverter on x86. The stream is then rewound to
                ' 0 so decompression starts from the header.
                Dim Posizione As Int32 = fIn.Length - 4
                fIn.Position = Posizione
                fIn.Read(bytes, 0, 4)
                fIn.Position = 0
                Lunghezzaingressocontato = BitConverter.ToInt32(bytes, 0)
                ' The extra 100 bytes (plus one from ReDim's upper bound) leave room for the final
                ' fixed 100-byte Read request. For a 250-byte original, the buffer has 351
                ' elements. Reads start at offsets 0, 100 and 200 (the third returns 50), and a
                ' fourth returns 0 and ends the loop.
                ReDim misura(Lunghezzaingressocontato + 100)
                Dim TotaleBytesAttuali As Integer = 0
                Dim TotaleBytesLetti As Integer = 0
                Do
                    ' Each Read writes at the running total offset, so chunks land contiguously. A
                    ' Read that returns fewer than 100 bytes is allowed, and the loop simply
                    ' continues from the new offset.
                    Dim BytesAttuali As Integer = Zip.Read(misura, TotaleBytesAttuali, 100)
                    If BytesAttuali = 0 Then
                        Exit Do
                    Else
                        TotaleBytesAttuali = TotaleBytesAttuali + BytesAttuali
                        TotaleBytesLetti += BytesAttuali
                    End If
                Loop
                f1 = New FileStream(Destinazione, FileMode.Create)
                ' Only the bytes actually decompressed are written, not the padded buffer length.
                f1.Write(misura, 0, TotaleBytesLetti)
                f1.Flush()
                MessageBox.Show("File decompresso")
            Catch Ecc As Exception
                MessageBox.Show("Errore " & Ecc.Message, "Funzione Decomprimi", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Finally
                'se non sono diverse da nulla allora sono piene
                If Not (fIn) Is Nothing Then
                    fIn.Close()
                End If
                If Not (Zip) Is Nothing Then
                    Zip.Close()
                End If
                If Not (f1) Is Nothing Then
                    f1.Close()
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Explains that on Windows XP the data-send step needs the file to be compressed by hand with
    ''' an installed archiver.
    ''' </summary>
    Private Sub PictureBox6_Click(sender As Object, e As EventArgs) Handles PictureBox6.Click
        Dim stringa As String
        stringa = "Avviso Importante:" & vbCrLf
        stringa = stringa & "Windows XP non è più supportato da Microsoft e non può essere aggiornato al Framework 4.5" & vbCrLf
        stringa = stringa & "Per questo motivo l'operazione di Invio Dati richiederà un passaggio MANUALE di compressione file." & vbCrLf
        stringa = stringa & vbCrLf
        stringa = stringa & "Si suggerisce, quando sarà richiesto, di premere con il tasto destro del mouse sul file da comprimere ed utilizzare il programma di compressione installato sul proprio PC (WinRar o simili)." & vbCrLf
        stringa = stringa & vbCrLf
        stringa = stringa & "Nelle versioni di Windows successive ad XP aggiornabili al Framework 4.5 questo passaggio non sarà necessario." & vbCrLf
        MsgBox(stringa, MsgBoxStyle.Information, "XP non più supportato da Microsoft")
    End Sub

    Private Sub PictureBox7_Click(sender As Object, e As EventArgs) Handles PictureBox7.Click
        Try
            Process.Start(LinkSoftware)
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.vendor-site.example'")
        End Try
    End Sub

    Private Sub Label48_Click(sender As Object, e As EventArgs) Handles Label48.Click
        Try
            Process.Start("http://vendor-site.example/")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.vendor-site.example'")
        End Try
    End Sub

    ''' <summary>
    ''' Users whose TipologiaAttività is "Ottico" get a fixed site. Everyone else gets the address
    ''' held in LinkSoftware.
    ''' </summary>
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Try
            If TipologiaAttività = "Ottico" Then
                Process.Start("http://www.vendor-site.example/")
            Else
                Process.Start(LinkSoftware)
            End If
        Catch ex As Exception
            MsgBox("Impossibile connettersi.")
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Try
            Process.Start("http://sistemats1.sanita.finanze.it/wps/portal/portalets/sistematsinforma/730%20-%20Spese%20sanitarie")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'www.sistemats1.sanita.finanze.it/wps/portal/portalets/sistematsinforma/730%20-%20Spese%20sanitarie'")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only if every one of the sixteen listed text boxes has content. TrimEnd(" ")
    ''' strips trailing spaces, so an all-space entry counts as empty, while tabs or other
    ''' whitespace do not. Every box is checked even after one fails, but the result is the same.
    ''' </summary>
    Private Function VerificaInserimento() As Boolean
        VerificaInserimento = True
        If TextBox16.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox17.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox18.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox22.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox25.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox14.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox15.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox19.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox24.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox26.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox27.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox28.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox29.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox30.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox31.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
        If TextBox32.Text.TrimEnd(" ") = "" Then
            VerificaInserimento = False
        End If
    End Function

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            Process.Start("https://sistemats4.sanita.finanze.it/simossHome/")
        Catch ex As Exception
            MsgBox("Impossibile connettersi al sito 'Progetto Tessera Sanitaria'" & vbCrLf & "(https://sistemats4.sanita.finanze.it/)", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a protocol number, a working Internet connection as reported in
    ''' TextBoxInternetCheck, and a non-demo licence (TextBoxDemo not "0") before requesting the
    ''' receipt PDF. The wait cursor is restored on every path that passes the first check.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If TextBox44.Text = "" Then
            MsgBox("E' necessario inserire manualmente un numero di protocollo.", vbExclamation)
            Exit Sub
        End If
        ConnessioneInternet()
        Me.Cursor = Cursors.WaitCursor
        If TextBoxInternetCheck.Text = "0" Then
            MsgBox("Impossibile procedere. Nessun Collegamento Internet!", vbExclamation)
        Else
            If TextBox44.Text <> "" Then
                If TextBoxDemo.Text = "0" Then
                    MsgBox("Nella Versione DEMO non è consentito Procedere.", vbInformation)
                Else
                    RichiediDPFRichiesta()
                End If
            Else
                MsgBox("Non è stato Selezionato nessun Invio che sia andato a buon fine!", vbExclamation)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Requests the PDF receipt for the protocol in TextBox44 from the web service and opens it
    ''' with the system's default viewer. Every failure is shown in a message box and ends the
    ''' procedure without retrying.
    ''' </summary>
    Private Sub RichiediDPFRichiesta()
        Dim MyServizioRichiestaPDF As New BasicHttpBinding
        With MyServizioRichiestaPDF
            ' Streamed transfer with MTOM lets the PDF come back as a binary attachment instead of
            ' base64 text. Transport security means the endpoint must be HTTPS. The 90-second send
            ' timeout bounds how long the request can hang.
            .TransferMode = TransferMode.Streamed
            .MessageEncoding = WSMessageEncoding.Mtom
            .Security.Mode = BasicHttpSecurityMode.Transport
            .SendTimeout = New TimeSpan(0, 1, 30)
        End With
        Dim ep As EndpointAddress
        Try
            '----------------------------------------------------------------------------
            ep = New EndpointAddress(sTestEndpointPDF)
            '----------------------------------------------------------------------------
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
        Dim Clienterichiesta As New Global.RALRANOR.WsRicevutaPdf730.RicevutaPdf730Client(MyServizioRichiestaPDF, ep)
        ' Attaches the stored UsernameP and PasswordP to every call through a custom endpoint
        ' behaviour from ClasseBasicAut.
        Clienterichiesta.Endpoint.Behaviors.Add(New ClasseBasicAut.BasicAuthenticationBehavior(UsernameP, PasswordP))
        Dim datiCustom As New Global.RALRANOR.WsRicevutaPdf730.datiOutput
        Dim datiCustomChiamata As New Global.RALRANOR.WsRicevutaPdf730.datiInput
        ' The PIN is passed through CifraPinCode before being sent, not in its stored form.
        datiCustomChiamata.pinCode = CifraPinCode(PinCodeP)
        datiCustomChiamata.protocollo = TextBox44.Text
        'gestione certificati digitali
        System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        ' The statement above resets the process-wide certificate validation callback to Nothing,
        ' so this call uses default certificate validation.
        Try
            datiCustom = Clienterichiesta.RicevutaPdf(datiCustomChiamata)
            ' An esitoChiamata of 0 is treated as success. Any other value shows a generic
            ' download error.
            If datiCustom.esitoChiamata = 0 Then
                Dim pdfExtracted As Byte() = datiCustom.esitiPositivi.dettagliEsito.pdf

                ' Saves the file as Ric_<protocol>.pdf in the SistemaTS folder, replacing an
                ' earlier copy for the same protocol. The folder must already exist, otherwise the
                ' outer Catch reports the error.
                Dim f1 As FileStream = New FileStream(Application.StartupPath & "\SistemaTS\Ric_" & TextBox44.Text & ".pdf", FileMode.Create)
                f1.Write(pdfExtracted, 0, pdfExtracted.Length)
                f1.Close()
                Try
                    Process.Start(Application.StartupPath & "\SistemaTS\Ric_" & TextBox44.Text & ".pdf")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            Else
                MessageBox.Show("Errore durante lo scaricamento del file!", ".::Informazione::.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Two confirmations are required before the document and its operation history are removed.
    ''' RiempiLista then reloads the list so the deleted entry disappears.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If MsgBox("Eliminare definitivamente dall'elenco Questo Documento Fiscale e l'elenco di tutte le operazioni su di esso effettuate?", vbYesNo) = MsgBoxResult.Yes Then
            If MsgBox("Attenzione! Si è scelto di eliminare dall'elenco tutte le operazioni riguardanti questo scontrino. Procedere?", vbYesNo) = MsgBoxResult.Yes Then
                Call ElinimaDaElenco()
                Call RiempiLista()
            End If
        End If
    End Sub
End Class
