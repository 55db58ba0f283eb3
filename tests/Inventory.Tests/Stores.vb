''' <summary>The items, employee, commodity taxes, cost head, bill type and parties that the purchase and stores tests use (added once).</summary>
Friend Module Stores
    Sub Items(host As InventoryHost)
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 501")) > 0 Then Return
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, LocNm, Rate, MaxQty, CurrStock, UnitStock, PurUnitStock, Pcs) values " &
                  "(501, 'I501', 'BOLT M8', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 10001, 10001, 10, 0, 0, 0, 0, 1), (502, 'I502', 'NUT M8', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 10001, 10001, 4, 0, 0, 0, 0, 1)")
        host.Exec("insert into MstEmp (EmpNm, EmpId, Status, DepId) values ('RAM', 1, 'Y', 10001)")
        ' The GENERAL commodity's taxes, as TaxSetMst stores them: VAT 5% on the assessable value (slot 7), and a cess of 1% of the VAT.
        host.Exec("insert into MstComTax (EntNo, MstID, EffDt, comname) values (1, 10001, '2000-01-01', 'GENERAL')")
        host.Exec("insert into MstTaxFeildM (EntNo, TaxName1, Taxper1, Gujarati) values (7, 'VAT', 'VAT', ''), (3, 'CESS', 'CESS', '')")
        host.Exec("insert into MstTaxFeild (EntNo, taxname, addless, Per, TString, SOrder, Display, DOrder, ReVCal) values " &
                  "(1, 'VAT', '+', 5, 'Ass*Tp7/100', 7, 1, 1, 0), (1, 'CESS', '+', 1, 'Ta7*Tp3/100', 3, 1, 2, 0)")
        host.Exec("insert into MstGen (MstID, Name, MstName, Det2Eng) values (10002, 'MAINTENANCE', 'COST HEAD', 'Y'), (10001, 'LOCAL', 'SALE TYPE', NULL)")
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive, AccTy, Other5) values ('STEEL TRADERS', 8001, '1', 'Ledger', 'N', 'SC', ''), ('PURCHASE ACCOUNT', 8100, '1', 'Ledger', 'N', 'PB', ''), ('IRON HOUSE', 8002, '1', 'Ledger', 'N', 'SC', '')")
    End Sub
End Module

''' <summary>Documents entered through the program's own screens, for the tests of the screens that take them further.</summary>
Friend Module Entries
    ''' <summary>An indent of 5 BOLT M8 and 10 NUT M8 by RAM of GENERAL; returns its indent number.</summary>
    Function Indent(main As MDIParent1) As String
        Dim f = Open(Of Frm_Indent)(main, main.IndentToolStripMenuItem1)
        f.gridtxtdepartment.TextBox1.Text = "GENERAL"
        KeyPress(f.gridtxtdepartment.TextBox1, ChrW(13))
        f.gridtxtindentby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtindentby.TextBox1, ChrW(13))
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
        Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
        Return no
    End Function
    ''' <summary>Approves the first pending indent: 4 of the first item, 8 of the second, approved by RAM.</summary>
    Sub ApproveIndent(main As MDIParent1)
        Answering(Sub() main.ApproveIndentToolStripMenuItem1.PerformClick())
        Dim f = main.MdiChildren.OfType(Of Frm_Indent)().First()
        f.DGV.CurrentCell = f.DGV.Rows(0).Cells(0)
        Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
        For r = 1 To 2
            f.MSF.Row = r : f.MSF.Col = 16
            f.txtmsfindent.Text = CStr(r * 4)
            KeyPress(f.txtmsfindent, ChrW(13))
            f.txtmsfindent.Text = ""
            KeyPress(f.txtmsfindent, ChrW(13))
        Next
        f.gridtxtindentby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtindentby.TextBox1, ChrW(13))
        Assert.Contains("Indent Is Approved Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
    End Sub
    ''' <summary>A purchase order from STEEL TRADERS for the first approved indent's lines (4 and 8), at 10 and 20 a piece.</summary>
    Sub PurchaseOrder(main As MDIParent1, Optional beforeRates As Action(Of Frm_PurchaseOrder) = Nothing)
        Dim f = Open(Of Frm_PurchaseOrder)(main, main.PurchaseOrderToolStripMenuItem1)
        f.cmbpotype.SelectedItem = "Indent"
        MaskedKeyPress(f.mktextboxdt, ChrW(13))
        f.chklistindentno.SetItemChecked(0, True)
        KeyPress(f.chklistindentno, ChrW(13))
        f.txtrefno.Text = "Q-1"
        KeyPress(f.txtrefno, ChrW(13))
        f.gridpartynm.TextBox1.Text = "STEEL TRADERS"
        KeyPress(f.gridpartynm.TextBox1, ChrW(13))
        If beforeRates IsNot Nothing Then beforeRates(f)
        For r = 1 To 2
            ' Description, then the quantity as the indent gives it, the rate, the discount and the amount.
            f.txtpomsf.Text = ""
            KeyPress(f.txtpomsf, ChrW(13))
            KeyPress(f.txtdesc, ChrW(13))
            KeyPress(f.txtpomsf, ChrW(13))
            f.txtpomsf.Text = CStr(r * 10)
            For i = 1 To 3
                KeyPress(f.txtpomsf, ChrW(13))
            Next
        Next
        Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
    End Sub
    ''' <summary>Approves the first pending purchase order as ordered, by RAM.</summary>
    Sub ApprovePO(main As MDIParent1, Optional beforeQuantities As Action(Of Frm_ApprovePO) = Nothing)
        Answering(Sub() main.ApprovePOToolStripMenuItem9.PerformClick())
        Dim f = main.MdiChildren.OfType(Of Frm_ApprovePO)().First()
        f.DGV.CurrentCell = f.DGV.Rows(0).Cells(0)
        Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
        If beforeQuantities IsNot Nothing Then beforeQuantities(f)
        For r = 1 To 2
            f.txtpomsf.Text = f.MSF.TextMatrix(r, 14)
            For i = 1 To 3
                KeyPress(f.txtpomsf, ChrW(13))
            Next
        Next
        f.gridtxtappby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtappby.TextBox1, ChrW(13))
        Assert.Contains("PO Is Approve Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
    End Sub
    ''' <summary>A MIN from STEEL TRADERS of the first open approved PO as ordered, received by RAM on bill B-1; returns its number.</summary>
    Function MIN(main As MDIParent1, Optional beforeReceiver As Action(Of Frm_MIN) = Nothing) As String
        Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
        f.cmbtype.SelectedItem = "Purchase Order"
        KeyPress(f.cmbtype, ChrW(13))
        f.Gridtxtsupplier.TextBox1.Text = "STEEL TRADERS"
        KeyPress(f.Gridtxtsupplier.TextBox1, ChrW(13))
        MaskedKeyPress(f.mtbmindate, ChrW(13))
        ' The PO is ticked with the mouse.
        f.CheckedListBox1.SelectedIndex = 0
        f.CheckedListBox1.SetItemChecked(0, True)
        Raise(f.CheckedListBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        For r = 1 To 2
            ' Challan quantity, received quantity and rate as the PO gives them, then the amount.
            f.MSF.Row = r : f.MSF.Col = 20
            f.Txtset.Text = f.MSF.TextMatrix(r, 20)
            For i = 1 To 4
                KeyPress(f.Txtset, ChrW(13))
            Next
        Next
        If beforeReceiver IsNot Nothing Then beforeReceiver(f)
        f.gridtxtrecevby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtrecevby.TextBox1, ChrW(13))
        f.txtbillno.Text = "B-1"
        f.mtbbilldate.Text = f.mtbmindate.Text
        Dim no As String = f.gridtxtseries.TextBox1.Text & "-" & f.txtminno.Text
        Assert.Contains("Record Is Successfully Inserted !!", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
        Return no
    End Function
    ''' <summary>The intimation of a MIN, by RAM; returns its number.</summary>
    Function Intimation(main As MDIParent1, minNo As String) As String
        Dim f = Open(Of Frm_IR)(main, main.IntimationToolStripMenuItem1)
        f.gridtxtminno.TextBox1.Text = minNo
        KeyPress(f.gridtxtminno.TextBox1, ChrW(13))
        f.gridtxtintimation.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtintimation.TextBox1, ChrW(13))
        Dim no As String = f.gridtxtseries.TextBox1.Text & "-" & f.txtirno.Text
        Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
        Return no
    End Function

    ''' <summary>The inspection clearance of an intimation, passing all that was received, by RAM.</summary>
    Sub Inspection(main As MDIParent1, irNo As String, Optional beforePassing As Action(Of Frm_Inspection_Clearance) = Nothing)
        Dim f = Open(Of Frm_Inspection_Clearance)(main, main.InspectionClearanceToolStripMenuItem)
        f.gridtxtirno.TextBox1.Text = irNo
        KeyPress(f.gridtxtirno.TextBox1, ChrW(13))
        If beforePassing IsNot Nothing Then beforePassing(f)
        For r = 1 To 2
            f.MSF.Row = r : f.MSF.Col = 16
            f.txtmsf.Text = f.MSF.TextMatrix(r, 14)
            Assert.Empty(Answering(Sub() KeyPress(f.txtmsf, ChrW(13))))
        Next
        f.Gridtxticby.TextBox1.Text = "RAM"
        KeyPress(f.Gridtxticby.TextBox1, ChrW(13))
        Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
    End Sub

    ''' <summary>Indent, approval, PO, its approval, MIN, intimation and inspection: 4 BOLT M8 at 10 and 8 NUT M8 at 20 received and passed.</summary>
    Function Received(main As MDIParent1) As String
        Indent(main)
        ApproveIndent(main)
        PurchaseOrder(main)
        ApprovePO(main)
        Dim minNo As String = MIN(main)
        Inspection(main, Intimation(main, minNo))
        Return minNo
    End Function
    ''' <summary>An issue of 3 BOLT M8 to the GENERAL department for MAINTENANCE, a new slip, by and to RAM; returns its number.</summary>
    Function Issue(main As MDIParent1, Optional beforeSave As Action(Of Frm_Issue) = Nothing) As String
        Dim f = Open(Of Frm_Issue)(main, main.IssueToolStripMenuItem1)
        f.griddepart.TextBox1.Text = "GENERAL"
        KeyPress(f.griddepart.TextBox1, ChrW(13))
        f.MSF1.Row = 1 : f.MSF1.Col = 4
        f.gridtxtitemname.TextBox1.Text = "BOLT M8"
        KeyPress(f.gridtxtitemname.TextBox1, ChrW(13))
        f.txtmsf1.Text = "3"
        KeyPress(f.txtmsf1, ChrW(13))
        f.gridtxtcosthead.TextBox1.Text = "MAINTENANCE"
        KeyPress(f.gridtxtcosthead.TextBox1, ChrW(13))
        f.txtslipno.Text = "S" & Guid.NewGuid().ToString("N").Substring(0, 6)
        f.gridtxtissueby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtissueby.TextBox1, ChrW(13))
        f.gridtxtissueto.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtissueto.TextBox1, ChrW(13))
        If beforeSave IsNot Nothing Then beforeSave(f)
        Dim no As String = f.txtissueno.Text
        Assert.Contains("Data Is Inserted Sucessfully", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
        Return no
    End Function
    ''' <summary>A GRN of STEEL TRADERS' first open inspection clearance, its rates confirmed, on bill B-1 to PURCHASE ACCOUNT, prepared by RAM.</summary>
    Sub GRN(main As MDIParent1, Optional beforeSave As Action(Of Frm_GRN) = Nothing)
        Dim f = Open(Of Frm_GRN)(main, main.GRNToolStripMenuItem1)
        f.gridtxtpartynm.TextBox1.Text = "STEEL TRADERS"
        KeyPress(f.gridtxtpartynm.TextBox1, ChrW(13))
        f.CheckedListBox1.SelectedIndex = 0
        Raise(f.CheckedListBox1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        For r = 1 To 2
            f.MSF.Row = r : f.MSF.Col = 14
            f.Txtset.Text = f.MSF.TextMatrix(r, 14)
            KeyPress(f.Txtset, ChrW(13))
        Next
        f.gridtxtpreparedby.TextBox1.Text = "RAM"
        KeyPress(f.gridtxtpreparedby.TextBox1, ChrW(13))
        f.cmbbilltype.SelectedItem = "LOCAL"
        f.txtbillno.Text = "B-1"
        f.mtbbilldate.Text = f.mtbgrndate.Text
        f.TxtBillAmt.Text = f.txtpassingamount.Text
        If beforeSave IsNot Nothing Then beforeSave(f)
        f.CmbGrnHd.SelectedItem = "PURCHASE ACCOUNT"
        Assert.Contains("Record Is Successfully Inserted !!", Answering(Sub() f.btnsave1.PerformClick()))
        f.Close()
    End Sub
End Module

Friend Module MaskedKeys
    ''' <summary>
    ''' A key typed into a MaskedTextBox with a mask: .NET raises its KeyPress event (which the program's date fields
    ''' handle), Mono's MaskedTextBox.OnKeyPress skips it; so the event is raised here as .NET raises it.
    ''' </summary>
    Sub MaskedKeyPress(c As MaskedTextBox, ch As Char)
        Dim handler = CType(EventHandlerOf(c, GetType(Control), "KeyPressEvent"), KeyPressEventHandler)
        If handler IsNot Nothing Then handler(c, New KeyPressEventArgs(ch))
    End Sub

    ''' <summary>The handlers attached to a control's event, found by the key field that <paramref name="owner"/> declares for it, for raising an event as .NET raises it where Mono does not.</summary>
    Function EventHandlerOf(c As Control, owner As Type, keyField As String) As [Delegate]
        Dim key = owner.GetField(keyField, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim events = CType(GetType(ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(c), ComponentModel.EventHandlerList)
        Return events(key)
    End Function
End Module
