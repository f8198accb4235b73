#Region " Imports "

Imports System.IO
Imports System.Xml.XPath

Imports GC.MarketplaceResearchTool.DataAccess
Imports DRABELIO.Framework
Imports DRABELIO.Framework.Utilities

#End Region

#Region " MainForm "

Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm

#Region " Constants "
#Region " Grid Columns "
#Region " UI Columns "
#Region " Select "

    ''' <summary>
    ''' Public, unlike the other column names. UpdateGridRow reads it through
    ''' MainForm.GRID_COLUMN_SELECT and uses it as the key of the cell that holds each row's ticked
    ''' state.
    ''' </summary>
    Public Const GRID_COLUMN_SELECT As String = "Select"

#End Region

#Region " Product "

    ''' <summary>
    ''' Most product column texts below equal the names of the MasterItems properties that
    ''' BindProductPrice fills, such as "ASIN", "Title" and "ShippingWeight". SNo, Type and Code
    ''' have no counterpart there.
    ''' </summary>
    Private Const GRID_COLUMN_SLNO As String = "SNo"
    Private Const GRID_COLUMN_TYPE As String = "Type"
    Private Const GRID_COLUMN_CODE As String = "Code"
    Private Const GRID_COLUMN_ASIN As String = "ASIN"
    Private Const GRID_COLUMN_ISBN As String = "ISBN"
    Private Const GRID_COLUMN_UPC As String = "UPC"
    Private Const GRID_COLUMN_SKU As String = "SKU"
    Private Const GRID_COLUMN_TITLE As String = "Title"
    Private Const GRID_COLUMN_SHIPPINGWEIGHT As String = "ShippingWeight"
    Private Const GRID_COLUMN_NUMBEROFDISCS As String = "NumberOfDiscs"
    Private Const GRID_COLUMN_FORMAT As String = "Format"
    Private Const GRID_COLUMN_MANUFACTURER As String = "Manufacturer"
    Private Const GRID_COLUMN_PUBLICATIONDATE As String = "PublicationDate"
    Private Const GRID_COLUMN_RELEASEDATE As String = "ReleaseDate"
    ''' <summary>
    ''' The constant's name is plural, but its text is "Author", the same as the MasterItem.Author
    ''' property copied in BindProductPrice.
    ''' </summary>
    Private Const GRID_COLUMN_AUTHORS As String = "Author"
    Private Const GRID_COLUMN_LANGUAGE As String = "Language"
    Private Const GRID_COLUMN_PUBLISHER As String = "Publisher"
    ''' <summary>
    ''' Its text "Dimension" matches MasterItem.Dimension rather than the constant's own name. In
    ''' the same way, GRID_COLUMN_SHIPPING on the next line maps to "ShippingInfo".
    ''' </summary>
    Private Const GRID_COLUMN_PRODDIMENSION As String = "Dimension"
    Private Const GRID_COLUMN_SHIPPING As String = "ShippingInfo"
    Private Const GRID_COLUMN_FEATURES As String = "Features"
    Private Const GRID_COLUMN_DESCRIPTION As String = "Description"
    Private Const GRID_COLUMN_TECHDETAILLINK As String = "TechDetailLink"
    Private Const GRID_COLUMN_BABYREGISTRYLINK As String = "BabyRegistryLink"
    Private Const GRID_COLUMN_WEDDINGREGISTRYLINK As String = "WeddingRegistryLink"
    Private Const GRID_COLUMN_WISHLISTLINK As String = "WishListLink"
    Private Const GRID_COLUMN_TELLAFRIENDLINK As String = "TellaFriendLink"
    Private Const GRID_COLUMN_REVIEWPAGELINK As String = "ReviewPageLink"

#End Region

#Region " Amazon Marketplace "

#Region " United States "

    ''' <summary>
    ''' Each store has eighteen column names: a sales rank, six lowest prices each with a quantity,
    ''' list and our price, two URLs and Refresh. The first seventeen texts equal the MasterItems
    ''' property names set in BindProductPrice, for example US_Lowest_NewPrice. Refresh has no such
    ''' property there.
    ''' </summary>
    Private Const GRID_COLUMN_AMAZON_US_SALESRANK As String = "US_SalesRank"
    Private Const GRID_COLUMN_AMAZON_US_LOW_NEW As String = "US_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_US_NEW_QUANTITY As String = "US_NewQty"
    Private Const GRID_COLUMN_AMAZON_US_LOW_USED As String = "US_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_US_USED_QUANTITY As String = "US_UsedQty"
    Private Const GRID_COLUMN_AMAZON_US_LOW_LIKENEW As String = "US_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_US_LIKENEW_QUANTITY As String = "US_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_US_LOW_VERYGOOD As String = "US_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_US_VERYGOOD_QUANTITY As String = "US_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_US_LOW_GOOD As String = "US_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_US_GOOD_QUANTITY As String = "US_GoodQty"
    Private Const GRID_COLUMN_AMAZON_US_LOW_ACCEPTABLE As String = "US_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_US_ACCEPTABLE_QUANTITY As String = "US_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_US_LISTPRICE As String = "US_ListPrice"
    Private Const GRID_COLUMN_AMAZON_US_OUR_PRICE As String = "US_OurPrice"
    Private Const GRID_COLUMN_AMAZON_US_HOME_PAGE As String = "US_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_US_LARGE_IMAGE As String = "US_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_US_REFRESH As String = "US_Refresh"

#End Region

#Region " United Kingdom "

    ''' <summary>
    ''' The UK, FR, DE, JP and CA regions follow the US pattern exactly and differ only in the
    ''' two-letter prefix of each text.
    ''' </summary>
    Private Const GRID_COLUMN_AMAZON_UK_SALESRANK As String = "UK_SalesRank"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_NEW As String = "UK_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_UK_NEW_QUANTITY As String = "UK_NewQty"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_USED As String = "UK_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_UK_USED_QUANTITY As String = "UK_UsedQty"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_LIKENEW As String = "UK_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_UK_LIKENEW_QUANTITY As String = "UK_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_VERYGOOD As String = "UK_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_UK_VERYGOOD_QUANTITY As String = "UK_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_GOOD As String = "UK_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_UK_GOOD_QUANTITY As String = "UK_GoodQty"
    Private Const GRID_COLUMN_AMAZON_UK_LOW_ACCEPTABLE As String = "UK_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_UK_ACCEPTABLE_QUANTITY As String = "UK_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_UK_LISTPRICE As String = "UK_ListPrice"
    Private Const GRID_COLUMN_AMAZON_UK_OUR_PRICE As String = "UK_OurPrice"
    Private Const GRID_COLUMN_AMAZON_UK_HOME_PAGE As String = "UK_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_UK_LARGE_IMAGE As String = "UK_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_UK_REFRESH As String = "UK_Refresh"

#End Region

#Region " France "

    Private Const GRID_COLUMN_AMAZON_FR_SALESRANK As String = "FR_SalesRank"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_NEW As String = "FR_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_FR_NEW_QUANTITY As String = "FR_NewQty"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_USED As String = "FR_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_FR_USED_QUANTITY As String = "FR_UsedQty"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_LIKENEW As String = "FR_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_FR_LIKENEW_QUANTITY As String = "FR_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_VERYGOOD As String = "FR_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_FR_VERYGOOD_QUANTITY As String = "FR_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_GOOD As String = "FR_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_FR_GOOD_QUANTITY As String = "FR_GoodQty"
    Private Const GRID_COLUMN_AMAZON_FR_LOW_ACCEPTABLE As String = "FR_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_FR_ACCEPTABLE_QUANTITY As String = "FR_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_FR_LISTPRICE As String = "FR_ListPrice"
    Private Const GRID_COLUMN_AMAZON_FR_OUR_PRICE As String = "FR_OurPrice"
    Private Const GRID_COLUMN_AMAZON_FR_HOME_PAGE As String = "FR_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_FR_LARGE_IMAGE As String = "FR_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_FR_REFRESH As String = "FR_Refresh"

#End Region

#Region " Germany "

    Private Const GRID_COLUMN_AMAZON_DE_SALESRANK As String = "DE_SalesRank"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_NEW As String = "DE_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_DE_NEW_QUANTITY As String = "DE_NewQty"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_USED As String = "DE_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_DE_USED_QUANTITY As String = "DE_UsedQty"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_LIKENEW As String = "DE_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_DE_LIKENEW_QUANTITY As String = "DE_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_VERYGOOD As String = "DE_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_DE_VERYGOOD_QUANTITY As String = "DE_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_GOOD As String = "DE_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_DE_GOOD_QUANTITY As String = "DE_GoodQty"
    Private Const GRID_COLUMN_AMAZON_DE_LOW_ACCEPTABLE As String = "DE_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_DE_ACCEPTABLE_QUANTITY As String = "DE_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_DE_LISTPRICE As String = "DE_ListPrice"
    Private Const GRID_COLUMN_AMAZON_DE_OUR_PRICE As String = "DE_OurPrice"
    Private Const GRID_COLUMN_AMAZON_DE_HOME_PAGE As String = "DE_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_DE_LARGE_IMAGE As String = "DE_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_DE_REFRESH As String = "DE_Refresh"

#End Region

#Region " Japan "

    Private Const GRID_COLUMN_AMAZON_JP_SALESRANK As String = "JP_SalesRank"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_NEW As String = "JP_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_JP_NEW_QUANTITY As String = "JP_NewQty"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_USED As String = "JP_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_JP_USED_QUANTITY As String = "JP_UsedQty"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_LIKENEW As String = "JP_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_JP_LIKENEW_QUANTITY As String = "JP_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_VERYGOOD As String = "JP_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_JP_VERYGOOD_QUANTITY As String = "JP_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_GOOD As String = "JP_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_JP_GOOD_QUANTITY As String = "JP_GoodQty"
    Private Const GRID_COLUMN_AMAZON_JP_LOW_ACCEPTABLE As String = "JP_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_JP_ACCEPTABLE_QUANTITY As String = "JP_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_JP_LISTPRICE As String = "JP_ListPrice"
    Private Const GRID_COLUMN_AMAZON_JP_OUR_PRICE As String = "JP_OurPrice"
    Private Const GRID_COLUMN_AMAZON_JP_HOME_PAGE As String = "JP_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_JP_LARGE_IMAGE As String = "JP_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_JP_REFRESH As String = "JP_Refresh"

#End Region

#Region " Canada "

    Private Const GRID_COLUMN_AMAZON_CA_SALESRANK As String = "CA_SalesRank"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_NEW As String = "CA_Lowest_NewPrice"
    Private Const GRID_COLUMN_AMAZON_CA_NEW_QUANTITY As String = "CA_NewQty"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_USED As String = "CA_Lowest_UsedPrice"
    Private Const GRID_COLUMN_AMAZON_CA_USED_QUANTITY As String = "CA_UsedQty"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_LIKENEW As String = "CA_Lowest_LikeNewPrice"
    Private Const GRID_COLUMN_AMAZON_CA_LIKENEW_QUANTITY As String = "CA_LikeNewQty"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_VERYGOOD As String = "CA_Lowest_VeryGoodPrice"
    Private Const GRID_COLUMN_AMAZON_CA_VERYGOOD_QUANTITY As String = "CA_VeryGoodQty"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_GOOD As String = "CA_Lowest_GoodPrice"
    Private Const GRID_COLUMN_AMAZON_CA_GOOD_QUANTITY As String = "CA_GoodQty"
    Private Const GRID_COLUMN_AMAZON_CA_LOW_ACCEPTABLE As String = "CA_Lowest_AcceptablePrice"
    Private Const GRID_COLUMN_AMAZON_CA_ACCEPTABLE_QUANTITY As String = "CA_AcceptableQty"
    Private Const GRID_COLUMN_AMAZON_CA_LISTPRICE As String = "CA_ListPrice"
    Private Const GRID_COLUMN_AMAZON_CA_OUR_PRICE As String = "CA_OurPrice"
    Private Const GRID_COLUMN_AMAZON_CA_HOME_PAGE As String = "CA_Home_Page_URL"
    Private Const GRID_COLUMN_AMAZON_CA_LARGE_IMAGE As String = "CA_Large_Image_URL"
    Private Const GRID_COLUMN_AMAZON_CA_REFRESH As String = "CA_Refresh"

#End Region

#End Region

#End Region
#End Region

#End Region

#Region " Grid Header And Colours "

    ''' <summary>
    ''' Text of the main header. The colour constants after it come in pairs, a main value and an
    ''' alternate value for each of the six stores, each written as # followed by six hexadecimal
    ''' digits.
    ''' </summary>
    Private Const GRID_HEADER_MAIN As String = "Product Details"
    Private Const US_COLOR As String = "#1F4E79"
    Private Const US_ALTERNATE_COLOR As String = "#DDEBF7"
    Private Const UK_COLOR As String = "#7B2C2C"
    Private Const UK_ALTERNATE_COLOR As String = "#F8E1E1"
    Private Const FR_COLOR As String = "#2F5597"
    Private Const FR_ALTERNATE_COLOR As String = "#E2E9F6"
    Private Const DE_COLOR As String = "#595959"
    Private Const DE_ALTERNATE_COLOR As String = "#EDEDED"
    Private Const JP_COLOR As String = "#A5372B"
    Private Const JP_ALTERNATE_COLOR As String = "#FBE5E1"
    Private Const CA_COLOR As String = "#C00000"
    Private Const CA_ALTERNATE_COLOR As String = "#FDE9E9"

#End Region

#Region " Grid Layout "

    ''' <summary>
    ''' SaveConfiguration creates this folder when it is missing, just before writing the layout
    ''' file into it.
    ''' </summary>
    Private Shared ReadOnly GRID_LAYOUT_PATH As String = Utilities.APPDATA_PATH & "\Layout"
    ''' <summary>
    ''' Full path of the file that SaveConfiguration passes to itemsGrid.SaveLayout.
    ''' </summary>
    Private Shared ReadOnly DRABELIO_GRID_LAYOUT As String = GRID_LAYOUT_PATH & "\GridLayout.xml"

#End Region

#Region " Variables "

    ''' <summary>
    ''' Best-ranked products gathered by the price batches, merged into the product details once
    ''' all batches have finished.
    ''' </summary>
    Private listBestProduct As New List(Of Proxy.ProductRequestService.Product)

    ''' <summary>
    ''' Filter flags and thresholds set in SaveConfiguration. They live only in memory and are not
    ''' written to the configuration file.
    ''' </summary>
    Private iSellerStarRating As Integer
    ''' <summary>
    ''' Set to 2 when the total-rating option is on and 0 when it is off, while iSellerStarRating
    ''' uses 1 and 0. The two therefore never hold the same non-zero value.
    ''' </summary>
    Private iSellerTotalRating As Integer
    Private iSellerStarRatingValue As Decimal
    Private iSellerTotalRatingValue As Decimal

#End Region

#Region " Methods "

#Region " Grid "

#Region " UpdateGridRow "

    ''' <summary>
    ''' Declared without a return type, so it returns Nothing. Its only effect is setting the row's
    ''' Select cell.
    ''' </summary>
    Private Function UpdateGridRow(ByVal row As Telerik.WinControls.UI.GridViewRowInfo, ByVal bCheck As Boolean)

        ' bCheck is written straight into the cell, so passing False clears the tick and passing
        ' True sets it.
        row.Cells(MainForm.GRID_COLUMN_SELECT).Value = bCheck

    End Function

#End Region

#End Region

#Region " Private "

#Region " CheckLicense "

    ''' <summary>
    ''' Returns True when the key passes both the local check and the online check, or when the user
    ''' closes registration with OK. Returns False only when the registration dialog is closed any
    ''' other way.
    ''' </summary>
    Private Function CheckLicense() As Boolean

        ' Every failure inside this block ends the application through the Catch, including a
        ' missing configuration file. The registration dialog is therefore shown only when the
        ' file loads and the key is empty or rejected.
        Try

            Dim ProdCode As String = "YOUR-PRODUCT-CODE"
            Dim RegName As String = "Example Licensee"
            ' The manager built from this name and product code does the local IsValid check, and
            ' the same object is passed to each Register dialog below.
            Dim srlnummanager As New SeriousBit.Licensing.SerialsManager(RegName, ProdCode)
            srlnummanager.PublicKey = "WTJN7YTU47USBGZPAYG25NBKEDLFSM9GP34NSDUNASCT58Q"

            ' Clearing the resolver stops the load from fetching external DTDs or entities named
            ' in the file.
            xmlDoc.XmlResolver = Nothing
            ' This reload replaces whatever the shared xmlDoc held. Edits made in memory and not
            ' yet saved by SaveConfiguration are lost here.
            xmlDoc.Load(DRABELIO.Framework.Utilities.CONFIG_PATH)
            ' Item(0) takes the first LICENSE_KEY element in document order. A key made only of
            ' spaces is not equal to "", so it goes to IsValid untrimmed.
            Dim LicenseKey As String = xmlDoc.GetElementsByTagName("LICENSE_KEY").Item(0).InnerText.ToString

            ' Or evaluates both sides, so IsValid also runs on an empty key.
            If (Not srlnummanager.IsValid(LicenseKey)) Or LicenseKey = "" Then

                Dim registerform As New Register(srlnummanager)
                ' Returning True after OK does not re-read LICENSE_KEY or repeat the online check.
                ' Whatever the dialog does with the key stays inside Register.
                If Not registerform.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Return False
                End If
            Else
                ' The online check runs only when the key is non-empty and the local check passed.
                ' An exception from the request goes to the Catch below and ends the program.
                Dim prodserv As New Proxy.WebRequests
                Dim isRegistered As Boolean = False
                ' The online check sends the key together with the server product code and this
                ' machine's name.
                isRegistered = prodserv.ValidateRegKey(LicenseKey, DRABELIO.Framework.Utilities.PRODUCTCODE_ON_LICENSESERVER, My.Computer.Name)
                ' A key that passes locally but is refused online gets the same Register dialog as
                ' a locally invalid key.
                If Not isRegistered Then
                    Dim registerform As New Register(srlnummanager)
                    If Not registerform.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            ' After logging, End terminates the whole application, so CheckLicense never returns
            ' False for a failure such as a missing LICENSE_KEY element or an unreachable licence
            ' server.
            DRABELIO.Framework.Utilities.WriteLog("There was an error validating the license information of this system. Please check your internet connection or call our support line found at http://www.support.example/contact.html.", True, True, ex)
            End
        End Try


        ' Reached after a key passes both checks, or after either dialog closes with OK.
        Return True

    End Function

#End Region

#Region " CreateConfiguration "

    ''' <summary>
    ''' Element names here must match those read in LoadConfiguration, CheckLicense and
    ''' SaveConfiguration. The defaults are empty keys and licence, with only the US marketplace
    ''' enabled.
    ''' </summary>
    Private Sub CreateConfiguration()

        ' Any failure, such as an unwritable CONFIG_PATH, is skipped silently and no file is
        ' produced.
        On Error Resume Next

        ' A new document, separate from the shared xmlDoc, so building the default file leaves the
        ' document that the other methods read and write untouched.
        Dim xmlDocumentConfiguration As New Xml.XmlDocument()

        Dim xmlElement As Xml.XmlElement

        Dim xmlChildElement As Xml.XmlElement

        ' The root name must stay Configuration, because SaveConfiguration selects nodes by the
        ' absolute path /Configuration/…. The tag-name lookups in LoadConfiguration and
        ' CheckLicense do not depend on the root name.
        xmlElement = xmlDocumentConfiguration.CreateElement("Configuration")

        xmlChildElement = xmlDocumentConfiguration.CreateElement("AMAZON_ACCESSKEY")
        xmlElement.AppendChild(xmlChildElement)
        ' Setting InnerText after AppendChild still works, because the same element object is
        ' changed in place.
        xmlChildElement.InnerText = ""

        xmlChildElement = xmlDocumentConfiguration.CreateElement("AMAZON_SECRETKEY")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = ""

        xmlChildElement = xmlDocumentConfiguration.CreateElement("AMAZON_ASSOCIATEKEY")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = ""

        xmlChildElement = xmlDocumentConfiguration.CreateElement("LICENSE_KEY")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = ""

        ' Only US starts enabled. The order of the elements here does not matter to the readers,
        ' which look them up by name.
        xmlChildElement = xmlDocumentConfiguration.CreateElement("US_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "True"

        xmlChildElement = xmlDocumentConfiguration.CreateElement("UK_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "False"

        xmlChildElement = xmlDocumentConfiguration.CreateElement("CA_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "False"

        xmlChildElement = xmlDocumentConfiguration.CreateElement("DE_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "False"

        xmlChildElement = xmlDocumentConfiguration.CreateElement("JP_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "False"

        xmlChildElement = xmlDocumentConfiguration.CreateElement("FR_CHECKBOX")
        xmlElement.AppendChild(xmlChildElement)
        xmlChildElement.InnerText = "False"


        ' The configuration element was created but never appended to the document, so its markup
        ' is parsed back in here to make it the root. Without this step the document has no root
        ' element to save.
        xmlDocumentConfiguration.LoadXml(xmlElement.OuterXml.ToString())

        ' Saving to CONFIG_PATH replaces any file already there. Calling this while a
        ' configuration exists would reset the keys, the licence and the marketplace choices to
        ' these defaults.
        xmlDocumentConfiguration.Save(DRABELIO.Framework.Utilities.CONFIG_PATH)

    End Sub

#End Region

#Region " LoadConfiguration "

    Private Sub LoadConfiguration()

        ' On any error the rest of the load is abandoned and the error is logged. Controls set
        ' before the failure keep their new values.
        Try

            ' With no file, the controls keep their current state.
            If Not File.Exists(DRABELIO.Framework.Utilities.CONFIG_PATH) Then Exit Sub
            xmlDoc.XmlResolver = Nothing
            ' Loads into the shared xmlDoc, which SaveConfiguration later edits and saves.
            ' SaveConfiguration can find its nodes only after this method or CheckLicense has
            ' loaded the file.
            xmlDoc.Load(DRABELIO.Framework.Utilities.CONFIG_PATH)

            ' The keys are shown only when all three are non-empty; a partial set leaves the text
            ' boxes as they were. The test uses the untrimmed text, so whitespace alone counts as
            ' a value.
            If xmlDoc.GetElementsByTagName("AMAZON_ACCESSKEY").Item(0).InnerText.ToString() <> "" And xmlDoc.GetElementsByTagName("AMAZON_SECRETKEY").Item(0).InnerText.ToString() <> "" And xmlDoc.GetElementsByTagName("AMAZON_ASSOCIATEKEY").Item(0).InnerText.ToString() <> "" Then

                ' The trim applies only to the shown text. The file keeps any surrounding
                ' whitespace until SaveConfiguration writes the trimmed text back.
                Me.rtxtAccessKey.Text = xmlDoc.GetElementsByTagName("AMAZON_ACCESSKEY").Item(0).InnerText.ToString().Trim()
                Me.rtxtSecretKey.Text = xmlDoc.GetElementsByTagName("AMAZON_SECRETKEY").Item(0).InnerText.ToString().Trim()
                Me.rtxtAssociateKey.Text = xmlDoc.GetElementsByTagName("AMAZON_ASSOCIATEKEY").Item(0).InnerText.ToString().Trim()
            End If

            ' CBool accepts the "True" and "False" text written by CreateConfiguration and
            ' SaveConfiguration. Other text raises an error, which skips the remaining checkboxes.
            Me.chkAmazonUS.Checked = CBool(xmlDoc.GetElementsByTagName("US_CHECKBOX").Item(0).InnerText)

            ' A missing element makes Item(0) return Nothing, and reading InnerText then throws. A
            ' file lacking CA_CHECKBOX, for example, still sets US and UK but leaves CA, JP, FR
            ' and DE as they were.
            Me.chkAmazonUK.Checked = CBool(xmlDoc.GetElementsByTagName("UK_CHECKBOX").Item(0).InnerText)
            Me.chkAmazonCA.Checked = CBool(xmlDoc.GetElementsByTagName("CA_CHECKBOX").Item(0).InnerText)
            Me.chkAmazonJP.Checked = CBool(xmlDoc.GetElementsByTagName("JP_CHECKBOX").Item(0).InnerText)
            Me.chkAmazonFR.Checked = CBool(xmlDoc.GetElementsByTagName("FR_CHECKBOX").Item(0).InnerText)
            Me.chkAmazonDE.Checked = CBool(xmlDoc.GetElementsByTagName("DE_CHECKBOX").Item(0).InnerText)

        Catch ex As Exception
            DRABELIO.Framework.Utilities.WriteLog("Error on Load config file", True, True, ex)
        End Try

    End Sub

#End Region

#Region " SaveConfiguration "

    Private Sub SaveConfiguration()

        ' Each node update stands on its own: a missing element leaves node as Nothing and that
        ' write is skipped. The file is saved before the rating values are parsed, so non-numeric
        ' rating text cannot stop the save.
        On Error Resume Next

        Dim node As Xml.XmlNode

        ' The path starts at the document root. If xmlDoc has not been loaded, or its root is not
        ' Configuration, each lookup returns Nothing and each write is skipped.
        node = xmlDoc.SelectSingleNode("/Configuration/AMAZON_ACCESSKEY")
        ' The text is saved as typed, including any surrounding whitespace. LoadConfiguration
        ' trims it when reading it back.
        node.InnerText = Me.rtxtAccessKey.Text.ToString()

        node = xmlDoc.SelectSingleNode("/Configuration/AMAZON_SECRETKEY")
        node.InnerText = Me.rtxtSecretKey.Text.ToString()

        node = xmlDoc.SelectSingleNode("/Configuration/AMAZON_ASSOCIATEKEY")
        node.InnerText = Me.rtxtAssociateKey.Text.ToString()

        node = xmlDoc.SelectSingleNode("/Configuration/US_CHECKBOX")
        ' Boolean.ToString yields "True" or "False", the same text that CBool reads back in
        ' LoadConfiguration.
        node.InnerText = Me.chkAmazonUS.Checked.ToString


        node = xmlDoc.SelectSingleNode("/Configuration/UK_CHECKBOX")
        node.InnerText = Me.chkAmazonUK.Checked.ToString

        node = xmlDoc.SelectSingleNode("/Configuration/JP_CHECKBOX")
        node.InnerText = Me.chkAmazonJP.Checked.ToString

        node = xmlDoc.SelectSingleNode("/Configuration/CA_CHECKBOX")
        node.InnerText = Me.chkAmazonCA.Checked.ToString

        node = xmlDoc.SelectSingleNode("/Configuration/FR_CHECKBOX")
        node.InnerText = Me.chkAmazonFR.Checked.ToString

        node = xmlDoc.SelectSingleNode("/Configuration/DE_CHECKBOX")
        node.InnerText = Me.chkAmazonDE.Checked.ToString

        ' Saves the whole shared document, including the LICENSE_KEY element as it currently
        ' stands in memory.
        xmlDoc.Save(DRABELIO.Framework.Utilities.CONFIG_PATH)

        ' The four branches cover every combination, so both fields are always set. 1 marks star
        ' rating on, 2 marks total rating on, and 0 means off; for example, only total checked
        ' gives 0 and 2.
        If Me.chkStarRating.Checked = True And Me.chkTotalRating.Checked = True Then
            Me.iSellerStarRating = 1
            Me.iSellerTotalRating = 2
        ElseIf Me.chkStarRating.Checked = True And Me.chkTotalRating.Checked = False Then
            Me.iSellerStarRating = 1
            Me.iSellerTotalRating = 0
        ElseIf Me.chkStarRating.Checked = False And Me.chkTotalRating.Checked = True Then
            Me.iSellerStarRating = 0
            Me.iSellerTotalRating = 2
        ElseIf Me.chkStarRating.Checked = False And Me.chkTotalRating.Checked = False Then
            Me.iSellerStarRating = 0
            Me.iSellerTotalRating = 0
        End If

        ' CDec parses with the current culture. Empty or non-numeric text raises an error that is
        ' skipped, so the previous threshold stays in place.
        Me.iSellerStarRatingValue = CDec(Trim(Me.rtxtStarRating.Text))
        ' This line runs even when the star-rating parse above failed, so each threshold is
        ' updated or kept on its own.
        Me.iSellerTotalRatingValue = CDec(Trim(Me.rtxtTotalRating.Text))

        ' Save grid layout, if it does not exist create it
        If Not Directory.Exists(GRID_LAYOUT_PATH) Then
            ' CreateDirectory also builds any missing parent folders of GRID_LAYOUT_PATH.
            IO.Directory.CreateDirectory(GRID_LAYOUT_PATH)
        End If

        ' Under On Error Resume Next, an error from SaveLayout is skipped and not reported.
        itemsGrid.SaveLayout(DRABELIO_GRID_LAYOUT)

    End Sub
#End Region

#End Region
#End Region

#Region " Variable "
    ''' <summary>
    ''' LoadConfiguration fills these ribbon elements and SaveConfiguration reads them back.
    ''' WithEvents lets handlers attach to them with Handles clauses.
    ''' </summary>
    Friend WithEvents rtxtAccessKey As Telerik.WinControls.UI.RadTextBoxElement
    Friend WithEvents rtxtSecretKey As Telerik.WinControls.UI.RadTextBoxElement
    Friend WithEvents rtxtAssociateKey As Telerik.WinControls.UI.RadTextBoxElement
    Friend WithEvents chkAmazonUS As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkAmazonUK As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkAmazonCA As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkAmazonDE As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkAmazonFR As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkAmazonJP As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkStarRating As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents chkTotalRating As Telerik.WinControls.UI.RadCheckBoxElement
    ''' <summary>
    ''' These masked edit elements hold the rating thresholds. SaveConfiguration trims their Text
    ''' and passes it to CDec.
    ''' </summary>
    Friend WithEvents rtxtTotalRating As Telerik.WinControls.UI.RadMaskedEditBoxElement
    Friend WithEvents rtxtStarRating As Telerik.WinControls.UI.RadMaskedEditBoxElement
#End Region

End Class

#End Region
