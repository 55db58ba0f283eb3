Namespace Inventory
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the MDI Form Designer
    'It can be modified using the MDI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIParent1))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubGroupToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApproveAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ItemToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItemRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApproveItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApproveItemRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmpoyeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.TaxToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneralToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.FinishedGoodsItemToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentMasterCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TermAndCondition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManufacturingMachineToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompanyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndentToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApproveIndentToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.InquiryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseOrderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApprovePOToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.POCleranceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.POChangePartyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MaterialInwardNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntimationToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectionClearanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRNToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRNEncloserToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.IssueToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IssueReturnToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.GetPassReturnToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.PaymentReceiptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.MonthEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ScrapMaterialReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BudgetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChipsDiscToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewWorkOrderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkOrderClearenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthlyTargetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.GeneralPurchaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaymentReceipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BankReconciliationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JournalVovcharToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseSaleStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkOrderReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.AccountLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrialBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrdMfgPLAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalanceSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ItemStockReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentStockReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BillToBillReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VatReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LedgerListReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentOpeningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinishGoodsOpeningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinishGoodsManufactureToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinishGoodsInwardEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PartsEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DispatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DispatchMachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhysicalDispatchMachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MINRepotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ICReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRNReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.IssueReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IssueReturnReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.GatePassReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItemReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripItemStSumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockWiseItemReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ITEMDETAILREPORTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripRowMaterialStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItemPreferedPartyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinimumItemStockReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ABCAnalysisReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MisMatchReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChipsDiscountReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FINISHGOODSINWARDREPORTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PhysicalDispatchReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentStockReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentScrapReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EquipmentRawMaterialRequirementReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MEINPROCESSREPORTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinishGoodsItemStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InProcessEquipmentReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InProcessEquipmentFinishGoodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaymentReceiptReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransactionLogReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkOrderReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoggedDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DataImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BillToBillOpening = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReferenceSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YearEnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SMSDetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockCalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Utility = New System.Windows.Forms.ToolStripMenuItem()
        Me.Master = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GeneralToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EmployeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManufacturingMachineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompanyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Transaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApproveIndentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InquiryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaterialInwardNoteMINToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntimationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IssueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IssueReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetPassReturnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report = New System.Windows.Forms.ToolStripMenuItem()
        Me.User = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MasterToolStripMenuItem, Me.TransactionToolStripMenuItem, Me.AccountReportToolStripMenuItem, Me.AccountReportsToolStripMenuItem, Me.ProductionToolStripMenuItem, Me.DispatchToolStripMenuItem, Me.ReportsToolStripMenuItem, Me.UserToolStripMenuItem, Me.UtilityToolStripMenuItem, Me.LogOffToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.Utility
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(749, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'MasterToolStripMenuItem
        '
        Me.MasterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupToolStripMenuItem1, Me.SubGroupToolStripMenuItem1, Me.AccountToolStripMenuItem, Me.ApproveAccountToolStripMenuItem, Me.ToolStripSeparator7, Me.ItemToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ItemRateToolStripMenuItem, Me.ApproveItemToolStripMenuItem, Me.ApproveItemRateToolStripMenuItem, Me.ToolStripSeparator8, Me.EmpoyeeToolStripMenuItem, Me.ToolStripSeparator9, Me.TaxToolStripMenuItem1, Me.GeneralToolStripMenuItem1, Me.ToolStripMenuItem8, Me.ToolStripSeparator10, Me.FinishedGoodsItemToolStripMenuItem9, Me.EquipmentMasterCalculationToolStripMenuItem, Me.ToolStripMenuItem3, Me.TermAndCondition, Me.ManufacturingMachineToolStripMenuItem1, Me.ToolStripSeparator24, Me.ToolStripMenuItem1, Me.ToolStripSeparator12, Me.CompanyToolStripMenuItem1, Me.ToolStripSeparator13, Me.ExitToolStripMenuItem1})
        Me.MasterToolStripMenuItem.Name = "MasterToolStripMenuItem"
        Me.MasterToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.MasterToolStripMenuItem.Text = "&Master"
        '
        'GroupToolStripMenuItem1
        '
        Me.GroupToolStripMenuItem1.Name = "GroupToolStripMenuItem1"
        Me.GroupToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.GroupToolStripMenuItem1.Tag = "101"
        Me.GroupToolStripMenuItem1.Text = "&Group"
        '
        'SubGroupToolStripMenuItem1
        '
        Me.SubGroupToolStripMenuItem1.Name = "SubGroupToolStripMenuItem1"
        Me.SubGroupToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.SubGroupToolStripMenuItem1.Tag = "102"
        Me.SubGroupToolStripMenuItem1.Text = "&Sub Group"
        '
        'AccountToolStripMenuItem
        '
        Me.AccountToolStripMenuItem.Name = "AccountToolStripMenuItem"
        Me.AccountToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AccountToolStripMenuItem.Tag = "103"
        Me.AccountToolStripMenuItem.Text = "&Account"
        '
        'ApproveAccountToolStripMenuItem
        '
        Me.ApproveAccountToolStripMenuItem.Name = "ApproveAccountToolStripMenuItem"
        Me.ApproveAccountToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ApproveAccountToolStripMenuItem.Tag = "115"
        Me.ApproveAccountToolStripMenuItem.Text = "Approve Account"
        Me.ApproveAccountToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(210, 6)
        '
        'ItemToolStripMenuItem1
        '
        Me.ItemToolStripMenuItem1.Name = "ItemToolStripMenuItem1"
        Me.ItemToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.ItemToolStripMenuItem1.Tag = "104"
        Me.ItemToolStripMenuItem1.Text = "&Item"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem5.Tag = "105"
        Me.ToolStripMenuItem5.Text = "Item &Opening"
        '
        'ItemRateToolStripMenuItem
        '
        Me.ItemRateToolStripMenuItem.Name = "ItemRateToolStripMenuItem"
        Me.ItemRateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ItemRateToolStripMenuItem.Tag = "117"
        Me.ItemRateToolStripMenuItem.Text = "Item Rate"
        '
        'ApproveItemToolStripMenuItem
        '
        Me.ApproveItemToolStripMenuItem.Name = "ApproveItemToolStripMenuItem"
        Me.ApproveItemToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ApproveItemToolStripMenuItem.Tag = "116"
        Me.ApproveItemToolStripMenuItem.Text = "Approve Item"
        Me.ApproveItemToolStripMenuItem.Visible = False
        '
        'ApproveItemRateToolStripMenuItem
        '
        Me.ApproveItemRateToolStripMenuItem.Name = "ApproveItemRateToolStripMenuItem"
        Me.ApproveItemRateToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ApproveItemRateToolStripMenuItem.Tag = "118"
        Me.ApproveItemRateToolStripMenuItem.Text = "Approve Item Rate"
        Me.ApproveItemRateToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(210, 6)
        '
        'EmpoyeeToolStripMenuItem
        '
        Me.EmpoyeeToolStripMenuItem.Name = "EmpoyeeToolStripMenuItem"
        Me.EmpoyeeToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EmpoyeeToolStripMenuItem.Tag = "106"
        Me.EmpoyeeToolStripMenuItem.Text = "&Employee"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(210, 6)
        '
        'TaxToolStripMenuItem1
        '
        Me.TaxToolStripMenuItem1.Name = "TaxToolStripMenuItem1"
        Me.TaxToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.TaxToolStripMenuItem1.Tag = "107"
        Me.TaxToolStripMenuItem1.Text = "&Tax"
        '
        'GeneralToolStripMenuItem1
        '
        Me.GeneralToolStripMenuItem1.Name = "GeneralToolStripMenuItem1"
        Me.GeneralToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.GeneralToolStripMenuItem1.Tag = "108"
        Me.GeneralToolStripMenuItem1.Text = "Ge&neral"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem8.Tag = "109"
        Me.ToolStripMenuItem8.Text = "P&roduct Group"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(210, 6)
        '
        'FinishedGoodsItemToolStripMenuItem9
        '
        Me.FinishedGoodsItemToolStripMenuItem9.Name = "FinishedGoodsItemToolStripMenuItem9"
        Me.FinishedGoodsItemToolStripMenuItem9.Size = New System.Drawing.Size(213, 22)
        Me.FinishedGoodsItemToolStripMenuItem9.Tag = "113"
        Me.FinishedGoodsItemToolStripMenuItem9.Text = "&Finished Goods Item"
        '
        'EquipmentMasterCalculationToolStripMenuItem
        '
        Me.EquipmentMasterCalculationToolStripMenuItem.Name = "EquipmentMasterCalculationToolStripMenuItem"
        Me.EquipmentMasterCalculationToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EquipmentMasterCalculationToolStripMenuItem.Tag = "114"
        Me.EquipmentMasterCalculationToolStripMenuItem.Text = "Equipment Master calculation"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem3.Tag = "110"
        Me.ToolStripMenuItem3.Text = "&Manuf. Equipment"
        '
        'TermAndCondition
        '
        Me.TermAndCondition.Name = "TermAndCondition"
        Me.TermAndCondition.Size = New System.Drawing.Size(213, 22)
        Me.TermAndCondition.Text = "Term  And Condition"
        '
        'ManufacturingMachineToolStripMenuItem1
        '
        Me.ManufacturingMachineToolStripMenuItem1.Name = "ManufacturingMachineToolStripMenuItem1"
        Me.ManufacturingMachineToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.ManufacturingMachineToolStripMenuItem1.Tag = "111"
        Me.ManufacturingMachineToolStripMenuItem1.Text = "&Manuf. Machine"
        Me.ManufacturingMachineToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(210, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripMenuItem1.Text = "&Properties"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(210, 6)
        '
        'CompanyToolStripMenuItem1
        '
        Me.CompanyToolStripMenuItem1.Name = "CompanyToolStripMenuItem1"
        Me.CompanyToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.CompanyToolStripMenuItem1.Tag = "112"
        Me.CompanyToolStripMenuItem1.Text = "&Company"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(210, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(213, 22)
        Me.ExitToolStripMenuItem1.Text = "E&xit"
        '
        'TransactionToolStripMenuItem
        '
        Me.TransactionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndentToolStripMenuItem1, Me.ApproveIndentToolStripMenuItem1, Me.ToolStripSeparator14, Me.InquiryToolStripMenuItem1, Me.PurchaseOrderToolStripMenuItem1, Me.ApprovePOToolStripMenuItem9, Me.POCleranceToolStripMenuItem, Me.POChangePartyToolStripMenuItem, Me.ToolStripSeparator15, Me.MaterialInwardNoteToolStripMenuItem, Me.IntimationToolStripMenuItem1, Me.InspectionClearanceToolStripMenuItem, Me.GRNToolStripMenuItem1, Me.GRNEncloserToolStripMenuItem1, Me.ToolStripSeparator17, Me.IssueToolStripMenuItem1, Me.IssueReturnToolStripMenuItem1, Me.ToolStripSeparator18, Me.GetPassReturnToolStripMenuItem1, Me.ToolStripMenuItem9, Me.ToolStripSeparator28, Me.PaymentReceiptToolStripMenuItem, Me.ToolStripSeparator23, Me.MonthEndToolStripMenuItem, Me.ToolStripSeparator25, Me.ScrapMaterialReturnToolStripMenuItem, Me.BudgetToolStripMenuItem, Me.ChipsDiscToolStripMenuItem, Me.NewWorkOrderToolStripMenuItem1, Me.WorkOrderClearenceToolStripMenuItem})
        Me.TransactionToolStripMenuItem.Name = "TransactionToolStripMenuItem"
        Me.TransactionToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.TransactionToolStripMenuItem.Text = "&Transaction"
        '
        'IndentToolStripMenuItem1
        '
        Me.IndentToolStripMenuItem1.Name = "IndentToolStripMenuItem1"
        Me.IndentToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.IndentToolStripMenuItem1.Tag = "201"
        Me.IndentToolStripMenuItem1.Text = "&Indent"
        '
        'ApproveIndentToolStripMenuItem1
        '
        Me.ApproveIndentToolStripMenuItem1.Name = "ApproveIndentToolStripMenuItem1"
        Me.ApproveIndentToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.ApproveIndentToolStripMenuItem1.Tag = "202"
        Me.ApproveIndentToolStripMenuItem1.Text = "&Approve Indent"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(202, 6)
        Me.ToolStripSeparator14.Visible = False
        '
        'InquiryToolStripMenuItem1
        '
        Me.InquiryToolStripMenuItem1.Name = "InquiryToolStripMenuItem1"
        Me.InquiryToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.InquiryToolStripMenuItem1.Tag = "203"
        Me.InquiryToolStripMenuItem1.Text = "I&nquiry"
        Me.InquiryToolStripMenuItem1.Visible = False
        '
        'PurchaseOrderToolStripMenuItem1
        '
        Me.PurchaseOrderToolStripMenuItem1.Name = "PurchaseOrderToolStripMenuItem1"
        Me.PurchaseOrderToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.PurchaseOrderToolStripMenuItem1.Tag = "204"
        Me.PurchaseOrderToolStripMenuItem1.Text = "&Purchase Order"
        '
        'ApprovePOToolStripMenuItem9
        '
        Me.ApprovePOToolStripMenuItem9.Name = "ApprovePOToolStripMenuItem9"
        Me.ApprovePOToolStripMenuItem9.Size = New System.Drawing.Size(205, 22)
        Me.ApprovePOToolStripMenuItem9.Tag = "216"
        Me.ApprovePOToolStripMenuItem9.Text = "Approve Purchase &Order"
        '
        'POCleranceToolStripMenuItem
        '
        Me.POCleranceToolStripMenuItem.Name = "POCleranceToolStripMenuItem"
        Me.POCleranceToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.POCleranceToolStripMenuItem.Tag = "215"
        Me.POCleranceToolStripMenuItem.Text = "Purchase Order &Clearance"
        '
        'POChangePartyToolStripMenuItem
        '
        Me.POChangePartyToolStripMenuItem.Name = "POChangePartyToolStripMenuItem"
        Me.POChangePartyToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.POChangePartyToolStripMenuItem.Tag = "119"
        Me.POChangePartyToolStripMenuItem.Text = "P.O.Change Party"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(202, 6)
        '
        'MaterialInwardNoteToolStripMenuItem
        '
        Me.MaterialInwardNoteToolStripMenuItem.Name = "MaterialInwardNoteToolStripMenuItem"
        Me.MaterialInwardNoteToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.MaterialInwardNoteToolStripMenuItem.Tag = "205"
        Me.MaterialInwardNoteToolStripMenuItem.Text = "&Material Inward Note (MIN)"
        '
        'IntimationToolStripMenuItem1
        '
        Me.IntimationToolStripMenuItem1.Name = "IntimationToolStripMenuItem1"
        Me.IntimationToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.IntimationToolStripMenuItem1.Tag = "206"
        Me.IntimationToolStripMenuItem1.Text = "In&timation"
        '
        'InspectionClearanceToolStripMenuItem
        '
        Me.InspectionClearanceToolStripMenuItem.Name = "InspectionClearanceToolStripMenuItem"
        Me.InspectionClearanceToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.InspectionClearanceToolStripMenuItem.Tag = "207"
        Me.InspectionClearanceToolStripMenuItem.Text = "In&spection Clearance"
        '
        'GRNToolStripMenuItem1
        '
        Me.GRNToolStripMenuItem1.Name = "GRNToolStripMenuItem1"
        Me.GRNToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.GRNToolStripMenuItem1.Tag = "208"
        Me.GRNToolStripMenuItem1.Text = "&Goods Receive Note (GRN)"
        '
        'GRNEncloserToolStripMenuItem1
        '
        Me.GRNEncloserToolStripMenuItem1.Name = "GRNEncloserToolStripMenuItem1"
        Me.GRNEncloserToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.GRNEncloserToolStripMenuItem1.Tag = "217"
        Me.GRNEncloserToolStripMenuItem1.Text = "GRN Encloser"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(202, 6)
        '
        'IssueToolStripMenuItem1
        '
        Me.IssueToolStripMenuItem1.Name = "IssueToolStripMenuItem1"
        Me.IssueToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.IssueToolStripMenuItem1.Tag = "209"
        Me.IssueToolStripMenuItem1.Text = "Iss&ue"
        '
        'IssueReturnToolStripMenuItem1
        '
        Me.IssueReturnToolStripMenuItem1.Name = "IssueReturnToolStripMenuItem1"
        Me.IssueReturnToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.IssueReturnToolStripMenuItem1.Tag = "210"
        Me.IssueReturnToolStripMenuItem1.Text = "Issue &Return"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(202, 6)
        '
        'GetPassReturnToolStripMenuItem1
        '
        Me.GetPassReturnToolStripMenuItem1.Name = "GetPassReturnToolStripMenuItem1"
        Me.GetPassReturnToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.GetPassReturnToolStripMenuItem1.Tag = "211"
        Me.GetPassReturnToolStripMenuItem1.Text = "Gate Pass &Entry"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(205, 22)
        Me.ToolStripMenuItem9.Tag = "223"
        Me.ToolStripMenuItem9.Text = "Gate Pass Clearance"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(202, 6)
        '
        'PaymentReceiptToolStripMenuItem
        '
        Me.PaymentReceiptToolStripMenuItem.Name = "PaymentReceiptToolStripMenuItem"
        Me.PaymentReceiptToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PaymentReceiptToolStripMenuItem.Tag = "212"
        Me.PaymentReceiptToolStripMenuItem.Text = "Payment/Receipt"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(202, 6)
        '
        'MonthEndToolStripMenuItem
        '
        Me.MonthEndToolStripMenuItem.Name = "MonthEndToolStripMenuItem"
        Me.MonthEndToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.MonthEndToolStripMenuItem.Tag = "214"
        Me.MonthEndToolStripMenuItem.Text = "Mont&h End"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(202, 6)
        '
        'ScrapMaterialReturnToolStripMenuItem
        '
        Me.ScrapMaterialReturnToolStripMenuItem.Name = "ScrapMaterialReturnToolStripMenuItem"
        Me.ScrapMaterialReturnToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ScrapMaterialReturnToolStripMenuItem.Tag = "218"
        Me.ScrapMaterialReturnToolStripMenuItem.Text = "Scrap Material Return"
        '
        'BudgetToolStripMenuItem
        '
        Me.BudgetToolStripMenuItem.Name = "BudgetToolStripMenuItem"
        Me.BudgetToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.BudgetToolStripMenuItem.Tag = "219"
        Me.BudgetToolStripMenuItem.Text = "Budget"
        '
        'ChipsDiscToolStripMenuItem
        '
        Me.ChipsDiscToolStripMenuItem.Name = "ChipsDiscToolStripMenuItem"
        Me.ChipsDiscToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ChipsDiscToolStripMenuItem.Tag = "220"
        Me.ChipsDiscToolStripMenuItem.Text = "Chips Discount"
        '
        'NewWorkOrderToolStripMenuItem1
        '
        Me.NewWorkOrderToolStripMenuItem1.Name = "NewWorkOrderToolStripMenuItem1"
        Me.NewWorkOrderToolStripMenuItem1.Size = New System.Drawing.Size(205, 22)
        Me.NewWorkOrderToolStripMenuItem1.Tag = "221"
        Me.NewWorkOrderToolStripMenuItem1.Text = "Work Order"
        '
        'WorkOrderClearenceToolStripMenuItem
        '
        Me.WorkOrderClearenceToolStripMenuItem.Name = "WorkOrderClearenceToolStripMenuItem"
        Me.WorkOrderClearenceToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.WorkOrderClearenceToolStripMenuItem.Tag = "222"
        Me.WorkOrderClearenceToolStripMenuItem.Text = "Work order Clearence"
        '
        'AccountReportToolStripMenuItem
        '
        Me.AccountReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WorkOrderToolStripMenuItem, Me.MonthlyTargetToolStripMenuItem, Me.SaleEntryToolStripMenuItem, Me.PurchaseEntryToolStripMenuItem, Me.ToolStripSeparator29, Me.GeneralPurchaseToolStripMenuItem, Me.PaymentReceipToolStripMenuItem, Me.BankReconciliationToolStripMenuItem, Me.JournalVovcharToolStripMenuItem, Me.PurchaseSaleStatusToolStripMenuItem, Me.TenderToolStripMenuItem})
        Me.AccountReportToolStripMenuItem.Name = "AccountReportToolStripMenuItem"
        Me.AccountReportToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.AccountReportToolStripMenuItem.Text = "Accounts"
        '
        'WorkOrderToolStripMenuItem
        '
        Me.WorkOrderToolStripMenuItem.Name = "WorkOrderToolStripMenuItem"
        Me.WorkOrderToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.WorkOrderToolStripMenuItem.Tag = "713"
        Me.WorkOrderToolStripMenuItem.Text = "Work Order"
        '
        'MonthlyTargetToolStripMenuItem
        '
        Me.MonthlyTargetToolStripMenuItem.Name = "MonthlyTargetToolStripMenuItem"
        Me.MonthlyTargetToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.MonthlyTargetToolStripMenuItem.Tag = "714"
        Me.MonthlyTargetToolStripMenuItem.Text = "Monthly Target"
        '
        'SaleEntryToolStripMenuItem
        '
        Me.SaleEntryToolStripMenuItem.Name = "SaleEntryToolStripMenuItem"
        Me.SaleEntryToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.SaleEntryToolStripMenuItem.Tag = "702"
        Me.SaleEntryToolStripMenuItem.Text = "Sa&le Entry"
        '
        'PurchaseEntryToolStripMenuItem
        '
        Me.PurchaseEntryToolStripMenuItem.Name = "PurchaseEntryToolStripMenuItem"
        Me.PurchaseEntryToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PurchaseEntryToolStripMenuItem.Tag = "701"
        Me.PurchaseEntryToolStripMenuItem.Text = "Purchase Entry"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(190, 6)
        '
        'GeneralPurchaseToolStripMenuItem
        '
        Me.GeneralPurchaseToolStripMenuItem.Name = "GeneralPurchaseToolStripMenuItem"
        Me.GeneralPurchaseToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.GeneralPurchaseToolStripMenuItem.Tag = "711"
        Me.GeneralPurchaseToolStripMenuItem.Text = "General Purachase Entry"
        '
        'PaymentReceipToolStripMenuItem
        '
        Me.PaymentReceipToolStripMenuItem.Name = "PaymentReceipToolStripMenuItem"
        Me.PaymentReceipToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PaymentReceipToolStripMenuItem.Tag = "703"
        Me.PaymentReceipToolStripMenuItem.Text = "Pa&yment/Reciept"
        '
        'BankReconciliationToolStripMenuItem
        '
        Me.BankReconciliationToolStripMenuItem.Name = "BankReconciliationToolStripMenuItem"
        Me.BankReconciliationToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.BankReconciliationToolStripMenuItem.Tag = "715"
        Me.BankReconciliationToolStripMenuItem.Text = "Bank Reconciliation"
        '
        'JournalVovcharToolStripMenuItem
        '
        Me.JournalVovcharToolStripMenuItem.Name = "JournalVovcharToolStripMenuItem"
        Me.JournalVovcharToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.JournalVovcharToolStripMenuItem.Tag = "712"
        Me.JournalVovcharToolStripMenuItem.Text = "Journal Vouchar"
        '
        'PurchaseSaleStatusToolStripMenuItem
        '
        Me.PurchaseSaleStatusToolStripMenuItem.Name = "PurchaseSaleStatusToolStripMenuItem"
        Me.PurchaseSaleStatusToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PurchaseSaleStatusToolStripMenuItem.Tag = "721"
        Me.PurchaseSaleStatusToolStripMenuItem.Text = "Purchase Sale Status"
        '
        'TenderToolStripMenuItem
        '
        Me.TenderToolStripMenuItem.Name = "TenderToolStripMenuItem"
        Me.TenderToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.TenderToolStripMenuItem.Text = "Tender"
        '
        'AccountReportsToolStripMenuItem
        '
        Me.AccountReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WorkOrderReportToolStripMenuItem, Me.SaleReportToolStripMenuItem, Me.PurchaseReportToolStripMenuItem, Me.ToolStripSeparator26, Me.AccountLedgerToolStripMenuItem, Me.TrialBalanceToolStripMenuItem, Me.TrdMfgPLAccountToolStripMenuItem, Me.BalanceSheetToolStripMenuItem, Me.ToolStripSeparator20, Me.ItemStockReportToolStripMenuItem, Me.EquipmentStockReportToolStripMenuItem1, Me.BillToBillReportToolStripMenuItem, Me.VatReportToolStripMenuItem, Me.LedgerListReportToolStripMenuItem})
        Me.AccountReportsToolStripMenuItem.Name = "AccountReportsToolStripMenuItem"
        Me.AccountReportsToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.AccountReportsToolStripMenuItem.Text = "Reports"
        '
        'WorkOrderReportToolStripMenuItem
        '
        Me.WorkOrderReportToolStripMenuItem.Name = "WorkOrderReportToolStripMenuItem"
        Me.WorkOrderReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.WorkOrderReportToolStripMenuItem.Text = "Work Order Report"
        '
        'SaleReportToolStripMenuItem
        '
        Me.SaleReportToolStripMenuItem.Name = "SaleReportToolStripMenuItem"
        Me.SaleReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.SaleReportToolStripMenuItem.Text = "Sale Report"
        '
        'PurchaseReportToolStripMenuItem
        '
        Me.PurchaseReportToolStripMenuItem.Name = "PurchaseReportToolStripMenuItem"
        Me.PurchaseReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.PurchaseReportToolStripMenuItem.Tag = "704"
        Me.PurchaseReportToolStripMenuItem.Text = "Purchase Report"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(186, 6)
        '
        'AccountLedgerToolStripMenuItem
        '
        Me.AccountLedgerToolStripMenuItem.Name = "AccountLedgerToolStripMenuItem"
        Me.AccountLedgerToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.AccountLedgerToolStripMenuItem.Tag = "411"
        Me.AccountLedgerToolStripMenuItem.Text = "Account Ledger"
        '
        'TrialBalanceToolStripMenuItem
        '
        Me.TrialBalanceToolStripMenuItem.Name = "TrialBalanceToolStripMenuItem"
        Me.TrialBalanceToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TrialBalanceToolStripMenuItem.Tag = "706"
        Me.TrialBalanceToolStripMenuItem.Text = "Final Report"
        '
        'TrdMfgPLAccountToolStripMenuItem
        '
        Me.TrdMfgPLAccountToolStripMenuItem.Name = "TrdMfgPLAccountToolStripMenuItem"
        Me.TrdMfgPLAccountToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.TrdMfgPLAccountToolStripMenuItem.Tag = "707"
        Me.TrdMfgPLAccountToolStripMenuItem.Text = "Trd/Mfg, P && L Account "
        Me.TrdMfgPLAccountToolStripMenuItem.Visible = False
        '
        'BalanceSheetToolStripMenuItem
        '
        Me.BalanceSheetToolStripMenuItem.Name = "BalanceSheetToolStripMenuItem"
        Me.BalanceSheetToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.BalanceSheetToolStripMenuItem.Tag = "708"
        Me.BalanceSheetToolStripMenuItem.Text = "Balance Sheet"
        Me.BalanceSheetToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(186, 6)
        '
        'ItemStockReportToolStripMenuItem
        '
        Me.ItemStockReportToolStripMenuItem.Name = "ItemStockReportToolStripMenuItem"
        Me.ItemStockReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ItemStockReportToolStripMenuItem.Text = "Item Stock Report"
        '
        'EquipmentStockReportToolStripMenuItem1
        '
        Me.EquipmentStockReportToolStripMenuItem1.Name = "EquipmentStockReportToolStripMenuItem1"
        Me.EquipmentStockReportToolStripMenuItem1.Size = New System.Drawing.Size(189, 22)
        Me.EquipmentStockReportToolStripMenuItem1.Text = "Equipment Stock Report"
        '
        'BillToBillReportToolStripMenuItem
        '
        Me.BillToBillReportToolStripMenuItem.Name = "BillToBillReportToolStripMenuItem"
        Me.BillToBillReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.BillToBillReportToolStripMenuItem.Tag = "720"
        Me.BillToBillReportToolStripMenuItem.Text = "Bill To Bill Report"
        '
        'VatReportToolStripMenuItem
        '
        Me.VatReportToolStripMenuItem.Name = "VatReportToolStripMenuItem"
        Me.VatReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.VatReportToolStripMenuItem.Text = "Vat Report"
        '
        'LedgerListReportToolStripMenuItem
        '
        Me.LedgerListReportToolStripMenuItem.Name = "LedgerListReportToolStripMenuItem"
        Me.LedgerListReportToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LedgerListReportToolStripMenuItem.Text = "Ledger List Report"
        '
        'ProductionToolStripMenuItem
        '
        Me.ProductionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EquipmentOpeningToolStripMenuItem, Me.FinishGoodsOpeningToolStripMenuItem, Me.FinishGoodsManufactureToolStripMenuItem9, Me.FinishGoodsInwardEntryToolStripMenuItem, Me.ToolStripMenuItem4, Me.MachineEntryToolStripMenuItem, Me.PartsEntryToolStripMenuItem})
        Me.ProductionToolStripMenuItem.Name = "ProductionToolStripMenuItem"
        Me.ProductionToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.ProductionToolStripMenuItem.Text = "&Production"
        '
        'EquipmentOpeningToolStripMenuItem
        '
        Me.EquipmentOpeningToolStripMenuItem.Name = "EquipmentOpeningToolStripMenuItem"
        Me.EquipmentOpeningToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.EquipmentOpeningToolStripMenuItem.Tag = "306"
        Me.EquipmentOpeningToolStripMenuItem.Text = "Equipment Opening"
        '
        'FinishGoodsOpeningToolStripMenuItem
        '
        Me.FinishGoodsOpeningToolStripMenuItem.Name = "FinishGoodsOpeningToolStripMenuItem"
        Me.FinishGoodsOpeningToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FinishGoodsOpeningToolStripMenuItem.Tag = "301"
        Me.FinishGoodsOpeningToolStripMenuItem.Text = "Finish Goods &Opening"
        Me.FinishGoodsOpeningToolStripMenuItem.Visible = False
        '
        'FinishGoodsManufactureToolStripMenuItem9
        '
        Me.FinishGoodsManufactureToolStripMenuItem9.Name = "FinishGoodsManufactureToolStripMenuItem9"
        Me.FinishGoodsManufactureToolStripMenuItem9.Size = New System.Drawing.Size(227, 22)
        Me.FinishGoodsManufactureToolStripMenuItem9.Tag = "305"
        Me.FinishGoodsManufactureToolStripMenuItem9.Text = "Finish &Goods Manufacture Entry"
        '
        'FinishGoodsInwardEntryToolStripMenuItem
        '
        Me.FinishGoodsInwardEntryToolStripMenuItem.Name = "FinishGoodsInwardEntryToolStripMenuItem"
        Me.FinishGoodsInwardEntryToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FinishGoodsInwardEntryToolStripMenuItem.Tag = "307"
        Me.FinishGoodsInwardEntryToolStripMenuItem.Text = "Finish Goods &Inward Entry"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem4.Tag = "302"
        Me.ToolStripMenuItem4.Text = "&Equipment Entry"
        '
        'MachineEntryToolStripMenuItem
        '
        Me.MachineEntryToolStripMenuItem.Name = "MachineEntryToolStripMenuItem"
        Me.MachineEntryToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MachineEntryToolStripMenuItem.Tag = "303"
        Me.MachineEntryToolStripMenuItem.Text = "&Machine Entry"
        Me.MachineEntryToolStripMenuItem.Visible = False
        '
        'PartsEntryToolStripMenuItem
        '
        Me.PartsEntryToolStripMenuItem.Name = "PartsEntryToolStripMenuItem"
        Me.PartsEntryToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PartsEntryToolStripMenuItem.Tag = "304"
        Me.PartsEntryToolStripMenuItem.Text = "&Parts Entry"
        '
        'DispatchToolStripMenuItem
        '
        Me.DispatchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DispatchMachineToolStripMenuItem, Me.PhysicalDispatchMachineToolStripMenuItem})
        Me.DispatchToolStripMenuItem.Name = "DispatchToolStripMenuItem"
        Me.DispatchToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.DispatchToolStripMenuItem.Text = "&Dispatch"
        '
        'DispatchMachineToolStripMenuItem
        '
        Me.DispatchMachineToolStripMenuItem.Name = "DispatchMachineToolStripMenuItem"
        Me.DispatchMachineToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.DispatchMachineToolStripMenuItem.Tag = "601"
        Me.DispatchMachineToolStripMenuItem.Text = "Dispatch Machine"
        '
        'PhysicalDispatchMachineToolStripMenuItem
        '
        Me.PhysicalDispatchMachineToolStripMenuItem.Name = "PhysicalDispatchMachineToolStripMenuItem"
        Me.PhysicalDispatchMachineToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.PhysicalDispatchMachineToolStripMenuItem.Tag = "602"
        Me.PhysicalDispatchMachineToolStripMenuItem.Text = "Physical Dispatch Machine"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripSeparator11, Me.MINRepotToolStripMenuItem, Me.ICReportToolStripMenuItem, Me.GRNReportToolStripMenuItem, Me.ToolStripSeparator16, Me.IssueReportToolStripMenuItem, Me.IssueReturnReportToolStripMenuItem, Me.ToolStripSeparator19, Me.GatePassReportToolStripMenuItem, Me.ItemReportsToolStripMenuItem, Me.FINISHGOODSINWARDREPORTToolStripMenuItem, Me.PhysicalDispatchReportToolStripMenuItem, Me.EquipmentReportsToolStripMenuItem, Me.PaymentReceiptReportToolStripMenuItem, Me.TransactionLogReportToolStripMenuItem, Me.WorkOrderReportToolStripMenuItem1, Me.MultiReportToolStripMenuItem})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.ReportsToolStripMenuItem.Text = "&Reports"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem6.Tag = "401"
        Me.ToolStripMenuItem6.Text = "&Indent Report"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem7.Tag = "402"
        Me.ToolStripMenuItem7.Text = "&PO Report"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(208, 6)
        '
        'MINRepotToolStripMenuItem
        '
        Me.MINRepotToolStripMenuItem.Name = "MINRepotToolStripMenuItem"
        Me.MINRepotToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.MINRepotToolStripMenuItem.Tag = "403"
        Me.MINRepotToolStripMenuItem.Text = "&MIN Report"
        '
        'ICReportToolStripMenuItem
        '
        Me.ICReportToolStripMenuItem.Name = "ICReportToolStripMenuItem"
        Me.ICReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ICReportToolStripMenuItem.Tag = "429"
        Me.ICReportToolStripMenuItem.Text = "Inspection Clearance Report"
        '
        'GRNReportToolStripMenuItem
        '
        Me.GRNReportToolStripMenuItem.Name = "GRNReportToolStripMenuItem"
        Me.GRNReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.GRNReportToolStripMenuItem.Tag = "404"
        Me.GRNReportToolStripMenuItem.Text = "&GRN Report"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(208, 6)
        '
        'IssueReportToolStripMenuItem
        '
        Me.IssueReportToolStripMenuItem.Name = "IssueReportToolStripMenuItem"
        Me.IssueReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.IssueReportToolStripMenuItem.Tag = "405"
        Me.IssueReportToolStripMenuItem.Text = "&Issue Report"
        '
        'IssueReturnReportToolStripMenuItem
        '
        Me.IssueReturnReportToolStripMenuItem.Name = "IssueReturnReportToolStripMenuItem"
        Me.IssueReturnReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.IssueReturnReportToolStripMenuItem.Tag = "421"
        Me.IssueReturnReportToolStripMenuItem.Text = "Issue Return Report"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(208, 6)
        '
        'GatePassReportToolStripMenuItem
        '
        Me.GatePassReportToolStripMenuItem.Name = "GatePassReportToolStripMenuItem"
        Me.GatePassReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.GatePassReportToolStripMenuItem.Tag = "422"
        Me.GatePassReportToolStripMenuItem.Text = "Gate Pass Report"
        '
        'ItemReportsToolStripMenuItem
        '
        Me.ItemReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripItemStSumm, Me.StockWiseItemReportToolStripMenuItem, Me.ITEMDETAILREPORTToolStripMenuItem, Me.ToolStripRowMaterialStat, Me.ItemPreferedPartyToolStripMenuItem, Me.MinimumItemStockReportToolStripMenuItem, Me.ABCAnalysisReportToolStripMenuItem, Me.MisMatchReportToolStripMenuItem, Me.ChipsDiscountReportToolStripMenuItem})
        Me.ItemReportsToolStripMenuItem.Name = "ItemReportsToolStripMenuItem"
        Me.ItemReportsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ItemReportsToolStripMenuItem.Text = "Item Reports"
        '
        'ToolStripItemStSumm
        '
        Me.ToolStripItemStSumm.Name = "ToolStripItemStSumm"
        Me.ToolStripItemStSumm.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripItemStSumm.Tag = "426"
        Me.ToolStripItemStSumm.Text = "Item Stock Summary"
        '
        'StockWiseItemReportToolStripMenuItem
        '
        Me.StockWiseItemReportToolStripMenuItem.Name = "StockWiseItemReportToolStripMenuItem"
        Me.StockWiseItemReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.StockWiseItemReportToolStripMenuItem.Tag = "407"
        Me.StockWiseItemReportToolStripMenuItem.Text = "I&tem Stock Report"
        '
        'ITEMDETAILREPORTToolStripMenuItem
        '
        Me.ITEMDETAILREPORTToolStripMenuItem.Name = "ITEMDETAILREPORTToolStripMenuItem"
        Me.ITEMDETAILREPORTToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ITEMDETAILREPORTToolStripMenuItem.Tag = "415"
        Me.ITEMDETAILREPORTToolStripMenuItem.Text = "Item Detail Report"
        '
        'ToolStripRowMaterialStat
        '
        Me.ToolStripRowMaterialStat.Name = "ToolStripRowMaterialStat"
        Me.ToolStripRowMaterialStat.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripRowMaterialStat.Tag = "412"
        Me.ToolStripRowMaterialStat.Text = "Raw Material Statement"
        '
        'ItemPreferedPartyToolStripMenuItem
        '
        Me.ItemPreferedPartyToolStripMenuItem.Name = "ItemPreferedPartyToolStripMenuItem"
        Me.ItemPreferedPartyToolStripMenuItem.ShowShortcutKeys = False
        Me.ItemPreferedPartyToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ItemPreferedPartyToolStripMenuItem.Tag = "427"
        Me.ItemPreferedPartyToolStripMenuItem.Text = "Item - Prefered Party Report "
        '
        'MinimumItemStockReportToolStripMenuItem
        '
        Me.MinimumItemStockReportToolStripMenuItem.Name = "MinimumItemStockReportToolStripMenuItem"
        Me.MinimumItemStockReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.MinimumItemStockReportToolStripMenuItem.Tag = "428"
        Me.MinimumItemStockReportToolStripMenuItem.Text = "Minimum Item Stock Report"
        '
        'ABCAnalysisReportToolStripMenuItem
        '
        Me.ABCAnalysisReportToolStripMenuItem.Name = "ABCAnalysisReportToolStripMenuItem"
        Me.ABCAnalysisReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ABCAnalysisReportToolStripMenuItem.Tag = "430"
        Me.ABCAnalysisReportToolStripMenuItem.Text = "ABC/FSN - Analysis Report"
        '
        'MisMatchReportToolStripMenuItem
        '
        Me.MisMatchReportToolStripMenuItem.Name = "MisMatchReportToolStripMenuItem"
        Me.MisMatchReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.MisMatchReportToolStripMenuItem.Text = "MisMatch Report"
        '
        'ChipsDiscountReportToolStripMenuItem
        '
        Me.ChipsDiscountReportToolStripMenuItem.Name = "ChipsDiscountReportToolStripMenuItem"
        Me.ChipsDiscountReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ChipsDiscountReportToolStripMenuItem.Text = "Chips Discount Report"
        '
        'FINISHGOODSINWARDREPORTToolStripMenuItem
        '
        Me.FINISHGOODSINWARDREPORTToolStripMenuItem.Name = "FINISHGOODSINWARDREPORTToolStripMenuItem"
        Me.FINISHGOODSINWARDREPORTToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.FINISHGOODSINWARDREPORTToolStripMenuItem.Tag = "425"
        Me.FINISHGOODSINWARDREPORTToolStripMenuItem.Text = "Production Report"
        '
        'PhysicalDispatchReportToolStripMenuItem
        '
        Me.PhysicalDispatchReportToolStripMenuItem.Name = "PhysicalDispatchReportToolStripMenuItem"
        Me.PhysicalDispatchReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.PhysicalDispatchReportToolStripMenuItem.Tag = "423"
        Me.PhysicalDispatchReportToolStripMenuItem.Text = "Physical Dispatch Report"
        '
        'EquipmentReportsToolStripMenuItem
        '
        Me.EquipmentReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManufacturingEquipmentIssueReportToolStripMenuItem, Me.EquipmentStockReportToolStripMenuItem, Me.EquipmentScrapReportToolStripMenuItem, Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem, Me.EquipmentRawMaterialRequirementReportToolStripMenuItem, Me.MEINPROCESSREPORTToolStripMenuItem, Me.FinishGoodsItemStockToolStripMenuItem, Me.InProcessEquipmentReportToolStripMenuItem, Me.InProcessEquipmentFinishGoodsToolStripMenuItem})
        Me.EquipmentReportsToolStripMenuItem.Name = "EquipmentReportsToolStripMenuItem"
        Me.EquipmentReportsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.EquipmentReportsToolStripMenuItem.Text = "Equipment Reports"
        '
        'ManufacturingEquipmentIssueReportToolStripMenuItem
        '
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem.Name = "ManufacturingEquipmentIssueReportToolStripMenuItem"
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem.Tag = "406"
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem.Text = "Manufacturing &Equipment Issue Report"
        Me.ManufacturingEquipmentIssueReportToolStripMenuItem.Visible = False
        '
        'EquipmentStockReportToolStripMenuItem
        '
        Me.EquipmentStockReportToolStripMenuItem.Name = "EquipmentStockReportToolStripMenuItem"
        Me.EquipmentStockReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.EquipmentStockReportToolStripMenuItem.Tag = "409"
        Me.EquipmentStockReportToolStripMenuItem.Text = "Equipment Stock Report"
        '
        'EquipmentScrapReportToolStripMenuItem
        '
        Me.EquipmentScrapReportToolStripMenuItem.Name = "EquipmentScrapReportToolStripMenuItem"
        Me.EquipmentScrapReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.EquipmentScrapReportToolStripMenuItem.Tag = "424"
        Me.EquipmentScrapReportToolStripMenuItem.Text = "Equipment Scrap Report"
        '
        'EquipmentFinishGoodsRawMaterialReportToolStripMenuItem
        '
        Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Name = "EquipmentFinishGoodsRawMaterialReportToolStripMenuItem"
        Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Tag = "418"
        Me.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem.Text = "Equipment Finish Goods Raw Material Report"
        '
        'EquipmentRawMaterialRequirementReportToolStripMenuItem
        '
        Me.EquipmentRawMaterialRequirementReportToolStripMenuItem.Name = "EquipmentRawMaterialRequirementReportToolStripMenuItem"
        Me.EquipmentRawMaterialRequirementReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.EquipmentRawMaterialRequirementReportToolStripMenuItem.Tag = "420"
        Me.EquipmentRawMaterialRequirementReportToolStripMenuItem.Text = "Equipment Raw Material Requirement Report"
        '
        'MEINPROCESSREPORTToolStripMenuItem
        '
        Me.MEINPROCESSREPORTToolStripMenuItem.Name = "MEINPROCESSREPORTToolStripMenuItem"
        Me.MEINPROCESSREPORTToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.MEINPROCESSREPORTToolStripMenuItem.Tag = "414"
        Me.MEINPROCESSREPORTToolStripMenuItem.Text = "Equipment Detail Rep&ort"
        '
        'FinishGoodsItemStockToolStripMenuItem
        '
        Me.FinishGoodsItemStockToolStripMenuItem.Name = "FinishGoodsItemStockToolStripMenuItem"
        Me.FinishGoodsItemStockToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.FinishGoodsItemStockToolStripMenuItem.Tag = "416"
        Me.FinishGoodsItemStockToolStripMenuItem.Text = "Godown Stock Report"
        '
        'InProcessEquipmentReportToolStripMenuItem
        '
        Me.InProcessEquipmentReportToolStripMenuItem.Name = "InProcessEquipmentReportToolStripMenuItem"
        Me.InProcessEquipmentReportToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.InProcessEquipmentReportToolStripMenuItem.Tag = "419"
        Me.InProcessEquipmentReportToolStripMenuItem.Text = "In Process Equipment Report"
        '
        'InProcessEquipmentFinishGoodsToolStripMenuItem
        '
        Me.InProcessEquipmentFinishGoodsToolStripMenuItem.Name = "InProcessEquipmentFinishGoodsToolStripMenuItem"
        Me.InProcessEquipmentFinishGoodsToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.InProcessEquipmentFinishGoodsToolStripMenuItem.Tag = "417"
        Me.InProcessEquipmentFinishGoodsToolStripMenuItem.Text = "Equipment Finish Goods Detail Report"
        '
        'PaymentReceiptReportToolStripMenuItem
        '
        Me.PaymentReceiptReportToolStripMenuItem.Name = "PaymentReceiptReportToolStripMenuItem"
        Me.PaymentReceiptReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.PaymentReceiptReportToolStripMenuItem.Tag = "411"
        Me.PaymentReceiptReportToolStripMenuItem.Text = "Payment &Receipt Report"
        '
        'TransactionLogReportToolStripMenuItem
        '
        Me.TransactionLogReportToolStripMenuItem.Name = "TransactionLogReportToolStripMenuItem"
        Me.TransactionLogReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.TransactionLogReportToolStripMenuItem.Tag = "410"
        Me.TransactionLogReportToolStripMenuItem.Text = "&Transaction Log Report"
        '
        'WorkOrderReportToolStripMenuItem1
        '
        Me.WorkOrderReportToolStripMenuItem1.Name = "WorkOrderReportToolStripMenuItem1"
        Me.WorkOrderReportToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.WorkOrderReportToolStripMenuItem1.Tag = "431"
        Me.WorkOrderReportToolStripMenuItem1.Text = "Work Order Report"
        '
        'MultiReportToolStripMenuItem
        '
        Me.MultiReportToolStripMenuItem.Name = "MultiReportToolStripMenuItem"
        Me.MultiReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.MultiReportToolStripMenuItem.Text = "Multi Report"
        '
        'UserToolStripMenuItem
        '
        Me.UserToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewUserToolStripMenuItem, Me.ChangePasswordToolStripMenuItem, Me.UserToolStripMenuItem1, Me.LoggedDetailsToolStripMenuItem})
        Me.UserToolStripMenuItem.Name = "UserToolStripMenuItem"
        Me.UserToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.UserToolStripMenuItem.Text = "&User"
        '
        'AddNewUserToolStripMenuItem
        '
        Me.AddNewUserToolStripMenuItem.Name = "AddNewUserToolStripMenuItem"
        Me.AddNewUserToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.AddNewUserToolStripMenuItem.Tag = "501"
        Me.AddNewUserToolStripMenuItem.Text = "&Add New User"
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ChangePasswordToolStripMenuItem.Tag = "502"
        Me.ChangePasswordToolStripMenuItem.Text = "&Change Password"
        '
        'UserToolStripMenuItem1
        '
        Me.UserToolStripMenuItem1.Name = "UserToolStripMenuItem1"
        Me.UserToolStripMenuItem1.Size = New System.Drawing.Size(160, 22)
        Me.UserToolStripMenuItem1.Text = "&User Rights"
        '
        'LoggedDetailsToolStripMenuItem
        '
        Me.LoggedDetailsToolStripMenuItem.Name = "LoggedDetailsToolStripMenuItem"
        Me.LoggedDetailsToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.LoggedDetailsToolStripMenuItem.Text = "Logged Details"
        '
        'UtilityToolStripMenuItem
        '
        Me.UtilityToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackUpToolStripMenuItem, Me.ToolStripSeparator21, Me.RestoreToolStripMenuItem, Me.ToolStripSeparator22, Me.DataImportToolStripMenuItem, Me.DataExportToolStripMenuItem, Me.ToolStripSeparator27, Me.CalculatorToolStripMenuItem, Me.BillToBillOpening, Me.ReferenceSearchToolStripMenuItem, Me.YearEnToolStripMenuItem, Me.SendSMSToolStripMenuItem, Me.SMSDetailToolStripMenuItem, Me.StockCalculationToolStripMenuItem})
        Me.UtilityToolStripMenuItem.Name = "UtilityToolStripMenuItem"
        Me.UtilityToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.UtilityToolStripMenuItem.Text = "U&tility"
        '
        'BackUpToolStripMenuItem
        '
        Me.BackUpToolStripMenuItem.Name = "BackUpToolStripMenuItem"
        Me.BackUpToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.BackUpToolStripMenuItem.Text = "Backup"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(157, 6)
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.RestoreToolStripMenuItem.Text = "Restore"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(157, 6)
        '
        'DataImportToolStripMenuItem
        '
        Me.DataImportToolStripMenuItem.Name = "DataImportToolStripMenuItem"
        Me.DataImportToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DataImportToolStripMenuItem.Tag = "511"
        Me.DataImportToolStripMenuItem.Text = "Data Import"
        '
        'DataExportToolStripMenuItem
        '
        Me.DataExportToolStripMenuItem.Name = "DataExportToolStripMenuItem"
        Me.DataExportToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.DataExportToolStripMenuItem.Tag = "512"
        Me.DataExportToolStripMenuItem.Text = "Data Export"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(157, 6)
        '
        'CalculatorToolStripMenuItem
        '
        Me.CalculatorToolStripMenuItem.Name = "CalculatorToolStripMenuItem"
        Me.CalculatorToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.CalculatorToolStripMenuItem.Text = "Calculator"
        '
        'BillToBillOpening
        '
        Me.BillToBillOpening.Name = "BillToBillOpening"
        Me.BillToBillOpening.Size = New System.Drawing.Size(160, 22)
        Me.BillToBillOpening.Tag = "514"
        Me.BillToBillOpening.Text = "Bill To Bill Opening"
        '
        'ReferenceSearchToolStripMenuItem
        '
        Me.ReferenceSearchToolStripMenuItem.Name = "ReferenceSearchToolStripMenuItem"
        Me.ReferenceSearchToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.ReferenceSearchToolStripMenuItem.Tag = "513"
        Me.ReferenceSearchToolStripMenuItem.Text = "Reference Search"
        '
        'YearEnToolStripMenuItem
        '
        Me.YearEnToolStripMenuItem.Name = "YearEnToolStripMenuItem"
        Me.YearEnToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.YearEnToolStripMenuItem.Text = "Year Ending"
        '
        'SendSMSToolStripMenuItem
        '
        Me.SendSMSToolStripMenuItem.Name = "SendSMSToolStripMenuItem"
        Me.SendSMSToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SendSMSToolStripMenuItem.Tag = "515"
        Me.SendSMSToolStripMenuItem.Text = "Send SMS"
        '
        'SMSDetailToolStripMenuItem
        '
        Me.SMSDetailToolStripMenuItem.Name = "SMSDetailToolStripMenuItem"
        Me.SMSDetailToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SMSDetailToolStripMenuItem.Tag = "516"
        Me.SMSDetailToolStripMenuItem.Text = "SMS Detail"
        '
        'StockCalculationToolStripMenuItem
        '
        Me.StockCalculationToolStripMenuItem.Name = "StockCalculationToolStripMenuItem"
        Me.StockCalculationToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.StockCalculationToolStripMenuItem.Tag = "517"
        Me.StockCalculationToolStripMenuItem.Text = "Stock Calculation"
        '
        'LogOffToolStripMenuItem
        '
        Me.LogOffToolStripMenuItem.Name = "LogOffToolStripMenuItem"
        Me.LogOffToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.LogOffToolStripMenuItem.Text = "Log &Off"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        '
        'Utility
        '
        Me.Utility.Name = "Utility"
        Me.Utility.Size = New System.Drawing.Size(44, 20)
        Me.Utility.Text = "&Utility"
        '
        'Master
        '
        Me.Master.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupToolStripMenuItem, Me.SubGroupToolStripMenuItem, Me.LedgerToolStripMenuItem, Me.ToolStripMenuItem2, Me.GeneralToolStripMenuItem, Me.ToolStripSeparator1, Me.TaxToolStripMenuItem, Me.ToolStripSeparator2, Me.ItemToolStripMenuItem, Me.ToolStripSeparator3, Me.EmployeeToolStripMenuItem, Me.ToolStripSeparator4, Me.ManufacturingMachineToolStripMenuItem, Me.ToolStripSeparator5, Me.CompanyToolStripMenuItem, Me.ToolStripSeparator6, Me.ExiToolStripMenuItem})
        Me.Master.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.Master.Name = "Master"
        Me.Master.Size = New System.Drawing.Size(51, 20)
        Me.Master.Text = "&Master"
        '
        'GroupToolStripMenuItem
        '
        Me.GroupToolStripMenuItem.Name = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GroupToolStripMenuItem.Text = "&Group"
        '
        'SubGroupToolStripMenuItem
        '
        Me.SubGroupToolStripMenuItem.Name = "SubGroupToolStripMenuItem"
        Me.SubGroupToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.SubGroupToolStripMenuItem.Text = "&Sub-Group"
        '
        'LedgerToolStripMenuItem
        '
        Me.LedgerToolStripMenuItem.Name = "LedgerToolStripMenuItem"
        Me.LedgerToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.LedgerToolStripMenuItem.Text = "&Ledger"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(182, 6)
        '
        'GeneralToolStripMenuItem
        '
        Me.GeneralToolStripMenuItem.Name = "GeneralToolStripMenuItem"
        Me.GeneralToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.GeneralToolStripMenuItem.Text = "Ge&neral"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(182, 6)
        '
        'TaxToolStripMenuItem
        '
        Me.TaxToolStripMenuItem.Name = "TaxToolStripMenuItem"
        Me.TaxToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.TaxToolStripMenuItem.Text = "&Tax"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(182, 6)
        '
        'ItemToolStripMenuItem
        '
        Me.ItemToolStripMenuItem.Name = "ItemToolStripMenuItem"
        Me.ItemToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ItemToolStripMenuItem.Text = "&Item"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(182, 6)
        '
        'EmployeeToolStripMenuItem
        '
        Me.EmployeeToolStripMenuItem.Name = "EmployeeToolStripMenuItem"
        Me.EmployeeToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.EmployeeToolStripMenuItem.Text = "&Employee"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(182, 6)
        '
        'ManufacturingMachineToolStripMenuItem
        '
        Me.ManufacturingMachineToolStripMenuItem.Name = "ManufacturingMachineToolStripMenuItem"
        Me.ManufacturingMachineToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ManufacturingMachineToolStripMenuItem.Text = "&Manufacturing Machine"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(182, 6)
        '
        'CompanyToolStripMenuItem
        '
        Me.CompanyToolStripMenuItem.Name = "CompanyToolStripMenuItem"
        Me.CompanyToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.CompanyToolStripMenuItem.Text = "&Company"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(182, 6)
        '
        'ExiToolStripMenuItem
        '
        Me.ExiToolStripMenuItem.Name = "ExiToolStripMenuItem"
        Me.ExiToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ExiToolStripMenuItem.Text = "&Exit"
        '
        'Transaction
        '
        Me.Transaction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndentToolStripMenuItem, Me.ApproveIndentToolStripMenuItem, Me.InquiryToolStripMenuItem, Me.PurchaseOrderToolStripMenuItem, Me.MaterialInwardNoteMINToolStripMenuItem, Me.IntimationToolStripMenuItem, Me.InspecToolStripMenuItem, Me.GRNToolStripMenuItem, Me.IssueToolStripMenuItem, Me.IssueReturnToolStripMenuItem, Me.GetPassReturnToolStripMenuItem})
        Me.Transaction.Name = "Transaction"
        Me.Transaction.Size = New System.Drawing.Size(75, 20)
        Me.Transaction.Text = "&Transaction"
        '
        'IndentToolStripMenuItem
        '
        Me.IndentToolStripMenuItem.Name = "IndentToolStripMenuItem"
        Me.IndentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.IndentToolStripMenuItem.Text = "Indent"
        '
        'ApproveIndentToolStripMenuItem
        '
        Me.ApproveIndentToolStripMenuItem.Name = "ApproveIndentToolStripMenuItem"
        Me.ApproveIndentToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ApproveIndentToolStripMenuItem.Text = "Approve Indent"
        '
        'InquiryToolStripMenuItem
        '
        Me.InquiryToolStripMenuItem.Name = "InquiryToolStripMenuItem"
        Me.InquiryToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.InquiryToolStripMenuItem.Text = "Inquiry"
        '
        'PurchaseOrderToolStripMenuItem
        '
        Me.PurchaseOrderToolStripMenuItem.Name = "PurchaseOrderToolStripMenuItem"
        Me.PurchaseOrderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.PurchaseOrderToolStripMenuItem.Text = "Purchase Order"
        '
        'MaterialInwardNoteMINToolStripMenuItem
        '
        Me.MaterialInwardNoteMINToolStripMenuItem.Name = "MaterialInwardNoteMINToolStripMenuItem"
        Me.MaterialInwardNoteMINToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.MaterialInwardNoteMINToolStripMenuItem.Text = "Material Inward Note (MIN)"
        '
        'IntimationToolStripMenuItem
        '
        Me.IntimationToolStripMenuItem.Name = "IntimationToolStripMenuItem"
        Me.IntimationToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.IntimationToolStripMenuItem.Text = "Intimation"
        '
        'InspecToolStripMenuItem
        '
        Me.InspecToolStripMenuItem.Name = "InspecToolStripMenuItem"
        Me.InspecToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.InspecToolStripMenuItem.Text = "Inspection Clearance"
        '
        'GRNToolStripMenuItem
        '
        Me.GRNToolStripMenuItem.Name = "GRNToolStripMenuItem"
        Me.GRNToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.GRNToolStripMenuItem.Text = "GRN"
        '
        'IssueToolStripMenuItem
        '
        Me.IssueToolStripMenuItem.Name = "IssueToolStripMenuItem"
        Me.IssueToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.IssueToolStripMenuItem.Text = "Issue"
        '
        'IssueReturnToolStripMenuItem
        '
        Me.IssueReturnToolStripMenuItem.Name = "IssueReturnToolStripMenuItem"
        Me.IssueReturnToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.IssueReturnToolStripMenuItem.Text = "Issue Return"
        '
        'GetPassReturnToolStripMenuItem
        '
        Me.GetPassReturnToolStripMenuItem.Name = "GetPassReturnToolStripMenuItem"
        Me.GetPassReturnToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.GetPassReturnToolStripMenuItem.Text = "Get Pass Return"
        '
        'Report
        '
        Me.Report.Name = "Report"
        Me.Report.Size = New System.Drawing.Size(56, 20)
        Me.Report.Text = "&Reports"
        '
        'User
        '
        Me.User.Name = "User"
        Me.User.Size = New System.Drawing.Size(41, 20)
        Me.User.Text = "&User"
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(749, 520)
        Me.Controls.Add(Me.MenuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.Text = "MDIParent1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
