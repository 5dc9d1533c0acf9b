'------------------------------------------------------------------------------
' Riferimento al servizio RicevutaPdf730 (ricevuta PDF di un invio, dato il protocollo).
' Scritto a mano nella forma di un riferimento al servizio generato, con i soli membri che il
' programma usa. Tutti i nomi XML stanno senza namespace, come in WsScontrino730.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace WsRicevutaPdf730

    ''' <summary>
    ''' ConfigurationName only matters to a client built from configuration. RicevutaPdf730Client
    ''' below takes a Binding and an address in code, so no configuration entry is read for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="", ConfigurationName:="WsRicevutaPdf730.RicevutaPdf730")>
    Public Interface RicevutaPdf730

        ''' <summary>
        ''' As with the other services, an empty SOAP action goes out and any reply action is
        ''' accepted. XmlSerializer handles the bodies, so the XmlElement Order values hold.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function RicevutaPdf(ByVal request As RicevutaPdfRequest) As RicevutaPdfResponse
    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="")>
    Partial Public Class datiInput

        ''' <summary>
        ''' Order makes pinCode the first element of datiInput and protocollo the second.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property pinCode As String

        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property protocollo As String
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="")>
    Partial Public Class datiOutput

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property esitoChiamata As Integer

        ''' <summary>
        ''' A reply without esitiPositivi, or without dettagliEsito inside it, leaves these
        ''' properties Nothing. The pdf bytes can only be reached after checking each level.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property esitiPositivi As datiOutputEsitiPositivi
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="")>
    Partial Public Class datiOutputEsitiPositivi

        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property dettagliEsito As datiOutputEsitiPositiviDettagliEsito
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="")>
    Partial Public Class datiOutputEsitiPositiviDettagliEsito

        ''' <summary>
        ''' The serializer decodes the base64 text, so pdf holds the bytes of the PDF file itself.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>
        Public Property pdf As Byte()
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="RicevutaPdf", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class RicevutaPdfRequest

        ''' <summary>
        ''' The element name comes from the field, so the request body is a RicevutaPdf element with
        ''' one datiInput child.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public datiInput As datiInput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="RicevutaPdfResponse", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class RicevutaPdfResponse

        ''' <summary>
        ''' The reply is read from the datiOutput child of RicevutaPdfResponse, and the field stays
        ''' Nothing when that child is absent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public datiOutput As datiOutput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Partial Public Class RicevutaPdf730Client
        Inherits System.ServiceModel.ClientBase(Of RicevutaPdf730)
        Implements RicevutaPdf730

        ''' <summary>
        ''' Everything about the endpoint is given here, so this client works without any entry in
        ''' the configuration file.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' The operation is implemented explicitly under a long name and hidden from IntelliSense.
        ''' The RicevutaPdf function below is the member callers use, and the channel call runs
        ''' through SenzaContesto.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function WsRicevutaPdf730_RicevutaPdf730_RicevutaPdf(ByVal request As RicevutaPdfRequest) As RicevutaPdfResponse Implements RicevutaPdf730.RicevutaPdf
            Return SenzaContesto(Function() MyBase.Channel.RicevutaPdf(request))
        End Function

        ''' <summary>
        ''' Wraps datiInput into the request message, sends it through the interface and returns the
        ''' reply's datiOutput, which is Nothing when the reply lacks that element. Faults and
        ''' timeouts are not caught, so they come out of here as exceptions.
        ''' </summary>
        Public Function RicevutaPdf(ByVal datiInput As datiInput) As datiOutput
            Dim inValue As RicevutaPdfRequest = New RicevutaPdfRequest()
            inValue.datiInput = datiInput
            ' The cast is needed because the class member that implements the operation has
            ' another name. Going through the interface also routes the call through
            ' SenzaContesto.
            Dim retVal As RicevutaPdfResponse = CType(Me, RicevutaPdf730).RicevutaPdf(inValue)
            Return retVal.datiOutput
        End Function
    End Class
End Namespace
