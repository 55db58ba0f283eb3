' Loads one purchase order, picked by its entry number, into the approval form for viewing. It
' locks the fields that identify the order, then fills the header controls, the approver's name,
' the MSF item grid, the linked indent list and the window caption through a chain of SQL queries.
' Every query reuses the shared cn, cmd and dr fields and closes and reopens cn before it runs,
' because one connection can hold only one open reader at a time. The PO type read from the header
' ("Indent" or "Direct") chooses the line query and the reader-ordinal-to-grid-column mapping, so
' the header must load before the lines.
Namespace Inventory
Partial Public Class Frm_ApprovePO
    Inherits System.Windows.Forms.Form
    Public Sub filltextbox(ByVal ent As Integer)
        Dim Appby As Integer
        Dim strapprovestatus As String = ""
        entnocd = ent
        ' Swaps the search panel for the main panel and disables series, PO number and PO type, so
        ' the identity of the loaded order cannot be edited while it is shown.
        lbltitle.Visible = True
        lblsearch.Visible = False
        gridtxtseries.TextBox1.Enabled = False
        txtpono.Enabled = False
        panelsearch.Visible = False
        maipanel.Visible = True
        txtdispamt.Visible = True
        lbltotal.Visible = True
        cmbPOtype.Enabled = False
        ' The running line total dispamt1 and its display must start at zero, because the line
        ' loop adds each row's amount to them.
        txtdispamt.Text = ""
        dispamt1 = 0
        ' Appby stays 0 when no approver is stored, so the approver lookup further down still has
        ' a value to bind.
        Appby = 0

        ' If any TrnMINL row with Iseditdel='C' refers to this PO, save and delete are disabled.
        ' Nothing in this method re-enables them, so otherwise they keep whatever state they
        ' already had.
        sql = "Select POEntNo From TrnMINL Where Iseditdel='C' and POEntNo=@EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            btnsave1.Enabled = False
            btndelete1.Enabled = False
        End If

        ' The header ordinals used below are: 0 POTyp, 1 EntNo, 2 Series, 3 CdPoNo, 4 PODate, 5
        ' RefNo, 6 the party name from MstLedger, 7-16 T1..T10, 17 ApproveStatus, 18 Approveby.
        ' Reordering the SELECT breaks every index below.
        cmd = New SqlClient.SqlCommand("SELECT dbo.TrnPurchaseOrder.POTyp, dbo.TrnPurchaseOrder.EntNo, dbo.TrnPurchaseOrder.Series, dbo.TrnPurchaseOrder.CdPoNo,dbo.TrnPurchaseOrder.PODate, dbo.TrnPurchaseOrder.RefNo, dbo.MstLedger.LedNmE,T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,ApproveStatus,Approveby " _
                                   & "FROM  dbo.TrnPurchaseOrder INNER JOIN dbo.MstLedger ON dbo.TrnPurchaseOrder.CdPartyNm = dbo.MstLedger.CdLed WHERE dbo.TrnPurchaseOrder.EntNo = @EntNo", cn)
        cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' Only the first matching row is read. If no row matches, the header controls keep their
        ' earlier contents, strapprovestatus stays empty and Appby stays 0.
        If dr.Read Then
            ' Each field follows the same pattern: a NULL or single-space value clears the
            ' control, and any other value is read with a typed getter (String, Int64 or
            ' DateTime). The getter must match the column's SQL type or it throws.
            If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                Me.cmbPOtype.Text = dr.GetString(0)
            Else
                Me.cmbPOtype.Text = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                Me.txtpocode.Text = dr.GetInt64(1)
            Else
                Me.txtpocode.Text = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                Me.gridtxtseries.TextBox1.Text = dr.GetString(2)
                ' gridvis is called on both branches, after the text is set, so the lookup control
                ' refreshes even when the value is cleared.
                gridtxtseries.gridvis()
            Else
                Me.gridtxtseries.TextBox1.Text = ""
                gridtxtseries.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                Me.txtpono.Text = dr.GetInt64(3)
            Else
                Me.txtpono.Text = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(4)) = " " And Not IsDBNull(dr.GetValue(4)) Then
                ' Only the date part is kept, and it is formatted with the VB6 compatibility
                ' Format function.
                Me.mktextboxdt.Text = Microsoft.VisualBasic.Compatibility.VB6.Format(dr.GetDateTime(4).Date, "dd/mm/yyyy")
            Else
                Me.mktextboxdt.Text = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                Me.txtrefno.Text = dr.GetString(5)
            Else
                Me.txtrefno.Text = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(6)) = " " And Not IsDBNull(dr.GetValue(6)) Then
                Me.gridpartynm.TextBox1.Text = dr.GetString(6)
                gridpartynm.gridvis()
            Else
                Me.gridpartynm.TextBox1.Text = ""
                gridpartynm.gridvis()
            End If

            ' Columns T1 to T10 (ordinals 7-16) each go into one of the ten lookup boxes
            ' gridtxtpo1 to gridtxtpo10, in that order.
            If Not System.Convert.ToString(dr.GetValue(7)) = " " And Not IsDBNull(dr.GetValue(7)) Then
                Me.gridtxtpo1.TextBox1.Text = dr.GetString(7)
                gridtxtpo1.gridvis()
            Else
                Me.gridtxtpo1.TextBox1.Text = ""
                gridtxtpo1.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(8)) = " " And Not IsDBNull(dr.GetValue(8)) Then
                Me.gridtxtpo2.TextBox1.Text = dr.GetString(8)
                gridtxtpo2.gridvis()
            Else
                Me.gridtxtpo2.TextBox1.Text = ""
                gridtxtpo2.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(9)) = " " And Not IsDBNull(dr.GetValue(9)) Then
                Me.gridtxtpo3.TextBox1.Text = dr.GetString(9)
                gridtxtpo3.gridvis()
            Else
                Me.gridtxtpo3.TextBox1.Text = ""
                gridtxtpo3.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(10)) = " " And Not IsDBNull(dr.GetValue(10)) Then
                Me.gridtxtpo4.TextBox1.Text = dr.GetString(10)
                gridtxtpo4.gridvis()
            Else
                Me.gridtxtpo4.TextBox1.Text = ""
                gridtxtpo4.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(11)) = " " And Not IsDBNull(dr.GetValue(11)) Then
                Me.gridtxtpo5.TextBox1.Text = dr.GetString(11)
                gridtxtpo5.gridvis()
            Else
                Me.gridtxtpo5.TextBox1.Text = ""
                gridtxtpo5.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(12)) = " " And Not IsDBNull(dr.GetValue(12)) Then
                Me.gridtxtpo6.TextBox1.Text = dr.GetString(12)
                gridtxtpo6.gridvis()
            Else
                Me.gridtxtpo6.TextBox1.Text = ""
                gridtxtpo6.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(13)) = " " And Not IsDBNull(dr.GetValue(13)) Then
                Me.gridtxtpo7.TextBox1.Text = dr.GetString(13)
                gridtxtpo7.gridvis()
            Else
                Me.gridtxtpo7.TextBox1.Text = ""
                gridtxtpo7.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(14)) = " " And Not IsDBNull(dr.GetValue(14)) Then
                Me.gridtxtpo8.TextBox1.Text = dr.GetString(14)
                gridtxtpo8.gridvis()
            Else
                Me.gridtxtpo8.TextBox1.Text = ""
                gridtxtpo8.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(15)) = " " And Not IsDBNull(dr.GetValue(15)) Then
                Me.gridtxtpo9.TextBox1.Text = dr.GetString(15)
                gridtxtpo9.gridvis()
            Else
                Me.gridtxtpo9.TextBox1.Text = ""
                gridtxtpo9.gridvis()
            End If
            If Not System.Convert.ToString(dr.GetValue(16)) = " " And Not IsDBNull(dr.GetValue(16)) Then
                Me.gridtxtpo10.TextBox1.Text = dr.GetString(16)
                gridtxtpo10.gridvis()
            Else
                Me.gridtxtpo10.TextBox1.Text = ""
                gridtxtpo10.gridvis()
            End If
            ' The approval status is kept in a local variable because the line loop uses it to
            ' decide how ordinal 5 is placed in the grid.
            If Not System.Convert.ToString(dr.GetValue(17)) = " " And Not IsDBNull(dr.GetValue(17)) Then
                strapprovestatus = dr.GetString(17)
            Else
                strapprovestatus = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(18)) = " " And Not IsDBNull(dr.GetValue(18)) Then
                ' Approveby is read as Int64 and narrowed with CInt, which throws
                ' OverflowException for values outside the Int32 range.
                Appby = CInt(dr.GetInt64(18))
            Else
                Appby = 0
            End If
        End If
        cn.Close()

        ' For Indent-type orders the date box is disabled. Every other type leaves it editable.
        If cmbPOtype.Text = "Indent" Then
            mktextboxdt.Enabled = False
        Else
            mktextboxdt.Enabled = True
        End If

        ' When no MstEmp row matches (for example Appby = 0), ExecuteScalar returns Nothing and
        ' the approver box ends up empty.
        sql = "Select EmpNm From MstEmp Where EmpId=@EmpId"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EmpId", Appby)
        cn.Close()
        cn.Open()
        gridtxtappby.TextBox1.Text = cmd.ExecuteScalar()
        cn.Close()

        ' Setting Rows to 1 and then 2 throws away any earlier lines and leaves the header row
        ' plus one blank row to write into.
        MSF.Rows = 1
        MSF.Rows = 2
        Dim result As String = ""
        Dim strT2 As String = ""
        Dim apprqty As Double = 0
        sql = ""
        If cmbPOtype.Text = "Indent" Then
            ' Indent ordinals: 0 ItemNo, 1 ItemNmE, 2 unit name, 3 RemainPO, 4 AppQty, 5 POQty, 6
            ' Rate, 7 DisPer, 8 Amt, 9 Descript, 10 CdItem, 11 AppqtyPo, 12 CdInd, 13 unit, 14
            ' Unitqty, 15 MinQty, 16 PurUnitStock, 17 DiffPOqty, 18 Disc. The GROUP BY covers
            ' every selected column, so identical rows produced by the indent joins collapse into
            ' one, and lines with POQty 0 or less are excluded.
            sql = "SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, " _
                  & "dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.DisPer, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem, " _
                  & "dbo.TrnIndentL.AppqtyPo,dbo.TrnPOL.CdInd,dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, MstItm.MinQty, MstItm.PurUnitStock, " _
                  & "TrnPOL.DiffPOqty,dbo.TrnPOL.Disc " _
                  & "FROM dbo.TrnPOL INNER JOIN " _
                  & "dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN " _
                  & "dbo.TrnIndent ON dbo.TrnPOL.indentno = dbo.TrnIndent.CdIndNo AND dbo.TrnPOL.indseries = dbo.TrnIndent.Series INNER JOIN " _
                  & "dbo.TrnIndentL ON dbo.TrnPOL.CdItem = dbo.TrnIndentL.CdItem AND dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo INNER JOIN " _
                  & "dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID " _
                  & "WHERE dbo.TrnPOL.EntNo = @EntNo " _
                  & "AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnIndent.IsEditDel = 'C' " _
                  & "AND TrnPOL.POQty > 0 GROUP BY dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, " _
                  & "dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, " _
                  & "dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.Disc, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem, " _
                  & "dbo.TrnIndentL.AppqtyPo, dbo.TrnPOL.CdInd, dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, MstItm.MinQty, MstItm.PurUnitStock, " _
                  & "TrnPOL.DiffPOqty,dbo.TrnPOL.Disper"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
        ElseIf cmbPOtype.Text = "Direct" Then
            ' Direct ordinals match the Indent ones up to 10. From there they run 11 DEPTNM, 12
            ' unit, 13 Unitqty, 14 MinQty, 15 PurUnitStock, 16 DiffPOqty, 17 Disc. From unit
            ' onward each Direct ordinal is one lower than its Indent counterpart, which is why
            ' the loop branches on the type.
            sql = "SELECT dbo.MstItm.ItemNo, dbo.MstItm.ItemNmE, dbo.MstGen.Name, dbo.TrnPOL.RemainPO, dbo.TrnPOL.AppQty, " _
                  & "dbo.TrnPOL.POQty, dbo.TrnPOL.Rate,dbo.TrnPOL.DisPer, dbo.TrnPOL.Amt, dbo.TrnPOL.Descript, dbo.TrnPOL.CdItem," _
                  & "MstGen_1.Name AS DEPTNM,dbo.TrnPOL.unit,dbo.TrnPOL.Unitqty, " _
                  & "MstItm.MinQty, MstItm.PurUnitStock, TrnPOL.DiffPOqty,dbo.TrnPOL.Disc " _
                  & "FROM dbo.TrnPOL INNER JOIN " _
                  & "dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem INNER JOIN " _
                  & "dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN " _
                  & "dbo.MstGen MstGen_1 ON dbo.TrnPOL.DepId = MstGen_1.MstID " _
                  & "WHERE dbo.TrnPOL.EntNo = @EntNo " _
                  & "AND dbo.MstGen.MstName = 'UNIT' AND dbo.MstItm.Data = 'ITM' " _
                  & "AND MstGen_1.MstName = 'DEPARTMENT'"
            cmd = New SqlClient.SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
        End If
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        ' Each reader row is written into MSF.Row, and then the grid grows by one row and the
        ' cursor moves down. The grid therefore finishes with one blank row after the last line.
        While dr.Read
            Dim strapprovedqty As Double = 0
            Dim strPOqty As Double = 0
            Dim amount As Double
            ' Column 0 gets the current row index as the line's serial number.
            MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
            If Not System.Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                result = dr.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 2, result.ToString())
            Else
                result = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(1)) = " " And Not IsDBNull(dr.GetValue(1)) Then
                result = dr.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 4, result.ToString())
            Else
                result = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(2)) = " " And Not IsDBNull(dr.GetValue(2)) Then
                result = dr.GetString(2)
                MSF.set_TextMatrix(MSF.Row, 13, result.ToString())
            Else
                result = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(3)) = " " And Not IsDBNull(dr.GetValue(3)) Then
                result = dr.GetDouble(3)
                result = "0"
                MSF.set_TextMatrix(MSF.Row, 8, result.ToString())
            Else
                result = ""
            End If
            apprqty = 0
            ' When the order is not approved, POQty goes to column 14 only and is also kept in
            ' strapprovedqty for the ratio at column 25. When it is approved ("A"), POQty fills
            ' both columns 14 and 15, strapprovedqty stays 0, and column 25 is skipped.
            If Not strapprovestatus = "A" Then
                If Not System.Convert.ToString(dr.GetValue(5)) = " " And Not IsDBNull(dr.GetValue(5)) Then
                    result = dr.GetDouble(5)
                    apprqty = dr.GetDouble(5)
                    strapprovedqty = Val(dr.GetDouble(5))
                    MSF.set_TextMatrix(MSF.Row, 14, result.ToString())
                Else
                    result = ""
                End If
            Else
                If System.Convert.ToString(dr(5)).Trim.Length > 0 And Not IsDBNull(dr.GetValue(5)) Then
                    apprqty = dr.GetDouble(5)
                    MSF.set_TextMatrix(MSF.Row, 14, dr(5))
                    MSF.set_TextMatrix(MSF.Row, 15, dr(5))
                Else
                    result = ""
                End If
            End If
            ' Rate goes to column 16 and DisPer to column 18. A blank DisPer writes "0" so that
            ' later numeric reads of column 18 always find a value.
            If System.Convert.ToString(dr(6)).Trim.Length > 0 And Not IsDBNull(dr.GetValue(6)) Then
                MSF.set_TextMatrix(MSF.Row, 16, dr(6))
            Else
                result = ""
            End If
            If System.Convert.ToString(dr(7)).Trim.Length > 0 And Not IsDBNull(dr.GetValue(7)) Then
                MSF.set_TextMatrix(MSF.Row, 18, dr(7))
                strPOqty = Val(dr(7))
            Else
                result = "0"
                MSF.set_TextMatrix(MSF.Row, 18, result.ToString())
            End If
            ' Column 25 gets ordinal 7 divided by ordinal 5, and only when both are positive,
            ' which also rules out division by zero. For example, 5 / 10 gives 0.5.
            If strPOqty > 0 And strapprovedqty > 0 Then
                MSF.set_TextMatrix(MSF.Row, 25, strPOqty / strapprovedqty)
            End If
            ' The line amount goes to column 20 and is added to dispamt1. The total box is
            ' rewritten after every line, so lines of 100 and 250.5 show 350.50.
            If Not System.Convert.ToString(dr.GetValue(8)) = " " And Not IsDBNull(dr.GetValue(8)) Then
                result = dr.GetDouble(8)
                MSF.set_TextMatrix(MSF.Row, 20, result.ToString())
                dispamt1 = dispamt1 + result
                txtdispamt.Text = Format(dispamt1, "0.00")
            Else
                result = ""
            End If
            If Not System.Convert.ToString(dr.GetValue(9)) = " " And Not IsDBNull(dr.GetValue(9)) Then
                result = dr.GetString(9)
                MSF.set_TextMatrix(MSF.Row, 5, result.ToString())
            Else
                result = ""
            End If
            ' The item code (CdItem) goes to column 24, where a later read can recover which item
            ' the row belongs to.
            If Not System.Convert.ToString(dr.GetValue(10)) = " " And Not IsDBNull(dr.GetValue(10)) Then
                result = dr.GetInt64(10)
                MSF.set_TextMatrix(MSF.Row, 24, result.ToString())
            Else
                result = ""
            End If
            ' For Indent orders, column 12 = POQty + AppqtyPo - DiffPOqty. For example, 10 + 4 - 2
            ' gives 12. strT2 is a String, so VB converts it to a number for the subtraction, and
            ' a missing DiffPOqty counts as 0.
            If cmbPOtype.Text = "Indent" Then
                If Not System.Convert.ToString(dr.GetValue(11)) = " " And Not IsDBNull(dr.GetValue(11)) Then
                    result = dr.GetDouble(11)
                    If Not System.Convert.ToString(dr.GetValue(17)) = " " And Not IsDBNull(dr.GetValue(17)) Then
                        strT2 = dr.GetValue(17)
                    Else
                        strT2 = 0
                    End If
                    amount = apprqty + result - strT2
                    MSF.set_TextMatrix(MSF.Row, 12, amount.ToString())
                Else
                    result = ""
                End If
            End If
            ' Only Indent lines carry CdInd, so column 23 is filled for that type alone.
            If cmbPOtype.Text = "Indent" Then
                If Not System.Convert.ToString(dr.GetValue(12)) = " " And Not IsDBNull(dr.GetValue(12)) Then
                    result = dr.GetInt64(12)
                    MSF.set_TextMatrix(MSF.Row, 23, result.ToString())
                Else
                    result = ""
                End If
            End If
            ' The unit name always lands in column 6 and the unit quantity in column 7, but the
            ' source ordinals differ by type (12/13 for Direct, 13/14 for Indent).
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(12)) = " " And Not IsDBNull(dr.GetValue(12)) Then
                    result = dr.GetString(12)
                    MSF.set_TextMatrix(MSF.Row, 6, result.ToString())
                Else
                    result = ""
                End If
            End If
            If cmbPOtype.Text = "Indent" Then
                If Not System.Convert.ToString(dr.GetValue(13)) = " " And Not IsDBNull(dr.GetValue(13)) Then
                    result = dr.GetString(13)
                    MSF.set_TextMatrix(MSF.Row, 6, result.ToString())
                Else
                    result = ""
                End If
                If Not System.Convert.ToString(dr.GetValue(14)) = " " And Not IsDBNull(dr.GetValue(14)) Then
                    result = dr.GetDouble(14)
                    MSF.set_TextMatrix(MSF.Row, 7, result.ToString())
                Else
                    result = ""
                End If
            End If
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(13)) = " " And Not IsDBNull(dr.GetValue(13)) Then
                    result = dr.GetDouble(13)
                    MSF.set_TextMatrix(MSF.Row, 7, result.ToString())
                Else
                    result = ""
                End If
            End If
            ' Department is a single header box rewritten for each Direct line, so after the loop
            ' it shows the last line's department.
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(11)) = " " And Not IsDBNull(dr.GetValue(11)) Then
                    gridtxtdepartment.TextBox1.Text = dr.GetString(11)
                    gridtxtdepartment.gridvis()
                Else
                    gridtxtdepartment.TextBox1.Text = ""
                    gridtxtdepartment.gridvis()
                End If
            End If
            ' By type, the reader supplies MinQty for column 11, PurUnitStock for column 10,
            ' DiffPOqty for column 21 and Disc for column 27. A missing Disc is written as "0" so
            ' the discount checks below can read it.
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(14)) = " " And Not IsDBNull(dr.GetValue(14)) Then
                    result = dr.GetDouble(14)
                    MSF.set_TextMatrix(MSF.Row, 11, result.ToString())
                Else
                    result = ""
                End If
            Else
                If Not System.Convert.ToString(dr.GetValue(15)) = " " And Not IsDBNull(dr.GetValue(15)) Then
                    result = dr.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 11, result.ToString())
                Else
                    result = ""
                End If
            End If
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(15)) = " " And Not IsDBNull(dr.GetValue(15)) Then
                    result = dr.GetDouble(15)
                    MSF.set_TextMatrix(MSF.Row, 10, result.ToString())
                Else
                    result = ""
                End If
            Else
                If Not System.Convert.ToString(dr.GetValue(16)) = " " And Not IsDBNull(dr.GetValue(16)) Then
                    result = dr.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 10, result.ToString())
                Else
                    result = ""
                End If
            End If

            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(16)) = " " And Not IsDBNull(dr.GetValue(16)) Then
                    result = dr.GetDouble(16)
                    MSF.set_TextMatrix(MSF.Row, 21, result.ToString())
                Else
                    result = ""
                End If
            Else
                If Not System.Convert.ToString(dr.GetValue(17)) = " " And Not IsDBNull(dr.GetValue(17)) Then
                    result = dr.GetDouble(17)
                    MSF.set_TextMatrix(MSF.Row, 21, result.ToString())
                Else
                    result = ""
                End If
            End If
            If cmbPOtype.Text = "Direct" Then
                If Not System.Convert.ToString(dr.GetValue(17)) = " " And Not IsDBNull(dr.GetValue(17)) Then
                    result = dr.GetDouble(17)
                    MSF.set_TextMatrix(MSF.Row, 27, result.ToString())
                Else
                    result = "0"
                    MSF.set_TextMatrix(MSF.Row, 27, result.ToString())
                End If
            Else
                If Not System.Convert.ToString(dr.GetValue(18)) = " " And Not IsDBNull(dr.GetValue(18)) Then
                    result = dr.GetDouble(18)
                    MSF.set_TextMatrix(MSF.Row, 27, result.ToString())
                Else
                    result = "0"
                    MSF.set_TextMatrix(MSF.Row, 27, result.ToString())
                End If
            End If

            If MSF.get_TextMatrix(MSF.Row, 10) = "" Then
                MSF.set_TextMatrix(MSF.Row, 10, 0)
            End If
            If MSF.get_TextMatrix(MSF.Row, 11) = "" Then
                MSF.set_TextMatrix(MSF.Row, 11, 0)
            End If
            If MSF.get_TextMatrix(MSF.Row, 21) = "" Then
                MSF.set_TextMatrix(MSF.Row, 21, 0)
            End If

            ' When only a discount percentage is present, the discount amount is derived as
            ' quantity × rate × percent / 100. For example, 10 × 50 × 5 / 100 gives 25 in column
            ' 27.
            If Val(MSF.get_TextMatrix(MSF.Row, 18)) <> 0 And Val(MSF.get_TextMatrix(MSF.Row, 27)) = 0 Then
                Dim appqty As Double
                Dim rate As Double
                Dim poqty As Double
                Dim amt As Double
                appqty = Val(MSF.get_TextMatrix(MSF.Row, 14))
                rate = Val(MSF.get_TextMatrix(MSF.Row, 16))
                poqty = Val(MSF.get_TextMatrix(MSF.Row, 18))
                amt = appqty * rate * poqty / 100
                MSF.set_TextMatrix(MSF.Row, 27, amt.ToString())
            End If
            ' The reverse case rebuilds the percentage as amount × 100 / (quantity × rate). For
            ' example, 25 × 100 / (10 × 50) gives 5. Because these are Doubles, a zero quantity or
            ' rate yields Infinity or NaN instead of an exception.
            If CDbl(MSF.get_TextMatrix(MSF.Row, 18)) = 0 And Val(MSF.get_TextMatrix(MSF.Row, 27)) <> 0 Then
                Dim appqty As Double
                Dim rate As Double
                Dim avb As Double
                Dim tdisc As Double
                Dim amt As Double
                appqty = Val(MSF.get_TextMatrix(MSF.Row, 14))
                rate = Val(MSF.get_TextMatrix(MSF.Row, 16))
                avb = Val(MSF.get_TextMatrix(MSF.Row, 20))
                tdisc = Val(MSF.get_TextMatrix(MSF.Row, 27))
                amt = tdisc * 100 / (appqty * rate)
                MSF.set_TextMatrix(MSF.Row, 18, amt.ToString())
            End If

            ' When the column 10 value is below the column 11 value, the column 11 cell of this
            ' row is shaded pink.
            If System.Convert.ToDouble(MSF.get_TextMatrix(MSF.Row, 10)) < System.Convert.ToDouble(MSF.get_TextMatrix(MSF.Row, 11)) Then
                MSF.Row = MSF.Row
                MSF.Col = 11
                MSF.CellBackColor = System.Drawing.Color.FromArgb(255, 192, 255)
            End If
            ' The new blank row must be added before Row is advanced, because Row cannot point
            ' past the last row.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While
        cn.Close()

        ' Indent orders list each distinct series and indent number from TrnPOL1 as "series
        ' number" (two spaces apart). Every item is checked and the list is disabled, so the links
        ' can be seen but not changed.
        If cmbPOtype.Text = "Indent" Then
            cmd = New SqlClient.SqlCommand("SELECT DISTINCT series, indentno FROM dbo.TrnPOL1 WHERE dbo.TrnPOL1.EntNo = @EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
            ' cn was already closed after the line loop, so it can be opened directly here.
            cn.Open()
            dr = cmd.ExecuteReader()
            chklistindentno.Items.Clear()
            Dim k, m1 As Integer
            Dim itemindex As Integer = 0
            While dr.Read
                m1 = 0
                k = 1
                ' Items.Add returns the new item's index. itemindex is kept in step with it
                ' separately and used for SetItemChecked.
                Dim indentno1 As Integer = chklistindentno.Items.Add(dr.GetString(m1) & Space(2) & (dr.GetInt64(k)).ToString())
                indentno1.ToString()
                chklistindentno.SetItemChecked(itemindex, True)
                chklistindentno.Enabled = False
                itemindex = itemindex + 1
            End While
            cn.Close()
        End If

        ' The LEFT JOINs keep the order row even when its user or host record is missing. Those
        ' names are then shown as "NONE", while UserDt is read with GetDateTime and has no null
        ' check.
        sql = "SELECT MstAddUser.UserNm, TrnPurchaseOrder.UserDt, MstHost.HostNm FROM TrnPurchaseOrder LEFT OUTER JOIN MstHost ON TrnPurchaseOrder.Host = MstHost.Id LEFT OUTER JOIN MstAddUser ON TrnPurchaseOrder.CdUser = MstAddUser.CdUser WHERE TrnPurchaseOrder.EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", entnocd.ToString())
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            Me.Text = "PurchaseOrder"
            If Not IsDBNull(dr.GetValue(0)) Then
                Username = dr.GetString(0)
            Else
                Username = "NONE"
            End If
            If Not IsDBNull(dr.GetValue(2)) Then
                Hostname = dr.GetString(2)
            Else
                Hostname = "NONE"
            End If
            ' The caption becomes "PurchaseOrder", then the user name, entry date-time and host
            ' name, separated by runs of spaces.
            Me.Text = Me.Text & Space(10) & Username & Space(5) & (dr.GetDateTime(1)) & Space(5) & Hostname
        End If

        ' ReadOn runs last, once every control and grid cell has been filled.
        ReadOn()

    End Sub

End Class
End Namespace
