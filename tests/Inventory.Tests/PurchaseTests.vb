' Walks the purchase chain through the application's forms: indents and their approval, purchase
' orders and their approval, material inward notes (MIN), intimation and inspection, GRN, GRN
' encloser, purchase bills, PO clearance and PO party change. Most tests call the Entries helpers
' inside one UI run in the chain's order, Indent, ApproveIndent, PurchaseOrder, ApprovePO, MIN,
' Intimation, Inspection, or Received before GRN, because each step needs the record the one
' before saved. Results are read back from the database through host, usually by the newest EntNo
' or AutoNo, so the checks depend on the collection's tests not running at once. Tests that change
' master data or add extra rows undo them in Finally blocks, through DropPO or with updates after
' the run, so that later tests find only their own pending records.
Imports Inventory

''' <summary>The purchase chain: Indent (and its approval), Purchase Order, MIN, GRN, Purchase.</summary>
<Collection("Inventory")>
Public Class PurchaseTests
    ''' <summary>
    ''' Shared database access: seeding, cleanup and every check after a UI run go through it.
    ''' </summary>
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        ' Runs before every test, since xUnit builds a new instance of the class for each one.
        Stores.Items(host)
    End Sub

    <Fact>
    Public Sub Indent_saves_its_lines_and_opens_again()
        ' Counted beforehand, so the save must add exactly one indent even though a refused code
        ' came first.
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnIndent"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
                   f.gridtxtdepartment.TextBox1.Text = "GENERAL"
                   ' Each header field is confirmed with Enter, as a user moving on would.
                   KeyPress(f.gridtxtdepartment.TextBox1, ChrW(13))
                   f.gridtxtindentby.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtindentby.TextBox1, ChrW(13))
                   ' A code that is no item is refused.
                   f.MSF.Row = 1 : f.MSF.Col = 2
                   f.griditemcode.TextBox1.Text = "NOSUCH"
                   Assert.Equal({"'NOSUCH' is not in the list."}, Answering(Sub() KeyPress(f.griditemcode.TextBox1, ChrW(13))))
                   Dim row As Integer = 1
                   ' Row r takes the item code and the quantity r x 5, so I501 gets 5 and I502
                   ' gets 10, 15 in all.
                   For Each item In {"I501", "I502"}
                       f.MSF.Row = row : f.MSF.Col = 2
                       f.griditemcode.TextBox1.Text = item
                       KeyPress(f.griditemcode.TextBox1, ChrW(13))
                       f.txtmsfindent.Text = CStr(row * 5)
                       KeyPress(f.txtmsfindent, ChrW(13))
                       f.txtmsfindent.Text = ""
                       KeyPress(f.txtmsfindent, ChrW(13))
                       row += 1
                   Next
                   ' The number is read before saving; the search row is then matched by its
                   ' ending "-" & no.
                   Dim no As String = f.txtindentno.Text
                   ' Two dialogs in order: the confirmation, then the success message.
                   Assert.Equal({"Are U Sure Want To Insert", "Data Is Inserted Sucessfully"}, Answering(Sub() f.btnsave1.PerformClick()))
                   ' Found again from the search list, it shows its two items.
                   f.btnsearch1.PerformClick()
                   ' Column 0 of the search list holds series-number, so EndsWith finds the indent
                   ' whatever its series.
                   Dim found = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value).EndsWith("-" & no))
                   f.DGV.CurrentCell = found.Cells(0)
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' Column 4 holds the item names; they are sorted before comparing, so the order
                   ' of the loaded rows does not matter.
                   Assert.Equal({"BOLT M8", "NUT M8"}, {f.MSF.TextMatrix(1, 4), f.MSF.TextMatrix(2, 4)}.OrderBy(Function(x) x))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal(before + 1, CInt(host.Scalar("select count(*) from TrnIndent")))
        ' IQty over the newest indent's lines: 5 + 10 = 15.
        Assert.Equal(15.0, CDbl(host.Scalar("select sum(l.IQty) from TrnIndentL l where l.EntNo = (select max(EntNo) from TrnIndent)")))
    End Sub
    <Fact>
    Public Sub Indent_line_without_a_quantity_is_refused_after_one_with_a_quantity()
        ' Counted beforehand: a refused save must leave the count unchanged.
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnIndent"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
                   f.gridtxtdepartment.TextBox1.Text = "GENERAL"
                   KeyPress(f.gridtxtdepartment.TextBox1, ChrW(13))
                   f.gridtxtindentby.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtindentby.TextBox1, ChrW(13))
                   f.MSF.Row = 1 : f.MSF.Col = 2
                   f.griditemcode.TextBox1.Text = "I501"
                   KeyPress(f.griditemcode.TextBox1, ChrW(13))
                   f.txtmsfindent.Text = "5"
                   KeyPress(f.txtmsfindent, ChrW(13))
                   f.txtmsfindent.Text = ""
                   KeyPress(f.txtmsfindent, ChrW(13))
                   ' The second item is chosen but given no quantity.
                   f.MSF.Row = 2 : f.MSF.Col = 2
                   f.griditemcode.TextBox1.Text = "I502"
                   KeyPress(f.griditemcode.TextBox1, ChrW(13))
                   ' The save is refused with the quantity prompt, and the count check after the
                   ' run shows the complete first line was not saved on its own.
                   Assert.Equal({"Enter Indent Quantity"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal(before, CInt(host.Scalar("select count(*) from TrnIndent")))
    End Sub
    <Fact>
    Public Sub Indent_search_list_double_clicked_again_after_loading_keeps_the_indent()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' Entries.Indent returns the indent number used below to pick the search row.
                   Dim no As String = Entries.Indent(main)
                   Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
                   f.btnsearch1.PerformClick()
                   f.DGV.CurrentCell = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value).EndsWith("-" & no)).Cells(0)
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' Loading the indent empties the list; a second double-click on it loads nothing.
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' txtindentno still shows the indent loaded by the first double-click.
                   Assert.Equal(no, f.txtindentno.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Approve_indent_sets_the_approved_quantities()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' The helpers run in chain order: the indent is saved, then approved.
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   LogOff(main)
               End Sub)
        ' Subquery for the newest approved indent, spliced into both queries below.
        Dim last As String = "(select max(EntNo) from TrnIndent where Status = 'A')"
        ' Its lines are expected to carry 12 approved in all, the 4 and 8 that the later steps
        ' order and receive.
        Assert.Equal(12.0, CDbl(host.Scalar("select sum(AppQty) from TrnIndentL where EntNo = " & last)))
        ' Exactly one row matches: the newest approved indent with AppBy 1.
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnIndent where EntNo = " & last & " and AppBy = 1")))
    End Sub

    <Fact>
    Public Sub Purchase_order_takes_the_approved_indent_and_clears_its_balance()
        ' The approved quantity still waiting for an order, summed over all indent lines; isnull
        ' gives 0 when there is none.
        Dim open As String = "select isnull(sum(AppqtyPo), 0) from TrnIndentL"
        Dim before As Double
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   ' Read after the approval and before the order, so the difference afterwards is
                   ' what the order took.
                   before = CDbl(host.Scalar(open))
                   ' Saved before any rate is given, it is refused.
                   Entries.PurchaseOrder(main, Sub(f) Assert.Equal({"Please Enter The Rate"}, Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Dim po As String = "(select max(EntNo) from TrnPurchaseOrder)"
        ' The order lines come to 4 x 10 + 8 x 20 = 200.
        Assert.Equal(200.0, CDbl(host.Scalar("select sum(Amt) from TrnPOL where EntNo = " & po)))
        ' A saved order starts as 'P'; the approval test below expects 'A' once it is approved.
        Assert.Equal("P", CStr(host.Scalar("select ApproveStatus from TrnPurchaseOrder where EntNo = " & po)))
        ' The order took all 12 approved, so the open total falls by exactly 12.
        Assert.Equal(before - 12, CDbl(host.Scalar(open)))
    End Sub

    <Fact>
    Public Sub Approve_PO_needs_the_approved_quantities()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   ' Saving before any approve quantity is typed must show this prompt; Contains
                   ' allows other messages alongside it.
                   Entries.ApprovePO(main, Sub(f) Assert.Contains("Please Enter Approve Quantity.", Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        ' Once the helper has finished, the newest order is approved.
        Assert.Equal("A", CStr(host.Scalar("select ApproveStatus from TrnPurchaseOrder where EntNo = (select max(EntNo) from TrnPurchaseOrder)")))
    End Sub

    <Fact>
    Public Sub Approve_PO_puts_back_a_rate_outside_the_items_limits()
        ' BOLT M8 may be bought at 5 to 10 (Reorderlvl and Rate) once the rate check is on.
        host.Exec("update MstProperty set ProValN = 1 where ProForm = 'MIN' and ProNm = 'MinMax_Check_Rate'; update MstItm set Reorderlvl = 5 where CdItem = 501")
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Entries.Indent(main)
                       Entries.ApproveIndent(main)
                       Entries.PurchaseOrder(main)
                       Entries.ApprovePO(main, Sub(f)
                                                   ' The cell in column 14 is given its own value again
                                                   ' and confirmed with Enter before the rate is typed.
                                                   f.txtpomsf.Text = f.MSF.TextMatrix(1, 14)
                                                   KeyPress(f.txtpomsf, ChrW(13))
                                                   ' 99 is above the upper bound 10, so the Enter below
                                                   ' must refuse it.
                                                   f.txtpomsf.Text = "99"
                                                   Assert.Equal({"Rate Must Be Between Than 5 And 10 Or Equal To 5 Or 10"}, Answering(Sub() KeyPress(f.txtpomsf, ChrW(13))))
                                                   ' After the refusal, column 16 reads 10 again, not
                                                   ' 99.
                                                   Assert.Equal(10.0, Val(f.MSF.TextMatrix(1, 16)))
                                                   f.MSF.Col = 15
                                               End Sub)
                       LogOff(main)
                   End Sub)
        Finally
            ' Turns the check off and clears Reorderlvl again, so the other tests are not held to
            ' the limits.
            host.Exec("update MstProperty set ProValN = 0 where ProForm = 'MIN' and ProNm = 'MinMax_Check_Rate'; update MstItm set Reorderlvl = NULL where CdItem = 501")
        End Try
        ' The saved order line keeps rate 10 for item 501.
        Assert.Equal(10.0, CDbl(host.Scalar("select Rate from TrnPOL where CdItem = 501 and EntNo = (select max(EntNo) from TrnPurchaseOrder)")))
    End Sub
    <Fact>
    Public Sub MIN_receives_the_approved_PO_into_stock_with_its_taxes()
        ' Stock of item 501 before the receipt; isnull counts an empty stock as 0.
        Dim stock As Double = CDbl(host.Scalar("select isnull(UnitStock, 0) from MstItm where CdItem = 501"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   ' Saving without the received-by name gives the prompt; Contains allows other
                   ' messages too.
                   Entries.MIN(main, Sub(f) Assert.Contains("Please Enter The Received By !!", Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Dim min As String = "(select max(EntNo) from TrnMIN)"
        ' Two lines, one for each item on the order.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnMINL where EntNo = " & min)))
        ' Assessable 4 x 10 + 8 x 20 = 200; VAT 5% of it (Ass*Tp7/100) = 10; cess 1% of the VAT (Ta7*Tp3/100) = 0.10.
        Assert.Equal(10.0, CDbl(host.Scalar("select Ta7 from TrnMIN where EntNo = " & min)))
        ' The third argument compares to 6 decimal places, since 0.1 read back as a double need
        ' not be exact.
        Assert.Equal(0.1, CDbl(host.Scalar("select Ta3 from TrnMIN where EntNo = " & min)), 6)
        ' 200 + 10 + 0.10 = 210.10, stored as 210.
        Assert.Equal(210.0, CDbl(host.Scalar("select TotAmt from TrnMIN where EntNo = " & min)))
        ' The 4 BOLT M8 received raise item 501's stock by 4.
        Assert.Equal(stock + 4, CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501")))
        ' The order behind the newest MIN line has nothing left pending, since all it ordered was
        ' received.
        Assert.Equal(0.0, CDbl(host.Scalar("select sum(PendMIN1) from TrnPOL where EntNo = (select POEntNo from TrnMINL where AutoNo = (select max(AutoNo) from TrnMINL))")))
    End Sub
    <Fact>
    Public Sub Inspection_passes_what_the_intimation_lists_and_no_more()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   ' The MIN number feeds Intimation, whose number in turn feeds Inspection.
                   Dim minNo As String = Entries.MIN(main)
                   Entries.Inspection(main, Entries.Intimation(main, minNo),
                                      Sub(f)
                                          ' More than was received is refused as it is typed.
                                          f.MSF.Row = 1 : f.MSF.Col = 16
                                          ' Setting the text alone triggers the check: 5 is more
                                          ' than the 4 received on row 1.
                                          Assert.Equal({"You Can't Enter More Than Received Qty"}, Answering(Sub() f.txtmsf.Text = "5"))
                                          ' The refused value is removed from the box.
                                          Assert.Equal("", f.txtmsf.Text)
                                      End Sub)
                   LogOff(main)
               End Sub)
        Dim min As String = "(select max(EntNo) from TrnMIN)"
        ' One intimation for the newest MIN.
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnIntimation where MINEntNo = " & min)))
        ' 4 + 8 = 12 passed, the whole receipt.
        Assert.Equal(12.0, CDbl(host.Scalar("select sum(ApprovedQty) from TrnMINL where EntNo = " & min)))
    End Sub
    <Fact>
    Public Sub Inspection_saved_without_a_date_asks_for_the_date()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Inspection_Clearance)(main, main.InspectionClearanceToolStripMenuItem)
                   ' With the date emptied, the save must stop at the date before any other check.
                   f.mtbicdate.Text = ""
                   Assert.Equal({"Please Enter The Date"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Inspection_with_no_quantity_passed_is_refused()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   ' The MIN number goes straight into Intimation, which returns the number typed
                   ' below.
                   Dim irNo As String = Entries.Intimation(main, Entries.MIN(main))
                   Dim f = Open(Of Frm_Inspection_Clearance)(main, main.InspectionClearanceToolStripMenuItem)
                   f.gridtxtirno.TextBox1.Text = irNo
                   KeyPress(f.gridtxtirno.TextBox1, ChrW(13))
                   ' No passed quantity is typed in any row.
                   f.Gridtxticby.TextBox1.Text = "RAM"
                   KeyPress(f.Gridtxticby.TextBox1, ChrW(13))
                   ' With no row given a passed quantity, the save is refused.
                   Assert.Equal({"Required To Enter The Approved Qty. Atleast In One Row"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Inspection_delete_after_an_unknown_entry_number_deletes_nothing()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   ' The newest current clearance, read once the receipt chain has made one.
                   Dim ent As String = CStr(host.Scalar("select max(EntNo) from TrnInspection where IsEditDel = 'C'"))
                   Dim f = Open(Of Frm_Inspection_Clearance)(main, main.InspectionClearanceToolStripMenuItem)
                   f.gridtxtentno.TextBox1.Text = ent
                   ' Loading it first puts a real clearance on the form before the unknown number
                   ' replaces it.
                   KeyPress(f.gridtxtentno.TextBox1, ChrW(13))
                   ' Then a number that no clearance has, and DELETE.
                   f.gridtxtentno.TextBox1.Text = "999999999"
                   KeyPress(f.gridtxtentno.TextBox1, ChrW(13))
                   ' Button1 is DELETE; whatever it asks is answered.
                   Answering(Sub() f.Button1.PerformClick())
                   f.Close()
                   LogOff(main)
                   ' Checked before leaving the UI run: the clearance loaded first must still be
                   ' current ('C').
                   Assert.Equal("C", CStr(host.Scalar("select IsEditDel from TrnInspection where EntNo = @p0", ent)))
               End Sub)
    End Sub
    <Fact>
    Public Sub Intimation_saved_without_a_date_asks_for_the_date()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_IR)(main, main.IntimationToolStripMenuItem1)
                   ' With the date emptied, the save must stop at the date before any other check.
                   f.mtbirdate.Text = ""
                   Assert.Equal({"Please Enter The Date"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Intimation_of_forty_lines_prints_a_page_break_every_page()
        ' Path.Combine returns its second argument alone when that is rooted, so this is
        ' C:\Temp1\Intimation.txt whatever AppDir is.
        Dim printed As String = IO.Path.Combine(host.AppDir, "C:\Temp1\Intimation.txt")
        ' Set inside the UI run and used after it to remove the added lines.
        Dim minEnt As Object = Nothing, lastLine As Object = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   Dim minNo As String = Entries.MIN(main)
                   ' The MIN's two lines, received 19 times more: 40 lines.
                   minEnt = host.Scalar("select max(EntNo) from TrnMIN")
                   lastLine = host.Scalar("select max(AutoNo) from TrnMINL")
                   ' AutoNo <= lastLine copies only the two original lines on each pass, never
                   ' earlier copies, so each pass adds exactly 2.
                   For k = 1 To 19
                       host.Exec("insert into TrnMINL (EntNo, CdItem, CdLocation, CdPONo, POQty, ChlnQty, RecdQty, Rate, DisAmt, Amount, POEntNo, UnitQty, AppUnitqty, IsEditDel) " &
                                 "select EntNo, CdItem, CdLocation, CdPONo, POQty, ChlnQty, RecdQty, Rate, DisAmt, Amount, POEntNo, UnitQty, AppUnitqty, IsEditDel from TrnMINL where EntNo = @p0 and AutoNo <= @p1", minEnt, lastLine)
                   Next
                   ' Removed first, so the file read below can only come from this print.
                   IO.File.Delete(printed)
                   Dim f = Open(Of Frm_IR)(main, main.IntimationToolStripMenuItem1)
                   f.gridtxtminno.TextBox1.Text = minNo
                   KeyPress(f.gridtxtminno.TextBox1, ChrW(13))
                   f.gridtxtintimation.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtintimation.TextBox1, ChrW(13))
                   ' Save-and-print with print option 2 writes the text file checked below.
                   f.chksaveprint.Checked = True
                   f.cmbprint.Text = "2"
                   Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Only the copies are removed, those with AutoNo above lastLine, so the MIN keeps its own
        ' two lines.
        host.Exec("delete from TrnMINL where EntNo = @p0 and AutoNo > @p1", minEnt, lastLine)
        ' 13 lines on the first page and 11 on each next one: three breaks, each repeating the header.
        Dim text As String = IO.File.ReadAllText(printed)
        ' 40 lines fill 13 + 11 + 11 = 35 on three pages and the last 5 on a fourth, so three
        ' markers; splitting yields one more piece than there are markers, hence the - 1.
        Assert.Equal(3, text.Split({"Contd..."}, StringSplitOptions.None).Length - 1)
        ' Four headers: the first page's plus one for each of the three breaks.
        Assert.Equal(4, text.Split({"Supplier         : "}, StringSplitOptions.None).Length - 1)
    End Sub
    <Fact>
    Public Sub GRN_takes_its_taxes_by_the_stored_formulas_and_posts_the_purchase()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   ' Saving before a GRN head is chosen is refused first.
                   Entries.GRN(main, Sub(f) Assert.Equal({"Select GRN Head !!!"}, Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Dim grn As String = "(select max(EntNo) from TrnGRN)"
        ' VAT: Ass*Tp7/100 = 200 x 5% = 10; cess: Ta7*Tp3/100 = 10 x 1% = 0.10; 210.10 rounded to 210.
        Assert.Equal(10.0, CDbl(host.Scalar("select Ta7 from TrnGRN where EntNo = " & grn)))
        Assert.Equal(0.1, CDbl(host.Scalar("select Ta3 from TrnGRN where EntNo = " & grn)), 6)
        Assert.Equal(210.0, CDbl(host.Scalar("select PassingAmt from TrnGRN where EntNo = " & grn)))
        ' The purchase account is debited and the supplier credited with it.
        Assert.Equal(210.0, CDbl(host.Scalar("select DrAmt from TrnLedger where Data = 'GRN' and EntNo = " & grn & " and CdAcc = 8100")))
        Assert.Equal(210.0, CDbl(host.Scalar("select CrAmt from TrnLedger where Data = 'GRN' and EntNo = " & grn & " and CdAcc = 8001")))
        ' The inspection behind the GRN's line is marked 1 as taken into a GRN.
        Assert.Equal(1, CInt(host.Scalar("select GRNStatus from TrnInspection where EntNo = (select ICENTNo from TrnGRNL where EntNo = " & grn & ")")))
        ' The receipt is revalued at the passed amount: rate x 210 / 200.
        Assert.Equal(10.5, CDbl(host.Scalar("select NewRate from TrnMINL where CdItem = 501 and EntNo = (select MinEntNo from TrnInspection where EntNo = (select ICENTNo from TrnGRNL where EntNo = " & grn & "))")), 6)
    End Sub
    <Fact>
    Public Sub GRN_posts_a_bill_below_the_passing_amount_as_a_positive_difference()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   ' A bill of 200 against the 210 passed, the difference going to IRON HOUSE.
                   Entries.GRN(main, Sub(f)
                                         ' Bill 200 against 210 passed; IRON HOUSE posts as
                                         ' account 8002 in the check below.
                                         f.TxtBillAmt.Text = "200"
                                         f.txtrmks.Text = "SHORT BILL"
                                         f.GridtxtAcHd.TextBox1.Text = "IRON HOUSE"
                                     End Sub)
                   LogOff(main)
               End Sub)
        Dim grn As String = "(select max(EntNo) from TrnGRN)"
        ' IRON HOUSE is debited 10 and the supplier credited 10 more than the bill, so it is owed the 210 passed.
        Assert.Equal(10.0, CDbl(host.Scalar("select DrAmt from TrnLedger where Data = 'GRN' and EntNo = " & grn & " and CdAcc = 8002")))
        ' Net credit on the supplier over all the GRN's postings, credits minus debits, is the 210
        ' passed.
        Assert.Equal(210.0, CDbl(host.Scalar("select sum(CrAmt) - sum(DrAmt) from TrnLedger where Data = 'GRN' and EntNo = " & grn & " and CdAcc = 8001")))
    End Sub
    <Fact>
    Public Sub GRN_print_refused_for_want_of_a_ticked_inspection_can_be_pressed_again()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_GRN)(main, main.GRNToolStripMenuItem1)
                   f.cmbprint.Text = "1"
                   ' The second press opens the same file again, so the first must have let it go.
                   For i = 1 To 2
                       ' With print option 1 and nothing ticked, each of the two presses must give
                       ' the same single refusal.
                       Assert.Equal({"Please Checked Atleast One Indent No."}, Answering(Sub() f.btnprint1.PerformClick()))
                   Next
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Purchase_bill_saves_its_lines_taxes_and_ledger_postings()
        ' A random six-character bill number, so the saved bill is found by InvNo across runs.
        Dim bill As String = "PB-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Purchase)(main, main.PurchaseEntryToolStripMenuItem)
                   f.cmbtype.SelectedItem = "CREDIT"
                   f.GridtxtPartyNm.TextBox1.Text = "STEEL TRADERS"
                   KeyPress(f.GridtxtPartyNm.TextBox1, ChrW(13))
                   f.txtbillno.Text = bill
                   For r = 1 To 2
                       ' Item, unit, quantity 5 and rate 10 or 20; the amount follows.
                       f.MSF.Row = r : f.MSF.Col = 4
                       ' Column 4 takes the item name; row 1 gets BOLT M8 and row 2 NUT M8.
                       f.AtxtSet.TextBox1.Text = If(r = 1, "BOLT M8", "NUT M8")
                       KeyPress(f.AtxtSet.TextBox1, ChrW(13))
                       KeyPress(f.TxtSet, ChrW(13))
                       f.cmbunit.Text = "NOS"
                       KeyPress(f.cmbunit, ChrW(13))
                       f.TxtSet.Text = "5"
                       KeyPress(f.TxtSet, ChrW(13))
                       ' Rate r x 10: 10 on row 1 and 20 on row 2, so 5 x 10 + 5 x 20 = 150.
                       f.TxtSet.Text = CStr(r * 10)
                       KeyPress(f.TxtSet, ChrW(13))
                       KeyPress(f.TxtSet, ChrW(13))
                   Next
                   ' The commodity brings its taxes; confirming the first one totals the bill.
                   f.cmbcomd.SelectedItem = "GENERAL"
                   f.MSF1.Row = 1 : f.MSF1.Col = 3
                   f.TxtSet1.Text = f.MSF1.TextMatrix(1, 3)
                   KeyPress(f.TxtSet1, ChrW(13))
                   ' With everything but the purchase head, the save is refused.
                   Assert.Equal({"Please Enter The Purchase Head !!"}, Answering(Sub() f.btnsave.PerformClick()))
                   f.GridtxtPurHead.TextBox1.Text = "PURCHASE ACCOUNT"
                   KeyPress(f.GridtxtPurHead.TextBox1, ChrW(13))
                   ' With the head confirmed, the same save goes through.
                   Assert.Equal({"Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim pur As String = "(select EntNo from TrnPur where InvNo = '" & bill & "')"
        ' Line amounts 50 + 100 = 150.
        Assert.Equal(150.0, CDbl(host.Scalar("select sum(ItAmt) from TrnPurL where EntNo = " & pur)))
        ' VAT 5% of 150 = 7.50, cess 1% of it = 0.075; 157.575 rounded to 158.
        Assert.Equal(7.5, CDbl(host.Scalar("select Ta7 from TrnPur where EntNo = " & pur)))
        Assert.Equal(158.0, CDbl(host.Scalar("select Ta15 from TrnPur where EntNo = " & pur)))
        ' The purchase account 8100 is debited and the supplier 8001 credited the rounded 158.
        Assert.Equal(158.0, CDbl(host.Scalar("select DrAmt from TrnLedger where Data = 'PUR' and Etyp = 'Pur' and EntNo = " & pur & " and CdAcc = 8100")))
        Assert.Equal(158.0, CDbl(host.Scalar("select CrAmt from TrnLedger where Data = 'PUR' and Etyp = 'Pur' and EntNo = " & pur & " and CdAcc = 8001")))
    End Sub
    <Fact>
    Public Sub PO_clearance_closes_the_chosen_open_order()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   ' AutoNo of the newest order, matched against column 5 of the clearance grid.
                   Dim po As String = CStr(host.Scalar("select max(AutoNo) from TrnPurchaseOrder"))
                   Dim f = Open(Of Frm_POClearance)(main, main.POCleranceToolStripMenuItem)
                   ' The grid is searched only after this button has filled it.
                   f.btnprint1.PerformClick()
                   ' Rows start at 1 since row 0 is the header; First throws if the order is not
                   ' listed.
                   Dim row As Integer = Enumerable.Range(1, f.MSF.Rows - 1).First(Function(r) f.MSF.TextMatrix(r, 5) = po)
                   ' A click on its Clear cell turns it to YES.
                   f.MSF.Row = row : f.MSF.Col = 4
                   ' The click is raised on the DataGridView inside MSF, with the row and column
                   ' set just above.
                   Raise(f.MSF.Controls.OfType(Of DataGridView)().First(), "OnClick", EventArgs.Empty)
                   Assert.Equal("YES", f.MSF.TextMatrix(row, 4))
                   ' Even with the order ticked, the save needs a clearance name.
                   Assert.Equal({"Please Enter Clearance By."}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.gridtxtclearanceby.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtclearanceby.TextBox1, ChrW(13))
                   Assert.Equal({"Data Is Updated Sucessfully"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Status 'Y' marks the newest order as cleared.
        Assert.Equal("Y", CStr(host.Scalar("select Status from TrnPurchaseOrder where AutoNo = (select max(AutoNo) from TrnPurchaseOrder)")))
    End Sub
    <Fact>
    Public Sub PO_party_change_reissues_the_order_to_the_new_party()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   ' The order's number within series A, typed into the document field below.
                   Dim po As String = CStr(host.Scalar("select CdPoNo from TrnPurchaseOrder where AutoNo = (select max(AutoNo) from TrnPurchaseOrder)"))
                   Dim f = Open(Of Frm_POPartyChange)(main, main.POChangePartyToolStripMenuItem)
                   f.gridtxtseries.TextBox1.Text = "A"
                   ' Enter with no document number is refused.
                   Assert.Equal({"Enter Proper Document No. ! ! !"}, Answering(Sub() KeyPress(f.gridtxtDocNo.TextBox1, ChrW(13))))
                   f.gridtxtDocNo.TextBox1.Text = po
                   KeyPress(f.gridtxtDocNo.TextBox1, ChrW(13))
                   ' Loading the order shows its current party.
                   Assert.Equal("STEEL TRADERS", f.txtPartyname.Text)
                   f.gridtxtNewParty.TextBox1.Text = "IRON HOUSE"
                   KeyPress(f.gridtxtNewParty.TextBox1, ChrW(13))
                   ' Whatever the save asks is answered; the database checks below decide.
                   Answering(Sub() f.btnsave1.PerformClick())
                   f.Close()
                   LogOff(main)
                   ' Exactly one current order in series A with this number, now for party 8002.
                   Assert.Equal(8002L, CLng(host.Scalar("select CdPartyNm from TrnPurchaseOrder where IsEditDel = 'C' and Series = 'A' and CdPoNo = @p0", po)))
                   ' Its lines still total the 12 of the original order.
                   Assert.Equal(12.0, CDbl(host.Scalar("select sum(l.POQty) from TrnPOL l join TrnPurchaseOrder p on p.EntNo = l.EntNo where p.IsEditDel = 'C' and p.Series = 'A' and p.CdPoNo = @p0", po)))
               End Sub)
    End Sub
    <Fact>
    Public Sub PO_party_change_refuses_the_number_of_an_order_that_is_no_longer_current()
        ' Order A-99999 was deleted: its number is still in the table, but no current order has it.
        host.Exec("insert into TrnPurchaseOrder (EntNo, Series, CdPoNo, IsEditDel) values (-931, 'A', 99999, 'D')")
        ' Counted after the deleted row is added, so any order the form made would raise it.
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnPurchaseOrder"))
        Dim said As New List(Of String)
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       Dim f = Open(Of Frm_POPartyChange)(main, main.POChangePartyToolStripMenuItem)
                       f.gridtxtseries.TextBox1.Text = "A"
                       f.gridtxtDocNo.TextBox1.Text = "99999"
                       ' Messages from each step are collected in order and compared together at
                       ' the end.
                       said.AddRange(Answering(Sub() KeyPress(f.gridtxtDocNo.TextBox1, ChrW(13))))
                       f.gridtxtNewParty.TextBox1.Text = "IRON HOUSE"
                       said.AddRange(Answering(Sub() f.btnsave1.PerformClick()))
                       f.Close()
                       LogOff(main)
                   End Sub)
            Assert.Equal(before, CInt(host.Scalar("select count(*) from TrnPurchaseOrder")))
            ' Three refusals in order across the Enter and the save, the last one for the party,
            ' which was typed but never confirmed.
            Assert.Equal({"Enter Proper Document No. ! ! !", "Enter Proper Document No. ! ! !", "Enter Proper Party Name ! ! ! "}, said)
        Finally
            ' Removes the seeded row whatever the outcome.
            host.Exec("delete from TrnPurchaseOrder where EntNo = -931")
        End Try
    End Sub
    <Fact>
    Public Sub Encloser_encloses_the_chosen_GRN()
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnGRNENC"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Received(main)
                   Entries.GRN(main)
                   ' List entries begin with series, space and number, so the prefix with a
                   ' trailing space keeps A 12 from matching A 123.
                   Dim grn As String = "A " & CStr(host.Scalar("select CdGRNNo from TrnGRN where EntNo = (select max(EntNo) from TrnGRN)"))
                   ' The menu item opens the form as an MDI child, found next among MdiChildren.
                   Answering(Sub() main.GRNEncloserToolStripMenuItem1.PerformClick())
                   Dim f = main.MdiChildren.OfType(Of Frm_Encloser)().First()
                   f.CheckedListBox1.SelectedIndex = f.CheckedListBox1.Items.Cast(Of String)().ToList().FindIndex(Function(x) x.StartsWith(grn & " "))
                   ' A left click at (5, 5) on the selected entry ticks it.
                   Raise(f.CheckedListBox1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   ' Answered No, nothing is saved.
                   Answering(Sub() f.btnsave1.PerformClick(), "No")
                   Assert.Equal(before, CInt(host.Scalar("select count(*) from TrnGRNENC")))
                   ' Pressed again without the "No" reply, the save inserts the record.
                   Assert.Contains("Record Is Successfully Inserted !!", Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal(before + 1, CInt(host.Scalar("select count(*) from TrnGRNENC")))
        ' GRNEncloseStatus '1' marks the newest GRN as enclosed.
        Assert.Equal("1", CStr(host.Scalar("select GRNEncloseStatus from TrnGRN where EntNo = (select max(EntNo) from TrnGRN)")))
    End Sub
    <Fact>
    Public Sub Encloser_totals_only_the_ticked_receipts_of_each_series()
        ' Receipts Y-951 and Z-952 are ticked; Y-952 and Z-951 share their series and numbers but are not.
        Try
            Ui.Run(Sub()
                       Dim main As MDIParent1 = LogIn()
                       ' Each entry is series, number and an amount that also sets EntNo 9000 +
                       ' amount: 9010, 9020, 9040 and 9080.
                       For Each g In {({"Y", "951", "10"}), ({"Y", "952", "20"}), ({"Z", "951", "40"}), ({"Z", "952", "80"})}
                           host.Exec("insert into TrnGRN (EntNo, series, CdGRNNo, GRNDt, CdSupplier, IsEditDel, GRNEncloseStatus, Branchno, PassingAmt) values (@p0, @p1, @p2, @p3, 8001, 'C', 0, @p4, @p5)",
                                     9000 + CInt(g(2)), g(0), CInt(g(1)), Date.Today, branchno, CDbl(g(2)))
                       Next
                       Answering(Sub() main.GRNEncloserToolStripMenuItem1.PerformClick())
                       Dim f = main.MdiChildren.OfType(Of Frm_Encloser)().First()
                       ' The trailing space keeps each prefix to its own entry.
                       For Each no In {"Y 951 ", "Z 952 "}
                           f.CheckedListBox1.SelectedIndex = f.CheckedListBox1.Items.Cast(Of String)().ToList().FindIndex(Function(x) x.StartsWith(no))
                           Raise(f.CheckedListBox1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                       Next
                       ' 10 + 80 = 90 with two decimals; mixing series with numbers would give 20
                       ' + 40 = 60, and all four would give 150.
                       Assert.Equal("90.00", f.txttotpassamt.Text)
                       f.Close()
                       LogOff(main)
                   End Sub)
        Finally
            ' Removes the four seeded receipts whatever the outcome.
            host.Exec("delete from TrnGRN where series in ('Y', 'Z') and CdGRNNo in (951, 952)")
        End Try
    End Sub
    <Fact>
    Public Sub Encloser_save_with_an_empty_date_asks_for_the_date()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Answering(Sub() main.GRNEncloserToolStripMenuItem1.PerformClick())
                   Dim f = main.MdiChildren.OfType(Of Frm_Encloser)().First()
                   ' The encloser date is emptied, so the save must stop at it.
                   f.mtbencdate.Text = ""
                   Assert.Equal({"Enter the GRNENC Date !!!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub MIN_saved_without_a_date_asks_for_the_date()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
                   ' With the date emptied, the save must stop at the date before any other check.
                   f.mtbmindate.Text = ""
                   Assert.Equal({"Enter the MIN Date !!!"}, Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub MIN_updated_under_a_new_number_saves_its_lines()
        ' Derived from the current row count, which grows with every run, so each run picks a
        ' different number.
        Dim minNo As Long = 900000 + CLng(host.Scalar("select count(*) from TrnMIN"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   Entries.MIN(main)
                   Dim ent As String = CStr(host.Scalar("select max(EntNo) from TrnMIN"))
                   Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
                   Messages(Sub() f.btnsearch1.PerformClick())
                   ' Column 14 of the search grid holds EntNo; the row is chosen before the
                   ' double-click loads it.
                   f.MSF1.Row = Enumerable.Range(1, f.MSF1.Rows - 1).First(Function(r) f.MSF1.TextMatrix(r, 14) = ent)
                   ' Double-clicking the grid inside MSF1 loads the note into the form.
                   Messages(Sub() Raise(f.MSF1.Controls.OfType(Of DataGridView)().First(), "OnDoubleClick", EventArgs.Empty))
                   ' Given another number, the note is saved anew under it with its two lines.
                   f.txtminno.Text = CStr(minNo)
                   Assert.Contains("Record Is Successfully Updated !!", Answering(Sub() f.btnsave1.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The note found by the new CdMINNo, current, has its two lines current as well.
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnMINL where IsEditDel = 'C' and EntNo = (select EntNo from TrnMIN where CdMINNo = @p0 and IsEditDel = 'C')", minNo)))
    End Sub
    <Fact>
    Public Sub MIN_tax_grid_with_import_VAT_opens_no_editor_on_the_VAT_row()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
                   f.cmbcomd.SelectedItem = "GENERAL"
                   ' Import VAT is ticked with the mouse.
                   Messages(Sub() Raise(f.cbimtoimvat, "OnClick", EventArgs.Empty))
                   Assert.True(f.cbimtoimvat.Checked)
                   Dim grid = f.MSFTax.Controls.OfType(Of DataGridView)().First()
                   ' The VAT row (slot 7) keeps its rate; the cess row (slot 3) takes one in column 3.
                   f.MSFTax.Row = Enumerable.Range(1, f.MSFTax.Rows - 1).First(Function(r) f.MSFTax.TextMatrix(r, 7) = "7") : f.MSFTax.Col = 3
                   Raise(grid, "OnClick", EventArgs.Empty)
                   ' No editor over the VAT rate.
                   Assert.False(f.TxtSet1.Visible)
                   f.MSFTax.Row = Enumerable.Range(1, f.MSFTax.Rows - 1).First(Function(r) f.MSFTax.TextMatrix(r, 7) = "3") : f.MSFTax.Col = 3
                   Raise(grid, "OnClick", EventArgs.Empty)
                   ' The cess rate opens the editor.
                   Assert.True(f.TxtSet1.Visible)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub Purchase_bill_passed_above_its_total_posts_the_difference_as_positive_amounts()
        Dim bill As String = "PJ-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Purchase)(main, main.PurchaseEntryToolStripMenuItem)
                   f.cmbtype.SelectedItem = "CREDIT"
                   f.GridtxtPartyNm.TextBox1.Text = "STEEL TRADERS"
                   KeyPress(f.GridtxtPartyNm.TextBox1, ChrW(13))
                   f.txtbillno.Text = bill
                   f.MSF.Row = 1 : f.MSF.Col = 4
                   f.AtxtSet.TextBox1.Text = "BOLT M8"
                   KeyPress(f.AtxtSet.TextBox1, ChrW(13))
                   KeyPress(f.TxtSet, ChrW(13))
                   f.cmbunit.Text = "NOS"
                   KeyPress(f.cmbunit, ChrW(13))
                   ' 15 BOLT M8 at 10 = 150; with 5% VAT and 1% cess of it 157.575, rounded to
                   ' 158.
                   f.TxtSet.Text = "15"
                   KeyPress(f.TxtSet, ChrW(13))
                   f.TxtSet.Text = "10"
                   KeyPress(f.TxtSet, ChrW(13))
                   KeyPress(f.TxtSet, ChrW(13))
                   f.cmbcomd.SelectedItem = "GENERAL"
                   f.MSF1.Row = 1 : f.MSF1.Col = 3
                   f.TxtSet1.Text = f.MSF1.TextMatrix(1, 3)
                   KeyPress(f.TxtSet1, ChrW(13))
                   f.GridtxtPurHead.TextBox1.Text = "PURCHASE ACCOUNT"
                   KeyPress(f.GridtxtPurHead.TextBox1, ChrW(13))
                   ' The bill totals 158; the supplier is passed 160, the 2 going to IRON HOUSE.
                   f.txtPassingAmt.Text = "160"
                   f.gridtxtJVAc.TextBox1.Text = "IRON HOUSE"
                   Assert.Equal({"Record Is Successfully Inserted !!"}, Answering(Sub() f.btnsave.PerformClick()))
                   f.Close()
                   LogOff(main)
               End Sub)
        Dim pur As String = "(select EntNo from TrnPur where InvNo = '" & bill & "')"
        ' Etyp 'Pcr' carries the difference: IRON HOUSE (8002) is debited 160 - 158 = 2.
        Assert.Equal(2.0, CDbl(host.Scalar("select DrAmt from TrnLedger where Data = 'PUR' and Etyp = 'Pcr' and EntNo = " & pur & " and CdAcc = 8002")))
        ' Net credit on the supplier over every PUR posting of the bill is the 160 passed.
        Assert.Equal(160.0, CDbl(host.Scalar("select sum(CrAmt) - sum(DrAmt) from TrnLedger where Data = 'PUR' and EntNo = " & pur & " and CdAcc = 8001")))
    End Sub
    <Fact>
    Public Sub Purchase_line_without_a_commodity_shows_the_round_off_of_its_total()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Purchase)(main, main.PurchaseEntryToolStripMenuItem)
                   f.GridtxtPartyNm.TextBox1.Text = "STEEL TRADERS"
                   KeyPress(f.GridtxtPartyNm.TextBox1, ChrW(13))
                   f.MSF.Row = 1 : f.MSF.Col = 4
                   f.AtxtSet.TextBox1.Text = "BOLT M8"
                   KeyPress(f.AtxtSet.TextBox1, ChrW(13))
                   KeyPress(f.TxtSet, ChrW(13))
                   f.cmbunit.Text = "NOS"
                   KeyPress(f.cmbunit, ChrW(13))
                   f.TxtSet.Text = "5"
                   KeyPress(f.TxtSet, ChrW(13))
                   ' No Enter after the rate: setting the text alone updates the totals asserted
                   ' next.
                   f.TxtSet.Text = "10.15"
                   ' 5 x 10.15 = 50.75, rounded to 51.
                   Assert.Equal("51", f.txtnetamt.Text)
                   ' 51 - 50.75 = 0.25; Val reads the number from the box's text.
                   Assert.Equal(0.25, Val(f.txtrndoff.Text))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
    <Fact>
    Public Sub PO_search_list_double_click_loads_the_order()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Dim po As String = CStr(host.Scalar("select max(EntNo) from TrnPurchaseOrder"))
                   Dim f = Open(Of Frm_PurchaseOrder)(main, main.PurchaseOrderToolStripMenuItem1)
                   Messages(Sub() f.btnsearch1.PerformClick())
                   ' Column 4 of the search list holds EntNo.
                   Dim found = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(4).Value) = po)
                   f.DGV.CurrentCell = found.Cells(0)
                   found.Selected = True
                   ' The double-click's dialogs are collected and not checked; only the loaded
                   ' number matters.
                   Messages(Sub() Raise(f.DGV, "OnDoubleClick", EventArgs.Empty))
                   Dim loaded As String = f.txtpocode.Text
                   f.Close()
                   LogOff(main)
                   ' The order is dropped before the assertion, so a failure still leaves no
                   ' pending order behind.
                   DropPO(po)
                   Assert.Equal(po, loaded)
               End Sub)
    End Sub
    ''' <summary>The last purchase order, approved and lengthened to 42 lines; returns its EntNo.</summary>
    Private Function LongApprovedPO(main As MDIParent1) As String
        Entries.Indent(main)
        Entries.ApproveIndent(main)
        Entries.PurchaseOrder(main)
        Dim po As String = CStr(host.Scalar("select max(EntNo) from TrnPurchaseOrder"))
        ' Each pass copies only rows not marked 'X', the order's own lines, and marks the copies
        ' 'X', so every pass adds the same 2 rows: 2 + 20 x 2 = 42.
        For k = 1 To 20
            host.Exec("insert into TrnPOL (EntNo, CdItem, POQty, Rate, Disc, Amt, Descript, AppQty, RemainPO, indentno, indseries, PendMIN1, Unit, UnitQty, DiffPOqty, PrePOQty, PrePOAmt, DisPer, Status) " &
                      "select EntNo, CdItem, POQty, Rate, Disc, Amt, Descript, AppQty, RemainPO, indentno, indseries, PendMIN1, Unit, UnitQty, DiffPOqty, PrePOQty, PrePOAmt, DisPer, 'X' from TrnPOL where EntNo = @p0 and (Status is null or Status <> 'X')", po)
        Next
        ' Approved straight in the table rather than through the approval form.
        host.Exec("update TrnPurchaseOrder set ApproveStatus = 'A' where EntNo = @p0", po)
        Return po
    End Function
    ''' <summary>Deletes a purchase order these cases made, so that the other cases find only their own orders pending.</summary>
    Private Sub DropPO(po As String)
        ' The line tables are cleared before the order header.
        host.Exec("delete from TrnPOL1 where EntNo = @p0", po)
        host.Exec("delete from TrnPOL where EntNo = @p0", po)
        host.Exec("delete from TrnPurchaseOrder where EntNo = @p0", po)
    End Sub
    <Fact>
    Public Sub PO_print_of_a_long_order_dates_each_next_page()
        ' Path.Combine returns the rooted second argument alone, so this is C:\Temp1\PO.txt.
        Dim printed As String = IO.Path.Combine(host.AppDir, "C:\Temp1\PO.txt")
        Dim po As String = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   po = LongApprovedPO(main)
                   If IO.File.Exists(printed) Then IO.File.Delete(printed)
                   Dim f = Open(Of Frm_PurchaseOrder)(main, main.PurchaseOrderToolStripMenuItem1)
                   f.txtpocode.Text = po
                   ' Print option 2, checked below for the date line.
                   f.cmbprint.Text = "2"
                   ' The text goes to dpnt.exe, which is not here: its failure is the message.
                   Answering(Sub() f.btnprint1.PerformClick())
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Read before DropPO deletes the order, in the dd/MM/yyyy form the page header uses.
        Dim day As String = CDate(host.Scalar("select PODate from TrnPurchaseOrder where EntNo = @p0", po)).ToString("dd/MM/yyyy")
        DropPO(po)
        Assert.Contains("  Date : " & day, IO.File.ReadAllText(printed))
    End Sub
    <Fact>
    Public Sub PO_plain_text_print_of_a_long_order_is_written()
        Dim printed As String = IO.Path.Combine(host.AppDir, "C:\Temp1\PO.txt")
        Dim po As String = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   po = LongApprovedPO(main)
                   If IO.File.Exists(printed) Then IO.File.Delete(printed)
                   Dim f = Open(Of Frm_PurchaseOrder)(main, main.PurchaseOrderToolStripMenuItem1)
                   f.txtpocode.Text = po
                   ' Print option 4 is the plain text layout, checked below for its amount in
                   ' words.
                   f.cmbprint.Text = "4"
                   ' The text goes to dpnt.exe, which is not here: starting it fails after the file is written.
                   Try
                       ' Only a Win32Exception is caught, so any other failure still fails the
                       ' test.
                       Answering(Sub() f.btnprint1.PerformClick())
                   Catch ex As ComponentModel.Win32Exception
                   End Try
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Removed before the assertion, so a failure leaves no pending order.
        DropPO(po)
        Assert.Contains("In Words (", IO.File.ReadAllText(printed))
    End Sub
    <Fact>
    Public Sub PO_of_part_of_an_indent_line_keeps_a_fractional_remainder()
        Dim po As String = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   ' 2.5 of the first line's 4 is ordered.
                   Entries.PurchaseOrder(main, Sub(f) f.msf.TextMatrix(1, 14) = "2.5")
                   LogOff(main)
               End Sub)
        po = CStr(host.Scalar("select max(EntNo) from TrnPurchaseOrder"))
        ' 4 ordered as 2.5 leaves 1.5 to order.
        Dim remain As Double = CDbl(host.Scalar("select RemainPO from TrnPOL where EntNo = @p0 and CdItem = 501", po))
        ' The indent's remainder is set aside, so that other cases find whole indents.
        host.Exec("update TrnIndentL set AppqtyPo = 0, PendPOQty = 0 where EntNo in (select IndentEntno from TrnPOL1 where EntNo = @p0)", po)
        DropPO(po)
        Assert.Equal(1.5, remain)
    End Sub
    <Fact>
    Public Sub Approved_indent_found_by_date_is_cancelled_after_a_repeated_item_code()
        Dim said As New List(Of String)
        Dim ent As Object = Nothing
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   ' The newest approved, current indent that no current order uses, so it can
                   ' still be cancelled.
                   ent = host.Scalar("select max(EntNo) from TrnIndent i where Status = 'A' and IsEditDel = 'C' and not exists " &
                                     "(select * from TrnPOL1 l join TrnPurchaseOrder o on o.EntNo = l.EntNo where l.IndentEntno = i.EntNo and o.IsEditDel = 'C')")
                   ' Builds series-number as column 0 of the search list shows it; ltrim strips
                   ' the padding str adds.
                   Dim no As String = CStr(host.Scalar("select series + '-' + ltrim(str(CdIndNo)) from TrnIndent where EntNo = @p0", ent))
                   ' The approve menu item opens Frm_Indent as an MDI child.
                   Answering(Sub() main.ApproveIndentToolStripMenuItem1.PerformClick())
                   Dim f = main.MdiChildren.OfType(Of Frm_Indent)().First()
                   ' The approved indents of the period, found by date alone.
                   f.cmbrecords.Text = "Approved"
                   f.chkdatewise.Checked = True
                   ' Find with Approved records and the date filter on lists the period's approved
                   ' indents.
                   f.btnfind1.PerformClick()
                   f.DGV.CurrentCell = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = no).Cells(0)
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   ' An item code already on the indent, typed on the trailing row, is refused.
                   f.MSF.Row = f.MSF.Rows - 1 : f.MSF.Col = 2
                   f.griditemcode.TextBox1.Text = "I501"
                   ' The refusal of the repeated code is answered and not checked.
                   Answering(Sub() KeyPress(f.griditemcode.TextBox1, ChrW(13)))
                   ' The cancel's prompt is the only message expected from the delete button.
                   said = Answering(Sub() f.btndelete1.PerformClick())
                   f.Close()
                   LogOff(main)
               End Sub)
        ' Read after the run: the cancelled indent is expected back at 'P' with no approved
        ' quantity.
        Dim status As String = CStr(host.Scalar("select Status from TrnIndent where EntNo = @p0", ent))
        Dim approved As Double = CDbl(host.Scalar("select sum(AppQty) from TrnIndentL where EntNo = @p0", ent))
        ' Set aside, so that the next approval finds its own indent first.
        host.Exec("update TrnIndent set IsEditDel = 'D' where EntNo = @p0", ent)
        Assert.Equal({"Are U Sure Want To Cancel"}, said)
        Assert.Equal("P", status)
        Assert.Equal(0.0, approved)
    End Sub
    <Fact>
    Public Sub Indent_preview_of_an_indent_whose_employee_is_gone_finds_no_data()
        ' Removes the hand-made indent by its negative EntNo before the run and again after it.
        Dim clean As String = "delete from TrnIndent where EntNo = -1000901; delete from TrnIndentL where EntNo = -1000901"
        host.Exec(clean)
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   ' One line of BOLT M8, indented by employee 999, whom the master does not have.
                   host.Exec("insert into TrnIndent (EntNo, series, CdIndNo, IndDate, CdDept, IndBy, IsEditDel, Branchno, Status) values (-1000901, 'A', 90901, getdate(), 10001, 999, 'C', @p0, 'P')", branchno)
                   host.Exec("insert into TrnIndentL (EntNo, CdItem, IQty, Days, ReqDate) values (-1000901, 501, 5, 1, getdate())")
                   Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
                   ' The preview takes EntNo in txtcodeno, not the indent number.
                   f.txtcodeno.Text = "-1000901"
                   f.cmbprint.Text = "1"
                   said = Answering(Sub() f.btnprint1.PerformClick())
                   f.Close()
                   LogOff(main)
               End Sub)
        host.Exec(clean)
        ' The only message is the no-data notice.
        Assert.Equal({"No Data Found."}, said)
    End Sub
    <Fact>
    Public Sub Inspection_refuses_on_the_last_line_more_than_its_unit_quantity()
        Dim said As New List(Of String)
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   Dim irNo As String = Entries.Intimation(main, Entries.MIN(main))
                   ' The last line, 8 NUT M8, came to 2 in the item's unit.
                   host.Exec("update TrnMINL set UnitQty = 2 where CdItem = 502 and EntNo = (select max(EntNo) from TrnMIN)")
                   Dim f = Open(Of Frm_Inspection_Clearance)(main, main.InspectionClearanceToolStripMenuItem)
                   f.gridtxtirno.TextBox1.Text = irNo
                   KeyPress(f.gridtxtirno.TextBox1, ChrW(13))
                   f.MSF.Row = 2 : f.MSF.Col = 16
                   ' Column 14's value is typed into the approved column 16 and confirmed; it is
                   ' more than the unit quantity 2.
                   f.txtmsf.Text = f.MSF.TextMatrix(2, 14)
                   said = Answering(Sub() KeyPress(f.txtmsf, ChrW(13)))
                   f.Close()
                   LogOff(main)
               End Sub)
        ' The unit-quantity check, not the received-quantity one, refuses it.
        Assert.Equal({"You Can't Enter More Than App.Unit Qty"}, said)
    End Sub
End Class
