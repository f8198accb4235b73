Imports System.IO
Imports Proxy.ProductRequestService
Imports DRABELIO.Framework
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Xml.Linq
Imports Telerik.WinControls

Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm

#Region " Events "

    ''' <summary>
    ''' Prepares the folder and configuration, checks the licence, then shows the saved settings,
    ''' the grid columns and, when the licensing service names one, the download of a newer version.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs)

        If Not Directory.Exists(Utilities.APPDATA_PATH) Then Directory.CreateDirectory(Utilities.APPDATA_PATH)
        If Not File.Exists(Utilities.CONFIG_PATH) Then CreateConfiguration()
        If Not CheckLicense() Then End

        listMasterItems = New List(Of MasterItems)
        itemsGrid.DataSource = listMasterItems
        LoadConfiguration()
        InitializeGrid()
        ShowColumnsBasedOnCountry()

        Try
            Dim sDownloadUrl As String = New Proxy.WebRequests().CheckAppVersion(Utilities.PRODUCTCODE_ON_LICENSESERVER, My.Application.Info.Version.ToString, Utilities.xmlDoc.SelectSingleNode("/Configuration/LICENSE_KEY").InnerText)
            If sDownloadUrl <> "" Then
                llblDownload.Tag = sDownloadUrl
                llblDownload.Visible = True
            End If
        Catch ex As Exception
            Utilities.WriteLog("Error while checking for a newer version. Error returned was ", False, False, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Imports a text file of codes, typed by the selected radio button, and shows them in the grid.
    ''' </summary>
    Private Sub rbtnImport_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "Text files (*.txt)|*.txt"
        If ofd.ShowDialog() <> DialogResult.OK Then Return
        ImportTextFile(ofd.FileName)
        itemsGrid.DataSource = listMasterItems
    End Sub

    ''' <summary>
    ''' Ticks (Check all) or clears (Uncheck all) the Select cell of every row.
    ''' </summary>
    Private Sub CheckAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        For Each row As Telerik.WinControls.UI.GridViewRowInfo In itemsGrid.Rows
            UpdateGridRow(row, sender Is rbtnCheckAll)
        Next
    End Sub

    ''' <summary>
    ''' Exports the grid to an Excel file; the Select column is shown again afterwards.
    ''' </summary>
    Private Sub rbtnExport_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim exporter As New Telerik.WinControls.UI.Export.ExportToExcelML(itemsGrid)
        AddHandler exporter.ExcelCellFormatting, AddressOf ExcelExporter_ExcelCellFormatting
        ExportToExcel("MarketplaceResearch", exporter)
        itemsGrid.Columns(GRID_COLUMN_SELECT).IsVisible = True
    End Sub

    ''' <summary>
    ''' Saves the settings and gets the product and price details of every item on a thread of its
    ''' own, since MainProcess waits on the background workers.
    ''' </summary>
    Private Sub rbtnGetData_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveConfiguration()
        listProductDetails = New List(Of Proxy.ProductRequestService.Product)
        listPriceDetails = New List(Of MasterItems)
        lblPleaseWait.Text = " Please wait while downloading data ..."
        radWaitng.StartWaiting()
        Dim mainThread As New System.Threading.Thread(Sub()
                                                          MainProcess()
                                                          Me.Invoke(Sub()
                                                                        radWaitng.StopWaiting()
                                                                        lblPleaseWait.Text = "Process completed successfully"
                                                                    End Sub)
                                                      End Sub)
        mainThread.IsBackground = True
        mainThread.Start()
    End Sub

    Private Sub bgPrice_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        listPriceDetails.AddRange(GetPriceDetails(DirectCast(e.Argument, List(Of MasterItems))))
        Application.DoEvents()
    End Sub

    Private Sub bgProduct_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        listProductDetails.AddRange(GetBaseProductDetails(DirectCast(e.Argument, List(Of MasterItems))))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' This method is used to close the application on menu exit click.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdbtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        End
    End Sub

    'sample file

    Private Sub rbtnSampleFile_Click(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        Process.Start(Application.StartupPath + "//asinsample.txt")
    End Sub

    ''' <summary>
    ''' Handles the event when selected seller ranking is lost focus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SellerRanking_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

        If (rtxtStarRating.Value <> "0" And rtxtStarRating.Value <> "") Or (rtxtTotalRating.Text <> "0" And rtxtTotalRating.Value <> "") Then
            SaveConfiguration()
        End If

    End Sub

    ''' <summary>
    ''' Handles the event when filter is checked or unchecked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkStarRating_IsCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        SaveConfiguration()

    End Sub

    ''' <summary>
    ''' This method is used to start the process of creating amazon key
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtnCreateAmazonKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Process.Start("http://www.researchtools.example/how-to-create-amazon-key")

    End Sub

    ''' <summary>
    ''' Listens to the radio checbox changed event and shows the respective columns based on the selection
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Sub CheckedChanged(ByVal sender As System.Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs)


        ShowColumnsBasedOnCountry()
    End Sub


    ''' <summary>
    ''' This method is used to show and hide Shipping Weight column with respect to the ShippingWeight checkbox value change.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkShippingWeight_IsCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If chkShippingWeight.Checked = True Then
            itemsGrid.Columns(GRID_COLUMN_SHIPPINGWEIGHT).IsVisible = True
        Else
            itemsGrid.Columns(GRID_COLUMN_SHIPPINGWEIGHT).IsVisible = False
        End If
    End Sub

    ''' <summary>
    ''' This method is used to download file when clicked download link
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub llblDownload_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim strPath As String = Path.GetTempPath + "Installer.msi"
        Try
            My.Computer.Network.DownloadFile(llblDownload.Tag, strPath, "", "", False, 10000, True)

        Catch ex As Exception
            Utilities.WriteLog("Error while downloading the installer. Error returned was ", True, True, ex)
            Return
        End Try
        Process.Start(strPath)
    End Sub


    ''' <summary>
    ''' Handles the events when row is selected in the grid view
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub itemsGrid_CellClick(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs)

        Try
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        Select Case e.Column.Name
            Case GRID_COLUMN_TECHDETAILLINK, GRID_COLUMN_BABYREGISTRYLINK, GRID_COLUMN_WEDDINGREGISTRYLINK, GRID_COLUMN_WISHLISTLINK, GRID_COLUMN_TELLAFRIENDLINK, GRID_COLUMN_REVIEWPAGELINK, GRID_COLUMN_AMAZON_US_HOME_PAGE, GRID_COLUMN_AMAZON_US_LARGE_IMAGE, GRID_COLUMN_AMAZON_UK_HOME_PAGE, GRID_COLUMN_AMAZON_UK_LARGE_IMAGE, GRID_COLUMN_AMAZON_FR_HOME_PAGE, GRID_COLUMN_AMAZON_FR_LARGE_IMAGE, GRID_COLUMN_AMAZON_DE_HOME_PAGE, GRID_COLUMN_AMAZON_DE_LARGE_IMAGE, GRID_COLUMN_AMAZON_JP_HOME_PAGE, GRID_COLUMN_AMAZON_JP_LARGE_IMAGE, GRID_COLUMN_AMAZON_CA_HOME_PAGE, GRID_COLUMN_AMAZON_CA_LARGE_IMAGE
                Process.Start(e.Row.Cells(e.Column.Name).Value.ToString, True)

            Case GRID_COLUMN_AMAZON_US_REFRESH, GRID_COLUMN_AMAZON_UK_REFRESH, GRID_COLUMN_AMAZON_FR_REFRESH, GRID_COLUMN_AMAZON_DE_REFRESH, GRID_COLUMN_AMAZON_JP_REFRESH, GRID_COLUMN_AMAZON_CA_REFRESH

                lblPleaseWait.Text = " Please wait while downloading data ..."

                'Added code for the refresh price

                Dim objMasterItems As New List(Of MasterItems)
                Dim priceDetails As New List(Of MasterItems)
                Dim singleItem As New MasterItems
                Dim _RefreshgridItem As XElement

                singleItem.Type = listMasterItems(itemsGrid.CurrentRow.Index).Type
                singleItem.Code = listMasterItems(itemsGrid.CurrentRow.Index).Code

                objMasterItems.Add(singleItem)
                priceDetails = GetPriceDetails(objMasterItems)


                _RefreshgridItem = New XElement("RootGridItem", From a In listMasterItems _
                                                 Join b In listProductDetails On a.Code Equals b.Code _
                                                 Join c In priceDetails On a.Code Equals c.Code _
                                                 Select <GridItem>
                                                            <%= BindProductPrice(b, a, c) %>
                                                        </GridItem>)
                itemsGrid.DataSource = listMasterItems

                lblPleaseWait.Text = "Process completed successfully"

        End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Each grid image is loaded from its file once and shared by every cell that shows it.
    ''' </summary>
    Private gridImages As New Dictionary(Of String, Image)

    Private Function GridImage(ByVal ImagePath As String) As Image
        If Not gridImages.ContainsKey(ImagePath) Then gridImages.Add(ImagePath, Image.FromFile(ImagePath))
        Return gridImages(ImagePath)
    End Function

    ''' <summary>
    ''' This method is used to format the grid cells
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub itemsGrid_CellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs)

        On Error Resume Next

        Select Case e.Column.Name
            Case GRID_COLUMN_TECHDETAILLINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_TECHNICALDETAILS_18x18)
                e.CellElement.ToolTipText = "Technical Details Link"
            Case GRID_COLUMN_BABYREGISTRYLINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_BABY_18x18)
                e.CellElement.ToolTipText = "Baby Registry Link"
            Case GRID_COLUMN_WEDDINGREGISTRYLINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_WEDDING_REGISTRY_18x18)
                e.CellElement.ToolTipText = "Wedding Registry Link"
            Case GRID_COLUMN_WISHLISTLINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_WISHLIST_18x18)
                e.CellElement.ToolTipText = "Wish list Link"
            Case GRID_COLUMN_TELLAFRIENDLINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_TELL_A_FRIEND_18x18)
                e.CellElement.ToolTipText = "Tell a Friend Link"
            Case GRID_COLUMN_REVIEWPAGELINK
                e.CellElement.Image = GridImage(Utilities.IMAGE_REVIEW_PAGE_18x18)
                e.CellElement.ToolTipText = "Review Page Link"
            Case GRID_COLUMN_AMAZON_US_HOME_PAGE, GRID_COLUMN_AMAZON_UK_HOME_PAGE, GRID_COLUMN_AMAZON_FR_HOME_PAGE, GRID_COLUMN_AMAZON_DE_HOME_PAGE, GRID_COLUMN_AMAZON_JP_HOME_PAGE, GRID_COLUMN_AMAZON_CA_HOME_PAGE
                e.CellElement.Image = GridImage(Utilities.IMAGE_HOME_18x18)
                e.CellElement.ToolTipText = "Open Details Page"

            Case GRID_COLUMN_AMAZON_US_LARGE_IMAGE, GRID_COLUMN_AMAZON_UK_LARGE_IMAGE, GRID_COLUMN_AMAZON_FR_LARGE_IMAGE, GRID_COLUMN_AMAZON_DE_LARGE_IMAGE, GRID_COLUMN_AMAZON_JP_LARGE_IMAGE, GRID_COLUMN_AMAZON_CA_LARGE_IMAGE
                e.CellElement.Image = GridImage(Utilities.IMAGE_LARGE_IMAGE_18x18)
                e.CellElement.ToolTipText = "Open Large Image Page"

            Case GRID_COLUMN_AMAZON_US_REFRESH, GRID_COLUMN_AMAZON_UK_REFRESH, GRID_COLUMN_AMAZON_FR_REFRESH, GRID_COLUMN_AMAZON_DE_REFRESH, GRID_COLUMN_AMAZON_JP_REFRESH, GRID_COLUMN_AMAZON_CA_REFRESH
                e.CellElement.Image = GridImage(Utilities.IMAGE_REFRESH_18x18)
                e.CellElement.ToolTipText = "Refresh"
        End Select

        If Not TypeOf e.CellElement Is Telerik.WinControls.UI.GridDataCellElement Then
            Return
        End If

        e.CellElement.DrawFill = True

        e.CellElement.GradientStyle = GradientStyles.Solid

        Select Case True

            Case e.CellElement.ColumnInfo.Name.Contains("US")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(US_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case e.CellElement.ColumnInfo.Name.Contains("UK")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(UK_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case e.CellElement.ColumnInfo.Name.Contains("FR")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(FR_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case e.CellElement.ColumnInfo.Name.Contains("JP")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(JP_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case e.CellElement.ColumnInfo.Name.Contains("DE")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(DE_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case e.CellElement.ColumnInfo.Name.Contains("CA")
                If e.RowIndex Mod 2 = 1 Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(CA_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            Case Else
                e.CellElement.BackColor = Color.Transparent
        End Select

    End Sub

    ''' <summary>
    ''' Handles the event when row is added (or) removed from the grid View
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub itemsGrid_RowsChanged(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCollectionChangedEventArgs)

        On Error Resume Next

        lblPleaseWait.Text = "Total items selected - " & itemsGrid.Rows.ToList.Where(Function(r) CBool(r.Cells(GRID_COLUMN_SELECT).Value) = True).Count

    End Sub

    ''' <summary>
    ''' Listens to the cell value change event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub itemsGrid_CellValueChanging(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.ValueChangingEventArgs)
        On Error Resume Next
        If itemsGrid.CurrentCell.ColumnInfo.Name = GRID_COLUMN_SELECT Then
            itemsGrid.CurrentCell.Value = Not itemsGrid.CurrentCell.Value
        End If

    End Sub

#End Region

End Class
