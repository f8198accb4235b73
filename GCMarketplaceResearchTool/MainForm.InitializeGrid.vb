' Builds the multi-level header layout for the items grid on the main form. It first restores a
' saved grid layout file if one exists. It then places the grid's existing columns under seven
' headers, one main header and six marketplace headers, and makes that grouping the grid's view.
' Finally it relabels eighteen entries in the column chooser. The headers are created in a fixed
' order and later addressed only by index 0 to 6, so the creation order and the index used in each
' block must agree. Every statement runs under On Error Resume Next, so a failure skips only that
' statement and no error leaves the method.
Imports System.IO
Imports Telerik.WinControls.UI

Partial Public Class MainForm
    Inherits RadRibbonForm

#Region " Methods "

    ''' <summary>
    ''' Takes no arguments and returns nothing; it works only on the itemsGrid control and the grid
    ''' constants, and reading the layout file is its only I/O. Columns are looked up here, not
    ''' created, so itemsGrid.Columns must already hold every column named below.
    ''' </summary>
    Private Sub InitializeGrid()

        ' Errors are suppressed statement by statement. If a column constant names a column the
        ' grid lacks, or reading the layout file fails, execution moves to the next line, so one
        ' bad entry leaves a gap instead of stopping the rest of the layout. The cost is that
        ' problems are silent: a missing column shows up only as an absent cell under its header.
        On Error Resume Next

        ' The saved layout is optional; when the file is absent, the grid keeps the columns it
        ' already has and the grouping below is applied to those.
        If File.Exists(DRABELIO_GRID_LAYOUT) Then
            ' The layout is loaded before the grouping is built, so the ViewDefinition assigned
            ' near the end replaces whatever view the saved file carried. The column lookups below
            ' see the columns as the layout left them.
            itemsGrid.LoadLayout(DRABELIO_GRID_LAYOUT)
        End If

        ' The seven groups are added in a fixed order and addressed afterwards only by position:
        ' main is 0, then US 1, UK 2, FR 3, DE 4, JP 5 and CA 6. For example, the FR block uses
        ' ColumnGroups(3) because GRID_HEADER_AMAZON_FR is the fourth Add. Swapping two Add lines
        ' without changing the indexes would put one marketplace's columns under the other's
        ' header.
        Dim viewDefinition As New ColumnGroupsViewDefinition()
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_MAIN))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_US))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_UK))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_FR))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_DE))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_JP))
        viewDefinition.ColumnGroups.Add(New GridViewColumnGroup(GRID_HEADER_AMAZON_CA))

        ' *** Main headers ***
        '*** 1 
        viewDefinition.ColumnGroups(0).Rows.Add(New GridViewColumnGroupRow())
        ' Rows(0) is the single row added on the line above; each group in this method gets
        ' exactly one row, so all its columns sit side by side under one header. If that row add
        ' failed, every Rows(0) access that follows would fail too and be skipped, leaving the
        ' whole group empty. The order of these Add calls is the order of the main group's 28
        ' columns.
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_SELECT))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_SLNO))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_TYPE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_CODE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_ASIN))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_ISBN))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_UPC))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_SKU))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_TITLE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_SHIPPINGWEIGHT))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_NUMBEROFDISCS))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_FORMAT))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_MANUFACTURER))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_PUBLICATIONDATE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_RELEASEDATE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AUTHORS))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_LANGUAGE))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_PUBLISHER))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_PRODDIMENSION))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_SHIPPING))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_FEATURES))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_DESCRIPTION))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_TECHDETAILLINK))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_BABYREGISTRYLINK))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_WEDDINGREGISTRYLINK))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_WISHLISTLINK))
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_TELLAFRIENDLINK))
        ' This is the last column of the main group; a new general column added after this line
        ' still belongs to group 0, as long as it uses ColumnGroups(0).
        viewDefinition.ColumnGroups(0).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_REVIEWPAGELINK))

        '*** US
        '*** 1
        viewDefinition.ColumnGroups(1).Rows.Add(New GridViewColumnGroupRow())
        ' The US block, like the five that follow, adds 18 columns in the same sequence. Sales
        ' rank comes first. Next come six pairs, each a lowest-price column followed by its
        ' quantity column, running from new down to acceptable. List price, our price, home page,
        ' large image and refresh finish the block. Because the sequence is shared, the same
        ' column sits at the same position within each marketplace header. A column added to only
        ' one block appears only under that marketplace.
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_SALESRANK))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_NEW))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_NEW_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_USED))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_USED_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_LIKENEW))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_GOOD))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LISTPRICE))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_OUR_PRICE))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_HOME_PAGE))
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_LARGE_IMAGE))
        ' Refresh is added last, so it ends the US header, as it ends each of the other
        ' marketplace blocks.
        viewDefinition.ColumnGroups(1).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_US_REFRESH))

        '*** UK
        '*** 1
        viewDefinition.ColumnGroups(2).Rows.Add(New GridViewColumnGroupRow())
        ' Index 2 matches the UK header, the third group created; the list mirrors the US block
        ' with the UK constants.
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_SALESRANK))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_NEW))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_NEW_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_USED))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_USED_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_LIKENEW))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_GOOD))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LISTPRICE))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_OUR_PRICE))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_HOME_PAGE))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_LARGE_IMAGE))
        viewDefinition.ColumnGroups(2).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_UK_REFRESH))

        '*** FR
        '*** 1
        viewDefinition.ColumnGroups(3).Rows.Add(New GridViewColumnGroupRow())
        ' Index 3 matches the FR header, the fourth group created.
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_SALESRANK))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_NEW))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_NEW_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_USED))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_USED_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_LIKENEW))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_GOOD))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LISTPRICE))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_OUR_PRICE))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_HOME_PAGE))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_LARGE_IMAGE))
        viewDefinition.ColumnGroups(3).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_FR_REFRESH))

        '*** DE
        '*** 1
        viewDefinition.ColumnGroups(4).Rows.Add(New GridViewColumnGroupRow())
        ' Index 4 matches the DE header, the fifth group created.
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_SALESRANK))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_NEW))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_NEW_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_USED))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_USED_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_LIKENEW))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_GOOD))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LISTPRICE))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_OUR_PRICE))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_HOME_PAGE))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_LARGE_IMAGE))
        viewDefinition.ColumnGroups(4).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_DE_REFRESH))

        '*** JP
        '*** 1
        viewDefinition.ColumnGroups(5).Rows.Add(New GridViewColumnGroupRow())
        ' Index 5 matches the JP header, the sixth group created.
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_SALESRANK))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_NEW))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_NEW_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_USED))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_USED_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_LIKENEW))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_GOOD))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LISTPRICE))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_OUR_PRICE))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_HOME_PAGE))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_LARGE_IMAGE))
        viewDefinition.ColumnGroups(5).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_JP_REFRESH))

        '*** CA
        '*** 1
        viewDefinition.ColumnGroups(6).Rows.Add(New GridViewColumnGroupRow())
        ' Index 6 matches the CA header, the last group created. An index beyond 6 would fail on
        ' every line of the block, and with errors skipped the block would drop out silently.
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_SALESRANK))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_NEW))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_NEW_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_USED))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_USED_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_LIKENEW))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LIKENEW_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_VERYGOOD))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_VERYGOOD_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_GOOD))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_GOOD_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LOW_ACCEPTABLE))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_ACCEPTABLE_QUANTITY))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LISTPRICE))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_OUR_PRICE))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_HOME_PAGE))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_LARGE_IMAGE))
        viewDefinition.ColumnGroups(6).Rows(0).Columns.Add(itemsGrid.Columns(GRID_COLUMN_AMAZON_CA_REFRESH))

        ' Assigning the view is what makes the grouping take effect, and it comes after all groups
        ' are filled so the grid receives the complete definition at once. The chooser relabeling
        ' that follows finds each column by a literal Name string rather than by a GRID_COLUMN_
        ' constant, so those strings must match the columns' Name values exactly. Renaming a
        ' column means updating the string here as well as wherever the column is defined.
        itemsGrid.ViewDefinition = viewDefinition

        'this gives a chance to change the default column header temporarily for the column chooser. This helps show filtered values such  as UK Home Page. 
        'we don't want to change display name of these columns, this is for only column chooser purpose
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONUKHOMEPAGERENDER" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_UK_HOME_PAGE
        ' Each relabel scans the chooser's columns twice. The query finds the first column with
        ' the given Name, and IndexOf turns that column back into a position. When no column has
        ' that Name, FirstOrDefault returns Nothing and no valid position results, so the
        ' statement fails and is skipped and that entry keeps its normal header. There are 18 such
        ' statements, three per marketplace: home page, large image and refresh.
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGEUK" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_UK_LARGE_IMAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONUKREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_UK_REFRESH
        ' The US entries are found by names without a country tag, AMAZONCOM and LARGEIMAGE, while
        ' the other marketplaces carry one. The chooser names therefore cannot be built from a
        ' single pattern when adding or changing entries.
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONCOM" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_US_HOME_PAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGE" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_US_LARGE_IMAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONUSREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_US_REFRESH
        ' The Canada home page column uses AMAZONCACOM, the same form as the US name. The UK, JP,
        ' DE and FR home page columns instead use the HOMEPAGERENDER form.
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONCACOM" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_CA_HOME_PAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGECA" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_CA_LARGE_IMAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONCAREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_CA_REFRESH
        ' The JP, DE and FR entries follow the UK naming pattern: HOMEPAGERENDER for the home
        ' page, a LARGEIMAGE name with the country code appended, and a REFRESH name with the code
        ' in the middle.
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONJPHOMEPAGERENDER" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_JP_HOME_PAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGEJP" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_JP_LARGE_IMAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONJPREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_JP_REFRESH
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONDEHOMEPAGERENDER" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_DE_HOME_PAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGEDE" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_DE_LARGE_IMAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONDEREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_DE_REFRESH
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONFRHOMEPAGERENDER" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_FR_HOME_PAGE
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "LARGEIMAGEFR" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_FR_LARGE_IMAGE
        ' This FR refresh entry is the last relabel. The method ends after it with no further use
        ' of the chooser or the view.
        itemsGrid.ColumnChooser.Columns(itemsGrid.ColumnChooser.Columns.IndexOf((From s As GridViewColumn In itemsGrid.ColumnChooser.Columns Where s.Name = "AMAZONFRREFRESH" Select s).FirstOrDefault())).HeaderText = GRID_COLUMN_AMAZON_FR_REFRESH

    End Sub

#End Region

End Class
