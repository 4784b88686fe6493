-- The orders-to-go screen (frmOrdersToGo, ClassSOPOrders): the ERP's sales orders with the
-- program's own despatch priority of each, listed by status or by an order route. SQL Server
-- T-SQL; run after 01_Tables.sql. The procedures read the ERP's tables (ERP_*) by plain names.

-- The program's priority of a sales order. An order with no row here has priority 1; 0 means
-- hidden (the screen greys it).
CREATE TABLE SOP_Priority (
    Order_Number nvarchar(20) NOT NULL PRIMARY KEY,
    Priority int NOT NULL
)
GO

-- The sales orders whose status is one of the given ones (0 Quote, 1 Active, 2 In Progress,
-- 4 Part Despatched, 5 On Stop, 6 Awaiting Invoicing, 7 Awaiting Payment); a status left out of
-- the call matches nothing.
CREATE PROCEDURE Sage200_Fetch_SOP_List
    @Status1 int = NULL,
    @Status2 int = NULL,
    @Status3 int = NULL,
    @Status4 int = NULL,
    @Status5 int = NULL,
    @Status6 int = NULL,
    @Status7 int = NULL
AS
    SET NOCOUNT ON
    SELECT o.OrderNumber AS Order_Number, c.Name AS Account_Name, ISNULL(p.Priority, 1) AS Priority
    FROM ERP_SalesOrder o
    JOIN ERP_Customer c ON c.CustomerID = o.CustomerID
    LEFT JOIN SOP_Priority p ON p.Order_Number = o.OrderNumber
    WHERE o.Status IN (@Status1, @Status2, @Status3, @Status4, @Status5, @Status6, @Status7)
    ORDER BY o.OrderNumber
GO

-- The open orders (Active, In Progress, Part Despatched) that an order route selects: its
-- SQL_Criteria is a WHERE fragment and its SQL_SortOrder an ORDER BY fragment (ORDER_NUMBER when
-- empty) over the columns Order_Number, Account_Ref, Account_Name, Order_Date, Status,
-- Customer_Order_Ref, Delivery_Name, Delivery_PostCode, Courier and Priority. @SOPMode chooses
-- the orders with work for the user: DESPATCH (the default) those with stock allocated,
-- ALLOCATE those with quantities still to allocate, PREALLOC those with quantities still to
-- despatch. Criteria that do not compile raise an error (the settings screen checks them so).
CREATE PROCEDURE Sage200_Fetch_SOP_List_Routed
    @OrderRouteID int,
    @SOPMode nvarchar(10) = NULL
AS
    SET NOCOUNT ON
    DECLARE @Criteria nvarchar(max)
    DECLARE @SortOrder nvarchar(500)
    DECLARE @SQL nvarchar(max)

    SELECT @Criteria = SQL_Criteria, @SortOrder = SQL_SortOrder FROM OrderRoute WHERE OrderRouteID = @OrderRouteID
    IF ISNULL(@SortOrder, '') = '' SET @SortOrder = 'ORDER_NUMBER'

    SET @SQL = 'SELECT Order_Number, Account_Name, Priority FROM ('
        + 'SELECT o.OrderNumber AS Order_Number, c.AccountRef AS Account_Ref, c.Name AS Account_Name, '
        + 'o.OrderDate AS Order_Date, o.Status, o.CustomerOrderRef AS Customer_Order_Ref, '
        + 'o.DeliveryName AS Delivery_Name, o.DeliveryPostCode AS Delivery_PostCode, o.Courier, '
        + 'ISNULL(p.Priority, 1) AS Priority, '
        + '(SELECT SUM(l.QtyAllocated) FROM ERP_SalesOrderLine l WHERE l.SalesOrderID = o.SalesOrderID) AS Qty_Allocated, '
        + '(SELECT SUM(l.QtyOrdered - l.QtyAllocated - l.QtyDespatched) FROM ERP_SalesOrderLine l WHERE l.SalesOrderID = o.SalesOrderID) AS Qty_To_Allocate, '
        + '(SELECT SUM(l.QtyOrdered - l.QtyDespatched) FROM ERP_SalesOrderLine l WHERE l.SalesOrderID = o.SalesOrderID) AS Qty_To_Despatch '
        + 'FROM ERP_SalesOrder o '
        + 'JOIN ERP_Customer c ON c.CustomerID = o.CustomerID '
        + 'LEFT JOIN SOP_Priority p ON p.Order_Number = o.OrderNumber'
        + ') AS Orders WHERE Status IN (1, 2, 4)'

    IF @SOPMode = 'ALLOCATE'
        SET @SQL = @SQL + ' AND Qty_To_Allocate > 0'
    ELSE IF @SOPMode = 'PREALLOC'
        SET @SQL = @SQL + ' AND Qty_To_Despatch > 0'
    ELSE
        SET @SQL = @SQL + ' AND Qty_Allocated > 0'

    IF ISNULL(@Criteria, '') <> '' SET @SQL = @SQL + ' AND (' + @Criteria + ')'
    SET @SQL = @SQL + ' ORDER BY ' + @SortOrder

    EXEC (@SQL)
GO

-- Sets the program's priority of one sales order.
CREATE PROCEDURE Sage200_Update_SOP_Priority_Order
    @Order_Number nvarchar(20),
    @Priority int
AS
    IF EXISTS (SELECT Order_Number FROM SOP_Priority WHERE Order_Number = @Order_Number)
        UPDATE SOP_Priority SET Priority = @Priority WHERE Order_Number = @Order_Number
    ELSE
        INSERT INTO SOP_Priority (Order_Number, Priority) VALUES (@Order_Number, @Priority)
GO

-- Demo order routes: the Leeds deliveries, and the DPD deliveries newest first.
INSERT INTO OrderRoute (OrderRouteID, Description, SQL_Criteria, SQL_SortOrder) VALUES
    (1, 'Leeds', 'Delivery_PostCode LIKE ''LS%''', 'ORDER_NUMBER'),
    (2, 'DPD', 'Courier = ''DPD''', 'Order_Date DESC')
GO
