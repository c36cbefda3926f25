' Wraps a contact-view data grid in a user control so a form designer sees only a fill switch,
' paging settings and four query parameters. Only FillAtStartup keeps its own value; every other
' property reads and writes the inner grid at call time, so a grid must be assigned before they
' are used. The load routine fills the grid only at run time, and only when FillAtStartup is set.
Option Strict Off
Option Explicit On
Imports System.ComponentModel


Public Class CompanyContactViewUserDataGrid

    Inherits System.Windows.Forms.UserControl
     
#Region " Konstruktöroka "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Hidden from the property window; assigning another grid here redirects every pass-through
    ''' property below, because each one reads DataGrid when it is called.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Overridable Public Property DataGrid() As CompanyContactViewDataGrid
        Get
            Return CompanyContactViewDataGrid1
        End Get
        Set(ByVal Value As CompanyContactViewDataGrid)
            CompanyContactViewDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as True, so the control fills itself unless a designer turns this off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <CategoryAttribute("Deklarit Work With "), _
    System.ComponentModel.DefaultValue(True), _
    DescriptionAttribute("True= Fill at Startup. False= Not Fill")> Overridable Public Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and not browsable; it returns whatever view the inner grid exposes at the moment
    ''' it is read.
    ''' </summary>
    <CategoryAttribute("Deklarit Work With "), _
    System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property


    ''' <summary>
    ''' DefaultValue here and on PageSize only tells the designer which value to leave out of
    ''' generated code; the real starting value is whatever the inner grid holds.
    ''' </summary>
    <DefaultValue(true)> Public Overridable Property FillByPage as System.Boolean
        get
            Return DataGrid.FillByPage
        End get
        set(value as System.Boolean)
            DataGrid.FillByPage = value
        end set
    End Property
        
    <DefaultValue(60)> Public Overridable Property PageSize as System.Int32
        get
            Return DataGrid.PageSize
        End get
        set(value as System.Int32)
                DataGrid.PageSize = value
        End set
    End Property
    
        
            
    ''' <summary>
    ''' The four parameter properties store nothing in this control; each get and set goes straight
    ''' to the matching parameter on the inner grid.
    ''' </summary>
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterstrCompanyName() As System.String
        Get
            Return DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal Value as System.String)
            DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property
                
            
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterstrFirstName() As System.String
        Get
            Return DataGrid.ParameterstrFirstName
        End Get
        Set(ByVal Value as System.String)
            DataGrid.ParameterstrFirstName = Value
        End Set
    End Property
                
            
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterstrLastName() As System.String
        Get
            Return DataGrid.ParameterstrLastName
        End Get
        Set(ByVal Value as System.String)
            DataGrid.ParameterstrLastName = Value
        End Set
    End Property
                
            
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterblnInactive() As System.Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value as System.Boolean)
            DataGrid.ParameterblnInactive = Value
        End Set
    End Property


   #Region "Don't modify the code below this line"

    Private Sub CompanyContactViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The DesignMode check keeps a query from running while the form is open in the designer;
        ' with FillAtStartup False the grid stays empty until Fill is called elsewhere.
        If Not DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If

    End Sub

   #End Region
        
End Class
