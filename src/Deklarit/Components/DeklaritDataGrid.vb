Imports System.ComponentModel
Imports System.Reflection

Namespace Global.Deklarit.Components
''' <summary>
''' The base of every grid of the library: a DataGrid that keeps its adapter and data set, calls
''' the adapter's FillBy methods by name with the values of its own properties, and shows data
''' errors as a message.
''' </summary>
Public Class DeklaritDataGrid
	Inherits DataGrid

	''' <summary>
	''' The FillMethod names that FillMethodsConverter offers; shared, so the grid built last sets it.
	''' </summary>
	Protected Shared myFillMethods As TypeConverter.StandardValuesCollection

	Protected _da As System.Data.IDataAdapter
	Protected _ds As System.Data.DataSet

	Private myFillAtStartup As Boolean = True
	Private myCreateTableStyles As Boolean = True

	<Category("Deklarit"), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
	Public Property FillAtStartup() As Boolean
		Get
			Return myFillAtStartup
		End Get
		Set(ByVal Value As Boolean)
			myFillAtStartup = Value
		End Set
	End Property

	<Category("Deklarit"), DefaultValue(True)> _
	Public Property CreateTableStyles() As Boolean
		Get
			Return myCreateTableStyles
		End Get
		Set(ByVal Value As Boolean)
			myCreateTableStyles = Value
		End Set
	End Property

	''' <summary>
	''' Keeps the adapter and the data set; the binding stays as the grid set it.
	''' </summary>
	Protected Sub SetGridProperties(ByVal dataAdapter As System.Data.IDataAdapter, ByVal dataSet As System.Data.DataSet)
		_da = dataAdapter
		_ds = dataSet
	End Sub

	Protected Sub InvokeFillByMethod(ByVal fillMethodName As String, ByVal dataAdapter As System.Data.IDataAdapter, ByVal dataSet As System.Data.DataSet, ByVal method As MethodInfo)
		InvokeFillBy(fillMethodName, dataAdapter, dataSet, method, False, 0, 0)
	End Sub

	Protected Sub InvokeFillByMethod(ByVal fillMethodName As String, ByVal dataAdapter As System.Data.IDataAdapter, ByVal dataSet As System.Data.DataSet, ByVal method As MethodInfo, ByVal startRow As Integer, ByVal maxRows As Integer)
		InvokeFillBy(fillMethodName, dataAdapter, dataSet, method, True, startRow, maxRows)
	End Sub

	''' <summary>
	''' Calls method with the data set first, then for each further parameter the value of the grid
	''' property named fillMethodName followed by the parameter's name, and last, when paged,
	''' startRow and maxRows.
	''' </summary>
	Private Sub InvokeFillBy(ByVal fillMethodName As String, ByVal dataAdapter As System.Data.IDataAdapter, ByVal dataSet As System.Data.DataSet, ByVal method As MethodInfo, ByVal paged As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer)
		If method Is Nothing Then Throw New Global.Deklarit.Exception("The data adapter has no method for '" & fillMethodName & "'.")
		Dim parameters As ParameterInfo() = method.GetParameters()
		Dim last As Integer = parameters.Length - 1
		Dim args(last) As Object
		For i As Integer = 0 To last
			If i = 0 Then
				args(i) = dataSet
			ElseIf paged AndAlso i = last - 1 Then
				args(i) = startRow
			ElseIf paged AndAlso i = last Then
				args(i) = maxRows
			Else
				Dim propertyName As String = fillMethodName & parameters(i).Name
				Dim gridProperty As PropertyInfo = Me.GetType().GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
				If gridProperty Is Nothing Then Throw New Global.Deklarit.Exception("The grid has no property '" & propertyName & "'.")
				Dim value As Object = gridProperty.GetValue(Me, Nothing)
				If value IsNot Nothing AndAlso Not parameters(i).ParameterType.IsInstanceOfType(value) Then
					value = Convert.ChangeType(value, parameters(i).ParameterType, System.Globalization.CultureInfo.InvariantCulture)
				End If
				args(i) = value
			End If
		Next
		Try
			method.Invoke(dataAdapter, args)
		Catch ex As TargetInvocationException When TypeOf ex.InnerException Is Global.Deklarit.Exception
			Throw DirectCast(ex.InnerException, Global.Deklarit.Exception)
		End Try
	End Sub

	''' <summary>
	''' Rows filled while the grid was laid out, before it had a window, are counted again once it
	''' has one: Mono's DataGrid counts its rows only when the list is reset.
	''' </summary>
	Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
		MyBase.OnHandleCreated(e)
		If Me.DataSource IsNot Nothing AndAlso Me.BindingContext IsNot Nothing Then
			CType(Me.BindingContext(Me.DataSource, Me.DataMember), CurrencyManager).Refresh()
		End If
	End Sub

	Protected Overridable Sub ShowMessage(ByVal message As String)
		MessageBox.Show(Me.FindForm(), message, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub

	''' <summary>
	''' Offers the FillMethod names of myFillMethods, or only "Fill" while none are set.
	''' </summary>
	Public Class FillMethodsConverter
		Inherits StringConverter

		Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
			Return True
		End Function

		Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
			Return True
		End Function

		Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
			If myFillMethods Is Nothing Then Return New StandardValuesCollection(New String() {"Fill"})
			Return myFillMethods
		End Function
	End Class
End Class
End Namespace
