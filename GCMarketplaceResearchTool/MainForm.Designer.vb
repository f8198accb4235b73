<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits Telerik.WinControls.UI.RadRibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.radRibbonBar1 = New Telerik.WinControls.UI.RadRibbonBar()
        Me.ribbonTabHome = New Telerik.WinControls.UI.RibbonTab()
        Me.grpAmazonKeys = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.rtxtAccessKey = New Telerik.WinControls.UI.RadTextBoxElement()
        Me.rtxtSecretKey = New Telerik.WinControls.UI.RadTextBoxElement()
        Me.rtxtAssociateKey = New Telerik.WinControls.UI.RadTextBoxElement()
        Me.rbtnCreateAmazonKey = New Telerik.WinControls.UI.RadButtonElement()
        Me.grpImport = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.radrbGeneric = New Telerik.WinControls.UI.RadRadioButtonElement()
        Me.radrbUPC = New Telerik.WinControls.UI.RadRadioButtonElement()
        Me.radrbISBN = New Telerik.WinControls.UI.RadRadioButtonElement()
        Me.rbtnImport = New Telerik.WinControls.UI.RadButtonElement()
        Me.rbtnSampleFile = New Telerik.WinControls.UI.RadButtonElement()
        Me.grpMarkets = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.chkAmazonUS = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.chkAmazonUK = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.chkAmazonFR = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.chkAmazonDE = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.chkAmazonJP = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.chkAmazonCA = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.grpSellerRating = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.chkStarRating = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.rtxtStarRating = New Telerik.WinControls.UI.RadMaskedEditBoxElement()
        Me.chkTotalRating = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.rtxtTotalRating = New Telerik.WinControls.UI.RadMaskedEditBoxElement()
        Me.grpData = New Telerik.WinControls.UI.RadRibbonBarGroup()
        Me.rbtnGetData = New Telerik.WinControls.UI.RadButtonElement()
        Me.chkShippingWeight = New Telerik.WinControls.UI.RadCheckBoxElement()
        Me.rbtnCheckAll = New Telerik.WinControls.UI.RadButtonElement()
        Me.rbtnUncheckAll = New Telerik.WinControls.UI.RadButtonElement()
        Me.rbtnExport = New Telerik.WinControls.UI.RadButtonElement()
        Me.rdbtnClose = New Telerik.WinControls.UI.RadButtonElement()
        Me.itemsGrid = New Telerik.WinControls.UI.RadGridView()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lblPleaseWait = New Telerik.WinControls.UI.RadLabel()
        Me.radWaitng = New Telerik.WinControls.UI.RadWaitingBar()
        Me.llblDownload = New System.Windows.Forms.LinkLabel()
        Me.bgPrice = New System.ComponentModel.BackgroundWorker()
        Me.bgProduct = New System.ComponentModel.BackgroundWorker()
        Me.TelerikMetroTheme1 = New Telerik.WinControls.Themes.TelerikMetroTheme()
        CType(Me.radRibbonBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPleaseWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radWaitng, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'radRibbonBar1
        '
        Me.radRibbonBar1.CommandTabs.AddRange(New Telerik.WinControls.UI.RibbonTab() {Me.ribbonTabHome})
        Me.radRibbonBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.radRibbonBar1.Name = "radRibbonBar1"
        Me.radRibbonBar1.Text = "GC - Marketplace Research Tool"
        Me.radRibbonBar1.ThemeName = "TelerikMetro"
        '
        'ribbonTabHome
        '
        Me.ribbonTabHome.Items.AddRange(New Telerik.WinControls.UI.RadRibbonBarGroup() {Me.grpAmazonKeys, Me.grpImport, Me.grpMarkets, Me.grpSellerRating, Me.grpData})
        Me.ribbonTabHome.Name = "ribbonTabHome"
        Me.ribbonTabHome.Text = "Home"
        '
        'grpAmazonKeys
        '
        Me.grpAmazonKeys.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rtxtAccessKey, Me.rtxtSecretKey, Me.rtxtAssociateKey, Me.rbtnCreateAmazonKey})
        Me.grpAmazonKeys.Name = "grpAmazonKeys"
        Me.grpAmazonKeys.Text = "Amazon Keys (access, secret, associate)"
        Me.rtxtAccessKey.Name = "rtxtAccessKey"
        Me.rtxtAccessKey.ToolTipText = "Amazon access key"
        Me.rtxtSecretKey.Name = "rtxtSecretKey"
        Me.rtxtSecretKey.ToolTipText = "Amazon secret key"
        Me.rtxtAssociateKey.Name = "rtxtAssociateKey"
        Me.rtxtAssociateKey.ToolTipText = "Amazon associate tag"
        Me.rbtnCreateAmazonKey.Name = "rbtnCreateAmazonKey"
        Me.rbtnCreateAmazonKey.Text = "How to create a key"
        '
        'grpImport
        '
        Me.grpImport.Items.AddRange(New Telerik.WinControls.RadItem() {Me.radrbGeneric, Me.radrbUPC, Me.radrbISBN, Me.rbtnImport, Me.rbtnSampleFile})
        Me.grpImport.Name = "grpImport"
        Me.grpImport.Text = "Import"
        Me.radrbGeneric.Name = "radrbGeneric"
        Me.radrbGeneric.Text = "Generic (ASIN)"
        Me.radrbGeneric.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Me.radrbUPC.Name = "radrbUPC"
        Me.radrbUPC.Text = "UPC"
        Me.radrbISBN.Name = "radrbISBN"
        Me.radrbISBN.Text = "ISBN"
        Me.rbtnImport.Name = "rbtnImport"
        Me.rbtnImport.Text = "Import codes"
        Me.rbtnSampleFile.Name = "rbtnSampleFile"
        Me.rbtnSampleFile.Text = "Sample file"
        '
        'grpMarkets
        '
        Me.grpMarkets.Items.AddRange(New Telerik.WinControls.RadItem() {Me.chkAmazonUS, Me.chkAmazonUK, Me.chkAmazonFR, Me.chkAmazonDE, Me.chkAmazonJP, Me.chkAmazonCA})
        Me.grpMarkets.Name = "grpMarkets"
        Me.grpMarkets.Text = "Markets"
        Me.chkAmazonUS.Name = "chkAmazonUS"
        Me.chkAmazonUS.Text = "US"
        Me.chkAmazonUK.Name = "chkAmazonUK"
        Me.chkAmazonUK.Text = "UK"
        Me.chkAmazonFR.Name = "chkAmazonFR"
        Me.chkAmazonFR.Text = "FR"
        Me.chkAmazonDE.Name = "chkAmazonDE"
        Me.chkAmazonDE.Text = "DE"
        Me.chkAmazonJP.Name = "chkAmazonJP"
        Me.chkAmazonJP.Text = "JP"
        Me.chkAmazonCA.Name = "chkAmazonCA"
        Me.chkAmazonCA.Text = "CA"
        '
        'grpSellerRating
        '
        Me.grpSellerRating.Items.AddRange(New Telerik.WinControls.RadItem() {Me.chkStarRating, Me.rtxtStarRating, Me.chkTotalRating, Me.rtxtTotalRating})
        Me.grpSellerRating.Name = "grpSellerRating"
        Me.grpSellerRating.Text = "Seller Rating Filter"
        Me.chkStarRating.Name = "chkStarRating"
        Me.chkStarRating.Text = "Star rating above"
        Me.rtxtStarRating.Name = "rtxtStarRating"
        Me.rtxtStarRating.Text = "0"
        Me.chkTotalRating.Name = "chkTotalRating"
        Me.chkTotalRating.Text = "Total ratings above"
        Me.rtxtTotalRating.Name = "rtxtTotalRating"
        Me.rtxtTotalRating.Text = "0"
        '
        'grpData
        '
        Me.grpData.Items.AddRange(New Telerik.WinControls.RadItem() {Me.rbtnGetData, Me.chkShippingWeight, Me.rbtnCheckAll, Me.rbtnUncheckAll, Me.rbtnExport, Me.rdbtnClose})
        Me.grpData.Name = "grpData"
        Me.grpData.Text = "Data"
        Me.rbtnGetData.Name = "rbtnGetData"
        Me.rbtnGetData.Text = "Get data"
        Me.chkShippingWeight.Name = "chkShippingWeight"
        Me.chkShippingWeight.Text = "Shipping weight"
        Me.rbtnCheckAll.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(DRABELIO.Framework.Utilities.IMAGE_CHECKALL_32x32)))
        Me.rbtnCheckAll.Name = "rbtnCheckAll"
        Me.rbtnCheckAll.Text = "Check all"
        Me.rbtnUncheckAll.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(DRABELIO.Framework.Utilities.IMAGE_UNCHECKALL_32x32)))
        Me.rbtnUncheckAll.Name = "rbtnUncheckAll"
        Me.rbtnUncheckAll.Text = "Uncheck all"
        Me.rbtnExport.Name = "rbtnExport"
        Me.rbtnExport.Text = "Export to Excel"
        Me.rdbtnClose.Name = "rdbtnClose"
        Me.rdbtnClose.Text = "Exit"
        '
        'itemsGrid
        '
        Me.itemsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.itemsGrid.Name = "itemsGrid"
        Me.itemsGrid.TabIndex = 1
        Me.itemsGrid.ThemeName = "TelerikMetro"
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.lblPleaseWait)
        Me.pnlStatus.Controls.Add(Me.radWaitng)
        Me.pnlStatus.Controls.Add(Me.llblDownload)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(1100, 26)
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.ThemeName = "TelerikMetro"
        '
        'radWaitng
        '
        Me.radWaitng.Dock = System.Windows.Forms.DockStyle.Right
        Me.radWaitng.Name = "radWaitng"
        Me.radWaitng.Size = New System.Drawing.Size(200, 26)
        '
        'llblDownload
        '
        Me.llblDownload.Dock = System.Windows.Forms.DockStyle.Right
        Me.llblDownload.Name = "llblDownload"
        Me.llblDownload.Size = New System.Drawing.Size(220, 26)
        Me.llblDownload.Text = "A new version is available - download"
        Me.llblDownload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.llblDownload.Visible = False
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1100, 650)
        Me.Controls.Add(Me.itemsGrid)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.radRibbonBar1)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GC - Marketplace Research Tool"
        Me.ThemeName = "TelerikMetro"
        CType(Me.radRibbonBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPleaseWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radWaitng, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatus.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        '
        'Event handlers
        '
        AddHandler Me.Load, AddressOf Me.MainForm_Load
        AddHandler Me.bgPrice.DoWork, AddressOf Me.bgPrice_DoWork
        AddHandler Me.bgProduct.DoWork, AddressOf Me.bgProduct_DoWork
        AddHandler Me.rdbtnClose.Click, AddressOf Me.rdbtnClose_Click
        AddHandler Me.rbtnSampleFile.Click, AddressOf Me.rbtnSampleFile_Click
        AddHandler Me.rbtnCreateAmazonKey.Click, AddressOf Me.rbtnCreateAmazonKey_Click
        AddHandler Me.rbtnImport.Click, AddressOf Me.rbtnImport_Click
        AddHandler Me.rbtnCheckAll.Click, AddressOf Me.CheckAll_Click
        AddHandler Me.rbtnUncheckAll.Click, AddressOf Me.CheckAll_Click
        AddHandler Me.rbtnExport.Click, AddressOf Me.rbtnExport_Click
        AddHandler Me.rbtnGetData.Click, AddressOf Me.rbtnGetData_Click
        AddHandler Me.rtxtStarRating.Leave, AddressOf Me.SellerRanking_Leave
        AddHandler Me.rtxtTotalRating.Leave, AddressOf Me.SellerRanking_Leave
        AddHandler Me.chkStarRating.CheckStateChanged, AddressOf Me.chkStarRating_IsCheckedChanged
        AddHandler Me.chkTotalRating.CheckStateChanged, AddressOf Me.chkStarRating_IsCheckedChanged
        AddHandler Me.chkShippingWeight.CheckStateChanged, AddressOf Me.chkShippingWeight_IsCheckedChanged
        AddHandler Me.chkAmazonUS.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.chkAmazonUK.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.chkAmazonFR.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.chkAmazonDE.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.chkAmazonJP.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.chkAmazonCA.ToggleStateChanged, AddressOf Me.CheckedChanged
        AddHandler Me.llblDownload.LinkClicked, AddressOf Me.llblDownload_LinkClicked
        AddHandler Me.itemsGrid.CellClick, AddressOf Me.itemsGrid_CellClick
        AddHandler Me.itemsGrid.CellFormatting, AddressOf Me.itemsGrid_CellFormatting
        AddHandler Me.itemsGrid.ViewCellFormatting, AddressOf Me.itemsGrid_ViewCellFormatting
        AddHandler Me.itemsGrid.RowFormatting, AddressOf Me.itemsGrid_RowFormatting
        AddHandler Me.itemsGrid.RowsChanged, AddressOf Me.itemsGrid_RowsChanged
        AddHandler Me.itemsGrid.CellValueChanging, AddressOf Me.itemsGrid_CellValueChanging

    End Sub

    Friend WithEvents radRibbonBar1 As Telerik.WinControls.UI.RadRibbonBar
    Friend WithEvents ribbonTabHome As Telerik.WinControls.UI.RibbonTab
    Friend WithEvents grpAmazonKeys As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents rbtnCreateAmazonKey As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents grpImport As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents radrbGeneric As Telerik.WinControls.UI.RadRadioButtonElement
    Friend WithEvents rbtnImport As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents rbtnSampleFile As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents grpMarkets As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents grpSellerRating As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents grpData As Telerik.WinControls.UI.RadRibbonBarGroup
    Friend WithEvents rbtnGetData As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents chkShippingWeight As Telerik.WinControls.UI.RadCheckBoxElement
    Friend WithEvents rbtnCheckAll As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents rbtnUncheckAll As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents rbtnExport As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents rdbtnClose As Telerik.WinControls.UI.RadButtonElement
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblPleaseWait As Telerik.WinControls.UI.RadLabel
    Friend WithEvents radWaitng As Telerik.WinControls.UI.RadWaitingBar
    Friend WithEvents llblDownload As System.Windows.Forms.LinkLabel
    Friend WithEvents bgPrice As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgProduct As System.ComponentModel.BackgroundWorker
    Friend WithEvents TelerikMetroTheme1 As Telerik.WinControls.Themes.TelerikMetroTheme
End Class
