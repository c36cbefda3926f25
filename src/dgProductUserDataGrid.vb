' A user control that wraps a ProductDataGrid and re-exposes its paging, fill-method and filter
' settings as its own designer properties. Apart from the FillAtStartup flag, each property keeps
' no state of its own and reads or writes the grid currently returned by DataGrid. On load at run
' time, the control fills the grid once if FillAtStartup is set.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SMSBusinessFramework

Partial Public Class dgProductUserDataGrid
    Inherits UserControl

    #Region "  Member Variables  "
    ''' <summary>
    ''' This flag is read only by the load handler, so changing it after the control has loaded does
    ''' not change the first fill.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    #End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    #Region "  Public Properties  "

    ''' <summary>
    ''' The setter swaps the wrapped grid, so every forwarding property below then reads and writes
    ''' the new grid, and values set on the old grid stay with it.
    ''' </summary>
    <Browsable(False)> Public Overridable Property DataGrid() As ProductDataGrid
        Get
            Return ProductDataGrid1
        End Get
        Set(ByVal Value As ProductDataGrid)
            ProductDataGrid1 = Value
        End Set
    End Property

    <Category("Deklarit Work With "), _
     Description("True= Fill at Startup. False= Not Fill"), _
     DefaultValue(True)> Public Overridable Property FillAtStartup() As Boolean
        Get
            Return Me.m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), Browsable(False)> Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue only tells the designer when to skip serializing a value; the real starting
    ''' value comes from the wrapped grid.
    ''' </summary>
    <DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The designer offers choices through the named converter, and the chosen string is passed to
    ''' the grid unchanged.
    ''' </summary>
    <Category("Deklarit Work With "), _
     DefaultValue("Fill"), _
     TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' This and the FillBy properties after it store nothing here and forward straight to the
    ''' grid's member of the same name.
    ''' </summary>
    <Category("Deklarit Work With ")> Public Overridable Property FillByCyhperTypecyhperType() As String
        Get
            Return DataGrid.FillByCyhperTypecyhperType
        End Get
        Set(ByVal Value As String)
            DataGrid.FillByCyhperTypecyhperType = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Short
        Get
            Return DataGrid.FillByCompanyTypeIDcompanyTypeID
        End Get
        Set(ByVal Value As Short)
            DataGrid.FillByCompanyTypeIDcompanyTypeID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> Public Overridable Property FillByProductTypeIDproductTypeID() As Integer
        Get
            Return DataGrid.FillByProductTypeIDproductTypeID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductTypeIDproductTypeID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> Public Overridable Property FillByProductPackagingIDproductPackagingID() As Integer
        Get
            Return DataGrid.FillByProductPackagingIDproductPackagingID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductPackagingIDproductPackagingID = Value
        End Set
    End Property

    #End Region

    ''' <summary>
    ''' The DesignMode check keeps the fill from running while the control is shown in the designer;
    ''' at run time it fills only when FillAtStartup is True.
    ''' </summary>
    Private Sub dgProductUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (Not Me.DesignMode) Then
            If (FillAtStartup) Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
