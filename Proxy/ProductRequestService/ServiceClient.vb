' A WCF client proxy that passes each IService operation to the remote service through the channel
' that ClientBase supplies. The constructors only choose where the endpoint settings come from.
' Each method forwards its arguments unchanged and returns the service's reply.
Option Strict On
Option Explicit On


Namespace ProductRequestService
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class ServiceClient
        Inherits System.ServiceModel.ClientBase(Of Proxy.ProductRequestService.IService)
        Implements Proxy.ProductRequestService.IService
        
        ''' <summary>
        ''' Takes the endpoint for the IService contract from the application configuration file.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configuration endpoint element with this name.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The given address replaces the configured address, while the binding still comes from
        ''' the named configuration entry.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads no configuration, so binding and address must both be supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function ProductDataItemRequest(ByVal ProductRequestParameter As Proxy.ProductRequestService.ProductRequest) As System.Collections.Generic.List(Of Proxy.ProductRequestService.Product) Implements Proxy.ProductRequestService.IService.ProductDataItemRequest
            ' The call blocks until the service replies, and faults or transport errors surface
            ' here as exceptions.
            Return MyBase.Channel.ProductDataItemRequest(ProductRequestParameter)
        End Function
        
        Public Function AddNewItems(ByVal NewProductItems As System.Collections.Generic.List(Of Proxy.ProductRequestService.Product)) As String Implements Proxy.ProductRequestService.IService.AddNewItems
            Return MyBase.Channel.AddNewItems(NewProductItems)
        End Function
        
        ''' <summary>
        ''' The license decision is made entirely by the service, and this method returns its
        ''' Boolean unchanged.
        ''' </summary>
        Public Function CheckLicenseInformation(ByVal RegistrationKey As String, ByVal ComputerName As String) As Boolean Implements Proxy.ProductRequestService.IService.CheckLicenseInformation
            Return MyBase.Channel.CheckLicenseInformation(RegistrationKey, ComputerName)
        End Function
    End Class
End Namespace
