Public Class SpecialsDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid


#Region "Component Designer generated code "
    Protected dsSpecialsDataSet1 As SMS.SpecialsDataSet
    Protected daSpecialsDataAdapter1 As SMS.ISpecialsDataAdapter
    Protected dv1 As System.Data.DataView
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    Protected m_StartRow As Integer = 0


    Public Sub New()
        MyBase.New()

        'Deklarit Initializing
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
        End If
        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            Me.daSpecialsDataAdapter1 = SMS.DataAdapterFactory.GetSpecialsDataAdapter
        End If
        Me.dsSpecialsDataSet1 = New SMS.SpecialsDataSet
        Me.dv1 = New System.Data.DataView
        dv1.Table = Me.dsSpecialsDataSet1.Specials
        Me.DataSource = dv1

        SetGridProperties(Me.daSpecialsDataAdapter1, Me.dsSpecialsDataSet1)

        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable Property DataSet() As SMS.SpecialsDataSet
        Get
            DataSet = Me.dsSpecialsDataSet1
        End Get
        Set(ByVal Value As SMS.SpecialsDataSet)
            Me.dsSpecialsDataSet1 = Value
            If Not Value Is Nothing Then
                dv1.Table = Me.dsSpecialsDataSet1.Specials
            End If
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataAdapter() As SMS.ISpecialsDataAdapter
        Get
            DataAdapter = Me.daSpecialsDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            DataView = Me.dv1
        End Get
    End Property


    <System.ComponentModel.DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
        Get
            FillByPage = m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> Public Overridable Property PageSize() As Integer
        Get
            PageSize = m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("Fill"), System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> Public Overridable Property FillMethod() As String
        Get
            FillMethod = m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property


    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        If Not Me.DesignMode Then
            Me.CreateGridTablesStyles()
            Me.myLoadData()
        End If
    End Sub


    Public Sub CreateGridTablesStyles()
        If Me.CreateTableStyles Then
            SetDataGridStyle(Me)
        End If

    End Sub


    Public Overridable Sub myLoadData()
        If Me.FillAtStartup Then
            Me.Fill()
        End If
    End Sub


    Public Overridable Sub Fill()
        Try

            If Not SMS.DataAdapterFactory.Provider Is Nothing Then
                Me.daSpecialsDataAdapter1 = SMS.DataAdapterFactory.GetSpecialsDataAdapter
            End If

            Me.dsSpecialsDataSet1.Clear()
            m_StartRow = 0
            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then

                    Me.daSpecialsDataAdapter1.FillPage(Me.dsSpecialsDataSet1, 0, Me.PageSize)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daSpecialsDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, Me.daSpecialsDataAdapter1, Me.dsSpecialsDataSet1, mi, 0, PageSize)

                End If
            Else
                If Me.FillMethod = "Fill" Then

                    Me.daSpecialsDataAdapter1.Fill(Me.dsSpecialsDataSet1)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daSpecialsDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, Me.daSpecialsDataAdapter1, Me.dsSpecialsDataSet1, mi)

                End If
            End If

        Catch exp As Deklarit.Exception
            Me.ShowMessage(exp.Message)
        End Try
    End Sub

    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try

            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then

                    Me.daSpecialsDataAdapter1.FillPage(Me.dsSpecialsDataSet1, startRow, Me.PageSize)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daSpecialsDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, Me.daSpecialsDataAdapter1, Me.dsSpecialsDataSet1, mi, startRow, PageSize)

                End If
            End If

        Catch exp As Deklarit.Exception
            Me.ShowMessage(exp.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is VScrollBar Then
            Dim verticalBar As ScrollBar = CType(sender, ScrollBar)

            Dim oldValue As Integer = verticalBar.Value
            If Not (verticalBar.Value + verticalBar.LargeChange < verticalBar.Maximum) Then

                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            verticalBar.Value = oldValue ' keep the scroll bar position
        End If
    End Sub

#End Region ' Component Designer generated code

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()
            Dim tableStyle As System.Windows.Forms.DataGridTableStyle = GetTableStyleSpecials(dataGrid1)
            Me.TableStyles.Add(tableStyle)
            tableStyle = GetTableStyleSpecialsCompany(dataGrid1)
            Me.TableStyles.Add(tableStyle)
            tableStyle = GetTableStyleSpecialsProducts(dataGrid1)
            Me.TableStyles.Add(tableStyle)
        End If
    End Sub

    Private Function GetTableStyleSpecials(ByVal dataGrid As System.Windows.Forms.DataGrid) _
        As System.Windows.Forms.DataGridTableStyle
        Dim tableStyle As New System.Windows.Forms.DataGridTableStyle

        tableStyle.MappingName = "Specials"
        Dim columnStyle As System.Windows.Forms.DataGridColumnStyle = Nothing

        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.HeaderText = "Description"
        columnStyle.MappingName = "SpecialDescription"
        columnStyle.ReadOnly = False
        columnStyle.Width = 450
        tableStyle.GridColumnStyles.Add(columnStyle)

        Dim dateColumn As New Deklarit.WinHelper.DataGridDateTimePickerColumn
        dateColumn.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        dateColumn.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnStyle = dateColumn
        columnStyle.HeaderText = "Start Date"
        columnStyle.MappingName = "SpecialStartDate"
        columnStyle.ReadOnly = False
        columnStyle.Width = 153
        tableStyle.GridColumnStyles.Add(columnStyle)


        dateColumn = New Deklarit.WinHelper.DataGridDateTimePickerColumn
        dateColumn.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        dateColumn.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnStyle = dateColumn
        columnStyle.HeaderText = "End Date"
        columnStyle.MappingName = "SpecialEndDate"
        columnStyle.ReadOnly = False
        columnStyle.Width = 153
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New System.Windows.Forms.DataGridBoolColumn
        columnStyle.HeaderText = "All Levels"
        columnStyle.MappingName = "SpecialAllLevels"
        columnStyle.ReadOnly = False
        columnStyle.Width = 90
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New System.Windows.Forms.DataGridBoolColumn
        columnStyle.HeaderText = "Active"
        columnStyle.MappingName = "SpecialActive"
        columnStyle.ReadOnly = False
        columnStyle.Width = 54
        tableStyle.GridColumnStyles.Add(columnStyle)

        tableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        tableStyle.BackColor = dataGrid.BackColor
        tableStyle.ForeColor = dataGrid.ForeColor
        tableStyle.GridLineColor = dataGrid.GridLineColor
        tableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        tableStyle.HeaderFont = dataGrid.HeaderFont
        tableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        tableStyle.LinkColor = dataGrid.LinkColor
        tableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        tableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        tableStyle.AllowSorting = dataGrid.AllowSorting
        tableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tableStyle.GridLineStyle = dataGrid.GridLineStyle
        tableStyle.ReadOnly = dataGrid.ReadOnly
        tableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tableStyle
    End Function
    Private Function GetTableStyleSpecialsCompany(ByVal dataGrid As System.Windows.Forms.DataGrid) _
        As System.Windows.Forms.DataGridTableStyle
        Dim tableStyle As New System.Windows.Forms.DataGridTableStyle


        Dim columnStyle As System.Windows.Forms.DataGridColumnStyle = Nothing
        tableStyle.MappingName = "SpecialsCompany"


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        columnStyle.HeaderText = "ID"
        columnStyle.MappingName = "SpecialID"
        columnStyle.ReadOnly = True
        columnStyle.Width = 45
        tableStyle.GridColumnStyles.Add(columnStyle)


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        columnStyle.HeaderText = "Company ID"
        columnStyle.MappingName = "CompanyID"
        columnStyle.ReadOnly = False
        columnStyle.Width = 90
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Name"
        columnStyle.MappingName = "CompanyName"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450
        tableStyle.GridColumnStyles.Add(columnStyle)


        tableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        tableStyle.BackColor = dataGrid.BackColor
        tableStyle.ForeColor = dataGrid.ForeColor
        tableStyle.GridLineColor = dataGrid.GridLineColor
        tableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        tableStyle.HeaderFont = dataGrid.HeaderFont
        tableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        tableStyle.LinkColor = dataGrid.LinkColor
        tableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        tableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        tableStyle.AllowSorting = dataGrid.AllowSorting
        tableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tableStyle.GridLineStyle = dataGrid.GridLineStyle
        tableStyle.ReadOnly = dataGrid.ReadOnly
        tableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tableStyle
    End Function


    Private Function GetTableStyleSpecialsProducts(ByVal dataGrid As System.Windows.Forms.DataGrid) _
        As System.Windows.Forms.DataGridTableStyle
        Dim tableStyle As New System.Windows.Forms.DataGridTableStyle


        Dim columnStyle As System.Windows.Forms.DataGridColumnStyle = Nothing
        tableStyle.MappingName = "SpecialsProducts"


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        columnStyle.HeaderText = "ID"
        columnStyle.MappingName = "SpecialID"
        columnStyle.ReadOnly = True
        columnStyle.Width = 45
        tableStyle.GridColumnStyles.Add(columnStyle)


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        columnStyle.HeaderText = "Product ID"
        columnStyle.MappingName = "ProductID"
        columnStyle.ReadOnly = False
        columnStyle.Width = 90
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.HeaderText = "Product PLU Code"
        columnStyle.MappingName = "ProductPLUCode"
        columnStyle.ReadOnly = True
        columnStyle.Width = 144
        tableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.HeaderText = "Product Description"
        columnStyle.MappingName = "ProductDescription"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450
        tableStyle.GridColumnStyles.Add(columnStyle)


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        CType(columnStyle, System.Windows.Forms.DataGridTextBoxColumn).Format = "F2"
        columnStyle.HeaderText = "Special Price"
        columnStyle.MappingName = "SpecialPrice"
        columnStyle.ReadOnly = False
        columnStyle.Width = 117
        tableStyle.GridColumnStyles.Add(columnStyle)


        tableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
        tableStyle.BackColor = dataGrid.BackColor
        tableStyle.ForeColor = dataGrid.ForeColor
        tableStyle.GridLineColor = dataGrid.GridLineColor
        tableStyle.HeaderBackColor = dataGrid.HeaderBackColor
        tableStyle.HeaderFont = dataGrid.HeaderFont
        tableStyle.HeaderForeColor = dataGrid.HeaderForeColor
        tableStyle.LinkColor = dataGrid.LinkColor
        tableStyle.SelectionBackColor = dataGrid.SelectionBackColor
        tableStyle.SelectionForeColor = dataGrid.SelectionForeColor
        tableStyle.AllowSorting = dataGrid.AllowSorting
        tableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tableStyle.GridLineStyle = dataGrid.GridLineStyle
        tableStyle.ReadOnly = dataGrid.ReadOnly
        tableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tableStyle
    End Function

End Class
