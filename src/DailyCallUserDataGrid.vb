''' <summary>
''' Wraps a DailyCallDataGrid in a user control and forwards FillByPage, PageSize,
''' ParameterDailyCall and DataView to the inner grid through the DataGrid property. On load,
''' outside design mode, it calls the grid's Fill when FillAtStartup is true, so forwarded values
''' set beforehand are already in place when the fill runs.
''' </summary>
Public Class DailyCallUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backs FillAtStartup; starting at True means a load fills the grid unless a caller clears it
    ''' before the control loads.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

#Region "Data Grid Provider Instance"

	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataGrid() As DailyCallDataGrid
		Get
			' The other forwarding properties all go through this property, so replacing the grid
			' here or overriding it redirects them as well.
			Return Me.DailyCallDataGrid1
		End Get
		Set(ByVal Value As DailyCallDataGrid)
			Me.DailyCallDataGrid1 = Value
		End Set
	End Property

	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
	<System.ComponentModel.DefaultValue(True)> _
	Public Overridable Property FillAtStartup() As Boolean
		Get
			Return m_FillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			m_FillAtStartup = Value
		End Set
	End Property

	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return Me.DataGrid.DataView
		End Get
	End Property

	<System.ComponentModel.DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return Me.DataGrid.FillByPage
		End Get
		Set(ByVal Value As Boolean)
			Me.DataGrid.FillByPage = Value
		End Set
	End Property

	''' <summary>
	''' DefaultValue only tells the designer which value to leave out of generated code; the real
	''' value is whatever the inner grid holds.
	''' </summary>
	<System.ComponentModel.DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return Me.DataGrid.PageSize
		End Get
		Set(ByVal Value As Integer)
			Me.DataGrid.PageSize = Value
		End Set
	End Property

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterDailyCall() As System.Int32
		Get
			Return Me.DataGrid.ParameterDailyCall
		End Get
		Set(ByVal value As System.Int32)
			Me.DataGrid.ParameterDailyCall = value
		End Set
	End Property

#End Region

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub DailyCallUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the designer surface from ever calling Fill.
        If Not (Me.DesignMode = True) Then
            If (Me.FillAtStartup) Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

End Class
