' A user control that wraps an OrderRptViewDataGrid, forwarding paging and parameter properties
' straight to that inner grid. Its load handler first configures the two date columns' pickers,
' then, outside the designer, calls the grid's Fill unless FillAtStartup is false. Values assigned
' through the forwarding properties before load are therefore already on the grid when Fill is
' called.
Imports System.ComponentModel
Partial Public Class OrderRptViewUserDataGrid

	#Region "New"
	Sub New( )
		MyBase.New
		'This call is required by the Windows Form Designer.
		InitializeComponent
		'Add any initialization after the InitializeComponent() call
	End Sub
	#End Region

	#Region "Protected members"
	''' <summary>
	''' Backing field for FillAtStartup; starts true, so the grid fills on load unless a caller
	''' clears it beforehand.
	''' </summary>
	Protected m_FillAtStartup As Boolean = true
	#End Region

	#Region "Public Properties"
	''' <summary>
	''' Every forwarding property below reads and writes through this, so replacing the grid
	''' redirects all of them.
	''' </summary>
	<Browsable(false)> _
	Public Overridable Property DataGrid As SelveDor.Components.OrderRptViewDataGrid
		Get
			Return  OrderRptViewDataGrid1
		End Get

		Set (Value As SelveDor.Components.OrderRptViewDataGrid)
			OrderRptViewDataGrid1 = Value
		End Set
	End Property

	<Description("True= Fill at Startup. False= Not Fill"), Category("Deklarit Work With "), DefaultValue(true)> _
	Public Overridable Property FillAtStartup As Boolean
		Get
			Return m_FillAtStartup
		End Get

		Set (Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property

	<Category("Deklarit Work With "), Browsable(false)> _
	Public Overridable ReadOnly Property DataView As System.Data.DataView
		Get
			Return DataGrid.DataView
		End Get
	End Property

	<DefaultValue(true)> _
	Public Overridable Property FillByPage As Boolean
		Get
			Return DataGrid.FillByPage
		End Get

		Set (Value As Boolean)
			DataGrid.FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
	Public Overridable Property PageSize As Integer
		Get
			Return DataGrid.PageSize
		End Get

		Set (Value As Integer)
			DataGrid.PageSize = Value
		End Set
	End Property

	''' <summary>
	''' Not held by this control; the value lives only on the inner grid.
	''' </summary>
	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterintCompanyID As System.Int32
		Get
			Return DataGrid.ParameterintCompanyID
		End Get

		Set (Value As System.Int32)
			DataGrid.ParameterintCompanyID = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtOrderedDate As System.DateTime
		Get
			Return DataGrid.ParameterdtOrderedDate
		End Get

		Set (Value As System.DateTime)
			DataGrid.ParameterdtOrderedDate = Value
		End Set
	End Property
	#End Region

	#Region "Private Members"
	Private Sub OrderRptViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
		SetComboBoxColumnProperties

		' Skipping Fill in design mode keeps the designer from filling the grid with data.
		If Not(Me.DesignMode) Then
			If FillAtStartup Then DataGrid.Fill
		End If
	End Sub

	''' <summary>
	''' Runs before any Fill in the load handler, so the pickers are configured first.
	''' </summary>
	Private Sub SetComboBoxColumnProperties( )
		' Set column properties
		columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		columnOrdersDetailsOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = true
		columnOrdersDetailsOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		columnOrdersDetailsOrderCheckoutDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		columnOrdersDetailsOrderCheckoutDate.Picker.ShowCheckBox = true
	End Sub
	#End Region
End Class
