' Declares the fields of a Windows Forms form: a group of menu items and a timer that other
' methods can handle through Handles clauses, and a set of form-level data-access and session
' fields. Because the fields live on the form instance, every method of the class reads and writes
' the same objects, so one method's command, reader or table is still there when the next method
' runs.
Imports System.Data.SqlClient
Namespace Inventory
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields start as Nothing. A Handles clause binds to whichever object is currently
    ''' assigned, so assigning a new menu item to a field moves its handlers to the new object.
    ''' Friend makes each field reachable from any code in the same assembly.
    ''' </summary>
    Friend WithEvents EquipmentReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentScrapReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentFinishGoodsRawMaterialReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentRawMaterialRequirementReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MEINPROCESSREPORTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InProcessEquipmentReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InProcessEquipmentFinishGoodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManufacturingEquipmentIssueReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripRowMaterialStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemPreferedPartyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimumItemStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReferenceSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishGoodsItemStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaymentReceiptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POChangePartyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApproveAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApproveItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApproveItemRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field and WorkOrderReportToolStripMenuItem1 are separate objects, so a handler must
    ''' name the exact field it means.
    ''' </summary>
    Friend WithEvents WorkOrderReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AccountLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrialBalanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrdMfgPLAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BalanceSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemStockReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This field is separate from EquipmentStockReportToolStripMenuItem above. A Handles clause on
    ''' one does not fire for clicks on the other.
    ''' </summary>
    Friend WithEvents EquipmentStockReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents JournalVovcharToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyTargetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ABCAnalysisReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeneralPurchaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillToBillReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VatReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MisMatchReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LedgerListReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillToBillOpening As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseSaleStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TermAndCondition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChipsDiscountReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread and only while Enabled is True. A Tick
    ''' handler can therefore touch controls directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents SendSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SMSDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWorkOrderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkOrderClearenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkOrderReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "DECLARATION'"
    ''' <summary>
    ''' This reader is shared across methods. A connection can hold only one open reader unless
    ''' multiple active result sets are enabled, so each use must close it before the shared command
    ''' runs another query on that connection.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' This command is created once with the form and reused. Each caller must set its connection
    ''' and text, and clear any parameters left from the previous call.
    ''' </summary>
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' The adapter, the data set and the table stay Nothing until a method assigns them. Reading
    ''' one before that raises a null reference error.
    ''' </summary>
    Dim da As SqlDataAdapter
    Dim ds As DataSet
    Dim dt As DataTable
    ''' <summary>
    ''' Holds a Module1.URR value that methods of this form can read once it is assigned.
    ''' </summary>
    Dim URights As Module1.URR
    ''' <summary>
    ''' Both integers start at 0 until assigned.
    ''' </summary>
    Dim appindoff As Integer
    Dim enggoff As Integer
    ''' <summary>
    ''' Both times hold the default Date value until assigned. A time difference worked out before
    ''' assignment is measured from that minimum value.
    ''' </summary>
    Dim IniTime As Date
    Dim LogInTime As Date

#End Region

End Class
End Namespace
