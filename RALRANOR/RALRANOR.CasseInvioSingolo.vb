' Lets the user pick a cash register model for single-receipt sending and import receipts from
' that model's text export. Choosing an entry in ComboBox5 checks the matching radio button. That
' button's CheckedChanged handler, as shown for CK SCAH MAXI, loads the model's picture and sets
' form-level fields such as TabCassa, NomeCassa and the marker strings. CaricaFileDaCKSCAHMAXI
' reads a CK SCAH MAXI export line by line, groups lines into receipts and hands each complete one
' to InserisciScontrinodaFile, then reports and zeros the form-level counters. A grid total is
' recomputed into NumericUpDown9, and an XML file is built once its input fields pass checks.
Imports System.Math
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data
Imports System.ServiceModel
Imports System.Xml
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO.Compression
Imports MySql.Data.MySqlClient
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Rebuilds the model list from scratch, so calling it again does not duplicate entries. Each
    ''' text must match a Case label in ComboBox5_SelectedIndexChanged exactly, because selection is
    ''' resolved by text.
    ''' </summary>
    Private Sub RiempiComboCasseSingoloInvio()
        ComboBox5.Items.Clear()
        ComboBox5.Items.Add("XML Multiplo")
        ComboBox5.Items.Add("Fatture XLS")
        ComboBox5.Items.Add("Scontrini XLS")
        ComboBox5.Items.Add("Big 3 Touch")
        ComboBox5.Items.Add("Big 2 Touch")
        ComboBox5.Items.Add("Custom Big Plus")
        ComboBox5.Items.Add("Chicago 3i")
        ComboBox5.Items.Add("Coris Tech zero5")
        ComboBox5.Items.Add("Ditron Nesso")
        ComboBox5.Items.Add("Ditron Ideal")
        ComboBox5.Items.Add("Ditron Quadra")
        ComboBox5.Items.Add("Ditron MI320EJ")
        ComboBox5.Items.Add("Ditron Progress")
        ComboBox5.Items.Add("Ditron Progress EJ")
        ComboBox5.Items.Add("Ditron RS40EJ")
        ComboBox5.Items.Add("Ditron RS400")
        ComboBox5.Items.Add("Ditron FP600")
        ComboBox5.Items.Add("Ditron Graphics EJ")
        ComboBox5.Items.Add("Ditron MikroPOS EJ")
        ComboBox5.Items.Add("Ditron IT X")
        ComboBox5.Items.Add("DTR DCASH RT PLUS")
        ComboBox5.Items.Add("MCT Over Globe")
        ComboBox5.Items.Add("MCT Over Touch")
        ComboBox5.Items.Add("Micrelec M110")
        ComboBox5.Items.Add("Micrelec Mi310")
        ComboBox5.Items.Add("Micrelec Hydra")
        ComboBox5.Items.Add("Micrelec EDOPlus")
        ComboBox5.Items.Add("Ditron Touch")
        ComboBox5.Items.Add("Nettuna 300")
        ComboBox5.Items.Add("Nettuna 250")
        ComboBox5.Items.Add("Nettuna 3000")
        ComboBox5.Items.Add("Nettuna Jet")
        ComboBox5.Items.Add("Nettuna 600")
        ComboBox5.Items.Add("Nettuna 700")
        ComboBox5.Items.Add("Nettuna 7000")
        ComboBox5.Items.Add("Nettuna 7000 Plus")
        ComboBox5.Items.Add("Olivetti Form 200 Plus")
        ComboBox5.Items.Add("System Connection Elegance Plus 8V")
        ComboBox5.Items.Add("RCH Globe")
        ComboBox5.Items.Add("RCH Print F")
        ComboBox5.Items.Add("RCH Asso")
        ComboBox5.Items.Add("KUBE F")
        ComboBox5.Items.Add("Spot MCT")
        ComboBox5.Items.Add("RCH Touch Me")
        ComboBox5.Items.Add("Smarty EPM")
        ComboBox5.Items.Add("RCH TILL")
        ComboBox5.Items.Add("MIAMI ecr 3i")
        ComboBox5.Items.Add("Honda RCH")
        ComboBox5.Items.Add("Honda RCH R")
        ComboBox5.Items.Add("Texas 3i Retail")
        ComboBox5.Items.Add("WINCOR NIXDORF LINK")
        ComboBox5.Items.Add("Custom MAX")
        ComboBox5.Items.Add("Emotiq Nota")
        ComboBox5.Items.Add("Ital Retail Touch")
        ComboBox5.Items.Add("Ital Retail Nice")
        ComboBox5.Items.Add("Edit EPM")
        ComboBox5.Items.Add("CK SCAH MAXI")

        ' This entry goes into ComboBox4, not into the ComboBox5 list that was cleared above.
        ComboBox4.Items.Add("DCASH PLUS WIFI")
        ' Uses the combo's text caret position as the item index. Changing SelectedIndex raises
        ' SelectedIndexChanged, which checks the radio button for the item now selected.
        ComboBox5.SelectedIndex = ComboBox5.SelectionStart
    End Sub

    ''' <summary>
    ''' Maps the selected model name to its radio button. Setting Checked to True runs that button's
    ''' CheckedChanged handler right away, before the next line, so the model's settings are in
    ''' place when this method continues. A name with no Case leaves the previous radio button
    ''' checked.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        Dim Selezione As String
        Selezione = ComboBox5.Text
        Select Case Selezione

            Case "XML Multiplo"
                RadioButton26.Checked = True
            Case "Fatture XLS"
                RadioButton27.Checked = True
            Case "Scontrini XLS"
                RadioButton33.Checked = True
            Case "Big 2 Touch"
                RadioButton20.Checked = True
            Case "Chicago 3i"
                RadioButton38.Checked = True
            Case "Coris Tech zero5"
                RadioButton42.Checked = True
            Case "Ditron MI320EJ"
                RadioButton30.Checked = True
            Case "Ditron Progress"
                RadioButton31.Checked = True
            Case "Ditron Nesso"
                RadioButton24.Checked = True
            Case "Ditron RS40EJ"
                RadioButton50.Checked = True
            Case "Ditron Quadra"
                RadioButton25.Checked = True
            Case "KUBE F"
                RadioButton28.Checked = True
            Case "Honda RCH"
                RadioButton34.Checked = True
            Case "Nettuna 250"
                RadioButton36.Checked = True
            Case "Nettuna 3000"
                RadioButton37.Checked = True
            Case "Nettuna 700"
                RadioButton21.Checked = True
            Case "Nettuna Jet"
                RadioButton39.Checked = True
            Case "Nettuna 600"
                RadioButton40.Checked = True
            Case "Nettuna 7000"
                RadioButton41.Checked = True
            Case "Nettuna 7000 Plus"
                RadioButton48.Checked = True
            Case "Nettuna 300"
                RadioButton32.Checked = True
            Case "MCT Over Globe"
                RadioButton29.Checked = True
            Case "MIAMI ecr 3i"
                RadioButton59.Checked = True
            Case "Micrelec M110"
                RadioButton52.Checked = True
            Case "RCH Globe"
                RadioButton51.Checked = True
            Case "RCH Touch Me"
                RadioButton15.Checked = True
            Case "RCH TILL"
                RadioButton57.Checked = True
            Case "Smarty EPM"
                RadioButton16.Checked = True
            Case "System Connection Elegance Plus 8V"
                RadioButton49.Checked = True
            Case "WINCOR NIXDORF LINK"
                RadioButton35.Checked = True
            Case "MCT Over Touch"
                RadioButton60.Checked = True
            Case "Micrelec Mi310"
                RadioButton61.Checked = True
            Case "Texas 3i Retail"
                RadioButton62.Checked = True
            Case "Micrelec Hydra"
                RadioButton63.Checked = True
            Case "Ditron Progress EJ"
                RadioButton64.Checked = True
            Case "Ditron FP600"
                RadioButton65.Checked = True
            Case "Ditron Graphics EJ"
                RadioButton66.Checked = True
            Case "Ditron MikroPOS EJ"
                RadioButton67.Checked = True
            Case "Custom MAX"
                RadioButton79.Checked = True
            Case "Honda RCH R"
                RadioButton80.Checked = True
            Case "Ditron RS400"
                RadioButton81.Checked = True
            Case "Ditron Touch"
                RadioButton82.Checked = True
            Case "Emotiq Nota"
                RadioButton83.Checked = True
            Case "Custom Big Plus"
                RadioButton84.Checked = True
            Case "RCH Asso"
                RadioButton85.Checked = True
            Case "Ditron Ideal"
                RadioButton86.Checked = True
            Case "Ital Retail Touch"
                RadioButton87.Checked = True
            Case "Edit EPM"
                RadioButton88.Checked = True
            Case "Spot MCT"
                RadioButton89.Checked = True
            Case "CK SCAH MAXI"
                RadioButton90.Checked = True
            Case "Micrelec EDOPlus"
                RadioButton91.Checked = True
            Case "Olivetti Form 200 Plus"
                RadioButton93.Checked = True
            Case "DTR DCASH RT PLUS"
                RadioButton94.Checked = True
            Case "Ital Retail Nice"
                RadioButton95.Checked = True
            Case "Ditron IT X"
                RadioButton97.Checked = True
            Case "RCH Print F"
                RadioButton98.Checked = True
            Case "Big 3 Touch"
                RadioButton99.Checked = True
        End Select
        ' Runs after the radio handler has updated PictureBox8 (RadioButton90's handler does
        ' this), so PictureBox108 shows the picture of the model just chosen.
        PictureBox108.Image = PictureBox8.Image

    End Sub

    Private Sub PictureBox109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox109.Click
        MsgBox("Questa opzione permette di aggiungere il documento all'elenco degli invii multipli del tipo corrispondente.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Sums column 2 times column 3 over every grid row whose column 4 is not "AA" and shows the
    ''' result in NumericUpDown9. For example, rows 2 × 5.50 and 1 × 3.00 marked "AA" give 11.00.
    ''' Cell values are combined through late binding, and setting Value outside the control's
    ''' Minimum..Maximum throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub CalcolaTotaleSC()

        Dim Imponibile As Double = 0

        For x As Integer = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Item(4, x).Value <> "AA" Then
                Imponibile = Imponibile + DataGridView2.Item(2, x).Value * DataGridView2.Item(3, x).Value
            End If
        Next

        NumericUpDown9.Value = Imponibile

    End Sub

    ''' <summary>
    ''' Recomputes the total whenever the checkbox is toggled either way.
    ''' </summary>
    Private Sub CheckBox41_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox41.CheckedChanged
        CalcolaTotaleSC()
    End Sub

    ''' <summary>
    ''' Acts only on the transition to checked; unchecking leaves the fields as they are. The header
    ''' marker set here matches the line that CaricaFileDaCKSCAHMAXI treats as the start of a
    ''' receipt.
    ''' </summary>
    Private Sub RadioButton90_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton90.CheckedChanged
        If RadioButton90.Checked = True Then
            PictureBox8.Image = PictureBox110.Image
            TabCassa = "StoricoTempCKSCAHMAXI"
            NomeCassa = "CK SCAH MAXI"
            Label57.Text = "File TXT esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa CK SCAH MAXI"
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente SOLAMENTE gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "SCONTR. N."
            VerificaS03 = "CODICE FISCALE:"
            VerificaS04 = "TOTALE "
            VerificaS05 = "........."
            StringadiControllo = "                            EURO"
        End If
    End Sub

    ''' <summary>
    ''' Parses the export with a two-state flag. While CaricoFileRiuscito is "NO", lines are skipped
    ''' until the EURO header line, which switches it to "SI". While it is "SI", total, date and
    ''' number, tax code and tax are gathered in any order. As soon as all four are present, the
    ''' receipt is inserted and the flag returns to "NO".
    ''' </summary>
    Private Sub CaricaFileDaCKSCAHMAXI(ByVal file1 As String)
        Dim CF As String
        Dim NumeroLinea As Integer = 0
        Dim NProdotti As Integer = 0
        Dim SenzaCF As Integer = 0
        Dim DataScontrino As Date
        Dim NumeroScontrino As String
        Dim CaricoFileRiuscito As String = "NO"
        CF = ""
        NumeroScontrino = ""
        DataScontrino = Date.Today
        Dim Imposta As String = ""
        Dim ImportoTotale As String = ""

        Dim objReader As New StreamReader(file1)
        Dim linea As String
        linea = ""
        Try
        Do
            linea = objReader.ReadLine
            If linea IsNot Nothing Then
                NumeroLinea = NumeroLinea + 1
                ' If a new header arrives while the previous receipt is still incomplete, that
                ' receipt is dropped and counted in SenzaCF. A receipt left incomplete at end of
                ' file is not counted.
                If CaricoFileRiuscito = "SI" Then
                    If linea.Contains("                            EURO") Then
                        CF = ""
                        NumeroScontrino = ""
                        Imposta = ""
                        ImportoTotale = ""
                        SenzaCF = SenzaCF + 1
                        CaricoFileRiuscito = "SI"
                    End If
                    If linea.Contains("TOTALE ") Then
                        ' Drops the first ten characters and all spaces. For example, "TOTALE
                        ' 12,50" becomes "12,50".
                        ImportoTotale = linea.Remove(0, 10).Replace(" ", "")
                    End If
                    ' A line counts as the date line only when it holds "-", ":" and "SCONTR. N."
                    ' together. It must be at least 32 characters long. The first ten characters
                    ' are converted implicitly to a Date using the current culture, and the number
                    ' is the five characters starting at index 27.
                    If linea.Contains("-") And linea.Contains(":") And linea.Contains("SCONTR. N.") Then
                        DataScontrino = linea.Substring(0, 10)
                        NumeroScontrino = linea.Substring(27, 5)

                    End If
                    If linea.Contains("CODICE FISCALE: ") Then
                        ' Removes the label and every space, so the code keeps no internal
                        ' spacing.
                        CF = linea.Replace("CODICE FISCALE: ", "").Replace(" ", "")

                    End If
                    If linea.Contains(" XM ") Then
                        ' Takes the three characters starting at index 21 of a line containing "
                        ' XM ", so such lines must be at least 24 characters long.
                        Imposta = linea.Substring(21, 3)
                    End If

                    ' Checked on every line, so a receipt is inserted on the line that supplies
                    ' its last missing field. Resetting to "NO" ignores further lines until the
                    ' next header.
                    If NumeroScontrino <> "" And CF <> "" And Imposta <> "" And ImportoTotale <> "" Then

                        InserisciScontrinodaFile(CF, NumeroScontrino, Imposta, ImportoTotale, DataScontrino)
                        CF = ""
                        NumeroScontrino = ""
                        Imposta = ""
                        ImportoTotale = ""
                        CaricoFileRiuscito = "NO"
                    End If
                Else
                    If linea.Contains("                            EURO") Then
                        CaricoFileRiuscito = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Imposta = ""
                        ImportoTotale = ""
                    End If
                End If

            End If
        Loop Until linea Is Nothing
        Finally
            ' The reader is closed in Finally, so the file is released even when a substring or
            ' date conversion throws. The exception still leaves this method and skips the summary
            ' below.
            objReader.Close()
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' After the import, the summary reports the form-level counters and then zeros them, so
        ' the next import starts counting from zero. Timer3 is also stopped.
        ContatoreCassaTotale = ProgressBar1.Maximum
        Dim Messaggio1 As String = ""
        If SenzaCF > 0 Then
            Messaggio1 = vbCrLf & vbCrLf & "Scontrini privi di CF nel file " & SenzaCF
        End If
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbCrLf & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbCrLf & "Totale Scontrini Già Inseriti da CK SCAH MAXI : " & ContatoreStoricoTempCassa & Messaggio1, MsgBoxStyle.Information)

        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()

    End Sub
    ''' <summary>
    ''' Validates the input in order: the four required text boxes, then the device box, then the
    ''' demo flag. Each failed check shows a message and exits. A box holding only spaces counts as
    ''' empty, because spaces are removed before the comparison.
    ''' </summary>
    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click
        If TextBox70.Text.Replace(" ", "") = "" Or TextBox71.Text.Replace(" ", "") = "" Or TextBox72.Text.Replace(" ", "") = "" Or TextBox73.Text.Replace(" ", "") = "" Then
            MsgBox("Dati mancanti", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If TextBox69.Text.Replace(" ", "") = "" Then
            MsgBox("Nessun Dispositivo indicato!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBoxDemo.Text = "0" Then
            MsgBox("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The XML file is created only when the user answers Yes.
        If (MsgBox("Creare il file <XML> secondo i dati indicati?", MsgBoxStyle.YesNo)) = vbYes Then
            CreaFileXMLscontrini()
        End If


    End Sub

End Class
