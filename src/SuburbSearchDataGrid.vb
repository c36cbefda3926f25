' Shows suburb search results from a SuburbSearchDataSet in a DeklaritDataGrid with read-only
' columns, passing the text in ParametertxtSearchSuburb to every adapter call. The constructor
' sets up the factory provider, gets an ISuburbSearchDataAdapter and binds a DataView over the
' dataset's Suburb table. At run time InitLayout adds the table style and calls myLoadData, which
' runs Fill when FillAtStartup is set. Fill clears the dataset and loads the first PageSize rows,
' or all matches when FillByPage is off. Scrolling to the bottom of the grid then calls ReFill for
' the next page with the same search text.
Imports System.ComponentModel
Imports Deklarit.Components
Imports SMS

Public Class SuburbSearchDataGrid
    Inherits DeklaritDataGrid

#Region " My declarations "

    'Deklarit DataSet
    Protected dsSuburbSearchDataSet1 As SMS.SuburbSearchDataSet
    'Deklarit DataAdapter
    Protected daSuburbSearchDataAdapter1 As SMS.ISuburbSearchDataAdapter
    ''' <summary>
    ''' Bound as DataSource; the DataSet setter points it at a replacement dataset's Suburb table.
    ''' </summary>
    Protected dv1 As DataView
    'Parameters for tag 
    Protected m_ParametertxtSearchSuburb As String = ""
    'Query Tag Paging
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Start row of the last page requested; Fill sets it to 0 and each scroll to the bottom adds
    ''' PageSize.
    ''' </summary>
    Protected m_StartRow As Integer = 0

#End Region

#Region " Constructor "
    Public Sub New()

        If DataAdapterFactory.Provider Is Nothing Then
            ' Creates SMS.SimpleDataAdapterFactory directly; the provider is held on
            ' DataAdapterFactory, so every grid constructed afterwards reuses it.
            DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daSuburbSearchDataAdapter1 = DataAdapterFactory.GetSuburbSearchDataAdapter
        End If

        dsSuburbSearchDataSet1 = New SMS.SuburbSearchDataSet()

        dv1 = New DataView
        dv1.Table = dsSuburbSearchDataSet1.Suburb
        DataSource = dv1

        SetGridProperties(daSuburbSearchDataAdapter1, dsSuburbSearchDataSet1)
        ' Without this handler, only the first page of matches would ever be requested.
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
    Public Overridable Property DataSet() As SMS.SuburbSearchDataSet
        Get
            Return dsSuburbSearchDataSet1
        End Get
        Set(ByVal Value As SMS.SuburbSearchDataSet)
            ' Fill and ReFill write into whichever dataset is stored here; assigning Nothing keeps
            ' the view on the previous table.
            dsSuburbSearchDataSet1 = Value
            If Not dsSuburbSearchDataSet1 Is Nothing Then
                dv1.Table = dsSuburbSearchDataSet1.Suburb
            End If
        End Set
    End Property

    '__________________________________________________________________________
    'DataAdapter 
    '
    'Add your own property to work with your dataAdapter
    '__________________________________________________________________________
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.ISuburbSearchDataAdapter
        Get
            Return daSuburbSearchDataAdapter1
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
    ''' <summary>
    ''' Must stay equal to the field's initial 60 so the designer treats an unchanged PageSize as
    ''' the default and does not write it out.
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


    'Set Property for Parameter txtSearchSuburb
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParametertxtSearchSuburb() As String
        Get
            Return m_ParametertxtSearchSuburb
        End Get
        Set(ByVal Value As String)
            ' Changing the text does not reload the grid; call Fill to run the new search from the
            ' first row.
            m_ParametertxtSearchSuburb = Value
        End Set
    End Property


#End Region

#Region " Initialize data "
    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' Skipped in design mode so the designer does not query the adapter; the style goes in
        ' before the data is loaded.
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

        ' FillAtStartup is inherited; when it is off, nothing is shown until Fill is called.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

    Public Overridable Sub Fill()

        Try
            If Not DataAdapterFactory.Provider Is Nothing Then
                ' Re-fetching the adapter lets a provider assigned after construction take effect.
                daSuburbSearchDataAdapter1 = DataAdapterFactory.GetSuburbSearchDataAdapter
            End If
            ' Clearing the dataset and resetting the start row make a new search begin at row 0,
            ' so rows from an earlier search are not mixed with the new ones.
            dsSuburbSearchDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                ' Requests the first PageSize matches, starting at row 0, for the current search
                ' text.
                daSuburbSearchDataAdapter1.FillPage(dsSuburbSearchDataSet1, m_ParametertxtSearchSuburb, 0, PageSize)
            Else
                daSuburbSearchDataAdapter1.Fill(dsSuburbSearchDataSet1, m_ParametertxtSearchSuburb)
            End If

        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is shown to the user; other exceptions propagate to the
            ' caller.
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the page starting at startRow to the dataset without clearing it, using the current
    ''' search text; it does nothing when FillByPage is off.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                daSuburbSearchDataAdapter1.FillPage(dsSuburbSearchDataSet1, m_ParametertxtSearchSuburb, startRow, PageSize)
            End If

        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Requests the next page once the thumb reaches the end: with Value 45, LargeChange 15 and
    ''' Maximum 60, 45 + 15 &gt;= 60 holds, so m_StartRow goes from 60 to 120 and ReFill(120) runs.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        If TypeOf sender Is VScrollBar Then
            Dim myBar As ScrollBar = CType(sender, ScrollBar)
            Dim curVal As Integer = myBar.Value

            If (myBar.Value + myBar.LargeChange) >= myBar.Maximum Then
                m_StartRow = m_startRow + m_pageSize
                ReFill(m_startRow)
            End If
            ' Restores the position the user scrolled to, in case loading rows moved the bar.
            myBar.Value = curVal
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        ' Adds the style only when none exists, keeping any style supplied in the designer or by
        ' an earlier call.
        If Me.TableStyles.Count = 0 Then

            Me.TableStyles.Clear()

            Dim ts As DataGridTableStyle
            ts = GetTableStyleSuburb(dataGrid1)
            Me.TableStyles.Add(ts)
        End If

    End Sub


    ''' <summary>
    ''' Builds the Suburb style with three read-only columns, with the ID right-aligned; the
    ''' DataGrid uses it only when MappingName equals the bound table's name, and shows each column
    ''' only if its MappingName names a column of that table.
    ''' </summary>
    Private Function GetTableStyleSuburb(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tableStyle1 As New DataGridTableStyle
        tableStyle1.MappingName = "Suburb"

        Dim textColumn As DataGridTextBoxColumn
        Dim columnStyle As DataGridColumnStyle

        columnStyle = Nothing
        'Text Column
        textColumn = New DataGridTextBoxColumn
        textColumn.Alignment = HorizontalAlignment.Right
        textColumn.HeaderText = "Suburb ID"
        textColumn.MappingName = "SuburbID"
        textColumn.ReadOnly = True
        textColumn.Width = 81
        tableStyle1.GridColumnStyles.Add(textColumn)
        'Text Column
        textColumn = New DataGridTextBoxColumn
        textColumn.HeaderText = "Suburb Name"
        textColumn.MappingName = "SuburbName"
        textColumn.ReadOnly = True
        textColumn.Width = 450
        tableStyle1.GridColumnStyles.Add(textColumn)
        'Text Column
        textColumn = New DataGridTextBoxColumn
        textColumn.HeaderText = "Suburb Postcode"
        textColumn.MappingName = "SuburbPostcode"
        textColumn.ReadOnly = True
        textColumn.Width = 135
        tableStyle1.GridColumnStyles.Add(textColumn)

        ' Copies the grid's current look and behaviour into the style, because once a table style
        ' is in use its own settings govern the display.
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
