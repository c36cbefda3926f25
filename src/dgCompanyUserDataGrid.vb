' Wraps one CompanyDataGrid in a user control and re-exposes its paging, fill-method and filter-ID
' settings as properties of the control itself. Every forwarding property reads and writes through
' the DataGrid property, so replacing the inner grid there redirects all of them at once. Only
' FillAtStartup keeps its own state, and the load handler checks it to decide whether to call Fill
' on the inner grid.
Partial Public Class dgCompanyUserDataGrid

#Region "Member Variables"
    ''' <summary>
    ''' Starts as True, so a new control fills itself when loaded unless this is turned off. The
    ''' DefaultValue(True) on FillAtStartup matches it, so the designer only writes out a False
    ''' setting.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

#End Region


#Region "Constructors"
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region "Properties"


    ''' <summary>
    ''' Hidden from the property window. Assigning a different grid here changes the target of every
    ''' forwarding property below, because each one goes through this property rather than the
    ''' field.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyDataGrid
        Get
            Return CompanyDataGrid1
        End Get
        Set(ByVal Value As CompanyDataGrid)
            Me.CompanyDataGrid1 = Value
        End Set
    End Property
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value

        End Set
    End Property
    ''' <summary>
    ''' Read-only pass-through of the inner grid's view, so callers can work with the displayed rows
    ''' without reaching into DataGrid.
    ''' </summary>
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
    ''' <summary>
    ''' DefaultValue only tells the designer when to skip serializing this property. The actual
    ''' starting value is whatever the inner grid holds.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' The 60 here is a designer hint, not an initializer. If the inner grid starts with another
    ''' page size, the property window will show it as changed.
    ''' </summary>
    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property
    ''' <summary>
    ''' The converter supplies the choices offered in the property window. The chosen string is
    ''' handed to the inner grid unchanged.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Integer
        Get
            Return DataGrid.FillByCompanyTypeIDcompanyTypeID
        End Get
        Set(ByVal Value As Integer)
            ' The inner property takes a Short, so the Integer is narrowed. With VB's default
            ' overflow checking, a value such as 40000 raises an OverflowException instead of
            ' being truncated.
            DataGrid.FillByCompanyTypeIDcompanyTypeID = CType(Value, Short)
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByStateIDstateID() As Integer
        Get
            Return DataGrid.FillByStateIDstateID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByStateIDstateID = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillBySuburbIDsuburbID() As Integer
        Get
            Return DataGrid.FillBySuburbIDsuburbID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillBySuburbIDsuburbID = Value
        End Set
    End Property

#End Region

    Private Sub dgCompanyUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' DesignMode is tested first so that opening the form in the designer never triggers a
        ' fill. FillAtStartup decides only at run time.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
