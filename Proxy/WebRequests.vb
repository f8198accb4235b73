' Wraps two remote services behind plain synchronous methods for the rest of the program. Product
' lookup and product upload go through the ServiceClient channel for the product contract.
' Registration, key checks and version checks go through the Service SOAP client. Every call
' builds a fresh client, so no connection or state is shared between calls or between threads.
Imports Proxy.com.evvavio.licensing
Imports Proxy.ProductRequestService
Public Class WebRequests


    ''' <summary>
    ''' Blocks until the service replies, and returns the service's list as is, so an empty list
    ''' means no product matched.
    ''' </summary>
    Public Function GetProducts(ByVal Username As String, ByVal Password As String, ByVal CodeList As List(Of String), ByVal CodeType As String) As List(Of ProductRequestService.Product)
        Dim objServiceClient As New ServiceClient
        Dim MyRequest As New ProductRequest
        MyRequest.SecurityUsername = Username
        MyRequest.SecurityPassword = Password
        MyRequest.CodeList = CodeList
        MyRequest.CodeType = CodeType
        ' Credentials travel inside the request object rather than on the client.
        ' The client is closed after the reply, or aborted when the call fails, so no channel stays open.
        Try
            ' Close sits inside the Try, so if Close itself fails the channel is aborted and the
            ' caller gets the exception instead of the list.
            Dim listProducts As List(Of ProductRequestService.Product) = objServiceClient.ProductDataItemRequest(MyRequest)
            objServiceClient.Close()
            Return listProducts
        Catch
            objServiceClient.Abort()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same open, call, close-or-abort pattern as GetProducts, but with no credentials sent.
    ''' </summary>
    Public Function AddNewProducts(ByVal NewProducts As List(Of ProductRequestService.Product)) As String
        Dim objServiceClient As New ServiceClient
        Try
            Dim Result As String = objServiceClient.AddNewItems(NewProducts)
            objServiceClient.Close()
            Return Result
        Catch
            objServiceClient.Abort()
            Throw
        End Try
    End Function


    Public Function RegisterProduct(ByVal CustomerName As String, ByVal OrganizationName As String, ByVal SerialNumber As String, ByVal Email As String, ByVal UserName As String, ByVal Password As String, ByVal ProductCode As Integer, ByVal ComputerName As String) As Boolean

        Dim objService As New Service
        ' Eight arguments select the Service overload that goes out as the RegisterProduct1
        ' message, which is the one that carries ComputerName.
        Return objService.RegisterProduct(CustomerName, OrganizationName, SerialNumber, Email, UserName, Password, ProductCode, ComputerName)
    End Function

    Public Function ValidateRegKey(ByVal Key As String, ByVal ProductCode As String, ByVal ComputerName As String) As Boolean
        Dim objService As New Service
        ' Key is sent as the service's serial-number argument, and the three arguments keep this
        ' order.
        Return objService.ValidateRegKey(Key, ProductCode, ComputerName)

    End Function
    Public Function CheckAppVersion(ByVal ProductCode As String, ByVal Version As String, ByVal Key As String) As String
        Dim objService As New Service
        ' Argument order maps ProductCode to ProductID and Key to SerialNumber, and the service's
        ' string reply is returned untouched.
        Return objService.CheckAppVersion(ProductCode, Version, Key)
    End Function
End Class
