' Drives the inspection clearance entry form from the keyboard: it validates a clearance date,
' loads the header and item lines for a chosen intimation number, and takes per-item quantities
' through a text box laid over the flex grid. Control runs from the date box (Enter builds the
' intimation lookup and moves focus on) to the intimation box (Enter checks the number, fills the
' header text boxes and grid rows) to the grid overlay, which walks row by row through columns 16
' and 21 and then hands focus to the inspection-by field. The handlers share the form's
' connection, command and reader fields, which each query closes and reopens, plus branchno,
' datestate and the series and number split out of the intimation number.
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

#Region "Not Reviewed"

    ''' <summary>
    ''' Acts only on Enter; other keys reach the masked box unchanged.
    ''' </summary>
    Private Sub mtbicdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbicdate.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            ' After trimming, a date box with nothing typed still holds its mask separators, so
            ' this text counts as no date at all.
            If mtbicdate.Text.Trim = "/  /" Then
                MsgBox("Enter the Clearance Date", MsgBoxStyle.Information, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            ElseIf mtbicdate.Text.Trim <> "/  /" Then
                Dim splitdate() As String
                ' In the day/month/year mask the third piece is the year; it is compared as text
                ' with "1945", which for four-digit years orders like numbers, so 1945 itself and
                ' earlier are refused.
                splitdate = mtbicdate.Text.Split("/")
                If splitdate(2) <= "1945" Then
                    MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                    mtbicdate.Focus()
                    Exit Sub
                End If
            End If
            ' IsDate catches partly typed or impossible dates such as 31/02/2021 that passed the
            ' year check.
            If Not IsDate(mtbicdate.Text) Then
                MsgBox("Enter the Clearance Date", MsgBoxStyle.Information, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            ' Reformats to a month-name date for the SQL text, e.g. 05/03/2021 becomes
            ' 05/Mar/2021, so day and month cannot be swapped when the server reads it.
            Dim icdate As String = VB6.Format(CDate(mtbicdate.Text), "dd/mmm/yyyy")
            ' The lookup lists intimations dated on or before the clearance date, with status 'C',
            ' in this branch, and not yet used by a completed inspection in the same branch,
            ' showing each as series-number.
            gridtxtirno.fieldnm = "IRSeries"
            gridtxtirno.TabNm = "TrnIntimation"
            'populating the intimation number in the irno grid 
            gridtxtirno.DbQuery = "SELECT IRSeries + '-' + (Ltrim(str(CdIRNo))) as CdIRNo,CdIRNo " & _
                                  "FROM DBO.TrnIntimation WHERE IRDate <= '" & icdate & "' AND IsEditDel = 'C' and TrnIntimation.branch='" & branchno & "' " & _
                                  " AND TrnIntimation.ENTNO NOT IN (SELECT IntimationEntno FROM TrnInspection where Iseditdel='C' and TrnInspection.branch = '" & branchno & "') " & _
                                  "ORDER BY IRSeries,CdIRNo"
            LBMessage.Text = "Please Enter The Intimation No."
            ' The branch below reads datestate; in edit mode an unchanged date forces it to 2, so
            ' the saved date is accepted as it stands.
            IC_date_check()
            If lblmode.Text = "EDIT MODE" Then
                If mtbicdate.Text = OriginalDate Then
                    datestate = 2
                End If
            End If
            ' A datestate of 2, 0 or any negative value moves on to the intimation number; any
            ' other positive value keeps focus on the date and names lastdate in the message.
            If datestate = 2 Then
                gridtxtirno.Focus()
            ElseIf datestate = 0 Then
                gridtxtirno.Focus()
                Exit Sub
            ElseIf datestate < 0 Then
                gridtxtirno.Focus()
                Exit Sub
            Else
                mtbicdate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' Inspection Clearance Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' The last grid row is always the blank row added after loading, so the overlay is only
    ''' offered on rows up to Rows - 2, and only columns 16 and 21 are editable.
    ''' </summary>
    Private Sub MSF_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSF.ClickEvent
        If MSF.Row <= MSF.Rows - 2 Then
            txtmsf.Visible = True
            txtmsf.Enabled = True
        Else
            txtmsf.Visible = False
            txtmsf.Enabled = False
            Exit Sub
        End If

        If MSF.Col = 16 Then
            SetTextBox()
        ElseIf MSF.Col = 21 Then
            SetTextBox()
        Else
            txtmsf.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats the click rules for keys pressed on the grid, so moving by keyboard gives the same
    ''' overlay behaviour as clicking.
    ''' </summary>
    Private Sub MSF_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles MSF.KeyPressEvent
        If MSF.Row <= MSF.Rows - 2 Then
            txtmsf.Visible = True
            txtmsf.Enabled = True
        Else
            txtmsf.Visible = False
            txtmsf.Enabled = False
            Exit Sub
        End If

        If MSF.Col = 16 Then
            SetTextBox()
        ElseIf MSF.Col = 21 Then
            SetTextBox()
        Else
            txtmsf.Visible = False
        End If
    End Sub

    Private Sub txtmsf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmsf.KeyPress
        ' The typed key and the text box pass through onlynumber, and the character code it
        ' returns replaces the key before anything else sees it.
        e.KeyChar = Chr(onlynumber(Asc(e.KeyChar), txtmsf))
        If Asc(e.KeyChar) = Keys.Enter Then
            'enabling next column of grid to accept data from user
            MSF.Text = txtmsf.Text
            ' Enter in column 16 checks the row and moves on; Enter in column 21 only stores the
            ' text.
            If MSF.Col = 16 Then
                LBLEFTprint.Visible = True
                Dim ch As String
                ' Column 2 holds the item name, shown in the label so the user can see which item
                ' is being entered.
                ch = MSF.get_TextMatrix(MSF.Row, 2)
                LBLEFTprint.Text = ch
                ' A blank cell becomes 0 so the numeric comparison below has a value; e.g.
                ' received 10 in column 14 and 12 entered here gives the message and clears the
                ' overlay.
                If MSF.get_TextMatrix(MSF.Row, 16) = "" Then MSF.set_TextMatrix(MSF.Row, 16, 0)
                Dim recvdqty As Double
                recvdqty = Val(MSF.get_TextMatrix(MSF.Row, 14))
                If MSF.get_TextMatrix(MSF.Row, 16) > recvdqty Then
                    MsgBox("You Can't Enter More Than Received Qty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtmsf.Text = ""
                    Exit Sub
                End If
                ' Copies the column 16 figure into column 21 as a two-decimal default, e.g. 7
                ' becomes 7.00, then moves to column 21.
                MSF.set_TextMatrix(MSF.Row, 21, VB6.Format((MSF.get_TextMatrix(MSF.Row, 16)), "0.00"))
                MSF.Col = 21
                ' Rows - 2 is the last data row; here the column 21 figure is checked against
                ' column 20 and entry ends by hiding the overlay and moving focus to the
                ' inspection-by field.
                If MSF.Row = MSF.Rows - 2 Then
                    If MSF.get_TextMatrix(MSF.Row, 21) = "" Then MSF.set_TextMatrix(MSF.Row, 21, 0)
                    If MSF.get_TextMatrix(MSF.Row, 21) > Val(MSF.get_TextMatrix(MSF.Row, 20)) Then
                        MsgBox("You Can't Enter More Than App.Unit Qty", MsgBoxStyle.OkOnly, MsgTitle)
                        txtmsf.Text = ""
                        Exit Sub
                    End If
                    txtmsf.Visible = False
                    LBLEFTprint.Text = ""
                    LBLEFTprint.Visible = False
                    MSF.Col = 1
                    Dim approvedunitpacktype As Integer
                    approvedunitpacktype = MSF.CellTop
                    LBMessage.Text = "Please Enter The Name Of Inspection Clearance By"
                    Gridtxticby.TextBox1.Focus()
                    Exit Sub
                End If
                ' Every earlier row gets the same column 21 check against the unit quantity in
                ' column 20 before the cursor moves down.
                If MSF.get_TextMatrix(MSF.Row, 21) = "" Then MSF.set_TextMatrix(MSF.Row, 21, 0)
                Dim apprvdunitqty As Double
                apprvdunitqty = Val(MSF.get_TextMatrix(MSF.Row, 20))

                If MSF.get_TextMatrix(MSF.Row, 21) > apprvdunitqty Then
                    MsgBox("You Can't Enter More Than App.Unit Qty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtmsf.Text = ""
                    Exit Sub
                End If
                ' Grows the grid when the cursor sits on its final row, so the step down always
                ' lands on an existing row.
                If MSF.Row = MSF.Rows - 1 Then MSF.Rows = MSF.Rows + 1
                MSF.Row = MSF.Row + 1
                MSF.Col = 16
                ' Refreshes the item-name label for the row just moved to.
                ch = MSF.get_TextMatrix(MSF.Row, 2)
                LBLEFTprint.Text = ch
            End If
            ' After a column 16 entry the cursor is back on column 16 of the next row, so the
            ' overlay is placed there again.
            If MSF.Col = 16 Then
                SetTextBox()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every keystroke, copying the text into the cell and checking it at once, not waiting
    ''' for Enter.
    ''' </summary>
    Private Sub txtmsf_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsf.TextChanged
        Dim RecvdQty, ApprovedQty As Double
        If MSF.Col = 16 Then
            MSF.Text = txtmsf.Text
            RecvdQty = 0
            'Checking that the enterd quantity does not exceed the received
            'and approved quantity of the concerned item     
            If MSF.get_TextMatrix(MSF.Row, 14) = "" Then
                RecvdQty = 0
            Else
                RecvdQty = CDbl(MSF.get_TextMatrix(MSF.Row, 14))
            End If
            If MSF.get_TextMatrix(MSF.Row, 16) <> "" Then
                ' E.g. received 5 and typed 6 shows the message; clearing the overlay re-enters
                ' this handler with a blank cell, which then leaves at the empty-text branch.
                If MSF.get_TextMatrix(MSF.Row, 16) > RecvdQty Then
                    MsgBox("You Can't Enter More Than Received Qty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtmsf.Text = ""
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        ElseIf MSF.Col = 21 Then
            MSF.Text = txtmsf.Text
            ApprovedQty = 0
            ' Column 21 is limited by the unit quantity in column 20, with a blank limit again
            ' treated as 0.
            If MSF.get_TextMatrix(MSF.Row, 20) = "" Then
                ApprovedQty = 0
            Else
                ApprovedQty = CDbl(MSF.get_TextMatrix(MSF.Row, 20))
            End If
            If MSF.get_TextMatrix(MSF.Row, 21) <> "" Then
                If MSF.get_TextMatrix(MSF.Row, 21) > ApprovedQty Then
                    MsgBox("You Can't Enter More Than Unit Qty", MsgBoxStyle.OkOnly, MsgTitle)
                    txtmsf.Text = ""
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

#Region "EnteringIntimationSeriesAndNumber"
    'populating the grid with the primary data of the item for the given intimation no
    Private Sub gridtxtirno_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtirno.TKeyPress
        ' Enter on the intimation number loads the header and item grid; an empty box is refused
        ' before any query.
        If Asc(e.KeyChar) = Keys.Enter Then
            chknorej.Checked = False ' checking and unchecking the norej. for every inspection(904). 
            If gridtxtirno.TextBox1.Text = "" Then
                MsgBox("Please Enter The MIN NO.", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            Else
                LBMessage.Text = ""
                ' Matches the typed text against series-number built inside the query, with status
                ' 'C' and this branch.
                cmd = New SqlCommand("SELECT IRSeries + '-' + (Ltrim(str(CdIRNo))) as CdIRNo FROM TrnIntimation where IRSeries + '-' + (Ltrim(str(CdIRNo)))=@IRNo and  IsEditDel='C' and TrnIntimation.branch=@Branch", cn)
                cmd.Parameters.AddWithValue("@IRNo", gridtxtirno.TextBox1.Text)
                cmd.Parameters.AddWithValue("@Branch", branchno)
                ' Closing first keeps Open from failing when an earlier handler left the shared
                ' connection open.
                cn.Close()
                cn.Open()
                dr = cmd.ExecuteReader
                ' The body always exits on its first pass, so this acts as a single check that no
                ' matching intimation was found.
                While dr.Read <> True
                    cn.Close()
                    MsgBox("Please Enter Valid IR NO.", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtirno.TextBox1.Text = ""
                    Exit Sub
                End While
                cn.Close()

                Dim splitintimationno() As String
                ' The text before the "-" is the series and the text after it the number, e.g.
                ' "A-25" gives series "A" and number "25".
                splitintimationno = gridtxtirno.TextBox1.Text.Split("-")
                st1series = splitintimationno(0)
                st2no = splitintimationno(1)

                'checking that whether the inspection is already created or not
                cmd = New SqlCommand("select IRNo,IRSeries from TrnInspection where IRNo=@IRNo and IRSeries=@IRSeries and IsEditDel='C' and branch=@Branch", cn)
                cmd.Parameters.AddWithValue("@IRNo", st2no)
                cmd.Parameters.AddWithValue("@IRSeries", st1series)
                cmd.Parameters.AddWithValue("@Branch", branchno)
                cn.Open()
                dr = cmd.ExecuteReader
                If dr.Read = True Then
                    MsgBox("Inspection Is Already Created of IR No.=" & st2no & " and Series=" & st1series, MsgBoxStyle.OkOnly, MsgTitle)
                    cn.Close()
                    Exit Sub
                Else
                    cn.Close()
                End If

                'populate header information
                cmd = New SqlCommand("SELECT dbo.TrnMIN.MINDt, dbo.TrnMIN.MINType, dbo.MstGen.Name, dbo.MstEmp.empnm, dbo.MstLedger.LedNmE, dbo.TrnMIN.BillNo, dbo.TrnMIN.BillDt," _
                                       + "dbo.TrnMIN.ChlnNo, dbo.TrnMIN.ChlnDt, dbo.TrnMIN.Remks, dbo.TrnIntimation.EntNo, dbo.TrnIntimation.MINEntno " _
                                       + "FROM dbo.TrnMIN INNER JOIN dbo.MstEmp ON dbo.TrnMIN.CdReceivedBy = dbo.MstEmp.empid INNER JOIN " _
                                       + "dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN dbo.MstLedger ON dbo.TrnMIN.CdSupplier = " _
                                       + "dbo.MstLedger.CdLed INNER JOIN dbo.TrnIntimation ON dbo.TrnMIN.CdMINNo = dbo.TrnIntimation.MinNo AND " _
                                       + "dbo.TrnMIN.Series = dbo.TrnIntimation.Minseries WHERE dbo.MstGen.MstName = 'DEPARTMENT' and dbo.TrnIntimation.IRSeries = @IRSeries AND dbo.TrnIntimation.CdIRNo = @IRNo AND dbo.TrnIntimation.IsEditDel = " _
                                       + "'C' AND dbo.TrnIntimation.IsEditDel = 'C' AND dbo.TrnMIN.IsEditDel = 'C' AND " _
                                       + "dbo.TrnMIN.Branchno = @Branch AND dbo.TrnIntimation.Branch = @Branch", cn)
                cmd.Parameters.AddWithValue("@IRSeries", st1series)
                cmd.Parameters.AddWithValue("@IRNo", st2no)
                cmd.Parameters.AddWithValue("@Branch", branchno)
                cn.Open()
                dr = cmd.ExecuteReader
                ' With no header row the text boxes keep their previous contents.
                If dr.Read <> True Then
                Else
                    ' Each field is filled only when the value is neither null nor a single space;
                    ' otherwise the box is cleared.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        txtmindate.Text = VB6.Format(dr.GetDateTime(0).Date, "dd/mm/yyyy")
                    Else
                        txtmindate.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                        ' The MIN type code P, D or G is shown as a word; any other code leaves
                        ' the box unchanged.
                        If dr.GetString(1) = "P" Then
                            txttype.Text = "Purchase Order"
                        ElseIf dr.GetString(1) = "D" Then
                            txttype.Text = "Direct"
                        ElseIf dr.GetString(1) = "G" Then
                            txttype.Text = "GatePass Return"
                        End If
                    Else
                        txttype.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                        txtdept.Text = dr.GetString(2)
                    Else
                        txtdept.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                        txtreceiveby.Text = dr.GetString(3)
                    Else
                        txtreceiveby.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                        txtparty.Text = dr.GetString(4)
                    Else
                        txtparty.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                        txtbillno.Text = dr.GetString(5)
                    Else
                        txtbillno.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                        txtbilldate.Text = VB6.Format(dr.GetDateTime(6).Date, "dd/mm/yyyy")
                    Else
                        txtbilldate.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                        txtchlnno.Text = dr.GetString(7)
                    Else
                        txtchlnno.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                        txtchlndate.Text = VB6.Format(dr.GetDateTime(8).Date, "dd/mm/yyyy")
                    Else
                        txtchlndate.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                        txtrmks.Text = dr.GetString(9)
                    Else
                        txtrmks.Text = ""
                    End If
                    If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                        ' The intimation and MIN entry numbers are kept in form-level fields, set
                        ' to empty when missing.
                        intimatecd = dr.GetInt64(10)
                    Else
                        intimatecd = ""
                    End If

                    If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                        mincd = dr.GetInt64(11)
                    Else
                        mincd = ""
                    End If
                End If
                cn.Close()

                'populate grid information with min detials

                MSF.Rows = 1
                ' Dropping to one row and back to two clears the previous lines, leaving the
                ' header and one blank data row.
                MSF.Rows = 2

                ' The right outer join keeps MIN lines that have no purchase order line, whose PO
                ' rate then comes back null; lines with zero received or unit quantity are left
                ' out, and the rest come in AutoNo order.
                cmd = New SqlCommand(" SELECT MstItm.ItemNmE, MstGen.Name AS UNIT, MstItm.ItCate AS Category, TrnMINL.CdPONo, TrnMINL.POQty, TrnMINL.ChlnQty, TrnMINL.RecdQty, " _
                                                + " TrnMINL.AutoNo, TrnIntimation.IRSeries, TrnIntimation.CdIRNo, TrnMINL.UnitQty, TrnPOL.Rate As PORate " _
                                                + " FROM TrnPurchaseOrder INNER JOIN " _
                                                + " TrnPOL ON TrnPurchaseOrder.EntNo = TrnPOL.EntNo RIGHT OUTER JOIN " _
                                                + " MstItm INNER JOIN " _
                                                + " TrnMINL ON MstItm.CdItem = TrnMINL.CdItem INNER JOIN " _
                                                + " TrnMIN ON TrnMINL.EntNo = TrnMIN.EntNo INNER JOIN " _
                                                + " MstGen ON MstItm.PurchaseUnit = MstGen.MstID INNER JOIN " _
                                                + " MstGen MstGen_1 ON TrnMINL.CdLocation = MstGen_1.MstID INNER JOIN " _
                                                + " TrnIntimation ON TrnMIN.EntNo = TrnIntimation.MINEntno ON" _
                                                + " TrnPOL.EntNo = TrnMINL.POEntNo AND TrnPOL.CdItem = TrnMINL.CdItem " _
                                                + " WHERE dbo.TrnIntimation.IRSeries = @IRSeries AND dbo.TrnIntimation.CdIRNo  = @IRNo AND dbo.MstGen.MstName = 'UNIT' AND MstGen_1.MstName = 'LOCATION' AND dbo.TrnMINL.IsEditDel = 'C' and  dbo.MstItm.Data = 'ITM' AND dbo.TrnIntimation.IsEditDel = 'C'" _
                                                + " AND dbo.TrnMIN.Branchno = @Branch AND dbo.TrnIntimation.Branch = @Branch " _
                                                + " AND dbo.TrnMINL.RecdQty <> 0 AND dbo.TrnMINL.UnitQty <> 0 ORDER BY dbo.TrnMINL.AutoNo", cn)
                cmd.Parameters.AddWithValue("@IRSeries", st1series)
                cmd.Parameters.AddWithValue("@IRNo", st2no)
                cmd.Parameters.AddWithValue("@Branch", branchno)
                ' Close before Open again, as the reader from the header query is still tied to
                ' the shared connection.
                cn.Close()
                cn.Open()

                Dim ch As String
                Dim irseries As String
                Dim ch1 As String
                dr = cmd.ExecuteReader
                ' Each record fills the current row, then adds a row and moves down, so a blank
                ' row always trails the data, which the Rows - 2 checks in the edit handlers rely
                ' on.
                While dr.Read <> False
                    ' Column 0 shows the row number as a serial.
                    MSF.set_TextMatrix(MSF.Row, 0, MSF.Row)
                    ' Grid layout: item name to 2, unit 4, category 6, PO number 8, PO rate 9, PO
                    ' quantity 10, challan quantity 12, received quantity 14, AutoNo 18,
                    ' series-number 19, unit quantity 20.
                    If Convert.ToString(dr.GetValue(0)) <> " " And Not dr.IsDBNull(0) Then
                        ch = dr.GetString(0)
                        MSF.set_TextMatrix(MSF.Row, 2, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(1)) <> " " And Not dr.IsDBNull(1) Then
                        ch = dr.GetString(1)
                        MSF.set_TextMatrix(MSF.Row, 4, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(2)) <> " " And Not dr.IsDBNull(2) Then
                        ch = dr.GetString(2)
                        MSF.set_TextMatrix(MSF.Row, 6, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(3)) <> " " And Not dr.IsDBNull(3) Then
                        ch = dr.GetString(3)
                        MSF.set_TextMatrix(MSF.Row, 8, ch)
                    Else
                        ch = ""
                    End If
                    ' Field 11 is the PO rate, read out of order because it goes to column 9.
                    If Convert.ToString(dr.GetValue(11)) <> " " And Not dr.IsDBNull(11) Then
                        ch = dr.GetDouble(11)
                        MSF.set_TextMatrix(MSF.Row, 9, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(4)) <> " " And Not dr.IsDBNull(4) Then
                        ch = dr.GetDouble(4)
                        MSF.set_TextMatrix(MSF.Row, 10, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(5)) <> " " And Not dr.IsDBNull(5) Then
                        ch = dr.GetDouble(5)
                        MSF.set_TextMatrix(MSF.Row, 12, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                        ch = dr.GetDouble(6)
                        MSF.set_TextMatrix(MSF.Row, 14, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(6)) <> " " And Not dr.IsDBNull(6) Then
                        ch = dr.GetDouble(6)
                        MSF.set_TextMatrix(MSF.Row, 14, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(7)) <> " " And Not dr.IsDBNull(7) Then
                        ch = dr.GetInt32(7)
                        MSF.set_TextMatrix(MSF.Row, 18, ch)
                    Else
                        ch = ""
                    End If
                    If Convert.ToString(dr.GetValue(8)) <> " " And Not dr.IsDBNull(8) Then
                        irseries = dr.GetString(8)
                    Else
                        irseries = ""
                    End If
                    If Convert.ToString(dr.GetValue(9)) <> " " And Not dr.IsDBNull(9) Then
                        ch1 = dr.GetInt64(9)
                    Else
                        ch1 = ""
                    End If
                    'Merging the grid column to display series and no together
                    MSF.set_TextMatrix(MSF.Row, 19, irseries & "-" & LTrim(Str(ch1)))
                    If Convert.ToString(dr.GetValue(10)) <> " " And Not dr.IsDBNull(10) Then
                        ch = dr.GetDouble(10)
                        MSF.set_TextMatrix(MSF.Row, 20, ch)
                    Else
                        ch1 = ""
                    End If
                    MSF.Rows = MSF.Rows + 1
                    MSF.Row = MSF.Row + 1
                End While
                cn.Close()
                ' Starts entry on the first data row at column 16.
                MSF.Col = 16
                MSF.Row = 1
                SetTextBox()
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' For remarks longer than three characters the selection is set and then its length zeroed,
    ''' leaving the caret at the start with nothing selected; shorter text keeps the default focus
    ''' behaviour.
    ''' </summary>
    Private Sub txtremark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtremark.GotFocus
        If txtremark.TextLength > 3 Then
            txtremark.Select(0, txtremark.TextLength - 2)
            txtremark.SelectionLength = 0
        Else
            Exit Sub
        End If
    End Sub

End Class
End Namespace
