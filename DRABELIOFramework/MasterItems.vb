''' <summary>
''' Holds one catalog item as a flat record. It starts with identifying codes and descriptive text,
''' then six parallel blocks of per-region figures. Each block has a sales rank, a lowest price and
''' a quantity for each of six conditions, two further prices, two URLs and a refresh value. Every
''' property is a plain get/set over a private field, with no validation, conversion or change
''' notification, so readers get back exactly what a caller assigned. No constructor is declared, so
''' a new instance starts with every String as Nothing, every number as 0 and the selection flag as
''' False, and fields may be filled in any order.
''' </summary>
Public Class MasterItems

#Region " Variables "

    ''' <summary>
    ''' Backs [Select]. As a class-level Dim it is Private, and it reads False on a new instance
    ''' until a caller sets it.
    ''' </summary>
    Dim iSelect As Boolean
    ''' <summary>
    ''' Kept as text, so a value such as "007" keeps its leading zeros. Sorting items by it compares
    ''' characters, which puts "10" before "9".
    ''' </summary>
    Dim sSNo As String
    ''' <summary>
    ''' Type and Code are stored independently. Nothing in the class keeps them consistent with each
    ''' other or with the identifier fields that follow.
    ''' </summary>
    Dim sType, sCode As String

    ''' <summary>
    ''' None of these identifiers is checked or cross-referenced, so an item may hold several of
    ''' them, exactly one, or none (all Nothing by default).
    ''' </summary>
    Dim sASIN, sISBN, sUPC As String
    Dim sSKU, sTitle, sCategory As String
    ''' <summary>
    ''' The one Integer among the descriptive fields. It reads 0 both before assignment and after an
    ''' explicit zero, so the two cases cannot be told apart.
    ''' </summary>
    Dim sNumberOfDiscs As Integer
    ''' <summary>
    ''' Both dates stay as the caller's text rather than DateTime, so no format is enforced and any
    ''' ordering or date arithmetic needs parsing first.
    ''' </summary>
    Dim sFormat, sManufacturer, sPublicationDate, sReleaseDate As String
    ''' <summary>
    ''' Dimension and ShippingWeight are strings, so any unit text stays attached to the number and
    ''' nothing here does arithmetic or unit conversion on them.
    ''' </summary>
    Dim sAuthor, sLanguage, sPublisher, sDimension, sShippingInfo, sShippingWeight, sFeatures, sDescription As String
    ''' <summary>
    ''' Link values are kept verbatim, with no check that they are absolute or well-formed URIs
    ''' before they are handed back to callers.
    ''' </summary>
    Dim sReviewPageLink, sTechDetailLink, sBabyRegistryLink, sWeddingRegistryLink, sWishListLink, sTellaFriendLink As String

    ''' <summary>
    ''' First of six identically shaped region blocks. Each holds a Decimal rank, then six
    ''' lowest-price/quantity pairs in the order New, Used, LikeNew, VeryGood, Good, Acceptable,
    ''' then five strings. Because the blocks are parallel, code for one region can be mirrored for
    ''' another by changing only the prefix.
    ''' </summary>
    Dim sUS_SalesRank As Decimal
    ''' <summary>
    ''' Prices are strings but quantities are Decimal. Comparing two prices as strings goes
    ''' character by character, so "10.00" sorts before "9.00" because '1' precedes '9'. Prices must
    ''' be parsed to a number before they are compared or added.
    ''' </summary>
    Dim sUS_Lowest_NewPrice As String
    ''' <summary>
    ''' Paired with the price above only by name. The class does not link them, so a quantity of 0
    ''' beside a non-empty price, or the reverse, can be stored.
    ''' </summary>
    Dim sUS_NewQty As Decimal
    Dim sUS_Lowest_UsedPrice As String
    Dim sUS_UsedQty As Decimal
    Dim sUS_Lowest_LikeNewPrice As String
    Dim sUS_LikeNewQty As Decimal
    Dim sUS_Lowest_VeryGoodPrice As String
    Dim sUS_VeryGoodQty As Decimal
    Dim sUS_Lowest_GoodPrice As String
    Dim sUS_GoodQty As Decimal
    Dim sUS_Lowest_AcceptablePrice As String
    Dim sUS_AcceptableQty As Decimal
    ''' <summary>
    ''' OurPrice and ListPrice are independent strings, so either may be set without the other.
    ''' Refresh is text too, so whatever form a caller writes into it comes back unchanged.
    ''' </summary>
    Dim sUS_OurPrice, sUS_ListPrice, sUS_Home_Page_URL, sUS_Large_Image_URL, sUS_Refresh As String

    ''' <summary>
    ''' Mirrors the first block field for field. A field added to one block has no counterpart in
    ''' the others unless it is added to each, together with its property.
    ''' </summary>
    Dim sUK_SalesRank As Decimal
    Dim sUK_Lowest_NewPrice As String
    Dim sUK_NewQty As Decimal
    Dim sUK_Lowest_UsedPrice As String
    Dim sUK_UsedQty As Decimal
    Dim sUK_Lowest_LikeNewPrice As String
    Dim sUK_LikeNewQty As Decimal
    Dim sUK_Lowest_VeryGoodPrice As String
    Dim sUK_VeryGoodQty As Decimal
    Dim sUK_Lowest_GoodPrice As String
    Dim sUK_GoodQty As Decimal
    Dim sUK_Lowest_AcceptablePrice As String
    Dim sUK_AcceptableQty As Decimal
    Dim sUK_OurPrice, sUK_ListPrice, sUK_Home_Page_URL, sUK_Large_Image_URL, sUK_Refresh As String

    ''' <summary>
    ''' Same 18-field shape as the blocks above. Until assigned, its Decimal fields read 0 and its
    ''' String fields read Nothing.
    ''' </summary>
    Dim sFR_SalesRank As Decimal
    Dim sFR_Lowest_NewPrice As String
    Dim sFR_NewQty As Decimal
    Dim sFR_Lowest_UsedPrice As String
    Dim sFR_UsedQty As Decimal
    Dim sFR_Lowest_LikeNewPrice As String
    Dim sFR_LikeNewQty As Decimal
    Dim sFR_Lowest_VeryGoodPrice As String
    Dim sFR_VeryGoodQty As Decimal
    Dim sFR_Lowest_GoodPrice As String
    Dim sFR_GoodQty As Decimal
    Dim sFR_Lowest_AcceptablePrice As String
    Dim sFR_AcceptableQty As Decimal
    Dim sFR_OurPrice, sFR_ListPrice, sFR_Home_Page_URL, sFR_Large_Image_URL, sFR_Refresh As String

    ''' <summary>
    ''' Same layout again. No conversion happens between blocks, so each block's prices carry
    ''' whatever text and formatting its caller supplied.
    ''' </summary>
    Dim sDE_SalesRank As Decimal
    Dim sDE_Lowest_NewPrice As String
    Dim sDE_NewQty As Decimal
    Dim sDE_Lowest_UsedPrice As String
    Dim sDE_UsedQty As Decimal
    Dim sDE_Lowest_LikeNewPrice As String
    Dim sDE_LikeNewQty As Decimal
    Dim sDE_Lowest_VeryGoodPrice As String
    Dim sDE_VeryGoodQty As Decimal
    Dim sDE_Lowest_GoodPrice As String
    Dim sDE_GoodQty As Decimal
    Dim sDE_Lowest_AcceptablePrice As String
    Dim sDE_AcceptableQty As Decimal
    Dim sDE_OurPrice, sDE_ListPrice, sDE_Home_Page_URL, sDE_Large_Image_URL, sDE_Refresh As String

    ''' <summary>
    ''' Same layout. Because prices are strings, a price written without decimal places here and one
    ''' written with them in another block are both kept exactly, with no rounding.
    ''' </summary>
    Dim sJP_SalesRank As Decimal
    Dim sJP_Lowest_NewPrice As String
    Dim sJP_NewQty As Decimal
    Dim sJP_Lowest_UsedPrice As String
    Dim sJP_UsedQty As Decimal
    Dim sJP_Lowest_LikeNewPrice As String
    Dim sJP_LikeNewQty As Decimal
    Dim sJP_Lowest_VeryGoodPrice As String
    Dim sJP_VeryGoodQty As Decimal
    Dim sJP_Lowest_GoodPrice As String
    Dim sJP_GoodQty As Decimal
    Dim sJP_Lowest_AcceptablePrice As String
    Dim sJP_AcceptableQty As Decimal
    Dim sJP_OurPrice, sJP_ListPrice, sJP_Home_Page_URL, sJP_Large_Image_URL, sJP_Refresh As String

    ''' <summary>
    ''' Last of the six blocks, in the same field order as the others.
    ''' </summary>
    Dim sCA_SalesRank As Decimal
    Dim sCA_Lowest_NewPrice As String
    Dim sCA_NewQty As Decimal
    Dim sCA_Lowest_UsedPrice As String
    Dim sCA_UsedQty As Decimal
    Dim sCA_Lowest_LikeNewPrice As String
    Dim sCA_LikeNewQty As Decimal
    Dim sCA_Lowest_VeryGoodPrice As String
    Dim sCA_VeryGoodQty As Decimal
    Dim sCA_Lowest_GoodPrice As String
    Dim sCA_GoodQty As Decimal
    Dim sCA_Lowest_AcceptablePrice As String
    Dim sCA_AcceptableQty As Decimal
    Dim sCA_OurPrice, sCA_ListPrice, sCA_Home_Page_URL, sCA_Large_Image_URL, sCA_Refresh As String

#End Region

#Region " Properties "

    ''' <summary>
    ''' The brackets escape the Visual Basic keyword Select so it can serve as a property name. The
    ''' getter and setter simply read and write iSelect.
    ''' </summary>
    Public Property [Select]() As Boolean
        Get
            Return iSelect
        End Get
        Set(ByVal value As Boolean)
            ' Any Boolean is accepted and no event is raised, so code that depends on this flag
            ' must re-read it to see a change.
            iSelect = value
        End Set
    End Property

    Public Property SNo() As String
        Get
            Return sSNo
        End Get
        Set(ByVal value As String)
            ' Nothing and the empty string are both accepted and later returned exactly as they
            ' were assigned.
            sSNo = value
        End Set
    End Property

    ''' <summary>
    ''' No list of allowed values is enforced, so any string, including Nothing, passes straight
    ''' through to the field.
    ''' </summary>
    Public Property Type() As String
        Get
            Return sType
        End Get
        Set(ByVal value As String)
            sType = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return sCode
        End Get
        Set(ByVal value As String)
            ' Overwrites any earlier code with no record of the previous value.
            sCode = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, without any length, format or checksum test.
    ''' </summary>
    Public Property ASIN() As String
        Get
            Return sASIN
        End Get
        Set(ByVal value As String)
            sASIN = value
        End Set
    End Property

    ''' <summary>
    ''' Because the value is a String, leading zeros and any hyphens are kept exactly as assigned.
    ''' </summary>
    Public Property ISBN() As String
        Get
            Return sISBN
        End Get
        Set(ByVal value As String)
            sISBN = value
        End Set
    End Property

    ''' <summary>
    ''' A String rather than a number, so a code with leading zeros comes back with them intact.
    ''' </summary>
    Public Property UPC() As String
        Get
            Return sUPC
        End Get
        Set(ByVal value As String)
            sUPC = value
        End Set
    End Property

    Public Property SKU() As String
        Get
            Return sSKU
        End Get
        Set(ByVal value As String)
            sSKU = value
        End Set
    End Property

    Public Property Title() As String
        Get
            ' Returns Nothing until assigned. VB's & operator treats Nothing as an empty string,
            ' but calling a String method such as Trim on it throws a NullReferenceException.
            Return sTitle
        End Get
        Set(ByVal value As String)
            sTitle = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return sCategory
        End Get
        Set(ByVal value As String)
            sCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Integer, negatives included. There is no range check in either accessor.
    ''' </summary>
    Public Property NumberOfDiscs() As Integer
        Get
            Return sNumberOfDiscs
        End Get
        Set(ByVal value As Integer)
            sNumberOfDiscs = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as free text, with nothing tying it to Category or Type.
    ''' </summary>
    Public Property Format() As String
        Get
            Return sFormat
        End Get
        Set(ByVal value As String)
            sFormat = value
        End Set
    End Property

    Public Property Manufacturer() As String
        Get
            Return sManufacturer
        End Get
        Set(ByVal value As String)
            sManufacturer = value
        End Set
    End Property

    ''' <summary>
    ''' Returned exactly as assigned. Callers that need a DateTime must parse it, and DateTime.Parse
    ''' on Nothing throws ArgumentNullException.
    ''' </summary>
    Public Property PublicationDate() As String
        Get
            Return sPublicationDate
        End Get
        Set(ByVal value As String)
            sPublicationDate = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of PublicationDate: neither is required, and both may hold values in different
    ''' formats.
    ''' </summary>
    Public Property ReleaseDate() As String
        Get
            Return sReleaseDate
        End Get
        Set(ByVal value As String)
            sReleaseDate = value
        End Set
    End Property

    Public Property Author() As String
        Get
            Return sAuthor
        End Get
        Set(ByVal value As String)
            sAuthor = value
        End Set
    End Property

    ''' <summary>
    ''' Free text, so no culture or language code is validated.
    ''' </summary>
    Public Property Language() As String
        Get
            Return sLanguage
        End Get
        Set(ByVal value As String)
            sLanguage = value
        End Set
    End Property

    Public Property Publisher() As String
        Get
            Return sPublisher
        End Get
        Set(ByVal value As String)
            sPublisher = value
        End Set
    End Property

    Public Property Dimension() As String
        Get
            Return sDimension
        End Get
        Set(ByVal value As String)
            sDimension = value
        End Set
    End Property

    Public Property ShippingInfo() As String
        Get
            Return sShippingInfo
        End Get
        Set(ByVal value As String)
            sShippingInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so both "1.2 pounds" and a bare number are accepted. Any weight arithmetic
    ''' needs the number parsed out first.
    ''' </summary>
    Public Property ShippingWeight() As String
        Get
            Return sShippingWeight
        End Get
        Set(ByVal value As String)
            sShippingWeight = value
        End Set
    End Property

    Public Property Features() As String
        Get
            Return sFeatures
        End Get
        Set(ByVal value As String)
            sFeatures = value
        End Set
    End Property

    ''' <summary>
    ''' Features and Description hold text of any length. Nothing here trims, truncates or reformats
    ''' it.
    ''' </summary>
    Public Property Description() As String
        Get
            Return sDescription
        End Get
        Set(ByVal value As String)
            sDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Each of the six link properties works this way: plain storage, no URI parsing, and Nothing
    ''' until set.
    ''' </summary>
    Public Property ReviewPageLink() As String
        Get
            Return sReviewPageLink
        End Get
        Set(ByVal value As String)
            sReviewPageLink = value
        End Set
    End Property

    Public Property TechDetailLink() As String
        Get
            Return sTechDetailLink
        End Get
        Set(ByVal value As String)
            sTechDetailLink = value
        End Set
    End Property

    Public Property BabyRegistryLink() As String
        Get
            Return sBabyRegistryLink
        End Get
        Set(ByVal value As String)
            sBabyRegistryLink = value
        End Set
    End Property

    Public Property WeddingRegistryLink() As String
        Get
            Return sWeddingRegistryLink
        End Get
        Set(ByVal value As String)
            sWeddingRegistryLink = value
        End Set
    End Property

    Public Property WishListLink() As String
        Get
            Return sWishListLink
        End Get
        Set(ByVal value As String)
            sWishListLink = value
        End Set
    End Property

    Public Property TellaFriendLink() As String
        Get
            Return sTellaFriendLink
        End Get
        Set(ByVal value As String)
            sTellaFriendLink = value
        End Set
    End Property

    'amazon.com (USA)

    Public Property US_SalesRank() As Decimal
        Get
            ' Returns 0 until set, so a reader cannot tell an unassigned rank from one explicitly
            ' set to 0. Decimal also admits fractional or negative values, which are stored
            ' unchanged.
            Return sUS_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sUS_SalesRank = value
        End Set
    End Property

    Public Property US_Lowest_NewPrice() As String
        Get
            ' Returns the text as stored. An empty string and Nothing are different values here,
            ' so a test for a missing price has to cover both, for example with
            ' String.IsNullOrEmpty.
            Return sUS_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_NewPrice = value
        End Set
    End Property

    ''' <summary>
    ''' A Decimal quantity rather than an Integer, so a fractional value such as 2.5 is kept
    ''' exactly. No check keeps it at or above zero.
    ''' </summary>
    Public Property US_NewQty() As Decimal
        Get
            Return sUS_NewQty
        End Get
        Set(ByVal value As Decimal)
            sUS_NewQty = value
        End Set
    End Property

    Public Property US_Lowest_UsedPrice() As String
        Get
            Return sUS_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property US_UsedQty() As Decimal
        Get
            Return sUS_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sUS_UsedQty = value
        End Set
    End Property

    Public Property US_Lowest_LikeNewPrice() As String
        Get
            Return sUS_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property US_LikeNewQty() As Decimal
        Get
            Return sUS_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sUS_LikeNewQty = value
        End Set
    End Property

    Public Property US_Lowest_VeryGoodPrice() As String
        Get
            Return sUS_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property US_VeryGoodQty() As Decimal
        Get
            Return sUS_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sUS_VeryGoodQty = value
        End Set
    End Property

    Public Property US_Lowest_GoodPrice() As String
        Get
            Return sUS_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property US_GoodQty() As Decimal
        Get
            Return sUS_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sUS_GoodQty = value
        End Set
    End Property

    ''' <summary>
    ''' The last condition pair of the block. Like the others, it has no rule that its price be
    ''' empty when its quantity is 0.
    ''' </summary>
    Public Property US_Lowest_AcceptablePrice() As String
        Get
            Return sUS_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sUS_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property US_AcceptableQty() As Decimal
        Get
            Return sUS_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sUS_AcceptableQty = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of every lowest price in the block. Nothing computes it from them or compares it
    ''' with them, so it may be higher or lower than any of them.
    ''' </summary>
    Public Property US_OurPrice() As String
        Get
            Return sUS_OurPrice
        End Get
        Set(ByVal value As String)
            sUS_OurPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Not derived from OurPrice or any other field; both hold whatever text the caller assigned.
    ''' </summary>
    Public Property US_ListPrice() As String
        Get
            Return sUS_ListPrice
        End Get
        Set(ByVal value As String)
            sUS_ListPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Each region block keeps its own URL field, so setting this one leaves the other five
    ''' regions' URLs untouched.
    ''' </summary>
    Public Property US_Home_Page_URL() As String
        Get
            Return sUS_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sUS_Home_Page_URL = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other URL fields, it is never fetched or validated by this class.
    ''' </summary>
    Public Property US_Large_Image_URL() As String
        Get
            Return sUS_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sUS_Large_Image_URL = value
        End Set
    End Property

    ''' <summary>
    ''' Text rather than a DateTime or Boolean, so any form written in is returned as-is.
    ''' </summary>
    Public Property US_Refresh() As String
        Get
            Return sUS_Refresh
        End Get
        Set(ByVal value As String)
            sUS_Refresh = value
        End Set
    End Property

    'amazon.co.uk (UK)

    Public Property UK_SalesRank() As Decimal
        Get
            ' Behaves like US_SalesRank but reads its own field, so setting one region's rank
            ' never changes another's.
            Return sUK_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sUK_SalesRank = value
        End Set
    End Property

    Public Property UK_Lowest_NewPrice() As String
        Get
            Return sUK_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_NewPrice = value
        End Set
    End Property

    Public Property UK_NewQty() As Decimal
        Get
            Return sUK_NewQty
        End Get
        Set(ByVal value As Decimal)
            sUK_NewQty = value
        End Set
    End Property

    Public Property UK_Lowest_UsedPrice() As String
        Get
            Return sUK_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property UK_UsedQty() As Decimal
        Get
            Return sUK_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sUK_UsedQty = value
        End Set
    End Property

    Public Property UK_Lowest_LikeNewPrice() As String
        Get
            Return sUK_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property UK_LikeNewQty() As Decimal
        Get
            Return sUK_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sUK_LikeNewQty = value
        End Set
    End Property

    Public Property UK_Lowest_VeryGoodPrice() As String
        Get
            Return sUK_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property UK_VeryGoodQty() As Decimal
        Get
            Return sUK_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sUK_VeryGoodQty = value
        End Set
    End Property

    Public Property UK_Lowest_GoodPrice() As String
        Get
            Return sUK_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property UK_GoodQty() As Decimal
        Get
            Return sUK_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sUK_GoodQty = value
        End Set
    End Property

    Public Property UK_Lowest_AcceptablePrice() As String
        Get
            Return sUK_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sUK_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property UK_AcceptableQty() As Decimal
        Get
            Return sUK_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sUK_AcceptableQty = value
        End Set
    End Property

    ''' <summary>
    ''' The UK value is independent of US_OurPrice even for the same item, and no currency
    ''' conversion links the two.
    ''' </summary>
    Public Property UK_OurPrice() As String
        Get
            Return sUK_OurPrice
        End Get
        Set(ByVal value As String)
            sUK_OurPrice = value
        End Set
    End Property

    Public Property UK_ListPrice() As String
        Get
            Return sUK_ListPrice
        End Get
        Set(ByVal value As String)
            sUK_ListPrice = value
        End Set
    End Property

    Public Property UK_Home_Page_URL() As String
        Get
            Return sUK_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sUK_Home_Page_URL = value
        End Set
    End Property

    Public Property UK_Large_Image_URL() As String
        Get
            Return sUK_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sUK_Large_Image_URL = value
        End Set
    End Property

    Public Property UK_Refresh() As String
        Get
            Return sUK_Refresh
        End Get
        Set(ByVal value As String)
            ' Overwrites only the UK refresh value; the other five regions keep theirs.
            sUK_Refresh = value
        End Set
    End Property

    'amazon.fr (France)

    Public Property FR_SalesRank() As Decimal
        Get
            ' Each region's rank lives in its own field. On an item filled in only for the US,
            ' this returns 0.
            Return sFR_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sFR_SalesRank = value
        End Set
    End Property

    Public Property FR_Lowest_NewPrice() As String
        Get
            Return sFR_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            ' Kept verbatim, so a comma decimal separator such as "12,50" is stored as written.
            ' Decimal.Parse with the invariant culture would read that text as 1250, so parsing
            ' needs a culture that uses commas.
            sFR_Lowest_NewPrice = value
        End Set
    End Property

    Public Property FR_NewQty() As Decimal
        Get
            Return sFR_NewQty
        End Get
        Set(ByVal value As Decimal)
            sFR_NewQty = value
        End Set
    End Property

    Public Property FR_Lowest_UsedPrice() As String
        Get
            Return sFR_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sFR_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property FR_UsedQty() As Decimal
        Get
            Return sFR_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sFR_UsedQty = value
        End Set
    End Property

    Public Property FR_Lowest_LikeNewPrice() As String
        Get
            Return sFR_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sFR_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property FR_LikeNewQty() As Decimal
        Get
            Return sFR_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sFR_LikeNewQty = value
        End Set
    End Property

    Public Property FR_Lowest_VeryGoodPrice() As String
        Get
            Return sFR_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sFR_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property FR_VeryGoodQty() As Decimal
        Get
            Return sFR_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sFR_VeryGoodQty = value
        End Set
    End Property

    Public Property FR_Lowest_GoodPrice() As String
        Get
            Return sFR_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sFR_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property FR_GoodQty() As Decimal
        Get
            Return sFR_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sFR_GoodQty = value
        End Set
    End Property

    Public Property FR_Lowest_AcceptablePrice() As String
        Get
            Return sFR_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sFR_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property FR_AcceptableQty() As Decimal
        Get
            Return sFR_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sFR_AcceptableQty = value
        End Set
    End Property

    Public Property FR_OurPrice() As String
        Get
            Return sFR_OurPrice
        End Get
        Set(ByVal value As String)
            sFR_OurPrice = value
        End Set
    End Property

    Public Property FR_ListPrice() As String
        Get
            Return sFR_ListPrice
        End Get
        Set(ByVal value As String)
            sFR_ListPrice = value
        End Set
    End Property

    Public Property FR_Home_Page_URL() As String
        Get
            Return sFR_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sFR_Home_Page_URL = value
        End Set
    End Property

    Public Property FR_Large_Image_URL() As String
        Get
            Return sFR_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sFR_Large_Image_URL = value
        End Set
    End Property

    ''' <summary>
    ''' Like every property here, it returns only what was last assigned to the FR refresh field.
    ''' </summary>
    Public Property FR_Refresh() As String
        Get
            Return sFR_Refresh
        End Get
        Set(ByVal value As String)
            sFR_Refresh = value
        End Set
    End Property

    'amazon.de (Germany)

    Public Property DE_SalesRank() As Decimal
        Get
            Return sDE_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sDE_SalesRank = value
        End Set
    End Property

    Public Property DE_Lowest_NewPrice() As String
        Get
            Return sDE_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_NewPrice = value
        End Set
    End Property

    Public Property DE_NewQty() As Decimal
        Get
            Return sDE_NewQty
        End Get
        Set(ByVal value As Decimal)
            ' No method here sums quantities across conditions. A region total has to be built by
            ' adding its six Qty properties.
            sDE_NewQty = value
        End Set
    End Property

    Public Property DE_Lowest_UsedPrice() As String
        Get
            Return sDE_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property DE_UsedQty() As Decimal
        Get
            Return sDE_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sDE_UsedQty = value
        End Set
    End Property

    Public Property DE_Lowest_LikeNewPrice() As String
        Get
            Return sDE_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property DE_LikeNewQty() As Decimal
        Get
            Return sDE_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sDE_LikeNewQty = value
        End Set
    End Property

    Public Property DE_Lowest_VeryGoodPrice() As String
        Get
            Return sDE_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property DE_VeryGoodQty() As Decimal
        Get
            Return sDE_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sDE_VeryGoodQty = value
        End Set
    End Property

    Public Property DE_Lowest_GoodPrice() As String
        Get
            Return sDE_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property DE_GoodQty() As Decimal
        Get
            Return sDE_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sDE_GoodQty = value
        End Set
    End Property

    Public Property DE_Lowest_AcceptablePrice() As String
        Get
            Return sDE_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sDE_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property DE_AcceptableQty() As Decimal
        Get
            Return sDE_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sDE_AcceptableQty = value
        End Set
    End Property

    ''' <summary>
    ''' The DE value is separate from OurPrice in every other block, so each region's price has to
    ''' be assigned on its own.
    ''' </summary>
    Public Property DE_OurPrice() As String
        Get
            Return sDE_OurPrice
        End Get
        Set(ByVal value As String)
            sDE_OurPrice = value
        End Set
    End Property

    Public Property DE_ListPrice() As String
        Get
            Return sDE_ListPrice
        End Get
        Set(ByVal value As String)
            sDE_ListPrice = value
        End Set
    End Property

    Public Property DE_Home_Page_URL() As String
        Get
            Return sDE_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sDE_Home_Page_URL = value
        End Set
    End Property

    Public Property DE_Large_Image_URL() As String
        Get
            Return sDE_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sDE_Large_Image_URL = value
        End Set
    End Property

    Public Property DE_Refresh() As String
        Get
            Return sDE_Refresh
        End Get
        Set(ByVal value As String)
            ' Overwrites only the DE refresh value.
            sDE_Refresh = value
        End Set
    End Property

    'amazon.co.jp (Japan)

    Public Property JP_SalesRank() As Decimal
        Get
            ' Same behaviour as the other rank properties: 0 until assigned, and any Decimal
            ' accepted.
            Return sJP_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sJP_SalesRank = value
        End Set
    End Property

    Public Property JP_Lowest_NewPrice() As String
        Get
            Return sJP_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_NewPrice = value
        End Set
    End Property

    ''' <summary>
    ''' As in every block, the quantity is a Decimal and fractions or negatives are accepted
    ''' unchanged.
    ''' </summary>
    Public Property JP_NewQty() As Decimal
        Get
            Return sJP_NewQty
        End Get
        Set(ByVal value As Decimal)
            sJP_NewQty = value
        End Set
    End Property

    Public Property JP_Lowest_UsedPrice() As String
        Get
            Return sJP_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property JP_UsedQty() As Decimal
        Get
            Return sJP_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sJP_UsedQty = value
        End Set
    End Property

    Public Property JP_Lowest_LikeNewPrice() As String
        Get
            Return sJP_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property JP_LikeNewQty() As Decimal
        Get
            Return sJP_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sJP_LikeNewQty = value
        End Set
    End Property

    Public Property JP_Lowest_VeryGoodPrice() As String
        Get
            Return sJP_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property JP_VeryGoodQty() As Decimal
        Get
            Return sJP_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sJP_VeryGoodQty = value
        End Set
    End Property

    Public Property JP_Lowest_GoodPrice() As String
        Get
            Return sJP_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property JP_GoodQty() As Decimal
        Get
            Return sJP_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sJP_GoodQty = value
        End Set
    End Property

    Public Property JP_Lowest_AcceptablePrice() As String
        Get
            Return sJP_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sJP_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property JP_AcceptableQty() As Decimal
        Get
            Return sJP_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sJP_AcceptableQty = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text like the other prices, so it is not comparable numerically with the lowest
    ''' prices until parsed.
    ''' </summary>
    Public Property JP_OurPrice() As String
        Get
            Return sJP_OurPrice
        End Get
        Set(ByVal value As String)
            sJP_OurPrice = value
        End Set
    End Property

    Public Property JP_ListPrice() As String
        Get
            Return sJP_ListPrice
        End Get
        Set(ByVal value As String)
            sJP_ListPrice = value
        End Set
    End Property

    Public Property JP_Home_Page_URL() As String
        Get
            Return sJP_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sJP_Home_Page_URL = value
        End Set
    End Property

    Public Property JP_Large_Image_URL() As String
        Get
            Return sJP_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sJP_Large_Image_URL = value
        End Set
    End Property

    Public Property JP_Refresh() As String
        Get
            Return sJP_Refresh
        End Get
        Set(ByVal value As String)
            ' Overwrites only the JP refresh value.
            sJP_Refresh = value
        End Set
    End Property

    'amazon.ca (Canada)

    Public Property CA_SalesRank() As Decimal
        Get
            ' Rank for the last region block; it defaults to 0 like all the others.
            Return sCA_SalesRank
        End Get
        Set(ByVal value As Decimal)
            sCA_SalesRank = value
        End Set
    End Property

    Public Property CA_Lowest_NewPrice() As String
        Get
            Return sCA_Lowest_NewPrice
        End Get
        Set(ByVal value As String)
            ' Set and returned unchanged, with no relation enforced to CA_NewQty.
            sCA_Lowest_NewPrice = value
        End Set
    End Property

    Public Property CA_NewQty() As Decimal
        Get
            Return sCA_NewQty
        End Get
        Set(ByVal value As Decimal)
            sCA_NewQty = value
        End Set
    End Property

    Public Property CA_Lowest_UsedPrice() As String
        Get
            Return sCA_Lowest_UsedPrice
        End Get
        Set(ByVal value As String)
            sCA_Lowest_UsedPrice = value
        End Set
    End Property

    Public Property CA_UsedQty() As Decimal
        Get
            Return sCA_UsedQty
        End Get
        Set(ByVal value As Decimal)
            sCA_UsedQty = value
        End Set
    End Property

    Public Property CA_Lowest_LikeNewPrice() As String
        Get
            Return sCA_Lowest_LikeNewPrice
        End Get
        Set(ByVal value As String)
            sCA_Lowest_LikeNewPrice = value
        End Set
    End Property

    Public Property CA_LikeNewQty() As Decimal
        Get
            Return sCA_LikeNewQty
        End Get
        Set(ByVal value As Decimal)
            sCA_LikeNewQty = value
        End Set
    End Property

    Public Property CA_Lowest_VeryGoodPrice() As String
        Get
            Return sCA_Lowest_VeryGoodPrice
        End Get
        Set(ByVal value As String)
            sCA_Lowest_VeryGoodPrice = value
        End Set
    End Property

    Public Property CA_VeryGoodQty() As Decimal
        Get
            Return sCA_VeryGoodQty
        End Get
        Set(ByVal value As Decimal)
            sCA_VeryGoodQty = value
        End Set
    End Property

    Public Property CA_Lowest_GoodPrice() As String
        Get
            Return sCA_Lowest_GoodPrice
        End Get
        Set(ByVal value As String)
            sCA_Lowest_GoodPrice = value
        End Set
    End Property

    Public Property CA_GoodQty() As Decimal
        Get
            Return sCA_GoodQty
        End Get
        Set(ByVal value As Decimal)
            sCA_GoodQty = value
        End Set
    End Property

    Public Property CA_Lowest_AcceptablePrice() As String
        Get
            Return sCA_Lowest_AcceptablePrice
        End Get
        Set(ByVal value As String)
            sCA_Lowest_AcceptablePrice = value
        End Set
    End Property

    Public Property CA_AcceptableQty() As Decimal
        Get
            Return sCA_AcceptableQty
        End Get
        Set(ByVal value As Decimal)
            sCA_AcceptableQty = value
        End Set
    End Property

    Public Property CA_OurPrice() As String
        Get
            Return sCA_OurPrice
        End Get
        Set(ByVal value As String)
            sCA_OurPrice = value
        End Set
    End Property

    Public Property CA_ListPrice() As String
        Get
            Return sCA_ListPrice
        End Get
        Set(ByVal value As String)
            sCA_ListPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Plain string storage; setting it leaves the CA_Large_Image_URL field untouched.
    ''' </summary>
    Public Property CA_Home_Page_URL() As String
        Get
            Return sCA_Home_Page_URL
        End Get
        Set(ByVal value As String)
            sCA_Home_Page_URL = value
        End Set
    End Property

    Public Property CA_Large_Image_URL() As String
        Get
            Return sCA_Large_Image_URL
        End Get
        Set(ByVal value As String)
            sCA_Large_Image_URL = value
        End Set
    End Property

    Public Property CA_Refresh() As String
        Get
            Return sCA_Refresh
        End Get
        Set(ByVal value As String)
            ' The final setter of the class, and like all the others it only replaces the field
            ' value.
            sCA_Refresh = value
        End Set
    End Property

#End Region

End Class
