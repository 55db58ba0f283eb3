' Drives the Inventory program's account and stock report screens as a user would and checks the
' HTML or Excel output they write. Each test seeds rows with host.Exec, passing dates as @p0 and
' @p1 parameters, then works the forms inside Ui.Run between LogIn and LogOff. Message boxes
' raised by a click are answered with OK through Answering, whose returned texts the tests collect
' and assert on after the UI run. Report wraps the common path: open from the menu, choose
' options, print, close, and return the file's text. TrialBalanceExcel does the same for the Excel
' template.
Imports System.IO
Imports Inventory

''' <summary>The account and stock reports not tried elsewhere: each opened from its menu item, printed to the file its code names.</summary>
<Collection("Inventory")>
Public Class AccountReportTests
    ReadOnly host As InventoryHost

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Stores.Items runs against the shared host
    ''' before every test here.
    ''' </summary>
    Public Sub New(host As InventoryHost)
        Me.host = host
        Stores.Items(host)
    End Sub

    ''' <summary>
    ''' Needs the form to hold a button named btnprint1 or btnprint, searched through nested
    ''' controls. The file argument must be the path the report's own code writes to; reports share
    ''' 2.html, 3.html and 5.html, one at a time.
    ''' </summary>
    Function Report(main As MDIParent1, item As ToolStripMenuItem, file As String, Optional choose As Action(Of Form) = Nothing) As String
        Dim f As Form = Open(Of Form)(main, item)
        If choose IsNot Nothing Then choose(f)
        ' Deleting first means the later existence check proves this click wrote the file, not an
        ' earlier report.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim b = f.Controls.Find("btnprint1", True)
        If b.Length = 0 Then b = f.Controls.Find("btnprint", True)
        ' Any message the print raises is answered OK, and its text is kept to explain a missing
        ' file in the assertion below.
        Dim said = Answering(Sub() CType(b(0), Button).PerformClick(), "OK")
        ' Printing opens FrmBrowser windows on the output; they are closed so the next report
        ' starts with none open. ToList copies the list first, because closing changes OpenForms.
        For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
        f.Close()
        Assert.True(IO.File.Exists(file), f.Name & " wrote no " & file & ": " & String.Join(" | ", said))
        Return IO.File.ReadAllText(file)
    End Function

    <Fact>
    Public Sub Account_reports_list_the_bills_ledgers_balances_and_chips_discounts()
        ' A purchase bill with VAT in the VAT tax column (slot 7 of the shared data, or 1 of the sales tests), and an issue of BOLT M8 from a MIN line with a chips discount.
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive, GstNo) values ('VAT SUPPLIER', 9851, 0, '1', 'SC', 'Ledger', 'N', '24AAA')")
        ' AssVal 200 plus Ta7 10 gives the 210 in NtWt and Ta15 that the bill and VAT rows below
        ' show.
        host.Exec("insert into TrnPur (EntNo, InvNo, InvDT, PTyp, PurHead, CdLed, PartyNm, AssVal, Ta1, Ta7, NtWt, Ta15, Status, IsEditDel) values (1000981, '9101', @p0, 'T', '8100', 9851, 'VAT SUPPLIER', 200, 10, 10, 210, 210, 'N', 'C')", Date.Today)
        host.Exec("insert into TrnIssue (EntNo, IssueDt, IsEditDel) values (1000982, @p0, 'C')", Date.Today)
        ' The MIN line holds rate 10 and chips discount 2. The issue line below reaches it through
        ' MinNo 1000983 and the PO P1.
        host.Exec("insert into TrnMINL (EntNo, CdItem, CdPONo, Rate, IsEditDel, Chips_Disc) values (1000983, 501, 'P1', 10, 'C', 2)")
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Rate, Prate, MinNo, PONOSEREIS, IssReturn) values (1000982, 501, 3, 10, 10, 1000983, 'P1', 0)")
        ' The period's purchase posted to the purchase book and a sale to a sales book.
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive) values ('PNL SALES', 9852, 0, '1', 'SB', 'Ledger', 'N')")
        ' Both ledger rows are dated today. PNL SALES gets only the 330 credit, hence the 0.00 and
        ' 330.00 in its profit and loss row.
        host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (8100, 200, 0, 1000981, 'Pur', @p0, 'PUR'), (9852, 0, 330, 1000984, 'Sal', @p0, 'SAL')", Date.Today)
        ' Messages are gathered inside the UI run and asserted only after Ui.Run returns.
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim pnl = Report(main, main.TrdMfgPLAccountToolStripMenuItem, "C:\temp1\3.html")
                   Assert.Contains("<tr><td>PNL SALES</td><td class=""r"">0.00</td><td class=""r"">330.00</td></tr>", pnl)
                   Dim bills = Report(main, main.BillToBillReportToolStripMenuItem, "C:\temp1\5.html", Sub(f)
                                                                                                          Dim b = CType(f, Frm_BilToBilReport)
                                                                                                          ' PURCHASE with the outstanding detail option lists
                                                                                                          ' invoice 9101, whose 210 is still fully unpaid.
                                                                                                          b.ComboBox1.SelectedItem = "PURCHASE"
                                                                                                          b.RbOutDetail.Checked = True
                                                                                                      End Sub)
                   Assert.Contains("<tr><td class=""r"">9101</td><td>" & Date.Today.ToString("dd-MM-yy") & "</td><td></td><td></td><td class=""r"">210.00</td><td class=""r"">0.00</td><td class=""r"">210.00</td></tr>", bills)
                   Dim vat = Report(main, main.VatReportToolStripMenuItem, "C:\temp1\5.html")
                   ' The VAT row shows AssVal 200, the VAT 10 and the 210 total, with the GstNo
                   ' 24AAA.
                   Assert.Contains("<tr><td>VAT SUPPLIER</td><td>" & Date.Today.ToString("dd-MM-yy") & "</td><td class=""r"">24AAA</td><td class=""r"">200.00</td><td class=""r"">10.00</td><td class=""r"">210.00</td></tr>", vat)
                   Dim ledgers = Report(main, main.LedgerListReportToolStripMenuItem, "C:\temp1\3.html")
                   ' Ledger 8001 is not inserted here; it comes from the shared data.
                   Assert.Contains("<tr><td>8001</td><td>STEEL TRADERS</td>", ledgers)
                   ' Item Name ticked but no item named: refused; not ticked, all items: the issue at 10 + 2 discount.
                   Dim c = Open(Of Frm_ChipDiscountReport)(main, main.ChipsDiscountReportToolStripMenuItem)
                   ' Ticking Item Name without naming an item must be refused; that message is the
                   ' only one expected in said.
                   c.chkitmnm.Checked = True
                   said.AddRange(Answering(Sub() c.btnprint.PerformClick(), "OK"))
                   c.Close()
                   Dim chips = Report(main, main.ChipsDiscountReportToolStripMenuItem, "C:\temp1\2.html")
                   ' 3 issued at rate 10 plus discount 2 gives 3 × (10 + 2) = 36.00. This report
                   ' writes its date as dd/MM/yyyy, while the others use dd-MM-yy.
                   Assert.Contains("<tr><td>I501</td><td>BOLT M8</td><td class=""r"">3.00</td><td class=""r"">10.00</td><td class=""r"">2.00</td><td class=""r"">36.00</td><td>" & Date.Today.ToString("dd/MM/yyyy") & "</td></tr>", chips)
                   LogOff(main)
               End Sub)
        Assert.Equal({"Please Enter The Item Name !"}, said)
    End Sub

    <Fact>
    Public Sub Stock_reports_list_items_short_of_their_minimum_class_the_issued_ones_and_count_finished_goods()
        ' Two items under their minimum stock; issues of 3 WASHER M10 at 10 and 1 RING M10 at 4 today.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, ItCate, ItGrCd, MinQty, UnitStock, OpQty, InwQty, IssQty, ChkActInact, Approve, Data, LocNm, DeptCd, PurchaseUnit) values " &
                  "(951, 'I951', 'WASHER M10', 'NOS', 'GENERAL', 10001, 5, 2, 0, 0, 0, 0, '1', 'ITM', 10001, 10001, 10001), (952, 'I952', 'RING M10', 'NOS', 'GENERAL', 10001, 4, 1, 0, 0, 0, 0, '1', 'ITM', 10001, 10001, 10001)")
        ' One issue header today; its two lines are inserted after the finished-goods rows.
        host.Exec("insert into TrnIssue (EntNo, IssueDt, IsEditDel) values (1000992, @p0, 'C')", Date.Today)
        ' A finished-goods item with 4 taken into the finished store.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, ItCate, ItGrCd, ChkActInact, Approve, Data, LocNm, DeptCd) values (953, 'F953', 'FG PUMP', 'NOS', 'FINISH GOODS', 10001, 0, '1', 'ITM', 10001, 10001)")
        ' Two statements in one Exec: the finished-goods inward header and its line of 4.
        host.Exec("insert into TrnFGIInward (EntNo, EQPNo, IsEditDel, InwDate, Branchno) values (1000993, 'A-1', 'C', @p0, '1'); insert into TrnFGIInwardL (EntNo, CdItem, InwQty) values (1000993, 953, 4)", Date.Today)
        ' Issue values are 3 × 10 = 30 and 1 × 4 = 4, which the ABC analysis ranks.
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Rate, Prate, IssReturn) values (1000992, 951, 3, 10, 10, 0), (1000992, 952, 1, 4, 4, 0)")
        Dim said As New List(Of String)
        ' The Finally removes these items and movements even when an assertion fails, so later
        ' tests don't count them.
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim minimum = Report(main, main.MinimumItemStockReportToolStripMenuItem, "C:\temp1\2.html")
                       ' Stock worked out from the movements: 3 and 1 issued, short of the minimum by 8 and 5.
                       Assert.Contains("<tr><td>I951</td><td>WASHER M10</td><td class=""r"">5.00</td><td class=""r"">-3.00</td><td class=""r"">-8.00</td></tr>", minimum)
                       Assert.Contains("<tr><td>I952</td><td>RING M10</td><td class=""r"">4.00</td><td class=""r"">-1.00</td><td class=""r"">-5.00</td></tr>", minimum)
                       ' A category that is not in the masters is refused.
                       Dim m = Open(Of Frm_MinimumItemStockReport)(main, main.MinimumItemStockReportToolStripMenuItem)
                       m.chkItemCategory.Checked = True
                       m.GridtxtItemCategory.TextBox1.Text = "NO SUCH"
                       ' A category that is not in the masters gives "Select Proper Item
                       ' Category", the one message expected at the end.
                       said.AddRange(Answering(Sub() m.btnprint1.PerformClick(), "OK"))
                       m.Close()
                       ' rbissue ranks the items by issue value.
                       Dim abc = Report(main, main.ABCAnalysisReportToolStripMenuItem, "C:\temp1\5.html", Sub(f) CType(f, Frm_StockItemClass).rbissue.Checked = True)
                       ' Issue value 3 x 10 and 1 x 4; the smallest, last in the running total, is class C.
                       Assert.Matches("<tr><td>RING M10</td><td>NOS</td><td class=""r"">1.00</td><td class=""r"">4.00</td><td class=""r"">4.00</td><td class=""r"">[0-9.]+</td><td>C</td></tr>", abc)
                       ' RbFSN writes the fast, slow and non-moving report to the same 5.html;
                       ' Report deletes the ABC output first.
                       Dim fsn = Report(main, main.ABCAnalysisReportToolStripMenuItem, "C:\temp1\5.html", Sub(f) CType(f, Frm_StockItemClass).RbFSN.Checked = True)
                       ' Issued once, under the 15 issues of fast moving.
                       Assert.Contains("<tr><td>RING M10</td><td class=""r"">1.00</td>", fsn)
                       Assert.Contains("Slow Moving", fsn)
                       Dim stock = Report(main, main.StockWiseItemReportToolStripMenuItem, "C:\temp1\2.html")
                       Assert.Contains("<tr><td>I951</td><td>WASHER M10</td><td>MAIN STORE</td><td>GENERAL</td><td>NOS</td>", stock)
                       ' 4 inward, nothing out, so the closing figure is 4.00.
                       Dim fg = Report(main, main.FinishGoodsItemStockToolStripMenuItem, "C:\temp1\2.html")
                       Assert.Contains("<tr><td>F953</td><td>FG PUMP</td><td>NOS</td><td class=""r"">4.00</td><td class=""r"">0.00</td><td class=""r"">0.00</td><td class=""r"">4.00</td></tr>", fg)
                       Dim summary = Report(main, main.ToolStripItemStSumm, "C:\temp1\2.html")
                       ' "Stok" is spelled as the report writes it.
                       Assert.Contains("Group and Category wise Stok Summary", summary)
                       Assert.Contains("<tr><td>GENERAL</td><td>GENERAL</td><td class=""r"">0.00</td>", summary)
                       LogOff(main)
                   End Sub)
        Finally
            host.Exec("delete from MstItm where CdItem in (951, 952, 953); delete from TrnFGIInward where EntNo = 1000993; delete from TrnFGIInwardL where EntNo = 1000993; delete from TrnSubIssueL where EntNo = 1000992; delete from TrnIssue where EntNo = 1000992")
        End Try
        ' Checked after the Finally cleanup, against the messages collected inside the UI run.
        Assert.Equal({"Select Proper Item Category"}, said)
    End Sub

    ''' <summary>Puts the ledger codes into column R of the shipped Balance1 template from row 9 down, presses the Trial Balance Excel button and gives what it said.</summary>
    Function TrialBalanceExcel(ParamArray codes() As Integer) As List(Of String)
        ' Codes go to rows 9, 10 and so on, in the order given, so each test knows which row holds
        ' which ledger.
        Dim said As New List(Of String)
        ' The template as the build ships it beside Inventory.exe, where the button's line looks (on Mono "net48\Balance1.xls" beside the exe folder).
        Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory.Replace(Path.Combine("tests", "Inventory.Tests"), Path.Combine("001_Inventory", "src")).TrimEnd("/"c) & "\Balance1.xls"
        ' This host's StartupPath is the test host's folder: the shipped template goes where the line looks here, with the user's ledger code in column R.
        Dim startup As String = Application.StartupPath & "\Balance1.xls"
        ' Overwrites any copy left from an earlier run.
        File.Copy(shipped, startup, True)
        Try
            Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(startup)
            ' Sheets 1 to 3 all get the codes in column 18 (R).
            For Each n In {1, 2, 3}
                For r = 0 To codes.Length - 1
                    CType(book.Worksheets(n), Microsoft.Office.Interop.Excel.Worksheet).Cells(9 + r, 18).Value = codes(r)
                Next
            Next
            ' Close(True) saves the codes into the copy before the program opens it.
            book.Close(True)
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_TrialBalance)(main, main.TrialBalanceToolStripMenuItem)
                       ' Every message the Excel button raises is answered OK and returned to the
                       ' test.
                       said.AddRange(Answering(Sub() f.btnExcel.PerformClick(), "OK"))
                       f.Close()
                       LogOff(main)
                   End Sub)
        Finally
            ' Only the startup copy is removed; the filled desktop copy is left for the calling
            ' test to read and delete.
            File.Delete(startup)
        End Try
        Return said
    End Function

    <Fact>
    Public Sub Trial_balance_Excel_button_fills_the_shipped_Balance1_template_with_each_ledgers_balances()
        ' Group 9860 is also the group of the ledgers in the later trial balance test.
        host.Exec("insert into MstGrp (AccTyp, GrpNmE, CdGrp, Order1) values ('A', 'XL ASSETS', 9860, 1)")
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive, OpeBal, CrDr) values ('XL CASH', 9861, 9860, '1', 'CB', 'Ledger', 'N', 100, 'D')")
        ' A 250 debit dated 2012, the year this test expects the code to read.
        host.Exec("insert into TrnLedger (CdAcc, DrAmt, CrAmt, EntNo, Etyp, LedDt, Data) values (9861, 250, 0, 7, 'JV', '2012-06-01', 'JV')")
        Dim said = TrialBalanceExcel(9861)
        ' The program's own name for the desktop copy (on Mono a literal "Desktop\Balance1.xls" in the home folder).
        Dim desktop As String = Get_Desktop_Path() & "\Balance1.xls"
        ' The desktop copy is the one the button filled; the startup copy is already deleted.
        Dim filled = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(desktop)
        Dim trial = CType(filled.Worksheets(3), Microsoft.Office.Interop.Excel.Worksheet)
        ' Opening 100 Dr from the ledger master; closing 250 Dr from the 2012 entries the code reads.
        Assert.Equal({"250", "Dr", "100", "Dr"}, {CStr(trial.Cells(9, 5).Value), CStr(trial.Cells(9, 6).Value), CStr(trial.Cells(9, 9).Value), CStr(trial.Cells(9, 10).Value)})
        Dim balance = CType(filled.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
        ' Sheet 1 holds the same figures in other columns: closing in 4 and 5, opening in 10 and
        ' 11.
        Assert.Equal({"250", "Dr", "100", "Dr"}, {CStr(balance.Cells(9, 4).Value), CStr(balance.Cells(9, 5).Value), CStr(balance.Cells(9, 10).Value), CStr(balance.Cells(9, 11).Value)})
        filled.Close()
        File.Delete(desktop)
        ' The button says "data updated" three times in this run.
        Assert.Equal({"data updated", "data updated", "data updated"}, said)
    End Sub

    <Fact>
    Public Sub Mismatch_report_lists_an_item_whose_MIN_issues_and_issue_slips_differ()
        ' A MIN line of BOLT M8 shows 3 issued while the issue slips hold 2: the stock_amt procedure finds the difference.
        host.Exec("insert into TrnMIN (EntNo, IsEditDel) values (1000991, 'C')")
        host.Exec("insert into TrnMINL (EntNo, CdItem, Data, IsEditDel, ApprovedQty, Issueunitqty, NewRate) values (1000991, 501, 'MIN', 'C', 5, 30, 10)")
        host.Exec("insert into TrnIssue (EntNo, IssueDt, IsEditDel) values (1000992, @p0, 'C')", Date.Today)
        ' The issue slip holds 2 of BOLT M8 against MIN 1000991, less than the MIN line shows.
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Prate, MinNo) values (1000992, 501, 2, 10, 1000991)")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_MisMatchReport)(main, main.MisMatchReportToolStripMenuItem)
                       ' RbDifQty picks the quantity mismatch, as the heading asserted below
                       ' confirms.
                       f.RbDifQty.Checked = True
                       If IO.File.Exists("C:\temp1\2.html") Then IO.File.Delete("C:\temp1\2.html")
                       ' The messages are not checked here; the file read below fails if none was
                       ' written.
                       Answering(Sub() f.Button2.PerformClick(), "OK")
                       For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                       f.Close()
                       Dim html = IO.File.ReadAllText("C:\temp1\2.html")
                       Assert.Contains("Quantity MisMatch Report", html)
                       Assert.Contains("BOLT M8", html)
                       LogOff(main)
                   End Sub)
        Finally
            host.Exec("delete from TrnMINL where EntNo = 1000991")
            host.Exec("delete from TrnMIN where EntNo = 1000991")
            host.Exec("delete from TrnSubIssueL where EntNo = 1000992")
            host.Exec("delete from TrnIssue where EntNo = 1000992")
        End Try
    End Sub
    <Fact>
    Public Sub Check_data_of_the_property_master_lists_an_item_whose_book_amount_differs()
        ' SHIM: a MIN of 5 at 10, 2 issued at 8 and 1 returned at 8 give a book amount of 42, while the 4 in stock at 10 are 40.
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, Data) values (651, 'I651', 'SHIM', 'NOS', 'ITM')")
        ' Book amount: 5 × 10 = 50 received, less 2 × 8 = 16 issued, plus 1 × 8 = 8 returned,
        ' gives 42. Stock 5 − 2 + 1 = 4 at 10 gives 40.
        host.Exec("insert into TrnMIN (EntNo, IsEditDel) values (1000993, 'C')")
        host.Exec("insert into TrnMINL (EntNo, CdItem, Data, IsEditDel, ApprovedQty, Issueunitqty, NewRate) values (1000993, 651, 'MIN', 'C', 5, 2, 10)")
        host.Exec("insert into TrnIssue (EntNo, IssueDt, IsEditDel) values (1000994, @p0, 'C')", Date.Today)
        host.Exec("insert into TrnSubIssueL (EntNo, CdItem, Issue, Prate, MinNo) values (1000994, 651, 2, 8, 1000993)")
        host.Exec("insert into TrnReturn (EntNo, IsEditDel) values (1000995, 'C')")
        host.Exec("insert into TrnReturnL (EntNo, CdItem, RetQty, Rate) values (1000995, 651, 1, 8)")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim p = OpenScreen(Of Frm111_PropertyMst)(main, main.ToolStripMenuItem1)
                       ' Check Data opens the mismatch report as an MDI child. Single also fails
                       ' if more than one is open.
                       p.btnChkData.PerformClick()
                       Dim f = main.MdiChildren.OfType(Of Frm_MisMatchReport)().Single()
                       If IO.File.Exists("C:\temp1\2.html") Then IO.File.Delete("C:\temp1\2.html")
                       Dim said = Answering(Sub() f.Button2.PerformClick(), "OK")
                       For Each br In Application.OpenForms.OfType(Of FrmBrowser)().ToList() : br.Close() : Next
                       f.Close()
                       ' The collected messages explain a missing file in the failure text.
                       Assert.True(IO.File.Exists("C:\temp1\2.html"), String.Join(" | ", said))
                       Dim html = IO.File.ReadAllText("C:\temp1\2.html")
                       Assert.Contains("Amount MisMatch Report", html)
                       Assert.Contains("SHIM", html)
                       ' The property master is closed after its report, not before.
                       CloseScreen(p)
                       LogOff(main)
                   End Sub)
        Finally
            host.Exec("delete from MstItm where CdItem = 651; delete from TrnMINL where EntNo = 1000993; delete from TrnMIN where EntNo = 1000993; " &
                      "delete from TrnSubIssueL where EntNo = 1000994; delete from TrnIssue where EntNo = 1000994; delete from TrnReturnL where EntNo = 1000995; delete from TrnReturn where EntNo = 1000995")
        End Try
    End Sub
    <Fact>
    Public Sub ABC_analysis_opens_with_the_output_type_chosen_last_time()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_StockItemClass)(main, main.ABCAnalysisReportToolStripMenuItem)
                   Try
                       ' Closing keeps the chosen output type; reopening must show "DOS".
                       f.ComboBox1.Text = "DOS"
                       f.Close()
                       f = Open(Of Frm_StockItemClass)(main, main.ABCAnalysisReportToolStripMenuItem)
                       Assert.Equal("DOS", f.ComboBox1.Text)
                   Finally
                       ' Set back to WIN and closed again, so that later tests open the ABC screen
                       ' with WIN.
                       f.ComboBox1.Text = "WIN"
                       f.Close()
                   End Try
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Trial_balance_Excel_button_gives_a_ledger_without_opening_no_opening_of_the_ledger_above()
        ' XL BANK has no opening balance and no Cr/Dr mark; it follows XL CAPITAL in row 10.
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive, OpeBal, CrDr) values ('XL CAPITAL', 9862, 9860, '1', 'CA', 'Ledger', 'N', 100, 'C'), ('XL BANK', 9863, 9860, '1', 'BA', 'Ledger', 'N', NULL, NULL)")
        Dim desktop As String = Get_Desktop_Path() & "\Balance1.xls"
        Try
            ' The returned messages are not checked in this test.
            TrialBalanceExcel(9862, 9863)
        Finally
            ' Only the ledgers are removed; the filled desktop copy is read afterwards.
            host.Exec("delete from MstLedger where CdLed in (9862, 9863)")
        End Try
        Dim filled = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(desktop)
        Dim trial = CType(filled.Worksheets(3), Microsoft.Office.Interop.Excel.Worksheet)
        ' The capital's opening 100 Cr in row 9; the bank, with no opening in its master, shows 0 Dr and none of the capital's credit.
        Dim cells = {trial.Cells(9, 7).Value, trial.Cells(9, 8).Value, trial.Cells(10, 7).Value, trial.Cells(10, 8).Value, trial.Cells(10, 9).Value, trial.Cells(10, 10).Value}.Select(Function(v) Convert.ToString(v)).ToArray()
        filled.Close()
        File.Delete(desktop)
        ' Row 9 holds the capital's 100 Cr. Row 10 has empty credit columns and 0 Dr, so it shows
        ' none of the capital's credit.
        Assert.Equal({"100", "Cr", "", "", "0", "Dr"}, cells)
    End Sub

    <Fact>
    Public Sub VAT_report_lists_only_the_purchases_of_the_chosen_dates()
        host.Exec("insert into MstLedger (LedNmE, CdLed, CdGrp, Approve, AccTy, TableName, Deactive, GstNo) values ('TODAY SUPPLIER', 9871, 0, '1', 'SC', 'Ledger', 'N', '24BBB'), ('LAST YEAR SUPPLIER', 9872, 0, '1', 'SC', 'Ledger', 'N', '24CCC')")
        ' Same supplier ledger setup twice: 9111 dated today through @p0, and 9112 a year earlier
        ' through @p1.
        host.Exec("insert into TrnPur (EntNo, InvNo, InvDT, PTyp, PurHead, CdLed, PartyNm, AssVal, Ta1, Ta7, NtWt, Ta15, Status, IsEditDel) values " &
                  "(1000991, '9111', @p0, 'T', '8100', 9871, 'TODAY SUPPLIER', 100, 5, 5, 105, 105, 'N', 'C'), (1000992, '9112', @p1, 'T', '8100', 9872, 'LAST YEAR SUPPLIER', 300, 15, 15, 315, 315, 'N', 'C')", Date.Today, Date.Today.AddYears(-1))
        Dim vat As String = ""
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   vat = Report(main, main.VatReportToolStripMenuItem, "C:\temp1\5.html", Sub(f)
                                                                                             ' Both ends of the range are today, so only bill
                                                                                             ' 9111 falls inside.
                                                                                             CType(f, frm_VatReports).dtpickerfrom.Value = Date.Today
                                                                                             CType(f, frm_VatReports).dtpickerto.Value = Date.Today
                                                                                         End Sub)
                   LogOff(main)
               End Sub)
        ' Cleanup runs before the assertions, so the rows are gone even when they fail.
        host.Exec("delete from TrnPur where EntNo in (1000991, 1000992); delete from MstLedger where CdLed in (9871, 9872)")
        Assert.Contains("TODAY SUPPLIER", vat)
        ' The year-old purchase must be left out by the date range.
        Assert.DoesNotContain("LAST YEAR SUPPLIER", vat)
    End Sub
End Class
