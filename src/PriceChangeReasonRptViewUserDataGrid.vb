''' <summary>
''' Wraps a report grid of price change reasons in a user control. Its paging settings and three
''' report parameters (a company name and a start and end order date) read and write straight
''' through to the inner grid held in PriceChangeReasonRptViewDataGrid1. FillAtStartup is the only
''' setting kept on the control itself, and it defaults to True. On load, the order-date column's
''' picker is formatted first. Then, outside design mode and only when FillAtStartup is True, the
''' inner grid is filled.
''' </summary>
Public Class PriceChangeReasonRptViewUserDataGrid

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataGrid() As PriceChangeReasonRptViewDataGrid
		Get
			Return PriceChangeReasonRptViewDataGrid1
		End Get
		Set(ByVal Value As PriceChangeReasonRptViewDataGrid)
			' Assigning a new grid here redirects every pass-through property below, because each
			' one reads DataGrid at the moment it is called.
			PriceChangeReasonRptViewDataGrid1 = Value
		End Set
	End Property

	''' <summary>
	''' Only this flag holds state on the control, so it starts at True even if the designer never
	''' sets it.
	''' </summary>
	Protected m_FillAtStartup As Boolean = True
	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), _
	System.ComponentModel.DefaultValue(True)> _
	Public Overridable Property FillAtStartup() As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property


	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As System.Data.DataView
		Get
			' The view belongs to the inner grid, so filtering or sorting it changes what that
			' grid shows.
			Return DataGrid.DataView
		End Get
	End Property

	''' <summary>
	''' DefaultValue only tells the designer when to omit the setting; the real value is whatever
	''' the inner grid holds.
	''' </summary>
	<System.ComponentModel.DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return DataGrid.FillByPage
		End Get
		Set(ByVal Value As Boolean)
			DataGrid.FillByPage = Value
		End Set
	End Property


	<System.ComponentModel.DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return DataGrid.PageSize
		End Get
		Set(ByVal Value As Integer)
			DataGrid.PageSize = Value
		End Set
	End Property

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrCompanyName() As String
		Get
			Return DataGrid.ParameterstrCompanyName
		End Get
		Set(ByVal Value As String)
			DataGrid.ParameterstrCompanyName = Value
		End Set
	End Property

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtStartOrderDate() As Date
		Get
			Return DataGrid.ParameterdtStartOrderDate
		End Get
		Set(ByVal Value As Date)
			DataGrid.ParameterdtStartOrderDate = Value
		End Set
	End Property

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtEndOrderDate() As Date
		Get
			Return DataGrid.ParameterdtEndOrderDate
		End Get
		Set(ByVal Value As Date)
			DataGrid.ParameterdtEndOrderDate = Value
		End Set
	End Property

	Private Sub PriceChangeReasonRptViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Column formatting runs before the fill check, so it also applies in design mode and when
		' no fill happens.
		Call SetComboBoxColumnProperties()
		' Skipping this in the designer keeps data access out of design time.
		If Not Me.DesignMode Then
			If FillAtStartup Then
				DataGrid.Fill()
			Else
				' do nothing
			End If
		End If
	End Sub

	Private Sub SetComboBoxColumnProperties()
		' The day has no leading zero, the month always has two digits, and the hour uses a
		' 12-hour clock with an AM/PM marker.
		columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		' The picker ignores CustomFormat unless Format is Custom, so both lines are needed.
		columnOrdersDetailsOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		' The check box lets the user leave the date unchecked.
		columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = True
	End Sub

End Class
