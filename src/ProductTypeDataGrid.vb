' Shows product type rows in a Windows Forms data grid and loads them through an adapter obtained
' from a shared factory. The constructor binds a DataView over the dataset's ProductType table as
' the grid's data source. InitLayout then builds the column style and, outside design mode, may
' run Fill. Fill clears the dataset and loads either every row or a first page, using a named
' adapter method when FillMethod is not "Fill". Scrolling near the bottom advances m_StartRow by
' PageSize and calls ReFill, which adds the following page to the same dataset.
Imports SMS
Imports Deklarit
Imports Deklarit.Components
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms

Public Class ProductTypeDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

    '******************************************************************************
    ' Declare and New DataSet and DataAdapters
    '******************************************************************************

    Protected dsProductTypeDataSet1 As ProductTypeDataSet
    ''' <summary>
    ''' Replaced on each Fill when the factory has a provider, so DataAdapter can return a different
    ''' object after a fill.
    ''' </summary>
    Protected daProductTypeDataAdapter1 As IProductTypeDataAdapter
    ''' <summary>
    ''' Grid data source; it is pointed at the ProductType table of each non-Nothing dataset
    ''' assigned through DataSet.
    ''' </summary>
    Protected dv1 As DataView

    ' Fill mode properties
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Row offset of the last page requested. Fill resets it to 0 and each scroll to the bottom
    ''' adds m_PageSize, so with the default 60 pages start at rows 0, 60, 120.
    ''' </summary>
    Protected m_StartRow As Integer = 0



    Public Sub New()
        MyBase.New()

        ' If no provider is defined use the default one
        If DataAdapterFactory.Provider Is Nothing Then
            ' Provider is shared through the factory type, so only the first grid constructed
            ' without one installs this default. It is created by assembly and type name and
            ' unwrapped from the returned ObjectHandle.
            Dim handle As Runtime.Remoting.ObjectHandle = Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory")
            DataAdapterFactory.Provider = DirectCast(handle.Unwrap(), IDataAdapterFactory)
        End If

        '******************************************************************************
        ' Create New DataAdapters and DataSets
        '******************************************************************************
        daProductTypeDataAdapter1 = SMS.DataAdapterFactory.GetProductTypeDataAdapter
        dsProductTypeDataSet1 = New ProductTypeDataSet
        dv1 = New DataView
        dv1.Table = dsProductTypeDataSet1.ProductType
        Me.DataSource = dv1
        Me.SetGridProperties(daProductTypeDataAdapter1, dsProductTypeDataSet1)
        ' Manage vertical scroll bar to implement paging
        AddHandler MyBase.VertScrollBar.ValueChanged, New EventHandler(AddressOf VertScrollBar_ValueChanged)
    End Sub


#Region "Public Properties"
    <System.ComponentModel.Category("Deklarit Work With ")> _
            <System.ComponentModel.Browsable(False)> _
           Public Overridable Property DataSet() As ProductTypeDataSet
        Get
            Return dsProductTypeDataSet1
        End Get
        Set(ByVal value As ProductTypeDataSet)
            dsProductTypeDataSet1 = value
            ' A Nothing value is stored but leaves the view on its previous table.
            If value IsNot Nothing Then
                dv1.Table = value.ProductType
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
            <System.ComponentModel.Browsable(False)> _
                 Public Overridable ReadOnly Property DataAdapter() As IProductTypeDataAdapter
        Get
            Return daProductTypeDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
                         Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property

    <System.ComponentModel.DefaultValue(True)> _
                Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            ' When False, Fill loads all rows at once and ReFill does nothing, so scrolling no
            ' longer loads further pages.
            m_FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> _
                Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            ' Sets the row count of each FillPage request and how far m_StartRow advances per
            ' scroll-triggered load.
            m_PageSize = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
                                                       Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The one and only method to call that manages grid creation in a global manner.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        ' Skipped in the designer so that no style building or data load runs at design time;
        ' styles are built before the load.
        If Me.DesignMode = False Then
            CreateGridTablesStyles()
            myLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Creates the grid table styles when the CreateTableStyles property is set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateGridTablesStyles()
        If Me.CreateTableStyles = True Then
            SetDataGridStyle(Me)
        End If
    End Sub
    ''' <summary>
    ''' Loads the data by calling Fill when the FillAtStartup property is set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub myLoadData()
        If Me.FillAtStartup Then
            Fill()
        End If
    End Sub

    ''' <summary>
    ''' Fill the the Grid with a call to the DataAdapter and a refresh of the DataGrid.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Fill()
        Try
            ' Fetches a fresh adapter from the shared provider before every full fill, so a
            ' provider changed after construction is used here.
            If DataAdapterFactory.Provider IsNot Nothing Then
                daProductTypeDataAdapter1 = DataAdapterFactory.GetProductTypeDataAdapter
            End If
            ' Clearing the dataset and resetting m_StartRow make Fill a restart from the first
            ' row, unlike ReFill, which adds to what is already loaded.
            dsProductTypeDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                ' Exactly "Fill" calls FillPage or Fill directly; any other name is resolved by
                ' reflection on the adapter's runtime type.
                If FillMethod = "Fill" Then
                    daProductTypeDataAdapter1.FillPage(dsProductTypeDataSet1, 0, PageSize)
                Else
                    ' The paged method's name is built by dropping the first six characters of
                    ' FillMethod, so "FillByCode" becomes "FillPageByCode".
                    Dim m As MethodInfo = daProductTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductTypeDataAdapter1, dsProductTypeDataSet1, m, 0, PageSize)

                End If
            Else
                If FillMethod = "Fill" Then
                    daProductTypeDataAdapter1.Fill(dsProductTypeDataSet1)
                Else
                    ' Unpaged mode looks the method up under FillMethod unchanged.
                    Dim m As MethodInfo = daProductTypeDataAdapter1.GetType().GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daProductTypeDataAdapter1, dsProductTypeDataSet1, m)
                End If

            End If
        Catch dke As Deklarit.Exception
            ' Only errors of the library's own exception type are shown to the user; other
            ' exceptions propagate to the caller.
            ShowMessage(dke.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the page starting at startRow into the existing dataset without clearing it, so rows
    ''' accumulate as the user scrolls.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductTypeDataAdapter1.FillPage(dsProductTypeDataSet1, startRow, PageSize)
                Else
                    Dim m As MethodInfo = daProductTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductTypeDataAdapter1, dsProductTypeDataSet1, m, startRow, PageSize)
                End If
            End If
        Catch dke As Deklarit.Exception
            ShowMessage(dke.Message)
        End Try
    End Sub
#End Region

#Region "Create Grid Table Style"

    ''' <summary>
    ''' Runs on every value change of the base grid's vertical scroll bar.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Fill grid with new rows if needed
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim vScrollBar As System.Windows.Forms.ScrollBar = DirectCast(sender, System.Windows.Forms.ScrollBar)
            Dim val As Integer = vScrollBar.Value
            ' Triggers when the visible span reaches the end: Value 40, LargeChange 10 and Maximum
            ' 50 give 50 >= 50, so the next page is requested.
            If (vScrollBar.Value + vScrollBar.LargeChange >= vScrollBar.Maximum) Then
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            ' Puts the scroll position back to the value read before the load, so adding rows does
            ' not move the user's view.
            vScrollBar.Value = val
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
        ' Styles are generated only when the grid has none, so styles added in the designer or in
        ' code before InitLayout are kept.
        If Me.TableStyles.Count = 0 Then ' Only if not set
            TableStyles.Clear()
            Dim tblProductType As DataGridTableStyle = GetTableStyleProductType(dataGrid1)
            TableStyles.Add(tblProductType)
        End If
    End Sub


    Private Function GetTableStyleProductType(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tblProductType As New DataGridTableStyle()
        ' MappingName must equal the bound table's name, ProductType, for the grid to apply this
        ' style.
        tblProductType.MappingName = "ProductType"

        Dim Clmn As DataGridColumnStyle = Nothing

        Clmn = New DataGridTextBoxColumn
        ' A single editable text column for the ProductType field, 450 pixels wide.
        Clmn.HeaderText = "Product Type"
        Clmn.MappingName = "ProductType"
        Clmn.ReadOnly = False
        Clmn.Width = 450
        tblProductType.GridColumnStyles.Add(Clmn)

        ' Copying the grid's colours, fonts and flags keeps the table style looking like the grid,
        ' because a table style holds its own appearance settings.
        tblProductType.AlternatingBackColor = dataGrid.AlternatingBackColor
        tblProductType.BackColor = dataGrid.BackColor
        tblProductType.ForeColor = dataGrid.ForeColor
        tblProductType.GridLineColor = dataGrid.GridLineColor

        tblProductType.HeaderBackColor = dataGrid.HeaderBackColor
        tblProductType.HeaderFont = dataGrid.HeaderFont
        tblProductType.HeaderForeColor = dataGrid.HeaderForeColor
        tblProductType.LinkColor = dataGrid.LinkColor
        tblProductType.SelectionBackColor = dataGrid.SelectionBackColor
        tblProductType.SelectionForeColor = dataGrid.SelectionForeColor

        tblProductType.AllowSorting = dataGrid.AllowSorting
        tblProductType.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tblProductType.GridLineStyle = dataGrid.GridLineStyle
        tblProductType.ReadOnly = dataGrid.ReadOnly
        tblProductType.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tblProductType
    End Function
#End Region

End Class
