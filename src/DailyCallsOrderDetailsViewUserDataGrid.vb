' Wraps an order-details grid in a user control that forwards paging settings and a single
' order-ID filter to that inner grid, and can fill it on load. Apart from the startup-fill flag,
' each property reads or writes through the DataGrid property. The inner grid therefore holds the
' only copy of those values.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports Deklarit.WinHelper
Imports SMSBusinessFramework

Public Partial Class DailyCallsOrderDetailsViewUserDataGrid
	Inherits System.Windows.Forms.UserControl

	Protected m_FillAtStartup As Boolean = True
	
	Public Sub New()
		InitializeComponent()
	End Sub
	
	#Region "Public Properties"
	<Browsable(False)> _
	Public Overridable Property DataGrid() As DailyCallsOrderDetailsViewDataGrid
		Get
			Return DailyCallsOrderDetailsViewDataGrid1
		End Get
		Set(ByVal value As DailyCallsOrderDetailsViewDataGrid)
			DailyCallsOrderDetailsViewDataGrid1 = value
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
	''' <summary>
	''' The value is stored only on the current grid, so assigning a new grid through DataGrid
	''' leaves it behind.
	''' </summary>
	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterintOrderID() As Integer
		Get
			Return DataGrid.ParameterintOrderID
		End Get
		Set(ByVal value As Integer)
			DataGrid.ParameterintOrderID = value
		End Set
	End Property
	#End Region
	
#Region " Windows Form Designer generated code "
	''' <summary>
	''' This handler has no Handles clause, so it runs only when attached as a Load handler. When it
	''' runs, it does nothing in the designer or when FillAtStartup is false, and it applies no
	''' column formatting before the fill.
	''' </summary>
	Private Sub DailyCallsOrderDetailsViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If Not Me.DesignMode Then
			If Me.FillAtStartup Then
				Me.DataGrid.Fill()
			End If
		End If
	End Sub

#End Region
End Class
