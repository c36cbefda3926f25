' Displays the Log table of an SMS.LogViewDataSet in a Windows Forms DataGrid, filled by an
' adapter from SMS.DataAdapterFactory using four query parameters held on the control. The
' constructor connects the adapter, dataset and DataView, and hooks the vertical scroll bar.
' InitLayout builds the read-only column styles and, outside design mode, calls myLoadData, which
' calls Fill when FillAtStartup is set. Fill clears the dataset and loads either the first page or
' all rows for the current parameter values. Each scroll to the bottom advances m_StartRow by
' PageSize and calls ReFill, which loads the next page under whatever parameter values are set at
' that moment.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Windows.Forms

Imports Deklarit
Imports Deklarit.WinHelper


'''<summary>
''' Declaration of the DeklaritDataGrid class derived from DataGrid and configured
''' to work with a Dataset/DataView
'''</summary>
Public Class LogViewDataGrid : Inherits Deklarit.Components.DeklaritDataGrid

    ''' <summary>
    ''' Dataset that holds the loaded rows. Only its Log table is shown.
    ''' </summary>
    Protected dsLogViewDataSet1 As SMS.LogViewDataSet
    ''' <summary>
    ''' Adapter whose Fill and FillPage both take the four parameter values. Fill replaces it with a
    ''' freshly fetched instance.
    ''' </summary>
    Protected daLogViewDataAdapter1 As SMS.ILogViewDataAdapter
    ''' <summary>
    ''' View the grid is bound to. The DataSet setter re-targets it.
    ''' </summary>
    Protected dv1 As DataView

    ''' <summary>
    ''' The start and end dates both default to the moment the control is constructed, so an
    ''' unchanged pair covers a zero-length range.
    ''' </summary>
    Protected m_ParameterdteStartDate As Date = Date.Now
    Protected m_ParameterdteEndDate As Date = Date.Now
    ''' <summary>
    ''' Passed to the adapter on every load, next to the dates and strNote.
    ''' </summary>
    Protected m_ParameterintType As Integer = 0
    ''' <summary>
    ''' Passed to the adapter on every load. It starts as an empty string, not Nothing.
    ''' </summary>
    Protected m_ParameterstrNote As String = ""
    ''' <summary>
    ''' Selects paged loading. There is no FillMethod here, so the parameterised Fill and FillPage
    ''' are always used.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    ''' <summary>
    ''' Rows per page, and the step for m_StartRow.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last page requested. Fill sets it back to 0.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        ' Installs SimpleDataAdapterFactory when no provider is registered, so
        ' GetLogViewDataAdapter has a provider. The factory is shared with other grids.
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
        End If

        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            daLogViewDataAdapter1 = SMS.DataAdapterFactory.GetLogViewDataAdapter()
        End If

        ' Created here so the grid has a table to bind to before any data is loaded.
        dsLogViewDataSet1 = New SMS.LogViewDataSet()

        dv1 = New DataView
        ' The dataset's table is named Log, matching the "Log" table style built below.
        dv1.Table = dsLogViewDataSet1.Log

        ' The grid binds to the view, so replacing the dataset only re-targets dv1.
        Me.DataSource = dv1
        ' Passes the adapter and dataset to the base DeklaritDataGrid.
        SetGridProperties(daLogViewDataAdapter1, dsLogViewDataSet1)

        ' dissociate the default DataGrid's DataSource from the custom DataGrid's scroll
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub

    ''' <summary>
    ''' Dataset behind the grid, hidden from the property browser.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable Property DataSet() As SMS.LogViewDataSet
        Get
            Return dsLogViewDataSet1
        End Get
        Set(ByVal Value As SMS.LogViewDataSet)
            ' A Nothing value clears the field but leaves the view on the previous table. A later
            ' Fill then calls Clear on Nothing.
            dsLogViewDataSet1 = Value
            If Not Value Is Nothing Then dv1.Table = dsLogViewDataSet1.Log
        End Set
    End Property

    ''' <summary>
    ''' Current adapter, replaced on each Fill.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.ILogViewDataAdapter
        Get
            Return daLogViewDataAdapter1
        End Get
    End Property

    ''' <summary>
    ''' The bound view. Sorting or filtering it affects only rows already loaded.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return dv1
        End Get
    End Property

    ''' <summary>
    ''' Chooses between paged and full loading in Fill. With it False, ReFill loads nothing.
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
    ''' Page length used by Fill, ReFill and the scroll step.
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
    ''' Read at the time of each Fill or ReFill, so setting it has no effect until the next load.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteStartDate() As Date
        Get
            Return m_ParameterdteStartDate
        End Get
        Set(ByVal Value As Date)
            m_ParameterdteStartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Read at load time, like ParameterdteStartDate.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteEndDate() As Date
        Get
            Return m_ParameterdteEndDate
        End Get
        Set(ByVal Value As Date)
            m_ParameterdteEndDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Read at load time and passed as the third query argument.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintType() As Integer
        Get
            Return m_ParameterintType
        End Get
        Set(ByVal Value As Integer)
            m_ParameterintType = Value
        End Set
    End Property

    ''' <summary>
    ''' Read at load time and passed as the fourth query argument.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrNote() As String
        Get
            Return m_ParameterstrNote
        End Get
        Set(ByVal Value As String)
            m_ParameterstrNote = Value
        End Set
    End Property

    '''<summary>Set the data grid style with code ( i choose code instead of the designer )
    '''-------------------------------------------------------------------------------------
    '''</summary>
    Protected Overrides Sub InitLayout()
        ' Loading is deferred to here so that DesignMode is known and the designer never reaches
        ' the database.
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

        ' When the inherited CreateTableStyles switch is off, any existing table styles are kept.
        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub

    '''<summary>
    ''' Called by default to load the data grid. 
    ''' If you have your own data loading logic override this.
    '''</summary>
    Public Overridable Sub myLoadData()

        ' When the inherited FillAtStartup switch is off, the grid stays empty until Fill is
        ' called.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

    '''<summary>
    ''' Auto generated code to fill the data grid
    '''</summary>
    Public Overridable Sub Fill()

        ' Only Deklarit.Exception is caught and shown. Other exceptions propagate to the caller.
        Try
            If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
                ' The adapter is fetched again so that a provider set after construction takes
                ' effect.
                daLogViewDataAdapter1 = SMS.DataAdapterFactory.GetLogViewDataAdapter()
            End If
            ' Clearing the dataset and resetting the start row make the next scroll-triggered page
            ' start at PageSize again.
            dsLogViewDataSet1.Clear()
            m_StartRow = 0

            ' the default Fill() method, fills the DataSet.
            If FillByPage Then
                    ' First page for the current parameters: offset 0, PageSize rows (60 by
                    ' default).
                    daLogViewDataAdapter1.FillPage(dsLogViewDataSet1, m_ParameterdteStartDate, _
                                                      m_ParameterdteEndDate, _
                                                      m_ParameterintType, _
                                                      m_ParameterstrNote _
                                                 , 0 _
                                                 , PageSize)

            Else

                    ' Non-paged load of every row matching the parameters.
                    daLogViewDataAdapter1.Fill(dsLogViewDataSet1, m_ParameterdteStartDate, _
                                                      m_ParameterdteEndDate, _
                                                      m_ParameterintType, _
                                                      m_ParameterstrNote _
                                                      )
            End If

        Catch exp As Deklarit.Exception
            ' Reports data errors to the user instead of throwing.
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
        ' Does not clear the dataset. If the parameters changed since the last Fill, rows for the
        ' new values are added next to the old ones.
        Try
            ' the default ReFill() method, fills the DataSet.
            If FillByPage Then
                ' Same four parameters as Fill, plus the requested offset. For example, the third
                ' page with defaults is startRow 120, 60 rows.
                daLogViewDataAdapter1.FillPage(dsLogViewDataSet1, m_ParameterdteStartDate, _
                                                  m_ParameterdteEndDate, _
                                                  m_ParameterintType, _
                                                  m_ParameterstrNote, startRow, PageSize)
            Else

            End If
        Catch exp As Deklarit.Exception
            ' The advanced m_StartRow is kept even when the load fails.
            ShowMessage(exp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads more rows as the scroll bar nears its end.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler acts when the sender is a VScrollBar or a subclass of it.
        If TypeOf sender Is VScrollBar Then
            Dim ScrollValue As Integer
            Dim Bar As ScrollBar = CType(sender, ScrollBar)
            ' Captured before ReFill so the position can be restored afterward.
            ScrollValue = Bar.Value

            ' Triggers when Value + LargeChange reaches Maximum. For example, with Maximum 100 and
            ' LargeChange 25, any Value of 75 or more loads the next page.
            If Bar.Value + Bar.LargeChange >= Bar.Maximum Then
                ' The offset is advanced first, so the requested page follows the last one loaded.
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If

            ' Puts the scroll position back to where the user left it after rows are added.
            Bar.Value = ScrollValue
        End If
    End Sub

#Region " Auto Generated Grid Table Style Code "

    ''' <summary>
    ''' Adds the generated style only when the grid has no table styles yet.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' ***** don't override the Table Styles if the developer already has manualy added some! ******
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()
            Dim dataGrid1TableStyle1 As DataGridTableStyle
            ' Built from this grid's current appearance settings.
            dataGrid1TableStyle1 = GetTableStyleLog(dataGrid1)

            Me.TableStyles.Add(dataGrid1TableStyle1)
        End If


    End Sub

    ''' <summary>
    ''' Builds the style for the Log table, with every column read-only.
    ''' </summary>
    Private Function GetTableStyleLog(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
        Dim dataGrid1TableStyle As New DataGridTableStyle()
        ' Must equal the DataTable name "Log" for the DataGrid to apply this style.
        dataGrid1TableStyle.MappingName = "Log"


        Dim columnStyle As DataGridColumnStyle = Nothing

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "fld Log ID"

        ' Each column's MappingName must match a column in the LogViewDataSet Log table.
        columnStyle.MappingName = "fldLogID"
        columnStyle.ReadOnly = True

        columnStyle.Width = 108
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        ' Timestamp column using a date-time picker.
        columnStyle = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
        ' The custom pattern shows the day without a leading zero, a two-digit month and a 12-hour
        ' time with AM/PM.
        CType(columnStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' Format must be Custom, or the picker ignores CustomFormat.
        CType(columnStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom

        columnStyle.HeaderText = "fld Log Date Time"

        columnStyle.MappingName = "fldLogDateTime"
        columnStyle.ReadOnly = True

        columnStyle.Width = 153
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "fld Log Type ID"

        columnStyle.MappingName = "fldLogTypeID"
        columnStyle.ReadOnly = True

        ' This ID column is 135 wide.
        columnStyle.Width = 135
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "fld Log Type Description"

        columnStyle.MappingName = "fldLogTypeDescription"
        columnStyle.ReadOnly = True

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Employee ID"

        columnStyle.MappingName = "EmployeeID"
        ' All columns here are read-only, unlike the editable Log grid.
        columnStyle.ReadOnly = True

        columnStyle.Width = 99
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Employee First Name"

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


        ' Once added, a table style replaces the grid's own look. Copying these settings keeps the
        ' look chosen on the grid itself.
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
        ' Copying the grid's ReadOnly onto the style: when it is True, it locks the whole table.
        dataGrid1TableStyle.ReadOnly = dataGrid.ReadOnly
        dataGrid1TableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        ' The returned style is added to TableStyles by SetDataGridStyle.
        Return dataGrid1TableStyle
    End Function
#End Region

End Class
