Imports Inventory

''' <summary>Issue 9's purchase chain: Indent (and its approval), Purchase Order, MIN, GRN, Purchase.</summary>
<Collection("Inventory")>
Public Class PurchaseTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
        Stores.Items(host)
    End Sub

    <Fact>
    Public Sub Indent_saves_its_lines_and_opens_again()
        Dim before As Integer = CInt(host.Scalar("select count(*) from TrnIndent"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
                   f.gridtxtdepartment.TextBox1.Text = "GENERAL"
                   KeyPress(f.gridtxtdepartment.TextBox1, ChrW(13))
                   f.gridtxtindentby.TextBox1.Text = "RAM"
                   KeyPress(f.gridtxtindentby.TextBox1, ChrW(13))
                   ' A code that is no item is refused.
                   f.MSF.Row = 1 : f.MSF.Col = 2
                   f.griditemcode.TextBox1.Text = "NOSUCH"
                   Assert.Equal({"'NOSUCH' is not in the list."}, Answering(Sub() KeyPress(f.griditemcode.TextBox1, ChrW(13))))
                   Dim row As Integer = 1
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
                   Dim no As String = f.txtindentno.Text
                   Assert.Equal({"Are U Sure Want To Insert", "Data Is Inserted Sucessfully"}, Answering(Sub() f.btnsave1.PerformClick()))
                   ' Found again from the search list, it shows its two items.
                   f.btnsearch1.PerformClick()
                   Dim found = f.DGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value).EndsWith("-" & no))
                   f.DGV.CurrentCell = found.Cells(0)
                   Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal({"BOLT M8", "NUT M8"}, {f.MSF.TextMatrix(1, 4), f.MSF.TextMatrix(2, 4)}.OrderBy(Function(x) x))
                   f.Close()
                   LogOff(main)
               End Sub)
        Assert.Equal(before + 1, CInt(host.Scalar("select count(*) from TrnIndent")))
        Assert.Equal(15.0, CDbl(host.Scalar("select sum(l.IQty) from TrnIndentL l where l.EntNo = (select max(EntNo) from TrnIndent)")))
    End Sub
    <Fact>
    Public Sub Approve_indent_sets_the_approved_quantities()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   LogOff(main)
               End Sub)
        Dim last As String = "(select max(EntNo) from TrnIndent where Status = 'A')"
        Assert.Equal(12.0, CDbl(host.Scalar("select sum(AppQty) from TrnIndentL where EntNo = " & last)))
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnIndent where EntNo = " & last & " and AppBy = 1")))
    End Sub

    <Fact>
    Public Sub Purchase_order_takes_the_approved_indent_and_clears_its_balance()
        Dim open As String = "select isnull(sum(AppqtyPo), 0) from TrnIndentL"
        Dim before As Double
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   before = CDbl(host.Scalar(open))
                   ' Saved before any rate is given, it is refused.
                   Entries.PurchaseOrder(main, Sub(f) Assert.Equal({"Please Enter The Rate"}, Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Dim po As String = "(select max(EntNo) from TrnPurchaseOrder)"
        Assert.Equal(200.0, CDbl(host.Scalar("select sum(Amt) from TrnPOL where EntNo = " & po)))
        Assert.Equal("P", CStr(host.Scalar("select ApproveStatus from TrnPurchaseOrder where EntNo = " & po)))
        Assert.Equal(before - 12, CDbl(host.Scalar(open)))
    End Sub

    <Fact>
    Public Sub Approve_PO_needs_the_approved_quantities()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main, Sub(f) Assert.Contains("Please Enter Approve Quantity.", Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Assert.Equal("A", CStr(host.Scalar("select ApproveStatus from TrnPurchaseOrder where EntNo = (select max(EntNo) from TrnPurchaseOrder)")))
    End Sub

    <Fact>
    Public Sub MIN_receives_the_approved_PO_into_stock_with_its_taxes()
        Dim stock As Double = CDbl(host.Scalar("select isnull(UnitStock, 0) from MstItm where CdItem = 501"))
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Entries.Indent(main)
                   Entries.ApproveIndent(main)
                   Entries.PurchaseOrder(main)
                   Entries.ApprovePO(main)
                   Entries.MIN(main, Sub(f) Assert.Contains("Please Enter The Received By !!", Answering(Sub() f.btnsave1.PerformClick())))
                   LogOff(main)
               End Sub)
        Dim min As String = "(select max(EntNo) from TrnMIN)"
        Assert.Equal(2, CInt(host.Scalar("select count(*) from TrnMINL where EntNo = " & min)))
        ' Assessable 4 x 10 + 8 x 20 = 200; VAT 5% of it (Ass*Tp7/100) = 10; cess 1% of the VAT (Ta7*Tp3/100) = 0.10.
        Assert.Equal(10.0, CDbl(host.Scalar("select Ta7 from TrnMIN where EntNo = " & min)))
        Assert.Equal(0.1, CDbl(host.Scalar("select Ta3 from TrnMIN where EntNo = " & min)), 6)
        Assert.Equal(210.0, CDbl(host.Scalar("select TotAmt from TrnMIN where EntNo = " & min)))
        Assert.Equal(stock + 4, CDbl(host.Scalar("select UnitStock from MstItm where CdItem = 501")))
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
                   Dim minNo As String = Entries.MIN(main)
                   Entries.Inspection(main, Entries.Intimation(main, minNo),
                                      Sub(f)
                                          ' More than was received is refused as it is typed.
                                          f.MSF.Row = 1 : f.MSF.Col = 16
                                          Assert.Equal({"You Can't Enter More Than Received Qty"}, Answering(Sub() f.txtmsf.Text = "5"))
                                          Assert.Equal("", f.txtmsf.Text)
                                      End Sub)
                   LogOff(main)
               End Sub)
        Dim min As String = "(select max(EntNo) from TrnMIN)"
        Assert.Equal(1, CInt(host.Scalar("select count(*) from TrnIntimation where MINEntNo = " & min)))
        Assert.Equal(12.0, CDbl(host.Scalar("select sum(ApprovedQty) from TrnMINL where EntNo = " & min)))
    End Sub
End Class
