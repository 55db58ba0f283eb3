Imports Inventory

''' <summary>Frm_MIN's item cell editor (Atxtset), Frm_MINReport's exit button and Frm_EquipmentOpening's list grid.</summary>
<Collection("Inventory")>
Public Class EntryTests
    ReadOnly host As InventoryHost

    Public Sub New(host As InventoryHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub MIN_item_editor_fills_the_row_from_the_item_master()
        host.Exec("IF NOT EXISTS (select 1 from MstItm where ItemNo='IT901') INSERT INTO MstItm (CdItem, ItemNo, ItemNmE, Unit, LocNm, Data, Approve, ChkActInact) VALUES (901, 'IT901', 'HEX BOLT M8', 'NOS', 90001, 'ITM', '1', 0)")
        host.Exec("IF NOT EXISTS (select 1 from MstGen where MstID=90001 and MstName='LOCATION') INSERT INTO MstGen (MstID, Name, MstName) VALUES (90001, 'STORE A', 'LOCATION')")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
                   f.cmbtype.Text = "Direct"
                   f.MSF.Row = 1
                   f.MSF.Col = 4
                   ' A blank item is refused on the first row.
                   f.Atxtset.TextBox1.Text = ""
                   Assert.Equal({"Please Enter The Item Name !!!"}, Messages(Sub() KeyPress(f.Atxtset.TextBox1, ChrW(13))))
                   f.Atxtset.TextBox1.Text = "NO SUCH ITEM"
                   Assert.Equal({"Enter Name Is Not Match With DataBase"}, Messages(Sub() KeyPress(f.Atxtset.TextBox1, ChrW(13))))
                   Assert.Equal("", f.MSF.get_TextMatrix(1, 2))
                   f.Atxtset.TextBox1.Text = "HEX BOLT M8"
                   Assert.Empty(Messages(Sub() KeyPress(f.Atxtset.TextBox1, ChrW(13))))
                   Assert.Equal("IT901", f.MSF.get_TextMatrix(1, 2))
                   Assert.Equal("HEX BOLT M8", f.MSF.get_TextMatrix(1, 4))
                   Assert.Equal("NOS", f.MSF.get_TextMatrix(1, 10))
                   Assert.Equal("STORE A", f.MSF.get_TextMatrix(1, 14))
                   ' The cursor goes on to the purchase unit, offered as the item's unit.
                   Assert.Equal(6, f.MSF.Col)
                   Assert.True(f.cmbunit.Visible)
                   Assert.Equal("NOS", f.cmbunit.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub MIN_quantity_typed_from_a_decimal_point_goes_on_to_the_amount()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_MIN)(main, main.MaterialInwardNoteToolStripMenuItem)
                   f.cmbtype.Text = "Direct"
                   f.MSF.set_TextMatrix(1, 24, "10")
                   f.MSF.Row = 1
                   f.MSF.Col = 22
                   ' The quantity is typed one key at a time: first the point alone, then ".5".
                   f.Txtset.Text = "."
                   f.Txtset.Text = ".5"
                   Assert.Equal("5.00", f.MSF.get_TextMatrix(1, 36))
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub MIN_report_exit_closes_the_report()
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_MINReport)(main, main.MINRepotToolStripMenuItem)
                   f.btnexit1.PerformClick()
                   Assert.True(f.IsDisposed)
                   Assert.Empty(main.MdiChildren)
                   LogOff(main)
               End Sub)
    End Sub

    <Fact>
    Public Sub Enter_on_an_equipment_opening_in_the_list_opens_it_for_editing()
        host.Exec("IF NOT EXISTS (select 1 from MstItm where ItemNo='EQ902') INSERT INTO MstItm (CdItem, ItemNo, ItemNmE, Unit, Data, Approve, ChkActInact) VALUES (902, 'EQ902', 'GEAR BOX', 'NOS', 'ITM', '1', 0)")
        host.Exec("INSERT INTO TrnEQPL (EntNo, PartNo, UQty, Amount, Data, ItemCode) VALUES (-1000001, 'EQ902', 3, 450, 'OPN', 902)")
        Ui.Run(Sub()
                   Dim main As MDIParent1 = LogIn()
                   Dim f = Open(Of Frm_EquipmentOpening)(main, main.EquipmentOpeningToolStripMenuItem)
                   Assert.Equal("-1000001", f.MSF.get_TextMatrix(1, 7))
                   f.MSF.Row = 1
                   KeyPress(f.MSF.Controls.OfType(Of DataGridView)().Single(), ChrW(13))
                   Assert.Equal("EDIT MODE", f.lblmode.Text)
                   Assert.Equal("GEAR BOX", f.gridtxtitemname.TextBox1.Text)
                   Assert.Equal("3", f.txtqty.Text)
                   Assert.Equal("450", f.txtamt.Text)
                   f.Close()
                   LogOff(main)
               End Sub)
    End Sub
End Class
