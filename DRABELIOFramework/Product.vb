' Holds the catalog data of one item as private fields behind get/set properties, where each
' setter stores exactly what it is given, with no validation, trimming or conversion. The class is
' a data contract, so a DataContractSerializer carries only the properties tagged DataMember, each
' under its property name. CreatedDate and the six per-region detail URLs carry no tag and are
' absent after a serialize and deserialize round trip. Every value except NumberOfDiscs is a
' string, so counts, ratings and dates stay in whatever text form the producer supplied.
Imports System.Runtime.Serialization

''' <summary>
''' No member sets a Name or Order, so the serializer emits members in alphabetical order of
''' property name rather than the order declared here, and renaming a tagged property changes its
''' element name in the serialized form.
''' </summary>
<DataContract()>
Public Class Product

    ''' <summary>
    ''' Backing fields start as Nothing, so any property that was never set reads back as Nothing
    ''' rather than an empty string.
    ''' </summary>
    Private sCode As String
    Private sType As String
    Private sISBN As String
    Private sISBN13 As String
    Private sUPC As String
    Private sASIN As String
    Private sSKU As String
    Private sTitle As String
    Private sImageURL As String
    Private sDetailPageUrl As String
    ''' <summary>
    ''' Review count and average are text, so a consumer that needs numbers must parse them and
    ''' handle Nothing or non-numeric input itself.
    ''' </summary>
    Private sNumberOfReviews As String
    Private sAverageReview As String
    Private sReviewPageLink As String
    Private sTechDetailLink As String
    Private sBabyRegistryLink As String
    Private sWeddingRegistryLink As String
    Private sWishListLink As String
    Private sTellaFriendLink As String
    Private sAuthor As String
    ''' <summary>
    ''' This is the only non-string field; an unset value reads as 0, so zero cannot tell an absent
    ''' disc count from a real one.
    ''' </summary>
    Private sNumberOfDiscs As Integer
    Private sFormat As String
    Private sCategoryID As String
    Private sLanguage As String
    Private sManufacturer As String
    Private sShippingInfo As String
    Private sPublisher As String
    Private sDimension As String
    ''' <summary>
    ''' Both dates are stored as raw text with no format enforced here, so they sort and compare as
    ''' strings, not as dates.
    ''' </summary>
    Private sPublicationDate As String
    Private sReleaseDate As String
    Private sFeatures As String
    Private sDescription As String
    ''' <summary>
    ''' This field and the six regional URL fields below back properties with no DataMember tag, so
    ''' they hold values only inside the local process.
    ''' </summary>
    Private sCreatedDate As String
    Private sUS_DetailURL As String
    Private sUK_DetailURL As String
    Private sCA_DetailURL As String
    Private sFR_DetailURL As String
    Private sDE_DetailURL As String
    Private sJP_DetailURL As String

    ''' <summary>
    ''' Tagged so the serializer includes it under the element name Code; the same holds for each
    ''' tagged property that follows.
    ''' </summary>
    <DataMember()> _
    Public Property Code() As String
        Set(ByVal value As String)
            sCode = value
        End Set
        Get
            Return sCode
        End Get
    End Property

    <DataMember()> _
  Public Property Type() As String
        Set(ByVal value As String)
            sType = value
        End Set
        Get
            Return sType
        End Get
    End Property

    <DataMember()> _
    Public Property ISBN() As String
        Set(ByVal value As String)
            sISBN = value
        End Set
        Get
            Return sISBN
        End Get
    End Property

    <DataMember()> _
    Public Property ISBN13() As String
        Set(ByVal value As String)
            sISBN13 = value
        End Set
        Get
            Return sISBN13
        End Get
    End Property

    <DataMember()> _
    Public Property UPC() As String
        Set(ByVal value As String)
            sUPC = value
        End Set
        Get
            Return sUPC
        End Get
    End Property

    <DataMember()> _
    Public Property ASIN() As String
        Set(ByVal value As String)
            sASIN = value
        End Set
        Get
            Return sASIN
        End Get
    End Property

    <DataMember()> _
    Public Property SKU() As String
        Set(ByVal value As String)
            sSKU = value
        End Set
        Get
            Return sSKU
        End Get
    End Property

    <DataMember()> _
    Public Property Title() As String
        Set(ByVal value As String)
            sTitle = value
        End Set
        Get
            Return sTitle
        End Get
    End Property

    <DataMember()> _
    Public Property ImageURL() As String
        Set(ByVal value As String)
            sImageURL = value
        End Set
        Get
            Return sImageURL
        End Get
    End Property

    <DataMember()> _
    Public Property DetailPageUrl() As String
        Set(ByVal value As String)
            sDetailPageUrl = value
        End Set
        Get
            Return sDetailPageUrl
        End Get
    End Property

    ''' <summary>
    ''' Set and returned as text, so a count written with a thousands separator, for example, is
    ''' kept exactly as written.
    ''' </summary>
    <DataMember()> _
    Public Property NumberOfReviews() As String
        Set(ByVal value As String)
            sNumberOfReviews = value
        End Set
        Get
            Return sNumberOfReviews
        End Get
    End Property

    <DataMember()> _
    Public Property AverageReview() As String
        Set(ByVal value As String)
            sAverageReview = value
        End Set
        Get
            Return sAverageReview
        End Get
    End Property

    <DataMember()> _
    Public Property ReviewPageLink() As String
        Set(ByVal value As String)
            sReviewPageLink = value
        End Set
        Get
            Return sReviewPageLink
        End Get
    End Property

    <DataMember()> _
    Public Property TechDetailLink() As String
        Set(ByVal value As String)
            sTechDetailLink = value
        End Set
        Get
            Return sTechDetailLink
        End Get
    End Property

    <DataMember()> _
    Public Property BabyRegistryLink() As String
        Set(ByVal value As String)
            sBabyRegistryLink = value
        End Set
        Get
            Return sBabyRegistryLink
        End Get
    End Property

    <DataMember()> _
    Public Property WeddingRegistryLink() As String
        Set(ByVal value As String)
            sWeddingRegistryLink = value
        End Set
        Get
            Return sWeddingRegistryLink
        End Get
    End Property

    <DataMember()> _
   Public Property WishListLink() As String
        Set(ByVal value As String)
            sWishListLink = value
        End Set
        Get
            Return sWishListLink
        End Get
    End Property

    <DataMember()> _
    Public Property TellaFriendLink() As String
        Set(ByVal value As String)
            sTellaFriendLink = value
        End Set
        Get
            Return sTellaFriendLink
        End Get
    End Property

    <DataMember()> _
    Public Property Author() As String
        Set(ByVal value As String)
            sAuthor = value
        End Set
        Get
            Return sAuthor
        End Get
    End Property

    ''' <summary>
    ''' The setter accepts any Integer, including negatives; nothing here limits the range.
    ''' </summary>
    <DataMember()> _
    Public Property NumberOfDiscs() As Integer
        Set(ByVal value As Integer)
            sNumberOfDiscs = value
        End Set
        Get
            Return sNumberOfDiscs
        End Get
    End Property

    <DataMember()> _
    Public Property Format() As String
        Set(ByVal value As String)
            sFormat = value
        End Set
        Get
            Return sFormat
        End Get
    End Property

    <DataMember()> _
    Public Property CategoryID() As String
        Set(ByVal value As String)
            sCategoryID = value
        End Set
        Get
            Return sCategoryID
        End Get
    End Property

    <DataMember()> _
    Public Property Language() As String
        Set(ByVal value As String)
            sLanguage = value
        End Set
        Get
            Return sLanguage
        End Get
    End Property

    <DataMember()> _
    Public Property Manufacturer() As String
        Set(ByVal value As String)
            sManufacturer = value
        End Set
        Get
            Return sManufacturer
        End Get
    End Property

    <DataMember()> _
    Public Property ShippingInfo() As String
        Set(ByVal value As String)
            sShippingInfo = value
        End Set
        Get
            Return sShippingInfo
        End Get
    End Property

    <DataMember()> _
    Public Property Publisher() As String
        Set(ByVal value As String)
            sPublisher = value
        End Set
        Get
            Return sPublisher
        End Get
    End Property

    <DataMember()> _
    Public Property Dimension() As String
        Set(ByVal value As String)
            sDimension = value
        End Set
        Get
            Return sDimension
        End Get
    End Property

    ''' <summary>
    ''' Publication and release dates are separate tagged members, so a consumer can receive one
    ''' while the other stays Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property PublicationDate() As String
        Set(ByVal value As String)
            sPublicationDate = value
        End Set
        Get
            Return sPublicationDate
        End Get
    End Property

    <DataMember()> _
    Public Property ReleaseDate() As String
        Set(ByVal value As String)
            sReleaseDate = value
        End Set
        Get
            Return sReleaseDate
        End Get
    End Property

    <DataMember()> _
    Public Property Features() As String
        Set(ByVal value As String)
            sFeatures = value
        End Set
        Get
            Return sFeatures
        End Get
    End Property

    ''' <summary>
    ''' Description and Features can hold long text; the contract sets no length limit, so any cap
    ''' comes from the serializer or transport settings.
    ''' </summary>
    <DataMember()> _
    Public Property Description() As String
        Set(ByVal value As String)
            sDescription = value
        End Set
        Get
            Return sDescription
        End Get
    End Property

    ''' <summary>
    ''' No DataMember tag, so a Product built by the serializer has CreatedDate left as Nothing, and
    ''' code that needs it must set it after receiving the object.
    ''' </summary>
    Public Property CreatedDate() As String
        Set(ByVal value As String)
            sCreatedDate = value
        End Set
        Get
            Return sCreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Like CreatedDate, this is untagged, so the per-region detail URLs must be filled on the
    ''' receiving side; DetailPageUrl is the only detail link serialized.
    ''' </summary>
    Public Property US_DetailURL() As String
        Set(ByVal value As String)
            sUS_DetailURL = value
        End Set
        Get
            Return sUS_DetailURL
        End Get
    End Property

    ''' <summary>
    ''' Untagged regional link that reads Nothing until local code assigns it.
    ''' </summary>
    Public Property UK_DetailURL() As String
        Set(ByVal value As String)
            sUK_DetailURL = value
        End Set
        Get
            Return sUK_DetailURL
        End Get
    End Property

    ''' <summary>
    ''' Untagged as well, so it is never filled by deserialization.
    ''' </summary>
    Public Property CA_DetailURL() As String
        Set(ByVal value As String)
            sCA_DetailURL = value
        End Set
        Get
            Return sCA_DetailURL
        End Get
    End Property

    ''' <summary>
    ''' Untagged; set only by code running in the same process.
    ''' </summary>
    Public Property FR_DetailURL() As String
        Set(ByVal value As String)
            sFR_DetailURL = value
        End Set
        Get
            Return sFR_DetailURL
        End Get
    End Property

    ''' <summary>
    ''' Untagged; reads Nothing on any deserialized instance.
    ''' </summary>
    Public Property DE_DetailURL() As String
        Set(ByVal value As String)
            sDE_DetailURL = value
        End Set
        Get
            Return sDE_DetailURL
        End Get
    End Property

    ''' <summary>
    ''' Last of the untagged regional links; adding DataMember here would add it to the contract,
    ''' and both ends would then need the same class.
    ''' </summary>
    Public Property JP_DetailURL() As String
        Set(ByVal value As String)
            sJP_DetailURL = value
        End Set
        Get
            Return sJP_DetailURL
        End Get
    End Property

End Class
