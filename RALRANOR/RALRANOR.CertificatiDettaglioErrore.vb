Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Certificate check for the PDF receipt request: only a server certificate that this machine
    ''' trusts, for the host that was called, is accepted.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Certificate check set by InvioDati: same rule as ValidateServerCertificate.
    ''' </summary>
    Private Function RemoteCertificateValidationCallback(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Fetches the outcome of the protocol just sent: CodER gets the outcome code(s) that
    ''' RecuperaDettaglioErroreCassa reads from column 9 of the outcome CSV ("Da Richiedere" when
    ''' it cannot be had), DesER the description in column 10 of the same rows.
    ''' </summary>
    Private Sub RecuperaDettaglioErrore(ByVal protocollo As String)
        CodER = ""
        DesER = ""
        CodER = RecuperaDettaglioErroreCassa(protocollo)
        Try
            For Each riga As String In IO.File.ReadAllLines(Application.StartupPath & "\SistemaTS\" & protocollo & ".csv")
                Dim campi As String() = riga.Split(New Char() {";"c})
                If campi(0) = CodFiscP AndAlso campi.Length > 10 Then
                    If DesER <> "" Then DesER = DesER & " - "
                    DesER = DesER & campi(10)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
