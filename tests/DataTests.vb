Imports DRABELIO.Framework
Imports GC.MarketplaceResearchTool
Imports Telerik.WinControls.UI

''' <summary>Get data against the stand-in services: products, prices per market, refresh, weight.</summary>
<Collection("Program")>
Public Class DataTests

    ''' <summary>Starts MainForm with the stand-ins' keys and only the given markets ticked.</summary>
    Private Shared Function StartWithKeys(ByVal secret As String, ByVal ParamArray markets() As String) As MainForm
        Dim form As MainForm = Harness.StartMainForm()
        Harness.Ui(Sub()
                       form.rtxtAccessKey.Text = Harness.AccessKey
                       form.rtxtSecretKey.Text = secret
                       ' Most tests use the associate tag "tag-20". LookUpMissed passes "slow-20"
                       ' where a throttled lookup is needed.
                       form.rtxtAssociateKey.Text = "tag-20"
                       ' All six market boxes are set on each call. A box is ticked only when its
                       ' Text exactly matches one of the given markets, so any market left out is
                       ' unticked, even on a form that was used before.
                       For Each box As RadCheckBoxElement In {form.chkAmazonUS, form.chkAmazonUK, form.chkAmazonFR, form.chkAmazonDE, form.chkAmazonJP, form.chkAmazonCA}
                           box.Checked = markets.Contains(box.Text)
                       Next
                   End Sub)
        Return form
    End Function

    ''' <summary>Clicks Get data and waits until the status bar says the process completed.</summary>
    Private Shared Function GetData(ByVal form As MainForm) As List(Of MasterItems)
        ' Every UI touch goes through Harness.Ui, including this click. The completion text in
        ' lblPleaseWait is the only signal waited on. If the text never appears within the 240
        ' limit, the Assert.True fails the test.
        Harness.Ui(Sub() form.rbtnGetData.PerformClick())
        Assert.True(Harness.WaitFor(Function() form.lblPleaseWait.Text = "Process completed successfully", 240))
        ' Rows are read by casting each grid row's DataBoundItem to MasterItems.
        ' RefreshCell_FetchesTheRowsPricesAgain depends on this: it changes the returned row and
        ' then sees the grid's refresh update that same object.
        Return Harness.Ui(Function() form.itemsGrid.Rows.Select(Function(r) CType(r.DataBoundItem, MasterItems)).ToList())
    End Function

    <Fact>
    Public Sub GetData_FillsEveryRowFromAmazonAndSavesTheProducts()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US", "UK")
        Dim asins As String() = {"B00SI00001", "B00SI00002", "B00SI00003", "B00SI00004", "B00SI00005", "B00SI00006", "B00SI00023", "B00SI00024", "B00SI00025", "B00SI00026"}
        Dim upcs As String() = {"610000000070", "610000000148", "610000000216", "610000000285", "610000000353", "620000000017", "620000000024", "620000000031"}
        Dim isbns As String() = {"1900000202", "9781900000215", "1900000229", "1900000237", "9781900000246", "1900000253", "1900000261"}
        ' Each batch is imported with the radio button for its code type, giving 10 ASINs, 8 UPCs
        ' and 7 ISBNs.
        Harness.Import(form, form.radrbGeneric, asins)
        Harness.Import(form, form.radrbUPC, upcs)
        Harness.Import(form, form.radrbISBN, isbns)

        Dim rows As List(Of MasterItems) = GetData(form)

        ' 10 + 8 + 7 = 25, which means one grid row per imported code.
        Assert.Equal(25, rows.Count)
        For Each row As MasterItems In rows
            Assert.False(String.IsNullOrEmpty(row.Title), row.Code)
            ' Only US and UK were ticked. Both ranks must be positive, and each price carries its
            ' market's currency prefix ("$ " or "£ ").
            Assert.True(row.US_SalesRank > 0 AndAlso row.UK_SalesRank > 0, row.Code)
            Assert.StartsWith("$ ", row.US_Lowest_NewPrice)
            Assert.StartsWith("£ ", row.UK_Lowest_NewPrice)
            Assert.StartsWith("$ ", row.US_ListPrice)
            Assert.True(row.US_NewQty > 0, row.Code)
            Assert.Contains("/detail/UK/", row.UK_Home_Page_URL)
            ' FR was not ticked, so its rank stays 0 and its price column is hidden.
            Assert.Equal(0D, row.FR_SalesRank)
        Next
        Assert.False(Harness.Ui(Function() form.itemsGrid.Columns("FR_Lowest_NewPrice").IsVisible))
        Dim first As MasterItems = rows.Single(Function(r) r.Code = "B00SI00001")
        Assert.Equal("$ 11.5", first.US_Lowest_NewPrice)
        Assert.Equal("£ 8.99", first.UK_Lowest_NewPrice)
        Assert.Equal("Maren Holloway", first.Author)

        Dim codes As List(Of String) = asins.Concat(upcs).Concat(isbns).ToList()
        ' The products are read back from the product service with the "Admin" and "x" arguments
        ' and the "ASIN" type.
        Dim saved As List(Of Proxy.ProductRequestService.Product) = New Proxy.WebRequests().GetProducts("Admin", "x", codes, "ASIN")
        ' A code may be stored as Code, ASIN, ISBN or UPC, so each imported code only has to match
        ' one of those four fields of some saved product.
        Assert.All(codes, Sub(c) Assert.Contains(saved, Function(p) {p.Code, p.ASIN, p.ISBN, p.UPC}.Contains(c)))
    End Sub

    <Fact>
    Public Sub GetData_MergesTheBestRankedAsinOfAnIsbn()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US")
        Harness.Import(form, form.radrbISBN, "1900000113")

        ' The single ISBN gives one row. That row carries ASIN B00SI00002, the title ending
        ' "(Hardcover)", rank 1520 and that edition's three US prices.
        Dim row As MasterItems = GetData(form).Single()

        Assert.Equal("B00SI00002", row.ASIN)
        Assert.EndsWith("(Hardcover)", row.Title)
        Assert.Equal(1520D, row.US_SalesRank)
        Assert.Equal({"$ 24.5", "$ 12", "$ 6.5"}, {row.US_Lowest_NewPrice, row.US_Lowest_GoodPrice, row.US_Lowest_AcceptablePrice})
    End Sub

    <Fact>
    Public Sub SellerRatingFilter_TakesTheLowestPricesFromSellersAboveTheThreshold()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US")
        Harness.Import(form, form.radrbGeneric, "B00SI00001")
        ' The first run has no rating filter and records the lowest US prices across all sellers.
        Dim unfiltered As MasterItems = GetData(form).Single()
        Assert.Equal({"$ 11.5", "$ 4.2", "$ 3", "$ 8.45"}, {unfiltered.US_Lowest_NewPrice, unfiltered.US_Lowest_GoodPrice, unfiltered.US_Lowest_AcceptablePrice, unfiltered.US_Lowest_VeryGoodPrice})

        Harness.Ui(Sub()
                       form.rtxtStarRating.Text = "4.0"
                       form.chkStarRating.Checked = True
                   End Sub)
        ' The second run uses the same form and the same imported row, now with the 4.0 rating
        ' threshold ticked.
        Dim filtered As MasterItems = GetData(form).Single()

        ' With the filter on, New rises from 11.5 to 13.25 and Good from 4.2 to 5.15. Acceptable
        ' falls from 3 to "$ 0", because no seller at or above the threshold offers it. Very Good
        ' stays at 8.45.
        Assert.Equal({"$ 13.25", "$ 5.15", "$ 0", "$ 8.45"}, {filtered.US_Lowest_NewPrice, filtered.US_Lowest_GoodPrice, filtered.US_Lowest_AcceptablePrice, filtered.US_Lowest_VeryGoodPrice})
    End Sub

    <Fact>
    Public Sub ShippingWeight_IsReadFromTheDetailPage()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US")
        ' The shipping-weight box is ticked before the import and the Get data run.
        Harness.Ui(Sub() form.chkShippingWeight.Checked = True)
        Harness.Import(form, form.radrbGeneric, "B00SI00011")

        Dim row As MasterItems = GetData(form).Single()

        ' The weight is compared after Trim, because the stored value may carry surrounding
        ' spaces.
        Assert.Equal("92", row.ShippingWeight.Trim())
        ' The ShippingWeight column is expected to be visible when the weight box is ticked.
        Assert.True(Harness.Ui(Function() form.itemsGrid.Columns("ShippingWeight").IsVisible))
    End Sub

    <Fact>
    Public Sub RefreshCell_FetchesTheRowsPricesAgain()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US")
        Harness.Import(form, form.radrbGeneric, "B00SI00005")
        Dim row As MasterItems = GetData(form).Single()
        ' Stale values are written straight into the bound row, so the refresh must overwrite both
        ' of them.
        row.US_Lowest_NewPrice = "stale"
        row.US_SalesRank = 0

        ' The click targets row 0 in the US_Refresh column, which is looked up by name to get its
        ' index.
        Harness.Ui(Sub() form.itemsGrid.ClickCell(0, form.itemsGrid.Columns("US_Refresh").Index))

        ' There is no WaitFor here, so the refresh must finish before the Harness.Ui click call
        ' returns.
        Assert.Equal("$ 8.99", row.US_Lowest_NewPrice)
        Assert.Equal(310D, row.US_SalesRank)
        Assert.Equal("Process completed successfully", Harness.Ui(Function() form.lblPleaseWait.Text))
    End Sub

    <Fact>
    Public Sub UnknownCodesAndAWrongSecret_LeaveRowsWithoutPrices()
        Dim form As MainForm = StartWithKeys(Harness.SecretKey, "US")
        Harness.Import(form, form.radrbGeneric, "B00SI00099")
        Dim unknown As MasterItems = GetData(form).Single()
        ' An unknown code still gives a row. It keeps its Code, while Title and price stay
        ' Nothing.
        Assert.Equal({"B00SI00099", Nothing, Nothing}, {unknown.Code, unknown.Title, unknown.US_Lowest_NewPrice})

        ' A new form is started with a wrong secret key, and everything else is the same.
        form = StartWithKeys("WRONGSECRET", "US")
        Harness.Import(form, form.radrbGeneric, "B00SI00008")
        Dim refused As MasterItems = GetData(form).Single()

        ' The refused request leaves the price as "$ 0" and the rank as 0.
        Assert.Equal({"$ 0", "0"}, {refused.US_Lowest_NewPrice, refused.US_SalesRank.ToString})
        ' The log file is expected to contain "Signature" after the refused request.
        Assert.Contains("Signature", File.ReadAllText(Utilities.LOG_FILE))
    End Sub

    <Fact>
    Public Sub WebRequests_TalkToTheStandInServices()
        Dim requests As New Proxy.WebRequests()
        ' NumberOfDiscs is set to 2 and read back as text, which tests a field other than the
        ' title.
        requests.AddNewProducts(New List(Of Proxy.ProductRequestService.Product) From {New Proxy.ProductRequestService.Product With {.Code = "ROUNDTRIP1", .Title = "Round trip", .NumberOfDiscs = 2}})

        Dim found As Proxy.ProductRequestService.Product = requests.GetProducts("Admin", "x", New List(Of String) From {"ROUNDTRIP1"}, "ASIN").Single()

        Assert.Equal({"Round trip", "2"}, {found.Title, found.NumberOfDiscs.ToString})
        ' ValidateRegKey is expected to return False for this key.
        Assert.False(requests.ValidateRegKey("ABCDEF-GHIJKL-MNOPQR-STUVWX-YZABC", Utilities.PRODUCTCODE_ON_LICENSESERVER, "pc"))
        ' RegisterProduct is expected to return False for the same key.
        Assert.False(requests.RegisterProduct("Jane", "", "ABCDEF-GHIJKL-MNOPQR-STUVWX-YZABC", "jane@example.com", "user", "pass", 52, "pc"))
        Assert.Equal(Harness.ServicesUrl & "downloads/Installer.msi", requests.CheckAppVersion("52", "1.0.0.0", ""))
        Assert.Equal("", requests.CheckAppVersion("52", "9.9.0.0", ""))
    End Sub

    ''' <summary>Looks the ASINs up on Amazon as ProductsDetails does for codes the database lacks.</summary>
    Private Shared Function LookUpMissed(ByVal associateTag As String, ByVal ParamArray asins() As String) As List(Of Proxy.ProductRequestService.Product)
        ' The app-data folder is created first, as in the PriceRequest test, so it exists before
        ' ProductsDetails runs.
        Directory.CreateDirectory(Utilities.APPDATA_PATH)
        Dim details As New Products.ProductsDetails With {.sAmazonAccessKey = Harness.AccessKey, .sAmazonSecretKey = Harness.SecretKey, .sAmazonAssociateKey = associateTag}
        ' Each ASIN is wrapped in a MasterItems with Type "ASIN", and False is passed as the
        ' second argument.
        Return details.ProcessMissedItemRequest(asins.Select(Function(a) New MasterItems With {.Code = a, .Type = "ASIN"}).ToList(), False)
    End Function

    <Fact>
    Public Sub ProcessMissedItemRequest_LeavesOutAnItemWhoseLookupFails()
        ' The tag's limit in the catalogue throttles the second lookup, which follows at once.
        Dim products As List(Of Proxy.ProductRequestService.Product) = LookUpMissed("slow-20", "B00SI00003", "B00SI00004")

        ' Only the first code comes back. The throttled item is left out entirely, with no empty
        ' product in its place.
        Assert.Equal({"B00SI00003"}, products.Select(Function(p) p.Code).ToArray())
    End Sub

    <Fact>
    Public Sub ProcessMissedItemRequest_ReadsTheFieldsAfterFewOrNoItemLinks()
        Dim products As List(Of Proxy.ProductRequestService.Product) = LookUpMissed("tag-20", "B00SI00009", "B00SI00010")

        ' Publishers come back in the order the ASINs were given.
        Assert.Equal({"Lodestone Games", "Beacon Electronics"}, products.Select(Function(p) p.Publisher).ToArray())
        Assert.All(products, Sub(p) Assert.False(String.IsNullOrEmpty(p.Description)))
        ' The first product has a baby-registry link but no wish-list link.
        Assert.EndsWith("/AddToBabyRegistry", products(0).BabyRegistryLink)
        Assert.Null(products(0).WishListLink)
    End Sub

    <Fact>
    Public Sub PriceRequest_ReturnsEachItemOnceWithTheFiguresOfAllItsOffers()
        Directory.CreateDirectory(Utilities.APPDATA_PATH)
        ' GetAmazonUS is True, so only US figures are requested.
        Dim price As New Price.PriceDetails With {.AmazonAccessKey = Harness.AccessKey, .AmazonSecretKey = Harness.SecretKey, .AmazonAssociateKey = "tag-20", .GetAmazonUS = True}
        ' The list holds one code of each type: ASIN, UPC and ISBN.
        price.ListProductCodes = New List(Of MasterItems) From {New MasterItems With {.Code = "B00SI00003", .Type = "ASIN"}, New MasterItems With {.Code = "610000000070", .Type = "UPC"}, New MasterItems With {.Code = "9781900000215", .Type = "ISBN"}}

        Dim items As List(Of MasterItems) = price.PriceRequest()

        ' The output order differs from the input order (UPC, ASIN, ISBN), and the test fixes that
        ' order.
        Assert.Equal({"610000000070", "B00SI00003", "9781900000215"}, items.Select(Function(i) i.Code).ToArray())
        ' items(1) is the ASIN B00SI00003, and its Very Good quantity is 3.
        Assert.Equal(3D, items(1).US_VeryGoodQty)
        ' PriceRequest returns the Like New prices as bare numbers such as "1100", without the "$
        ' " prefix the grid rows carry.
        Assert.Equal({"1100", "1450"}, {items(0).US_Lowest_LikeNewPrice, items(2).US_Lowest_LikeNewPrice})
    End Sub

End Class
