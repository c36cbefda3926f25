' User control that wraps a DeliveryViewDataGrid and exposes the inner grid, its data view, and
' its paging settings as its own properties, passing each read and write straight to the grid. On
' load it sets up the delivery-date picker column. Outside the designer, it then fills the grid
' when FillAtStartup is true.
Imports System.ComponentModel
Imports DeklaritCode
Imports DeklaritCode.WorkWith
Imports Deklarit.WinHelper

Public Class DeliveryViewUserDataGrid
#Region "Constructors"

    'Creates a new DeliveryViewUserDataGrid 
    Public Sub New()
        MyBase.New()
        ' This call is required by the Win Form Designer.
        InitializeComponent()

    End Sub

#End Region

    <Browsable(False)> _
    Public Overridable Property DataGrid() As DeliveryViewDataGrid
        Get
            Return DeliveryViewDataGrid1
        End Get
        Set(ByVal Value As DeliveryViewDataGrid)
            ' Replacing the grid changes what DataView, FillByPage and PageSize forward to, since
            ' each of them reads through DataGrid.
            DeliveryViewDataGrid1 = Value
        End Set
    End Property

    <Description("True= Fill at Startup. False= Not Fill")> _
    <Category("Deklarit Work With ")> _
    <DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field starts at True to match the DefaultValue attribute, so a new control fills
    ''' on load unless this is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            ' Nothing is stored in this control; the value lives only in the inner grid.
            DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

#Region " grid load add new row"

    Private Sub DeliveryViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetComboBoxColumnProperties()

        ' This check makes Fill run only at run time, not while the control is hosted in the
        ' designer.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

#End Region

#Region "Build Combo box and set properties "

    'Set properties for  DataGridDateTimePickerColumn columns
    Private Sub SetComboBoxColumnProperties()

        ' The short format shows the date without its time, and the checkbox lets the picker's
        ' value be unchecked.
        columnDeliveryDetailsDeliveryDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        columnDeliveryDetailsDeliveryDate.Picker.ShowCheckBox = True
    End Sub
#End Region

End Class
