Namespace Inventory
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    Friend WithEvents POCleranceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApprovePOToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRNEncloserToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishedGoodsItemToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishGoodsManufactureToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentOpeningToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishGoodsInwardEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipmentMasterCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DispatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DispatchMachineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhysicalDispatchMachineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScrapMaterialReturnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IssueReturnReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GatePassReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PhysicalDispatchReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FINISHGOODSINWARDREPORTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BudgetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaymentReceipToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BankReconciliationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ChipsDiscToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoggedDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents YearEnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripItemStSumm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockWiseItemReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ITEMDETAILREPORTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
