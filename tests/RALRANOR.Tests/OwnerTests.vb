''' <summary>Dati della struttura, tipologia di attività e N° dispositivo (TabPage1/TabPage2).</summary>
Public Class OwnerTests
    ''' <summary>
    ''' The sixteen boxes get V0 to V15 by index. The reload checks show that TextBox24 (index 0)
    ''' feeds CodFiscP, TextBox30 (index 7) feeds PinCodeP and TextBox14 (index 15) feeds Provincia.
    ''' </summary>
    Private Shared ReadOnly Caselle As String() = {"TextBox24", "TextBox26", "TextBox27", "TextBox28", "TextBox29", "TextBox31", "TextBox32", "TextBox30", "TextBox16", "TextBox17", "TextBox18", "TextBox22", "TextBox25", "TextBox19", "TextBox15", "TextBox14"}

    Public Sub SalvaDatiRifiutaCampoVuotoPoiSalvaERicarica()
        Dim f = NuovoForm()
        For i As Integer = 0 To Caselle.Length - 1
            Campo(f, Caselle(i)).Text = "V" & i
        Next
        ' Two spaces count as an empty field. The save must be refused and the row count of
        ' SistemaTSdati must not change.
        Campo(f, "TextBox16").Text = "  "
        Dim prima = Sql("SELECT COUNT(*) FROM SistemaTSdati")(0)(0)
        Clicca(f, "Button9")
        Verifica(Messaggi.Any(Function(m) m.Contains("Compilare tutti i campi")), "rifiuto con un campo vuoto")
        Verifica(Sql("SELECT COUNT(*) FROM SistemaTSdati")(0)(0) = prima, "nulla salvato col campo vuoto")

        ' The apostrophe in the name checks that it is stored and read back unchanged.
        Campo(f, "TextBox16").Text = "Ottica D'Amico"
        ' The eleven digits must reappear in the pIva element of the XML preview after the
        ' restart.
        Campo(f, "TextBox26").Text = "01234567890"
        Clicca(f, "Button9")
        Verifica(Messaggi.Contains("Dati salvati."), "dati salvati")
        f.Close()

        ' Only a new form reading the stored data can show what was saved, so the first form is
        ' closed before the checks.
        Dim g = NuovoForm()
        Verifica(Campo(g, "TextBox16").Text = "Ottica D'Amico" AndAlso Campo(g, "RagSociale") = "Ottica D'Amico", "ragione sociale riletta")
        Verifica(Campo(g, "TextBox24").Text = "V0" AndAlso Campo(g, "CodFiscP") = "V0" AndAlso Campo(g, "PinCodeP") = "V7", "credenziali rilette")
        Verifica(Campo(g, "TextBox14").Text = "V15" AndAlso Campo(g, "Provincia") = "V15", "provincia riletta")
        Verifica(Campo(g, "TextBox8").Text.Contains("<pIva>01234567890</pIva>"), "P.IVA nell'anteprima XML")
        Verifica(Campo(g, "TextBox10").Text.Contains("Ottica D'Amico"), "ragione sociale nell'anteprima dello scontrino")
    End Sub

    Public Sub TipologiaAttivitaSopravviveAlRiavvio()
        Dim f = NuovoForm()
        Campo(f, "ComboBox3").SelectedItem = "Medici Veterinari"
        Clicca(f, "Button49")
        Risposte.Enqueue(DialogResult.Yes)
        ' Yes is queued before Button48 so it is ready for its confirmation.
        Clicca(f, "Button48")
        Verifica(Messaggi.Contains("Opzioni Tipologia di Spesa Salvate."), "tipologia salvata")
        f.Close()
        Try
            Dim g = NuovoForm()
            Verifica(Campo(g, "ComboBox3").Text = "Medici Veterinari", "attività riproposta")
            ' After the restart, Medici Veterinari must give spending type SV, structure 0 and
            ' RadioButton71 checked.
            Verifica(Campo(g, "TipoSpesaTipologia") = "SV" AndAlso Campo(g, "Struttura") = 0 AndAlso Campo(g, "RadioButton71").Checked, "tipo di spesa e struttura")
            Verifica(Campo(g, "CheckBox29").Checked AndAlso Campo(g, "CheckBox30").Checked AndAlso Not Campo(g, "CheckBox27").Checked, "caselle dei tipi di spesa")
            Verifica(Not Campo(g, "TextBox27").Visible, "campi della struttura nascosti")
            Verifica(Not Campo(g, "TextBox8").Text.Contains("<codiceRegione>"), "anteprima XML senza codici della struttura")
        Finally
            ' The Finally block writes fixed option values back even if a check fails, so the
            ' tests that run next start from the same options.
            Sql("UPDATE SistemaTSOpzioni SET OptTK=0,OptFC=0,OptFV=0,OptSV=0,OptSP=0,OptAD=1,OptAS=0,OptSR=0,OptCT=0,OptPI=0,OptIC=0,OptAA=1,TipologiaAttività='Ottico'")
        End Try
    End Sub

    Public Sub NumeroDispositivoMemorizzato()
        Dim f = NuovoForm()
        Campo(f, "TextBox21").Text = "42"
        ' Button7 stores the device number, and a new form must read 42 back into TextBox21 and
        ' into the XML preview.
        Clicca(f, "Button7")
        f.Close()
        Dim g = NuovoForm()
        Verifica(Campo(g, "TextBox21").Text = "42", "N° dispositivo riletto all'avvio")
        Verifica(Campo(g, "TextBox8").Text.Contains("<dispositivo>42</dispositivo>"), "N° dispositivo nell'anteprima XML")
    End Sub
End Class
