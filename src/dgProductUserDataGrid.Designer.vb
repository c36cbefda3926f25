Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

Partial Class dgProductUserDataGrid
    Inherits UserControl

    Private components As System.ComponentModel.IContainer

    Private ProductDataGrid1 As ProductDataGrid
    Private styleProduct As DataGridTableStyle
    Private columnProductProductID As DataGridTextBoxColumn
    Private columnProductProductPLUCode As DataGridTextBoxColumn
    Private columnProductProductEANBarcode As DataGridTextBoxColumn
    Private columnProductProductDescription As DataGridTextBoxColumn
    Private columnProductCyhperType As DataGridTextBoxColumn
    Private columnProductCompanyTypeID As DataGridTextBoxColumn
    Private columnProductCompanyTypeDesc As DataGridTextBoxColumn
    Private columnProductProductTypeID As DataGridTextBoxColumn
    Private columnProductProductType As DataGridTextBoxColumn
    Private columnProductProductPackagingID As DataGridTextBoxColumn
    Private columnProductProductPackaging As DataGridTextBoxColumn
    Private columnProductProductInactive As DataGridBoolColumn
    Private columnProductProductPrice As DataGridTextBoxColumn
    Private columnProductPriceLvl1 As DataGridTextBoxColumn
    Private columnProductPriceLvl2 As DataGridTextBoxColumn
    Private columnProductPriceLvl3 As DataGridTextBoxColumn
    Private columnProductPriceLvl4 As DataGridTextBoxColumn
    Private columnProductPriceLvl5 As DataGridTextBoxColumn
    Private columnProductPriceLvl6 As DataGridTextBoxColumn
    Private columnProductPriceLvl7 As DataGridTextBoxColumn
    Private columnProductPriceLvl8 As DataGridTextBoxColumn
    Private columnProductPriceLvl9 As DataGridTextBoxColumn
    Private columnProductPriceLvl10 As DataGridTextBoxColumn
    Private columnProductPriceLvl11 As DataGridTextBoxColumn
    Private columnProductPriceLvl12 As DataGridTextBoxColumn
    Private columnProductPriceLvl13 As DataGridTextBoxColumn
    Private columnProductPriceLvl14 As DataGridTextBoxColumn
    Private columnProductPriceLvl15 As DataGridTextBoxColumn
    Private columnProductPriceLvl16 As DataGridTextBoxColumn
    Private columnProductPriceLvl17 As DataGridTextBoxColumn
    Private columnProductPriceLvl18 As DataGridTextBoxColumn
    Private columnProductPriceLvl19 As DataGridTextBoxColumn
    Private columnProductPriceLvl20 As DataGridTextBoxColumn
    Private columnProductProductWeightBased As DataGridBoolColumn

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.ProductDataGrid1 = New ProductDataGrid()
        CType(Me.ProductDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.styleProduct = New DataGridTableStyle()
        Me.columnProductProductID = New DataGridTextBoxColumn()
        Me.columnProductProductPLUCode = New DataGridTextBoxColumn()
        Me.columnProductProductEANBarcode = New DataGridTextBoxColumn()
        Me.columnProductProductDescription = New DataGridTextBoxColumn()
        Me.columnProductCyhperType = New DataGridTextBoxColumn()
        Me.columnProductCompanyTypeID = New DataGridTextBoxColumn()
        Me.columnProductCompanyTypeDesc = New DataGridTextBoxColumn()
        Me.columnProductProductTypeID = New DataGridTextBoxColumn()
        Me.columnProductProductType = New DataGridTextBoxColumn()
        Me.columnProductProductPackagingID = New DataGridTextBoxColumn()
        Me.columnProductProductPackaging = New DataGridTextBoxColumn()
        Me.columnProductProductInactive = New DataGridBoolColumn()
        Me.columnProductProductPrice = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl1 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl2 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl3 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl4 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl5 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl6 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl7 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl8 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl9 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl10 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl11 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl12 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl13 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl14 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl15 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl16 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl17 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl18 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl19 = New DataGridTextBoxColumn()
        Me.columnProductPriceLvl20 = New DataGridTextBoxColumn()
        Me.columnProductProductWeightBased = New DataGridBoolColumn()
        Me.SuspendLayout()
        Me.columnProductProductID.HeaderText = ""
        Me.columnProductProductID.MappingName = "ProductID"
        Me.columnProductProductID.ReadOnly = False
        Me.columnProductProductID.Width = 0
        Me.columnProductProductID.Alignment = HorizontalAlignment.Right
        Me.columnProductProductPLUCode.HeaderText = "Code"
        Me.columnProductProductPLUCode.MappingName = "ProductPLUCode"
        Me.columnProductProductPLUCode.ReadOnly = False
        Me.columnProductProductPLUCode.Width = 50
        Me.columnProductProductPLUCode.Alignment = HorizontalAlignment.Right
        Me.columnProductProductEANBarcode.HeaderText = "EAN Barcode"
        Me.columnProductProductEANBarcode.MappingName = "ProductEANBarcode"
        Me.columnProductProductEANBarcode.ReadOnly = False
        Me.columnProductProductEANBarcode.Width = 90
        Me.columnProductProductEANBarcode.Alignment = HorizontalAlignment.Right
        Me.columnProductProductDescription.HeaderText = "Description"
        Me.columnProductProductDescription.MappingName = "ProductDescription"
        Me.columnProductProductDescription.ReadOnly = False
        Me.columnProductProductDescription.Width = 150
        Me.columnProductProductDescription.Format = " "
        Me.columnProductProductDescription.FormatInfo = Nothing
        Me.columnProductCyhperType.HeaderText = "Cypher"
        Me.columnProductCyhperType.MappingName = "CyhperType"
        Me.columnProductCyhperType.ReadOnly = False
        Me.columnProductCyhperType.Width = 65
        Me.columnProductCyhperType.Format = " "
        Me.columnProductCyhperType.FormatInfo = Nothing
        Me.columnProductCompanyTypeID.HeaderText = ""
        Me.columnProductCompanyTypeID.MappingName = "CompanyTypeID"
        Me.columnProductCompanyTypeID.ReadOnly = False
        Me.columnProductCompanyTypeID.Width = 0
        Me.columnProductCompanyTypeID.Alignment = HorizontalAlignment.Right
        Me.columnProductCompanyTypeDesc.HeaderText = "Category"
        Me.columnProductCompanyTypeDesc.MappingName = "CompanyTypeDesc"
        Me.columnProductCompanyTypeDesc.ReadOnly = True
        Me.columnProductCompanyTypeDesc.Width = 80
        Me.columnProductCompanyTypeDesc.Format = " "
        Me.columnProductCompanyTypeDesc.FormatInfo = Nothing
        Me.columnProductProductTypeID.HeaderText = ""
        Me.columnProductProductTypeID.MappingName = "ProductTypeID"
        Me.columnProductProductTypeID.ReadOnly = False
        Me.columnProductProductTypeID.Width = 0
        Me.columnProductProductTypeID.Alignment = HorizontalAlignment.Right
        Me.columnProductProductType.HeaderText = "Type"
        Me.columnProductProductType.MappingName = "ProductType"
        Me.columnProductProductType.ReadOnly = True
        Me.columnProductProductType.Width = 80
        Me.columnProductProductType.Format = " "
        Me.columnProductProductType.FormatInfo = Nothing
        Me.columnProductProductPackagingID.HeaderText = ""
        Me.columnProductProductPackagingID.MappingName = "ProductPackagingID"
        Me.columnProductProductPackagingID.ReadOnly = False
        Me.columnProductProductPackagingID.Width = 0
        Me.columnProductProductPackagingID.Alignment = HorizontalAlignment.Right
        Me.columnProductProductPackaging.HeaderText = "Packaging"
        Me.columnProductProductPackaging.MappingName = "ProductPackaging"
        Me.columnProductProductPackaging.ReadOnly = True
        Me.columnProductProductPackaging.Width = 80
        Me.columnProductProductPackaging.Format = " "
        Me.columnProductProductPackaging.FormatInfo = Nothing
        Me.columnProductProductInactive.HeaderText = ""
        Me.columnProductProductInactive.MappingName = "ProductInactive"
        Me.columnProductProductInactive.ReadOnly = False
        Me.columnProductProductInactive.Width = 0
        Me.columnProductProductInactive.FalseValue = False
        Me.columnProductProductInactive.TrueValue = True
        Me.columnProductProductPrice.HeaderText = "Base Price"
        Me.columnProductProductPrice.MappingName = "ProductPrice"
        Me.columnProductProductPrice.ReadOnly = False
        Me.columnProductProductPrice.Width = 75
        Me.columnProductProductPrice.Alignment = HorizontalAlignment.Right
        Me.columnProductProductPrice.Format = "C"
        Me.columnProductPriceLvl1.HeaderText = "Price Lvl1"
        Me.columnProductPriceLvl1.MappingName = "PriceLvl1"
        Me.columnProductPriceLvl1.ReadOnly = False
        Me.columnProductPriceLvl1.Width = 75
        Me.columnProductPriceLvl1.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl1.Format = "C"
        Me.columnProductPriceLvl2.HeaderText = "Price Lvl2"
        Me.columnProductPriceLvl2.MappingName = "PriceLvl2"
        Me.columnProductPriceLvl2.ReadOnly = False
        Me.columnProductPriceLvl2.Width = 75
        Me.columnProductPriceLvl2.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl2.Format = "C"
        Me.columnProductPriceLvl3.HeaderText = "Price Lvl3"
        Me.columnProductPriceLvl3.MappingName = "PriceLvl3"
        Me.columnProductPriceLvl3.ReadOnly = False
        Me.columnProductPriceLvl3.Width = 75
        Me.columnProductPriceLvl3.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl3.Format = "C"
        Me.columnProductPriceLvl4.HeaderText = "Price Lvl4"
        Me.columnProductPriceLvl4.MappingName = "PriceLvl4"
        Me.columnProductPriceLvl4.ReadOnly = False
        Me.columnProductPriceLvl4.Width = 75
        Me.columnProductPriceLvl4.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl4.Format = "C"
        Me.columnProductPriceLvl5.HeaderText = "Price Lvl5"
        Me.columnProductPriceLvl5.MappingName = "PriceLvl5"
        Me.columnProductPriceLvl5.ReadOnly = False
        Me.columnProductPriceLvl5.Width = 75
        Me.columnProductPriceLvl5.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl5.Format = "C"
        Me.columnProductPriceLvl6.HeaderText = "Price Lvl6"
        Me.columnProductPriceLvl6.MappingName = "PriceLvl6"
        Me.columnProductPriceLvl6.ReadOnly = False
        Me.columnProductPriceLvl6.Width = 75
        Me.columnProductPriceLvl6.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl6.Format = "C"
        Me.columnProductPriceLvl7.HeaderText = "Price Lvl7"
        Me.columnProductPriceLvl7.MappingName = "PriceLvl7"
        Me.columnProductPriceLvl7.ReadOnly = False
        Me.columnProductPriceLvl7.Width = 75
        Me.columnProductPriceLvl7.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl7.Format = "C"
        Me.columnProductPriceLvl8.HeaderText = "Price Lvl8"
        Me.columnProductPriceLvl8.MappingName = "PriceLvl8"
        Me.columnProductPriceLvl8.ReadOnly = False
        Me.columnProductPriceLvl8.Width = 75
        Me.columnProductPriceLvl8.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl8.Format = "C"
        Me.columnProductPriceLvl9.HeaderText = "Price Lvl9"
        Me.columnProductPriceLvl9.MappingName = "PriceLvl9"
        Me.columnProductPriceLvl9.ReadOnly = False
        Me.columnProductPriceLvl9.Width = 75
        Me.columnProductPriceLvl9.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl9.Format = "C"
        Me.columnProductPriceLvl10.HeaderText = "Price Lvl10"
        Me.columnProductPriceLvl10.MappingName = "PriceLvl10"
        Me.columnProductPriceLvl10.ReadOnly = False
        Me.columnProductPriceLvl10.Width = 75
        Me.columnProductPriceLvl10.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl10.Format = "C"
        Me.columnProductPriceLvl11.HeaderText = "Price Lvl11"
        Me.columnProductPriceLvl11.MappingName = "PriceLvl11"
        Me.columnProductPriceLvl11.ReadOnly = False
        Me.columnProductPriceLvl11.Width = 75
        Me.columnProductPriceLvl11.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl11.Format = "C"
        Me.columnProductPriceLvl12.HeaderText = "Price Lvl12"
        Me.columnProductPriceLvl12.MappingName = "PriceLvl12"
        Me.columnProductPriceLvl12.ReadOnly = False
        Me.columnProductPriceLvl12.Width = 75
        Me.columnProductPriceLvl12.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl12.Format = "C"
        Me.columnProductPriceLvl13.HeaderText = "Price Lvl13"
        Me.columnProductPriceLvl13.MappingName = "PriceLvl13"
        Me.columnProductPriceLvl13.ReadOnly = False
        Me.columnProductPriceLvl13.Width = 75
        Me.columnProductPriceLvl13.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl13.Format = "C"
        Me.columnProductPriceLvl14.HeaderText = "Price Lvl14"
        Me.columnProductPriceLvl14.MappingName = "PriceLvl14"
        Me.columnProductPriceLvl14.ReadOnly = False
        Me.columnProductPriceLvl14.Width = 75
        Me.columnProductPriceLvl14.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl14.Format = "C"
        Me.columnProductPriceLvl15.HeaderText = "Price Lvl15"
        Me.columnProductPriceLvl15.MappingName = "PriceLvl15"
        Me.columnProductPriceLvl15.ReadOnly = False
        Me.columnProductPriceLvl15.Width = 75
        Me.columnProductPriceLvl15.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl15.Format = "C"
        Me.columnProductPriceLvl16.HeaderText = "Price Lvl16"
        Me.columnProductPriceLvl16.MappingName = "PriceLvl16"
        Me.columnProductPriceLvl16.ReadOnly = False
        Me.columnProductPriceLvl16.Width = 75
        Me.columnProductPriceLvl16.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl16.Format = "C"
        Me.columnProductPriceLvl17.HeaderText = "Price Lvl17"
        Me.columnProductPriceLvl17.MappingName = "PriceLvl17"
        Me.columnProductPriceLvl17.ReadOnly = False
        Me.columnProductPriceLvl17.Width = 75
        Me.columnProductPriceLvl17.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl17.Format = "C"
        Me.columnProductPriceLvl18.HeaderText = "Price Lvl18"
        Me.columnProductPriceLvl18.MappingName = "PriceLvl18"
        Me.columnProductPriceLvl18.ReadOnly = False
        Me.columnProductPriceLvl18.Width = 75
        Me.columnProductPriceLvl18.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl18.Format = "C"
        Me.columnProductPriceLvl19.HeaderText = "Price Lvl19"
        Me.columnProductPriceLvl19.MappingName = "PriceLvl19"
        Me.columnProductPriceLvl19.ReadOnly = False
        Me.columnProductPriceLvl19.Width = 75
        Me.columnProductPriceLvl19.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl19.Format = "C"
        Me.columnProductPriceLvl20.HeaderText = "Price Lvl20"
        Me.columnProductPriceLvl20.MappingName = "PriceLvl20"
        Me.columnProductPriceLvl20.ReadOnly = False
        Me.columnProductPriceLvl20.Width = 75
        Me.columnProductPriceLvl20.Alignment = HorizontalAlignment.Right
        Me.columnProductPriceLvl20.Format = "C"
        Me.columnProductProductWeightBased.HeaderText = "Wgt-Based"
        Me.columnProductProductWeightBased.MappingName = "ProductWeightBased"
        Me.columnProductProductWeightBased.ReadOnly = False
        Me.columnProductProductWeightBased.Width = 75
        Me.columnProductProductWeightBased.FalseValue = False
        Me.columnProductProductWeightBased.TrueValue = True
        Me.styleProduct.DataGrid = Me.ProductDataGrid1
        Me.styleProduct.MappingName = "Product"
        Me.styleProduct.AlternatingBackColor = Color.Lavender
        Me.styleProduct.BackColor = Color.WhiteSmoke
        Me.styleProduct.ForeColor = Color.MidnightBlue
        Me.styleProduct.GridLineColor = Color.DarkGray
        Me.styleProduct.HeaderBackColor = Color.MidnightBlue
        Me.styleProduct.HeaderFont = New Font("Tahoma", 9.0F, FontStyle.Bold)
        Me.styleProduct.HeaderForeColor = Color.WhiteSmoke
        Me.styleProduct.LinkColor = Color.Teal
        Me.styleProduct.SelectionBackColor = Color.CadetBlue
        Me.styleProduct.SelectionForeColor = Color.WhiteSmoke
        Me.styleProduct.GridColumnStyles.AddRange(New DataGridColumnStyle() {Me.columnProductProductID, Me.columnProductProductPLUCode, Me.columnProductProductEANBarcode, Me.columnProductProductDescription, Me.columnProductCyhperType, Me.columnProductCompanyTypeID, Me.columnProductCompanyTypeDesc, Me.columnProductProductTypeID, Me.columnProductProductType, Me.columnProductProductPackagingID, Me.columnProductProductPackaging, Me.columnProductProductInactive, Me.columnProductProductPrice, Me.columnProductPriceLvl1, Me.columnProductPriceLvl2, Me.columnProductPriceLvl3, Me.columnProductPriceLvl4, Me.columnProductPriceLvl5, Me.columnProductPriceLvl6, Me.columnProductPriceLvl7, Me.columnProductPriceLvl8, Me.columnProductPriceLvl9, Me.columnProductPriceLvl10, Me.columnProductPriceLvl11, Me.columnProductPriceLvl12, Me.columnProductPriceLvl13, Me.columnProductPriceLvl14, Me.columnProductPriceLvl15, Me.columnProductPriceLvl16, Me.columnProductPriceLvl17, Me.columnProductPriceLvl18, Me.columnProductPriceLvl19, Me.columnProductPriceLvl20, Me.columnProductProductWeightBased})
        Me.ProductDataGrid1.Visible = True
        Me.ProductDataGrid1.Location = New Point(0, 0)
        Me.ProductDataGrid1.Name = "ProductDataGrid1"
        Me.ProductDataGrid1.Tag = "Product"
        Me.ProductDataGrid1.Size = New Size(512, 324)
        Me.ProductDataGrid1.AlternatingBackColor = Color.Lavender
        Me.ProductDataGrid1.BackColor = Color.WhiteSmoke
        Me.ProductDataGrid1.BackgroundColor = Color.WhiteSmoke
        Me.ProductDataGrid1.BorderStyle = BorderStyle.None
        Me.ProductDataGrid1.CaptionBackColor = Color.LightSteelBlue
        Me.ProductDataGrid1.CaptionForeColor = Color.MidnightBlue
        Me.ProductDataGrid1.CreateTableStyles = False
        Me.ProductDataGrid1.Dock = DockStyle.Fill
        Me.ProductDataGrid1.FillAtStartup = False
        Me.ProductDataGrid1.FlatMode = True
        Me.ProductDataGrid1.Font = New Font("Tahoma", 9.0F)
        Me.ProductDataGrid1.ForeColor = Color.MidnightBlue
        Me.ProductDataGrid1.GridLineColor = Color.DarkGray
        Me.ProductDataGrid1.HeaderBackColor = Color.MidnightBlue
        Me.ProductDataGrid1.HeaderFont = New Font("Tahoma", 9.0F, FontStyle.Bold)
        Me.ProductDataGrid1.HeaderForeColor = Color.WhiteSmoke
        Me.ProductDataGrid1.LinkColor = Color.Teal
        Me.ProductDataGrid1.ParentRowsBackColor = Color.Gainsboro
        Me.ProductDataGrid1.ParentRowsForeColor = Color.MidnightBlue
        Me.ProductDataGrid1.SelectionBackColor = Color.CadetBlue
        Me.ProductDataGrid1.SelectionForeColor = Color.WhiteSmoke
        Me.ProductDataGrid1.TableStyles.AddRange(New DataGridTableStyle() {Me.styleProduct})
        Me.Controls.AddRange(New Control() {Me.ProductDataGrid1})
        Me.Name = "dgProductUserDataGrid"
        Me.Size = New Size(512, 324)
        AddHandler Me.Load, AddressOf Me.dgProductUserDataGrid_Load
        CType(Me.ProductDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
