-- Views of the program's own database (SQL Server T-SQL). Run after 01_Tables.sql.

-- Barcodes held by more than one product (one row per such barcode).
CREATE VIEW Sage_Barcodes_Duplicates AS
SELECT Barcode, COUNT(Stock_Code) AS Stock_Code_Count
FROM Barcodes
GROUP BY Barcode
HAVING COUNT(Stock_Code) > 1
GO

-- The reports tree as the Reports screen reads it.
CREATE VIEW Sage_View_Reports_Treeview AS
SELECT ChildID, ParentID, OutputType, Description, ReportFileName, DataSource, HelpFileName
FROM Reports_Treeview
GO
