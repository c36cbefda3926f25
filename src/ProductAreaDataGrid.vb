' Shows the ProductArea table of an SMS.ProductAreaDataSet in a DataGrid through a DataView,
' loading rows with an adapter obtained from SMS.DataAdapterFactory. The constructor connects the
' dataset, view and adapter. InitLayout then builds the table style and, outside design mode, runs
' the first load. Fill clears the dataset and loads either all rows or the first page, choosing
' the adapter call from FillMethod, by reflection when it is not plain "Fill". When paging,
' scrolling the vertical bar to its end moves m_StartRow on by one page and calls ReFill, which
' loads that page without clearing earlier ones.
Option Strict Off
Option Explicit On


''' <summary>
''' The ProductAreaDataGrid control is a customized DataGrid control that works with an SMS.ProductAreaDataSet.
''' It only shows selected columns of underlying data rows.
''' </summary>
Partial Public Class ProductAreaDataGrid

    ''' <summary>
    ''' Holds the loaded rows; replaced through the DataSet property and emptied at the start of
    ''' every Fill.
    ''' </summary>
    Protected dsProductAreaDataSet1 As SMS.ProductAreaDataSet
    ''' <summary>
    ''' Adapter used by Fill and ReFill; Fill fetches it again from the factory on each call, so
    ''' this field can change after construction.
    ''' </summary>
    Protected daProductAreaDataAdapter1 As SMS.IProductAreaDataAdapter
    ''' <summary>
    ''' View over the ProductArea table that serves as the grid's DataSource; it is pointed at the
    ''' new table whenever a non-Nothing dataset is assigned.
    ''' </summary>
    Protected dv1 As System.Data.DataView


    ''' <summary>
    ''' "Fill" selects the adapter's own Fill or FillPage; any other value is treated as a method
    ''' name and looked up by reflection in Fill and ReFill.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60

    ''' <summary>
    ''' Start row of the page most recently requested by scrolling; Fill resets it to 0 and each
    ''' scroll to the bottom adds m_PageSize.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()
        ' A default factory is installed only when none has been set, so a provider registered
        ' earlier by the application is kept.
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
        End If
        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            daProductAreaDataAdapter1 = SMS.DataAdapterFactory.GetProductAreaDataAdapter
        End If
        dsProductAreaDataSet1 = New SMS.ProductAreaDataSet()
        dv1 = New System.Data.DataView()
        dv1.Table = dsProductAreaDataSet1.ProductArea
        ' The grid is bound to the view, not the table, so the view's sort and row filter decide
        ' what the grid displays.
        Me.DataSource = dv1
        Me.SetGridProperties(Me.daProductAreaDataAdapter1, dsProductAreaDataSet1)

        ' Listening to the vertical scroll bar is what drives page-by-page loading after the first
        ' Fill.
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property DataSet() As SMS.ProductAreaDataSet
        Get
            Return dsProductAreaDataSet1
        End Get
        Set(ByVal Value As SMS.ProductAreaDataSet)
            dsProductAreaDataSet1 = Value
            ' When Value is Nothing the field becomes Nothing, but the view keeps showing the
            ' previous dataset's table.
            If Not Value Is Nothing Then dv1.Table = dsProductAreaDataSet1.ProductArea
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.IProductAreaDataAdapter
        Get
            Return daProductAreaDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return dv1
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue matches the field initializer, so the designer serializes the property only
    ''' when it differs from True.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' No range check: the value goes unchanged to FillPage as the page length and is added to
    ''' m_StartRow on each scroll-triggered load.
    ''' </summary>
    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property


    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()

        ' Styles and data are set up only at run time; in design mode the grid stays empty and no
        ' adapter call is made.
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            Me.myLoadData()
        End If
    End Sub

    Public Sub CreateGridTablesStyles()

        If Me.CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub

    Public Overridable Sub myLoadData()
        ' The initial load happens only when FillAtStartup is set; otherwise the caller must call
        ' Fill itself.
        If Me.FillAtStartup Then
            Me.Fill()
        End If
    End Sub

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.DefaultValue("Fill"), System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

    Public Overridable Sub Fill()
        Try
            ' Reading the adapter again on every Fill picks up a factory provider that was changed
            ' after the control was created.
            If Not SMS.DataAdapterFactory.Provider Is Nothing Then
                daProductAreaDataAdapter1 = SMS.DataAdapterFactory.GetProductAreaDataAdapter
            End If
            ' Emptying the dataset and resetting m_StartRow make Fill a fresh start, so scroll
            ' paging begins again at row 0.
            dsProductAreaDataSet1.Clear()
            m_StartRow = 0
            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then
                    Me.daProductAreaDataAdapter1.FillPage(dsProductAreaDataSet1, 0, Me.PageSize)
                Else
                    ' The paged method name drops the first six characters of FillMethod and adds
                    ' the prefix "FillPageBy", e.g. "FillByName" becomes "FillPageByName". A
                    ' FillMethod shorter than six characters makes Substring throw, and that
                    ' exception is not caught below.
                    Dim m As System.Reflection.MethodInfo = Me.daProductAreaDataAdapter1.GetType().GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
                    Me.InvokeFillByMethod(Me.FillMethod, Me.daProductAreaDataAdapter1, dsProductAreaDataSet1, m, 0, Me.PageSize)
                End If
            Else
                If Me.FillMethod = "Fill" Then
                    Me.daProductAreaDataAdapter1.Fill(dsProductAreaDataSet1)
                Else
                    ' Unpaged custom methods are looked up under FillMethod exactly as written.
                    Dim m As System.Reflection.MethodInfo = Me.daProductAreaDataAdapter1.GetType().GetMethod(Me.FillMethod)
                    Me.InvokeFillByMethod(Me.FillMethod, Me.daProductAreaDataAdapter1, dsProductAreaDataSet1, m)
                End If
            End If
        Catch dkEx As Deklarit.Exception
            ' Only Deklarit.Exception is reported to the user here; any other exception leaves
            ' Fill and reaches the caller.
            ShowMessage(dkEx.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the page starting at startRow into the current dataset without clearing it and without
    ''' fetching the adapter again, so rows from earlier pages stay; when FillByPage is False it
    ''' does nothing.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then
                    Me.daProductAreaDataAdapter1.FillPage(dsProductAreaDataSet1, startRow, Me.PageSize)
                Else
                    Dim m As System.Reflection.MethodInfo = Me.daProductAreaDataAdapter1.GetType().GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
                    Me.InvokeFillByMethod(Me.FillMethod, Me.daProductAreaDataAdapter1, dsProductAreaDataSet1, m, startRow, Me.PageSize)
                End If
            End If
        Catch dkEx As Deklarit.Exception
            ShowMessage(dkEx.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any VScrollBar counts, subclasses included; the horizontal bar is ignored.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim sb As System.Windows.Forms.ScrollBar = sender
            Dim lastVal As Integer = sb.Value
            ' The bar counts as at its end when the visible span reaches Maximum. With PageSize
            ' 60, Fill loads from row 0; the first scroll to the end sets m_StartRow to 60 and
            ' requests rows from 60, and the next sets it to 120.
            If (sb.Value + sb.LargeChange) >= sb.Maximum Then
                m_StartRow = m_StartRow + m_PageSize
                Me.ReFill(m_StartRow)
            End If
            ' Writing back the value read before ReFill keeps the thumb where the user left it
            ' after the new rows arrive.
            sb.Value = lastVal 'keep it "focused"
        End If
    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)
        ' A style is built only when the collection is empty, so any styles already present, such
        ' as ones added in the designer, are left as they are.
        If Me.TableStyles.Count = 0 Then
            TableStyles.Clear()

            ' Creates a table style object with the specified MappingName property.
            Dim myTableStyleProductArea As System.Windows.Forms.DataGridTableStyle = GetTableStyleProductArea(dataGrid1)

            ' Adds the table styles to the TableStyles collection.
            TableStyles.Add(myTableStyleProductArea)
        End If
    End Sub

    ''' <summary>
    ''' The returned style must carry the ProductArea table's name to apply to the rows bound
    ''' through dv1. Once it applies, only the column styles added here are shown and other columns
    ''' of the table stay hidden.
    ''' </summary>
    Private Function GetTableStyleProductArea(ByVal dataGrid As System.Windows.Forms.DataGrid) As System.Windows.Forms.DataGridTableStyle

        ' Creates a DataGridTableStyle object.
        Dim myTableStyle As System.Windows.Forms.DataGridTableStyle = New System.Windows.Forms.DataGridTableStyle()

        ' Sets the MappingName.
        myTableStyle.MappingName = "ProductArea"

        ' Creates a DataGridColumn object.
        Dim myGridColumn As System.Windows.Forms.DataGridColumnStyle = Nothing

        ' Sets properties for a column and adds it to the 
        ' GridColumnStyles collection. The MappingName property 
        ' determines which column in the DataView is used for the column.
        myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
        myGridColumn.HeaderText = "Product Area Description"
        ' MappingName must equal the DataColumn name in the ProductArea table for the column to
        ' bind to data.
        myGridColumn.MappingName = "ProductAreaDescription"
        myGridColumn.ReadOnly = False
        myGridColumn.Width = 450
        myTableStyle.GridColumnStyles.Add(myGridColumn)

        ' DataGridBoolColumn displays the value as a check box, which users can edit here because
        ' ReadOnly is False.
        myGridColumn = New System.Windows.Forms.DataGridBoolColumn()
        myGridColumn.HeaderText = "Product Area Active"
        myGridColumn.MappingName = "ProductAreaActive"
        myGridColumn.ReadOnly = False
        myGridColumn.Width = 171
        myTableStyle.GridColumnStyles.Add(myGridColumn)


        ' Appearance is copied from the grid once, when the style is built; later changes to the
        ' grid's colors or fonts do not reach this style.
        myTableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        myTableStyle.BackColor = dataGrid.BackColor
        myTableStyle.ForeColor = dataGrid.ForeColor
        myTableStyle.GridLineColor = dataGrid.GridLineColor
        myTableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        myTableStyle.HeaderFont = dataGrid.HeaderFont
        myTableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        myTableStyle.LinkColor = dataGrid.LinkColor
        myTableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        myTableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        myTableStyle.AllowSorting = dataGrid.AllowSorting
        myTableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        myTableStyle.GridLineStyle = dataGrid.GridLineStyle
        myTableStyle.ReadOnly = dataGrid.ReadOnly
        myTableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return myTableStyle

    End Function


End Class
