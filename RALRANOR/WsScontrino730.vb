'------------------------------------------------------------------------------
' Riferimento al servizio InvioTelematicoSS730pMtom (invio del file zip dei documenti di spesa).
' Scritto a mano nella forma di un riferimento al servizio generato, con i soli membri che il
' programma usa. Tutti i nomi XML stanno senza namespace: il client WCF di Mono non rispetta
' MessageBodyMember(Namespace:="") e legge la risposta solo se il namespace e' uno ovunque.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace WsScontrino730

    ''' <summary>
    ''' Clients built from configuration look for an endpoint whose contract is
    ''' WsScontrino730.InvioTelematicoSS730pMtom, so renaming this breaks the configuration lookup.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="", ConfigurationName:="WsScontrino730.InvioTelematicoSS730pMtom")>
    Public Interface InvioTelematicoSS730pMtom

        ''' <summary>
        ''' The upload goes out with an empty SOAP action and accepts any reply action.
        ''' XmlSerializer writes the body, so the XmlElement attributes decide element order and the
        ''' encoding of the bytes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function inviaFileMtom(ByVal request As inviaFileMtomRequest) As inviaFileMtomResponse
    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="")>
    Partial Public Class proprietario

        ''' <summary>
        ''' The four owner codes are written in this Order, with codiceRegione first and
        ''' cfProprietario last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property codiceRegione As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property codiceAsl As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
        Public Property codiceSSA As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property cfProprietario As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="")>
    Partial Public Class ricevutaInvio

        ''' <summary>
        ''' Every field of the receipt is read as text, dataAccoglienza included, so no date or code
        ''' is parsed here. Fields missing from the reply stay Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property codiceEsito As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property descrizioneEsito As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
        Public Property idErrore As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property dataAccoglienza As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>
        Public Property protocollo As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>
        Public Property nomeFileAllegato As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="inviaFileMtom", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class inviaFileMtomRequest

        ''' <summary>
        ''' The Order values 0 to 6 fix the sequence of the children of the inviaFileMtom wrapper:
        ''' PIN, owner, file name, file bytes, then the three optional strings.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public pincodeInvianteCifrato As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=1)>
        Public datiProprietario As proprietario

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=2)>
        Public nomeFileAllegato As String

        ''' <summary>
        ''' documento holds the raw bytes of the zip and the serializer encodes them, so callers
        ''' pass the file content as read, not base64 text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=3),
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>
        Public documento() As Byte

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=4)>
        Public opzionale1 As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=5)>
        Public opzionale2 As String

        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=6)>
        Public opzionale3 As String

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="inviaFileMtomResponse", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class inviaFileMtomResponse

        ''' <summary>
        ''' The brackets only let the VB keyword serve as a field name; the element read from the
        ''' reply is named return.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public [return] As ricevutaInvio

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Partial Public Class InvioTelematicoSS730pMtomClient
        Inherits System.ServiceModel.ClientBase(Of InvioTelematicoSS730pMtom)
        Implements InvioTelematicoSS730pMtom

        ''' <summary>
        ''' The endpoint entry named here supplies the binding and settings, and remoteAddress
        ''' replaces its address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' The method is public and carries the operation's own name, so callers can call it on the
        ''' client directly. The call still runs through SenzaContesto.
        ''' </summary>
        Public Function inviaFileMtom(ByVal request As inviaFileMtomRequest) As inviaFileMtomResponse Implements InvioTelematicoSS730pMtom.inviaFileMtom
            Return SenzaContesto(Function() MyBase.Channel.inviaFileMtom(request))
        End Function
    End Class
End Namespace

''' <summary>
''' Under Mono the WCF client, called on the WinForms thread, can post the completion of the HTTP
''' request to that thread's SynchronizationContext while the thread waits for it: the call then
''' hangs until its timeout (tested). The service clients make their calls without that context.
''' </summary>
Friend Module ChiamataServizio
    ''' <summary>
    ''' SynchronizationContext is kept per thread, so this affects only the calling thread. It saves
    ''' the current context, clears it, runs chiamata and returns its result. On the WinForms thread
    ''' the saved WinForms context comes back afterwards; on a thread with no context, Nothing is
    ''' set and restored.
    ''' </summary>
    Friend Function SenzaContesto(Of T)(chiamata As Func(Of T)) As T
        Dim contesto As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
        System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        Try
            Return chiamata()
        Finally
            ' The context is restored in Finally, so a fault, a timeout or any other exception
            ' from the call still gives the thread its context back before the exception reaches
            ' the caller.
            System.Threading.SynchronizationContext.SetSynchronizationContext(contesto)
        End Try
    End Function
End Module
