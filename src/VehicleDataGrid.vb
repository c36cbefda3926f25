' A grid bound to the Vehicle table that loads its rows through an adapter, either all at once or
' one page at a time. The constructor makes sure an adapter factory exists, builds the dataset and
' binds the grid to a DataView over the Vehicle table. Outside the designer, layout creates table
' styles and runs Fill when FillAtStartup is True. Scrolling to the bottom calls ReFill to fetch
' the next page.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports Deklarit.Components
Imports System.Windows.Forms

Public Class VehicleDataGrid
Inherits DeklaritDataGrid

	Protected dsVehicleDataSet1 As SMS.VehicleDataSet
	Protected daVehicleDataAdapter1 As SMS.IVehicleDataAdapter
	 'data view for grid
	Protected dv1 as DataView
	
	'Another property
	Protected m_FillMethod As String = "Fill"
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Offset of the last page requested. Fill resets it to 0, and each scroll to the bottom adds
	''' m_PageSize to it.
	''' </summary>
	Protected m_StartRow As Integer = 0


	Public Sub New()
		
		' A default factory is installed only when none is set, so a provider the application
		' assigned earlier is kept.
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
		End If	
		
           If Not SMS.DataAdapterFactory.Provider Is Nothing Then
			daVehicleDataAdapter1 = SMS.DataAdapterFactory.GetVehicleDataAdapter
		End If


		
		dsVehicleDataSet1 = New SMS.VehicleDataSet
		
		dv1 = New DataView
		
		' The grid binds to the view, not to the table, so the DataSet setter can swap tables by
		' retargeting dv1 without resetting DataSource.
		dv1.Table = dsVehicleDataSet1.Vehicle
		Me.DataSource = dv1
		Me.SetGridProperties(daVehicleDataAdapter1, dsVehicleDataSet1)
		' Hooks the grid's vertical scroll bar so that reaching the bottom loads the next page.
		AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

	End Sub


	<Category("Deklarit Work With "), Browsable(false)> _
    Public Overridable Property DataSet() As SMS.VehicleDataSet
		Get
			Return Me.dsVehicleDataSet1
		End Get
		Set (Value As SMS.VehicleDataSet) 
			Me.dsVehicleDataSet1 = Value 
			' A Nothing value is stored, but the view keeps showing the previous table.
			If Not Value Is Nothing Then
				dv1.Table = Value.Vehicle
			End If
		End Set
    End Property


	<Category("Deklarit Work With "), Browsable(false)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.IVehicleDataAdapter
		Get
			Return Me.daVehicleDataAdapter1
		End Get
    End Property


	<Category("Deklarit Work With "), Browsable(false)> _
    Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return Me.dv1
		End Get
    End Property
	
	
	 'Another property
	<DefaultValue(True)> _
	Public Overridable Property FillByPage As Boolean
		Get
			Return m_FillByPage
		End Get
		Set 
			m_FillByPage = Value
		End Set
	End Property
	
	
	 'Another property
	<DefaultValue(60)> _
	Public Overridable Property PageSize As Integer
		Get
			Return m_PageSize
		End Get
		Set 
			m_PageSize = Value
		End Set
	End Property
	
	
	 ' multiple fill methods 
	<DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
	Public Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get
		Set 
			m_FillMethod = value
		End Set
	End Property
	 ' end of fill methods 

	
	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
	
		' Skipped in the designer, so design time neither builds styles nor runs a fill.
		If Not Me.DesignMode Then
			CreateGridTablesStyles ()
			myLoadData
		End If
	End Sub
	
	Public Shadows Sub CreateGridTablesStyles() 
		If Me.CreateTableStyles = True Then
			SetDataGridStyle(Me)
		End If
	End Sub

	Public Overridable Sub myLoadData 			
		If Me.FillAtStartup = True Then
			Me.Fill
		End If
	End Sub
	
	
	 ' fill method begin : applies when don't specialize fill method 
	Public Overridable Sub Fill
		' Only Deklarit.Exception is caught and shown as a message; any other exception reaches
		' the caller.
		Try
			' The adapter is fetched again on every fill, so a provider changed after construction
			' takes effect here.
			If Not SMS.DataAdapterFactory.Provider is nothing Then
				daVehicleDataAdapter1 = SMS.DataAdapterFactory.GetVehicleDataAdapter
			End If
			
			' Clearing the dataset and resetting m_StartRow makes every Fill start over from the
			' first page, dropping pages loaded by scrolling.
			dsVehicleDataSet1.Clear
				
			m_StartRow = 0
			
			If (Me.FillByPage = True) Then
			  If Me.FillMethod = "Fill" Then
			    Me.daVehicleDataAdapter1.FillPage(dsVehicleDataSet1, 0, PageSize)
				Return
			  End If

                 Dim cmdtype As System.Type = Me.daVehicleDataAdapter1.GetType()
                 ' The paged variant is found by dropping the first six characters of FillMethod.
                 ' For "FillByModel", Substring(6) gives "Model", so the method looked up is
                 ' "FillPageByModel". Names here are expected to start with a six-character prefix
                 ' such as FillBy.
                 Dim fillMethodinfo As System.Reflection.MethodInfo = cmdtype.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
			  Me.InvokeFillByMethod(FillMethod, daVehicleDataAdapter1, dsVehicleDataSet1, fillMethodinfo, 0, PageSize)
			  
			Else
			  ' if using another fill method
			  If Me.FillMethod = "Fill" Then
			    Me.daVehicleDataAdapter1.Fill(dsVehicleDataSet1)
				Return
			  End If	
			  
			  ' if using  specialize fill methods
                 Dim cmdtype As System.Type = Me.daVehicleDataAdapter1.GetType()
                 ' Without paging, FillMethod itself names the adapter method to invoke.
                 Dim fillMethodinfo As System.Reflection.MethodInfo = cmdtype.GetMethod(Me.FillMethod)
			  Me.InvokeFillByMethod(FillMethod, daVehicleDataAdapter1, dsVehicleDataSet1, fillMethodinfo)
			End If	
			
		Catch ex As Deklarit.Exception			
			ShowMessage(ex.Message)
		End Try

	End Sub
	
	''' <summary>
	''' Loads the page that starts at startRow without clearing the dataset first, unlike Fill. When
	''' FillByPage is False it does nothing.
	''' </summary>
	Public Overridable Sub ReFill(startRow As Integer)
		Try
		        If Me.FillByPage = True Then
	           If Me.FillMethod = "Fill" Then
	             daVehicleDataAdapter1.FillPage( dsVehicleDataSet1, startRow, PageSize)
		         Return
                  End If
				
                  Dim cmdtype As System.Type = Me.daVehicleDataAdapter1.GetType()
                  Dim fillMethodinfo As System.Reflection.MethodInfo = cmdtype.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
			   Me.InvokeFillByMethod(FillMethod, daVehicleDataAdapter1, dsVehicleDataSet1, fillMethodinfo, startRow, PageSize)
			End If
							
			 
	    Catch ex As Deklarit.Exception
		    ShowMessage(ex.Message)
	    End Try
	End Sub
	 ' fill method end 

	 ' add event when press vertical scroll bar
	Private Sub VertScrollBar_ValueChanged(sender As Object, e As EventArgs)
		' Any VScrollBar passes, a derived one too (Mono's grid uses one).
		If (TypeOf sender Is System.Windows.Forms.VScrollBar) Then
               Dim vsb As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)
			Dim currentValue As Integer = vsb.Value

               ' True once the thumb's far edge reaches Maximum. With Maximum 100, LargeChange 20
               ' and Value 80, 80 + 20 is not below 100, so m_StartRow goes from 0 to 60 and
               ' ReFill(60) runs.
               If Not (vsb.Value + vsb.LargeChange < vsb.Maximum) Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If

				' Puts the scroll position back to the value it had before the reload.
				vsb.Value = currentValue
		End If
	End Sub


       Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)
           ' Styles are built only when the grid has none, so styles set in the designer or by
           ' code are left untouched.
           If TableStyles.Count = 0 Then
               TableStyles.Clear()
               Dim dataGridTableStyleVehicle As DataGridTableStyle = GetTableStyleVehicle(dataGrid1)
               TableStyles.Add(dataGridTableStyleVehicle)
           End If
       End Sub

       Private Function GetTableStyleVehicle(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
           ' Create a new DataGridTableStyle and set table mapping.
           Dim style As New System.Windows.Forms.DataGridTableStyle
           ' The grid uses this style only if its MappingName matches the Vehicle table's name.
           ' Each column's MappingName must likewise match a column of that table.
           style.MappingName = "Vehicle"
           ' Create DataGridTextBoxColumns and set column properties.
           Dim DataGridColumn As DataGridColumnStyle
           DataGridColumn = New DataGridTextBoxColumn
           DataGridColumn.HeaderText = "Car Plate"
           DataGridColumn.MappingName = "CarPlate"
           DataGridColumn.ReadOnly = False
           DataGridColumn.Width = 450
           style.GridColumnStyles.Add(DataGridColumn)
           DataGridColumn = New DataGridTextBoxColumn
           DataGridColumn.HeaderText = "Vehicle Model"
           DataGridColumn.MappingName = "VehicleModel"
           DataGridColumn.ReadOnly = False
           DataGridColumn.Width = 450
           style.GridColumnStyles.Add(DataGridColumn)
           DataGridColumn = New DataGridTextBoxColumn
           DataGridColumn.HeaderText = "Vehicle Note"
           DataGridColumn.MappingName = "VehicleNote"
           DataGridColumn.ReadOnly = False
           DataGridColumn.Width = 450
           style.GridColumnStyles.Add(DataGridColumn)
           DataGridColumn = New DataGridTextBoxColumn
           ' Capacity is right-aligned, and Inactive below is shown as a check box column.
           DataGridColumn.Alignment = HorizontalAlignment.Right
           DataGridColumn.HeaderText = "Vehicle Capacity"
           DataGridColumn.MappingName = "VehicleCapacity"
           DataGridColumn.ReadOnly = False
           DataGridColumn.Width = 144
           style.GridColumnStyles.Add(DataGridColumn)
           DataGridColumn = New DataGridBoolColumn
           DataGridColumn.HeaderText = "Vehicle Inactive"
           DataGridColumn.MappingName = "VehicleInactive"
           DataGridColumn.ReadOnly = False
           DataGridColumn.Width = 144
           style.GridColumnStyles.Add(DataGridColumn)

           ' Once a table style is applied, its own colors and settings replace the grid's. The
           ' grid's current values are copied across so the grid keeps its look.
           style.AlternatingBackColor = dataGrid.AlternatingBackColor
           style.BackColor = dataGrid.BackColor
           style.ForeColor = dataGrid.ForeColor
           style.GridLineColor = dataGrid.GridLineColor
           style.HeaderBackColor = dataGrid.HeaderBackColor
           style.HeaderFont = dataGrid.HeaderFont
           style.HeaderForeColor = dataGrid.HeaderForeColor
           style.LinkColor = dataGrid.LinkColor
           style.SelectionBackColor = dataGrid.SelectionBackColor
           style.SelectionForeColor = dataGrid.SelectionForeColor

           style.AllowSorting = dataGrid.AllowSorting
           style.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
           style.GridLineStyle = dataGrid.GridLineStyle
           style.ReadOnly = dataGrid.ReadOnly
           style.RowHeadersVisible = dataGrid.RowHeadersVisible
           Return style
       End Function

End Class
