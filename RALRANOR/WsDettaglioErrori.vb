'------------------------------------------------------------------------------
' Riferimento al servizio DettaglioErrori730 (zip con il CSV degli esiti di un invio, dato il
' protocollo). Scritto a mano nella forma di un riferimento al servizio generato, con i soli
' membri che il programma usa. Tutti i nomi XML stanno senza namespace, come in WsScontrino730.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace WsDettaglioErrori

    ''' <summary>
    ''' ConfigurationName is the contract name that a client built from an endpoint configuration
    ''' name looks for, so the configuration entry used with this client must name
    ''' WsDettaglioErrori.DettaglioErrori730 as its contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="", ConfigurationName:="WsDettaglioErrori.DettaglioErrori730")>
    Public Interface DettaglioErrori730

        ''' <summary>
        ''' The request goes out with an empty SOAP action, and a reply with any action is accepted.
        ''' XmlSerializerFormat makes XmlSerializer write and read the bodies, and that is what
        ''' gives the XmlElement attributes below their effect.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function DettaglioErrori(ByVal request As DettaglioErroriRequest) As DettaglioErroriResponse
    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.0.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="")>
    Partial Public Class datiInput

        ''' <summary>
        ''' The Order values fix the element sequence in the request, so pinCode is written before
        ''' protocollo.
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
        ''' When the reply carries no esitiPositivi element, XmlSerializer leaves this property
        ''' Nothing. The same holds for dettagliEsito and csv below, so code that reads the csv
        ''' bytes has to check each level first.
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
        ''' The serializer decodes the element's base64 text, so the property holds the raw bytes of
        ''' the file.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>
        Public Property csv As Byte()
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="DettaglioErrori", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class DettaglioErroriRequest

        ''' <summary>
        ''' With no Name given, the field name becomes the element name: the body is a
        ''' DettaglioErrori element holding one DatiInputRichiesta element. Renaming this field
        ''' changes what goes on the wire.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public DatiInputRichiesta As datiInput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.MessageContractAttribute(WrapperName:="DettaglioErroriResponse", WrapperNamespace:="", IsWrapped:=True)>
    Partial Public Class DettaglioErroriResponse

        ''' <summary>
        ''' The reply is read from the DatiOutputRichiesta element inside DettaglioErroriResponse.
        ''' If the reply has no element by that name, the field stays Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="", Order:=0)>
        Public DatiOutputRichiesta As datiOutput

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Partial Public Class DettaglioErrori730Client
        Inherits System.ServiceModel.ClientBase(Of DettaglioErrori730)
        Implements DettaglioErrori730

        ''' <summary>
        ''' The binding and settings come from the configuration entry with this name, while
        ''' remoteAddress replaces the address written there.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' The operation is implemented explicitly under a long name and hidden from IntelliSense,
        ''' so callers reach it by casting the client to DettaglioErrori730. The channel call runs
        ''' through SenzaContesto, which clears the thread's SynchronizationContext only while the
        ''' call lasts.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Function WsDettaglioErrori_DettaglioErrori730_DettaglioErrori(ByVal request As DettaglioErroriRequest) As DettaglioErroriResponse Implements DettaglioErrori730.DettaglioErrori
            Return SenzaContesto(Function() MyBase.Channel.DettaglioErrori(request))
        End Function
    End Class
End Namespace
