' Stand-in for the ERP's SDK (Sage.Accounting.Stock and .Views): stock items, traceable (serial) items, bins and the goods-in activity, as ClassSage200SDK.vb calls them.
Imports System.Data
Imports Sage.ObjectStore

Namespace Sage.Accounting.Stock

    ''' <summary>The traceable items (ERP_TraceableItem) that Find matches; filter "TraceableItem" is the item's ID.</summary>
    Public Class TraceableItems
        Friend ReadOnly Items As New List(Of TraceableItem)

        Public Sub Find(ByVal query As Query)
            Items.Clear()
            Dim values As New List(Of Object)
            Dim where As String = Store.Where(query, New Dictionary(Of String, String) From {{"TraceableItem", "TraceableItemID"}}, values)
            For i As Integer = 0 To values.Count - 1
                values(i) = CLng(values(i))
            Next
            For Each row As DataRow In Store.Rows("SELECT TraceableItemID, ItemID, IdentificationNo, SpareText1 FROM ERP_TraceableItem" & where & " ORDER BY TraceableItemID", values.ToArray).Rows
                Items.Add(New TraceableItem(row))
            Next
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TraceableItem
            Get
                Return Items(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One traceable (serial or lot) item; Update saves its number and notes, refusing an empty
    ''' number or one that another item of the same stock item has.
    ''' </summary>
    Public Class TraceableItem
        Private ReadOnly mID As Long
        Private ReadOnly mItemID As Long

        Public Property IdentificationNo As String
        Public Property SpareText1 As String

        Friend Sub New(ByVal row As DataRow)
            mID = CLng(row("TraceableItemID"))
            mItemID = CLng(row("ItemID"))
            IdentificationNo = CStr(row("IdentificationNo"))
            SpareText1 = If(IsDBNull(row("SpareText1")), "", CStr(row("SpareText1")))
        End Sub

        Public Sub Update()
            If String.IsNullOrEmpty(IdentificationNo) Then Throw New InvalidOperationException("An identification number is required")
            If Store.Rows("SELECT TraceableItemID FROM ERP_TraceableItem WHERE ItemID = @p0 AND IdentificationNo = @p1 AND TraceableItemID <> @p2", mItemID, IdentificationNo, mID).Rows.Count > 0 Then
                Throw New InvalidOperationException("Identification number " & IdentificationNo & " is already used")
            End If
            Store.Execute("UPDATE ERP_TraceableItem SET IdentificationNo = @p0, SpareText1 = @p1 WHERE TraceableItemID = @p2", IdentificationNo, SpareText1, mID)
        End Sub
    End Class

    ''' <summary>The stock items (ERP_StockItem) by code; an unknown code gives Nothing.</summary>
    Public Class StockItems
        Public ReadOnly Property Item(ByVal code As String) As StockItem
            Get
                Dim rows As DataRowCollection = Store.Rows("SELECT ItemID, RecordNosOnGoodsReceived FROM ERP_StockItem WHERE Code = @p0", code).Rows
                If rows.Count = 0 Then Return Nothing
                Return New StockItem(CLng(rows(0)("ItemID")), CBool(rows(0)("RecordNosOnGoodsReceived")))
            End Get
        End Property
    End Class

    ''' <summary>One stock item: its key, and whether goods received must carry serial or lot numbers.</summary>
    Public Class StockItem
        Private ReadOnly mPrimaryKey As PrimaryKey
        Private ReadOnly mRecordNosOnGoodsReceived As Boolean

        Friend Sub New(ByVal dbKey As Long, ByVal recordNosOnGoodsReceived As Boolean)
            mPrimaryKey = New PrimaryKey(dbKey)
            mRecordNosOnGoodsReceived = recordNosOnGoodsReceived
        End Sub

        Public ReadOnly Property PrimaryKey() As PrimaryKey
            Get
                Return mPrimaryKey
            End Get
        End Property

        Public ReadOnly Property RecordNosOnGoodsReceived() As Boolean
            Get
                Return mRecordNosOnGoodsReceived
            End Get
        End Property
    End Class

    ''' <summary>A stock item's place in a bin of a warehouse (ERP_BinItem).</summary>
    Public Class BinItem
        Friend ReadOnly DbKey As Long

        Friend Sub New(ByVal dbKey As Long)
            Me.DbKey = dbKey
        End Sub
    End Class

    ''' <summary>
    ''' Books stock found in a bin, with the serial numbers on its TraceableAdjustment. Update
    ''' writes an ADJUSTMENT IN movement, one traceable item per number (a number booked out before
    ''' comes back in), their movements and the bin's quantity; it refuses a number already in
    ''' stock, an empty number, or numbers that do not match the quantity. DiscardChanges drops the
    ''' numbers added so far.
    ''' </summary>
    Public Class StockDiscoveryGoodsInMovementActivity
        Private mTraceableAdjustment As New TraceableGoodsInAdjustment

        Public Property StockItem As StockItem
        Public Property Location As BinItem
        Public Property Quantity As Decimal
        Public Property CostPrice As Decimal
        Public Property ActivityDate As Date
        Public Property Reference As String = ""
        Public Property SecondReference As String = ""

        Public ReadOnly Property TraceableAdjustment() As TraceableGoodsInAdjustment
            Get
                Return mTraceableAdjustment
            End Get
        End Property

        Public Sub Update()
            Dim numbers As List(Of TraceableAdjustmentItem) = mTraceableAdjustment.AdjustmentItems.Items
            If StockItem Is Nothing OrElse Location Is Nothing Then Throw New InvalidOperationException("A stock item and a location are required")
            If Not mTraceableAdjustment.Confirmed OrElse numbers.Count <> Quantity Then Throw New InvalidOperationException("The numbers booked in do not match the quantity")

            Dim itemID As Long = StockItem.PrimaryKey.GetDbKey
            Store.Execute("INSERT INTO ERP_StockMovement (ItemID, BinItemID, MovementType, MovementDate, Quantity, CostPrice, Reference, SecondReference) VALUES (@p0, @p1, 'ADJUSTMENT IN', @p2, @p3, @p4, @p5, @p6)",
                          itemID, Location.DbKey, ActivityDate, Quantity, CostPrice, Reference, SecondReference)
            Dim movementID As Object = Store.Rows("SELECT MAX(MovementID) FROM ERP_StockMovement WHERE ItemID = @p0", itemID).Rows(0)(0)

            For Each number As TraceableAdjustmentItem In numbers
                Dim no As String = number.IdentificationNo
                If String.IsNullOrEmpty(no) Then Throw New InvalidOperationException("An identification number is required")
                If Store.Rows("SELECT TraceableItemID FROM ERP_TraceableItem WHERE ItemID = @p0 AND IdentificationNo = @p1 AND QtyInStock > 0", itemID, no).Rows.Count > 0 Then
                    Throw New InvalidOperationException("Identification number " & no & " is already in stock")
                End If
                If Store.Execute("UPDATE ERP_TraceableItem SET QtyInStock = 1, BinItemID = @p2 WHERE ItemID = @p0 AND IdentificationNo = @p1", itemID, no, Location.DbKey) = 0 Then
                    Store.Execute("INSERT INTO ERP_TraceableItem (ItemID, IdentificationNo, BinItemID, QtyInStock) VALUES (@p0, @p1, @p2, 1)", itemID, no, Location.DbKey)
                End If
                Store.Execute("INSERT INTO ERP_TraceableMovement (TraceableItemID, MovementID, Quantity) SELECT TraceableItemID, @p2, 1 FROM ERP_TraceableItem WHERE ItemID = @p0 AND IdentificationNo = @p1", itemID, no, movementID)
            Next
            Store.Execute("UPDATE ERP_BinItem SET QtyInStock = QtyInStock + @p1 WHERE BinItemID = @p0", Location.DbKey, Quantity)
        End Sub

        Public Sub DiscardChanges()
            mTraceableAdjustment = New TraceableGoodsInAdjustment
        End Sub
    End Class

    ''' <summary>The numbers booked in by a goods-in activity; Confirm closes the list.</summary>
    Public Class TraceableGoodsInAdjustment
        Private ReadOnly mAdjustmentItems As New TraceableAdjustmentItems
        Friend Confirmed As Boolean = False

        Public ReadOnly Property AdjustmentItems() As TraceableAdjustmentItems
            Get
                Return mAdjustmentItems
            End Get
        End Property

        Public Sub Confirm()
            Confirmed = True
        End Sub
    End Class

    ''' <summary>The items of an adjustment, in the order added.</summary>
    Public Class TraceableAdjustmentItems
        Friend ReadOnly Items As New List(Of TraceableAdjustmentItem)

        Public Function AddNew() As TraceableAdjustmentItem
            Dim newItem As New TraceableAdjustmentItem
            Items.Add(newItem)
            Return newItem
        End Function
    End Class

    ''' <summary>One number booked in; AddGoodsInItem says which of date and spare texts it carries.</summary>
    Public Class TraceableAdjustmentItem
        Public Property IdentificationNo As String = ""
        Friend HasDate As Boolean
        Friend HasSpareText1 As Boolean
        Friend HasSpareText2 As Boolean
        Friend GoodsIn As Boolean = False

        Public Sub AddGoodsInItem(ByVal hasDate As Boolean, ByVal hasSpareText1 As Boolean, ByVal hasSpareText2 As Boolean)
            Me.HasDate = hasDate
            Me.HasSpareText1 = hasSpareText1
            Me.HasSpareText2 = hasSpareText2
            GoodsIn = True
        End Sub
    End Class

End Namespace

Namespace Sage.Accounting.Stock.Views

    ''' <summary>
    ''' The bins that Find matches: a stock item in a bin of a warehouse (filters ItemDbKey, Name
    ''' for the warehouse, BinName); First is the first match or Nothing.
    ''' </summary>
    Public Class BinItemWarehouseViews
        Friend ReadOnly Items As New List(Of BinItemWarehouseView)

        Public Sub Find(ByVal query As Query)
            Items.Clear()
            Dim values As New List(Of Object)
            Dim where As String = Store.Where(query, New Dictionary(Of String, String) From {{"ItemDbKey", "bi.ItemID"}, {"Name", "w.Name"}, {"BinName", "b.BinName"}}, values)
            For Each row As DataRow In Store.Rows("SELECT bi.BinItemID FROM ERP_BinItem bi JOIN ERP_Bin b ON b.BinID = bi.BinID JOIN ERP_Warehouse w ON w.WarehouseID = b.WarehouseID" & where & " ORDER BY bi.BinItemID", values.ToArray).Rows
                Items.Add(New BinItemWarehouseView(New BinItem(CLng(row("BinItemID")))))
            Next
        End Sub

        Public ReadOnly Property First() As BinItemWarehouseView
            Get
                If Items.Count = 0 Then Return Nothing
                Return Items(0)
            End Get
        End Property
    End Class

    ''' <summary>One bin of a warehouse that holds a stock item.</summary>
    Public Class BinItemWarehouseView
        Private ReadOnly mBinItem As BinItem

        Friend Sub New(ByVal binItem As BinItem)
            mBinItem = binItem
        End Sub

        Public ReadOnly Property BinItem() As BinItem
            Get
                Return mBinItem
            End Get
        End Property
    End Class

End Namespace
