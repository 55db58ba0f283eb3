' Loads one saved purchase order, chosen by its entry number, into the purchase order form in edit
' mode. A header query fills the header fields and sets save, delete and print from the user's
' rights and the order's approval state. The PO type it reads (Indent or Direct) then picks one of
' two line queries whose column positions differ; each line becomes a row of the msf grid while
' Amt is summed into the displayed total. For Indent orders the linked indents are listed, every
' TrnPOL1 line is loaded into MSF3, and the first grid item's PO quantity is spread over its
' matching indent lines in msf2. A last query puts the saving user, date and host in the title
' bar, with the form's connection cn and the fields cmd and dr reused by each query in turn.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form
#Region "Methods VS"

    ' Set Record In Textboxes for Edit


    Sub filltextbox(ByVal ent As Integer)
        ' The entry number is kept in the form field entnocd, and every query below binds @EntNo
        ' from it as a string parameter, so the header, line, indent and audit queries all read
        ' the same purchase order.
        entnocd = ent
        chkDeleteRow.Checked = False
        lblmode.Text = "EDIT MODE"
        lbltitle.Text = "PURCHASE ORDER FORM"
        ' Series, PO number and PO type are locked in edit mode, so the record's identity and the
        ' Indent/Direct choice that decides how its lines are read cannot change here; the search
        ' panel is hidden as well.
        gridtxtseries.TextBox1.Enabled = False
        txtpono.Enabled = False
        panelsearch.Visible = False
        txtdispamt.Visible = True
        lbltotal.Visible = True
        cmbpotype.Enabled = False
        ' The displayed amount and its accumulator dispamt1 are reset because the line loop adds
        ' each line's Amt to dispamt1; without the reset, loading a second order would add onto
        ' the first order's total.
        txtdispamt.Text = ""
        dispamt1 = 0
        ' Delete and print follow the user's rights directly; save stays on if the user may either
        ' edit or add, and is off only when both rights are zero.
        btndelete1.Enabled = IIf(URights.Del = 0, False, True)
        btnprint1.Enabled = IIf(URights.Printing = 0, False, True)
        If URights.Edit = 0 And URights.Add = 0 Then
            btnsave1.Enabled = False
        Else
            btnsave1.Enabled = True
        End If

        ' The code below reads this header by index: 0 POTyp, 1 EntNo, 2 Series, 3 CdPoNo, 4
        ' PODate, 5 RefNo, 6 LedNmE, 7 to 16 T1 to T10, so the select list order must not change.
        ' The INNER JOIN returns no row for an order whose party has no MstLedger entry.
        cmd = New SqlCommand("SELECT dbo.TrnPurchaseOrder.POTyp, dbo.TrnPurchaseOrder.EntNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPoNo,dbo.TrnPurchaseOrder.PODate, dbo.TrnPurchaseOrder.RefNo, dbo.MstLedger.LedNmE,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,TrnPurchaseOrder.ApproveStatus,TrnPurchaseOrder.ChangeParty FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo = @EntNo", cn)
        cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
        ' Closing and reopening the shared connection before each ExecuteReader in this method
        ' means every reader starts on a freshly opened connection, whatever the previous query
        ' left open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            ' An approved order (ApproveStatus A) or one flagged ChangeParty Y is read-only: save
            ' and delete are switched off even when the rights above allowed them.
            If NullStr(dr("ApproveStatus")) = "A" Or NullStr(dr("ChangeParty")) = "Y" Then
                btnsave1.Enabled = False
                btndelete1.Enabled = False
            End If
            ' Pattern used for every field in this method: Convert.ToString of a NULL gives an
            ' empty string, which passes the first test, so it is IsDBNull that turns NULL into an
            ' empty field; the first test only skips a value that is exactly one space.
            If System.Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) = False Then
                cmbpotype.Text = dr.GetString(0)
            Else
                cmbpotype.Text = ""
            End If
            If System.Convert.ToString(dr.GetValue(1)) <> " " And IsDBNull(dr.GetValue(1)) = False Then
                ' EntNo is read with GetInt64, so the column must come back as a 64-bit integer or
                ' the read throws.
                txtpocode.Text = dr.GetInt64(1)
            Else
                txtpocode.Text = ""
            End If
            If System.Convert.ToString(dr.GetValue(2)) <> " " And IsDBNull(dr.GetValue(2)) = False Then
                gridtxtseries.TextBox1.Text = dr.GetString(2)
                ' gridvis is called in both branches, so it runs whether the series was set or
                ' cleared.
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(3)) <> " " And IsDBNull(dr.GetValue(3)) = False Then
                txtpono.Text = dr.GetInt64(3)
            Else
                txtpono.Text = ""
            End If
            If System.Convert.ToString(dr.GetValue(4)) <> " " And IsDBNull(dr.GetValue(4)) = False Then
                ' VB6.Format treats mm after dd as the month, so the box gets day, month and
                ' four-digit year without any time part.
                mktextboxdt.Text = VB6.Format(dr.GetDateTime(4).Date, "dd/mm/yyyy")
            Else
                mktextboxdt.Text = ""
            End If
            If System.Convert.ToString(dr.GetValue(5)) <> " " And IsDBNull(dr.GetValue(5)) = False Then
                txtrefno.Text = dr.GetString(5)
            Else
                txtrefno.Text = ""
            End If

            ' Column 6 (LedNmE) is skipped here and read by name further down; columns 7 to 16 (T1
            ' to T10) go in order to gridtxtpo1 to gridtxtpo10.
            If System.Convert.ToString(dr.GetValue(7)) <> " " And IsDBNull(dr.GetValue(7)) = False Then
                gridtxtpo1.TextBox1.Text = dr.GetString(7)
                gridtxtpo1.gridvis()
            Else
                gridtxtpo1.TextBox1.Text = ""
                gridtxtpo1.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(8)) <> " " And IsDBNull(dr.GetValue(8)) = False Then
                gridtxtpo2.TextBox1.Text = dr.GetString(8)
                gridtxtpo2.gridvis()
            Else
                gridtxtpo2.TextBox1.Text = ""
                gridtxtpo2.gridvis()
            End If


            If System.Convert.ToString(dr.GetValue(9)) <> " " And IsDBNull(dr.GetValue(9)) = False Then
                gridtxtpo3.TextBox1.Text = dr.GetString(9)
                gridtxtpo3.gridvis()
            Else
                gridtxtpo3.TextBox1.Text = ""
                gridtxtpo3.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(10)) <> " " And IsDBNull(dr.GetValue(10)) = False Then
                gridtxtpo4.TextBox1.Text = dr.GetString(10)
                gridtxtpo4.gridvis()
            Else
                gridtxtpo4.TextBox1.Text = ""
                gridtxtpo4.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(11)) <> " " And IsDBNull(dr.GetValue(11)) = False Then
                gridtxtpo5.TextBox1.Text = dr.GetString(11)
                gridtxtpo5.gridvis()
            Else
                gridtxtpo5.TextBox1.Text = ""
                gridtxtpo5.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(12)) <> " " And IsDBNull(dr.GetValue(12)) = False Then
                gridtxtpo6.TextBox1.Text = dr.GetString(12)
                gridtxtpo6.gridvis()
            Else
                gridtxtpo6.TextBox1.Text = ""
                gridtxtpo6.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(13)) <> " " And IsDBNull(dr.GetValue(13)) = False Then
                gridtxtpo7.TextBox1.Text = dr.GetString(13)
                gridtxtpo7.gridvis()
            Else
                gridtxtpo7.TextBox1.Text = ""
                gridtxtpo7.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(14)) <> " " And IsDBNull(dr.GetValue(14)) = False Then
                gridtxtpo8.TextBox1.Text = dr.GetString(14)
                gridtxtpo8.gridvis()
            Else
                gridtxtpo8.TextBox1.Text = ""
                gridtxtpo8.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(15)) <> " " And IsDBNull(dr.GetValue(15)) = False Then
                gridtxtpo9.TextBox1.Text = dr.GetString(15)
                gridtxtpo9.gridvis()
            Else
                gridtxtpo9.TextBox1.Text = ""
                gridtxtpo9.gridvis()
            End If
            If System.Convert.ToString(dr.GetValue(16)) <> " " And IsDBNull(dr.GetValue(16)) = False Then
                gridtxtpo10.TextBox1.Text = dr.GetString(16)
                gridtxtpo10.gridvis()
            Else
                gridtxtpo10.TextBox1.Text = ""
                gridtxtpo10.gridvis()
            End If

            If System.Convert.ToString(dr("LedNmE")) <> " " And IsDBNull(dr("LedNmE")) = False Then
                gridpartynm.TextBox1.Text = dr("LedNmE")
                gridpartynm.gridvis()
            Else
                gridpartynm.TextBox1.Text = ""
                gridpartynm.gridvis()
            End If


        End If
        ' Indent orders keep the date locked; any other type lets it be edited.
        If cmbpotype.Text = "Indent" Then
            mktextboxdt.Enabled = False
        Else

            mktextboxdt.Enabled = True
        End If

        ' Shrinking the grid to one row and back to two clears earlier lines, leaving the header
        ' row plus one blank row for the first record; each record then adds a row, so the line
        ' grids end with one blank trailing row, which is why later loops stop at Rows - 2.
        msf.Rows = 1
        msf.Rows = 2

        Dim cblank As String
        Dim preitemno As String
        Dim total As Double = 0

        ' cblank keeps a copy of the type for the department check at the end of the loop.
        cblank = cmbpotype.Text

        If cmbpotype.Text = "Indent" Then

            ' Indent line columns: 0 ItemNo, 1 ItemNmE, 2 unit name, 3 RemainPO, 4 AppQty, 5
            ' POQty, 6 Rate, 7 Disper, 8 Amt, 9 Descript, 10 CdItem, 11 AppqtyPo, 12 CdInd, 13
            ' unit, 14 Unitqty, 15 MinQty, 16 PurUnitStock, 17 DiffPOqty, 18 disc. Only indents
            ' with IsEditDel C are joined, and GROUP BY folds identical rows produced by the
            ' TrnIndentL join.
            cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.Disper, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem, dbo.TrnIndentL.AppqtyPo,dbo.TrnPOL.CdInd,dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, MstItm.MinQty, MstItm.PurUnitStock, TrnPOL.DiffPOqty,trnpol.disc FROM dbo.TrnPOL INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.TrnIndent ON dbo.TrnPOL.indentno = dbo.TrnIndent.CdIndNo AND dbo.TrnPOL.indseries = dbo.TrnIndent.Series INNER JOIN dbo.TrnIndentL ON dbo.TrnPOL.CdItem = dbo.TrnIndentL.CdItem AND dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID WHERE dbo.TrnPOL.EntNo = @EntNo AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnIndent.IsEditDel = 'C' GROUP BY dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.Disc, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem, dbo.TrnIndentL.AppqtyPo, dbo.TrnPOL.CdInd, dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, MstItm.MinQty, MstItm.PurUnitStock, TrnPOL.DiffPOqty,dbo.TrnPOL.Disper", cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
        ElseIf cmbpotype.Text = "Direct" Then
            ' The Direct query has no indent columns, so from index 11 on its positions differ
            ' from the Indent query: 11 department name, 12 unit, 13 Unitqty, 14 MinQty, 15
            ' PurUnitStock, 16 DiffPOqty, 17 disc; the loop branches on the type to pick the right
            ' index.
            cmd = New SqlCommand("SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.Disper, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem,MstGen_1.Name AS DEPTNM,dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, MstItm.MinQty, MstItm.PurUnitStock, TrnPOL.DiffPOqty,Trnpol.disc FROM dbo.TrnPOL INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON dbo.TrnPOL.DepId = MstGen_1.MstID WHERE dbo.TrnPOL.EntNo = @EntNo AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND MstGen_1.MstName = 'DEPARTMENT'", cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
        End If
        cn.Close()
        cn.Open()
        Dim dr1 As SqlDataReader
        dr1 = cmd.ExecuteReader()

        ' Each record fills the current msf row: 0 row number, 2 ItemNo, 4 item name, 5 Descript,
        ' 6 unit, 7 Unitqty, 8 written as 0, 10 PurUnitStock, 11 MinQty, 12 Indent balance, 13
        ' unit name, 14 POQty, 16 Rate, 17 Disper, 20 Amt, 21 DiffPOqty, 23 CdInd, 24 CdItem.
        While dr1.Read

            msf.set_TextMatrix(msf.Row, 0, msf.Row)

            If System.Convert.ToString(dr1.GetValue(0)) <> " " And IsDBNull(dr1.GetValue(0)) = False Then
                preitemno = dr1.GetString(0)
                msf.set_TextMatrix(msf.Row, 2, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(1)) <> " " And IsDBNull(dr1.GetValue(1)) = False Then
                preitemno = dr1.GetString(1)
                msf.set_TextMatrix(msf.Row, 4, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(2)) <> " " And IsDBNull(dr1.GetValue(2)) = False Then
                preitemno = dr1.GetString(2)
                msf.set_TextMatrix(msf.Row, 13, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(3)) <> " " And IsDBNull(dr1.GetValue(3)) = False Then
                preitemno = dr1.GetDouble(3)
                preitemno = "0"

                msf.set_TextMatrix(msf.Row, 8, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(5)) <> " " And IsDBNull(dr1.GetValue(5)) = False Then
                preitemno = dr1.GetDouble(5)
                ' total keeps this line's POQty for the Indent balance written to column 12
                ' further down.
                total = dr1.GetDouble(5)

                msf.set_TextMatrix(msf.Row, 14, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(6)) <> " " And IsDBNull(dr1.GetValue(6)) = False Then
                preitemno = dr1.GetDouble(6)
                msf.set_TextMatrix(msf.Row, 16, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(7)) <> " " And IsDBNull(dr1.GetValue(7)) = False Then
                preitemno = dr1.GetDouble(7)
                msf.set_TextMatrix(msf.Row, 17, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(8)) <> " " And IsDBNull(dr1.GetValue(8)) = False Then
                preitemno = dr1.GetDouble(8)
                msf.set_TextMatrix(msf.Row, 20, preitemno.ToString)
                ' Amt is summed across lines; for example lines of 100 and 250.5 bring dispamt1 to
                ' 350.5 and the box shows 350.50.
                dispamt1 = dispamt1 + preitemno
                txtdispamt.Text = Format(dispamt1, "0.00")
            Else
                preitemno = ""
            End If



            If System.Convert.ToString(dr1.GetValue(9)) <> " " And IsDBNull(dr1.GetValue(9)) = False Then

                preitemno = dr1.GetString(9)
                msf.set_TextMatrix(msf.Row, 5, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If System.Convert.ToString(dr1.GetValue(10)) <> " " And IsDBNull(dr1.GetValue(10)) = False Then
                ' CdItem in column 24 is the key the indent distribution below matches against
                ' TrnPOL1.itemcode.
                preitemno = dr1.GetInt64(10)
                msf.set_TextMatrix(msf.Row, 24, preitemno.ToString)
            Else
                preitemno = ""
            End If
            If cmbpotype.Text = "Indent" Then
                If System.Convert.ToString(dr1.GetValue(11)) <> " " And IsDBNull(dr1.GetValue(11)) = False Then
                    preitemno = dr1.GetDouble(11)
                    Dim dispervalue As String
                    If System.Convert.ToString(dr1.GetValue(17)) <> " " And IsDBNull(dr1.GetValue(17)) = False Then
                        dispervalue = dr1.GetValue(17)
                    Else
                        dispervalue = 0
                    End If
                    ' A negative DiffPOqty is clamped to 0, so column 12 = POQty + AppqtyPo -
                    ' max(DiffPOqty, 0); for example POQty 10, AppqtyPo 4 and DiffPOqty 2 give 12,
                    ' while DiffPOqty -3 gives 14.
                    If dispervalue < 0 Then
                        dispervalue = 0
                    End If
                    Dim dispsave As Double = total + preitemno - dispervalue
                    msf.set_TextMatrix(msf.Row, 12, dispsave.ToString)
                Else
                    preitemno = ""
                End If
            End If
            If cmbpotype.Text = "Indent" Then
                If System.Convert.ToString(dr1.GetValue(12)) <> " " And IsDBNull(dr1.GetValue(12)) = False Then
                    preitemno = dr1.GetInt64(12)
                    msf.set_TextMatrix(msf.Row, 23, preitemno.ToString)

                Else
                    preitemno = ""
                End If
            End If

            ' Index 12 is CdInd in the Indent query but the unit text in the Direct query, hence
            ' the separate branches writing to columns 23 and 6.
            If cmbpotype.Text = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(12)) <> " " And IsDBNull(dr1.GetValue(12)) = False Then

                    preitemno = dr1.GetString(12)
                    msf.set_TextMatrix(msf.Row, 6, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            If cmbpotype.Text = "Indent" Then
                If System.Convert.ToString(dr1.GetValue(13)) <> " " And IsDBNull(dr1.GetValue(13)) = False Then
                    preitemno = dr1.GetString(13)
                    msf.set_TextMatrix(msf.Row, 6, preitemno.ToString)
                Else
                    preitemno = ""
                End If
                If System.Convert.ToString(dr1.GetValue(14)) <> " " And IsDBNull(dr1.GetValue(14)) = False Then
                    preitemno = dr1.GetDouble(14)
                    msf.set_TextMatrix(msf.Row, 7, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            If cmbpotype.Text = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(13)) <> " " And IsDBNull(dr1.GetValue(13)) = False Then
                    preitemno = dr1.GetDouble(13)
                    msf.set_TextMatrix(msf.Row, 7, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            ' MinQty goes to column 11 and PurUnitStock to column 10 for both types; only the
            ' reader index differs (14 and 15 for Direct, 15 and 16 for Indent).
            If cmbpotype.Text = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(14)) <> " " And IsDBNull(dr1.GetValue(14)) = False Then
                    preitemno = dr1.GetDouble(14)
                    msf.set_TextMatrix(msf.Row, 11, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            Else
                If System.Convert.ToString(dr1.GetValue(15)) <> " " And IsDBNull(dr1.GetValue(15)) = False Then
                    preitemno = dr1.GetDouble(15)
                    msf.set_TextMatrix(msf.Row, 11, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            If cmbpotype.Text = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(15)) <> " " And IsDBNull(dr1.GetValue(15)) = False Then
                    preitemno = dr1.GetDouble(15)
                    msf.set_TextMatrix(msf.Row, 10, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            Else
                If System.Convert.ToString(dr1.GetValue(16)) <> " " And IsDBNull(dr1.GetValue(16)) = False Then
                    preitemno = dr1.GetDouble(16)
                    msf.set_TextMatrix(msf.Row, 10, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            ' DiffPOqty sits at index 16 for Direct and 17 for Indent and lands in column 21
            ' either way.
            If cmbpotype.Text = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(16)) <> " " And IsDBNull(dr1.GetValue(16)) = False Then
                    preitemno = dr1.GetDouble(16)
                    msf.set_TextMatrix(msf.Row, 21, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            Else
                If System.Convert.ToString(dr1.GetValue(17)) <> " " And IsDBNull(dr1.GetValue(17)) = False Then
                    preitemno = dr1.GetDouble(17)
                    msf.set_TextMatrix(msf.Row, 21, preitemno.ToString)
                Else
                    preitemno = ""
                End If
            End If
            ' For Direct orders each line overwrites the department box, so it ends with the
            ' department of the last line read.
            If cblank.ToString = "Direct" Then
                If System.Convert.ToString(dr1.GetValue(11)) <> " " And IsDBNull(dr1.GetValue(11)) = False Then
                    gridtxtdepartment.TextBox1.Text = dr1.GetString(11)
                    gridtxtdepartment.gridvis()
                Else
                    gridtxtdepartment.TextBox1.Text = ""
                    gridtxtdepartment.gridvis()
                End If
            End If
            If msf.get_TextMatrix(msf.Row, 10) = "" Then
                msf.set_TextMatrix(msf.Row, 10, 0)
            End If
            If msf.get_TextMatrix(msf.Row, 11) = "" Then
                msf.set_TextMatrix(msf.Row, 11, 0)
            End If
            If msf.get_TextMatrix(msf.Row, 21) = "" Then
                msf.set_TextMatrix(msf.Row, 21, 0)
            End If
            ' A line whose stock (column 10) is below its minimum quantity (column 11) gets its
            ' column 11 cell tinted; stock 3 against minimum 5 is highlighted, 5 against 5 is not.
            ' msf.Col stays at 11 afterwards.
            If System.Convert.ToDouble(msf.get_TextMatrix(msf.Row, 10)) < System.Convert.ToDouble(msf.get_TextMatrix(msf.Row, 11)) Then
                msf.Col = 11
                msf.CellBackColor = Color.FromArgb(255, 192, 255)
            End If

            ' The grid grows before Row moves, so the new current row exists and the next record
            ' writes into a fresh blank row.
            msf.Rows = msf.Rows + 1
            msf.Row = msf.Row + 1
        End While
        cn.Close()
        If cmbpotype.Text = "Indent" Then
            ' Each distinct series and indent number linked to this order is listed as series, two
            ' spaces, number, then checked; the list is disabled so the linked indents cannot be
            ' changed while editing. i follows the index of the item just added, since Add appends
            ' to the cleared list.
            cmd = New SqlCommand("SELECT DISTINCT series, indentno FROM dbo.TrnPOL1 WHERE dbo.TrnPOL1.EntNo = @EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            chklistindentno.Items.Clear()
            Dim i As Integer = 0
            While dr.Read


                chklistindentno.Items.Add(dr.GetString(0) & Space(2) & dr.GetInt64(1).ToString)
                chklistindentno.SetItemChecked(i, True)

                chklistindentno.Enabled = False

                i += 1
            End While
            cn.Close()

            msf2.Rows = 1
            msf2.Rows = 2
            MSF3.Rows = 1
            MSF3.Rows = 2
            Dim incrementrow As Integer = 1
            ' MSF3 receives every TrnPOL1 row of this order in auto order: 0 running number, 1
            ' indentno, 2 itemcode, 3 poqty, 4 appqty, 5 indent date with abbreviated month name,
            ' 6 series, 7 IndentEntno, 9 DepId.
            cmd = New SqlCommand("select indentno,itemcode,poqty,appqty,indentdt,series,IndentEntno, DepId from TrnPOL1 where EntNo=@EntNo order by auto", cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            While dr.Read
                MSF3.set_TextMatrix(MSF3.Row, 0, incrementrow.ToString())
                Dim preindentno As String
                If System.Convert.ToString(dr.GetValue(0)) <> " " And IsDBNull(dr.GetValue(0)) = False Then
                    preindentno = dr.GetInt64(0)
                    MSF3.set_TextMatrix(MSF3.Row, 1, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(1)) <> " " And IsDBNull(dr.GetValue(1)) = False Then
                    preindentno = dr.GetInt64(1)
                    MSF3.set_TextMatrix(MSF3.Row, 2, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(2)) <> " " And IsDBNull(dr.GetValue(2)) = False Then
                    preindentno = dr.GetDouble(2)
                    MSF3.set_TextMatrix(MSF3.Row, 3, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(3)) <> " " And IsDBNull(dr.GetValue(3)) = False Then
                    preindentno = dr.GetDouble(3)
                    MSF3.set_TextMatrix(MSF3.Row, 4, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(4)) <> " " And IsDBNull(dr.GetValue(4)) = False Then
                    preindentno = VB6.Format(dr.GetDateTime(4).Date, "dd/mmm/yyyy")
                    MSF3.set_TextMatrix(MSF3.Row, 5, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(5)) <> " " And IsDBNull(dr.GetValue(5)) = False Then
                    preindentno = dr.GetString(5)
                    MSF3.set_TextMatrix(MSF3.Row, 6, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                If System.Convert.ToString(dr.GetValue(6)) <> " " And IsDBNull(dr.GetValue(6)) = False Then
                    preindentno = dr.GetInt64(6)
                    MSF3.set_TextMatrix(MSF3.Row, 7, preindentno.ToString)
                Else
                    preindentno = ""
                End If

                If System.Convert.ToString(dr.GetValue(7)) <> " " And IsDBNull(dr.GetValue(7)) = False Then
                    preindentno = dr.GetInt64(7)
                    MSF3.set_TextMatrix(MSF3.Row, 9, preindentno.ToString)
                Else
                    preindentno = ""
                End If
                MSF3.Rows = MSF3.Rows + 1
                MSF3.Row = MSF3.Row + 1
                incrementrow = incrementrow + 1
            End While
            cn.Close()

            ' msf2 is cleared again right before it is filled, and the distribution uses msf row 1
            ' only: its CdItem (column 24) and POQty (column 14).
            msf2.Rows = 1
            msf2.Rows = 2
            msf.Row = 1
            Dim cproduct As String
            Dim ir As Integer
            Dim vproductqty As Double


            cproduct = msf.get_TextMatrix(msf.Row, 24)

            ir = 1
            vproductqty = Val(msf.get_TextMatrix(msf.Row, 14))

            'search for particular item and copy to second grid
            For ir = 1 To MSF3.Rows - 2

                ' Rows 1 to Rows - 2 skip the header and the trailing blank row. Each TrnPOL1 line
                ' for the same item is copied to msf2 (0 running number, 2 indent number, 4 date,
                ' 6 approved quantity, 10 item code) and then gets a share of the PO quantity in
                ' list order.
                If MSF3.get_TextMatrix(ir, 2) = cproduct Then

                    Dim reindentno As String
                    Dim preindentitemdate As String
                    Dim preindentitemqty As String
                    Dim itemcode As String
                    Dim Indententno As String
                    reindentno = MSF3.get_TextMatrix(ir, 0)
                    Indententno = MSF3.get_TextMatrix(ir, 1)
                    preindentitemdate = MSF3.get_TextMatrix(ir, 5)
                    preindentitemqty = MSF3.get_TextMatrix(ir, 4)
                    itemcode = MSF3.get_TextMatrix(ir, 2)
                    msf2.set_TextMatrix(msf2.Row, 2, Indententno.ToString)
                    msf2.set_TextMatrix(msf2.Row, 4, preindentitemdate.ToString)
                    msf2.set_TextMatrix(msf2.Row, 6, preindentitemqty.ToString)

                    msf2.set_TextMatrix(msf2.Row, 10, itemcode.ToString)


                    msf2.set_TextMatrix(msf2.Row, 0, reindentno.ToString)
                    ' While PO quantity remains, each indent line takes up to its approved
                    ' quantity and column 8 holds what stays unfilled. Example: POQty 15 with
                    ' lines approving 10 then 8: the first takes 10 (column 8 = 0, 5 left), the
                    ' second takes 5 (column 8 = 3, 0 left), and any later line gets column 8
                    ' equal to its full quantity.
                    If vproductqty >= preindentitemqty Then
                        vproductqty = vproductqty - preindentitemqty
                        preindentitemqty = 0
                        msf2.set_TextMatrix(msf2.Row, 8, preindentitemqty.ToString)
                    Else
                        vproductqty = preindentitemqty - vproductqty
                        preindentitemqty = vproductqty
                        msf2.set_TextMatrix(msf2.Row, 8, preindentitemqty.ToString)
                        vproductqty = 0
                    End If
                    Dim ix As Integer = 1
                    For ix = 1 To MSF3.Rows - 2
                        ' rr is the quantity actually allocated, approved minus unfilled (10 and 5
                        ' in the example above); it replaces poqty in MSF3 column 3 of the line
                        ' with this running number and goes to column 12 of every msf2 row
                        ' carrying that number.
                        If (MSF3.get_TextMatrix(ix, 0) = reindentno) Then
                            Dim rr As Double
                            rr = Val(msf2.get_TextMatrix(msf2.Row, 6)) - Val(msf2.get_TextMatrix(msf2.Row, 8))
                            MSF3.set_TextMatrix(ix, 3, rr)
                            Dim ia As Integer = 1
                            For ia = 1 To msf2.Rows - 1
                                If (msf2.get_TextMatrix(ia, 0) = reindentno) Then
                                    msf2.set_TextMatrix(ia, 12, rr)
                                End If
                            Next ia
                        End If
                    Next ix

                    msf2.Rows = msf2.Rows + 1
                    msf2.Row = msf2.Row + 1
                End If
            Next ir
        End If
        ' LEFT OUTER JOINs keep the order row even when its user or host record is missing, and a
        ' missing name is shown as NONE.
        Sql = "SELECT MstAddUser.UserNm, TrnPurchaseOrder.UserDt, MstHost.HostNm FROM TrnPurchaseOrder LEFT OUTER JOIN MstHost ON TrnPurchaseOrder.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnPurchaseOrder.CdUser = MstAddUser.CdUser WHERE TrnPurchaseOrder.EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(Sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            Me.Text = "PurchaseOrder"
            If Not IsDBNull(dr.GetValue(0)) Then
                username = dr.GetString(0)
            Else
                username = "NONE"
            End If
            If Not IsDBNull(dr.GetValue(2)) Then
                hostname = dr.GetString(2)
            Else
                hostname = "NONE"
            End If
            ' The title becomes PurchaseOrder, ten spaces, the user name, five spaces, the stored
            ' UserDt, five spaces and the host name.
            Me.Text = Me.Text & Space(10) & username & Space(5) & dr.GetDateTime(1) & Space(5) & hostname
        End If
    End Sub


#End Region

End Class
End Namespace
