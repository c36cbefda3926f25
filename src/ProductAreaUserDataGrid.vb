''' <summary>
''' Wraps the product area grid in a user control. Its paging and fill-method properties act
''' directly on the inner grid held in ProductAreaDataGrid1. FillAtStartup is the only value stored
''' here, and it defaults to True. On load, outside design mode, the inner grid is filled once when
''' that flag is set; otherwise load does nothing.
''' </summary>
Public Class ProductAreaUserDataGrid

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataGrid() As ProductAreaDataGrid
		Get
			Return ProductAreaDataGrid1
		End Get
		Set(ByVal Value As ProductAreaDataGrid)
			ProductAreaDataGrid1 = Value
		End Set
	End Property

	''' <summary>
	''' Kept on this control rather than on the inner grid, so replacing DataGrid does not reset it.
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
			Return DataGrid.DataView
		End Get
	End Property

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

	''' <summary>
	''' The type converter offers the designer a list of fill method names; the chosen string is
	''' stored on the inner grid, and "Fill" is the designer's default.
	''' </summary>
	<System.ComponentModel.DefaultValue("Fill"), _
	System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter)), _
	System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable Property FillMethod() As String
		Get
			Return DataGrid.FillMethod
		End Get
		Set(ByVal Value As String)
			DataGrid.FillMethod = Value
		End Set
	End Property

	Private Sub ProductAreaUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Outside the designer, a False flag means the control loads without fetching any rows.
		If Not Me.DesignMode Then
			If FillAtStartup Then
				DataGrid.Fill()
			Else
				' do nothing
			End If
		End If
	End Sub

End Class
