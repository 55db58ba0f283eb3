' Drives the purchase, stores, equipment, work-order and multi-report screens end to end against
' the shared InventoryHost database. Most tests seed rows under negative entry numbers or item
' codes 601, 602, 701 and 702, then log in on the UI thread through Ui.Run. Each report is opened
' from its MDIParent1 menu item, given its choices, and printed through the shared Print helper,
' which returns the HTML of the preview. The assertions look for names, totals or whole table rows
' in that HTML, or in the tables a report filled. The constructor and Dispose clear the same set
' of test rows, so each test starts from the Stores items plus this class's two detail items.
Imports Inventory

''' <summary>The purchase, stores and production reports: each fills its work tables and writes C:\temp1\2.html, which FrmBrowser shows.</summary>
<Collection("Inventory")>
Public Class StoreReportTests
    Implements IDisposable
    ''' <summary>
    ''' The shared database host given by the Inventory collection. Every Exec and Scalar in these
    ''' tests runs through it.
    ''' </summary>
    ReadOnly host As InventoryHost

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every one of them.
    ''' </summary>
    Public Sub New(host As InventoryHost)
        Me.host = host
        ' Runs the shared Stores item setup before this class adds its own rows.
        Stores.Items(host)
        ' Clears any test rows an earlier run left behind, so the inserts below meet no leftovers
        ' with the same fixed keys, such as items 601 and 602.
        Dispose()
        ' Two inactive items with every master the item detail report joins (tax, brand and the seeded groups).
        host.Exec("insert into MstTax (CdTax, TaxNme) values (1, 'VAT 5')")
        ' MstID 10001 is the master row that the items and many transaction rows below point to
        ' through their group, department, location, unit and cost-head columns. The pair of Name
        ' and MstName lets Dispose delete this one row and nothing else.
        host.Exec("insert into MstGen (MstID, Name, MstName) values (10001, 'ACME', 'COMPANY NAME')")
        ' Both items are inactive (ChkActInact 1) and have master rates of 2 and 3. The return
        ' lines and work-order lines below reuse these rates. ItemNo I601 and I602 are the part
        ' numbers used by TrnEQPL.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, ItSGrCd, ItTxCd, LocNm, Rate, Pcs) values " &
                  "(601, 'I601', 'WASHER M8', 'NOS', 10001, 10001, 10001, 'ITM', 1, '1', 10001, 10001, 1, 10001, 2, 1), (602, 'I602', 'SPRING M8', 'NOS', 10001, 10001, 10001, 'ITM', 1, '1', 10001, 10001, 1, 10001, 3, 1)")
    End Sub

    ''' <summary>Removes the rows the tests added, so the other screens' tests see their own data only.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' One batch clears every table these tests write to. It is keyed only by the negative
        ' entry numbers, fixed item codes and names used here, so seeded rows stay. The TrnMIN
        ' range from -1000717 to -1000711 covers all MIN entries made here: -1000711 to -1000713,
        ' -1000714 to -1000716, and -1000717. TrnPayRec, TrnSale, R_Set_H and TrnSubIssueL are not
        ' in this batch, so the tests that write to them clean up in their own Finally blocks.
        host.Exec("delete from MstItm where CdItem in (601, 602, 701, 702); delete from MstTax where CdTax = 1 and TaxNme = 'VAT 5'; " &
                  "delete from MstGen where MstName = 'COMPANY NAME' and Name = 'ACME'; delete from TrnEQP where EntNo in (-1000001, -1000002); " &
                  "delete from TrnEQPL where EntNo = -1000001; delete from MstEQPL where CdItem = 701; delete from TrnReturn where EntNo = -1000901; " &
                  "delete from TrnReturnL where EntNo = -1000901; delete from TrnPhysicalDispatch where EntNo = -1000801; delete from TrnPhysicalDispatchL where EntNo = -1000801; " &
                  "delete from TrnGPR where EntNo in (-1000701, -1000702); delete from TrnGPRL where EntNo in (-1000701, -1000702); delete from TrnMIN where EntNo between -1000717 and -1000711; " &
                  "delete from TrnMINL where EntNo between -1000717 and -1000711; delete from TrnInspection where EntNo = -1000717; delete from TrnGRN where EntNo = -1000717; delete from TrnGRNL where EntNo = -1000717; delete from TrnFGIInward where EntNo = -1000601; " &
                  "delete from TrnFGIInwardL where EntNo = -1000601; delete from TrnScrapReturn where EntNo = -1000501; delete from TrnWorkOrder where EntNo = -1000401; " &
                  "delete from TrnWorkOrderL where EntNo = -1000401; delete from TrnTender where EntNo = -1000301; delete from TrnTenderL where EntNo = -1000301; " &
                  "delete from TrnPur where InvNo in ('91', '92') and PartyNm = 'STEEL TRADERS'")
    End Sub

    ''' <summary>Opens the report from its menu item, lets the caller set its choices, presses Print and returns the HTML the preview shows.</summary>
    Shared Function Print(main As MDIParent1, item As ToolStripMenuItem, Optional choose As Action(Of Form) = Nothing, Optional file As String = "C:\temp1\2.html") As String
        ' The old file is deleted first. A report that fails to write then leaves no file, and
        ' ReadAllText throws instead of returning an earlier report's HTML.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        ' Opens the screen as a plain Form, so one helper serves every report type. Callers cast
        ' it back to its own type inside choose.
        Dim f As Form = Open(Of Form)(main, item)
        ' choose runs before Print is pressed, so the choices it sets are the ones the report
        ' reads.
        If choose IsNot Nothing Then choose(f)
        ' btnprint1 is searched for across all nested controls. Find(...)(0) throws if a screen
        ' has no such button. The messages collected while the press runs are kept for the failure
        ' text below.
        Dim said = Answering(Sub() CType(f.Controls.Find("btnprint1", True)(0), Button).PerformClick())
        ' The report opens the preview itself and returns nothing to the caller, so the preview is
        ' looked up among the open forms.
        Dim browser = Application.OpenForms.OfType(Of FrmBrowser)().FirstOrDefault()
        ' If no preview appeared, the failure names the screen and joins the collected messages
        ' with " | ". A warning such as a missing choice then shows up in the test output.
        Assert.True(browser IsNot Nothing, f.Name & " showed no preview: " & String.Join(" | ", said))
        ' Both forms are closed before the file is read, so the next Print in the same test finds
        ' only its own FrmBrowser.
        browser.Close()
        f.Close()
        ' The default path is where most of these reports write. The GRN register and the
        ' preferred-party report are given their own paths by their callers.
        Return IO.File.ReadAllText(file)
    End Function

    ''' <summary>
    ''' Works on the entries Entries.Received makes through the screens. The indent, MIN, inspection
    ''' and pending-GRN reports must each list them.
    ''' </summary>
    <Fact>
    Public Sub Purchase_reports_list_the_indent_the_MIN_and_its_inspection()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' The MIN number it returns is not needed here, only the entries it creates.
                   Entries.Received(main)
                   Dim indent = Print(main, main.ToolStripMenuItem6)
                   Assert.Contains("Indent Register Report", indent)
                   Assert.Contains("I502", indent)
                   Dim min = Print(main, main.MINRepotToolStripMenuItem)
                   Assert.Contains("MIN Register Report", min)
                   Assert.Contains("STEEL TRADERS", min)
                   Dim ic = Print(main, main.ICReportToolStripMenuItem)
                   Assert.Contains("BOLT M8", ic)
                   Assert.Contains("NUT M8", ic)
                   ' The pending-GRN register writes GRN.html instead of the default file, so
                   ' Print is told to read that path.
                   Dim grn = Print(main, main.GRNReportToolStripMenuItem, Sub(f) CType(f, Frm_GRNReport).rbpendgrnreg.Checked = True, "C:\Temp1\GRN.html")
                   Assert.Contains("Pending GRN Report", grn)
                   Assert.Contains("STEEL TRADERS", grn)
                   LogOff(main)
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks that the supplier summary neither repeats a receipt's amount for each of its lines
    ''' nor counts a deleted receipt.
    ''' </summary>
    <Fact>
    Public Sub MIN_report_supplier_summary_counts_each_current_receipt_once()
        ' Two current receipts from IRON HOUSE of 150 each, the first with two lines, and a deleted one.
        host.Exec("insert into TrnMIN (EntNo, Series, CdMINNo, MINDt, CdSupplier, Amt, IsEditDel, BranchNo) select -1000714 - n, 'GM', 11 + n, convert(datetime, convert(varchar(10), getdate(), 120)), 8002, 150, " &
                  "case when n = 2 then 'D' else 'C' end, (select top 1 CmpNo from MstCmp) from (select 0 as n union all select 1 union all select 2) k")
        ' Receipt -1000714 has two lines (4 and 8), -1000715 has one line (5), and the deleted
        ' -1000716 has one line (7). Repeating each header amount per line would give 450. Taking
        ' in the deleted receipt would give a quantity of 24.
        host.Exec("insert into TrnMINL (EntNo, CdItem, RecdQty) values (-1000714, 501, 4), (-1000714, 502, 8), (-1000715, 501, 5), (-1000716, 501, 7)")
        Dim html As String = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   html = Print(main, main.MINRepotToolStripMenuItem,
                                Sub(f)
                                    Dim r = CType(f, Frm_MINReport)
                                    ' Selects the second tab before the choices on it are set.
                                    r.TabControl1.SelectedIndex = 1
                                    r.chksuppliernm.Checked = True
                                    ' With chksuppliernm ticked, the name typed here limits the
                                    ' summary to IRON HOUSE.
                                    r.gridtxtpartynm.TextBox1.Text = "IRON HOUSE"
                                    r.chksummary.Checked = True
                                    ' A supplier-wise summary with the quantity and amount columns
                                    ' ticked gives one IRON HOUSE row, whose figures the asserts
                                    ' below check.
                                    r.rdbtnsupplier.Checked = True
                                    r.chkqty.Checked = True
                                    r.chkamount.Checked = True
                                End Sub)
                   LogOff(main)
               End Sub)
        Assert.Contains("IRON HOUSE", html)
        ' Received 4 + 8 + 5; the amount 150 + 150.
        Assert.Contains("17.00", html)
        Assert.Contains("300.00", html)
    End Sub

    ''' <summary>
    ''' Builds the chain MIN, inspection, GRN line, GRN by hand, all keyed -1000717. The GRN links
    ''' to the inspection through ICENTNo, and the inspection links to the MIN through MinEntNo.
    ''' </summary>
    <Fact>
    Public Sub GRN_report_detail_and_item_summary_list_the_items_GRN_of_the_period()
        ' A GRN of today on the inspection of a MIN that received 13 WASHER M8 for 130.
        host.Exec("insert into TrnMIN (EntNo, Series, CdMINNo, MINDt, CdSupplier, Amt, TotAmt, IsEditDel, BranchNo) select top 1 -1000717, 'GM', 17, convert(datetime, convert(varchar(10), getdate(), 120)), 8002, 130, 130, 'C', CmpNo from MstCmp")
        ' 601 is WASHER M8, the detail item added by the constructor, so the item filter below
        ' matches this one line.
        host.Exec("insert into TrnMINL (EntNo, CdItem, RecdQty) values (-1000717, 601, 13)")
        host.Exec("insert into TrnInspection (EntNo, MinEntNo, ICSeries, CdICNo, IsEditDel, Branch) select top 1 -1000717, -1000717, 'IC', 17, 'C', CmpNo from MstCmp")
        host.Exec("insert into TrnGRNL (EntNo, ICENTNo) values (-1000717, -1000717)")
        ' convert(varchar(10), getdate(), 120) keeps only the yyyy-mm-dd part, so every date
        ' seeded this way is today at midnight. Such a date falls inside a period that starts
        ' today.
        host.Exec("insert into TrnGRN (EntNo, series, CdGRNNo, GRNDt, CdSupplier, CdPreparedBy, RegCol, IsEditDel, Branchno) select top 1 -1000717, 'GR', 17, convert(datetime, convert(varchar(10), getdate(), 120)), 8002, 1, 10001, 'C', CmpNo from MstCmp")
        Dim detail As String = Nothing, html As String = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' First run: the item-wise detail, filtered to WASHER M8, with the item-name
                   ' and quantity columns ticked.
                   detail = Print(main, main.GRNReportToolStripMenuItem,
                                  Sub(f)
                                      Dim r = CType(f, Frm_GRNReport)
                                      r.TabControl1.SelectedIndex = 1
                                      r.chkitemnm.Checked = True
                                      r.gridtxtitemnm.TextBox1.Text = "WASHER M8"
                                      r.chkitemname.Checked = True
                                      r.chkqty.Checked = True
                                  End Sub)
                   ' Print opens a fresh screen for the second run, so nothing ticked in the first
                   ' run carries over. The item-wise summary adds the amount column, which must
                   ' show 130.00.
                   html = Print(main, main.GRNReportToolStripMenuItem,
                                Sub(f)
                                    Dim r = CType(f, Frm_GRNReport)
                                    r.TabControl1.SelectedIndex = 1
                                    r.chksummary.Checked = True
                                    r.rdbtnitemwise.Checked = True
                                    r.gridtxtitemnm.TextBox1.Text = "WASHER M8"
                                    r.chkqty.Checked = True
                                    r.chkamount.Checked = True
                                End Sub)
                   LogOff(main)
               End Sub)
        Assert.Contains("WASHER M8", detail)
        Assert.Contains("13.00", detail)
        Assert.Contains("WASHER M8", html)
        Assert.Contains("13.00", html)
        Assert.Contains("130.00", html)
    End Sub

    ''' <summary>
    ''' The issue and the received entries are made through the screens. The return is inserted
    ''' straight into the tables, and then each stores report is printed in turn.
    ''' </summary>
    <Fact>
    Public Sub Stores_reports_list_the_issue_the_items_and_their_references()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' The MIN number the received entries produced is kept for the reference search
                   ' below.
                   Dim minNo As String = Entries.Received(main)
                   ' The slip number comes from the clock's ticks so that repeated runs differ.
                   ' Mod 1000000 keeps at most six digits; for example, ticks ending in 4567890123
                   ' give R890123.
                   Entries.Issue(main, Sub(f) f.txtslipno.Text = "R" & (Date.Now.Ticks Mod 1000000).ToString())
                   Assert.Contains("MAINTENANCE", Print(main, main.IssueReportToolStripMenuItem))
                   ' A return of the two detail items against that issue, as Frm_IssueReturn stores it.
                   host.Exec("insert into TrnReturn (EntNo, series, RetNo, RetDt, IssNo, IsEditDel, Branch) select top 1 -1000901, 'A', 1, IssueDt, EntNo, 'C', BranchNo from TrnIssue where IsEditDel = 'C' order by EntNo desc")
                   ' Both lines belong to the return header above, which points at the newest
                   ' current issue. Their rates, 2 and 3, match the items' master rates.
                   host.Exec("insert into TrnReturnL (EntNo, CdItem, RetQty, Rate, CostHead, Unit) values (-1000901, 601, 1, 2, 10001, 'NOS'), (-1000901, 602, 2, 3, 10001, 'NOS')")
                   Dim returns = Print(main, main.IssueReturnReportToolStripMenuItem)
                   Assert.Contains("WASHER M8", returns)
                   Assert.Contains("SPRING M8", returns)
                   ' The transaction log must name an Indent among the logged documents.
                   Assert.Contains("Indent", Print(main, main.TransactionLogReportToolStripMenuItem))
                   Dim detail = Print(main, main.ITEMDETAILREPORTToolStripMenuItem)
                   Assert.Contains("WASHER M8", detail)
                   Assert.Contains("SPRING M8", detail)
                   ' This report refuses to print without an item, as
                   ' Reports_refuse_a_missing_choice shows. btnAllItem chooses every item, and
                   ' this report writes 3.html.
                   Dim parties = Print(main, main.ItemPreferedPartyToolStripMenuItem, Sub(f) CType(f, Frm_ItemPreferedPartyReport).btnAllItem.PerformClick(), "C:\temp1\3.html")
                   Assert.Contains("BOLT M8", parties)
                   ' Reference search: the MIN leads to its PO and its intimation.
                   Dim r = Open(Of Frm_ReferenceSearch)(main, main.ReferenceSearchToolStripMenuItem)
                   r.RbMinNo.Checked = True
                   r.GridtxtMinNo.TextBox1.Text = minNo
                   ' Enter (character 13) in the MIN box runs the lookup that fills ListBoxMinNo.
                   KeyPress(r.GridtxtMinNo.TextBox1, ChrW(13))
                   ' OnMouseClick is raised directly with a left click near the top-left of the
                   ' list, where the first MIN sits. Picking that MIN must fill its PO and
                   ' intimation lists.
                   Raise(r.ListBoxMinNo, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   Assert.NotEmpty(r.ListBoxPoNo.Items)
                   Assert.NotEmpty(r.ListBoxIntiNo.Items)
                   r.Close()
                   ' The raw material statement needs an item group; GENERAL is typed in as that
                   ' group.
                   Dim raw = Print(main, main.ToolStripRowMaterialStat, Sub(f) CType(f, Frm_RowMaterialStatment).GridtxtitemGroup.TextBox1.Text = "GENERAL")
                   Assert.Contains("NUT M8", raw)
                   LogOff(main)
               End Sub)
    End Sub

    ''' <summary>
    ''' Each of three screens must refuse to print without its choice and show its own warning, and
    ''' none of them may open a preview.
    ''' </summary>
    <Fact>
    Public Sub Reports_refuse_a_missing_choice()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim said As New List(Of String)
                   For Each item In {main.ToolStripRowMaterialStat, main.ItemPreferedPartyToolStripMenuItem, main.ManufacturingEquipmentIssueReportToolStripMenuItem}
                       Dim f As Form = Open(Of Form)(main, item)
                       ' The messages from all three presses are pooled, so the checks below hold
                       ' whatever order they came in.
                       said.AddRange(Answering(Sub() CType(f.Controls.Find("btnprint1", True)(0), Button).PerformClick()))
                       f.Close()
                   Next
                   Assert.Contains("Please Select Item Group", said)
                   ' The trailing space is part of that screen's message. Contains compares whole
                   ' list entries, so the space must match.
                   Assert.Contains("Item Not Selected ", said)
                   Assert.Contains("Please Enter The Equipment Name !!", said)
                   ' No FrmBrowser is left open, which shows that no press got as far as a
                   ' preview.
                   Assert.Empty(Application.OpenForms.OfType(Of FrmBrowser)())
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Equipment_stock_dispatch_and_gate_pass_reports_list_the_equipment_and_parts()
        ' Two equipment items, 2 and 3 of them manufactured (TrnEQP names the item by its code).
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, LocNm, Rate, Pcs) values " &
                  "(701, 'E701', 'PUMP A', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1', 10001, 10001, 100, 1), (702, 'E702', 'PUMP B', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1', 10001, 10001, 200, 1)")
        ' EQPNm holds the item code as text. Quantities 2 and 3 make up the manufactured grand
        ' total of 5 checked below.
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values " &
                  "(-1000001, 'A', 1, 'E701', '701', 2, getdate(), 'C', '1', 'EQP'), (-1000002, 'A', 2, 'E702', '702', 3, getdate(), 'C', '1', 'EQP')")
        ' Equipment A-1 dispatched to STEEL TRADERS with two parts, and a direct gate pass of the same parts to them.
        host.Exec("insert into TrnPhysicalDispatch (EntNo, Series, PhysicalDispNo, physicalDispDt, DispatchNo, CdParty, IsEditDel, Branchno) values (-1000801, 'A', 1, convert(datetime, convert(varchar(10), getdate(), 120)), 'A-1', 8001, 'C', '1')")
        host.Exec("insert into TrnPhysicalDispatchL (EntNo, CdItem, ReqQty, Qty, PendQty) values (-1000801, 601, 2, 2, 0), (-1000801, 602, 4, 4, 0)")
        ' DirectIC 'D' makes this a direct gate pass, matching the dispatch above for the same
        ' party.
        host.Exec("insert into TrnGPR (EntNo, series, GPNo, GPDt, CdPartyNm, DirectIC, IsEditDel, Branchno) values (-1000701, 'A', 1, convert(datetime, convert(varchar(10), getdate(), 120)), 8001, 'D', 'C', '1')")
        host.Exec("insert into TrnGPRL (EntNo, CdItem, Qty, PndStus, Unit) values (-1000701, 601, 1, 'YES', 'NOS'), (-1000701, 602, 2, 'YES', 'NOS')")
        ' The parts of entry -1000001 (PUMP A) are named both by item code and by part number,
        ' I601 and I602.
        host.Exec("insert into TrnEQPL (EntNo, PartNo, ItemCode, UQty, Unit, Data, YesORNo) values (-1000001, 'I601', 601, 2, 'NOS', 'PAK', 'YES'), (-1000001, 'I602', 602, 3, 'NOS', 'PAK', 'YES')")
        ' The parts of PUMP A (its bill of materials), their inward against A-1, and 7.5 kg of scrap returned from it.
        host.Exec("insert into MstEQPL (CdItem, ItemCode, Qty, Unit, Data) values (701, 601, 2, 'NOS', 'DI'), (701, 602, 3, 'NOS', 'DI')")
        ' The inward and scrap rows name the equipment by the dispatch number A-1, not by its item
        ' code.
        host.Exec("insert into TrnFGIInward (EntNo, EQPNo, InwDate, IsEditDel, Branchno) values (-1000601, 'A-1', convert(datetime, convert(varchar(10), getdate(), 120)), 'C', '1')")
        host.Exec("insert into TrnFGIInwardL (EntNo, CdItem, InwQty) values (-1000601, 601, 2), (-1000601, 602, 3)")
        host.Exec("insert into TrnScrapReturn (EntNo, Series, ScrapReturnNo, ScrapReturnDt, KG, EQPNo, EqpCode, ReceivedBy, EntryBy, IsEditDel, Branchno) " &
                  "select -1000501, 'A', 1, convert(datetime, convert(varchar(10), getdate(), 120)), 7.5, 'A-1', 701, '1', '1', 'C', '1'")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim stock = Print(main, main.EquipmentStockReportToolStripMenuItem)
                   Assert.Contains("PUMP A", stock)
                   Assert.Contains("PUMP B", stock)
                   ' The second stock menu item is the manufacturing variant, with one row per
                   ' TrnEQP entry.
                   Dim mfg = Print(main, main.EquipmentStockReportToolStripMenuItem1)
                   Assert.Contains("E702", mfg)
                   ' The pattern allows any tags and whitespace between the label and 5.00, since
                   ' the total sits in a later cell of the row.
                   Assert.Matches("Grand Total(<[^>]*>|\s)*5\.00", mfg)
                   Dim dispatch = Print(main, main.PhysicalDispatchReportToolStripMenuItem, Sub(f) CType(f, Frm_PhysicalDispatchReport).chkDispatchRegiser.Checked = True)
                   Assert.Contains("SPRING M8", dispatch)
                   Dim pass = Print(main, main.GatePassReportToolStripMenuItem, Sub(f) CType(f, Frm_GatePassReport).RbGatePassRpt.Checked = True)
                   Assert.Contains("WASHER M8", pass)
                   Dim inward = Print(main, main.FINISHGOODSINWARDREPORTToolStripMenuItem)
                   Assert.Contains("SPRING M8", inward)
                   ' The scrap and equipment rows were inserted with branch '1'. They are moved to
                   ' branchno, the branch value held by the shared setup, before the reports below
                   ' read them.
                   host.Exec("update TrnScrapReturn set Branchno = @p0 where EntNo = -1000501", branchno)
                   host.Exec("update TrnEQP set Branchno = @p0 where EntNo in (-1000001, -1000002)", branchno)
                   ' One choose lambda serves all three screens. Only some of them have rbEqpcode,
                   ' hence FirstOrDefault and the null check. gridtxtmacnm must be on each,
                   ' because Find(...)(0) throws otherwise.
                   For Each item In {main.EquipmentRawMaterialRequirementReportToolStripMenuItem, main.EquipmentFinishGoodsRawMaterialReportToolStripMenuItem, main.InProcessEquipmentFinishGoodsToolStripMenuItem}
                       Dim need = Print(main, item, Sub(f)
                                                         Dim code = CType(f.Controls.Find("rbEqpcode", True).FirstOrDefault(), RadioButton)
                                                         If code IsNot Nothing Then code.Checked = True
                                                         CType(f.Controls.Find("gridtxtmacnm", True)(0), gridtxt1).TextBox1.Text = "A-1"
                                                     End Sub)
                       ' Each report must list SPRING M8, one of the parts tied to A-1.
                       Assert.Contains("SPRING M8", need)
                   Next
                   ' The scrap report must show the 7.5 kg returned from A-1.
                   Assert.Contains("7.5", Print(main, main.EquipmentScrapReportToolStripMenuItem))
                   ' The issue report takes the equipment by name. Its rows group the parts by
                   ' product group, here GENERAL.
                   Dim parts = Print(main, main.ManufacturingEquipmentIssueReportToolStripMenuItem, Sub(f) CType(f, Frm_MEIssueReport).GridtxtEqpName.TextBox1.Text = "PUMP A")
                   Assert.Contains("GENERAL", parts)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Manufacturing_equipment_issue_report_scales_the_parts_by_the_equipment_made()
        ' Two PUMP A made on one entry; each takes 2 WASHER M8 and 3 SPRING M8, both of the GENERAL product group.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, LocNm, Rate, Pcs) values (701, 'E701', 'PUMP A', 'NOS', 10001, 10001, 10001, 'EQP', 0, '1', 10001, 10001, 100, 1)")
        ' Qty 2 is the number of PUMP A made on entry -1000001. MstEQPL gives the parts per pump:
        ' 2 of item 601 and 3 of item 602.
        host.Exec("insert into TrnEQP (EntNo, Series, DocNo, EQPNo, EQPNm, Qty, StartDt, IsEditDel, Branchno, Data) values (-1000001, 'A', 1, 'E701', '701', 2, getdate(), 'C', '1', 'EQP')")
        host.Exec("insert into MstEQPL (CdItem, ItemCode, Qty, Unit, Data) values (701, 601, 2, 'NOS', 'DI'), (701, 602, 3, 'NOS', 'DI')")
        Dim parts As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' Both parts are GENERAL, so they share one row: required 2 × 2 + 2 × 3 =
                   ' 10.000, issued 0.000, pending 10.000, and the entry number in its own cell.
                   parts = Print(main, main.ManufacturingEquipmentIssueReportToolStripMenuItem, Sub(f) CType(f, Frm_MEIssueReport).GridtxtEqpName.TextBox1.Text = "PUMP A")
                   LogOff(main)
               End Sub)
        ' Nothing is issued yet, so the 2 x (2 + 3) parts are all required and all pending.
        Assert.Contains("<td>GENERAL</td><td class=""r"">10.000</td><td class=""r"">0.000</td><td class=""r"">10.000</td><td>-1000001</td>", parts)
    End Sub

    <Fact>
    Public Sub Gate_pass_return_with_receive_report_runs_each_items_balance_down_its_receipts()
        ' A returnable pass of 10 BOLT M8 and 5 NUT M8, received in three MINs: 4 bolts, then 3 bolts with 1 nut, then 2 bolts.
        host.Exec("insert into TrnGPR (EntNo, Series, GPNo, GPDt, GPTyp, CdPartyNm, IsEditDel, Branchno, DirectIC, ClrStus) values (-1000702, 'GR', 902, convert(datetime, convert(varchar(10), getdate(), 120)), 'R', 8001, 'C', '1', 'D', 'N')")
        ' RtnQty 0 and MinStus '0' leave both pass lines open. 501 and 502 are the BOLT M8 and NUT
        ' M8 from the Stores setup.
        host.Exec("insert into TrnGPRL (EntNo, CdItem, Unit, Qty, PndStus, RtnQty, MinStus) values (-1000702, 501, 'NOS', 10, 'YES', 0, '0'), (-1000702, 502, 'NOS', 5, 'YES', 0, '0')")
        host.Exec("insert into TrnMIN (EntNo, Series, CdMINNo, MINDt, IsEditDel) select -1000711 - n, 'GM', 1 + n, convert(datetime, convert(varchar(10), getdate(), 120)), 'C' from (select 0 as n union all select 1 union all select 2) k")
        ' POEntNo ties each receipt line back to the pass -1000702. Receipt -1000712 carries both
        ' a bolt line and a nut line.
        host.Exec("insert into TrnMINL (EntNo, CdItem, RecdQty, POEntNo) values (-1000711, 501, 4, -1000702), (-1000712, 501, 3, -1000702), (-1000712, 502, 1, -1000702), (-1000713, 501, 2, -1000702)")
        Dim html As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   html = Print(main, main.GatePassReportToolStripMenuItem, Sub(f) CType(f, Frm_GatePassReport).rbtReturnWithReceive.Checked = True)
                   LogOff(main)
               End Sub)
        ' The third bolt receipt runs on from the second's balance; the nut keeps its own figures and name.
        Dim d As String = Date.Today.ToString("dd-MM-yy")
        ' Dates print as dd-MM-yy. Bolt: 10 − 4 = 6, then 6 − 3 = 3, then 3 − 2 = 1, so the GM-3
        ' row shows 3.00 before, 2.00 received and 1.00 left. The name and unit cells are blank on
        ' this repeated item row.
        Assert.Contains("<td>I501</td><td></td><td></td><td>GM-3</td><td>" & d & "</td><td class=""r"">3.00</td><td class=""r"">2.00</td><td class=""r"">1.00</td>", html)
        ' Nut: its own 5.00 less the 1.00 from GM-2 leaves 4.00. Its figures do not run on from
        ' the bolt's, and its row carries its name and unit.
        Assert.Contains("<td>I502</td><td>NUT M8</td><td>NOS</td><td>GM-2</td><td>" & d & "</td><td class=""r"">5.00</td><td class=""r"">1.00</td><td class=""r"">4.00</td>", html)
    End Sub

    <Fact>
    Public Sub Work_order_reports_list_the_orders_and_tenders()
        ' A work order of STEEL TRADERS for the two detail items, and a tender of GENERAL with two works, as their screens store them.
        host.Exec("insert into TrnWorkOrder (EntNo, OrderNo, OrderDT, CdLed, IsEditDel, Ta15) values (-1000401, 1, convert(datetime, convert(varchar(10), getdate(), 120)), 8001, 'C', 13)")
        ' Unit holds the text '10001' here. ItAmt is quantity × rate: 2 × 2 = 4 and 3 × 3 = 9.
        ' Ta15, 13, is their sum.
        host.Exec("insert into TrnWorkOrderL (EntNo, CdItem, Unit, ItQty, PendQty, Rate, ItAmt) values (-1000401, 601, '10001', 2, 2, 2, 4), (-1000401, 602, '10001', 3, 3, 3, 9)")
        host.Exec("insert into TrnTender (EntNo, OrderNo, OrderDT, CdLed, CdDepartment, IsEditDel, TotAmt) values (-1000301, '1', convert(datetime, convert(varchar(10), getdate(), 120)), 8001, 10001, 'C', 300)")
        ' The two works add up to the header TotAmt of 300.
        host.Exec("insert into TrnTenderL (EntNo, NmOWork, Amount) values (-1000301, 'PAINTING', 100), (-1000301, 'WIRING', 200)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim orders = Print(main, main.WorkOrderReportToolStripMenuItem)
                   Assert.Contains("WASHER M8", orders)
                   Assert.Contains("SPRING M8", orders)
                   ' The tender report's menu item works once the Work_Order property puts it in the menu.
                   host.Exec("update MstProperty set ProValN = 1 where ProForm = 'Work_Order' and ProNm = 'In-Menu'")
                   Dim tenders As String
                   Try
                       ' Print runs inside Try, so the property goes back to 0 even if the report
                       ' fails, and the menu is left as the other tests expect.
                       tenders = Print(main, main.WorkOrderReportToolStripMenuItem1)
                   Finally
                       host.Exec("update MstProperty set ProValN = 0 where ProForm = 'Work_Order' and ProNm = 'In-Menu'")
                   End Try
                   Assert.Contains("PAINTING", tenders)
                   Assert.Contains("WIRING", tenders)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Multi_report_runs_the_shipped_item_list_and_the_status_screen_marks_a_bill()
        ' Two purchase bills without a status.
        host.Exec("insert into TrnPur (InvNo, InvDT, PartyNm, Ta15, Tm_RecAmt, PenPayment, IsEditDel) values ('91', convert(datetime, convert(varchar(10), getdate(), 120)), 'STEEL TRADERS', 100, 0, 100, 'C'), ('92', convert(datetime, convert(varchar(10), getdate(), 120)), 'STEEL TRADERS', 200, 0, 200, 'C')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim items = Print(main, main.MultiReportToolStripMenuItem, Sub(f)
                                                                                     Dim r = CType(f, NEWRep)
                                                                                     ' The caption is checked first, so the test fails
                                                                                     ' plainly if R1 is not the item list.
                                                                                     Assert.Equal("ITEM LIST", r.R1.Text)
                                                                                     r.R1.Select()
                                                                                     r.R1.Checked = True
                                                                                 End Sub)
                   Assert.Contains("WASHER M8", items)
                   Assert.Contains("SPRING M8", items)
                   ' The status screen lists the bills; a click on a bill's status column marks it paid.
                   Dim st = Open(Of PurchaseSaleStatus)(main, main.PurchaseSaleStatusToolStripMenuItem)
                   st.rbpurchase.Checked = True
                   st.btnsave.PerformClick()
                   Dim grid = st.AxMSFlexGrid2
                   ' Row 0 is the grid's header, so the search starts at row 1. Column 1 holds the
                   ' invoice number, and First throws if bill 92 is not listed.
                   Dim row = Enumerable.Range(1, grid.Rows - 1).First(Function(r) grid.get_TextMatrix(r, 1) = "92")
                   ' Column 7 is the status column; the click below acts on this Row and Col.
                   grid.Row = row : grid.Col = 7
                   ' The flex grid hosts a DataGridView, and its OnClick is raised directly so
                   ' that the grid's click handler runs.
                   Answering(Sub() Raise(grid.Controls.OfType(Of DataGridView)().First(), "OnClick", EventArgs.Empty))
                   Assert.Equal("Y", host.Scalar("select Status from TrnPur where InvNo = '92'"))
                   ' Bill 91 must read N, so only the clicked bill was marked.
                   Assert.Equal("N", host.Scalar("select Status from TrnPur where InvNo = '91'"))
                   st.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Multi_report_prints_the_fourth_report_of_a_tab()
        ' Three more reports on the first tab; the fourth lists only the spring.
        host.Exec("insert into R_Set_H (RptNm, formNM, TabNm, ctnm, sql, ordby, rptnmrset, t1) values " &
                  "('NR TWO', 'NewRep', 'TabPage1', 'R2', 'select ItemNo, ItemNmE, Unit from MstItm where Data = ''ITM''', ' order by ItemNo', 'NRItemList', 'Two'), " &
                  "('NR THREE', 'NewRep', 'TabPage1', 'R3', 'select ItemNo, ItemNmE, Unit from MstItm where Data = ''ITM''', ' order by ItemNo', 'NRItemList', 'Three'), " &
                  "('NR SPRINGS', 'NewRep', 'TabPage1', 'R4', 'select ItemNo, ItemNmE, Unit from MstItm where ItemNo = ''I602''', ' order by ItemNo', 'NRItemList', 'Springs')")
        ' Each R_Set_H row adds a report to TabPage1 of NewRep on the radio named in ctnm (R2 to
        ' R4), with its query and order by. The rows are removed in Finally, since Dispose does
        ' not touch R_Set_H.
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim html = Print(main, main.MultiReportToolStripMenuItem, Sub(f)
                                                                                    Dim r = CType(f, NEWRep)
                                                                                    Assert.Equal("NR SPRINGS", r.R4.Text)
                                                                                    r.R4.Select()
                                                                                    r.R4.Checked = True
                                                                                End Sub)
                       Assert.Contains("SPRING M8", html)
                       ' Without WASHER M8, the output must come from R4's query limited to I602.
                       ' The item list, which covers both items, would include the washer.
                       Assert.DoesNotContain("WASHER M8", html)
                       LogOff(main)
                   End Sub)
        Finally
            host.Exec("delete from R_Set_H where RptNm in ('NR TWO', 'NR THREE', 'NR SPRINGS')")
        End Try
    End Sub
    <Fact>
    Public Sub Work_order_report_multi_tab_lists_the_pending_and_party_wise_registers()
        ' An order of STEEL TRADERS for 5 WASHER M8, 2 of them sold.
        host.Exec("insert into TrnWorkOrder (EntNo, OrderNo, OrderDT, CdLed, IsEditDel, Ta15) values (-1000401, 1, convert(datetime, convert(varchar(10), getdate(), 120)), 8001, 'C', 10)")
        Dim pending As String = "", party As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' WOQty 5 less RSalQty 2 leaves PendQty 3, which keeps the line on the pending
                   ' register. Rate 2 × 5 gives Amt and TotAmt of 10.
                   host.Exec("insert into TrnWorkOrderL (EntNo, CdItem, CdWONo, WOQty, RSalQty, PendQty, Rate, Amt, TotAmt, CdPartyNm, IsEditDel, Branchno) values (-1000401, 601, 1, 5, 2, 3, 2, 10, 10, 8001, 'C', @p0)", branchno)
                   pending = Print(main, main.WorkOrderReportToolStripMenuItem, Sub(f)
                                                                                   Dim r = CType(f, Frm_WOReport)
                                                                                   r.TabControl1.SelectedIndex = 1
                                                                                   r.rbpendworeg.Checked = True
                                                                               End Sub)
                   party = Print(main, main.WorkOrderReportToolStripMenuItem, Sub(f)
                                                                                 Dim r = CType(f, Frm_WOReport)
                                                                                 r.TabControl1.SelectedIndex = 1
                                                                                 r.rbworegparty.Checked = True
                                                                             End Sub)
                   LogOff(main)
               End Sub)
        Assert.Contains("Pending WO Register Report", pending)
        Assert.Contains("<td>WASHER M8</td>", pending)
        Assert.Contains("WO Register Party Wise Report", party)
        Assert.Contains("<td>STEEL TRADERS</td>", party)
    End Sub
    <Fact>
    Public Sub Work_order_payment_report_counts_the_order_once_whatever_its_advances()
        ' An order of 1000 on agreement 9401, with two advances of 100 and 200 against it.
        host.Exec("insert into TrnWorkOrder (EntNo, OrderNo, OrderDT, CdLed, IsEditDel, Ta15, AgreementNo) values (-1000401, 1, convert(datetime, convert(varchar(10), getdate(), 120)), 8001, 'C', 1000, 9401)")
        ' Both advances point at the order only through AgreementNo 9401. A join on it yields two
        ' rows for the one order.
        host.Exec("insert into TrnPayRec (EntNo, Etyp, AgreementNo, Amt, IsEditDel) values (-1000402, 'Rec', 9401, 100, 'C'), (-1000403, 'Rec', 9401, 200, 'C')")
        Dim html As String = ""
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       html = Print(main, main.WorkOrderReportToolStripMenuItem, Sub(f) CType(f, Frm_WOReport).rborderpaymt.Checked = True)
                       LogOff(main)
                   End Sub)
        Finally
            ' TrnPayRec is cleaned here, because Dispose does not reach it.
            host.Exec("delete from TrnPayRec where EntNo in (-1000402, -1000403)")
        End Try
        ' Order 1000, advances 300: 40% is 400 and 700 of the order is still to be paid.
        Dim row As String = html.Substring(html.IndexOf("<td>STEEL TRADERS</td>"))
        ' Cuts the text from the STEEL TRADERS cell to the end of its row, so the checks see this
        ' order's figures only.
        row = row.Substring(0, row.IndexOf("</tr>"))
        ' Each pattern allows leading whitespace and a .00 suffix. The > and < make it match a
        ' whole cell, so 1000 cannot be found inside 10000.
        Assert.Matches(">\s*1000(\.00)?<", row)
        Assert.Matches(">\s*400(\.00)?<", row)
        Assert.Matches(">\s*700(\.00)?<", row)
        ' 2000 would be the order's 1000 counted once for each of its two advances.
        Assert.DoesNotMatch(">\s*2000(\.00)?<", row)
    End Sub
    <Fact>
    Public Sub Work_order_monthly_target_takes_the_order_once_and_fills_its_achieved_months()
        ' An order of 1000 started on 15 April 2024, 50 targeted and 40 achieved in its first month, sold on two lines of one sale.
        host.Exec("insert into TrnWorkOrder (EntNo, OrderNo, OrderDT, StartDt, CdLed, IsEditDel, Ta15, Capacity, t1, A1) values (-1000401, 9402, '2024-04-15', '2024-04-15', 8001, 'C', 1000, '5', 50, 40)")
        host.Exec("insert into TrnSale (EntNo, PartyNm, Ta15, IsEditDel) values (-1000404, 'STEEL TRADERS', 300, 'C')")
        ' Two sale lines against one order, so the order's 1000 must not be counted once per line.
        host.Exec("insert into TrnSaleL (Entno, CdWONo, CdItem) values (-1000404, -1000401, 601), (-1000404, -1000401, 602)")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Print(main, main.WorkOrderReportToolStripMenuItem, Sub(f) CType(f, Frm_WOReport).rbmonthlytarget.Checked = True)
                       LogOff(main)
                   End Sub)
            ' The report leaves its figures in tempdb.dbo.Rpt_Target, which is read after LogOff.
            ' TotOrder 1000 shows the order was taken once despite the two sale lines.
            Assert.Equal(1000.0, CDbl(host.Scalar("select TotOrder from tempdb.dbo.Rpt_Target where orderNo = 9402")))
            Assert.Equal(50.0, CDbl(host.Scalar("select T4 from tempdb.dbo.Rpt_Target where orderNo = 9402")))
            Assert.Equal(40.0, CDbl(host.Scalar("select A4 from tempdb.dbo.Rpt_Target where orderNo = 9402")))
        Finally
            ' Dispose does not clear TrnSale or TrnSaleL, so they are removed here.
            host.Exec("delete from TrnSale where EntNo = -1000404; delete from TrnSaleL where Entno = -1000404")
        End Try
    End Sub

    <Fact>
    Public Sub Stock_summary_print_keeps_a_zero_rate_issue_line_without_its_receipt_at_zero()
        ' An issue line of WASHER M8 at rate 0 whose receipt line is not on record.
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Rate, Prate, AtoNoMinl, IssReturn) values (-1000721, 601, 0, 0, '-1000721', 0)")
        ' AtoNoMinl names '-1000721', for which no receipt line exists. The test checks that the
        ' print leaves both Rate and Prate at 0.
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_StockWiseItemSummary)(main, main.ToolStripItemStSumm)
                       ' This print is not sent through Print, since only the stored rates matter
                       ' and no HTML is read. "OK" is passed to Answering along with the press.
                       Answering(Sub() f.btnprint1.PerformClick(), "OK")
                       ' Closes every preview the print opened, so later steps find none.
                       For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                       f.Close()
                       LogOff(main)
                   End Sub)
            ' Read after the UI run has finished. Any rate written back by the print would show
            ' here as a value other than 0.
            Assert.Equal(0.0, CDbl(host.Scalar("select Rate from TrnSubIssueL where EntNo = -1000721")))
            Assert.Equal(0.0, CDbl(host.Scalar("select Prate from TrnSubIssueL where EntNo = -1000721")))
        Finally
            host.Exec("delete from TrnSubIssueL where EntNo = -1000721")
        End Try
    End Sub

    <Fact>
    Public Sub Stock_age_report_to_a_past_date_leaves_out_later_receipts_and_ages_to_that_date()
        ' 5 WASHER M8 received 20 days ago and 3 SPRING M8 received today.
        host.Exec("insert into TrnMIN (EntNo, Series, CdMINNo, MINDt, IsEditDel) values (-1000711, 'GM', 21, convert(datetime, convert(varchar(10), getdate() - 20, 120)), 'C'), (-1000712, 'GM', 22, convert(datetime, convert(varchar(10), getdate(), 120)), 'C')")
        ' The receipts carry approved quantities 5 and 3 at rates 3 and 4. Their dates are 20 days
        ' back and today, both at midnight.
        host.Exec("insert into TrnMINL (EntNo, CdItem, approvedqty, NewRate, IsEditDel) values (-1000711, 601, 5, 3, 'C'), (-1000712, 602, 3, 4, 'C')")
        Dim html As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   html = Print(main, main.ToolStripItemStSumm, Sub(f)
                                                                    Dim r = CType(f, Frm_StockWiseItemSummary)
                                                                    r.RbItemAge.Checked = True
                                                                    ' Ten days back lies between the two receipts: the
                                                                    ' washers were received before it and the springs
                                                                    ' after it.
                                                                    r.dtpickerto.Value = Date.Today.AddDays(-10)
                                                                End Sub)
                   LogOff(main)
               End Sub)
        ' Till ten days ago: the washers are 10 days old and the springs not yet received.
        Assert.Contains("WASHER M8", html)
        Assert.DoesNotContain("SPRING M8", html)
        Dim row As String = html.Substring(html.IndexOf("WASHER M8"))
        ' The age runs to the chosen date, not to today: 20 − 10 = 10 days. The lazy pattern looks
        ' within the first line of the washer's row for a cell holding exactly 10.
        Assert.Matches("^[^\n]*?>\s*10<", row.Substring(0, row.IndexOf("</tr>")))
    End Sub
End Class
