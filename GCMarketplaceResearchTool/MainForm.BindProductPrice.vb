Imports System.Data.SqlClient
Imports Telerik.WinControls
Imports DRABELIO.Framework
Imports Telerik.WinControls.Data
Imports GC.MarketplaceResearchTool.Repository
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export
Imports Telerik.WinControls.Export
Imports SeriousBit.Licensing
Imports System.Web.Services
Imports GC.MarketplaceResearchTool.Service


Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm


    ''' <summary>
    ''' Copies catalogue details from ProductItem and per-store rank, offer counts, prices and links
    ''' from PriceItem into MasterItem, which the caller owns and which is changed in place. Each
    ''' field has its own Try, so one failing copy never stops the others, and no exception leaves
    ''' this function.
    ''' </summary>
    Private Function BindProductPrice(ByVal ProductItem As Proxy.ProductRequestService.Product, ByVal MasterItem As DRABELIO.Framework.MasterItems, ByVal PriceItem As DRABELIO.Framework.MasterItems) As Integer

        ' Lets pending window messages run so the form keeps responding while many records are
        ' bound. Event handlers can therefore run here, before any field below is set.
        Application.DoEvents()
        ' Holds the currency prefix for the store block now being bound. Every price line reads it
        ' at the moment it runs, so the value it gets is the one from the nearest assignment above
        ' it.
        Dim TempString As String
        Try
            ' The empty Catch blocks in this section leave the MasterItem field with whatever
            ' value it already had, so a stale value can survive. This includes the case where
            ' ProductItem is Nothing.
            MasterItem.ASIN = ProductItem.ASIN
        Catch ex As Exception

        End Try
        Try
            ' ISBN, UPC and SKU are copied as received, with no trimming and no format check. An
            ' empty or malformed code therefore passes straight into MasterItem.
            MasterItem.ISBN = ProductItem.ISBN
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.UPC = ProductItem.UPC
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.SKU = ProductItem.SKU
        Catch ex As Exception

        End Try
       
        Try
            ' Title is copied unchanged. No length limit, trimming or cleanup is applied here.
            MasterItem.Title = ProductItem.Title
        Catch ex As Exception

        End Try
       
        Try
            ' This link and the five after it, down to ReviewPageLink, are copied as they arrive.
            ' None of them is checked for being a well-formed URL.
            MasterItem.TechDetailLink = ProductItem.TechDetailLink
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.BabyRegistryLink = ProductItem.BabyRegistryLink
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.WeddingRegistryLink = ProductItem.WeddingRegistryLink
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.WishListLink = ProductItem.WishListLink
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.TellaFriendLink = ProductItem.TellaFriendLink
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.ReviewPageLink = ProductItem.ReviewPageLink
        Catch ex As Exception

        End Try
       
        Try
            ' The text "Author" also appears as the value of GRID_COLUMN_AUTHORS, so the property
            ' and that column constant share the same name.
            MasterItem.Author = ProductItem.Author
        Catch ex As Exception

        End Try
       
        Try
            ' If the two NumberOfDiscs properties have different types and the conversion fails,
            ' the error is swallowed here and the earlier value stays.
            MasterItem.NumberOfDiscs = ProductItem.NumberOfDiscs
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.Format = ProductItem.Format
        Catch ex As Exception

        End Try
       
        Try
            ' The target is Category but the source is CategoryID.
            MasterItem.Category = ProductItem.CategoryID
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.Language = ProductItem.Language
        Catch ex As Exception

        End Try
       
        Try
            MasterItem.Manufacturer = ProductItem.Manufacturer
        Catch ex As Exception

        End Try
       
        Try
            ' Nothing becomes an empty string, and any other value is reformatted to
            ' Utilities.DEFAULT_DATE_FORMAT.
            MasterItem.PublicationDate = If(ProductItem.PublicationDate Is Nothing, "", Convert.ToDateTime(ProductItem.PublicationDate).ToString(Utilities.DEFAULT_DATE_FORMAT))
        Catch ex As Exception
            ' If the value cannot be read as a date, it is kept exactly as received instead of
            ' being dropped; without a ProductItem the field keeps its value.
            If ProductItem IsNot Nothing Then MasterItem.PublicationDate = ProductItem.PublicationDate
        End Try
       
        Try
            ' Follows the same three-way rule as PublicationDate. When the value is text,
            ' Convert.ToDateTime parses it with the current culture, so a string such as
            ' 05/03/2010 can become a different date on a machine with different regional
            ' settings.
            MasterItem.ReleaseDate = If(ProductItem.ReleaseDate Is Nothing, "", Convert.ToDateTime(ProductItem.ReleaseDate).ToString(Utilities.DEFAULT_DATE_FORMAT))
        Catch ex As Exception
            ' The IsNot test is needed because this Catch is also reached when ProductItem itself
            ' is Nothing. Reading ReleaseDate from it there would throw again from inside the
            ' handler and leave the function.
            If ProductItem IsNot Nothing Then MasterItem.ReleaseDate = ProductItem.ReleaseDate
        End Try
       
        Try
            MasterItem.Publisher = ProductItem.Publisher
        Catch ex As Exception

        End Try
       
        Try
            ' Features, Description, Dimension and ShippingInfo are copied with no reformatting or
            ' joining here.
            MasterItem.Features = ProductItem.Features
        Catch ex As Exception
            
        End Try

        Try
            MasterItem.Description = ProductItem.Description
        Catch ex As Exception

        End Try

        Try
            MasterItem.Dimension = ProductItem.Dimension
        Catch ex As Exception

        End Try

        Try
            MasterItem.ShippingInfo = ProductItem.ShippingInfo
        Catch ex As Exception

        End Try
        
        ' The shipping weight is fetched only when the user ticked the option. Otherwise
        ' MasterItem.ShippingWeight keeps its previous value.
        If Me.chkShippingWeight.Checked Then
            ' DetailPageUrl is read before GetShippingWeight runs. A Nothing ProductItem therefore
            ' fails at that read, and the helper is never called.
            Try
                ' The weight comes from the detail page URL, not from a field of ProductItem. A
                ' failure here is ignored like the copies above.
                MasterItem.ShippingWeight = GetShippingWeight(ProductItem.DetailPageUrl)
            Catch ex As Exception

            End Try
        End If
       
        TempString = ""
        TempString = "$ "
        ' From here on every field comes from PriceItem. If PriceItem is Nothing, each access
        ' throws and each Catch writes its fallback. The record then holds 0 ranks and quantities,
        ' "0.00" prices, and Nothing or empty URLs, instead of the values MasterItem held before
        ' the call. The catalogue fields above keep their old values in the same case.
        Try
            ' Sales rank and every quantity fall back to 0 on failure, so 0 cannot be told apart
            ' from a missing value.
            MasterItem.US_SalesRank = PriceItem.US_SalesRank
        Catch ex As Exception
            MasterItem.US_SalesRank = 0
        End Try

        Try
            ' Prices arrive in hundredths and are shown as a currency prefix plus the value
            ' divided by 100, e.g. 1999 gives "$ 19.99". Trailing zeros are not kept, so 1500
            ' gives "$ 15". Convert.ToString(Double) follows the current culture, so the decimal
            ' separator can be a comma. CDbl(Nothing) is 0, so a missing price gives "$ 0" rather
            ' than the fallback.
            MasterItem.US_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_NewPrice) / 100)
        Catch ex As Exception
            ' Reached when PriceItem is Nothing or the price cannot be converted to Double. Unlike
            ' a converted price, this fallback has no currency prefix.
            MasterItem.US_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            ' Quantities are copied as they are and are not scaled. Only the price fields are
            ' divided by 100.
            MasterItem.US_NewQty = PriceItem.US_NewQty
        Catch ex As Exception
            MasterItem.US_NewQty = 0
        End Try
       
        Try
            ' Same conversion as the new price. For instance, 250 becomes "$ 2.5" and 5 becomes "$
            ' 0.05", because Convert.ToString prints only the digits the Double needs.
            MasterItem.US_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.US_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.US_UsedQty = PriceItem.US_UsedQty
        Catch ex As Exception
            MasterItem.US_UsedQty = 0
        End Try

        Try
            ' CDbl accepts numbers and numeric text. Text that is not a number under the current
            ' culture raises InvalidCastException, which lands in the Catch and gives the
            ' unprefixed "0.00".
            MasterItem.US_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.US_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.US_LikeNewQty = PriceItem.US_LikeNewQty
        Catch ex As Exception
            MasterItem.US_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.US_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.US_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            ' Like the other quantities, this one is stored without a prefix and without any check
            ' of its range.
            MasterItem.US_VeryGoodQty = PriceItem.US_VeryGoodQty
        Catch ex As Exception
            MasterItem.US_VeryGoodQty = 0
        End Try
       
        Try
            ' Each price Try covers both the CDbl call and the string join, so a failure in either
            ' step writes the same "0.00" fallback.
            MasterItem.US_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.US_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.US_GoodQty = PriceItem.US_GoodQty
        Catch ex As Exception
            MasterItem.US_GoodQty = 0
        End Try
       
        Try
            MasterItem.US_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.US_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.US_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.US_AcceptableQty = PriceItem.US_AcceptableQty
        Catch ex As Exception
            MasterItem.US_AcceptableQty = 0
        End Try
       
        Try
            ' OurPrice and ListPrice use the same hundredths rule as the offer prices. For
            ' example, 4500 becomes "$ 45". The two are not compared here, so they are stored
            ' exactly as received.
            MasterItem.US_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.US_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.US_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.US_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.US_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.US_ListPrice = "0.00"
        End Try
       
        ' For the US store, failed URL copies fall back to Nothing. The other stores below use an
        ' empty string, so callers must handle both.
        Try
            MasterItem.US_Home_Page_URL = PriceItem.US_Home_Page_URL
        Catch ex As Exception
            MasterItem.US_Home_Page_URL = Nothing
        End Try

        Try
            ' The image URL is copied as received. Nothing is downloaded or checked at this point.
            MasterItem.US_Large_Image_URL = PriceItem.US_Large_Image_URL
        Catch ex As Exception
            MasterItem.US_Large_Image_URL = Nothing
        End Try

        ' The prefix is reassigned before each store's block, and every price in that block uses
        ' it. Moving a block means moving its prefix line with it.
        TempString = "£ "
        Try
            ' The UK block mirrors the US block field for field. Only the currency prefix and the
            ' URL fallback differ.
            MasterItem.UK_SalesRank = PriceItem.UK_SalesRank
        Catch ex As Exception
            MasterItem.UK_SalesRank = 0
        End Try

        Try
            ' With the pound prefix in place, 1250 becomes "£ 12.5".
            MasterItem.UK_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_NewPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_NewQty = PriceItem.UK_NewQty
        Catch ex As Exception
            MasterItem.UK_NewQty = 0
        End Try
       
        Try
            MasterItem.UK_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_UsedQty = PriceItem.UK_UsedQty
        Catch ex As Exception
            MasterItem.UK_UsedQty = 0
        End Try
       
        Try
            MasterItem.UK_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_LikeNewQty = PriceItem.UK_LikeNewQty
        Catch ex As Exception
            MasterItem.UK_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.UK_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_VeryGoodQty = PriceItem.UK_VeryGoodQty
        Catch ex As Exception
            MasterItem.UK_VeryGoodQty = 0
        End Try
       
        Try
            MasterItem.UK_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_GoodQty = PriceItem.UK_GoodQty
        Catch ex As Exception
            MasterItem.UK_GoodQty = 0
        End Try
       
        Try
            MasterItem.UK_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.UK_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.UK_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_AcceptableQty = PriceItem.UK_AcceptableQty
        Catch ex As Exception
            MasterItem.UK_AcceptableQty = 0
        End Try
       
        Try
            MasterItem.UK_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.UK_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.UK_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.UK_ListPrice = "0.00"
        End Try
       
        Try
            ' UK URL failures produce an empty string. A missing PriceItem therefore leaves "" in
            ' both UK URL fields.
            MasterItem.UK_Home_Page_URL = PriceItem.UK_Home_Page_URL
        Catch ex As Exception
            MasterItem.UK_Home_Page_URL = ""
        End Try

        Try
            MasterItem.UK_Large_Image_URL = PriceItem.UK_Large_Image_URL
        Catch ex As Exception
            MasterItem.UK_Large_Image_URL = ""
        End Try

        ' Canada uses the same "$ " prefix as the US, so the text alone does not show which store
        ' a price came from.
        TempString = "$ "
        Try
            ' Canada runs the same seventeen copies as the other stores: a sales rank, six prices
            ' each with a quantity, our price, list price and two URLs.
            MasterItem.CA_SalesRank = PriceItem.CA_SalesRank
        Catch ex As Exception
            MasterItem.CA_SalesRank = 0
        End Try

        Try
            ' With the dollar prefix set just above, 899 becomes "$ 8.99".
            MasterItem.CA_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_NewPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_NewQty = PriceItem.CA_NewQty
        Catch ex As Exception
            MasterItem.CA_NewQty = 0
        End Try
       
        Try
            MasterItem.CA_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_UsedQty = PriceItem.CA_UsedQty
        Catch ex As Exception
            MasterItem.CA_UsedQty = 0
        End Try
       
        Try
            MasterItem.CA_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_LikeNewQty = PriceItem.CA_LikeNewQty
        Catch ex As Exception
            MasterItem.CA_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.CA_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_VeryGoodQty = PriceItem.CA_VeryGoodQty
        Catch ex As Exception
            MasterItem.CA_VeryGoodQty = 0
        End Try
       
        Try
            MasterItem.CA_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_GoodQty = PriceItem.CA_GoodQty
        Catch ex As Exception
            MasterItem.CA_GoodQty = 0
        End Try
       
        Try
            MasterItem.CA_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.CA_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.CA_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_AcceptableQty = PriceItem.CA_AcceptableQty
        Catch ex As Exception
            MasterItem.CA_AcceptableQty = 0
        End Try
       
        Try
            MasterItem.CA_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.CA_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.CA_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.CA_ListPrice = "0.00"
        End Try
       
        Try
            ' As in the UK block, a failed CA URL copy leaves an empty string.
            MasterItem.CA_Home_Page_URL = PriceItem.CA_Home_Page_URL
        Catch ex As Exception
            MasterItem.CA_Home_Page_URL = ""
        End Try

        Try
            MasterItem.CA_Large_Image_URL = PriceItem.CA_Large_Image_URL
        Catch ex As Exception
            MasterItem.CA_Large_Image_URL = ""
        End Try

        TempString = "¥ "
        Try
            ' The Japan block starts here, with the yen prefix assigned just above it.
            MasterItem.JP_SalesRank = PriceItem.JP_SalesRank
        Catch ex As Exception
            MasterItem.JP_SalesRank = 0
        End Try
       
        Try
            ' The yen prefix uses the same division by 100 as the other stores, so a JP price of
            ' 1500 is stored as "¥ 15".
            MasterItem.JP_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_NewPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_NewQty = PriceItem.JP_NewQty
        Catch ex As Exception
            MasterItem.JP_NewQty = 0
        End Try
       
        Try
            MasterItem.JP_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_UsedQty = PriceItem.JP_UsedQty
        Catch ex As Exception
            MasterItem.JP_UsedQty = 0
        End Try
       
        Try
            MasterItem.JP_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_LikeNewQty = PriceItem.JP_LikeNewQty
        Catch ex As Exception
            MasterItem.JP_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.JP_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_VeryGoodQty = PriceItem.JP_VeryGoodQty
        Catch ex As Exception
            MasterItem.JP_VeryGoodQty = 0
        End Try
       
        Try
            MasterItem.JP_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_GoodQty = PriceItem.JP_GoodQty
        Catch ex As Exception
            MasterItem.JP_GoodQty = 0
        End Try
       
        Try
            MasterItem.JP_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.JP_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.JP_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_AcceptableQty = PriceItem.JP_AcceptableQty
        Catch ex As Exception
            MasterItem.JP_AcceptableQty = 0
        End Try
       
        Try
            MasterItem.JP_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.JP_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.JP_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.JP_ListPrice = "0.00"
        End Try
       
        Try
            ' The JP URL fallbacks are empty strings, the same as those for UK, CA, DE and FR.
            MasterItem.JP_Home_Page_URL = PriceItem.JP_Home_Page_URL
        Catch ex As Exception
            MasterItem.JP_Home_Page_URL = ""
        End Try

        Try
            MasterItem.JP_Large_Image_URL = PriceItem.JP_Large_Image_URL
        Catch ex As Exception
            MasterItem.JP_Large_Image_URL = ""
        End Try

        ' Germany and France both use "€ ". Only the field names tell the two apart.
        TempString = "€ "
        Try
            ' The Germany block starts here and uses the euro prefix assigned just above it.
            MasterItem.DE_SalesRank = PriceItem.DE_SalesRank
        Catch ex As Exception
            MasterItem.DE_SalesRank = 0
        End Try
       
        Try
            ' For example, 2490 becomes "€ 24.9", or "€ 24,9" on a machine whose culture uses a
            ' comma as the decimal separator.
            MasterItem.DE_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_NewPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_NewQty = PriceItem.DE_NewQty
        Catch ex As Exception
            MasterItem.DE_NewQty = 0
        End Try
       
        Try
            MasterItem.DE_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_UsedQty = PriceItem.DE_UsedQty
        Catch ex As Exception
            MasterItem.DE_UsedQty = 0
        End Try
       
        Try
            MasterItem.DE_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_LikeNewQty = PriceItem.DE_LikeNewQty
        Catch ex As Exception
            MasterItem.DE_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.DE_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_VeryGoodQty = PriceItem.DE_VeryGoodQty
        Catch ex As Exception
            MasterItem.DE_VeryGoodQty = 0
        End Try
       
        Try
            MasterItem.DE_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_GoodQty = PriceItem.DE_GoodQty
        Catch ex As Exception
            MasterItem.DE_GoodQty = 0
        End Try
       
        Try
            MasterItem.DE_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.DE_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.DE_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_AcceptableQty = PriceItem.DE_AcceptableQty
        Catch ex As Exception
            MasterItem.DE_AcceptableQty = 0
        End Try
       
        Try
            MasterItem.DE_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.DE_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.DE_ListPrice = "0.00"
        End Try
       
        Try
            MasterItem.DE_Home_Page_URL = PriceItem.DE_Home_Page_URL
        Catch ex As Exception
            MasterItem.DE_Home_Page_URL = ""
        End Try

        Try
            MasterItem.DE_Large_Image_URL = PriceItem.DE_Large_Image_URL
        Catch ex As Exception
            MasterItem.DE_Large_Image_URL = ""
        End Try

        ' The same prefix is set again here, so this block stays correct if the German block is
        ' moved or changed.
        TempString = "€ "
        Try
            ' FR is the last store block. TempString is not read after its price lines.
            MasterItem.FR_SalesRank = PriceItem.FR_SalesRank
        Catch ex As Exception
            MasterItem.FR_SalesRank = 0
        End Try
        
        Try
            ' With the euro prefix, 1000 becomes "€ 10", because no trailing zeros are kept.
            MasterItem.FR_Lowest_NewPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_NewPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_NewPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_NewQty = PriceItem.FR_NewQty
        Catch ex As Exception
            MasterItem.FR_NewQty = 0
        End Try
       
        Try
            MasterItem.FR_Lowest_UsedPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_UsedPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_UsedPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_UsedQty = PriceItem.FR_UsedQty
        Catch ex As Exception
            MasterItem.FR_UsedQty = 0
        End Try
       
        Try
            MasterItem.FR_Lowest_LikeNewPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_LikeNewPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_LikeNewPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_LikeNewQty = PriceItem.FR_LikeNewQty
        Catch ex As Exception
            MasterItem.FR_LikeNewQty = 0
        End Try
       
        Try
            MasterItem.FR_Lowest_VeryGoodPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_VeryGoodPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_VeryGoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_VeryGoodQty = PriceItem.FR_VeryGoodQty
        Catch ex As Exception
            MasterItem.FR_VeryGoodQty = 0
        End Try
       
        Try
            MasterItem.FR_Lowest_GoodPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_GoodPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_GoodPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_GoodQty = PriceItem.FR_GoodQty
        Catch ex As Exception
            MasterItem.FR_GoodQty = 0
        End Try
       
        Try
            MasterItem.FR_Lowest_AcceptablePrice = TempString & Convert.ToString(CDbl(PriceItem.FR_Lowest_AcceptablePrice) / 100)
        Catch ex As Exception
            MasterItem.FR_Lowest_AcceptablePrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_AcceptableQty = PriceItem.FR_AcceptableQty
        Catch ex As Exception
            MasterItem.FR_AcceptableQty = 0
        End Try
       
        Try
            MasterItem.FR_OurPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_OurPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_OurPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_ListPrice = TempString & Convert.ToString(CDbl(PriceItem.FR_ListPrice) / 100)
        Catch ex As Exception
            MasterItem.FR_ListPrice = "0.00"
        End Try
       
        Try
            MasterItem.FR_Home_Page_URL = PriceItem.FR_Home_Page_URL
        Catch ex As Exception
            MasterItem.FR_Home_Page_URL = ""
        End Try

        Try
            ' This is the last copy before the return. A failure here still reaches the same
            ' return value.
            MasterItem.FR_Large_Image_URL = PriceItem.FR_Large_Image_URL
        Catch ex As Exception
            MasterItem.FR_Large_Image_URL = ""
        End Try
        ' Always 1, even when every copy above failed, so the return value cannot tell success
        ' from failure.
        Return 1

    End Function


End Class
