' Runs the entry and save side of the GRN enclosure form. It numbers a new enclosure, lists the
' branch's unenclosed receipts up to the chosen date and totals the ones the user ticks. Enter
' moves the user from series to number to date to list, and from the list on to save. The list
' items carry series and GRN number as their first two space-separated words, which the totalling
' code parses back out. Most steps share the form-level cn, cmd, dr and sql, closing and reopening
' cn before their own reader, and purled copies a ledger into the database behind cnpur.
Imports System.Drawing.Printing
Imports Inventory.Module1
Imports System.Data.SqlClient
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the highest EntNo for the branch and adds one; with none found it seeds the branch
    ''' followed by 000001, so for branch 3 the first number is 3000001 and, once that row exists
    ''' and is matched, the next is 3000002.
    ''' </summary>
    Sub codegenerate()
        Try
            ' Read Uncommitted lets the lookup see rows other sessions have not yet committed, so
            ' it does not wait on their locks.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select top 1 EntNo from TrnGRNENC where EntNo/1000000=@branch order by EntNo desc ", cn)
            cmd.Parameters.AddWithValue("@branch", Convert.ToString(branch))
            cn.Close()
            cn.Open()
            Dim lastEntNo As String
            lastEntNo = Convert.ToString(cmd.ExecuteScalar())
            ' ExecuteScalar gives Nothing or DBNull when no row matches, and Convert.ToString
            ' turns both into an empty string, which selects the seed.
            If (lastEntNo = "") Then
                txtcode.Text = branch & "000001"
            Else
                txtcode.Text = Convert.ToInt32(lastEntNo) + 1
            End If
            cn.Close()
        Catch ex As Exception
            ' Any failure is reported and txtcode is cleared so no earlier number is kept.
            ex.ToString()
            txtcode.Text = ""
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, MsgTitle)
        End Try
        ' cn is closed again after the Try so it is also shut when the error path skipped the
        ' close inside.
        cn.Close()
    End Sub
    ''' <summary>
    ''' Fills the series from the ENC_SERIES property, then sets the enclosure number to one past
    ''' the highest committed CdENCNo for that series in this branch, or 1 when none exists; a
    ''' maximum of 41 gives 42.
    ''' </summary>
    Private Sub filldefaultseries()
        Dim encno As Integer = 0
        cmd = New SqlCommand("select Provalt from MstProperty where Proform='SERIES' AND ProNm='ENC_SERIES'", cn)
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' A single-space value is treated like a missing one and leaves the series blank;
            ' Convert.ToString of a DBNull gives an empty string, so testing a null here does not
            ' throw.
            If ((Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False)) Then gridtxtseries.TextBox1.Text = dr.GetString(0) Else gridtxtseries.TextBox1.Text = ""
        End If
        cn.Close()
        ' Only rows with IsEditDel 'C' count toward the maximum.
        sql = "select Max(CdENCNo) from TrnGRNENC where Series = @series and IsEditDel='C' And TrnGRNENC.Branch=@branchno"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' MAX without GROUP BY returns one row holding NULL when nothing matches, so this Else
            ' is how an unused series starts at 1.
            If ((Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False)) Then
                encno = dr.GetInt64(0)
                encno = encno + 1
                txtencno.Text = encno
            Else
                txtencno.Text = 1
            End If
        End If
        cn.Close()
    End Sub

    ''' <summary>
    ''' Shows the print format stored under the given key for this form, upper-cased; with no
    ''' matching row cmbprint keeps its text.
    ''' </summary>
    Sub fillcomboprint(ByVal check As String)
        sql = "select ProValT from MstProperty where ProNm=@check and ProForm='GRNENC' and ProDsp='FT' "
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@check", check)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then cmbprint.Text = dr.GetString(0).ToUpper
        cn.Close()
    End Sub
    ''' <summary>
    ''' In insert mode, loads the branch's open GRNs into the checked list, all unticked; other
    ''' modes only move focus and keep the list as it is.
    ''' </summary>
    Sub FillCheckBox()
        Dim cnt As Integer
        If lblmode.Text = "INSERT MODE" Then
            ' Null statuses are set to 0 first so the = 0 filter below also picks up receipts
            ' never given a status.
            sql = "update TrnGRN set GRNEncloseStatus=0 where GRNEncloseStatus is NULL"
            cn1.Execute(sql)
            ' Lists only this branch's receipts not yet enclosed, in committed state ('C') and
            ' dated on or before the enclosure date, in GRN number order.
            sql = "SELECT TrnGRN.Series, TrnGRN.CdGRNNo, TrnGRN.GRNDt,MstLedger.LedNmE AS PartyName FROM TrnGRN INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE TrnGRN.GRNEncloseStatus = 0 AND TrnGRN.IsEditDel = 'C' and TrnGrn.GRNDt<=@encdate AND TrnGRN.Branchno = @branchno ORDER BY TrnGRN.CdGRNNo"
            cmd = New SqlCommand(sql, cn)
            ' The masked date text is reformatted to day, month name and year before it is passed
            ' as the cut-off.
            cmd.Parameters.AddWithValue("@encdate", VB6.Format(mtbencdate.Text, "dd/mmm/yyyy"))
            cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            CheckedListBox1.Items.Clear()
            cnt = 0
            While dr.Read
                ' Each item reads series, GRN number, then the date and party separated by ' | ';
                ' Filltotpassamt splits on spaces and takes the first two words as series and
                ' number, so this layout must be kept and a series containing a space would shift
                ' those words.
                CheckedListBox1.Items.Add(dr.GetString(0).ToString & " " & dr.GetInt64(1).ToString & " | " & dr.GetDateTime(2).Date & " | " & dr.GetString(3))
                CheckedListBox1.SetItemChecked(cnt, False)
                cnt = cnt + 1
            End While
            cn.Close()
            ' With no rows, the list stays empty and the user is sent back to the date when it is
            ' editable.
            If (cnt = 0) Then
                CheckedListBox1.Items.Clear()
                MsgBox("There Is No GRN below On This Date !!", MsgBoxStyle.OkOnly, MsgTitle)
                If mtbencdate.Enabled = True Then mtbencdate.Focus()
                Exit Sub
            End If
            CheckedListBox1.Focus()
        Else
            CheckedListBox1.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Enter recomputes the total, then insists on at least one ticked GRN before moving to save;
    ''' with none ticked, Filltotpassamt has already shown its own message first.
    ''' </summary>
    Private Sub CheckedListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckedListBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Filltotpassamt()
            Dim coun As Integer = CheckedListBox1.CheckedItems.Count
            Dim coun1 As String
            coun1 = coun.ToString
            ' coun1 is a string compared with 0, which VB turns into a numeric comparison.
            If (coun1 = 0) Then
                MsgBox("Please Atleast Check One Inspection No for Create A GRN", MsgBoxStyle.OkOnly, MsgTitle)
                CheckedListBox1.Focus()
                Exit Sub
            End If
            btnsave1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the tick of the selected item on each click and recomputes the total; a click with
    ''' no selection (index -1) does nothing.
    ''' </summary>
    Private Sub CheckedListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckedListBox1.MouseClick
        Dim wk As Integer = CheckedListBox1.SelectedIndex
        If wk < 0 Then Exit Sub
        If CheckedListBox1.GetItemChecked(wk) = True Then
            CheckedListBox1.SetItemChecked(wk, False)
        Else
            CheckedListBox1.SetItemChecked(wk, True)
        End If
        Filltotpassamt()
    End Sub

    ''' <summary>
    ''' Sums a column of TrnGRN over the ticked GRNs and shows it to two decimals; ticked rows
    ''' holding 1200.5 and 300 give 1500.50. With nothing ticked it only shows a message and leaves
    ''' the total unchanged.
    ''' </summary>
    Sub Filltotpassamt()


        Dim coun1 As String
        coun1 = CheckedListBox1.CheckedItems.Count.ToString
        If (coun1 = 0) Then
            MsgBox("Please Atleast Check One GRN No for Create A GRNENCLOSE", MsgBoxStyle.OkOnly, MsgTitle)
            CheckedListBox1.Focus()
            Exit Sub
        End If


        ' cnt is the form-level counter, overwritten here with the number of list items.
        cnt = CInt(CheckedListBox1.Items.Count.ToString)
        Dim coun As Integer = CheckedListBox1.CheckedItems.Count.ToString
        If coun = 0 Then
            MsgBox("Please Checked Atleast One GRN No.", MsgBoxStyle.OkOnly, MsgTitle)
            CheckedListBox1.Focus()
            Exit Sub
        End If

        Dim i As Integer = 0
        Dim rtn1 As String = ""
        Dim cd As String = ""

        Dim trimvalue As Integer = 0
        Dim linechar As Integer = 0

        Dim hfqry As String = ""
        Dim ss As String = ""
        Dim BB As String = ""
        Dim grnvals As New System.Collections.Generic.List(Of String)
        Dim servals As New System.Collections.Generic.List(Of String)
        ' hfqry1 is reset on every call so the IN-lists built below describe only the current
        ' ticks.
        hfqry1 = ""

        If hfqry1 = "" Then
            hfqry = "  where dbo.TrnGRN.CdGRNNo in("
        Else
            hfqry = "  where dbo.TrnGRN.CdGRNNo in("
        End If

        ' Walks the items in list order, so @grn0, @grn1 and the grnvals entries follow the ticked
        ' items; the series loop walks the same order, so grnvals(i) and servals(i) come from one
        ' item.
        For i = 0 To cnt - 1
            If i <= cnt Then
                If CheckedListBox1.GetItemChecked(i) = True Then
                    'get the String from listbox and splite the string.
                    Dim items As String = CheckedListBox1.Items(i).ToString
                    Dim words As String() = items.Split(New Char() {" "c})
                    Dim word As String
                    ' The second space-separated word is the GRN number, per the layout set in
                    ' FillCheckBox.
                    word = words(1)

                    ss = ss & word & ","

                    rtn1 = word

                    If hfqry1 = "" Then
                        hfqry = hfqry & "@grn" & grnvals.Count & ","
                    Else
                        hfqry = hfqry & "@grn" & grnvals.Count & ","
                    End If
                    grnvals.Add(Trim(rtn1))
                End If
            End If
        Next

        If CheckedListBox1.CheckedItems.Count > 0 Then
            ' Drops the trailing comma before closing the list, giving for two ticks "  where
            ' dbo.TrnGRN.CdGRNNo in(@grn0,@grn1 )".
            hfqry = Strings.Left(hfqry, Len(hfqry) - 1)
            hfqry = hfqry & " )"
            hfqry1 = hfqry1 & hfqry
        End If


        ' hfqry1 is non-empty here whenever anything was ticked, so the series list is joined with
        ' AND.
        If hfqry1 = "" Then
            hfqry = "  where dbo.TrnGRN.Series in("
        Else

            hfqry = "  AND dbo.TrnGRN.Series in("
        End If

        For i = 0 To cnt - 1
            If i <= cnt Then
                If CheckedListBox1.GetItemChecked(i) = True Then
                    'get the String from listbox and splite the string.
                    Dim items As String = CheckedListBox1.Items(i).ToString
                    Dim words As String() = items.Split(New Char() {" "c})
                    Dim word As String
                    ' The first word is the series.
                    word = words(0)
                    cd = word
                    BB = BB & word & ","

                    If hfqry1 = "" Then
                        hfqry = hfqry & "@ser" & servals.Count & ","
                    Else
                        hfqry = hfqry & "@ser" & servals.Count & ","
                    End If
                    servals.Add(Trim(cd))
                End If
            End If
        Next
        If CheckedListBox1.CheckedItems.Count > 0 Then
            hfqry = Strings.Left(hfqry, Len(hfqry) - 1)
            hfqry = hfqry & " )"
            hfqry1 = hfqry1 & hfqry
        End If

        ' Matches each GRN number only together with its own series: ticks "A 12" and "B 7" give
        ' (CdGRNNo = @grn0 AND Series = @ser0) OR (CdGRNNo = @grn1 AND Series = @ser1), and the
        ' ")" leading the rest of sql closes the opening "where (". The method has already
        ' returned when nothing is ticked, so pairqry is not empty here.
        Dim pairqry As String = ""
        For i = 0 To grnvals.Count - 1
            pairqry = pairqry & If(i = 0, "  where (", " OR ") & "(dbo.TrnGRN.CdGRNNo = @grn" & i & " AND dbo.TrnGRN.Series = @ser" & i & ")"
        Next
        sql = " select * from TrnGRN " & pairqry & ")  AND dbo.TrnGRN.Branchno = @branchno AND dbo.TrnGRN.IsEditDel = 'C'"

        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
        ' Values are bound by the same index used in pairqry, so @grn0 and @ser0 come from the
        ' same list item.
        For i = 0 To grnvals.Count - 1
            cmd.Parameters.AddWithValue("@grn" & i, grnvals(i))
        Next
        For i = 0 To servals.Count - 1
            cmd.Parameters.AddWithValue("@ser" & i, servals(i))
        Next
        cn.Close()
        cn.Open()
        ' A local reader shadows the form-level dr, so that field keeps whatever it held.
        Dim dr As SqlDataReader
        dr = cmd.ExecuteReader
        Dim totamt As Double
        While dr.Read
            ' Reads the column at ordinal 44 of select *, so the total depends on TrnGRN's column
            ' order; totamt stays 0 when no row matches.
            totamt = totamt + dr.GetDouble(44)
        End While
        cn.Close()




        Me.txttotpassamt.Text = Format(totamt, "0.00")

    End Sub

    ''' <summary>
    ''' A backspace is sent after a space to keep spaces out of the series; Enter sets the next
    ''' enclosure number for the typed series, as filldefaultseries does, and moves to the number
    ''' box.
    ''' </summary>
    Private Sub gridtxtseries_TKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridtxtseries.TKeyPress
        If Asc(e.KeyChar) = Keys.Space Then
            SendKeys.Send("{backspace}")
        End If
        If Asc(e.KeyChar) = 13 Then

            Dim encno As Integer = 0
            sql = "select Max(CdENCNo) from TrnGRNENC where Series = @series and IsEditDel='C' And TrnGRNENC.Branch=@branchno"
            cmd = New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@series", gridtxtseries.TextBox1.Text)
            cmd.Parameters.AddWithValue("@branchno", branchno.ToString)
            cn.Close()
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                If ((Convert.ToString(dr.GetValue(0)) <> " ") And (dr.IsDBNull(0) = False)) Then
                    encno = dr.GetInt64(0)
                    encno = encno + 1
                    txtencno.Text = encno
                Else
                    txtencno.Text = 1
                End If
            End If
            cn.Close()
            txtencno.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the date.
    ''' </summary>
    Private Sub txtencno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtencno.KeyPress
        If Asc(e.KeyChar) = 13 Then
            mtbencdate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the date box builds the GRN list for that date.
    ''' </summary>
    Private Sub mtbencdate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles mtbencdate.KeyPress
        If Asc(e.KeyChar) = 13 Then
            FillCheckBox()
        End If
    End Sub

    ''' <summary>
    ''' Starts a fresh entry dated with ServerDateTime; save is enabled only when the user's Add
    ''' right is non-zero.
    ''' </summary>
    Private Sub btnnew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew1.Click
        clearform()
        mtbencdate.Text = ServerDateTime
        btnsave1.Enabled = IIf(URights.Add = 0, False, True)
    End Sub

    Private Sub btnsave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave1.Click
        ' Checks run in this order: blank date, closed month, account period bounds, then the
        ' user's right for the current mode.
        If Me.mtbencdate.Text.Trim = "/  /" Then
            MsgBox("Enter the GRNENC Date !!!")
            mtbencdate.Focus()
            Exit Sub
        End If
        If ChkMonthEnd("GRN Encloser", mtbencdate.Text) Then
            MsgBox("This Month Already Close, You Can Not Insert/Update/Delete Data For This Month", MsgBoxStyle.Critical, devlop)
            Exit Sub
        End If
        ' stdate and enddate bound the account period; a date on either boundary is accepted.
        If CDate(mtbencdate.Text) < stdate Then
            MsgBox("Encloser Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mtbencdate.Focus()
            Exit Sub
        End If
        If CDate(mtbencdate.Text) > enddate Then
            MsgBox("Encloser Date is Out of Account Period", MsgBoxStyle.Information, MsgTitle)
            mtbencdate.Focus()
            Exit Sub
        End If
        ' Save is re-enabled from the Add right in insert mode and from the Edit right otherwise;
        ' without the right the form is cleared and nothing is saved.
        If lblmode.Text.ToUpper = "INSERT MODE" Then btnsave1.Enabled = IIf(URights.Add = 0, False, True) Else btnsave1.Enabled = IIf(URights.Edit = 0, False, True)
        If btnsave1.Enabled = False Then
            clearform()
        End If
        If btnsave1.Enabled = False Then
            Exit Sub
        Else
            If Me.mtbencdate.Text.Trim = "/  /" Then
                MsgBox("Enter the GRNENC Date !!!")
                mtbencdate.Focus()
                Exit Sub
            End If
            If lblmode.Text = "INSERT MODE" Then
                ' Declining the insert prompt does nothing further.
                If MsgBox("Are U Sure Want To Insert", MsgBoxStyle.YesNo) = vbYes Then

                    insertproc()

                Else

                End If
            Else
                If MsgBox("Are U Sure Want To Update", MsgBoxStyle.YesNo) = vbYes Then

                    ' When the number and series on screen still equal bno and ser, updateproc1
                    ' runs; a change to either goes through updateproc.
                    If bno = txtencno.Text And ser = gridtxtseries.TextBox1.Text Then
                        updateproc1()
                    Else
                        updateproc()
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub purled(lednm As String, typ As String)
        Dim grpcd As String = ""
        sql = "Select  CdGrp FROM MstGrp WHERE (GrpNm = 'SUNDRY CREDITORS')"
        cmd = New SqlCommand(sql, cnpur)
        cnpur.Close()
        cnpur.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
            ' grpcd stays empty when cnpur has no such group.
            grpcd = dr.GetValue(0)
        End If

        sql = "SELECT * FROM MstLedger WHERE (LedNmE = @lednm)"
        cmd = New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@lednm", lednm)
        cn.Close()
        cn.Open()
        dr = cmd.ExecuteReader
        If dr.Read Then
        Else
            cn.Close()
            cnpur.Close()
            Exit Sub
        End If
        ' Values come from the ledger row by ordinal position, so they depend on MstLedger's
        ' column order; the rest are fixed blanks or zeros. cn and its reader must stay open until
        ' all parameters are filled.
        cmd = New SqlCommand("sp_mstled", cnpur)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@etyp ", typ)
        cmd.Parameters.AddWithValue("@CdLed ", dr.GetValue(1))
        cmd.Parameters.AddWithValue("@CdGrp ", grpcd)
        cmd.Parameters.AddWithValue("@CdSub ", dr.GetValue(8))
        cmd.Parameters.AddWithValue("@CdBro ", 0)
        cmd.Parameters.AddWithValue("@CdSal ", 0)
        cmd.Parameters.AddWithValue("@CdRate ", "R0 ")
        cmd.Parameters.AddWithValue("@LedNm ", dr.GetValue(4))
        cmd.Parameters.AddWithValue("@LedAlias ", dr.GetValue(5))
        cmd.Parameters.AddWithValue("@AccTp ", "")
        cmd.Parameters.AddWithValue("@GstNo ", dr.GetValue(17)) 'gst no
        cmd.Parameters.AddWithValue("@GstDt ", dr.GetValue(18))
        cmd.Parameters.AddWithValue("@CstNo ", dr.GetValue(19))
        cmd.Parameters.AddWithValue("@CstDt ", dr.GetValue(20))
        cmd.Parameters.AddWithValue("@StNo ", dr.GetValue(21))
        cmd.Parameters.AddWithValue("@StDt ", dr.GetValue(22))
        cmd.Parameters.AddWithValue("@PanNo ", dr.GetValue(23))
        cmd.Parameters.AddWithValue("@BankDet ", dr.GetValue(38))
        cmd.Parameters.AddWithValue("@AreaNm ", dr.GetValue(33))
        cmd.Parameters.AddWithValue("@OpeBal", dr.GetValue(25))
        cmd.Parameters.AddWithValue("@CloBal ", 0)
        cmd.Parameters.AddWithValue("@TotCr ", 0)
        cmd.Parameters.AddWithValue("@TotDr ", 0)
        cmd.Parameters.AddWithValue("@CurBal ", 0)
        cmd.Parameters.AddWithValue("@DueDay ", dr.GetValue(31))
        cmd.Parameters.AddWithValue("@DuePer ", dr.GetValue(32))
        cmd.Parameters.AddWithValue("@BilSta ", dr.GetValue(27))
        cmd.Parameters.AddWithValue("@SalTp ", dr.GetValue(28))
        cmd.Parameters.AddWithValue("@SalSta ", dr.GetValue(29))
        cmd.Parameters.AddWithValue("@RefNm ", dr.GetValue(37))
        cmd.Parameters.AddWithValue("@A1 ", dr.GetValue(9)) 'address1
        cmd.Parameters.AddWithValue("@A2 ", dr.GetValue(10))
        cmd.Parameters.AddWithValue("@A3 ", "")
        cmd.Parameters.AddWithValue("@A4 ", "")
        cmd.Parameters.AddWithValue("@A5 ", "")
        cmd.Parameters.AddWithValue("@A6 ", "")
        cmd.Parameters.AddWithValue("@A7 ", "")
        cmd.Parameters.AddWithValue("@B1 ", "")
        cmd.Parameters.AddWithValue("@T1 ", "")
        cmd.Parameters.AddWithValue("@T2 ", "")
        cmd.Parameters.AddWithValue("@T3 ", "")
        cmd.Parameters.AddWithValue("@T4 ", "")
        cmd.Parameters.AddWithValue("@T5 ", "")
        cmd.Parameters.AddWithValue("@N1 ", 0)
        cmd.Parameters.AddWithValue("@N2 ", 0)
        cmd.Parameters.AddWithValue("@N3 ", 0)
        cmd.Parameters.AddWithValue("@GrpSta ", "")
        cmd.Parameters.AddWithValue("@Status ", dr.GetValue(45))
        cmd.Parameters.AddWithValue("@SysStatus ", dr.GetValue(46))
        cmd.Parameters.AddWithValue("@CdUser ", dr.GetValue(47))
        cmd.Parameters.AddWithValue("@UserDt ", dr.GetValue(48))
        cmd.Parameters.AddWithValue("@Remk ", dr.GetValue(49))
        cmd.Parameters.AddWithValue("@Dist ", dr.GetValue(37)) 'ref name
        cmd.Parameters.AddWithValue("@State ", dr.GetValue(13))
        cmd.Parameters.AddWithValue("@EStatus  ", 0)
        ' Closing and reopening cnpur releases the group-code reader still open on it, since an
        ' ADO.NET connection cannot run another command while a reader is open unless multiple
        ' active result sets are enabled.
        cnpur.Close()
        cnpur.Open()
        Dim i1 As Integer = 0
        i1 = cmd.ExecuteNonQuery
        cn.Close()
        cnpur.Close()
        ' An affected-row count of zero or less from ExecuteNonQuery is reported as not inserted.
        If i1 <= 0 Then
            MsgBox("Data Is Not INSERTED in other database", MsgBoxStyle.OkOnly, MsgTitle)
        End If

    End Sub
End Class
End Namespace
