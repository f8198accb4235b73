' Client for a SOAP licensing service built on SoapHttpClientProtocol. Each remote operation has
' three members. One is a blocking method that calls Invoke. Two are Async overloads that call
' InvokeAsync with a lazily cached callback. A private completion handler turns the framework's
' InvokeCompletedEventArgs into a typed event. Each typed EventArgs class holds the raw result
' array and exposes element 0 as Result. Url and UseDefaultCredentials are shadowed so that
' default Windows credentials are switched on automatically only for a local development endpoint,
' and switched off again when the URL moves away, unless a caller has set them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.evvavio.licensing
    
    ''' <summary>
    ''' Every operation is sent document/literal and wrapped, so parameters become child elements of
    ''' a request element named after the operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached callback per operation, created on the first Async call and reused
        ''' afterwards, so later calls allocate no new delegate.
        ''' </summary>
        Private RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ConnectWiseBlackBerryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegisterProduct1OperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateRegKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckAppVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was chosen by a caller rather than by the
        ''' constructor; the Url setter reads it to decide whether it may undo the automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, so moving the service needs a settings
            ' change, not a code change.
            Me.Url = My.MySettings.Default.Proxy_com_evvavio_licensing_Service
            ' For a localhost URL on port 1024 or above, default credentials are turned on, but
            ' the flag stays false so that a later Url change can revert them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any other URL counts as explicitly configured, so the Url setter will never
                ' touch credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that credentials can be adjusted before the new address takes
        ''' effect.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are reverted only when all three conditions hold: the old URL was
                ' local, credentials were never set by a caller, and the new URL is not local. For
                ' example, moving from localhost:8080 to a remote host clears them, while moving
                ' between two local ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit flag stays false and the
                    ' automatic choice can be made again later.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned after the check, because the check has to compare against the old base
                ' URL.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once a caller sets credentials, the Url setter leaves them alone from then on.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RegisterProductCompleted As RegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event ConnectWiseBlackBerryCompleted As ConnectWiseBlackBerryCompletedEventHandler
        
        '''<remarks/>
        Public Event RegisterProduct1Completed As RegisterProduct1CompletedEventHandler
        
        '''<remarks/>
        Public Event ValidateRegKeyCompleted As ValidateRegKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckAppVersionCompleted As CheckAppVersionCompletedEventHandler
        
        '''<remarks/>
        Public Event UnRegisterProductCompleted As UnRegisterProductCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterProduct_Old", RequestElementName:="RegisterProduct_Old", RequestNamespace:="http://tempuri.org/", ResponseElementName:="RegisterProduct_OldResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterProduct(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer) As <System.Xml.Serialization.XmlElementAttribute("RegisterProduct_OldResult")> Boolean
            ' The name given to Invoke selects the method's SOAP mapping by message name. This
            ' overload has no MessageName, so it uses RegisterProduct, while the eight-argument
            ' overload is told apart as RegisterProduct1. The array must list the values in
            ' parameter order.
            Dim results() As Object = Me.Invoke("RegisterProduct", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode})
            ' Element 0 of Invoke's result array holds the return value, and any later elements
            ' would be out parameters.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterProductAsync(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer)
            ' Passing Nothing as userState means the call cannot be singled out later through
            ' CancelAsync.
            Me.RegisterProductAsync(sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterProductAsync(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer, ByVal userState As Object)
            ' The callback is created once and then shared by every later RegisterProductAsync
            ' call on this instance.
            If (Me.RegisterProductOperationCompleted Is Nothing) Then
                Me.RegisterProductOperationCompleted = AddressOf Me.OnRegisterProductOperationCompleted
            End If
            ' Returns at once; the callback runs later with an InvokeCompletedEventArgs that
            ' carries results, error, cancellation flag and userState.
            Me.InvokeAsync("RegisterProduct", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode}, Me.RegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterProductOperationCompleted(ByVal arg As Object)
            ' RegisterProductCompletedEvent is the backing field Visual Basic creates for the
            ' event, and it is Nothing when no handler is attached, so the arguments are not built
            ' when nobody listens.
            If (Not (Me.RegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed over unchanged, so a failure
                ' surfaces only when a handler reads Result.
                RaiseEvent RegisterProductCompleted(Me, New RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ConnectWiseBlackBerry", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConnectWiseBlackBerry(ByVal SerialKey As String, ByVal WSDLURL As String, ByVal DeviceID As String, ByVal Version As String) As Boolean
            ' Four strings are sent in this order, and the Boolean reply is read from element 0.
            Dim results() As Object = Me.Invoke("ConnectWiseBlackBerry", New Object() {SerialKey, WSDLURL, DeviceID, Version})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConnectWiseBlackBerryAsync(ByVal SerialKey As String, ByVal WSDLURL As String, ByVal DeviceID As String, ByVal Version As String)
            Me.ConnectWiseBlackBerryAsync(SerialKey, WSDLURL, DeviceID, Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConnectWiseBlackBerryAsync(ByVal SerialKey As String, ByVal WSDLURL As String, ByVal DeviceID As String, ByVal Version As String, ByVal userState As Object)
            ' Same lazy callback caching as the other operations, with a separate field so the
            ' operations' completions never cross.
            If (Me.ConnectWiseBlackBerryOperationCompleted Is Nothing) Then
                Me.ConnectWiseBlackBerryOperationCompleted = AddressOf Me.OnConnectWiseBlackBerryOperationCompleted
            End If
            Me.InvokeAsync("ConnectWiseBlackBerry", New Object() {SerialKey, WSDLURL, DeviceID, Version}, Me.ConnectWiseBlackBerryOperationCompleted, userState)
        End Sub
        
        Private Sub OnConnectWiseBlackBerryOperationCompleted(ByVal arg As Object)
            ' No handler attached means the completion is dropped silently, including any error it
            ' carried.
            If (Not (Me.ConnectWiseBlackBerryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConnectWiseBlackBerryCompleted(Me, New ConnectWiseBlackBerryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterProduct_New", RequestElementName:="RegisterProduct_New", RequestNamespace:="http://tempuri.org/", ResponseElementName:="RegisterProduct_NewResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.WebMethodAttribute(MessageName:="RegisterProduct1")>  _
        Public Function RegisterProduct(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer, ByVal ComputerName As String) As <System.Xml.Serialization.XmlElementAttribute("RegisterProduct_NewResult")> Boolean
            ' RegisterProduct1 matches this overload's MessageName, which lets the protocol find
            ' the eight-parameter mapping, whose action is RegisterProduct_New.
            Dim results() As Object = Me.Invoke("RegisterProduct1", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode, ComputerName})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RegisterProduct1Async(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer, ByVal ComputerName As String)
            ' Routes to the full overload with Nothing as userState.
            Me.RegisterProduct1Async(sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode, ComputerName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RegisterProduct1Async(ByVal sCustomerName As String, ByVal sOrganizationName As String, ByVal sSerialNumber As String, ByVal sCustomerEmail As String, ByVal sSecurityUsername As String, ByVal sSecurityPassword As String, ByVal ProductCode As Integer, ByVal ComputerName As String, ByVal userState As Object)
            If (Me.RegisterProduct1OperationCompleted Is Nothing) Then
                Me.RegisterProduct1OperationCompleted = AddressOf Me.OnRegisterProduct1OperationCompleted
            End If
            ' The operation name and argument order must match the synchronous RegisterProduct
            ' overload that has ComputerName, because both go through the same RegisterProduct1
            ' mapping.
            Me.InvokeAsync("RegisterProduct1", New Object() {sCustomerName, sOrganizationName, sSerialNumber, sCustomerEmail, sSecurityUsername, sSecurityPassword, ProductCode, ComputerName}, Me.RegisterProduct1OperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterProduct1OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterProduct1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the context captured by InvokeAsync, so a handler attached from a UI
                ' thread runs back on that thread.
                RaiseEvent RegisterProduct1Completed(Me, New RegisterProduct1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateRegKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateRegKey(ByVal sSerialNumber As String, ByVal ProductCode As String, ByVal ComputerName As String) As Boolean
            ' ProductCode is a String here, unlike the Integer in RegisterProduct, and is sent
            ' exactly as given.
            Dim results() As Object = Me.Invoke("ValidateRegKey", New Object() {sSerialNumber, ProductCode, ComputerName})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateRegKeyAsync(ByVal sSerialNumber As String, ByVal ProductCode As String, ByVal ComputerName As String)
            Me.ValidateRegKeyAsync(sSerialNumber, ProductCode, ComputerName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateRegKeyAsync(ByVal sSerialNumber As String, ByVal ProductCode As String, ByVal ComputerName As String, ByVal userState As Object)
            If (Me.ValidateRegKeyOperationCompleted Is Nothing) Then
                Me.ValidateRegKeyOperationCompleted = AddressOf Me.OnValidateRegKeyOperationCompleted
            End If
            ' The three values go out in the order sSerialNumber, ProductCode, ComputerName,
            ' matching the synchronous method.
            Me.InvokeAsync("ValidateRegKey", New Object() {sSerialNumber, ProductCode, ComputerName}, Me.ValidateRegKeyOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateRegKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.ValidateRegKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in ValidateRegKeyCompletedEventArgs, whose Result throws if
                ' the call failed or was cancelled.
                RaiseEvent ValidateRegKeyCompleted(Me, New ValidateRegKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckAppVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckAppVersion(ByVal ProductID As String, ByVal Version As String, ByVal SerialNumber As String) As String
            ' The only operation here that returns a String; its content is whatever the service
            ' sends.
            Dim results() As Object = Me.Invoke("CheckAppVersion", New Object() {ProductID, Version, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckAppVersionAsync(ByVal ProductID As String, ByVal Version As String, ByVal SerialNumber As String)
            Me.CheckAppVersionAsync(ProductID, Version, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckAppVersionAsync(ByVal ProductID As String, ByVal Version As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.CheckAppVersionOperationCompleted Is Nothing) Then
                Me.CheckAppVersionOperationCompleted = AddressOf Me.OnCheckAppVersionOperationCompleted
            End If
            ' The asynchronous form of CheckAppVersion, with the same argument order.
            Me.InvokeAsync("CheckAppVersion", New Object() {ProductID, Version, SerialNumber}, Me.CheckAppVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckAppVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckAppVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckAppVersionCompleted(Me, New CheckAppVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UnRegisterProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnRegisterProduct(ByVal Registerkey As String) As Boolean
            ' A single key is the only argument, and the reply is a Boolean taken from element 0.
            Dim results() As Object = Me.Invoke("UnRegisterProduct", New Object() {Registerkey})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductAsync(ByVal Registerkey As String)
            Me.UnRegisterProductAsync(Registerkey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UnRegisterProductAsync(ByVal Registerkey As String, ByVal userState As Object)
            If (Me.UnRegisterProductOperationCompleted Is Nothing) Then
                Me.UnRegisterProductOperationCompleted = AddressOf Me.OnUnRegisterProductOperationCompleted
            End If
            ' Completion comes back through OnUnRegisterProductOperationCompleted.
            Me.InvokeAsync("UnRegisterProduct", New Object() {Registerkey}, Me.UnRegisterProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnRegisterProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnRegisterProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds typed arguments only when a handler is subscribed.
                RaiseEvent UnRegisterProductCompleted(Me, New UnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels only the pending call that was started with this same userState object;
            ' calls started with Nothing cannot be picked out this way.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether the endpoint is a local development server. The test is a
        ''' case-insensitive localhost host name on port 1024 or higher: localhost:8080 gives True,
        ''' while localhost on the default port 80 gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' An absent URL counts as not local, so no credentials are switched on.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Builds a Uri from the string, which throws for a relative or malformed URL; the
            ' constructor and the Url setter both reach this point.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw array taken from InvokeCompletedEventArgs, kept unread until Result is asked
        ''' for.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the client's completion handler, can
        ''' create these arguments.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws the stored error wrapped in a TargetInvocationException, or throws
                ' InvalidOperationException if the call was cancelled, before the array is
                ' touched.
                Me.RaiseExceptionIfNecessary
                ' Index 0 is the operation's Boolean return value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub ConnectWiseBlackBerryCompletedEventHandler(ByVal sender As Object, ByVal e As ConnectWiseBlackBerryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ConnectWiseBlackBerryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the same kind of result array as the other argument classes, here for the
        ''' four-string operation.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result after a failed call throws rather than returning False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub RegisterProduct1CompletedEventHandler(ByVal sender As Object, ByVal e As RegisterProduct1CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterProduct1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The result array for the RegisterProduct1 message.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Checks for error and cancellation first, because the array may be unusable after
                ' a failure.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub ValidateRegKeyCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateRegKeyCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateRegKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The result array of the ValidateRegKey call.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' On a normal completion this is a no-op, and execution falls through to the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub CheckAppVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckAppVersionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckAppVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The result array whose first element is the version reply string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to String instead of Boolean; Option Strict Off lets this cast
                ' compile from Object.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016")>  _
    Public Delegate Sub UnRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4016"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UnRegisterProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The result array for UnRegisterProduct.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Cancelled or failed calls throw here, so handlers should check Error or
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' True or False exactly as the service's reply gives it.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
