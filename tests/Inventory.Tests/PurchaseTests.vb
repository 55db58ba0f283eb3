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
End Class
