' Fetches product and price data for the form's master item list in batches and shows the results
' in the grid. MainProcess splits listMasterItems into batches of 20 and passes each batch to the
' bgProduct and bgPrice background workers, waiting for both to go idle before starting the next
' batch. The service-call helpers build request objects from the key text boxes, seller rating
' fields and country checkboxes. Best products collected in the shared listBestProduct across all
' batches are merged into listProductDetails once at the end, and then the grid is bound. Smaller
' helpers toggle per-country columns, export the grid to .xls and pull a shipping weight out of a
' product page.
Imports System.Threading
Imports DRABELIO.Framework.Utilities
Imports DRABELIO.Framework.UnitOfWork
Imports DRABELIO.Framework.MRTWCFService
Imports DRABELIO.Framework.Repositories
Imports DRABELIO.Framework
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports Proxy.ProductRequestService
Imports Telerik.WinControls.UI
Imports GC.MarketplaceResearchTool.MarketplaceHistoryAPI

Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm

#Region "Methods"

#Region "Get Product Detail"
    'Synch Product'
    Private Function GetBaseProductDetails(ProductItems As List(Of MasterItems)) As List(Of Proxy.ProductRequestService.Product)

        ' With this error mode a failing statement is skipped and execution continues, so if the
        ' service call throws, AddRange never runs and the caller gets the empty list created
        ' below.
        On Error Resume Next

        Dim products As New List(Of Proxy.ProductRequestService.Product)

        ' This is only a declaration; the instance is created after the parameters are filled, and
        ' the keys are then set on it before the request is invoked.
        Dim oProduct As Products.ProductsDetails
        Dim paras As New Products.ProductsDetails.ProductRequestParameters
        Dim strUser As String = "Admin"
        Dim strPass As String = "YOUR_SERVICE_PASSWORD"


        'set parameters
        paras.UserName = strUser
        paras.Password = strPass
        ' The whole batch goes out as the product code list, so one service call covers up to 20
        ' items when called with MainProcess-sized batches.
        paras.ListProductCodes = ProductItems
        oProduct = New Products.ProductsDetails

        'set keys
        With oProduct
            ' Keys are read from the ribbon text boxes each time this runs, so edits take effect
            ' on the next request without restarting.
            .sAmazonAccessKey = rtxtAccessKey.Text
            .sAmazonAssociateKey = rtxtAssociateKey.Text
            .sAmazonSecretKey = rtxtSecretKey.Text
        End With

        'invoke webservice
        products.AddRange(oProduct.ProductRequest(paras))

        ' The result is a new list, so callers can add to it or merge it without touching the
        ' service's own returned collection.
        Return products

    End Function

#End Region

#Region "Async Main Process"
    ''' <summary>
    ''' Runs the whole lookup: fixed batches first, then the leftover batch, then the best-product
    ''' merge, then the grid bind. The order matters because the merge reads listBestProduct, which
    ''' the price requests fill during the batches.
    ''' </summary>
    Private Sub MainProcess()
        On Error Resume Next
        Dim iLoop As Integer = 0
        ' The / operator gives a Double and Int truncates it. For example, 45 items give Int(2.25)
        ' = 2 full batches and a remainder of 5. With 40 items there are 2 batches and no
        ' remainder, and with 0 items both loops are skipped and the method goes straight to the
        ' merge.
        Dim iTotalLoop As Integer = Int(listMasterItems.Count / 20)
        Dim iRemainder As Integer = listMasterItems.Count Mod 20

        For iLoop = 0 To iTotalLoop - 1
            Dim listItems As New List(Of MasterItems)
            ' For iLoop = 1 this takes items 20 through 39; a new list per batch keeps each
            ' worker's argument separate from the next batch.
            listItems.AddRange(listMasterItems.Skip(iLoop * 20).Take(20).ToList)

            ' Both workers receive the same batch list instance, and DoEvents lets queued window
            ' messages run between the two starts.
            bgProduct.RunWorkerAsync(listItems)
            System.Windows.Forms.Application.DoEvents()
            bgPrice.RunWorkerAsync(listItems)
            System.Windows.Forms.Application.DoEvents()
            ' RunWorkerAsync raises an exception on a worker that is still busy, so both workers
            ' must be idle before the next batch starts. The loop polls once a second until both
            ' report not busy.
            Do While bgProduct.IsBusy = True Or bgPrice.IsBusy = True
                Thread.Sleep(1000)
            Loop
        Next

        'if got remainder number, call again
        If iRemainder > 0 Then
            Dim listItems As New List(Of MasterItems)
            ' Skip without Take returns everything past the full batches. With 45 items this is
            ' Skip(40), which leaves the last 5.
            listItems.AddRange(listMasterItems.Skip(iTotalLoop * 20).ToList)

            bgProduct.RunWorkerAsync(listItems)
            System.Windows.Forms.Application.DoEvents()
            bgPrice.RunWorkerAsync(listItems)
            System.Windows.Forms.Application.DoEvents()
            Do While bgProduct.IsBusy = True Or bgPrice.IsBusy = True
                Thread.Sleep(1000)
            Loop
        End If

        'if got best list, remove that from product detail and try to add best extra product details 
        For Each product As Proxy.ProductRequestService.Product In listBestProduct
            ' An entry with no code is skipped; later best products are still applied.
            If product.Code Is Nothing Then Continue For
            ' Each best product replaces every detail entry with the same code, so duplicates
            ' already in listProductDetails are all dropped before the single best entry is
            ' appended.
            Dim sBestCode As String = product.Code
            ' The loop walks backwards so that RemoveAt does not shift the entries that have not
            ' yet been checked. A forward loop would skip the element that follows each removal.
            For iDetail As Integer = listProductDetails.Count - 1 To 0 Step -1
                If listProductDetails(iDetail).Code = sBestCode Then listProductDetails.RemoveAt(iDetail)
            Next
            ' The best product is appended at the end rather than at the removed position, so the
            ' grid order can differ from the original detail order.
            listProductDetails.Add(product)
        Next

        ' Clearing here stops best products from one run being merged again in the next run,
        ' because GetPriceDetails only ever appends to this list.
        listBestProduct.Clear()
        'begin bind
        BindDataToGrid()

    End Sub

#End Region


#Region "Get Price detail using threading"
    ''' <summary>
    ''' Runs one price request for a batch and returns the priced items. If anything throws, the
    ''' error is logged and an empty list comes back; best products found along the way are appended
    ''' to the form-level listBestProduct for MainProcess to merge later.
    ''' </summary>
    Private Function GetPriceDetails(ListItems As List(Of MasterItems)) As List(Of MasterItems)


        ' Initialised up front so that the catch path returns an empty list rather than Nothing.
        Dim listMasterItemsProduct As New List(Of MasterItems)
        Try

            Dim oPrice As New Price.PriceDetails()

            With oPrice
                .ListProductCodes = ListItems

                ' The seller rating settings come from form fields, so every batch in a run uses
                ' the same filter values.
                .SellerStarRating = iSellerStarRating
                .SellerTotalRating = iSellerTotalRating

                .SellerStarRatingValue = iSellerStarRatingValue
                .SellerTotalRatingValue = iSellerTotalRatingValue

                .AmazonAccessKey = rtxtAccessKey.Text
                .AmazonAssociateKey = rtxtAssociateKey.Text
                .AmazonSecretKey = rtxtSecretKey.Text

                ' Each checkbox turns one marketplace on or off for this request. These are the
                ' same flags ShowColumnsBasedOnCountry uses to decide which grid columns are
                ' visible.
                .GetAmazonUS = chkAmazonUS.Checked
                .GetAmazonUK = chkAmazonUK.Checked
                .GetAmazonFR = chkAmazonFR.Checked
                .GetAmazonDE = chkAmazonDE.Checked
                .GetAmazonJP = chkAmazonJP.Checked
                .GetAmazonCA = chkAmazonCA.Checked
            End With

            listMasterItemsProduct = oPrice.PriceRequest

            ' AddRange appends to the shared list without checking duplicates. A code that appears
            ' in several batches is handled by the remove-then-add merge in MainProcess.
            If oPrice.ListBestProduct.Count > 0 Then
                listBestProduct.AddRange(oPrice.ListBestProduct)
            End If



            ' StopWaiting is reached only when the request succeeds, because an exception jumps
            ' straight to the catch block and skips this line.
            radWaitng.StopWaiting()
        Catch ex As Exception
            Call Utilities.WriteLog("Error get price details. Error returned was ", False, False, ex)
        End Try

        Return listMasterItemsProduct
    End Function
#End Region

    ''' <summary>
    ''' Export the grid to excell format
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ExportToExcel(ByVal FileName As String, _
                                   ByVal ExcelExporter As Telerik.WinControls.UI.Export.ExportToExcelML) As String
        ' Returns the chosen path after a successful export, or Nothing both when the user cancels
        ' and when the export throws. Callers therefore cannot tell a cancel from a failure by the
        ' return value alone.
        Try
            Dim sfd As New SaveFileDialog()
            sfd.AddExtension = True

            sfd.CheckPathExists = True
            ' With AddExtension on, a file name typed without an extension gets .xls added.
            sfd.DefaultExt = "xls"
            sfd.Filter = "Excel files *.xls|*.xls"
            sfd.FileName = FileName
            If (sfd.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
                Return Nothing
            End If
            Dim sExportPath As String = sfd.FileName
            ' ExportVisualSettings carries the grid's formatting into the file, and FileExtension
            ' matches the dialog's default extension.
            ExcelExporter.ExportVisualSettings = True
            ExcelExporter.FileExtension = "xls"
            ExcelExporter.RunExport(sExportPath)
            sfd = Nothing
            Return sExportPath
        Catch ex As Exception
            Call Utilities.WriteLog("Error while exporting to excel", True, True, ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Based on the country checkbox. hide the columns if required
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowColumnsBasedOnCountry()
        ' Each of the six country checkboxes drives the same 18 columns for its marketplace. All
        ' assignments share one Try block, so a column lookup that throws stops every assignment
        ' after it, including those for later countries.
        Try
            'us
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_SALESRANK).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_NEW).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_NEW_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_USED).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_USED_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_LIKENEW).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LIKENEW_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_VERYGOOD).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_VERYGOOD_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_GOOD).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_GOOD_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_ACCEPTABLE).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LISTPRICE).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_OUR_PRICE).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_HOME_PAGE).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LARGE_IMAGE).IsVisible = chkAmazonUS.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_US_REFRESH).IsVisible = chkAmazonUS.Checked

            'uk
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_SALESRANK).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_NEW).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_NEW_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_USED).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_USED_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_LIKENEW).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LIKENEW_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_VERYGOOD).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_VERYGOOD_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_GOOD).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_GOOD_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_ACCEPTABLE).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_OUR_PRICE).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LISTPRICE).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_HOME_PAGE).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LARGE_IMAGE).IsVisible = chkAmazonUK.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_REFRESH).IsVisible = chkAmazonUK.Checked

            'fr
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_SALESRANK).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_NEW).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_NEW_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_USED).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_USED_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_LIKENEW).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LIKENEW_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_VERYGOOD).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_VERYGOOD_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_GOOD).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_GOOD_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_ACCEPTABLE).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_OUR_PRICE).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LISTPRICE).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_HOME_PAGE).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LARGE_IMAGE).IsVisible = chkAmazonFR.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_REFRESH).IsVisible = chkAmazonFR.Checked

            'de
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_SALESRANK).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_NEW).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_NEW_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_USED).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_USED_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_LIKENEW).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LIKENEW_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_VERYGOOD).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_VERYGOOD_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_GOOD).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_GOOD_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_ACCEPTABLE).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_OUR_PRICE).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LISTPRICE).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_HOME_PAGE).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LARGE_IMAGE).IsVisible = chkAmazonDE.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_REFRESH).IsVisible = chkAmazonDE.Checked


            'jp
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_SALESRANK).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_NEW).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_NEW_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_USED).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_USED_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_LIKENEW).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LIKENEW_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_VERYGOOD).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_VERYGOOD_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_GOOD).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_GOOD_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_ACCEPTABLE).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_OUR_PRICE).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LISTPRICE).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_HOME_PAGE).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LARGE_IMAGE).IsVisible = chkAmazonJP.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_REFRESH).IsVisible = chkAmazonJP.Checked


            'ca
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_SALESRANK).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_NEW).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_NEW_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_USED).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_USED_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_LIKENEW).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LIKENEW_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_VERYGOOD).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_VERYGOOD_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_GOOD).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_GOOD_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_ACCEPTABLE).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_ACCEPTABLE_QUANTITY).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_OUR_PRICE).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LISTPRICE).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_HOME_PAGE).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LARGE_IMAGE).IsVisible = chkAmazonCA.Checked
            itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_REFRESH).IsVisible = chkAmazonCA.Checked

        Catch ex As Exception
            Call Utilities.WriteLog("Error while hiding columns ", False, False, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the page and returns the text between the "Shipping Weight:" label and the next
    ''' "ounces". Any failure returns Nothing, including a failed download or a page without the
    ''' label or unit.
    ''' </summary>
    Private Function GetShippingWeight(ByVal HomePageURL As String) As String
        Try
            Dim iStartIndex As Integer
            Dim iEndIndex As Integer

            ' The download is synchronous; the DoEvents calls run pending window messages just
            ' before and just after it, but not while it waits.
            Dim download As Net.WebClient = New Net.WebClient()
            Dim currentPageContents As String

            System.Windows.Forms.Application.DoEvents()
            currentPageContents = download.DownloadString(HomePageURL)
            System.Windows.Forms.Application.DoEvents()
            ' When the label is missing IndexOf returns -1, and passing -1 as the start index to
            ' the next IndexOf throws, which lands in the catch and yields Nothing.
            iStartIndex = currentPageContents.IndexOf("Shipping Weight:")
            iEndIndex = currentPageContents.IndexOf("ounces", iStartIndex)
            ' The label is 16 characters long, so the offset of 21 also skips 5 characters after
            ' it. For example, with the label at 100 and "ounces" at 130, the result starts at
            ' index 121 and has length 130 - 100 - 21 = 9.
            Return currentPageContents.Substring(iStartIndex + 21, iEndIndex - iStartIndex - 21)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function


#End Region

End Class
