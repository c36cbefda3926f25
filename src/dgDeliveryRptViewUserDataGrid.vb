' Wraps a generated delivery-report grid in a user control so that forms configure it through one
' set of designer properties. Only FillAtStartup is stored in this control. Every other property
' reads or writes the inner grid reached through DataGrid, so that grid must exist before any of
' them is used. On Load the date column's picker is set up first, and then the inner grid is
' filled once, at run time only, when FillAtStartup is True.
Imports System.ComponentModel
Imports Deklarit.Components.DeklaritDataGrid
Imports Deklarit.WinHelper
Public Class dgDeliveryRptViewUserDataGrid

  Public Sub New()
    MyBase.New()

    InitializeComponent()

  End Sub

  ''' <summary>
  ''' The attribute default matches the field's initial True, so the designer writes this property
  ''' into a form only when it is turned off.
  ''' </summary>
  <DescriptionAttribute("True= Fill at Startup. False= Not Fill"), CategoryAttribute("Deklarit Work With "), DefaultValueAttribute(True)> _
  Public Overridable Property FillAtStartup() As Boolean
    Get
      Return Me.m_FillAtStartup
    End Get
    Set(Value As Boolean)
      Me.m_FillAtStartup = Value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the property grid. Replacing the inner grid here redirects every forwarding
  ''' property below, and a Nothing value makes them throw NullReferenceException.
  ''' </summary>
  <Browsable(False)> _
  Public Overridable Property DataGrid() As SelveDor.Components.DeliveryRptViewDataGrid
    Get
      Return Me.DeliveryRptViewDataGrid1
    End Get
    Set(Value As SelveDor.Components.DeliveryRptViewDataGrid)
      Me.DeliveryRptViewDataGrid1 = Value
    End Set
  End Property
  Protected m_FillAtStartup As Boolean = True

  <Browsable(False), CategoryAttribute("Deklarit Work With ")> _
  Public Overridable ReadOnly Property DataView() As System.Data.DataView
    Get
      Return Me.DataGrid.DataView
    End Get
  End Property


  <DefaultValueAttribute(True)> _
  Public Overridable Property FillByPage() As Boolean
    Get
      Return Me.DataGrid.FillByPage
    End Get
    Set(Value As Boolean)
      Me.DataGrid.FillByPage = Value
    End Set
  End Property

  ''' <summary>
  ''' The attribute only tells the designer which value it need not serialize; the starting page
  ''' size is whatever the inner grid holds.
  ''' </summary>
  <DefaultValueAttribute(60)> _
  Public Overridable Property PageSize() As Integer
    Get
      Return Me.DataGrid.PageSize
    End Get
    Set(Value As Integer)
      Me.DataGrid.PageSize = Value
    End Set
  End Property

  ''' <summary>
  ''' The four parameter properties keep no copy here; their values live on the current inner grid
  ''' and are no longer seen if DataGrid is swapped.
  ''' </summary>
  <Category("DeKlarit Data Provider Parameters")> _
  Public Overridable Property ParameterstrDriverFirstName() As System.String
    Get
      Return Me.DataGrid.ParameterstrDriverFirstName
    End Get
    Set(Value As System.String)
      Me.DataGrid.ParameterstrDriverFirstName = Value
    End Set
  End Property

  <Category("DeKlarit Data Provider Parameters")> _
  Public Overridable Property ParameterstrDriverLastName() As System.String
    Get
      Return Me.DataGrid.ParameterstrDriverLastName
    End Get
    Set(Value As System.String)
      Me.DataGrid.ParameterstrDriverLastName = Value
    End Set
  End Property

  <Category("DeKlarit Data Provider Parameters")> _
  Public Overridable Property ParameterstrCarPlate() As System.String
    Get
      Return Me.DataGrid.ParameterstrCarPlate
    End Get
    Set(Value As System.String)
      Me.DataGrid.ParameterstrCarPlate = Value
    End Set
  End Property

  <Category("DeKlarit Data Provider Parameters")> _
  Public Overridable Property ParameterdtDeliveryDate() As System.DateTime
    Get
      Return Me.DataGrid.ParameterdtDeliveryDate
    End Get
    Set(Value As System.DateTime)
      Me.DataGrid.ParameterdtDeliveryDate = Value
    End Set
  End Property



  ''' <summary>
  ''' Column setup runs in the designer as well, while the fill happens only at run time and only
  ''' when FillAtStartup is True.
  ''' </summary>
  Private Sub dgDeliveryRptViewUserDataGrid_Load(sender As System.Object, e As System.EventArgs)
    Me.SetComboBoxColumnProperties()
    If Not Me.DesignMode Then

      If Me.FillAtStartup Then
        Me.DataGrid.Fill()
      End If
    End If

  End Sub

  Private Sub SetComboBoxColumnProperties()
    ' Short format shows only the date, and the checkbox lets the user leave the picker unchecked,
    ' with no date chosen.
    columnDeliveryDetailsDeliveryDate.Picker.Format = DateTimePickerFormat.Short
    columnDeliveryDetailsDeliveryDate.Picker.ShowCheckBox = True
  End Sub

End Class
