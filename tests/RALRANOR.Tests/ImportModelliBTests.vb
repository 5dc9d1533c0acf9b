''' <summary>
''' Importazione (TabPage11) dei modelli di Panel23 da RadioButton45 a RadioButton69 non coperti da
''' ImportTests: un file minimo nel tracciato del lettore già esistente, per lo stesso percorso
''' (Sfoglia, Importa due volte, CERCA).
''' </summary>
Public Class ImportModelliBTests
    Inherits ImportTests

    ' Forma A con matricola dalla riga del codice modello (IDT TE, ##  TN, DK, FP).

    Public Sub Texas3iRetail()
        Importa("RadioButton62", ".txt", {"      IDT TE 72000123", _
            Space(20) & "EURO", _
            "05-03-2025 10:30 SF00042", _
            "CODICE FISCALE CLIENTE", _
            CF, _
            "TOTALE EURO" & Space(10) & "12,50"}, "42|123|12,50")
    End Sub

    Public Sub MicrelecHydra()
        Importa("RadioButton63", ".txt", {"##  TN 72MEY000123", _
            Space(43) & "EURO", _
            "05/03/2025 10:30", _
            "SCONTRINO FISCALE     000042", _
            "C.F.: " & CF, _
            "TOTALE" & Space(15) & "12,50"}, "42|123|12,50")
    End Sub

    Public Sub DitronProgressEJ()
        Importa("RadioButton64", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OP. 1", _
            "SCONTR. FISCALE N. 0042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub DitronFP600()
        Importa("RadioButton65", ".txt", {"     DITRON  FP 72000123", _
            Space(26) & "EURO", _
            "OPER. 1", _
            "SCONTRINO FISCALE N. 0042", _
            "  05-03-2025   10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub DitronGraphicsEJ()
        Importa("RadioButton66", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OPER. 1", _
            "SCONTR. FISCALE N. 00042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub
End Class
