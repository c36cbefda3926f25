' Wraps a ProductTypeDataGrid in a user control and exposes its paging and fill settings as
' designer properties that read and write straight through to the inner grid. The load handler
' fills the grid once, and only at run time when FillAtStartup is true.
Imports System.ComponentModel

Partial Public Class dgProductTypeUserDataGrid

	Public Sub New()
		InitializeComponent()
	End Sub

	Protected m_FillAtStartup As Boolean = True
	<Browsable(False)> _
	Public Overridable Property DataGrid() As ProductTypeDataGrid
		Get
			Return ProductTypeDataGrid1
		End Get
		Set(ByVal Value As ProductTypeDataGrid)
			' Replacing the grid redirects every forwarding property below, because each one reads
			' DataGrid at the moment it is called.
			ProductTypeDataGrid1 = Value
		End Set
	End Property
	<Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
	Public Overridable Property FillAtStartup() As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property

	<Browsable(False), Category("Deklarit Work With ")> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return DataGrid.DataView
		End Get
	End Property
	''' <summary>
	''' There is no backing field here, so the value lives on the inner grid and DefaultValue only
	''' guides designer serialization.
	''' </summary>
	<DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
		Get
			Return DataGrid.FillByPage
		End Get
		Set(ByVal Value As Boolean)
			DataGrid.FillByPage = Value
		End Set
	End Property
	<DefaultValue(60)> Public Overridable Property PageSize() As Integer
		Get
			Return DataGrid.PageSize
		End Get
		Set(ByVal Value As Integer)
			DataGrid.PageSize = Value
		End Set
	End Property
	<DefaultValue("Fill"), Category("Deklarit Work With "),TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> Public Overridable Property FillMethod() As String
		Get
			Return DataGrid.FillMethod
		End Get
		Set(ByVal Value As String)
			DataGrid.FillMethod = Value
		End Set
	End Property
	Private Sub dgProductTypeUserDataGrid_Load(ByVal sender As Object, ByVal e As EventArgs)
		' The DesignMode check means opening the control in the designer never calls Fill.
		If Not Me.DesignMode _
			Then
			If FillAtStartup _
				Then
				DataGrid.Fill()
			End If
		End If

	End Sub

End Class
