Imports System.Xml.Linq
Imports DRABELIO.Framework
Imports GC.MarketplaceResearchTool
Imports Telerik.WinControls.UI.Export
Imports Telerik.WinControls.UI.Export.ExcelML

''' <summary>The ribbon and the grid: select, market columns, layout, export, links.</summary>
<Collection("Program")>
Public Class GridTests

    ''' <summary>
    ''' Shows a new MainForm through Harness.StartMainForm, which closes and disposes any earlier
    ''' instance and passes the trial. It then imports the codes as Generic and binds the grid to
    ''' the form's listMasterItems, so the grid rows follow the order of the codes given.
    ''' </summary>
    Private Shared Function StartWithCodes(ByVal ParamArray codes() As String) As MainForm
        Dim form As MainForm = Harness.StartMainForm()
        Harness.Import(form, form.radrbGeneric, codes)
        Return form
    End Function

    ''' <summary>
    ''' Each click is followed by a read of lblPleaseWait, so the recorded counts are 0 after
    ''' uncheck all, 3 after check all, and 2 after clicking the second row's select cell, which
    ''' turns that row off.
    ''' </summary>
    <Fact>
    Public Sub CheckAllUncheckAllAndASelectClick_UpdateTheSelectionAndItsCount()
        Dim form As MainForm = StartWithCodes("C1", "C2", "C3")
        Dim states As New List(Of String)
        Harness.Ui(Sub()
                       ' ClickCell takes a column index, so the select column's index is looked up
                       ' by name instead of being assumed from a fixed position.
                       Dim selectColumn As Integer = form.itemsGrid.Columns(MainForm.GRID_COLUMN_SELECT).Index
                       form.rbtnUncheckAll.PerformClick()
                       states.Add(form.lblPleaseWait.Text)
                       form.rbtnCheckAll.PerformClick()
                       states.Add(form.lblPleaseWait.Text)
                       ' Row index 1 is the second code, "C2", so the joined select values read
                       ' True,False,True.
                       form.itemsGrid.ClickCell(1, selectColumn)
                       states.Add(form.lblPleaseWait.Text)
                       states.Add(String.Join(",", form.itemsGrid.Rows.Select(Function(r) r.Cells(MainForm.GRID_COLUMN_SELECT).Value.ToString)))
                   End Sub)

        Assert.Equal({"Total items selected - 0", "Total items selected - 3", "Total items selected - 2", "True,False,True"}, states.ToArray())
    End Sub

    <Fact>
    Public Sub MarketAndShippingWeightBoxes_ShowAndHideTheirColumns()
        Dim form As MainForm = Harness.StartMainForm()
        ' Distinct reduces the visibility of every UK_ column to one value when they all agree.
        ' {True} therefore means all of them are shown, and a two-element array would mean they
        ' disagree.
        Dim ukVisible As Func(Of Boolean()) = Function() form.itemsGrid.Columns.Where(Function(c) c.Name.StartsWith("UK_")).Select(Function(c) c.IsVisible).Distinct().ToArray()
        Dim seen As New List(Of Boolean())
        Harness.Ui(Sub()
                       form.chkAmazonUK.Checked = True
                       seen.Add(ukVisible())
                       form.chkAmazonUK.Checked = False
                       seen.Add(ukVisible())
                       form.chkShippingWeight.Checked = True
                       seen.Add({form.itemsGrid.Columns("ShippingWeight").IsVisible})
                       form.chkShippingWeight.Checked = False
                       seen.Add({form.itemsGrid.Columns("ShippingWeight").IsVisible})
                   End Sub)

        Assert.Equal({True}, seen(0))
        Assert.Equal({False}, seen(1))
        Assert.Equal({True}, seen(2))
        Assert.Equal({False}, seen(3))
        ' The count stays 18 after the box is cleared, so the box only hides and shows columns and
        ' never adds or removes them.
        Assert.Equal(18, Harness.Ui(Function() form.itemsGrid.Columns.Where(Function(c) c.Name.StartsWith("UK_")).Count()))
    End Sub

    <Fact>
    Public Sub Layout_IsSavedWithTheConfigurationAndRestoredAtStart()
        ' Deleting the app-data folder first means no earlier layout or configuration can supply
        ' the width read back below.
        Harness.FirstRun()
        Dim form As MainForm = Harness.StartMainForm()
        Harness.Ui(Sub()
                       form.itemsGrid.Columns("Title").Width = 333
                       form.chkTotalRating.Checked = True
                   End Sub)
        ' Ui returns only after the delegate has run on the UI thread, so the file must already
        ' exist once the width change and the setting box have been handled.
        Assert.True(File.Exists(Path.Combine(Utilities.APPDATA_PATH, "Layout", "GridLayout.xml")))

        ' Starting again disposes the first form, so the values below can only come from what was
        ' written to the layout file.
        form = Harness.StartMainForm()
        Dim restored As Object() = Harness.Ui(Function() New Object() {form.itemsGrid.Columns("Title").Width, form.itemsGrid.Columns(MainForm.GRID_COLUMN_SELECT).Index, form.itemsGrid.Columns("SNo").Index})

        Assert.Equal(333, restored(0))
        ' After restoring, the select column must still come before SNo.
        Assert.True(CInt(restored(1)) < CInt(restored(2)))
    End Sub

    <Fact>
    Public Sub Export_WritesTheVisibleColumnsAndEveryRowWithBlackBorders()
        Dim form As MainForm = StartWithCodes("E1", "E2")
        Dim file As String = Path.GetTempFileName()
        Harness.Ui(Sub()
                       Dim exporter As New ExportToExcelML(form.itemsGrid)
                       ' The form's private ExcelExporter_ExcelCellFormatting handler is bound by
                       ' name, so the export uses the program's own cell formatting. If that
                       ' handler is renamed or its signature changes, CreateDelegate throws here.
                       AddHandler exporter.ExcelCellFormatting, CType([Delegate].CreateDelegate(GetType(ExcelCellFormattingEventHandler), form, "ExcelExporter_ExcelCellFormatting"), ExcelCellFormattingEventHandler)
                       exporter.RunExport(file)
                   End Sub)

        ' ExcelML output is SpreadsheetML, and all its elements and attributes sit in this
        ' namespace, so lookups made without it would find nothing.
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim book As XDocument = XDocument.Load(file)
        Dim rows As List(Of XElement) = book.Descendants(ss + "Row").ToList()
        Dim header As List(Of String) = rows(0).Elements(ss + "Cell").Select(Function(c) c.Value).ToList()
        ' There are three rows: one header row plus one row each for E1 and E2.
        Assert.Equal(3, rows.Count)
        Assert.DoesNotContain("Select", header)
        Assert.Contains("Code", header)
        ' Code values are read at the header's position of "Code", so the test does not depend on
        ' column order.
        Assert.Equal({"E1", "E2"}, rows.Skip(1).Select(Function(r) r.Elements(ss + "Cell").ElementAt(header.IndexOf("Code")).Value).ToArray())
        For Each cell As XElement In book.Descendants(ss + "Cell")
            ' Single requires each cell's StyleID to match exactly one Style. The style must then
            ' define four borders, all black.
            Dim style As XElement = book.Descendants(ss + "Style").Single(Function(s) s.Attribute(ss + "ID").Value = cell.Attribute(ss + "StyleID").Value)
            Dim borders As List(Of XElement) = style.Descendants(ss + "Border").ToList()
            Assert.Equal(4, borders.Count)
            Assert.All(borders, Sub(b) Assert.Equal("#000000", b.Attribute(ss + "Color").Value))
        Next
    End Sub

    <Fact>
    Public Sub LinkCell_StartsItsValueWithTheSystemAndAnEmptyOneDoesNothing()
        Dim form As MainForm = StartWithCodes("L1", "L2")
        ' The marker path is reserved and then deleted, so its later existence proves the script
        ' ran. The script writes its arguments into the marker and is made executable, so it can
        ' be started as a link value.
        Dim marker As String = Path.GetTempFileName()
        Dim script As String = Path.GetTempFileName()
        File.Delete(marker)
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & marker & """" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Dim before As Integer = Harness.Messages.Count
        Dim status As String = Harness.Ui(Function()
                                              ' The first item's US home page link is set to the
                                              ' script through the form's private list, and the
                                              ' grid is rebound so that its cell shows the new
                                              ' value.
                                              Dim items As List(Of MasterItems) = CType(Harness.GetField(form, "listMasterItems"), List(Of MasterItems))
                                              items(0).US_Home_Page_URL = script
                                              form.itemsGrid.DataSource = items
                                              ' This sentinel is overwritten if either click
                                              ' writes a status, which the assert after the call
                                              ' would catch.
                                              form.lblPleaseWait.Text = "unchanged"
                                              ' Row 1 (L2) has no link set, so it is the empty
                                              ' case and must do nothing. Row 0 then starts the
                                              ' script.
                                              form.itemsGrid.ClickCell(1, form.itemsGrid.Columns("US_Home_Page_URL").Index)
                                              form.itemsGrid.ClickCell(0, form.itemsGrid.Columns("US_Home_Page_URL").Index)
                                              Return form.lblPleaseWait.Text
                                          End Function)

        Assert.Equal("unchanged", status)
        Assert.Equal(before, Harness.Messages.Count)
        ' The marker must read "True" within 10 seconds. Because the script echoes its arguments,
        ' this means the started process received "True" as its argument.
        Assert.True(Harness.WaitFor(Function() File.Exists(marker) AndAlso File.ReadAllText(marker).Trim() = "True", 10))
        ' Clicking a link cell must also leave asinsample.txt in the startup folder.
        Assert.True(File.Exists(Path.Combine(Application.StartupPath, "asinsample.txt")))
    End Sub

End Class
