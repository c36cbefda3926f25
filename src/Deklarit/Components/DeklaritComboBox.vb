' A combo box that loads its own data: outside the designer, at layout time, it fills a dataset
' through an adapter when FillAtStartup is True, and it exposes both objects read-only.
Imports SelveDor.Components
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data
Imports System.Windows.Forms

Namespace Global.Deklarit.Components
<ToolboxBitmap(GetType(ComboBox))> _
Public Class DeklaritComboBox
Inherits ComboBox
   
    'Deklarit Work With DataSet and adapter object 
   Protected _da as System.Data.IDataAdapter
   ''' <summary>
   ''' Nothing in this class assigns _da or _ds, so a subclass must set them before layout for the
   ''' startup fill to load anything.
   ''' </summary>
   Protected _ds as System.Data.DataSet
	
   Private myFillAtStartup As Boolean = True

   Protected Overrides Sub InitLayout()
      MyBase.InitLayout()
      If not Me.DesignMode Then			
			If Me.FillAtStartup Then
				Me.fill
			End If
		End If
	End Sub
   
	'Each Component has a special method
	Public Sub fill
		if Not Me._ds Is nothing Then
			Me._da.Fill(Me._ds)
		End If
	End Sub

	<Category("Deklarit")> _
	Public ReadOnly Property DataSet as System.Data.DataSet
		Get
			Return Me._ds
		End Get
	End Property

	<Category("Deklarit")> _
	Public ReadOnly Property DataAdapter as System.Data.IDataAdapter
		Get
		    Return Me._da
		End Get
	End Property

	<Category("Deklarit"), Description("True= Fill at Startup. False= Not Fill")> _
	Public Property FillAtStartup As Boolean
		Get
			Return Me.myFillAtStartup
		End Get
		Set 
			Me.myFillAtStartup = value
		End Set
	End Property

End Class
End Namespace
