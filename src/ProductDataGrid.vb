' Shows Product rows in a Windows Forms data grid and loads them through an adapter taken from
' DataAdapterFactory. The constructor installs a factory provider if none is set, gets the
' adapter, and binds a DataView over the Product table of a new ProductDataSet. At runtime,
' InitLayout builds the table styles and then may call Fill. Fill clears the data set and loads
' either all rows or one page of PageSize rows, with a method chosen by FillMethod. When the
' vertical scroll bar nears its end, the handler advances m_StartRow by PageSize and calls ReFill,
' which loads the next page into the same data set without clearing it.
Imports SMS
Imports Deklarit.Exception
Imports Deklarit.Components
Imports Deklarit.UserProfile
Imports Deklarit.WinHelper
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports Deklarit.Components.DeklaritDataGrid
Imports Deklarit.ModelDrivenTransfer

''' <summary>
''' The fields hold the data set, adapter and view that the grid binds to. The properties choose how
''' rows are loaded, and the Grid Style region sets column layout and appearance for the Product and
''' ProductException tables.
''' </summary>
Public Class ProductDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

    ''' <summary>
    ''' Data set whose Product table the grid shows. Fill clears it before loading, and ReFill adds
    ''' to it without clearing.
    ''' </summary>
    Protected dsProductDataSet1 As ProductDataSet
    ''' <summary>
    ''' Adapter that loads rows. Fill replaces it from the factory on every call, while ReFill uses
    ''' whichever adapter the constructor or the last Fill stored.
    ''' </summary>
    Protected daProductDataAdapter1 As IProductDataAdapter
    ''' <summary>
    ''' The grid's DataSource is this view, not the table itself, so replacing the data set only
    ''' needs the view's Table to be reassigned.
    ''' </summary>
    Protected dv1 As DataView

#Region "Constructor"

    ''' <summary>
    ''' The order matters. The adapter must exist before SetGridProperties receives it, and the view
    ''' must point at the Product table before it becomes the DataSource.
    ''' </summary>
    Public Sub New()

        ' A provider is installed only when none is set yet, so a provider assigned by the
        ' application before the grid is created is kept instead of SimpleDataAdapterFactory.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If (Not DataAdapterFactory.Provider Is Nothing) Then
            daProductDataAdapter1 = DataAdapterFactory.GetProductDataAdapter
        End If

        ' A fresh, empty data set. Nothing is loaded here; rows arrive only through Fill or
        ' ReFill.
        dsProductDataSet1 = New ProductDataSet
        dv1 = New DataView
        dv1.Table = dsProductDataSet1.Product
        Me.DataSource = dv1

        SetGridProperties(daProductDataAdapter1, dsProductDataSet1)

        ' Names offered for FillMethod. Every entry other than "Fill" starts with the six
        ' characters "FillBy", which Fill and ReFill depend on when they cut those characters off
        ' to build the paged method name.
        myFillMethods = New TypeConverter.StandardValuesCollection(New String() {"Fill", "FillByProductGroupID", "FillByProductAreaID", "FillBySpecieCode", "FillByProductLocationID", "FillByCyhperType", "FillByCompanyTypeID", "FillByProductTypeID", "FillByProductPackagingID"})

        ' This subscription drives paging. Without it, only the first page loaded by Fill would
        ' ever appear while FillByPage is True.
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub

#End Region


#Region "Properties"


    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As ProductDataSet
        Get
            ' Assigning a new data set rebinds dv1, and so the grid, to its Product table.
            Return dsProductDataSet1
        End Get
        Set(ByVal Value As ProductDataSet)
            ' Passing Nothing stores Nothing in the field but leaves dv1 on the previous table, so
            ' the grid keeps showing the old rows.
            dsProductDataSet1 = Value
            If Not Value Is Nothing Then dv1.Table = dsProductDataSet1.Product
        End Set
    End Property
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IProductDataAdapter
        Get
            Return daProductDataAdapter1
        End Get
    End Property
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property

    ''' <summary>
    ''' When True, Fill loads only the first PageSize rows and scrolling near the bottom loads
    ''' further pages. When False, Fill loads every row at once and ReFill does nothing.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Rows per page. This value is both the count passed to the adapter and the step by which the
    ''' scroll handler advances m_StartRow. With the default of 60, successive pages start at rows
    ''' 0, 60, 120 and so on.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Name of the adapter method used for loading. "Fill" calls the adapter's Fill or FillPage
    ''' directly; any other value is looked up by reflection on the adapter's runtime type, so it
    ''' must match a public method name exactly, including case.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    <DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property


    ''' <summary>
    ''' This property and the seven FillBy properties below it each pair by name with one entry of
    ''' myFillMethods. The class only stores their values and never reads them itself.
    ''' </summary>
    Protected m_FillByProductGroupIDproductGroupID As Integer
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductGroupIDproductGroupID() As Integer
        Get
            Return m_FillByProductGroupIDproductGroupID
        End Get
        Set(ByVal Value As Integer)
            m_FillByProductGroupIDproductGroupID = Value
        End Set
    End Property

    Protected m_FillByProductAreaIDproductAreaID As Integer
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductAreaIDproductAreaID() As Integer
        Get
            Return m_FillByProductAreaIDproductAreaID
        End Get
        Set(ByVal Value As Integer)
            m_FillByProductAreaIDproductAreaID = Value
        End Set
    End Property

    Protected m_FillBySpecieCodespecieCode As Short
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillBySpecieCodespecieCode() As Short
        Get
            Return m_FillBySpecieCodespecieCode
        End Get
        Set(ByVal Value As Short)
            m_FillBySpecieCodespecieCode = Value
        End Set
    End Property

    Protected m_FillByProductLocationIDproductLocationID As Integer
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductLocationIDproductLocationID() As Integer
        Get
            Return m_FillByProductLocationIDproductLocationID
        End Get
        Set(ByVal Value As Integer)
            m_FillByProductLocationIDproductLocationID = Value
        End Set
    End Property

    Protected m_FillByCyhperTypecyhperType As String
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCyhperTypecyhperType() As String
        Get
            Return m_FillByCyhperTypecyhperType
        End Get
        Set(ByVal Value As String)
            m_FillByCyhperTypecyhperType = Value
        End Set
    End Property

    Protected m_FillByCompanyTypeIDcompanyTypeID As Short
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Short
        Get
            Return m_FillByCompanyTypeIDcompanyTypeID
        End Get
        Set(ByVal Value As Short)
            m_FillByCompanyTypeIDcompanyTypeID = Value
        End Set
    End Property

    Protected m_FillByProductTypeIDproductTypeID As Integer
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductTypeIDproductTypeID() As Integer
        Get
            Return m_FillByProductTypeIDproductTypeID
        End Get
        Set(ByVal Value As Integer)
            m_FillByProductTypeIDproductTypeID = Value
        End Set
    End Property

    Protected m_FillByProductPackagingIDproductPackagingID As Integer
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductPackagingIDproductPackagingID() As Integer
        Get
            Return m_FillByProductPackagingIDproductPackagingID
        End Get
        Set(ByVal Value As Integer)
            m_FillByProductPackagingIDproductPackagingID = Value
        End Set
    End Property


#End Region
    ''' <summary>
    ''' Runs once the control is laid out. Styles are built before data is loaded, so the first rows
    ''' appear with the configured columns.
    ''' </summary>
    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' Skipped in the designer, so no styles are built and no adapter is called while the form
        ' is being edited.
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            myLoadData()
        End If

    End Sub
    ''' <summary>
    ''' Builds table styles only when the inherited CreateTableStyles flag is set; otherwise the
    ''' grid keeps whatever styles it already has.
    ''' </summary>
    Public Sub CreateGridTablesStyles()

        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub
    ''' <summary>
    ''' Startup load used by InitLayout. It fills only when the inherited FillAtStartup flag is set,
    ''' and an override can replace this policy.
    ''' </summary>
    Public Overridable Sub myLoadData()

        If FillAtStartup Then
            Me.Fill()
        End If

    End Sub

    ''' <summary>
    ''' Reloads from the start. It fetches a new adapter, empties the data set, resets paging to row
    ''' 0 and then loads using FillByPage and FillMethod. Exceptions other than Deklarit.Exception
    ''' are not caught and reach the caller.
    ''' </summary>
    Public Overridable Sub Fill()

        Try

            ' Asking the factory again on each Fill means a provider changed after construction
            ' takes effect on the next reload.
            If (Not DataAdapterFactory.Provider Is Nothing) Then
                daProductDataAdapter1 = DataAdapterFactory.GetProductDataAdapter
            End If

            ' Clearing first makes Fill a full reload: rows from earlier pages or earlier fill
            ' methods do not stay mixed with the new ones.
            dsProductDataSet1.Clear()
            ' Paging restarts with the reload, so the next scroll-triggered ReFill asks for row
            ' PageSize, for example 60, instead of continuing from an earlier position.
            m_StartRow = 0

            If FillByPage Then
                If FillMethod = "Fill" Then
                    ' Loads rows 0 through PageSize minus one. With the default of 60, that is the
                    ' first 60 rows.
                    daProductDataAdapter1.FillPage(dsProductDataSet1, 0, PageSize)
                Else
                    ' Builds the paged variant of the chosen method. For example,
                    ' "FillByProductGroupID".Substring(6) gives "ProductGroupID", so the adapter
                    ' is asked for "FillPageByProductGroupID". GetMethod returns Nothing if the
                    ' adapter has no such method.
                    Dim fillByMethod As System.Reflection.MethodInfo = daProductDataAdapter1.GetType.GetMethod("FillPageBy" + FillMethod.Substring(6))
                    ' The found method, start row 0 and PageSize go to InvokeFillByMethod together
                    ' with the method name, adapter and data set.
                    InvokeFillByMethod(FillMethod, daProductDataAdapter1, dsProductDataSet1, fillByMethod, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daProductDataAdapter1.Fill(dsProductDataSet1)
                Else
                    ' Without paging, FillMethod itself is looked up, so "FillBySpecieCode" is
                    ' searched for by that exact name.
                    Dim fillByMethod As System.Reflection.MethodInfo = daProductDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daProductDataAdapter1, dsProductDataSet1, fillByMethod)
                End If
            End If

        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is handled here. Its message is passed to ShowMessage, and
            ' the data set stays cleared, possibly with only part of a page loaded.
            ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one more page starting at startRow into the existing data set without clearing it,
    ''' using the same method selection as Fill. It does not fetch a new adapter from the factory.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try

            ' With FillByPage False there is no paged method to call, so the call does nothing
            ' even though the scroll handler has already advanced m_StartRow.
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductDataAdapter1.FillPage(dsProductDataSet1, startRow, PageSize)
                Else
                    Dim fillByMethod As System.Reflection.MethodInfo = daProductDataAdapter1.GetType.GetMethod("FillPageBy" + FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductDataAdapter1, dsProductDataSet1, fillByMethod, startRow, PageSize)
                End If
            End If

        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub

#Region "Paging"

    ''' <summary>
    ''' Row index of the most recently requested page. Fill sets it to 0, and each scroll-triggered
    ''' load adds m_PageSize.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    ''' <summary>
    ''' Loads the next page when the bar reaches its last screenful. It is attached in the
    ''' constructor to the inherited VertScrollBar.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A scroll bar of a class derived from VScrollBar matches too (Mono's grid uses one).
        If TypeOf sender Is VScrollBar Then

            Dim scroll As ScrollBar = sender
            ' The position is captured before the load so it can be written back afterward,
            ' keeping the user's place even if the newly loaded rows change the bar.
            Dim previousValue As Integer = scroll.Value

            ' True when the visible window reaches the end of the range. For example, with Maximum
            ' 100 and LargeChange 20, a Value of 80 gives 100 >= 100, which triggers a load, while
            ' a Value of 79 does not.
            If scroll.Value + scroll.LargeChange >= scroll.Maximum Then
                ' The start row moves by one page whether or not ReFill actually loads anything.
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If

            ' If the load changed the bar's value, this assignment raises ValueChanged again and
            ' the handler runs once more with the restored position, loading another page if it is
            ' still at the end.
            scroll.Value = previousValue

        End If
    End Sub

#End Region


#Region "Grid Style"

    ''' <summary>
    ''' TableStyles is this grid's own collection. The dataGrid1 argument only supplies appearance
    ''' values, and the only call, from CreateGridTablesStyles, passes Me.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
        ' Styles are added only when the collection is empty, so styles defined in the designer,
        ' or built by an earlier call, are kept and never duplicated.
        If TableStyles.Count = 0 Then
            TableStyles.Clear()

            Dim myGridTableStyle As DataGridTableStyle
            ' The grid uses the table style whose MappingName matches the table it is showing:
            ' Product for the main list.
            myGridTableStyle = GetTableStyleProduct(dataGrid1)
            TableStyles.Add(myGridTableStyle)

            ' The second style applies whenever the grid shows a table named ProductException.
            myGridTableStyle = GetTableStyleProductException(dataGrid1)
            TableStyles.Add(myGridTableStyle)

        End If
    End Sub

    ''' <summary>
    ''' Builds the Product table style. Columns appear in the order they are added, and each
    ''' MappingName must equal a column name in the Product table for that column style to bind.
    ''' </summary>
    Private Function GetTableStyleProduct(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim myGridTableStyle As DataGridTableStyle = New DataGridTableStyle

        ' Create a new grid table style.
        ' Set the MappingName to the name of the table in the dataset.
        myGridTableStyle.MappingName = "Product"

        ' Create new, explicit column styles for the grid
        ' and explicitly map them to columns in the dataset.

        Dim myGridColumnStyle As DataGridColumnStyle = Nothing

        ' All column styles go through one DataGridColumnStyle variable. Each one is created,
        ' configured and added before the variable is reused, so every Add receives a distinct
        ' object.
        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product PLU Code"
        myGridColumnStyle.MappingName = "ProductPLUCode"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 144
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        ' Right alignment is used for the numeric ID and amount columns; text columns keep the
        ' default left alignment.
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product EAN Barcode"
        myGridColumnStyle.MappingName = "ProductEANBarcode"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 171
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Accounting Code"
        myGridColumnStyle.MappingName = "ProductAccountingCode"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 207
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Customer Code"
        myGridColumnStyle.MappingName = "ProductCustomerCode"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 189
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Description"
        myGridColumnStyle.MappingName = "ProductDescription"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Cyhper Type"
        myGridColumnStyle.MappingName = "CyhperType"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 180
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Company Type ID"
        myGridColumnStyle.MappingName = "CompanyTypeID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 135
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Company Type"
        myGridColumnStyle.MappingName = "CompanyTypeDesc"
        ' Description columns such as this one are read-only, while the ID column placed just
        ' before each of them stays editable.
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product Type ID"
        myGridColumnStyle.MappingName = "ProductTypeID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 135
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Type Order"
        myGridColumnStyle.MappingName = "ProductTypeOrder"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Type"
        myGridColumnStyle.MappingName = "ProductType"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product Packaging ID"
        myGridColumnStyle.MappingName = "ProductPackagingID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 180
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Packaging"
        myGridColumnStyle.MappingName = "ProductPackaging"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Location ID"
        myGridColumnStyle.MappingName = "ProductLocationID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Location"
        myGridColumnStyle.MappingName = "ProductLocationDescription"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product Area ID"
        myGridColumnStyle.MappingName = "ProductAreaID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 135
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Area Description"
        myGridColumnStyle.MappingName = "ProductAreaDescription"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product Group ID"
        myGridColumnStyle.MappingName = "ProductGroupID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 144
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Group Description"
        myGridColumnStyle.MappingName = "ProductGroupDescription"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Specie Code"
        myGridColumnStyle.MappingName = "SpecieCode"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Specie Description"
        myGridColumnStyle.MappingName = "SpecieDescription"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        ' DataGridBoolColumn shows a check box, so the mapped column is expected to hold Boolean
        ' values.
        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Product Inactive"
        myGridColumnStyle.MappingName = "ProductInactive"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 144
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Product Tax"
        myGridColumnStyle.MappingName = "ProductTax"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        ' The cast is needed because Format belongs to DataGridTextBoxColumn, not to the base type
        ' of the variable. "F2" shows two decimals, so 12.5 appears as "12.50" and 3 as "3.00".
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Product Cost"
        myGridColumnStyle.MappingName = "ProductCost"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 108
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Product Price"
        myGridColumnStyle.MappingName = "ProductPrice"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 117
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl1"
        myGridColumnStyle.MappingName = "PriceLvl1"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl2"
        myGridColumnStyle.MappingName = "PriceLvl2"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl3"
        myGridColumnStyle.MappingName = "PriceLvl3"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl4"
        myGridColumnStyle.MappingName = "PriceLvl4"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl5"
        myGridColumnStyle.MappingName = "PriceLvl5"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl6"
        myGridColumnStyle.MappingName = "PriceLvl6"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl7"
        myGridColumnStyle.MappingName = "PriceLvl7"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl8"
        myGridColumnStyle.MappingName = "PriceLvl8"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl9"
        myGridColumnStyle.MappingName = "PriceLvl9"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl10"
        myGridColumnStyle.MappingName = "PriceLvl10"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl11"
        myGridColumnStyle.MappingName = "PriceLvl11"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl12"
        myGridColumnStyle.MappingName = "PriceLvl12"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl13"
        myGridColumnStyle.MappingName = "PriceLvl13"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl14"
        myGridColumnStyle.MappingName = "PriceLvl14"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl15"
        myGridColumnStyle.MappingName = "PriceLvl15"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl16"
        myGridColumnStyle.MappingName = "PriceLvl16"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl17"
        myGridColumnStyle.MappingName = "PriceLvl17"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl18"
        myGridColumnStyle.MappingName = "PriceLvl18"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl19"
        myGridColumnStyle.MappingName = "PriceLvl19"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Price Lvl20"
        myGridColumnStyle.MappingName = "PriceLvl20"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 99
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Product Weight Based"
        myGridColumnStyle.MappingName = "ProductWeightBased"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 180
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Product Weight"
        myGridColumnStyle.MappingName = "ProductWeight"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 126
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Product Order Warn"
        myGridColumnStyle.MappingName = "ProductOrderWarn"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 162
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Custom Text1"
        myGridColumnStyle.MappingName = "ProductCustomText1"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 180
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Product Custom Text2"
        myGridColumnStyle.MappingName = "ProductCustomText2"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 180
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        'properties from grid's property window
        myGridTableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        ' A table style's own colors and settings replace the grid's while that style is active,
        ' so they are copied from the grid. Without this, changes made in the property window
        ' would not show on this table.
        myGridTableStyle.BackColor = dataGrid.BackColor
        myGridTableStyle.ForeColor = dataGrid.ForeColor
        myGridTableStyle.GridLineColor = dataGrid.GridLineColor
        myGridTableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        myGridTableStyle.HeaderFont = dataGrid.HeaderFont
        myGridTableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        myGridTableStyle.LinkColor = dataGrid.LinkColor
        myGridTableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        myGridTableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        myGridTableStyle.AllowSorting = dataGrid.AllowSorting
        myGridTableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        myGridTableStyle.GridLineStyle = dataGrid.GridLineStyle
        ' Copying ReadOnly means a read-only grid also stays read-only under this style, whatever
        ' the individual column styles say.
        myGridTableStyle.ReadOnly = dataGrid.ReadOnly
        myGridTableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return myGridTableStyle

    End Function

    ''' <summary>
    ''' Builds the style for the ProductException table in the same way as the Product style, with
    ''' its own columns, and takes appearance from the same grid.
    ''' </summary>
    Private Function GetTableStyleProductException(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim myGridTableStyle As DataGridTableStyle = New DataGridTableStyle

        'Create a new grid table style.
        'Set the MappingName to the name of the table in the dataset.
        myGridTableStyle.MappingName = "ProductException"

        'Create new, explicit column styles for the grid
        'and explicitly map them to columns in the dataset.

        Dim myGridColumnStyle As DataGridColumnStyle = Nothing

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Product ID"
        myGridColumnStyle.MappingName = "ProductID"
        ' ProductID is read-only in this style, so the product a ProductException row belongs to
        ' cannot be changed from the grid.
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        myGridColumnStyle.HeaderText = "Company ID"
        myGridColumnStyle.MappingName = "CompanyID"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.HeaderText = "Company Name"
        myGridColumnStyle.MappingName = "CompanyName"
        myGridColumnStyle.ReadOnly = True
        myGridColumnStyle.Width = 450
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridTextBoxColumn
        myGridColumnStyle.Alignment = HorizontalAlignment.Right
        DirectCast(myGridColumnStyle, DataGridTextBoxColumn).Format = "F2"
        myGridColumnStyle.HeaderText = "Exception Price"
        myGridColumnStyle.MappingName = "ExceptionPrice"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 135
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        ' Date columns use a picker column, which edits values through a DateTimePicker instead of
        ' free text.
        myGridColumnStyle = New DataGridDateTimePickerColumn
        ' The pattern shows the day without a leading zero, the month as two digits, a four-digit
        ' year, and a 12-hour clock with the AM/PM designator.
        DirectCast(myGridColumnStyle, DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' A DateTimePicker applies CustomFormat only when Format is Custom, so this line is
        ' required for the pattern above to take effect.
        DirectCast(myGridColumnStyle, DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Custom
        myGridColumnStyle.HeaderText = "Start Date"
        myGridColumnStyle.MappingName = "ExceptionStartDate"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 153
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridDateTimePickerColumn
        DirectCast(myGridColumnStyle, DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        DirectCast(myGridColumnStyle, DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Custom
        myGridColumnStyle.HeaderText = "End Date"
        myGridColumnStyle.MappingName = "ExceptionEndDate"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 153
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        ' A check box column for the ExceptionDateRequired flag, kept next to the start and end
        ' dates it concerns.
        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Exception Date Required"
        myGridColumnStyle.MappingName = "ExceptionDateRequired"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 207
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        myGridColumnStyle = New DataGridBoolColumn
        myGridColumnStyle.HeaderText = "Active"
        myGridColumnStyle.MappingName = "ExceptionActive"
        myGridColumnStyle.ReadOnly = False
        myGridColumnStyle.Width = 54
        myGridTableStyle.GridColumnStyles.Add(myGridColumnStyle)

        'properties from grid's property window
        myGridTableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        ' As with the Product style, appearance is copied from the grid so this table matches the
        ' grid's property-window settings.
        myGridTableStyle.BackColor = dataGrid.BackColor
        myGridTableStyle.ForeColor = dataGrid.ForeColor
        myGridTableStyle.GridLineColor = dataGrid.GridLineColor
        myGridTableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        myGridTableStyle.HeaderFont = dataGrid.HeaderFont
        myGridTableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        myGridTableStyle.LinkColor = dataGrid.LinkColor
        myGridTableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        myGridTableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        myGridTableStyle.AllowSorting = dataGrid.AllowSorting
        myGridTableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        myGridTableStyle.GridLineStyle = dataGrid.GridLineStyle
        myGridTableStyle.ReadOnly = dataGrid.ReadOnly
        myGridTableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return myGridTableStyle

    End Function

#End Region


End Class
