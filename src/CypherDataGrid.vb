' Shows the Cypher table in a Deklarit data grid with one editable text column, loaded from an
' ICypherDataAdapter one page at a time by default. The constructor makes sure DataAdapterFactory
' has a provider, takes the adapter from it, and binds a DataView over the Cypher table as the
' grid's data source. At run time InitLayout builds the table style and calls Fill if
' FillAtStartup is set. Fill reloads from row 0, and the scroll handler calls ReFill with a start
' row advanced by PageSize when the user nears the bottom. FillMethod selects the adapter method
' by name, using reflection for names other than "Fill".
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SMS

Public Class CypherDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid


#Region "Declarations"

#Region "Global Declarations"

	''' <summary>
	''' Fill clears and reloads this dataset in place, and the DataSet property can replace it.
	''' </summary>
	Protected dsCypherDataSet1 As CypherDataSet
	''' <summary>
	''' Fill reassigns this field whenever a provider exists, and ReFill reuses whatever the latest
	''' Fill left here.
	''' </summary>
	Protected daCypherDataAdapter1 As ICypherDataAdapter
	Protected dv1 As DataView

    ''' <summary>
    ''' With "Fill", the adapter's own Fill or FillPage is called; any other name is looked up on
    ''' the adapter's runtime type.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
#End Region


#End Region 'Declarations

#Region "Constructor"
	Public  Sub New()
		
		MyBase.New()

		' Deklarit support: add system initialization code after this line
		' You should add code here if you have customized your
		' DataAdapter, DataSet and method calls. This will prevent
		' The component designer from overwriting  your changes.
        If DataAdapterFactory.Provider Is Nothing Then
            ' With no provider registered, the factory is loaded by assembly and type name and
            ' taken out of the returned ObjectHandle.
            Dim h As System.Runtime.Remoting.ObjectHandle
            h = Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory")
            DataAdapterFactory.Provider = CType(h.Unwrap, IDataAdapterFactory)
        End If

        daCypherDataAdapter1 = DataAdapterFactory.GetCypherDataAdapter
        dsCypherDataSet1 = New CypherDataSet

        'Setup Databindings
        dv1 = New DataView()
        dv1.Table = dsCypherDataSet1.Cypher
        Me.DataSource = dv1

        SetGridProperties(daCypherDataAdapter1, dsCypherDataSet1)

        'Setup PageDown triggers
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub
#End Region

#Region "Deklarit Manged Code"

    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable Property DataSet() As CypherDataSet
		Get 'Returns the private DataSet
			Return dsCypherDataSet1
		End Get
		Set(ByVal Value As CypherDataSet)
			dsCypherDataSet1 = Value
			' Assigning Nothing stores Nothing but leaves dv1 on the previous table.
			If Not Value Is Nothing Then dv1.Table = dsCypherDataSet1.Cypher
		End Set
	End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataAdapter() As ICypherDataAdapter
        Get 'Returns the private DataAdapter
            'Necessary if you want to Add or Update the data
            Return daCypherDataAdapter1
        End Get
    End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get 'Returns DataView
            Return dv1
        End Get
    End Property


#Region "Fill Properties"

    ''' <summary>
    ''' When False, Fill loads all rows in one call and ReFill does nothing.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property
    Protected m_PageSize As Integer = 60
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property


    <Category("Deklarit Work With "), DefaultValue("Fill"), _
      TypeConverter(GetType(FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

#End Region

#End Region  'Deklarit Manged Code 

#Region "Methods"
    Protected  Overrides Sub InitLayout()
		MyBase.InitLayout()
		' In design mode neither styles nor data are set up, so the designer never calls the
		' adapter.
		If (Not Me.DesignMode) Then
			Me.CreateGridTablesStyles()
			myLoadData()
		End If

	End Sub

	
	'Creates table styles for the Master/Child Table Relationship
    Public Sub CreateGridTablesStyles()
        If (Me.CreateTableStyles) Then
            SetDataGridStyle( Me )

        End If
	End Sub

    Overridable Sub myLoadData ()
        If (Me.FillAtStartup) Then Me.Fill()
    End Sub
#Region "Fill Methods"

    ''' <summary>
    ''' Start row of the most recently requested page; Fill resets it to 0, and the scroll handler
    ''' adds m_PageSize to it before each ReFill.
    ''' </summary>
    Protected m_StartRow As Integer = 0
    Overridable Sub Fill()
        'Fills the DataSet
        Try
            If (Not DataAdapterFactory.Provider Is Nothing) Then
                daCypherDataAdapter1 = DataAdapterFactory.GetCypherDataAdapter
            End If
            ' Clearing and resetting m_StartRow make Fill a full reload, whereas ReFill adds pages
            ' without clearing.
            dsCypherDataSet1.Clear()
            m_StartRow = 0
            If (Not Me.FillByPage) Then
                If FillMethod = "Fill" Then
                    daCypherDataAdapter1.Fill(dsCypherDataSet1)
                Else
                    ' Without paging, the method name is looked up as given.
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daCypherDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daCypherDataAdapter1, dsCypherDataSet1, myFillMethod)
                End If
            Else
                If FillMethod = "Fill" Then
                    daCypherDataAdapter1.FillPage(dsCypherDataSet1, 0, PageSize)
                Else
                    ' With paging, the name after its first six characters is appended to
                    ' "FillPageBy", so "FillByType" becomes "FillPageByType"; the name therefore
                    ' needs at least six characters.
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daCypherDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daCypherDataAdapter1, dsCypherDataSet1, _
                         myFillMethod, 0, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit exceptions are shown as a message; any other exception goes to the
            ' caller.
            ShowMessage(ex.Message)
        End Try

    End Sub
    Overridable Sub ReFill(ByVal startRow As Integer)
        'Set Paramters, and
        'ReFills the DataSet
        Try
            ' Loads only in paging mode.
            If (Me.FillByPage) Then
                If FillMethod = "Fill" Then
                    daCypherDataAdapter1.FillPage(dsCypherDataSet1, startRow, PageSize)
                Else
                    Dim myFillMethod As System.Reflection.MethodInfo = _
                        daCypherDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daCypherDataAdapter1, dsCypherDataSet1, _
                        myFillMethod, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    'The Following routine is code that enables paging 
    'of records.  If you want to alter your data by filtering 
    'or want to change the inital nuber of records returned 
    'change the fill call and add a ReTrieve Dataset
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is tested before the cast, so events from any other source are ignored.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim myScroll As ScrollBar = CType(sender, ScrollBar)
            Dim tempInt As Integer = myScroll.Value
            ' For example, with Maximum 100 and LargeChange 25, a Value of 75 reaches 100, so
            ' m_StartRow goes from 0 to 60 and the page starting at row 60 is requested.
            If (myScroll.Value + myScroll.LargeChange >= myScroll.Maximum) Then
                m_StartRow += m_PageSize
                ReFill(m_StartRow)
            End If
            ' Restores the position saved before ReFill, so loading rows does not move the view.
            myScroll.Value = tempInt
        End If

    End Sub
#End Region
#End Region '"Methods"

#Region "Table Style Functions"

	'Sets the Style for the DataGrid when it is first databound.
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Styles are built only when the grid has none, so styles already present are kept.
		If (TableStyles.Count = 0) Then
			TableStyles.Clear()
			Dim ts1 As DataGridTableStyle = Me.GetTableStyleCypher(dataGrid1)
			TableStyles.Add(ts1)
		End If
	End Sub

	''' <summary>
	''' The table MappingName and the column MappingName must match the dataset's names, or the
	''' DataGrid does not use them.
	''' </summary>
	Private Function GetTableStyleCypher(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim Cypher_Table_Style As DataGridTableStyle = New DataGridTableStyle 
		Cypher_Table_Style.MappingName = "Cypher"
		Dim myColumnStyle As DataGridColumnStyle = Nothing

		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.HeaderText = "Cyhper Type"
		myColumnStyle.MappingName = "CyhperType"
		
		myColumnStyle.ReadOnly = False
		myColumnStyle.Width = 180
		Cypher_Table_Style.GridColumnStyles.Add(myColumnStyle)
		' Colours and flags are copied from the grid because the table style's own values take
		' effect once it is added.
		Cypher_Table_Style.AlternatingBackColor = dataGrid.AlternatingBackColor
		Cypher_Table_Style.BackColor = dataGrid.BackColor
		Cypher_Table_Style.ForeColor = dataGrid.ForeColor
		Cypher_Table_Style.GridLineColor = dataGrid.GridLineColor
		Cypher_Table_Style.HeaderBackColor = dataGrid.HeaderBackColor
		Cypher_Table_Style.HeaderFont = dataGrid.HeaderFont
		Cypher_Table_Style.HeaderForeColor = dataGrid.HeaderForeColor
		Cypher_Table_Style.LinkColor = dataGrid.LinkColor
		Cypher_Table_Style.SelectionBackColor = dataGrid.SelectionBackColor
		Cypher_Table_Style.SelectionForeColor = dataGrid.SelectionForeColor
		Cypher_Table_Style.AllowSorting = dataGrid.AllowSorting
		Cypher_Table_Style.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		Cypher_Table_Style.GridLineStyle = dataGrid.GridLineStyle
		Cypher_Table_Style.ReadOnly = dataGrid.ReadOnly
		Cypher_Table_Style.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return Cypher_Table_Style
	End Function
#End Region ' Table Style Functions

End Class
