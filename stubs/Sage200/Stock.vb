' Stand-in for the ERP's SDK (Sage.Accounting.Stock and .Views): stock items, traceable (serial) items, bins and the goods-in activity, as ClassSage200SDK.vb calls them.
Imports Sage.ObjectStore

Namespace Sage.Accounting.Stock

    ''' <summary>
    ''' The traceable items that Find matches. Reading them from the ERP's tables is not written
    ''' yet, so for now Find matches none.
    ''' </summary>
    Public Class TraceableItems
        Friend ReadOnly Items As New List(Of TraceableItem)

        Public Sub Find(ByVal query As Query)
            Items.Clear()
            ' The rows that match query.Filters are added to Items here once the tables are read.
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

    ''' <summary>One traceable (serial or lot) item; Update saves its changes.</summary>
    Public Class TraceableItem
        Public Property IdentificationNo As String = ""
        Public Property SpareText1 As String = ""

        Public Sub Update()
            ' Written back to the ERP's tables once that is written.
        End Sub
    End Class

    ''' <summary>
    ''' The stock items by code. Reading them from the ERP's tables is not written yet, so for now
    ''' no code is found and Item gives Nothing.
    ''' </summary>
    Public Class StockItems
        Friend ReadOnly Items As New Dictionary(Of String, StockItem)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Item(ByVal code As String) As StockItem
            Get
                Dim found As StockItem = Nothing
                Items.TryGetValue(code, found)
                Return found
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

    ''' <summary>A stock item's place in a bin of a warehouse.</summary>
    Public Class BinItem
        Friend ReadOnly DbKey As Long

        Friend Sub New(ByVal dbKey As Long)
            Me.DbKey = dbKey
        End Sub
    End Class

    ''' <summary>
    ''' Books stock found in a bin, with the serial or lot numbers on its TraceableAdjustment.
    ''' Update saves the booking; DiscardChanges drops the numbers added so far.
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
            ' Written to the ERP's tables once that is written.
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
    ''' The bins that Find matches (item key, warehouse name, bin name). Reading them from the
    ''' ERP's tables is not written yet, so for now Find matches none and First gives Nothing.
    ''' </summary>
    Public Class BinItemWarehouseViews
        Friend ReadOnly Items As New List(Of BinItemWarehouseView)

        Public Sub Find(ByVal query As Query)
            Items.Clear()
            ' The rows that match query.Filters are added to Items here once the tables are read.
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
