' Saves the inspection clearance form. Pressing Enter moves focus from the inspector name to the
' remarks and then to Save. The save handler checks the date, user rights, series, numbers, IR,
' inspector and grid quantities before asking for confirmation. An edit is carried out by
' updateproc, which refuses once GRN or issue is recorded, marks the current TrnInspection header
' as edited, writes a new header row and then writes each grid row's approved quantities back to
' TrnMINL. All methods share the form-level connection cn, command cmd and reader dr, and grid
' rows 1 to Rows-2 are treated as data rows.
Imports System.Data.SqlClient
Imports System.Convert
Imports Microsoft.VisualBasic.Compatibility


Namespace Inventory
Partial Public Class Frm_Inspection_Clearance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in the remarks box is swallowed so no newline is typed, the status message is cleared
    ''' and focus jumps to Save.
    ''' </summary>
    Private Sub txtremark_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtremark.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            e.Handled = True
            LBMessage.Text = ""
            btnsave1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On Enter, the typed inspector is accepted only if an active (status 'Y') employee has
    ''' exactly that name. A match moves on to remarks; otherwise focus returns to the name box.
    ''' </summary>
    Private Sub Gridtxticby_TKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Gridtxticby.TKeyPress
        If Asc(e.KeyChar) = Keys.Return Then

            cmd = New SqlCommand("select empnm from MstEmp where status= 'Y' and empnm = @empnm order by EmpNm", cn)
            cmd.Parameters.AddWithValue("@empnm", Gridtxticby.TextBox1.Text)
            ' Closing first makes sure Open does not fail when an earlier path left the shared
            ' connection open.
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                LBMessage.Text = "Please Enter The Remarks"
                txtremark.Focus()
            Else
                cn.Close()
                MsgBox("Please Enter The Correct Inspection Cleared By", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxticby.TextBox1.Focus()
                Gridtxticby.gridvis()
            End If
            cn.Close()
        End If
    End Sub
    Private Sub btnexit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Button2 shares this handler. Each check below exits on failure with a message and focus on
    ''' the offending field, so insertproc or updateproc runs only after every check passes and the
    ''' user confirms.
    ''' </summary>
    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click, Button2.Click

        Dim i, j, h, k, st, st1 As Integer
        ' The month-closure check runs only for a parseable date; an unparseable one falls through
        ' to the format checks further down.
        If IsDate(mtbicdate.Text) AndAlso ChkMonthEnd("Inspection Clearance", mtbicdate.Text) = True Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        Else
            Dim mydate As Date
            If IsDate(mtbicdate.Text) Then
            mydate = CDate(mtbicdate.Text)
            ' stdate and enddate bound the account period. Both ends are inclusive, since only
            ' strictly earlier or later dates are rejected.
            If mydate < stdate Then
                MsgBox("Inspection Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            If mydate > enddate Then
                MsgBox("Inspection Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            End If
            If lblmode.Text.ToUpper = "INSERT MODE" Then
                ' Rights are re-read on every click. Without the matching right, the button is
                ' disabled, the form cleared and the save abandoned.
                btnsave1.Enabled = IIf(URights.Add = 0, False, True)
            Else
                btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
            End If
            If btnsave1.Enabled = False Then
                Call clear()
            End If

            If btnsave1.Enabled = False Then Exit Sub
            If gridtxtseries.TextBox1.Text = "" Then
                MsgBox("Please Enter The IC Series", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtseries.TextBox1.Focus()
                Exit Sub
            End If
            If txticno.Text = "" Then
                MsgBox("Please Enter The IC No.", MsgBoxStyle.OkOnly, MsgTitle)
                txticno.Focus()
                Exit Sub
            End If
            ' An empty masked date box shows only its separators, so a trimmed "/  /" means
            ' nothing was entered.
            If mtbicdate.Text.Trim = "/  /" Then
                MsgBox("Please Enter The Date", MsgBoxStyle.OkOnly, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            If IsDate(mtbicdate.Text) Then
            Dim var() As String
            var = mtbicdate.Text.Split("/")
            ' The third slash-separated part is compared as text, character by character. "2024"
            ' passes because '2' sorts after '1', while "1945" itself is rejected.
            If var(2) <= "1945" Then
                MsgBox("Enter the Year After 1945", MsgBoxStyle.OkOnly, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            IC_date_check()
            ' Keeping the original date while editing forces datestate to 2, which skips the
            ' ordering check against lastdate.
            If lblmode.Text = "EDIT MODE" Then
                If mtbicdate.Text = OriginalDate Then
                    datestate = 2
                End If

            End If
            ' States 2, 0 and any negative value are accepted; any other positive value rejects
            ' the date.
            If datestate = 2 Then

            ElseIf datestate = 0 Then

            ElseIf datestate < 0 Then

            Else
                mtbicdate.Focus()
                MsgBox("Enter Date is Less Than '" & lastdate & "' Inspection Clearance Date, So Please Enter Correct Date", MsgBoxStyle.Information, MsgTitle)
                Exit Sub
            End If
            End If
            If Not IsDate(mtbicdate.Text) Then
                MsgBox("Please Enter The Date In Right Format", MsgBoxStyle.OkOnly, MsgTitle)
                mtbicdate.Focus()
                Exit Sub
            End If
            If gridtxtirno.TextBox1.Text = "" Then
                MsgBox("Please Enter The IR No. And Series", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtirno.TextBox1.Focus()
                Exit Sub
            End If
            If Gridtxticby.TextBox1.Text = "" Then
                MsgBox("Please Enter The Name Of Inspection By", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxticby.TextBox1.Focus()
                Exit Sub
            End If

            ' The IR is matched in its series-number form: STR pads the number and LTRIM strips
            ' the padding, so series IR with number 15 yields "IR-15". Only cleared ('C')
            ' intimations of the current branch count, and a Nothing branch is sent as an empty
            ' string.
            cmd = New SqlCommand("SELECT IRSeries + '-' + (Ltrim(str(CdIRNo))) as CdIRNo FROM TrnIntimation where IRSeries + '-' + (Ltrim(str(CdIRNo)))=@irno and  IsEditDel='C' and TrnIntimation.branch=@branch", cn)
            cmd.Parameters.AddWithValue("@irno", gridtxtirno.TextBox1.Text)
            cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()

            If Not dr.Read Then
                cn.Close()
                MsgBox("Please Enter Valid IR NO.", MsgBoxStyle.OkOnly, MsgTitle)
                gridtxtirno.TextBox1.Focus()
                Exit Sub
            End If
            cn.Close()
            Dim row As Integer
            row = 1
            ' Every data row must carry the IR just validated in column 19, so the grid cannot be
            ' saved against a different IR.
            For row = 1 To MSF.Rows - 2
                If MSF.TextMatrix(row, 19) <> gridtxtirno.TextBox1.Text Then
                    MsgBox("IR No. Is Not Matched Of Given Entry Please Enter Valid IR No.", MsgBoxStyle.OkOnly, MsgTitle)
                    gridtxtirno.TextBox1.Focus()
                    Exit Sub
                End If
            Next

            ' Unlike the Enter-key check, this lookup ignores the employee status.
            cmd = New SqlCommand("select empnm from MstEmp where empnm=@empnm", cn)
            cmd.Parameters.AddWithValue("@empnm", Gridtxticby.TextBox1.Text)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader()
            If Not dr.Read Then
                cn.Close()
                MsgBox("Please Enter Valid Name Of Inspection By", MsgBoxStyle.OkOnly, MsgTitle)
                Gridtxticby.TextBox1.Focus()
                Exit Sub
            End If
            cn.Close()
            st = MSF.Rows - 2
            h = 0
            For i = 1 To st
                ' Blank approved-quantity cells are written back as 0. The > comparison then
                ' converts the cell text to a number, so non-numeric text raises a conversion
                ' error rather than being skipped.
                If MSF.TextMatrix(i, 16) = "" Then
                    MSF.TextMatrix(i, 16) = 0
                End If
                If MSF.TextMatrix(i, 16) > 0 Then
                    h = 1
                    Exit For

                End If


            Next
            ' h is an Integer, so comparing it with Nothing is comparing it with 0, which means no
            ' row had a positive approved quantity.
            If h = Nothing Then
                MsgBox("Required To Enter The Approved Qty. Atleast In One Row", MsgBoxStyle.OkOnly, MsgTitle)
                MSF.Col = 16
                MSF.Row = 1
                If Panel2.Visible = False Then
                    g = 1
                End If
                ' After a full loop i is st + 1, so v becomes st + 2, which equals MSF.Rows.
                v = i + 1
                SetTextBox()

                Exit Sub
            End If


            st1 = MSF.Rows - 2
            k = 0
            For j = 1 To st1
                ' The same rule as the approved-quantity check, applied to the approved unit
                ' quantity in column 21.
                If MSF.TextMatrix(j, 21) = "" Then
                    MSF.TextMatrix(j, 21) = 0
                End If
                If MSF.TextMatrix(j, 21) > 0 Then
                    k = 1
                    Exit For

                End If
            Next
            If k = Nothing Then
                MsgBox("Required To Enter The App.UnitQty. Atleast In One Row", MsgBoxStyle.OkOnly, MsgTitle)
                MSF.Col = 21
                MSF.Row = 1
                If Panel2.Visible = False Then
                    g = 1
                End If
                v = i + 1
                SetTextBox()

                Exit Sub
            End If


            If lblmode.Text = "INSERT MODE" Then
                If MsgBox("Are You Sure Want To Insert Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then
                    Call insertproc()
                End If
            ElseIf lblmode.Text = "EDIT MODE" Then
                If MsgBox("Are You Sure Want To Update Data", MsgBoxStyle.YesNo, MsgTitle) = MsgBoxResult.Yes Then

                    Call updateproc()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An edit is done as a replacement. The existing header row is flagged 'E' with the user, time
    ''' and host, a new header with IsEditDel 'C' is inserted, and the matching TrnMINL lines are
    ''' updated in place.
    ''' </summary>
    Sub updateproc()
        Dim i, j, k, no As Integer, no1 As String
        Dim var1(), d As String
        Dim var As String = ""
        cmd = New SqlCommand("select GRNStatus from TrnInspection where EntNo=@entno and Branch=@branch", cn)
        cmd.Parameters.AddWithValue("@entno", txtentno.Text)
        cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' And is used, not AndAlso, so both tests always run; Convert.ToString turns DBNull
            ' into an empty string, so the first test does not fail on a null. A single-space or
            ' null status counts as no GRN.
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not (dr.IsDBNull(0)) Then
                var = dr.GetString(0)
            Else
                var = ""
            End If
        End If
        cn.Close()
        If var = "1" Then
            MsgBox("You Can't Update Because GRN Done", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        k = MSF.Rows - 2
        no = 0
        For le As Integer = 1 To k
            ' Val returns 0 for blank or non-numeric text, so only a positive number in column 17
            ' blocks the edit.
            If Val(MSF.TextMatrix(le, 17)) > 0 Then
                no = 1
                Exit For
            End If
        Next
        If no = 1 Then
            MsgBox("You Can't Update Because Issue Process Done", MsgBoxStyle.OkOnly, MsgTitle)
            Exit Sub
        End If
        cmd = New SqlCommand("select empid from MstEmp where empnm=@empnm", cn)
        cmd.Parameters.AddWithValue("@empnm", Gridtxticby.TextBox1.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not (dr.IsDBNull(0)) Then
                ' empid is read as a 64-bit integer into cdinti. If the name is not found, cdinti
                ' keeps whatever value it already held.
                cdinti = dr.GetInt64(0)
            Else
                cdinti = ""
            End If
        End If
        cn.Close()

        ' This flags every row with that EntNo, whatever its branch, before the replacement header
        ' is written.
        cmd = New SqlCommand("Update TrnInspection set IsEditDel='E' ,DelCdUser=@user,DelUserDt=GetDate(),DelHost=@host where entno=@entno", cn)
        cmd.Parameters.AddWithValue("@user", UserCode.ToString)
        cmd.Parameters.AddWithValue("@host", host1.ToString)
        cmd.Parameters.AddWithValue("@entno", txtentno.Text)
        cn.Open()
        upd = cmd.ExecuteNonQuery()
        cn.Close()
        codegenerate()
        ' If the entry number now in txtentno is already present in TrnInspection, codegenerate is
        ' called once more; the check is not repeated after that second call.
        cmd = New SqlCommand("select EntNo from TrnInspection where EntNo=@entno", cn)
        cmd.Parameters.AddWithValue("@entno", txtentno.Text)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read = True Then
            cn.Close()
            codegenerate()
        End If
        cn.Close()

        no1 = gridtxtirno.TextBox1.Text
        ' The save handler validated the IR in series-number form, so splitting on "-" puts the
        ' series in var1(0) and the number in var1(1). For example, "IR-15" gives "IR" and "15".
        var1 = no1.Split("-")
        st1series = var1(0)
        st2no = var1(1)
        ' Because of the inner joins, the intimation is found only if its MIN has a receiver whose
        ' department is in MstGen and a supplier in MstLedger. When no row comes back, intimatecd
        ' and mincd keep their previous values.
        cmd = New SqlCommand("SELECT dbo.TrnIntimation.EntNo, dbo.TrnIntimation.MINEntno FROM dbo.TrnMIN INNER JOIN " _
                                & "dbo.MstEmp ON dbo.TrnMIN.CdReceivedBy = dbo.MstEmp.empid INNER JOIN " _
                                & "dbo.MstGen ON dbo.MstEmp.depid = dbo.MstGen.MstID INNER JOIN " _
                                & "dbo.MstLedger ON dbo.TrnMIN.CdSupplier = dbo.MstLedger.CdLed INNER JOIN " _
                                & "dbo.TrnIntimation ON dbo.TrnMIN.CdMINNo = dbo.TrnIntimation.MinNo AND " _
                                & "dbo.TrnMIN.Series = dbo.TrnIntimation.Minseries WHERE dbo.MstGen.MstName = " _
                                & "'DEPARTMENT' and dbo.TrnIntimation.IRSeries = @irseries AND dbo.TrnIntimation.CdIRNo = @irno " _
                                & "AND dbo.TrnIntimation.IsEditDel = 'C'", cn)
        cmd.Parameters.AddWithValue("@irseries", st1series)
        cmd.Parameters.AddWithValue("@irno", st2no)
        cn.Open()
        dr = cmd.ExecuteReader()
        If dr.Read Then
            If Not (Convert.ToString(dr.GetValue(0)) = " ") And Not (dr.IsDBNull(0)) Then
                intimatecd = dr.GetInt64(0)
            Else
                intimatecd = ""
            End If
            If Not (Convert.ToString(dr.GetValue(1)) = " ") And Not (dr.IsDBNull(1)) Then
                mincd = dr.GetInt64(1)
            Else
                mincd = ""
            End If

        End If
        cn.Close()

        ' The date is sent as text with day, abbreviated month and year, and SQL Server converts
        ' it on insert.
        d = VB6.Format(mtbicdate.Text, "dd/mmm/yyyy")
        Dim t1 As String
        t1 = VB6.Format(ServerDateTime, "dd-mmm-yyyy hh:mm:ss")
        cmd = New SqlCommand("insert into TrnInspection(EntNo,IRNo,IRSeries,CdICNo,ICSeries,ICDate,ICRemks,ICBy,CdUser,Host,data,IsEditDel,IsOldEnt,IntimationEntno,MinEntNo,Branch) values(@entno,@irno,@irseries," & _
                             "@icno,@icseries,@icdate," & _
                             "@remark,@icby,@user,@host,'INS','C',@isold,@intimation,@min,@branch)", cn)
        cmd.Parameters.AddWithValue("@entno", txtentno.Text)
        cmd.Parameters.AddWithValue("@irno", st2no)
        cmd.Parameters.AddWithValue("@irseries", st1series)
        cmd.Parameters.AddWithValue("@icno", txticno.Text)
        cmd.Parameters.AddWithValue("@icseries", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@icdate", d)
        cmd.Parameters.AddWithValue("@remark", txtremark.Text)
        ' If(x, "") passes an empty string wherever the form field is Nothing.
        cmd.Parameters.AddWithValue("@icby", If(cdinti, ""))
        cmd.Parameters.AddWithValue("@user", Convert.ToString(UserCode))
        cmd.Parameters.AddWithValue("@host", Convert.ToString(host1))
        cmd.Parameters.AddWithValue("@isold", If(inspectioncd, ""))
        cmd.Parameters.AddWithValue("@intimation", If(intimatecd, ""))
        cmd.Parameters.AddWithValue("@min", If(mincd, ""))
        cmd.Parameters.AddWithValue("@branch", If(branchno, ""))
        cn.Open()
        ins = cmd.ExecuteNonQuery()
        cn.Close()
        j = MSF.Rows
        j = j - 2
        ' Each data row updates its TrnMINL line, identified by AutoNo in column 18, with the
        ' approved quantity from column 16 and the approved unit quantity from column 21.
        For i = 1 To j

            cmd = New SqlCommand("update TrnMINL set Approvedqty = @qty,AppUnitqty=@unitqty where AutoNo=@autono", cn)
            cmd.Parameters.AddWithValue("@qty", MSF.TextMatrix(i, 16))
            cmd.Parameters.AddWithValue("@unitqty", MSF.TextMatrix(i, 21))
            cmd.Parameters.AddWithValue("@autono", MSF.TextMatrix(i, 18))

            cn.Open()
            upd = cmd.ExecuteNonQuery()
            cn.Close()
        Next
        ' Stock is regenerated only after every line's quantities have been written.
        GenerateItemStock()

        ' upd holds only the count from the last row's update, so the success message and the
        ' clear depend on that single row having matched.
        If upd > 0 Then
            MsgBox("Data Is Updated Sucessfully", MsgBoxStyle.OkOnly, MsgTitle)
            clear()
        End If
    End Sub
End Class
End Namespace
