''' <summary>The items, department head and party that the purchase and stores tests use (added once).</summary>
Friend Module Stores
    Sub Items(host As InventoryHost)
        If CInt(host.Scalar("select count(*) from MstItm where CdItem = 501")) > 0 Then Return
        host.Exec("insert into MstItm (CdItem, ItemNo, ItemNmE, Unit, PurchaseUnit, ItPGrCd, DeptCd, Data, ChkActInact, Approve, ItGrCd, LocNm, Rate, MaxQty, CurrStock, UnitStock, PurUnitStock, Pcs) values " &
                  "(501, 'I501', 'BOLT M8', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 10001, 10001, 10, 0, 0, 0, 0, 1), (502, 'I502', 'NUT M8', 'NOS', 10001, 10001, 10001, 'ITM', 0, '1', 10001, 10001, 4, 0, 0, 0, 0, 1)")
        host.Exec("insert into MstEmp (EmpNm, EmpId, Status, DepId) values ('RAM', 1, 'Y', 10001)")
        host.Exec("insert into MstLedger (LedNmE, CdLed, Approve, TableName, Deactive, AccTy) values ('STEEL TRADERS', 8001, '1', 'Ledger', 'N', 'SC')")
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
    Sub PurchaseOrder(main As MDIParent1)
        Dim f = Open(Of Frm_PurchaseOrder)(main, main.PurchaseOrderToolStripMenuItem1)
        f.cmbpotype.SelectedItem = "Indent"
        MaskedKeyPress(f.mktextboxdt, ChrW(13))
        f.chklistindentno.SetItemChecked(0, True)
        KeyPress(f.chklistindentno, ChrW(13))
        f.txtrefno.Text = "Q-1"
        KeyPress(f.txtrefno, ChrW(13))
        f.gridpartynm.TextBox1.Text = "STEEL TRADERS"
        KeyPress(f.gridpartynm.TextBox1, ChrW(13))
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
    Sub ApprovePO(main As MDIParent1)
        Answering(Sub() main.ApprovePOToolStripMenuItem9.PerformClick())
        Dim f = main.MdiChildren.OfType(Of Frm_ApprovePO)().First()
        f.DGV.CurrentCell = f.DGV.Rows(0).Cells(0)
        Raise(f.DGV, "OnDoubleClick", EventArgs.Empty)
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
End Module

Friend Module MaskedKeys
    ''' <summary>
    ''' A key typed into a MaskedTextBox with a mask: .NET raises its KeyPress event (which the program's date fields
    ''' handle), Mono's MaskedTextBox.OnKeyPress skips it; so the event is raised here as .NET raises it.
    ''' </summary>
    Sub MaskedKeyPress(c As MaskedTextBox, ch As Char)
        Dim key = GetType(Control).GetField("KeyPressEvent", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim events = CType(GetType(ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(c), ComponentModel.EventHandlerList)
        Dim handler = CType(events(key), KeyPressEventHandler)
        If handler IsNot Nothing Then handler(c, New KeyPressEventArgs(ch))
    End Sub
End Module
