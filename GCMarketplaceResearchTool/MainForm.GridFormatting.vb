' Colors the item grid by marketplace, with one handler for grid cells and one for rows. Column
' group headers are matched by their exact title against the six constants below and filled with
' the matching marketplace color, with white text. Column header and filter cells are matched by a
' marketplace code inside the column name and get the matching alternate color. Each color string
' is converted with ColorTranslator.FromHtml.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm
    ''' <summary>
    ''' A group header gets a marketplace color only when its text equals one of these titles
    ''' exactly, so renaming a column group also needs a change here.
    ''' </summary>
    Private Const GRID_HEADER_AMAZON_US As String = "Details From Amazon US"
    Private Const GRID_HEADER_AMAZON_UK As String = "Details From Amazon UK"
    Private Const GRID_HEADER_AMAZON_FR As String = "Details From Amazon FR"
    Private Const GRID_HEADER_AMAZON_DE As String = "Details From Amazon DE"
    Private Const GRID_HEADER_AMAZON_JP As String = "Details From Amazon JP"
    Private Const GRID_HEADER_AMAZON_CA As String = "Details From Amazon CA"

    Private Sub itemsGrid_ViewCellFormatting(ByVal sender As Object, ByVal e As CellFormattingEventArgs)
        ' Any error during formatting skips to the next statement instead of being raised, so a
        ' failed lookup leaves the cell partly formatted.
        On Error Resume Next
        If TypeOf e.CellElement Is GridColumnGroupCellElement Then
            Dim groupCell As GridColumnGroupCellElement = TryCast(e.CellElement, GridColumnGroupCellElement)
            ' The fill must be switched on, or the BackColor set below is not painted.
            groupCell.DrawFill = True
            e.CellElement.ForeColor = Color.White
            If groupCell.Text = GRID_HEADER_AMAZON_US Then
                groupCell.BackColor = ColorTranslator.FromHtml(US_COLOR)
            ElseIf groupCell.Text = GRID_HEADER_AMAZON_UK Then
                groupCell.BackColor = ColorTranslator.FromHtml(UK_COLOR)
            ElseIf groupCell.Text = GRID_HEADER_AMAZON_FR Then
                groupCell.BackColor = ColorTranslator.FromHtml(FR_COLOR)
            ElseIf groupCell.Text = GRID_HEADER_AMAZON_DE Then
                groupCell.BackColor = ColorTranslator.FromHtml(DE_COLOR)
            ElseIf groupCell.Text = GRID_HEADER_AMAZON_JP Then
                groupCell.BackColor = ColorTranslator.FromHtml(JP_COLOR)
            ElseIf groupCell.Text = GRID_HEADER_AMAZON_CA Then
                groupCell.BackColor = ColorTranslator.FromHtml(CA_COLOR)
            Else
                ' Cell elements are reused for different cells, so a group header that matches no
                ' title is set back to black text on a transparent fill instead of keeping an
                ' earlier color.
                e.CellElement.ForeColor = Color.Black
                groupCell.BackColor = Color.Transparent
            End If
        Else
            If TypeOf e.CellElement Is GridHeaderCellElement Or TypeOf e.CellElement Is GridFilterCellElement Then
                e.CellElement.DrawFill = True
                e.CellElement.GradientStyle = GradientStyles.Solid

                ' Ordinal substring tests run in this order and the first hit wins, so a column
                ' named "UK_CA_Price" gets the UK alternate color.
                If e.CellElement.ColumnInfo.Name.Contains("US") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(US_ALTERNATE_COLOR)
                ElseIf e.CellElement.ColumnInfo.Name.Contains("UK") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(UK_ALTERNATE_COLOR)
                ElseIf e.CellElement.ColumnInfo.Name.Contains("FR") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(FR_ALTERNATE_COLOR)
                ElseIf e.CellElement.ColumnInfo.Name.Contains("DE") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(DE_ALTERNATE_COLOR)
                ElseIf e.CellElement.ColumnInfo.Name.Contains("JP") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(JP_ALTERNATE_COLOR)
                ElseIf e.CellElement.ColumnInfo.Name.Contains("CA") Then
                    e.CellElement.BackColor = ColorTranslator.FromHtml(CA_ALTERNATE_COLOR)
                Else
                    e.CellElement.BackColor = Color.Transparent
                End If
            ElseIf TypeOf e.CellElement Is GridGroupExpanderCellElement Then
                Dim groupExpander As GridGroupExpanderCellElement = TryCast(e.CellElement, GridGroupExpanderCellElement)
                ' Expander signs are drawn as images instead of the default sign.
                groupExpander.Expander.SignStyle = ExpanderItem.SignStyles.Image
            End If
        End If
    End Sub

    Private Sub itemsGrid_RowFormatting(ByVal sender As Object, ByVal e As RowFormattingEventArgs)
        ' Each formatted row is set to a fixed height of 27 pixels.
        e.RowElement.RowInfo.Height = 27
    End Sub


End Class
