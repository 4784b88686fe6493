''' <summary>
''' Wraps the accounting SDK for single operations on serial-numbered stock. Each public operation
''' opens its own connection through ConnectSage200, which logs in with SageUser2 and SagePassword2
''' and makes the company named SAGECOMPANY active; the operation then disconnects in a Finally
''' block. UpdateSNnotes and RenameSN look up a traceable item by its TraceableItem value and change
''' the first match. InsertSerialNumbers records a goods-in stock movement whose quantity equals the
''' count of serial numbers, and AddTraceableAdjustmentItems adds one traceable item per number.
''' Errors are caught and surface only as a False result.
''' </summary>
Public Class ClassSage200SDK

    ''' <summary>
    ''' Used by every method, and valid only between ConnectSage200 and DisconnectSage200, which
    ''' sets it back to Nothing.
    ''' </summary>
    Private oApplication As Sage.Accounting.Application

    'Connect to Sage200
    Public Function ConnectSage200() As Boolean
        Dim i As Integer
        Try
            oApplication = New Sage.Accounting.Application
            oApplication.Connect(SageUser2, SagePassword2)
            ' Returns True at the first company whose name equals SAGECOMPANY exactly. If none
            ' matches or the login throws, control falls through, disconnects and returns the
            ' default False.
            For i = 0 To oApplication.Companies.Count - 1
                If oApplication.Companies(i).Name = SAGECOMPANY Then
                    oApplication.ActiveCompany = oApplication.Companies(i)
                    Return True
                End If
            Next
        Catch ex As Exception

        End Try
        ' The disconnect has its own Try, so an error while disconnecting is not raised to the
        ' caller either.
        Try
            DisconnectSage200()
        Catch ex As Exception
        End Try

    End Function

    'disconnect
    Public Sub DisconnectSage200()
        ' The Nothing check makes a second call, or a call with no connection, do nothing.
        If Not IsNothing(oApplication) Then
            oApplication.Disconnect()
            oApplication = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes inNotes into SpareText1 of the matching traceable item. Returns True only when an
    ''' item was found and Update did not throw. A missing item, a failed connection and any
    ''' exception all give False.
    ''' </summary>
    Public Function UpdateSNnotes(ByVal inTraceableItemID As String, ByVal inNotes As String) As Boolean
        Dim ok As Boolean = ConnectSage200()

        If ok Then

            Try
                Dim oTraceableItems As New Sage.Accounting.Stock.TraceableItems()
                Dim oQuery As New Sage.ObjectStore.Query()
                oQuery.Filters.Add(New Sage.ObjectStore.Filter("TraceableItem", inTraceableItemID))
                oTraceableItems.Find(oQuery)

                ' When several items match the filter, only the first one is updated.
                If oTraceableItems.Count > 0 Then
                    Dim oTraceableItem As Sage.Accounting.Stock.TraceableItem = oTraceableItems(0)
                    oTraceableItem.SpareText1 = inNotes
                    oTraceableItem.Update()
                    oTraceableItem = Nothing
                    UpdateSNnotes = True
                Else
                    'serial no. not found in Sage
                End If
            Catch ex As Exception
            Finally
                'disconnect
                DisconnectSage200()
            End Try

        Else
            'Not connected to Sage
        End If

    End Function

    ''' <summary>
    ''' Uses the same lookup as UpdateSNnotes, but replaces IdentificationNo with
    ''' inNewIdentificationNo and returns True only after Update succeeds.
    ''' </summary>
    Public Function RenameSN(ByVal inTraceableItemID As String, ByVal inNewIdentificationNo As String) As Boolean
        Dim ok As Boolean = ConnectSage200()

        If ok Then

            Try
                Dim oTraceableItems As New Sage.Accounting.Stock.TraceableItems()
                Dim oQuery As New Sage.ObjectStore.Query()
                oQuery.Filters.Add(New Sage.ObjectStore.Filter("TraceableItem", inTraceableItemID))
                oTraceableItems.Find(oQuery)

                If oTraceableItems.Count > 0 Then
                    Dim oTraceableItem As Sage.Accounting.Stock.TraceableItem = oTraceableItems(0)
                    oTraceableItem.IdentificationNo = inNewIdentificationNo
                    oTraceableItem.Update()
                    oTraceableItem = Nothing
                    RenameSN = True
                Else
                    'serial no. not found in Sage
                End If
            Catch ex As Exception
            Finally
                'disconnect
                DisconnectSage200()
            End Try

        Else
            'Not connected to Sage
        End If

    End Function


    'Create serial numbers via Activity
    Public Function InsertSerialNumbers(ByVal inStockCode As String, _
                                        ByVal inWarehouse As String, _
                                        ByVal inBinName As String, _
                                        ByVal inReference As String, _
                                        ByVal inSerialNumbers() As String) As Boolean

        Dim ok As Boolean

        'Connect to Sage
        ok = ConnectSage200()

        If ok Then
            ' Created before the Try so the Catch can call DiscardChanges on it.
            Dim activity As New Sage.Accounting.Stock.StockDiscoveryGoodsInMovementActivity

            Try
                Dim oStockItems As New Sage.Accounting.Stock.StockItems
                Dim oStockItem As Sage.Accounting.Stock.StockItem = oStockItems.Item(inStockCode)

                ' Stock items that do not record numbers on goods received are left unchanged and
                ' return False.
                If oStockItem.RecordNosOnGoodsReceived Then

                    Dim oQuery As New Sage.ObjectStore.Query
                    ' The bin lookup narrows the view to this stock item's key, the warehouse name
                    ' and the bin name; First yields Nothing when no row matches, and the result
                    ' is then False.
                    oQuery.Filters.Add(New Sage.ObjectStore.Filter("ItemDbKey", oStockItem.PrimaryKey.GetDbKey))
                    oQuery.Filters.Add(New Sage.ObjectStore.Filter("Name", inWarehouse))
                    oQuery.Filters.Add(New Sage.ObjectStore.Filter("BinName", inBinName))

                    Dim oBinViews As New Sage.Accounting.Stock.Views.BinItemWarehouseViews
                    oBinViews.Find(oQuery)

                    Dim oBinView As Sage.Accounting.Stock.Views.BinItemWarehouseView = oBinViews.First

                    If oBinView IsNot Nothing Then

                        activity.StockItem = oStockItem
                        activity.Location = oBinView.BinItem
                        ' Three serial numbers, for example, give a quantity of 3, matching the
                        ' three traceable items added below.
                        activity.Quantity = inSerialNumbers.Length
                        activity.CostPrice = 0
                        activity.ActivityDate = Date.Today
                        activity.Reference = inReference
                        activity.SecondReference = ""

                        ' The traceable items are added and confirmed before activity.Update saves
                        ' the movement.
                        AddTraceableAdjustmentItems(activity, inSerialNumbers)

                        ' Returning inside Using still disposes the transaction, and the Finally
                        ' still disconnects.
                        Using pot As New Sage.ObjectStore.PersistentObjectTransaction
                            activity.Update()
                            pot.Commit()
                            Return True
                        End Using

                    Else
                        'warehouse-bin-stockitem
                    End If

                End If

            Catch Ex As Exception
                Debug.WriteLine(Ex.Message)
                activity.DiscardChanges()
            Finally
                'disconnect
                DisconnectSage200()
            End Try

        Else
            'Not connected to Sage
        End If

    End Function
    ''' <summary>
    ''' Adds one adjustment item per serial number, passing False for the date and both spare text
    ''' flags. Confirm then completes the adjustment held by the activity.
    ''' </summary>
    Private Sub AddTraceableAdjustmentItems(ByVal activity As Sage.Accounting.Stock.StockDiscoveryGoodsInMovementActivity, ByVal inSerialNumbers() As String)
        Dim adjustment As Sage.Accounting.Stock.TraceableGoodsInAdjustment = activity.TraceableAdjustment
        Dim newAdjustmentItem As Sage.Accounting.Stock.TraceableAdjustmentItem

        Dim hasDate As Boolean = False
        Dim hasSpareText1 As Boolean = False
        Dim hasSpareText2 As Boolean = False

        For Each itm As String In inSerialNumbers
            newAdjustmentItem = adjustment.AdjustmentItems.AddNew()
            newAdjustmentItem.IdentificationNo = itm
            newAdjustmentItem.AddGoodsInItem(hasDate, hasSpareText1, hasSpareText2)
        Next

        adjustment.Confirm()
    End Sub


End Class
