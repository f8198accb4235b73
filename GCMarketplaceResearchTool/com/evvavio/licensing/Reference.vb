' Client-side access to a SOAP web service with four remote operations: a product data lookup
' returning a DataTable, an item upload returning a string, a license check returning a Boolean,
' and a refresh query returning a DataSet. Each operation has a blocking method and an event-based
' async pair; the async start method registers a private callback, and that callback wraps the raw
' response in a typed completion args object and raises the matching public event. The instance
' holds the endpoint URL from application settings and tracks whether default credentials were
' chosen by the caller. Event handlers must be attached before the async call starts, or its
' result is silently discarded.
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
    ''' Handler signature whose args type lives in the Proxy.com.evvavio.licensing namespace, not in
    ''' the namespace declared here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As Proxy.com.evvavio.licensing.RegisterProductCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for the RegisterProduct1 completion event, receiving the sender and the
    ''' typed args below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub RegisterProduct1CompletedEventHandler(ByVal sender As Object, ByVal e As RegisterProduct1CompletedEventArgs)
    
    ''' <summary>
    ''' Carries the outcome of an async RegisterProduct1 call; the base class holds the error,
    ''' cancellation flag and caller state, and this class adds the response values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterProduct1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Response values in the order the base invoke returned them; index 0 is the Boolean
        ''' return value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create it, normally from the fields of an
        ''' InvokeCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping the call's
                ' error, or an InvalidOperationException if the call was cancelled, so reading
                ' Result on a failed call never returns a misleading False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ValidateRegKeyCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateRegKeyCompletedEventArgs)
    
    ''' <summary>
    ''' Same shape as the RegisterProduct1 args: a Boolean read from results(0), guarded by the base
    ''' class error and cancellation check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ValidateRegKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType, unlike DirectCast, turns a Nothing slot into False, so an empty response
                ' value reads as False rather than throwing.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature that, like the RegisterProduct one, takes its args type from the
    ''' Proxy.com.evvavio.licensing namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ConnectWiseBlackBerryCompletedEventHandler(ByVal sender As Object, ByVal e As Proxy.com.evvavio.licensing.ConnectWiseBlackBerryCompletedEventArgs)
    
End Namespace

Namespace ProductDataItemRequestService
    
    ''' <summary>
    ''' Proxy class: each public method serializes its arguments as a wrapped literal SOAP request
    ''' through the base protocol class and casts the first response value back to the declared
    ''' return type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached callbacks, one per operation, created on the first async call of that operation
        ''' and reused for every later call on this instance.
        ''' </summary>
        Private ProductDataItemRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckLicenseInformationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetItemsToRefreshOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller assigns UseDefaultCredentials, or when the constructor finds a
        ''' non-local URL; the Url setter checks it before switching default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowing Url property below, not straight to the
            ' base, so its local-endpoint credential check also runs here.
            Me.Url = My.MySettings.Default.GC_Marketplace_Research_Tool_ProductDataItemRequestService_Service
            ' A local endpoint (localhost on a port of 1024 or more) gets the current Windows
            ' credentials automatically, but the flag stays False so a later move to a remote URL
            ' can undo it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the credential setting is treated as already decided, so the
                ' Url setter will never reset it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving from a local endpoint to a remote one can drop
        ''' default credentials that were turned on automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL is local, the caller never set
                ' credentials, and the new URL is not local. Example: starting at localhost port
                ' 8080 with automatic credentials, setting a remote host turns them off; setting
                ' another localhost port keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the choice came from the caller, which
        ''' stops the Url setter from changing it later.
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
        
        ''' <summary>
        ''' Raised on the thread or synchronization context captured when the async call started;
        ''' only the async methods raise these events, never the blocking ones.
        ''' </summary>
        Public Event ProductDataItemRequestCompleted As ProductDataItemRequestCompletedEventHandler
        
        Public Event AddNewItemsCompleted As AddNewItemsCompletedEventHandler
        
        Public Event CheckLicenseInformationCompleted As CheckLicenseInformationCompletedEventHandler
        
        Public Event GetItemsToRefreshCompleted As GetItemsToRefreshCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ProductDataItemRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProductDataItemRequest(ByVal Security_Username As String, ByVal Security_Password As String, ByVal CodeList As String, ByVal CodeType As String, ByVal ISAmazonUSEnabled As Boolean, ByVal ISAmazonUKEnabled As Boolean, ByVal ISAmazonFREnabled As Boolean, ByVal ISAmazonDEEnabled As Boolean, ByVal ISAmazonJPEnabled As Boolean, ByVal ISAmazonCAEnabled As Boolean) As System.Data.DataTable
            ' Invoke blocks until the response arrives and throws on a SOAP fault or a transport
            ' error; the argument array order must match the method's parameter order, since the
            ' values are serialized by position.
            Dim results() As Object = Me.Invoke("ProductDataItemRequest", New Object() {Security_Username, Security_Password, CodeList, CodeType, ISAmazonUSEnabled, ISAmazonUKEnabled, ISAmazonFREnabled, ISAmazonDEEnabled, ISAmazonJPEnabled, ISAmazonCAEnabled})
            ' results(0) is the operation's return value; a DataTable cast requires the response
            ' to deserialize into that type.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        ''' <summary>
        ''' Convenience overload passing Nothing as userState, so the completion event cannot tell
        ''' this call apart from others started the same way.
        ''' </summary>
        Public Overloads Sub ProductDataItemRequestAsync(ByVal Security_Username As String, ByVal Security_Password As String, ByVal CodeList As String, ByVal CodeType As String, ByVal ISAmazonUSEnabled As Boolean, ByVal ISAmazonUKEnabled As Boolean, ByVal ISAmazonFREnabled As Boolean, ByVal ISAmazonDEEnabled As Boolean, ByVal ISAmazonJPEnabled As Boolean, ByVal ISAmazonCAEnabled As Boolean)
            Me.ProductDataItemRequestAsync(Security_Username, Security_Password, CodeList, CodeType, ISAmazonUSEnabled, ISAmazonUKEnabled, ISAmazonFREnabled, ISAmazonDEEnabled, ISAmazonJPEnabled, ISAmazonCAEnabled, Nothing)
        End Sub
        
        Public Overloads Sub ProductDataItemRequestAsync(ByVal Security_Username As String, ByVal Security_Password As String, ByVal CodeList As String, ByVal CodeType As String, ByVal ISAmazonUSEnabled As Boolean, ByVal ISAmazonUKEnabled As Boolean, ByVal ISAmazonFREnabled As Boolean, ByVal ISAmazonDEEnabled As Boolean, ByVal ISAmazonJPEnabled As Boolean, ByVal ISAmazonCAEnabled As Boolean, ByVal userState As Object)
            ' The delegate is created lazily and stored so that every async call on this instance
            ' shares one callback object.
            If (Me.ProductDataItemRequestOperationCompleted Is Nothing) Then
                Me.ProductDataItemRequestOperationCompleted = AddressOf Me.OnProductDataItemRequestOperationCompleted
            End If
            ' InvokeAsync returns at once; the base class rejects a userState already used by a
            ' call still outstanding, so concurrent calls need distinct state objects.
            Me.InvokeAsync("ProductDataItemRequest", New Object() {Security_Username, Security_Password, CodeList, CodeType, ISAmazonUSEnabled, ISAmazonUKEnabled, ISAmazonFREnabled, ISAmazonDEEnabled, ISAmazonJPEnabled, ISAmazonCAEnabled}, Me.ProductDataItemRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnProductDataItemRequestOperationCompleted(ByVal arg As Object)
            ' ProductDataItemRequestCompletedEvent is the hidden backing field of the event; when
            ' no handler is attached, the response, including any error, is dropped without
            ' notice.
            If (Not (Me.ProductDataItemRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged, so a handler must
                ' check Error or Cancelled before reading Result, or Result will throw.
                RaiseEvent ProductDataItemRequestCompleted(Me, New ProductDataItemRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddNewItems", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewItems(ByVal NewItemsDataTable As System.Data.DataTable) As String
            ' The DataTable is serialized into the request as its only argument; the string reply
            ' is returned unchanged.
            Dim results() As Object = Me.Invoke("AddNewItems", New Object() {NewItemsDataTable})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddNewItemsAsync(ByVal NewItemsDataTable As System.Data.DataTable)
            Me.AddNewItemsAsync(NewItemsDataTable, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback and InvokeAsync pattern as the product lookup, with a single
        ''' argument.
        ''' </summary>
        Public Overloads Sub AddNewItemsAsync(ByVal NewItemsDataTable As System.Data.DataTable, ByVal userState As Object)
            If (Me.AddNewItemsOperationCompleted Is Nothing) Then
                Me.AddNewItemsOperationCompleted = AddressOf Me.OnAddNewItemsOperationCompleted
            End If
            Me.InvokeAsync("AddNewItems", New Object() {NewItemsDataTable}, Me.AddNewItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewItemsOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to AddNewItemsCompleted, the returned string and any failure
            ' are discarded.
            If (Not (Me.AddNewItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddNewItemsCompleted(Me, New AddNewItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLicenseInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckLicenseInformation(ByVal RegistrationKey As String, ByVal ComputerName As String) As Boolean
            ' Sends the two strings in order RegistrationKey then ComputerName; the Boolean comes
            ' from results(0).
            Dim results() As Object = Me.Invoke("CheckLicenseInformation", New Object() {RegistrationKey, ComputerName})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckLicenseInformationAsync(ByVal RegistrationKey As String, ByVal ComputerName As String)
            Me.CheckLicenseInformationAsync(RegistrationKey, ComputerName, Nothing)
        End Sub
        
        ''' <summary>
        ''' The third argument is passed back unchanged as UserState in
        ''' CheckLicenseInformationCompleted and is also the key CancelAsync uses.
        ''' </summary>
        Public Overloads Sub CheckLicenseInformationAsync(ByVal RegistrationKey As String, ByVal ComputerName As String, ByVal userState As Object)
            If (Me.CheckLicenseInformationOperationCompleted Is Nothing) Then
                Me.CheckLicenseInformationOperationCompleted = AddressOf Me.OnCheckLicenseInformationOperationCompleted
            End If
            Me.InvokeAsync("CheckLicenseInformation", New Object() {RegistrationKey, ComputerName}, Me.CheckLicenseInformationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the raw callback argument into the typed args only when a handler is attached.
        ''' </summary>
        Private Sub OnCheckLicenseInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckLicenseInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLicenseInformationCompleted(Me, New CheckLicenseInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetItemsToRefresh", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetItemsToRefresh(ByVal StartID As String, ByVal EndID As String, ByVal ScrubDate As Integer) As System.Data.DataSet
            ' ScrubDate is sent as an integer alongside the two ID strings; the reply must
            ' deserialize into a DataSet.
            Dim results() As Object = Me.Invoke("GetItemsToRefresh", New Object() {StartID, EndID, ScrubDate})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetItemsToRefreshAsync(ByVal StartID As String, ByVal EndID As String, ByVal ScrubDate As Integer)
            Me.GetItemsToRefreshAsync(StartID, EndID, ScrubDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of GetItemsToRefresh; its result arrives only through
        ''' GetItemsToRefreshCompleted.
        ''' </summary>
        Public Overloads Sub GetItemsToRefreshAsync(ByVal StartID As String, ByVal EndID As String, ByVal ScrubDate As Integer, ByVal userState As Object)
            If (Me.GetItemsToRefreshOperationCompleted Is Nothing) Then
                Me.GetItemsToRefreshOperationCompleted = AddressOf Me.OnGetItemsToRefreshOperationCompleted
            End If
            Me.InvokeAsync("GetItemsToRefresh", New Object() {StartID, EndID, ScrubDate}, Me.GetItemsToRefreshOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same dispatch as the other callbacks: cast to InvokeCompletedEventArgs, wrap in the
        ''' typed args, raise the event.
        ''' </summary>
        Private Sub OnGetItemsToRefreshOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetItemsToRefreshCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetItemsToRefreshCompleted(Me, New GetItemsToRefreshCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the outstanding call started with this same
        ''' userState; its completion event then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host is localhost, compared without regard to case, on
        ''' port 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local, which keeps the Url setter and the constructor
            ' from constructing a Uri from Nothing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' which propagates to the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port falls back to the scheme default when no port is written, so localhost
            ' without an explicit port under http gives 80 and returns False, while localhost port
            ' 8080 returns True.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for ProductDataItemRequestCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub ProductDataItemRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ProductDataItemRequestCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for the product lookup; Result returns the DataTable from results(0).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ProductDataItemRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws instead of returning when the call failed or was cancelled, so Result is
                ' only safe to read after checking Error and Cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for AddNewItemsCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub AddNewItemsCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewItemsCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for AddNewItems; results(0) holds the string the service returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddNewItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' CType turns Nothing into a Nothing string, so an empty response reads as Nothing rather
        ''' than an error.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for CheckLicenseInformationCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CheckLicenseInformationCompletedEventHandler(ByVal sender As Object, ByVal e As CheckLicenseInformationCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for the license check; the Boolean comes from results(0) after the
    ''' error and cancellation check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckLicenseInformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for GetItemsToRefreshCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub GetItemsToRefreshCompletedEventHandler(ByVal sender As Object, ByVal e As GetItemsToRefreshCompletedEventArgs)
    
    ''' <summary>
    ''' Typed completion args for the refresh query, holding the DataSet reply in results(0).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetItemsToRefreshCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result rethrows the call's failure wrapped in a TargetInvocationException;
        ''' otherwise it returns the DataSet the service sent.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
