''' <summary>
''' Reads the order lines for a picking slip and can set InPickingList on them. The dataset's single
''' OrdersDetails table comes from the PickingSlipView view. FillPage can first run an UPDATE on the
''' OrdersDetails table over exactly the lines it is about to return, then reads them through
''' FillRows with the same filter. Fill goes through FillPage, so the marking also happens on a full
''' read.
''' </summary>
Public Class PickingSlipViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "PickingSlipViewDataSet"
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, EmployeeID Int32, CompanyID Int32, CompanyName String, OrderNo String, OrderedDate DateTime, " &
            "OrderInstructions String, OrderNote String, OrderHalfPackaged Boolean, OrderPackaged Boolean, OrderPickup Boolean, OrderCheckoutDate DateTime, " &
            "OrderInactive Boolean, ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductDescription String, CyhperType String, " &
            "ProductType String, ProductPackaging String, ProductPick Boolean, OrderItemType String, ItemUnitPrice Decimal, ItemQuantity Decimal, " &
            "ItemTotalPrice Decimal, OrderItemWeight Decimal, OrderItemWeightBased Boolean, OrderItemNote String, InPickingList Boolean")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IPickingSlipViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer
    Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The lines of one order, or without an order (0) those of the orders of one company (0: any)
''' ordered on one day. With blnUpdateState the lines read are marked as in a picking list.
''' </summary>
Public Class PickingSlipViewDataAdapter
    Inherits SmsDataAdapter
    Implements IPickingSlipViewDataAdapter

    Private Const Filter As String = "(@p2 <> 0 AND ""OrderID"" = @p2 OR @p2 = 0 AND (@p0 = 0 OR ""CompanyID"" = @p0) AND ""OrderedDate""::date = @p1::date)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "PickingSlipView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer) As Integer Implements IPickingSlipViewDataAdapter.Fill
        ' Calling FillPage rather than FillRows keeps the optional update in the full read too.
        Return FillPage(dataSet, intCompanyID, dtOrderedDate, blnUpdateState, intOrderID, 0, -1)
    End Function

    Public Function FillPage(ByVal dataSet As PickingSlipViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal blnUpdateState As Boolean, ByVal intOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPickingSlipViewDataAdapter.FillPage
        ' Marks the same lines, in the same order, as the page read below (a negative maxRows: all).
        If blnUpdateState Then
            ' Parameters @p0 to @p2 line up with the filter's, and @p3 and @p4 carry the page.
            ' NULLIF turns maxRows -1 into LIMIT NULL, which sets no limit. The filter doesn't
            ' test InPickingList, so marking first leaves unchanged the set of lines the following
            ' read returns.
            Execute("UPDATE ""OrdersDetails"" SET ""InPickingList"" = true WHERE (""OrderID"", ""ProductID"") IN (SELECT ""OrderID"", ""ProductID"" FROM ""PickingSlipView"" WHERE " &
                Filter & " ORDER BY ""OrderID"", ""ProductID"" OFFSET @p3 LIMIT NULLIF(@p4, -1))", intCompanyID, dtOrderedDate, intOrderID, startRow, maxRows)
        End If
        ' intOrderID is passed third, after the day, so it binds to @p2 just as in the update.
        Return FillRows(dataSet, Filter, startRow, maxRows, intCompanyID, dtOrderedDate, intOrderID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter
        Return Provider.GetPickingSlipViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetPickingSlipViewDataAdapter() As IPickingSlipViewDataAdapter Implements IDataAdapterFactory.GetPickingSlipViewDataAdapter
        Return New PickingSlipViewDataAdapter(ConnectionString)
    End Function
End Class
