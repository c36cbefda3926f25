' Wraps a customer sales report grid in a user control that forwards paging settings and the
' company-name and order-date filters to that inner grid, then fills it on load. Apart from the
' startup-fill flag, every property reads or writes straight through the DataGrid property.
' Replacing the grid through its setter therefore redirects all of them. On load, the date
' column's picker is formatted first, and the fill runs only at run time when FillAtStartup is
' true.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports Deklarit.WinHelper
Imports SMSBusinessFramework

Partial Public Class CustomerSalesRptViewUserDataGrid
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Read only inside the Load handler, so changing it after the control has loaded does not
	''' trigger or cancel a fill.
	''' </summary>
	Protected m_FillAtStartup As Boolean = True
	
	Public Sub New()
		InitializeComponent()
	End Sub
	
	#Region "Public Properties"
	<Browsable(False)> _
	Public Overridable Property DataGrid() As CustomerSalesRptViewDataGrid
		Get
			Return CustomerSalesRptViewDataGrid1
		End Get
		Set(ByVal value As CustomerSalesRptViewDataGrid)
			CustomerSalesRptViewDataGrid1 = value
		End Set
	End Property
	
	<Category("Deklarit Work With "), _
	Description("True= Fill at Startup. False= Not Fill"), _
	DefaultValue(True)> _
	Public Overridable Property FillAtStartup() As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property
	
	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return DataGrid.DataView
		End Get
	End Property
	
	''' <summary>
	''' DefaultValue only tells the designer which value not to serialize; the starting value is
	''' whatever the inner grid already holds.
	''' </summary>
	<DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return DataGrid.FillByPage
		End Get
		Set(ByVal value As Boolean)
			DataGrid.FillByPage = value
		End Set
	End Property
	
	<DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return DataGrid.PageSize
		End Get
		Set(ByVal value As Integer)
			DataGrid.PageSize = value
		End Set
	End Property
	#End Region
	
	#Region "Public Data Provider Parameters"
	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrCompanyName() As String
		Get
			Return DataGrid.ParameterstrCompanyName
		End Get
		Set(ByVal value As String)
			DataGrid.ParameterstrCompanyName = value
		End Set
	End Property
	
	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtStartOrderDate() As DateTime
		Get
			Return DataGrid.ParameterdtStartOrderDate
		End Get
		Set(ByVal value As DateTime)
			DataGrid.ParameterdtStartOrderDate = value
		End Set
	End Property
	
	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtEndOrderDate() As DateTime
		Get
			Return DataGrid.ParameterdtEndOrderDate
		End Get
		Set(ByVal value As DateTime)
			DataGrid.ParameterdtEndOrderDate = value
		End Set
	End Property
	#End Region
	
#Region " Windows Form Designer generated code "
	Private Sub CustomerSalesRptViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Runs before the design-mode check, so the column format applies in the designer as well
		' as at run time.
		SetComboBoxColumnProperties()
		If Not Me.DesignMode Then
			If Me.FillAtStartup Then
				Me.DataGrid.Fill()
			End If
		End If
	End Sub

		Private Sub SetComboBoxColumnProperties()
			' The picker uses this pattern only once Format is Custom: day without a leading zero,
			' two-digit month, four-digit year, then a 12-hour time with AM/PM.
			Me.columnOrdersOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
			Me.columnOrdersOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		End Sub

#End Region
End Class
