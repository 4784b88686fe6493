<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTake
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabStockTakeHeaders As System.Windows.Forms.TabPage
    Friend WithEvents TabListBuilder As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnStockTakeHeadersRefresh As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeNew As System.Windows.Forms.Button
    Friend WithEvents gridStockTakeHeaders As System.Windows.Forms.DataGridView
    Friend WithEvents btnStockTakeListNew As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelChooseCategories As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckedList_Stock_Cat As System.Windows.Forms.CheckedListBox
    Friend WithEvents CheckedList_Dept_Number As System.Windows.Forms.CheckedListBox
    Friend WithEvents CheckedList_SageLocation As System.Windows.Forms.CheckedListBox
    Friend WithEvents CheckedList_Purchase_Ref As System.Windows.Forms.CheckedListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnStockTakeListEditClose As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeListEditCancel As System.Windows.Forms.Button
    Friend WithEvents gridStockTakePreview As System.Windows.Forms.DataGridView
    Friend WithEvents labStockTakePreviewHeader As System.Windows.Forms.Label
    Friend WithEvents tabReview As System.Windows.Forms.TabPage
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents labStockTakeReviewHeader As System.Windows.Forms.Label
    Friend WithEvents gridStockTakeReview As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents comboStockTakeFilter As System.Windows.Forms.ComboBox
    Friend WithEvents btnStockTakeRaisePO As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeRecount As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeUpdate As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeUnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeSelectAll As System.Windows.Forms.Button
    Friend WithEvents labStockTakeReviewCount As System.Windows.Forms.Label
    Friend WithEvents btnStockTakeSave As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeCancel As System.Windows.Forms.Button
    Friend WithEvents ContextMenu_StockListBuilder_Folders As System.Windows.Forms.ContextMenuStrip
    Public ContextMenu_StockTakeReview_Columns As New System.Windows.Forms.ContextMenuStrip
    Public ContextMenu_StockTakeHeaders_Columns As New System.Windows.Forms.ContextMenuStrip
    Public ContextMenu_StockListBuilder_Root As New System.Windows.Forms.ContextMenuStrip
    Public ContextMenu_StockListBuilder_Edit As New System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TreeViewListBuilder As System.Windows.Forms.TreeView
    Friend WithEvents SplitContainerListBuilder As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerPreview As System.Windows.Forms.SplitContainer
    Friend WithEvents TabSN As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSNSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSNSave As System.Windows.Forms.Button
    Friend WithEvents btnSNUnselectAll As System.Windows.Forms.Button
    Friend WithEvents btnSNCancel As System.Windows.Forms.Button
    Friend WithEvents btnSNUpdate As System.Windows.Forms.Button
    Friend WithEvents labStockTakeSNCount As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents comboSNFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents labStockTakeSNHeader As System.Windows.Forms.Label
    Friend WithEvents gridStockTakeSN As System.Windows.Forms.DataGridView
    Friend WithEvents TabReviewLocations As System.Windows.Forms.TabPage
    Friend WithEvents btnStockTakeLocationSearch As System.Windows.Forms.Button
    Friend WithEvents txtStockTakeLocationSearch As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents labStockTakeLocationsCount As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents comboStockTakeLocationsFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents labStockTakeLocationHeader As System.Windows.Forms.Label
    Friend WithEvents gridStockTakeLocations As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnStockTakeLocationUnselect As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeLocationSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeLocationSave As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeLocationCancel As System.Windows.Forms.Button
    Friend WithEvents btnStockTakeLocationUpdate As System.Windows.Forms.Button

    Public ClassStockTake As New ClassStockTake
    Public ClassListBuilder As New ClassListBuilder
End Class
