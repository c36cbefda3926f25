' Displays the Log table of an SMS.LogDataSet in a Windows Forms DataGrid, reading it through a
' DataView from an adapter supplied by SMS.DataAdapterFactory. The constructor connects the
' adapter, dataset and view, and hooks the vertical scroll bar. InitLayout then builds the column
' styles and, outside design mode, calls myLoadData, which calls Fill when FillAtStartup is set.
' Fill clears the dataset, resets the start row and loads either the first page or every row,
' calling the adapter directly or through a method looked up by the FillMethod name. Scrolling to
' the bottom moves m_StartRow forward by PageSize and calls ReFill, which loads the next page
' without clearing the rows already loaded.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection
Imports System.Windows.Forms

Imports Deklarit
Imports Deklarit.WinHelper


'''<summary>
''' Declaration of the DeklaritDataGrid class derived from DataGrid and configured
''' to work with a Dataset/DataView
'''</summary>
Public Class LogDataGrid : Inherits Deklarit.Components.DeklaritDataGrid

    ''' <summary>
    ''' Dataset that holds the loaded rows. Only its Log table is shown, through dv1.
    ''' </summary>
    Protected dsLogDataSet1 As SMS.LogDataSet
    ''' <summary>
    ''' Adapter that fills dsLogDataSet1. Fill fetches it again from the factory each time, so this
    ''' reference can change after construction.
    ''' </summary>
    Protected daLogDataAdapter1 As SMS.ILogDataAdapter
    ''' <summary>
    ''' View the grid is bound to. The DataSet setter points it at a new table rather than rebinding
    ''' the grid.
    ''' </summary>
    Protected dv1 As DataView

    ''' <summary>
    ''' Name of the adapter method that Fill and ReFill use. "Fill" calls the adapter directly; any
    ''' other name is looked up by reflection.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    ''' <summary>
    ''' Value exposed through the FillByfldLogTypeIDfldLogTypeID property. No other code in this
    ''' class reads it.
    ''' </summary>
    Protected m_FillByfldLogTypeIDfldLogTypeID As Int32
    ''' <summary>
    ''' Value exposed through the FillByEmployeeIDemployeeID property. No other code in this class
    ''' reads it.
    ''' </summary>
    Protected m_FillByEmployeeIDemployeeID As Int32
    ''' <summary>
    ''' When True, loading is paged through FillPage/FillPageBy* with PageSize rows per call. When
    ''' False, Fill loads everything in one call.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    ''' <summary>
    ''' Number of rows per page. It is also the step by which the scroll handler moves m_StartRow.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last page requested. Fill sets it back to 0, and each scroll to the bottom
    ''' adds PageSize, giving 0, 60, 120 with the default size.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        ' If no provider is registered, SimpleDataAdapterFactory is installed so that
        ' GetLogDataAdapter has a provider to call. This affects every grid that uses the shared
        ' factory.
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
        End If

        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            daLogDataAdapter1 = SMS.DataAdapterFactory.GetLogDataAdapter()
        End If

        ' The dataset is created here rather than injected, so the grid has a table to bind to
        ' even before anything is loaded.
        dsLogDataSet1 = New SMS.LogDataSet()

        dv1 = New DataView
        dv1.Table = dsLogDataSet1.Log

        ' The grid binds to the view, not to the dataset. Replacing the dataset later only
        ' re-targets dv1.Table.
        Me.DataSource = dv1
        ' Passes the adapter and dataset to the base DeklaritDataGrid.
        SetGridProperties(daLogDataAdapter1, dsLogDataSet1)

        ' set the standard values for the fillmethods.
        myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection (New String() _
            {"Fill" _
             ,"FillByfldLogTypeID" _
             ,"FillByEmployeeID" _
            })

        ' dissociate the default DataGrid's DataSource from the custom DataGrid's scroll
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub

    ''' <summary>
    ''' Exposes the dataset behind the grid. It is hidden from the property browser.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable Property DataSet() As SMS.LogDataSet
        Get
            Return dsLogDataSet1
        End Get
        Set(ByVal Value As SMS.LogDataSet)
            ' A Nothing value clears the field but leaves the view on the previous table, and a
            ' later Fill then calls Clear on Nothing.
            dsLogDataSet1 = Value
            If Not Value Is Nothing Then
                dv1.Table = Value.Log
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only access to the current adapter. After any Fill this returns the instance that Fill
    ''' fetched.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.ILogDataAdapter
        Get
            Return daLogDataAdapter1
        End Get
    End Property

    ''' <summary>
    ''' The view the grid is bound to. Its sort or filter settings apply to whatever rows are
    ''' loaded.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return dv1
        End Get
    End Property

    ''' <summary>
    ''' Decides which branch Fill and ReFill take. With it False, ReFill loads nothing.
    ''' </summary>
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Row count passed as the page size on every paged call.
    ''' </summary>
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The TypeConverter attribute points the designer at FillMethodsConverter. The constructor's
    ''' myFillMethods holds the three names "Fill", "FillByfldLogTypeID" and "FillByEmployeeID".
    ''' </summary>
    <Category("Deklarit Work With "), DefaultValue("Fill"), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored for designer use under the Work With category.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByfldLogTypeIDfldLogTypeID() As Int32
        Get
            Return m_FillByfldLogTypeIDfldLogTypeID
        End Get
        Set(ByVal Value As Int32)
            m_FillByfldLogTypeIDfldLogTypeID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored for designer use under the Work With category.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByEmployeeIDemployeeID() As Int32
        Get
            Return m_FillByEmployeeIDemployeeID
        End Get
        Set(ByVal Value As Int32)
            m_FillByEmployeeIDemployeeID = Value
        End Set
    End Property


    '''<summary>Set the data grid style with code ( i choose code instead of the designer )
    '''-------------------------------------------------------------------------------------
    '''</summary>
    Protected Overrides Sub InitLayout()
        ' Styles and data are set up here rather than in the constructor, so the control is sited
        ' and DesignMode is meaningful by the time the check runs.
        MyBase.InitLayout()

        ' verify if design mode to avoid calling the fill functions that connects or tries to connect to the database.
        If Not DesignMode Then

            ' Set individual Property style shapes
            CreateGridTablesStyles()

            ' Loads the data grid with the data source
            myLoadData()
        End If
    End Sub

    '''<summary>
    ''' Auto generated code to create the Grid Table's Style
    '''</summary>
    Public Sub CreateGridTablesStyles()

        ' CreateTableStyles is an inherited switch. When it is off, the grid keeps whatever
        ' TableStyles it already has.
        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub

    '''<summary>
    ''' Called by default to load the data grid. 
    ''' If you have your own data loading logic override this.
    '''</summary>
    Public Overridable Sub myLoadData()

        ' FillAtStartup is an inherited switch. With it off, nothing is loaded until Fill is
        ' called by other code.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

    '''<summary>
    ''' Auto generated code to fill the data grid
    '''</summary>
    Public Overridable Sub Fill()

        ' Only Deklarit.Exception is caught and shown. Any other exception, such as one from a
        ' missing method, leaves Fill.
        Try
            If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
                ' The adapter is fetched again on each Fill, so a provider registered after
                ' construction is used from then on.
                daLogDataAdapter1 = SMS.DataAdapterFactory.GetLogDataAdapter()
            End If
            ' Clearing and resetting the start row together restart paging. The next scroll to the
            ' bottom therefore asks for the row at PageSize, not one further on.
            dsLogDataSet1.Clear()
            m_StartRow = 0

            ' the default Fill() method, fills the DataSet.
            ' Change the value of the FillMethod property to the desired behavior.
            If FillByPage Then
                If FillMethod = "Fill" Then
                    ' Loads rows starting at offset 0, PageSize rows long (0 to 59 by default).
                    daLogDataAdapter1.FillPage(dsLogDataSet1 _
                                                 , 0 _
                                                 , PageSize)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    ' The "FillBy" prefix (six characters) is removed and replaced with
                    ' "FillPageBy". For example, "FillByfldLogTypeID" becomes
                    ' "FillPageByfldLogTypeID". A FillMethod shorter than six characters makes
                    ' Substring throw.
                    myMethodInfo = daLogDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))

                    ' The base InvokeFillByMethod runs the looked-up method with the paging
                    ' arguments 0 and PageSize.
                    InvokeFillByMethod(FillMethod, daLogDataAdapter1, dsLogDataSet1, myMethodInfo, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    ' Non-paged load of every row in one call.
                    daLogDataAdapter1.Fill(dsLogDataSet1)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    ' Without paging, the method name is used exactly as given, for example
                    ' "FillByEmployeeID".
                    myMethodInfo = daLogDataAdapter1.GetType().GetMethod(FillMethod)

                    InvokeFillByMethod(FillMethod, daLogDataAdapter1, dsLogDataSet1, myMethodInfo)
                End If
            End If

        Catch exp As Deklarit.Exception
            ShowMessage(exp.Message)
        End Try
    End Sub

    '''<summary>
    ''' Auto generated code to force a refill the data grid with the ORIGINAL DataAdapter settings at the row startRow.
    ''' declared as Overridable in case you need to Customize it and you should refill the 
    ''' grid on self at this method (i.e. optimistic concurrency) or additionaly to change the filtering of the 
    ''' data adapter before filling teh dataset (i.e. del insert update)
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        ' Unlike Fill, ReFill neither clears the dataset nor re-fetches the adapter. Rows loaded
        ' earlier stay, and the adapter from the last Fill is reused.
        Try
            ' the default ReFill() method, fills the DataSet.
            If FillByPage Then
                If FillMethod = "Fill" Then
                    ' Requests the page at startRow. For example, the second scroll to the bottom
                    ' passes 120 with PageSize 60.
                    daLogDataAdapter1.FillPage(dsLogDataSet1 _
                                                 , startRow _
                                                 , PageSize)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    ' Uses the same name rule as Fill, so FillMethod must again start with a
                    ' six-character prefix.
                    myMethodInfo = daLogDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))

                    InvokeFillByMethod(FillMethod, daLogDataAdapter1, dsLogDataSet1, myMethodInfo, startRow, PageSize)
                End If
            Else

            End If
        Catch exp As Deklarit.Exception
            ' Errors are shown to the user the same way as in Fill, and the start row already
            ' advanced by the caller is kept.
            ShowMessage(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads more rows as the user scrolls toward the end of the grid.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler acts for any VScrollBar, Mono's subclass of it included.
        If TypeOf sender Is VScrollBar Then
            Dim ScrollValue As Integer
            Dim Bar As ScrollBar = CType(sender, ScrollBar)
            ' The position is captured before any refill, so it can be written back afterward.
            ScrollValue = Bar.Value

            ' Triggers when the visible window reaches the end. For example, with Maximum 100 and
            ' LargeChange 20, a Value of 80 or more loads the next page.
            If Bar.Value + Bar.LargeChange >= Bar.Maximum Then
                ' The offset is advanced before ReFill, so each trigger asks for the page after
                ' the previous one.
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If

            ' Writing back the captured value keeps the user at the same scroll position after new
            ' rows are added.
            Bar.Value = ScrollValue
        End If
    End Sub

#Region " Auto Generated Grid Table Style Code "

    ''' <summary>
    ''' Adds the generated Log table style only when no styles exist, so styles added by hand are
    ''' left untouched.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' ***** don't override the Table Styles if the developer already has manualy added some! ******
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()
            Dim dataGrid1TableStyle1 As DataGridTableStyle
            ' The style is built from this grid's current appearance settings, so those must be
            ' set before InitLayout runs.
            dataGrid1TableStyle1 = GetTableStyleLog(dataGrid1)

            Me.TableStyles.Add(dataGrid1TableStyle1)
        End If


    End Sub

    ''' <summary>
    ''' Builds the table style for the Log table, one column style per shown column, in display
    ''' order.
    ''' </summary>
    Private Function GetTableStyleLog(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
        Dim dataGrid1TableStyle As New DataGridTableStyle()
        ' A DataGridTableStyle applies only when its MappingName equals the DataTable name. This
        ' must stay "Log" to match dsLogDataSet1.Log.
        dataGrid1TableStyle.MappingName = "Log"


        Dim columnStyle As DataGridColumnStyle = Nothing

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Log ID"

        ' Each column's MappingName must match a column name in the Log table; a column style
        ' whose name matches no column is not shown.
        columnStyle.MappingName = "fldLogID"
        columnStyle.ReadOnly = False

        columnStyle.Width = 108
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        ' A date-time picker column is used for the timestamp instead of a text box.
        columnStyle = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
        ' The custom pattern shows the day without a leading zero, a two-digit month and a 12-hour
        ' time with AM/PM.
        CType(columnStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' Format must be Custom, or the picker ignores CustomFormat.
        CType(columnStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom

        columnStyle.HeaderText = "Log Date Time"

        columnStyle.MappingName = "fldLogDateTime"
        columnStyle.ReadOnly = False

        columnStyle.Width = 153
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Log Type ID"

        columnStyle.MappingName = "fldLogTypeID"
        columnStyle.ReadOnly = False

        columnStyle.Width = 99
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Log Type Description"

        ' The description is read-only while the fldLogTypeID column before it is editable.
        columnStyle.MappingName = "fldLogTypeDescription"
        columnStyle.ReadOnly = True

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Log Description"

        columnStyle.MappingName = "fldLogDescription"
        columnStyle.ReadOnly = False

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Employee ID"

        columnStyle.MappingName = "EmployeeID"
        columnStyle.ReadOnly = False

        columnStyle.Width = 99
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Employee First Name"

        ' The name columns are read-only, while EmployeeID remains editable.
        columnStyle.MappingName = "EmployeeFirstName"
        columnStyle.ReadOnly = True

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Employee Last Name"

        columnStyle.MappingName = "EmployeeLastName"
        columnStyle.ReadOnly = True

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)


        ' A table style's own colors and flags take over from the grid's once it is added. Copying
        ' them here keeps the grid's designer settings in effect.
        dataGrid1TableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        dataGrid1TableStyle.BackColor = dataGrid.BackColor
        dataGrid1TableStyle.ForeColor = dataGrid.ForeColor
        dataGrid1TableStyle.GridLineColor = dataGrid.GridLineColor
        dataGrid1TableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        dataGrid1TableStyle.HeaderFont = dataGrid.HeaderFont
        dataGrid1TableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        dataGrid1TableStyle.LinkColor = dataGrid.LinkColor
        dataGrid1TableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        dataGrid1TableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        dataGrid1TableStyle.AllowSorting = dataGrid.AllowSorting
        dataGrid1TableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        dataGrid1TableStyle.GridLineStyle = dataGrid.GridLineStyle
        ' The grid's ReadOnly is copied onto the style. When it is True, the whole table is
        ' read-only whatever the column flags say.
        dataGrid1TableStyle.ReadOnly = dataGrid.ReadOnly
        dataGrid1TableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return dataGrid1TableStyle
    End Function
#End Region

End Class
