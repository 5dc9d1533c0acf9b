Imports System.Reflection

''' <summary>
''' InitializeComponentPart4 (filtri dell'elenco di TabPage3, TabPage8, TabPage11) e i gestori
''' che ora hanno la loro clausola Handles.
''' </summary>
Public Class Parte4Tests
    ''' <summary>CERCA (Button11) di TabPage3: lo scontrino mai inviato compare solo con CheckBox17.</summary>
    Public Sub CercaScontriniMaiInviati()
        Dim f = NuovoForm()
        Sql("DELETE FROM StoricoListaVendite WHERE IDLista=?", 9401)
        Sql("INSERT INTO StoricoListaVendite (IDLista,Codice,Descrizione,Quantita,Prezzo,DataLista,NumeroCassa,NumScontrino,CH,TesseraSanitaria,TipoSpesa,Cancellato) VALUES (?,?,?,?,?,?,?,?,?,?,?,?)",
            9401, "X1", "Prova", 1, 10.5, Date.Today, "1", "77", "S", "RSSMRA80A01H501U", "AD", 0)
        Dim griglia As DataGridView = Campo(f, "DataGridView1")
        Dim trovata = Function() griglia.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells(7).Value) = "9401")

        Clicca(f, "Button11")
        Verifica(Messaggi.Any(Function(m) m.StartsWith("Documenti trovati : ")), "la ricerca termina col conteggio")
        Verifica(trovata() Is Nothing, "senza CheckBox17 lo scontrino mai inviato non è elencato")

        CType(Campo(f, "CheckBox17"), CheckBox).Checked = True
        Clicca(f, "Button11")
        Dim riga = trovata()
        Verifica(riga IsNot Nothing, "con CheckBox17 lo scontrino mai inviato è elencato")
        Verifica(CStr(riga.Cells(4).Value) = "---" AndAlso CStr(riga.Cells(3).Value) = "77" AndAlso CStr(riga.Cells(8).Value) = "-1", "riga senza operazione: ---, numero 77, ID operazione -1")

        ' Il clic sulla riga mostra il documento nella scheda "Documento".
        griglia.CurrentCell = riga.Cells(1)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(griglia, New Object() {New DataGridViewCellEventArgs(1, riga.Index)})
        Dim documento = CType(Campo(f, "TextBox41"), TextBox).Text
        Verifica(documento.Contains("RSSMRA80A01H501U") AndAlso documento.Contains("10,50"), "il clic sulla riga mostra lo scontrino")
    End Sub

    ''' <summary>I codici d'esito diventano parole appena scritti (TabPage10, TabPage11, TabPage3).</summary>
    Public Sub EsitoInParole()
        Dim f = NuovoForm()
        CType(Campo(f, "TextBox60"), TextBox).Text = "W01"
        Verifica(CType(Campo(f, "TextBox59"), TextBox).Text = "Accolto con Segnalazione", "TextBox60 -> TextBox59")
        CType(Campo(f, "TextBox58"), TextBox).Text = "E05"
        Verifica(CType(Campo(f, "TextBox57"), TextBox).Text = "NON Accolto", "TextBox58 -> TextBox57")
        CType(Campo(f, "TextBox34"), TextBox).Text = "000"
        Verifica(CType(Campo(f, "TextBox35"), TextBox).Text = "Controllo Superato", "TextBox34 -> TextBox35")
    End Sub

    ''' <summary>Lasciando le caselle delle credenziali gli spazi finali cadono, quelli iniziali restano.</summary>
    Public Sub CredenzialiSenzaSpaziFinali()
        Dim f = NuovoForm()
        For Each nome In New String() {"TextBox24", "TextBox26", "TextBox30", "TextBox31", "TextBox32"}
            Dim casella As TextBox = Campo(f, nome)
            casella.Text = " ABC  "
            GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(casella, New Object() {EventArgs.Empty})
            Verifica(casella.Text = " ABC", nome & " senza spazi finali")
        Next
    End Sub

    ''' <summary>La scelta del registratore imposta la sua etichetta; le fatture XLS escludono gli altri.</summary>
    Public Sub SceltaRegistratore()
        Dim f = NuovoForm()
        CType(Campo(f, "RadioButton16"), RadioButton).Checked = True
        Verifica(CType(Campo(f, "Label57"), Label).Text = "File esportato da Smarty EPM", "RadioButton16")
        CType(Campo(f, "RadioButton15"), RadioButton).Checked = True
        Verifica(CType(Campo(f, "Label57"), Label).Text = "File esportato da RCH Touch Me", "RadioButton15")
        CType(Campo(f, "CheckBox18"), CheckBox).Checked = True
        Verifica(Not CType(Campo(f, "RadioButton16"), RadioButton).Enabled, "CheckBox18 esclude gli altri registratori")
    End Sub
End Class
