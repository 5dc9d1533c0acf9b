Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text between the first opening tag and the closing tag after it; "" when either is missing.
    ''' </summary>
    Private Function RecuperoStringa(ByVal Testo As String, ByVal Apertura As String, ByVal Chiusura As String) As String
        Dim Inizio As Integer = Testo.IndexOf(Apertura)
        If Inizio < 0 Then Return ""
        Inizio = Inizio + Apertura.Length
        Dim Fine As Integer = Testo.IndexOf(Chiusura, Inizio)
        If Fine < 0 Then Return ""
        Return Testo.Substring(Inizio, Fine - Inizio)
    End Function

    ''' <summary>
    ''' The amount as text with two decimals and the current culture's separator, e.g. "12,50".
    ''' </summary>
    Private Function ControlloDecimali(ByVal Valore As Object) As String
        Return Format(CDbl(Valore), "0.00")
    End Function

    ''' <summary>
    ''' The 1-based number of the Excel column letters, A=1 to AZ=52. Other text throws; CreaFileXML and
    ''' CreaFileXMLscontrini show its message.
    ''' </summary>
    Private Function CalcolaColonna(ByVal Lettere As String) As Integer
        Dim Alfabeto As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        If Lettere.Length = 1 AndAlso Alfabeto.Contains(Lettere) Then
            Return Alfabeto.IndexOf(Lettere) + 1
        End If
        If Lettere.Length = 2 AndAlso Lettere.Substring(0, 1) = "A" AndAlso Alfabeto.Contains(Lettere.Substring(1, 1)) Then
            Return 26 + Alfabeto.IndexOf(Lettere.Substring(1, 1)) + 1
        End If
        Throw New ArgumentException("Lettera della colonna non valida: '" & Lettere & "' (ammesse da A a AZ).")
    End Function

    Private Function ContaRigheScontrino(ByVal PercorsoFile As String) As Integer
        Dim Documento As New System.Xml.XmlDocument()
        Documento.Load(PercorsoFile)
        Return Documento.GetElementsByTagName("voceSpesa").Count
    End Function

    Private Function RicavaTipoSpesa(ByVal PercorsoFile As String, ByVal Riga As Integer) As String
        Dim Documento As New System.Xml.XmlDocument()
        Documento.Load(PercorsoFile)
        Return Documento.GetElementsByTagName("voceSpesa")(Riga)("tipoSpesa").InnerText
    End Function

    Private Function RicavaCostoSpesa(ByVal PercorsoFile As String, ByVal Riga As Integer) As String
        Dim Documento As New System.Xml.XmlDocument()
        Documento.Load(PercorsoFile)
        Return Documento.GetElementsByTagName("voceSpesa")(Riga)("importo").InnerText
    End Function

    ''' <summary>
    ''' Checks the form of an Italian tax code and its control character (the 16th).
    ''' </summary>
    Private Function controlloCODFISC(ByVal CodiceFiscale As String) As Boolean
        If Not System.Text.RegularExpressions.Regex.IsMatch(CodiceFiscale, "^[A-Z]{6}[0-9LMNPQRSTUV]{2}[ABCDEHLMPRST][0-9LMNPQRSTUV]{2}[A-Z][0-9LMNPQRSTUV]{3}[A-Z]$") Then
            Return False
        End If
        ' Values of the characters in odd positions (1st, 3rd, ...); digits count as the letters in the same place (0=A, 1=B, ..., 9=J).
        Dim Dispari As Integer() = {1, 0, 5, 7, 9, 13, 15, 17, 19, 21, 2, 4, 18, 20, 11, 3, 6, 8, 12, 14, 16, 10, 22, 25, 24, 23}
        Dim Somma As Integer = 0
        For i As Integer = 0 To 14
            Dim Carattere As Char = CodiceFiscale(i)
            Dim Valore As Integer
            If Char.IsDigit(Carattere) Then
                Valore = AscW(Carattere) - AscW("0"c)
            Else
                Valore = AscW(Carattere) - AscW("A"c)
            End If
            If i Mod 2 = 0 Then
                Somma = Somma + Dispari(Valore)
            Else
                Somma = Somma + Valore
            End If
        Next
        Return CodiceFiscale(15) = ChrW(AscW("A"c) + Somma Mod 26)
    End Function

    ''' <summary>
    ''' The PIN encrypted for the Sistema TS, the way Crittografa encrypts with SanitelCF.cer.
    ''' </summary>
    Private Function CifraPinCode(ByVal PinCode As String) As String
        Return Crittografa(PinCode)
    End Function

    ''' <summary>
    ''' The counterpart of Crittografa, with the same certificate. With only the public key the
    ''' decryption fails and, as in Crittografa, an empty string is returned.
    ''' </summary>
    Public Function DECrittografa(ByVal testo As String) As String
        Try
            Dim author_store As String = Application.StartupPath & "\SanitelCF.cer"
            Dim cryptostore As New System.Security.Cryptography.X509Certificates.X509Certificate2(author_store)
            Dim provider As System.Security.Cryptography.RSACryptoServiceProvider = CType(cryptostore.PublicKey.Key, Security.Cryptography.RSACryptoServiceProvider)
            Dim decryptedBytes As Byte() = provider.Decrypt(Convert.FromBase64String(testo), False)
            Return System.Text.ASCIIEncoding.ASCII.GetString(decryptedBytes)
        Catch

            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Validates the file against schema.xsd beside the program. The errors go into sErrori and bReturn
    ''' becomes False; without the schema the file is not valid.
    ''' </summary>
    Private Function ValidateXML(ByVal PercorsoFile As String) As Boolean
        bReturn = True
        sErrori = ""
        Try
            Dim Impostazioni As New System.Xml.XmlReaderSettings()
            Impostazioni.Schemas.Add(Nothing, Application.StartupPath & "\schema.xsd")
            Impostazioni.ValidationType = System.Xml.ValidationType.Schema
            AddHandler Impostazioni.ValidationEventHandler, Sub(s, ev)
                                                                 bReturn = False
                                                                 sErrori = sErrori & ev.Message & vbCrLf
                                                             End Sub
            Using Lettore As System.Xml.XmlReader = System.Xml.XmlReader.Create(PercorsoFile, Impostazioni)
                While Lettore.Read()
                End While
            End Using
        Catch ex As Exception
            bReturn = False
            sErrori = sErrori & ex.Message & vbCrLf
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' The receipt of the XML in TextBox80, shown in TextBox81. MostraScontrinoDaElenco builds it in the
    ''' list's boxes, whose text is then put back as it was.
    ''' </summary>
    Private Sub CaricaScontrinoXMLCSelezionato()
        Dim Testo47 As String = TextBox47.Text
        Dim Testo48 As String = TextBox48.Text
        Try
            MostraScontrinoDaElenco(TextBox80.Text)
            TextBox81.Text = TextBox48.Text
        Finally
            TextBox47.Text = Testo47
            TextBox48.Text = Testo48
        End Try
    End Sub

End Class
