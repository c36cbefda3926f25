''' <summary>
''' Wraps a DailyExtraCallDataGrid in a user control and forwards paging, a start and end call time,
''' and DataView to the inner grid. On load it first sets the display of the another-call date-time
''' column's picker, then, outside design mode, calls Fill when FillAtStartup is true. Start and end
''' times set before load are therefore in the grid when the fill runs.
''' </summary>
Public Class DailyExtraCallUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backs FillAtStartup; starting at True means a load fills the grid unless a caller clears it
    ''' beforehand.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

#Region "Data Grid Provider Instance"

	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataGrid() As DailyExtraCallDataGrid
		Get
			' The other forwarding properties go through this property, so replacing or overriding
			' the grid redirects them too.
			Return Me.DailyExtraCallDataGrid1
		End Get
		Set(ByVal Value As DailyExtraCallDataGrid)
			Me.DailyExtraCallDataGrid1 = Value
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
	''' DefaultValue only guides designer serialization; the actual page size comes from the inner
	''' grid.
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
	Public Overridable Property ParameterdtCallDateTimeStart() As System.DateTime
		Get
			Return Me.DataGrid.ParameterdtCallDateTimeStart
		End Get
		Set(ByVal value As System.DateTime)
			Me.DataGrid.ParameterdtCallDateTimeStart = value
		End Set
	End Property
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdtCallDateTimeEnd() As System.DateTime
		Get
			Return Me.DataGrid.ParameterdtCallDateTimeEnd
		End Get
		Set(ByVal value As System.DateTime)
			Me.DataGrid.ParameterdtCallDateTimeEnd = value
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

    Private Sub DailyExtraCallUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs before the DesignMode check, so the column's picker format also applies in the
        ' designer, not only at runtime.
        Call SetComboBoxColumnProperties()
        If Not (Me.DesignMode = True) Then
            If (Me.FillAtStartup) Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub


    Private Sub SetComboBoxColumnProperties()
            ' Shows the day without a leading zero, a two-digit month, a four-digit year and a
            ' 12-hour clock with an AM or PM marker.
            Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
            ' CustomFormat takes effect only while Format is Custom, so both settings are needed.
            Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.Format = DateTimePickerFormat.Custom
            ' The check box lets the picker be left unchecked, so a row can show no chosen
            ' date-time.
            Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.ShowCheckBox = True
    End Sub


End Class
