Imports System.IO
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.ServiceModel.Security
Imports System.IO.File
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Dynamic
Imports System.Net.Mail
Imports System.Text.Encoding
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel


Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Conversion
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Devices


Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when the device box loses focus. A value that is not numeric is rejected and the box is
    ''' cleared, and so is one whose integer part, taken by Int, is 0 or 1.
    ''' </summary>
    Private Sub TextBox69_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox69.Leave
        If Not IsNumeric(TextBox69.Text) Then
            MsgBox("Valore Dispositivo non Ammesso!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        End If

        If Int(TextBox69.Text) = 0 Then
            MsgBox("Valore Dispositivo non Ammesso!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        End If

        If Int(TextBox69.Text) = 1 Then
            MsgBox("Valore Dispositivo non Ammesso ('1' indica Fattura o Ricevuta Fiscale)!", MsgBoxStyle.Exclamation)
            TextBox69.Text = ""
            Exit Sub
        End If

    End Sub

    Private Sub TextBox69_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox69.TextChanged

    End Sub

    ''' <summary>
    ''' Blank here means empty once spaces are removed. The four column boxes are required, while
    ''' the discount column box TextBox74 is optional and is checked inside the converter.
    ''' </summary>
    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click

        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox69.Text.Replace(" ", "") = "" Then
            MsgBox("Nessun Dispositivo indicato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        CreaFileXLSscontrini()

    End Sub

    ''' <summary>
    ''' Builds the whole output in Coda, starting from a header whose five names match the VerificaS
    ''' fields set for the import, and writes it once at the end. A row counts as imported only when
    ''' every check passes.
    ''' </summary>
    Private Sub CreaFileXLSscontrini()
        Dim Coda As String = "NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale" & vbNewLine
        Dim FileToWrite As String
        ' This class-level field is reset here so the error file holds only this run's problems.
        RigheProblematiche = ""
        Dim RigheElaborate As Integer = 0

        Dim NumRighe As Integer = 0
        Dim DataX As Date
        Dim CodiceCliente As String = ""
        Dim DataScarico As String = ""
        Dim TotaleContabile As String = ""
        Dim CFString As String = ""
        Dim SconttoX As String = ""
        Dim ColDataX As Integer = 0
        Dim ColDisp As Integer = 0
        Dim ColImporto As Integer = 0
        Dim ColSconto As Integer = 0
        Dim ColCF As Integer = 0
        Dim CondizioneValida As Boolean = True

        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Cancelling the folder choice stops the method before Excel is started.
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Directory.Exists(FolderBrowserDialog2.SelectedPath) Then
            ' Mapping as used below: TextBox71's column fills the first output field, while
            ' TextBox72's column supplies the date and also decides where the data ends.
            ColCF = CalcolaColonna(TextBox70.Text)
            ColDataX = CalcolaColonna(TextBox71.Text)
            ColDisp = CalcolaColonna(TextBox72.Text)
            ColImporto = CalcolaColonna(TextBox73.Text)
            ' ColSconto stays 0 when no discount column is given, and it is read only when
            ' TextBox74 is filled.
            If TextBox74.Text.Replace(" ", "") <> "" Then
                ColSconto = CalcolaColonna(TextBox74.Text)
            End If

            Dim excelapp, excelworkbooks, excelsheet ' run-time only variables
            ' Needs Excel installed, because the objects are late-bound and their members are
            ' resolved only at run time.
            excelapp = CreateObject("Excel.Application")
            Try
            excelworkbooks = excelapp.Workbooks.Open(TextBox68.Text)
            excelsheet = excelworkbooks.Worksheets(1)
            excelsheet.activate()
            Dim UltimaRiga As Integer = 1
            ' Walks down the date column until the first empty cell, so a gap in that column ends
            ' the import early. UltimaRiga ends one past the last filled row, which is why the
            ' loop stops at UltimaRiga - 1.
            While excelsheet.Cells(UltimaRiga, ColDisp).Value IsNot Nothing
                UltimaRiga = UltimaRiga + 1
            End While
            ' Only valid rows move the bar, at most UltimaRiga - 1 times, so it cannot pass
            ' Maximum.
            ProgressBar4.Maximum = UltimaRiga
            ProgressBar4.Value = 0

            ' Row 1 is processed too. A text header there fails the numeric date test and is
            ' dropped without being logged.
            For i As Integer = 1 To (UltimaRiga - 1)
                Try
                    CondizioneValida = True
                    ' Each cell has its own Try, so an empty cell, whose Value is Nothing and
                    ' makes ToString throw, blanks only that field and logs the row. A row can
                    ' therefore appear several times in the problem list.
                    Try
                        CodiceCliente = excelsheet.Cells(i, ColDataX).Value.ToString.TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        CodiceCliente = ""
                    End Try

                    Try
                        ' Date cells can come back as a date with a midnight time in their text.
                        ' Removing that leaves only the date part for the format handling below.
                        DataScarico = excelsheet.Cells(i, ColDisp).Value.ToString.Replace(" 00:00:00", "").TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        DataScarico = ""
                    End Try

                    Try
                        ' Dots become commas so the amount is read with a comma decimal separator
                        ' by IsNumeric and CDbl under the current culture.
                        TotaleContabile = excelsheet.Cells(i, ColImporto).Value.ToString.Replace(".", ",").ToString.TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        TotaleContabile = ""
                    End Try

                    Try
                        CFString = excelsheet.Cells(i, ColCF).Value.ToString.TrimEnd(" ").Replace(" ", "")
                        'Codice Fiscale
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        CFString = ""
                    End Try


                    ' The discount cell is read outside any inner Try, so an empty discount cell
                    ' goes to the outer Catch and the row counts as skipped. Under a comma-decimal
                    ' culture, amount 10,50 plus discount 2 gives 12.5, stored back as the text
                    ' 12,5.
                    If TextBox74.Text.Replace(" ", "") <> "" Then
                        SconttoX = excelsheet.Cells(i, ColSconto).Value.ToString.Replace(".", ",")
                        If IsNumeric(TotaleContabile) And IsNumeric(SconttoX) Then
                            TotaleContabile = CDbl(TotaleContabile) * 1 + CDbl(SconttoX) * 1 * 1
                        Else
                            CondizioneValida = False
                        End If
                    End If

                    ' In VB, comparing a String with Nothing also matches an empty string, so a
                    ' blank fiscal code fails here. Any other code must be exactly 16 characters
                    ' with its spaces removed.
                    If CFString = Nothing Then
                        CondizioneValida = False
                    Else
                        If CFString.Length <> 16 Then
                            CondizioneValida = False
                        End If
                    End If

                    ' Commas are removed only for this test, so 12,5 is tested as 125, while a
                    ' blank amount fails.
                    If Not IsNumeric(TotaleContabile.ToString.Replace(",", "")) Then
                        CondizioneValida = False
                    End If

                    ' The raw date must be digits apart from slashes and dashes, and 6 to 10
                    ' characters long. ComboBox1 then says where day, month and year sit, and the
                    ' pieces are joined as day/month/year text that the Date assignment converts
                    ' under the current culture. A value shorter than its pattern makes Substring
                    ' throw, which ends in the outer Catch.
                    If IsNumeric(DataScarico.Replace("/", "").Replace("-", "")) And DataScarico.Length > 5 And DataScarico.Length < 11 Then
                        'Ok
                        Select Case ComboBox1.Text
                            Case "GG/MM/AAAA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(3, 2) & "/" & DataScarico.Substring(6, 4)
                            Case "GG/MM/AA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(3, 2) & "/" & DataScarico.Substring(6, 2)
                            Case "AAAA/MM/GG"
                                DataX = DataScarico.Substring(8, 2) & "/" & DataScarico.Substring(5, 2) & "/" & DataScarico.Substring(0, 4)

                            Case "GG-MM-AAAA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(3, 2) & "/" & DataScarico.Substring(6, 4)
                            Case "GG-MM-AA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(3, 2) & "/" & DataScarico.Substring(6, 2)
                            Case "AAAA-MM-GG"
                                DataX = DataScarico.Substring(8, 2) & "/" & DataScarico.Substring(5, 2) & "/" & DataScarico.Substring(0, 4)

                            Case "GGMMAAAA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(2, 2) & "/" & DataScarico.Substring(4, 4)
                            Case "GGMMAA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(2, 2) & "/" & DataScarico.Substring(4, 2)

                            ' For eight digits, the year is characters 0-3, the month 4-5 and the
                            ' day 6-7.
                            Case "AAAAMMGG"
                                DataX = DataScarico.Substring(6, 2) & "/" & DataScarico.Substring(4, 2) & "/" & DataScarico.Substring(0, 4)


                            Case "AAMMGG"
                                DataX = DataScarico.Substring(4, 2) & "/" & DataScarico.Substring(2, 2) & "/" & DataScarico.Substring(0, 2)

                        End Select


                    Else
                        CondizioneValida = False
                    End If

                    If CondizioneValida Then
                        Dim MeseDataStringa, GiornoDataStringa As String
                        MeseDataStringa = ""
                        GiornoDataStringa = ""

                        ' Day and month are zero-padded so each date is written as two-digit day,
                        ' two-digit month and the year.
                        If DataX.Month < 10 Then
                            MeseDataStringa = "0"
                        End If
                        If DataX.Day < 10 Then
                            GiornoDataStringa = "0"
                        End If

                        DataScarico = GiornoDataStringa & DataX.Day & "/" & MeseDataStringa & DataX.Month & "/" & DataX.Year

                        ' Each data line begins with a space before its first field. The device
                        ' number comes from TextBox69 for every row, not from the sheet, and the
                        ' amount goes through ControlloDecimali.
                        Coda = Coda & " " & CodiceCliente.ToString & vbTab & DataScarico & vbTab & ControlloDecimali(TotaleContabile).ToString & vbTab & TextBox69.Text & vbTab & CFString.ToString & vbNewLine
                        RigheElaborate = RigheElaborate + 1
                        ProgressBar4.Value = ProgressBar4.Value + 1
                    End If

                Catch ex As Exception
                    ' Only rows that threw are counted here. Rows that fail a check without
                    ' throwing are neither imported nor counted as skipped.
                    NumRighe = NumRighe + 1
                End Try
            Next
            Finally
                ' Runs even when opening or reading fails, so Excel is always told to quit. Any
                ' exception still leaves the method afterwards.
                If excelworkbooks IsNot Nothing Then excelworkbooks.close()
                excelapp.quit()
            End Try
            Dim MeseStringa, GiornoString, OraStringa, MinutiStringa, SecondiStringa As String
            MeseStringa = ""
            GiornoString = ""
            OraStringa = ""
            MinutiStringa = ""
            SecondiStringa = ""

            ' These pad month, day, hour, minute and second to two digits, so the name reads year,
            ' month, day, hour, minute, second.
            If Today.Month < 10 Then
                MeseStringa = "0"
            End If
            If Today.Day < 10 Then
                GiornoString = "0"
            End If
            If Now.Hour < 10 Then
                OraStringa = "0"
            End If
            If Now.Minute < 10 Then
                MinutiStringa = "0"
            End If
            If Now.Second < 10 Then
                SecondiStringa = "0"
            End If


            ' The content is tab-separated text despite the .xls extension. AppendAllText creates
            ' the file, or appends to it if a file with the same name, timed to the second,
            ' already exists.
            FileToWrite = FolderBrowserDialog2.SelectedPath & "\FileXLS_" & Today.Year & MeseStringa & Today.Month & GiornoString & Today.Day & OraStringa & Now.Hour & MinutiStringa & Now.Minute & SecondiStringa & Now.Second & ".xls"
            File.AppendAllText(FileToWrite, Coda)

            MsgBox("File Creato (righe importate: " & RigheElaborate & "; righe saltate: " & NumRighe & ")e pronto per essere importato!", MsgBoxStyle.Information)
            ' The error file shares the output's timestamp and is written only when some cell
            ' could not be read.
            If RigheProblematiche <> "" Then
                Dim FileToWriteProblemi As String
                FileToWriteProblemi = FolderBrowserDialog2.SelectedPath & "\FileXLS_Errori_" & Today.Year & MeseStringa & Today.Month & GiornoString & Today.Day & OraStringa & Now.Hour & MinutiStringa & Now.Minute & SecondiStringa & Now.Second & ".txt"
                MsgBox("Attenzione ci sono stati dei problemi nell'impostazione." & vbNewLine & "I dettagli sono salvati nel file : " & FileToWriteProblemi, MsgBoxStyle.Exclamation)
                File.AppendAllText(FileToWriteProblemi, RigheProblematiche)
            End If
            ProgressBar4.Value = 0
            ' Checking RadioButton33 runs its handler, which sets TabCassa and the header names
            ' before the count and the background import start. If it was already checked, no
            ' event fires and the values set earlier stay.
            If MsgBox("Importare ora il file generato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                TabControl1.SelectedTab = TabPage11
                TextBox50.Text = FileToWrite
                RadioButton33.Checked = True
                ProgressBar1.Value = 0
                ProgressBar1.Maximum = NumeroScontriniFile(TextBox50.Text)
                Timer3.Interval = 1
                Timer3.Start()
                BackgroundWorker1.RunWorkerAsync()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid on every change, whether the button is checked or unchecked. When checked,
    ''' it shows the instructions and sets the shared fields the import uses: the table name, the
    ''' five expected header names matching the header CreaFileXLSscontrini writes, and tab as the
    ''' field separator.
    ''' </summary>
    Private Sub RadioButton33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton33.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton33.Checked = True Then
            Label57.Text = "File esportato da Scontrini"
            Label56.Text = "Questa funzione permette l'invio rapido SOLO degli SCONTRINI (Dispositivo<>1) esportati in formato xls"
            Label58.Text = "Istruzioni:" & vbNewLine & "1 - Esportare il file xls nel seguente schema: (NumeroScontrino,DataScontrino,Importo,Dispositivo,CodiceFiscale)" & vbNewLine & _
                "2 - Selezionare il file xls e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbNewLine & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)" & _
                vbNewLine & "NB: RISPETTARE LO SCHEMA XLS: (NumeroScontrino,DataScontrino,Importo,Dispositivo,CodiceFiscale)"
            PictureBox8.Image = PictureBox26.Image
            TabCassa = "StoricoTempScontriniXLS" : NomeCassa = "Scontrini XLS" : VerificaS01 = "NumeroScontrino" : VerificaS02 = "DataScontrino" : VerificaS03 = "CodiceFiscale" : VerificaS04 = "Dispositivo" : VerificaS05 = "Importo" : StringadiControllo = vbTab
        End If
    End Sub

End Class
