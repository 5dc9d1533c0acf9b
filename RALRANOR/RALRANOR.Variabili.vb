' Holds the shared state of a Windows Forms form, declared as one part of a partial class. It
' covers a version string derived from a build number, a connection to a local Access database,
' three web clients and two parallel sets of service addresses for a test host and a production
' host. It also holds many counters, flags and text fields that start at neutral defaults. Field
' initializers run in declaration order when the form is constructed, before the constructor calls
' InitializeComponent. Dispose releases the designer's components and then always hands off to the
' base form.
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The digits of NumeroV feed Vers, so this number must keep at least seven digits; otherwise
    ''' Substring(5, 2) throws while the form is being constructed.
    ''' </summary>
    Private NumeroV As Integer = 1000135
    Private NumeroAssistenza As Integer = 0
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses; each client is created together
    ''' with the form and lives as long as it does.
    ''' </summary>
    Public WithEvents TCP01 As New System.Net.WebClient
    Public WithEvents TCP02 As New System.Net.WebClient
    ''' <summary>
    ''' The string "1000135" gives index 3 "0", index 4 "1" and indexes 5 to 6 "35". The first part
    ''' is numeric addition, 6 + 0 = 6, so Vers becomes "6.1.35". A digit 9 at index 3 would produce
    ''' 15 rather than a single digit.
    ''' </summary>
    Private Vers As String = "" & CStr(6 + CDbl(NumeroV.ToString.Substring(3, 1))) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & ""
    ''' <summary>
    ''' The path comes from Application.StartupPath at construction, so Database.mdb must sit beside
    ''' the executable; the Jet 4.0 OLE DB provider loads only in a 32-bit process.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

    Dim UsernameP As String = ""
    Dim PasswordP As String = ""
    Dim PinCodeP As String = ""
    Dim CodRegione As String = ""
    Dim CodASL As String = ""
    Dim CodSSA As String = ""
    Dim CodFiscP As String = ""
    Dim PivaP As String = ""
    Dim CodER As String = ""
    Dim DesER As String = ""
    ''' <summary>
    ''' These default to bracketed labels rather than empty strings, so any text built from them
    ''' before real data is loaded still shows which field is missing.
    ''' </summary>
    Dim RagSociale As String = "[Ragione Sociale]", _
        Indirizzo As String = "[Indirizzo]", _
        Nciv As String = "[civico]", _
        CAP As String = "[CAP]", _
        Comune As String = "[Comune]", _
        Provincia As String = "[PR]", _
        Telefono As String = "[Telefono]", _
        RegMinSanITCA As String = "[RagMinSanITCA]"
    Dim TestoXML As String = "", _
        opzionale1 As String = "", _
        opzionale2 As String = "", _
        opzionale3 As String = ""
    Dim TipoSpesaTipologia As String = "AD"
    Dim Struttura As Integer = 1
    Dim Operazione As String = "I"
    Dim PDFpronti As Integer = 0
    Dim PDFnonpronti As Integer = 0
    Dim NewIDL As Integer = 0
    Dim EsitoID As Integer = 0
    Public WithEvents TCP00 As New System.Net.WebClient
    Public sTestEndpointPDF As String = EndPointPDF
    Public sTestEndPointDettaglio As String = EndPointDettaglioErrori
    Dim bReturn As Boolean = True
    Dim sErrori As String = ""
    Dim Aggiorna As Integer = 0
    Dim RichiestaAGG As Integer = 0
    Dim dataletta As Integer = 0
    ''' <summary>
    ''' The major number of the OS version (5 on Windows XP).
    ''' </summary>
    Dim OSVersion As Integer = Environment.OSVersion.Version.Major
    ''' <summary>
    ''' The test group here and the production group below each name the same nine services and
    ''' differ only in host.
    ''' </summary>
    Public EndPointTestInvio As String = "https://invioSS730pTest.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
    Public EndPointTestPDF As String = "https://invioSS730pTest.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
    Public EndPointTestDettaglioErrori As String = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
    Public EndPointTestEsitoInvio As String = "https://invioSS730pTest.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
    Public EndPointTestDocumento As String = "https://invioSS730pTest.sanita.finanze.it/DocumentoSpesa730pWeb/DocumentoSpesa730pPort"
    Public EndPointTestReportMensile As String = "https://invioSS730pTest.sanita.finanze.it/ReportMensile730Web/ReportMensilePort"
    Public EndPointTestInterrogazionePuntuale As String = "https://invioSS730pTest.sanita.finanze.it/InterrogazionePuntuale730Web/InterrogazionePuntuale730Port"
    Public EndPointTestDettaglioSegnalazione As String = "https://invioSS730pTest.sanita.finanze.it/Interrogazioni730pWeb/DettaglioSegnalazione730pPort"
    Public EndPointTestReportSegnalazioni As String = "https://invioSS730pTest.sanita.finanze.it/Interrogazioni730pWeb/ReportSegnalazioni730pPort"

    Public EndPointProduzioneInvio As String = "https://invioSS730p.sanita.finanze.it/InvioTelematicoSS730pMtomWeb/InvioTelematicoSS730pMtomPort"
    Public EndPointProduzionePDF As String = "https://invioSS730p.sanita.finanze.it/Ricevute730ServiceWeb/ricevutePdf"
    Public EndPointProduzioneDettaglioErrori As String = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/DettaglioErrori730Service"
    Public EndPointProduzioneEsitoInvio As String = "https://invioSS730p.sanita.finanze.it/EsitoStatoInviiWEB/EsitoInvioDatiSpesa730Service"
    Public EndPointProduzioneDocumento As String = "https://invioSS730p.sanita.finanze.it/DocumentoSpesa730pWeb/DocumentoSpesa730pPort"
    Public EndPointReportMensile As String = "https://invioSS730p.sanita.finanze.it/ReportMensile730Web/ReportMensilePort"
    Public EndPointInterrogazionePuntuale As String = "https://invioSS730p.sanita.finanze.it/InterrogazionePuntuale730Web/InterrogazionePuntuale730Port"
    Public EndPointDettaglioSegnalazione As String = "https://invioSS730p.sanita.finanze.it/Interrogazioni730pWeb/DettaglioSegnalazione730pPort"
    Public EndPointReportSegnalazioni As String = "https://invioSS730p.sanita.finanze.it/Interrogazioni730pWeb/ReportSegnalazioni730pPort"

    ''' <summary>
    ''' These active addresses start empty, and only the two groups above hold full addresses.
    ''' </summary>
    Public EndPointInvio As String = ""
    Public EndPointPDF As String = ""
    Public EndPointDettaglioErrori As String = ""
    Public EndPointEsitoInvio As String = ""
    Public EndPointDocumento As String = ""
    ''' <summary>
    ''' The system state defaults to production rather than test.
    ''' </summary>
    Public SituazioneSistemaTS As String = "Produzione"
    Private NameType As String = "RALRANOR TORVALIO"
    Dim Distributore As String = "TORVALIO"
    Private toolTip1 As New ToolTip()
    Private NomeCassa As String = ""
    Private ContatoreInseriti As Integer = 0
    Private ContatoreStoricoListaVendite As Integer = 0
    Private ContatoreStoricoTempCassa As Integer = 0
    Private ContatoreCassaTotale As Integer = 0
    Private RigheProblematiche As String = ""
    Private ContatoreCassaInvio As Integer = 0
    Private ContatoreXMLInvio As Integer = 0
    Private VerificaS01 As String = ""
    Private VerificaS02 As String = ""
    Private VerificaS03 As String = ""
    Private VerificaS04 As String = ""
    Private VerificaS05 As String = ""
    Private StringadiControllo As String = ""
    Private TabCassa As String = ""
    Private ImpFattura As Integer = 0
    Private Selezionabile As Integer = 1
    Private MaxLungo As Integer = 0
    Private Lungo As Integer = 0
    Private a700SD As Boolean = False
    Private O7000p As Boolean = False
    Private TipologiaAttività As String = ""
    Dim LinkSoftware As String = "http://www.vendor.example/index.php?option=com_content&view=article&id=6&Itemid=7"
    Dim LinkCredenziali As String = "https://sistemats5.sanita.finanze.it/P730CensimentoRegistrazioneWeb/pages/includes/ottico.jsf"
    Dim DBHost_Lic As String = "db.example"
    Dim DBNome_Lic As String = "db_user_a"
    Dim DBUser_Lic As String = "db_user_a"
    Dim DBPass_Lic As String = "<DB_PASSWORD_LIC>"
    Dim DBHost_COL As String = "db.example"
    Dim DBNome_COL As String = "db_user_b"
    Dim DBUser_COL As String = "db_user_b"
    Dim DBPass_COL As String = "<DB_PASSWORD_COL>"
    Dim InfoTipoSpesa As String = ""

    'Richiesto da Progettazione Windows Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the components
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, and managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
