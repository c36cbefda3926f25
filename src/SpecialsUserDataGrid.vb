''' <summary>
''' Wraps a SpecialsDataGrid child control and forwards its FillByPage, PageSize, FillMethod and
''' read-only DataView through this control, with FillAtStartup kept in m_FillAtStartup and
''' defaulting to true. SpecialsUserDataGrid_Load first calls SetComboBoxColumnProperties, before
''' the design-mode check, so the formatting is applied in the designer as well. Then, only at run
''' time and only when FillAtStartup is true, it fills the inner grid. SetComboBoxColumnProperties
''' gives the special start and end date column pickers the custom pattern "d/MM/yyyy h:mm tt": day
''' without leading zero, two-digit month, four-digit year, 12-hour hour, minutes and an AM or PM
''' designator.
''' </summary>
Public Class SpecialsUserDataGrid

    Protected m_FillAtStartup As Boolean = True
    <System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataGrid() As SpecialsDataGrid
        Get
            Return SpecialsDataGrid1
        End Get
        Set(ByVal value As SpecialsDataGrid)
            SpecialsDataGrid1 = value
        End Set
    End Property
#Region "Form events"

    Private Sub SpecialsUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SetComboBoxColumnProperties()
        If Not Me.DesignMode Then
            If FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub
#End Region
#Region "Format Code"
    Private Sub SetComboBoxColumnProperties()
        With Me.columnSpecialsSpecialStartDate
            .Picker.CustomFormat = _
                "d/MM/yyyy h:mm tt"
            .Picker.Format = Windows.Forms.DateTimePickerFormat.Custom
        End With
        With Me.columnSpecialsSpecialEndDate
            .Picker.CustomFormat = _
                "d/MM/yyyy h:mm tt"
            .Picker.Format = Windows.Forms.DateTimePickerFormat.Custom
        End With

    End Sub
#End Region
#Region "Public Properties"

    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), _
        System.ComponentModel.Category("Deklarit Work With "), _
        System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return Me.m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FillAtStartup = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With "), _
        System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return Me.DataGrid.DataView
        End Get

    End Property
    <System.ComponentModel.DefaultValue(True)> _
       Public Overridable Property FillByPage() As Boolean
        Get
            Return Me.DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            Me.DataGrid.FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> _
      Public Overridable Property PageSize() As Integer
        Get
            Return Me.DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("Fill"), _
    System.ComponentModel.Category("Deklarit Work With "), _
     System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return Me.DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.FillMethod = Value
        End Set
    End Property

#End Region

End Class
