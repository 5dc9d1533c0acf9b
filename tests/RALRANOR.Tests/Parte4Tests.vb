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
End Class
