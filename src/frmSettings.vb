Imports BarcodeAdmin_Sage200.ClassSystemSettings.SystemSettings.SettingsTypes
Imports BarcodeAdmin_Sage200.ClassSystemSettings.Objects.PrinterCopies
Imports Sage.Accounting.SOP
Imports Sage.Accounting.StockItems
Imports Sage.Accounting.SystemManager
Imports Sage.Common.Data
Imports BarcodeAdmin_Sage200.ClassSystemSettings.SystemSettings
Imports BarcodeAdmin_Sage200.ClassSystemSettings.General
Imports BarcodeAdmin_Sage200.ClassSystemSettings.Objects
Imports BarcodeAdmin_Sage200.Settings

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBoxTaskCurrency As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The two percentage boxes use BLNumericBox as well, while the currency code list beside them
    ''' is a plain TextBox. Only the percentages get the numeric control's handling.
    ''' </summary>
    Friend WithEvents txtTaskCurrencyAddPercent As BLControls_2005.BLNumericBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents txtTaskCurrencyVariationPercent As BLControls_2005.BLNumericBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtTaskCurrenctCodes As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents txtTaskExportFiletype As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents optTaskOutputfilenameAppendDatetime As System.Windows.Forms.CheckBox
    Friend WithEvents txtTaskOutputFilename As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintQueueReTry As System.Windows.Forms.Button
    Friend WithEvents btnPrintQueueDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' The grid has the same thread rule as the progress bar. Refreshing it from a worker thread
    ''' without marshalling raises a cross-thread exception when debugging and gives unpredictable
    ''' results otherwise.
    ''' </summary>
    Friend WithEvents gridPrintQueue As System.Windows.Forms.DataGridView
    Friend WithEvents btnPrintQueueRefresh As System.Windows.Forms.Button
    Friend WithEvents btnPrintQueueRestartService As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms controls belong to the thread that created them. Progress from any background
    ''' work must be marshalled with Invoke or BeginInvoke before it touches this bar or the label
    ''' below.
    ''' </summary>
    Friend WithEvents ProgressBarRestartService As System.Windows.Forms.ProgressBar
    Friend WithEvents lblRestartProgress As System.Windows.Forms.Label
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents lblOneWayExpiryDate As System.Windows.Forms.Label
    Friend WithEvents btnOneWaySerialSave As System.Windows.Forms.Button
    Friend WithEvents txtOneWaySerial As System.Windows.Forms.TextBox
    Friend WithEvents ComboGDN_InvoiceWrite As System.Windows.Forms.ComboBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents opt_AlwaysHoldDespatchOnSOPsave As System.Windows.Forms.CheckBox
    Friend WithEvents Combo_Pallet_Label As System.Windows.Forms.ComboBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both default-priority boxes are numeric controls. The checkbox that follows them sits beside
    ''' these values and should be read together with them when priorities are handled.
    ''' </summary>
    Friend WithEvents txtNewLocations_DefaultPutAwayPriority As BLControls_2005.BLNumericBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents txtNewLocations_DefaultPickingPriority As BLControls_2005.BLNumericBox
    Friend WithEvents optStockMovementPermitZeroPriority As System.Windows.Forms.CheckBox
    Friend WithEvents ComboSOPItemQtyInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents ComboPOPItemQtyInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents optPromptGRN As System.Windows.Forms.CheckBox
    Friend WithEvents txtOrderRouteWarehouse As System.Windows.Forms.TextBox
    Friend WithEvents Label125 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these private instance fields. They are not initialised here, so
    ''' any use before assignment throws a NullReferenceException.
    ''' </summary>
    Dim ClassSupport As ClassSupport
    Dim ClassSQL As ClassSQL

#Region "Variables"
    ''' <summary>
    ''' Managed printing service name
    ''' </summary>
    Dim _PrintingServiceName As String
    ''' <summary>
    ''' These are plain fields without WithEvents, so no Handles clause can bind to these menus and
    ''' handlers must be attached with AddHandler. Being Public, other code can replace them, and
    ''' both stay Nothing until something assigns them.
    ''' </summary>
    Public ContextMenu_ListOrderRoutes As ContextMenu
    Public ContextMenu_ListTaskScheduler As ContextMenu
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' Public and never set in this class, so it starts as False and any code holding the form can
    ''' change it. Nothing here resets it, so whatever sets it to True must also set it back.
    ''' </summary>
    Public IsLoading As Boolean
#End Region

    ''' <summary>
    ''' Core Server replies, shown as frmMain.TCPResponse shows the RESTARTSERVICE reply.
    ''' </summary>
    Public Sub LogoffTC2_Complete(ByVal inReply As Object)
        ShowReplyResponse(inReply, "Log Off TC2")
    End Sub

    Public Sub LockOrder_Complete(ByVal inReply As Object)
        ShowReplyResponse(inReply, "Lock Order")
    End Sub

    Private Sub ShowReplyResponse(ByVal inReply As Object, ByVal inCaption As String)
        If IsNothing(inReply) Then Exit Sub
        Try
            Dim doc As New Xml.XmlDocument
            doc.LoadXml(inReply)
            MessageBox.Show(doc.FirstChild.Attributes("response").Value, inCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
        Catch ex As Exception
        End Try
    End Sub

End Class
