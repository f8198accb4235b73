Imports System.IO
Imports System.Linq
Imports Telerik.WinControls
Imports Telerik.WinControls.UI.Export.ExcelML
Imports DRABELIO.Framework
Imports System.Xml.Linq
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm

    Dim listMasterItems As List(Of MasterItems)
    Dim listProductDetails As List(Of Proxy.ProductRequestService.Product)
    Dim listPriceDetails As List(Of MasterItems)

    Friend WithEvents radrbUPC As Telerik.WinControls.UI.RadRadioButtonElement
    Friend WithEvents itemsGrid As Telerik.WinControls.UI.RadGridView
    Friend WithEvents radrbISBN As Telerik.WinControls.UI.RadRadioButtonElement

#Region "Methods"

    'Imports data from MasterItems.txt file
    Private Sub ImportTextFile(ByVal TextFilePath As String)
        On Error Resume Next
        Dim objStreamReader As New StreamReader(TextFilePath)
        ' A file that is missing, locked or unreadable is reported and nothing is imported.
        If Err.Number <> 0 Then Utilities.WriteLog("Error while importing the file. Error returned was ", True, True, Err.GetException) : Exit Sub
        ' UPC wins over ISBN, and ASIN (generic) is used when neither is on; every line in the
        ' file gets this one type.
        Dim itemType As String = CStr(IIf(radrbUPC.ToggleState <> Enumerations.ToggleState.Off, Utilities.ITEM_CODES.UPC.ToString, IIf(radrbISBN.ToggleState <> Enumerations.ToggleState.Off, Utilities.ITEM_CODES.ISBN.ToString, Utilities.ITEM_CODES.ASIN.ToString)))
        ' The list is kept between imports, so a new file appends to it.
        If (listMasterItems Is Nothing) Then
            listMasterItems = New List(Of DRABELIO.Framework.MasterItems)
        End If
        Dim tempItem As MasterItems
        While (True)
            ' A blank line splits into one empty field, so it is still added, with an empty Code.
            Dim lineItem As String = (objStreamReader.ReadLine()).Trim

            'Following code to import SNo. variables if there
            Dim singleLine() As String = lineItem.Split(","c)
            'MPN is comming from the text file
            If (singleLine.Length > 0) Then
                tempItem = New MasterItems
                'This means there are SNo also 
                If (singleLine.Length > 1) Then
                    ' With two or more fields the first is the serial number and the second the
                    ' code, so "7,0123" gives SNo "7" and Code "0123"; extra fields are ignored.
                    tempItem.SNo = singleLine(0)
                    tempItem.Code = singleLine(1)
                ElseIf singleLine.Length = 1 Then 'This means there is only MPN 
                    ' Without a serial number the next count is used, so with 3 items already
                    ' loaded this line gets "4", counting items from earlier imports too.
                    tempItem.SNo = CStr(listMasterItems.Count + 1)
                    tempItem.Code = singleLine(0)
                End If
                tempItem.Type = itemType
                tempItem.Select = True 'selects the checkbox for all items.
                listMasterItems.Add(tempItem)
            End If
            ' End of stream is checked after the read, so the last line is added before leaving.
            If objStreamReader.EndOfStream = True Then
                Exit While
            End If
        End While
        objStreamReader.Close()
    End Sub

    'Hides the Select column of the grid
    'Draws black borders around every exported cell
    Private Sub ExcelExporter_ExcelCellFormatting(ByVal sender As Object, ByVal e As ExcelCellFormattingEventArgs)
        On Error Resume Next
        itemsGrid.Columns(GRID_COLUMN_SELECT).IsVisible = False


        e.ExcelStyleElement.Borders.Add(New BorderStyles(PositionType.Top))
        e.ExcelStyleElement.Borders.Add(New BorderStyles(PositionType.Bottom))
        e.ExcelStyleElement.Borders.Add(New BorderStyles(PositionType.Left))
        e.ExcelStyleElement.Borders.Add(New BorderStyles(PositionType.Right))
        ' This also styles any borders the element already had.
        For Each b As BorderStyles In e.ExcelStyleElement.Borders
            b.Color = Color.Black
            b.LineStyle = LineStyle.Continuous
            b.Weight = 1
        Next
    End Sub


    ''' <summary>
    ''' Finds the items who are in MasterDeatils but not is PriceDeatils
    ''' </summary>
    ''' <param name="MasterPrductitems">List of all Master Product Items (From MasterItems.txt file)</param>
    ''' <param name="PriceDetails">List of items whiach has already been proicessed by Price Routine (From file)</param>
    ''' <returns>List of items which a re missed to proccess</returns>
    ''' <remarks></remarks>
    Private Function FindMissedRows(ByVal MasterPrductitems As List(Of MasterItems), ByVal PriceDetails As List(Of MasterItems)) As List(Of MasterItems)
        ' If the query throws, the error is logged and this empty list is returned.
        Dim objList As New List(Of MasterItems)

        Try
            'If no item is in Price details then return all product items
            If PriceDetails.Count = 0 Then Return MasterPrductitems
            ' An item is kept only when no entry in PriceDetails has a Code equal to its Code.
            objList =
                            (From pd In MasterPrductitems _
                             Group Join priceDet In PriceDetails On pd.Code Equals priceDet.Code Into details = Group _
                             Where details.Count = 0 Select pd).ToList

        Catch ex As Exception
            Utilities.WriteLog("Error in FindMissedRows. Error returned was ", True, True, ex)
        End Try

        Return objList

    End Function


    ''' <summary>
    ''' Handles the Binding of priceDetails data to Grid and also checks form the items which does not have prices due to Error. 
    ''' Rebind those items to grid for user to again process them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindDataToGrid()
        Try
            ' Missed items are appended to the price details so the join below can include them
            ' again.
            listPriceDetails.AddRange(FindMissedRows(listMasterItems, listPriceDetails))
            Windows.Forms.Application.DoEvents()

            ' These are inner joins, so an item is filled (through BindProductPrice, while the
            ' element is built) only if it matches product details and price details by Code;
            ' SlNo and UPC come from the price entry.
            Dim dataGridItems As New XElement("RootGridItem",
                                      From pd In listMasterItems
                                      Join pds In listProductDetails On pd.Code Equals pds.Code
                                      Join pp In listPriceDetails On pds.Code Equals pp.Code
                                          Select New XElement("GridItem",
                                      New XElement("Select", pd.Select),
                                      New XElement("SlNo", pp.SNo),
                                      New XElement("UPC", pp.Code),
                                      New XElement("Description", pds.Description),
                                      New XElement("Bound", BindProductPrice(pds, pd, pp)))
                                      )
            itemsGrid.DataSource = listMasterItems
        Catch ex As Exception
            Utilities.WriteLog("Error while checking and setting data to grid. Error returned was ", True, True, ex)
        End Try

    End Sub

#End Region
End Class
