' Wraps three SOAP operations of a remote service, getFunction, getBudares and getGovs, each
' returning one string, in a client built on SoapHttpClientProtocol. Each operation runs either
' blocking through Invoke or in the background through InvokeAsync. For the background form, a
' lazily created SendOrPostCallback turns the framework's InvokeCompletedEventArgs into a matching
' public event, whose args class exposes the string through Result. The endpoint is read from
' application settings at construction. The shadowing Url and UseDefaultCredentials properties
' share the useDefaultCredentialsSetExplicitly flag, so default credentials switched on for a
' localhost endpoint are switched off again when the client is pointed elsewhere, unless the
' caller chose them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BmsFuncServices
    
    ''' <summary>
    ''' The binding namespace is the same one each operation below uses for its wrapped request and
    ''' response elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BmsFuncServicesSoapBinding", [Namespace]:="http://api.vendor.example")>  _
    Public Class BmsFuncServicesService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for getFunctionAsync, created on the first asynchronous call and
        ''' reused afterwards; the next two fields do the same for getBudares and getGovs.
        ''' </summary>
        Private getFunctionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getBudaresOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getGovsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials count as caller-chosen: the UseDefaultCredentials setter sets it,
        ''' and so does the constructor when the configured endpoint is not localhost. Url's setter
        ''' resets credentials only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowing Url setter below, not straight to the base
            ' property.
            Me.Url = My.MySettings.Default.CylaZa_BmsFuncServices_BmsFuncServicesService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above, because the UseDefaultCredentials
                ' setter has just set the flag to True.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so these rules run only when the client is used through
        ''' this class's type and not through a base-class reference.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Drops default credentials only when moving from a localhost endpoint to a
                ' non-localhost one while the caller never set them. For example, localhost:8080
                ' to a remote host resets them, while localhost:8080 to localhost:9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks credentials as caller-chosen, which
        ''' stops Url's setter from clearing them later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getFunctionCompleted As getFunctionCompletedEventHandler
        
        '''<remarks/>
        Public Event getBudaresCompleted As getBudaresCompletedEventHandler
        
        '''<remarks/>
        Public Event getGovsCompleted As getGovsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://api.vendor.example", ResponseNamespace:="http://api.vendor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getFunction(ByVal pas As String) As <System.Xml.Serialization.XmlElementAttribute("getFunctionReturn")> String
            ' Invoke blocks until the response arrives and throws if the service returns a SOAP
            ' fault; the single wrapped return element, getFunctionReturn, is at index 0.
            Dim results() As Object = Me.Invoke("getFunction", New Object() {pas})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getFunctionAsync(ByVal pas As String)
            ' Passes Nothing as the user state, which comes back unchanged as UserState on the
            ' completion event.
            Me.getFunctionAsync(pas, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getFunctionAsync(ByVal pas As String, ByVal userState As Object)
            ' The callback is created once and reused for every later getFunctionAsync call.
            If (Me.getFunctionOperationCompleted Is Nothing) Then
                Me.getFunctionOperationCompleted = AddressOf Me.OngetFunctionOperationCompleted
            End If
            ' Returns at once; the response, an error or a cancellation arrives later through
            ' OngetFunctionOperationCompleted.
            Me.InvokeAsync("getFunction", New Object() {pas}, Me.getFunctionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetFunctionOperationCompleted(ByVal arg As Object)
            ' getFunctionCompletedEvent is the backing field VB declares for the event; with no
            ' handler attached, the outcome is dropped.
            If (Not (Me.getFunctionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are carried over, so reading Result on the args rethrows
                ' instead of returning a value that was never received.
                RaiseEvent getFunctionCompleted(Me, New getFunctionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://api.vendor.example", ResponseNamespace:="http://api.vendor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBudares() As <System.Xml.Serialization.XmlElementAttribute("getBudaresReturn")> String
            ' The parameter array is empty because getBudares takes no arguments.
            Dim results() As Object = Me.Invoke("getBudares", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getBudaresAsync()
            Me.getBudaresAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getBudaresAsync(ByVal userState As Object)
            If (Me.getBudaresOperationCompleted Is Nothing) Then
                Me.getBudaresOperationCompleted = AddressOf Me.OngetBudaresOperationCompleted
            End If
            ' Same pattern as getFunctionAsync, with an empty parameter array.
            Me.InvokeAsync("getBudares", New Object(-1) {}, Me.getBudaresOperationCompleted, userState)
        End Sub
        
        Private Sub OngetBudaresOperationCompleted(ByVal arg As Object)
            ' Skips building args when nobody handles getBudaresCompleted.
            If (Not (Me.getBudaresCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getBudaresCompleted(Me, New getBudaresCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://api.vendor.example", ResponseNamespace:="http://api.vendor.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getGovs(ByVal pas As String) As <System.Xml.Serialization.XmlElementAttribute("getGovsReturn")> String
            ' The wrapped return element getGovsReturn arrives at index 0.
            Dim results() As Object = Me.Invoke("getGovs", New Object() {pas})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getGovsAsync(ByVal pas As String)
            Me.getGovsAsync(pas, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getGovsAsync(ByVal pas As String, ByVal userState As Object)
            If (Me.getGovsOperationCompleted Is Nothing) Then
                Me.getGovsOperationCompleted = AddressOf Me.OngetGovsOperationCompleted
            End If
            ' The completion callback raises getGovsCompleted on the handler side.
            Me.InvokeAsync("getGovs", New Object() {pas}, Me.getGovsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetGovsOperationCompleted(ByVal arg As Object)
            If (Not (Me.getGovsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getGovsCompleted(Me, New getGovsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call whose Async overload received this same userState.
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
    Public Delegate Sub getFunctionCompletedEventHandler(ByVal sender As Object, ByVal e As getFunctionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getFunctionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results from InvokeAsync; index 0 holds the returned string.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the completion handler above, builds
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, or a
                ' TargetInvocationException wrapping Error if it failed, before results is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub getBudaresCompletedEventHandler(ByVal sender As Object, ByVal e As getBudaresCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getBudaresCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw getBudares results, with the string at index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a cancellation or failure before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Delegate Sub getGovsCompletedEventHandler(ByVal sender As Object, ByVal e As getGovsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getGovsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw getGovs results, with the string at index 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a cancellation or failure before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
