' Loads a saved inspection clearance into the form for editing and deletion, alongside small
' handlers for the form's search, date and panel controls. filltextbox runs three queries in turn
' on the shared connection cn, reusing the form-level cmd and dr: first the header text boxes,
' then the MSF item grid, then the window title. The delete handler depends on that loaded state.
' It reads the entry number from txtentno and the per-line values from grid columns 17 and 18 that
' filltextbox wrote. Deleting marks the inspection 'D', zeroes the approved quantities on its
' TrnMINL lines, then calls GenerateItemStock.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form in edit mode for inspection entry no. Key fields (series, IC number, IC date,
    ''' IR number) are disabled so they cannot change while a saved record is shown.
    ''' </summary>
    Sub filltextbox(ByVal no As Integer)

        ' The form-level inspectioncd is the @EntNo value for all three queries below.
        inspectioncd = no
        gridtxtseries.TextBox1.Enabled = False
        txticno.Enabled = False
        mtbicdate.Enabled = False
        gridtxtirno.TextBox1.Enabled = False
        lblmode.Text = "EDIT MODE"

        lbltitle.Text = "Inspection Clearance"
        Panel2.Visible = False
        ' Joins the intimation to its MIN by MIN number and series, and to its inspection by IR
        ' number and series. It also looks up the receiving employee, that employee's department,
        ' the supplier ledger and the inspecting employee. Only rows still marked 'C' in the three
        ' transaction tables and belonging to the current branch are returned.
        cmd = New SqlCommand("SELECT dbo.TrnInspection.EntNo, dbo.TrnInspection.ICSeries, dbo.TrnInspection.CdICNo, dbo.TrnInspection.ICDate, dbo.TrnInspection.IRSeries,dbo.TrnInspection.IRNo, dbo.TrnMIN.MINDt, " & _
                             "dbo.TrnMIN.MINType, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.MstLedger.LedNmE,dbo.TrnMIN.BillNo, dbo.TrnMIN.BillDt, dbo.TrnMIN.ChlnNo, dbo.TrnMIN.ChlnDt, " & _
                              "dbo.TrnMIN.Remks, MstEmp_1.empnm AS InspectionBY,dbo.TrnInspection.ICRemks FROM dbo.TrnIntimation " & _
                              "INNER JOIN dbo.TrnMIN ON dbo.TrnIntimation.MinNo = dbo.TrnMIN.CdMINNo AND dbo.TrnIntimation.Minseries = dbo.TrnMIN.Series INNER JOIN " & _
                              "dbo.MstEmp ON dbo.TrnMIN.CdReceivedBy = dbo.MstEmp.empid INNER JOIN dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN " & _
                              "dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN dbo.TrnInspection ON dbo.TrnIntimation.CdIRNo  " & _
                              "= dbo.TrnInspection.IRNo AND  dbo.TrnIntimation.IRSeries = dbo.TrnInspection.IRSeries INNER JOIN " & _
                              "dbo.MstEmp MstEmp_1 ON dbo.TrnInspection.ICBy = MstEmp_1.empid " & _
                              "WHERE dbo.MstGen.MstName = 'DEPARTMENT' AND dbo.TrnInspection.EntNo = @EntNo" & _
                              " AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' AND (TrnMIN.Branchno = @Branch) AND (TrnIntimation.Branch = @Branch)", cn)
        cmd.Parameters.AddWithValue("@EntNo", inspectioncd)
        cmd.Parameters.AddWithValue("@Branch", branchno.ToString)
        ' cn is shared across this form's methods, so it is closed before opening in case an
        ' earlier step left it open.
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        ' If no row matches, the entry number is cleared and the other header boxes keep whatever
        ' they held before.
        If dr.Read Then

            ' Each column uses the same test: a NULL, or a value whose text is a single space,
            ' blanks the box; anything else is read with the typed getter.
            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                txtentno.Text = dr.GetInt64(0)
            Else
                txtentno.Text = ""

            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                gridtxtseries.TextBox1.Text = dr.GetString(1)
                gridtxtseries.gridvis()
            Else
                gridtxtseries.TextBox1.Text = ""

            End If

            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                txticno.Text = dr.GetInt64(2)
            Else
                txticno.Text = ""

            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                ' VB6.Format renders the date part as day/month/year text for the masked date box.
                mtbicdate.Text = VB6.Format(dr.GetDateTime(3).Date, "dd/mm/yyyy")
            Else
                mtbicdate.Text = ""

            End If

            Dim irSeries As String
            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                irSeries = dr.GetString(4)
            Else
                irSeries = ""

            End If
            Dim irNo As String
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                irNo = dr.GetInt64(5)
            Else
                irNo = ""

            End If
            ' Series and number are joined with a dash; Str and LTrim drop the leading sign space,
            ' so series "A" with number 15 shows "A-15".
            gridtxtirno.TextBox1.Text = irSeries & "-" & LTrim(Str(irNo))
            gridtxtirno.gridvis()
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                txtmindate.Text = VB6.Format(dr.GetDateTime(6).Date, "dd/mm/yyyy")
            Else
                txtmindate.Text = ""

            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                ' MIN type codes P, D and G become readable names. Any other code leaves txttype
                ' holding its previous text, since no branch clears it.
                If dr.GetString(7) = "P" Then
                    txttype.Text = "Purchase Order"
                ElseIf dr.GetString(7) = "D" Then
                    txttype.Text = "Direct"
                ElseIf dr.GetString(7) = "G" Then
                    txttype.Text = "GatePass Return"


                End If
            Else
                txttype.Text = ""

            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                txtdept.Text = dr.GetString(8)
            Else
                txtdept.Text = ""

            End If
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                txtreceiveby.Text = dr.GetString(9)
            Else
                txtreceiveby.Text = ""

            End If
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                txtparty.Text = dr.GetString(10)
            Else
                txtparty.Text = ""

            End If
            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                txtbillno.Text = dr.GetString(11)
            Else
                txtbillno.Text = ""

            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                txtbilldate.Text = VB6.Format(dr.GetDateTime(12).Date, "dd/mm/yyyy")
            Else
                txtbilldate.Text = ""

            End If

            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                txtchlnno.Text = dr.GetString(13)
            Else
                txtchlnno.Text = ""

            End If
            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                txtchlndate.Text = VB6.Format(dr.GetDateTime(14).Date, "dd/mm/yyyy")
            Else
                txtchlndate.Text = ""

            End If
            If Convert.ToString(dr.GetValue(15)) <> " " And Not dr.IsDBNull(15) Then
                txtrmks.Text = dr.GetString(15)
            Else
                txtrmks.Text = ""

            End If
            If Convert.ToString(dr.GetValue(16)) <> " " And Not dr.IsDBNull(16) Then
                Gridtxticby.TextBox1.Text = dr.GetString(16)
                Gridtxticby.gridvis()
            Else
                Gridtxticby.TextBox1.Text = ""

            End If
            If Convert.ToString(dr.GetValue(17)) <> " " And Not dr.IsDBNull(17) Then
                txtremark.Text = dr.GetString(17)
            Else
                txtremark.Text = ""

            End If
        Else
            ' Only the entry number is cleared when no row matches; the remaining header boxes and
            ' grid lines from an earlier record stay until overwritten.
            txtentno.Text = ""
        End If

        cn.Close()
        ' Captures the date now shown in the IC date box, which is the loaded record's date, or
        ' the earlier text if no header row matched.
        OriginalDate = mtbicdate.Text
        ' Shrinking to the header row and then growing back to two leaves a single empty data row
        ' below the header for the loop to fill.
        MSF.Rows = 1
        MSF.Rows = 2

        ' Fetches the MIN lines behind this inspection, ordered by AutoNo. The PO rate comes
        ' through a LEFT OUTER JOIN, so lines without a matching PO line still appear, with a
        ' blank rate.
        cmd = New SqlCommand("SELECT dbo.MstItm.ItemNmE, dbo.MstGen.Name AS Unit, MstItm.ItCate AS Category, dbo.TrnMINL.CdPONo, dbo.TrnMINL.POQty," & _
                            "dbo.TrnMINL.ChlnQty, dbo.TrnMINL.RecdQty, dbo.TrnMINL.Approvedqty, dbo.TrnMINL.AutoNo, dbo.TrnMINL.IssueUnitqty,dbo.TrnIntimation.IRSeries,dbo.TrnIntimation.CdIRNo" & _
                            ",dbo.TrnMINL.UnitQty, dbo.TrnMINL.AppUnitqty, TrnPOL.Rate" & _
                            " FROM dbo.TrnMINL INNER JOIN" & _
                            " dbo.TrnMIN ON dbo.TrnMINL.EntNo = dbo.TrnMIN.EntNo INNER JOIN dbo.MstItm ON dbo.TrnMINL.CdItem = dbo.MstItm.CdItem INNER JOIN " & _
                            "dbo.MstGen ON dbo.MstItm.PurchaseUnit = dbo.MstGen.MstID INNER JOIN dbo.MstGen MstGen_1 ON  dbo.TrnMINL.CdLocation = MstGen_1.MstID " & _
                              "INNER JOIN" & _
                            " dbo.TrnIntimation ON dbo.TrnMIN.EntNo = dbo.TrnIntimation.MINEntno INNER JOIN dbo.TrnInspection ON dbo.TrnIntimation.EntNo = dbo.TrnInspection.IntimationEntno " & _
                            " LEFT OUTER JOIN TrnPOL ON TrnMINL.CdItem = TrnPOL.CdItem AND TrnMINL.POEntNo = TrnPOL.EntNo WHERE " & _
                            " dbo.MstGen.MstName = 'UNIT' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMINL.IsEditDel = 'C' AND MstGen_1.MstName = 'LOCATION' AND dbo.MstItm.Data = 'ITM' AND dbo.TrnInspection.EntNo = @EntNo" & _
                                " AND dbo.TrnInspection.IsEditDel = 'C' AND dbo.TrnIntimation.Branch = @Branch AND dbo.TrnMIN.Branchno = @Branch AND dbo.TrnInspection.Branch = @Branch ORDER BY dbo.TrnMINL.AutoNo", cn)
        cmd.Parameters.AddWithValue("@EntNo", inspectioncd.ToString)
        cmd.Parameters.AddWithValue("@Branch", branchno)
        cn.Open()
        dr = cmd.ExecuteReader


        While dr.Read
            ' Column 0 holds the current grid row number as a serial.
            MSF.set_TextMatrix(MSF.Row, 0, CStr(MSF.Row))

            Dim view1 As String

            If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                view1 = dr.GetString(0)
                MSF.set_TextMatrix(MSF.Row, 2, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                view1 = dr.GetString(1)
                MSF.set_TextMatrix(MSF.Row, 4, view1)

            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                view1 = dr.GetString(2)
                MSF.set_TextMatrix(MSF.Row, 6, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                view1 = dr.GetString(3)
                MSF.set_TextMatrix(MSF.Row, 8, view1) ''Pono
            Else
                view1 = ""

            End If
            ' Column 9 takes the PO rate from field 14, placed between the PO number and the PO
            ' quantity in the grid layout.
            If Convert.ToString(dr.GetValue(14)) <> " " And Not dr.IsDBNull(14) Then
                view1 = dr.GetDouble(14)
                MSF.set_TextMatrix(MSF.Row, 9, view1)
            Else
                view1 = ""

            End If

            If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                view1 = dr.GetDouble(4)
                MSF.set_TextMatrix(MSF.Row, 10, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                view1 = dr.GetDouble(5)
                MSF.set_TextMatrix(MSF.Row, 12, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                view1 = dr.GetDouble(6)
                MSF.set_TextMatrix(MSF.Row, 14, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                view1 = dr.GetDouble(7)
                MSF.set_TextMatrix(MSF.Row, 16, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                ' Column 18 keeps the TrnMINL AutoNo, which the delete handler uses to find each
                ' line to reset.
                view1 = dr.GetInt32(8)
                MSF.set_TextMatrix(MSF.Row, 18, view1)
            Else
                view1 = ""

            End If
            ' Column 17 holds the issue unit quantity. The delete handler refuses to delete when
            ' any line has a value above zero here.
            If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                view1 = dr.GetDouble(9)
                MSF.set_TextMatrix(MSF.Row, 17, view1)
            Else
                view1 = ""

            End If
            Dim irSeries As String
            Dim irNo As String
            If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                irSeries = dr.GetString(10)

            Else
                irSeries = ""

            End If

            If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                irNo = dr.GetInt64(11)

            Else
                irNo = ""

            End If
            If Convert.ToString(dr.GetValue(12)) <> " " And Not dr.IsDBNull(12) Then
                view1 = dr.GetDouble(12)
                MSF.set_TextMatrix(MSF.Row, 20, view1)
            Else
                view1 = ""

            End If
            If Convert.ToString(dr.GetValue(13)) <> " " And Not dr.IsDBNull(13) Then
                view1 = dr.GetDouble(13)
                MSF.set_TextMatrix(MSF.Row, 21, view1)
            Else
                view1 = ""

            End If
            ' Column 19 shows the line's IR series and number in the same "series-number" form as
            ' the header.
            MSF.set_TextMatrix(MSF.Row, 19, irSeries & "-" & LTrim(Str(irNo)))
            ' Each read adds a row and moves down, so the grid always ends with one blank row.
            ' Data therefore sits in rows 1 to Rows - 2.
            MSF.Rows = MSF.Rows + 1
            MSF.Row = MSF.Row + 1
        End While

        cn.Close()
        ' Left outer joins keep the record even when the user or host id has no match; those cases
        ' show as "NONE" in the title.
        sql = "SELECT MstAddUser.UserNm, " _
                & "TrnInspection.UseDt, MstHost.HostNm FROM " _
                & "TrnInspection LEFT OUTER JOIN " _
                & "MstHost ON TrnInspection.Host =  " _
                & "MstHost.Id LEFT OUTER JOIN MstAddUser ON  " _
                & "TrnInspection.CdUser = MstAddUser.CdUser " _
                & "WHERE TrnInspection.EntNo = @EntNo"
        cmd = New SqlClient.SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@EntNo", inspectioncd.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            Me.Text = "Frm_Inspection_Clearance"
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
            ' The title becomes the form name, then 10 spaces, the user, 5 spaces, the UseDt
            ' timestamp, 5 spaces and the host.
            Me.Text = Me.Text + Space(10) + username + Space(5) + CStr(dr.GetDateTime(1)) + Space(5) + hostname
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Handles both btndelete1 and Button1. Deletion only proceeds in edit mode, after the user
    ''' confirms, and when the period is open, no GRN exists and no line has been issued.
    ''' </summary>
    Private Sub btndelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete1.Click, Button1.Click
        ' The month-end check runs before the mode check, using the date in the IC date box.
        If ChkMonthEnd("Inspection Clearance", mtbicdate.Text) = True Then MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop) : Exit Sub

        If lblmode.Text = "EDIT MODE" Then
            If MsgBox("Are U Sure Want To Delete", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                Dim grnStatus As String
                grnStatus = ""
                cmd = New SqlClient.SqlCommand("select GRNStatus from TrnInspection where EntNo=@EntNo", cn)
                cmd.Parameters.AddWithValue("@EntNo", txtentno.Text)

                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' A NULL or single-space GRNStatus counts as "0". If no row is found, the
                    ' status stays "" and deletion is allowed.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        grnStatus = dr.GetString(0)
                    Else
                        grnStatus = "0"
                    End If
                End If
                cn.Close()

                If grnStatus = "1" Then
                    MsgBox("You Can't Delete Because GRN Done", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
                Dim x As Integer
                Dim chki As Integer
                Dim IsValue As Integer
                IsValue = 0
                ' Scans data rows 1 to Rows - 2, skipping the trailing blank row, and stops at the
                ' first line with an issue quantity above zero.
                For chki = 1 To MSF.Rows - 2
                    If Val(MSF.get_TextMatrix(chki, 17)) > 0 Then
                        IsValue = 1
                        Exit For
                    End If
                Next
                If IsValue = 1 Then
                    MsgBox("You Can't Delete Because Issue Process Done", MsgBoxStyle.OkOnly, MsgTitle)
                    Exit Sub
                End If
                ' A soft delete: the row stays in the table, is flagged 'D', and gets the deleting
                ' user, host and server time.
                cmd = New SqlClient.SqlCommand("update TrnInspection set IsEditDel='D' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where entno=@EntNo", cn)
                cmd.Parameters.AddWithValue("@DelCdUser", UserCode.ToString)
                cmd.Parameters.AddWithValue("@DelHost", host1.ToString)
                cmd.Parameters.AddWithValue("@EntNo", txtentno.Text.ToString)
                cn.Close()
                cn.Open()
                del = cmd.ExecuteNonQuery
                cn.Close()
                Dim count As Integer
                count = MSF.Rows
                count = count - 2
                x = 1
                ' Runs once per data row, using each row's AutoNo from column 18 to zero
                ' Approvedqty and AppUnitqty. This runs whatever the earlier update returned in
                ' del.
                While count > 0
                    cmd = New SqlCommand("update TrnMINL set Approvedqty = '0',AppUnitqty='0' where AutoNo=@AutoNo", cn)
                    cmd.Parameters.AddWithValue("@AutoNo", MSF.get_TextMatrix(x, 18))
                    cn.Open()
                    upd = cmd.ExecuteNonQuery()
                    cn.Close()
                    count = count - 1
                    x = x + 1
                End While


                ' Stock is regenerated after the quantities are reset. The success message and
                ' clear() happen only when the inspection update touched at least one row.
                GenerateItemStock()
                If del > 0 Then
                    MsgBox("Data Is Deleted Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
                    clear()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the txtmsf box whenever focus leaves it.
    ''' </summary>
    Private Sub txtmsf_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmsf.Leave
        txtmsf.Visible = False
    End Sub

    Private Sub txtsrchicno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtsrchicno.KeyPress
        ' Replaces each typed character with the one for the code onlynum returns for it.
        e.KeyChar = Chr(onlynum(Asc(e.KeyChar)))
    End Sub

    Public Sub SetFromToDate()
        Dim tran1() As String
        Dim servdate As String
        servdate = VB6.Format(ServerDateTime, "dd/mm/yyyy")
        ' accountye is split on spaces. Part 0 is read as the account year's start date and part 5
        ' as its end date.
        tran1 = accountye.Split(" ")
        Dim inAccountYear As Integer
        ' The server date is compared as a date, not as text, against both bounds. Falling on
        ' either boundary counts as inside the year.
        If CDate(servdate) < CDate(tran1(0)) OrElse CDate(servdate) > CDate(tran1(5)) Then
            inAccountYear = 0
        Else inAccountYear = 1
        End If
        If inAccountYear <> 0 Then
            ' Inside the account year, the range runs from the first day of month sermon in year
            ' seryear up to today's server date. Outside it, the range is the whole account year.
            dtpickerfrom.Text = "01/" & sermon & "/" & seryear
            dtpickerto.Text = servdate
        Else
            dtpickerfrom.Text = tran1(0)
            dtpickerto.Text = tran1(5)
        End If

    End Sub
    Private Sub DateTimePicker1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.GotFocus
        ' Copies the picker's text into the IC date box as soon as the picker gains focus.
        mtbicdate.Text = DateTimePicker1.Text
    End Sub

    Private Sub gridtxtentno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtentno.TKeyPress
        ' Keys.Enter has code 13, so this runs only when Enter is pressed in the entry-number
        ' search box.
        If Asc(e.KeyChar) = Keys.Enter Then
            ' The text is converted to Integer to match the filltextbox parameter.
            filltextbox(gridtxtentno.TextBox1.Text)
            gridtxtentno.gridvis()
            ' Save and delete are switched off after this lookup, so a record opened this way is
            ' view only.
            btnsave1.Enabled = False
            btndelete1.Enabled = False

        End If
    End Sub

    Private Sub Panel8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel8.Paint
        ' The panel's custom border is redrawn on every paint through GropboxRePaint.
        GropboxRePaint(Panel8)
    End Sub
End Class
End Namespace
