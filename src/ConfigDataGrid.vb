' Shows the Config table in a Deklarit data grid with two editable text columns and loads its rows
' from an IConfigDataAdapter, by default one page at a time. The constructor makes sure
' DataAdapterFactory has a provider, takes an adapter from it, and binds a DataView over the
' dataset's Config table as the grid's data source. At run time InitLayout builds the table style
' and then calls Fill when FillAtStartup is set. Fill clears the dataset and loads from row 0. The
' scroll handler then calls ReFill with a start row that grows by PageSize each time the user
' nears the bottom. FillMethod chooses, by name, which adapter method does the loading.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SMS


Public Class ConfigDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid


#Region "Declarations"

#Region "Global Declarations"

	''' <summary>
	''' Fill clears and reloads this dataset in place, and the DataSet property can replace it.
	''' </summary>
	Protected dsConfigDataSet1 As ConfigDataSet
	''' <summary>
	''' Fill takes a new adapter from the factory whenever a provider is set, so this field holds
	''' the adapter used by the latest Fill, and ReFill reuses it.
	''' </summary>
	Protected daConfigDataAdapter1 As IConfigDataAdapter 
	''' <summary>
	''' The grid is bound to this view rather than to the dataset, so replacing the dataset only
	''' requires pointing the view's Table at the new Config table.
	''' </summary>
	Protected dv1 As DataView

    ''' <summary>
    ''' With "Fill", the adapter's Fill or FillPage is called directly; any other name is resolved
    ''' by reflection on the adapter's runtime type.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
#End Region


#End Region 'Declarations

#Region "Constructor"
	Public  Sub New()
		
		MyBase.New()

		' Deklarit support: add system initialization code after this line
		' You should add code here if you have customized your
		' DataAdapter, DataSet and method calls. This will prevent
		' The component designer from overwriting  your changes.
        If DataAdapterFactory.Provider Is Nothing Then
            ' With no provider registered yet, the factory is created from its assembly and type
            ' name, and the object is taken out of the ObjectHandle that Activator returns; later
            ' grids find the provider set and skip this step.
            Dim h As System.Runtime.Remoting.ObjectHandle
            h = Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory")
            DataAdapterFactory.Provider = CType(h.Unwrap, IDataAdapterFactory)
        End If

	    ' The adapter must exist before SetGridProperties below, which receives it together with
	    ' the dataset.
	    daConfigDataAdapter1 = DataAdapterFactory.GetConfigDataAdapter
	    dsConfigDataSet1 = New ConfigDataSet
        'Setup Databindings
        dv1 = New DataView()
        dv1.Table = dsConfigDataSet1.Config
        Me.DataSource = dv1

        SetGridProperties(daConfigDataAdapter1, dsConfigDataSet1)

        'Setup PageDown triggers
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub
#End Region

#Region "Deklarit Manged Code"

    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable Property DataSet() As ConfigDataSet
		Get 'Returns the private DataSet
			Return dsConfigDataSet1
		End Get
		Set(ByVal Value As ConfigDataSet)
			' Assigning Nothing stores Nothing but leaves dv1 on the previous table, so the grid
			' keeps showing the old rows.
			dsConfigDataSet1 = Value
			If Not Value Is Nothing Then dv1.Table = dsConfigDataSet1.Config
		End Set
	End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataAdapter() As IConfigDataAdapter
        Get 'Returns the private DataAdapter
            'Necessary if you want to Add or Update the data
            Return daConfigDataAdapter1
        End Get
    End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get 'Returns DataView
            Return dv1
        End Get
    End Property


#Region "Fill Properties"

    ''' <summary>
    ''' When True, Fill loads only the first PageSize rows and scrolling loads more; when False,
    ''' Fill loads everything in one call and ReFill does nothing.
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
    ''' Serves both as the page length passed to the adapter and as the step by which the scroll
    ''' handler moves m_StartRow.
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


    <Category("Deklarit Work With "), DefaultValue("Fill"), _
      TypeConverter(GetType(FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

#End Region

#End Region  'Deklarit Manged Code 

#Region "Methods"
    Protected  Overrides Sub InitLayout()
		MyBase.InitLayout()
		' In design mode neither styles nor data are set up, so the designer never calls the
		' adapter; styles are built before the load so they are in place when rows arrive.
		If (Not Me.DesignMode) Then
			Me.CreateGridTablesStyles()
			myLoadData()
		End If

	End Sub

	
	'Creates table styles for the Master/Child Table Relationship
    Public Sub CreateGridTablesStyles()
        If (Me.CreateTableStyles) Then
            SetDataGridStyle( Me )

        End If
	End Sub

    Overridable Sub myLoadData ()
        If (Me.FillAtStartup) Then Me.Fill()
    End Sub
#Region "Fill Methods"

    ''' <summary>
    ''' Start row of the most recently requested page; Fill resets it to 0, and the scroll handler
    ''' adds m_PageSize to it before each ReFill.
    ''' </summary>
    Protected m_StartRow As Integer = 0
    Overridable Sub Fill()
        'Fills the DataSet
        Try
            ' A fresh adapter is taken on every fill, so a provider changed after construction
            ' takes effect here.
            If (Not DataAdapterFactory.Provider Is Nothing) Then
                daConfigDataAdapter1 = DataAdapterFactory.GetConfigDataAdapter
            End If
            ' Clearing and resetting m_StartRow make Fill a full reload from row 0; ReFill never
            ' clears, so its pages add to the rows already loaded.
            dsConfigDataSet1.Clear()
            m_StartRow = 0
            If (Not Me.FillByPage) Then
                If FillMethod = "Fill" Then
                    daConfigDataAdapter1.Fill(dsConfigDataSet1)
                Else
                    ' Without paging, the name is used as it stands: for example, "FillByKey"
                    ' looks up a public method FillByKey on the adapter.
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daConfigDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daConfigDataAdapter1, dsConfigDataSet1, myFillMethod)
                End If
            Else
                If FillMethod = "Fill" Then
                    daConfigDataAdapter1.FillPage(dsConfigDataSet1, 0, PageSize)
                Else
                    ' With paging, the first six characters are dropped and the rest is appended
                    ' to "FillPageBy", so "FillByKey" becomes "FillPageByKey"; the name therefore
                    ' needs at least six characters for Substring(6).
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daConfigDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daConfigDataAdapter1, dsConfigDataSet1, _
                         myFillMethod, 0, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit exceptions are caught and shown as a message; any other exception goes
            ' to the caller.
            ShowMessage(ex.Message)
        End Try

    End Sub
    Overridable Sub ReFill(ByVal startRow As Integer)
        'Set Paramters, and
        'ReFills the DataSet
        Try
            ' ReFill loads only in paging mode; when FillByPage is False it returns without
            ' touching the dataset.
            If (Me.FillByPage) Then
                If FillMethod = "Fill" Then
                    ' Requests PageSize rows starting at startRow into the same dataset that Fill
                    ' loaded.
                    daConfigDataAdapter1.FillPage(dsConfigDataSet1, startRow, PageSize)
                Else
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daConfigDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daConfigDataAdapter1, dsConfigDataSet1, _
                        myFillMethod, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    'The Following routine is code that enables paging 
    'of records.  If you want to alter your data by filtering 
    'or want to change the inital nuber of records returned 
    'change the fill call and add a ReTrieve Dataset
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A VScrollBar of any derived type passes too, as Mono's grid uses one.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim myScroll As ScrollBar = CType(sender, ScrollBar)
            Dim tempInt As Integer = myScroll.Value
            ' Fires when the visible window reaches the end. For example, with Maximum 100 and
            ' LargeChange 25, a Value of 75 gives 75 + 25 = 100 >= 100, so m_StartRow goes from 0
            ' to 60 and the page starting at row 60 is requested.
            If (myScroll.Value + myScroll.LargeChange >= myScroll.Maximum) Then
                m_StartRow += m_PageSize
                ReFill(m_StartRow)
            End If
            ' Restores the position saved before ReFill, so loading rows does not move the user's
            ' view.
            myScroll.Value = tempInt
        End If

    End Sub
#End Region
#End Region '"Methods"

#Region "Table Style Functions"

	'Sets the Style for the DataGrid when it is first databound.
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Styles are built only when the grid has none, so styles already added by the designer or
		' a caller are kept.
		If (TableStyles.Count = 0) Then
			TableStyles.Clear()
			Dim ts1 As DataGridTableStyle = Me.GetTableStyleConfig(dataGrid1)
			TableStyles.Add(ts1)
		End If
	End Sub

	''' <summary>
	''' The table MappingName must equal the DataTable name, and each column MappingName must equal
	''' a DataColumn name, for the DataGrid to use the style.
	''' </summary>
	Private Function GetTableStyleConfig(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim Config_Table_Style As DataGridTableStyle = New DataGridTableStyle
		Config_Table_Style.MappingName = "Config"
		Dim myColumnStyle As DataGridColumnStyle = Nothing

		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.HeaderText = "Key"
		myColumnStyle.MappingName = "fldConfigKey"
		
		myColumnStyle.ReadOnly = False
		myColumnStyle.Width = 450
		Config_Table_Style.GridColumnStyles.Add(myColumnStyle)
		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.HeaderText = "Value"
		myColumnStyle.MappingName = "fldConfigValue"
		
		myColumnStyle.ReadOnly = False
		myColumnStyle.Width = 450
		Config_Table_Style.GridColumnStyles.Add(myColumnStyle)
		' A table style's own colours and flags take effect once it is added, so each one is
		' copied from the grid to keep the look set on the grid itself.
		Config_Table_Style.AlternatingBackColor = dataGrid.AlternatingBackColor
		Config_Table_Style.BackColor = dataGrid.BackColor
		Config_Table_Style.ForeColor = dataGrid.ForeColor
		Config_Table_Style.GridLineColor = dataGrid.GridLineColor
		Config_Table_Style.HeaderBackColor = dataGrid.HeaderBackColor
		Config_Table_Style.HeaderFont = dataGrid.HeaderFont
		Config_Table_Style.HeaderForeColor = dataGrid.HeaderForeColor
		Config_Table_Style.LinkColor = dataGrid.LinkColor
		Config_Table_Style.SelectionBackColor = dataGrid.SelectionBackColor
		Config_Table_Style.SelectionForeColor = dataGrid.SelectionForeColor
		Config_Table_Style.AllowSorting = dataGrid.AllowSorting
		Config_Table_Style.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		Config_Table_Style.GridLineStyle = dataGrid.GridLineStyle
		Config_Table_Style.ReadOnly = dataGrid.ReadOnly
		Config_Table_Style.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return Config_Table_Style
	End Function

	
#End Region ' Table Style Functions

End Class
