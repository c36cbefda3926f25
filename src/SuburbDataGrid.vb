' Shows the Suburb table of a SuburbDataSet in a DeklaritDataGrid, loading rows through an
' ISuburbDataAdapter obtained from DataAdapterFactory. The constructor makes sure the factory has
' a provider, builds the dataset, binds a DataView over its Suburb table and hooks the vertical
' scroll bar. At run time InitLayout adds the table style and then calls myLoadData, which calls
' Fill when FillAtStartup is set. Fill clears the data and loads the first page, or every row when
' FillByPage is off. Scrolling to the bottom then calls ReFill with a start row advanced by
' PageSize, and FillMethod picks either the adapter's own Fill or a named variant reached through
' reflection.
Imports System.ComponentModel
Imports Deklarit.Components
Imports System.Reflection
Imports SMS

Public Class SuburbDataGrid
    Inherits DeklaritDataGrid

#Region " My declarations "

    'Deklarit DataSet
    Protected dsSuburbDataSet1 As SMS.SuburbDataSet
    'Deklarit DataAdapter
    Protected daSuburbDataAdapter1 As SMS.ISuburbDataAdapter
    ''' <summary>
    ''' Bound as the grid's DataSource; the DataSet setter repoints it so the grid follows a
    ''' replaced dataset.
    ''' </summary>
    Protected dv1 As DataView
    'Query Tag Method Property
    Protected m_FillMethod As String = "Fill"
    'Query Tag Paging
    Protected m_FillByPage As Boolean = True
    ''' <summary>
    ''' Row count for each FillPage call, and also the step by which m_StartRow advances when
    ''' scrolling reaches the end; keep it equal to the DefaultValue(60) on PageSize so the designer
    ''' treats an unchanged value as the default.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' First row of the most recently requested page; Fill resets it to 0 and the scroll handler
    ''' adds PageSize, giving 0, 60, 120 with the default size.
    ''' </summary>
    Protected m_StartRow As Integer = 0

#End Region

#Region " Constructor "
    Public Sub New()

        ' The provider is held on DataAdapterFactory itself, so the first grid constructed sets it
        ' and later ones reuse it.
        If DataAdapterFactory.Provider Is Nothing Then
            Dim obj As System.Runtime.Remoting.ObjectHandle
            ' Loads SMS.SimpleDataAdapterFactory by assembly and type name at run time and unwraps
            ' the handle; the cast throws InvalidCastException if that type does not implement
            ' IDataAdapterFactory.
            obj = Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory")
            DataAdapterFactory.Provider = CType(obj.Unwrap(), IDataAdapterFactory)
        End If

        daSuburbDataAdapter1 = DataAdapterFactory.GetSuburbDataAdapter
        dsSuburbDataSet1 = New SMS.SuburbDataSet()

        ' The grid binds to this view rather than to the table, so the DataSet property can swap
        ' tables without resetting DataSource.
        dv1 = New DataView
        dv1.Table = dsSuburbDataSet1.Suburb
        DataSource = dv1

        SetGridProperties(daSuburbDataAdapter1, dsSuburbDataSet1)
        ' Paging on scroll depends on this handler; without it, rows beyond the first page are
        ' never requested.
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub

#End Region

#Region " Deklarit   Declarations "

    '__________________________________________________________________________
    'DataSet
    '
    'Add your own property to work with your dataset 
    '__________________________________________________________________________
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As SMS.SuburbDataSet
        Get
            Return dsSuburbDataSet1
        End Get
        Set(ByVal Value As SMS.SuburbDataSet)
            ' Fill and ReFill load into whatever dataset is stored here; setting Nothing leaves
            ' the view on the previous table.
            dsSuburbDataSet1 = Value
            If Not dsSuburbDataSet1 Is Nothing Then
                dv1.Table = dsSuburbDataSet1.Suburb
            End If
        End Set
    End Property

    '__________________________________________________________________________
    'DataAdapter 
    '
    'Add your own property to work with your dataAdapter
    '__________________________________________________________________________
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.ISuburbDataAdapter
        Get
            Return daSuburbDataAdapter1
        End Get
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get

    End Property

    '__________________________________________________________________________
    'Paging
    '
    'Add your own property to work with the paging architecture
    '__________________________________________________________________________
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property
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
    ''' Fill treats the exact value "Fill" as the adapter's own Fill or FillPage, and any other
    ''' value as a method name looked up by reflection.
    ''' </summary>
    <DefaultValue("Fill")> _
    <Category("Deklarit Work With ")> _
    <TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
      Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

#End Region

#Region " Initialize data "
    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' Styles and data are skipped in design mode so the form designer never runs the adapter;
        ' styles go in before loading so rows first appear with the column layout.
        If (Not DesignMode) Then
            CreateGridTablesStyles()

            myLoadData()
        End If
    End Sub

    Public Sub CreateGridTablesStyles()
        If CreateTableStyles Then

            SetDataGridStyle(Me)

        End If
    End Sub

#End Region

#Region " Load data by code, set style and fill data Code "
    '__________________________________________________________________________
    ' Instruction Block: myLoadData
    '
    ' Delete the Overridable declaration (below) if you don't want this procedure
    ' to be overridden by a derived class (say, on a Form).
    '
    ' If you want to customize how you retrieve the data for this grid then replace 
    ' the myLoadData() method with your own implementations.
    '__________________________________________________________________________
    Public Overridable Sub myLoadData()

        ' FillAtStartup comes from the base grid; when it is off, the grid stays empty until Fill
        ' is called.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

    Public Overridable Sub Fill()

        Try
            If Not DataAdapterFactory.Provider Is Nothing Then
                ' The adapter is fetched again on each Fill, so a provider set after construction
                ' takes effect here.
                daSuburbDataAdapter1 = DataAdapterFactory.GetSuburbDataAdapter
            End If
            ' Clearing the dataset and resetting m_StartRow restart paging, so scrolling after a
            ' new Fill asks for row PageSize again rather than continuing from the old position.
            dsSuburbDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                If FillMethod = "Fill" Then
                    daSuburbDataAdapter1.FillPage(dsSuburbDataSet1, 0, PageSize)
                Else
                    Dim method As MethodInfo = _
                                daSuburbDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daSuburbDataAdapter1, dsSuburbDataSet1, method, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daSuburbDataAdapter1.Fill(dsSuburbDataSet1)
                Else
                    ' Without paging, the FillMethod text itself is the method name looked up on
                    ' the adapter's runtime type.
                    Dim method As MethodInfo = _
                            daSuburbDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daSuburbDataAdapter1, dsSuburbDataSet1, method)
                End If
            End If

        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is reported to the user; any other exception leaves Fill and
            ' reaches the caller.
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads one more page starting at startRow into the same dataset without clearing it, making
    ''' the same FillMethod choice as Fill; when FillByPage is off it does nothing.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daSuburbDataAdapter1.FillPage(dsSuburbDataSet1, startRow, PageSize)
                Else
                    Dim method As MethodInfo = _
                        daSuburbDataAdapter1.GetType.GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daSuburbDataAdapter1, dsSuburbDataSet1, method, startRow, PageSize)
                End If
            End If

        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the next page when the thumb reaches the bottom: with Value 40, LargeChange 20 and
    ''' Maximum 60, 40 + 20 &gt;= 60 holds, so m_StartRow moves from 0 to 60 and ReFill(60) runs.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Any VScrollBar, a subclass included, triggers paging.
        If TypeOf sender Is VScrollBar Then
            Dim myBar As ScrollBar = CType(sender, ScrollBar)
            Dim curVal As Integer = myBar.Value

            If (myBar.Value + myBar.LargeChange) >= myBar.Maximum Then
                m_StartRow = m_startRow + m_pageSize
                ReFill(m_StartRow)
            End If
            ' Puts the thumb back where the user left it, in case adding rows changed the bar's
            ' value.
            myBar.Value = curVal
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        ' Only an empty TableStyles collection gets the Suburb style, so a style added in the
        ' designer or by an earlier call is kept.
        If Me.TableStyles.Count = 0 Then

            Me.TableStyles.Clear()

            Dim ts As DataGridTableStyle
            ts = GetTableStyleSuburb(dataGrid1)
            Me.TableStyles.Add(ts)
        End If

    End Sub


    ''' <summary>
    ''' Builds the style for the Suburb table with only the editable name and postcode columns; the
    ''' DataGrid applies it only when MappingName matches the bound table's name, and each column
    ''' only when its MappingName matches a column name.
    ''' </summary>
    Private Function GetTableStyleSuburb(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tableStyle1 As New DataGridTableStyle
        tableStyle1.MappingName = "Suburb"

        Dim textColumn As DataGridTextBoxColumn

        'Text Column
        textColumn = New DataGridTextBoxColumn
        textColumn.HeaderText = "Suburb Name"
        textColumn.MappingName = "SuburbName"
        textColumn.ReadOnly = False
        textColumn.Width = 135
        tableStyle1.GridColumnStyles.Add(textColumn)
        'Text Column
        textColumn = New DataGridTextBoxColumn
        textColumn.HeaderText = "Suburb Postcode"
        textColumn.MappingName = "SuburbPostcode"
        textColumn.ReadOnly = False
        textColumn.Width = 135
        tableStyle1.GridColumnStyles.Add(textColumn)

        ' Appearance and behaviour are read from the given grid when the style is built, because a
        ' table style's own settings govern the display; changing the grid's colours later does
        ' not update this style.
        tableStyle1.AlternatingBackColor = dataGrid.AlternatingBackColor
        tableStyle1.BackColor = dataGrid.BackColor
        tableStyle1.ForeColor = dataGrid.ForeColor
        tableStyle1.GridLineColor = dataGrid.GridLineColor
        tableStyle1.HeaderBackColor = dataGrid.HeaderBackColor
        tableStyle1.HeaderFont = dataGrid.HeaderFont
        tableStyle1.HeaderForeColor = dataGrid.HeaderForeColor
        tableStyle1.LinkColor = dataGrid.LinkColor
        tableStyle1.SelectionBackColor = dataGrid.SelectionBackColor
        tableStyle1.SelectionForeColor = dataGrid.SelectionForeColor

        tableStyle1.AllowSorting = dataGrid.AllowSorting
        tableStyle1.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tableStyle1.GridLineStyle = dataGrid.GridLineStyle
        tableStyle1.ReadOnly = dataGrid.ReadOnly
        tableStyle1.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tableStyle1
    End Function
#End Region


End Class
