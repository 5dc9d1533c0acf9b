Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ' The model radio buttons that had no handler, written like their siblings. The check strings
    ' are the markers of the layout each model's parser reads (RadioButton60, 80 and 81: the literals
    ' of their existing parsers; the others: the parsers in RALRANOR.43/44, after their siblings).
    Private Sub RadioButton49_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton49.CheckedChanged
        ' Rows.Clear runs before the Checked test, so it runs both when this button gets checked
        ' and when it loses the check to a sibling. Either way the grid is empty when the newly
        ' chosen model takes over.
        DataGridView6.Rows.Clear()
        If RadioButton49.Checked = True Then
            PictureBox8.Image = PictureBox74.Image
            ' TabCassa, NomeCassa, the five VerificaS fields and StringadiControllo are form
            ' fields, not locals. They keep this model's values until another model's handler
            ' overwrites them, so any member reading them sees the last checked model.
            TabCassa = "StoricoTempSystemConnectionEleganceP8v"
            NomeCassa = "System Connection Elegance Plus 8V"
            Label57.Text = "File esportato da " & NomeCassa
            ' NomeCassa is assigned above, so it must stay before these label texts, which
            ' concatenate it.
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' For this model the opening marker and the control string are the same text.
            VerificaS01 = "DOCUMENTO COMMERCIALE"
            VerificaS02 = "TOTALE COMPLESSIVO"
            VerificaS03 = "DOCUMENTO N."
            VerificaS04 = "C.F. CLIENTE"
            VerificaS05 = "MATR."
            StringadiControllo = "DOCUMENTO COMMERCIALE"
            ' ComboBox4 is given the same name as the labels, so it follows the radio button
            ' choice.
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton50_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton50.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton50.Checked = True Then
            PictureBox8.Image = PictureBox75.Image
            TabCassa = "StoricoTempDitronRS40EJ"
            NomeCassa = "Ditron RS40EJ"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The marker is the word EURO preceded by exactly 20 spaces. The spaces are part of
            ' the text, so changing their count gives a different marker.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCONTR. FISCALE N."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = " DK "
            ' The control string repeats the total label, with its trailing space, rather than the
            ' opening marker.
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton51_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton51.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton51.Checked = True Then
            PictureBox8.Image = PictureBox76.Image
            TabCassa = "StoricoTempRCHGlobe"
            NomeCassa = "RCH Globe"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' This handler and RadioButton57's set the same five markers. They differ in table,
            ' name and image, and in the control string: here it is the total label, there it is
            ' the padded EURO line.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F."
            VerificaS05 = "***"
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton52_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton52.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton52.Checked = True Then
            PictureBox8.Image = PictureBox78.Image
            TabCassa = "StoricoTempMicrelecM110"
            NomeCassa = "Micrelec M110"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' This handler and RadioButton61's carry identical markers and control string.
            ' VerificaS05 is a bare colon.
            VerificaS01 = "                                           EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " TN "
            VerificaS04 = "C.F.: "
            VerificaS05 = ":"
            StringadiControllo = "                                           EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton57_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton57.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton57.Checked = True Then
            PictureBox8.Image = PictureBox81.Image
            TabCassa = "StoricoTempRCHTILL"
            NomeCassa = "RCH TILL"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These are the same five markers as RadioButton51. Only StringadiControllo differs:
            ' it takes the 28-space EURO line instead of the total label.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F."
            VerificaS05 = "***"
            StringadiControllo = "                            EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton59_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton59.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton59.Checked = True Then
            PictureBox8.Image = PictureBox82.Image
            TabCassa = "StoricoTempMIAMIecr3i"
            NomeCassa = "MIAMI ecr 3i"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The opening marker has 20 spaces before EURO, like RadioButton50's. The total label
            ' here is "TOTALE EURO" and also serves as the control string.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE EURO"
            VerificaS03 = "IDT "
            VerificaS04 = "CODICE FISCALE CLIENTE"
            VerificaS05 = "SF"
            StringadiControllo = "TOTALE EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton60_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton60.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton60.Checked = True Then
            PictureBox8.Image = PictureBox83.Image
            TabCassa = "StoricoTempMCTOverTouch"
            NomeCassa = "MCT Over Touch"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "NR."
            VerificaS04 = "C.F.:"
            ' The markers follow RadioButton51's layout except two: the tax-code label keeps its
            ' colon, and the fifth marker is " R8 ".
            VerificaS05 = " R8 "
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton61_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton61.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton61.Checked = True Then
            PictureBox8.Image = PictureBox84.Image
            TabCassa = "StoricoTempMicrelecMi310"
            NomeCassa = "Micrelec Mi310"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' These values are identical to RadioButton52's, marker for marker, including the
            ' 43-space EURO line used as the control string.
            VerificaS01 = "                                           EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = " TN "
            VerificaS04 = "C.F.: "
            VerificaS05 = ":"
            StringadiControllo = "                                           EURO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton79_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton79.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton79.Checked = True Then
            PictureBox8.Image = PictureBox97.Image
            TabCassa = "StoricoTempCustomMAX"
            NomeCassa = "Custom MAX"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The total label is the bare word without a trailing space. The fifth marker " MX "
            ' is the text whose first occurrence CaricaFileDaCustomMax reads the device from.
            VerificaS01 = "                            EURO"
            VerificaS02 = "TOTALE"
            VerificaS03 = " SF."
            VerificaS04 = "CF."
            VerificaS05 = " MX "
            StringadiControllo = "TOTALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton80_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton80.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton80.Checked = True Then
            PictureBox8.Image = PictureBox98.Image
            TabCassa = "StoricoTempHondaRCHR"
            NomeCassa = "Honda RCH R"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The markers here carry trailing spaces ("C.F. ", "*** ") that RadioButton51's
            ' versions lack.
            VerificaS01 = "                    EURO"
            VerificaS02 = "TOTALE lmn"
            VerificaS03 = "SF."
            VerificaS04 = "C.F. "
            VerificaS05 = "*** "
            StringadiControllo = "TOTALE lmn"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton81_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton81.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton81.Checked = True Then
            PictureBox8.Image = PictureBox99.Image
            TabCassa = "StoricoTempDitronRS400"
            NomeCassa = "Ditron RS400"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The EURO line here has 26 leading spaces, a count no sibling uses. The fifth marker
            ' is " LK ".
            VerificaS01 = "                          EURO"
            VerificaS02 = "TOTALE "
            VerificaS03 = "SCO.FISC."
            VerificaS04 = "C.F. / P.IVA DEL CLIENTE"
            VerificaS05 = " LK "
            StringadiControllo = "TOTALE "
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton92_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton92.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton92.Checked = True Then
            PictureBox8.Image = PictureBox112.Image
            TabCassa = "StoricoTempMicrelecHelios"
            NomeCassa = "Microlec Helios"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' Compared with RadioButton49, the number and tax-code labels end in a space. The
            ' fifth marker is the padded "## " text that CaricaFileDaMicrelecHelios reads the
            ' device from.
            VerificaS01 = "DOCUMENTO COMMERCIALE"
            VerificaS02 = "TOTALE COMPLESSIVO"
            VerificaS03 = "DOCUMENTO N. "
            VerificaS04 = "C.F. CLIENTE "
            VerificaS05 = "         ## "
            StringadiControllo = "DOCUMENTO COMMERCIALE"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton93_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton93.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton93.Checked = True Then
            PictureBox8.Image = PictureBox113.Image
            TabCassa = "StoricoTempOlivettiForm200Plus"
            NomeCassa = "Olivetti Form 200 Plus"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The opening marker has one leading and two trailing spaces, as
            ' CaricaFileDaOlivettiForm200Plus tests it. The control string is the abbreviated
            ' total label.
            VerificaS01 = " DOCUMENTO COMMERCIALE  "
            VerificaS02 = "TOT.COMPLESSIVO"
            VerificaS03 = "DOCUMENTO NUM"
            VerificaS04 = "C.F."
            VerificaS05 = "MATR."
            StringadiControllo = "TOT.COMPLESSIVO"
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    Private Sub RadioButton94_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton94.CheckedChanged
        DataGridView6.Rows.Clear()
        If RadioButton94.Checked = True Then
            PictureBox8.Image = PictureBox115.Image
            TabCassa = "StoricoTempDTRDCASHRTPLUS"
            NomeCassa = "DTR DCASH RT PLUS"
            Label57.Text = "File esportato da " & NomeCassa
            Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi dal reggistratore di cassa " & NomeCassa
            Label58.Text = "Istruzioni:" & vbCrLf & "1 - Richiedere al proprio tecnico l'estrazione del file TXT contenente gli scontrini da inviare" & vbCrLf & "2 - Selezionare il file TXT e poi Importare i Dati dal File con l'apposita funzione 'Importa i dati dal File Selezionato'" & vbCrLf & "3 - Inviare i dati che saranno visualizzati nella LISTA (I dati saranno inviati come (AD) - Prodotto a Marchio CE)"
            ' The roles differ from the siblings. VerificaS01 is the "NO Cliente" label,
            ' VerificaS02 a dash run, and VerificaS05 the total label.
            VerificaS01 = "NO Cliente           "
            VerificaS02 = "------------"
            VerificaS03 = "-"
            VerificaS04 = ":"
            VerificaS05 = "TOTALE "
            ' The control string is a document-number label with five leading spaces, which is not
            ' among the five markers.
            StringadiControllo = "     DOCUMENTO N. "
            ComboBox4.Text = NomeCassa
        End If
    End Sub

    ''' <summary>
    ''' Ditron MikroPOS EJ, electronic-journal TXT with the Graphics EJ markers: 20 spaces + EURO
    ''' opens a receipt; "TOTALE " total (the character after the label dropped), date in the first
    ''' 10 non-space characters of a line with ":" and "-", "SCONTR. FISCALE N. " number (5
    ''' characters), tax code on the line after "C.F. / P.IVA DEL CLIENTE"; the device is the last 3
    ''' characters of the first " DK " line. Read by CaricaFileDaDitronGraphicsEJ, with this model's
    ''' name in the summary.
    ''' </summary>
    Private Sub CaricaFileDaDitronMikroPOSEJ(ByVal file1 As String)
        CaricaFileDaDitronGraphicsEJ(file1, "MikroPOS EJ")
    End Sub

    ''' <summary>
    ''' Custom MAX, TXT journal in the Custom Big Plus layout: 28 spaces + EURO opens a receipt; a
    ''' "TOTALE" line holding 16 spaces gives the total at columns 24-31, an "SF." line the date
    ''' (first 8 characters) and the number (columns 28-31), a "CF." line the tax code (16
    ''' characters from column 16); the device comes from the first " MX " line (the model code in
    ''' place of Big Plus's " BD "), taken as CaricaFileDaCustomBigPlus takes it. Follows
    ''' CaricaFileDaCustomBigPlus.
    ''' </summary>
    Private Sub CaricaFileDaCustomMax(percorsofile As String)
        ' Receipt fields are gathered as strings and inserted only once all four are non-empty.
        ' Data is not in that test; it is set on the same SF. line that fills Reg, so a receipt's
        ' date comes from its own SF. line.
        Dim CodFis As String = ""
        Dim Data As Date = Date.Today
        Dim Reg As String = ""
        Dim CF As String = ""
        Dim Prezzo As String = ""
        ' ControlloDataLetta is the parser state. "NO" skips lines until a padded EURO line; "SI"
        ' means a receipt is open and its fields are being gathered.
        Dim ControlloDataLetta As String = "NO"
        Dim line As String = ""

        ' The first pass only looks for the device code, so it is known before any receipt is
        ' parsed even if the " MX " line comes after some receipts. The second reader starts again
        ' from the top of the file.
        Dim sr2 As New System.IO.StreamReader(percorsofile)
        Try
        Do
            line = sr2.ReadLine()
            If Not line Is Nothing AndAlso line.Contains(" MX ") Then
                ' Worked example: after removing "MX" and all spaces, Substring(Length - 4, 3)
                ' takes the three characters ending one before the last, so "ABCDEFG" gives "DEF".
                ' A stripped text under four characters makes Substring throw; Finally still
                ' closes the reader.
                CF = line.Replace("MX", "").Replace(" ", "")
                CF = CF.Substring(CF.Length - 4, 3)
                ' Only the first " MX " line counts. If none exists, CF stays empty, the insert
                ' test below never passes, and the summary message still appears.
                Exit Do
            End If
        Loop Until line Is Nothing
        Finally
        sr2.Close()
        End Try

        Dim sr As New System.IO.StreamReader(percorsofile)
        Try
        Do
            line = sr.ReadLine()
            If Not line Is Nothing Then
                If ControlloDataLetta = "SI" Then
                    ' The opening line is tested again inside a receipt. If a new receipt starts
                    ' before the previous one got all four fields, the partial fields are dropped
                    ' rather than mixed into the new one.
                    If line.Contains("                            EURO") Then
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                    End If
                    ' The 16-space run keeps out other lines holding the word TOTALE.
                    ' Substring(24, 8) needs at least 32 characters and passes the amount on with
                    ' its padding.
                    If line.Contains("TOTALE") And line.Contains("                ") Then
                        Prezzo = line.Substring(24, 8)
                    End If
                    If line.Contains("SF.") Then
                        ' Example: columns 28-31 reading "  12" give the number "12". The first 8
                        ' characters are parsed by CDate under the current culture; a non-date
                        ' there throws.
                        Reg = line.Substring(28, 4).Replace(" ", "")
                        Data = CDate(line.Substring(0, 8))
                    End If
                    If line.Contains("CF.") Then
                        ' The tax code is exactly 16 characters from column 16; a shorter line
                        ' throws.
                        CodFis = line.Substring(16, 16)
                    End If
                    ' This test runs after every line, so the insert happens on whichever line
                    ' supplies the last missing field, in any order. CF is not cleared because it
                    ' is the device for the whole file. Setting the state back to "NO" makes the
                    ' next opening line start a clean receipt.
                    If Reg <> "" And CodFis <> "" And CF <> "" And Prezzo <> "" Then
                        InserisciScontrinodaFile(CodFis, Reg, CF, Prezzo, Data)
                        CodFis = ""
                        Reg = ""
                        Prezzo = ""
                        ControlloDataLetta = "NO"
                    End If
                Else
                    ' Outside a receipt only the opening line is looked at, so totals or tax codes
                    ' printed before the first padded EURO line are ignored.
                    If line.Contains("                            EURO") Then
                        ControlloDataLetta = "SI"
                    End If
                End If
            End If
        Loop Until line Is Nothing
        Finally
        sr.Close()
        End Try
        ' The shared connection is closed only when found open; its state here depends on what the
        ' insert calls left.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' ContatoreCassaTotale holds ProgressBar1.Maximum only while the modal message is shown,
        ' then goes back to zero below.
        ContatoreCassaTotale = ProgressBar1.Maximum
        ' The three counters are form fields that this method reports but does not increment. The
        ' message must come before the resets below, or it would show zeros. Stopping Timer3 is
        ' the last step.
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Custom MAX : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Micrelec EDO Plus, CSV export: a header row with the columns NUMERO, DATA E ORA, TOTALE
    ''' EURO and CODICE FISCALE CLIENTE (the names RadioButton91 checks), in any order, then one
    ''' row per document, split on ";". The date is the first 10 characters of DATA E ORA. No
    ''' column names the device, so the device is "1", as for the documents without one
    ''' (CaricaFileIxvero). Follows CaricaFileDaMicrelecEDOPlusTXT for the fields and the Nettuna
    ''' CSV loaders for the rows.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecEDOPlus(ByVal file1 As String)
        ' Colonne keeps the header names in file order. An empty list means no header has been
        ' seen yet, and that is the only state the loop has.
        Dim Colonne As New List(Of String)
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim Totale As String = ""
        Dim LineFromFile As String = ""

        Dim streamReader As New System.IO.StreamReader(file1)
        Try
        Do
            LineFromFile = streamReader.ReadLine
            If LineFromFile IsNot Nothing Then
                If Colonne.Count = 0 Then
                    ' Lines before the first one naming "CODICE FISCALE CLIENTE" are skipped.
                    ' After the header is stored, no later line is taken as a header, even one
                    ' that repeats it.
                    If LineFromFile.Contains("CODICE FISCALE CLIENTE") Then
                        For Each Nome As String In LineFromFile.Split(";")
                            ' Quotes are stripped and names trimmed so IndexOf below finds them by
                            ' exact text. A quoted header cell with a trailing space is stored as
                            ' plain TOTALE EURO.
                            Colonne.Add(Nome.Replace("""", "").Trim)
                        Next
                    End If
                Else
                    ' Quotes are removed from the whole row before the split, so quoted and
                    ' unquoted cells end up alike.
                    Dim Campi() As String = LineFromFile.Replace("""", "").Split(";")
                    ' A row with fewer fields than the header is skipped; a longer row is read by
                    ' the header positions. If one of the four names is absent from the header,
                    ' IndexOf gives -1 and indexing Campi with it throws.
                    If Campi.Length >= Colonne.Count Then
                        CF = Campi(Colonne.IndexOf("CODICE FISCALE CLIENTE")).Trim
                        NumeroScontrino = Campi(Colonne.IndexOf("NUMERO")).Trim
                        Totale = Campi(Colonne.IndexOf("TOTALE EURO")).Trim
                        Dim Testo As String = Campi(Colonne.IndexOf("DATA E ORA")).Trim
                        ' A row needs a non-empty tax code and number, a total IsNumeric accepts,
                        ' and a date-and-time text whose first 10 characters form a date. Example:
                        ' a 16-character field of a 10-character date, a space and a 5-character
                        ' time yields just the date. Failing rows are skipped silently.
                        If CF <> "" And NumeroScontrino <> "" And IsNumeric(Totale) And Testo.Length >= 10 AndAlso IsDate(Testo.Substring(0, 10)) Then
                            ' The tax code is upper-cased, and the device is the fixed "1" for
                            ' every row.
                            InserisciScontrinodaFile(CF.ToUpper, NumeroScontrino, "1", Totale, CDate(Testo.Substring(0, 10)))
                        End If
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Micrelec EDO Plus : " & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Micrelec Helios, TXT journal in the RT layout of EDO Plus: "DOCUMENTO COMMERCIALE" opens a
    ''' receipt; "TOTALE COMPLESSIVO" total, a date line (space at column 6, date at columns 14-23),
    ''' "DOCUMENTO N. " number at columns 28-33, "C.F. CLIENTE " tax code, device at columns 26-28
    ''' of the "         ## " line. Follows CaricaFileDaMicrelecEDOPlusTXT.
    ''' </summary>
    Private Sub CaricaFileDaMicrelecHelios(ByVal file1 As String)
        Dim Verifica01 As String = "NO"
        ' NumeroCF counts abandoned receipts. It grows only when an opening line arrives while the
        ' previous receipt is still open, meaning that receipt never got all four fields. Example:
        ' A complete, B without a tax code, C complete; A inserts and closes, B reopens, C's
        ' opening line finds B open, so NumeroCF = 1. An unfinished last receipt is not counted.
        Dim NumeroCF As Integer = 0
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""
        Dim LineFromFile As String = ""
        Dim streamReader As New System.IO.StreamReader(file1)
        Try
        Do
            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then
                If Verifica01 = "SI" Then
                    If LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                        NumeroCF = NumeroCF + 1
                    End If
                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' A date line needs more than 6 characters, both "/" and ":", a space at index
                    ' 6 and no 17-space run. Substring(14, 10) needs at least 24 characters. The
                    ' text is converted to Date implicitly under the current culture, and a
                    ' non-date throws.
                    If LineFromFile.Length > 6 AndAlso (LineFromFile.Contains("/") = True And LineFromFile.Contains(":") = True And LineFromFile(6) = " " And LineFromFile.Contains("                 ") = False) Then
                        DataScontrino = LineFromFile.Substring(14, 10)
                    End If
                    If LineFromFile.Contains("DOCUMENTO N. ") = True Then
                        ' Example: columns 28-33 reading "   145" give "145". A line shorter than
                        ' 34 characters throws.
                        NumeroScontrino = LineFromFile.Substring(28, 6).Replace(" ", "")
                    End If
                    If LineFromFile.Contains("C.F. CLIENTE ") = True Then
                        CF = LineFromFile.Replace("C.F. CLIENTE ", "").Replace(" ", "")
                    End If
                    If LineFromFile.Contains("         ## ") = True Then
                        ' Reparto is the device code and is reset with every receipt, so each
                        ' receipt needs its own "## " line. The loaders that read the device once
                        ' per file differ here.
                        Reparto = LineFromFile.Substring(26, 3)
                    End If
                    ' DataScontrino is neither in this test nor reset. A receipt with no date line
                    ' gets the previous receipt's date, or today for the first.
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
                        Verifica01 = "NO"
                    End If
                Else
                    ' The fields are cleared on the first opening line too, so text picked up
                    ' before it cannot reach a receipt.
                    If LineFromFile.Contains("DOCUMENTO COMMERCIALE") = True Then
                        Verifica01 = "SI"
                        CF = ""
                        NumeroScontrino = ""
                        Reparto = ""
                        Totale = ""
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
        ' The line about missing tax codes is appended only when at least one receipt was
        ' abandoned.
        If NumeroCF > 0 Then
            SVerifCF = vbNewLine + vbNewLine + "Scontrini privi di CF nel file " & NumeroCF
        End If
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Micrelec Helios : " & ContatoreStoricoTempCassa & "" & SVerifCF, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Olivetti Form 200 Plus, TXT journal in the RT layout of the Nettuna 3000: " DOCUMENTO
    ''' COMMERCIALE  " opens a receipt; "TOT.COMPLESSIVO" total, date in the first 10 characters of
    ''' a line with ":", "-" and 9 spaces, "DOCUMENTO NUM" number at columns 20-23, "C.F." tax
    ''' code; the device is the last 3 characters of the first "MATR." line. Follows
    ''' CaricaFileDaNettuna3000TXT.
    ''' </summary>
    Private Sub CaricaFileDaOlivettiForm200Plus(ByVal percorsofile As String)
        Dim stringa1 As String = ""
        Dim Totale As String = ""
        ' inserito is the in-receipt flag ("SI" while a receipt is open); it does not record
        ' whether anything was inserted.
        Dim inserito As String = "NO"
        Dim CodiceFiscaleCliente As String = ""
        Dim NrFatturaOrig As String = ""
        Dim DataFattura As Date = Date.Today
        Dim strDispositivo As String = ""

        ' Example for the first pass: removing "MATR." and spaces from the first such line leaves,
        ' say, "AB12345678", whose last three characters "678" become the device. Fewer than three
        ' characters throws.
        Dim lettore2 As New System.IO.StreamReader(percorsofile)
        Try
        Do
            stringa1 = lettore2.ReadLine()
            If stringa1 IsNot Nothing AndAlso stringa1.Contains("MATR.") Then
                strDispositivo = stringa1.Replace("MATR.", "").Replace(" ", "")
                strDispositivo = strDispositivo.Substring(strDispositivo.Length - 3, 3)
                Exit Do
            End If
        Loop Until stringa1 Is Nothing
        Finally
        lettore2.Close()
        End Try

        Dim lettore1 As New System.IO.StreamReader(percorsofile)
        Try
        Do
            stringa1 = lettore1.ReadLine()
            If stringa1 IsNot Nothing Then
                If inserito = "SI" Then
                    If stringa1.Contains(" DOCUMENTO COMMERCIALE  ") Then
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        Totale = ""
                        ' dataletta is not declared in this method; it is a form field. It is
                        ' cleared here and after each insert, so a date read for one receipt
                        ' cannot complete another.
                        dataletta = 0
                    End If
                    If stringa1.Contains("TOT.COMPLESSIVO") Then
                        Totale = stringa1.Replace("TOT.COMPLESSIVO", "").Replace(" ", "")
                    End If
                    ' This test is loose (":", "-" and a 9-space run), so several lines of one
                    ' receipt may pass. Each one sets dataletta again, and one whose first 10
                    ' characters are not a date clears it. The date that counts is the last
                    ' passing line before the fields are complete.
                    If stringa1.Contains(":") And stringa1.Contains("-") And stringa1.Contains("         ") Then
                        Try
                            ' Both a short line (Substring) and a non-date (CDate) throw inside
                            ' this Try. Either way the flag is only cleared and the import goes
                            ' on.
                            DataFattura = CDate(stringa1.Substring(0, 10))
                            dataletta = 1
                        Catch ex As Exception
                            dataletta = 0
                        End Try
                    End If
                    If stringa1.Contains("DOCUMENTO NUM") Then
                        ' The four characters are kept as read, spaces included. A line shorter
                        ' than 24 characters throws.
                        NrFatturaOrig = stringa1.Substring(20, 4)
                    End If
                    If stringa1.Contains("C.F.") Then
                        ' Every line containing "C.F." overwrites the tax code, so the last one
                        ' before completion wins.
                        CodiceFiscaleCliente = stringa1.Replace("C.F.", "").Replace(" ", "")
                    End If
                    ' This loader also requires a parsed date (dataletta = 1). A receipt with no
                    ' valid date line is never inserted and is dropped at the next opening line.
                    If Not NrFatturaOrig = "" And Not CodiceFiscaleCliente = "" And Not strDispositivo = "" And Not Totale = "" And dataletta = 1 Then
                        InserisciScontrinodaFile(CodiceFiscaleCliente, NrFatturaOrig, strDispositivo, Totale, DataFattura)
                        CodiceFiscaleCliente = ""
                        NrFatturaOrig = ""
                        Totale = ""
                        inserito = "NO"
                        dataletta = 0
                    End If
                Else
                    If stringa1.Contains(" DOCUMENTO COMMERCIALE  ") Then
                        inserito = "SI"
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " _
               & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da Olivetti Form 200 Plus : " _
               & ContatoreStoricoTempCassa, vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' DTR DCASH RT PLUS, TXT journal in the DCASH PLUS WIFI layout: "  DOCUMENTO COMMERCIALE  "
    ''' opens a receipt; "TOTALE COMPLESSIVO" total, "  DOCUMENTO N." number at columns 23-26, a date
    ''' line (":", one "-", 8 spaces, no "DA") with the date at columns 8-17, tax code on the line
    ''' after "NO Cliente"; the device is at columns 18-20 of the first line holding "EDM" and 11
    ''' spaces. Follows CaricaFileDaDCASHPLUSWIFI.
    ''' </summary>
    Private Sub CaricaFileDaDTRDCASHRTPLUS(ByVal file As String)
        Dim Verifica01 As String = "NO"
        Dim CF As String = ""
        Dim NumeroScontrino As String = ""
        Dim DataScontrino As Date = Date.Today
        Dim Reparto As String = ""
        Dim Totale As String = ""
        Dim LineFromFile As String = ""

        ' If no line holds both the 11-space run and "EDM", Reparto stays empty and no receipt is
        ' inserted. The three characters are used as read.
        Dim streamReaderVerifica As New System.IO.StreamReader(file)
        Try
        Do
            LineFromFile = streamReaderVerifica.ReadLine
            If LineFromFile Is Nothing = False Then
                If LineFromFile.Contains("           ") = True And LineFromFile.Contains("EDM") = True Then
                    Reparto = LineFromFile.Substring(18, 3)
                    Exit Do
                End If
            End If
        Loop Until LineFromFile Is Nothing
        Finally
        streamReaderVerifica.Close()
        End Try

        Dim streamReader As New System.IO.StreamReader(file)
        Try
        Do
            LineFromFile = streamReader.ReadLine
            If LineFromFile Is Nothing = False Then
                If Verifica01 = "SI" Then
                    ' Either header starts a clean receipt, both here and in the outer branch.
                    ' Reparto is not cleared because it comes once per file.
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("  DOCUMENTO COMMERCIALE  ") = True Then
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                    End If
                    If LineFromFile.Contains("TOTALE COMPLESSIVO") = True Then
                        Totale = LineFromFile.Replace("TOTALE COMPLESSIVO", "").Replace(" ", "")
                    End If
                    If LineFromFile.Contains("  DOCUMENTO N.") = True Then
                        ' The four characters are kept with any spaces. A line shorter than 27
                        ' characters throws.
                        NumeroScontrino = LineFromFile.Substring(23, 4)
                    End If
                    ' A date line needs an 8-space run but no 16-space run, no "DA", a "-" but no
                    ' "--", and a ":", so dashed separator lines fail. Substring(8, 10) needs 18
                    ' characters and is converted to Date implicitly; a non-date throws.
                    If LineFromFile.Contains("                ") = False And LineFromFile.Contains("DA") = False And LineFromFile.Contains("        ") = True And LineFromFile.Contains("--") = False And LineFromFile.Contains("-") = True And LineFromFile.Contains(":") = True Then
                        DataScontrino = LineFromFile.Substring(8, 10)
                    End If
                    If LineFromFile.Contains("NO Cliente       ") = True Then
                        ' The line after "NO Cliente" is consumed here. It is not tested for any
                        ' marker, and the Loop Until test at the bottom checks it. At end of file
                        ' ReadLine returns Nothing, and calling Replace on it throws.
                        LineFromFile = streamReader.ReadLine
                        CF = LineFromFile.Replace(" ", "")
                    End If
                    ' DataScontrino is not in this test and is not reset, so a receipt without a
                    ' date line inherits the previous date.
                    If NumeroScontrino <> "" And CF <> "" And Reparto <> "" And Totale <> "" Then
                        InserisciScontrinodaFile(CF, NumeroScontrino, Reparto, Totale, DataScontrino)
                        CF = ""
                        NumeroScontrino = ""
                        Totale = ""
                        Verifica01 = "NO"
                    End If
                Else
                    If LineFromFile.Contains("                            EURO") = True Or LineFromFile.Contains("  DOCUMENTO COMMERCIALE  ") = True Then
                        Verifica01 = "SI"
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
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite & vbNewLine & "Totale Scontrini Già Inseriti da DTR DCASH RT PLUS : " & ContatoreStoricoTempCassa & "", vbInformation)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub

    ''' <summary>
    ''' Custom Big 3 Touch, the Big 2 Touch export: one printed line per row, split on tab (on "|"
    ''' when there is no tab), fields: printed text, receipt number, line number, date, time,
    ''' closure number; rows whose number fields are not numeric (the header) are skipped. Per
    ''' closure the device is the last 3 characters of its "BT" line; per receipt the tax code
    ''' follows "COD.FISC.: ", the total "TOTALE EURO", and the "SF." line gives the date (its
    ''' first 8 characters) and the number (after the first "."). A receipt missing any of them is
    ''' skipped. Follows CaricaFileDaBigIITouch, gathering the rows in memory, since Big3TouchTemp
    ''' has not the columns of BigIITouchTemp.
    ''' </summary>
    Private Sub CaricaFileDaBig3Touch(ByVal percorsofile As String)
        ' Every dictionary is keyed by the receipt key (closure|number) except NumeroStampante,
        ' which is keyed by the closure alone. Scontrini keeps the keys in order of first
        ' appearance and drives the insert loop.
        Dim NumeroStampante As New Dictionary(Of String, String)
        Dim Scontrini As New List(Of String)
        Dim NuovoFiscale As New Dictionary(Of String, String)
        Dim NuovoNumeroIncasso As New Dictionary(Of String, String)
        Dim NuovaData As New Dictionary(Of String, String)
        Dim NumeroFineRiga As New Dictionary(Of String, String)

        ' These are the runtime file functions. FreeFile gives an unused file number, LineInput
        ' reads one line, and FileClose in Finally releases the number even if parsing throws.
        Dim FF As Integer = FreeFile()
        FileOpen(FF, percorsofile, OpenMode.Input)
        Try
        While Not (EOF(FF))
            Dim linea As String = LineInput(FF).ToString
            Dim words() As String
            ' A line holding any tab is split only on tabs, even if it also contains "|".
            If linea.Contains(vbTab) Then
                words = linea.Split(vbTab)
            Else
                words = linea.Split("|")
            End If
            ' AndAlso lets the Count check guard indices 0 to 5. The numeric tests drop the header
            ' row and any row whose number fields are not numeric. words(3) and words(4) are not
            ' used; the date comes from the SF. line.
            If words.Count > 5 AndAlso (IsNumeric(words(1)) And IsNumeric(words(2)) And IsNumeric(words(5))) Then
                ' Example: closure 15 and receipt 7 give "15|7". Both parts passed IsNumeric, so
                ' splitting on "|" later recovers the closure.
                Dim Chiave As String = words(5) & "|" & words(1)
                If Not Scontrini.Contains(Chiave) Then Scontrini.Add(Chiave)
                ' Only the first BT line of each closure sets its device, and it needs 22 spaces
                ' before BT. Example: a stripped "XY123456" gives "456".
                If words(0).Contains("                      BT") And Not NumeroStampante.ContainsKey(words(5)) Then
                    Dim Stampante As String = words(0).Replace("BT", "").Replace(" ", "")
                    NumeroStampante(words(5)) = Stampante.Substring(Stampante.Length - 3, 3)
                End If
                If words(0).Contains("COD.FISC.: ") Then
                    ' Later lines with the same key overwrite earlier ones, so the last tax code,
                    ' total or SF. line of a receipt wins.
                    NuovoFiscale(Chiave) = words(0).Replace("COD.FISC.: ", "").Replace(" ", "")
                End If
                If words(0).Contains("TOTALE EURO") Then
                    NuovoNumeroIncasso(Chiave) = words(0).Replace("TOTALE EURO", "").Replace(" ", "")
                End If
                If words(0).Contains("SF.") And words(0).Contains(":") Then
                    ' Example: "<date> <time> SF.123" splits into a part 0 starting with the
                    ' 8-character date and a part 1 of "123". A further "." would cut the number
                    ' there, and a part 0 shorter than 8 characters throws.
                    Dim myStrArray() As String = words(0).Split(".")
                    NuovaData(Chiave) = myStrArray(0).Substring(0, 8)
                    ' NumeroFineRiga is always set together with NuovaData, so the NuovaData check
                    ' below covers it too.
                    NumeroFineRiga(Chiave) = myStrArray(1)
                End If
            End If
        End While
        Finally
        FileClose(FF)
        End Try

        ' Inserts run only after the whole file is read. A receipt's fields may come from
        ' non-adjacent lines in any order, and a closure's BT line may follow its receipts.
        For Each Chiave As String In Scontrini
            Dim Chiusura As String = Chiave.Split("|")(0)
            ' A receipt lacking any part is skipped silently. CDate parses the 8 characters under
            ' the current culture and throws on a non-date.
            If NumeroStampante.ContainsKey(Chiusura) And NuovoFiscale.ContainsKey(Chiave) And NuovoNumeroIncasso.ContainsKey(Chiave) And NuovaData.ContainsKey(Chiave) Then
                InserisciScontrinodaFile(NuovoFiscale(Chiave), NumeroFineRiga(Chiave), NumeroStampante(Chiusura), NuovoNumeroIncasso(Chiave), CDate(NuovaData(Chiave)))
            End If
        Next

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ContatoreCassaTotale = ProgressBar1.Maximum
        MsgBox("Totale Scontrini Inseriti  : " & ContatoreInseriti _
 & vbNewLine & "Totale Scontrini Già Inseriti Manualmente : " & ContatoreStoricoListaVendite _
 & vbNewLine & "Totale Scontrini Già Inseriti da Big 3 Touch : " & ContatoreStoricoTempCassa, MsgBoxStyle.Information)
        ContatoreInseriti = 0
        ContatoreStoricoListaVendite = 0
        ContatoreStoricoTempCassa = 0
        ContatoreCassaTotale = 0
        Timer3.Stop()
    End Sub
End Class
