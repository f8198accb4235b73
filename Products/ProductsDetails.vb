' Resolves lists of product codes into product records, first through a product web service and
' then, for codes it cannot resolve, through the Amazon Product Advertising ItemLookup operation.
' ProductRequest splits the requested codes by type and hands each group to GetProductsFromDB.
' That method fetches known products, uses FindMissedItems to find codes that came back unmatched,
' and passes those to ProcessMissedItemRequest. ProcessMissedItemRequest looks each code up on
' Amazon, maps a result into a Product, and saves the new products back through the web service in
' one batch. The three Amazon key fields are shared state that must be set before any lookup,
' since they sign and tag every request. Errors are logged and swallowed at each level, so
' ProductRequest returns a list even when a step fails.
Imports DRABELIO.Framework


Public Class ProductsDetails
#Region "Web Service declarations"
    ' The DVD web service is the amazon product advertising web service
    ' Please paste your Amazon ACCESS KEY and SECRET KEY here
    Public sAmazonAccessKey As String
    Public sAmazonSecretKey As String
    ''' <summary>
    ''' Sent as the AssociateTag on every ItemLookup.
    ''' </summary>
    Public sAmazonAssociateKey As String

#End Region

    ''' <summary>
    ''' Holds what ProductRequest needs: the credentials passed to the product web service's
    ''' GetProducts, and the items to resolve, each carrying a Code and a Type string.
    ''' </summary>
    Public Structure ProductRequestParameters
        Public UserName As String
        Public Password As String
        Public ListProductCodes As List(Of DRABELIO.Framework.MasterItems)
    End Structure
    'Processes a product request by first checking the database and then by checking the web service
    Public Function ProductRequest(ByVal ProductRequestParameters As ProductRequestParameters) As List(Of Proxy.ProductRequestService.Product)
        ' Results are appended group by group, ASIN then ISBN then UPC, so the returned order
        ' follows code type rather than the order of ListProductCodes. If a step throws, whatever
        ' was gathered before it is still returned.
        Dim AllProducts As New List(Of Proxy.ProductRequestService.Product)
        Try
            Utilities.WriteLog("Get base product details on " & ProductRequestParameters.ListProductCodes.Count & " items")
            Dim ASINs As List(Of MasterItems)
            Dim UPCs As List(Of MasterItems)
            Dim ISBNs As List(Of MasterItems)
            ' Type is compared with the enum name as text. Items whose Type is not ASIN, ISBN
            ' or UPC are never looked up.
            ASINs = ProductRequestParameters.ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.ASIN.ToString).ToList()
            If ASINs.Count > 0 Then AllProducts.AddRange(GetProductsFromDB(Utilities.ITEM_CODES.ASIN, ASINs, ProductRequestParameters))
            ISBNs = ProductRequestParameters.ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.ISBN.ToString).ToList()
            If ISBNs.Count > 0 Then AllProducts.AddRange(GetProductsFromDB(Utilities.ITEM_CODES.ISBN, ISBNs, ProductRequestParameters))
            UPCs = ProductRequestParameters.ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.UPC.ToString).ToList()
            If UPCs.Count > 0 Then AllProducts.AddRange(GetProductsFromDB(Utilities.ITEM_CODES.UPC, UPCs, ProductRequestParameters))

            Utilities.WriteLog("Product request completed")
        Catch ex As Exception
            Utilities.WriteLog("Error while getting product base details from GC Web service. Error returned was ", False, False, ex)
        End Try
        Return AllProducts
    End Function

    ''' <summary>
    ''' Returns the items from OriginalList that no product in CompareList accounts for. A Nothing
    ''' CompareList means nothing was found, so the whole list comes back; on an exception the
    ''' result is Nothing.
    ''' </summary>
    Private Function FindMissedItems(ByVal OriginalList As List(Of MasterItems), ByVal CompareList As List(Of Proxy.ProductRequestService.Product)) As List(Of MasterItems)
        Dim MissedRows As List(Of MasterItems) = New List(Of MasterItems)
        Try
            If CompareList Is Nothing Then Return OriginalList
            ' A product can match an item under a field other than Code, so each item's code is
            ' compared with Code, ASIN, ISBN and UPC, and the first matching product has its Code
            ' overwritten with the item's code. For example, an item with code 111 whose product
            ' came back with ISBN 111 gets Code 111. This changes objects in CompareList, which
            ' the caller also returns.
            For Each OrigItems As MasterItems In OriginalList
                Dim CurrentCode As String = OrigItems.Code.ToString()
                Dim UpdateProduct As Proxy.ProductRequestService.Product = _
                 (From UpdateCode In CompareList Where IIf(IsDBNull(UpdateCode.Code), "", UpdateCode.Code) = CurrentCode Or IIf(IsDBNull(UpdateCode.ASIN), "", UpdateCode.ASIN) = CurrentCode Or IIf(IsDBNull(UpdateCode.ISBN), "", UpdateCode.ISBN) = CurrentCode Or IIf(IsDBNull(UpdateCode.UPC), "", UpdateCode.UPC) = CurrentCode Select UpdateCode).FirstOrDefault()
                ' Without this rewrite, the group join that follows compares Code to Code only and
                ' would report the item as missed even though it was found.
                If UpdateProduct IsNot Nothing Then UpdateProduct.Code = CurrentCode
            Next
            '' anything with a code count of 0 has been unable to be resolved on the GC Web service
            MissedRows = (From mRow In OriginalList Group Join hRow In CompareList On mRow.Code.ToString Equals hRow.Code.ToString Into HRows = Group Where HRows.Count = 0 Select mRow).ToList()

        Catch ex As Exception
            Utilities.WriteLog("Error in FindMissedRows. Error returned was ", False, False, ex)
            Return Nothing
        End Try
        Return MissedRows
    End Function
    ''' <summary>
    ''' Function used to call Amazon via webservices.
    ''' </summary>
    ''' <param name="MissedItems">Items that have not been resolved locally.</param>
    ''' <param name="BestProduct">When True, the result whose ASIN matches the item is taken.</param>
    ''' <returns>List of Products</returns>
    Public Function ProcessMissedItemRequest(ByVal MissedItems As List(Of MasterItems), ByVal BestProduct As Boolean) As List(Of Proxy.ProductRequestService.Product)
        Dim sImageURL As String = ""
        Dim sURL As String = ""
        ' Holds one Product per item whose lookup returned results. Items that fail or return
        ' nothing add no entry, so the list can be shorter than MissedItems.
        Dim NewProducts As New List(Of Proxy.ProductRequestService.Product)
        Dim url As String = "https://ecs.amazonaws.com/onca/soap?Service=AWSECommerceService"
        ' An AmazonUrl_US app setting, when present, replaces the default endpoint, because If(a,
        ' b) yields b only when a is Nothing.
        url = If(System.Configuration.ConfigurationManager.AppSettings("AmazonUrl_US"), url)
        Try
            Dim Amazon As New AmazonProductAdvtApi.AWSECommerceService
            '--Required for ALl Web Services calls--

            Amazon.Destination = New System.Uri(url)

            ' The assertion built from the access and secret keys becomes the service's policy, so
            ' each outgoing call is signed; both keys must be set before this method runs.
            Dim mySecurityAssertion As New AmazonProductAdvtApi.AmazonHmacAssertion(sAmazonAccessKey, sAmazonSecretKey)
            Amazon.SetPolicy(mySecurityAssertion.Policy())

            'End Required
            'Build ItemLookupRequest object
            Dim ItemLookup As New AmazonProductAdvtApi.ItemLookup
            Dim ItemLookupRequest As New AmazonProductAdvtApi.ItemLookupRequest
            Dim ItemLookupResponse As New AmazonProductAdvtApi.ItemLookupResponse
            '--Required for ALl Web Services calls--
            ItemLookup.AWSAccessKeyId = sAmazonAccessKey
            ItemLookup.AssociateTag = sAmazonAssociateKey
            ' One ItemLookup call per item. The same request object is reused with its fields
            ' rewritten on each pass, then wrapped in a one-element array before the call.
            For i As Integer = 0 To MissedItems.Count - 1
                'Below to set IDType and SearchIndex
                ItemLookupRequest.IdTypeSpecified = True
                ' UPC items are looked up as UPC. ISBN items are looked up as EAN when 13
                ' characters long, otherwise as ISBN. Every other type, including ASIN, is
                ' looked up as ASIN, and SearchIndex is not set for it.
                If MissedItems(i).Type = Utilities.ITEM_CODES.UPC.ToString Then
                    ItemLookupRequest.IdType = AmazonProductAdvtApi.ItemLookupRequestIdType.UPC
                    ItemLookupRequest.SearchIndex = "All"
                ElseIf MissedItems(i).Type = Utilities.ITEM_CODES.ISBN.ToString Then
                    If MissedItems(i).Code.Length = 13 Then
                        ItemLookupRequest.IdType = AmazonProductAdvtApi.ItemLookupRequestIdType.EAN
                    Else
                        ItemLookupRequest.IdType = AmazonProductAdvtApi.ItemLookupRequestIdType.ISBN
                    End If
                    ItemLookupRequest.SearchIndex = "All"
                Else
                    ItemLookupRequest.IdType = AmazonProductAdvtApi.ItemLookupRequestIdType.ASIN
                End If
                ItemLookupRequest.ItemId = New String() {MissedItems(i).Code}
                ItemLookupRequest.MerchantId = "All"
                ' New String(6) declares upper bound 6, giving exactly these seven response
                ' groups.
                ItemLookupRequest.ResponseGroup = New String(6) {"ItemAttributes", "SalesRank", "Offers", "OfferFull", "Reviews", "Images", "EditorialReview"}
                '--Request objects for ItemLookup  Operation--
                ItemLookupRequest.ConditionSpecified = True
                ItemLookupRequest.Condition = AmazonProductAdvtApi.Condition.All
                ' Asks for the first page of offers only.
                ItemLookupRequest.OfferPage = "1"
                '--AssignFinal Request --
                Const max_attempts As Integer = 5 ' if the call fails, how many times do you want to retry it?
                Dim attempt_number As Integer = 0
                Do
                    Try

                        ItemLookup.Request = New AmazonProductAdvtApi.ItemLookupRequest() {ItemLookupRequest}

                        ' A successful call replaces the response from the previous item, and Exit
                        ' Do moves on to reading it.
                        ItemLookupResponse = Amazon.ItemLookup(ItemLookup)
                        Exit Do
                    Catch ex As Exception
                        ' Once the retries run out, no later item is looked up. Products built
                        ' for earlier items are still saved and returned.
                        If attempt_number = max_attempts Then Exit For
                        attempt_number = attempt_number + 1
                        ' Only failures whose message contains WSE101 are retried, after a 5
                        ' second pause, for up to max_attempts retries (six calls in all). Any
                        ' other failure skips the item at once and adds nothing for it.
                        If ex.Message.Contains("WSE101") Then
                            System.Threading.Thread.Sleep(5000)
                            Continue Do
                        Else
                            Continue For
                        End If
                    End Try
                Loop
                Try
                    ' A response with no items means the code was not found, so the item is
                    ' skipped without a product. An exception from here up to the mapping, such as
                    ' an empty Items array, is logged by the outer Catch and likewise adds
                    ' nothing.
                    If ItemLookupResponse.Items(0).Item Is Nothing Then Continue For
                    Dim Amazonitem As AmazonProductAdvtApi.Item = New AmazonProductAdvtApi.Item
                    ' When BestProduct is True, the last result whose ASIN equals the item's ASIN
                    ' wins, since the loop does not stop at a match; if none matches, the blank
                    ' Item created above stays in use. GetProductsFromDB passes False, so the
                    ' first result is taken.
                    If BestProduct = True Then
                        For k As Integer = 0 To ItemLookupResponse.Items(0).Item.Length - 1
                            If ItemLookupResponse.Items(0).Item(k).ASIN = MissedItems(i).ASIN Then

                                Amazonitem = ItemLookupResponse.Items(0).Item(k)
                            End If

                        Next
                    Else
                        Amazonitem = ItemLookupResponse.Items(0).Item(0)
                    End If
                    ' From here on, any exception inside the inner Try is logged and the partly
                    ' filled product is still added, because the Add comes after that Try.
                    Dim NewProduct As Proxy.ProductRequestService.Product = New Proxy.ProductRequestService.Product
                    NewProduct.Type = MissedItems(i).Type
                    Dim code As String

                    ' Code is taken from the first entry of the whole MissedItems list, not only
                    ' item i, whose code equals the result's ASIN, ISBN, EAN or UPC, tested in
                    ' that order for each entry. If nothing equals, Code stays unset.
                    Try
                        For c = 0 To MissedItems.Count - 1
                            code = MissedItems(c).Code
                            If code = Amazonitem.ASIN Then
                                NewProduct.Code = code
                                Exit For
                            End If
                            If code = Amazonitem.ItemAttributes.ISBN Then
                                NewProduct.Code = code
                                Exit For
                            End If
                            If code = Amazonitem.ItemAttributes.EAN Then
                                NewProduct.Code = code
                                Exit For
                            End If
                            If code = Amazonitem.ItemAttributes.UPC Then
                                NewProduct.Code = code
                                Exit For
                            End If
                        Next

                        If Not String.IsNullOrEmpty(Amazonitem.ASIN) Then NewProduct.ASIN = Amazonitem.ASIN
                        ' With no ISBN attribute the ASIN is stored as the ISBN, and the EAN is
                        ' kept separately as ISBN13.
                        If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.ISBN) Then
                            NewProduct.ISBN = Amazonitem.ItemAttributes.ISBN
                        Else
                            NewProduct.ISBN = Amazonitem.ASIN
                        End If
                        If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.EAN) Then NewProduct.ISBN13 = Amazonitem.ItemAttributes.EAN
                        If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.UPC) Then NewProduct.UPC = Amazonitem.ItemAttributes.UPC
                        If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.SKU) Then NewProduct.SKU = Amazonitem.ItemAttributes.SKU
                        If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.Title) Then NewProduct.Title = Amazonitem.ItemAttributes.Title
                        If Amazonitem.CustomerReviews IsNot Nothing Then
                            If Not String.IsNullOrEmpty(Amazonitem.CustomerReviews.TotalReviews) Then NewProduct.NumberOfReviews = Amazonitem.CustomerReviews.TotalReviews
                            If Not String.IsNullOrEmpty(Amazonitem.CustomerReviews.AverageRating) Then NewProduct.AverageReview = Amazonitem.CustomerReviews.AverageRating
                        End If
                        If Amazonitem.ItemLinks IsNot Nothing Then
                            ' Links are read by fixed position 0 to 5. A position beyond the
                            ' links in the response leaves its link unset.
                            If Amazonitem.ItemLinks.Length > 0 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(0).URL) Then NewProduct.TechDetailLink = Amazonitem.ItemLinks(0).URL
                            If Amazonitem.ItemLinks.Length > 1 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(1).URL) Then NewProduct.BabyRegistryLink = Amazonitem.ItemLinks(1).URL
                            If Amazonitem.ItemLinks.Length > 2 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(2).URL) Then NewProduct.WeddingRegistryLink = Amazonitem.ItemLinks(2).URL
                            If Amazonitem.ItemLinks.Length > 3 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(3).URL) Then NewProduct.WishListLink = Amazonitem.ItemLinks(3).URL
                            If Amazonitem.ItemLinks.Length > 4 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(4).URL) Then NewProduct.TellaFriendLink = Amazonitem.ItemLinks(4).URL
                            If Amazonitem.ItemLinks.Length > 5 AndAlso Not String.IsNullOrEmpty(Amazonitem.ItemLinks(5).URL) Then NewProduct.ReviewPageLink = Amazonitem.ItemLinks(5).URL
                        End If

                        ' A result without a LargeImage throws here. The empty Catch keeps the
                        ' mapping going, and the image and page URLs are stored further down with
                        ' their own null checks.
                        Try

                            If Amazonitem.LargeImage.URL IsNot Nothing Then
                                sImageURL = Amazonitem.LargeImage.URL
                            Else
                                sImageURL = ""
                            End If
                            If Amazonitem.DetailPageURL IsNot Nothing Then
                                sURL = Amazonitem.DetailPageURL
                            Else
                                sURL = ""
                            End If

                        Catch ex As Exception

                        End Try
                        ' For Author
                        Dim Author As String = ""
                        ' Artists take precedence over authors and are joined with commas: for
                        ' Artist {"A", "B"} the loop gives "A,B". When there are no artists, only
                        ' the first author is kept.
                        If Amazonitem.ItemAttributes.Artist IsNot Nothing Then
                            For y As Integer = 0 To Amazonitem.ItemAttributes.Artist.Length - 1
                                If y = Amazonitem.ItemAttributes.Artist.Length - 1 Then
                                    Author = Author & Amazonitem.ItemAttributes.Artist(y)
                                Else
                                    Author = Author & Amazonitem.ItemAttributes.Artist(y) & ","
                                End If
                            Next y
                            NewProduct.Author = Author
                        ElseIf Amazonitem.ItemAttributes.Author IsNot Nothing Then
                            NewProduct.Author = Amazonitem.ItemAttributes.Author(0)
                        End If

                        ' Format and Language keep only their first entry. A failure in this block
                        ' leaves its remaining fields unset but does not stop the mapping.
                        Try
                            If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.NumberOfDiscs) Then NewProduct.NumberOfDiscs = Amazonitem.ItemAttributes.NumberOfDiscs
                            If Amazonitem.ItemAttributes.Format IsNot Nothing Then NewProduct.Format = Amazonitem.ItemAttributes.Format(0)


                            If Amazonitem.ItemAttributes.ProductGroup IsNot Nothing Then NewProduct.CategoryID = Amazonitem.ItemAttributes.ProductGroup.ToString
                            If Amazonitem.ItemAttributes.Languages IsNot Nothing Then NewProduct.Language = Amazonitem.ItemAttributes.Languages(0).Name.ToString
                            If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.Manufacturer) Then NewProduct.Manufacturer = Amazonitem.ItemAttributes.Manufacturer

                        Catch ex As Exception

                        End Try

                        ' Shipping text comes from the first offer only: "International Shipping "
                        ' when it will ship internationally, otherwise " Domestic Shipping". With
                        ' no offers the access throws, the empty Catch swallows it, and
                        ' ShippingInfo stays unset.
                        Try
                            'Shipping
                            If Not String.IsNullOrEmpty(Amazonitem.Offers.ToString) Then
                                Dim ExpShip As Boolean = Amazonitem.Offers.Offer(0).OfferAttributes.WillShipExpedited
                                If Not String.IsNullOrEmpty(ExpShip.ToString) Then NewProduct.ShippingInfo = IIf(Amazonitem.Offers.Offer(0).OfferAttributes.WillShipInternational = True, "International Shipping ", " Domestic Shipping")
                            End If

                        Catch ex As Exception

                        End Try

                        Try
                            If Not String.IsNullOrEmpty(Amazonitem.ItemAttributes.Publisher) Then NewProduct.Publisher = Amazonitem.ItemAttributes.Publisher
                            Dim sDimensions As String = ""
                            If Amazonitem.ItemAttributes.ItemDimensions IsNot Nothing Then
                                ' Each measurement is divided by 100 and rounded with .NET's
                                ' default round-half-to-even: sizes to one decimal, weight to a
                                ' whole number. A Length of 1050 gives 10.5 and a Weight of 250
                                ' gives 2. The pieces are appended in order, so an absent
                                ' measurement drops its part of the text.
                                If Amazonitem.ItemAttributes.ItemDimensions.Length IsNot Nothing Then sDimensions = sDimensions & Convert.ToString(Math.Round(Amazonitem.ItemAttributes.ItemDimensions.Length.Value / 100, 1)) & " x "
                                If Amazonitem.ItemAttributes.ItemDimensions.Width IsNot Nothing Then sDimensions = sDimensions & Convert.ToString(Math.Round(Amazonitem.ItemAttributes.ItemDimensions.Width.Value / 100, 1)) & " x "
                                If Amazonitem.ItemAttributes.ItemDimensions.Height IsNot Nothing Then sDimensions = sDimensions & Convert.ToString(Math.Round(Amazonitem.ItemAttributes.ItemDimensions.Height.Value / 100, 1)) & " inches "
                                If Amazonitem.ItemAttributes.ItemDimensions.Weight IsNot Nothing Then sDimensions = sDimensions & Convert.ToString(Math.Round(Amazonitem.ItemAttributes.ItemDimensions.Weight.Value / 100, 0)) & " Pounds"
                                NewProduct.Dimension = sDimensions
                            End If
                        Catch ex As Exception

                        End Try

                        If Amazonitem.ItemAttributes.PublicationDate IsNot Nothing Then NewProduct.PublicationDate = Amazonitem.ItemAttributes.PublicationDate.ToString
                        If Amazonitem.ItemAttributes.ReleaseDate IsNot Nothing Then NewProduct.ReleaseDate = Amazonitem.ItemAttributes.ReleaseDate.ToString
                        If Amazonitem.DetailPageURL IsNot Nothing Then NewProduct.DetailPageUrl = Amazonitem.DetailPageURL
                        If Amazonitem.LargeImage IsNot Nothing Then NewProduct.ImageURL = Amazonitem.LargeImage.URL
                        Dim Features As String = ""
                        ' Features are concatenated with no separator. With none, the field is set
                        ' to an empty string.
                        If Amazonitem.ItemAttributes.Feature IsNot Nothing Then
                            For f As Integer = 0 To Amazonitem.ItemAttributes.Feature.Length - 1
                                Features = Features & Amazonitem.ItemAttributes.Feature(f).ToString()
                            Next
                            NewProduct.Features = Features
                        Else
                            NewProduct.Features = Features
                        End If
                        ' Editorial content has everything matching <...> removed, so
                        ' "<b>Great</b> film" becomes "Great film". A result with no editorial
                        ' reviews throws here; the error is logged and the product is still added.
                        If Amazonitem.EditorialReviews(0).Content IsNot Nothing Then
                            Dim sPattern As String = "<[^>]*>"
                            Dim oRegEx As New System.Text.RegularExpressions.Regex(sPattern)
                            NewProduct.Description = oRegEx.Replace(Amazonitem.EditorialReviews(0).Content, "")
                        End If

                    Catch ex As Exception
                        Utilities.WriteLog("Error while getting Product details from  Amazon Web service. Error returned was ", False, False, ex)
                    End Try
                    NewProducts.Add(NewProduct)
                Catch ex As Exception
                    Utilities.WriteLog("Error while getting Product details from  Amazon Web service. Error returned was ", False, False, ex)
                End Try
            Next
            ' Products are saved through the product web service in a single batch, and only when
            ' at least one was built. A failure there is logged by the outer Catch, and the built
            ' list is still returned.
            If NewProducts.Count > 0 Then
                'Then save that item in the DB
                Dim Products As New Proxy.WebRequests
                Products.AddNewProducts(NewProducts)
            End If

        Catch ex As Exception
            Utilities.WriteLog("Error while getting Product details from Amazon Web service. Error returned was ", False, False, ex)
        End Try
        Return NewProducts
    End Function


    ''' <summary>
    ''' Looks up one group of same-typed codes in the product web service, then sends only the codes
    ''' it did not resolve to Amazon and appends those results. If GetProducts throws, the method
    ''' logs the error and returns an empty list without trying Amazon.
    ''' </summary>
    Public Function GetProductsFromDB(ByVal CodeType As String, ByVal ItemCodes As List(Of MasterItems), ByVal ProductRequestParameters As ProductRequestParameters) As List(Of Proxy.ProductRequestService.Product)
        Dim ProductInformation As New List(Of Proxy.ProductRequestService.Product)
        Try
            Dim MissedCodes As New List(Of DRABELIO.Framework.MasterItems)
            Dim Codes As List(Of String) = ItemCodes.Select(Function(x) x.Code).ToList()


            Dim WebRequests As New Proxy.WebRequests
            ' GetProducts receives the plain code strings along with the caller's credentials and
            ' the code type.
            ProductInformation = WebRequests.GetProducts(ProductRequestParameters.UserName, ProductRequestParameters.Password, Codes, CodeType)

            ' If FindMissedItems fails and returns Nothing, the Count below throws; the Catch logs
            ' it, and the web service results are returned without Amazon lookups.
            MissedCodes = FindMissedItems(ItemCodes, ProductInformation)
            Dim MissedItemInformation As New List(Of Proxy.ProductRequestService.Product)
            If MissedCodes.Count > 0 Then
                ' BestProduct is False, so each missed code takes Amazon's first result.
                MissedItemInformation = ProcessMissedItemRequest(MissedCodes, False)
            End If

            If MissedItemInformation.Count > 0 Then
                ProductInformation.AddRange(MissedItemInformation)
            End If
        Catch ex As Exception
            Utilities.WriteLog("Error in Getting data in DB. Error returned was ", False, False, ex)
        End Try

        Return ProductInformation
    End Function

End Class
