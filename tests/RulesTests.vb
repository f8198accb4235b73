Imports DRABELIO.Framework
Imports GC.MarketplaceResearchTool

''' <summary>Rules that the program rests on and that need no server.</summary>
<Collection("Program")>
Public Class RulesTests

    ''' <summary>
    ''' Serial numbers follow position across imports unless a line gives its own. The first line
    ''' gets 1, "7,B00IMPORT2" takes 7 and the code after the comma, and the next import continues
    ''' at 3. Each item's type comes from the radio button that was on when it was imported.
    ''' </summary>
    <Fact>
    Public Sub ImportTextFile_ReadsBothLineFormsAndNumbersOnAcrossImports()
        Dim form As MainForm = Harness.StartMainForm()
        Harness.Import(form, form.radrbUPC, "B00IMPORT1", "7,B00IMPORT2")
        Harness.Import(form, form.radrbISBN, "9780000000001")
        Dim items As List(Of MasterItems) = Harness.Ui(Function() form.itemsGrid.Rows.Select(Function(r) CType(r.DataBoundItem, MasterItems)).ToList())

        Assert.Equal({"B00IMPORT1", "B00IMPORT2", "9780000000001"}, items.Select(Function(i) i.Code).ToArray())
        Assert.Equal({"1", "7", "3"}, items.Select(Function(i) i.SNo).ToArray())
        Assert.Equal({"UPC", "UPC", "ISBN"}, items.Select(Function(i) i.Type).ToArray())
        Assert.All(items, Sub(i) Assert.True(i.Select))

        ' A missing file must leave the list at its three items and show a message box. The
        ' harness timer records that box's text in Messages.
        Harness.Ui(Sub() Harness.CallPrivate(form, "ImportTextFile", Path.Combine(Path.GetTempPath(), "no-such-codes.txt")))
        Assert.Equal(3, CType(Harness.Ui(Function() Harness.GetField(form, "listMasterItems")), List(Of MasterItems)).Count)
        Assert.StartsWith("Error while importing the file", Harness.Messages.Last())
    End Sub

    <Fact>
    Public Sub ImportTextFile_TypesCodesAsAsinWhenNeitherUpcNorIsbnIsChosen()
        Dim form As MainForm = Harness.StartMainForm()
        Harness.Import(form, form.radrbGeneric, "B00GENERIC")
        Dim items As List(Of MasterItems) = CType(Harness.Ui(Function() Harness.GetField(form, "listMasterItems")), List(Of MasterItems))

        ' With the Generic button on, neither UPC nor ISBN is chosen, so imported codes are typed
        ' as ASIN.
        Assert.Equal("ASIN", items.Last().Type)
    End Sub

    ''' <summary>
    ''' Builds a PriceDetails whose private list holds one item with the given code, new price
    ''' "1500" and new quantity 3. The tests can then see which of these summary values FilterLowest
    ''' overwrites.
    ''' </summary>
    Private Shared Function PriceWith(ByVal code As String) As Price.PriceDetails
        Dim price As New Price.PriceDetails()
        Harness.SetField(price, "listMasterItems", New List(Of MasterItems) From {New MasterItems With {.Code = code, .US_Lowest_NewPrice = "1500", .US_NewQty = 3}})
        Return price
    End Function

    ''' <summary>
    ''' The offers that pass a 4.5 star threshold are only the 1300 new, the 800 very good and the
    ''' 300 acceptable. Those with more than 100 total ratings are the same three, with 900, 500 and
    ''' 2000.
    ''' </summary>
    Private Shared Function Offers() As List(Of Offers)
        Return New List(Of Offers) From {
            New Offers With {.Condition = "new", .Price = 1200, .StarRating = 2.0, .TotalRating = "10"},
            New Offers With {.Condition = "new", .Price = 1300, .StarRating = 4.8, .TotalRating = "900"},
            New Offers With {.Condition = "verygood", .Price = 700, .StarRating = 3.0, .TotalRating = "50"},
            New Offers With {.Condition = "verygood", .Price = 800, .StarRating = 4.6, .TotalRating = "500"},
            New Offers With {.Condition = "good", .Price = 500, .StarRating = 1.5, .TotalRating = "5"},
            New Offers With {.Condition = "acceptable", .Price = 300, .StarRating = 4.9, .TotalRating = "2000"}}
    End Function

    ''' <summary>
    ''' Without a filter the new price stays "1500" even though 1200 and 1300 offers exist, so the
    ''' summary new price is kept. Each other condition takes its lowest price: very good 700 with
    ''' quantity 2, good 500 and acceptable 300.
    ''' </summary>
    <Fact>
    Public Sub FilterLowest_WithoutRatingFilter_TakesEveryOfferAndKeepsTheSummaryNewPrice()
        Dim price As Price.PriceDetails = PriceWith("X1")
        price.FilterLowest(Offers(), "US", "X1")
        Dim item As MasterItems = CType(Harness.GetField(price, "listMasterItems"), List(Of MasterItems))(0)

        Assert.Equal("1500", item.US_Lowest_NewPrice)
        Assert.Equal("700", item.US_Lowest_VeryGoodPrice)
        Assert.Equal(2D, item.US_VeryGoodQty)
        Assert.Equal("500", item.US_Lowest_GoodPrice)
        Assert.Equal("300", item.US_Lowest_AcceptablePrice)
    End Sub

    <Fact>
    Public Sub FilterLowest_WithStarRatingFilter_TakesOnlySellersAboveTheThreshold()
        Dim price As Price.PriceDetails = PriceWith("X2")
        ' A SellerStarRating of 1 turns on the star filter against SellerStarRatingValue.
        price.SellerStarRating = 1
        price.SellerStarRatingValue = 4.5D
        price.FilterLowest(Offers(), "US", "X2")
        Dim item As MasterItems = CType(Harness.GetField(price, "listMasterItems"), List(Of MasterItems))(0)

        ' Only the 1300 offer passes at 4.8 stars, so the new price becomes "1300" with quantity
        ' 1. The one good offer has 1.5 stars, so good falls to "0" with quantity 0.
        Assert.Equal("1300", item.US_Lowest_NewPrice)
        Assert.Equal(1D, item.US_NewQty)
        Assert.Equal("800", item.US_Lowest_VeryGoodPrice)
        Assert.Equal("0", item.US_Lowest_GoodPrice)
        Assert.Equal(0D, item.US_GoodQty)
        Assert.Equal("300", item.US_Lowest_AcceptablePrice)

        ' A second call on the same PriceDetails updates the same item object. Both good offers
        ' pass the threshold, and the lower one, 550, is taken.
        price.FilterLowest(New List(Of Offers) From {New Offers With {.Condition = "good", .Price = 650, .StarRating = 4.6}, New Offers With {.Condition = "good", .Price = 550, .StarRating = 4.9}}, "US", "X2")
        Assert.Equal("550", item.US_Lowest_GoodPrice)
    End Sub

    <Fact>
    Public Sub FilterLowest_WithTotalRatingFilter_ComparesWithTheTotalThreshold()
        Dim price As Price.PriceDetails = PriceWith("X3")
        ' A SellerTotalRating of 2 selects the total-rating comparison against
        ' SellerTotalRatingValue.
        price.SellerTotalRating = 2
        price.SellerStarRatingValue = 4.5D
        price.SellerTotalRatingValue = 100D
        price.FilterLowest(Offers(), "US", "X3")
        Dim item As MasterItems = CType(Harness.GetField(price, "listMasterItems"), List(Of MasterItems))(0)

        ' The 700 very good offer, with 50 ratings, is dropped and the 800 offer, with 500, is
        ' kept. The 500 good offer, with 5, is dropped, so good resets to "0".
        Assert.Equal("800", item.US_Lowest_VeryGoodPrice)
        Assert.Equal("0", item.US_Lowest_GoodPrice)
    End Sub

    ''' <summary>
    ''' Prices are stored in hundredths, so "1999" becomes "$ 19.99" and UK "1234" becomes "£
    ''' 12.34". A non-numeric price becomes "0.00" with no sign. A parsable publication date is
    ''' reformatted, while "spring 2011" is kept as it is.
    ''' </summary>
    <Fact>
    Public Sub BindProductPrice_FormatsPricesWithTheMarketSignAndDates()
        Dim form As MainForm = Harness.StartMainForm()
        Dim product As New Proxy.ProductRequestService.Product With {.Title = "A title", .PublicationDate = "2011-01-05", .ReleaseDate = "spring 2011"}
        Dim priceItem As New MasterItems With {.US_Lowest_NewPrice = "1999", .US_Lowest_UsedPrice = "not a price", .UK_ListPrice = "1234", .US_SalesRank = 42}
        Dim row As New MasterItems With {.Code = "C1"}
        Harness.Ui(Sub() Harness.CallPrivate(form, "BindProductPrice", product, row, priceItem))

        Assert.Equal("A title", row.Title)
        Assert.Equal("$ 19.99", row.US_Lowest_NewPrice)
        Assert.Equal("0.00", row.US_Lowest_UsedPrice)
        Assert.Equal("£ 12.34", row.UK_ListPrice)
        Assert.Equal(42D, row.US_SalesRank)
        Assert.Equal("01/05/2011", row.PublicationDate)
        Assert.Equal("spring 2011", row.ReleaseDate)

        Dim withoutProduct As New MasterItems With {.Code = "C2"}
        ' With no product, the prices are still bound from priceItem.
        Harness.Ui(Sub() Harness.CallPrivate(form, "BindProductPrice", Nothing, withoutProduct, priceItem))
        Assert.Equal("$ 19.99", withoutProduct.US_Lowest_NewPrice)
    End Sub

    <Fact>
    Public Sub FindMissedRows_ReturnsTheItemsThatHaveNoPrice()
        Dim form As MainForm = Harness.StartMainForm()
        Dim items As New List(Of MasterItems) From {New MasterItems With {.Code = "P1"}, New MasterItems With {.Code = "P2"}}
        Dim prices As New List(Of MasterItems) From {New MasterItems With {.Code = "P1"}}

        Dim missed As List(Of MasterItems) = CType(Harness.Ui(Function() Harness.CallPrivate(form, "FindMissedRows", items, prices)), List(Of MasterItems))

        ' Items are matched by Code, so P2, which has no price entry, is the only item returned.
        Assert.Equal({"P2"}, missed.Select(Function(i) i.Code).ToArray())
    End Sub

    <Fact>
    Public Sub FindMissedItems_MatchesAnyIdentifierAndReturnsTheRest()
        Dim details As New Products.ProductsDetails()
        Dim asked As New List(Of MasterItems) From {New MasterItems With {.Code = "A1"}, New MasterItems With {.Code = "U2"}, New MasterItems With {.Code = "Z9"}}
        Dim found As New List(Of Proxy.ProductRequestService.Product) From {
            New Proxy.ProductRequestService.Product With {.Code = "other", .ASIN = "A1"},
            New Proxy.ProductRequestService.Product With {.Code = "other2", .UPC = "U2"}}

        ' A product matches an asked code through its ASIN or UPC, not only its Code. The matched
        ' products' Code is also rewritten to the asked code, as the second assert shows.
        Dim missed As List(Of MasterItems) = CType(Harness.CallPrivate(details, "FindMissedItems", asked, found), List(Of MasterItems))

        Assert.Equal({"Z9"}, missed.Select(Function(i) i.Code).ToArray())
        Assert.Equal({"A1", "U2"}, found.Select(Function(p) p.Code).ToArray())
        ' When the found list is Nothing, every asked item is returned as missed.
        Assert.Equal(3, CType(Harness.CallPrivate(details, "FindMissedItems", asked, Nothing), List(Of MasterItems)).Count)
    End Sub

    <Fact>
    Public Sub WriteLog_AppendsTheCallerAndTheErrorToTheLogFile()
        ' The log folder must exist before WriteLog is called.
        Directory.CreateDirectory(Utilities.APPDATA_PATH)
        Utilities.WriteLog("first entry", False)
        Utilities.WriteLog("second entry", False, False, New InvalidOperationException("the cause"))

        Dim log As String = File.ReadAllText(Utilities.LOG_FILE)
        ' Each entry carries the calling method's name before the text. An exception's message
        ' follows on the next line, and entries are appended in call order.
        Assert.Contains("WriteLog_AppendsTheCallerAndTheErrorToTheLogFile, first entry", log)
        Assert.True(log.IndexOf("first entry") < log.IndexOf("second entry"))
        Assert.Contains("second entry" & vbCrLf & "the cause", log)
    End Sub

End Class
