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
Public Class LogTypeDataGrid : Inherits Deklarit.Components.DeklaritDataGrid

    ''' <summary>
    ''' The grid binds to dv1, a view over the LogType table, rather than to the dataset itself.
    ''' Sorting or filtering on DataView changes only what is shown.
    ''' </summary>
    Protected dsLogTypeDataSet1 As SMS.LogTypeDataSet
    Protected daLogTypeDataAdapter1 As SMS.ILogTypeDataAdapter
    Protected dv1 As DataView

    ''' <summary>
    ''' This constructor sets no FillBy names. Any value other than "Fill" must name a method
    ''' the adapter defines, along with its FillPageBy form when paging.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        ' A provider already set by the application is kept; the simple factory is only a
        ' fallback.
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
        End If

        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            daLogTypeDataAdapter1 = SMS.DataAdapterFactory.GetLogTypeDataAdapter()
        End If

        dsLogTypeDataSet1 = New SMS.LogTypeDataSet()

        dv1 = New DataView
        dv1.Table = dsLogTypeDataSet1.LogType

        Me.DataSource = dv1
        SetGridProperties(daLogTypeDataAdapter1, dsLogTypeDataSet1)

        ' dissociate the default DataGrid's DataSource from the custom DataGrid's scroll
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub

    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable Property DataSet() As SMS.LogTypeDataSet
        Get
            Return dsLogTypeDataSet1
        End Get
        Set(ByVal Value As SMS.LogTypeDataSet)
            dsLogTypeDataSet1 = Value
            If Not Value Is Nothing Then dv1.Table = dsLogTypeDataSet1.LogType
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.ILogTypeDataAdapter
        Get
            Return daLogTypeDataAdapter1
        End Get
    End Property

    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return dv1
        End Get
    End Property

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

    <Category("Deklarit Work With "), DefaultValue("Fill"), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

    '''<summary>Set the data grid style with code ( i choose code instead of the designer )
    '''-------------------------------------------------------------------------------------
    '''</summary>
    Protected Overrides Sub InitLayout()
        ' InitLayout runs once the control is added to a container, so fill settings must be
        ' in place before that.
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

        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub

    '''<summary>
    ''' Called by default to load the data grid. 
    ''' If you have your own data loading logic override this.
    '''</summary>
    Public Overridable Sub myLoadData()

        If FillAtStartup Then
            Fill()
        End If

    End Sub

    '''<summary>
    ''' Auto generated code to fill the data grid
    '''</summary>
    Public Overridable Sub Fill()

        Try
            If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
                ' The adapter is taken from the factory again here. ReFill keeps using
                ' whichever adapter the last Fill obtained.
                daLogTypeDataAdapter1 = SMS.DataAdapterFactory.GetLogTypeDataAdapter()
            End If
            ' Clearing and resetting the offset make Fill start over at row 0. Scroll paging
            ' then continues from there.
            dsLogTypeDataSet1.Clear()
            m_StartRow = 0

            ' the default Fill() method, fills the DataSet.
            ' Change the value of the FillMethod property to the desired behavior.
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daLogTypeDataAdapter1.FillPage(dsLogTypeDataSet1 _
                                                 , 0 _
                                                 , PageSize)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    ' Removing "FillBy" (six characters) gives the paged name, for example
                    ' "FillByX" becomes "FillPageByX". Names shorter than six characters make
                    ' Substring throw outside the Deklarit catch.
                    myMethodInfo = daLogTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))

                    InvokeFillByMethod(FillMethod, daLogTypeDataAdapter1, dsLogTypeDataSet1, myMethodInfo, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daLogTypeDataAdapter1.Fill(dsLogTypeDataSet1)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    myMethodInfo = daLogTypeDataAdapter1.GetType().GetMethod(FillMethod)

                    InvokeFillByMethod(FillMethod, daLogTypeDataAdapter1, dsLogTypeDataSet1, myMethodInfo)
                End If
            End If

        Catch exp As Deklarit.Exception
            ' Only Deklarit exceptions are caught and shown. Others propagate to the caller.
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
        ' With FillByPage off, ReFill does nothing.
        Try
            ' the default ReFill() method, fills the DataSet.
            If FillByPage Then
                If FillMethod = "Fill" Then
                    ' The dataset is not cleared here, so rows from previous pages remain
                    ' loaded.
                    daLogTypeDataAdapter1.FillPage(dsLogTypeDataSet1 _
                                                 , startRow _
                                                 , PageSize)
                Else
                    Dim myMethodInfo As System.Reflection.MethodInfo
                    myMethodInfo = daLogTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))

                    InvokeFillByMethod(FillMethod, daLogTypeDataAdapter1, dsLogTypeDataSet1, myMethodInfo, startRow, PageSize)
                End If
            Else

            End If
        Catch exp As Deklarit.Exception
            ShowMessage(exp.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler acts when the sender is a VScrollBar or a subclass of it.
        If TypeOf sender Is VScrollBar Then
            Dim ScrollValue As Integer
            Dim Bar As ScrollBar = CType(sender, ScrollBar)
            ScrollValue = Bar.Value

            ' The condition holds on the last screenful. With Maximum 200 and LargeChange 25,
            ' a Value of 175 or more requests the next page.
            If Bar.Value + Bar.LargeChange >= Bar.Maximum Then
                ' The step uses the field, not the PageSize property, so an override of
                ' PageSize does not change this offset.
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If

            ' Adding rows can move the thumb, so the captured position is restored. Restoring
            ' a different value raises ValueChanged once more.
            Bar.Value = ScrollValue
        End If
    End Sub

#Region " Auto Generated Grid Table Style Code "

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' ***** don't override the Table Styles if the developer already has manualy added some! ******
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()
            Dim dataGrid1TableStyle1 As DataGridTableStyle
            dataGrid1TableStyle1 = GetTableStyleLogType(dataGrid1)

            Me.TableStyles.Add(dataGrid1TableStyle1)
        End If

    End Sub

    Private Function GetTableStyleLogType(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
        Dim dataGrid1TableStyle As New DataGridTableStyle()
        ' This must match the bound table's name, LogType, or the DataGrid ignores the style.
        dataGrid1TableStyle.MappingName = "LogType"


        Dim columnStyle As DataGridColumnStyle = Nothing

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.HeaderText = "Log Type Description"

        columnStyle.MappingName = "fldLogTypeDescription"
        columnStyle.ReadOnly = False

        columnStyle.Width = 450
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)

        ' Displays fldLogTypeActive as a check box. The variable is typed as
        ' DataGridColumnStyle, so it can hold this bool column as well as text columns.
        columnStyle = New DataGridBoolColumn()
        columnStyle.HeaderText = "Log Type Active"

        columnStyle.MappingName = "fldLogTypeActive"
        columnStyle.ReadOnly = False

        columnStyle.Width = 135
        dataGrid1TableStyle.GridColumnStyles.Add(columnStyle)


        ' These settings are copied from the grid once. The table style's values win
        ' afterwards, so later grid changes do not apply.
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
        dataGrid1TableStyle.ReadOnly = dataGrid.ReadOnly
        dataGrid1TableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return dataGrid1TableStyle
    End Function
#End Region

End Class
