' A user control that wraps an OrdersDataGrid and re-exposes its paging, fill-method and parameter
' properties so they can be set on the control itself. Except DataGrid and FillAtStartup, each
' property reads and writes the wrapped grid's state rather than storing its own. On Load, the two
' date columns get short-format pickers, then the grid is filled once, only at runtime and only
' when FillAtStartup is true.
Imports System.ComponentModel
Imports SMSBusinessObjects

	
Public Class dgOrdersUserDataGrid

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

	''' <summary>
	''' Hidden from the property browser; assigning a different grid changes what every forwarding
	''' property below reads and writes.
	''' </summary>
	<Browsable(False)>  _
	Public Overridable Property DataGrid() As OrdersDataGrid
		Get
			Return Me.OrdersDataGrid1
		End Get
		Set(ByVal Value As OrdersDataGrid)
			Me.OrdersDataGrid1 = Value
		End Set
	End Property
	
	''' <summary>
	''' Initialised to True to match its DefaultValue attribute, so an untouched control fills
	''' itself on Load.
	''' </summary>
	Protected m_FillAtStartup As Boolean = True
	<Category("Deklarit Work With "), _
		Description("True= Fill at Startup. False= Not Fill"), _
		DefaultValue(True)>  _
	Public Overridable Property FillAtStartup() As Boolean
		Get
			Return Me.m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			Me.m_FillAtStartup = Value
		End Set
	End Property
	
	<Category("Deklarit Work With "), _
		Browsable(False)>  _
	Public Overridable ReadOnly Property DataView() As System.Data.DataView
		Get
			' Read-only; returns whatever view the wrapped grid currently exposes.
			Return DataGrid.DataView
		End Get
	End Property

	<DefaultValue(True)>  _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return DataGrid.FillByPage
		End Get
		Set(ByVal Value As Boolean)
			DataGrid.FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)>  _
	Public Overridable Property PageSize() As Integer
		Get
			Return DataGrid.PageSize
		End Get
		Set(ByVal Value As Integer)
			DataGrid.PageSize = Value
		End Set
	End Property

	<DefaultValue("Fill"), _
		Category("Deklarit Work With "), _
		TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))>  _
	Public Overridable Property [FillMethod]() As String
		Get
			Return DataGrid.FillMethod
		End Get
		Set(ByVal Value As String)
			DataGrid.FillMethod = Value
		End Set
	End Property

	<Category("Deklarit Work With ")>  _
	Public Overridable Property [FillByCompanyIDcompanyID]() As Integer
		Get
			Return DataGrid.FillByCompanyIDcompanyID
		End Get
		Set(ByVal Value As Integer)
			DataGrid.FillByCompanyIDcompanyID = Value
		End Set
	End Property

	<Category("Deklarit Work With ")>  _
	Public Overridable Property [FillByEmployeeIDemployeeID]() As Integer
		Get
			Return DataGrid.FillByEmployeeIDemployeeID
		End Get
		Set(ByVal Value As Integer)
			DataGrid.FillByEmployeeIDemployeeID = Value
		End Set
	End Property

	''' <summary>
	''' Columns are formatted before any fill, and the DesignMode check keeps the designer from
	''' fetching data.
	''' </summary>
	Private Sub dgOrdersUserDataGrid_Load(
		ByVal sender As Object, 
		ByVal e As System.EventArgs)
		
		SetComboBoxColumnProperties()
		
		'----- Fill the datagrid.
		If Not Me.DesignMode Then
			If Me.FillAtStartup Then
				Me.DataGrid.Fill()
			End If
		End If
	End Sub
	
	'----- Setting the Date format
	Private Sub SetComboBoxColumnProperties()	
		' Short format shows the date without its time part.
		columnOrdersOrderedDate.Picker.Format = DateTimePickerFormat.Short
		columnOrdersOrderCheckoutDate.Picker.Format = DateTimePickerFormat.Short
	End Sub
End Class 'dgOrdersUserDataGrid	
