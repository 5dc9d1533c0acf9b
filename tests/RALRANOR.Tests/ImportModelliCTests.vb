''' <summary>
''' Importazione dei modelli di Panel23 con RadioButton da 82 a 98 che ImportTests non copre: per
''' ogni modello un file minimo nel tracciato del suo lettore, importato due volte con Button24 e
''' poi elencato da CERCA (vedi ImportTests.Importa).
''' </summary>
Public Class ImportModelliCTests
    Inherits ImportTests

    ' Intestazione EURO, matricola da una prima lettura o dalla riga "***"/"TN"/"ZR"/"XM".

    Public Sub DitronTouch()
        ' Same sample as the other four-digit SCONTR. FISCALE samples, selected through a
        ' different radio button.
        Importa("RadioButton82", ".txt", {"     DITRON  DK 72000123", _
            Space(20) & "EURO", _
            "OPER. 1", _
            "SCONTR. FISCALE N. 0042", _
            "05-03-2025 10:30", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub EmotiqNota()
        ' Four repeated lines sit between the model line and the EURO header, and the five-digit
        ' N.00042 must still yield 42.
        Importa("RadioButton83", ".txt", {"    EMOTIQ  NO 72000123", _
            "SCONTRINI PARLANTI", "SCONTRINI PARLANTI", "SCONTRINI PARLANTI", "SCONTRINI PARLANTI", _
            Space(28) & "EURO", _
            "05/03/2025 10:30 SCONTR. N.00042", _
            "CODICE FISCALE: " & CF, _
            "TOTALE  12,50"}, "42|123|12,50")
    End Sub

    Public Sub CustomBigPlus()
        ' The serial ends in X and the total line has trailing spaces, yet the expected device is
        ' 123 and the total 12,50.
        Importa("RadioButton84", ".txt", {"       CUSTOM  BD 72000123X", _
            Space(28) & "EURO", _
            "05/03/25 10:30 SF." & Space(10) & "0042", _
            "CF." & Space(13) & CF, _
            "TOTALE" & Space(18) & "12,50   "}, "42|123|12,50")
    End Sub

    Public Sub RCHAsso()
        ' There is no model line at the top, so the device comes from the starred closing line.
        Importa("RadioButton85", ".txt", {Space(28) & "EURO", _
            "NR.0042  05/03/25 10:30", _
            "C.F. " & CF, _
            "TOTALE EURO" & Space(8) & "12,50", _
            "    *** ASSO    123 ***"}, "42|123|12,50")
    End Sub

    Public Sub DitronIdeal()
        ' REG. and OP. appear in swapped order and the total precedes the date line; the fiscal
        ' code is indented eight spaces after its label.
        Importa("RadioButton86", ".txt", {"     DITRON  HD 72000123", _
            Space(28) & "EURO", _
            "REG. 01    OP. 01", _
            "TOTALE  12,50", _
            "05-03-2025 10:30 SF.0042", _
            "C.F. / P.IVA DEL CLIENTE", _
            Space(8) & CF}, "42|123|12,50")
    End Sub

    Public Sub ItalRetailTouch()
        ' The device 123 is taken from the end of the first line, after the TO1B code and ten
        ' spaces; the dashed line closes the receipt.
        Importa("RadioButton87", ".txt", {"    ITALRETAIL TO1B" & Space(10) & "123", _
            "Battuta 1", _
            Space(28) & "EURO", _
            "TOTALE EURO" & Space(16) & "12,50", _
            "05/03/25 10:30 SF." & Space(26) & "0042", _
            "COD.FISC.: " & CF, _
            "----------------"}, "42|123|12,50")
    End Sub

    Public Sub EditEPM()
        ' The device comes from the ZR line, and the number follows SC.N. on the date line.
        Importa("RadioButton88", ".txt", {Space(20) & "EURO", _
            "05-03-25 10:30 SC.N.0042", _
            "C.F.    " & CF, _
            "TOTALE EURO      12,50", _
            Space(5) & "ZR 72000123"}, "42|123|12,50")
    End Sub

    Public Sub CKSCAHMAXI()
        ' Here the expected device 123 is not the last three digits of 72123456 but the three
        ' after 72; a dotted line separates fiscal code and total.
        Importa("RadioButton90", ".txt", {Space(28) & "EURO", _
            "05-03-2025 10:30 SCONTR. N.00042", _
            "CODICE FISCALE: " & CF, _
            "......................", _
            "TOTALE" & Space(10) & "12,50", _
            Space(16) & "XM 72123456"}, "42|123|12,50")
    End Sub

    Public Sub DitronITX()
        ' The total line holds the euro sign, which Scrivi writes as a multi-byte UTF-8 sequence,
        ' so the reader gets non-ASCII text.
        Importa("RadioButton97", ".txt", {"   *** DITRON ITX ***", _
            Space(20) & "EURO", _
            "05-03-2025 10:30 SF.0042", _
            "C.F. / P.IVA DEL CLIENTE", _
            "    " & CF, _
            "TOTALE €" & Space(10) & "12,50", _
            Space(8) & "TN 72000123"}, "42|123|12,50")
    End Sub

    ' Intestazione DOCUMENTO COMMERCIALE (registratori telematici).

    Public Sub SpotMCT()
        ' DOCUMENTO N. 0001-0042 is expected as 42 here, unlike the last sample of this class,
        ' which keeps 0001-0042 whole.
        Importa("RadioButton89", ".txt", {"DOCUMENTO COMMERCIALE", _
            "       05-03-2025 10:30", _
            "     DOCUMENTO N. 0001-0042", _
            "C.F. Cliente " & CF, _
            "TOTALE COMPLESSIVO     12,50", _
            "        *** MCT     123 ***", _
            "** REGISTRATORE TELEMATICO **"}, "42|123|12,50")
    End Sub

    Public Sub MicrelecEDOPlusTXT()
        ' Time comes before the date, and the payment line repeats 12,50 after the total; the
        ' expected total stays 12,50, not their sum.
        Importa("RadioButton91", ".txt", {"DOCUMENTO COMMERCIALE", _
            Space(9) & "## MICRELEC      123", _
            "       10:30  05/03/2025", _
            "DOCUMENTO N." & Space(16) & "0042  ", _
            "C.F. CLIENTE " & CF, _
            "TOTALE COMPLESSIVO     12,50", _
            "PAGAMENTO ELETTRONICO  12,50"}, "42|123|12,50")
    End Sub

    Public Sub ItalRetailNice()
        ' The device 123 follows BENI on the first line, before the DOCUMENTO COMMERCIALE header;
        ' the RESTO 0,00 line after the total must not change it.
        Importa("RadioButton95", ".txt", {Space(11) & "BENI" & Space(4) & "123", _
            "      DOCUMENTO COMMERCIALE     ", _
            "05/03/25 10:30" & Space(5) & "DOC.N." & Space(3) & "0042", _
            "CF." & Space(5) & CF, _
            "TOTALE COMPLESSIVO" & Space(10) & "12,50", _
            "RESTO" & Space(16) & "0,00"}, "42|123|12,50")
    End Sub

    Public Sub DCASHPLUSWIFI()
        ' The fiscal code stands alone on the line after NO Cliente, and the device follows the
        ' EDM prefix on the first line.
        Importa("RadioButton96", ".txt", {"EDM" & Space(15) & "123", _
            "  DOCUMENTO COMMERCIALE  ", _
            "     DOCUMENTO N. 0001-0042", _
            Space(8) & "05-03-2025 10:30", _
            "NO Cliente" & Space(11), _
            CF, _
            "TOTALE COMPLESSIVO    12,50", _
            "------------"}, "42|123|12,50")
    End Sub

    Public Sub RCHPrintF()
        ' Same DOCUMENTO N. field as the samples above, but here the expected number is the whole
        ' 0001-0042.
        Importa("RadioButton98", ".txt", {"DOCUMENTO COMMERCIALE", _
            Space(15) & "05-03-2025 10:30", _
            "DOCUMENTO N." & Space(14) & "0001-0042", _
            "C.F. Cliente " & CF, _
            "PAGAMENTO: CONTANTI", _
            "TOTALE COMPLESSIVO     12,50", _
            " *** RCH PRINT F" & Space(12) & "123 ***"}, "0001-0042|123|12,50")
    End Sub
End Class
