' Wraps one SOAP operation, sendJsonStr, which sends three strings (webName, funcName and
' jsonData) and returns one string, in a client built on SoapHttpClientProtocol. The call runs
' either blocking through Invoke or in the background through InvokeAsync, whose lazily created
' callback raises sendJsonStrCompleted with args exposing the reply through Result. The endpoint
' comes from application settings in the constructor. The shadowing Url and UseDefaultCredentials
' properties share useDefaultCredentialsSetExplicitly, so default credentials enabled for a
' localhost endpoint are cleared again when Url later moves off localhost, unless the caller set
' them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LorradorWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LorradorWebServiceSoapBinding", [Namespace]:="http://ws.common.example")>  _
    Public Class LorradorWebServiceService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for sendJsonStrAsync, created on the first asynchronous call and
        ''' reused afterwards.
        ''' </summary>
        Private sendJsonStrOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials count as caller-chosen; Url's setter clears default credentials
        ''' only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.CylaZa_LorradorWebService_LorradorWebServiceService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowing setter sets the flag to True here, which is why the flag is
                ' cleared straight after.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: moving from localhost:8080 to a remote host turns default credentials
                ' off if the caller never set them; moving between two localhost ports leaves them
                ' alone.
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
                ' Any assignment marks credentials as caller-chosen, so a later Url change keeps
                ' them.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event sendJsonStrCompleted As sendJsonStrCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://ws.common.example", ResponseNamespace:="http://ws.common.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sendJsonStr(ByVal webName As String, ByVal funcName As String, ByVal jsonData As String) As <System.Xml.Serialization.XmlElementAttribute("sendJsonStrReturn")> String
            ' Arguments go in the order the service's wrapped request declares them; the reply
            ' element sendJsonStrReturn is at index 0, and a SOAP fault is thrown instead of
            ' returned.
            Dim results() As Object = Me.Invoke("sendJsonStr", New Object() {webName, funcName, jsonData})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sendJsonStrAsync(ByVal webName As String, ByVal funcName As String, ByVal jsonData As String)
            ' Passes Nothing as the user state, which comes back as UserState on
            ' sendJsonStrCompleted.
            Me.sendJsonStrAsync(webName, funcName, jsonData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sendJsonStrAsync(ByVal webName As String, ByVal funcName As String, ByVal jsonData As String, ByVal userState As Object)
            If (Me.sendJsonStrOperationCompleted Is Nothing) Then
                Me.sendJsonStrOperationCompleted = AddressOf Me.OnsendJsonStrOperationCompleted
            End If
            ' Returns at once; the outcome arrives later through OnsendJsonStrOperationCompleted.
            Me.InvokeAsync("sendJsonStr", New Object() {webName, funcName, jsonData}, Me.sendJsonStrOperationCompleted, userState)
        End Sub
        
        Private Sub OnsendJsonStrOperationCompleted(ByVal arg As Object)
            ' sendJsonStrCompletedEvent is the event's backing field; with no handler attached,
            ' the outcome is dropped.
            If (Not (Me.sendJsonStrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sendJsonStrCompleted(Me, New sendJsonStrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with this same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub sendJsonStrCompletedEventHandler(ByVal sender As Object, ByVal e As sendJsonStrCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class sendJsonStrCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' results(0) holds the reply string when the call succeeded.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException after a cancellation, or a
                ' TargetInvocationException wrapping the error after a failure, so the cast below
                ' runs only on success.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
