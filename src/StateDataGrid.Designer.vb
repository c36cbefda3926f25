Public Class StateDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid


#Region "Component Designer generated code "
    Protected dsStateDataSet1 As SMS.StateDataSet
    Protected daStateDataAdapter1 As SMS.IStateDataAdapter
    Protected dv1 As System.Data.DataView
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    Protected m_StartRow As Integer = 0


    Public Sub New()
        MyBase.New()

        'Deklarit Initializing
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            Dim factoryHandle As System.Runtime.Remoting.ObjectHandle = System.Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory")
            SMS.DataAdapterFactory.Provider = CType(factoryHandle.Unwrap, SMS.IDataAdapterFactory)
        End If
        Me.daStateDataAdapter1 = SMS.DataAdapterFactory.GetStateDataAdapter
        Me.dsStateDataSet1 = New SMS.StateDataSet
        Me.dv1 = New System.Data.DataView
        dv1.Table = Me.dsStateDataSet1.State
        Me.DataSource = dv1

        SetGridProperties(Me.daStateDataAdapter1, Me.dsStateDataSet1)

        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable Property DataSet() As SMS.StateDataSet
        Get
            DataSet = Me.dsStateDataSet1
        End Get
        Set(ByVal Value As SMS.StateDataSet)
            Me.dsStateDataSet1 = Value
            If Not Value Is Nothing Then Me.dv1.Table = Me.dsStateDataSet1.State
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataAdapter() As SMS.IStateDataAdapter
        Get
            DataAdapter = Me.daStateDataAdapter1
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
                Me.daStateDataAdapter1 = SMS.DataAdapterFactory.GetStateDataAdapter
            End If

            Me.dsStateDataSet1.Clear()
            m_StartRow = 0
            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then

                    Me.daStateDataAdapter1.FillPage(Me.dsStateDataSet1, 0, Me.PageSize)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daStateDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, Me.daStateDataAdapter1, Me.dsStateDataSet1, mi, 0, PageSize)

                End If
            Else
                If Me.FillMethod = "Fill" Then

                    Me.daStateDataAdapter1.Fill(Me.dsStateDataSet1)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daStateDataAdapter1.GetType.GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, Me.daStateDataAdapter1, Me.dsStateDataSet1, mi)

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

                    Me.daStateDataAdapter1.FillPage(Me.dsStateDataSet1, startRow, Me.PageSize)

                Else

                    ' Get the related method in data adapter by the m_FillMethod name.
                    Dim mi As System.Reflection.MethodInfo = Me.daStateDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, Me.daStateDataAdapter1, Me.dsStateDataSet1, mi, startRow, PageSize)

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
            Dim TableStyleState As System.Windows.Forms.DataGridTableStyle = GetTableStyleState(dataGrid1)
            Me.TableStyles.Add(TableStyleState)
        End If
    End Sub

    Private Function GetTableStyleState(ByVal dataGrid As System.Windows.Forms.DataGrid) _
        As System.Windows.Forms.DataGridTableStyle
        Dim tableStyle As New System.Windows.Forms.DataGridTableStyle

        tableStyle.MappingName = "State"
        Dim columnStyle As System.Windows.Forms.DataGridColumnStyle = Nothing


        columnStyle = New System.Windows.Forms.DataGridTextBoxColumn
        columnStyle.HeaderText = "State Name"
        columnStyle.MappingName = "StateName"
        columnStyle.ReadOnly = False
        columnStyle.Width = 135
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
