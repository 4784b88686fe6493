-- The Reports screen (frmReports, ClassReports): demo rows of the report tree, read through view
-- Sage_View_Reports_Treeview. Each report names its file in the shared folder's Reports folder
-- and, as DataSource, one of the program's stored procedures, whose parameters the screen asks
-- for. SQL Server T-SQL; run after 01_Tables.sql.
INSERT INTO Reports_Treeview (ChildID, ParentID, OutputType, Description, ReportFileName, DataSource, HelpFileName) VALUES
    (1, NULL, 'FOLDER', 'Stock', NULL, NULL, NULL),
    (2, NULL, 'FOLDER', 'Sales Orders', NULL, NULL, NULL),
    (3, 1, 'FOLDER', 'Barcodes', NULL, NULL, NULL),
    (10, 1, 'CRYSTAL', 'Products', 'Report Products.rpt', 'Sage200_Fetch_AllProducts', NULL),
    (11, 1, 'EXCEL', 'Warehouses', 'Report Warehouses.rpt', 'Sage200_Fetch_Warehouses', NULL),
    (12, 3, 'CRYSTAL', 'Barcodes of a Product', 'Report Barcodes.rpt', 'Sage200_Fetch_Barcodes', NULL),
    (20, 2, 'CRYSTAL', 'Orders on a Route', 'Report Orders on a Route.rpt', 'Sage200_Fetch_SOP_List_Routed', NULL),
    (21, 2, 'CRYSTAL', 'Sales Orders by Status', 'Report Sales Orders.rpt', 'Sage200_Fetch_SOP_List', NULL)
GO
