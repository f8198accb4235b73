' Declares the request-reply contract that the product client is built on. Each operation is
' matched to the service by its Action string, and its reply is matched by the ReplyAction string.
' A Product list is serialized whole, both in the request and in the reply.
Option Strict On
Option Explicit On


Namespace ProductRequestService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="ProductRequestService.IService")>  _
    Public Interface IService
        
        ''' <summary>
        ''' Credentials, codes and code type all travel inside the single ProductRequest argument,
        ''' so adding a field there needs no contract change.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ProductDataItemRequest", ReplyAction:="http://tempuri.org/IService/ProductDataItemRequestResponse")>  _
        Function ProductDataItemRequest(ByVal ProductRequestParameter As ProductRequest) As System.Collections.Generic.List(Of Product)
        
        ''' <summary>
        ''' The returned string is passed back to callers unchanged, and its meaning is set by the
        ''' service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/AddNewItems", ReplyAction:="http://tempuri.org/IService/AddNewItemsResponse")>  _
        Function AddNewItems(ByVal NewProductItems As System.Collections.Generic.List(Of Product)) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/CheckLicenseInformation", ReplyAction:="http://tempuri.org/IService/CheckLicenseInformationResponse")>  _
        Function CheckLicenseInformation(ByVal RegistrationKey As String, ByVal ComputerName As String) As Boolean
    End Interface
    
End Namespace
