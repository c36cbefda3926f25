Option Strict Off
Option Explicit On 
Imports SMS
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports System.Drawing

Imports Deklarit.Components
Imports Deklarit.WinHelper
''' <summary>
''' Grid of security levels, with the per-form field settings of each level in a detail table.
''' </summary>
Public Class SecurityLevelDataGrid
	Inherits DeklaritDataGrid

#Region " Class Definition "
	Protected dsSecurityLevelDataSet1 As SecurityLevelDataSet
	Protected daSecurityLevelDataAdapter1 As ISecurityLevelDataAdapter
	Protected dv1 As DataView

	'Control the way the grid will be filled
	Protected m_FillMethod As String = "Fill"

	'Page fill attribute
	Protected m_FillByPage As Boolean = True
	''' <summary>
	''' Rows fetched per request. Each scroll-triggered load advances m_StartRow by this amount.
	''' </summary>
	Protected m_PageSize As Integer = 60
	Protected m_StartRow As Integer = 0

	Public Sub New()
		' A default factory is installed only when none is set, so a provider chosen elsewhere in
		' the application is kept.
		If DataAdapterFactory.Provider Is Nothing Then
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory
		End If
		
		' Call GetXXXXDataAdapter method on class DataAdapterFactory  to get the data adapter
		
		If Not DataAdapterFactory.Provider Is Nothing Then
			daSecurityLevelDataAdapter1 = DataAdapterFactory.GetSecurityLevelDataAdapter()
		End If
		
		dsSecurityLevelDataSet1 = New SecurityLevelDataSet()
		
		dv1 = New DataView()
		dv1.Table = dsSecurityLevelDataSet1.SecurityLevel
		
		DataSource = dv1
		SetGridProperties(daSecurityLevelDataAdapter1, dsSecurityLevelDataSet1)
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

#End Region

#Region " Design Time Properites"
	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable Property DataSet() As SecurityLevelDataSet
		Get
			Return dsSecurityLevelDataSet1
		End Get

		Set(ByVal Value As SecurityLevelDataSet)
			dsSecurityLevelDataSet1 = Value
			If Not Value Is Nothing Then dv1.Table = dsSecurityLevelDataSet1.SecurityLevel
		End Set
	End Property

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As ISecurityLevelDataAdapter
		Get
			Return daSecurityLevelDataAdapter1
		End Get

	End Property

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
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

	'Control the way the grid will be filled, the value of this property 
	'can be: fill or fill by one of Primary or Unique keys, method 
	'name must be add and the name if the column that will be used. 
	'Ex.: FillBySomeColumn
	<DefaultValue("Fill"), _
	Category("Deklarit Work With "), _
	TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
	Public Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get

		Set(ByVal Value As String)
			m_FillMethod = Value
		End Set
	End Property

#End Region

#Region " Page Events "

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()

		' Skipped in the designer so that building the form does not query the database.
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub

#End Region


#Region " CreateGridTablesStyles "
	'This public subroutine will be called in the case we don't want to
	'Wait the Form_Load event to create the table styles
	Public Sub CreateGridTablesStyles()
		If CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

#End Region

#Region " Load and LoadPage "

	Public Overridable Sub myLoadData()
		If FillAtStartup Then
			Fill()
		End If
	End Sub
	Public Overridable Sub Fill()
		Try
			' Call GetXXXXDataAdapter method on class DataAdapterFactory  to get the data adapter
			If Not DataAdapterFactory.Provider Is Nothing Then
				' The adapter is fetched again on each Fill, so a provider replaced after
				' construction takes effect here.
				daSecurityLevelDataAdapter1 = DataAdapterFactory.GetSecurityLevelDataAdapter()
			End If
			'We must clear the DataSet
			dsSecurityLevelDataSet1.Clear()
			' Resets paging so later scroll pages count from the start of the new result.
			m_StartRow = 0
			If FillByPage Then

				' "Fill" loads every security level. Any other value names an adapter method that
				' is looked up by reflection.
				If FillMethod = "Fill" Then
					daSecurityLevelDataAdapter1.FillPage(dsSecurityLevelDataSet1, 0, PageSize)
				Else
					Dim fillPageMethod As System.Reflection.MethodInfo
					' FillMethod must start with "FillBy", because its first six characters are
					' replaced by "FillPageBy". For example, "FillByName" looks up
					' "FillPageByName". A value shorter than six characters makes Substring throw
					' ArgumentOutOfRangeException, which the Deklarit.Exception handler does not
					' catch.
					fillPageMethod = daSecurityLevelDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daSecurityLevelDataAdapter1, dsSecurityLevelDataSet1, fillPageMethod, 0, PageSize)
				End If

			Else
				If FillMethod = "Fill" Then

					daSecurityLevelDataAdapter1.Fill(dsSecurityLevelDataSet1)
				Else
					Dim fillMethodInfo As System.Reflection.MethodInfo

					' Without paging, the FillMethod value itself is the method name looked up on
					' the adapter.
					fillMethodInfo = daSecurityLevelDataAdapter1.GetType().GetMethod(FillMethod)
					InvokeFillByMethod(FillMethod, daSecurityLevelDataAdapter1, dsSecurityLevelDataSet1, fillMethodInfo)
				End If

			End If
		Catch de As Deklarit.Exception
			ShowMessage(de.Message)
		End Try
	End Sub

	''' <summary>
	''' Unlike Fill, this does not clear the DataSet, so the requested page goes into the rows
	''' already loaded. It does nothing when FillByPage is False.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try

			If FillByPage Then

				If FillMethod = "Fill" Then
					daSecurityLevelDataAdapter1.FillPage(dsSecurityLevelDataSet1, startRow, PageSize)
				Else
					Dim fillPageMethod As System.Reflection.MethodInfo
					' The same "FillBy" to "FillPageBy" name mapping as in Fill, so the same rule
					' on FillMethod applies.
					fillPageMethod = daSecurityLevelDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daSecurityLevelDataAdapter1, dsSecurityLevelDataSet1, fillPageMethod, startRow, PageSize)
				End If

			End If
		Catch de As Deklarit.Exception
			ShowMessage(de.Message)
		End Try
	End Sub

#End Region

#Region " Scrollbar Value Changed "
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Only a VScrollBar sender, a subclass included, is handled.
		If TypeOf sender Is Windows.Forms.VScrollBar Then
			Dim verSB As ScrollBar = DirectCast(sender, ScrollBar)
			Dim prevValue As Integer = verSB.Value
			' True once the visible part reaches the end of the bar. For example, with Maximum
			' 100, LargeChange 20 and Value 80, the next 60 rows are requested from row 60.
			If (verSB.Value + verSB.LargeChange) >= verSB.Maximum Then
				m_StartRow = m_StartRow + m_PageSize
				ReFill(m_StartRow)
			End If
			' Puts the scroll position back where the user left it after the new rows were loaded.
			verSB.Value = prevValue
		End If
	End Sub
#End Region

#Region "SetDataGridStyle Sub"

	'Then one or more tables are visibles in the dataset,
	'construct the DataGridTableStyle().

	Private Sub SetDataGridStyle(ByVal dataGrid1 As Windows.Forms.DataGrid)
		' Styles are built only when none exist, so an early call to CreateGridTablesStyles does
		' not add the two styles twice.
		If TableStyles.Count = 0 Then
			TableStyles.Clear()

			' Create the Master Table Style 
			Dim dgTableStyle As DataGridTableStyle = GetTableStyleSecurityLevel(dataGrid1)

			TableStyles.Add(dgTableStyle)

			'Create the Detail Table Styles
			dgTableStyle = GetTableStyleSecurityLevelDetails(dataGrid1)
			TableStyles.Add(dgTableStyle)
		End If

	End Sub
#End Region

#Region "Functions GetTableStyle"
	'This function construct master table style
	Private Function GetTableStyleSecurityLevel(ByVal dataGrid As Windows.Forms.DataGrid) As DataGridTableStyle

		Dim dgTableStyle As New DataGridTableStyle()
		With dgTableStyle

			'The mapping name is necessary to inform the name 
			'of the table to apply the table style defined
			.MappingName = "SecurityLevel"

			'We create the columns (TextBoxColumn, ComboBoxColumn and normally contains a 
			'link with a primary key in the master tabel style)
			Dim column As DataGridColumnStyle = Nothing


			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Security Level Description"
				.MappingName = "SecurityLevelDescription"
				.ReadOnly = False
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridBoolColumn()
			With column
				.HeaderText = "Security Level Active"
				.MappingName = "SecurityLevelActive"
				.ReadOnly = False
				.Width = 189
			End With
			dgTableStyle.GridColumnStyles.Add(column)

		End With
		' A table style replaces the grid's own appearance settings, so they are copied to keep
		' both tables looking the same as the grid.
		With dgTableStyle
			.AlternatingBackColor = dataGrid.AlternatingBackColor
			.BackColor = dataGrid.BackColor
			.ForeColor = dataGrid.ForeColor
			.GridLineColor = dataGrid.GridLineColor
			.HeaderBackColor = dataGrid.HeaderBackColor
			.HeaderFont = dataGrid.HeaderFont
			.HeaderForeColor = dataGrid.HeaderForeColor
			.LinkColor = dataGrid.LinkColor
			.SelectionBackColor = dataGrid.SelectionBackColor
			.SelectionForeColor = dataGrid.SelectionForeColor
			.AllowSorting = dataGrid.AllowSorting
			.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
			.GridLineStyle = dataGrid.GridLineStyle
			.ReadOnly = dataGrid.ReadOnly
			.RowHeadersVisible = dataGrid.RowHeadersVisible
		End With

		Return dgTableStyle
	End Function

	Private Function GetTableStyleSecurityLevelDetails(ByVal dataGrid As Windows.Forms.DataGrid) As DataGridTableStyle

		Dim dgTableStyle As New DataGridTableStyle()
		With dgTableStyle

			'The mapping name is necessary to inform the name 
			'of the table to apply the table style defined
			.MappingName = "SecurityLevelDetails"

			'We create the columns (TextBoxColumn, ComboBoxColumn and normally contains a 
			'link with a primary key in the master tabel style)
			Dim column As DataGridColumnStyle = Nothing


			column = New DataGridTextBoxColumn()
			With column
				.Alignment = HorizontalAlignment.Right
				.HeaderText = "Security Level ID"
				.MappingName = "SecurityLevelID"
				.ReadOnly = True
				.Width = 153
			End With
			dgTableStyle.GridColumnStyles.Add(column)


			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Security Level Form"
				.MappingName = "SecurityLevelForm"
				.ReadOnly = False
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Security Level Fields Enabled"
				.MappingName = "SecurityLevelFieldsEnabled"
				.ReadOnly = False
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

		End With
		With dgTableStyle
			.AlternatingBackColor = dataGrid.AlternatingBackColor
			.BackColor = dataGrid.BackColor
			.ForeColor = dataGrid.ForeColor
			.GridLineColor = dataGrid.GridLineColor
			.HeaderBackColor = dataGrid.HeaderBackColor
			.HeaderFont = dataGrid.HeaderFont
			.HeaderForeColor = dataGrid.HeaderForeColor
			.LinkColor = dataGrid.LinkColor
			.SelectionBackColor = dataGrid.SelectionBackColor
			.SelectionForeColor = dataGrid.SelectionForeColor
			.AllowSorting = dataGrid.AllowSorting
			.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
			.GridLineStyle = dataGrid.GridLineStyle
			.ReadOnly = dataGrid.ReadOnly
			.RowHeadersVisible = dataGrid.RowHeadersVisible
		End With

		Return dgTableStyle
	End Function

#End Region

End Class
