Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rilegge quanto salvato da SalvaDati: l'ultima riga di SistemaTSdati e l'ultima di
    ''' DatiFatture, nei campi e nelle caselle. Senza righe restano i valori predefiniti.
    ''' </summary>
    Private Sub CaricaDatiProprietario()
        ' The connection is opened only if it is closed, but it is closed at the end in every
        ' case, so a caller must not expect it to stay open afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            ' SalvaDati adds a new row on each save, so sorting by descending ID and reading one
            ' row loads the most recent save. Lettore(0) to Lettore(7) follow the order of the
            ' SELECT list, so a change to that list must also change these indexes.
            Dim Comando As New OleDbCommand("SELECT CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode FROM SistemaTSdati ORDER BY ID Desc", objConnection)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            If Lettore.Read() Then
                ' Each value is kept in the form-level variable and shown in its box. An exception
                ' in either read goes to the empty Catch, which skips the assignments that have
                ' not run yet.
                CodFiscP = Lettore(0) : TextBox24.Text = CodFiscP
                PivaP = Lettore(1) : TextBox26.Text = PivaP
                CodRegione = Lettore(2) : TextBox27.Text = CodRegione
                CodASL = Lettore(3) : TextBox28.Text = CodASL
                CodSSA = Lettore(4) : TextBox29.Text = CodSSA
                UsernameP = Lettore(5) : TextBox31.Text = UsernameP
                PasswordP = Lettore(6) : TextBox32.Text = PasswordP
                PinCodeP = Lettore(7) : TextBox30.Text = PinCodeP
            End If
            ' The first reader is closed before the second command runs on the same connection.
            Lettore.Close()

            ' The boxes are filled in column order, but their numbers are not in sequence. For
            ' example, Reg goes to TextBox19 and Provincia to TextBox14, which matches the mapping
            ' SalvaDati uses.
            Comando = New OleDbCommand("SELECT Nome,Via,N,CAP,Comune,Reg,Telefono,Provincia FROM DatiFatture ORDER BY ID Desc", objConnection)
            Lettore = Comando.ExecuteReader()
            If Lettore.Read() Then
                RagSociale = Lettore(0) : TextBox16.Text = RagSociale
                Indirizzo = Lettore(1) : TextBox17.Text = Indirizzo
                Nciv = Lettore(2) : TextBox18.Text = Nciv
                CAP = Lettore(3) : TextBox22.Text = CAP
                Comune = Lettore(4) : TextBox25.Text = Comune
                RegMinSanITCA = Lettore(5) : TextBox19.Text = RegMinSanITCA
                Telefono = Lettore(6) : TextBox15.Text = Telefono
                Provincia = Lettore(7) : TextBox14.Text = Provincia
            End If
            Lettore.Close()
        Catch ex As Exception
        End Try
        ' This runs after the Try, so the connection ends up closed even when the Catch has taken
        ' an error.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' When the check fails, nothing is written and the boxes keep what was typed.
        If VerificaInserimento() = False Then
            MsgBox("Compilare tutti i campi prima di salvare.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' SalvaDati handles its own errors, so the reload below runs even after a failed save. In
        ' that case it shows the previous newest rows again.
        SalvaDati()
        ' Reading back right after the save sets the form-level variables to the stored values.
        CaricaDatiProprietario()
    End Sub

    ''' <summary>
    ''' Riporta a video la TipologiaAttività memorizzata come fa la Select Case di Button49, senza
    ''' toccare le caselle dei tipi di spesa appena caricate.
    ''' </summary>
    Private Sub ImpostaTipologiaAttività()
        ' Only Ottico and Parafarmacia give Struttura 1, TipoSpesaTipologia AD and RadioButton73.
        ' Veterinario gives SV. Each of the other listed values gives SP with RadioButton72.
        Select Case TipologiaAttività
            Case "Ottico"
                ComboBox3.SelectedItem = "Ottici Optometristi"
                TipoSpesaTipologia = "AD"
                RadioButton73.Checked = True
                Struttura = 1
            Case "Veterinario"
                ComboBox3.SelectedItem = "Medici Veterinari"
                TipoSpesaTipologia = "SV"
                RadioButton71.Checked = True
                Struttura = 0
            Case "Psicologo"
                ComboBox3.SelectedItem = "Psicologi"
                TipoSpesaTipologia = "SP"
                RadioButton72.Checked = True
                Struttura = 0
            Case "Infermiere"
                ComboBox3.SelectedItem = "Infermieri"
                TipoSpesaTipologia = "SP"
                RadioButton72.Checked = True
                Struttura = 0
            Case "Ostetrico"
                ComboBox3.SelectedItem = "Ostetriche/i"
                TipoSpesaTipologia = "SP"
                RadioButton72.Checked = True
                Struttura = 0
            Case "Radiologo"
                ComboBox3.SelectedItem = "Radiologia Medica"
                TipoSpesaTipologia = "SP"
                RadioButton72.Checked = True
                Struttura = 0
            Case "Parafarmacia"
                ComboBox3.SelectedItem = "Parafarmacia"
                TipoSpesaTipologia = "AD"
                RadioButton73.Checked = True
                Struttura = 1
            Case "Odontoiatri"
                ComboBox3.SelectedItem = "Medici Odontoiatri"
                TipoSpesaTipologia = "SP"
                RadioButton72.Checked = True
                Struttura = 0
            ' An unknown value exits here, before the visibility block, so the combo, radio
            ' buttons and visibility stay as they were.
            Case Else
                Exit Sub
        End Select
        ' I campi Regione, ASL e SSA si vedono solo per le attività con Struttura = 1.
        Dim Visibile As Boolean = (Struttura = 1)
        ' For example, "Parafarmacia" sets Struttura 1 and shows all nine controls, while
        ' "Infermiere" sets 0 and hides them.
        TextBox27.Visible = Visibile
        TextBox28.Visible = Visibile
        TextBox29.Visible = Visibile
        PictureBox36.Visible = Visibile
        PictureBox37.Visible = Visibile
        PictureBox38.Visible = Visibile
        Label23.Visible = Visibile
        Label24.Visible = Visibile
        Label26.Visible = Visibile
    End Sub

    ''' <summary>
    ''' Le casse del Manager Gestione: gli stessi nomi che CaricaCassa seleziona in ComboBox4.
    ''' </summary>
    Private Sub RiempiComboCasse()
        ' Clearing first keeps repeated calls from adding every name twice.
        ComboBox4.Items.Clear()
        ComboBox4.Items.AddRange(New Object() {"RCH Touch Me", "Smarty EPM", "Big 2 Touch", "Nettuna 700", "Ditron Nesso", "Ditron Quadra", _
            "Xml Multiplo", "KUBE F", "Fatture XLS", "MCT Over Globe", "Ditron MI320EJ", "Ditron Progress", "Nettuna 300", "Scontrini XLS", _
            "Honda RCH", "WINCOR NIXDORF LINK", "Nettuna 250", "Nettuna 3000", "Chicago 3i", "Nettuna Jet", "Nettuna 600", "Nettuna 7000", _
            "Coris Tech zero5", "Nettuna 7000 Plus", "System Connection Elegance Plus 8V", "Ditron RS40EJ", "RCH Globe", "Micrelec M110", _
            "RCH TILL", "MIAMI ecr 3i", "MCT Over Touch", "Micrelec Mi310", "Texas 3i Retail", "Micrelec Hydra", "Ditron Progress EJ", _
            "Ditron FP600", "Ditron Graphics EJ", "Ditron MikroPOS EJ", "Custom MAX", "Honda RCH R", "Ditron RS400", "Ditron Touch", _
            "Emotiq Nota", "Custom Big Plus", "RCH Asso", "Ditron Ideal", "Ital Retail Touch", "Edit EPM", "Spot MCT", "CK SCAH MAXI", _
            "Microlec EDOPlus", "Microlec Helios", "Olivetti Form 200 Plus", "DTR DCASH RT PLUS", "Ital Retail Nice", "Ditron IT X", _
            "RCH Print F", "Big 3 Touch"})
    End Sub

    Private Function VaggAssist() As Integer
        Try
            ' As in CaricaDatiProprietario, the connection is closed at the end whether or not it
            ' was open on entry.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim Comando As New OleDbCommand("SELECT NumeroAssistenza FROM TABNumeroAssistenza WHERE ID=0", objConnection)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
            ' The result of Read is not checked. With no row for ID 0, Lettore(0) throws and the
            ' Catch returns 0.
            Lettore.Read()
            VaggAssist = Lettore(0)
            Lettore.Close()
        Catch ex As Exception
            VaggAssist = 0
        End Try
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Function

    ''' <summary>
    ''' Svuota i campi di inserimento della riga (Panel1) della Trasmissione Singolo Documento.
    ''' </summary>
    Private Sub CancInserimento()
        TextBox1.Text = ""
        ' Each value must lie within that control's Minimum and Maximum, otherwise setting Value
        ' throws ArgumentOutOfRangeException.
        NumericUpDown1.Value = 1
        NumericUpDown2.Value = 0
    End Sub

    ''' <summary>
    ''' Svuota i campi della riga selezionata (Panel2) della Trasmissione Singolo Documento.
    ''' </summary>
    Private Sub CancSelezione()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
    End Sub

    ''' <summary>
    ''' Memorizza il N° Dispositivo di TextBox21; CercaCassa lo rilegge all'avvio.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Each click adds a new row, so numbers stored earlier stay in the table.
        Dim Comando As New OleDbCommand("INSERT INTO SistemaTSCassa (NumeroCassa) VALUES (?)", objConnection)
        ' The text is stored exactly as typed. OleDb binds the ? placeholder by position, so the
        ' parameter name does not matter.
        Comando.Parameters.AddWithValue("@NumeroCassa", TextBox21.Text)
        Comando.ExecuteNonQuery()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("N° Dispositivo memorizzato.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button62_Click(sender As Object, e As EventArgs) Handles Button62.Click
        Try
            ' Passing a link to Process.Start opens it with the shell's default handler. Any
            ' failure to start it shows the message with the link.
            Process.Start(LinkCredenziali)
        Catch ex As Exception
            MsgBox("Impossibile connettersi al Portale Tessera Sanitaria" & vbCrLf & "(" & LinkCredenziali & ")", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Chiede al server licenze (valori _Lic) se questo PC, identificato da SerialC, ha una licenza.
    ''' Solo una risposta positiva toglie la modalità DEMO; rifiuto o errore la lasciano, e Panel6
    ''' lo mostra.
    ''' </summary>
    Private Sub ControlloLicenza()
        ' The DEMO state is set first, so every path that does not reach the positive branch
        ' leaves TextBoxDemo at "0" with the DEMO labels.
        TextBoxDemo.Text = "0"
        Label46.Text = "Modalità DEMO - PC " & SerialC.Text
        Label47.Text = "Data verifica " & Date.Today.ToShortDateString
        ' A Connect Timeout of 5 seconds limits how long Open waits when the server cannot be
        ' reached.
        Dim ConnLic As New MySqlConnection("Server=" & DBHost_Lic & ";Database=" & DBNome_Lic & ";Uid=" & DBUser_Lic & ";Pwd=" & DBPass_Lic & ";Connect Timeout=5")
        Try
            ConnLic.Open()
            ' CURDATE() is evaluated on the server, so expiry is compared with the server's date.
            ' The >= test means a licence that ends today still counts.
            Dim Comando As New MySqlCommand("SELECT NumeroLicenza, Scadenza FROM Licenze WHERE SerialePC=?SerialePC AND Scadenza>=CURDATE()", ConnLic)
            ' MySql Connector names parameters with the ? prefix, so "?SerialePC" here must match
            ' the placeholder in the SQL text.
            Comando.Parameters.AddWithValue("?SerialePC", SerialC.Text)
            Dim Lettore As MySqlDataReader = Comando.ExecuteReader()
            If Lettore.Read() Then
                ' "1" in TextBoxDemo marks licensed mode. Only this branch sets it.
                TextBoxDemo.Text = "1"
                Label46.Text = "Modalità Licenza - PC " & SerialC.Text
                ' The expiry date comes from column 1 of the SELECT list, and the licence number
                ' from column 0.
                Label49.Text = "Licenza Attiva fino al " & CDate(Lettore(1)).ToShortDateString
                Label50.Text = ""
                ' L'ID Numerico della Licenza, che Shown legge da NLic subito dopo.
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                ' This writes the licence number into the single NLic row with ID 0 on the local
                ' database.
                Dim ComandoNLic As New OleDbCommand("UPDATE NLic SET CI=? WHERE ID=0", objConnection)
                ComandoNLic.Parameters.AddWithValue("@CI", CStr(Lettore(0)))
                ComandoNLic.ExecuteNonQuery()
                ' The connection is closed right after the update, so it is not left open for
                ' later local calls.
                objConnection.Close()
            Else
                Label49.Text = "Licenza da Attivare"
                Label50.Text = "Nessuna licenza per questo PC."
            End If
            Lettore.Close()
        Catch ex As Exception
            Label49.Text = "Licenza da Attivare"
            Label50.Text = "Server licenze non raggiungibile."
        End Try
        ' Calling Close on a connection whose Open failed does nothing, so this line runs on every
        ' path.
        ConnLic.Close()
    End Sub

    ''' <summary>
    ''' Verifica se lo storico (server _COL) è on-line. Il codice non ha un posto dove mostrarne
    ''' la risposta.
    ''' </summary>
    Private Sub ControlloOnLine()
        ' The connection string is built as in ControlloLicenza, but from the _COL values and with
        ' the same 5-second timeout.
        Dim ConnCol As New MySqlConnection("Server=" & DBHost_COL & ";Database=" & DBNome_COL & ";Uid=" & DBUser_COL & ";Pwd=" & DBPass_COL & ";Connect Timeout=5")
        Try
            ConnCol.Open()
            ConnCol.Ping()
        Catch ex As Exception
        End Try
        ConnCol.Close()
    End Sub

End Class
