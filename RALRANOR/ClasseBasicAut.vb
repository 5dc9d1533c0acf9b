Namespace ClasseBasicAut

    ''' <summary>
    ''' Endpoint behavior that puts the HTTP Basic Authorization header on every request the client
    ''' sends, built from the username and password given here.
    ''' </summary>
    Public Class BasicAuthenticationBehavior
        Implements System.ServiceModel.Description.IEndpointBehavior

        ''' <summary>
        ''' Each inspector that ApplyClientBehavior creates receives these values. They stay in
        ''' plain text here and are only encoded when a request is sent.
        ''' </summary>
        Private ReadOnly username As String
        Private ReadOnly password As String

        ''' <summary>
        ''' Nothing is validated. A username or password of Nothing becomes an empty string when the
        ''' inspector joins them, so user "a" with password Nothing is sent as "a:".
        ''' </summary>
        Public Sub New(ByVal username As String, ByVal password As String)
            Me.username = username
            Me.password = password
        End Sub

        Public Sub AddBindingParameters(endpoint As System.ServiceModel.Description.ServiceEndpoint, bindingParameters As System.ServiceModel.Channels.BindingParameterCollection) Implements System.ServiceModel.Description.IEndpointBehavior.AddBindingParameters
        End Sub

        ''' <summary>
        ''' Each time the client runtime is built, one new inspector is added, and it sets the
        ''' header on every outgoing message of that endpoint. The other interface members stay
        ''' empty because only the client side is changed.
        ''' </summary>
        Public Sub ApplyClientBehavior(endpoint As System.ServiceModel.Description.ServiceEndpoint, clientRuntime As System.ServiceModel.Dispatcher.ClientRuntime) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyClientBehavior
            clientRuntime.MessageInspectors.Add(New BasicAuthenticationInspector(username, password))
        End Sub

        Public Sub ApplyDispatchBehavior(endpoint As System.ServiceModel.Description.ServiceEndpoint, endpointDispatcher As System.ServiceModel.Dispatcher.EndpointDispatcher) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyDispatchBehavior
        End Sub

        Public Sub Validate(endpoint As System.ServiceModel.Description.ServiceEndpoint) Implements System.ServiceModel.Description.IEndpointBehavior.Validate
        End Sub
    End Class

    Friend Class BasicAuthenticationInspector
        Implements System.ServiceModel.Dispatcher.IClientMessageInspector

        Private ReadOnly username As String
        Private ReadOnly password As String

        Public Sub New(ByVal username As String, ByVal password As String)
            Me.username = username
            Me.password = password
        End Sub

        ''' <summary>
        ''' The header value is rebuilt on every request as Base64 of the UTF-8 bytes of username,
        ''' colon and password. A username that contains a colon therefore cannot be told apart from
        ''' the password.
        ''' </summary>
        Public Function BeforeSendRequest(ByRef request As System.ServiceModel.Channels.Message, channel As System.ServiceModel.IClientChannel) As Object Implements System.ServiceModel.Dispatcher.IClientMessageInspector.BeforeSendRequest
            Dim credenziali As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(username & ":" & password))
            Dim httpRequest As System.ServiceModel.Channels.HttpRequestMessageProperty
            ' An existing HTTP property is reused so headers already set on the message are kept.
            ' A new property is added only when none is present.
            If request.Properties.ContainsKey(System.ServiceModel.Channels.HttpRequestMessageProperty.Name) Then
                httpRequest = CType(request.Properties(System.ServiceModel.Channels.HttpRequestMessageProperty.Name), System.ServiceModel.Channels.HttpRequestMessageProperty)
            Else
                httpRequest = New System.ServiceModel.Channels.HttpRequestMessageProperty()
                request.Properties.Add(System.ServiceModel.Channels.HttpRequestMessageProperty.Name, httpRequest)
            End If
            ' Assigning through the indexer replaces any earlier Authorization header instead of
            ' adding a second one.
            httpRequest.Headers(System.Net.HttpRequestHeader.Authorization) = "Basic " & credenziali
            ' No correlation state is needed because AfterReceiveReply does nothing with the
            ' reply.
            Return Nothing
        End Function

        Public Sub AfterReceiveReply(ByRef reply As System.ServiceModel.Channels.Message, correlationState As Object) Implements System.ServiceModel.Dispatcher.IClientMessageInspector.AfterReceiveReply
        End Sub
    End Class
End Namespace
