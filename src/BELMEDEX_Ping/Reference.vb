' Sends a four-string status ping to a remote SOAP service and returns its one-string reply. The
' call can block (StatusPingIn) or run in the background (StatusPingInAsync), which raises
' StatusPingInCompleted with a StatusPingInCompletedEventArgs carrying the reply. The constructor
' takes the endpoint from application settings. Url and UseDefaultCredentials are shadowed so that
' credentials follow the endpoint: a localhost endpoint on port 1024 or higher turns default
' credentials on, and moving off it turns them off again unless the caller set them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BELMEDEX_Ping

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Z_BELMEDEX_STATUS_PING_INSoapBinding", [Namespace]:="http://ping-service.example/xi/ping")>  _
    Public Class Z_BELMEDEX_STATUS_PING_INService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Private statusPingInOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' When True, changes to Url leave the credential setting alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' Example: a localhost URL on port 8080 counts as local because 8080 >= 1024, so the
            ' branch below turns default credentials on.
            Me.Url = My.MySettings.Default.RFID_Label_Generator_BELMEDEX_Ping_Z_BELMEDEX_STATUS_PING_INService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must follow the property call, because the shadowed setter marks the choice
                ' as explicit. Clearing the flag lets a later Url change reset credentials.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicit, so later Url changes never alter
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are reset only when moving from a local endpoint to a non-local one
                ' that the caller never chose credentials for. Writing through MyBase leaves the
                ' flag False.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any caller assignment, True or False, stops Url changes from overriding it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event StatusPingInCompleted As StatusPingInCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestElementName:="statusPing", RequestNamespace:="urn:sap.rfid.pelrebex.com", ResponseElementName:="statusPingResponse", ResponseNamespace:="urn:sap.rfid.pelrebex.com", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function StatusPingIn(ByVal pingType As String, ByVal systemId As String, ByVal pingDate As String, ByVal idocCount As String) As String
            ' The four values are sent as the request's parameters. The single result is the
            ' status text.
            Dim results() As Object = Me.Invoke("StatusPingIn", New Object() {pingType, systemId, pingDate, idocCount})
            ' The wrapped response holds one element, the returned string.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub StatusPingInAsync(ByVal pingType As String, ByVal systemId As String, ByVal pingDate As String, ByVal idocCount As String)
            Me.StatusPingInAsync(pingType, systemId, pingDate, idocCount, Nothing)
        End Sub

        Public Overloads Sub StatusPingInAsync(ByVal pingType As String, ByVal systemId As String, ByVal pingDate As String, ByVal idocCount As String, ByVal userState As Object)
            ' The callback delegate is built on the first async call and reused after that.
            If (Me.statusPingInOperationCompleted Is Nothing) Then
                Me.statusPingInOperationCompleted = AddressOf Me.OnStatusPingInOperationCompleted
            End If
            ' userState is handed to the completion event and is the key CancelAsync uses to
            ' cancel this call.
            Me.InvokeAsync("StatusPingIn", New Object() {pingType, systemId, pingDate, idocCount}, Me.statusPingInOperationCompleted, userState)
        End Sub

        Private Sub OnStatusPingInOperationCompleted(ByVal arg As Object)
            ' With no subscribers the completion is dropped and the results are never read.
            If (Not (Me.StatusPingInCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent StatusPingInCompleted(Me, New StatusPingInCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only host localhost, in any letter case, on port 1024 or higher counts as local.
            ' localhost on port 80 does not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class StatusPingInCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' If the call failed this throws a TargetInvocationException wrapping the error,
                ' and if it was cancelled it throws an InvalidOperationException, so results are
                ' read only for a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for StatusPingInCompleted; e.Result gives the reply string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")> _
    Public Delegate Sub StatusPingInCompletedEventHandler(ByVal sender As Object, ByVal e As StatusPingInCompletedEventArgs)

End Namespace
