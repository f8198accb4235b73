Imports System.Threading
Imports DRABELIO.Framework
Imports AmazonProductAdvtApi

Public Class PriceDetails
    ''' <summary>
    ''' Working store of results, with at most one MasterItems entry per ASIN. ProcessBatchRequest
    ''' adds and updates entries, and its best-rank pass replaces the list with filtered copies.
    ''' FilterLowest finds entries here by Code and ASIN, and GetPriceFromAmazon returns it. An
    ''' entry made for an earlier market or code type is found again by ASIN and receives the new
    ''' market's fields instead of a second entry being created.
    ''' </summary>
    Dim listMasterItems As List(Of MasterItems) = New List(Of MasterItems)
    ''' <summary>
    ''' Input codes. An entry is looked up only when its Type is one of the ITEM_CODES names UPC,
    ''' ASIN or ISBN. Its Code is matched against the ASIN, ISBN, EAN and UPC of the returned items
    ''' to set the Code of the result entry.
    ''' </summary>
    Public ListProductCodes As List(Of MasterItems) = New List(Of MasterItems)
    ''' <summary>
    ''' Market switches read by GetPriceFromAmazon. Each one that is True adds one batch lookup per
    ''' code type, sent to the endpoint that ProcessBatchRequest picks for that market.
    ''' </summary>
    Public GetAmazonUS As Boolean
    Public GetAmazonUK As Boolean
    Public GetAmazonFR As Boolean
    Public GetAmazonDE As Boolean
    Public GetAmazonJP As Boolean
    Public GetAmazonCA As Boolean
    ''' <summary>
    ''' SellerStarRating = 1 and SellerTotalRating = 2 are the switches that
    ''' SellerRankingFilterCondtion checks, and the two Value fields hold the thresholds. Either
    ''' switch above zero turns the rating filter on in FilterLowest.
    ''' </summary>
    Public SellerStarRating As Integer
    Public SellerTotalRating As Integer
    Public SellerStarRatingValue As Decimal
    ''' <summary>
    ''' Thresholds are strict. With SellerStarRating = 1 and SellerStarRatingValue = 4.5, an offer
    ''' rated 4.5 is dropped and one rated 4.6 is kept.
    ''' </summary>
    Public SellerTotalRatingValue As Decimal
    ''' <summary>
    ''' The access key builds the request policy together with the secret key. It is also sent as
    ''' AWSAccessKeyId and passed on to ProductsDetails along with the associate and secret keys.
    ''' </summary>
    Public AmazonAccessKey As String
    Public AmazonSecretKey As String
    Public AmazonAssociateKey As String
    ''' <summary>
    ''' Products returned by ProcessMissedItemRequest for the best-ranked member of each multi-entry
    ''' group. They are appended once per group in each batch and market where such a group exists,
    ''' and nothing here clears the list.
    ''' </summary>
    Public ListBestProduct As List(Of Proxy.ProductRequestService.Product) = New List(Of Proxy.ProductRequestService.Product)
    ''' <summary>
    ''' Runs the lookups for UPC codes, then ASIN codes, then ISBN codes, and skips any type that
    ''' has no codes. Every lookup writes into the same listMasterItems, so an ASIN found under two
    ''' code types keeps a single entry that later lookups update.
    ''' </summary>
    Public Function PriceRequest() As List(Of MasterItems)
        Dim listReturnMasterItems As List(Of MasterItems) = New List(Of MasterItems)
        Try
            ' Type is compared with the enum name as text, so a code whose Type holds any other
            ' string is never looked up here.
            If ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.UPC.ToString()).Count > 0 Then
                listReturnMasterItems.AddRange(GetPriceFromAmazon(Utilities.ITEM_CODES.UPC.ToString()))
            End If
            If ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.ASIN.ToString()).Count > 0 Then
                listReturnMasterItems.AddRange(GetPriceFromAmazon(Utilities.ITEM_CODES.ASIN.ToString()))
            End If
            If ListProductCodes.Where(Function(x) x.Type = Utilities.ITEM_CODES.ISBN.ToString()).Count > 0 Then
                listReturnMasterItems.AddRange(GetPriceFromAmazon(Utilities.ITEM_CODES.ISBN.ToString()))
            End If
            Utilities.WriteLog("Price request completed", False, False, Nothing)
        Catch ex As Exception
            ' GetPriceFromAmazon and ProcessBatchRequest log their own errors. This catch
            ' therefore sees only failures in the checks and AddRange calls here, and the entries
            ' gathered before such a failure are still returned.
            Utilities.WriteLog("Error returned was ", False, False, ex)
        End Try
        ' Each GetPriceFromAmazon call returns the whole instance-wide list, so an entry comes back
        ' once per code type looked up; Distinct keeps each entry once.
        Return listReturnMasterItems.Distinct().ToList()
    End Function
    ''' <summary>
    ''' Sends the codes of one type to every enabled market, in the order US, UK, FR, DE, JP, CA,
    ''' and returns listMasterItems as it stands afterwards. The two halves become the two requests
    ''' of each batch.
    ''' </summary>
    Private Function GetPriceFromAmazon(ByVal CodeType As String) As List(Of MasterItems)
        Try
            Dim FirstHalfCount As Integer
            ' FirstHalfCount is half of all codes in ListProductCodes, rounded up, not half of the
            ' codes of this type. Example: 6 codes, 2 UPC and 4 ISBN, give Ceiling(3.0) = 3. UPC
            ' then gets halves of 2 and 0 codes, and ISBN gets halves of 3 and 1. With a single
            ' code, Ceiling(0.5) = 1 and the second half is empty, which ProcessBatchRequest
            ' treats as a one-request batch.
            FirstHalfCount = Math.Ceiling(ListProductCodes.Count / 2)
            ' Both halves read the codes in ListProductCodes order, so Take and Skip split them
            ' with no overlap and no code lost.
            Dim FirstHalf = ListProductCodes.Where(Function(x) x.Type = CodeType).ToList().Select(Function(n) n.Code).Take(FirstHalfCount).ToArray()
            Dim SecondHalf = ListProductCodes.Where(Function(x) x.Type = CodeType).ToList().Select(Function(n) n.Code).Skip(FirstHalfCount).ToArray()
            ' A lookup failure in one market is logged inside ProcessBatchRequest, so the markets
            ' after it still run.
            If GetAmazonUS = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "US", CodeType)
            End If
            If GetAmazonUK = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "UK", CodeType)
            End If
            If GetAmazonFR = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "FR", CodeType)
            End If
            If GetAmazonDE = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "DE", CodeType)
            End If
            If GetAmazonJP = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "JP", CodeType)
            End If
            If GetAmazonCA = True Then
                ProcessBatchRequest(FirstHalf, SecondHalf, "CA", CodeType)
            End If
        Catch ex As Exception
            Utilities.WriteLog("Error occured when splitting the codes to Request. Error returned was ", False, False, ex)
        End Try

        Return listMasterItems
    End Function
    ''' <summary>
    ''' Looks up one or two arrays of codes in one market and merges the answer into
    ''' listMasterItems. The steps run in this order: pick the endpoint, build the service proxy
    ''' with its key policy, set the id type and shared options, and send the batch with retries.
    ''' Then, for each returned item, it fills the market fields, collects all of its offers and
    ''' calls FilterLowest. Last, it prunes entries that share a grouping key by sales rank. Errors
    ''' are logged and not rethrown, and a failure on one item skips only that item.
    ''' </summary>
    Public Sub ProcessBatchRequest(ByVal RequestOneItemID As String(), ByVal RequestTwoItemID As String(), ByVal Market As String, ByVal CodeType As String)
        Dim Asin As String = ""
        Dim EANCode As String = ""
        Dim AmazonUrl As String = ""
        ' Default endpoint for each market code. A Market outside these six leaves AmazonUrl empty
        ' unless it is configured. New Uri then throws inside the Try below, and the call only
        ' logs.
        If Market = "US" Then
            AmazonUrl = "https://ecs.amazonaws.com/onca/soap?Service=AWSECommerceService"
        ElseIf Market = "UK" Then
            AmazonUrl = "https://ecs.amazonaws.co.uk/onca/soap?Service=AWSECommerceService"
        ElseIf Market = "FR" Then
            AmazonUrl = "https://ecs.amazonaws.fr/onca/soap?Service=AWSECommerceService"
        ElseIf Market = "DE" Then
            AmazonUrl = "https://ecs.amazonaws.de/onca/soap?Service=AWSECommerceService"
        ElseIf Market = "JP" Then
            AmazonUrl = "https://ecs.amazonaws.jp/onca/soap?Service=AWSECommerceService"
        ElseIf Market = "CA" Then
            AmazonUrl = "https://ecs.amazonaws.ca/onca/soap?Service=AWSECommerceService"
        End If
        ' An appSettings key made of AmazonUrl_ and the market code, for example AmazonUrl_UK,
        ' replaces the default. When the key is absent, AppSettings returns Nothing and If keeps
        ' the default.
        AmazonUrl = If(System.Configuration.ConfigurationManager.AppSettings("AmazonUrl_" & Market), AmazonUrl)
        Try
            Dim SellerOffers As List(Of DRABELIO.Framework.Offers) = New List(Of DRABELIO.Framework.Offers)
            ' The proxy gets its destination and key policy before any call. Every request in this
            ' method goes through this one instance, including the later offer-page requests.
            Dim AWS As AWSECommerceService = New AWSECommerceService()
            AWS.Destination = New Microsoft.Web.Services3.Addressing.EndpointReference(New Uri(AmazonUrl))
            Dim policy As AmazonHmacAssertion = New AmazonHmacAssertion(AmazonAccessKey, AmazonSecretKey)
            AWS.SetPolicy(policy.Policy())

            Dim ItemLookup As New ItemLookup()
            Dim ItemLookupRequest As New ItemLookupRequest()
            Dim RequestOneLookupRequest As New ItemLookupRequest()
            Dim RequestTwoLookupRequest As New ItemLookupRequest()
            Dim Lookup As New ItemLookupResponse()
            ' ItemLookup is the batch envelope. The account fields and the Shared request apply to
            ' the whole batch, while RequestOne and RequestTwo carry only their item ids and id
            ' type.
            ItemLookup.AWSAccessKeyId = AmazonAccessKey
            ItemLookup.AssociateTag = AmazonAssociateKey
            RequestOneLookupRequest.ItemId = RequestOneItemID
            RequestTwoLookupRequest.ItemId = RequestTwoItemID
            ' CodeType decides how the ids are read. ISBN ids, UPC ids and ISBN13 ids (sent as
            ' EAN) search the All index. Any other value, ASIN included, is sent as ASIN without a
            ' search index. The Shared IdType set here is read back later as SearchCode for every
            ' returned item.
            If CodeType = "ISBN13" Then
                RequestOneLookupRequest.IdType = ItemLookupRequestIdType.EAN
                RequestTwoLookupRequest.IdType = ItemLookupRequestIdType.EAN
                ItemLookupRequest.IdType = ItemLookupRequestIdType.EAN
                ItemLookupRequest.IdTypeSpecified = True
                ItemLookupRequest.SearchIndex = "All"
            ElseIf CodeType = Utilities.ITEM_CODES.ISBN.ToString() Then
                RequestOneLookupRequest.IdType = ItemLookupRequestIdType.ISBN
                RequestTwoLookupRequest.IdType = ItemLookupRequestIdType.ISBN
                ItemLookupRequest.IdType = ItemLookupRequestIdType.ISBN
                ItemLookupRequest.IdTypeSpecified = True
                ItemLookupRequest.SearchIndex = "All"
            ElseIf CodeType = Utilities.ITEM_CODES.UPC.ToString() Then
                RequestOneLookupRequest.IdType = ItemLookupRequestIdType.UPC
                RequestTwoLookupRequest.IdType = ItemLookupRequestIdType.UPC
                ItemLookupRequest.IdType = ItemLookupRequestIdType.UPC
                ItemLookupRequest.IdTypeSpecified = True
                ItemLookupRequest.SearchIndex = "All"
            Else
                RequestOneLookupRequest.IdType = ItemLookupRequestIdType.ASIN
                RequestTwoLookupRequest.IdType = ItemLookupRequestIdType.ASIN
                ItemLookupRequest.IdType = ItemLookupRequestIdType.ASIN
            End If
            ' Offers from all merchants and in all conditions are requested, so SellerOffers can
            ' hold every condition that FilterLowest sorts into new, used, mint, verygood, good
            ' and acceptable. The response groups supply the fields read below, and dropping one
            ' can leave the matching fields at their 0 or empty fallbacks.
            ItemLookupRequest.MerchantId = "All"
            ItemLookupRequest.ResponseGroup = New String() {"ItemAttributes", "SalesRank", "Offers", "OfferFull", "Reviews", "Images"}
            ItemLookupRequest.ConditionSpecified = True
            ItemLookupRequest.Condition = Condition.All
            ' Shared is the same object as ItemLookupRequest. Setting ItemLookupRequest.OfferPage
            ' later therefore changes the page for both requests when the batch is sent again.
            ItemLookup.Shared = ItemLookupRequest
            ' An exception whose message contains WSE101 waits 5 seconds and sends the same batch
            ' again, up to 5 times. Any other exception, or a sixth WSE101, is logged and leaves
            ' Lookup as the fresh response created above, whose Items is Nothing, so the method
            ' returns at the check below.
            Dim attempt_number As Integer = 0
            While True
                Try
                    ' An empty second half, as with one code of this type, sends a one-element
                    ' batch. Otherwise both halves go out in one call.
                    If RequestTwoLookupRequest.ItemId.Count = 0 Then
                        ItemLookup.Request = New ItemLookupRequest(0) {RequestOneLookupRequest}
                        Lookup = AWS.ItemLookup(ItemLookup)
                    Else
                        ItemLookup.Request = New ItemLookupRequest(1) {RequestOneLookupRequest, RequestTwoLookupRequest}
                        Lookup = AWS.ItemLookup(ItemLookup)
                    End If
                    Exit While
                Catch ex As Exception
                    If ex.Message.Contains("WSE101") And attempt_number < 5 Then
                        attempt_number = attempt_number + 1
                        Thread.Sleep(5000)
                    Else
                        Utilities.WriteLog(" Error occurs when creating the request/respone. Error is:", False, False, ex)
                        Exit While
                    End If
                End Try
            End While

            If Lookup.Items Is Nothing Then
                Return
            End If
            ' SelectedItem and itemMasterList are reused on every pass. itemMasterList first holds
            ' the ASIN match that decides whether the entry is new, and the EANCode search then
            ' reuses it.
            Dim SelectedItem As Item = New Item()
            Dim itemMasterList As List(Of MasterItems) = New List(Of MasterItems)()
            ' Lookup.Items has one entry per request sent, in request order, and j picks the same
            ' entry again from each later offer-page response. When an entry's Item array is
            ' Nothing, the inner loop's bound throws, and the empty catch below moves on to the
            ' next j.
            For j As Integer = 0 To Lookup.Items.Length - 1
                Try
                    For k As Integer = 0 To Lookup.Items(j).Item.Length - 1
                        Try
                            SelectedItem = Lookup.Items(j).Item(k)
                            ' The enum name of the Shared IdType (EAN, ISBN, UPC or ASIN) selects
                            ' the EANCode rule below. It is the same for every item of the batch.
                            Dim SearchCode As String = ItemLookup.Shared.IdType.ToString()
                            ' Asin holds the ASIN of the last entry that this call added. An item
                            ' with that same ASIN, such as one returned again for the second
                            ' request, is skipped, and none of its fields or offers are updated.
                            ' An item whose entry already existed does not change Asin, so its
                            ' repeats are processed again.
                            If Asin <> SelectedItem.ASIN Then
                                ' The entry is found by ASIN in listMasterItems, so a second
                                ' market or code type updates the same object. A new MasterItems
                                ' is added to the list only after its fields are set.
                                itemMasterList = listMasterItems.Where(Function(SelectedASIN) SelectedASIN.ASIN = SelectedItem.ASIN).ToList()
                                Dim opr As MasterItems = If(itemMasterList.Count = 0, New MasterItems(), itemMasterList(0))
                                ' Code is set to the first input code equal to the item's ASIN,
                                ' ISBN, EAN or UPC, or to Nothing when none matches. FilterLowest
                                ' later finds the entry by this Code and the ASIN, so an entry
                                ' whose Code differs from EANCode receives no offer figures. A
                                ' missing ItemAttributes throws here, and the item is logged and
                                ' skipped.
                                Dim productCode As String = ListProductCodes.Where(Function(Update) Update.Code = SelectedItem.ASIN Or Update.Code = SelectedItem.ItemAttributes.ISBN Or Update.Code = SelectedItem.ItemAttributes.EAN Or Update.Code = SelectedItem.ItemAttributes.UPC).Select(Function(Update) Update.Code).FirstOrDefault()
                                opr.Code = productCode
                                opr.ASIN = SelectedItem.ASIN
                                opr.ISBN = SelectedItem.ItemAttributes.ISBN
                                opr.UPC = SelectedItem.ItemAttributes.UPC
                                ' Only the selected market's fields are written, each inside its
                                ' own Try, so a missing part zeroes one field and leaves the rest.
                                ' Example: for an item without OfferSummary, each OfferSummary
                                ' read throws NullReferenceException, which gives 0 for both
                                ' lowest prices and both quantities. SalesRank, ListPrice and the
                                ' URLs are still filled.
                                Select Case Market
                                    Case "US"
                                        Try
                                            ' SalesRank arrives as text and CDec turns it into a
                                            ' number. Text that is not numeric throws and stores
                                            ' 0. The best-rank pass below treats a rank of 0 as no
                                            ' rank.
                                            opr.US_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.US_SalesRank = 0
                                        End Try
                                        Try
                                            opr.US_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.US_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.US_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.US_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.US_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.US_NewQty = 0
                                        End Try
                                        Try
                                            opr.US_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.US_UsedQty = 0
                                        End Try
                                        Try
                                            opr.US_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.US_ListPrice = 0
                                        End Try
                                        Try
                                            opr.US_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.US_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.US_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.US_Large_Image_URL = ""
                                        End Try
                                    ' The UK, CA, JP, DE and FR cases repeat the US reads field
                                    ' for field, each into its own prefixed properties, with the
                                    ' same 0 and empty fallbacks.
                                    Case "UK"
                                        Try
                                            opr.UK_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.UK_SalesRank = 0
                                        End Try
                                        Try
                                            opr.UK_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.UK_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.UK_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.UK_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.UK_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.UK_NewQty = 0
                                        End Try
                                        Try
                                            opr.UK_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.UK_UsedQty = 0
                                        End Try
                                        Try
                                            opr.UK_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.UK_ListPrice = 0
                                        End Try
                                        Try
                                            opr.UK_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.UK_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.UK_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.UK_Large_Image_URL = ""
                                        End Try
                                    Case "CA"
                                        Try
                                            opr.CA_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.CA_SalesRank = 0
                                        End Try
                                        Try
                                            opr.CA_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.CA_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.CA_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.CA_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.CA_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.CA_NewQty = 0
                                        End Try
                                        Try
                                            opr.CA_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.CA_UsedQty = 0
                                        End Try
                                        Try
                                            opr.CA_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.CA_ListPrice = 0
                                        End Try
                                        Try
                                            opr.CA_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.CA_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.CA_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.CA_Large_Image_URL = ""
                                        End Try
                                    Case "JP"
                                        Try
                                            opr.JP_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.JP_SalesRank = 0
                                        End Try
                                        Try
                                            opr.JP_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.JP_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.JP_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.JP_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.JP_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.JP_NewQty = 0
                                        End Try
                                        Try
                                            opr.JP_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.JP_UsedQty = 0
                                        End Try
                                        Try
                                            opr.JP_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.JP_ListPrice = 0
                                        End Try
                                        Try
                                            opr.JP_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.JP_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.JP_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.JP_Large_Image_URL = ""
                                        End Try
                                    Case "DE"
                                        Try
                                            opr.DE_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.DE_SalesRank = 0
                                        End Try
                                        Try
                                            opr.DE_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.DE_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.DE_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.DE_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.DE_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.DE_NewQty = 0
                                        End Try
                                        Try
                                            opr.DE_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.DE_UsedQty = 0
                                        End Try
                                        Try
                                            opr.DE_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.DE_ListPrice = 0
                                        End Try
                                        Try
                                            opr.DE_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.DE_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.DE_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.DE_Large_Image_URL = ""
                                        End Try
                                    Case "FR"
                                        Try
                                            opr.FR_SalesRank = If(SelectedItem.SalesRank Is Nothing, 0, CDec(SelectedItem.SalesRank))
                                        Catch ex As Exception
                                            opr.FR_SalesRank = 0
                                        End Try
                                        Try
                                            opr.FR_Lowest_NewPrice = If(SelectedItem.OfferSummary.LowestNewPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestNewPrice.Amount))
                                        Catch ex As Exception
                                            opr.FR_Lowest_NewPrice = 0
                                        End Try
                                        Try
                                            opr.FR_Lowest_UsedPrice = If(SelectedItem.OfferSummary.LowestUsedPrice.Amount Is Nothing, 0, CDec(SelectedItem.OfferSummary.LowestUsedPrice.Amount))
                                        Catch ex As Exception
                                            opr.FR_Lowest_UsedPrice = 0
                                        End Try
                                        Try
                                            opr.FR_NewQty = If(SelectedItem.OfferSummary.TotalNew Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalNew))
                                        Catch ex As Exception
                                            opr.FR_NewQty = 0
                                        End Try
                                        Try
                                            opr.FR_UsedQty = If(SelectedItem.OfferSummary.TotalUsed Is Nothing, 0, CDec(SelectedItem.OfferSummary.TotalUsed))
                                        Catch ex As Exception
                                            opr.FR_UsedQty = 0
                                        End Try
                                        Try
                                            opr.FR_ListPrice = If(SelectedItem.ItemAttributes.ListPrice.Amount Is Nothing, 0, CDec(SelectedItem.ItemAttributes.ListPrice.Amount))
                                        Catch ex As Exception
                                            opr.FR_ListPrice = 0
                                        End Try
                                        Try
                                            opr.FR_Home_Page_URL = If(SelectedItem.DetailPageURL Is Nothing, "", SelectedItem.DetailPageURL)
                                        Catch ex As Exception
                                            opr.FR_Home_Page_URL = ""
                                        End Try
                                        Try
                                            opr.FR_Large_Image_URL = If(SelectedItem.LargeImage.URL Is Nothing, "", SelectedItem.LargeImage.URL)
                                        Catch ex As Exception
                                            opr.FR_Large_Image_URL = ""
                                        End Try
                                End Select
                                ' Only a new entry is added, and only then does Asin move to this
                                ' item's ASIN.
                                If itemMasterList.Count = 0 Then
                                    listMasterItems.Add(opr)
                                    Asin = SelectedItem.ASIN
                                End If
                                ' EANCode must equal the Code stored on the entry, or FilterLowest
                                ' will not find it. For EAN lookups it tries the full EAN first.
                                ' Next it tries the EAN without its first character, so a
                                ' 13-character EAN is compared as 12 characters. Last it tries the
                                ' ISBN. EANCode keeps the last candidate tried even when none
                                ' matched. A Nothing EAN throws in the fallback, and the item is
                                ' logged and skipped after its market fields were already stored.
                                ' ISBN lookups take the EAN when no code equals the ISBN, as for
                                ' a 13-digit ISBN; UPC lookups take the UPC.
                                If SearchCode = "EAN" Then
                                    itemMasterList = ListProductCodes.Where(Function(EAN) EAN.Code = SelectedItem.ItemAttributes.EAN).ToList()
                                    EANCode = SelectedItem.ItemAttributes.EAN
                                    If itemMasterList Is Nothing Or itemMasterList.Count = 0 Then
                                        Dim TrimmedEAN As String = SelectedItem.ItemAttributes.EAN.ToString.Substring(1)
                                        itemMasterList = ListProductCodes.Where(Function(EAN) EAN.Code = TrimmedEAN).ToList()
                                        EANCode = SelectedItem.ItemAttributes.EAN.ToString.Substring(1)
                                        If itemMasterList Is Nothing Or itemMasterList.Count = 0 Then
                                            itemMasterList = ListProductCodes.Where(Function(EAN) EAN.Code = SelectedItem.ItemAttributes.ISBN).ToList()
                                            EANCode = SelectedItem.ItemAttributes.ISBN
                                        End If
                                    End If
                                ElseIf SearchCode = Utilities.ITEM_CODES.ISBN.ToString() Then
                                    itemMasterList = ListProductCodes.Where(Function(ISBN) ISBN.Code = SelectedItem.ItemAttributes.ISBN).ToList()
                                    EANCode = SelectedItem.ItemAttributes.ISBN
                                    If itemMasterList.Count = 0 Then EANCode = SelectedItem.ItemAttributes.EAN
                                ElseIf SearchCode = Utilities.ITEM_CODES.UPC.ToString() Then
                                    EANCode = SelectedItem.ItemAttributes.UPC
                                ElseIf SearchCode = Utilities.ITEM_CODES.ASIN.ToString() Then
                                    itemMasterList = ListProductCodes.Where(Function(ISBN) ISBN.Code = SelectedItem.ASIN).ToList()
                                    EANCode = SelectedItem.ASIN
                                End If
                                ' The first page of offers comes from the original response. Each
                                ' offer's Price is CLng of the Amount text, and its Condition is
                                ' the trimmed, lower-cased SubCondition, which is the form
                                ' FilterLowest and SellerRankingFilterCondtion compare with words
                                ' such as verygood. SellerOffers holds the offers of this item
                                ' only.
                                Try
                                    If Not SelectedItem.Offers.Offer Is Nothing Then
                                        For k1 As Integer = 0 To SelectedItem.Offers.Offer.Length - 1
                                            Try
                                                Dim offer As New DRABELIO.Framework.Offers()
                                                ' When Amount is Nothing, ToString throws before the
                                                ' check runs, and the catch below logs and leaves
                                                ' the offer out. A listing with no OfferListing
                                                ' element is left out the same way.
                                                If Not SelectedItem.Offers.Offer(k1).OfferListing(0).Price.Amount.ToString() Is Nothing Then
                                                    offer.Price = CLng(SelectedItem.Offers.Offer(k1).OfferListing(0).Price.Amount.ToString())
                                                End If
                                                If Not SelectedItem.Offers.Offer(k1).OfferAttributes.SubCondition Is Nothing Then
                                                    offer.Condition = SelectedItem.Offers.Offer(k1).OfferAttributes.SubCondition.ToString().Trim().ToLower()
                                                End If
                                                ' Seller details are copied only when the merchant
                                                ' has a name. An unnamed offer is still added, with
                                                ' only Price and Condition set. A Nothing Merchant
                                                ' throws, and the offer is dropped.
                                                If Not SelectedItem.Offers.Offer(k1).Merchant.Name Is Nothing Then
                                                    If Not SelectedItem.Offers.Offer(k1).Merchant.Name Is Nothing Then
                                                        offer.ScreenName = SelectedItem.Offers.Offer(k1).Merchant.Name
                                                    End If
                                                    If Not SelectedItem.Offers.Offer(k1).OfferListing(0).Quantity Is Nothing Then
                                                        offer.Qty = SelectedItem.Offers.Offer(k1).OfferListing(0).Quantity
                                                    End If
                                                    offer.StarRating = Convert.ToDouble(SelectedItem.Offers.Offer(k1).Merchant.AverageFeedbackRating)
                                                    If Not SelectedItem.Offers.Offer(k1).Merchant.TotalFeedback Is Nothing Then
                                                        offer.TotalRating = SelectedItem.Offers.Offer(k1).Merchant.TotalFeedback
                                                    End If
                                                End If

                                                SellerOffers.Add(offer)
                                            Catch ex As Exception
                                                Utilities.WriteLog("Exception in prepare offer list for " & Market & " Market", False, False, ex)
                                            End Try
                                        Next
                                    End If
                                Catch ex As Exception
                                    Utilities.WriteLog("Exception in calculating offer for " & Market & " Market", False, False, ex)
                                End Try

                                'To get all offers of item
                                Try
                                    ' TotalOfferPages is text, and CDbl and CInt read it as a
                                    ' number. Pages 2 through that number are fetched one at a
                                    ' time. Example: 3 pages send the batch twice more, with
                                    ' OfferPage 2 and then 3. A failed page is logged, and the
                                    ' loop goes on to the next page.
                                    If CDbl(SelectedItem.Offers.TotalOfferPages) > 1 Then
                                        For i As Integer = 2 To CInt(SelectedItem.Offers.TotalOfferPages)
                                            ' OfferPage keeps the last page number afterwards. The
                                            ' next item with more than one page sets it again,
                                            ' starting from 2, before each send.
                                            ItemLookupRequest.OfferPage = i
                                            Try
                                                ' The batch is sent again for page i, and this
                                                ' item of that answer gives the page's offers.
                                                SelectedItem = AWS.ItemLookup(ItemLookup).Items(j).Item.First(Function(PageItem) PageItem.ASIN = SelectedItem.ASIN)
                                                ' Later pages read the fields without the Amount and
                                                ' SubCondition checks used on page one, so an offer
                                                ' missing either one throws and is dropped.
                                                For k1 As Integer = 0 To SelectedItem.Offers.Offer.Length - 1
                                                    Try
                                                        Dim offer As New DRABELIO.Framework.Offers()
                                                        offer.Price = CLng(SelectedItem.Offers.Offer(k1).OfferListing(0).Price.Amount.ToString())
                                                        offer.Condition = SelectedItem.Offers.Offer(k1).OfferAttributes.SubCondition.ToString().Trim().ToLower()
                                                        If Not SelectedItem.Offers.Offer(k1).Merchant.Name Is Nothing Then
                                                            offer.ScreenName = SelectedItem.Offers.Offer(k1).Merchant.Name
                                                            offer.Qty = SelectedItem.Offers.Offer(k1).OfferListing(0).Quantity
                                                            offer.StarRating = Convert.ToDouble(SelectedItem.Offers.Offer(k1).Merchant.AverageFeedbackRating)
                                                            offer.TotalRating = SelectedItem.Offers.Offer(k1).Merchant.TotalFeedback
                                                        End If

                                                        SellerOffers.Add(offer)
                                                    Catch ex As Exception
                                                        Utilities.WriteLog("Exception in prepare offer list for every item in response offer", False, False, ex)
                                                    End Try
                                                Next
                                            Catch ex As Exception
                                                Utilities.WriteLog("Exception in prepare offer list", False, False, ex)

                                            End Try
                                        Next
                                    End If
                                Catch ex As Exception
                                    Utilities.WriteLog("Exception in calculating offer for " & Market & " Market", False, False, ex)
                                End Try

                                ' SelectedItem may now be the item from the last offer page, but
                                ' it has the same ASIN, so FilterLowest finds the entry by EANCode
                                ' and this ASIN. SellerOffers is cleared afterwards because the
                                ' next item reuses the list.
                                FilterLowest(SellerOffers, Market, EANCode, SelectedItem.ASIN)
                                SellerOffers.Clear()
                            End If
                        Catch ex As Exception
                            Utilities.WriteLog("Exception in looping all item in price response", False, False, ex)
                        End Try
                    Next
                Catch ex As Exception
                End Try
            Next
            '''' This Code used to get the Best sales rank
            Try
                ' Groups by ASIN, or by ISBN or UPC for those code types. The grouping spans all
                ' of listMasterItems, including entries from other markets, code types and earlier
                ' calls, and entries whose ISBN or UPC is Nothing fall into one group together.
                ' Each ASIN has at most one entry, so groups by ASIN have a single member and skip
                ' the pruning. Later steps assign filtered copies to listMasterItems instead of
                ' changing this list, so grp keeps grouping the list as it was here.
                Dim grp = listMasterItems.GroupBy(Function(row) row.ASIN, Function(GroupKey, group) New With {.GroupKey = GroupKey, .Group = group})
                If CodeType = Utilities.ITEM_CODES.ISBN.ToString() Then
                    grp = listMasterItems.GroupBy(Function(row) row.ISBN, Function(GroupKey, group) New With {.GroupKey = GroupKey, .Group = group})
                ElseIf CodeType = Utilities.ITEM_CODES.UPC.ToString() Then
                    grp = listMasterItems.GroupBy(Function(row) row.UPC, Function(GroupKey, group) New With {.GroupKey = GroupKey, .Group = group})
                End If

                For m As Integer = 0 To grp.Count - 1
                    If grp(m).Group.Count > 1 Then
                        ' SalesRank is declared without a type. It holds the Min result as Object,
                        ' and the comparisons below are resolved at run time. It stays Nothing
                        ' when Market matches none of the cases.
                        Dim SalesRank
                        Select Case Market
                            Case "US"
                                SalesRank = grp(m).Group.Where(Function(c) c.US_SalesRank <> 0).[Select](Function(c) c.US_SalesRank).Min()
                            Case "UK"
                                SalesRank = grp(m).Group.Where(Function(c) c.UK_SalesRank <> 0).[Select](Function(c) c.UK_SalesRank).Min()
                            Case "CA"
                                SalesRank = grp(m).Group.Where(Function(c) c.CA_SalesRank <> 0).[Select](Function(c) c.CA_SalesRank).Min()
                            Case "FR"
                                SalesRank = grp(m).Group.Where(Function(c) c.FR_SalesRank <> 0).[Select](Function(c) c.FR_SalesRank).Min()
                            Case "DE"
                                SalesRank = grp(m).Group.Where(Function(c) c.DE_SalesRank <> 0).[Select](Function(c) c.DE_SalesRank).Min()
                            Case "JP"
                                SalesRank = grp(m).Group.Where(Function(c) c.JP_SalesRank <> 0).[Select](Function(c) c.JP_SalesRank).Min()
                        End Select
                        Dim ItemCode As String = ""
                        Dim ItemASIN As String = ""
                        ' Each member is either kept or removed from listMasterItems by its ASIN.
                        ' Example for US, with group ranks 120, 45 and 0: SalesRank is 45 because
                        ' zero ranks are left out of Min. The 120 and 0 members are removed. The
                        ' 45 member stays; when several members hold 45, only the first of them
                        ' (ItemASIN) stays.
                        ' ItemCode comes from the first member with any non-zero rank, and
                        ' ItemASIN from the first member holding the minimum, so the two can come
                        ' from different members.
                        For Each GroupMember As MasterItems In grp(m).Group
                            ' When there is no SalesRank, the group's first member is kept and
                            ' every other member is removed by ASIN. ItemCode and ItemASIN both
                            ' come from that first member.
                            If SalesRank Is Nothing Then
                                Dim FirstItem As MasterItems = grp(m).Group.Select(Function(GroupItem) GroupItem).First
                                Dim FirstASIN As String = FirstItem.ASIN
                                Dim FirstCode As String = FirstItem.Code
                                If FirstASIN <> GroupMember.ASIN Then
                                    listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                End If
                                ItemCode = FirstCode
                                ItemASIN = FirstASIN
                            Else
                                Select Case Market
                                    Case "US"
                                        ItemCode = grp(m).Group.Where(Function(c) c.US_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.US_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.US_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else

                                            ' This count runs over all of listMasterItems, not
                                            ' only this group, so the member named by ItemASIN is
                                            ' kept even when other entries share its rank.
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.US_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                    ' UK, CA, FR, DE and JP apply the same keep-or-remove rule as
                                    ' US to their own rank fields.
                                    Case "UK"
                                        ItemCode = grp(m).Group.Where(Function(c) c.UK_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.UK_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.UK_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.UK_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                    Case "CA"
                                        ItemCode = grp(m).Group.Where(Function(c) c.CA_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.CA_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.CA_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.CA_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                    Case "FR"
                                        ItemCode = grp(m).Group.Where(Function(c) c.FR_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.FR_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.FR_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.FR_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                    Case "DE"
                                        ItemCode = grp(m).Group.Where(Function(c) c.DE_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.DE_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.DE_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.DE_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                    Case "JP"
                                        ItemCode = grp(m).Group.Where(Function(c) c.JP_SalesRank <> 0).[Select](Function(c) c).First.Code
                                        ItemASIN = grp(m).Group.Where(Function(c) c.JP_SalesRank = SalesRank).[Select](Function(c) c).First.ASIN
                                        If SalesRank <> GroupMember.JP_SalesRank Then
                                            listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                        Else
                                            Dim itemCount As Integer = listMasterItems.Where(Function(Codes) Codes.JP_SalesRank = SalesRank).Count
                                            If itemCount = 1 Or GroupMember.ASIN = ItemASIN Then
                                                Continue For
                                            Else
                                                listMasterItems = listMasterItems.Where(Function(FilterASIN) FilterASIN.ASIN <> GroupMember.ASIN).ToList()
                                            End If
                                        End If
                                End Select
                            End If
                        Next
                        ' The kept member goes as a one-item list to
                        ' ProductsDetails.ProcessMissedItemRequest, using the same keys, and the
                        ' products it returns are appended to ListBestProduct. This runs once per
                        ' multi-member group, for each market and code type.
                        Dim listProduct As List(Of Proxy.ProductRequestService.Product) = New List(Of Proxy.ProductRequestService.Product)()
                        Dim arrListMasterProducts As List(Of MasterItems) = New List(Of MasterItems)()

                        Dim bestMasterItems As MasterItems = New MasterItems()
                        ' Type is ISBN for ISBN lookups and UPC for any other code type.
                        bestMasterItems.Type = IIf(CodeType = Utilities.ITEM_CODES.ISBN.ToString(), Utilities.ITEM_CODES.ISBN.ToString(), Utilities.ITEM_CODES.UPC.ToString())
                        bestMasterItems.Code = ItemCode
                        bestMasterItems.ASIN = ItemASIN
                        arrListMasterProducts.Add(bestMasterItems)

                        Dim BestProductDetails As Products.ProductsDetails = New Products.ProductsDetails()
                        BestProductDetails.sAmazonAccessKey = AmazonAccessKey
                        BestProductDetails.sAmazonAssociateKey = AmazonAssociateKey
                        BestProductDetails.sAmazonSecretKey = AmazonSecretKey
                        listProduct = BestProductDetails.ProcessMissedItemRequest(arrListMasterProducts, True)
                        ListBestProduct.AddRange(listProduct)
                    End If
                Next

            Catch ex As Exception
                Utilities.WriteLog("Exception in finding Best SalesRank in price response", False, False, ex)
            End Try


        Catch ex As Exception
            Utilities.WriteLog("Exception in price response", False, False, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the offer-based figures of one market on the first listMasterItems entry whose Code
    ''' equals Code and, when ASIN is given, whose ASIN equals ASIN, as the ASINs of one ISBN or
    ''' UPC share its Code. It returns without change when no entry matches. New and used counts
    ''' and prices are replaced only while a rating filter is set; otherwise the OfferSummary values
    ''' stored earlier stay. Mint, very good, good and acceptable figures are always recomputed from
    ''' SellerOffers, filtered or not.
    ''' </summary>
    Public Sub FilterLowest(ByVal SellerOffers As List(Of DRABELIO.Framework.Offers), ByVal Market As String, ByVal Code As String, Optional ByVal ASIN As String = Nothing)
        Try
            Dim UsedOffers As List(Of DRABELIO.Framework.Offers)
            Dim VeryGoodOffers As List(Of DRABELIO.Framework.Offers)
            Dim GoodOffers As List(Of DRABELIO.Framework.Offers)
            Dim AcceptableOffers As List(Of DRABELIO.Framework.Offers)
            Dim FilterMasterItems As List(Of MasterItems) = New List(Of MasterItems)()
            ' Matches on Code and, when ASIN is passed, on ASIN as well. When ASIN is omitted, the
            ' first entry with this Code is used, whatever its ASIN. Only element 0 of the matches
            ' is ever written.
            FilterMasterItems = listMasterItems.Where(Function(ItemCode) ItemCode.Code = Code And (ASIN Is Nothing Or ItemCode.ASIN = ASIN)).ToList()

            Dim SellerNewOffers As List(Of DRABELIO.Framework.Offers)

            If FilterMasterItems.Count = 0 Then
                Return
            End If

            ' The rating filter counts as set when either switch is above zero, and
            ' SellerRankingFilterCondtion acts on the flag pairs (1, 0), (0, 2) and (1, 2) for
            ' SellerStarRating and SellerTotalRating. A threshold value alone, with both flags at 0,
            ' leaves the filter off.
            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                ' Example with the filter set: new offers priced 900, 750 and 1200, all from
                ' sellers above the threshold, give NewQty 3 and Lowest_NewPrice 750, because
                ' SellerRankingFilterCondtion sorts its result by Price.
                SellerNewOffers = (SellerRankingFilterCondtion("new", SellerOffers))
                Select Case Market
                    Case "US"
                        Try
                            FilterMasterItems(0).US_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).US_NewQty = 0
                        End Try
                        Try
                            ' Each lowest price in this method is element 0 of the list as it
                            ' comes. That is response order without a filter and price order with
                            ' one. No price sort happens here, and an empty list gives 0.
                            FilterMasterItems(0).US_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).US_NewQty = 0
                        End Try

                    Case "UK"
                        Try
                            FilterMasterItems(0).UK_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).UK_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).UK_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).UK_Lowest_NewPrice = 0
                        End Try

                    Case "CA"
                        Try
                            FilterMasterItems(0).CA_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).CA_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).CA_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).CA_Lowest_NewPrice = 0
                        End Try
                    Case "FR"
                        Try
                            FilterMasterItems(0).FR_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).FR_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).FR_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).FR_Lowest_NewPrice = 0
                        End Try
                    Case "DE"
                        Try
                            FilterMasterItems(0).DE_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).DE_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).DE_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).DE_Lowest_NewPrice = 0
                        End Try
                    Case "JP"
                        Try
                            FilterMasterItems(0).JP_NewQty = SellerNewOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).JP_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).JP_Lowest_NewPrice = If(SellerNewOffers.Count > 0, SellerNewOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).JP_Lowest_NewPrice = 0
                        End Try
                End Select
            End If

            '' This will calculate the used qty and minimum used price

            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                ' Used offers are those whose Condition text is exactly used. The count goes to
                ' UsedQty and the first price to Lowest_UsedPrice, and both are written only while
                ' the filter is set.
                UsedOffers = (SellerRankingFilterCondtion("used", SellerOffers))
                Select Case Market
                    Case "US"
                        Try
                            FilterMasterItems(0).US_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).US_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).US_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).US_Lowest_UsedPrice = 0
                        End Try
                    Case "UK"
                        Try
                            FilterMasterItems(0).UK_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).UK_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).UK_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).UK_Lowest_UsedPrice = 0
                        End Try
                    Case "CA"
                        Try
                            FilterMasterItems(0).CA_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).CA_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).CA_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).CA_Lowest_UsedPrice = 0
                        End Try
                    Case "FR"
                        Try
                            FilterMasterItems(0).FR_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).FR_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).FR_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).FR_Lowest_UsedPrice = 0
                        End Try
                    Case "DE"
                        Try
                            FilterMasterItems(0).DE_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).DE_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).DE_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).DE_Lowest_UsedPrice = 0
                        End Try
                    Case "JP"
                        Try
                            FilterMasterItems(0).JP_UsedQty = UsedOffers.Count
                        Catch ex As Exception
                            FilterMasterItems(0).JP_NewQty = 0
                        End Try
                        Try
                            FilterMasterItems(0).JP_Lowest_UsedPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                        Catch ex As Exception
                            FilterMasterItems(0).JP_Lowest_UsedPrice = 0
                        End Try


                End Select
            End If

            ' Mint offers feed the LikeNew fields. Example: mint offers received at 500 and then
            ' 400 give Lowest_LikeNewPrice 500 when no filter is set, and 400 when the filter is
            ' set and both sellers pass.
            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                UsedOffers = (SellerRankingFilterCondtion("mint", SellerOffers))
            Else
                UsedOffers = SellerOffers.Where(Function(Seller) Seller.Condition = "mint").ToList()
            End If

            Select Case Market
                Case "US"
                    Try
                        FilterMasterItems(0).US_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).US_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).US_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).US_Lowest_LikeNewPrice = 0
                    End Try
                Case "UK"
                    Try
                        FilterMasterItems(0).UK_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).UK_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).UK_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).UK_Lowest_LikeNewPrice = 0
                    End Try
                Case "CA"
                    Try
                        FilterMasterItems(0).CA_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).CA_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).CA_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).CA_Lowest_LikeNewPrice = 0
                    End Try
                Case "FR"
                    Try
                        FilterMasterItems(0).FR_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).FR_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).FR_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).FR_Lowest_LikeNewPrice = 0
                    End Try
                Case "DE"
                    Try
                        FilterMasterItems(0).DE_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).DE_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).DE_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).DE_Lowest_LikeNewPrice = 0
                    End Try
                Case "JP"
                    Try
                        FilterMasterItems(0).JP_LikeNewQty = UsedOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).JP_LikeNewQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).JP_Lowest_LikeNewPrice = If(UsedOffers.Count > 0, UsedOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).JP_Lowest_LikeNewPrice = 0
                    End Try
            End Select

            ' Very good offers follow the same rule as mint and go into the VeryGood fields. With
            ' no matching offer, both the count and the price are 0.
            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                VeryGoodOffers = SellerRankingFilterCondtion("verygood", SellerOffers)
            Else
                VeryGoodOffers = SellerOffers.Where(Function(Seller) Seller.Condition = "verygood").ToList()
            End If
            Select Case Market
                Case "US"
                    Try
                        FilterMasterItems(0).US_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).US_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).US_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).US_Lowest_VeryGoodPrice = 0
                    End Try
                Case "UK"
                    Try
                        FilterMasterItems(0).UK_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).UK_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).UK_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).UK_Lowest_VeryGoodPrice = 0
                    End Try
                Case "CA"
                    Try
                        FilterMasterItems(0).CA_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).CA_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).CA_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).CA_Lowest_VeryGoodPrice = 0
                    End Try
                Case "JP"
                    Try
                        FilterMasterItems(0).JP_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).JP_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).JP_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).JP_Lowest_VeryGoodPrice = 0
                    End Try
                Case "FR"
                    Try
                        FilterMasterItems(0).FR_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).FR_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).FR_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).FR_Lowest_VeryGoodPrice = 0
                    End Try
                Case "DE"
                    Try
                        FilterMasterItems(0).DE_VeryGoodQty = VeryGoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).DE_VeryGoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).DE_Lowest_VeryGoodPrice = If(VeryGoodOffers.Count > 0, VeryGoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).DE_Lowest_VeryGoodPrice = 0
                    End Try
            End Select

            ' Good offers follow the same rule and go into the Good fields.
            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                GoodOffers = SellerRankingFilterCondtion("good", SellerOffers)
            Else
                GoodOffers = SellerOffers.Where(Function(Seller) Seller.Condition = "good").ToList()
            End If
            Select Case Market
                Case "US"
                    Try
                        FilterMasterItems(0).US_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).US_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).US_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).US_Lowest_GoodPrice = 0
                    End Try
                Case "UK"
                    Try
                        FilterMasterItems(0).UK_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).UK_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).UK_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).UK_Lowest_GoodPrice = 0
                    End Try
                Case "CA"
                    Try
                        FilterMasterItems(0).CA_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).CA_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).CA_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).CA_Lowest_GoodPrice = 0
                    End Try
                Case "JP"
                    Try
                        FilterMasterItems(0).JP_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).JP_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).JP_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).JP_Lowest_GoodPrice = 0
                    End Try
                Case "FR"
                    Try
                        FilterMasterItems(0).FR_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).FR_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).FR_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).FR_Lowest_GoodPrice = 0
                    End Try
                Case "DE"
                    Try
                        FilterMasterItems(0).DE_GoodQty = GoodOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).DE_GoodQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).DE_Lowest_GoodPrice = If(GoodOffers.Count > 0, GoodOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).DE_Lowest_GoodPrice = 0
                    End Try
            End Select

            ' Acceptable offers follow the same rule and go into the Acceptable fields.
            If SellerStarRating > 0 Or SellerTotalRating > 0 Then
                AcceptableOffers = SellerRankingFilterCondtion("acceptable", SellerOffers)
            Else
                AcceptableOffers = SellerOffers.Where(Function(Seller) Seller.Condition = "acceptable").ToList()
            End If
            Select Case Market
                Case "US"
                    Try
                        FilterMasterItems(0).US_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).US_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).US_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).US_Lowest_AcceptablePrice = 0
                    End Try
                Case "UK"
                    Try
                        FilterMasterItems(0).UK_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).UK_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).UK_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).UK_Lowest_AcceptablePrice = 0
                    End Try
                Case "CA"
                    Try
                        FilterMasterItems(0).CA_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).CA_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).CA_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).CA_Lowest_AcceptablePrice = 0
                    End Try
                Case "JP"
                    Try
                        FilterMasterItems(0).JP_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).JP_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).JP_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).JP_Lowest_AcceptablePrice = 0
                    End Try
                Case "FR"
                    Try
                        FilterMasterItems(0).FR_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).FR_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).FR_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).FR_Lowest_AcceptablePrice = 0
                    End Try
                Case "DE"
                    Try
                        FilterMasterItems(0).DE_AcceptableQty = AcceptableOffers.Count
                    Catch ex As Exception
                        FilterMasterItems(0).DE_AcceptableQty = 0
                    End Try
                    Try
                        FilterMasterItems(0).DE_Lowest_AcceptablePrice = If(AcceptableOffers.Count > 0, AcceptableOffers(0).Price, 0)
                    Catch ex As Exception
                        FilterMasterItems(0).DE_Lowest_AcceptablePrice = 0
                    End Try
            End Select
            ' All six OurPrice fields are set to 0 on every call, not only the field for the
            ' current Market.
            FilterMasterItems(0).US_OurPrice = 0
            FilterMasterItems(0).UK_OurPrice = 0
            FilterMasterItems(0).CA_OurPrice = 0
            FilterMasterItems(0).FR_OurPrice = 0
            FilterMasterItems(0).DE_OurPrice = 0
            FilterMasterItems(0).JP_OurPrice = 0
        Catch ex As Exception
            Utilities.WriteLog("Exception in FilterLowest", False, False, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the offers of one condition that pass the seller rating thresholds, sorted by price.
    ''' Any flag pair other than the three handled below, such as SellerStarRating = 2, selects
    ''' nothing. FilterLowest then stores counts and prices of 0 for every condition while the
    ''' filter counts as set.
    ''' </summary>
    Private Function SellerRankingFilterCondtion(ByVal PriceType As String, ByVal SellerOffers As List(Of DRABELIO.Framework.Offers)) As List(Of DRABELIO.Framework.Offers)
        ' An exception inside one of the queries is caught and leaves ListOffers as the empty list
        ' created below, and the caller sees no error.
        Dim ListOffers As List(Of DRABELIO.Framework.Offers) = New List(Of DRABELIO.Framework.Offers)()
        Try
        If SellerStarRating = 1 And SellerTotalRating = 0 Then
            ' Sorted ascending by StarRating. The sort by Price below then puts the cheapest offer
            ' above the threshold at element 0, which FilterLowest stores as the lowest price.
            ListOffers = SellerOffers.Where(Function(Seller) Seller.Condition = PriceType And Seller.StarRating > SellerStarRatingValue).OrderBy(Function(Seller) Seller.StarRating).ToList()
        Else
            ' Total rating only: an offer must exceed SellerTotalRatingValue. Example: a threshold
            ' of 100 keeps ratings 101 and 5000 and drops 100.
            If SellerStarRating = 0 And SellerTotalRating = 2 Then
                ListOffers = SellerOffers.Where(Function(Seller) Seller.Condition = PriceType And Seller.TotalRating > SellerTotalRatingValue).OrderBy(Function(Seller) Seller.TotalRating).ToList()
            Else

                ' Both thresholds must be passed. An offer rated 4.9 stars with a total of 50
                ' fails a total threshold of 100, whatever its stars.
                If SellerStarRating = 1 And SellerTotalRating = 2 Then
                    ' Sorted by TotalRating first, then by StarRating; the sort by Price below
                    ' keeps this order only among equal prices. FilterLowest reads element 0.
                    ListOffers = SellerOffers.Where(Function(Seller) Seller.Condition = PriceType And Seller.StarRating > SellerStarRatingValue And Seller.TotalRating > SellerTotalRatingValue).OrderBy(Function(Seller) Seller.TotalRating).ThenBy(Function(Seller) Seller.StarRating).ToList()
                End If
            End If
        End If
        ' Example: with SellerStarRating = 1 and a threshold of 4.0, new offers at 800 (rated 4.8)
        ' and 600 (rated 4.2) are first sorted by rating to 600, 800. The price sort then leaves
        ' 600, 800, so element 0 gives 600.
        ListOffers = ListOffers.OrderBy(Function(Seller) Seller.Price).ToList()
        Catch ex As Exception
        End Try


        Return ListOffers

    End Function
End Class
