''' <summary>
''' Wraps a ProductViewDataGrid in a user control and exposes its paging settings and product filter
''' parameters as properties that forward straight to that grid, with no copies kept here. Every
''' forwarding member goes through the overridable DataGrid property, so replacing the grid or
''' overriding that property redirects all of them. The only state held here is the fill-at-startup
''' flag, which the Load handler checks to decide whether to fill the grid once at run time. Filter
''' parameters must be set before Load for that first fill to use them.
''' </summary>
Public Class ProductViewUserDataGrid

#Region "Properties"
    ''' <summary>
    ''' Setting this replaces the grid that every other property and the Load handler act on. Values
    ''' already forwarded to the old grid are not carried over to the new one.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overridable Property DataGrid() As ProductViewDataGrid
        Get
            Return ProductViewDataGrid1
        End Get
        Set(ByVal Value As ProductViewDataGrid)
            ProductViewDataGrid1 = Value
        End Set

    End Property


#End Region

#Region "Properties"
    <System.ComponentModel.DefaultValue(True)> _
<System.ComponentModel.Category("Deklarit Work With "), _
System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> Public Overridable Property FillAtStartup() As Boolean
        Get
            ' Kept in m_FillAtStartup rather than on the grid, and read only by the Load handler.
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set

    End Property

    <System.ComponentModel.Category("Deklarit Work With "), _
   System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return Me.DataGrid.DataView
        End Get
    End Property
#End Region
#Region "Field"
    ''' <summary>
    ''' Starts True, matching its DefaultValue attribute, so an untouched control fills itself on
    ''' load.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
#End Region
    ''' <summary>
    ''' The DefaultValue attribute only guides the designer; the real value is whatever the grid
    ''' holds.
    ''' </summary>
    <Global.System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal value As Boolean)
            DataGrid.FillByPage = value
        End Set
    End Property


    ''' <summary>
    ''' 60 is the designer's default only; nothing here assigns it.
    ''' </summary>
    <Global.System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal value As Integer)
            DataGrid.PageSize = value
        End Set
    End Property

    ''' <summary>
    ''' Each Parameter property passes its value to the grid unchecked; setting
    ''' ParameterintProductType to 3 writes 3 to Datagrid.ParameterintProductType.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductPLUCode() As System.String
        Get
            Return Datagrid.ParameterstrProductPLUCode
        End Get
        Set(ByVal Value As System.String)
            Datagrid.ParameterstrProductPLUCode = Value

        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngProductEANBarcode() As System.Int64
        Get
            Return Datagrid.ParameterlngProductEANBarcode
        End Get
        Set(ByVal Value As System.Int64)
            Datagrid.ParameterlngProductEANBarcode = Value

        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductDescription() As System.String
        Get
            Return Datagrid.ParameterstrProductDescription
        End Get
        Set(ByVal Value As System.String)
            Datagrid.ParameterstrProductDescription = Value

        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductAccountingCode() As System.String
        Get
            Return Datagrid.ParameterstrProductAccountingCode
        End Get
        Set(ByVal Value As System.String)
            Datagrid.ParameterstrProductAccountingCode = Value

        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As System.Boolean
        Get
            Return Datagrid.ParameterblnInactive
        End Get
        Set(ByVal Value As System.Boolean)
            Datagrid.ParameterblnInactive = Value

        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintProductType() As System.Int32
        Get
            Return Datagrid.ParameterintProductType
        End Get
        Set(ByVal Value As System.Int32)
            Datagrid.ParameterintProductType = Value

        End Set
    End Property

    Private Sub ProductViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipping this in design mode keeps the designer from calling Fill.
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                ' With FillAtStartup False nothing loads here, so the caller must call
                ' DataGrid.Fill itself after setting the parameters.
                DataGrid.Fill()
            End If
        End If
    End Sub
End Class
