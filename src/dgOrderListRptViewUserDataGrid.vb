' A user control that hosts an OrderListRptViewDataGrid and passes its view, paging settings and
' two date parameters straight through to it. The load routine formats the pickers of two date
' columns and, outside design mode, fills the grid when FillAtStartup is True.
Imports DeklaritLibrary
Imports DeklaritLibrary.Components
Imports Deklarit.WinHelper
Imports System.ComponentModel

Public Class dgOrderListRptViewUserDataGrid
	Inherits System.Windows.Forms.UserControl

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	''' <summary>
	''' Every other pass-through property reads this, so assigning a new grid redirects all of them
	''' to it.
	''' </summary>
	<Browsable(False)> Public Overridable Property [DataGrid]() As OrderListRptViewDataGrid
		Get
			Return Me.OrderListRptViewDataGrid1
		End Get
		Set(Value As OrderListRptViewDataGrid)
			Me.OrderListRptViewDataGrid1 = Value
		End Set
	End Property

	''' <summary>
	''' DefaultValue only guides designer serialization; it does not set m_FillAtStartup.
	''' </summary>
	<DefaultValue(True), Category("Deklarit Work With "), Description("True= Fill at Startup. False= Not Fill")> Public Overridable Property [FillAtStartup]() As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property

	<Browsable(False), Category("Deklarit Work With ")> Public Overridable ReadOnly Property [DataView]() As System.Data.DataView
		Get
			Return Me.DataGrid.DataView
		End Get
	End Property

	''' <summary>
	''' Stored only on the inner grid, not in this control.
	''' </summary>
	<DefaultValue(True)> Public Overridable Property FillByPage As Boolean
		Get
			Return Me.DataGrid.FillByPage
		End Get
		Set(Value As Boolean)
			Me.DataGrid.FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> Public Overridable Property PageSize As Integer
		Get
			Return Me.DataGrid.PageSize
		End Get
		Set(Value As Integer)
			Me.DataGrid.PageSize = Value
		End Set
	End Property

			''' <summary>
			''' Not held by this control; reading and writing go to the inner grid's parameter.
			''' </summary>
			<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtStartOrderDate() As DateTime
			Get
					Return Me.DataGrid.ParameterdtStartOrderDate
			End Get
			Set(ByVal Value As DateTime)
					Me.DataGrid.ParameterdtStartOrderDate = Value
			End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtEndOrderDate() As DateTime
			Get
					Return Me.DataGrid.ParameterdtEndOrderDate
			End Get
			Set(ByVal Value As DateTime)
					Me.DataGrid.ParameterdtEndOrderDate = Value
			End Set
	End Property

	Private Sub dgOrderListRptViewUserDataGrid_Load(sender As Object, e As System.EventArgs)

		Call SetComboBoxColumnProperties()

		' Keeps the designer from running a fill while the control is being edited.
		If Not Me.DesignMode Then

			If FillAtStartup Then

				Me.DataGrid.Fill()

			End If

		End If

	End Sub


	Private Sub SetComboBoxColumnProperties()

		' Shows the day without a leading zero and the month with two digits.
		columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy"
		columnOrdersDetailsOrderedDate.Picker.Format = DateTimePickerFormat.Custom
		' The check box lets the user leave the date unset.
		columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = True

		columnOrdersDetailsOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy"
		columnOrdersDetailsOrderCheckoutDate.Picker.Format = DateTimePickerFormat.Custom
		columnOrdersDetailsOrderCheckoutDate.Picker.ShowCheckBox = True

	End Sub


End Class
