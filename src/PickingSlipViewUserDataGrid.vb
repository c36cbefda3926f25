' A user control that wraps a PickingSlipViewDataGrid and exposes its paging settings, data view
' and four query parameters as its own properties. Each of these properties stores nothing locally
' and reads or writes the inner grid through the DataGrid property. The load handler first sets
' the display format of the two date columns, then fills the grid only outside design mode and
' only while FillAtStartup is True.
Partial Public Class PickingSlipViewUserDataGrid
	
#Region "Constructor and Dispose"
	
	Public Sub New()
		MyBase.New
		
		InitializeComponent
		
	End Sub
		
#End Region

#Region "Component Properties"
		
	''' <summary>
	''' Backing field for FillAtStartup; it starts as True, matching that property's DefaultValue,
	''' so the designer only saves it when it is turned off.
	''' </summary>
	Protected m_FillAtStartup As Boolean = True

	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataGrid () As PickingSlipViewDataGrid
		Get
			' Every forwarding property below goes through this property, so assigning a different
			' grid redirects all of them to it.
			Return PickingSlipViewDataGrid1
		End Get
		Set(ByVal Value As PickingSlipViewDataGrid)
			PickingSlipViewDataGrid1 = Value
		End Set
	End Property
	
	<System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), System.ComponentModel.DefaultValue(true)> _
	Public Overridable Property FillAtStartup () As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable ReadOnly Property DataView () As System.Data.DataView
		Get
			Return Me.DataGrid.DataView
		End Get
	End Property
	
	<System.ComponentModel.DefaultValue(true)> _
	Public Overridable Property FillByPage () As Boolean
		Get
			Return Me.DataGrid.FillByPage
		End Get
		Set(ByVal Value As Boolean)
			Me.DataGrid.FillByPage = Value
		End Set
	End Property
	
	<System.ComponentModel.DefaultValue(60)> _
	Public Overridable Property PageSize () As Integer
		Get
			Return Me.DataGrid.PageSize
		End Get
		Set(ByVal Value As Integer)
			Me.DataGrid.PageSize = Value
		End Set
	End Property

	''' <summary>
	''' Parameter values are passed straight through to the inner grid, so a value set here is the
	''' same one that grid holds.
	''' </summary>
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterintCompanyID () As Integer
		Get
			Return Me.DataGrid.ParameterintCompanyID
		End Get
		Set(ByVal Value As Integer)
			Me.DataGrid.ParameterintCompanyID = Value
		End Set
	End Property
	
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtOrderedDate () As System.DateTime
		Get
			Return Me.DataGrid.ParameterdtOrderedDate
		End Get
		Set(ByVal Value As System.DateTime)
			Me.DataGrid.ParameterdtOrderedDate = Value
		End Set
	End Property
	
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterblnUpdateState () As Boolean
		Get
			Return Me.DataGrid.ParameterblnUpdateState
		End Get
		Set(ByVal Value As Boolean)
			Me.DataGrid.ParameterblnUpdateState = Value
		End Set
	End Property
	
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterintOrderID () As Integer
		Get
			Return Me.DataGrid.ParameterintOrderID
		End Get
		Set(ByVal Value As Integer)
			Me.DataGrid.ParameterintOrderID = Value
		End Set
	End Property
	
#End Region
	
#Region "Component Methods"
	
	Private Sub PickingSlipViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
		
		' Column formatting runs before the design-mode check, so the date columns are formatted
		' in the designer as well as at run time.
		Me.SetComboBoxColumnProperties
					
		If Not Me.DesignMode Then
			' Skipped in the designer so that opening the form there does not fill the grid.
			If Me.FillAtStartup Then Me.DataGrid.Fill
		End If
				
	End Sub
		
	Private Sub SetComboBoxColumnProperties()
		' Shows the day without a leading zero, a two-digit month, a four-digit year and a 12-hour
		' time with AM/PM.
		Me.columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		Me.columnOrdersDetailsOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		' The check box lets the user leave the picker unchecked.
		Me.columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = true
		
		Me.columnOrdersDetailsOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		Me.columnOrdersDetailsOrderCheckoutDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.columnOrdersDetailsOrderCheckoutDate.Picker.ShowCheckBox = true
		
	End Sub
	
#End Region

End Class
