Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The invoice twin of CreaFileXLSscontrini: reads the first worksheet of the workbook in
    ''' TextBox68 and writes one tab-separated line per valid row, in the layout that
    ''' CaricaFileIxvero reads (NumeroDocumento, DataDocumento, Importo, Nominativo, CodiceFiscale).
    ''' Nominativo stays empty.
    ''' </summary>
    Private Sub CreaFileXLS()
        ' Coda collects the whole output in memory: this header line first, then one line per
        ' accepted row, and it is written to disk only after Excel has been closed.
        Dim Coda As String = "NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale" & vbNewLine
        Dim FileToWrite As String
        ' RigheProblematiche is a shared field that CreaFileXML also resets and fills. A row whose
        ' cells fail to read in several places gets one "Problema nella riga" entry per failed
        ' field.
        RigheProblematiche = ""
        Dim RigheElaborate As Integer = 0

        Dim NumRighe As Integer = 0
        Dim DataX As Date
        Dim NumeroDocumento As String = ""
        Dim DataScarico As String = ""
        Dim TotaleContabile As String = ""
        Dim CFString As String = ""
        Dim ImpostaX As String = ""
        Dim ColNumero As Integer = 0
        Dim ColData As Integer = 0
        Dim ColImporto As Integer = 0
        Dim ColImposta As Integer = 0
        Dim ColCF As Integer = 0
        Dim CondizioneValida As Boolean = True

        If TextBox68.Text = "" Then
            MsgBox("Nessun File Selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Cancelling the dialog clears SelectedPath, so the Directory.Exists test below fails and
        ' the method ends without any message.
        If FolderBrowserDialog2.ShowDialog() <> DialogResult.OK Then FolderBrowserDialog2.SelectedPath = ""
        If IO.Directory.Exists(FolderBrowserDialog2.SelectedPath) Then
            ' CalcolaColonna turns the column references typed in the text boxes into the numeric
            ' indexes that the Cells calls use.
            ColCF = CalcolaColonna(TextBox70.Text)
            ColNumero = CalcolaColonna(TextBox71.Text)
            ColData = CalcolaColonna(TextBox72.Text)
            ColImporto = CalcolaColonna(TextBox73.Text)
            ' ColImposta stays 0 when the VAT box is blank. It is read only under the same test
            ' further down.
            If TextBox74.Text.Replace(" ", "") <> "" Then
                ColImposta = CalcolaColonna(TextBox74.Text)
            End If

            Dim excelapp, excelworkbooks, excelsheet ' run-time only variables
            ' CreateObject starts Excel through COM, and every call on these Object variables is
            ' late bound. The Finally block below closes the workbook and quits Excel even when
            ' reading fails.
            excelapp = CreateObject("Excel.Application")
            Try
            excelworkbooks = excelapp.Workbooks.Open(TextBox68.Text)
            excelsheet = excelworkbooks.Worksheets(1)
            excelsheet.activate()
            Dim UltimaRiga As Integer = 1
            ' UltimaRiga ends one past the last filled cell of the date column. With dates in rows
            ' 1 to 3 it stops at 4, and the loop runs from 1 to 3.
            While excelsheet.Cells(UltimaRiga, ColData).Value IsNot Nothing
                UltimaRiga = UltimaRiga + 1
            End While
            ProgressBar4.Maximum = UltimaRiga
            ProgressBar4.Value = 0

            For i As Integer = 1 To (UltimaRiga - 1)
                ' This outer Try catches errors the inner blocks do not. Examples are an empty VAT
                ' cell or a date conversion that fails. Such rows go to NumRighe and are not
                ' written to RigheProblematiche.
                Try
                    CondizioneValida = True
                    Try
                        ' An empty cell gives a Nothing Value, so ToString throws. The row is
                        ' logged and the field becomes "", which the checks below then reject.
                        NumeroDocumento = excelsheet.Cells(i, ColNumero).Value.ToString.TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        NumeroDocumento = ""
                    End Try

                    Try
                        DataScarico = excelsheet.Cells(i, ColData).Value.ToString.Replace(" 00:00:00", "").TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        DataScarico = ""
                    End Try

                    Try
                        TotaleContabile = excelsheet.Cells(i, ColImporto).Value.ToString.Replace(".", ",").ToString.TrimEnd(" ")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        TotaleContabile = ""
                    End Try

                    Try
                        CFString = excelsheet.Cells(i, ColCF).Value.ToString.TrimEnd(" ").Replace(" ", "")
                    Catch ex As Exception
                        RigheProblematiche = RigheProblematiche & "Problema nella riga " & i & vbNewLine
                        CFString = ""
                    End Try

                    If TextBox74.Text.Replace(" ", "") <> "" Then
                        ' The read of the VAT cell has no Try of its own, so an empty VAT cell
                        ' makes the outer Catch skip the whole row.
                        ImpostaX = excelsheet.Cells(i, ColImposta).Value.ToString.Replace(".", ",")
                        If IsNumeric(TotaleContabile) And IsNumeric(ImpostaX) Then
                            ' The Double sum is stored back in a String using the current culture,
                            ' for example 10,5 + 2,3 gives "12,8".
                            TotaleContabile = CDbl(TotaleContabile) + CDbl(ImpostaX)
                        Else
                            CondizioneValida = False
                        End If
                    End If

                    ' Comparing a String to Nothing is also true for "", so a code that failed to
                    ' read is rejected here.
                    If CFString = Nothing Then
                        CondizioneValida = False
                    Else
                        If CFString.Length <> 16 Then
                            CondizioneValida = False
                        End If
                    End If

                    ' Commas are removed before IsNumeric, so "12,8" is tested as "128".
                    If Not IsNumeric(TotaleContabile.ToString.Replace(",", "")) Then
                        CondizioneValida = False
                    End If

                    ' After / and - are removed, the date must be all digits, and its length must
                    ' be between 6 and 10 characters.
                    If IsNumeric(DataScarico.Replace("/", "").Replace("-", "")) And DataScarico.Length > 5 And DataScarico.Length < 11 Then
                        Select Case ComboBox1.Text
                            Case "GG/MM/AAAA"
                                ' Assigning the rebuilt string to the Date DataX converts it with
                                ' the current culture. Under AAAA-MM-GG, "2024-03-05" gives
                                ' Substring(8,2)="05", Substring(5,2)="03", Substring(0,4)="2024",
                                ' so the result is "05/03/2024". DataX is declared outside the
                                ' loop, so when no case matches it keeps the date from an earlier
                                ' row.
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
                                ' With no separators the offsets shift: "05032024" becomes
                                ' "05/03/2024".
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(2, 2) & "/" & DataScarico.Substring(4, 4)
                            Case "GGMMAA"
                                DataX = DataScarico.Substring(0, 2) & "/" & DataScarico.Substring(2, 2) & "/" & DataScarico.Substring(4, 2)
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
                        If DataX.Month < 10 Then
                            MeseDataStringa = "0"
                        End If
                        If DataX.Day < 10 Then
                            GiornoDataStringa = "0"
                        End If

                        ' The date is rebuilt as GG/MM/AAAA with leading zeros, so 5 March 2024 is
                        ' written as "05/03/2024".
                        DataScarico = GiornoDataStringa & DataX.Day & "/" & MeseDataStringa & DataX.Month & "/" & DataX.Year

                        ' Nominativo is left empty.
                        Coda = Coda & " " & NumeroDocumento.ToString & vbTab & DataScarico & vbTab & ControlloDecimali(TotaleContabile).ToString & vbTab & "" & vbTab & CFString.ToString & vbNewLine
                        RigheElaborate = RigheElaborate + 1
                        ' Only accepted rows move the bar, while its Maximum is UltimaRiga, so the
                        ' bar does not reach the end when rows are rejected.
                        ProgressBar4.Value = ProgressBar4.Value + 1
                    End If

                Catch ex As Exception
                    ' Only rows that throw past the inner blocks are counted here. Rows rejected
                    ' by the checks are counted neither as imported nor as skipped.
                    NumRighe = NumRighe + 1
                End Try
            Next
            Finally
                ' excelworkbooks is still Nothing if Open failed, so only Quit runs in that case.
                If excelworkbooks IsNot Nothing Then excelworkbooks.close()
                excelapp.quit()
            End Try
            Dim MeseStringa, GiornoStringa, OraStringa, MinutiStringa, SecondiStringa As String
            MeseStringa = ""
            GiornoStringa = ""
            OraStringa = ""
            MinutiStringa = ""
            SecondiStringa = ""

            ' The zero prefixes give a fixed-width timestamp, so 5 March at 9:07:03 appears as
            ' 20240305090703.
            If Today.Month < 10 Then
                MeseStringa = "0"
            End If
            If Today.Day < 10 Then
                GiornoStringa = "0"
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

            ' The file gets an .xls name, but its content is the tab-separated text built in Coda.
            FileToWrite = FolderBrowserDialog2.SelectedPath & "\FileXLS_" & Today.Year & MeseStringa & Today.Month & GiornoStringa & Today.Day & OraStringa & Now.Hour & MinutiStringa & Now.Minute & SecondiStringa & Now.Second & ".xls"
            IO.File.AppendAllText(FileToWrite, Coda)

            ' The two counts show RigheElaborate and NumRighe, so rows dropped by the validation
            ' checks do not appear in either number.
            MsgBox("File Creato (righe importate: " & RigheElaborate & "; righe saltate: " & NumRighe & ")e pronto per essere importato!", MsgBoxStyle.Information)
            If RigheProblematiche <> "" Then
                Dim FileToWriteProblemi As String
                ' The error file reuses the date parts and padding of the data file, so in most
                ' cases both files carry the same timestamp.
                FileToWriteProblemi = FolderBrowserDialog2.SelectedPath & "\FileXLS_Errori_" & Today.Year & MeseStringa & Today.Month & GiornoStringa & Today.Day & OraStringa & Now.Hour & MinutiStringa & Now.Minute & SecondiStringa & Now.Second & ".txt"
                MsgBox("Attenzione ci sono stati dei problemi nell'impostazione." & vbNewLine & "I dettagli sono salvati nel file : " & FileToWriteProblemi, MsgBoxStyle.Exclamation)
                IO.File.AppendAllText(FileToWriteProblemi, RigheProblematiche)
            End If
            ProgressBar4.Value = 0
            If MsgBox("Importare ora il file generato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Accepting the prompt switches to the import tab and points TextBox50 at the file
                ' just written.
                TabControl1.SelectedTab = TabPage11
                TextBox50.Text = FileToWrite
                ' Checking RadioButton27 runs its handler, which checks CheckBox18, so the worker
                ' imports the file as invoices.
                RadioButton27.Checked = True
                ProgressBar1.Value = 0
                ' The import bar is sized from the count that NumeroScontriniFile reads back from
                ' the generated file.
                ProgressBar1.Maximum = NumeroScontriniFile(TextBox50.Text)
                Timer3.Interval = 1
                Timer3.Start()
                ' RunWorkerAsync throws InvalidOperationException if BackgroundWorker1 is already
                ' busy, and this line has no guard against that.
                BackgroundWorker1.RunWorkerAsync()

            End If
        End If

    End Sub

    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        ' The four column boxes for the code, number, date and amount are required. TextBox74 for
        ' VAT may stay blank.
        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A TextBoxDemo value of "0" blocks file creation.
        If TextBoxDemo.Text = "0" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If (MsgBox("Creare il file <XML> secondo i dati indicati?", MsgBoxStyle.YesNo)) = vbYes Then
            ' This handler runs CreaFileXML, which uses the same column boxes and date format as
            ' CreaFileXLS.
            CreaFileXML()
        End If
    End Sub

End Class
