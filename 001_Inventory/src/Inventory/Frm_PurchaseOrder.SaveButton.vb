' Validates a purchase order on the form and then saves it, as a new order or as changes to an
' existing one. The save button handler runs a long chain of checks, each of which shows a
' message, moves focus and exits at the first failure: the closed month, the account period, the
' user's rights, the header fields, per-row rate limits, the department, the quantities allowed by
' indents, the rates and the party. On insert it reserves an entry number through a tempdb
' procedure, retrying up to three times, before calling insertproc. On edit it refuses the update
' once the order's line status is "Y", and otherwise calls updateproc and resets the form. All
' queries share the connection cn and reader dr, so the connection is closed and reopened around
' each reader.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_PurchaseOrder
    Inherits System.Windows.Forms.Form

    ''' <summary>The item name of a grid cell without the spaces around it.</summary>
    Private Function TrimCode(ByVal ItemName As String) As String
        Return Trim(ItemName)
    End Function

#Region "savebutton"
    ''' <summary>
    ''' Every check below ends the handler early, so the order of the checks decides which message
    ''' the user sees first; nothing is written until all of them pass.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' A True result from ChkMonthEnd means the month of the PO date is closed, so no change is
        ' allowed.
        If Module1.ChkMonthEnd("Purchase Order", Me.mktextboxdt.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        ' The PO date must fall between stdate and enddate inclusive; CDate raises an error if the
        ' text is not a date.
        If CDate(mktextboxdt.Text) < stdate Then
            MsgBox("P.O.Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mktextboxdt.Focus()
            Exit Sub
        End If
        If CDate(mktextboxdt.Text) > enddate Then
            MsgBox("P.O.Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mktextboxdt.Focus()
            Exit Sub
        End If
        ' The button is re-enabled or disabled from the user's Add right in insert mode and Edit
        ' right otherwise; a zero right disables it, clears the form and stops the save.
        If lblmode.Text.ToUpper = "INSERT MODE" Then
            btnsave1.Enabled = IIf(URights.Add = 0, False, True)
        Else
            btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        End If
        If Not btnsave1.Enabled Then
            Call clear()
        End If
        If Not btnsave1.Enabled Then
            Exit Sub
        End If
        saveit = 1
        If gridpartynm.TextBox1.Text = "" Then
            MsgBox("Enter The Party Name", MsgBoxStyle.OkOnly, MsgTitle)
            gridpartynm.TextBox1.Focus()
            Exit Sub
        End If
        If gridtxtseries.TextBox1.Text = "" Then
            MsgBox("Please Enter The PO Series", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtseries.TextBox1.Focus()
            Exit Sub
        End If
        If txtpono.Text = "" Then
            MsgBox("Please Enter The PO No.", MsgBoxStyle.OkOnly, MsgTitle)
            txtpono.Focus()
            Exit Sub
        End If
        ' The masked date box shows only its separators when nothing has been typed in it.
        If Me.mktextboxdt.Text.Trim = "/  /" Then
            MsgBox("Please Enter The PO Date", MsgBoxStyle.OkOnly, MsgTitle)
            mktextboxdt.Focus()
            Exit Sub
        End If
        If mktextboxdt.Text.Trim <> "/  /" Then
            ' The third slash-separated part is taken as the year.
            Dim aryDate As String() = mktextboxdt.Text.Split("/")
            If aryDate(2) <= "1945" Then
                MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                mktextboxdt.Focus()
                Exit Sub
            End If

        End If
        ' A department is mandatory only for Direct orders.
        If Me.cmbpotype.Text = "Direct" Then
            If gridtxtdepartment.TextBox1.Text = "" Then
                MsgBox("Please Enter Department Name", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtdepartment.TextBox1.Focus()
                Exit Sub
            End If
        End If
        ' Rows with a nonzero PO quantity in column 14 are checked against the item's rate limits,
        ' but only while the MinMax_Check_Rate property for PO holds 1; the property is read again
        ' for each row.
        For i = 1 To msf.Rows - 1
            If Val(msf.TextMatrix(i, 14)) <> 0 Then
                sql = "SELECT ProValN FROM MstProperty WHERE ProNm = 'MinMax_Check_Rate' AND " & _
                                 "ProForm = 'PO' AND ProDsp = 'LN'"

                ' Closing cn before reopening it also ends any reader still open on it, which the
                ' shared connection needs before it can run the next command.
                cn.Close()
                cn.Open()
                cmd1 = New SqlCommand(sql, cn)
                dr = cmd1.ExecuteReader

                If dr.Read Then
                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then
                        If dr.GetDouble(0) = 1 Then
                            Dim MinRate, MaxRate As Decimal
                            cn.Close()
                            sql = "SELECT Reorderlvl, Rate FROM MstItm WHERE " & _
                            "ItemNmE = @item"

                            cn.Close()
                            cn.Open()
                            cmd1 = New SqlCommand(sql, cn)
                            cmd1.Parameters.AddWithValue("@item", TrimCode(msf.TextMatrix(i, 4)))
                            dr = cmd1.ExecuteReader

                            If dr.Read Then
                                ' Both limit columns must be non-null for the rate checks to run;
                                ' otherwise the row passes without them.
                                If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) And Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then

                                    ' With IsPreferVendor set, the item must be linked to the
                                    ' chosen party through MstItmL, or the cursor is sent back to
                                    ' that row's item cell.
                                    If IsPreferVendor = True Then
                                        sql = "Select MstItmL.CdItem From MstItmL Inner Join MstItm on MstItmL.CdItem=MstItm.CdItem Inner Join MstLedger on MstItmL.CdPartyNm=MstLedger.CdLed Where MstItm.ItemNme = @item And MstLedger.LedNme = @party"

                                        ConCommit.Close()
                                        ConCommit.Open()
                                        CmdCommit.CommandText = sql
                                        CmdCommit.Connection = ConCommit
                                        CmdCommit.Parameters.Clear()
                                        CmdCommit.Parameters.AddWithValue("@item", TrimCode(msf.TextMatrix(i, 4)))
                                        CmdCommit.Parameters.AddWithValue("@party", gridpartynm.TextBox1.Text)
                                        drpo = CmdCommit.ExecuteReader
                                        If drpo.HasRows = True Then
                                            ConCommit.Close()
                                        Else
                                            MsgBox("Party Not Prefer For " & TrimCode(msf.TextMatrix(i, 4)), MsgBoxStyle.OkOnly, MsgTitle)
                                            ConCommit.Close()
                                            msf.Row = i
                                            msf.Col = 4
                                            g = 1
                                            v = i
                                            SetTextBox()
                                            txtpomsf.Text = msf.TextMatrix(i, 4)
                                            txtpomsf.Focus()
                                            Exit Sub
                                        End If

                                    End If

                                    ' Both limits at zero means they were never set in the item
                                    ' master, so the save stops rather than rejecting every rate.
                                    If dr.GetDouble(0) = 0 And dr.GetDouble(1) = 0 Then
                                        MsgBox("Please Enter the MinRate & MaxRate In Item Master !!", MsgBoxStyle.Information, MsgTitle)
                                        msf.Row = i
                                        msf.Col = 16
                                        SetTextBox()
                                        Exit Sub
                                    End If
                                    Dim PORATE1, MinRate1, MaxRate1 As Decimal
                                    PORATE1 = Val(msf.TextMatrix(i, 16))
                                    ' The lower limit is read from Reorderlvl and the upper from
                                    ' Rate. Example: limits 10.456 and 12.5 round to 10.46 and
                                    ' 12.5, so a rate of 11 passes and 12.6 stops the save.
                                    MinRate = dr.GetDouble(0)
                                    MaxRate = dr.GetDouble(1)
                                    If PORATE1 >= Math.Round(MinRate, 2) And PORATE1 <= Math.Round(MaxRate, 2) Then
                                    Else
                                        MinRate1 = Math.Round(MinRate, 2)
                                        MaxRate1 = Math.Round(MaxRate, 2)
                                        MsgBox("PO Rate Must Be Between Than " & MinRate1.ToString & " And " & MaxRate1.ToString & " Or Equal To " & MinRate1.ToString & " Or " & MaxRate1.ToString & "", MsgBoxStyle.Information, MsgTitle)
                                        msf.Row = i
                                        msf.Col = 16
                                        SetTextBox()
                                        Exit Sub
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If

            End If


        Next
        ' The department is matched as a prefix and NONE is excluded, so an empty department text
        ' matches any other department; this query runs for every PO type.
        cmd = New SqlCommand("select DISTINCT name from mstgen where mstname='DEPARTMENT' and name like @dept + '%' and name<>'NONE'", cn)
        cmd.Parameters.AddWithValue("@dept", gridtxtdepartment.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            cn.Close()
        Else
            cn.Close()
            MsgBox("Please Enter The Correct Department", MsgBoxStyle.OkOnly, MsgTitle)
            gridtxtdepartment.TextBox1.Text = ""
            gridtxtdepartment.TextBox1.Focus()
            gridtxtdepartment.gridvis()
            Exit Sub
        End If
        cn.Close()

        If lblmode.Text = "INSERT MODE" Then

            If cmbpotype.Text = "Indent" Then
                ' The date is reformatted as dd/mmm/yyyy and passed as @dt to find indents dated
                ' on or before it.
                dt = VB6.Format(mktextboxdt.Text, "dd/mmm/yyyy")
                If dt.Trim = "/  /" Then
                    chklistindentno.Items.Clear()
                    MsgBox("You Have To Enter The Date for Create A PO", MsgBoxStyle.OkOnly, MsgTitle)
                    mktextboxdt.Focus()
                    Exit Sub
                Else

                    ' At least one completed indent ('C') in this branch with a nonzero AppqtyPo
                    ' line must exist on or before the PO date, or the insert stops.
                    cmd = New System.Data.SqlClient.SqlCommand("SELECT distinct dbo.TrnIndent.CdIndNo, dbo.TrnIndent.IndDate, dbo.TrnIndent.Series, dbo.MstGen.Name FROM " & _
                                                                "dbo.TrnIndent INNER JOIN dbo.MstGen ON dbo.TrnIndent.CdDept = dbo.MstGen.MstID " & _
                                                                "INNER JOIN dbo.TrnIndentL ON dbo.TrnIndent.EntNo = dbo.TrnIndentL.EntNo " & _
                                                                "WHERE dbo.TrnIndent.IndDate <= @dt AND dbo.TrnIndent.branchno='" & branchno & "' " & _
                                                                "and dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnIndentL.AppqtyPo <> '0' AND " & _
                                                                "TRNINDENT.ISEDITDEL='C' ORDER BY dbo.TrnIndent.CdIndNo", cn)
                    cmd.Parameters.AddWithValue("@dt", dt)

                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = False Then
                        MsgBox("There Is No IndentNo below On This Date", MsgBoxStyle.OkOnly, MsgTitle)
                        cn.Close()
                        Me.mktextboxdt.Focus()
                        Exit Sub
                    End If
                    cn.Close()


                    ' For Indent orders each row's PO quantity is capped by the quantity in column
                    ' 12 plus an allowance taken from the item master.
                    For i = 1 To msf.Rows - 1
                        Dim POQty As String = ""
                        Dim newQty As Double = 0
                        sql = "SELECT POQtyPlusMinus, POQty FROM MstItm WHERE " & _
                                "ItemNmE = @item"
                        cn.Close()
                        cn.Open()
                        cmd1 = New SqlCommand(sql, cn)
                        cmd1.Parameters.AddWithValue("@item", TrimCode(msf.TextMatrix(i, 4)))
                        dr = cmd1.ExecuteReader
                        If dr.Read Then
                            If Not Convert.ToString(dr.GetValue(0)) = " " And Not dr.IsDBNull(0) Then

                                POQty = dr.GetString(0)
                            End If
                            If Not Convert.ToString(dr.GetValue(1)) = " " And Not dr.IsDBNull(1) Then

                                newQty = dr.GetDouble(1)
                            End If
                        End If

                        cn.Close()

                        ' "Qty" takes POQty as a fixed extra quantity, and "Qty(%)" takes it as a
                        ' percentage of column 12; any other value leaves the allowance at the
                        ' stored POQty.
                        If POQty.Trim = "Qty" Then
                            newQty = newQty
                        ElseIf POQty.Trim = "Qty(%)" Then

                            newQty = Val(msf.TextMatrix(i, 12)) * newQty / 100

                        End If

                        appqty = Val(msf.TextMatrix(i, 12))
                        Dim Qty As Double

                        ' When column 11 exceeds column 10, the difference is added to the cap.
                        ' Example: columns 10, 11 and 12 of 30, 50 and 200 with a 10% allowance
                        ' give 20 + 200 + 20 = 240, so a PO quantity of 241 is refused.
                        If Val(msf.TextMatrix(i, 11)) > Val(msf.TextMatrix(i, 10)) Then
                            Qty = (Val(msf.TextMatrix(i, 11)) - Val(msf.TextMatrix(i, 10))) + Val(msf.TextMatrix(i, 12)) + newQty
                        Else
                            Qty = Val(msf.TextMatrix(i, 12)) + newQty
                        End If

                        If Val(msf.TextMatrix(i, 14)) > Qty Then
                            MsgBox("You Can Enter POQty More Than " & Qty.ToString & ", So You Can't save this Record", MsgBoxStyle.OkOnly, MsgTitle)
                            txtpomsf.Text = ""
                            msf.Row = i
                            msf.Col = 14
                            SetTextBox()
                            Exit Sub
                        End If
                    Next

                End If

            Else
                ' Fewer than three grid rows means no item has been entered, because the last row
                ' is never counted as an item.
                If rbdtnitemcd.Checked Then
                    If msf.Rows <= 2 Then
                        MsgBox("Please Enter The Item Code", MsgBoxStyle.OkOnly, MsgTitle)
                        msf.Col = 2
                        msf.Row = 1
                        SetGridTextBox1()
                        Exit Sub
                    End If
                End If
                If rbdtnitemnm.Checked Then
                    If msf.Rows <= 2 Then
                        MsgBox("Please Enter The Item Name", MsgBoxStyle.OkOnly, MsgTitle)
                        msf.Col = 4
                        msf.Row = 1
                        SetGridTextBox2()
                        Exit Sub
                    End If
                End If

                Dim cnt, y, z As Integer
                ' The last grid row is left out of both scans below.
                z = msf.Rows - 2
                cnt = 0
                For y = 1 To z
                    If msf.TextMatrix(y, 14) = "" Then
                        msf.TextMatrix(y, 16) = 0
                    End If
                    ' At least one row needs a PO quantity above zero; cnt turns to 1 at the first
                    ' such row.
                    If msf.TextMatrix(y, 14) > 0 Then
                        cnt = 1
                        Exit For
                    End If
                Next

                If cnt = 0 Then
                    MsgBox("Required To Enter The PO Qty. Atleast In One Row", MsgBoxStyle.OkOnly, MsgTitle)
                    msf.Col = 14
                    msf.Row = 1
                    If Panel2.Visible = False Then
                        g = 1
                    End If
                    ' After the loop runs out, y is z + 1, so v becomes msf.Rows.
                    v = (y + 1)
                    SetTextBox()
                    Exit Sub
                End If
            End If

            Dim cnt1, y1, z1 As Integer
            z1 = msf.Rows - 2
            For y1 = 1 To z1
                ' An empty rate cell is set to 0 so the next test treats it as a missing rate.
                If msf.TextMatrix(y1, 16) = "" Then
                    msf.TextMatrix(y1, 16) = 0
                End If

                ' Any row with a nonzero PO quantity must also have a nonzero rate.
                If msf.TextMatrix(y1, 14) <> 0 Then
                    If msf.TextMatrix(y1, 16) = "" Or msf.TextMatrix(y1, 16) = 0 Then
                        MsgBox("Please Enter The Rate", MsgBoxStyle.OkOnly, MsgTitle)
                        msf.Col = 16
                        msf.Row = y1
                        If panelsearch.Visible = False Then
                            g = 1
                        End If
                        v = (y1 + 1)
                        SetTextBox()
                        Exit Sub
                    End If
                End If

            Next

        End If
        ' IsDate guards the date text before po_date_check and the insert use it.
        If Not IsDate(mktextboxdt.Text) Then
            MsgBox("Please Enter The Date In Right Format", MsgBoxStyle.OkOnly, MsgTitle)
            mktextboxdt.Focus()
            Exit Sub
        End If
        ' When enggoff is 1 any approved ledger is accepted; otherwise the ledger must also have
        ' account type SC.
        If enggoff = 1 Then
            cmd = New SqlCommand("Select LedNme from MstLedger where approve='1' and lednme=@party", cn)
        Else
            cmd = New SqlCommand("Select LedNme from MstLedger where approve='1' and AccTy= 'SC' and lednme=@party", cn)
        End If
        cmd.Parameters.AddWithValue("@party", gridpartynm.TextBox1.Text)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read() = False Then
            cn.Close()
            MsgBox("Please Enter Valid Party Name", MsgBoxStyle.OkOnly, MsgTitle)
            gridpartynm.TextBox1.Focus()
            Exit Sub
        End If

        cn.Close()
        If lblmode.Text = "INSERT MODE" Then
            ' po_date_check sets datestate and lastdate; the values 2 and 0 and any negative value
            ' let the insert go on, and any other value refuses a date earlier than lastdate.
            Call po_date_check()
            If datestate = 2 Then
            ElseIf datestate = 0 Then
            ElseIf datestate < 0 Then
            Else
                mktextboxdt.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' Purchase Order Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
        End If
        If lblmode.Text = "INSERT MODE" Then
            Dim a As MsgBoxResult = MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo, MsgTitle)
            If a = MsgBoxResult.Yes Then
                ' A completed PO with the same series and number in this branch blocks the insert.
                cmd = New SqlCommand("select CdPoNo from TrnPurchaseOrder where Series=@series and CdPoNo=@pono and iseditdel='C' and TrnPurchaseOrder.Branchno='" & branchno & "'", cn)
                cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
                cmd.Parameters.AddWithValue("@pono", txtpono.Text)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    MsgBox("PO No. Is Already Stored Of" + Space(1) + gridtxtseries.TextBox1.Text + Space(1) + " Series", MsgBoxStyle.OkOnly, MsgTitle)
                    txtpono.Focus()
                    cn.Close()
                    Exit Sub
                Else
                    cn.Close()
                End If

                Dim tranno As Integer = 0


                Dim noof As Integer = 0
                ' Each pass calls codegenerate and fillsee and then asks NEw_entno in tempdb to
                ' reserve txtpocode.Text. A reply equal to that code means the number is reserved;
                ' a different reply counts as a clash, and the third clash gives up. No reply row
                ' ends the save without a message.
                While 1   ' retry until a unique entry number is reserved

                    codegenerate()

                    fillsee()
                    sql = "use tempdb " & Chr(13) & " exec NEw_entno 'po', @pocode, @dbname "
                    ' cmd still holds the @series and @pono parameters from the duplicate check,
                    ' so they are cleared before the new ones are added.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@pocode", txtpocode.Text)
                    cmd.Parameters.AddWithValue("@dbname", DbName)
                    cmd.CommandText = sql
                    cmd.Connection = cn
                    cn.Close()
                    cn.Open()
                    dr = cmd.ExecuteReader
                    If dr.Read = True Then
                        If dr(0) = txtpocode.Text Then
                            Call insertproc()
                            ' After insertproc the reservation row for this database, type po and
                            ' host_name() is deleted from tempdb, so the next insert from this
                            ' host can reserve again.
                            sql = "delete from tempdb.dbo.ins_Entno_Dup_Cheking where db='" & DbName & "' and typ='po' and host=host_name()"
                            cmd.CommandText = sql
                            cmd.Connection = cn
                            cn.Close()
                            cn.Open()
                            tranno = cmd.ExecuteNonQuery()
                            Exit Sub
                        Else
                            ' Example: the first and second clashes set noof to 1 and 2 and retry;
                            ' the third sets 3 and stops, so at most three reservations are
                            ' attempted.
                            noof += 1
                            If noof < 3 Then
                                Continue While
                            Else
                                MsgBox("Please try after sometime")
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                End While

            End If
        ElseIf lblmode.Text = "EDIT MODE" Then
            Dim newQty2 As Double
            ' In edit mode only the current grid row is checked, using the same cap as on insert
            ' but without the item-master allowance; Direct orders skip the check.
            If Val(msf.TextMatrix(msf.Row, 11)) > Val(msf.TextMatrix(msf.Row, 10)) Then
                newQty2 = (Val(msf.TextMatrix(msf.Row, 11)) - Val(msf.TextMatrix(msf.Row, 10))) + Val(msf.TextMatrix(msf.Row, 12))
            Else
                newQty2 = Val(msf.TextMatrix(msf.Row, 12))
            End If

            If cmbpotype.Text = "Direct" Then
            ElseIf Val(msf.TextMatrix(msf.Row, 14)) > newQty2 Then
                MsgBox("You Cant't Enter POQty More Than Approved Qty, So You Can't save this Record", MsgBoxStyle.OkOnly, MsgTitle)
                txtpomsf.Text = ""
                msf.Row = 1
                msf.Col = 14
                SetTextBox()
                Exit Sub
            End If

            Dim a As MsgBoxResult = MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo, MsgTitle)
            If a = MsgBoxResult.Yes Then

                ' Only the first status row of the order's lines is read; "Y" blocks the update,
                ' while a null, blank or other status, or no rows at all, leads to updateproc.
                cmd = New SqlCommand("select dbo.TrnPOL.status FROM dbo.TrnPOL INNER JOIN dbo.MstItm ON dbo.TrnPOL.CdItem = dbo.MstItm.CdItem where dbo.TrnPOL.entno='" & entnocd.ToString & "'", cn)
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then


                    If Not Convert.ToString(dr.GetValue(0)) = " " And Not IsDBNull(dr.GetValue(0)) Then
                        If dr.GetString(0) = "Y" Then
                            MsgBox("MIN Is Already Created Of PO No. So You Can't Update", MsgBoxStyle.OkOnly, MsgTitle)
                            cn.Close()
                            Exit Sub
                        Else
                            cn.Close()
                            ' btnnew1_Click runs after the update to reset the form for a new
                            ' entry.
                            Call updateproc()
                            Call btnnew1_Click(sender, e)
                        End If


                    Else
                        cn.Close()
                        Call updateproc()
                        Call btnnew1_Click(sender, e)

                    End If
                Else
                    cn.Close()
                    Call updateproc()
                    Call btnnew1_Click(sender, e)

                End If

            End If

        End If

    End Sub
#End Region
End Class
End Namespace
