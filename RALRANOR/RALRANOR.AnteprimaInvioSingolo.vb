' Drives the preview panel for sending a single expense document. It fills the expense-type and
' activity combo boxes, applies an activity profile chosen in ComboBox3, and renders two previews
' from the same form data. VisualScontrinoInvio lays out a fixed-width receipt text in TextBox10.
' VisualXMLInvio builds an XML document in the shared field TestoXML, shows it in TextBox8, and
' encrypts tax codes through Crittografa. Button49_Click sets the shared fields TipologiaAttività,
' TipoSpesaTipologia and Struttura before rebuilding both previews, and CercaCassa supplies the
' device number in TextBox21 that both previews read.
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.Data.Common
Imports System.Environment
Imports System.Text
Imports System.Math
Imports System.Xml
Imports System.IO.Ports
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads NumeroCassa from the row with the highest ID into TextBox21. If the table is empty,
    ''' reading the column throws and TextBox21 is cleared.
    ''' </summary>
    Private Sub CercaCassa()
        ' The connection is opened before the Try, so a missing or locked Database.mdb raises to
        ' the caller instead of clearing TextBox21.
        Dim connessione As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        'Apre la connessione solo se è chiusa
        If connessione.State = ConnectionState.Closed Then
            connessione.Open()
        End If
        Try
            Dim Comando As OleDbCommand
            Dim LeggiRiga As OleDbDataReader
            ' Only the first row of the descending result is read, so every earlier NumeroCassa is
            ' ignored.
            Dim Query As String = "SELECT NumeroCassa " & _
                               "FROM SistemaTSCassa " & _
                               "ORDER BY ID Desc"
            Comando = New OleDbCommand(Query, connessione)
            LeggiRiga = Comando.ExecuteReader()
            LeggiRiga.Read()
            ' A NULL NumeroCassa also throws on the implicit conversion to String and ends in the
            ' same Catch, leaving TextBox21 empty.
            TextBox21.Text = LeggiRiga(0)
            LeggiRiga.Close()
        Catch ex4 As Exception
            TextBox21.Text = ""
        End Try

        'Se la connessione è aperta, chiudila
        If connessione.State = ConnectionState.Open Then
            connessione.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox2 from the expense-type check boxes in a fixed order, so the list offers
    ''' only the types enabled by the profile last applied in Button49_Click.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        ComboBox2.Items.Clear()
        If CheckBox32.Checked = True Then
            'TK - Tiket
            ComboBox2.Items.Add("TK - Tiket")
        End If
        If CheckBox31.Checked = True Then
            '"FC - Farmaco"
            ComboBox2.Items.Add("FC - Farmaco")
        End If
        If CheckBox30.Checked = True Then
            '"FV - Farmaco Veterinario"
            ComboBox2.Items.Add("FV - Farmaco Veterinario")
        End If
        If CheckBox29.Checked = True Then
            '"SV - Spese Veterinarie"
            ComboBox2.Items.Add("SV - Spese Veterinarie")
        End If
        If CheckBox28.Checked = True Then
            '"SP - Prestazioni Sanitarie"
            ComboBox2.Items.Add("SP - Prestazioni Sanitarie")
        End If
        If CheckBox27.Checked = True Then
            '"AD - Marchio CE"
            ComboBox2.Items.Add("AD - Marchio CE")
        End If
        If CheckBox21.Checked = True Then
            '"AS - Farmacia dei servizi"
            ComboBox2.Items.Add("AS - Farmacia dei servizi")
        End If
        If CheckBox22.Checked = True Then
            '"SR - Diagnostiche/Strumentali"
            ComboBox2.Items.Add("SR - Diagnostiche/Strumentali")
        End If
        If CheckBox23.Checked = True Then
            '"CT - CureTermali"
            ComboBox2.Items.Add("CT - Cure Termali")
        End If
        If CheckBox24.Checked = True Then
            '"PI - Protesica/Integrativa"
            ComboBox2.Items.Add("PI - Protesica/Integrativa")
        End If
        If CheckBox25.Checked = True Then
            '"IC - ChirurgiaEstetica"
            ComboBox2.Items.Add("IC - Chirurgia Estetica")
        End If
        If CheckBox26.Checked = True Then
            '"AA - Altre Spese"
            ComboBox2.Items.Add("AA - Altre Spese")
        End If
        ' AD wins as the default selection whenever its box is ticked; otherwise AA is chosen,
        ' which Button49_Click ticks through CheckBox26 for every profile.
        If CheckBox27.Checked = True Then
            ComboBox2.SelectedItem = "AD - Marchio CE"
        Else
            ComboBox2.SelectedItem = "AA - Altre Spese"
        End If
    End Sub
    ''' <summary>
    ''' Each entry must match a Case label in Button49_Click exactly; otherwise no Case runs there
    ''' and TipologiaAttività, TipoSpesaTipologia and Struttura keep their previous values.
    ''' </summary>
    Private Sub RiempiTipoDiAttività()
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add("Ottici Optometristi")
        ComboBox3.Items.Add("Medici Veterinari")
        ComboBox3.Items.Add("Psicologi")
        ComboBox3.Items.Add("Infermieri")
        ComboBox3.Items.Add("Ostetriche/i")
        ComboBox3.Items.Add("Radiologia Medica")
        ComboBox3.Items.Add("Parafarmacia")
        ComboBox3.Items.Add("Medici Odontoiatri")
        ComboBox3.SelectedItem = "Ottici Optometristi"
    End Sub
    ''' <summary>
    ''' Applies the activity profile named in ComboBox3. It clears every expense-type box except AA,
    ''' ticks the types that profile allows, and sets the shared fields the previews read. Only
    ''' Ottici Optometristi and Parafarmacia show TextBox27 to TextBox29 with their labels and
    ''' icons; every other profile hides them.
    ''' </summary>
    Private Sub Button49_Click(sender As System.Object, e As System.EventArgs) Handles Button49.Click
        CheckBox21.Checked = False
        CheckBox22.Checked = False
        CheckBox23.Checked = False
        CheckBox24.Checked = False
        CheckBox25.Checked = False
        CheckBox27.Checked = False
        CheckBox28.Checked = False
        CheckBox29.Checked = False
        CheckBox30.Checked = False
        CheckBox31.Checked = False
        CheckBox32.Checked = False
        ' AA - Altre Spese stays enabled for every profile, giving RiempiTipoDiSpesa a fallback to
        ' select when AD is not ticked.
        CheckBox26.Checked = True
        Select Case ComboBox3.Text
            Case "Ottici Optometristi"
                CheckBox27.Checked = True
                TipologiaAttività = "Ottico"
                TipoSpesaTipologia = "AD"

                RadioButton73.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = True
                TextBox28.Visible = True
                TextBox29.Visible = True
                PictureBox36.Visible = True
                PictureBox37.Visible = True
                PictureBox38.Visible = True
                Label23.Visible = True
                Label24.Visible = True
                Label26.Visible = True

                ' Struttura = 1 makes VisualXMLInvio add the region, ASL and SSA codes inside the
                ' proprietario element; the profiles setting 0 omit them.
                Struttura = 1
            Case "Medici Veterinari"
                CheckBox30.Checked = True
                CheckBox29.Checked = True
                TipologiaAttività = "Veterinario"
                TipoSpesaTipologia = "SV"

                RadioButton71.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False

                Struttura = 0
            Case "Psicologi"
                CheckBox28.Checked = True
                TipologiaAttività = "Psicologo"
                TipoSpesaTipologia = "SP"

                RadioButton72.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False
                Struttura = 0
            Case "Infermieri"
                CheckBox28.Checked = True
                TipologiaAttività = "Infermiere"
                TipoSpesaTipologia = "SP"

                RadioButton72.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False

                Struttura = 0
            Case "Ostetriche/i"
                CheckBox28.Checked = True
                TipologiaAttività = "Ostetrico"
                TipoSpesaTipologia = "SP"

                RadioButton72.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False

                Struttura = 0
            Case "Radiologia Medica"
                CheckBox28.Checked = True
                TipologiaAttività = "Radiologo"
                TipoSpesaTipologia = "SP"

                RadioButton72.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False

                Struttura = 0
            ' Parafarmacia enables the widest set: FV, FC, AD, AS and PI, plus AA from the reset
            ' above.
            Case "Parafarmacia"
                CheckBox30.Checked = True
                CheckBox31.Checked = True
                CheckBox27.Checked = True
                CheckBox21.Checked = True
                CheckBox24.Checked = True
                TipologiaAttività = "Parafarmacia"
                TipoSpesaTipologia = "AD"

                RadioButton73.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = True
                TextBox28.Visible = True
                TextBox29.Visible = True
                PictureBox36.Visible = True
                PictureBox37.Visible = True
                PictureBox38.Visible = True
                Label23.Visible = True
                Label24.Visible = True
                Label26.Visible = True

                Struttura = 1
            ' Odontoiatri enables AD, SP and PI but reports SP as its TipoSpesaTipologia.
            Case "Medici Odontoiatri"
                CheckBox27.Checked = True
                CheckBox28.Checked = True
                CheckBox24.Checked = True
                TipologiaAttività = "Odontoiatri"
                TipoSpesaTipologia = "SP"

                RadioButton72.Checked = True 'Imposta la radio dell'indirizzo come Prevalente
                TextBox27.Visible = False
                TextBox28.Visible = False
                TextBox29.Visible = False
                PictureBox36.Visible = False
                PictureBox37.Visible = False
                PictureBox38.Visible = False
                Label23.Visible = False
                Label24.Visible = False
                Label26.Visible = False

                Struttura = 0
        End Select
        ' The previews are rebuilt after the Select so they read the values just assigned;
        ' switching to Ottici, for example, adds the ITCA line to the receipt and the region codes
        ' to the XML.
        ImpostaTipologiaAttività()
        VisualScontrinoInvio()
        VisualXMLInvio()

        ' The list is reloaded only when DataGridView6 already holds rows: by RiempiCancellazioni
        ' when CheckBox35 is ticked, otherwise by RiempiListaDaTABCassa. The progress bar is then
        ' rescaled to the reloaded row count.
        If DataGridView6.RowCount > 0 Then
            If CheckBox35.Checked = True Then
                RiempiCancellazioni()
            Else
                RiempiListaDaTABCassa()
            End If
            ProgressBar2.Maximum = DataGridView6.RowCount
            ProgressBar2.Value = 0

        End If

        ControlloLicenza()
        ' Nothing in this handler writes to the database, so the user is reminded that saving is a
        ' separate step.
        MsgBox("Per rendere le modifiche permanenti cliccare sul tasto 'Salva Tipologia'.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Builds a monospace receipt. It has a centred header from the business fields, the citizen
    ''' tax code, then two lines per DataGridView2 row, a total and a footer. Column 2 is the
    ''' quantity, column 3 the unit price and column 4 the expense type code; column 1 is printed as
    ''' the line text.
    ''' </summary>
    Private Sub VisualScontrinoInvio()
        Dim Testo As String = ""
        Dim Spazi As Integer
        Dim SpaziIniziale2, SpaziCifre As String
        Dim TotCifre As Double = 0
        Dim SpaziTot As Integer
        Dim SpaziX As Integer

        SpaziIniziale2 = ""
        SpaziCifre = ""
        ' Each header line is preceded by 22 minus half its length in spaces, and the implicit
        ' Double-to-Integer conversion rounds that half to the nearest integer, ties to even. For
        ' example, a 15-character name gives 22 - 7.5 = 14.5, which rounds to 14 spaces. A line
        ' over 44 characters gives a negative count, so its loop runs zero times and the line is
        ' not indented.
        SpaziTot = 22
        TextBox10.Text = ""

        Testo = Chr(13) & Chr(10)
        SpaziX = (RagSociale.Length)
        Spazi = (SpaziTot - (SpaziX / 2))
        For I As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & RagSociale & Chr(13) & Chr(10)
        SpaziX = (Indirizzo & " N°" & Nciv).Length
        Spazi = (SpaziTot - (SpaziX / 2))
        For Z As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & Indirizzo & " N°" & Nciv & Chr(13) & Chr(10)
        SpaziX = (CAP & " " & Comune & " " & Provincia).Length
        Spazi = (SpaziTot - (SpaziX / 2))
        For A As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & CAP & " " & Comune & " " & Provincia & Chr(13) & Chr(10)
        SpaziX = ("P.IVA " & PivaP).Length
        Spazi = (SpaziTot - (SpaziX / 2))
        For B As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & "P.IVA " & PivaP & Chr(13) & Chr(10)
        SpaziX = ("C.F. " & CodFiscP).Length
        Spazi = (SpaziTot - (SpaziX / 2))
        For C As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & "C.F. " & CodFiscP & Chr(13) & Chr(10)
        SpaziX = ("Telefono " & Telefono).Length
        Spazi = (SpaziTot - (SpaziX / 2))
        For D As Integer = 0 To Spazi - 1
            Testo = Testo & " "
        Next
        Testo = Testo & "Telefono " & Telefono & Chr(13) & Chr(10)
        '****************************
        If TipologiaAttività = "Ottico" Then
            SpaziX = ("Reg. Min. San. ITCA-" & RegMinSanITCA).Length
            Spazi = (SpaziTot - (SpaziX / 2))
            For E As Integer = 0 To Spazi - 1
                Testo = Testo & " "
            Next
            Testo = Testo & "Reg. Min. San. ITCA-" & RegMinSanITCA & Chr(13) & Chr(10)
        End If
        '****************************
        Testo = Testo & Chr(13) & Chr(10)

        Testo = Testo & "-------------------------------------------" & Chr(13) & Chr(10)
        ' The citizen tax code appears in clear here, while the XML preview carries it only in
        ' encrypted form.
        Testo = Testo & "          C. F. " & TextBox20.Text & Chr(13) & Chr(10)
        Testo = Testo & "-------------------------------------------" & Chr(13) & Chr(10)
        Testo = Testo & Chr(13) & Chr(10)
        Testo = Testo & "                                       EURO" & Chr(13) & Chr(10)
        For I As Integer = 0 To DataGridView2.RowCount - 1

            ' Pads the quantity so that quantity plus padding fill six characters; quantity 12
            ' (two characters) gets four spaces. Lengths outside 1 to 4 keep whatever SpaziCifre
            ' held from its previous assignment.
            Select Case DataGridView2(2, I).Value.ToString.Length
                Case 4
                    SpaziCifre = "  "
                Case 3
                    SpaziCifre = "   "
                Case 2
                    SpaziCifre = "    "
                Case 1
                    SpaziCifre = "     "
            End Select
            Testo = Testo & " Q.tà " & DataGridView2(2, I).Value & SpaziCifre & " Tipo Spesa (" & DataGridView2(4, I).Value & ")" & Chr(13) & Chr(10)

            ' Right-aligns the price in a seven-character field under the EURO heading: '12,50'
            ' has length 5 and gets two spaces. Other lengths reuse the previous padding, as
            ' above.
            Select Case DataGridView2(3, I).Value.ToString.Length
                Case 7
                    SpaziCifre = ""
                Case 6
                    SpaziCifre = " "
                Case 5
                    SpaziCifre = "  "
                Case 4
                    SpaziCifre = "   "
            End Select

            Testo = Testo & " " & DataGridView2(1, I).Value & " €" & SpaziCifre & DataGridView2(3, I).Value & Chr(13) & Chr(10)
            ' The total adds quantity times unit price for each row; rows 2 × 12.50 and 1 × 5.00
            ' give 30.
            TotCifre = TotCifre + (DataGridView2(2, I).Value * DataGridView2(3, I).Value)

        Next
        Testo = Testo & "-------------------------------------------" & Chr(13) & Chr(10)

        ' The padding is sized from the unrounded total passed through ControlloDecimali, while
        ' the printed value is first rounded to two decimals.
        Select Case ControlloDecimali((TotCifre)).ToString.Length
            Case 7
                SpaziCifre = ""
            Case 6
                SpaziCifre = " "
            Case 5
                SpaziCifre = "  "
            Case 4
                SpaziCifre = "   "
        End Select

        Testo = Testo & " Totale                            €" & SpaziCifre & ControlloDecimali((Math.Round(TotCifre, 2))) & Chr(13) & Chr(10)

        Testo = Testo & Chr(13) & Chr(10)
        Testo = Testo & Chr(13) & Chr(10)
        ' Substring(0, 10) keeps the first ten characters of the default date-time string, which
        ' is the date part under formats such as dd/MM/yyyy.
        Testo = Testo & " Data " & DateTimePicker1.Value.ToString.Substring(0, 10) & Chr(13) & Chr(10)
        Testo = Testo & Chr(13) & Chr(10)
        ' Device number 1 is treated as an invoice: only the invoice number is printed, and the
        ' receipt and cash lines and the greeting are omitted.
        If TextBox21.Text <> "1" Then
            Testo = Testo & " Scontrino n° " & TextBox23.Text & Chr(13) & Chr(10)
            Testo = Testo & " Cassa : " & TextBox21.Text & Chr(13) & Chr(10)
            Testo = Testo & Chr(13) & Chr(10)
            Testo = Testo & "           Grazie e arrivederci"
        Else
            Testo = Testo & " Fattura n° " & TextBox23.Text & Chr(13) & Chr(10)
        End If

        TextBox10.Text = Testo
    End Sub
    ''' <summary>
    ''' Encrypts text with the RSA public key of SanitelCF.cer beside the executable and returns the
    ''' ciphertext as Base64. The text is converted as ASCII, and Encrypt with False selects PKCS#1
    ''' v1.5 padding, so the input must fit within the key size minus 11 bytes. On any exception it
    ''' returns an empty string, and the warning box appears only when the input was not empty.
    ''' </summary>
    Public Function Crittografa(ByVal testo As String) As String
        Try
            Dim author_store As String = Application.StartupPath & "\SanitelCF.cer"
            Dim cryptostore As New System.Security.Cryptography.X509Certificates.X509Certificate2(author_store)
            Dim encryptedBytes As Byte()
            Dim provider As System.Security.Cryptography.RSACryptoServiceProvider = CType(cryptostore.PublicKey.Key, Security.Cryptography.RSACryptoServiceProvider)
            Dim dataBytes As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(testo)
            encryptedBytes = provider.Encrypt(dataBytes, False)
            Dim stringaencr As String
            stringaencr = Convert.ToBase64String(encryptedBytes)
            Return stringaencr
        Catch ex As Exception
            If testo <> "" Then MsgBox("Impossibile crittografare il codice fiscale: " & ex.Message, MsgBoxStyle.Exclamation)

            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Assembles the XML by string concatenation with tab indentation. The proprietario element
    ''' comes first, then documentoSpesa with idSpesa, an optional idRimborso, dataPagamento, flags,
    ''' the encrypted citizen code and the expense lines. Both tax codes pass through Crittografa,
    ''' so a failed encryption leaves that element empty.
    ''' </summary>
    Private Sub VisualXMLInvio()
        Dim CL As String = ""
        Dim MM As String = ""
        Dim Esenzione As String = "NO"
        Dim SpazioXML As String = Chr(9) 'vbTab


        If CheckBox44.Checked = True Then
            Esenzione = "SI"
        End If

        TextBox8.Text = ""
        ' This assignment resets TestoXML, so each call replaces the previous preview rather than
        ' appending to it.
        TestoXML = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
        TestoXML = TestoXML & "<precompilata xsi:noNamespaceSchemaLocation=""730_precompilata.xsd"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbCrLf
        '**********************opzionali****************************
        TestoXML = TestoXML & SpazioXML & "<opzionale1>" & opzionale1 & "</opzionale1>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & "<opzionale2>" & opzionale2 & "</opzionale2>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & "<opzionale3>" & opzionale3 & "</opzionale3>" & vbCrLf
        '********************************************************
        TestoXML = TestoXML & SpazioXML & "<proprietario>" & vbCrLf
        If Struttura = 1 Then
            TestoXML = TestoXML & SpazioXML & SpazioXML & "<codiceRegione>" & CodRegione & "</codiceRegione>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & "<codiceAsl>" & CodASL & "</codiceAsl>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & "<codiceSSA>" & CodSSA & "</codiceSSA>" & vbCrLf
        End If
        ' The owner's tax code is sent encrypted, while the VAT number below is written in clear.
        TestoXML = TestoXML & SpazioXML & SpazioXML & "<cfProprietario>" & Crittografa(CodFiscP) & "</cfProprietario>" & vbCrLf
        '**************************************
        TestoXML = TestoXML & SpazioXML & "</proprietario>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & "<documentoSpesa>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & "<idSpesa>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<pIva>" & PivaP & "</pIva>" & vbCrLf
        '*************************************
        If DateTimePicker1.Value.Month < 10 Then 'Mese
            MM = "0"
        Else
            MM = ""
        End If
        If DateTimePicker1.Value.Day < 10 Then 'Giorno
            CL = "0"
        Else
            CL = ""
        End If
        'Formato Esempio "2015-11-09"
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<dataEmissione>" & DateTimePicker1.Value.Year & "-" & MM & DateTimePicker1.Value.Month & "-" & CL & DateTimePicker1.Value.Day & "</dataEmissione>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<numDocumentoFiscale>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & SpazioXML & "<dispositivo>" & TextBox21.Text & "</dispositivo>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & SpazioXML & "<numDocumento>" & TextBox23.Text & "</numDocumento>" & vbCrLf
        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "</numDocumentoFiscale>" & vbCrLf
        '***************************************
        TestoXML = TestoXML & SpazioXML & SpazioXML & "</idSpesa>" & vbCrLf
        ' Only when Operazione(0) equals R does the document carry an idRimborso block, which
        ' identifies the earlier document through DateTimePicker2, TextBox9 and TextBox11. The
        ' same value is written to flagOperazione below.
        If Operazione(0) = "R" Then
            TestoXML = TestoXML & SpazioXML & SpazioXML & "<idRimborso>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<pIva>" & PivaP & "</pIva>" & vbCrLf
            '******************************
            If DateTimePicker2.Value.Month < 10 Then 'Mese
                MM = "0"
            Else
                MM = ""
            End If
            If DateTimePicker2.Value.Day < 10 Then 'Giorno
                CL = "0"
            Else
                CL = ""
            End If
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<dataEmissione>" & DateTimePicker2.Value.Year & "-" & MM & DateTimePicker2.Value.Month & "-" & CL & DateTimePicker2.Value.Day & "</dataEmissione>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<numDocumentoFiscale>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & SpazioXML & "<dispositivo>" & TextBox9.Text & "</dispositivo>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & SpazioXML & "<numDocumento>" & TextBox11.Text & "</numDocumento>" & vbCrLf
            TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "</numDocumentoFiscale>" & vbCrLf
            '***********************
            TestoXML = TestoXML & SpazioXML & SpazioXML & "</idRimborso>" & vbCrLf
        End If

        ' The payment date comes from DateTimePicker3, independently of the issue date in
        ' DateTimePicker1.
        If DateTimePicker3.Value.Month < 10 Then 'Mese
            MM = "0"
        Else
            MM = ""
        End If
        If DateTimePicker3.Value.Day < 10 Then 'Giorno
            CL = "0"
        Else
            CL = ""
        End If
        TestoXML = TestoXML & SpazioXML & SpazioXML & "<dataPagamento>" & DateTimePicker3.Value.Year & "-" & MM & DateTimePicker3.Value.Month & "-" & CL & DateTimePicker3.Value.Day & "</dataPagamento>" & vbCrLf
        ' The anticipated-payment flag is emitted only when ticked; when unticked, the element is
        ' left out rather than written as 0.
        If CheckBox1.Checked = True Then
            TestoXML = TestoXML & SpazioXML & SpazioXML & "<flagPagamentoAnticipato>1</flagPagamentoAnticipato>" & vbCrLf
        End If
        TestoXML = TestoXML & SpazioXML & SpazioXML & "<flagOperazione>" & Operazione(0) & "</flagOperazione>" & vbCrLf
        '***************************************
        TestoXML = TestoXML & SpazioXML & SpazioXML & "<cfCittadino>" & Crittografa(TextBox20.Text) & "</cfCittadino>" & vbCrLf
        ' Each unit of quantity becomes its own voceSpesa carrying the unit price, so a row with
        ' quantity 3 at 12,50 yields three entries of 12.50, and a quantity of 0 yields none.
        For Cx As Integer = 0 To DataGridView2.RowCount - 1
            Dim Qtà As Integer
            For Qtà = 0 To (DataGridView2(2, Cx).Value - 1)
                '************************************************************************************************************************************************************
                TestoXML = TestoXML & SpazioXML & SpazioXML & "<voceSpesa>" & vbCrLf
                TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<tipoSpesa>" & DataGridView2(4, Cx).Value & "</tipoSpesa>" & vbCrLf
                ' flagTipoSpesa is written only for TK (value 1) and SR (value 2); every other
                ' type gets no flag element.
                If DataGridView2(4, Cx).Value = "TK" Or DataGridView2(4, Cx).Value = "SR" Then 'Se tipo spesa è uguale a Tiket o Diagnostica
                    If DataGridView2(4, Cx).Value = "TK" Then
                        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<flagTipoSpesa>" & "1" & "</flagTipoSpesa>" & vbCrLf
                    Else
                        TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<flagTipoSpesa>" & "2" & "</flagTipoSpesa>" & vbCrLf
                    End If
                End If

                ' The comma decimal separator is swapped for a dot, turning '12,50' into '12.50';
                ' the value gets no other formatting.
                TestoXML = TestoXML & SpazioXML & SpazioXML & SpazioXML & "<importo>" & DataGridView2(3, Cx).Value.ToString.Replace(",", ".") & "</importo>" & vbCrLf
                TestoXML = TestoXML & SpazioXML & SpazioXML & "</voceSpesa>" & vbCrLf
                '***********************************************************************************************************************************
            Next
        Next
        TestoXML = TestoXML & SpazioXML & "</documentoSpesa>" & vbCrLf
        TestoXML = TestoXML & "</precompilata>"

        TextBox8.Text = TestoXML
    End Sub
End Class
